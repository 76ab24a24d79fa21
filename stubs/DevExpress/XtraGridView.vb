' Stand-in for DevExpress.XtraGrid.Views.Grid.GridView: the rows in a DataGridView, with an auto-filter row, a footer, in-place and edit-form editors and row menus.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils

Namespace DevExpress.XtraGrid.Views.Grid
    Public Partial Class GridOptionsView
        ''' <summary>
        ''' No group panel is ever shown and rows are never grouped in this stub, so ShowGroupPanel
        ''' has no effect. DevExpress shows the group panel by default and groups by the columns
        ''' dragged onto it.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowIndicator As Boolean = True
        Public Property ShowAutoFilterRow As Boolean
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property ShowFilterPanelMode As ShowFilterPanelMode
        Public Property ColumnHeaderAutoHeight As DefaultBoolean = DefaultBoolean.Default
        Public Property ColumnAutoWidth As Boolean = True
        Public Property ShowPreviewRowLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowVerticalLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowHorizontalLines As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowGroupExpandCollapseButtons As Boolean = True
        Public Property ShowDetailButtons As Boolean = True
        Public Property NewItemRowPosition As NewItemRowPosition = NewItemRowPosition.None
        Public Property GroupFooterShowMode As GroupFooterShowMode
        Public Property ShowColumnHeaders As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ShowColumns As Boolean = True
        Public Property RowAutoHeight As Boolean
        Public Property ShowButtonMode As Integer
        Public Property ShowViewCaption As Boolean
        Public Property AllowCellMerge As Boolean
        Public Property BestFitMaxRowCount As Integer = -1
        Public Property UseDefaultDragAndDropRendering As Boolean = True
    End Class

    Public Partial Class GridOptionsSelection
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
        ' A change of the selection mode takes effect on a grid that is already shown (the tick column comes and goes).
        Friend Event Mudou()
        Private _multiSelect As Boolean
        Private _multiSelectMode As GridMultiSelectMode
        Public Property MultiSelect As Boolean
            Get
                Return _multiSelect
            End Get
            Set(value As Boolean)
                _multiSelect = value
                RaiseEvent Mudou()
            End Set
        End Property
        Public Property MultiSelectMode As GridMultiSelectMode
            Get
                Return _multiSelectMode
            End Get
            Set(value As GridMultiSelectMode)
                _multiSelectMode = value
                RaiseEvent Mudou()
            End Set
        End Property
        Public Property CheckBoxSelectorColumnWidth As Integer = 30
        Public Property ShowCheckBoxSelectorInColumnHeader As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowCheckBoxSelectorInGroupRow As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowCheckBoxSelectorInPrintExport As DefaultBoolean = DefaultBoolean.Default
        Public Property ResetSelectionClickOutsideCheckboxSelector As Boolean
        Public Property UseIndicatorForSelection As Boolean = True
    End Class

    Public Partial Class GridOptionsCustomization
        Public Property AllowQuickHideColumns As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowFilter As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowMergedGrouping As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowRowSizing As Boolean
    End Class

    Public Partial Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
        Public Property EnableGroupRowMenu As Boolean
        Public Property ShowAutoFilterRowItem As Boolean = True
        Public Property ShowSplitItem As Boolean = True
        Public Property ShowGroupSortSummaryItems As Boolean = True
        Public Property ShowDateTimeGroupIntervalItems As Boolean = True
        Public Property ShowAddNewSummaryItem As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowGroupSummaryEditorItem As Boolean
        Public Property ShowConditionalFormattingItem As Boolean
    End Class

    Public Partial Class GridOptionsFind
        ''' <summary>
        ''' This stub has no find panel, so these options change nothing. In DevExpress,
        ''' AllowFindPanel lets Ctrl+F open a search box above the rows.
        ''' </summary>
        Public Property AllowFindPanel As Boolean = True
        Public Property AlwaysVisible As Boolean
        Public Property ShowFindButton As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowClearButton As Boolean = True
        Public Property FindNullPrompt As String
    End Class

    Public Partial Class GridOptionsHint
        Public Property ShowCellHints As Boolean = True
        Public Property ShowColumnHeaderHints As Boolean = True
        Public Property ShowFooterHints As Boolean = True
    End Class

    Public Partial Class GridOptionsFilter
        Public Property ShowAllTableValuesInCheckedFilterPopup As Boolean = True
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowFilterIncrementalSearch As Boolean = True
    End Class

    Public Partial Class GridOptionsEditForm
        Public Property ShowUpdateCancelPanel As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowOnF2Key As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowOnEnterKey As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowOnDoubleClick As DefaultBoolean = DefaultBoolean.Default
        Public Property EditFormColumnCount As Integer = 3
        Public Property PopupEditFormWidth As Integer = 600
        Public Property FormCaptionFormat As String
        Public Property ActionOnModifiedRowChange As Integer
        Public Property CustomEditFormLayout As Object
    End Class

    Public Partial Class GridOptionsDetail
        Public Property ShowDetailTabs As Boolean = True
        Public Property ShowEmbeddedDetailIndent As DefaultBoolean = DefaultBoolean.Default
        Public Property EnableMasterViewMode As Boolean = True
        Public Property AllowExpandEmptyDetails As Boolean
    End Class

    Public Partial Class GridOptionsPrint
        Public Property AutoWidth As Boolean = True
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property PrintHeader As Boolean = True
        Public Property PrintFooter As Boolean = True
    End Class

    Public Partial Class GridOptionsLayout
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreDataSettings As Boolean = True
        Public Property StoreVisualOptions As Boolean = True
        Public ReadOnly Property Columns As New GridOptionsLayoutColumns
    End Class

    Public Partial Class GridOptionsLayoutColumns
        Public Property StoreAllOptions As Boolean
        Public Property StoreAppearance As Boolean
        Public Property StoreLayout As Boolean = True
    End Class

    Public Partial Class GridViewAppearances
        Public ReadOnly Property ViewCaption As New AppearanceObject
        Public ReadOnly Property VertLine As New AppearanceObject
        Public ReadOnly Property TopNewRow As New AppearanceObject
        Public ReadOnly Property SelectedRow As New AppearanceObject
        Public ReadOnly Property RowSeparator As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property Preview As New AppearanceObject
        Public ReadOnly Property OddRow As New AppearanceObject
        Public ReadOnly Property HorzLine As New AppearanceObject
        Public ReadOnly Property HideSelectionRow As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject
        Public ReadOnly Property GroupRow As New AppearanceObject
        Public ReadOnly Property GroupPanel As New AppearanceObject
        Public ReadOnly Property GroupFooter As New AppearanceObject
        Public ReadOnly Property GroupButton As New AppearanceObject
        Public ReadOnly Property FooterPanel As New AppearanceObject
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property FocusedCell As New AppearanceObject
        Public ReadOnly Property FixedLine As New AppearanceObject
        Public ReadOnly Property FilterPanel As New AppearanceObject
        Public ReadOnly Property FilterCloseButton As New AppearanceObject
        Public ReadOnly Property EvenRow As New AppearanceObject
        Public ReadOnly Property Empty As New AppearanceObject
        Public ReadOnly Property DetailTip As New AppearanceObject
        Public ReadOnly Property CustomizationFormHint As New AppearanceObject
        Public ReadOnly Property ColumnFilterButtonActive As New AppearanceObject
        Public ReadOnly Property ColumnFilterButton As New AppearanceObject
    End Class

    Public Partial Class GridView
        Inherits ColumnView

        Public Const NewItemRowHandle As Integer = GridControl.NewItemRowHandle
        Public Const InvalidRowHandle As Integer = GridControl.InvalidRowHandle
        Public Const AutoFilterRowHandle As Integer = GridControl.AutoFilterRowHandle

        Public ReadOnly Property OptionsView As New GridOptionsView
        Public ReadOnly Property OptionsSelection As New GridOptionsSelection
        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu
        Public ReadOnly Property OptionsFind As New GridOptionsFind
        Public ReadOnly Property OptionsHint As New GridOptionsHint
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter
        Public ReadOnly Property OptionsEditForm As New GridOptionsEditForm
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint
        Public ReadOnly Property OptionsLayout As New GridOptionsLayout
        Public ReadOnly Property Appearance As New GridViewAppearances
        Public ReadOnly Property AppearancePrint As New GridViewAppearances
        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        ''' <summary>
        ''' RowHeight is not read here, so rows keep the DataGridView's height. DevExpress sizes
        ''' rows by this value when it is positive.
        ''' </summary>
        Public Property RowHeight As Integer = -1
        Public Property IndicatorWidth As Integer = -1
        Public Property ColumnPanelRowHeight As Integer = -1
        Public Property LevelIndent As Integer
        Public Property PreviewIndent As Integer
        Public Property GroupFormat As String
        Public Property DetailHeight As Integer = 350

        Public Event RowStyle As RowStyleEventHandler
        Public Event RowCellStyle As RowCellStyleEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        Public Event InitNewRow As InitNewRowEventHandler
        Public Event EditFormShowing As EditFormShowingEventHandler
        Public Event EditFormPrepared As EditFormPreparedEventHandler
        Public Event CustomDrawCell As RowCellCustomDrawEventHandler
        Public Event CustomDrawColumnHeader As ColumnHeaderCustomDrawEventHandler
        Public Event CustomRowCellEdit As CustomRowCellEditEventHandler
        Public Event CustomRowCellEditForEditing As CustomRowCellEditEventHandler
        Public Event RowClick As RowClickEventHandler
        Public Event RowCellClick As RowCellClickEventHandler
        Public Event RowCellDefaultAlignment As RowCellAlignmentEventHandler

        Private WithEvents Grelha As DataGridView
        Private _filtros As Panel
        Private _rodape As Panel
        Private _painelFiltro As Panel
        Private _linhaNova As Label
        Private _sincronizar As Boolean
        Private _aLigar As Boolean
        Private _editor As DevExpress.XtraEditors.BaseEdit
        Private _edColuna As GridColumn
        Private _edLinha As Integer

        Public Sub New()
            AddHandler OptionsSelection.Mudou, AddressOf ColunasMudaram
        End Sub

        Public Sub New(grid As GridControl)
            Me.New()
            grid.MainView = Me
        End Sub

        Protected Overrides ReadOnly Property MultiSelecao As Boolean
            Get
                Return OptionsSelection.MultiSelect
            End Get
        End Property

        Private ReadOnly Property CheckBoxes As Boolean
            Get
                Return OptionsSelection.MultiSelect AndAlso OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
            End Get
        End Property

        Private ReadOnly Property EditaNoFormulario As Boolean
            Get
                ' All three edit-form modes open the same modal dialog here (ShowEditForm).
                ' DevExpress shows the EditFormInplace modes inside the grid under the row, and
                ' also hides that row with EditFormInplaceHideCurrentRow.
                Return OptionsBehavior.EditingMode = GridEditingMode.EditForm OrElse OptionsBehavior.EditingMode = GridEditingMode.EditFormInplace OrElse
                    OptionsBehavior.EditingMode = GridEditingMode.EditFormInplaceHideCurrentRow
            End Get
        End Property

        Private ReadOnly Property Editavel As Boolean
            Get
                Return OptionsBehavior.Editable AndAlso Not OptionsBehavior.ReadOnly
            End Get
        End Property

#Region "Display"
        ' Enter is offered to KeyDown (the edit form and lookup popups take it) before the grid moves on.
        Private Class Grade
            Inherits DataGridView
            Friend Vista As GridView
            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If (keyData And Keys.KeyCode) = Keys.Enter AndAlso Not IsCurrentCellInEditMode Then
                    OnKeyDown(New KeyEventArgs(keyData))
                    Return True
                End If
                Return MyBase.ProcessDialogKey(keyData)
            End Function
        End Class

        ' The check-box selector's cells show whether their row is selected.
        Private Class CelulaSelecao
            Inherits DataGridViewCheckBoxCell
            Protected Overrides Function GetValue(rowIndex As Integer) As Object
                Dim v = CType(DataGridView, Grade).Vista
                Return rowIndex >= 0 AndAlso v.IsRowSelected(v.HandleDaLinha(rowIndex))
            End Function
        End Class

        Friend Overrides Sub Ligar(gc As GridControl)
            Grelha = New Grade With {.Vista = Me, .Dock = DockStyle.Fill, .AutoGenerateColumns = False, .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False, .BorderStyle = System.Windows.Forms.BorderStyle.None, .BackgroundColor = SystemColors.Window}
            _filtros = New Panel With {.Dock = DockStyle.Top, .Height = 22, .Visible = False}
            _rodape = New Panel With {.Dock = DockStyle.Bottom, .Height = 20, .Visible = False}
            AddHandler _rodape.Paint, AddressOf PintarRodape
            _painelFiltro = New Panel With {.Dock = DockStyle.Bottom, .Height = 22, .Visible = False, .BackColor = SystemColors.ControlLight}
            Dim limpar As New Button With {.Text = "x", .Dock = DockStyle.Left, .Width = 22, .FlatStyle = FlatStyle.Flat}
            Dim ativo As New CheckBox With {.Dock = DockStyle.Left, .Width = 20, .Checked = True, .CheckAlign = ContentAlignment.MiddleCenter}
            AddHandler limpar.Click, Sub()
                                         ClearColumnsFilter()
                                         ConstruirFiltros()
                                     End Sub
            AddHandler ativo.CheckedChanged, Sub() If Not _sincronizar Then ActiveFilterEnabled = ativo.Checked
            _painelFiltro.Controls.AddRange({New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True}, ativo, limpar})
            _linhaNova = New Label With {.Text = "Click here to add a new row", .Height = 22, .Visible = False, .ForeColor = SystemColors.GrayText, .BackColor = SystemColors.Window,
                .TextAlign = ContentAlignment.MiddleLeft, .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle, .Cursor = Cursors.Hand}
            AddHandler _linhaNova.Click, Sub() NovaLinhaNoFormulario()
            gc.Controls.Add(Grelha)
            gc.Controls.Add(_linhaNova)
            gc.Controls.Add(_filtros)
            gc.Controls.Add(_rodape)
            gc.Controls.Add(_painelFiltro)
            LigarEventos(Grelha, gc)
            MyBase.Ligar(gc)
        End Sub

        Friend Overrides Sub Desligar()
            If GridControl IsNot Nothing Then
                GridControl.Controls.Remove(Grelha)
                GridControl.Controls.Remove(_filtros)
                GridControl.Controls.Remove(_rodape)
                GridControl.Controls.Remove(_painelFiltro)
                GridControl.Controls.Remove(_linhaNova)
            End If
            Grelha = Nothing
        End Sub

        Protected Overrides Sub MostrarDados(Optional colunas As Boolean = True)
            If Grelha Is Nothing Then Return
            If colunas OrElse Grelha.DataSource IsNot Dados Then
                _aLigar = True
                Try
                    Grelha.DataSource = Nothing
                    ColunasMudaram()
                    Grelha.DataSource = Dados
                Finally
                    _aLigar = False
                End Try
                MostrarFoco(FocusedRowHandle)
            End If
            MostrarSelecao()
            AtualizarRodape()
            AtualizarPainelFiltro()
            Grelha.Invalidate()
        End Sub

        Public Overrides Sub LayoutChanged()
            ColunasMudaram()
        End Sub

        ' Builds the DataGridView's columns from the visible GridColumns, in their order.
        Friend Overrides Sub ColunasMudaram()
            If Grelha Is Nothing Then Return
            Grelha.Columns.Clear()
            Grelha.RowHeadersVisible = OptionsView.ShowIndicator
            Grelha.RowHeadersWidth = 24
            Grelha.ColumnHeadersVisible = OptionsView.ShowColumnHeaders AndAlso OptionsView.ShowColumns
            Grelha.MultiSelect = OptionsSelection.MultiSelect AndAlso Not CheckBoxes
            Grelha.SelectionMode = If(FocusRectStyle = DrawFocusRectStyle.CellFocus AndAlso OptionsSelection.EnableAppearanceFocusedCell,
                DataGridViewSelectionMode.RowHeaderSelect, DataGridViewSelectionMode.FullRowSelect)
            Grelha.AllowUserToAddRows = Editavel AndAlso OptionsView.NewItemRowPosition <> NewItemRowPosition.None AndAlso
                OptionsBehavior.AllowAddRows <> DefaultBoolean.False AndAlso Not EditaNoFormulario
            Grelha.ReadOnly = Not Editavel OrElse EditaNoFormulario
            _linhaNova.Visible = LinhaNovaNoFormulario
            _linhaNova.Dock = If(OptionsView.NewItemRowPosition = NewItemRowPosition.Bottom, DockStyle.Bottom, DockStyle.Top)
            Grelha.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving
            Grelha.AutoSizeColumnsMode = If(OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
            ' Even rows get a fixed tint here, and Appearance.EvenRow, Appearance.OddRow and
            ' EnableAppearanceOddRow are not read. DevExpress paints these rows with those
            ' appearances.
            If OptionsView.EnableAppearanceEvenRow Then Grelha.AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(245, 245, 250)
            If Appearance.Row.Font IsNot Nothing Then Grelha.DefaultCellStyle.Font = Appearance.Row.Font
            If CheckBoxes Then
                ' The selector's header is blank here, though DevExpress shows a select-all check
                ' box in it by default. A left click on the header still selects every row, or
                ' clears the selection when all rows are selected.
                Grelha.Columns.Add(New DataGridViewCheckBoxColumn With {.CellTemplate = New CelulaSelecao, .Name = "DX$sel", .HeaderText = "", .Width = OptionsSelection.CheckBoxSelectorColumnWidth,
                    .AutoSizeMode = DataGridViewAutoSizeColumnMode.None, .Frozen = True, .ReadOnly = True})
            End If
            For Each c In ColunasVisiveis()
                Dim tipo = TipoCampo(c.FieldName)
                Dim dc As DataGridViewColumn
                If tipo Is GetType(Boolean) OrElse TypeOf c.ColumnEdit Is DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit Then
                    dc = New DataGridViewCheckBoxColumn
                Else
                    dc = New DataGridViewTextBoxColumn
                End If
                If tipo IsNot Nothing Then dc.DataPropertyName = c.FieldName
                dc.Name = If(String.IsNullOrEmpty(c.Name), c.FieldName, c.Name)
                dc.HeaderText = If(c.OptionsColumn.ShowCaption, c.Caption, "")
                dc.Width = Math.Max(c.Width, 20)
                dc.FillWeight = Math.Max(c.Width, 20)
                dc.MinimumWidth = Math.Max(2, Math.Min(c.MinWidth, dc.Width))
                dc.Tag = c
                dc.ToolTipText = c.ToolTip
                dc.SortMode = If(OptionsCustomization.AllowSort AndAlso c.OptionsColumn.AllowSort <> DefaultBoolean.False, DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
                dc.ReadOnly = tipo Is Nothing OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly
                If c.AppearanceCell.Options.UseTextOptions Then dc.DefaultCellStyle.Alignment = Alinhamento(c.AppearanceCell.TextOptions.HAlignment)
                If c.OptionsColumn.FixedWidth Then dc.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                Grelha.Columns.Add(dc)
                If c.SortOrder <> DevExpress.Data.ColumnSortOrder.None Then
                    dc.HeaderCell.SortGlyphDirection = If(c.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending, SortOrder.Ascending, SortOrder.Descending)
                End If
            Next
            ConstruirFiltros()
            AtualizarRodape()
        End Sub

        Private Shared Function Alinhamento(h As HorzAlignment) As DataGridViewContentAlignment
            Select Case h
                Case HorzAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case HorzAlignment.Far : Return DataGridViewContentAlignment.MiddleRight
                Case HorzAlignment.Near : Return DataGridViewContentAlignment.MiddleLeft
                Case Else : Return DataGridViewContentAlignment.NotSet
            End Select
        End Function

        Private Function ColunaDe(indice As Integer) As GridColumn
            If Grelha Is Nothing OrElse indice < 0 OrElse indice >= Grelha.Columns.Count Then Return Nothing
            Return TryCast(Grelha.Columns(indice).Tag, GridColumn)
        End Function

        Private Function IndiceColuna(c As GridColumn) As Integer
            For Each dc As DataGridViewColumn In Grelha.Columns
                If dc.Tag Is c Then Return dc.Index
            Next
            Return -1
        End Function

        Friend Function HandleDaLinha(linha As Integer) As Integer
            If Grelha Is Nothing OrElse linha < 0 Then Return GridControl.InvalidRowHandle
            If linha = Grelha.NewRowIndex AndAlso linha >= If(Dados Is Nothing, 0, Dados.Count) Then Return GridControl.NewItemRowHandle
            Return HandleDe(linha)
        End Function

        Protected Overrides Function MostrarFoco(rowHandle As Integer) As Boolean
            If Grelha Is Nothing OrElse Not Grelha.IsHandleCreated OrElse Grelha.Columns.Count = 0 Then Return False
            If rowHandle = GridControl.AutoFilterRowHandle Then
                If _filtros.Visible AndAlso _filtros.Controls.Count > 0 Then
                    Grelha.CurrentCell = Nothing
                    Focar(rowHandle)
                    _filtros.Controls(0).Focus()
                    Return True
                End If
                Return False
            End If
            Dim linha = IndiceDe(rowHandle)
            If rowHandle = GridControl.NewItemRowHandle AndAlso linha < 0 AndAlso Grelha.AllowUserToAddRows Then linha = Grelha.NewRowIndex
            If linha < 0 OrElse linha >= Grelha.Rows.Count Then
                If rowHandle = GridControl.InvalidRowHandle AndAlso Grelha.CurrentCell IsNot Nothing Then
                    Try
                        Grelha.CurrentCell = Nothing
                    Catch ex As InvalidOperationException
                        Return True
                    End Try
                    Return Grelha.CurrentCell Is Nothing AndAlso FocusedRowHandle = rowHandle
                End If
                Return False
            End If
            Dim col = Math.Max(0, If(Grelha.CurrentCell Is Nothing, If(CheckBoxes AndAlso Grelha.Columns.Count > 1, 1, 0), Grelha.CurrentCell.ColumnIndex))
            Try
                Grelha.CurrentCell = Grelha.Rows(linha).Cells(col)
            Catch ex As InvalidOperationException
                Return True
            End Try
            Return True
        End Function

        Private Sub Grelha_HandleCreated(sender As Object, e As EventArgs) Handles Grelha.HandleCreated
            Grelha.BeginInvoke(New Action(Sub() If Grelha IsNot Nothing Then MostrarFoco(FocusedRowHandle)))
        End Sub

        Private Sub Grelha_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles Grelha.DataBindingComplete
            If e.ListChangedType = ListChangedType.Reset AndAlso Not _aLigar Then
                MostrarFoco(FocusedRowHandle)
                MostrarSelecao()
            End If
            AtualizarRodape()
        End Sub

        Private Sub Grelha_CurrentCellChanged(sender As Object, e As EventArgs) Handles Grelha.CurrentCellChanged
            If _aLigar OrElse Not Grelha.IsHandleCreated Then Return
            If Grelha.CurrentCell Is Nothing Then
                If Grelha.Rows.Count = 0 Then Focar(GridControl.InvalidRowHandle)
                Return
            End If
            Dim c = ColunaDe(Grelha.CurrentCell.ColumnIndex)
            If c IsNot Nothing AndAlso c IsNot FocusedColumn Then FocusedColumn = c
            Focar(HandleDaLinha(Grelha.CurrentCell.RowIndex))
        End Sub

        Private Sub Grelha_RowValidating(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grelha.RowValidating
            If _aLigar OrElse Not Grelha.IsHandleCreated Then Return
            FecharEditor(True)
            Dim h = HandleDaLinha(e.RowIndex)
            If Not AntesDeSair(h) Then
                e.Cancel = True
                Return
            End If
            If Grelha.IsCurrentRowDirty Then Grelha.EndEdit()
            If Not PostarLinha(h) Then e.Cancel = True
        End Sub

        Private Sub Grelha_UserAddedRow(sender As Object, e As DataGridViewRowEventArgs) Handles Grelha.UserAddedRow
            OnInitNewRow(GridControl.NewItemRowHandle)
        End Sub

        Protected Overrides Sub OnInitNewRow(rowHandle As Integer)
            RaiseEvent InitNewRow(Me, New InitNewRowEventArgs(rowHandle))
        End Sub

        Private Sub Grelha_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles Grelha.DataError
            e.ThrowException = False
            If e.RowIndex >= 0 AndAlso e.RowIndex < Grelha.Rows.Count Then Grelha.Rows(e.RowIndex).ErrorText = e.Exception.Message
        End Sub

        Private Sub Grelha_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles Grelha.CellFormatting
            If e.RowIndex < 0 Then Return
            Dim c = ColunaDe(e.ColumnIndex)
            If c Is Nothing Then Return
            Dim h = HandleDaLinha(e.RowIndex)
            If h = GridControl.InvalidRowHandle Then Return
            Dim v = GetRowCellValue(h, c)
            If Not TypeOf Grelha.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                e.Value = TextoCelula(h, c, v)
                e.FormattingApplied = True
                Dim a As New RowCellAlignmentEventArgs(h, c, HorzAlignment.Default)
                RaiseEvent RowCellDefaultAlignment(Me, a)
                If a.HorzAlignment <> HorzAlignment.Default Then e.CellStyle.Alignment = Alinhamento(a.HorzAlignment)
            End If
            Dim ap As New AppearanceObject
            Dim rs As New RowStyleEventArgs(h, ap)
            RaiseEvent RowStyle(Me, rs)
            Dim cs As New RowCellStyleEventArgs(h, c, v, ap)
            RaiseEvent RowCellStyle(Me, cs)
            If Not ap.BackColor.IsEmpty Then
                e.CellStyle.BackColor = ap.BackColor
                ' With HighPriority, DevExpress paints a selected or focused row in the style's
                ' own colours. Here the selection colour is the style's back colour darkened by a
                ' tenth, and without HighPriority the selection keeps the grid's own colours.
                If rs.HighPriority OrElse cs.HighPriority Then e.CellStyle.SelectionBackColor = ControlPaint.Dark(ap.BackColor, 0.1F)
            End If
            If Not ap.ForeColor.IsEmpty Then
                e.CellStyle.ForeColor = ap.ForeColor
                If rs.HighPriority OrElse cs.HighPriority Then e.CellStyle.SelectionForeColor = ap.ForeColor
            End If
            If ap.Font IsNot Nothing Then e.CellStyle.Font = ap.Font
        End Sub

        Private Sub Grelha_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles Grelha.CellPainting
            Dim c = ColunaDe(e.ColumnIndex)
            If c Is Nothing Then Return
            Dim ap As New AppearanceObject With {.Font = e.CellStyle.Font, .ForeColor = e.CellStyle.ForeColor, .BackColor = e.CellStyle.BackColor}
            If e.RowIndex = -1 Then
                Dim a As New ColumnHeaderCustomDrawEventArgs(e.Graphics, e.CellBounds, ap, c, New DevExpress.Utils.Drawing.HeaderObjectInfoArgs With {.Caption = c.Caption, .CaptionRect = e.CellBounds})
                RaiseEvent CustomDrawColumnHeader(Me, a)
                e.Handled = a.Handled
            ElseIf e.RowIndex >= 0 Then
                Dim h = HandleDaLinha(e.RowIndex)
                Dim a As New RowCellCustomDrawEventArgs(e.Graphics, e.CellBounds, ap, h, c, GetRowCellValue(h, c), Convert.ToString(e.FormattedValue))
                e.PaintBackground(e.CellBounds, (e.State And DataGridViewElementStates.Selected) <> 0)
                RaiseEvent CustomDrawCell(Me, a)
                e.Handled = a.Handled
            End If
        End Sub


        Private Sub Grelha_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles Grelha.CurrentCellDirtyStateChanged
            If Grelha.IsCurrentCellDirty AndAlso TypeOf Grelha.CurrentCell Is DataGridViewCheckBoxCell Then Grelha.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Protected Overrides Sub MostrarSelecao()
            If Grelha Is Nothing OrElse Not OptionsSelection.MultiSelect Then Return
            If CheckBoxes Then
                If Grelha.Columns.Count > 0 Then Grelha.InvalidateColumn(0)
            Else
                _aLigar = True
                For Each r As DataGridViewRow In Grelha.Rows
                    If r.Index < RowCount Then r.Selected = IsRowSelected(r.Index)
                Next
                _aLigar = False
            End If
        End Sub

        Private Sub Grelha_SelectionChanged(sender As Object, e As EventArgs) Handles Grelha.SelectionChanged
            If _aLigar OrElse CheckBoxes OrElse Not OptionsSelection.MultiSelect Then Return
            Dim l As New List(Of Integer)
            For Each r As DataGridViewRow In Grelha.SelectedRows
                l.Add(HandleDaLinha(r.Index))
            Next
            For Each c As DataGridViewCell In Grelha.SelectedCells
                If Not l.Contains(c.RowIndex) Then l.Add(HandleDaLinha(c.RowIndex))
            Next
            DefinirSelecao(l)
        End Sub

        Private Sub Grelha_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grelha.ColumnHeaderMouseClick
            Dim c = ColunaDe(e.ColumnIndex)
            If e.Button <> MouseButtons.Left Then Return
            If c Is Nothing Then
                If CheckBoxes AndAlso e.ColumnIndex = 0 Then If SelectedRowsCount = RowCount Then ClearSelection() Else SelectAll()
                Return
            End If
            If Grelha.Columns(e.ColumnIndex).SortMode = DataGridViewColumnSortMode.NotSortable Then Return
            ' A click sorts by this column alone, flipping between ascending and descending, and
            ' every other column loses its sort. DevExpress also adds columns to the sort with
            ' Shift+click and clears a column's sort with Ctrl+click, which this stub does not do.
            Dim nova = If(c.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending, DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending)
            For Each o In Columns
                If o IsNot c Then o.SortOrder = DevExpress.Data.ColumnSortOrder.None
            Next
            c.SortOrder = nova
            ColunasMudaram()
        End Sub

        Private Sub Grelha_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles Grelha.ColumnWidthChanged
            Dim c = TryCast(e.Column.Tag, GridColumn)
            If c IsNot Nothing AndAlso Not OptionsView.ColumnAutoWidth Then c.Width = e.Column.Width
            PosicionarFiltros()
            _rodape.Invalidate()
        End Sub

        Private Sub Grelha_Scroll(sender As Object, e As ScrollEventArgs) Handles Grelha.Scroll
            PosicionarFiltros()
            _rodape.Invalidate()
        End Sub

        Public Overrides Sub RefreshData()
            MyBase.RefreshData()
            Grelha?.Invalidate()
        End Sub

        Public Overrides Sub RefreshRow(rowHandle As Integer)
            If Grelha Is Nothing Then Return
            Dim i = IndiceDe(rowHandle)
            If i >= 0 AndAlso i < Grelha.Rows.Count Then Grelha.InvalidateRow(i)
            AtualizarRodape()
        End Sub

        Public Overrides Sub Invalidate()
            Grelha?.Invalidate()
        End Sub

        Public Overrides Sub MakeRowVisible(rowHandle As Integer)
            If Grelha Is Nothing Then Return
            Dim i = IndiceDe(rowHandle)
            If i >= 0 AndAlso i < Grelha.Rows.Count Then
                Try
                    ' The row is made the first one shown where the grid can scroll that far, even
                    ' when it is already in view. DevExpress scrolls only as far as needed to
                    ' bring the row into view.
                    Grelha.FirstDisplayedScrollingRowIndex = i
                Catch ex As InvalidOperationException
                End Try
            End If
        End Sub

        Public Sub BestFitColumns()
            If Grelha Is Nothing OrElse OptionsView.ColumnAutoWidth Then Return
            Grelha.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        Public Sub BestFitColumns(b As Boolean)
            BestFitColumns()
        End Sub

        Public Function CalcHitInfo(p As Point) As GridHitInfo
            Dim hi As New GridHitInfo With {.HitPoint = p, .View = Me}
            If Grelha Is Nothing Then Return hi
            Dim t = Grelha.HitTest(p.X, p.Y)
            hi.Column = ColunaDe(t.ColumnIndex)
            Select Case t.Type
                Case DataGridViewHitTestType.Cell
                    hi.HitTest = GridHitTest.RowCell
                    hi.RowHandle = HandleDaLinha(t.RowIndex)
                Case DataGridViewHitTestType.RowHeader
                    hi.HitTest = GridHitTest.RowIndicator
                    hi.RowHandle = HandleDaLinha(t.RowIndex)
                Case DataGridViewHitTestType.ColumnHeader
                    hi.HitTest = GridHitTest.Column
                Case DataGridViewHitTestType.TopLeftHeader
                    hi.HitTest = GridHitTest.ColumnPanel
                Case DataGridViewHitTestType.None
                    hi.HitTest = GridHitTest.EmptyRow
            End Select
            If hi.HitTest = GridHitTest.RowCell AndAlso hi.Column Is Nothing Then hi.HitTest = GridHitTest.Row
            Return hi
        End Function

        Public Function CalcHitInfo(p As Point, c As Control) As GridHitInfo
            Return CalcHitInfo(p)
        End Function

        Private Sub Grelha_MouseDown(sender As Object, e As MouseEventArgs) Handles Grelha.MouseDown
            If e.Button <> MouseButtons.Right Then Return
            Dim t = Grelha.HitTest(e.X, e.Y)
            If t.Type = DataGridViewHitTestType.Cell AndAlso t.RowIndex >= 0 Then FocusedRowHandle = HandleDaLinha(t.RowIndex)
        End Sub

        ' A right click offers the row, column or empty-area menu through PopupMenuShowing.
        Private Sub Grelha_MouseUp(sender As Object, e As MouseEventArgs) Handles Grelha.MouseUp
            If e.Button <> MouseButtons.Right Then Return
            Dim hi = CalcHitInfo(e.Location)
            Dim tipo = If(hi.InColumnPanel, GridMenuType.Column, If(hi.InRow, GridMenuType.Row, GridMenuType.User))
            Dim a As New PopupMenuShowingEventArgs(tipo, New DevExpress.XtraGrid.Menu.GridViewMenu(Me), hi, e.Location)
            RaiseEvent PopupMenuShowing(Me, a)
            If a.Allow AndAlso a.Menu IsNot Nothing AndAlso a.Menu.Items.Count > 0 Then a.Menu.ToContextMenuStrip().Show(Grelha, e.Location)
        End Sub

        Private Sub Grelha_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grelha.CellMouseClick
            If e.RowIndex < 0 Then Return
            Dim h = HandleDaLinha(e.RowIndex)
            If CheckBoxes AndAlso e.ColumnIndex = 0 AndAlso e.Button = MouseButtons.Left Then
                If IsRowSelected(h) Then UnselectRow(h) Else SelectRow(h)
            End If
            Dim m As New MouseEventArgs(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Dim c = ColunaDe(e.ColumnIndex)
            If c IsNot Nothing Then RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(m, h, c, GetRowCellValue(h, c)))
            RaiseEvent RowClick(Me, New RowClickEventArgs(m, h))
        End Sub

        Private Sub Grelha_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles Grelha.CellDoubleClick
            If e.RowIndex >= 0 AndAlso EditaNoFormulario AndAlso Editavel AndAlso OptionsEditForm.ShowOnDoubleClick <> DefaultBoolean.False Then ShowEditForm()
        End Sub

        ' A double click on a row is also a RowClick, of two clicks.
        Private Sub Grelha_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles Grelha.CellMouseDoubleClick
            If e.RowIndex >= 0 Then RaiseEvent RowClick(Me, New RowClickEventArgs(New MouseEventArgs(e.Button, 2, e.X, e.Y, e.Delta), HandleDaLinha(e.RowIndex)))
        End Sub

        ' A double click below the rows opens the edit form on a new row too.
        Private Sub Grelha_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Grelha.MouseDoubleClick
            If Grelha.HitTest(e.X, e.Y).Type = DataGridViewHitTestType.None Then NovaLinhaNoFormulario()
        End Sub

        ' With the edit form, the new-item row (shown at NewItemRowPosition) opens the edit form on a new row (NewItemRowHandle).
        Private ReadOnly Property LinhaNovaNoFormulario As Boolean
            Get
                Return EditaNoFormulario AndAlso Editavel AndAlso OptionsView.NewItemRowPosition <> NewItemRowPosition.None AndAlso
                    OptionsBehavior.AllowAddRows <> DefaultBoolean.False
            End Get
        End Property

        Private Sub NovaLinhaNoFormulario()
            If Not LinhaNovaNoFormulario Then Return
            AddNewRow()
            ShowEditForm()
        End Sub

        Private Sub Grelha_KeyDown(sender As Object, e As KeyEventArgs) Handles Grelha.KeyDown
            If EditaNoFormulario AndAlso Editavel AndAlso FocusedRowHandle <> GridControl.InvalidRowHandle AndAlso
                ((e.KeyCode = Keys.Enter AndAlso OptionsEditForm.ShowOnEnterKey <> DefaultBoolean.False) OrElse (e.KeyCode = Keys.F2 AndAlso OptionsEditForm.ShowOnF2Key <> DefaultBoolean.False)) Then
                e.Handled = True
                ShowEditForm()
            End If
        End Sub
#End Region

#Region "Auto-filter row and footer"
        ' A text box over each column: typing filters the rows by that column.
        Private Sub ConstruirFiltros()
            For Each t As Control In _filtros.Controls.Cast(Of Control).ToList()
                t.Dispose()
            Next
            _filtros.Controls.Clear()
            _filtros.Visible = OptionsView.ShowAutoFilterRow
            If Not _filtros.Visible Then Return
            For Each dc As DataGridViewColumn In Grelha.Columns
                Dim c = TryCast(dc.Tag, GridColumn)
                If c Is Nothing OrElse Not c.OptionsFilter.AllowAutoFilter Then Continue For
                If TipoCampo(c.FieldName) Is GetType(Boolean) Then
                    Dim cb As New CheckBox With {.Tag = c, .ThreeState = True, .CheckAlign = ContentAlignment.MiddleCenter, .CheckState = FiltroLogico(c)}
                    AddHandler cb.CheckStateChanged, Sub(s, e) If Not _sincronizar Then DefinirFiltroLogico(c, cb.CheckState)
                    AddHandler cb.Enter, Sub(s, e) Focar(GridControl.AutoFilterRowHandle)
                    _filtros.Controls.Add(cb)
                    Continue For
                End If
                Dim t As New TextBox With {.Tag = c, .Text = c.FilterText, .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle}
                AddHandler t.TextChanged, Sub(s, e)
                                              c.FilterText = t.Text
                                              AplicarFiltro()
                                          End Sub
                AddHandler t.Enter, Sub(s, e) Focar(GridControl.AutoFilterRowHandle)
                AddHandler t.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Down AndAlso RowCount > 0 Then
                                              Grelha.Focus()
                                              FocusedRowHandle = 0
                                          End If
                                      End Sub
                _filtros.Controls.Add(t)
            Next
            PosicionarFiltros()
        End Sub

        Private Sub PosicionarFiltros()
            If Grelha Is Nothing OrElse Not _filtros.Visible Then Return
            For Each t As Control In _filtros.Controls
                Dim i = IndiceColuna(CType(t.Tag, GridColumn))
                If i < 0 Then Continue For
                Dim r = Grelha.GetColumnDisplayRectangle(i, False)
                t.Visible = r.Width > 0
                t.SetBounds(r.X, 0, r.Width, _filtros.Height)
            Next
        End Sub

        ' The filter panel: shown while a filter is set (always with ShowAlways, never with Never); its check box turns the filter off and on, x clears it.
        Private Sub AtualizarPainelFiltro()
            If _painelFiltro Is Nothing Then Return
            _sincronizar = True
            For Each cb In _filtros.Controls.OfType(Of CheckBox)()
                cb.CheckState = FiltroLogico(CType(cb.Tag, GridColumn))
            Next
            CType(_painelFiltro.Controls(1), CheckBox).Checked = ActiveFilterEnabled
            _sincronizar = False
            Dim partes As New List(Of String)
            If ActiveFilterString <> "" Then partes.Add(ActiveFilterString)
            For Each c In Columns.Where(Function(x) Not String.IsNullOrEmpty(x.FilterText))
                partes.Add("[" & c.Caption & "] Like '" & c.FilterText & "%'")
            Next
            _painelFiltro.Controls(0).Text = String.Join(" And ", partes)
            _painelFiltro.Controls(0).Enabled = ActiveFilterEnabled
            _painelFiltro.Visible = OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.ShowAlways OrElse (OptionsView.ShowFilterPanelMode = ShowFilterPanelMode.Default AndAlso partes.Count > 0)
        End Sub

        Private Sub AtualizarRodape()
            If _rodape Is Nothing Then Return
            _rodape.Visible = OptionsView.ShowFooter
            If Not _rodape.Visible Then Return
            CalcularSumarios()
            _rodape.Invalidate()
        End Sub

        Private Sub PintarRodape(sender As Object, e As PaintEventArgs)
            If Grelha Is Nothing Then Return
            Dim f = If(Appearance.FooterPanel.Font, Grelha.Font)
            For Each dc As DataGridViewColumn In Grelha.Columns
                Dim c = TryCast(dc.Tag, GridColumn)
                If c Is Nothing OrElse c.Summary.Count = 0 Then Continue For
                Dim r = Grelha.GetColumnDisplayRectangle(dc.Index, False)
                If r.Width = 0 Then Continue For
                Dim texto = String.Join(" ", c.Summary.Select(Function(s) TextoSumario(s)))
                TextRenderer.DrawText(e.Graphics, texto, f, New Rectangle(r.X, 0, r.Width, _rodape.Height), Grelha.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            Next
        End Sub

        Public Sub UpdateTotalSummary()
            AtualizarRodape()
        End Sub
#End Region

#Region "Editing"
        Private Sub Grelha_CellBeginEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles Grelha.CellBeginEdit
            Dim c = ColunaDe(e.ColumnIndex)
            If c Is Nothing Then Return
            Dim h = HandleDaLinha(e.RowIndex)
            FocusedColumn = c
            If Not PodeEditar() Then
                e.Cancel = True
                Return
            End If
            Dim a As New CustomRowCellEditEventArgs(h, c, c.ColumnEdit)
            RaiseEvent CustomRowCellEditForEditing(Me, a)
            If a.RepositoryItem IsNot Nothing AndAlso Not TypeOf Grelha.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then
                e.Cancel = True
                AbrirEditor(e.RowIndex, e.ColumnIndex, c, a.RepositoryItem)
            Else
                OnShownEditor()
            End If
        End Sub

        ' Hosts the repository item's editor over the cell.
        Private Sub AbrirEditor(linha As Integer, coluna As Integer, c As GridColumn, item As DevExpress.XtraEditors.Repository.RepositoryItem)
            FecharEditor(True)
            If linha = Grelha.NewRowIndex AndAlso IndiceDe(GridControl.NewItemRowHandle) < 0 Then
                Grelha.NotifyCurrentCellDirty(True)
                Grelha.NotifyCurrentCellDirty(False)
            End If
            _edLinha = HandleDaLinha(linha)
            _edColuna = c
            _editor = item.CreateEditor()
            _editor.Bounds = Grelha.GetCellDisplayRectangle(coluna, linha, False)
            Grelha.Controls.Add(_editor)
            _editor.EditValue = GetRowCellValue(_edLinha, c)
            AddHandler _editor.KeyDown, Sub(s, ev)
                                            If ev.KeyCode = Keys.Enter Then FecharEditor(True) : Grelha.Focus()
                                            If ev.KeyCode = Keys.Escape Then FecharEditor(False) : Grelha.Focus()
                                        End Sub
            AddHandler _editor.Leave, Sub(s, ev) FecharEditor(True)
            _editor.Focus()
            OnShownEditor()
        End Sub

        Private Sub FecharEditor(gravar As Boolean)
            Dim ed = _editor
            If ed Is Nothing Then Return
            If gravar Then
                Dim a As New DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs(ed.EditValue)
                If Not ValidarEditor(a) Then
                    ed.ErrorText = a.ErrorText
                    If Not String.IsNullOrEmpty(a.ErrorText) Then MessageBox.Show(a.ErrorText, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return
                End If
                _editor = Nothing
                If Not Object.Equals(a.Value, GetRowCellValue(_edLinha, _edColuna)) Then
                    SetRowCellValue(_edLinha, _edColuna, a.Value)
                    If GetRow(_edLinha) IsNot Nothing Then Alteradas.Add(ChaveDe(GetRow(_edLinha)))
                End If
            End If
            _editor = Nothing
            Grelha.Controls.Remove(ed)
            ed.Dispose()
            OnHiddenEditor()
        End Sub

        Private Sub Grelha_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles Grelha.CellValidating
            If Object.Equals(Grelha.CurrentCell.EditedFormattedValue, Grelha.CurrentCell.FormattedValue) OrElse ColunaDe(e.ColumnIndex) Is Nothing Then Return
            Dim a As New DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs(e.FormattedValue)
            If Not ValidarEditor(a) Then
                e.Cancel = True
                Grelha.Rows(e.RowIndex).ErrorText = a.ErrorText
                If Not String.IsNullOrEmpty(a.ErrorText) Then MessageBox.Show(a.ErrorText, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                Grelha.Rows(e.RowIndex).ErrorText = ""
            End If
        End Sub

        Private Sub Grelha_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles Grelha.CellValueChanged
            Dim c = ColunaDe(e.ColumnIndex)
            If c Is Nothing OrElse e.RowIndex < 0 OrElse _aLigar Then Return
            Dim h = HandleDaLinha(e.RowIndex)
            If GetRow(h) IsNot Nothing Then Alteradas.Add(ChaveDe(GetRow(h)))
            OnCellValueChanged(h, c, GetRowCellValue(h, c))
            AtualizarRodape()
        End Sub

        Private Sub Grelha_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Grelha.CellEndEdit
            OnHiddenEditor()
        End Sub

        Public Overrides Sub ShowEditor()
            If Grelha Is Nothing OrElse Grelha.CurrentCell Is Nothing Then Return
            Grelha.BeginEdit(True)
        End Sub

        Public Overrides Sub HideEditor()
            FecharEditor(False)
            Grelha?.CancelEdit()
        End Sub

        Public Overrides Sub PostEditor()
            FecharEditor(True)
            If Grelha IsNot Nothing AndAlso Grelha.IsCurrentCellDirty Then Grelha.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Public Overrides Function UpdateCurrentRow() As Boolean
            PostEditor()
            If Grelha IsNot Nothing AndAlso Grelha.IsCurrentCellInEditMode Then Grelha.EndEdit()
            Return PostarLinha(FocusedRowHandle)
        End Function

        Public ReadOnly Property IsEditing As Boolean
            Get
                Return _editor IsNot Nothing OrElse (Grelha IsNot Nothing AndAlso Grelha.IsCurrentCellInEditMode)
            End Get
        End Property

        Public ReadOnly Property ActiveEditor As DevExpress.XtraEditors.BaseEdit
            Get
                Return _editor
            End Get
        End Property

        Public Overrides Sub AddNewRow()
            If Grelha IsNot Nothing AndAlso Grelha.IsCurrentRowDirty Then Grelha.EndEdit()
            MyBase.AddNewRow()
        End Sub

        Public Sub SetColumnError(column As GridColumn, errorText As String)
            If Grelha Is Nothing Then Return
            Dim i = IndiceDe(FocusedRowHandle)
            If i < 0 OrElse i >= Grelha.Rows.Count Then Return
            If column Is Nothing Then
                Grelha.Rows(i).ErrorText = errorText
            ElseIf IndiceColuna(column) >= 0 Then
                Grelha.Rows(i).Cells(IndiceColuna(column)).ErrorText = errorText
            End If
        End Sub

        Public Sub SetColumnError(column As GridColumn, errorText As String, errorType As Object)
            ' The error type is ignored here, so every error shows the DataGridView's single error
            ' icon. DevExpress picks the icon by the error type.
            SetColumnError(column, errorText)
        End Sub

        Public Sub CheckLoaded()
        End Sub

        Public Sub ClearColumnErrors()
            If Grelha Is Nothing Then Return
            For Each r As DataGridViewRow In Grelha.Rows
                r.ErrorText = ""
                For Each c As DataGridViewCell In r.Cells
                    c.ErrorText = ""
                Next
            Next
        End Sub

        ' The edit form: an editor for each column, Update and Cancel.
        Public Sub ShowEditForm()
            Dim h = FocusedRowHandle
            If Not IsValidRowHandle(h) Then Return
            Dim a As New EditFormShowingEventArgs(h)
            RaiseEvent EditFormShowing(Me, a)
            If Not a.Allow Then Return
            Dim controlos As New DevExpress.XtraGrid.Views.Grid.EditForm.Helper.BindableControlsCollection
            Dim tabela As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .AutoScroll = True, .Padding = New Padding(6)}
            tabela.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            tabela.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            For Each c In ColunasVisiveis().Concat(Columns.Where(Function(x) Not x.Visible AndAlso x.OptionsEditForm.Visible = DefaultBoolean.True))
                If c.OptionsEditForm.Visible = DefaultBoolean.False OrElse TipoCampo(c.FieldName) Is Nothing Then Continue For
                Dim item = c.ColumnEdit
                Dim ce As New CustomRowCellEditEventArgs(h, c, item)
                RaiseEvent CustomRowCellEditForEditing(Me, ce)
                item = ce.RepositoryItem
                Dim ed As DevExpress.XtraEditors.BaseEdit
                If item IsNot Nothing Then
                    ed = item.CreateEditor()
                ElseIf TipoCampo(c.FieldName) Is GetType(Boolean) Then
                    ed = New DevExpress.XtraEditors.CheckEdit
                Else
                    ed = New DevExpress.XtraEditors.TextEdit
                End If
                ed.Dock = DockStyle.Fill
                ed.EditValue = GetRowCellValue(h, c)
                If Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly Then ed.Enabled = False
                tabela.Controls.Add(New Label With {.Text = c.Caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
                tabela.Controls.Add(ed)
                controlos.Add(ed)
                controlos.Colunas.Add(c)
            Next
            Dim f As New Form With {.Text = ViewCaption, .StartPosition = FormStartPosition.CenterParent, .FormBorderStyle = FormBorderStyle.FixedDialog,
                .MinimizeBox = False, .MaximizeBox = False, .ShowInTaskbar = False,
                .Width = Math.Max(OptionsEditForm.PopupEditFormWidth, 320), .Height = Math.Min(120 + 30 * controlos.Count, 700)}
            Dim botoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 36}
            Dim cancelar As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim gravar As New Button With {.Text = "Update"}
            botoes.Controls.Add(cancelar)
            botoes.Controls.Add(gravar)
            f.Controls.Add(tabela)
            f.Controls.Add(botoes)
            f.CancelButton = cancelar
            AddHandler gravar.Click, Sub()
                                         TryCast(GetRow(h), DataRowView)?.BeginEdit()
                                         For i = 0 To controlos.Count - 1
                                             ' A new row takes every editor's value (an untouched check box gives its unchecked value); others only the changed ones.
                                             Dim ck = TryCast(controlos(i), DevExpress.XtraEditors.CheckEdit)
                                             If h = NewItemRowHandle AndAlso ck IsNot Nothing AndAlso Not ck.Properties.AllowGrayed Then ck.Checked = ck.Checked
                                             If h <> NewItemRowHandle AndAlso Object.Equals(CType(controlos(i), DevExpress.XtraEditors.BaseEdit).EditValue, GetRowCellValue(h, controlos.Colunas(i))) Then Continue For
                                             Dim v As New DevExpress.XtraGrid.Views.Grid.EditFormValidateEditorEventArgs(controlos.Colunas(i), CType(controlos(i), DevExpress.XtraEditors.BaseEdit).EditValue)
                                             If Not ValidarEditor(v) Then
                                                 If Not String.IsNullOrEmpty(v.ErrorText) Then MessageBox.Show(f, v.ErrorText, f.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                 controlos(i).Focus()
                                                 Return
                                             End If
                                             If Not Object.Equals(v.Value, GetRowCellValue(h, controlos.Colunas(i))) Then SetRowCellValue(h, controlos.Colunas(i), If(v.Value, DBNull.Value))
                                         Next
                                         If GetRow(h) IsNot Nothing Then Alteradas.Add(ChaveDe(GetRow(h)))
                                         If PostarLinha(h) Then f.DialogResult = DialogResult.OK
                                     End Sub
            Dim p As New EditFormPreparedEventArgs(h, tabela, controlos, Sub(c) controlos(c)?.Focus())
            AddHandler f.Shown, Sub() RaiseEvent EditFormPrepared(Me, p)
            If f.ShowDialog(GridControl?.FindForm()) <> DialogResult.OK Then
                Dim drv = TryCast(GetRow(h), DataRowView)
                If drv IsNot Nothing AndAlso (drv.IsEdit OrElse drv.IsNew) Then drv.CancelEdit()
                RefreshData()
            End If
            ' Mono's DataGridView keeps a stray row after a new row is added and posted (or cancelled): the rows are bound again.
            MostrarDados()
            f.Dispose()
        End Sub

        ''' <summary>
        ''' Does nothing in this stub, whereas DevExpress closes an open edit form. The form from
        ''' ShowEditForm is modal here and closes only through its own Update and Cancel buttons.
        ''' </summary>
        Public Sub CloseEditForm()
        End Sub
#End Region

    End Class
End Namespace

' Stand-in for DevExpress.XtraGrid.Views.Base (BaseView, ColumnView): rows of a DataTable, DataView or list, their filter, sort, focus, selection, values, summaries and layout.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Data

Namespace DevExpress.XtraGrid.Views.Base
    Public Partial MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property ViewCaption As String = ""
        Public Property GridControl As GridControl
        Public Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        ' Shows the view in a grid control (its MainView).
        Friend Overridable Sub Ligar(gc As GridControl)
            GridControl = gc
            LigarDados()
        End Sub
        Friend Overridable Sub Desligar()
        End Sub
        Friend MustOverride Sub LigarDados()

        Public Overridable Sub LayoutChanged()
        End Sub
        Public Overridable Sub Invalidate()
            GridControl?.Invalidate(True)
        End Sub
        ''' <summary>
        ''' BeginUpdate does nothing and no lock count is kept, so every EndUpdate calls
        ''' LayoutChanged, even inside nested pairs. DevExpress counts the locks and updates the
        ''' view only when the outermost EndUpdate is reached.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            LayoutChanged()
        End Sub
        Public Sub BeginDataUpdate()
        End Sub
        Public Sub EndDataUpdate()
            LigarDados()
        End Sub
        Public ReadOnly Property IsLoading As Boolean
            Get
                ' This stub always returns False, and BeginInit and EndInit do nothing. In
                ' DevExpress, IsLoading is True while the view is between BeginInit and EndInit.
                Return False
            End Get
        End Property

        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event KeyUp As KeyEventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler
        Public Event DataSourceChanged As EventHandler
        Public Event PrintInitialize As PrintInitializeEventHandler

        Friend Sub LigarEventos(c As Control, gc As GridControl)
            gc.Reencaminhar(c)
            AddHandler c.Click, Sub(s, e) RaiseEvent Click(Me, e)
            AddHandler c.DoubleClick, Sub(s, e) RaiseEvent DoubleClick(Me, e)
            AddHandler c.KeyDown, Sub(s, e) RaiseEvent KeyDown(Me, e)
            AddHandler c.KeyUp, Sub(s, e) RaiseEvent KeyUp(Me, e)
            AddHandler c.KeyPress, Sub(s, e) RaiseEvent KeyPress(Me, e)
            AddHandler c.MouseDown, Sub(s, e) RaiseEvent MouseDown(Me, e)
            AddHandler c.MouseUp, Sub(s, e) RaiseEvent MouseUp(Me, e)
            AddHandler c.MouseMove, Sub(s, e) RaiseEvent MouseMove(Me, e)
            AddHandler c.GotFocus, Sub(s, e) RaiseEvent GotFocus(Me, e)
            AddHandler c.LostFocus, Sub(s, e) RaiseEvent LostFocus(Me, e)
        End Sub
        Protected Sub OnDataSourceChanged()
            RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
        End Sub
        Friend Sub AoIniciarImpressao(ps As Object)
            RaiseEvent PrintInitialize(Me, New PrintInitializeEventArgs(ps))
        End Sub
    End Class

    Public Partial Class OptionsColumnViewBehavior
        Public Property Editable As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowAddRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowDeleteRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property EditorShowMode As DevExpress.Utils.EditorShowMode
        Public Property AutoPopulateColumns As Boolean = True
        Public Property AllowFixedGroups As DevExpress.Utils.DefaultBoolean
        Public Property PopulateServiceColumns As Boolean
        Public Property EditingMode As DevExpress.XtraGrid.Views.Grid.GridEditingMode
        Public Property FocusLeaveOnTab As Boolean
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property ImmediateUpdateRowPosition As Boolean = True
    End Class

    Public MustInherit Partial Class ColumnView
        Inherits BaseView

        Public Sub New()
            Columns = New GridColumnCollection(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
        Public ReadOnly Property OptionsBehavior As New OptionsColumnViewBehavior
        Public Property FocusedColumn As GridColumn

        Private _filtro As String = ""
        Private _filtroBase As String = ""
        Private _dv As DataView
        Protected Friend Dados As IList
        Private _foco As Integer = GridControl.InvalidRowHandle
        Private ReadOnly _selecao As New List(Of Object)
        Private _fonte As Object

        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event FocusedColumnChanged As EventHandler
        Public Event SelectionChanged As SelectionChangedEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler
        Public Event HiddenEditor As EventHandler
        Public Event ValidatingEditor As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public Event BeforeLeaveRow As RowAllowEventHandler
        Public Event RowUpdated As RowObjectEventHandler
        Public Event RowDeleted As RowObjectEventHandler
        Public Event CustomColumnDisplayText As CustomColumnDisplayTextEventHandler
        Public Event ColumnFilterChanged As EventHandler
        Public Event CustomSummaryCalculate As CustomSummaryEventHandler

        ' The data: the grid control's DataSource, or one given straight to the view (a lookup's popup view).
        Public ReadOnly Property DataSource As Object
            Get
                If GridControl IsNot Nothing Then Return GridControl.DataSource
                Return _fonte
            End Get
        End Property

        Friend Overrides Sub LigarDados()
            Dim fonte = DataSource
            If TypeOf fonte Is BindingSource Then fonte = CType(fonte, BindingSource).List
            If TypeOf fonte Is DataSet AndAlso CType(fonte, DataSet).Tables.Count > 0 Then fonte = CType(fonte, DataSet).Tables(0)
            _dv = Nothing
            _filtroBase = ""
            If TypeOf fonte Is DataTable Then
                _dv = New DataView(CType(fonte, DataTable))
            ElseIf TypeOf fonte Is DataView Then
                Dim v = CType(fonte, DataView)
                _dv = New DataView(v.Table, "", v.Sort, v.RowStateFilter)
                _filtroBase = v.RowFilter
            ElseIf TypeOf fonte Is IListSource Then
                fonte = CType(fonte, IListSource).GetList()
            ElseIf TypeOf fonte Is IEnumerable AndAlso Not TypeOf fonte Is IList Then
                fonte = New ArrayList(CType(fonte, IEnumerable).Cast(Of Object)().ToArray())
            End If
            If _dv IsNot Nothing Then
                Dados = _dv
            Else
                Dados = TryCast(fonte, IList)
            End If
            If Columns.Count = 0 AndAlso Dados IsNot Nothing AndAlso OptionsBehavior.AutoPopulateColumns Then PopulateColumns()
            _selecao.Clear()
            AplicarFiltro(False)
            MostrarDados()
            _foco = GridControl.InvalidRowHandle
            Focar(If(RowCount > 0, 0, GridControl.InvalidRowHandle))
            OnDataSourceChanged()
        End Sub

        ' The field names of the data, and their types.
        Friend Function Campos() As List(Of KeyValuePair(Of String, Type))
            Dim l As New List(Of KeyValuePair(Of String, Type))
            If _dv IsNot Nothing Then
                For Each c As DataColumn In _dv.Table.Columns
                    l.Add(New KeyValuePair(Of String, Type)(c.ColumnName, c.DataType))
                Next
            ElseIf Dados IsNot Nothing Then
                For Each p As PropertyDescriptor In ListBindingHelper.GetListItemProperties(Dados)
                    l.Add(New KeyValuePair(Of String, Type)(p.Name, p.PropertyType))
                Next
            End If
            Return l
        End Function

        Friend Function TipoCampo(campo As String) As Type
            For Each c In Campos()
                If String.Equals(c.Key, campo, StringComparison.OrdinalIgnoreCase) Then Return c.Value
            Next
            Return Nothing
        End Function

        Public Sub PopulateColumns()
            Columns.Clear()
            Dim i = 0
            For Each c In Campos()
                Dim col As New GridColumn With {.FieldName = c.Key, .Name = "col" & c.Key}
                Columns.Add(col)
                col.VisibleIndex = i
                i += 1
            Next
        End Sub

        Public Sub PopulateColumns(fonte As Object)
            If GridControl Is Nothing Then
                _fonte = fonte
                LigarDados()
            End If
            PopulateColumns()
        End Sub

#Region "Filter and sort"
        Private _filtroAtivo As Boolean = True
        Public Property ActiveFilterEnabled As Boolean
            Get
                Return _filtroAtivo
            End Get
            Set(value As Boolean)
                If value = _filtroAtivo Then Return
                _filtroAtivo = value
                AplicarFiltro()
            End Set
        End Property

        Public Property ActiveFilterString As String
            Get
                Return _filtro
            End Get
            Set(value As String)
                If If(value, "") = _filtro Then Return
                _filtro = If(value, "")
                AplicarFiltro()
            End Set
        End Property

        Public Sub ClearColumnsFilter()
            _filtro = ""
            For Each c In Columns
                c.FilterText = Nothing
            Next
            AplicarFiltro()
        End Sub

        Public Sub ClearSorting()
            For Each c In Columns
                c.SortOrder = ColumnSortOrder.None
            Next
        End Sub

        Public Sub BeginSort()
        End Sub
        Public Sub EndSort()
            AplicarFiltro()
        End Sub

        ' Puts the active filter, the auto-filter row's texts and the columns' sort on the rows.
        Friend Sub AplicarFiltro(Optional avisar As Boolean = True)
            If _dv Is Nothing Then Return
            Dim partes As New List(Of String)
            If _filtroBase <> "" Then partes.Add("(" & _filtroBase & ")")
            If _filtro <> "" AndAlso ActiveFilterEnabled Then partes.Add("(" & DevExpress.Data.Filtering.CriteriaOperator.ToRowFilter(_filtro) & ")")
            For Each c In Columns
                If Not String.IsNullOrEmpty(c.FilterText) AndAlso TipoCampo(c.FieldName) IsNot Nothing Then partes.Add(FiltroAuto(c))
            Next
            Dim ordem = String.Join(", ", Columns.Where(Function(c) c.SortOrder <> ColumnSortOrder.None AndAlso TipoCampo(c.FieldName) IsNot Nothing).
                Select(Function(c) "[" & c.FieldName & "]" & If(c.SortOrder = ColumnSortOrder.Descending, " DESC", "")))
            Try
                _dv.RowFilter = String.Join(" AND ", partes)
            Catch ex As Exception
                _dv.RowFilter = _filtroBase
            End Try
            If _dv.Sort <> ordem AndAlso (ordem <> "" OrElse Columns.Count > 0) Then _dv.Sort = ordem
            If avisar Then
                Depoisdefiltrar()
                RaiseEvent ColumnFilterChanged(Me, EventArgs.Empty)
            End If
        End Sub

        Private Function FiltroAuto(c As GridColumn) As String
            Dim t = c.FilterText.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            Dim campo = "[" & c.FieldName & "]"
            If TipoCampo(c.FieldName) IsNot GetType(String) Then campo = "CONVERT(" & campo & ", 'System.String')"
            Select Case c.OptionsFilter.AutoFilterCondition
                Case AutoFilterCondition.Contains : Return campo & " LIKE '%" & t & "%'"
                Case AutoFilterCondition.Equals : Return campo & " = '" & c.FilterText.Replace("'", "''") & "'"
                Case AutoFilterCondition.EndsWith : Return campo & " LIKE '%" & t & "'"
                Case AutoFilterCondition.DoesNotContain : Return "NOT (" & campo & " LIKE '%" & t & "%')"
                Case Else : Return campo & " LIKE '" & t & "%'"
            End Select
        End Function

        ' A check column's auto-filter condition: its FilterText, or the active filter when that is only "[field] = true/false".
        Friend Function FiltroLogico(c As GridColumn) As CheckState
            Dim t = c.FilterText
            If String.IsNullOrEmpty(t) Then
                Dim m = System.Text.RegularExpressions.Regex.Match(_filtro, "^\s*\[" & System.Text.RegularExpressions.Regex.Escape(c.FieldName) & "\]\s*=\s*(true|false)\s*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If m.Success Then t = m.Groups(1).Value
            End If
            If String.IsNullOrEmpty(t) Then Return CheckState.Indeterminate
            Return If(String.Equals(t, "true", StringComparison.OrdinalIgnoreCase), CheckState.Checked, CheckState.Unchecked)
        End Function

        Friend Sub DefinirFiltroLogico(c As GridColumn, estado As CheckState)
            Dim t = If(estado = CheckState.Indeterminate, Nothing, (estado = CheckState.Checked).ToString())
            If String.IsNullOrEmpty(c.FilterText) AndAlso FiltroLogico(c) <> CheckState.Indeterminate Then
                ActiveFilterString = If(t Is Nothing, "", "[" & c.FieldName & "] = " & t)
            Else
                c.FilterText = t
                AplicarFiltro()
            End If
        End Sub

        Private Sub Depoisdefiltrar()
            If _foco >= RowCount OrElse (_foco = GridControl.InvalidRowHandle AndAlso RowCount > 0) Then
                Focar(If(RowCount > 0, 0, GridControl.InvalidRowHandle))
            End If
            MostrarDados(False)
        End Sub
#End Region

#Region "Rows and values"
        Public ReadOnly Property RowCount As Integer
            Get
                If Dados Is Nothing Then Return 0
                Dim n = Dados.Count
                If n > 0 AndAlso EhNova(Dados(n - 1)) Then n -= 1
                Return n
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return RowCount
            End Get
        End Property

        Private Shared Function EhNova(o As Object) As Boolean
            Return TypeOf o Is DataRowView AndAlso CType(o, DataRowView).IsNew
        End Function

        ' The row handle of a position in the shown rows: the uncommitted new row is NewItemRowHandle.
        Friend Function HandleDe(indice As Integer) As Integer
            If Dados Is Nothing OrElse indice < 0 OrElse indice >= Dados.Count Then Return GridControl.InvalidRowHandle
            If EhNova(Dados(indice)) Then Return GridControl.NewItemRowHandle
            Return indice
        End Function

        Friend Function IndiceDe(handle As Integer) As Integer
            If Dados Is Nothing Then Return -1
            If handle = GridControl.NewItemRowHandle Then
                Return If(Dados.Count > 0 AndAlso EhNova(Dados(Dados.Count - 1)), Dados.Count - 1, -1)
            End If
            If handle >= 0 AndAlso handle < Dados.Count Then Return handle
            Return -1
        End Function

        Public Function IsValidRowHandle(rowHandle As Integer) As Boolean
            Return IndiceDe(rowHandle) >= 0
        End Function

        Public Function IsDataRow(rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < RowCount
        End Function

        Public Function IsNewItemRow(rowHandle As Integer) As Boolean
            Return rowHandle = GridControl.NewItemRowHandle
        End Function

        Public Function GetRow(rowHandle As Integer) As Object
            Dim i = IndiceDe(rowHandle)
            Return If(i < 0, Nothing, Dados(i))
        End Function

        Public Function GetDataRow(rowHandle As Integer) As DataRow
            Return TryCast(GetRow(rowHandle), DataRowView)?.Row
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(_foco)
        End Function

        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(_foco)
        End Function

        ' The row handle of the data source's row at that index (Invalid when filtered out).
        Public Function GetRowHandle(dataSourceIndex As Integer) As Integer
            Dim l = If(DataSource Is Nothing, Nothing, ListBindingHelper.GetList(DataSource))
            If l Is Nothing OrElse dataSourceIndex < 0 OrElse dataSourceIndex >= l.Count Then Return GridControl.InvalidRowHandle
            Dim item = l(dataSourceIndex)
            If TypeOf item Is DataRowView Then item = CType(item, DataRowView).Row
            For i = 0 To RowCount - 1
                If Dados(i) Is item OrElse (TypeOf Dados(i) Is DataRowView AndAlso CType(Dados(i), DataRowView).Row Is item) Then Return i
            Next
            Return GridControl.InvalidRowHandle
        End Function

        Public Function GetDataSourceRowIndex(rowHandle As Integer) As Integer
            Dim r = GetRow(rowHandle)
            If TypeOf r Is DataRowView Then Return CType(r, DataRowView).Row.Table.Rows.IndexOf(CType(r, DataRowView).Row)
            Dim l = TryCast(DataSource, IList)
            Return If(l Is Nothing OrElse r Is Nothing, -1, l.IndexOf(r))
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, fieldName As String) As Object
            Dim r = GetRow(rowHandle)
            If r Is Nothing OrElse fieldName Is Nothing Then Return Nothing
            If TypeOf r Is DataRowView Then
                Dim drv = CType(r, DataRowView)
                If Not drv.Row.Table.Columns.Contains(fieldName) OrElse drv.Row.RowState = DataRowState.Deleted Then Return Nothing
                Return drv(fieldName)
            End If
            Return TypeDescriptor.GetProperties(r).Find(fieldName, True)?.GetValue(r)
        End Function

        Public Function GetRowCellValue(rowHandle As Integer, column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetRowCellValue(rowHandle, column.FieldName)
        End Function

        Public Function GetFocusedRowCellValue(fieldName As String) As Object
            Return GetRowCellValue(_foco, fieldName)
        End Function

        Public Function GetFocusedRowCellValue(column As GridColumn) As Object
            Return GetRowCellValue(_foco, column)
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, column As GridColumn) As String
            If column Is Nothing Then Return ""
            Return TextoCelula(rowHandle, column, GetRowCellValue(rowHandle, column))
        End Function

        Public Function GetRowCellDisplayText(rowHandle As Integer, fieldName As String) As String
            Dim c = Columns.ColumnByFieldName(fieldName)
            If c Is Nothing Then Return Texto(GetRowCellValue(rowHandle, fieldName))
            Return GetRowCellDisplayText(rowHandle, c)
        End Function

        Public Function GetFocusedRowCellDisplayText(column As GridColumn) As String
            Return GetRowCellDisplayText(_foco, column)
        End Function

        Public Function GetFocusedRowCellDisplayText(fieldName As String) As String
            Return GetRowCellDisplayText(_foco, fieldName)
        End Function

        Public Function GetFocusedDisplayText() As String
            Return If(FocusedColumn Is Nothing, "", GetRowCellDisplayText(_foco, FocusedColumn))
        End Function

        Public Function GetFocusedValue() As Object
            Return If(FocusedColumn Is Nothing, Nothing, GetRowCellValue(_foco, FocusedColumn))
        End Function

        Friend Shared Function Texto(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            Return Convert.ToString(v)
        End Function

        ' The text a cell shows: its editor's or format's text, then CustomColumnDisplayText.
        Friend Function TextoCelula(rowHandle As Integer, column As GridColumn, v As Object) As String
            Dim t As String
            If column.ColumnEdit IsNot Nothing Then
                t = column.ColumnEdit.GetDisplayText(v)
            ElseIf column.DisplayFormat.FormatString <> "" Then
                t = column.DisplayFormat.GetDisplayText(v)
            Else
                t = Texto(v)
            End If
            Dim e As New CustomColumnDisplayTextEventArgs(rowHandle, column, v, t)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return e.DisplayText
        End Function

        Public Sub SetRowCellValue(rowHandle As Integer, fieldName As String, value As Object)
            Dim r = GetRow(rowHandle)
            If r Is Nothing Then Return
            If TypeOf r Is DataRowView Then
                Dim drv = CType(r, DataRowView)
                If Not drv.Row.Table.Columns.Contains(fieldName) Then Return
                drv(fieldName) = If(value, DBNull.Value)
                ' A row other than the focused one is not being edited: the value goes to the data at once
                If rowHandle <> _foco AndAlso Not drv.IsNew Then drv.EndEdit()
            Else
                Dim p = TypeDescriptor.GetProperties(r).Find(fieldName, True)
                If p Is Nothing Then Return
                p.SetValue(r, value)
            End If
            Dim c = Columns.ColumnByFieldName(fieldName)
            If c IsNot Nothing Then RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, c, value))
            RefreshRow(rowHandle)
        End Sub

        Public Sub SetRowCellValue(rowHandle As Integer, column As GridColumn, value As Object)
            SetRowCellValue(rowHandle, column.FieldName, value)
        End Sub

        Public Sub SetFocusedRowCellValue(fieldName As String, value As Object)
            SetRowCellValue(_foco, fieldName, value)
        End Sub

        Public Sub SetFocusedRowCellValue(column As GridColumn, value As Object)
            SetRowCellValue(_foco, column, value)
        End Sub

        Public Function LocateByValue(fieldName As String, value As Object, ParamArray ignorar() As Object) As Integer
            For i = 0 To RowCount - 1
                Dim v = GetRowCellValue(i, fieldName)
                If Object.Equals(v, value) OrElse (v IsNot Nothing AndAlso value IsNot Nothing AndAlso Not IsDBNull(v) AndAlso Texto(v) = Texto(value) AndAlso
                    (TypeOf v Is String = TypeOf value Is String OrElse IsNumeric(v))) Then Return i
            Next
            Return GridControl.InvalidRowHandle
        End Function

        ''' <summary>
        ''' This stub finds the first match from row 0 and returns InvalidRowHandle when that match
        ''' lies before startRowHandle, so a later match at or after startRowHandle is missed.
        ''' DevExpress begins its search at startRowHandle.
        ''' </summary>
        Public Function LocateByValue(startRowHandle As Integer, column As GridColumn, value As Object) As Integer
            Dim h = LocateByValue(column.FieldName, value)
            Return If(h >= startRowHandle, h, GridControl.InvalidRowHandle)
        End Function

        Public Overridable Sub DeleteRow(rowHandle As Integer)
            Dim r = GetRow(rowHandle)
            If r Is Nothing Then Return
            If TypeOf r Is DataRowView Then
                CType(r, DataRowView).Delete()
            Else
                Dados.Remove(r)
            End If
            RaiseEvent RowDeleted(Me, New RowObjectEventArgs(rowHandle, r))
            Depoisdefiltrar()
        End Sub

        Public Sub DeleteSelectedRows()
            Dim linhas = GetSelectedRows().Select(Function(h) GetRow(h)).ToList()
            For Each r In linhas
                If TypeOf r Is DataRowView Then CType(r, DataRowView).Delete() Else Dados.Remove(r)
            Next
            Depoisdefiltrar()
        End Sub

        ' Adds a new row (its handle is NewItemRowHandle until it is posted) and raises InitNewRow.
        Public Overridable Sub AddNewRow()
            If _dv IsNot Nothing Then
                FecharLinhaNova()
                _dv.AddNew()
            ElseIf Dados IsNot Nothing AndAlso ListBindingHelper.GetListItemType(Dados) IsNot Nothing Then
                Dados.Add(Activator.CreateInstance(ListBindingHelper.GetListItemType(Dados)))
            Else
                Return
            End If
            MostrarDados(False)
            Dim h = HandleDe(Dados.Count - 1)
            OnInitNewRow(h)
            FocusedRowHandle = h
        End Sub

        Protected Overridable Sub OnInitNewRow(rowHandle As Integer)
        End Sub

        Private Sub FecharLinhaNova()
            Dim i = IndiceDe(GridControl.NewItemRowHandle)
            If i >= 0 Then CType(Dados(i), DataRowView).EndEdit()
        End Sub

        ' Ends the edit of the focused row: validates it (ValidateRow) and posts it to the data.
        Public Overridable Function UpdateCurrentRow() As Boolean
            PostEditor()
            Return PostarLinha(_foco)
        End Function

        ' Rows the user changed (cells, editors, edit form) that are posted when left.
        Friend ReadOnly Alteradas As New HashSet(Of Object)

        ' A row as kept in the selection and the changed rows: its DataRow (a DataView makes new DataRowViews on every filter or sort).
        Friend Shared Function ChaveDe(o As Object) As Object
            Return If(TypeOf o Is DataRowView, CType(o, DataRowView).Row, o)
        End Function

        Friend Function PostarLinha(rowHandle As Integer) As Boolean
            Dim r = GetRow(rowHandle)
            If r Is Nothing Then Return True
            Dim drv = TryCast(r, DataRowView)
            If Not (Alteradas.Contains(ChaveDe(r)) OrElse (drv IsNot Nothing AndAlso (drv.IsEdit OrElse drv.IsNew))) Then Return True
            Dim v As New ValidateRowEventArgs(rowHandle, r)
            RaiseEvent ValidateRow(Me, v)
            If Not v.Valid Then
                If Not String.IsNullOrEmpty(v.ErrorText) Then MessageBox.Show(v.ErrorText, "Erro", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Dim nova = drv IsNot Nothing AndAlso drv.IsNew
            drv?.EndEdit()
            Alteradas.Remove(ChaveDe(r))
            Dim h = If(nova, Dados.IndexOf(drv), rowHandle)
            RaiseEvent RowUpdated(Me, New RowObjectEventArgs(h, r))
            If nova AndAlso h >= 0 AndAlso _foco = GridControl.NewItemRowHandle Then _foco = h
            Return True
        End Function

        Public Overridable Sub CancelUpdateCurrentRow()
            Dim drv = TryCast(GetFocusedRow(), DataRowView)
            If drv IsNot Nothing Then drv.CancelEdit()
            Depoisdefiltrar()
        End Sub

        Protected Function AntesDeSair(rowHandle As Integer) As Boolean
            Dim a As New RowAllowEventArgs(rowHandle, True)
            RaiseEvent BeforeLeaveRow(Me, a)
            Return a.Allow
        End Function

        Protected Function ValidarEditor(e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) As Boolean
            RaiseEvent ValidatingEditor(Me, e)
            Return e.Valid
        End Function

        Protected Sub OnCellValueChanged(rowHandle As Integer, column As GridColumn, value As Object)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub

        Protected Sub OnCellValueChanging(rowHandle As Integer, column As GridColumn, value As Object)
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub

        Protected Function PodeEditar() As Boolean
            Dim c As New CancelEventArgs
            RaiseEvent ShowingEditor(Me, c)
            Return Not c.Cancel
        End Function

        Protected Sub OnShownEditor()
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        Protected Sub OnHiddenEditor()
            RaiseEvent HiddenEditor(Me, EventArgs.Empty)
        End Sub

        Public Overridable Sub PostEditor()
        End Sub
        Public Overridable Sub CloseEditor()
            PostEditor()
        End Sub
        Public Overridable Sub HideEditor()
        End Sub
        Public Overridable Sub ShowEditor()
        End Sub
        Public Overridable Sub RefreshData()
            AplicarFiltro(False)
            Depoisdefiltrar()
        End Sub
        Public Overridable Sub RefreshRow(rowHandle As Integer)
            MostrarDados(False)
        End Sub
#End Region

#Region "Focus and selection"
        Public Property FocusedRowHandle As Integer
            Get
                Return _foco
            End Get
            Set(value As Integer)
                If value >= RowCount Then value = RowCount - 1
                If value < 0 AndAlso value <> GridControl.NewItemRowHandle AndAlso value <> GridControl.AutoFilterRowHandle Then value = GridControl.InvalidRowHandle
                If value = _foco Then Return
                If Not MostrarFoco(value) Then
                    If _foco <> GridControl.InvalidRowHandle AndAlso Not AntesDeSair(_foco) Then Return
                    Focar(value)
                End If
            End Set
        End Property

        ' The display reports the row it now shows as focused.
        Friend Sub Focar(rowHandle As Integer)
            If rowHandle = _foco Then Return
            Dim ant = _foco
            _foco = rowHandle
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(ant, rowHandle))
        End Sub

        Public Sub FocusInvalidRow()
            FocusedRowHandle = GridControl.InvalidRowHandle
        End Sub
        Public Sub MoveFirst()
            FocusedRowHandle = 0
        End Sub
        Public Sub MoveLast()
            FocusedRowHandle = RowCount - 1
        End Sub
        Public Sub MoveLastVisible()
            MoveLast()
        End Sub
        Public Sub MoveNext()
            If _foco + 1 < RowCount Then FocusedRowHandle = _foco + 1
        End Sub
        Public Sub MovePrev()
            If _foco > 0 Then FocusedRowHandle = _foco - 1
        End Sub
        Public Overridable Sub MakeRowVisible(rowHandle As Integer)
        End Sub
        Public Sub MakeRowVisible(rowHandle As Integer, invalidate As Boolean)
            MakeRowVisible(rowHandle)
        End Sub

        ' Moves the display's focus; False when the display cannot (nothing shown yet).
        Protected Overridable Function MostrarFoco(rowHandle As Integer) As Boolean
            Return False
        End Function
        ' Shows the rows again (after a new data source, filter or sort).
        Protected Overridable Sub MostrarDados(Optional colunas As Boolean = True)
        End Sub
        Friend Overridable Sub ColunasMudaram()
        End Sub
        Protected Overridable Sub MostrarSelecao()
        End Sub

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Protected Overridable ReadOnly Property MultiSelecao As Boolean
            Get
                Return False
            End Get
        End Property

        Public Function GetSelectedRows() As Integer()
            If Not MultiSelecao Then Return If(IsValidRowHandle(_foco), {_foco}, New Integer() {})
            Dim l As New List(Of Integer)
            For i = 0 To RowCount - 1
                If _selecao.Contains(ChaveDe(Dados(i))) Then l.Add(i)
            Next
            Return l.ToArray()
        End Function

        Public Function IsRowSelected(rowHandle As Integer) As Boolean
            If Not MultiSelecao Then Return rowHandle = _foco
            Dim r = ChaveDe(GetRow(rowHandle))
            Return r IsNot Nothing AndAlso _selecao.Contains(r)
        End Function

        Public Sub SelectRow(rowHandle As Integer)
            Dim r = ChaveDe(GetRow(rowHandle))
            If r Is Nothing OrElse _selecao.Contains(r) Then Return
            _selecao.Add(r)
            MostrarSelecao()
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Add, rowHandle))
        End Sub

        Public Sub UnselectRow(rowHandle As Integer)
            Dim r = ChaveDe(GetRow(rowHandle))
            If r Is Nothing OrElse Not _selecao.Remove(r) Then Return
            MostrarSelecao()
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Remove, rowHandle))
        End Sub

        Public Sub ClearSelection()
            If _selecao.Count = 0 Then Return
            _selecao.Clear()
            MostrarSelecao()
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle))
        End Sub

        Public Sub SelectAll()
            For i = 0 To RowCount - 1
                If Not _selecao.Contains(ChaveDe(Dados(i))) Then _selecao.Add(ChaveDe(Dados(i)))
            Next
            MostrarSelecao()
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle))
        End Sub

        ' The display's own selection (rows picked with the mouse) replaces the kept one.
        Friend Sub DefinirSelecao(linhas As IEnumerable(Of Integer))
            Dim nova = linhas.Select(Function(h) ChaveDe(GetRow(h))).Where(Function(r) r IsNot Nothing).ToList()
            If nova.Count = _selecao.Count AndAlso nova.All(Function(r) _selecao.Contains(r)) Then Return
            _selecao.Clear()
            _selecao.AddRange(nova)
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs(CollectionChangeAction.Refresh, GridControl.InvalidRowHandle))
        End Sub
#End Region

#Region "Summaries"
        ' Computes each column's summaries over the shown rows (custom ones through CustomSummaryCalculate).
        Friend Sub CalcularSumarios()
            For Each c In Columns
                For Each s In c.Summary
                    Dim campo = If(String.IsNullOrEmpty(s.FieldName), c.FieldName, s.FieldName)
                    If s.SummaryType = SummaryItemType.Custom Then
                        Dim e As New CustomSummaryEventArgs(CustomSummaryProcess.Start, s, GridControl.InvalidRowHandle, Nothing, Nothing)
                        RaiseEvent CustomSummaryCalculate(Me, e)
                        Dim total = e.TotalValue
                        For i = 0 To RowCount - 1
                            e = New CustomSummaryEventArgs(CustomSummaryProcess.Calculate, s, i, GetRowCellValue(i, campo), total)
                            RaiseEvent CustomSummaryCalculate(Me, e)
                            total = e.TotalValue
                        Next
                        e = New CustomSummaryEventArgs(CustomSummaryProcess.Finalize, s, GridControl.InvalidRowHandle, Nothing, total)
                        RaiseEvent CustomSummaryCalculate(Me, e)
                        s.SummaryValue = e.TotalValue
                    ElseIf s.SummaryType <> SummaryItemType.None Then
                        Dim vs = Enumerable.Range(0, RowCount).Select(Function(i) GetRowCellValue(i, campo)).Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList()
                        Select Case s.SummaryType
                            Case SummaryItemType.Count : s.SummaryValue = vs.Count
                            Case SummaryItemType.Sum : s.SummaryValue = vs.Sum(Function(v) CDec(v))
                            Case SummaryItemType.Average : s.SummaryValue = If(vs.Count = 0, CObj(Nothing), vs.Average(Function(v) CDec(v)))
                            Case SummaryItemType.Min : s.SummaryValue = If(vs.Count = 0, Nothing, vs.Min())
                            Case SummaryItemType.Max : s.SummaryValue = If(vs.Count = 0, Nothing, vs.Max())
                        End Select
                    End If
                Next
            Next
        End Sub

        Friend Shared Function TextoSumario(s As GridSummaryItem) As String
            If s.SummaryValue Is Nothing Then Return ""
            Try
                Return String.Format(s.DisplayFormat, s.SummaryValue)
            Catch ex As FormatException
                Return Texto(s.SummaryValue)
            End Try
        End Function
#End Region

#Region "Layout"
        ' Keeps column order, visibility, widths, sort and the active filter.
        Public Sub SaveLayoutToStream(stream As IO.Stream)
            ' The layout is written as tab-separated text lines, one "filter" line and one "col"
            ' line per column, not as the XML that DevExpress writes. A file saved by either one
            ' cannot be restored by the other.
            Dim w As New IO.StreamWriter(stream, Text.Encoding.UTF8, 1024, True)
            w.WriteLine("filter" & vbTab & _filtro)
            For Each c In Columns
                w.WriteLine(String.Join(vbTab, "col", c.Name, c.FieldName, c.VisibleIndex, c.Width, CInt(c.SortOrder)))
            Next
            w.Flush()
        End Sub

        Public Sub RestoreLayoutFromStream(stream As IO.Stream)
            Dim r As New IO.StreamReader(stream, Text.Encoding.UTF8, True, 1024, True)
            Dim linha = r.ReadLine()
            Dim filtro = ""
            Do While linha IsNot Nothing
                Dim p = linha.Split(CChar(vbTab))
                If p(0) = "filter" AndAlso p.Length > 1 Then filtro = p(1)
                If p(0) = "col" AndAlso p.Length >= 6 Then
                    Dim c = If(Columns.ColumnByName(p(1)), Columns.ColumnByFieldName(p(2)))
                    If c IsNot Nothing Then
                        c.VisibleIndex = CInt(p(3))
                        c.Width = CInt(p(4))
                        c.SortOrder = CType(CInt(p(5)), ColumnSortOrder)
                    End If
                End If
                linha = r.ReadLine()
            Loop
            ActiveFilterString = filtro
            ColunasMudaram()
        End Sub

        Public Sub SaveLayoutToXml(path As String)
            Using f = IO.File.Create(path)
                SaveLayoutToStream(f)
            End Using
        End Sub

        Public Sub RestoreLayoutFromXml(path As String)
            Using f = IO.File.OpenRead(path)
                RestoreLayoutFromStream(f)
            End Using
        End Sub
#End Region

#Region "Export and print"
        Public Sub ExportToXlsx(path As String)
            Exportar.Folha(Me, path, True)
        End Sub
        Public Sub ExportToXlsx(path As String, options As Object)
            Exportar.Folha(Me, path, True, options)
        End Sub
        Public Sub ExportToXls(path As String)
            Exportar.Folha(Me, path, False)
        End Sub
        Public Sub ExportToXls(path As String, options As Object)
            Exportar.Folha(Me, path, False, options)
        End Sub
        Public Sub ExportToPdf(path As String)
            Exportar.Pdf(Me, path)
        End Sub
        Public Sub ShowPrintPreview()
            Exportar.Imprimir(Me, True)
        End Sub
        Public Sub Print()
            Exportar.Imprimir(Me, False)
        End Sub
#End Region

        ' The shown columns in their order.
        Friend Function ColunasVisiveis() As List(Of GridColumn)
            Return Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function
    End Class
End Namespace

' Manages saved report maps shown in a three-level tree (family, view, map), builds per-column
' filter editors, turns them into a WHERE clause, saves new maps and exports the result grid.
' GravarMapa reads the lookups and three grids through the Get* helpers, passes everything to a
' Class_SolretorMapa, calls grava and then reloads the tree. CarregarFiltros fetches a map's
' filters by id and calls adicionarFiltros to create one editor per filter. Each editor carries
' the column name in Name and the mandatory flag in Tag, and aplicarFiltros reads both back. Load
' applies the translation first, then starts the tree load and fills the lookups.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraLayout
Imports DevExpress.Utils.Menu
Imports DevExpress.Docs

Partial Public Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' Set by the constructor; when True, Load calls AtualizaFormTexts before anything else.
    ''' </summary>
    Private Traduzir As Boolean = False
    Private FiltroAplicado As String = String.Empty
    Private TreeMapas As New DataTable
    Private TreeVistas As New List(Of Class_SolretorMapa.Vista)
    Private Mapa As New DataTable
    ''' <summary>
    ''' Replaced by CarregarFiltros for each map and bound to glueColunaData, which then offers the
    ''' map's date columns.
    ''' </summary>
    Private FiltrosData As New DataTable
    Private Filtros As New List(Of Class_SolretorMapa.Filtro)
    Private Permissoes As New DataTable
    ''' <summary>
    ''' MenuContext searches this table by its "Formulário" column to find which grid column a
    ''' context action uses.
    ''' </summary>
    Private ColunasIdent As New DataTable
    Private GridFiltros As New DataTable

    ''' <summary>
    ''' Builds the caption from the focused tree node. A level 0 node holds the family in col_mapa.
    ''' Level 1 holds the family in col_familia and the view in col_mapa. Level 2 takes the family
    ''' from its parent's col_familia, the view from its own col_familia and the map from col_mapa.
    ''' </summary>
    Private Sub AtualizarCaminho()
        Dim level As Integer = tlMapas.FocusedNode.Level
        Dim familia As String = String.Empty
        Dim view As String = String.Empty
        Dim nomeMapa As String = String.Empty
        If level = 0 Then
            familia = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        ElseIf level = 1 Then
            familia = CStr(tlMapas.FocusedNode.Item("col_familia"))
            view = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        ElseIf level = 2 Then
            familia = CStr(tlMapas.FocusedNode.ParentNode.Item("col_familia"))
            view = CStr(tlMapas.FocusedNode.Item("col_familia"))
            nomeMapa = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        End If
        ' The map segment sits inside the view condition, so a map name is shown only with a view.
        ' Family "A", view "B", map "C" gives "A > B > C"; at level 1 it gives "A > B". Any level
        ' above 2 leaves every part blank.
        Dim Caminho As String = familia & _
                                If(Not String.IsNullOrWhiteSpace(view), " > " & view & _
                                                           If(Not String.IsNullOrWhiteSpace(nomeMapa), " > " & nomeMapa, ""), _
                               "")
        gbCaminhoMapa.Text = Caminho
    End Sub

    Private Sub LimparMapa()
        ' Clears the old columns so the grid keeps none of the previous map's columns once the
        ' data source is dropped.
        gc_gvMapa.Columns.Clear()
        gcMapa.DataSource = Nothing
        gbCaminhoMapa.Text = String.Empty
    End Sub

    Private Sub CarregarGlueFamilia()
        ' Columns are cleared before the new source is assigned so the view builds them again from
        ' the source's fields. The loop then names each column after its field.
        gluevFamilia.Columns.Clear()
        glueFamilia.Properties.DataSource = Class_SolretorMapa.GetFamiliasView
        glueFamilia.Properties.DisplayMember = "Familia"
        glueFamilia.Properties.ValueMember = "Familia"
        For Each gc As GridColumn In gluevFamilia.Columns
            gc.Name = gc.FieldName
        Next
        gluevFamilia.BestFitColumns()
    End Sub

    Private Sub CarregarGlueViews()
        gluevViews.Columns.Clear()
        glueViews.Properties.DataSource = Class_SolretorMapa.GetViewsView
        glueViews.Properties.DisplayMember = "Tabela"
        glueViews.Properties.ValueMember = "Tabela"
        For Each gc As GridColumn In gluevViews.Columns
            gc.Name = gc.FieldName
        Next
        gluevViews.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Returns True only when grava succeeds and a tree reload has been requested. It returns False
    ''' when the user declines to save without permissions or when grava fails.
    ''' </summary>
    Private Function GravarMapa() As Boolean
        Dim novoMapa As New Class_SolretorMapa
        With novoMapa
            .Familia = CStr(glueFamilia.EditValue)
            .Nome = CStr(txtNomeMapa.EditValue)
            .View = CStr(glueViews.EditValue)
            .ColunasIdent = GetColunasIdent()
            .Filtros = GetFiltros()
            .Permissoes = GetPermissoes()
            ' With no selected profile the user must confirm, and No is the default button.
            ' Choosing No reloads the profile selection for the id in txtIdMapa and aborts before
            ' anything is saved.
            If .Permissoes.Count < 1 Then
                If MsgBox("Nenhuma perfil terá permissão para visualizar este mapa. Pretende continuar?", MsgBoxStyle.Question + vbYesNo + vbDefaultButton2, "CYBEZO") = MsgBoxResult.Yes Then
                Else
                    CarregarPerfis(CInt(txtIdMapa.Text))
                    Return False
                End If
            End If
            ' The error text comes from the map object's message and is shown prefixed with
            ' "ERROR: ".
            If Not .grava Then
                MsgBox("ERROR: " & .message, MsgBoxStyle.Critical, "CYBEZO")
                Return False
            End If
        End With
        carregarMapas()
        Return True
    End Function

    ''' <summary>
    ''' Reads every row of the identifying-columns grid, not only the selected ones. Each row yields
    ''' one Coluna/Formulário pair, and an empty grid yields an empty list.
    ''' </summary>
    Private Function GetColunasIdent() As List(Of Class_SolretorMapa.ColunaIdentificadora)
        Dim colunas As New List(Of Class_SolretorMapa.ColunaIdentificadora)
        For i As Integer = 0 To gc_gvColunasIdentificadoras.RowCount - 1
            Dim colunaIdentificadora As New Class_SolretorMapa.ColunaIdentificadora
            With colunaIdentificadora
                .NomeColuna = gc_gvColunasIdentificadoras.GetRowCellValue(i, "Coluna")
                .NomeFormulario = gc_gvColunasIdentificadoras.GetRowCellValue(i, "Formulário")
            End With
            colunas.Add(colunaIdentificadora)
        Next
        Return colunas
    End Function

    ''' <summary>
    ''' Only the selected rows of the filter grid become filters. When the "Filtro" cell is blank,
    ''' the column name is used as the label, so column "X" with no label shows "X".
    ''' </summary>
    Private Function GetFiltros() As List(Of Class_SolretorMapa.Filtro)
        Dim listaFiltros As New List(Of Class_SolretorMapa.Filtro)
        For Each i As Integer In gc_gvFiltros.GetSelectedRows()
            Dim filtro As New Class_SolretorMapa.Filtro With {.NomeColuna = CStr(gc_gvFiltros.GetRowCellValue(i, "Coluna")), _
                                                         .TipoColuna = CStr(gc_gvFiltros.GetRowCellValue(i, "Tipo")), _
                                                         .NomeFiltro = If(String.IsNullOrWhiteSpace(CStr(gc_gvFiltros.GetRowCellValue(i, "Filtro"))), _
                                                                          .NomeColuna, CStr(gc_gvFiltros.GetRowCellValue(i, "Filtro"))), _
                                                         .Obrigatorio = CBool(gc_gvFiltros.GetRowCellValue(i, "Obrigatório"))}
            listaFiltros.Add(filtro)
        Next
        Return listaFiltros
    End Function

    ''' <summary>
    ''' Each selected profile row becomes one permission from its ID cell. An empty result triggers
    ''' the confirmation in GravarMapa.
    ''' </summary>
    Private Function GetPermissoes() As List(Of Class_SolretorMapa.Permissao)
        Dim permissao As New List(Of Class_SolretorMapa.Permissao)
        For Each i As Integer In gc_gvPerfis.GetSelectedRows()
            Dim perfil As New Class_SolretorMapa.Permissao
            With perfil
                .IdPerfil = CInt(gc_gvPerfis.GetRowCellValue(i, "ID"))
            End With
            permissao.Add(perfil)
        Next
        Return permissao
    End Function

#Region "Filtros"

    Private Sub carregarMapas()
        ' The guard stops RunWorkerAsync from being called while the worker is busy, which
        ' BackgroundWorker rejects. A reload requested at that moment is simply skipped.
        If bwTreeMapas.IsBusy Then Exit Sub
        ppTreeMapas.Show()
        bwTreeMapas.RunWorkerAsync()
    End Sub

    Private Sub CarregarFiltros(ByVal Familia As String, ByVal Mapa As String)
        ' Removes the previous map's editors first so filters from earlier maps do not pile up in
        ' the panel.
        tnpFiltros.Clear()
        Dim id_mapa As Integer = 0
        ' GetId fills id_mapa by reference. It starts at 0, so the filter queries below receive 0
        ' if no id is set.
        Class_SolretorMapa.GetId(id_mapa, Familia, Mapa)
        Filtros = Class_SolretorMapa.Filtro.getFiltros(id_mapa)
        FiltrosData = Class_SolretorMapa.Filtro.getFiltrosDate(id_mapa)
        glueColunaData.Properties.DataSource = FiltrosData
        ' The selected value is the real column name used in the BETWEEN condition, while the list
        ' displays the filter label.
        glueColunaData.Properties.ValueMember = "strNomeColuna"
        glueColunaData.Properties.DisplayMember = "strNomeFiltro"
        For Each filtro As Class_SolretorMapa.Filtro In Filtros
            adicionarFiltros(filtro.TipoColuna, filtro.NomeFiltro, filtro.NomeColuna, filtro.Obrigatorio)
        Next
    End Sub

    ''' <summary>
    ''' Maps an SQL type name to an editor. Text and char types get a plain TextEdit, and integer
    ''' and decimal types get a TextEdit with a key-press validator. A bit column gets a three-state
    ''' CheckEdit, and any other type name adds nothing. Mandatory items get "*" appended to their
    ''' caption.
    ''' </summary>
    Private Sub adicionarFiltros(ByVal tipoFiltro As String, ByVal nomefiltro As String, ByVal nomeColuna As String, Optional ByVal obrigatorio As Boolean = False)
        If tipoFiltro = "nchar" Or tipoFiltro = "varchar" Or tipoFiltro = "ntext" Or tipoFiltro = "nvarchar" Or tipoFiltro = "text" Then
            Dim LCItem As LayoutControlItem = tnpFiltros.AddItem
            ' Name carries the column and Tag the mandatory flag. aplicarFiltros reads both back
            ' to build and validate the WHERE clause.
            Dim txt As New DevExpress.XtraEditors.TextEdit With {.Name = nomeColuna, _
                                                   .Tag = obrigatorio}
            LCItem.Text = nomefiltro
            If obrigatorio Then LCItem.Text += "*"
            LCItem.Control = txt
            LCItem.ControlAlignment = -1
        ElseIf tipoFiltro = "bigint" Or tipoFiltro = "smallint" Or tipoFiltro = "int" Then
            Dim LCItem As New LayoutControlItem
            Dim txt As New DevExpress.XtraEditors.TextEdit With {.Name = nomeColuna, _
                                                   .Tag = obrigatorio}
            LCItem.Text = nomefiltro
            If obrigatorio Then LCItem.Text += "*"
            ' Keystrokes are checked by the shared numeric validator. Decimal and float columns
            ' use the decimal validator instead.
            AddHandler txt.KeyPress, AddressOf Class_SolretorGlobais.validaTextBoxsNumeric
            LCItem.Control = txt
            LCItem.ControlAlignment = -1
            tnpFiltros.AddItem(LCItem)
        ElseIf tipoFiltro = "decimal" Or tipoFiltro = "float" Then
            Dim LCItem As LayoutControlItem = tnpFiltros.AddItem
            Dim txt As New DevExpress.XtraEditors.TextEdit With {.Name = nomeColuna, _
                                                   .Tag = obrigatorio}
            LCItem.Text = nomefiltro
            If obrigatorio Then LCItem.Text += "*"
            AddHandler txt.KeyPress, AddressOf Class_SolretorGlobais.validaTextBoxsDecimais
            LCItem.Control = txt
            LCItem.ControlAlignment = -1
        ElseIf tipoFiltro = "char" Then
            Dim LCItem As LayoutControlItem = tnpFiltros.AddItem
            Dim txt As New DevExpress.XtraEditors.TextEdit With {.Name = nomeColuna, _
                                                   .Tag = obrigatorio}
            LCItem.Text = nomefiltro
            LCItem.Control = txt
            If obrigatorio Then LCItem.Text += "*"
            LCItem.ControlAlignment = -1
        ElseIf tipoFiltro = "bit" Then
            Dim LCItem As LayoutControlItem = tnpFiltros.AddItem
            ' No Tag is set here, so aplicarFiltros reads CBool(Nothing) as False and never treats
            ' a bit filter as mandatory.
            Dim txt As New DevExpress.XtraEditors.CheckEdit With {.Name = nomeColuna}
            txt.Text = nomefiltro
            txt.Properties.AllowGrayed = True
            ' Starting Indeterminate means "no filter": aplicarFiltros skips a check box left in
            ' this state.
            txt.CheckState = CheckState.Indeterminate
            txt.Properties.GlyphAlignment = HorzAlignment.Far
            LCItem.Text = nomefiltro
            LCItem.Control = txt
            LCItem.ControlAlignment = -1
            LCItem.ControlAlignment = ContentAlignment.TopLeft
        End If

    End Sub

    ''' <summary>
    ''' Returns " WHERE " followed by conditions joined with AND, or an empty string when nothing
    ''' applies. It returns the sentinel "ERRO" after warning and focusing the editor when a
    ''' mandatory text filter is blank.
    ''' </summary>
    Private Function aplicarFiltros() As String
        Dim filtro As String = " WHERE "
        Dim Adicionado As Boolean = False
        'colocar controles data
        Dim colunaData As String = CStr(glueColunaData.EditValue)
        If Not String.IsNullOrWhiteSpace(colunaData) Then
            ' A missing start date becomes one tick after Date.MinValue, so the range has
            ' effectively no lower bound.
            Dim dataInicio_ As Date = If(Not String.IsNullOrWhiteSpace(CStr(dtpDataInicio.EditValue)), CDate(dtpDataInicio.EditValue), Date.MinValue.AddTicks(1))
            Dim DataInicio As String = dtpDataInicio.Text
            If String.IsNullOrWhiteSpace(DataInicio) Then
                dataInicio_ = Date.MinValue.AddTicks(1)
                DataInicio = dataInicio_.ToString("dd/MM/yyyy")
            End If
            Dim dataFim As Date = CDate(dtpDataFim.EditValue)
            Dim DataFim_ As String = dtpDataFim.Text
            If Not String.IsNullOrWhiteSpace(DataInicio) Then
                ' A blank end date becomes GETDATE(). With both dates blank, column D gives "[D]
                ' BETWEEN <minimum date> AND GETDATE()".
                filtro += "[" & colunaData & "] BETWEEN " & Class_SolretorGlobais.DateToQuery(dataInicio_, True) & " AND " & _
                                      If(String.IsNullOrWhiteSpace(DataFim_), "GETDATE()", Class_SolretorGlobais.DateToQuery(dataFim, True))
                If Not Adicionado Then Adicionado = True
            End If
        End If
        For con As Integer = 0 To lcFiltros.Controls.Count - 1
            ' Reads the mandatory flag that adicionarFiltros stored in Tag. A control with no Tag
            ' reads as False.
            Dim obrigatorio As Boolean = CBool(lcFiltros.Controls.Item(con).Tag)
            ' The exact type comparison excludes editors derived from TextEdit, so they are never
            ' read as text filters.
            If lcFiltros.Controls.Item(con).GetType = GetType(DevExpress.XtraEditors.TextEdit) Then
                Dim tempString As String = String.Empty
                tempString = lcFiltros.Controls.Item(con).Text
                If Not String.IsNullOrWhiteSpace(tempString) Then
                    ' Adicionado ensures only conditions after the first one get the " AND "
                    ' prefix. With a date range set, the first text filter is already joined with
                    ' AND.
                    If Not Adicionado Then
                        filtro += "[" & lcFiltros.Controls.Item(con).Name & "] LIKE '" & Class_SolretorGlobais.StringToQuery(tempString) & "'"
                        Adicionado = True
                    Else
                        filtro += " AND [" & lcFiltros.Controls.Item(con).Name & "] LIKE '" & Class_SolretorGlobais.StringToQuery(tempString) & "'"
                    End If
                Else
                    If obrigatorio Then
                        MsgBox("Preencha os campos obrigatórios.", MsgBoxStyle.Exclamation, "CYBEZO")
                        lcFiltros.Controls.Item(con).Focus()
                        Return "ERRO"
                    End If
                End If
            End If
            If lcFiltros.Controls.Item(con).GetType = GetType(DevExpress.XtraEditors.CheckEdit) Then
                Dim tempCheckState As CheckState = DirectCast(lcFiltros.Controls.Item(con), DevExpress.XtraEditors.CheckEdit).CheckState
                Dim tempBoolean As Boolean = DirectCast(lcFiltros.Controls.Item(con), DevExpress.XtraEditors.CheckEdit).Checked
                ' An indeterminate check box adds no condition and jumps straight to the next
                ' control.
                If tempCheckState = CheckState.Indeterminate Then GoTo SALTA
                If Not Adicionado Then
                    ' The Boolean is concatenated as its text, so a checked box on column B gives
                    ' "[B] = 'True'".
                    filtro += "[" & lcFiltros.Controls.Item(con).Name & "] = '" & tempBoolean & "'"
                    Adicionado = True
                Else
                    filtro += " AND [" & lcFiltros.Controls.Item(con).Name & "] = '" & tempBoolean & "'"
                End If
            End If
SALTA:
        Next
        ' Nothing was added, so an empty string is returned rather than a bare WHERE.
        If filtro = " WHERE " Then filtro = String.Empty
        Return filtro
    End Function

#End Region

    ''' <summary>
    ''' The menu item's Tag holds a form name. The first ColunasIdent row with that "Formulário"
    ''' gives the grid column whose focused-row value is read. With no matching row, the handler
    ''' exits.
    ''' </summary>
    Private Sub MenuContext(sender As Object, e As EventArgs)
        Dim mnu As DXMenuItem = DirectCast(sender, DXMenuItem)
        Dim acao As String = CStr(mnu.Tag)
        Dim coluna As String = String.Empty
        Dim ColunasRows() As DataRow = ColunasIdent.Select("Formulário = '" & acao & "'")
        If ColunasRows.Length > 0 Then
            coluna = CStr(ColunasRows(0).Item("Coluna"))
        Else
            Exit Sub
        End If
        Dim valor As String = CStr(gc_gvMapa.GetFocusedRowCellValue(coluna))
    End Sub

    ''' <summary>
    ''' Traduzir defaults to True, so the form is translated on load unless the caller passes False.
    ''' </summary>
    Public Sub New(Optional ByVal Traduzir As Boolean = True)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Traduzir = Traduzir
    End Sub

    ''' <summary>
    ''' The tree load runs in the background while the lookups and the identifying-columns grid are
    ''' filled on the UI thread.
    ''' </summary>
    Private Sub FormMapas_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Traduzir Then AtualizaFormTexts()
        carregarMapas()
        CarregarGlueFamilia()
        CarregarGlueViews()
        CarregarColunasIdentificadoras(String.Empty, String.Empty)
    End Sub

    Private Sub btnSair_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizar.Click
        carregarMapas()
    End Sub

#Region "Criar"
    '--------------------------------------------------------------------------------------------------------------'

    Private Sub glueFamilia_QueryPopUp(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles glueFamilia.QueryPopUp
        ' Reloaded each time the popup opens so newly saved families appear without reopening the
        ' form.
        CarregarGlueFamilia()
    End Sub

    Private Sub glueViews_QueryPopUp(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles glueViews.QueryPopUp
        CarregarGlueViews()
    End Sub

    Private Sub btnCriar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCriar.Click
        ' The Boolean result is not used; failures have already been reported to the user inside
        ' GravarMapa.
        GravarMapa()
    End Sub

    Private Sub btnExportar_Click(sender As System.Object, e As System.EventArgs) Handles btnExportar.Click
        Dim Familia As String = String.Empty
        Dim View As String = String.Empty
        Dim Mapa As String = String.Empty
        Dim Ficheiro As String
        ' Decodes the focused node the same way as AtualizarCaminho. The suggested file name is
        ' the map, or else the view, plus a yyyyMMdd-HHmmss timestamp. At level 0 both are blank,
        ' so the name starts with " - ".
        Dim level As Integer = tlMapas.FocusedNode.Level
        If level = 0 Then
            Familia = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        ElseIf level = 1 Then
            Familia = CStr(tlMapas.FocusedNode.Item("col_familia"))
            View = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        ElseIf level = 2 Then
            Familia = CStr(tlMapas.FocusedNode.ParentNode.Item("col_familia"))
            View = CStr(tlMapas.FocusedNode.Item("col_familia"))
            Mapa = CStr(tlMapas.FocusedNode.Item("col_mapa"))
        End If
        Ficheiro = If(Not String.IsNullOrWhiteSpace(Mapa), Mapa, View)
        Dim dlg As New SaveFileDialog
        dlg.FileName = Ficheiro & " - " & Date.Now.ToString("yyyyMMdd-HHmmss")
        dlg.Filter = "Excel | *.xlsx|PDF | *.pdf"
        If dlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' The format follows the chosen extension. EndsWith is case-sensitive, so a name typed as
        ' ".XLSX" or with another extension exports nothing.
        If dlg.FileName.EndsWith(".xlsx") Then
            gc_gvMapa.ExportToXlsx(dlg.FileName)
        ElseIf dlg.FileName.EndsWith(".pdf") Then
            gc_gvMapa.ExportToPdf(dlg.FileName)
        End If
    End Sub

    Private Sub gc_gvMapa_PrintInitialize(sender As Object, e As DevExpress.XtraGrid.Views.Base.PrintInitializeEventArgs) Handles gc_gvMapa.PrintInitialize
        Dim ps As PrintingSystemBase = TryCast(e.PrintingSystem, PrintingSystemBase)
        ' Grid output is laid out in landscape with all four margins set to zero.
        ps.PageSettings.Landscape = True
        With ps.PageSettings.Margins
            .Top = 0
            .Bottom = 0
            .Left = 0
            .Right = 0
        End With
    End Sub

#End Region

End Class

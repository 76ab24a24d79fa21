' Handles the product form's events for the equipment grid, the mould lookup, the article
' attachments and the dimension, cut and stock grids. Equipment rows start with defaults and get
' their description looked up when the code changes. Edits are checked for duplicates, unknown or
' inactive codes and non-positive quantities, and rows flagged as deleted are drawn struck out.
' Clicking a dimension row fills the dimension and cut fields, then reloads the cut and stock
' grids. That click also reads the focused article tile and focused operation tile, so those must
' already be selected. Tooltips show cell values, dimension names or the reserved pieces of a
' stock SSCC.
Imports PELVETOR.ProcessoTempo
Imports PELVETOR.Class_SolretorComponente
Imports PELVETOR.Class_MyExtensions
Imports System.IO

Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel
Imports PELVETOR.Class_SolretorArtigo
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Tile
Imports System.CodeDom.Compiler
Imports Neodynamic.SDK.Barcode
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraGrid.Views.Card

Partial Public Class FormProduto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every cell of a new row gets a defined value instead of DBNull, so the Boolean read of
    ''' "Eliminado" in RowStyle has a value to convert. The zero quantity is only a starting value:
    ''' ValidatingEditor rejects it once the user edits the Qtd. cell.
    ''' </summary>
    Private Sub gc_gvEquipamentos_InitNewRow(sender As Object, e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles gc_gvEquipamentos.InitNewRow
        gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Código", String.Empty)
        gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Descrição", String.Empty)
        gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Qtd.", 0)
        gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Exclusivo", False)
        gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Eliminado", False)
    End Sub

    Private Sub gc_gvEquipamentos_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gc_gvEquipamentos.CellValueChanged
        ' Only a change of code triggers the lookup. Setting "Descrição" below raises this event
        ' again, but for another column, so it does not repeat.
        If e.Column.FieldName = "Código" Then
            Dim designacao As String = Class_SolretorComponente.Operacao.Equipamento.GetDescricao(e.Value)
            gc_gvEquipamentos.SetRowCellValue(e.RowHandle, "Descrição", designacao)
        End If
    End Sub

    ''' <summary>
    ''' Adds to row menus only a header showing "[code] - description" and a "Remover" item.
    ''' </summary>
    Private Sub gc_gvEquipamentos_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gc_gvEquipamentos.PopupMenuShowing
        If Not e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Return
        End If
        ' Negative handles, such as group rows or the new-item row, get no extra items.
        If e.HitInfo.InRow AndAlso e.HitInfo.RowHandle >= 0 Then

            Dim codEquipamento As String = gc_gvEquipamentos.GetRowCellValue(e.HitInfo.RowHandle, "Código")
            Dim designacao As String = gc_gvEquipamentos.GetRowCellValue(e.HitInfo.RowHandle, "Descrição")

            Dim mnuHeader As New DXMenuHeaderItem()
            mnuHeader.Caption = String.Concat("[", codEquipamento, "] - ", designacao)
            e.Menu.Items.Add(mnuHeader)

            Dim mnu As New DevExpress.Utils.Menu.DXMenuItem("Remover", New EventHandler(AddressOf EliminarEquipamento))
            ' The clicked row's handle travels in Tag, so the item stays tied to the row that was
            ' right-clicked even if focus moves.
            mnu.Tag = e.HitInfo.RowHandle
            mnu.BeginGroup = True
            e.Menu.Items.Add(mnu)

        End If

    End Sub

    ''' <summary>
    ''' Rows whose "Eliminado" flag is set are greyed and struck through. HighPriority lets this
    ''' appearance win over other row appearances such as selection.
    ''' </summary>
    Private Sub gc_gvEquipamentos_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gc_gvEquipamentos.RowStyle

        If e.RowHandle < 0 Then Return

        Dim eliminado As Boolean = gc_gvEquipamentos.GetRowCellValue(e.RowHandle, "Eliminado")
        If eliminado Then
            e.Appearance.ForeColor = Color.Gray
            e.Appearance.FontStyleDelta = FontStyle.Strikeout
            e.HighPriority = True
        End If

    End Sub

    Private Sub gc_gvEquipamentos_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles gc_gvEquipamentos.ValidatingEditor

        ' When editing through the edit form the column comes from the event arguments; for
        ' in-place editing the focused column is used.
        Dim view As ColumnView = CType(sender, ColumnView)
        Dim column As GridColumn = TryCast(e, EditFormValidateEditorEventArgs)?.Column

        If column Is Nothing Then column = view.FocusedColumn

        ' The value starts as valid, and only the checks below can reject it.
        e.Valid = True

        If column Is view.Columns("Código") Then
            ' Searches for another row with the same code. For example, with "EQ1" in row 0 and
            ' "EQ2" in row 1, typing "EQ1" into row 1 returns handle 0, which is not the focused
            ' row, so the edit is refused. Re-entering a row's own code finds that row and passes.
            Dim RowHandleEquipamento As Integer = (view.LocateByValue(column.FieldName, e.Value))

            If ((view.IsValidRowHandle(RowHandleEquipamento)) AndAlso (Not RowHandleEquipamento = view.FocusedRowHandle)) Then
                e.ErrorText = "O equipamento já existe na grelha."
                e.Valid = False
            Else
                ' A code that is not a duplicate must still exist and must not be inactive.
                If Not Class_SolretorEquipamento.Existe(e.Value) OrElse Class_SolretorEquipamento.IsInativo(e.Value) Then
                    e.ErrorText = "Equipamento não válido"
                    e.Valid = False
                End If
            End If

        ElseIf column Is view.Columns("Qtd.") Then

            ' Zero and negative quantities are both rejected.
            If e.Value <= 0 Then
                e.ErrorText = "Quantidade não válida"
                e.Valid = False
            End If

        End If

    End Sub


    ''' <summary>
    ''' The mould list is reloaded every time the popup opens, so it reflects the current data. The
    ''' code field serves as both the stored value and the displayed text.
    ''' </summary>
    Private Sub glueMoldes_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueMoldes.QueryPopUp
        glueMoldes.Properties.DataSource = Class_SolretorMolde.GetLista(False)
        glueMoldes.Properties.ValueMember = "codigo"
        glueMoldes.Properties.DisplayMember = "codigo"

    End Sub

    Private Sub btnProcurarDimensoes_Click(sender As Object, e As EventArgs) Handles btnProcurarDimensoes.Click
        CarregarGrelhaDimensoes()
    End Sub

    ''' <summary>
    ''' Opens DialogNovoComponente prefilled with material, material type, format and four
    ''' dimensions. On OK, it builds a Class_SolretorArtigo from the dialog's results and saves it.
    ''' The function returns False only when saving fails, after showing the error.
    ''' </summary>
    Private Function CriarArtigoDimensoes(ByVal material As String, ByVal tipoMaterial As String, ByVal formato As String, ByVal D1 As Decimal, ByVal D2 As Decimal, ByVal D3 As Decimal, ByVal D4 As Decimal) As Boolean

        With New DialogNovoComponente(Class_SolretorGlobais.Teclado, material, tipoMaterial, formato, D1, D2, D3, D4)

            If .ShowDialog = DialogResult.OK Then

                Dim solretor As New Class_SolretorArtigo
                solretor.DispCompra = True
                solretor.Codigo = .CODIGO
                solretor.Descricao = .DESCRICAO
                solretor.CodMaterial = .MATERIAL
                solretor.CodTipoMaterial = .TIPO_MAT
                solretor.CodFormato = .FORMATO
                solretor.Dimensoes = .DIMENSOES
                ' A negative PRECO leaves both price fields untouched, while zero is applied. The
                ' unit price copies PVP1.
                If .PRECO >= 0 Then
                    solretor.PVP1 = .PRECO
                    solretor.PrecoUnitario = solretor.PVP1
                End If
                If Not String.IsNullOrWhiteSpace(.COD_IVA) Then solretor.CodIva = .COD_IVA
                ' A single unit fills the stock, purchase and sale units. Blank optional fields
                ' keep the article's own values.
                If Not String.IsNullOrWhiteSpace(.UNIDADE) Then
                    solretor.CodUnidadeStock = .UNIDADE
                    solretor.CodUnidadeCompra = solretor.CodUnidadeStock
                    solretor.CodUnidadeVenda = solretor.CodUnidadeStock
                End If
                If Not String.IsNullOrWhiteSpace(.CATEGORIA) Then solretor.CodTipoArtigo = .CATEGORIA
                If Not String.IsNullOrWhiteSpace(.FAMILIA) Then solretor.CodFamilia = .FAMILIA
                Dim ErrMsg As String
                ' The supplier entity is set only for a positive id.
                If .ENTIDADE_FORN > 0 Then solretor.IdEntidadeFornecedora = .ENTIDADE_FORN

                ErrMsg = String.Empty
                If Not solretor.grava(ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Critical, "CYBEZO")
                    Return False
                End If

            End If

        End With

        ' This is reached both after a successful save and when the dialog is not confirmed, so
        ' True does not mean an article was created.
        Return True

    End Function


    ''' <summary>
    ''' A right-click on an article tile builds a context menu. Its first entry is the article code,
    ''' followed by a "Carregar artigo" item that starts disabled and carries the code in Tag.
    ''' </summary>
    Private Sub gc_tvArtigos_MouseDown(sender As Object, e As MouseEventArgs) Handles gc_tvArtigos.MouseDown

        If e.Button = MouseButtons.Right Then

            Dim hitInfo As DevExpress.XtraGrid.Views.Tile.ViewInfo.TileViewHitInfo = Me.gc_tvArtigos.CalcHitInfo(e.Location)
            If Not hitInfo.InItem Then Return

            ' The menu is shared, so it is cleared first to stop items from earlier clicks from
            ' piling up.
            ContextMenuStrip1.Items.Clear()

            Dim CodArtigo As Object = CType(gc_tvArtigos, TileView).GetRowCellValue(hitInfo.RowHandle, "CodArtigo")
            ContextMenuStrip1.Items.Add(CodArtigo)

            Dim mItem As New ToolStripMenuItem("Carregar artigo")
            mItem.Tag = CodArtigo
            mItem.Enabled = False
            AddHandler mItem.Click, AddressOf MenuContexto_CarregarArtigo
            ContextMenuStrip1.Items.Add(mItem)

            ' The menu is shown at the mouse position relative to the grid control that hosts the
            ' tile view.
            ContextMenuStrip1.Show(gc_tvArtigos.GridControl, e.Location)

        End If

    End Sub


    ''' <summary>
    ''' Opens the latest PDF of the focused article. Its stored relative path is joined to the
    ''' attachments root, and a separator is inserted only when neither side supplies one. For
    ''' example, a root of "C:\Anexos" and a path of "a\b.pdf" give "C:\Anexos\a\b.pdf". A blank
    ''' path, a missing file or a failed launch ends the click silently.
    ''' </summary>
    Private Sub picPDF_Click(sender As Object, e As EventArgs) Handles picPDF.Click

        Dim CodArtigo As String = CType(gc_tvArtigos, TileView).GetFocusedRowCellValue("CodArtigo")
        Dim relativePath As String = Class_SolretorArtigo.GetUltimoPdf(CodArtigo)
        ' Nothing is turned into an empty string so that one blank check covers both cases.
        If relativePath Is Nothing Then relativePath = String.Empty
        If String.IsNullOrWhiteSpace(relativePath) Then Return

        Dim dirSep As Char = System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = Class_SolretorGlobais.PathAnexosRoot & If(relativePath.StartsWith(dirSep) OrElse Class_SolretorGlobais.PathAnexosRoot.EndsWith(dirSep), "", dirSep) & relativePath
        If Not System.IO.File.Exists(fullPath) Then Return

        Try
            ' Process.Start with a file path opens it in the application associated with its
            ' extension.
            Process.Start(fullPath)
        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' Works the same way as picPDF_Click, but uses the path of the latest 2D file.
    ''' </summary>
    Private Sub pic2D_Click(sender As Object, e As EventArgs) Handles pic2D.Click

        Dim CodArtigo As String = CType(gc_tvArtigos, TileView).GetFocusedRowCellValue("CodArtigo")
        Dim relativePath As String = Class_SolretorArtigo.GetUltimo2D(CodArtigo)
        If relativePath Is Nothing Then relativePath = String.Empty
        If String.IsNullOrWhiteSpace(relativePath) Then Return

        Dim dirSep As Char = System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = Class_SolretorGlobais.PathAnexosRoot & If(relativePath.StartsWith(dirSep) OrElse Class_SolretorGlobais.PathAnexosRoot.EndsWith(dirSep), "", dirSep) & relativePath
        If Not System.IO.File.Exists(fullPath) Then Return

        Try
            Process.Start(fullPath)
        Catch ex As Exception
        End Try

    End Sub


    Private Sub gc_gvArtigosDims_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_gvArtigosDims.FocusedRowChanged

    End Sub

    ''' <summary>
    ''' Clicking a dimension row copies its D1 to D4 into both the dimension fields and the cut
    ''' fields. It then looks up the component for the focused article, this dimension code and the
    ''' focused operation, and reloads the grids.
    ''' </summary>
    Private Sub gc_gvArtigosDims_RowClick(sender As Object, e As RowClickEventArgs) Handles gc_gvArtigosDims.RowClick

        If e.RowHandle < 0 Then Return

        ' Focusing the clicked row first makes every focused-row read below refer to it.
        gc_gvArtigosDims.FocusedRowHandle = e.RowHandle

        Dim D1 As Decimal = CType(gc_gvArtigosDims.GetFocusedRowCellValue("D1"), Decimal)
        Dim D2 As Decimal = CType(gc_gvArtigosDims.GetFocusedRowCellValue("D2"), Decimal)
        Dim D3 As Decimal = CType(gc_gvArtigosDims.GetFocusedRowCellValue("D3"), Decimal)
        Dim D4 As Decimal = CType(gc_gvArtigosDims.GetFocusedRowCellValue("D4"), Decimal)

        ' The format prints up to 25 decimals without trailing zeros, so 12.500 becomes "12.5". A
        ' disabled field receives 0 instead of the row's value.
        txtD1.Text = If(txtD1.Enabled, D1.ToString("0.#########################"), 0)
        txtD2.Text = If(txtD2.Enabled, D2.ToString("0.#########################"), 0)
        txtD3.Text = If(txtD3.Enabled, D3.ToString("0.#########################"), 0)
        txtD4.Text = If(txtD4.Enabled, D4.ToString("0.#########################"), 0)
        txtD1_Corte.Text = If(txtD1_Corte.Enabled, D1.ToString("0.#########################"), 0)
        txtD2_Corte.Text = If(txtD2_Corte.Enabled, D2.ToString("0.#########################"), 0)
        txtD3_Corte.Text = If(txtD3_Corte.Enabled, D3.ToString("0.#########################"), 0)
        txtD4_Corte.Text = If(txtD4_Corte.Enabled, D4.ToString("0.#########################"), 0)

        Dim codArtigo As String = CType(gc_tvArtigos, TileView).GetFocusedRowCellValue("CodArtigo")
        Dim codOperacao As String = CType(gc_tvOperacoes, TileView).GetFocusedRowCellValue("Código")
        Dim codDimensoes As String = CType(gc_gvArtigosDims, GridView).GetFocusedRowCellValue("Código")

        ' When no component matches, the cut grid is emptied rather than left showing the previous
        ' row's cuts.
        Dim id As Integer? = Class_SolretorComponente.GetID(codArtigo, codDimensoes, codOperacao, Nothing, Nothing)

        If id.HasValue Then
            CarregarGrelhaCorte(id.Value, Nothing, Nothing)
        Else
            gcCorte.DataSource = Nothing
        End If

        ' The stock grid reloads for the dimension code whether or not a component was found.
        CarregarGrelhaStocks(codDimensoes, Nothing, Nothing)

    End Sub


    Private Sub TXTs_SELECT_ALL_Click(sender As Object, e As EventArgs) Handles txtPessoas.Click, txtTempoPeca.Click, txtTempoSetup.Click, txtQtdMinRent.Click, txtCusto.Click, txtD1.Click, txtD4.Click, txtD3.Click, txtD2.Click, txtD4_Corte.Click, txtQtdPecas.Click, txtD3_Corte.Click, txtD2_Corte.Click, txtD1_Corte.Click, txtTolerancia.Click
        ' Every control in the Handles list must be a CalcEdit, or this cast fails.
        Dim txt As CalcEdit = CType(sender, CalcEdit)
        txt.SelectAll()
    End Sub

    Private Sub GRIDVIEW_Variaveis_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gc_gvArtigosDims.RowCellStyle, gc_gvCorte.RowCellStyle, gc_gvCorteGeral.RowCellStyle
        If e.RowHandle < 0 Then Return
        Dim grid As GridView = CType(sender, GridView)
        ' Dimension cells are shaded when the companion Boolean column "<field> Variável" is true.
        ' For example, column "D2" reads "D2 Variável". Each grid wired to this handler needs that
        ' column for every dimension column.
        If Class_SolretorArtigo.Dimensao.IsColDimensao(e.Column.FieldName) Then
            Dim D As Integer = CInt(Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(e.Column.FieldName, 2), 1))
            Dim bolVariavel As Boolean = CType(grid.GetRowCellValue(e.RowHandle, e.Column.FieldName & " Variável"), Boolean)
            If bolVariavel Then
                e.Appearance.BackColor = Color.LightSeaGreen
            End If

        End If
    End Sub

    Private Sub ToolTipController1_GetActiveObjectInfo(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo

        ' Every control served by this controller is assumed to be a GridControl whose main view
        ' is a GridView.
        Dim grid As GridControl = CType(e.SelectedControl, GridControl)
        Dim gridView As GridView = CType(grid.MainView, GridView)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gridView.CalcHitInfo(e.ControlMousePosition)

        ' No tooltip appears outside data rows or over DBNull values.
        If Not (info.InRow) OrElse IsDBNull(gridView.GetRowCellValue(info.RowHandle, info.Column)) Then Return

        e.Info = New ToolTipControlInfo()
        ' The key combines the hit area and the row handle, so moving to another row or area
        ' produces a fresh tooltip.
        e.Info.Object = info.HitTest.ToString() & info.RowHandle.ToString()
        e.Info.ToolTipType = ToolTipType.SuperTip

        If e.SelectedControl Is gcArtigosDims OrElse e.SelectedControl Is gcCorte OrElse e.SelectedControl Is gcCorteGeral Then

            ' In the dimension and cut grids, the tooltip text is the cell value. For dimension
            ' columns, the title comes from the matching "Nome <field>" column when it has a
            ' value.
            e.Info.Text = gridView.GetRowCellValue(info.RowHandle, info.Column)

            If info.Column Is Nothing Then Return

            If Class_SolretorArtigo.Dimensao.IsColDimensao(info.Column.FieldName) Then
                Dim nomeDim As Object = gridView.GetRowCellValue(info.RowHandle, "Nome " & info.Column.FieldName)
                If IsDBNull(nomeDim) Then Return
                e.Info.Title = nomeDim
            End If

        ElseIf e.SelectedControl Is gcArtigosStock Then

            ' Stock rows show a tooltip only when part of their quantity is reserved.
            Dim qtdRes As Decimal = gridView.GetRowCellValue(info.RowHandle, "Qtd. Reservada")
            If qtdRes <= 0 Then Return

            Dim sscc As String = gridView.GetRowCellValue(info.RowHandle, "SSCC")

            e.Info.Title = "Peças:"

            ' Each cut line with a positive quantity for this SSCC adds one line of the form
            ' "order.position (quantity unit)". For example, order 120, position 3 and 2 units of
            ' "UN" give "120.3 (2 UN)".
            Dim dt As DataTable = Class_SolretorComponente.Detalhe.Corte.GetViewCortePorSSCC(sscc)

            For Each row As Object In dt.Rows
                Dim qtd As Decimal = row("Qtd.")
                If qtd <= 0 Then Continue For
                Dim componente As String = row("Componente")
                Dim enc As String = row("Nº Encomenda") & "." & row("Pos. Encomenda")
                ' A DBNull unit becomes an empty string before the comparison. Any unit that
                ' differs from the component's stock unit is converted, so every line is shown in
                ' stock units.
                Dim un As String = If(IsDBNull(row("Un.")), "", row("Un."))
                Dim unStk As String = Class_SolretorArtigo.GetUnidadeStock(componente, Nothing, Nothing)

                If Not un = unStk Then
                    qtd = Class_Erp_Unidade.Conversao.Converter(un, unStk, qtd, Nothing, Nothing)
                End If

                e.Info.Text &= enc & " (" & qtd.ToString("0.#########################") & " " & unStk & ")" & vbNewLine
            Next

        End If

    End Sub
End Class

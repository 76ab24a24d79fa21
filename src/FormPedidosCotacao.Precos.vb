' Drives the price comparison view of the quotation form. Focusing a supplier tile reads its
' "Código" cell, binds that supplier's table from DictCotacoes to gcArtigosPrecos and sets up
' editors and edit-form columns. Export depends on that same focus event: it steps focus through
' every supplier and writes one .xls file per supplier. Header and row colouring for the files
' comes from a CustomizeCell handler that repeats the on-screen Detalhe rule. Other handlers
' format numbers, switch the Adjudicado column in bulk on double-click and build cell tooltips.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.EditForm
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPrinting
Imports System.Data.SqlClient
Imports System.IO
Imports System.Runtime.InteropServices

Partial Public Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

    'Controlo das Colunas do Documento Activo
    Private Sub gc_tvFornecedoresPrecos_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gc_tvFornecedoresPrecos.FocusedRowChanged
        Dim c2 As String
        Dim Fornecedor As String
        ' A negative handle means no data row has focus, so the item grid is cleared rather than
        ' left showing the previous supplier's table.
        If e.FocusedRowHandle < 0 Then
            gcArtigosPrecos.DataSource = Nothing
        Else
            c2 = txtNumeroDoc.Text
            Fornecedor = CStr(gc_tvFornecedoresPrecos.GetFocusedRowCellValue("Código"))

            ' A supplier with no entry in DictCotacoes also gets an empty grid, so the indexer
            ' below only runs for keys that exist.
            If DictCotacoes.ContainsKey(Fornecedor) = False Then
                gcArtigosPrecos.DataSource = Nothing
            Else
                gcArtigosPrecos.DataSource = DictCotacoes(Fornecedor)
                gc_gvArtigosPrecos.BestFitColumns()
                ' Leaves no data row focused after the new table is bound.
                gc_gvArtigosPrecos.FocusInvalidRow()

                ' Column setup runs again on every supplier change, so editors and visibility
                ' apply to whichever table is bound now.
                For Each c As GridColumn In gc_gvArtigosPrecos.Columns
                    ' Only Valor, Data Entrega, Observações and Adjudicado stay in the edit form.
                    ' The supplier, request number and dimension-name columns are also hidden in
                    ' the grid, and btnExportar_Click brings them back for the files.
                    If c.FieldName <> "Valor" AndAlso c.FieldName <> "Data Entrega" AndAlso c.FieldName <> "Observações" AndAlso c.FieldName <> "Adjudicado" Then
                        c.OptionsEditForm.Visible = DefaultBoolean.False
                        Dim lstCol As New List(Of String)
                        lstCol.Add("Fornecedor")
                        lstCol.Add("Nº Pedido")
                        lstCol.Add("Nome D1")
                        lstCol.Add("Nome D2")
                        lstCol.Add("Nome D3")
                        lstCol.Add("Nome D4")
                        lstCol.Add("Nome D5")
                        lstCol.Add("Nome D6")
                        lstCol.Add("Nome D7")
                        If lstCol.Contains(c.FieldName) Then
                            c.Width = 0
                            c.Visible = False
                        End If
                    ElseIf c.FieldName = "Observações" Then
                        ' The memo editor spans four rows of the edit form and sits at edit-form
                        ' position 2.
                        c.ColumnEdit = New RepositoryItemMemoEdit
                        c.OptionsEditForm.ColumnSpan = 1
                        c.OptionsEditForm.RowSpan = 4
                        c.OptionsEditForm.CaptionLocation = EditFormColumnCaptionLocation.Near
                        c.OptionsEditForm.UseEditorColRowSpan = False

                        c.OptionsEditForm.VisibleIndex = 2


                    ElseIf c.FieldName = "Adjudicado" Then
                        ' With AllowGrayed off the check box has only two states, which the
                        ' double-click toggle relies on.
                        Dim check As New RepositoryItemCheckEdit
                        check.AllowGrayed = False
                        c.ColumnEdit = check
                        c.OptionsColumn.AllowSort = DefaultBoolean.False
                    ElseIf c.FieldName = "Data Entrega" Then
                        Dim DataEntrega As New RepositoryItemDateEdit
                        c.ColumnEdit = DataEntrega
                    End If
                Next
            End If
        End If

    End Sub
    Private Sub btnExportar_Click(sender As Object, e As EventArgs) Handles btnExportar.Click
        ' If nothing is bound yet, focusing the first supplier binds its table through
        ' FocusedRowChanged. With no suppliers there is nothing to export.
        If gcArtigosPrecos.DataSource Is Nothing Then
            If gc_tvFornecedoresPrecos.RowCount > 0 Then
                gc_tvFornecedoresPrecos.FocusedRowHandle = 0
            Else
                Exit Sub
            End If
        End If
        Dim appPath As New FolderBrowserDialog
        appPath.Description = "Selecione um diretório onde serão guardados os ficheiros"
        appPath.SelectedPath = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)

        If appPath.ShowDialog <> DialogResult.OK Then Exit Sub

        ' Export walks the supplier tiles by moving focus. Each move raises FocusedRowChanged,
        ' which binds that supplier's table to gcArtigosPrecos and hides the export columns again,
        ' so they are laid out for each supplier. The original focus is restored afterwards.
        Dim currRowHandle As Int32 = gc_tvFornecedoresPrecos.FocusedRowHandle
        ' Starts from the first supplier. Each pass exports the bound table and then moves focus
        ' on, so the loop runs exactly RowCount times.
        gc_tvFornecedoresPrecos.MoveFirst()

        For i = 0 To gc_tvFornecedoresPrecos.RowCount - 1
        ' Assigning a VisibleIndex also makes a hidden column visible. The supplier and request
        ' columns lead, and the seven dimension names take even positions 6 to 18.
        gc_gvArtigosPrecos.Columns("Adjudicado").Visible = False
        gc_gvArtigosPrecos.Columns("Nº Encomenda").Visible = False
        gc_gvArtigosPrecos.Columns("Fornecedor").VisibleIndex = 0
        gc_gvArtigosPrecos.Columns("Nº Pedido").VisibleIndex = 1
        gc_gvArtigosPrecos.Columns("Nome D1").VisibleIndex = 6
        gc_gvArtigosPrecos.Columns("Nome D2").VisibleIndex = 8
        gc_gvArtigosPrecos.Columns("Nome D3").VisibleIndex = 10
        gc_gvArtigosPrecos.Columns("Nome D4").VisibleIndex = 12
        gc_gvArtigosPrecos.Columns("Nome D5").VisibleIndex = 14
        gc_gvArtigosPrecos.Columns("Nome D6").VisibleIndex = 16
        gc_gvArtigosPrecos.Columns("Nome D7").VisibleIndex = 18

        gc_gvArtigosPrecos.BestFitColumns()

            Dim Fornecedor As String = CStr(gc_tvFornecedoresPrecos.GetFocusedRowCellValue("Código"))

            ' For example, EMPRESA "abc", document "12" and supplier "f01" give
            ' "<folder>\ABC_12_F01.xls". Only the name part is upper-cased.
            Dim filename As String = appPath.SelectedPath & IO.Path.DirectorySeparatorChar & (EMPRESA & "_" & txtNumeroDoc.Text & "_" & Fornecedor).ToUpper & ".xls"

            Dim options As New XlsExportOptionsEx()
            options.DocumentOptions.Author = EMPRESA
            options.DocumentOptions.Application = "CYBEZO"
            options.DocumentOptions.Company = "Empresa Exemplo"
            ' A new options object is built for each file, so the handler is attached once per
            ' export.
            AddHandler options.CustomizeCell, AddressOf options_CustomizeCell

            gcArtigosPrecos.ExportToXls(filename, options)
            gc_tvFornecedoresPrecos.MoveNext()
        Next

        ' Restoring focus rebinds the original supplier's table. The lines after it return the
        ' columns to the on-screen layout that FocusedRowChanged sets up.
        gc_tvFornecedoresPrecos.FocusedRowHandle = currRowHandle
        gc_gvArtigosPrecos.Columns("Adjudicado").Visible = True
        gc_gvArtigosPrecos.Columns("Fornecedor").Visible = False
        gc_gvArtigosPrecos.Columns("Nº Pedido").Visible = False
        gc_gvArtigosPrecos.Columns("Nº Encomenda").Visible = True
        gc_gvArtigosPrecos.Columns("Nome D1").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D2").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D3").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D4").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D5").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D6").Visible = False
        gc_gvArtigosPrecos.Columns("Nome D7").Visible = False

    End Sub
    Private Sub options_CustomizeCell(e As DevExpress.Export.CustomizeCellEventArgs)
        ' Header cells are written bold white on black.
        If e.AreaType = DevExpress.Export.SheetAreaType.Header Then
            e.Formatting.BackColor = Color.Black
            e.Formatting.Font.Color = Color.White
            e.Formatting.Font.Bold = True
            e.Handled = True
        ElseIf e.AreaType = DevExpress.Export.SheetAreaType.DataArea Then
            ' Rows whose Detalhe is false get the same PeachPuff background as in
            ' gc_gvArtigosPrecos_RowCellStyle, so the file matches the screen.
            If Not gc_gvArtigosPrecos.GetRowCellValue(e.RowHandle, "Detalhe") Then
                e.Formatting.BackColor = Color.PeachPuff
                e.Handled = True
            End If
            ' Boolean Detalhe values are written as ballot-box characters instead of TRUE/FALSE.
            If e.ColumnFieldName = "Detalhe" Then
                If TypeOf e.Value Is Boolean Then
                    e.Value = If(CBool(e.Value), "☑", "☐")
                    e.Handled = True
                End If
            End If
        End If
    End Sub
    Private Sub gc_gvArtigosPrecos_RowCellStyle(sender As Object, e As RowCellStyleEventArgs) Handles gc_gvArtigosPrecos.RowCellStyle
        ' Negative handles are not data rows and have no Detalhe value to read.
        If e.RowHandle < 0 Then Exit Sub
        If Not gc_gvArtigosPrecos.GetRowCellValue(e.RowHandle, "Detalhe") Then
            e.Appearance.BackColor = Color.PeachPuff
        End If
    End Sub
    Private Sub btnAbrirExcel_Click(sender As Object, e As EventArgs) Handles btnAbrirExcel.Click
        LerExcel()
    End Sub
    Private Sub gcArtigosPrecos_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles gcArtigosPrecos.MouseDoubleClick
        Dim info As GridHitInfo = gc_gvArtigosPrecos.CalcHitInfo(e.Location)
        ' Double-clicking the Adjudicado header works as a select-all toggle. If any row is
        ' unchecked, every row is set to True; only when all rows are checked are they all
        ' cleared. For example, True, False, True becomes all True. An empty grid skips both
        ' loops.
        If info.InColumn = True Then
            If info.Column.FieldName = "Adjudicado" Then
                Dim SetAll As Boolean = False
                For i As Integer = 0 To gc_gvArtigosPrecos.RowCount - 1
                    Dim val = CBool(gc_gvArtigosPrecos.GetRowCellValue(i, info.Column))
                    If Not val Then
                        SetAll = True
                        Exit For
                    End If
                Next
                For i As Integer = 0 To gc_gvArtigosPrecos.RowCount - 1
                    gc_gvArtigosPrecos.SetRowCellValue(i, info.Column, SetAll)
                Next
            End If
        End If
    End Sub
    Private Sub gc_gvArtigosPrecos_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gc_gvArtigosPrecos.CustomDrawCell
        ' Empty and non-data cells keep their default text.
        If e.RowHandle < 0 OrElse IsDBNull(e.CellValue) Then Exit Sub
        Dim lstDimensoes As New List(Of String)
        lstDimensoes.Add("D1")
        lstDimensoes.Add("D2")
        lstDimensoes.Add("D3")
        lstDimensoes.Add("D4")
        lstDimensoes.Add("D5")
        lstDimensoes.Add("D6")
        lstDimensoes.Add("D7")
        lstDimensoes.Add("Qtd. Consumo")
        Dim lstValores As New List(Of String)
        lstValores.Add("Valor")

        ' D1 to D7 and Qtd. Consumo use the CDqtd number of decimals, Valor uses CDvalorLinha, and
        ' Qtd. is shown with no decimals.
        If lstDimensoes.Contains(e.Column.FieldName) Then
            e.DisplayText = FormatNumber(e.CellValue, CDqtd)
        ElseIf lstValores.Contains(e.Column.FieldName) Then
            e.DisplayText = FormatNumber(e.CellValue, CDvalorLinha)
        ElseIf e.Column.FieldName = "Qtd." Then
            e.DisplayText = FormatNumber(e.CellValue, 0)
        End If
    End Sub
    Private Sub ToolTipController1_GetActiveObjectInfo(ByVal sender As Object, ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles ToolTipController1.GetActiveObjectInfo
        ' Tooltips are only built for the items grid. Any other control keeps the controller's
        ' default behaviour.
        If e.SelectedControl IsNot gcArtigosPrecos Then Return
        Dim info As GridHitInfo = gc_gvArtigosPrecos.CalcHitInfo(e.ControlMousePosition)
        ' No tooltip is shown outside data rows or over empty cells.
        If Not info.InRow OrElse IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(info.RowHandle, info.Column)) Then Return
        e.Info = New DevExpress.Utils.ToolTipControlInfo
        ' The controller treats the tooltip as the same object while this key is unchanged. The
        ' key combines the hit area and the row handle.
        e.Info.Object = info.HitTest.ToString() + info.RowHandle.ToString()
        e.Info.ToolTipType = ToolTipType.SuperTip
        e.Info.Text = CStr(gc_gvArtigosPrecos.GetRowCellValue(info.RowHandle, info.Column))
        If info.Column Is Nothing Then Return
        ' For a dimension column the tooltip title comes from the matching name column, for
        ' example D3 reads "Nome D3". A null name leaves the tooltip without a title.
        If Class_SolretorArtigo.Dimensao.IsColDimensao(info.Column.FieldName) Then
            Dim objNomeDimensao = gc_gvArtigosPrecos.GetRowCellValue(info.RowHandle, "Nome " & info.Column.FieldName)
            If IsDBNull(objNomeDimensao) Then Exit Sub
            e.Info.Title = CStr(objNomeDimensao)
        End If
    End Sub

End Class

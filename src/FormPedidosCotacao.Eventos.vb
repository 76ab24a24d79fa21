' Event handlers for a quotation-request form, plus an import of supplier prices from an Excel
' sheet into the price grid. Loading the form and the New button both reset the document and
' reload its lines; the navigation buttons ask Class_SolretorPedidoCotacao for a document number
' and pass it to CarregarDocumento. Clicking family tiles filters ArtigosRequisitados into the
' articles grid, and selecting articles reloads the supplier tiles for the families of the
' selected rows. The Documentos and Estados lists act as the allowed values when the user types
' into the type and state lookups.
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Tile

Partial Public Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

    Dim criar As Boolean = True
    Dim alterar As Boolean = True
    Dim eliminar As Boolean = True
    ''' <summary>
    ''' Set by the constructor; the navigation handlers below read ScrCharEmp instead of this field.
    ''' </summary>
    Dim EMPRESA As String = String.Empty
    ''' <summary>
    ''' Decimal-place counts start at 2 until something else assigns them.
    ''' </summary>
    Dim CDvalorLinha As Integer = 2
    Dim CDvalorTotal As Integer = 2
    Dim CDqtd As Integer = 2
    Dim CDperc As Integer = 2
    ''' <summary>
    ''' Checked by glueTiposDoc_EditValueChanging; a typed document type is rejected unless it
    ''' appears here.
    ''' </summary>
    Dim Documentos As New List(Of Class_SolretorTiposDocumento)
    ''' <summary>
    ''' Checked by glueEstados_EditValueChanging against each state's Id.
    ''' </summary>
    Dim Estados As New List(Of Class_SolretorTiposDocumentos_Estados)
    ''' <summary>
    ''' Unfiltered article table; every family-tile click builds a new DataView over it rather than
    ''' filtering the grid's current source.
    ''' </summary>
    Dim ArtigosRequisitados As New DataTable
    Dim DictDetalhes As New Dictionary(Of Integer, DataTable)
    Dim DictCotacoes As New Dictionary(Of String, DataTable)

    ''' <summary>
    ''' Fills Observações, Valor and Data Entrega in gc_gvArtigosPrecos from the first worksheet,
    ''' for the focused supplier. The sheet layout the code expects is a header row, then 1
    ''' supplier, 2 document number, 3 a check mark for the Detalhe flag, 4 article code, 8 to 20
    ''' (even columns) D1 to D7, 22 notes, 23 price and 24 delivery date.
    ''' </summary>
    Private Sub LerExcel()
        Dim numeroDoc As String = txtNumeroDoc.Text

        ' A negative handle means no supplier row is focused; when rows exist the first one is
        ' used instead of aborting.
        If gc_tvFornecedoresPrecos.FocusedRowHandle < 0 Then
            If gc_tvFornecedoresPrecos.RowCount > 0 Then
                gc_tvFornecedoresPrecos.MoveFirst()
            Else
                MsgBox("Selecione um fornecedor.", MsgBoxStyle.Exclamation, "CYBEZO")
                Exit Sub
            End If
        End If

        ' Every sheet row must name this supplier, compared case-insensitively.
        Dim fornecedor As String = gc_tvFornecedoresPrecos.GetFocusedRowCellValue("Código")


        ' A path already in txtFicheiro is reused; otherwise the dialog's choice is written back,
        ' and cancelling leaves it blank so the method exits.
        Dim excelFile As String = txtFicheiro.Text
        If String.IsNullOrWhiteSpace(excelFile) Then
            Dim ofD As New OpenFileDialog
            ofD.Filter = "Excel (*.xlsx, *.xls)|*.xlsx;*.xls"
            ofD.ShowDialog()
            excelFile = ofD.FileName
            txtFicheiro.Text = excelFile
        End If
        If String.IsNullOrWhiteSpace(excelFile) Then
            Exit Sub
        End If

        Dim oApp As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim oWb As Microsoft.Office.Interop.Excel.Workbook = oApp.Workbooks.Open(excelFile)
        Dim oWs As Microsoft.Office.Interop.Excel.Worksheet = oWb.Worksheets(1)
        Dim oRange As Microsoft.Office.Interop.Excel.Range = oWs.UsedRange
        ' UsedRange includes the header row, hence the minus one: a sheet with a header and 5 data
        ' rows gives 6 - 1 = 5, which must equal the grid's row count.
        If oRange.Rows.Count - 1 <> gc_gvArtigosPrecos.RowCount Then
            MsgBox("O ficheiro contém um número de linhas diferente.", MsgBoxStyle.Exclamation, "CYBEZO")
            oWb.Close()
            oApp.Quit()
            Exit Sub
        End If

        Dim houveErro As Boolean = False

        Try
            ' Starts at 2 to skip the header. The first failing row throws, which ends the whole
            ' import; grid rows updated by earlier sheet rows keep their new values.
            For m = 2 To oRange.Rows.Count
                Dim l2_Fornecedor As String = oRange(m, 1).Value
                ' An empty cell here or in column 2 makes the ToUpper call throw, which surfaces
                ' as a message through the Catch below.
                If Not l2_Fornecedor.ToUpper = fornecedor.ToUpper Then
                    Throw New Exception("Linha " & m & " do excel não pertence ao fornecedor selecionado." & vbNewLine &
                                        "Fornecedor selecionado: " & fornecedor & vbNewLine &
                                        "Fornecedor especificado: " & l2_Fornecedor)
                End If
                Dim l1_PedidoCotacao As String = oRange(m, 2).Value
                If Not l1_PedidoCotacao.ToUpper = numeroDoc.ToUpper Then
                    Throw New Exception("Linha " & m & " do excel não pertence a este documento." & vbNewLine &
                                        "Documento atual: " & numeroDoc & vbNewLine &
                                        "Documento especificado: " & l1_PedidoCotacao)
                End If
                Dim seleciona As String = oRange(m, 3).Value
                ' Only this exact check-mark character counts as selected; any other content,
                ' including an empty cell, gives False.
                Dim selected As Boolean = seleciona = "☑"
                Dim codigoArtigo As String = oRange(m, 4).Value
                If String.IsNullOrWhiteSpace(codigoArtigo) Then
                    Throw New Exception("Linha " & m & " do excel não contém código de artigo.")
                End If
                Dim d1 As Decimal = oRange(m, 8).Value
                Dim d2 As Decimal = oRange(m, 10).Value
                Dim d3 As Decimal = oRange(m, 12).Value
                Dim d4 As Decimal = oRange(m, 14).Value
                Dim d5 As Decimal = oRange(m, 16).Value
                Dim d6 As Decimal = oRange(m, 18).Value
                Dim d7 As Decimal = oRange(m, 20).Value
                Dim obs As String = oRange(m, 22).Value
                ' The cell is converted to Decimal and back to text, with both '.' and ','
                ' replaced by SeparadorDecimal so that the final CDec parses it with that
                ' separator.
                Dim precoRow As Decimal = CDec(CDec(oRange(m, 23).Value).ToString().Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal))

                ' An empty cell leaves the Nullable without a value, so DBNull is written to the
                ' grid further down.
                Dim dataEnt As Nullable(Of Date) = oRange(m, 24).Value

                ' Every grid row matching the code (case-insensitive), the Detalhe flag and all
                ' seven D values is updated, so one sheet row can update several grid rows, or
                ' none. Grid D values that are DBNull count as 0.
                For n = 0 To gc_gvArtigosPrecos.RowCount - 1
                    Dim codigoArtigoTemp As String = gc_gvArtigosPrecos.GetRowCellValue(n, "Código")
                    Dim detalheTemp As Boolean = gc_gvArtigosPrecos.GetRowCellValue(n, "Detalhe")
                    Dim d1Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D1")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D1"))
                    Dim d2Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D2")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D2"))
                    Dim d3Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D3")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D3"))
                    Dim d4Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D4")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D4"))
                    Dim d5Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D5")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D5"))
                    Dim d6Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D6")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D6"))
                    Dim d7Temp As Decimal = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "D7")), 0, gc_gvArtigosPrecos.GetRowCellValue(n, "D7"))
                    Dim obsTemp As String = If(IsDBNull(gc_gvArtigosPrecos.GetRowCellValue(n, "Observações")), "", gc_gvArtigosPrecos.GetRowCellValue(n, "Observações"))

                    If codigoArtigoTemp.ToUpper = codigoArtigo.ToUpper AndAlso
                        detalheTemp = selected AndAlso
                        d1 = d1Temp AndAlso
                        d2 = d2Temp AndAlso
                        d3 = d3Temp AndAlso
                        d4 = d4Temp AndAlso
                        d5 = d5Temp AndAlso
                        d6 = d6Temp AndAlso
                        d7 = d7Temp Then

                        ' Existing notes are kept and the supplier's notes are appended under a
                        ' marker line; for example "A" plus "B" becomes "A", newline, "---- Obs.
                        ' Fornecedor ----", newline, "B". Empty supplier notes leave the field
                        ' unchanged.
                        gc_gvArtigosPrecos.SetRowCellValue(n, "Observações", obsTemp & If(obsTemp.Length > 0, vbNewLine, "") & If(Not String.IsNullOrEmpty(obs), "---- Obs. Fornecedor ----" & vbNewLine & obs, ""))
                        gc_gvArtigosPrecos.SetRowCellValue(n, "Valor", precoRow)
                        gc_gvArtigosPrecos.SetRowCellValue(n, "Data Entrega", If(dataEnt.HasValue, dataEnt.Value, DBNull.Value))
                    End If

                Next
            Next
        Catch ex As Exception
            houveErro = True
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "CYBEZO")
        End Try


        ' Runs whether or not the import failed, as do the workbook close and Excel quit below.
        gc_gvArtigosPrecos.BestFitColumns()

        If Not houveErro Then
            MsgBox("Importação concluída.", MsgBoxStyle.Information, "CYBEZO")
        End If

        oWb.Close()
        oApp.Quit()
    End Sub

    Public Sub New(codEmpresa As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.EMPRESA = codEmpresa
    End Sub

    ''' <summary>
    ''' Same reset-then-load sequence as the New button.
    ''' </summary>
    Private Sub FormPedidosCotacao_Load(sender As Object, e As EventArgs) Handles Me.Load
        LimparDocumento()
        CarregarLinhas(False)
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimparDocumento()
        CarregarLinhas(False)
    End Sub

    ''' <summary>
    ''' The document-type list is reloaded each time the lookup's popup is about to open.
    ''' </summary>
    Private Sub glueTiposDoc_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueTiposDoc.QueryPopUp
        CarregarDocumentos()
    End Sub

    Private Sub glueTiposDoc_EditValueChanged(sender As Object, e As EventArgs) Handles glueTiposDoc.EditValueChanged
        ' Null or whitespace gives an empty type code; states are reloaded before one is selected
        ' and decimals are refreshed.
        txtTipoDoc.Text = If(String.IsNullOrWhiteSpace(glueTiposDoc.EditValue), "", glueTiposDoc.EditValue)
        CarregarEstados()
        SelecionarEstado()
        AtualizarCasasDecimais()
    End Sub

    Private Sub btnSair_Click(sender As Object, e As EventArgs) Handles btnSair.Click
        Me.Close()
    End Sub

    Private Sub btnPrimeiro_Click(sender As Object, e As EventArgs) Handles btnPrimeiro.Click
        Dim codEmpresa As String = ScrCharEmp
        Dim tipoDoc As String = txtTipoDoc.Text
        ' The returned number goes straight to CarregarDocumento without a presence check, unlike
        ' the previous/next buttons.
        Dim docFirstNumber As String = Class_SolretorPedidoCotacao.GetFirstDoc(codEmpresa, tipoDoc)
        CarregarDocumento(docFirstNumber)
    End Sub

    Private Sub btnAnterior_Click(sender As Object, e As EventArgs) Handles btnAnterior.Click
        Dim codEmpresa As String = ScrCharEmp
        Dim tipoDoc As String = txtTipoDoc.Text
        Dim ano As Integer = dtpDataDoc.Value.Year
        Dim numero As Integer = 0
        Try
            ' The sequence number is taken from the last four characters of the document number,
            ' e.g. "ABC/0012" gives 12; if conversion fails it stays 0.
            numero = Microsoft.VisualBasic.Right(txtNumeroDoc.Text, 4)
        Catch ex As Exception

        End Try
        ' Navigates only when a previous document exists for this company, type and the year shown
        ' in dtpDataDoc.
        If Class_SolretorPedidoCotacao.HasPreviousDoc(codEmpresa, tipoDoc, ano, numero) Then
            Dim docPreviousNumber As String = Class_SolretorPedidoCotacao.GetPreviousDoc(codEmpresa, tipoDoc, ano, numero)
            CarregarDocumento(docPreviousNumber)
        End If
    End Sub

    Private Sub btnSeguinte_Click(sender As Object, e As EventArgs) Handles btnSeguinte.Click
        Dim codEmpresa As String = ScrCharEmp
        Dim tipoDoc As String = txtTipoDoc.Text
        Dim ano As Integer = dtpDataDoc.Value.Year
        Dim numero As Integer = 0
        Try
            ' Same last-four-character parsing as btnAnterior_Click, with 0 on failure.
            numero = Microsoft.VisualBasic.Right(txtNumeroDoc.Text, 4)
        Catch ex As Exception

        End Try
        If Class_SolretorPedidoCotacao.HasNextDoc(codEmpresa, tipoDoc, ano, numero) Then
            Dim docNextNumber As String = Class_SolretorPedidoCotacao.GetNextDoc(codEmpresa, tipoDoc, ano, numero)
            CarregarDocumento(docNextNumber)
        End If
    End Sub

    Private Sub btnUltimo_Click(sender As Object, e As EventArgs) Handles btnUltimo.Click
        Dim codEmpresa As String = ScrCharEmp
        Dim tipoDoc As String = txtTipoDoc.Text
        Dim docLastNumber As String = Class_SolretorPedidoCotacao.GetLastDoc(codEmpresa, tipoDoc)
        CarregarDocumento(docLastNumber)
    End Sub

    Private Sub glueTiposDoc_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles glueTiposDoc.EditValueChanging
        ' Validates only while the user is editing the control, so values set from code pass
        ' through; Nothing is always allowed so the value can be cleared.
        If Not glueTiposDoc.ContainsFocus Then Exit Sub
        If e.NewValue Is Nothing Then Exit Sub
        Dim tipoDoc As String = e.NewValue
        If Not Documentos.Exists(Function(x) x.Codigo = tipoDoc) Then
            ' Cancelling keeps the previous value when the typed code is not in Documentos.
            e.Cancel = True
        End If
    End Sub

    Private Sub glueEstados_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles glueEstados.EditValueChanging
        If Not glueEstados.ContainsFocus Then Exit Sub
        If e.NewValue Is Nothing Then Exit Sub
        ' Nothing has already returned above, so the Nullable always holds the new state id here.
        Dim codEstado As Nullable(Of Integer) = e.NewValue
        If Not Estados.Exists(Function(x) x.Id = codEstado) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub chkAnulado_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnulado.CheckedChanged
        ' Switches the form between cancelled and active modes whenever the box changes, including
        ' changes made from code.
        If chkAnulado.Checked Then
            DocumentoAnulado()
        Else
            DocumentoAtivo()
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Gravar()
    End Sub

    Private Sub gc_gvArtigos_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles gc_gvArtigos.FocusedRowChanged
        ' No focused article, e.g. after FocusInvalidRow in gc_tvFamilias_ItemClick, clears the
        ' details grid instead of loading it.
        If e.FocusedRowHandle < 0 Then
            gcDetalhes.DataSource = Nothing
        Else
            CarregarDetalhes()
        End If
    End Sub

    Private Sub gc_gvDetalhes_CustomDrawColumnHeader(sender As Object, e As DevExpress.XtraGrid.Views.Grid.ColumnHeaderCustomDrawEventArgs) Handles gc_gvDetalhes.CustomDrawColumnHeader
        ' Only columns tagged "STOCK" get custom painting; all others use the default header.
        If e.Column Is Nothing OrElse e.Column.Tag <> "STOCK" Then Exit Sub

        ' Paints the background, then the caption, then each visible inner element such as sort or
        ' filter glyphs; Handled stops the grid from drawing the header again over it.
        e.Cache.FillRectangle(Color.Aquamarine, e.Bounds)
        e.Appearance.DrawString(e.Cache, CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).Caption, CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).CaptionRect)
        For Each el As DrawElementInfo In CType(e.Info, DevExpress.Utils.Drawing.HeaderObjectInfoArgs).InnerElements
            If Not el.Visible Then Continue For
            DevExpress.Utils.Drawing.ObjectPainter.DrawObject(e.Cache, el.ElementPainter, el.ElementInfo)
        Next
        e.Handled = True
    End Sub

    Private Sub gc_gvArtigos_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gc_gvArtigos.RowStyle
        ' Negative handles are group or special rows, which have no Eliminado value.
        If Not e.RowHandle >= 0 Then Exit Sub
        Dim eliminado As Boolean = gc_gvArtigos.GetRowCellValue(e.RowHandle, "Eliminado")
        If eliminado Then
            e.Appearance.ForeColor = Color.DarkGray
            ' HighPriority lets the grey text override the appearance of selected or focused rows.
            e.HighPriority = True
        End If
    End Sub

    Private Sub GLUES_ButtonClick(sender As Object, e As ButtonPressedEventArgs)
        ' The first editor button (index 0) clears the lookup; other buttons do nothing here.
        Dim glue As GridLookUpEdit = CType(sender, GridLookUpEdit)
        If e.Button.Index = 0 Then glue.EditValue = Nothing
    End Sub

    Private Sub btnAlterarEstado_Click(sender As Object, e As EventArgs) Handles btnAlterarEstado.Click
        AlterarEstado()
    End Sub

    ''' <summary>
    ''' Toggles the clicked family tile, then rebuilds the article filter from all selected tiles.
    ''' </summary>
    Private Sub gc_tvFamilias_ItemClick(sender As Object, e As TileViewItemClickEventArgs) Handles gc_tvFamilias.ItemClick
        Dim codFamilia As String = gc_tvFamilias.GetRowCellValue(e.Item.RowHandle, "Cód. Família")
        Dim currentId As Boolean = gc_tvFamilias.GetRowCellValue(e.Item.RowHandle, "Selecionado")
        gc_tvFamilias.SetRowCellValue(e.Item.RowHandle, "Selecionado", Not currentId)
        ' Forces the tile views to repaint so TILEVIEWs_ItemCustomize recolours the toggled tile.
        gc_tvFamilias.LayoutChanged()

        Dim ListaFamiliasSelecionadas As New List(Of String)
        Dim CamposFamiliasSelecionadas As String = String.Empty
        For n = 0 To gc_tvFamilias.RowCount - 1
            Dim selecionado As Boolean = gc_tvFamilias.GetRowCellValue(n, "Selecionado")
            If Not selecionado Then Continue For
            Dim familia As String = gc_tvFamilias.GetRowCellValue(n, "Cód. Família")
            ListaFamiliasSelecionadas.Add(familia)
            If CamposFamiliasSelecionadas.Length > 0 Then CamposFamiliasSelecionadas &= ", "
            CamposFamiliasSelecionadas &= "'" & familia & "'"
        Next

        Dim view As New DataView(ArtigosRequisitados)
        If ListaFamiliasSelecionadas.Count > 0 Then
            ' With families F1 and F2 selected the filter becomes [Cód. Família] IN ('F1', 'F2');
            ' with none selected the view stays unfiltered and shows all articles.
            view.RowFilter = "[Cód. Família] IN (" & CamposFamiliasSelecionadas & ")"
        End If
        gcArtigos.DataSource = view
        ' Leaves no article focused, so the details grid is cleared until the user picks an
        ' article again.
        gc_gvArtigos.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' Shared by the family and supplier tile views; both need a boolean "Selecionado" column.
    ''' </summary>
    Private Sub TILEVIEWs_ItemCustomize(sender As Object, e As TileViewItemCustomizeEventArgs) Handles gc_tvFamilias.ItemCustomize, gc_tvFornecedores.ItemCustomize
        If e.RowHandle < 0 Then Exit Sub
        Dim tvAtual As TileView = sender

        Dim szelected As Boolean = tvAtual.GetRowCellValue(e.RowHandle, "Selecionado")
        If szelected Then
            e.Item.AppearanceItem.Normal.BackColor = Color.LightSteelBlue
        Else
            e.Item.AppearanceItem.Normal.Reset()
        End If
    End Sub

    Private Sub gc_tvFornecedores_ItemClick(sender As Object, e As TileViewItemClickEventArgs) Handles gc_tvFornecedores.ItemClick
        Dim tvAtual As TileView = sender
        ' Suppliers can be toggled only while the document is new.
        If Not IsNovo() Then Exit Sub
        Dim fornecedor As String = tvAtual.GetRowCellValue(e.Item.RowHandle, "Código")
        Dim currentId As Boolean = tvAtual.GetRowCellValue(e.Item.RowHandle, "Selecionado")
        tvAtual.SetRowCellValue(e.Item.RowHandle, "Selecionado", Not currentId)
        tvAtual.LayoutChanged()
    End Sub

    ''' <summary>
    ''' Collects each distinct family among the selected article rows, skipping negative (group)
    ''' handles, and reloads the supplier tiles for that list. An empty selection passes an empty
    ''' list.
    ''' </summary>
    Private Sub gc_gvArtigos_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gc_gvArtigos.SelectionChanged
        Dim ListaFamiliasSelecionadas As New List(Of String)
        Dim CamposFamiliasSelecionadas As String = String.Empty
        For Each rowSel As Integer In gc_gvArtigos.GetSelectedRows
            If rowSel < 0 Then
                Continue For
            End If
            Dim familia As String = gc_gvArtigos.GetRowCellValue(rowSel, "Cód. Família")
            If ListaFamiliasSelecionadas.Contains(familia) Then
                Continue For
            End If
            ListaFamiliasSelecionadas.Add(familia)
            If CamposFamiliasSelecionadas.Length > 0 Then CamposFamiliasSelecionadas &= ", "
            CamposFamiliasSelecionadas &= "'" & familia & "'"
        Next

        CarregarFornecedores(gc_tvFornecedores, ListaFamiliasSelecionadas)
    End Sub

End Class

' Fills a form that browses customer order articles, their operations, sub-positions and attached
' drawings. CarregarArtigos loads the article tiles and leaves no row focused. CarregarDadosArtigo
' reads the focused article row into the labels, reloads its sub-positions and attachment
' previews, and clears the operation focus. CarregarOperacoes lists the operations for the focused
' article and keeps the operation the user had focused, if it is still in the new list. Each
' loader reads the grid's current focus, so the article must be focused before the others run.
Imports PELVETOR.FuncoesRTF
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports PELVETOR.FuncoesFormatacaoStrings
Imports PELVETOR.FuncoesBaseDados
Imports System.IO
Partial Public Class FormProduto2
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The optional connection and transaction are passed to the data query unchanged. The tile
    ''' template columns are bound again after the DataSource is set. FocusInvalidRow leaves no
    ''' article selected until the user picks one.
    ''' </summary>
    Private Sub CarregarArtigos(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing)
        gcArtigos.DataSource = Class_SolretorEncomendaCliente.Linha.GetArtigosSemArvoreView(conn, trans)

        TryCast(gc_tvArtigos.TileTemplate(0), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvArtigos.Columns("Ref")
        TryCast(gc_tvArtigos.TileTemplate(1), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvArtigos.Columns("NumPos")

        gc_tvArtigos.FocusInvalidRow()
    End Sub
    Private Sub CarregarOperacoes()
        ' The focused operation code is read before the data is replaced, because reloading resets
        ' the focus.
        Dim codOpSelecionado As String = gc_tvOperacoes.GetFocusedRowCellValue("Código")
        Dim artigoSelecionado As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")

        gcOperacoes.DataSource = Class_SolretorOperacao.GetViewSimplesComIndicacaoArvore(artigoSelecionado)

        TryCast(gc_tvOperacoes.TileTemplate(0), DevExpress.XtraGrid.Views.Tile.TileViewItemElement).Column = gc_tvOperacoes.Columns("Descrição")

        gc_tvOperacoes.FocusInvalidRow()

        ' If that code is no longer in the list, LocateByValue gives an invalid handle and no
        ' operation stays focused.
        Dim linhaEntrada = gc_tvOperacoes.LocateByValue("Código", codOpSelecionado)

        If gc_tvOperacoes.IsValidRowHandle(linhaEntrada) Then
            gc_tvOperacoes.FocusedRowHandle = linhaEntrada
        End If
    End Sub
    Private Sub CarregarDadosArtigo()
        Dim NumEnc As String = gc_tvArtigos.GetFocusedRowCellValue("Num")
        Dim PosEnc As String = gc_tvArtigos.GetFocusedRowCellValue("Pos")
        Dim refArtigoArvore As String = gc_tvArtigos.GetFocusedRowCellValue("Ref")
        Dim codArtigoArvore As String = gc_tvArtigos.GetFocusedRowCellValue("CodArtigo")
        Dim descArtigoArvore As String = gc_tvArtigos.GetFocusedRowCellValue("DescArtigo")
        Dim QtdArtigoEnc = CDec(gc_tvArtigos.GetFocusedRowCellValue("QtdEnc"))
        ' A DBNull date becomes Nothing, so the HasValue test below shows "Sem data de entrega"
        ' instead of a date.
        Dim dataEntregaPeca As Date? = If(IsDBNull(gc_tvArtigos.GetFocusedRowCellValue("DataEntrega")), Nothing, gc_tvArtigos.GetFocusedRowCellValue("DataEntrega"))

        lblNumEncomenda.Text = NumEnc
        lblPosEncomenda.Text = PosEnc
        lblRefPeca_Edit.Text = refArtigoArvore
        lblCodPeca_Edit.Text = codArtigoArvore
        lblDescPeca_Edit.Text = descArtigoArvore
        ' FormatNumber with 8 decimal places shows a quantity of 3 as 3.00000000, using the
        ' current culture's separators.
        lblQtdEnc_Edit.Text = FormatNumber(QtdArtigoEnc, 8)

        lblDataEntrega_Edit.Text = If(dataEntregaPeca.HasValue, dataEntregaPeca.GetValueOrDefault(), "Sem data de entrega")

        CarregarSubposicoes()
        CarregarImagens(codArtigoArvore)
        gc_tvOperacoes.FocusInvalidRow()
    End Sub

    Private Sub CarregarSubposicoes()
        Dim codEnc As String = gc_tvArtigos.GetFocusedRowCellValue("Num")
        ' The position is converted to Integer because the sub-position query takes it as a
        ' number.
        Dim posEnc = CInt(gc_tvArtigos.GetFocusedRowCellValue("Pos"))

        gcSubPosicoes.DataSource = Class_SolretorEncomendaCliente.Linha.Sublinha.GetArtigosSemArvoreView(codEnc, posEnc)
        gc_gvSubPosicoes.BestFitColumns()
    End Sub
    Private Sub CarregarImagens(artigo As String)
        ' A Nothing result becomes an empty string, so the blank check below clears the picture.
        Dim PDF2D = If(Class_SolretorArtigo.GetUltimoPdf(artigo), String.Empty)
        Dim IMAGEM2D = If(Class_SolretorArtigo.GetUltimo2D(artigo), String.Empty)

        Dim BarraNormal = System.IO.Path.DirectorySeparatorChar


        If String.IsNullOrWhiteSpace(PDF2D) Then
            picPDF.Image = Nothing
        Else
            ' A separator is inserted only when neither the root ends with one nor the relative
            ' path starts with one. For example, a root with no trailing separator and "a.pdf"
            ' gives root, separator, "a.pdf".
            Dim pdfpath = Class_SolretorGlobais.PathAnexosRoot & If(Not PDF2D.StartsWith(BarraNormal) AndAlso Not Class_SolretorGlobais.PathAnexosRoot.EndsWith(BarraNormal), BarraNormal, "") & PDF2D
            Using pdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                Try
                    pdfProcessor.LoadDocument(pdfpath)
                    Dim imagemAnterior = picPDF.Image
                    ' Page 1 is rendered with its longest side at 2000 pixels. The old image is
                    ' disposed only after the new one is assigned, so the picture box never shows
                    ' a disposed image.
                    picPDF.Image = pdfProcessor.CreateBitmap(1, 2000)
                    If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
                Catch ex As Exception
                    picPDF.Image = Nothing
                End Try
            End Using
        End If

        If String.IsNullOrWhiteSpace(IMAGEM2D) Then
            pic2D.Image = Nothing
        Else
            Dim imgpath = Class_SolretorGlobais.PathAnexosRoot & If(Not IMAGEM2D.StartsWith(BarraNormal) AndAlso Not Class_SolretorGlobais.PathAnexosRoot.EndsWith(BarraNormal), BarraNormal, "") & IMAGEM2D
            Using pdfProcessor As New DevExpress.Pdf.PdfDocumentProcessor
                Try
                    ' The 2D file is also opened as a PDF. A file that cannot load or render falls
                    ' into the Catch, which clears the picture.
                    pdfProcessor.LoadDocument(imgpath)
                    Dim imagemAnterior = pic2D.Image
                    pic2D.Image = pdfProcessor.CreateBitmap(1, 2000)
                    If imagemAnterior IsNot Nothing Then imagemAnterior.Dispose()
                Catch ex As Exception
                    pic2D.Image = Nothing
                End Try
            End Using
        End If

    End Sub


End Class

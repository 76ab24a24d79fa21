' Stand-in for the DevExpress grid export and print: the shown rows and columns to an Excel workbook (NPOI), a PDF (PDFsharp) or the printer.
Imports System.Drawing.Printing
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base
    Friend Module Exportar
        ' Header and rows as the view shows them: the visible columns, the filtered and sorted rows.
        Private Function Tabela(v As ColumnView) As Tuple(Of List(Of GridColumn), List(Of Object()))
            Dim cols = v.ColunasVisiveis()
            Dim linhas As New List(Of Object())
            For h = 0 To v.RowCount - 1
                Dim hh = h
                linhas.Add(cols.Select(Function(c) v.GetRowCellValue(hh, c)).ToArray())
            Next
            Return Tuple.Create(cols, linhas)
        End Function

        Public Sub Folha(v As ColumnView, path As String, xlsx As Boolean, Optional options As Object = Nothing)
            Dim t = Tabela(v)
            Dim wb As NPOI.SS.UserModel.IWorkbook = If(xlsx, CType(New NPOI.XSSF.UserModel.XSSFWorkbook(), NPOI.SS.UserModel.IWorkbook), New NPOI.HSSF.UserModel.HSSFWorkbook())
            Dim folha = wb.CreateSheet(If(String.IsNullOrEmpty(v.ViewCaption), "Sheet", v.ViewCaption))
            ' Colours go through the palette of a separate legacy HSSF workbook, even for .xlsx.
            ' Each back or font colour therefore becomes the nearest indexed palette colour rather
            ' than the exact colour that DevExpress's xlsx export keeps.
            Dim paleta = New NPOI.HSSF.UserModel.HSSFWorkbook().GetCustomPalette()
            Dim estilos As New Dictionary(Of String, NPOI.SS.UserModel.ICellStyle)
            ' One cell style per look (date, bold, back and fore colour), as the workbook allows only so many.
            Dim estilo = Function(data As Boolean, f As DevExpress.Export.XlFormattingObject) As NPOI.SS.UserModel.ICellStyle
                             Dim chave = String.Join("|", data, f.BackColor.ToArgb(), f.Font.Color.ToArgb(), f.Font.Bold)
                             If estilos.ContainsKey(chave) Then Return estilos(chave)
                             Dim st = wb.CreateCellStyle()
                             ' Every date cell gets this one fixed format whatever the column's
                             ' DisplayFormat is, unlike DevExpress, whose export follows the
                             ' column's display format.
                             If data Then st.DataFormat = wb.CreateDataFormat().GetFormat("dd/mm/yyyy hh:mm")
                             If Not f.BackColor.IsEmpty Then
                                 st.FillForegroundColor = paleta.FindSimilarColor(f.BackColor.R, f.BackColor.G, f.BackColor.B).Indexed
                                 st.FillPattern = NPOI.SS.UserModel.FillPattern.SolidForeground
                             End If
                             Dim fo = wb.CreateFont()
                             fo.IsBold = f.Font.Bold
                             fo.Color = paleta.FindSimilarColor(f.Font.Color.R, f.Font.Color.G, f.Font.Color.B).Indexed
                             st.SetFont(fo)
                             estilos(chave) = st
                             Return st
                         End Function
            ' Each cell goes through the options' CustomizeCell (if any) before it is written.
            Dim escrever = Sub(c As NPOI.SS.UserModel.ICell, area As DevExpress.Export.SheetAreaType, h As Integer, col As GridColumn, valor As Object)
                               Dim e As New DevExpress.Export.CustomizeCellEventArgs With {.AreaType = area, .RowHandle = h, .ColumnFieldName = col.FieldName, .Value = valor}
                               e.Formatting.Font.Bold = area = DevExpress.Export.SheetAreaType.Header
                               If TypeOf options Is DevExpress.XtraPrinting.XlsExportOptionsEx Then CType(options, DevExpress.XtraPrinting.XlsExportOptionsEx).RaiseCustomizeCell(e)
                               If TypeOf options Is DevExpress.XtraPrinting.XlsxExportOptionsEx Then CType(options, DevExpress.XtraPrinting.XlsxExportOptionsEx).RaiseCustomizeCell(e)
                               valor = e.Value
                               c.CellStyle = estilo(TypeOf valor Is Date, e.Formatting)
                               If valor Is Nothing OrElse IsDBNull(valor) Then Return
                               If TypeOf valor Is Boolean Then
                                   c.SetCellValue(CBool(valor))
                               ElseIf TypeOf valor Is Date Then
                                   c.SetCellValue(CDate(valor))
                               ElseIf TypeOf valor Is String OrElse Not IsNumeric(valor) OrElse col.ColumnEdit IsNot Nothing Then
                                   c.SetCellValue(If(TypeOf valor Is String, CStr(valor), v.TextoCelula(h, col, valor)))
                               Else
                                   c.SetCellValue(CDbl(valor))
                               End If
                           End Sub
            Dim cab = folha.CreateRow(0)
            For i = 0 To t.Item1.Count - 1
                escrever(cab.CreateCell(i), DevExpress.Export.SheetAreaType.Header, GridControl.InvalidRowHandle, t.Item1(i), t.Item1(i).Caption)
            Next
            For r = 0 To t.Item2.Count - 1
                Dim linha = folha.CreateRow(r + 1)
                For i = 0 To t.Item1.Count - 1
                    escrever(linha.CreateCell(i), DevExpress.Export.SheetAreaType.DataArea, r, t.Item1(i), t.Item2(r)(i))
                Next
            Next
            For i = 0 To t.Item1.Count - 1
                folha.AutoSizeColumn(i)
            Next
            Using fs = IO.File.Create(path)
                wb.Write(fs)
            End Using
        End Sub

        Public Sub Pdf(v As ColumnView, path As String)
            Dim t = Tabela(v)
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New Fontes()
            ' Uncompressed: under Mono the deflate streams PDFsharp writes are left unfinished (bad zlib data check).
            Dim doc As New PdfSharp.Pdf.PdfDocument()
            doc.Options.NoCompression = True : doc.Options.CompressContentStreams = False
            ' Each row is drawn as black 8-point Arial text with a thin grey rule beneath it. Cell
            ' appearances, summaries and grouping, which DevExpress's PDF export carries, are not
            ' drawn here.
            Dim fonte As New PdfSharp.Drawing.XFont("Arial", 8)
            Dim fonteCab As New PdfSharp.Drawing.XFont("Arial", 8, PdfSharp.Drawing.XFontStyleEx.Bold)
            Dim larguras = t.Item1.Select(Function(c) CDbl(Math.Max(c.Width, 40))).ToList()
            Dim pagina As PdfSharp.Pdf.PdfPage = Nothing
            Dim g As PdfSharp.Drawing.XGraphics = Nothing
            Dim y = 0.0, margem = 30.0, alt = 14.0
            Dim escala = 1.0
            Dim escrever = Sub(textos As IList(Of String), f As PdfSharp.Drawing.XFont)
                               Dim x = margem
                               For i = 0 To textos.Count - 1
                                   Dim w = larguras(i) * escala
                                   g.DrawString(textos(i), f, PdfSharp.Drawing.XBrushes.Black, New PdfSharp.Drawing.XRect(x + 2, y, w - 4, alt), PdfSharp.Drawing.XStringFormats.CenterLeft)
                                   x += w
                               Next
                               g.DrawLine(PdfSharp.Drawing.XPens.LightGray, margem, y + alt, x, y + alt)
                               y += alt
                           End Sub
            Dim cabecalho = t.Item1.Select(Function(c) c.Caption).ToList()
            For r = -1 To t.Item2.Count - 1
                If pagina Is Nothing OrElse y + alt > pagina.Height.Point - margem Then
                    g?.Dispose()
                    pagina = doc.AddPage()
                    pagina.Orientation = PdfSharp.PageOrientation.Landscape
                    g = PdfSharp.Drawing.XGraphics.FromPdfPage(pagina)
                    escala = Math.Min(1.0, (pagina.Width.Point - 2 * margem) / Math.Max(1.0, larguras.Sum()))
                    y = margem
                    escrever(cabecalho, fonteCab)
                    If r = -1 Then Continue For
                End If
                If r = -1 Then Continue For
                Dim rr = r
                escrever(Enumerable.Range(0, t.Item1.Count).Select(Function(i) v.TextoCelula(rr, t.Item1(i), t.Item2(rr)(i))).ToList(), fonte)
            Next
            g?.Dispose()
            doc.Save(path)
        End Sub

        ' A sans-serif font of the system (Arial, else DejaVu or Liberation Sans) for every face the PDF asks for.
        Private Class Fontes
            Implements PdfSharp.Fonts.IFontResolver
            Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
                Dim temNegrito = Ficheiro(True) IsNot Nothing
                Return New PdfSharp.Fonts.FontResolverInfo(If(bold AndAlso temNegrito, "b", "r"), bold AndAlso Not temNegrito, italic)
            End Function
            Public Function GetFont(faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
                Return IO.File.ReadAllBytes(Ficheiro(faceName = "b"))
            End Function
            Private Shared Function Ficheiro(negrito As Boolean) As String
                Dim l = {IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Fonts), If(negrito, "arialbd.ttf", "arial.ttf")),
                    "/usr/share/fonts/truetype/dejavu/DejaVuSans" & If(negrito, "-Bold", "") & ".ttf",
                    "/usr/share/fonts/truetype/liberation/LiberationSans-" & If(negrito, "Bold", "Regular") & ".ttf"}
                Return l.FirstOrDefault(Function(f) IO.Path.IsPathRooted(f) AndAlso IO.File.Exists(f))
            End Function
        End Class

        ' Prints the shown rows as a plain table; with preview, in a print preview dialog.
        Public Sub Imprimir(v As ColumnView, previsao As Boolean)
            Dim t = Tabela(v)
            Dim pd As New PrintDocument
            Dim ps As New DevExpress.XtraPrinting.PrintingSystem()
            ' Only the Landscape and Margins of this PrintingSystem carry over to the
            ' PrintDocument that does the printing. Any other setting made on it is ignored here,
            ' unlike DevExpress, where the grid prints through that PrintingSystem itself.
            v.AoIniciarImpressao(ps)
            pd.DefaultPageSettings.Landscape = ps.PageSettings.Landscape
            pd.DefaultPageSettings.Margins = ps.PageSettings.Margins
            Dim proxima = 0
            Dim f As New Font("Arial", 8)
            Dim fb As New Font(f, FontStyle.Bold)
            AddHandler pd.BeginPrint, Sub() proxima = 0
            AddHandler pd.PrintPage, Sub(s, e)
                                         Dim larg = t.Item1.Select(Function(c) CSng(Math.Max(c.Width, 40))).ToList()
                                         Dim esc = Math.Min(1.0F, e.MarginBounds.Width / Math.Max(1.0F, larg.Sum()))
                                         Dim y = CSng(e.MarginBounds.Top)
                                         Dim linha = Sub(textos As IList(Of String), fo As Font)
                                                         Dim x = CSng(e.MarginBounds.Left)
                                                         For i = 0 To textos.Count - 1
                                                             e.Graphics.DrawString(textos(i), fo, Brushes.Black, New RectangleF(x, y, larg(i) * esc, fo.Height + 2))
                                                             x += larg(i) * esc
                                                         Next
                                                         y += fo.Height + 4
                                                     End Sub
                                         linha(t.Item1.Select(Function(c) c.Caption).ToList(), fb)
                                         Do While proxima < t.Item2.Count AndAlso y + f.Height < e.MarginBounds.Bottom
                                             Dim r = proxima
                                             linha(Enumerable.Range(0, t.Item1.Count).Select(Function(i) v.TextoCelula(r, t.Item1(i), t.Item2(r)(i))).ToList(), f)
                                             proxima += 1
                                         Loop
                                         e.HasMorePages = proxima < t.Item2.Count
                                     End Sub
            If previsao Then
                Using d As New PrintPreviewDialog With {.Document = pd, .Width = 900, .Height = 700}
                    d.ShowDialog()
                End Using
            Else
                pd.Print()
            End If
        End Sub
    End Module
End Namespace

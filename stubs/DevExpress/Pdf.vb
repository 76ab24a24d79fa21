' Stand-in for DevExpress.Pdf.PdfDocumentProcessor: no PDF renderer here, so a page comes back as a blank bitmap of the page's proportions (from its MediaBox) at the asked size.
Imports System.Text.RegularExpressions

Namespace DevExpress.Pdf
    Partial Public Class PdfDocumentProcessor
        Implements IDisposable
        Private ReadOnly paginas As New List(Of SizeF)
        Public Sub LoadDocument(path As String)
            Dim texto = System.Text.Encoding.GetEncoding(28591).GetString(IO.File.ReadAllBytes(path))
            If Not texto.StartsWith("%PDF") Then Throw New FormatException("Not a PDF document: " & path)
            paginas.Clear()
            For Each m As Match In Regex.Matches(texto, "/Type\s*/Page\b(?!s)")
                ' A page whose MediaBox is not within 2000 characters after its /Type /Page, or is
                ' inherited from its parent Pages node, gets 595 by 842 here, while a full PDF
                ' reader resolves the inherited box.
                Dim caixa = Regex.Match(texto.Substring(m.Index, Math.Min(2000, texto.Length - m.Index)), "/MediaBox\s*\[\s*([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)\s+([-\d.]+)")
                Dim n = Function(i As Integer) Double.Parse(caixa.Groups(i).Value, Globalization.CultureInfo.InvariantCulture)
                paginas.Add(If(caixa.Success, New SizeF(CSng(n(3) - n(1)), CSng(n(4) - n(2))), New SizeF(595, 842)))
            Next
            If paginas.Count = 0 Then paginas.Add(New SizeF(595, 842))
        End Sub
        Public ReadOnly Property PageCount As Integer
            Get
                Return paginas.Count
            End Get
        End Property
        ' pageNumber counts from 1; largestEdgeLength is the bitmap's longer side in pixels.
        Public Function CreateBitmap(pageNumber As Integer, largestEdgeLength As Integer) As Bitmap
            Dim p = paginas(pageNumber - 1)
            Dim f = largestEdgeLength / Math.Max(Math.Abs(p.Width), Math.Abs(p.Height))
            Dim b As New Bitmap(Math.Max(1, CInt(Math.Abs(p.Width) * f)), Math.Max(1, CInt(Math.Abs(p.Height) * f)))
            Using g = Graphics.FromImage(b)
                g.Clear(Color.White)
            End Using
            Return b
        End Function
        Public Sub CloseDocument()
            paginas.Clear()
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            CloseDocument()
        End Sub
    End Class
End Namespace

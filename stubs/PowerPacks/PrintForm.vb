' Stand-in for Microsoft.VisualBasic.PowerPacks.Printing.PrintForm (VB PowerPacks): prints an image of the form.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks.Printing

    Public Class PrintForm
        Inherits Component

        Shared Sub New()
            ' the designer's resources hold the printer settings as the printer's name
            TypeDescriptor.AddAttributes(GetType(PrinterSettings), New TypeConverterAttribute(GetType(PrinterSettingsConverter)))
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property DocumentName As String = "document"
        Public Property Form As Form
        ''' <summary>
        ''' Print never reads PrintAction or PrintFileName, whereas the PowerPacks PrintForm uses
        ''' them to preview or print to a file.
        ''' </summary>
        Public Property PrintAction As PrintAction = PrintAction.PrintToPrinter
        Public Property PrinterSettings As PrinterSettings = New PrinterSettings()
        Public Property PrintFileName As String

        ' Captures the form's client area from the screen; prints it on the configured printer where one of
        ' that name exists, else writes it as a PNG file beside the program.
        Public Sub Print()
            Application.DoEvents()
            Using bmp As New Bitmap(Form.ClientSize.Width, Form.ClientSize.Height)
                Using g = Graphics.FromImage(bmp)
                    g.CopyFromScreen(Form.PointToScreen(Point.Empty), Point.Empty, Form.ClientSize)
                End Using
                If PrinterSettings.InstalledPrinters.Cast(Of String)().Contains(PrinterSettings.PrinterName) Then
                    Using doc As New PrintDocument()
                        doc.DocumentName = DocumentName
                        doc.PrinterSettings = PrinterSettings
                        doc.DefaultPageSettings = PrinterSettings.DefaultPageSettings
                        AddHandler doc.PrintPage, Sub(s, e) e.Graphics.DrawImage(bmp, e.MarginBounds.Location)
                        doc.Print()
                    End Using
                Else
                    Dim ficheiro = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, DocumentName & ".png")
                    bmp.Save(ficheiro, Imaging.ImageFormat.Png)
                    Console.WriteLine("PrintForm: no printer named '" & PrinterSettings.PrinterName & "'; image written to " & ficheiro)
                End If
            End Using
        End Sub
    End Class

    Public Class PrinterSettingsConverter
        Inherits TypeConverter

        Public Overrides Function CanConvertFrom(context As ITypeDescriptorContext, sourceType As Type) As Boolean
            Return sourceType Is GetType(String) OrElse MyBase.CanConvertFrom(context, sourceType)
        End Function

        Public Overrides Function ConvertFrom(context As ITypeDescriptorContext, culture As Globalization.CultureInfo, value As Object) As Object
            Dim ps As New PrinterSettings()
            If CStr(value) <> "" Then ps.PrinterName = CStr(value)
            Return ps
        End Function
    End Class

End Namespace

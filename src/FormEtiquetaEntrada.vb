''' <summary>
''' Prints the form once as a label: Load sets up the print component, Paint fills in the company
''' name, and Shown brings the form forward, repaints, prints and closes it.
''' </summary>
Public Class FormEtiquetaEntrada

    Private Sub FormEtiquetaEntrada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        '*** Apply your company licensing information
        Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional.LicenseOwner = "Example Labels Lda-Standard Edition-Developer License"
        Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional.LicenseKey = "YOUR-LICENSE-KEY"
        PrintForm1.PrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(0, 0, 0, 0)
        PrintForm1.PrinterSettings.PrinterName = Class_SolretorGlobais.Impressora
        Me.Focus()
    End Sub

    Private Sub FormEtiquetaEntrada_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        LabelSolretorNomeLicença.Text = Class_SolretorGlobais.NomeEmpresa
    End Sub

    Private Sub FormEtiquetaEntrada_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.BringToFront()
        ' Refresh forces the Paint handler to write the company name before printing.
        Me.Refresh()
        Try

            PrintForm1.Print()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' The form closes whether printing succeeded or its error was shown.
        Me.Close()
    End Sub

End Class

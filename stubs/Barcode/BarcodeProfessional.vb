' Stand-in for the Neodynamic Barcode Professional WinForms control: draws the barcode of Code through ZXing.Net.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Neodynamic.WinControls.BarcodeProfessional

    Public Enum Symbology
        ' SSCC-18 with its application identifier (00), as GS1-128
        Sscc18 = 85
    End Enum

    Public Enum TiffCompression
        None = 1
    End Enum

    ' Sizes in inches, as the control's other measures.
    Public Class Margin
        Public Sub New(left As Double, top As Double, right As Double, bottom As Double)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double
    End Class

    Public Class BarcodeProfessional
        Inherits Control

        Public Shared Property LicenseOwner As String
        Public Shared Property LicenseKey As String

        Private _code As String = ""
        Private _symbology As Symbology = Symbology.Sscc18
        Private _displayCode As Boolean = True

        Public Property Code As String
            Get
                Return _code
            End Get
            Set(value As String)
                _code = value : Invalidate()
            End Set
        End Property

        Public Property Symbology As Symbology
            Get
                Return _symbology
            End Get
            Set(value As Symbology)
                _symbology = value : Invalidate()
            End Set
        End Property

        Public Property DisplayCode As Boolean
            Get
                Return _displayCode
            End Get
            Set(value As Boolean)
                _displayCode = value : Invalidate()
            End Set
        End Property

        Public Property BarcodePadding As New Margin(0, 0, 0, 0)
        Public Property BarHeight As Double = 1
        ''' <summary>
        ''' BarRatio through PostnetHeightTallBar, like TiffCompression, are only stored in this
        ''' stub and never read when drawing, whereas the real control applies them to the barcode
        ''' it renders.
        ''' </summary>
        Public Property BarRatio As Double
        Public Property BarWidth As Double
        Public Property BarWidthAdjustment As Double
        Public Property BorderStyle As Border3DStyle
        Public Property BorderWidth As Double
        Public Property GuardBarHeight As Double
        Public Property EanUpcSupplementCode As String
        Public Property Pdf417AspectRatio As Double
        Public Property PlanetHeightShortBar As Double
        Public Property PlanetHeightTallBar As Double
        Public Property PostnetHeightShortBar As Double
        Public Property PostnetHeightTallBar As Double
        Public Property QuietZoneWidth As Double
        Public Property TextFont As Font = New Font("Microsoft Sans Serif", 9.75F)
        Public Property TextForeColor As Color = Color.Black
        Public Property TiffCompression As TiffCompression = TiffCompression.None

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If String.IsNullOrEmpty(_code) Then Return
            Dim dpi = e.Graphics.DpiX
            Dim x = CInt((QuietZoneWidth + BarcodePadding.Left) * dpi)
            Dim y = CInt(BarcodePadding.Top * dpi)
            Dim largura = ClientSize.Width - 2 * CInt(QuietZoneWidth * dpi) - CInt((BarcodePadding.Left + BarcodePadding.Right) * dpi)
            Dim altura = Math.Min(ClientSize.Height - y - CInt(BarcodePadding.Bottom * dpi), CInt(BarHeight * dpi))
            If largura <= 0 OrElse altura <= 0 Then Return
            Dim writer As New ZXing.BarcodeWriter()
            writer.Format = ZXing.BarcodeFormat.CODE_128
            ' The bars are stretched to fill the client width less quiet zones and padding, so
            ' BarWidth plays no part here, unlike the real control, which sizes the bars from
            ' BarWidth.
            writer.Options = New ZXing.Common.EncodingOptions With {.Width = largura, .Height = altura, .Margin = 0,
                .PureBarcode = Not _displayCode, .GS1Format = (_symbology = Symbology.Sscc18)}
            writer.Renderer = New ZXing.Rendering.BitmapRenderer With {.Foreground = TextForeColor, .Background = BackColor, .TextFont = TextFont}
            Using bmp = writer.Write(_code)
                e.Graphics.DrawImage(bmp, x, y, bmp.Width, bmp.Height)
            End Using
        End Sub
    End Class

End Namespace

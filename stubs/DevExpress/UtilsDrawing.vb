' Stand-in for DevExpress.Utils.Drawing, DevExpress.Utils.Paint: custom-draw helpers over System.Drawing.
Imports System.Drawing.Drawing2D

Namespace DevExpress.Utils.Paint
    Public Class XPaint
        Public Sub FillGradientRectangle(g As Graphics, b As Brush, r As Rectangle)
            g.FillRectangle(b, r)
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Drawing
    Partial Public Class GraphicsCache
        Implements IDisposable
        Public Sub New(g As Graphics)
            Graphics = g
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Paint As New DevExpress.Utils.Paint.XPaint
        Public Sub FillRectangle(c As Color, r As Rectangle)
            Using b As New SolidBrush(c)
                Graphics.FillRectangle(b, r)
            End Using
        End Sub
        Public Sub FillRectangle(b As Brush, r As Rectangle)
            Graphics.FillRectangle(b, r)
        End Sub
        Public Sub DrawRectangle(p As Pen, r As Rectangle)
            Graphics.DrawRectangle(p, r)
        End Sub
        Public Sub DrawString(s As String, f As Font, b As Brush, r As RectangleF, sf As StringFormat)
            Graphics.DrawString(s, f, b, r, sf)
        End Sub
        Public Sub DrawString(s As String, f As Font, b As Brush, r As Rectangle, sf As StringFormat)
            Graphics.DrawString(s, f, b, r, sf)
        End Sub
        Public Function GetGradientBrush(r As Rectangle, c1 As Color, c2 As Color, m As LinearGradientMode) As Brush
            Return New LinearGradientBrush(r, c1, c2, m)
        End Function
        Public Function GetSolidBrush(c As Color) As Brush
            Return New SolidBrush(c)
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class
    Partial Public Class ObjectInfoArgs
        Public Property Bounds As Rectangle
        Public Property Cache As GraphicsCache
    End Class
    Partial Public Class DrawElementInfo
        Public Property Visible As Boolean = True
        Public Property ElementPainter As ObjectPainter
        Public Property ElementInfo As ObjectInfoArgs
    End Class
    Partial Public Class HeaderObjectInfoArgs
        Inherits ObjectInfoArgs
        Public Property Caption As String
        Public Property CaptionRect As Rectangle
        Public ReadOnly Property InnerElements As New List(Of DrawElementInfo)
    End Class
    Partial Public Class ObjectPainter
        Public Overridable Sub DrawObject(info As ObjectInfoArgs)
        End Sub
        Public Shared Sub DrawObject(cache As GraphicsCache, painter As ObjectPainter, info As ObjectInfoArgs)
            If painter Is Nothing OrElse info Is Nothing Then Return
            info.Cache = cache
            painter.DrawObject(info)
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils
    Partial Public Class AppearanceObject
        Public Sub DrawString(cache As DevExpress.Utils.Drawing.GraphicsCache, s As String, r As Rectangle)
            Using b As New SolidBrush(GetForeColor())
                ' Text is always centred vertically and VAlignment, WordWrap and Trimming are
                ' ignored, while DevExpress draws with all the TextOptions settings.
                Dim sf As New StringFormat With {.LineAlignment = StringAlignment.Center}
                sf.Alignment = If(TextOptions.HAlignment = HorzAlignment.Center, StringAlignment.Center, If(TextOptions.HAlignment = HorzAlignment.Far, StringAlignment.Far, StringAlignment.Near))
                cache.Graphics.DrawString(s, Font, b, r, sf)
            End Using
        End Sub
    End Class
End Namespace

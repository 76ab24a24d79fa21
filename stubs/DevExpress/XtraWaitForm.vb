' Stand-in for DevExpress.XtraWaitForm.ProgressPanel and DevExpress.Utils.Animation: a caption, a description and a moving bar.
Namespace DevExpress.Utils.Animation
    Public Enum WaitingAnimatorType
        [Default]
        Bars
        Ring
        Line
    End Enum
    Public Enum MotionType
        [Default]
        Free
        WithAcceleration
    End Enum
End Namespace

Namespace DevExpress.XtraWaitForm
    Partial Public Class ProgressPanel
        Inherits Panel
        Private ReadOnly titulo As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 20, .TextAlign = ContentAlignment.BottomCenter, .Font = New Font(Control.DefaultFont.FontFamily, 10, FontStyle.Bold), .Text = "Loading"}
        Private ReadOnly descricao As New Label With {.Dock = DockStyle.Top, .AutoSize = False, .Height = 18, .TextAlign = ContentAlignment.TopCenter, .Text = "Please Wait..."}
        ''' <summary>
        ''' A marquee ProgressBar stands in for the wait animation, so AnimationSpeed,
        ''' WaitAnimationType, BarAnimationMotionType, BarAnimationElementThickness and
        ''' ContentAlignment are stored but never used, while in DevExpress they shape the drawn
        ''' indicator.
        ''' </summary>
        Private ReadOnly barra As New ProgressBar With {.Dock = DockStyle.Top, .Height = 10, .Style = ProgressBarStyle.Marquee}
        Public Sub New()
            Controls.Add(barra)
            Controls.Add(descricao)
            Controls.Add(titulo)
            Size = New Size(246, 66)
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            AddHandler AppearanceCaption.Changed, Sub() AppearanceCaption.ApplyTo(titulo)
            AddHandler AppearanceDescription.Changed, Sub() AppearanceDescription.ApplyTo(descricao)
        End Sub
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceCaption As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceDescription As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Property AnimationSpeed As Single
        Public Property BarAnimationElementThickness As Integer
        Public Property BarAnimationMotionType As DevExpress.Utils.Animation.MotionType
        Public Property WaitAnimationType As DevExpress.Utils.Animation.WaitingAnimatorType
        Public Property ContentAlignment As ContentAlignment
        Public Property StyleController As Object
        Public Property Caption As String
            Get
                Return titulo.Text
            End Get
            Set(v As String)
                titulo.Text = v
            End Set
        End Property
        Public Property Description As String
            Get
                Return descricao.Text
            End Get
            Set(v As String)
                descricao.Text = v
            End Set
        End Property
        Public Property ShowCaption As Boolean
            Get
                Return titulo.Visible
            End Get
            Set(v As Boolean)
                titulo.Visible = v
            End Set
        End Property
        Public Property ShowDescription As Boolean
            Get
                Return descricao.Visible
            End Get
            Set(v As Boolean)
                descricao.Visible = v
            End Set
        End Property
    End Class
End Namespace

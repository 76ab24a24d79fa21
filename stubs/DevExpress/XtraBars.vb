' Stand-in for DevExpress.XtraBars (Ribbon pages and groups, Docking panels, toast notifications) and DevExpress.Utils.WorkspaceManager: panels show docked, an auto-hidden panel opens from its strip, a toast shows as a plain notice.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Ribbon
    Partial Public Class RibbonPage
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Groups As New List(Of RibbonPageGroup)
    End Class
    Partial Public Class RibbonPageGroup
        Inherits Component
        Public Property Name As String
        Public Property Text As String
    End Class
    Partial Public Class RibbonPageCategory
        Inherits Component
        Public Property Name As String
        Public Property Text As String
        Public ReadOnly Property Pages As New RibbonPageList
    End Class
    Public Class RibbonPageList
        Inherits List(Of RibbonPage)
        Public Overloads Sub AddRange(p As RibbonPage())
            MyBase.AddRange(p)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Docking
    Public Enum DockingStyle
        Float
        Top
        Bottom
        Left
        Right
        Fill
    End Enum
    Public Enum DockVisibility
        Visible
        Hidden
        AutoHide
    End Enum

    Partial Public Class ControlContainer
        Inherits Panel
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            Dock = DockStyle.Fill
        End Sub
    End Class

    Public Class DockPanelOptions
        Public Property AllowDockFill As Boolean = True
        Public Property ShowCloseButton As Boolean = True
    End Class

    ' A panel with its caption on top; an auto-hidden one stays closed in its container's strip until clicked.
    Partial Public Class DockPanel
        Inherits Panel
        Public Sub New()
            Padding = New System.Windows.Forms.Padding(2, 22, 2, 2)
        End Sub
        Public Property ID As Guid
        Public Property OriginalSize As Size
        Public Property SavedDock As DockingStyle
        Public Property SavedIndex As Integer
        Public Property SavedSizeFactor As Double
        Public ReadOnly Property Options As New DockPanelOptions
        Public ReadOnly Property Appearance As New AppearanceObject
        Private _dock As DockingStyle
        Public Shadows Property Dock As DockingStyle
            Get
                Return _dock
            End Get
            Set(v As DockingStyle)
                _dock = v
                If TypeOf Parent Is AutoHideContainer Then Return
                ' The index maps Float to DockStyle.None, so a floating panel stays inside its
                ' parent where it is rather than opening in a separate floating window as in
                ' DevExpress.
                MyBase.Dock = CType(Array.IndexOf({DockingStyle.Float, DockingStyle.Top, DockingStyle.Bottom, DockingStyle.Left, DockingStyle.Right, DockingStyle.Fill}, v), DockStyle)
            End Set
        End Property
        Private _visibility As DockVisibility
        Public Property Visibility As DockVisibility
            Get
                Return _visibility
            End Get
            Set(v As DockVisibility)
                _visibility = v
                ' AutoHide keeps a panel shown and docked unless it already sits in an
                ' AutoHideContainer; DevExpress would move it to the auto-hide strip itself.
                If Not TypeOf Parent Is AutoHideContainer Then Visible = v <> DockVisibility.Hidden
            End Set
        End Property
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(v As String)
                MyBase.Text = v
                Invalidate()
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Appearance.Options.UseBackColor AndAlso BackColor <> Appearance.BackColor Then BackColor = Appearance.BackColor
            ' Only a caption band is drawn: no close button appears even when
            ' Options.ShowCloseButton is True, unlike DevExpress.
            Dim r As New Rectangle(0, 0, Width, 20)
            e.Graphics.FillRectangle(SystemBrushes.ControlDark, r)
            TextRenderer.DrawText(e.Graphics, Text, Font, r, SystemColors.ControlLightLight, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim c = TryCast(Parent, AutoHideContainer)
            If c IsNot Nothing AndAlso e.Y < 20 Then c.Alterna(Me)
        End Sub
    End Class

    ' The strip at the form's edge that holds auto-hidden panels: a click on a panel's caption opens it beside the strip, another closes it.
    Partial Public Class AutoHideContainer
        Inherits Panel
        Private aberto As DockPanel
        Private larguraFaixa As Integer = 22
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is DockPanel Then e.Control.Visible = False
        End Sub
        Private ReadOnly Property Paineis As IEnumerable(Of DockPanel)
            Get
                Return Controls.OfType(Of DockPanel)()
            End Get
        End Property
        Friend Sub Alterna(p As DockPanel)
            If aberto IsNot Nothing Then aberto.Visible = False
            If aberto Is p Then
                aberto = Nothing
                Width = larguraFaixa
            Else
                aberto = p
                Width = larguraFaixa + If(p.OriginalSize.Width > 0, p.OriginalSize.Width, p.Width)
                p.SetBounds(larguraFaixa, 0, Width - larguraFaixa, ClientSize.Height)
                p.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
                p.Visible = True
                p.BringToFront()
            End If
            Invalidate()
        End Sub
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If aberto Is Nothing Then Width = larguraFaixa
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim y = 2
            For Each p In Paineis
                Dim s = e.Graphics.MeasureString(p.Text, Font)
                Dim st = e.Graphics.Save()
                e.Graphics.TranslateTransform(larguraFaixa - 3, y)
                e.Graphics.RotateTransform(90)
                e.Graphics.DrawString(p.Text, Font, SystemBrushes.ControlText, 0, 0)
                e.Graphics.Restore(st)
                y += CInt(s.Width) + 12
            Next
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.X >= larguraFaixa Then Return
            Dim y = 2
            For Each p In Paineis.ToList()
                Dim h = TextRenderer.MeasureText(p.Text, Font).Width + 12
                If e.Y >= y AndAlso e.Y < y + h Then Alterna(p) : Return
                y += h
            Next
        End Sub
    End Class

    Partial Public Class DockManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Property Form As ContainerControl
        Public ReadOnly Property AutoHideContainers As New List(Of AutoHideContainer)
        Public ReadOnly Property TopZIndexControls As New List(Of String)
        ''' <summary>
        ''' Both do nothing here: panels keep the parent and Dock the designer code gives them, and
        ''' AutoHideContainers and TopZIndexControls are not used to build a layout, unlike
        ''' DevExpress's manager.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.ToastNotifications
    Public Enum ToastNotificationTemplate
        Text01
        Text02
        Text03
        Text04
        ImageAndText01
        ImageAndText02
        ImageAndText03
        ImageAndText04
    End Enum

    Public Interface IToastNotificationProperties
        Property ID As Object
        Property Image As Image
        Property Header As String
        Property Body As String
        Property Body2 As String
        Property Template As ToastNotificationTemplate
    End Interface

    Partial Public Class ToastNotification
        Implements IToastNotificationProperties
        Public Sub New()
        End Sub
        Public Sub New(id As Object, image As Image, header As String, body As String, body2 As String, template As ToastNotificationTemplate)
            Me.ID = id : Me.Image = image : Me.Header = header : Me.Body = body : Me.Body2 = body2 : Me.Template = template
        End Sub
        Public Property ID As Object Implements IToastNotificationProperties.ID
        Public Property Image As Image Implements IToastNotificationProperties.Image
        Public Property Header As String Implements IToastNotificationProperties.Header
        Public Property Body As String Implements IToastNotificationProperties.Body
        Public Property Body2 As String Implements IToastNotificationProperties.Body2
        Public Property Template As ToastNotificationTemplate Implements IToastNotificationProperties.Template
    End Class

    Public Class ToastNotificationCollection
        Inherits List(Of IToastNotificationProperties)
        Public Overloads Sub AddRange(n As IToastNotificationProperties())
            MyBase.AddRange(n)
        End Sub
    End Class

    ' Shows a notification as a small window at the screen's lower right that closes by itself after a few seconds.
    Partial Public Class ToastNotificationsManager
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Property ApplicationIconPath As String
        Public Property ApplicationId As String
        Public Property ApplicationName As String
        Public Property CreateApplicationShortcut As DefaultBoolean
        Public ReadOnly Property Notifications As New ToastNotificationCollection
        Public Sub ShowNotification(n As IToastNotificationProperties)
            ' Shows its own window instead of a Windows toast, and the notification's Image and
            ' Template are not used.
            Dim f As New Form With {.FormBorderStyle = FormBorderStyle.FixedToolWindow, .ShowInTaskbar = False, .TopMost = True,
                .StartPosition = FormStartPosition.Manual, .Size = New Size(340, 110), .Text = If(ApplicationName, "")}
            Dim l As New Label With {.Dock = DockStyle.Fill, .Padding = New System.Windows.Forms.Padding(8),
                .Text = n.Header & vbCrLf & n.Body & If(String.IsNullOrEmpty(n.Body2), "", vbCrLf & n.Body2)}
            f.Controls.Add(l)
            Dim a = Screen.PrimaryScreen.WorkingArea
            f.Location = New Point(a.Right - f.Width - 10, a.Bottom - f.Height - 10)
            Dim t As New Timer With {.Interval = 5000}
            AddHandler t.Tick, Sub()
                                   t.Dispose()
                                   f.Close()
                               End Sub
            AddHandler l.Click, Sub() f.Close()
            f.Show()
            t.Start()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Animation
    Partial Public Class PushTransition
    End Class
End Namespace

Namespace DevExpress.Utils
    ' Keeps the target and transition it is given; there are no saved workspaces to switch between.
    Partial Public Class WorkspaceManager
        Inherits Component
        Public Property TargetControl As Control
        Public Property TransitionType As Object
    End Class
End Namespace

Namespace DevExpress.XtraBars.Docking2010
    ' Arguments of a custom header button's click (GroupControl.CustomButtonClick).
    Partial Public Class BaseButtonEventArgs
        Inherits EventArgs
        Public Sub New(button As Object)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As Object
    End Class
    Public Delegate Sub BaseButtonEventHandler(sender As Object, e As BaseButtonEventArgs)
End Namespace

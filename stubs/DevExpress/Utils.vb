' Stand-in for DevExpress.Utils (appearance, alignment, menus, tool tips, image lists) on WinForms.
Imports System.ComponentModel

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum
    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum
    Public Enum Trimming
        [Default]
        None
        Character
        Word
        EllipsisCharacter
        EllipsisWord
        EllipsisPath
    End Enum
    Public Enum FormatType
        None
        Numeric
        DateTime
        [Custom]
    End Enum
    Public Enum Locations
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum
    Public Enum GroupStyle
        [Default]
        Light
        Card
        Inherited
        Title
        Standard
    End Enum
    Public Enum ToolTipAnchor
        [Default]
        [Object]
        Cursor
    End Enum
    Public Enum ToolTipImageAlignment
        [Default]
        Left
        Right
    End Enum
    Public Enum AnchorAlignment
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum
    Public Enum EditorShowMode
        [Default]
        MouseDown
        MouseUp
        Click
        MouseDownFocused
    End Enum

    Public Class KeyShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public Property Key As Keys
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property WordWrap As WordWrap
        Public Property Trimming As Trimming
        Public Property HotkeyPrefix As Integer
        Public Function ToContentAlignment() As ContentAlignment
            Dim v As Integer = If(VAlignment = VertAlignment.Top, 0, If(VAlignment = VertAlignment.Bottom, 8, 4))
            Dim h As Integer = If(HAlignment = HorzAlignment.Center, 1, If(HAlignment = HorzAlignment.Far, 2, 0))
            Return CType(CInt(2 ^ (h + v)), ContentAlignment)
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseBorderColor As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
        Public Property UseLinkColor As Boolean
        Public Property UseImageAlign As Boolean
    End Class

    ' Look-only settings: kept, and put on the WinForms control that shows them (Changed tells it of a change).
    Partial Public Class AppearanceObject
        Private _font As Font, _fore As Color = Color.Empty, _back As Color = Color.Empty
        Public Event Changed As EventHandler
        Public Property Font As Font
            Get
                Return If(_font, Control.DefaultFont)
            End Get
            Set(v As Font)
                _font = v : Options.UseFont = v IsNot Nothing : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return _fore
            End Get
            Set(v As Color)
                _fore = v : Options.UseForeColor = True : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property BackColor As Color
            Get
                Return _back
            End Get
            Set(v As Color)
                _back = v : Options.UseBackColor = True : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property BackColor2 As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public Property Image As Image
        Public Property ImageAlign As ContentAlignment
        Public Property FontStyleDelta As FontStyle
        Public Property LinkColor As Color = Color.Empty
        Public Property FontSizeDelta As Integer
        Public Property Name As String
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public Sub Assign(a As AppearanceObject)
            ' Copies only the font, fore and back colors, BackColor2, BorderColor and Image, not
            ' Options, TextOptions or the other settings, while DevExpress's Assign copies the
            ' whole appearance.
            _font = a._font : _fore = a._fore : _back = a._back : BackColor2 = a.BackColor2
            BorderColor = a.BorderColor : Image = a.Image
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
        Public Sub Reset()
            ' Options flags such as UseFont or UseBackColor stay as they were, because Assign
            ' leaves Options alone; DevExpress's Reset clears them as well.
            Assign(New AppearanceObject)
        End Sub
        ' Puts what is set on a WinForms control.
        Public Sub ApplyTo(c As Control)
            If _font IsNot Nothing Then c.Font = _font
            If Not _fore.IsEmpty Then c.ForeColor = _fore
            If Not _back.IsEmpty AndAlso _back.A = 255 Then c.BackColor = _back
        End Sub
        Public Function GetFont() As Font
            Return Font
        End Function
        Public Function GetForeColor() As Color
            Return If(_fore.IsEmpty, SystemColors.ControlText, _fore)
        End Function
        Public Function GetBackColor() As Color
            Return If(_back.IsEmpty, SystemColors.Window, _back)
        End Function
        Public Function GetForeBrush(cache As DevExpress.Utils.Drawing.GraphicsCache) As Brush
            ' The cache argument is ignored and a new brush is made on each call, so the caller
            ' must dispose it, while DevExpress takes the brush from the cache, which owns it.
            Return New SolidBrush(GetForeColor())
        End Function
        Public Function GetBackBrush(cache As DevExpress.Utils.Drawing.GraphicsCache) As Brush
            Return New SolidBrush(GetBackColor())
        End Function
        Public Function GetStringFormat() As StringFormat
            ' Returns a default StringFormat whatever TextOptions holds, while DevExpress builds
            ' the format from the alignment, wrapping and trimming settings.
            Return New StringFormat
        End Function
    End Class
    Partial Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class

    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        Public Function GetDisplayText(v As Object) As String
            If v Is Nothing OrElse IsDBNull(v) Then Return ""
            ' FormatType is not consulted, so a FormatString applies even when FormatType is None,
            ' where DevExpress would return the plain text.
            If FormatString <> "" AndAlso TypeOf v Is IFormattable Then Return CType(v, IFormattable).ToString(FormatString, Nothing)
            Return v.ToString()
        End Function
    End Class

    Partial Public Class ImageCollection
        Inherits Component
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        ''' <summary>
        ''' Only kept: setting it loads no images into Images, unlike DevExpress, where the stream
        ''' fills the collection.
        ''' </summary>
        Public Property ImageStream As Object
        Public Property ImageSize As Size = New Size(16, 16)
        Public ReadOnly Property Images As New List(Of Image)
        Public Sub AddImage(img As Image)
            Images.Add(img)
        End Sub
    End Class

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
        Flyout
    End Enum
    Partial Public Class ToolTipItem
        Public Property Text As String = ""
        Public Property Icon As Icon
        Public Property Image As Image
        Public Property ImageAlign As ToolTipImageAlignment
        Public Property Font As Font
        Public Property AllowHtmlText As DefaultBoolean
    End Class
    Partial Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class
    Partial Public Class SuperToolTip
        Public Property AllowHtmlText As DefaultBoolean
        Public Property FixedTooltipWidth As Boolean
        Public Property MaxWidth As Integer
        Public ReadOnly Property Items As New List(Of ToolTipItem)
        Public Sub Setup(a As SuperToolTipSetupArgs)
            Items.Clear()
            If a.Title.Text <> "" Then Items.Add(a.Title)
            If a.Contents.Text <> "" Then Items.Add(a.Contents)
            If a.Footer.Text <> "" Then Items.Add(a.Footer)
        End Sub
        Public Overrides Function ToString() As String
            Return String.Join(vbCrLf, Items.Select(Function(i) i.Text))
        End Function
    End Class
    Public Class SuperToolTipSetupArgs
        Public ReadOnly Property Title As New ToolTipTitleItem
        Public ReadOnly Property Contents As New ToolTipItem
        Public ReadOnly Property Footer As New ToolTipTitleItem
        Public Property AllowHtmlText As DefaultBoolean
    End Class

    Public Class ToolTipControlInfo
        Public Sub New()
        End Sub
        Public Sub New([object] As Object, text As String)
            Me.Object = [object] : Me.Text = text
        End Sub
        Public Sub New([object] As Object, text As String, title As String)
            Me.New([object], text)
            Me.Title = title
        End Sub
        Public Property [Object] As Object
        Public Property Text As String
        Public Property Title As String
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipImage As Image
        Public Property ToolTipType As ToolTipType
        Public Property IconType As Integer
    End Class
    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs
        Public Sub New(c As Control, p As Point)
            SelectedControl = c : ControlMousePosition = p
        End Sub
        Public ReadOnly Property SelectedControl As Control
        Public ReadOnly Property ControlMousePosition As Point
        Public Property Info As ToolTipControlInfo
    End Class
    Public Delegate Sub ToolTipControllerGetActiveObjectInfoEventHandler(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs)

    ' Shows its tips through a WinForms ToolTip: texts set per control, or asked for with GetActiveObjectInfo.
    Partial Public Class ToolTipController
        Inherits Component
        Private ReadOnly tip As New ToolTip
        Private ReadOnly ligados As New HashSet(Of Control)
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
        Public Event GetActiveObjectInfo As ToolTipControllerGetActiveObjectInfoEventHandler
        Public Property AutoPopDelay As Integer
            Get
                Return tip.AutoPopDelay
            End Get
            Set(v As Integer)
                tip.AutoPopDelay = v
            End Set
        End Property
        Public Property InitialDelay As Integer
            Get
                Return tip.InitialDelay
            End Get
            Set(v As Integer)
                tip.InitialDelay = v
            End Set
        End Property
        Public Property ToolTipAnchor As ToolTipAnchor
        Public Property ToolTipLocation As Object
        Public Property AllowHtmlText As Boolean
        Public Property Rounded As Boolean
        Public Property ShowBeak As Boolean
        Public Property KeepWhileHovered As Boolean
        Public Property ReshowDelay As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceTitle As New AppearanceObject
        Public Sub SetToolTip(c As Control, text As String)
            tip.SetToolTip(c, text)
        End Sub
        Public Sub SetSuperTip(c As Control, s As SuperToolTip)
            ' A super tip becomes plain text here, its item texts one per line, with no title
            ' styling, image or HTML, shown by a standard WinForms tool tip.
            tip.SetToolTip(c, If(s Is Nothing, Nothing, s.ToString()))
        End Sub
        Public Sub ShowHint(text As String)
            ShowHint(text, Control.MousePosition)
        End Sub
        Public Sub ShowHint(text As String, p As Point)
            Dim f = Form.ActiveForm
            ' Nothing shows when no form of this application is active, and Appearance, Rounded
            ' and ShowBeak have no effect, while DevExpress shows its own styled hint window at
            ' the screen point.
            If f IsNot Nothing Then tip.Show(text, f, f.PointToClient(p), If(tip.AutoPopDelay > 0, tip.AutoPopDelay, 5000))
        End Sub
        Public Sub ShowHint(info As ToolTipControlInfo)
            ShowHint(TextoDe(info))
        End Sub
        Public Sub HideHint()
            Dim f = Form.ActiveForm
            If f IsNot Nothing Then tip.Hide(f)
        End Sub
        Private Shared Function TextoDe(info As ToolTipControlInfo) As String
            Dim t = If(info.SuperTip IsNot Nothing, info.SuperTip.ToString(), info.Text)
            Return If(String.IsNullOrEmpty(info.Title), t, info.Title & vbCrLf & t)
        End Function
        ' Controls that take their tips from GetActiveObjectInfo call this (done when the controller is assigned).
        Public Sub Attach(c As Control)
            If c Is Nothing OrElse Not ligados.Add(c) Then Return
            AddHandler c.MouseMove, Sub(s, e)
                                        Dim a As New ToolTipControllerGetActiveObjectInfoEventArgs(c, e.Location)
                                        RaiseEvent GetActiveObjectInfo(Me, a)
                                        Dim t = If(a.Info Is Nothing, Nothing, TextoDe(a.Info))
                                        If t <> tip.GetToolTip(c) Then tip.SetToolTip(c, t)
                                    End Sub
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Menu
    Public Enum DXMenuViewType
        Menu
        Toolbar
    End Enum

    Partial Public Class DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            If click IsNot Nothing Then AddHandler Me.Click, click
        End Sub
        Public Sub New(caption As String, click As EventHandler, image As Image)
            Me.New(caption, click)
            Me.Image = image
        End Sub
        Public Property Caption As String
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property Tag As Object
        Public Property Image As Image
        Public Property Shortcut As Shortcut
        Public ReadOnly Property ImageOptions As New DevExpress.XtraEditors.ImageOptions
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Event Click As EventHandler
        Public Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub
        Public Sub PerformClick()
            OnClick()
        End Sub
        ' The WinForms item that shows this one in a ContextMenuStrip.
        Public Overridable Function ToToolStripItem() As ToolStripItem
            Dim t As New ToolStripMenuItem(Caption, If(Image, ImageOptions.Image), Sub(s, e) OnClick())
            t.Enabled = Enabled : t.Visible = Visible
            If Appearance.Font IsNot Nothing Then t.Font = Appearance.Font
            Return t
        End Function
    End Class

    Partial Public Class DXMenuCheckItem
        Inherits DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub
        Public Sub New(caption As String, checked As Boolean)
            MyBase.New(caption)
            Me.Checked = checked
        End Sub
        Public Sub New(caption As String, checked As Boolean, image As Image, checkedChanged As EventHandler)
            MyBase.New(caption, Nothing, image)
            Me.Checked = checked
            If checkedChanged IsNot Nothing Then AddHandler Me.CheckedChanged, checkedChanged
        End Sub
        Private _checked As Boolean
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(v As Boolean)
                If v = _checked Then Return
                _checked = v
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Event CheckedChanged As EventHandler
        Public Overrides Function ToToolStripItem() As ToolStripItem
            Dim t = CType(MyBase.ToToolStripItem(), ToolStripMenuItem)
            t.Checked = Checked
            AddHandler t.Click, Sub() Checked = Not Checked
            Return t
        End Function
    End Class

    Partial Public Class DXMenuHeaderItem
        Inherits DXMenuItem
        Public Overrides Function ToToolStripItem() As ToolStripItem
            Dim t As New ToolStripLabel(Caption) With {.Visible = Visible}
            t.Font = New Font(If(Appearance.Font, Control.DefaultFont), FontStyle.Bold)
            Return t
        End Function
    End Class

    Partial Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub
        Public ReadOnly Property Items As New List(Of DXMenuItem)
        Public Event BeforePopup As EventHandler
        Protected Sub AddTo(dest As ToolStripItemCollection)
            RaiseEvent BeforePopup(Me, EventArgs.Empty)
            For Each i In Items
                If i.BeginGroup AndAlso dest.Count > 0 Then dest.Add(New ToolStripSeparator)
                dest.Add(i.ToToolStripItem())
            Next
        End Sub
        Public Overrides Function ToToolStripItem() As ToolStripItem
            Dim t = CType(MyBase.ToToolStripItem(), ToolStripMenuItem)
            AddTo(t.DropDownItems)
            Return t
        End Function
    End Class

    Partial Public Class DXPopupMenu
        Inherits DXSubMenuItem
        Public Sub New()
        End Sub
        Public Property MenuViewType As DXMenuViewType
        Public Function ToContextMenuStrip() As ContextMenuStrip
            Dim m As New ContextMenuStrip
            AddTo(m.Items)
            Return m
        End Function
        Public Sub ShowPopup(c As Control, p As Point)
            ' MenuViewType is kept but ignored, so a Toolbar view still shows as a plain drop-down
            ' list of items.
            ToContextMenuStrip().Show(c, p)
        End Sub
    End Class
End Namespace

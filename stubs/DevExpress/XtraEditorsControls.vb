' Stand-in for DevExpress.XtraEditors forms, buttons, labels, panels, message and input boxes on WinForms.
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors
    Public Enum ImageLocation
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum
    Public Enum ImageAlignToText
        None
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
    End Enum
    Public Enum TileItemContentAlignment
        [Default]
        TopLeft
        TopCenter
        TopRight
        MiddleLeft
        MiddleCenter
        MiddleRight
        BottomLeft
        BottomCenter
        BottomRight
        Manual
    End Enum
    Public Enum TileItemImageScaleMode
        [Default]
        NoScale
        Stretch
        ZoomInside
        ZoomOutside
        Squeeze
        StretchHorizontal
        StretchVertical
    End Enum
    Public Enum FormBorderEffect
        [Default]
        None
        Shadow
        Glow
    End Enum
    Public Enum LabelAutoSizeMode
        [Default]
        None
        Horizontal
        Vertical
    End Enum
    Public Enum SplitPanelVisibility
        Both
        Panel1
        Panel2
    End Enum
    Public Enum SplitFixedPanel
        None
        Panel1
        Panel2
    End Enum
    Public Enum SplitCollapsePanel
        None
        Panel1
        Panel2
    End Enum

    Partial Public Class ImageOptions
        Public Property Image As Image
        Public Property ImageList As Object
        Public Property ImageIndex As Integer = -1
        Public Property Location As ImageLocation
        Public Property ImageToTextAlignment As ImageAlignToText
        Public Property ImageToTextIndent As Integer = -1
        Public Property ImageAlignment As TileItemContentAlignment
        Public Property ImageScaleMode As TileItemImageScaleMode
        Public Property SvgImage As Object
        Public Property SvgImageSize As Size
    End Class

    Partial Public Class TileItemImageOptions
        Inherits ImageOptions
    End Class

    Partial Public Class XtraForm
        Inherits Form
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property FormBorderEffect As FormBorderEffect
        Public Property IconOptions As New ImageOptions
        Public Property AllowFormGlass As DefaultBoolean
        Public Property ShowMdiChildCaptionInParentTitle As Boolean
        Public Property ActiveGlowColor As Color
        Public Property InactiveGlowColor As Color
        Public Property AllowMdiBar As Boolean
        Protected Overrides Sub OnLoad(e As EventArgs)
            If IconOptions.Image IsNot Nothing AndAlso TypeOf IconOptions.Image Is Bitmap Then Icon = Icon.FromHandle(CType(IconOptions.Image, Bitmap).GetHicon())
            MyBase.OnLoad(e)
        End Sub
    End Class

    Partial Public Class XtraUserControl
        Inherits UserControl
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    ' A WinForms Button showing its Appearance and ImageOptions.
    Partial Public Class SimpleButton
        Inherits Button
        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        ''' <summary>
        ''' The hovered, pressed and disabled appearances are only stored and are never applied to
        ''' the button. DevExpress switches to them as the button's state changes.
        ''' </summary>
        Public ReadOnly Property AppearanceHovered As New AppearanceObject
        Public ReadOnly Property AppearancePressed As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property ImageOptions As New ImageOptions
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Property ButtonStyle As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property ShowFocusRectangle As DefaultBoolean
        Public Property AllowFocus As Boolean = True
        Public Property StyleController As Object
        Public Property PaintStyle As Integer
        Public Property AutoWidthInLayoutControl As Boolean
        Public Property AllowHtmlDraw As DefaultBoolean
        Public Property ToolTip As String
        Public Property SuperTip As SuperToolTip
        Public Shadows Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(v As Image)
                ImageOptions.Image = v
                MyBase.Image = v
            End Set
        End Property
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Appearance.ApplyTo(Me)
            If Appearance.Options.UseTextOptions Then TextAlign = Appearance.TextOptions.ToContentAlignment()
            If ImageOptions.Image IsNot Nothing Then
                MyBase.Image = ImageOptions.Image
                ' Only MiddleCenter, MiddleRight, TopCenter and TopRight are mapped. Every other
                ' location, including TopLeft and all Bottom positions, puts the image at the
                ' middle left before the text, unlike DevExpress, which places it where named.
                Select Case ImageOptions.Location
                    Case ImageLocation.MiddleCenter : ImageAlign = ContentAlignment.MiddleCenter
                    Case ImageLocation.MiddleRight : ImageAlign = ContentAlignment.MiddleRight : TextImageRelation = TextImageRelation.TextBeforeImage
                    Case ImageLocation.TopCenter : ImageAlign = ContentAlignment.TopCenter : TextImageRelation = TextImageRelation.ImageAboveText
                    Case ImageLocation.TopRight : ImageAlign = ContentAlignment.TopRight
                    Case Else : ImageAlign = ContentAlignment.MiddleLeft : TextImageRelation = TextImageRelation.ImageBeforeText
                End Select
            End If
            If Not AllowFocus Then SetStyle(ControlStyles.Selectable, False)
        End Sub
    End Class

    ' A toggle button: each click flips Checked.
    Partial Public Class CheckButton
        Inherits SimpleButton
        Private _checked As Boolean
        Public Property GroupIndex As Integer = -1
        Public Property AllowAllUnchecked As Boolean
        Public Event CheckedChanged As EventHandler
        Public Property Checked As Boolean
            Get
                Return _checked
            End Get
            Set(v As Boolean)
                If v = _checked Then Return
                _checked = v
                FlatStyle = If(v, FlatStyle.Flat, FlatStyle.Standard)
                If v AndAlso GroupIndex >= 0 AndAlso Parent IsNot Nothing Then
                    For Each o In Parent.Controls.OfType(Of CheckButton)()
                        If o IsNot Me AndAlso o.GroupIndex = GroupIndex Then o.Checked = False
                    Next
                End If
                RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Protected Overrides Sub OnClick(e As EventArgs)
            If Not (Checked AndAlso GroupIndex >= 0 AndAlso Not AllowAllUnchecked) Then Checked = Not Checked
            MyBase.OnClick(e)
        End Sub
    End Class

    Partial Public Class LabelControl
        Inherits Label
        Public Sub New()
            AddHandler Appearance.Changed, Sub() Aplicar()
            AutoSize = True
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        ''' <summary>
        ''' AllowHtmlString and LineVisible are only stored. Tags in Text show as plain characters
        ''' and no line is drawn, unlike DevExpress, which formats HTML tags and draws the line.
        ''' </summary>
        Public Property AllowHtmlString As Boolean
        Public Property LineVisible As Boolean
        Public Property ShowLineShadow As Boolean
        Public Property StyleController As Object
        Public Property ImageOptions As New ImageOptions
        Private _autoSizeMode As LabelAutoSizeMode
        Public Property AutoSizeMode As LabelAutoSizeMode
            Get
                Return _autoSizeMode
            End Get
            Set(v As LabelAutoSizeMode)
                _autoSizeMode = v
                ' Vertical turns AutoSize off, so the label keeps a fixed size. In DevExpress,
                ' Vertical wraps the text to the label's width and grows its height to fit.
                AutoSize = (v = LabelAutoSizeMode.Default OrElse v = LabelAutoSizeMode.Horizontal)
            End Set
        End Property
        Private Sub Aplicar()
            Appearance.ApplyTo(Me)
            If Appearance.Options.UseTextOptions OrElse Appearance.TextOptions.HAlignment <> HorzAlignment.Default Then TextAlign = Appearance.TextOptions.ToContentAlignment()
        End Sub
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Aplicar()
        End Sub
    End Class

    Partial Public Class HyperlinkLabelControl
        Inherits LinkLabel
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Property AllowHtmlString As Boolean
        Public Property AutoSizeMode As LabelAutoSizeMode
        Public Property StyleController As Object
        Public Shadows Event LinkClicked As EventHandler(Of HyperlinkClickEventArgs)
        Protected Overrides Sub OnLinkClicked(e As LinkLabelLinkClickedEventArgs)
            MyBase.OnLinkClicked(e)
            RaiseEvent LinkClicked(Me, New HyperlinkClickEventArgs With {.Text = Text, .Link = If(e.Link.LinkData, Text).ToString()})
        End Sub
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            Appearance.ApplyTo(Me)
        End Sub
    End Class
    Public Class HyperlinkClickEventArgs
        Inherits EventArgs
        Public Property Text As String
        Public Property Link As String
        Public Property MouseArgs As MouseEventArgs
    End Class

    Partial Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return _border
            End Get
            Set(v As DevExpress.XtraEditors.Controls.BorderStyles)
                _border = v
                ' Any style other than NoBorder becomes the WinForms FixedSingle line. DevExpress
                ' draws each of its border styles differently.
                MyBase.BorderStyle = If(v = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Private _border As DevExpress.XtraEditors.Controls.BorderStyles
        Public Property ContentImage As Image
        Public Property AllowTouchScroll As Boolean
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Appearance.ApplyTo(Me)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.ButtonPanel
    Public Interface IBaseButton
        Property Caption As String
        Property Visible As Boolean
    End Interface
End Namespace

Namespace DevExpress.XtraEditors.ButtonsPanelControl
    Partial Public Class GroupBoxButton
        Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub New(caption As String, image As Image)
            Me.Caption = caption : Me.Image = image
        End Sub
        Public Property Caption As String = "" Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Caption
        Public Property Visible As Boolean = True Implements DevExpress.XtraEditors.ButtonPanel.IBaseButton.Visible
        Public Property Image As Image
        Public Property ImageOptions As New DevExpress.XtraEditors.ImageOptions
        Public Property ToolTip As String
        Public Property Tag As Object
        Public Property Enabled As Boolean = True
    End Class
End Namespace

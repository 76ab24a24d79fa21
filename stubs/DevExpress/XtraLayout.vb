' Stand-in for DevExpress.XtraLayout (layout control, groups, items, tabbed groups): each item's control is put where the designer placed it, scaled to the control's size, with its caption painted beside or above it.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraLayout.Utils
    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum
    Public Enum LayoutType
        Vertical
        Horizontal
    End Enum
    Public Structure Padding
        Public Left, Right, Top, Bottom As Integer
        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub
        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left : Me.Right = right : Me.Top = top : Me.Bottom = bottom
        End Sub
    End Structure
End Namespace

Namespace DevExpress.XtraLayout
    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum
    Public Enum TextAlignModeItem
        UseParentOptions
        AutoSize
        CustomSize
        AutoSizeInLayoutControl
    End Enum
    Public Enum MoveFocusDirectionGroup
        UseParentOptions
        AcrossThenDown
        DownThenAcross
    End Enum

    Public Class LayoutItemCollection
        Inherits Collection(Of BaseLayoutItem)
        Private ReadOnly dono As LayoutControlGroup
        Public Sub New(dono As LayoutControlGroup)
            Me.dono = dono
        End Sub
        Public Sub AddRange(itens As BaseLayoutItem())
            For Each i In itens
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item.Parent = dono
            dono.Relayout()
        End Sub
    End Class

    Public Class LayoutPrintOptions
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject
        Public ReadOnly Property AppearanceGroupCaption As New AppearanceObject
    End Class
    Public Class TableLayoutItemOptions
        Public Property ColumnIndex As Integer
        Public Property RowIndex As Integer
    End Class

    Partial Public Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize
        Public Property Name As String
        Public Property CustomizationFormText As String
        Public Property Location As Point
        Public Property Size As Size
        ''' <summary>
        ''' MinSize, MaxSize and SizeConstraintsType are only stored in this stub, and no placement
        ''' reads them, whereas the library keeps an item within them when SizeConstraintsType is
        ''' Custom.
        ''' </summary>
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property TextSize As Size
        Public Property AllowHotTrack As Boolean
        Public Property Enabled As Boolean = True
        Public Property Padding As DevExpress.XtraLayout.Utils.Padding
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject
        Public ReadOnly Property OptionsPrint As New LayoutPrintOptions
        Public ReadOnly Property OptionsTableLayoutItem As New TableLayoutItemOptions
        Public Property Parent As LayoutControlGroup
        Private _text As String = ""
        Private _textVisible As Boolean = True
        Private _visibility As DevExpress.XtraLayout.Utils.LayoutVisibility
        Public Property Text As String
            Get
                Return _text
            End Get
            Set(v As String)
                _text = v : Relayout()
            End Set
        End Property
        Public Property TextVisible As Boolean
            Get
                Return _textVisible
            End Get
            Set(v As Boolean)
                _textVisible = v : Relayout()
            End Set
        End Property
        Public Property Visibility As DevExpress.XtraLayout.Utils.LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(v As DevExpress.XtraLayout.Utils.LayoutVisibility)
                _visibility = v : Relayout()
            End Set
        End Property
        Public ReadOnly Property IsShown As Boolean
            Get
                Return _visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always OrElse _visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInRuntime
            End Get
        End Property
        Public Overridable ReadOnly Property Owner As LayoutControl
            Get
                Return If(Parent Is Nothing, Nothing, Parent.Owner)
            End Get
        End Property
        Public Sub Relayout()
            Dim o = Owner
            If o IsNot Nothing Then o.PerformLayout()
        End Sub
        ' Where the layout put the item and its caption; Rectangle.Empty while hidden.
        Friend Bounds As Rectangle
        Friend CaptionBounds As Rectangle
        Friend Overridable Sub Place(r As Rectangle, shown As Boolean, lc As LayoutControl)
            Bounds = If(shown, r, Rectangle.Empty)
            CaptionBounds = Rectangle.Empty
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class EmptySpaceItem
        Inherits BaseLayoutItem
        Public Sub New()
            TextVisible = False
        End Sub
    End Class

    Partial Public Class SplitterItem
        Inherits BaseLayoutItem
    End Class

    Partial Public Class LayoutControlItem
        Inherits BaseLayoutItem
        Private _control As Control
        Private _contentVisible As Boolean = True
        Public Property ControlAlignment As ContentAlignment
        Public Property TextAlignMode As TextAlignModeItem
        Public Property TextLocation As Locations
        Public Property TextToControlDistance As Integer = 5
        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(v As Control)
                _control = v : Relayout()
            End Set
        End Property
        Public Property ContentVisible As Boolean
            Get
                Return _contentVisible
            End Get
            Set(v As Boolean)
                _contentVisible = v : Relayout()
            End Set
        End Property
        Friend Overrides Sub Place(r As Rectangle, shown As Boolean, lc As LayoutControl)
            MyBase.Place(r, shown, lc)
            If _control Is Nothing Then Return
            If _control.Parent IsNot lc Then lc.Controls.Add(_control)
            If Not shown Then
                _control.Visible = False
                Return
            End If
            Dim c = Rectangle.Inflate(r, -2, -2)
            If TextVisible AndAlso Not String.IsNullOrEmpty(Text) Then
                Dim f = If(AppearanceItemCaption.Font, lc.Font)
                Dim m = TextRenderer.MeasureText(Text, f)
                ' Only Top is treated on its own here, so any other TextLocation, Right and Bottom
                ' included, puts the caption on the left, whereas the library places the caption
                ' on the side it names.
                If TextLocation = Locations.Top Then
                    CaptionBounds = New Rectangle(c.X, c.Y, c.Width, m.Height)
                    c = New Rectangle(c.X, c.Y + m.Height + 2, c.Width, c.Height - m.Height - 2)
                Else
                    Dim w = If(TextSize.Width > 0 AndAlso TextAlignMode <> TextAlignModeItem.AutoSize, TextSize.Width, m.Width)
                    CaptionBounds = New Rectangle(c.X, c.Y, w, Math.Min(c.Height, Math.Max(m.Height, _control.Height)))
                    c = New Rectangle(c.X + w + TextToControlDistance, c.Y, c.Width - w - TextToControlDistance, c.Height)
                End If
            End If
            _control.Bounds = c
            _control.Visible = _contentVisible
        End Sub
    End Class

    Partial Public Class LayoutControlGroup
        Inherits BaseLayoutItem
        Public Sub New()
            _items = New LayoutItemCollection(Me)
        End Sub
        Private ReadOnly _items As LayoutItemCollection
        Public ReadOnly Property Items As LayoutItemCollection
            Get
                Return _items
            End Get
        End Property
        Public Property GroupBordersVisible As Boolean = True
        Public Property GroupStyle As GroupStyle
        Public Property DefaultLayoutType As DevExpress.XtraLayout.Utils.LayoutType
        Public Property EnableIndentsWithoutBorders As DefaultBoolean
        Public Property MoveFocusDirection As MoveFocusDirectionGroup
        Public ReadOnly Property AppearanceGroup As New AppearanceObject
        Public ReadOnly Property AppearanceTabPage As New TabPageAppearances
        Friend RootOf As LayoutControl
        Public Overrides ReadOnly Property Owner As LayoutControl
            Get
                Return If(RootOf, MyBase.Owner)
            End Get
        End Property
        Public Function AddItem() As LayoutControlItem
            Return CType(AddItem(New LayoutControlItem), LayoutControlItem)
        End Function
        ' A new item goes below the ones there, across the whole group.
        Public Function AddItem(item As BaseLayoutItem) As BaseLayoutItem
            Dim fundo = If(Items.Count = 0, 0, Items.Max(Function(i) i.Location.Y + i.Size.Height))
            item.Location = New Point(0, fundo)
            item.Size = New Size(Math.Max(ClientDesign().Width, 50), If(item.Size.Height > 0, item.Size.Height, 26))
            Items.Add(item)
            Return item
        End Function
        ' The items go first, so that no layout puts their controls back while they are taken off.
        Public Sub Clear()
            Dim itens = Items.OfType(Of LayoutControlItem)().ToList()
            Items.Clear()
            For Each i In itens
                If i.Control IsNot Nothing Then i.Control.Parent = Nothing : i.Control.Dispose()
            Next
            Relayout()
        End Sub
        Private ReadOnly Property ShowsCaption As Boolean
            Get
                Return GroupBordersVisible AndAlso TextVisible AndAlso RootOf Is Nothing AndAlso Not TypeOf Parent Is TabbedControlGroup
            End Get
        End Property
        ' Insets of the client area: caption bar and border when the group shows them.
        Private Function Insets() As System.Windows.Forms.Padding
            Dim p = Padding
            Dim b = If(GroupBordersVisible AndAlso RootOf Is Nothing AndAlso Not TypeOf Parent Is TabbedControlGroup, 3, 0)
            Return New System.Windows.Forms.Padding(p.Left + b, p.Top + b + If(ShowsCaption, 20, 0), p.Right + b, p.Bottom + b)
        End Function
        Private Function ClientDesign() As Size
            Dim i = Insets()
            Return New Size(Size.Width - i.Horizontal, Size.Height - i.Vertical)
        End Function
        Friend Overrides Sub Place(r As Rectangle, shown As Boolean, lc As LayoutControl)
            MyBase.Place(r, shown, lc)
            Dim ins = Insets()
            Dim cli As New Rectangle(r.X + ins.Left, r.Y + ins.Top, r.Width - ins.Horizontal, r.Height - ins.Vertical)
            If ShowsCaption AndAlso shown Then CaptionBounds = New Rectangle(r.X, r.Y, r.Width, ins.Top - 3)
            Dim d = ClientDesign()
            Dim sx = If(d.Width > 0, cli.Width / d.Width, 1.0), sy = If(d.Height > 0, cli.Height / d.Height, 1.0)
            For Each i In Items
                i.Place(New Rectangle(cli.X + CInt(i.Location.X * sx), cli.Y + CInt(i.Location.Y * sy), CInt(i.Size.Width * sx), CInt(i.Size.Height * sy)), shown AndAlso i.IsShown, lc)
            Next
        End Sub
        Friend Sub Paint(g As Graphics, lc As LayoutControl)
            If Bounds.IsEmpty Then Return
            If GroupBordersVisible AndAlso Not CaptionBounds.IsEmpty Then
                g.DrawRectangle(SystemPens.ControlDark, Bounds.X, Bounds.Y, Bounds.Width - 1, Bounds.Height - 1)
                TextRenderer.DrawText(g, Text, If(AppearanceGroup.Font, lc.Font), CaptionBounds, lc.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
            For Each i In Items
                If TypeOf i Is LayoutControlGroup Then
                    CType(i, LayoutControlGroup).Paint(g, lc)
                ElseIf Not i.CaptionBounds.IsEmpty Then
                    TextRenderer.DrawText(g, i.Text, If(i.AppearanceItemCaption.Font, lc.Font), i.CaptionBounds, lc.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
                End If
            Next
        End Sub
    End Class

    Public Class TabPageAppearances
        Public ReadOnly Property Header As New AppearanceObject
        Public ReadOnly Property HeaderActive As New AppearanceObject
        Public ReadOnly Property HeaderDisabled As New AppearanceObject
        Public ReadOnly Property HeaderHotTracked As New AppearanceObject
        Public ReadOnly Property PageClient As New AppearanceObject
    End Class

    ' Tab headers painted along the top; only the selected page's items show.
    Partial Public Class TabbedControlGroup
        Inherits LayoutControlGroup
        Public ReadOnly Property TabPages As LayoutItemCollection
            Get
                Return Items
            End Get
        End Property
        Public Property ShowTabHeader As DefaultBoolean = DefaultBoolean.Default
        Private _selected As Integer
        Public Property SelectedTabPageIndex As Integer
            Get
                Return _selected
            End Get
            Set(v As Integer)
                _selected = v : Relayout()
            End Set
        End Property
        Public Property SelectedTabPage As LayoutControlGroup
            Get
                Return If(_selected >= 0 AndAlso _selected < Items.Count, TryCast(Items(_selected), LayoutControlGroup), Nothing)
            End Get
            Set(v As LayoutControlGroup)
                SelectedTabPageIndex = Items.IndexOf(v)
            End Set
        End Property
        Friend ReadOnly Headers As New List(Of KeyValuePair(Of Rectangle, Integer))
        Friend Overrides Sub Place(r As Rectangle, shown As Boolean, lc As LayoutControl)
            Bounds = If(shown, r, Rectangle.Empty)
            Headers.Clear()
            Dim h = If(ShowTabHeader = DefaultBoolean.False, 0, 22)
            Dim x = r.X
            For n = 0 To Items.Count - 1
                If Not Items(n).IsShown Then Continue For
                If h > 0 AndAlso shown Then
                    Dim w = TextRenderer.MeasureText(Items(n).Text, lc.Font).Width + 16
                    Headers.Add(New KeyValuePair(Of Rectangle, Integer)(New Rectangle(x, r.Y, w, h), n))
                    x += w
                End If
            Next
            For n = 0 To Items.Count - 1
                Items(n).Place(New Rectangle(r.X + 1, r.Y + h + 1, r.Width - 2, r.Height - h - 2), shown AndAlso n = _selected AndAlso Items(n).IsShown, lc)
            Next
        End Sub
        Friend Sub PaintHeaders(g As Graphics, lc As LayoutControl)
            If Bounds.IsEmpty Then Return
            g.DrawRectangle(SystemPens.ControlDark, Bounds.X, Bounds.Y, Bounds.Width - 1, Bounds.Height - 1)
            For Each h In Headers
                If h.Value = _selected Then g.FillRectangle(SystemBrushes.ControlLightLight, h.Key)
                g.DrawRectangle(SystemPens.ControlDark, h.Key.X, h.Key.Y, h.Key.Width - 1, h.Key.Height - 1)
                TextRenderer.DrawText(g, Items(h.Value).Text, lc.Font, h.Key, lc.ForeColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub
    End Class

    Public Class LayoutControlAppearance
        Public ReadOnly Property Control As New AppearanceObject
        Public ReadOnly Property ControlFocused As New AppearanceObject
    End Class
    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle
    End Class
    Public Class LayoutOptionsView
        Public Property UseDefaultDragAndDropRendering As Boolean
    End Class

    Partial Public Class LayoutControl
        Inherits ScrollableControl
        Implements ISupportInitialize
        Public Sub New()
            AutoScroll = True
            DoubleBuffered = True
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        End Sub
        Public ReadOnly Property Appearance As New LayoutControlAppearance
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm
        Public ReadOnly Property OptionsView As New LayoutOptionsView
        Private _root As LayoutControlGroup
        Private iniciando, dispondo As Boolean
        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(v As LayoutControlGroup)
                _root = v
                If v IsNot Nothing Then v.RootOf = Me
                PerformLayout()
            End Set
        End Property
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If iniciando OrElse dispondo OrElse _root Is Nothing Then Return
            dispondo = True
            If Not Appearance.Control.BackColor.IsEmpty AndAlso Appearance.Control.Options.UseBackColor Then BackColor = Appearance.Control.BackColor
            AutoScrollMinSize = _root.Size
            Dim p = AutoScrollPosition
            Try
                _root.Place(New Rectangle(p.X, p.Y, Math.Max(_root.Size.Width, ClientSize.Width), Math.Max(_root.Size.Height, ClientSize.Height)), True, Me)
            Finally
                dispondo = False
            End Try
            Invalidate()
        End Sub
        Private Iterator Function Grupos(g As LayoutControlGroup) As IEnumerable(Of LayoutControlGroup)
            Yield g
            For Each i In g.Items.OfType(Of LayoutControlGroup)()
                For Each s In Grupos(i)
                    Yield s
                Next
            Next
        End Function
        Protected Overrides Sub OnScroll(se As ScrollEventArgs)
            MyBase.OnScroll(se)
            PerformLayout()
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _root Is Nothing Then Return
            _root.Paint(e.Graphics, Me)
            For Each t In Grupos(_root).OfType(Of TabbedControlGroup)()
                t.PaintHeaders(e.Graphics, Me)
            Next
        End Sub
        ''' <summary>
        ''' Clicks here only switch tabs through the header rectangles, so right-clicking opens no
        ''' customization menu and items cannot be dragged, unlike the library's layout control,
        ''' which offers that menu at runtime by default.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If _root Is Nothing Then Return
            For Each t In Grupos(_root).OfType(Of TabbedControlGroup)().ToList()
                For Each h In t.Headers
                    If h.Key.Contains(e.Location) Then t.SelectedTabPageIndex = h.Value
                Next
            Next
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            iniciando = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            iniciando = False
            PerformLayout()
        End Sub
    End Class
End Namespace

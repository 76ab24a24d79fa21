' Stand-in for DevExpress.XtraEditors containers: GroupControl (caption, header buttons), SplitContainerControl.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors
    ' A panel with a caption bar; its custom header buttons raise CustomButtonClick.
    Partial Public Class GroupControl
        Inherits Panel
        Implements ISupportInitialize
        Private Const Cabecalho As Integer = 22
        Public Sub New()
            DoubleBuffered = True
            ResizeRedraw = True
            AddHandler CustomHeaderButtons.CollectionChanged, Sub() Invalidate()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            AddHandler AppearanceCaption.Changed, Sub() Invalidate()
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public ReadOnly Property CustomHeaderButtons As New ItemCollection(Of DevExpress.XtraEditors.ButtonPanel.IBaseButton)
        Public ReadOnly Property CaptionImageOptions As New ImageOptions
        Public Property GroupStyle As GroupStyle
        Public Property AllowBorderColorBlending As Boolean
        ''' <summary>
        ''' CaptionLocation is only stored in this stub, and the caption is always painted across
        ''' the top, unlike DevExpress, which can also place it on the left, right or bottom edge.
        ''' </summary>
        Public Property CaptionLocation As Locations
        ''' <summary>
        ''' AllowHtmlText is only stored in this stub, and OnPaint always draws the caption as plain
        ''' text, unlike DevExpress, which renders HTML tags in the caption when this is set.
        ''' </summary>
        Public Property AllowHtmlText As Boolean
        Public Property StyleController As Object
        Private _showCaption As Boolean = True
        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(v As Boolean)
                _showCaption = v : PerformLayout() : Invalidate()
            End Set
        End Property
        Private _border As BorderStyles
        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(v As BorderStyles)
                _border = v : Invalidate()
            End Set
        End Property
        Public Event CustomButtonClick As DevExpress.XtraBars.Docking2010.BaseButtonEventHandler
        Private ReadOnly Property AlturaCabecalho As Integer
            Get
                Return If(_showCaption, Math.Max(Cabecalho, AppearanceCaption.Font.Height + 6), 0)
            End Get
        End Property
        Public Overrides ReadOnly Property DisplayRectangle As Rectangle
            Get
                Dim r = MyBase.DisplayRectangle
                Dim h = AlturaCabecalho
                Return New Rectangle(r.X + 2, r.Y + h, Math.Max(0, r.Width - 4), Math.Max(0, r.Height - h - 2))
            End Get
        End Property
        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
        ' Header buttons laid out from the right.
        Private Function Botoes() As List(Of Tuple(Of DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Rectangle))
            Dim l As New List(Of Tuple(Of DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton, Rectangle))
            Dim x = Width - 4
            For Each b In CustomHeaderButtons.OfType(Of DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton)()
                If Not b.Visible Then Continue For
                Dim img = If(b.Image, b.ImageOptions.Image)
                Dim w = If(img IsNot Nothing, img.Width + 6, TextRenderer.MeasureText(If(b.Caption = "", "↻", b.Caption), Font).Width + 8)
                x -= w
                l.Add(Tuple.Create(b, New Rectangle(x, 2, w, AlturaCabecalho - 4)))
                x -= 2
            Next
            Return l
        End Function
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _border <> BorderStyles.NoBorder Then ControlPaint.DrawBorder(e.Graphics, ClientRectangle, If(Appearance.BorderColor.IsEmpty, SystemColors.ControlDark, Appearance.BorderColor), ButtonBorderStyle.Solid)
            If Not _showCaption Then Return
            Dim h = AlturaCabecalho
            Dim cab As New Rectangle(1, 1, Width - 2, h - 1)
            Using b As New SolidBrush(If(AppearanceCaption.BackColor.IsEmpty, SystemColors.ControlLight, AppearanceCaption.BackColor))
                e.Graphics.FillRectangle(b, cab)
            End Using
            TextRenderer.DrawText(e.Graphics, Text, AppearanceCaption.Font, New Rectangle(6, 0, Width - 12, h), If(AppearanceCaption.ForeColor.IsEmpty, ForeColor, AppearanceCaption.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
            For Each t In Botoes()
                Dim img = If(t.Item1.Image, t.Item1.ImageOptions.Image)
                ControlPaint.DrawButton(e.Graphics, t.Item2, If(t.Item1.Enabled, ButtonState.Flat, ButtonState.Inactive))
                If img IsNot Nothing Then
                    e.Graphics.DrawImage(img, t.Item2.X + 3, t.Item2.Y + (t.Item2.Height - img.Height) \ 2)
                Else
                    TextRenderer.DrawText(e.Graphics, If(t.Item1.Caption = "", "↻", t.Item1.Caption), Font, t.Item2, ForeColor)
                End If
            Next
        End Sub
        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            For Each t In Botoes()
                If t.Item1.Enabled AndAlso t.Item2.Contains(e.Location) Then RaiseEvent CustomButtonClick(Me, New DevExpress.XtraBars.Docking2010.BaseButtonEventArgs(t.Item1))
            Next
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Appearance.ApplyTo(Me)
        End Sub
    End Class

    Partial Public Class SplitGroupPanel
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property MinSize As Integer
            Get
                Return _min
            End Get
            Set(v As Integer)
                _min = v
                Dim sc = TryCast(Parent?.Parent, SplitContainer)
                If sc Is Nothing Then Return
                Try
                    If sc.Panel1 Is Parent Then sc.Panel1MinSize = v Else sc.Panel2MinSize = v
                Catch ex As InvalidOperationException
                End Try
            End Set
        End Property
        Private _min As Integer
        ''' <summary>
        ''' ShowCaption is only stored in this stub and no caption is drawn for the panel, unlike
        ''' DevExpress, where setting it shows a caption bar on the split panel.
        ''' </summary>
        Public Property ShowCaption As Boolean
    End Class

    ' Two panels (Panel1, Panel2) split by a WinForms SplitContainer.
    Partial Public Class SplitContainerControl
        Inherits ContainerControl
        Implements ISupportInitialize
        Private ReadOnly sc As New SplitContainer With {.Dock = DockStyle.Fill, .Orientation = Orientation.Vertical}
        Private _pos As Integer = -1, _vis As SplitPanelVisibility, _collapsed As Boolean
        Public ReadOnly Property Panel1 As New SplitGroupPanel
        Public ReadOnly Property Panel2 As New SplitGroupPanel
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Property CollapsePanel As SplitCollapsePanel
        Public Property ShowSplitGlyph As DefaultBoolean
        ''' <summary>
        ''' IsSplitterFixed is only stored in this stub and never passed to the inner
        ''' SplitContainer, so the user can still drag the splitter, unlike DevExpress, where a
        ''' fixed splitter cannot be moved.
        ''' </summary>
        Public Property IsSplitterFixed As Boolean
        Public Event SplitterPositionChanged As EventHandler
        Public Event SplitGroupPanelCollapsed As EventHandler
        Public Sub New()
            Size = New Size(200, 100)
            Controls.Add(sc)
            sc.Panel1.Controls.Add(Panel1)
            sc.Panel2.Controls.Add(Panel2)
            AddHandler sc.SplitterMoved, Sub()
                                             _pos = sc.SplitterDistance
                                             RaiseEvent SplitterPositionChanged(Me, EventArgs.Empty)
                                         End Sub
        End Sub
        Public Property Horizontal As Boolean
            Get
                Return sc.Orientation = Orientation.Vertical
            End Get
            Set(v As Boolean)
                sc.Orientation = If(v, Orientation.Vertical, Orientation.Horizontal)
                AplicarPosicao()
            End Set
        End Property
        Public Property SplitterPosition As Integer
            Get
                Return If(_pos >= 0, _pos, sc.SplitterDistance)
            End Get
            Set(v As Integer)
                _pos = v
                AplicarPosicao()
            End Set
        End Property
        Private Sub AplicarPosicao()
            If _pos < 0 Then Return
            Dim total = If(sc.Orientation = Orientation.Vertical, sc.Width, sc.Height)
            Dim p = If(FixedPanel = SplitFixedPanel.Panel2, total - _pos - sc.SplitterWidth, _pos)
            If p > sc.Panel1MinSize AndAlso p < total - sc.Panel2MinSize - sc.SplitterWidth Then sc.SplitterDistance = p
        End Sub
        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            If FixedPanel <> SplitFixedPanel.None Then AplicarPosicao()
        End Sub
        Public Property FixedPanel As SplitFixedPanel
            Get
                Return CType(sc.FixedPanel, SplitFixedPanel)
            End Get
            Set(v As SplitFixedPanel)
                sc.FixedPanel = CType(v, FixedPanel)
            End Set
        End Property
        Public Property PanelVisibility As SplitPanelVisibility
            Get
                Return _vis
            End Get
            Set(v As SplitPanelVisibility)
                _vis = v
                Aplicar()
            End Set
        End Property
        Public Property Collapsed As Boolean
            Get
                Return _collapsed
            End Get
            Set(v As Boolean)
                _collapsed = v
                Aplicar()
                RaiseEvent SplitGroupPanelCollapsed(Me, EventArgs.Empty)
            End Set
        End Property
        Private Sub Aplicar()
            sc.Panel1Collapsed = _vis = SplitPanelVisibility.Panel2 OrElse (_collapsed AndAlso CollapsePanel = SplitCollapsePanel.Panel1)
            sc.Panel2Collapsed = _vis = SplitPanelVisibility.Panel1 OrElse (_collapsed AndAlso CollapsePanel = SplitCollapsePanel.Panel2)
        End Sub
        Public Sub SetPanelCollapsed(v As Boolean)
            Collapsed = v
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Panel1.SuspendLayout() : Panel2.SuspendLayout()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            sc.Bounds = DisplayRectangle
            AplicarPosicao()
            ' the designer placed the children while the panels were still small: anchor them again to the panels' real size
            For Each c In Panel1.Controls.Cast(Of Control)().Concat(Panel2.Controls.Cast(Of Control)()).Where(Function(x) x.Dock = DockStyle.None).ToList()
                Dim a = c.Anchor : c.Anchor = AnchorStyles.Top Or AnchorStyles.Left : c.Anchor = a
            Next
            Panel1.ResumeLayout(False) : Panel2.ResumeLayout(False)
        End Sub
    End Class
End Namespace

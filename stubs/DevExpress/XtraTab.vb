' Stand-in for DevExpress.XtraTab (XtraTabControl, XtraTabPage): pages under a row of painted tab headers; also the page host that DevExpress.XtraBars.Navigation.TabPane shares.
Imports DevExpress.Utils

Namespace DevExpress.XtraTab
    ' A panel that shows one of its pages below a row of headers; clicking a header selects its page.
    Public MustInherit Class PageHost
        Inherits Panel
        Protected ReadOnly Paginas As New List(Of Control)
        Private ReadOnly cabecalhos As New List(Of KeyValuePair(Of Rectangle, Control))
        Private _atual As Control
        Private dispondo As Boolean
        Public Sub New()
            DoubleBuffered = True
        End Sub
        Protected MustOverride Function Legenda(p As Control) As String
        Protected Overridable Function Mostra(p As Control) As Boolean
            Return True
        End Function
        Protected Overridable ReadOnly Property ComCabecalhos As Boolean
            Get
                Return True
            End Get
        End Property
        Protected Overridable Sub Mudou(anterior As Control, nova As Control)
        End Sub
        Protected Sub Junta(p As Control)
            If Not Paginas.Contains(p) Then Paginas.Add(p)
            If p.Parent IsNot Me Then Controls.Add(p)
            If _atual Is Nothing AndAlso Mostra(p) Then _atual = p
            PerformLayout()
        End Sub
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If EPagina(e.Control) AndAlso Not Paginas.Contains(e.Control) Then Junta(e.Control)
        End Sub
        Protected Overridable Function EPagina(c As Control) As Boolean
            Return False
        End Function
        Protected Property Atual As Control
            Get
                Return _atual
            End Get
            Set(v As Control)
                If v Is _atual Then Return
                Dim antes = _atual
                _atual = v
                PerformLayout()
                Mudou(antes, v)
            End Set
        End Property
        Protected Property IndiceAtual As Integer
            Get
                Return Paginas.IndexOf(_atual)
            End Get
            Set(v As Integer)
                If v >= 0 AndAlso v < Paginas.Count Then Atual = Paginas(v)
            End Set
        End Property
        ' Re-checks which pages show (after a PageVisible change).
        Protected Sub Atualiza()
            If _atual IsNot Nothing AndAlso Not Mostra(_atual) Then Atual = Paginas.FirstOrDefault(Function(p) Mostra(p))
            PerformLayout()
            Invalidate()
        End Sub
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If dispondo Then Return
            dispondo = True
            cabecalhos.Clear()
            Dim h = If(ComCabecalhos, Font.Height + 10, 0), x = 0
            For Each p In Paginas
                If ComCabecalhos AndAlso Mostra(p) Then
                    Dim w = TextRenderer.MeasureText(Legenda(p), Font).Width + 20
                    cabecalhos.Add(New KeyValuePair(Of Rectangle, Control)(New Rectangle(x, 0, w, h), p))
                    x += w
                End If
                p.SetBounds(0, h, ClientSize.Width, Math.Max(0, ClientSize.Height - h))
                p.Visible = p Is _atual AndAlso Mostra(p)
            Next
            dispondo = False
            Invalidate()
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each c In cabecalhos
                ' Headers are plain rectangles, and the selected one is filled with a light system
                ' color; DevExpress paints skinned headers instead.
                If c.Value Is _atual Then e.Graphics.FillRectangle(SystemBrushes.ControlLightLight, c.Key)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, c.Key.X, c.Key.Y, c.Key.Width - 1, c.Key.Height - 1)
                TextRenderer.DrawText(e.Graphics, Legenda(c.Value), Font, c.Key, If(c.Value.Enabled, ForeColor, SystemColors.GrayText), TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Next
        End Sub
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If Not Enabled Then Return
            For Each c In cabecalhos.ToList()
                If c.Key.Contains(e.Location) AndAlso c.Value.Enabled Then Atual = c.Value
            Next
        End Sub
    End Class

    Partial Public Class XtraTabPage
        Inherits Panel
        Private _visivel As Boolean = True
        Public Property PageVisible As Boolean
            Get
                Return _visivel
            End Get
            Set(v As Boolean)
                _visivel = v
                Dim t = TryCast(Parent, XtraTabControl)
                If t IsNot Nothing Then t.Refresca()
            End Set
        End Property
        Public ReadOnly Property Appearance As New PageAppearance
    End Class

    ''' <summary>
    ''' No appearance in this stub is ever read, whether it belongs to the tab control or to a page.
    ''' Headers are painted with fixed system colors and the control's own font, while in DevExpress
    ''' these objects set the colors and fonts of headers and page areas.
    ''' </summary>
    Public Class PageAppearance
        Public ReadOnly Property Header As New AppearanceObject
        Public ReadOnly Property HeaderActive As New AppearanceObject
        Public ReadOnly Property PageClient As New AppearanceObject
        Public Property BackColor As Color
        Public ReadOnly Property Options As New AppearanceOptions
    End Class

    Public Class XtraTabPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of XtraTabPage)
        Private ReadOnly dono As XtraTabControl
        Public Sub New(dono As XtraTabControl)
            Me.dono = dono
        End Sub
        Public Sub AddRange(paginas As XtraTabPage())
            For Each p In paginas
                Add(p)
            Next
        End Sub
        ''' <summary>
        ''' Only insertion is passed on to the owner. Removing or clearing pages from TabPages
        ''' leaves them as child controls and in the host's page list, unlike DevExpress, where
        ''' removing a page from TabPages takes it off the control.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As XtraTabPage)
            MyBase.InsertItem(index, item)
            dono.JuntaPagina(item)
        End Sub
    End Class

    Public Class TabPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As XtraTabPage, page As XtraTabPage)
            Me.PrevPage = prevPage : Me.Page = page
        End Sub
        Public ReadOnly Property PrevPage As XtraTabPage
        Public ReadOnly Property Page As XtraTabPage
    End Class
    Public Delegate Sub TabPageChangedEventHandler(sender As Object, e As TabPageChangedEventArgs)

    Partial Public Class XtraTabControl
        Inherits PageHost
        Implements System.ComponentModel.ISupportInitialize
        Public Sub New()
            _tabPages = New XtraTabPageCollection(Me)
        End Sub
        Private ReadOnly _tabPages As XtraTabPageCollection
        Public ReadOnly Property TabPages As XtraTabPageCollection
            Get
                Return _tabPages
            End Get
        End Property
        Public ReadOnly Property Appearance As New PageAppearance
        Public ReadOnly Property AppearancePage As New PageAppearance
        Public Event SelectedPageChanged As TabPageChangedEventHandler
        Private _show As DefaultBoolean = DefaultBoolean.Default
        Public Property ShowTabHeader As DefaultBoolean
            Get
                Return _show
            End Get
            Set(v As DefaultBoolean)
                _show = v : PerformLayout()
            End Set
        End Property
        Public Property SelectedTabPage As XtraTabPage
            Get
                Return CType(Atual, XtraTabPage)
            End Get
            Set(v As XtraTabPage)
                Atual = v
            End Set
        End Property
        Public Property SelectedTabPageIndex As Integer
            Get
                Return IndiceAtual
            End Get
            Set(v As Integer)
                IndiceAtual = v
            End Set
        End Property
        Friend Sub JuntaPagina(p As XtraTabPage)
            Junta(p)
        End Sub
        Friend Sub Refresca()
            Atualiza()
        End Sub
        Protected Overrides Function EPagina(c As Control) As Boolean
            Return TypeOf c Is XtraTabPage
        End Function
        Protected Overrides Function Legenda(p As Control) As String
            Return p.Text
        End Function
        Protected Overrides Function Mostra(p As Control) As Boolean
            Return CType(p, XtraTabPage).PageVisible
        End Function
        Protected Overrides ReadOnly Property ComCabecalhos As Boolean
            Get
                Return _show <> DefaultBoolean.False
            End Get
        End Property
        Protected Overrides Sub Mudou(anterior As Control, nova As Control)
            RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(CType(anterior, XtraTabPage), CType(nova, XtraTabPage)))
        End Sub
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

' Stand-in for DevExpress.XtraBars.Navigation (TabPane, TabNavigationPage): pages under a row of painted tab headers.
Imports DevExpress.Utils

Namespace DevExpress.XtraBars.Navigation
    Partial Public Class NavigationPageBase
        Inherits Panel
        Private _visivel As Boolean = True
        Private _caption As String
        Public Property PageText As String
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(v As String)
                _caption = v
                If Parent IsNot Nothing Then Parent.Invalidate()
            End Set
        End Property
        Public Property PageVisible As Boolean
            Get
                Return _visivel
            End Get
            Set(v As Boolean)
                _visivel = v
                Dim t = TryCast(Parent, TabPane)
                If t IsNot Nothing Then t.Refresca()
            End Set
        End Property
        ''' <summary>
        ''' The Appearance back color is applied only when the page gets a parent. A color set after
        ''' that does not reach the page, unlike DevExpress, which applies appearance changes as
        ''' they are made.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject
        Protected Overrides Sub OnParentChanged(e As EventArgs)
            MyBase.OnParentChanged(e)
            If Appearance.Options.UseBackColor AndAlso Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
        End Sub
    End Class

    Partial Public Class TabNavigationPage
        Inherits NavigationPageBase
    End Class

    Public Class NavigationPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavigationPageBase)
        Private ReadOnly dono As TabPane
        Public Sub New(dono As TabPane)
            Me.dono = dono
        End Sub
        Public Sub AddRange(paginas As NavigationPageBase())
            For Each p In paginas
                Add(p)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As NavigationPageBase)
            MyBase.InsertItem(index, item)
            dono.JuntaPagina(item)
        End Sub
    End Class

    Public Class ButtonAppearances
        Public ReadOnly Property Normal As New AppearanceObject
        Public ReadOnly Property Hovered As New AppearanceObject
        Public ReadOnly Property Pressed As New AppearanceObject
    End Class
    Public Class PageProperties
        Public ReadOnly Property AppearanceCaption As New AppearanceObject
    End Class

    Public Class SelectedPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(oldPage As NavigationPageBase, page As NavigationPageBase)
            Me.OldPage = oldPage : Me.Page = page
        End Sub
        Public ReadOnly Property OldPage As NavigationPageBase
        Public ReadOnly Property Page As NavigationPageBase
    End Class
    Public Delegate Sub SelectedPageChangedEventHandler(sender As Object, e As SelectedPageChangedEventArgs)

    Partial Public Class TabPane
        Inherits DevExpress.XtraTab.PageHost
        Implements System.ComponentModel.ISupportInitialize
        Public Sub New()
            _pages = New NavigationPageCollection(Me)
        End Sub
        Private ReadOnly _pages As NavigationPageCollection
        Public ReadOnly Property Pages As NavigationPageCollection
            Get
                Return _pages
            End Get
        End Property
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceButton As New ButtonAppearances
        Public ReadOnly Property PageProperties As New PageProperties
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        ''' <summary>
        ''' AllowCollapse and RegularSize are only stored. Clicking the selected tab never collapses
        ''' the pane here, unlike DevExpress, where AllowCollapse lets the page area be collapsed.
        ''' </summary>
        Public Property AllowCollapse As DefaultBoolean
        Public Property RegularSize As Size
        Public Event SelectedPageChanged As SelectedPageChangedEventHandler
        Public Property SelectedPage As NavigationPageBase
            Get
                Return CType(Atual, NavigationPageBase)
            End Get
            Set(v As NavigationPageBase)
                Atual = v
            End Set
        End Property
        Public Property SelectedPageIndex As Integer
            Get
                Return IndiceAtual
            End Get
            Set(v As Integer)
                IndiceAtual = v
            End Set
        End Property
        Friend Sub JuntaPagina(p As NavigationPageBase)
            Junta(p)
        End Sub
        Friend Sub Refresca()
            Atualiza()
        End Sub
        Protected Overrides Function EPagina(c As Control) As Boolean
            Return TypeOf c Is NavigationPageBase
        End Function
        Protected Overrides Function Legenda(p As Control) As String
            Dim n = CType(p, NavigationPageBase)
            Return If(String.IsNullOrEmpty(n.PageText), n.Caption, n.PageText)
        End Function
        Protected Overrides Function Mostra(p As Control) As Boolean
            Return CType(p, NavigationPageBase).PageVisible
        End Function
        Protected Overrides Sub Mudou(anterior As Control, nova As Control)
            RaiseEvent SelectedPageChanged(Me, New SelectedPageChangedEventArgs(CType(anterior, NavigationPageBase), CType(nova, NavigationPageBase)))
        End Sub
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
            If Appearance.Options.UseBackColor AndAlso Not Appearance.BackColor.IsEmpty Then BackColor = Appearance.BackColor
        End Sub
    End Class
End Namespace

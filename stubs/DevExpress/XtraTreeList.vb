' Stand-in for DevExpress.XtraTreeList (TreeList bound to a table by KeyFieldName/ParentFieldName or filled through Nodes.Add, nodes, columns, node menu) on a WinForms TreeView.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.Nodes

Namespace DevExpress.XtraTreeList.Columns
    Partial Public Class TreeListColumn
        Public Property Name As String
        Public Property FieldName As String
        Public Property Caption As String
        ''' <summary>
        ''' A negative VisibleIndex only sorts the column first in the node text here; in DevExpress
        ''' a column whose VisibleIndex is below zero is hidden.
        ''' </summary>
        Public Property VisibleIndex As Integer
        ''' <summary>
        ''' Width is stored but never used, since all columns share one node label.
        ''' </summary>
        Public Property Width As Integer
        Friend Lista As TreeList
        Private _visible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(v As Boolean)
                _visible = v
                If Lista IsNot Nothing Then Lista.RefrescaTextos()
            End Set
        End Property
        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(Lista Is Nothing, -1, Lista.Columns.IndexOf(Me))
            End Get
        End Property
    End Class

    Partial Public Class TreeListColumnCollection
        Inherits List(Of TreeListColumn)
        Default Public Overloads ReadOnly Property Item(fieldName As String) As TreeListColumn
            Get
                Return Find(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property
        Public Function ColumnByName(name As String) As TreeListColumn
            Return Find(Function(c) c.Name = name)
        End Function
        Public Function ColumnByFieldName(fieldName As String) As TreeListColumn
            Return Item(fieldName)
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Nodes
    Partial Public Class TreeListNodes
        Inherits List(Of TreeListNode)
        Friend ReadOnly Lista As TreeList
        Friend ReadOnly Pai As TreeListNode
        Friend Sub New(lista As TreeList, pai As TreeListNode)
            Me.Lista = lista : Me.Pai = pai
        End Sub
        ' Values are given in column order.
        Public Overloads Function Add(ParamArray valores As Object()) As TreeListNode
            Dim n As New TreeListNode(Lista, Pai, valores)
            MyBase.Add(n)
            Lista.MostraNo(n)
            Return n
        End Function
    End Class

    Partial Public Class TreeListNode
        Friend Valores As Object()
        Friend Vista As TreeNode
        Public ReadOnly Property TreeList As TreeList
        Public ReadOnly Property ParentNode As TreeListNode
        Public ReadOnly Property Nodes As TreeListNodes
        Public Property Tag As Object
        Public Property Checked As Boolean
        Friend Sub New(lista As TreeList, pai As TreeListNode, valores As Object())
            TreeList = lista : ParentNode = pai : Me.Valores = valores
            Nodes = New TreeListNodes(lista, Me)
        End Sub
        Public ReadOnly Property Level As Integer
            Get
                Return If(ParentNode Is Nothing, 0, ParentNode.Level + 1)
            End Get
        End Property
        Public ReadOnly Property HasChildren As Boolean
            Get
                Return Nodes.Count > 0
            End Get
        End Property
        Public Property Expanded As Boolean
            Get
                Return Vista IsNot Nothing AndAlso Vista.IsExpanded
            End Get
            Set(v As Boolean)
                If Vista Is Nothing Then Return
                If v Then Vista.Expand() Else Vista.Collapse()
            End Set
        End Property
        Private Function Indice(coluna As Object) As Integer
            If TypeOf coluna Is TreeListColumn Then Return TreeList.Columns.IndexOf(CType(coluna, TreeListColumn))
            If TypeOf coluna Is Integer Then Return CInt(coluna)
            Return TreeList.Columns.IndexOf(TreeList.Columns(CStr(coluna)))
        End Function
        Default Public Property Item(coluna As Object) As Object
            Get
                Dim i = Indice(coluna)
                If i < 0 Then Throw New ArgumentException("Column not found: " & coluna.ToString())
                Return If(i < Valores.Length, Valores(i), Nothing)
            End Get
            Set(v As Object)
                Dim i = Indice(coluna)
                If i < 0 Then Throw New ArgumentException("Column not found: " & coluna.ToString())
                If i >= Valores.Length Then ReDim Preserve Valores(i)
                Valores(i) = v
                TreeList.RefrescaTexto(Me)
            End Set
        End Property
        Public Function GetValue(coluna As Object) As Object
            Return Item(coluna)
        End Function
        Public Sub SetValue(coluna As Object, valor As Object)
            Item(coluna) = valor
        End Sub
        Public Function GetDisplayText(coluna As Object) As String
            Dim v = Item(coluna)
            Return If(v Is Nothing OrElse IsDBNull(v), "", v.ToString())
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraTreeList.Menu
    Partial Public Class TreeListMenu
        Inherits DevExpress.Utils.Menu.DXPopupMenu
        Public Sub New(lista As TreeList)
            TreeList = lista
        End Sub
        Public ReadOnly Property TreeList As TreeList
    End Class
    Partial Public Class TreeListNodeMenu
        Inherits TreeListMenu
        Public Sub New(lista As TreeList, node As TreeListNode)
            MyBase.New(lista)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class
End Namespace

Namespace DevExpress.XtraTreeList
    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(node As TreeListNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As TreeListNode
    End Class
    Public Delegate Sub NodeEventHandler(sender As Object, e As NodeEventArgs)

    Public Class GetCustomNodeCellStyleEventArgs
        Inherits NodeEventArgs
        Public Sub New(node As TreeListNode, column As TreeListColumn, appearance As AppearanceObject)
            MyBase.New(node)
            Me.Column = column : Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Column As TreeListColumn
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub GetCustomNodeCellStyleEventHandler(sender As Object, e As GetCustomNodeCellStyleEventArgs)

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menu As DevExpress.XtraTreeList.Menu.TreeListMenu, point As Point)
            Me.Menu = menu : Me.Point = point
        End Sub
        Public ReadOnly Property Menu As DevExpress.XtraTreeList.Menu.TreeListMenu
        Public ReadOnly Property Point As Point
        Public Property Allow As Boolean = True
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    Public Class TreeListOptionsBehavior
        Public Property Editable As Boolean = True
        Public Property PopulateServiceColumns As Boolean
    End Class
    Public Class TreeListOptionsSelection
        Public Property SelectNodesOnRightClick As Boolean
    End Class
    Public Class TreeListOptionsView
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property FocusRectStyle As DrawFocusRectStyle
        Public Property ShowColumns As Boolean = True
        Public Property ShowIndicator As Boolean = True
    End Class

    Public Class TreeListAppearanceCollection
        Public ReadOnly Property BandPanel As New AppearanceObject
        Public ReadOnly Property Caption As New AppearanceObject
        Public ReadOnly Property CustomizationFormHint As New AppearanceObject
        Public ReadOnly Property Empty As New AppearanceObject
        Public ReadOnly Property EvenRow As New AppearanceObject
        Public ReadOnly Property FilterPanel As New AppearanceObject
        Public ReadOnly Property FixedLine As New AppearanceObject
        Public ReadOnly Property FocusedCell As New AppearanceObject
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property FooterPanel As New AppearanceObject
        Public ReadOnly Property GroupButton As New AppearanceObject
        Public ReadOnly Property GroupFooter As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject
        Public ReadOnly Property HeaderPanelBackground As New AppearanceObject
        Public ReadOnly Property HideSelectionRow As New AppearanceObject
        Public ReadOnly Property HorzLine As New AppearanceObject
        Public ReadOnly Property Lines As New AppearanceObject
        Public ReadOnly Property OddRow As New AppearanceObject
        Public ReadOnly Property Preview As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property SelectedRow As New AppearanceObject
        Public ReadOnly Property Separator As New AppearanceObject
        Public ReadOnly Property TreeLine As New AppearanceObject
        Public ReadOnly Property VertLine As New AppearanceObject
    End Class

    ' Each node shows the values of the visible columns; the focused node follows the TreeView's selection.
    Partial Public Class TreeList
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly arvore As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False, .FullRowSelect = True}
        Private _dataSource As Object
        Private _key, _parent As String
        Private atualizando As Integer
        Private aConstruir As Boolean
        Public Sub New()
            _nodes = New TreeListNodes(Me, Nothing)
            Controls.Add(arvore)
            AddHandler arvore.AfterSelect, Sub(s, e) RaiseEvent AfterFocusNode(Me, New NodeEventArgs(FocusedNode))
            AddHandler arvore.NodeMouseClick, AddressOf CliqueNo
        End Sub
        Public ReadOnly Property Columns As New TreeListColumnCollection
        Private ReadOnly _nodes As TreeListNodes
        Public ReadOnly Property Nodes As TreeListNodes
            Get
                Return _nodes
            End Get
        End Property
        Public ReadOnly Property Appearance As New TreeListAppearanceCollection
        Public ReadOnly Property AppearancePrint As New TreeListAppearanceCollection
        ''' <summary>
        ''' These option objects, both appearance collections and MinWidth are stored but never
        ''' read, so settings such as Editable, ShowColumns or ShowIndicator change nothing here.
        ''' There is no column header or indicator, and nodes cannot be edited, whereas in
        ''' DevExpress these settings shape the grid.
        ''' </summary>
        Public ReadOnly Property OptionsBehavior As New TreeListOptionsBehavior
        Public ReadOnly Property OptionsSelection As New TreeListOptionsSelection
        Public ReadOnly Property OptionsView As New TreeListOptionsView
        Public Property MinWidth As Integer
        Public Property RootValue As Object = 0
        Public Property TreeLevelWidth As Integer
            Get
                Return arvore.Indent
            End Get
            Set(v As Integer)
                arvore.Indent = Math.Max(v, 5)
            End Set
        End Property
        Public Event AfterFocusNode As NodeEventHandler
        Public Event NodeCellStyle As GetCustomNodeCellStyleEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(v As Object)
                _dataSource = v
                ' Each assignment rebuilds the column list from every table column, key and parent
                ' fields included, and ignores PopulateServiceColumns; DevExpress leaves the key
                ' and parent fields out unless PopulateServiceColumns is set.
                Columns.Clear()
                Dim t = Tabela()
                If t IsNot Nothing Then
                    For Each c As DataColumn In t.Columns
                        Columns.Add(New TreeListColumn With {.FieldName = c.ColumnName, .Name = "col" & c.ColumnName, .Caption = c.Caption, .VisibleIndex = Columns.Count, .Lista = Me})
                    Next
                End If
                Constroi()
            End Set
        End Property
        Public Property KeyFieldName As String
            Get
                Return _key
            End Get
            Set(v As String)
                _key = v : Constroi()
            End Set
        End Property
        Public Property ParentFieldName As String
            Get
                Return _parent
            End Get
            Set(v As String)
                _parent = v : Constroi()
            End Set
        End Property
        Private Function Tabela() As DataTable
            If TypeOf _dataSource Is DataTable Then Return CType(_dataSource, DataTable)
            ' A DataView is copied with ToTable, and no change events of the table or view are
            ' followed. Later edits, sorting or filtering show only after DataSource is set again
            ' or RefreshDataSource is called, whereas a bound DevExpress TreeList follows list
            ' changes itself.
            If TypeOf _dataSource Is DataView Then Return CType(_dataSource, DataView).ToTable()
            Return Nothing
        End Function

        ' Rows whose parent field is empty or equals RootValue are roots; each other row goes under the first node whose key equals its parent value.
        Private Sub Constroi()
            If atualizando > 0 Then aConstruir = True : Return
            aConstruir = False
            arvore.BeginUpdate()
            arvore.Nodes.Clear()
            _nodes.Clear()
            Dim t = Tabela()
            If t IsNot Nothing Then
                Dim temHierarquia = Not String.IsNullOrEmpty(_key) AndAlso Not String.IsNullOrEmpty(_parent) AndAlso t.Columns.Contains(_key) AndAlso t.Columns.Contains(_parent)
                Dim filhos As New Dictionary(Of Object, List(Of DataRow))
                Dim raizes As New List(Of DataRow)
                For Each r As DataRow In t.Rows
                    If r.RowState = DataRowState.Deleted Then Continue For
                    Dim p = If(temHierarquia, r(_parent), Nothing)
                    If Not temHierarquia OrElse p Is Nothing OrElse IsDBNull(p) OrElse Object.Equals(p, RootValue) Then
                        raizes.Add(r)
                    Else
                        If Not filhos.ContainsKey(p) Then filhos(p) = New List(Of DataRow)
                        filhos(p).Add(r)
                    End If
                Next
                Dim usados As New HashSet(Of Object)
                Dim junta As Action(Of TreeListNodes, DataRow) = Nothing
                junta = Sub(destino, r)
                            Dim n = destino.Add(r.ItemArray)
                            If Not temHierarquia Then Return
                            Dim k = r(_key)
                            If IsDBNull(k) OrElse Not filhos.ContainsKey(k) OrElse Not usados.Add(k) Then Return
                            For Each f In filhos(k)
                                junta(n.Nodes, f)
                            Next
                        End Sub
                For Each r In raizes
                    junta(_nodes, r)
                Next
            End If
            arvore.EndUpdate()
        End Sub

        Friend Sub MostraNo(n As TreeListNode)
            n.Vista = New TreeNode With {.Tag = n}
            If n.ParentNode Is Nothing Then arvore.Nodes.Add(n.Vista) Else n.ParentNode.Vista.Nodes.Add(n.Vista)
            RefrescaTexto(n)
        End Sub
        Friend Sub RefrescaTexto(n As TreeListNode)
            If n.Vista Is Nothing Then Return
            Dim visiveis = Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
            ' All visible column values go into one TreeView label, joined by two spaces with
            ' empty values dropped, so a node with Name "A" and an empty Note reads just "A";
            ' DevExpress shows each column in its own cell.
            n.Vista.Text = String.Join("  ", visiveis.Select(Function(c) n.GetDisplayText(c)).Where(Function(s) s <> ""))
            Dim a As New AppearanceObject
            ' NodeCellStyle is raised once per node, for the first visible column only, and the
            ' appearance it returns styles the whole label; DevExpress raises it for every cell.
            RaiseEvent NodeCellStyle(Me, New GetCustomNodeCellStyleEventArgs(n, visiveis.FirstOrDefault(), a))
            n.Vista.BackColor = a.BackColor
            If Not a.ForeColor.IsEmpty Then n.Vista.ForeColor = a.ForeColor
            Dim f = If(a.Font, Font)
            n.Vista.NodeFont = If(a.FontStyleDelta <> FontStyle.Regular, New Font(f, f.Style Or a.FontStyleDelta), a.Font)
        End Sub
        Friend Sub RefrescaTextos()
            For Each n In TodosNos(_nodes)
                RefrescaTexto(n)
            Next
        End Sub
        Private Iterator Function TodosNos(nos As TreeListNodes) As IEnumerable(Of TreeListNode)
            For Each n In nos.ToList()
                Yield n
                For Each f In TodosNos(n.Nodes)
                    Yield f
                Next
            Next
        End Function

        Public Property FocusedNode As TreeListNode
            Get
                Return If(arvore.SelectedNode Is Nothing, Nothing, CType(arvore.SelectedNode.Tag, TreeListNode))
            End Get
            Set(v As TreeListNode)
                arvore.SelectedNode = If(v Is Nothing, Nothing, v.Vista)
            End Set
        End Property
        Public Function FindNode(condicao As Predicate(Of TreeListNode)) As TreeListNode
            Return TodosNos(_nodes).FirstOrDefault(Function(n) condicao(n))
        End Function
        Public Function GetAllCheckedNodes() As List(Of TreeListNode)
            Return TodosNos(_nodes).Where(Function(n) n.Checked).ToList()
        End Function
        Public Sub ExpandAll()
            arvore.ExpandAll()
        End Sub
        Public Sub CollapseAll()
            arvore.CollapseAll()
        End Sub
        Public Sub BeginUpdate()
            atualizando += 1
        End Sub
        Public Sub EndUpdate()
            atualizando = Math.Max(0, atualizando - 1)
            If atualizando = 0 Then
                If aConstruir Then Constroi() Else RefrescaTextos()
            End If
        End Sub
        Public Sub ForceInitialize()
            If aConstruir AndAlso atualizando = 0 Then Constroi()
        End Sub
        ''' <summary>
        ''' Does nothing here; in DevExpress it resizes columns to fit their content.
        ''' </summary>
        Public Sub BestFitColumns()
        End Sub
        Public Sub RefreshDataSource()
            Constroi()
        End Sub

        Private Sub CliqueNo(sender As Object, e As TreeNodeMouseClickEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            If OptionsSelection.SelectNodesOnRightClick Then arvore.SelectedNode = e.Node
            Dim menu As New DevExpress.XtraTreeList.Menu.TreeListNodeMenu(Me, CType(e.Node.Tag, TreeListNode))
            Dim a As New PopupMenuShowingEventArgs(menu, e.Location)
            RaiseEvent PopupMenuShowing(Me, a)
            If a.Allow AndAlso menu.Items.Count > 0 Then menu.ToContextMenuStrip().Show(arvore, e.Location)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            arvore.Font = Font
        End Sub
    End Class
End Namespace

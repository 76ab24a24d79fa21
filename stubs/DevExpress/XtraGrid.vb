' Stand-in for DevExpress.XtraGrid (GridControl) and DevExpress.XtraGrid.Columns: a panel that shows its MainView over its DataSource.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraGrid
    Public Partial Class GridControl
        Inherits Panel
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = -2147483648
        Public Const NewItemRowHandle As Integer = -2147483647
        Public Const AutoFilterRowHandle As Integer = -2147483646

        Public ReadOnly Property ViewCollection As New List(Of BaseView)
        Public ReadOnly Property RepositoryItems As New List(Of RepositoryItem)
        Public Property UseEmbeddedNavigator As Boolean
        Public ReadOnly Property EmbeddedNavigator As New GridControlNavigator
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public Property ToolTipController As DevExpress.Utils.ToolTipController
        Private _fonte As Object
        Private _vista As BaseView

        Public Sub New()
            BorderStyle = BorderStyle.FixedSingle
        End Sub

        Public Property DataSource As Object
            Get
                Return _fonte
            End Get
            Set(value As Object)
                _fonte = value
                If _vista IsNot Nothing Then _vista.LigarDados()
                RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Event DataSourceChanged As EventHandler

        Public Property MainView As BaseView
            Get
                Return _vista
            End Get
            Set(value As BaseView)
                If _vista Is value Then Return
                If _vista IsNot Nothing Then _vista.Desligar()
                _vista = value
                If value IsNot Nothing Then
                    If Not ViewCollection.Contains(value) Then ViewCollection.Add(value)
                    value.Ligar(Me)
                End If
            End Set
        End Property

        Public ReadOnly Property FocusedView As BaseView
            Get
                Return _vista
            End Get
        End Property

        ' The view's own control (the rows) raises the grid control's mouse and key events too.
        Friend Sub Reencaminhar(c As Control)
            AddHandler c.Click, Sub(s, e) OnClick(e)
            AddHandler c.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler c.MouseClick, Sub(s, e) OnMouseClick(e)
            AddHandler c.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            AddHandler c.MouseDown, Sub(s, e) OnMouseDown(e)
            AddHandler c.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler c.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler c.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler c.KeyPress, Sub(s, e) OnKeyPress(e)
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing in this stub. In DevExpress they hold back layout and
        ''' data updates until initialization ends; here each DataSource, MainView or column change
        ''' takes effect at once.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Sub RefreshDataSource()
            If _vista IsNot Nothing Then _vista.LigarDados()
        End Sub

        ''' <summary>
        ''' ForceInitialize does nothing here. In DevExpress it makes the control finish
        ''' initializing (for example, load its data) before it is shown; in this stub the view is
        ''' bound as soon as MainView or DataSource is set.
        ''' </summary>
        Public Sub ForceInitialize()
        End Sub

        ''' <summary>
        ''' Print preview, printing and every export act only when MainView is a ColumnView. They
        ''' all go through the Exportar module, which lays out a plain table instead of the
        ''' formatted report that the DevExpress printing system produces.
        ''' </summary>
        Public Sub ShowPrintPreview()
            TryCast(_vista, ColumnView)?.ShowPrintPreview()
        End Sub

        Public Sub Print()
            TryCast(_vista, ColumnView)?.Print()
        End Sub

        Public Sub ExportToXlsx(path As String)
            TryCast(_vista, ColumnView)?.ExportToXlsx(path)
        End Sub

        Public Sub ExportToXls(path As String)
            TryCast(_vista, ColumnView)?.ExportToXls(path)
        End Sub

        Public Sub ExportToXls(path As String, options As Object)
            TryCast(_vista, ColumnView)?.ExportToXls(path, options)
        End Sub

        Public Sub ExportToPdf(path As String)
            TryCast(_vista, ColumnView)?.ExportToPdf(path)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraGrid
    Public Partial Class GridControlNavigator
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
        Public Property Margin As Padding
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Enum AutoFilterCondition
        [Default]
        [Like]
        Equals
        Contains
        BeginsWith
        EndsWith
        DoesNotContain
    End Enum

    Public Partial Class OptionsColumn
        Public Property AllowEdit As Boolean = True
        Public Property [ReadOnly] As Boolean
        Public Property AllowFocus As Boolean = True
        Public Property TabStop As Boolean = True
        Public Property ShowInExpressionEditor As Boolean = True
        Public Property ShowCaption As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowSize As Boolean = True
        Public Property AllowShowHide As Boolean = True
        Public Property AllowMove As Boolean = True
        Public Property AllowGroup As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
    End Class

    Public Partial Class OptionsColumnFilter
        Public Property AllowFilter As Boolean = True
        Public Property AllowAutoFilter As Boolean = True
        Public Property AutoFilterCondition As AutoFilterCondition = AutoFilterCondition.Default
    End Class

    Public Partial Class OptionsColumnEditForm
        Public Property Visible As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property StartNewRow As Boolean
        Public Property UseEditorColRowSpan As Boolean = True
        Public Property ColumnSpan As Integer = 1
        Public Property RowSpan As Integer = 1
        Public Property Caption As String
        Public Property CaptionLocation As DevExpress.XtraGrid.EditForm.EditFormColumnCaptionLocation
        Public Property VisibleIndex As Integer
    End Class

    Public Partial Class GridColumn
        Inherits Component

        Public Property Name As String = ""
        Public Property FieldName As String = ""
        Private _caption As String
        Private _visivel As Boolean
        Private _indice As Integer = -1
        Private _largura As Integer = 75
        Public Property ColumnEdit As RepositoryItem
        Public Property UnboundType As DevExpress.Data.UnboundColumnType = DevExpress.Data.UnboundColumnType.Bound
        Public Property UnboundExpression As String = ""
        Public Property ToolTip As String = ""
        Public Property MinWidth As Integer = 20
        Public Property Tag As Object
        Public ReadOnly Property OptionsColumn As New OptionsColumn
        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter
        Public ReadOnly Property OptionsEditForm As New OptionsColumnEditForm
        Public ReadOnly Property DisplayFormat As New DevExpress.Utils.FormatInfo
        Public ReadOnly Property AppearanceCell As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property AppearanceHeader As New DevExpress.Utils.AppearanceObject
        Public ReadOnly Property Summary As New GridColumnSummaryItemCollection(Me)
        Friend Vista As ColumnView
        Private _ordem As DevExpress.Data.ColumnSortOrder

        Public Sub New()
        End Sub

        Public Property Caption As String
            Get
                If String.IsNullOrEmpty(_caption) Then Return FieldName
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                Mudou()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visivel
            End Get
            Set(value As Boolean)
                If _visivel = value Then Return
                _visivel = value
                If value AndAlso _indice < 0 AndAlso Vista IsNot Nothing Then _indice = Vista.Columns.Where(Function(c) c._visivel).Count() - 1
                If Not value Then _indice = -1
                Mudou()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return _indice
            End Get
            Set(value As Integer)
                _indice = value
                ' As in the grid, the column goes in at that place and the visible columns after it move one on
                If value >= 0 AndAlso Vista IsNot Nothing Then
                    Dim outras = Vista.Columns.Where(Function(c) c IsNot Me AndAlso c._visivel).OrderBy(Function(c) c._indice).ToList()
                    outras.Insert(Math.Min(value, outras.Count), Me)
                    For i = 0 To outras.Count - 1
                        outras(i)._indice = i
                    Next
                End If
                _visivel = value >= 0
                Mudou()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _largura
            End Get
            Set(value As Integer)
                _largura = value
                Mudou()
            End Set
        End Property

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return _ordem
            End Get
            Set(value As DevExpress.Data.ColumnSortOrder)
                _ordem = value
                If Vista IsNot Nothing Then Vista.AplicarFiltro()
            End Set
        End Property

        Public ReadOnly Property View As ColumnView
            Get
                Return Vista
            End Get
        End Property

        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                If Vista Is Nothing Then Return -1
                Return Vista.Columns.IndexOf(Me)
            End Get
        End Property

        Public ReadOnly Property SummaryItem As GridColumnSummaryItem
            Get
                If Summary.Count = 0 Then Summary.Add(New GridColumnSummaryItem())
                Return Summary(0)
            End Get
        End Property

        Public Property FilterText As String

        Public Sub BestFit()
            TryCast(Vista, DevExpress.XtraGrid.Views.Grid.GridView)?.BestFitColumns()
        End Sub

        Private Sub Mudou()
            If Vista IsNot Nothing Then Vista.ColunasMudaram()
        End Sub

        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Public Partial Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly _vista As ColumnView

        Public Sub New(vista As ColumnView)
            _vista = vista
        End Sub

        Default Public Overloads ReadOnly Property Item(fieldName As String) As GridColumn
            Get
                Return ColumnByFieldName(fieldName)
            End Get
        End Property

        Public Function ColumnByFieldName(fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function ColumnByName(name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = name)
        End Function

        Public Sub AddRange(cols As GridColumn())
            For Each c In cols
                Add(c)
            Next
        End Sub

        Public Function AddField(fieldName As String) As GridColumn
            Dim c As New GridColumn With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        Public Function AddVisible(fieldName As String, Optional caption As String = Nothing) As GridColumn
            Dim c = AddField(fieldName)
            If caption IsNot Nothing Then c.Caption = caption
            c.Visible = True
            Return c
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As GridColumn)
            MyBase.InsertItem(index, item)
            item.Vista = _vista
            _vista?.ColunasMudaram()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Vista = Nothing
            MyBase.RemoveItem(index)
            _vista?.ColunasMudaram()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.Vista = Nothing
            Next
            MyBase.ClearItems()
            _vista?.ColunasMudaram()
        End Sub
    End Class

    Public Partial Class GridSummaryItem
        Public Property FieldName As String
        Public Property SummaryType As DevExpress.Data.SummaryItemType = DevExpress.Data.SummaryItemType.None
        Public Property DisplayFormat As String = "{0}"
        Public Property Tag As Object
        Public Property SummaryValue As Object

        Public Sub New()
        End Sub

        Public Sub New(tipo As DevExpress.Data.SummaryItemType, fieldName As String, displayFormat As String)
            SummaryType = tipo
            Me.FieldName = fieldName
            If displayFormat IsNot Nothing Then Me.DisplayFormat = displayFormat
        End Sub
    End Class

    Public Partial Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(tipo As DevExpress.Data.SummaryItemType, fieldName As String, displayFormat As String)
            MyBase.New(tipo, fieldName, displayFormat)
        End Sub
        Public Sub New(tipo As DevExpress.Data.SummaryItemType, fieldName As String, displayFormat As String, tag As Object)
            MyBase.New(tipo, fieldName, displayFormat)
            Me.Tag = tag
        End Sub
    End Class

    Public Partial Class GridColumnSummaryItemCollection
        Inherits List(Of GridColumnSummaryItem)
        Private ReadOnly _coluna As GridColumn
        Public Sub New(coluna As GridColumn)
            _coluna = coluna
        End Sub
        Public Overloads Function Add(tipo As DevExpress.Data.SummaryItemType, fieldName As String, displayFormat As String) As GridColumnSummaryItem
            Dim s As New GridColumnSummaryItem(tipo, fieldName, displayFormat)
            MyBase.Add(s)
            Return s
        End Function
        Public Overloads Sub Add(item As GridColumnSummaryItem)
            If String.IsNullOrEmpty(item.FieldName) Then item.FieldName = _coluna.FieldName
            MyBase.Add(item)
        End Sub
    End Class
End Namespace

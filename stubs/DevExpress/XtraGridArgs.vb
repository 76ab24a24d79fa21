' Stand-in for DevExpress.XtraGrid.Views.* option, enum and event-argument types.
Imports System.ComponentModel
Imports DevExpress.XtraGrid.Columns

Namespace DevExpress.XtraGrid.Views.Base
    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    Public Enum ScrollVisibility
        Never
        Always
        [Auto]
    End Enum

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(prev As Integer, focused As Integer)
            PrevFocusedRowHandle = prev : FocusedRowHandle = focused
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(sender As Object, e As FocusedRowChangedEventArgs)

    Public Class RowEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class

    Public Class RowAllowEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, allow As Boolean)
            MyBase.New(rowHandle)
            Me.Allow = allow
        End Sub
        Public Property Allow As Boolean
    End Class
    Public Delegate Sub RowAllowEventHandler(sender As Object, e As RowAllowEventArgs)

    Public Class RowObjectEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            MyBase.New(rowHandle)
            Me.Row = row
        End Sub
        Public ReadOnly Property Row As Object
    End Class
    Public Delegate Sub RowObjectEventHandler(sender As Object, e As RowObjectEventArgs)

    Public Class ValidateRowEventArgs
        Inherits RowObjectEventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            MyBase.New(rowHandle, row)
        End Sub
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class
    Public Delegate Sub ValidateRowEventHandler(sender As Object, e As ValidateRowEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object)
            MyBase.New(rowHandle)
            Me.Column = column : Me.Value = value
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class
    Public Delegate Sub CellValueChangedEventHandler(sender As Object, e As CellValueChangedEventArgs)

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object, text As String)
            ListSourceRowIndex = rowHandle : Me.Column = column : Me.Value = value : DisplayText = text
        End Sub
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class
    Public Delegate Sub CustomColumnDisplayTextEventHandler(sender As Object, e As CustomColumnDisplayTextEventArgs)

    Public Class RowCellAlignmentEventArgs
        Inherits RowEventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, a As DevExpress.Utils.HorzAlignment)
            MyBase.New(rowHandle)
            Me.Column = column : HorzAlignment = a
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public Property HorzAlignment As DevExpress.Utils.HorzAlignment
    End Class
    Public Delegate Sub RowCellAlignmentEventHandler(sender As Object, e As RowCellAlignmentEventArgs)

    Public Class CustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(g As Graphics, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject)
            Graphics = g : Me.Bounds = bounds : Me.Appearance = appearance
            Cache = New DevExpress.Utils.Drawing.GraphicsCache(g)
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
    End Class

    Public Class RowCellCustomDrawEventArgs
        Inherits CustomDrawEventArgs
        Public Sub New(g As Graphics, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, rowHandle As Integer, column As GridColumn, value As Object, text As String)
            MyBase.New(g, bounds, appearance)
            Me.RowHandle = rowHandle : Me.Column = column : CellValue = value : DisplayText = text
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
    End Class
    Public Delegate Sub RowCellCustomDrawEventHandler(sender As Object, e As RowCellCustomDrawEventArgs)

    Public Class PrintInitializeEventArgs
        Inherits EventArgs
        Public Sub New(ps As Object)
            PrintingSystem = ps
        End Sub
        Public ReadOnly Property PrintingSystem As Object
    End Class
    Public Delegate Sub PrintInitializeEventHandler(sender As Object, e As PrintInitializeEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum
    Public Enum GridMenuType
        User
        Column
        Group
        Summary
        Row
    End Enum
    Public Enum GridEditingMode
        [Default]
        Inplace
        EditForm
        EditFormInplace
        EditFormInplaceHideCurrentRow
    End Enum
    Public Enum GridMultiSelectMode
        RowSelect
        CellSelect
        CheckBoxRowSelect
    End Enum
    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum
    Public Enum GroupFooterShowMode
        Hidden
        VisibleIfExpanded
        VisibleAlways
    End Enum

    Public Class RowStyleEventArgs
        Inherits DevExpress.XtraGrid.Views.Base.RowEventArgs
        Public Sub New(rowHandle As Integer, appearance As DevExpress.Utils.AppearanceObject)
            MyBase.New(rowHandle)
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property HighPriority As Boolean
    End Class
    Public Delegate Sub RowStyleEventHandler(sender As Object, e As RowStyleEventArgs)

    Public Class RowCellStyleEventArgs
        Inherits RowStyleEventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, value As Object, appearance As DevExpress.Utils.AppearanceObject)
            MyBase.New(rowHandle, appearance)
            Me.Column = column : CellValue = value
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
    End Class
    Public Delegate Sub RowCellStyleEventHandler(sender As Object, e As RowCellStyleEventArgs)

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(tipo As GridMenuType, menu As DevExpress.XtraGrid.Menu.GridViewMenu, hit As ViewInfo.GridHitInfo, p As Point)
            MenuType = tipo : Me.Menu = menu : HitInfo = hit : Point = p
        End Sub
        Public ReadOnly Property MenuType As GridMenuType
        Public Property Menu As DevExpress.XtraGrid.Menu.GridViewMenu
        Public ReadOnly Property HitInfo As ViewInfo.GridHitInfo
        Public ReadOnly Property Point As Point
        Public Property Allow As Boolean = True
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    Public Class InitNewRowEventArgs
        Inherits DevExpress.XtraGrid.Views.Base.RowEventArgs
        Public Sub New(rowHandle As Integer)
            MyBase.New(rowHandle)
        End Sub
    End Class
    Public Delegate Sub InitNewRowEventHandler(sender As Object, e As InitNewRowEventArgs)

    Public Class EditFormShowingEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public Property Allow As Boolean = True
    End Class
    Public Delegate Sub EditFormShowingEventHandler(sender As Object, e As EditFormShowingEventArgs)

    Public Class EditFormPreparedEventArgs
        Inherits EventArgs
        Private ReadOnly _foco As Action(Of GridColumn)
        Public Sub New(rowHandle As Integer, panel As Control, controls As EditForm.Helper.BindableControlsCollection, foco As Action(Of GridColumn))
            Me.RowHandle = rowHandle : Me.Panel = panel : BindableControls = controls : _foco = foco
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Panel As Control
        Public ReadOnly Property BindableControls As EditForm.Helper.BindableControlsCollection
        Public Sub FocusField(column As GridColumn)
            _foco(column)
        End Sub
    End Class
    Public Delegate Sub EditFormPreparedEventHandler(sender As Object, e As EditFormPreparedEventArgs)

    Public Class EditFormValidateEditorEventArgs
        Inherits DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs
        Public Sub New(column As GridColumn, value As Object)
            MyBase.New(value)
            Me.Column = column
        End Sub
        Public ReadOnly Property Column As GridColumn
    End Class

    Public Class ColumnHeaderCustomDrawEventArgs
        Inherits DevExpress.XtraGrid.Views.Base.CustomDrawEventArgs
        Public Sub New(g As Graphics, bounds As Rectangle, appearance As DevExpress.Utils.AppearanceObject, column As GridColumn, info As Object)
            MyBase.New(g, bounds, appearance)
            Me.Column = column : Me.Info = info
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Info As Object
    End Class
    Public Delegate Sub ColumnHeaderCustomDrawEventHandler(sender As Object, e As ColumnHeaderCustomDrawEventArgs)

    Public Class CustomRowCellEditEventArgs
        Inherits DevExpress.XtraGrid.Views.Base.RowEventArgs
        Public Sub New(rowHandle As Integer, column As GridColumn, item As DevExpress.XtraEditors.Repository.RepositoryItem)
            MyBase.New(rowHandle)
            Me.Column = column : RepositoryItem = item
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public Property RepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItem
    End Class
    Public Delegate Sub CustomRowCellEditEventHandler(sender As Object, e As CustomRowCellEditEventArgs)

    Public Class RowClickEventArgs
        Inherits MouseEventArgs
        Public Sub New(m As MouseEventArgs, rowHandle As Integer)
            MyBase.New(m.Button, m.Clicks, m.X, m.Y, m.Delta)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RowClickEventHandler(sender As Object, e As RowClickEventArgs)

    Public Class RowCellClickEventArgs
        Inherits RowClickEventArgs
        Public Sub New(m As MouseEventArgs, rowHandle As Integer, column As GridColumn, value As Object)
            MyBase.New(m, rowHandle)
            Me.Column = column : CellValue = value
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
    End Class
    Public Delegate Sub RowCellClickEventHandler(sender As Object, e As RowCellClickEventArgs)
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
    Public Enum GridHitTest
        None
        Row
        RowCell
        RowIndicator
        Column
        ColumnPanel
        EmptyRow
        Footer
        RowDetail
    End Enum

    Public Partial Class GridHitInfo
        Public Property HitTest As GridHitTest = GridHitTest.None
        Public Property RowHandle As Integer = DevExpress.XtraGrid.GridControl.InvalidRowHandle
        Public Property Column As GridColumn
        Public Property HitPoint As Point
        Public Property View As DevExpress.XtraGrid.Views.Base.BaseView
        Public ReadOnly Property InRow As Boolean
            Get
                Return HitTest = GridHitTest.Row OrElse HitTest = GridHitTest.RowCell OrElse HitTest = GridHitTest.RowIndicator
            End Get
        End Property
        Public ReadOnly Property InRowCell As Boolean
            Get
                Return HitTest = GridHitTest.RowCell
            End Get
        End Property
        Public ReadOnly Property InColumn As Boolean
            Get
                Return HitTest = GridHitTest.Column
            End Get
        End Property
        Public ReadOnly Property InColumnPanel As Boolean
            Get
                Return HitTest = GridHitTest.Column OrElse HitTest = GridHitTest.ColumnPanel
            End Get
        End Property
        Public ReadOnly Property InDataRow As Boolean
            Get
                Return InRow AndAlso RowHandle >= 0
            End Get
        End Property
        ''' <summary>
        ''' In this stub InGroupRow is always False because no group rows are hit-tested. In
        ''' DevExpress it is True when the point lies over a group row.
        ''' </summary>
        Public ReadOnly Property InGroupRow As Boolean
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property IsValid As Boolean
            Get
                Return HitTest <> GridHitTest.None
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.EditForm.Helper
    Public Partial Class BindableControlsCollection
        Inherits List(Of Control)
        Friend ReadOnly Colunas As New List(Of GridColumn)
        Default Public Overloads ReadOnly Property Item(caption As String) As Control
            Get
                Dim i = Colunas.FindIndex(Function(c) c.Caption = caption OrElse c.FieldName = caption)
                Return If(i < 0, Nothing, Me(i))
            End Get
        End Property
        Default Public Overloads ReadOnly Property Item(column As GridColumn) As Control
            Get
                Dim i = Colunas.IndexOf(column)
                Return If(i < 0, Nothing, Me(i))
            End Get
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraGrid.EditForm
    Public Enum EditFormColumnCaptionLocation
        [Default]
        Near
        Far
        Top
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Menu
    Public Partial Class GridViewMenu
        Inherits DevExpress.Utils.Menu.DXPopupMenu
        Public Sub New(view As DevExpress.XtraGrid.Views.Grid.GridView)
            Me.View = view
        End Sub
        Public ReadOnly Property View As DevExpress.XtraGrid.Views.Grid.GridView
    End Class
End Namespace

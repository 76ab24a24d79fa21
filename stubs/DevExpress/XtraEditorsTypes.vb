' Stand-in for DevExpress.XtraEditors.Controls and .Mask (editor buttons, event arguments, option enums).
Imports System.ComponentModel

Namespace DevExpress.XtraEditors.Controls
    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue : Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class
    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        OK
        Plus
        Minus
        Undo
        Redo
        Delete
        Ellipsis
        Combo
        SpinUp
        SpinDown
        SpinRight
        SpinLeft
        DropDown
        Clear
        Search
        Separator
        Options
    End Enum
    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum
    Public Enum BestFitMode
        None
        BestFit
        BestFitResizePopup
    End Enum
    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum
    Public Enum CameraMenuItemVisibility
        Auto
        Always
        Never
    End Enum
    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        StretchHorizontal
        StretchVertical
        Squeeze
    End Enum
    Public Enum PopupFilterMode
        [Default]
        StartsWith
        Contains
    End Enum
    Public Enum ShowDropDown
        Never
        SingleClick
        DoubleClick
    End Enum

    Public Class EditorButtonImageOptions
        Inherits DevExpress.XtraEditors.ImageOptions
    End Class

    Partial Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub
        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub
        Public Sub New(kind As ButtonPredefines, caption As String)
            Me.Kind = kind : Me.Caption = caption
        End Sub
        ''' <summary>
        ''' This constructor drops appearanceHovered, appearancePressed, appearanceDisabled and
        ''' toolTipAnchor. The DevExpress constructor keeps each of them on the button.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean, imageOptions As EditorButtonImageOptions, shortcut As DevExpress.Utils.KeyShortcut, appearance As DevExpress.Utils.AppearanceObject, appearanceHovered As DevExpress.Utils.AppearanceObject, appearancePressed As DevExpress.Utils.AppearanceObject, appearanceDisabled As DevExpress.Utils.AppearanceObject, toolTip As String, tag As Object, superTip As DevExpress.Utils.SuperToolTip, toolTipAnchor As DevExpress.Utils.ToolTipAnchor)
            Me.Kind = kind : Me.Caption = caption : Me.Width = width : Me.Enabled = enabled : Me.Visible = visible : Me.IsLeft = isLeft
            If imageOptions IsNot Nothing Then Me.ImageOptions = imageOptions
            Me.Shortcut = shortcut : Me.Appearance = appearance : Me.ToolTip = toolTip : Me.Tag = tag : Me.SuperTip = superTip
        End Sub
        Public Property Kind As ButtonPredefines
        Public Property Caption As String = ""
        Public Property Width As Integer = -1
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property IsLeft As Boolean
        Public Property IsDefaultButton As Boolean
        Public Property ImageOptions As New EditorButtonImageOptions
        Public Property Shortcut As DevExpress.Utils.KeyShortcut
        Public Property Appearance As DevExpress.Utils.AppearanceObject = New DevExpress.Utils.AppearanceObject
        Public Property ToolTip As String
        Public Property Tag As Object
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(v As Image)
                ImageOptions.Image = v
            End Set
        End Property
        Public Property Collection As EditorButtonCollection
        Public ReadOnly Property Index As Integer
            Get
                Return If(Collection Is Nothing, -1, Collection.IndexOf(Me))
            End Get
        End Property
        Friend ReadOnly Property TextoMostrado As String
            Get
                If Caption <> "" Then Return Caption
                Select Case Kind
                    Case ButtonPredefines.Combo, ButtonPredefines.DropDown, ButtonPredefines.Down : Return "▼"
                    Case ButtonPredefines.Clear, ButtonPredefines.Delete, ButtonPredefines.Close : Return "✕"
                    Case ButtonPredefines.Ellipsis : Return "…"
                    Case ButtonPredefines.Plus, ButtonPredefines.SpinUp, ButtonPredefines.Up : Return "+"
                    Case ButtonPredefines.Minus, ButtonPredefines.SpinDown : Return "-"
                    Case ButtonPredefines.OK : Return "✓"
                    Case ButtonPredefines.Search : Return "?"
                    Case ButtonPredefines.Options : Return "⚙"
                    Case ButtonPredefines.Left, ButtonPredefines.SpinLeft : Return "<"
                    Case ButtonPredefines.Right, ButtonPredefines.SpinRight : Return ">"
                End Select
                Return ""
            End Get
        End Property
    End Class

    Partial Public Class EditorButtonCollection
        Inherits ObjectModel.Collection(Of EditorButton)
        Public Event CollectionChanged As EventHandler
        ' The designer's buttons replace the default one.
        Public Sub AddRange(bs As EditorButton())
            For Each d In Items.Where(Function(x) x.IsDefaultButton).ToList()
                Remove(d)
            Next
            For Each b In bs
                Add(b)
            Next
        End Sub
        Public ReadOnly Property VisibleCount As Integer
            Get
                Return Items.Where(Function(b) b.Visible).Count()
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            item.Collection = Me
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As EditorButton)
            item.Collection = Me
            MyBase.SetItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As EditorButton
    End Class
    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class BaseContainerValidateEditorEventArgs
        Inherits EventArgs
        Public Sub New(value As Object)
            Me.Value = value
        End Sub
        Public Property Value As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String
    End Class
    Public Delegate Sub BaseContainerValidateEditorEventHandler(sender As Object, e As BaseContainerValidateEditorEventArgs)

    Partial Public Class RadioGroupItem
        Public Sub New()
        End Sub
        Public Sub New(value As Object, description As String)
            Me.Value = value : Me.Description = description
        End Sub
        Public Sub New(value As Object, description As String, enabled As Boolean)
            Me.New(value, description)
            Me.Enabled = enabled
        End Sub
        Public Property Value As Object
        Public Property Description As String
        Public Property Enabled As Boolean = True
        Public Property Tag As Object
    End Class

    ' Items of a list editor; changes are told to the owner.
    Public Class ItemCollection(Of T)
        Inherits ObjectModel.Collection(Of T)
        Public Event CollectionChanged As EventHandler
        Public Sub AddRange(its As IEnumerable(Of T))
            For Each i In its.ToList()
                Items.Add(i)
            Next
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        ''' <summary>
        ''' BeginUpdate and EndUpdate do nothing in this stub. In DevExpress, changes made between
        ''' them are batched into one notification. Here each Add, Remove, Clear or item set still
        ''' raises CollectionChanged at once, and only AddRange raises it a single time.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class
    Partial Public Class RadioGroupItemCollection
        Inherits ItemCollection(Of RadioGroupItem)
        Public Function GetItemByValue(v As Object) As RadioGroupItem
            Return Items.FirstOrDefault(Function(i) Object.Equals(i.Value, v) OrElse (i.Value IsNot Nothing AndAlso v IsNot Nothing AndAlso i.Value.ToString() = v.ToString()))
        End Function
        Public Function GetItemIndexByValue(v As Object) As Integer
            Return IndexOf(GetItemByValue(v))
        End Function
    End Class
    Partial Public Class ComboBoxItemCollection
        Inherits ItemCollection(Of Object)
        Public Overloads Sub AddRange(its As Object())
            MyBase.AddRange(its)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
        Custom
    End Enum
    Partial Public Class MaskProperties
        Public Property MaskType As MaskType
        Public Property EditMask As String = ""
        Public Property UseMaskAsDisplayFormat As Boolean
        Public Property SaveLiteral As Boolean = True
        Public Property IgnoreMaskBlank As Boolean = True
        Public Property ShowPlaceHolders As Boolean = True
        Public Property PlaceHolder As Char = "_"c
        Public Property BeepOnError As Boolean
        Public Property AutoComplete As Integer
        Public Property Culture As Globalization.CultureInfo
    End Class
End Namespace

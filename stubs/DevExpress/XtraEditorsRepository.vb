' Stand-in for DevExpress.XtraEditors.Repository: editor settings and events, shared by an editor or a grid column.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Repository
    Partial Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize
        Friend Event PropertiesChanged As EventHandler
        Public Property OwnerEdit As BaseEdit
        Private _readOnly As Boolean, _maxLength As Integer, _nullText As String = ""
        Protected Sub Mudou()
            RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
        End Sub
        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(v As Boolean)
                _readOnly = v : Mudou()
            End Set
        End Property
        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(v As Integer)
                _maxLength = v : Mudou()
            End Set
        End Property
        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(v As String)
                _nullText = v : Mudou()
            End Set
        End Property
        Public Property Name As String
        Public Property Tag As Object
        Public Property NullValuePrompt As String
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowMouseWheel As Boolean = True
        Public Property AutoHeight As Boolean = True
        Public Property BorderStyle As BorderStyles
        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode
        Public Property EditValueChangedDelay As Integer
        Public Property TextEditStyle As TextEditStyles
        Public Property UseSystemPasswordChar As Boolean
        Public Property PasswordChar As Char
        Public Property CharacterCasing As CharacterCasing
        Public Property AllowFocused As Boolean = True
        Public Property AutoWidth As Boolean
        Public Property GlyphAlignment As HorzAlignment
        Public Property ExportMode As Integer
        Public Property ValidateOnEnterKey As Boolean
        Public Property HideSelection As Boolean = True
        Public Property UseReadOnlyAppearance As Boolean = True
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject
        Public ReadOnly Property AppearanceFocused As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Nothing)
        Public ReadOnly Property DisplayFormat As New FormatInfo
        Public ReadOnly Property EditFormat As New FormatInfo
        Public ReadOnly Property Mask As New DevExpress.XtraEditors.Mask.MaskProperties

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event Enter As EventHandler
        Public Event Leave As EventHandler
        Public Event KeyPress As KeyPressEventHandler
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Friend Sub RaiseClick(sender As Object, e As EventArgs, duplo As Boolean)
            If duplo Then RaiseEvent DoubleClick(sender, e) Else RaiseEvent Click(sender, e)
        End Sub
        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub
        Friend Sub RaiseEditValueChanging(sender As Object, e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
        End Sub
        Friend Sub RaiseEnter(sender As Object, e As EventArgs)
            RaiseEvent Enter(sender, e)
        End Sub
        Friend Sub RaiseLeave(sender As Object, e As EventArgs)
            RaiseEvent Leave(sender, e)
        End Sub
        Friend Sub RaiseKeyPress(sender As Object, e As KeyPressEventArgs)
            RaiseEvent KeyPress(sender, e)
        End Sub

        ' A new editor working with these settings (an in-place editor of a grid cell).
        Public Overridable Function CreateEditor() As BaseEdit
            Dim ed As New TextEdit
            ed.SetProperties(Me)
            Return ed
        End Function
        Protected Function CriarEditor(ed As BaseEdit) As BaseEdit
            ed.SetProperties(Me)
            Return ed
        End Function
        Public Overridable Function GetDisplayText(v As Object) As String
            If BaseEdit.IsNulo(v) Then Return If(NullText, "")
            If DisplayFormat.FormatString <> "" Then Return DisplayFormat.GetDisplayText(v)
            If Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric AndAlso TypeOf v Is IFormattable AndAlso Mask.EditMask <> "" Then
                Return CType(v, IFormattable).ToString(Mask.EditMask, Nothing)
            End If
            Return v.ToString()
        End Function
        ' The text shown while editing.
        Public Overridable Function GetEditText(v As Object) As String
            If BaseEdit.IsNulo(v) Then Return ""
            If EditFormat.FormatString <> "" Then Return EditFormat.GetDisplayText(v)
            Return GetDisplayText(v)
        End Function
        ''' <summary>
        ''' In this stub, Assign copies only ReadOnly, MaxLength, NullText and Appearance. The
        ''' DevExpress Assign also copies the source item's other settings and its event handlers.
        ''' Here every other property keeps the value it already had on this item.
        ''' </summary>
        Public Overridable Sub Assign(item As RepositoryItem)
            [ReadOnly] = item.ReadOnly : MaxLength = item.MaxLength : NullText = item.NullText
            Appearance.Assign(item.Appearance)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Mudou()
        End Sub
        ''' <summary>
        ''' This BeginUpdate has an empty body. In DevExpress, BeginUpdate locks the item against
        ''' updates until the matching EndUpdate. Here every setter called in between still raises
        ''' PropertiesChanged at once, and EndUpdate raises it one more time.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            Mudou()
        End Sub
    End Class

    Partial Public Class RepositoryItemTextEdit
        Inherits RepositoryItem
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New TextEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit
        Public Property ScrollBars As ScrollBars = ScrollBars.Vertical
        Public Property WordWrap As Boolean = True
        Public Property AcceptsReturn As Boolean = True
        Public Property AcceptsTab As Boolean
        Public Property LinesCount As Integer
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New MemoEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Public Sub New()
            AddHandler Buttons.CollectionChanged, Sub() Mudou()
        End Sub
        Public ReadOnly Property Buttons As New EditorButtonCollection
        Public Property ButtonsStyle As BorderStyles
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
        ''' <summary>
        ''' Raises ButtonPressed and then ButtonClick together in one call. In DevExpress,
        ''' ButtonPressed comes when the button is pressed down, and ButtonClick only after a full
        ''' click. So handlers of this stub cannot tell a press from a click.
        ''' </summary>
        Friend Overridable Sub RaiseButtonClick(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonPressed(sender, e)
            RaiseEvent ButtonClick(sender, e)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New ButtonEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemPopupBase
        Inherits RepositoryItemButtonEdit
        Public Sub New()
            Buttons.Add(New EditorButton(ButtonPredefines.Combo) With {.IsDefaultButton = True})
        End Sub
        Public Property PopupSizeable As Boolean = True
        Public Property PopupFormSize As Size
        Public Property PopupFormMinSize As Size
        Public Property ShowPopupShadow As Boolean = True
        Public Property ImmediatePopup As Boolean
        Public Property ShowDropDown As ShowDropDown = ShowDropDown.SingleClick
        Public Property ActionButtonIndex As Integer
        Public Property CloseUpKey As DevExpress.Utils.KeyShortcut
        Public ReadOnly Property AppearanceDropDown As New AppearanceObject
        Public Event QueryPopUp As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler
        Public Event Closed As EventHandler
        Friend Sub RaiseQueryPopUp(sender As Object, e As CancelEventArgs)
            RaiseEvent QueryPopUp(sender, e)
        End Sub
        Friend Sub RaisePopup(sender As Object, e As EventArgs)
            RaiseEvent Popup(sender, e)
        End Sub
        ''' <summary>
        ''' Raises CloseUp and Closed back to back, both with plain EventArgs. In DevExpress,
        ''' CloseUp carries CloseUpEventArgs, whose Value and AcceptValue let a handler change or
        ''' reject the popup's value before it closes. Closed follows afterwards, with its own
        ''' arguments.
        ''' </summary>
        Friend Sub RaiseCloseUp(sender As Object, e As EventArgs)
            RaiseEvent CloseUp(sender, e)
            RaiseEvent Closed(sender, e)
        End Sub
    End Class

    Partial Public Class RepositoryItemComboBox
        Inherits RepositoryItemPopupBase
        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() Mudou()
        End Sub
        Public ReadOnly Property Items As New ComboBoxItemCollection
        Public Property DropDownRows As Integer = 7
        Public Property Sorted As Boolean
        Public Event SelectedIndexChanged As EventHandler
        Friend Sub RaiseSelectedIndexChanged(sender As Object, e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New ComboBoxEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemCalcEdit
        Inherits RepositoryItemPopupBase
        Public Property Precision As Integer = 6
        Public Property IsFloatValue As Boolean = True
        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property ShowCloseButton As Boolean
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New CalcEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit
        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property Increment As Decimal = 1D
        Public Property IsFloatValue As Boolean = True
        Public Property SpinStyle As Integer
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New SpinEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemButtonEdit
        Public Property TimeEditStyle As Integer
        Public Property TouchUIMaxValue As Date
        Public Property TouchUIMinValue As Date
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New TimeEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemDateEdit
        Inherits RepositoryItemPopupBase
        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit
        Public Property CalendarTimeEditing As DefaultBoolean
        Public Property VistaDisplayMode As DefaultBoolean
        Public Property VistaEditTime As DefaultBoolean
        Public Property CalendarView As Integer
        Public Property ShowToday As Boolean = True
        Public Property ShowClear As Boolean = True
        Public Property MinValue As Date
        Public Property MaxValue As Date
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New DateEdit)
        End Function
    End Class

    Partial Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem
        Private _caption As String = "Check"
        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(v As String)
                _caption = v : Mudou()
            End Set
        End Property
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object
        Public Property AllowGrayed As Boolean
        Public Property CheckStyle As Integer
        Public Property CheckBoxOptions As New Object
        Public Event CheckedChanged As EventHandler
        Friend Sub RaiseCheckedChanged(sender As Object, e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New CheckEdit)
        End Function
        Public Overrides Function GetDisplayText(v As Object) As String
            Return If(Object.Equals(v, ValueChecked), "✓", "")
        End Function
    End Class

    Partial Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() Mudou()
        End Sub
        Public ReadOnly Property Items As New RadioGroupItemCollection
        Public Property Columns As Integer
        Public Property ItemsLayout As Integer
        Public Property EnableFocusRect As Boolean
        Public Event SelectedIndexChanged As EventHandler
        Friend Sub RaiseSelectedIndexChanged(sender As Object, e As EventArgs)
            RaiseEvent SelectedIndexChanged(sender, e)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New RadioGroup)
        End Function
        Public Overrides Function GetDisplayText(v As Object) As String
            Dim i = Items.GetItemByValue(v)
            Return If(i Is Nothing, MyBase.GetDisplayText(v), i.Description)
        End Function
    End Class

    Partial Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Public Property SizeMode As PictureSizeMode
        Public Property ShowCameraMenuItem As CameraMenuItemVisibility
        Public Property ShowMenu As Boolean = True
        Public Property PictureStoreMode As Integer
        Public Property PictureAlignment As ContentAlignment = ContentAlignment.MiddleCenter
        Public Property ZoomAccelerationFactor As Double
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New PictureEdit)
        End Function
    End Class

    ' Lookups: the rows of DataSource, shown by DisplayMember, valued by ValueMember.
    Partial Public Class RepositoryItemLookUpEditBase
        Inherits RepositoryItemPopupBase
        Private _dataSource As Object, _display As String = "", _value As String = ""
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(v As Object)
                _dataSource = v : Mudou()
            End Set
        End Property
        Public Property DisplayMember As String
            Get
                Return _display
            End Get
            Set(v As String)
                _display = If(v, "") : Mudou()
            End Set
        End Property
        Public Property ValueMember As String
            Get
                Return _value
            End Get
            Set(v As String)
                _value = If(v, "") : Mudou()
            End Set
        End Property
        Public Property AcceptEditorTextAsNewValue As DefaultBoolean = DefaultBoolean.Default
        Public Property AutoComplete As Boolean = True
        Public Property ThrowExceptionOnInvalidLookUpEditValueType As Boolean
        Public Event ProcessNewValue As EventHandler
        Public Function GetRows() As IList
            If _dataSource Is Nothing Then Return New ArrayList
            Dim l = ListBindingHelper.GetList(_dataSource, Nothing)
            Return If(TryCast(l, IList), New ArrayList(CType(l, IEnumerable).Cast(Of Object)().ToArray()))
        End Function
        Public Shared Function ValorDe(row As Object, membro As String) As Object
            If row Is Nothing Then Return Nothing
            If String.IsNullOrEmpty(membro) Then Return row
            Dim p = TypeDescriptor.GetProperties(row).Find(membro, True)
            Return If(p Is Nothing, Nothing, p.GetValue(row))
        End Function
        Public Shared Function MesmoValor(a As Object, b As Object) As Boolean
            If BaseEdit.IsNulo(a) OrElse BaseEdit.IsNulo(b) Then Return BaseEdit.IsNulo(a) AndAlso BaseEdit.IsNulo(b)
            Return Object.Equals(a, b) OrElse a.ToString() = b.ToString()
        End Function
        Public Function GetRowByKeyValue(key As Object) As Object
            If BaseEdit.IsNulo(key) Then Return Nothing
            For Each r In GetRows()
                If MesmoValor(ValorDe(r, ValueMember), key) Then Return r
            Next
            Return Nothing
        End Function
        Public Function GetKeyValue(row As Object) As Object
            Return ValorDe(row, ValueMember)
        End Function
        Public Function GetDisplayValueByKeyValue(key As Object) As Object
            Dim r = GetRowByKeyValue(key)
            Return If(r Is Nothing, Nothing, ValorDe(r, DisplayMember))
        End Function
        Public Overrides Function GetDisplayText(v As Object) As String
            If BaseEdit.IsNulo(v) Then Return If(NullText, "")
            Dim r = GetRowByKeyValue(v)
            If r Is Nothing Then Return v.ToString()
            Return If(ValorDe(r, DisplayMember), "").ToString()
        End Function
        Public Overrides Function GetEditText(v As Object) As String
            Return GetDisplayText(v)
        End Function
    End Class

    Partial Public Class RepositoryItemGridLookUpEdit
        Inherits RepositoryItemLookUpEditBase
        Private _view As DevExpress.XtraGrid.Views.Grid.GridView
        Public Property PopupView As DevExpress.XtraGrid.Views.Grid.GridView
            Get
                If _view Is Nothing Then _view = New DevExpress.XtraGrid.Views.Grid.GridView()
                Return _view
            End Get
            Set(v As DevExpress.XtraGrid.Views.Grid.GridView)
                _view = v
            End Set
        End Property
        Public ReadOnly Property View As DevExpress.XtraGrid.Views.Grid.GridView
            Get
                Return PopupView
            End Get
        End Property
        Public Property ShowFooter As Boolean = True
        Public Property BestFitMode As BestFitMode
        Public Property UseCtrlScroll As Boolean
        Public Property PopupFilterMode As PopupFilterMode
        Public Property ShowAddNewButton As Boolean
        Public Property AutoWidth As Boolean?
        ' Columns for the view from the DataSource's fields, when it has none.
        Public Sub PopulateViewColumns()
            View.PopulateColumns(DataSource)
        End Sub
        Public Overrides Function CreateEditor() As BaseEdit
            Return CriarEditor(New GridLookUpEdit)
        End Function
    End Class
End Namespace

' Stand-in for DevExpress.XtraEditors editors (BaseEdit and the text, button, popup, lookup editors) on WinForms.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    ' An editor: its value (EditValue) with cancellable EditValueChanging, then EditValueChanged; settings in Properties.
    Partial Public Class BaseEdit
        Inherits Control
        Friend _props As RepositoryItem
        Private _valor As Object
        Private _aMostrar As Boolean
        Public Sub New()
            SetProperties(CreateRepositoryItem())
        End Sub
        Protected Overridable Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItem
        End Function
        ' Takes the settings (and their events) of a repository item, as in-place editors do.
        Public Sub SetProperties(item As RepositoryItem)
            If _props IsNot Nothing Then RemoveHandler _props.PropertiesChanged, AddressOf AoMudarPropriedades
            _props = item
            item.OwnerEdit = Me
            AddHandler item.PropertiesChanged, AddressOf AoMudarPropriedades
            AoMudarPropriedades(item, EventArgs.Empty)
        End Sub
        Private Sub AoMudarPropriedades(sender As Object, e As EventArgs)
            If sender Is _props Then OnPropertiesChanged()
        End Sub
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            OnPropertiesChanged()
        End Sub
        Protected Overridable Sub OnPropertiesChanged()
            _props.Appearance.ApplyTo(Me)
            MostrarValor()
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return _props
            End Get
        End Property
        Public Property StyleController As Object
        Public Property BorderStyle As BorderStyles
        Public Property EnterMoveNextControl As Boolean
        Public Property ErrorText As String
        Public Property IsModified As Boolean
        Public Property OldEditValue As Object
        Public Property ToolTip As String
        Public Property ToolTipController As DevExpress.Utils.ToolTipController
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
        Public Property ToolTipTitle As String
        Public Property ToolTipIconType As Integer
        Public Property ToolTipAnchor As DevExpress.Utils.ToolTipAnchor
        Public Property CausesValidationOld As Boolean
        Public ReadOnly Property [ReadOnly] As Boolean
            Get
                Return _props.ReadOnly
            End Get
        End Property

        Public Event EditValueChanging As ChangingEventHandler
        Public Event EditValueChanged As EventHandler
        Public Event Modified As EventHandler

        Public Shared Function IsNulo(v As Object) As Boolean
            Return v Is Nothing OrElse IsDBNull(v)
        End Function
        <Bindable(True)>
        Public Overridable Property EditValue As Object
            Get
                Return _valor
            End Get
            Set(v As Object)
                DefinirValor(v)
            End Set
        End Property
        ' Sets the value through EditValueChanging (a cancel keeps and shows the old value) and EditValueChanged.
        Protected Function DefinirValor(v As Object) As Boolean
            v = ConverterValor(v)
            If (IsNulo(v) AndAlso IsNulo(_valor)) OrElse Object.Equals(v, _valor) Then
                _valor = v
                MostrarValor()
                Return True
            End If
            Dim e As New ChangingEventArgs(_valor, v)
            OnEditValueChanging(e)
            If e.Cancel Then
                MostrarValor()
                Return False
            End If
            OldEditValue = _valor
            _valor = e.NewValue
            IsModified = True
            MostrarValor()
            OnEditValueChanged(EventArgs.Empty)
            Return True
        End Function
        Protected Overridable Function ConverterValor(v As Object) As Object
            Return v
        End Function
        Protected Overridable Sub OnEditValueChanging(e As ChangingEventArgs)
            RaiseEvent EditValueChanging(Me, e)
            _props.RaiseEditValueChanging(Me, e)
        End Sub
        Protected Overridable Sub OnEditValueChanged(e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
            _props.RaiseEditValueChanged(Me, e)
            ' Modified is raised on every accepted change, including changes made in code.
            ' DevExpress raises it only on the first change made after the last validation.
            RaiseEvent Modified(Me, e)
            MyBase.OnTextChanged(e)
        End Sub
        ' Shows the current value in the WinForms control(s) inside.
        Protected Sub MostrarValor()
            If _aMostrar OrElse _props Is Nothing Then Return
            _aMostrar = True
            Try
                Mostrar()
            Finally
                _aMostrar = False
            End Try
        End Sub
        Protected Overridable Sub Mostrar()
            Invalidate()
        End Sub
        Protected ReadOnly Property AMostrar As Boolean
            Get
                Return _aMostrar
            End Get
        End Property
        Public Overridable ReadOnly Property DisplayText As String
            Get
                Return _props.GetDisplayText(_valor)
            End Get
        End Property
        Public Overrides Property Text As String
            Get
                Return DisplayText
            End Get
            Set(v As String)
                EditValue = v
            End Set
        End Property
        Public Overridable Function DoValidate() As Boolean
            Dim e As New CancelEventArgs
            OnValidating(e)
            If e.Cancel Then Return False
            OnValidated(EventArgs.Empty)
            Return True
        End Function
        Public Sub Reset()
            EditValue = Nothing
        End Sub
        Public Overridable Sub SelectAll()
        End Sub
        Friend Sub LevantarEnter(e As EventArgs)
            _props.RaiseEnter(Me, e)
        End Sub
        Protected Overrides Sub OnEnter(e As EventArgs)
            MyBase.OnEnter(e)
            _props.RaiseEnter(Me, e)
        End Sub
        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            _props.RaiseLeave(Me, e)
        End Sub
        Protected Overrides Sub OnEnabledChanged(e As EventArgs)
            MyBase.OnEnabledChanged(e)
            Invalidate()
        End Sub
        ' Key and focus events of an inner WinForms control are the editor's own.
        Protected Sub Encaminhar(c As Control)
            AddHandler c.KeyPress, Sub(s, e)
                                       OnKeyPress(e)
                                       If Not e.Handled Then _props.RaiseKeyPress(Me, e)
                                   End Sub
            AddHandler c.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler c.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler c.Click, Sub(s, e)
                                    OnClick(e)
                                    _props.RaiseClick(Me, e, False)
                                End Sub
            AddHandler c.DoubleClick, Sub(s, e)
                                          OnDoubleClick(e)
                                          _props.RaiseClick(Me, e, True)
                                      End Sub
            AddHandler c.MouseDown, Sub(s, e) OnMouseDown(New MouseEventArgs(e.Button, e.Clicks, e.X + c.Left, e.Y + c.Top, e.Delta))
            AddHandler c.MouseUp, Sub(s, e) OnMouseUp(New MouseEventArgs(e.Button, e.Clicks, e.X + c.Left, e.Y + c.Top, e.Delta))
            AddHandler c.MouseClick, Sub(s, e) OnMouseClick(e)
            AddHandler c.MouseMove, Sub(s, e) OnMouseMove(e)
        End Sub
    End Class

    ' A text box with the editor's buttons at its right.
    Partial Public Class TextEdit
        Inherits BaseEdit
        Protected Friend ReadOnly Caixa As New TextBox With {.BorderStyle = Windows.Forms.BorderStyle.FixedSingle}
        Private ReadOnly botoes As New List(Of Control)
        Private aEscrever As Boolean
        Public Sub New()
            Controls.Add(Caixa)
            Size = New Size(100, 20)
            Encaminhar(Caixa)
            AddHandler Caixa.TextChanged, AddressOf AoEscrever
            AddHandler Caixa.KeyPress, AddressOf FiltrarTecla
            AddHandler Caixa.Leave, Sub() MostrarValor()
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTextEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return CType(_props, RepositoryItemTextEdit)
            End Get
        End Property
        Public Property SelectionStart As Integer
            Get
                Return Caixa.SelectionStart
            End Get
            Set(v As Integer)
                Caixa.SelectionStart = v
            End Set
        End Property
        Public Property SelectionLength As Integer
            Get
                Return Caixa.SelectionLength
            End Get
            Set(v As Integer)
                Caixa.SelectionLength = v
            End Set
        End Property
        Public Property SelectedText As String
            Get
                Return Caixa.SelectedText
            End Get
            Set(v As String)
                Caixa.SelectedText = v
            End Set
        End Property
        Public Overrides Sub SelectAll()
            Caixa.SelectAll()
        End Sub
        Public Sub DeselectAll()
            Caixa.DeselectAll()
        End Sub
        Public Sub Paste()
            Caixa.Paste()
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Caixa.Focus()
        End Sub
        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return Caixa.Focused OrElse MyBase.Focused
            End Get
        End Property
        ' Typing changes the value (a numeric mask keeps it a number).
        Protected Overridable Sub AoEscrever(sender As Object, e As EventArgs)
            If AMostrar OrElse aEscrever Then Return
            aEscrever = True
            Try
                Dim pos = Caixa.SelectionStart
                Dim t = Caixa.Text
                If Not DefinirValor(ValorDoTexto(t)) Then Caixa.SelectionStart = Math.Min(pos, Caixa.Text.Length) : Return
                If Caixa.Text <> t Then Caixa.Text = t
                Caixa.SelectionStart = Math.Min(pos, Caixa.Text.Length)
            Finally
                aEscrever = False
            End Try
        End Sub
        Protected Overridable Function ValorDoTexto(t As String) As Object
            If _props.Mask.MaskType = Mask.MaskType.Numeric Then
                Dim d As Decimal
                If t = "" Then Return Nothing
                If Decimal.TryParse(t, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
                Return EditValue
            End If
            Return t
        End Function
        Private Sub FiltrarTecla(sender As Object, e As KeyPressEventArgs)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            If _props.Mask.MaskType = Mask.MaskType.Numeric OrElse TypeOf _props Is RepositoryItemSpinEdit OrElse TypeOf _props Is RepositoryItemCalcEdit Then
                Dim sep = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
                Dim semDecimais = _props.Mask.EditMask IsNot Nothing AndAlso _props.Mask.EditMask.EndsWith("0") AndAlso _props.Mask.EditMask.Length = 2
                If Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "-"c Then Return
                If (e.KeyChar = "."c OrElse e.KeyChar = ","c) AndAlso Not semDecimais AndAlso Not Caixa.Text.Contains(sep) Then
                    e.Handled = True
                    Caixa.SelectedText = sep
                    Return
                End If
                e.Handled = True
            End If
        End Sub
        Protected Overrides Sub Mostrar()
            Dim t = If(Caixa.Focused AndAlso Not IsNulo(EditValue), _props.GetEditText(EditValue), DisplayText)
            If Caixa.Text <> t Then Caixa.Text = t
        End Sub
        Public Overrides Property Text As String
            Get
                Return Caixa.Text
            End Get
            Set(v As String)
                EditValue = ValorDoTexto(v)
            End Set
        End Property
        Protected Overrides Sub OnPropertiesChanged()
            If Caixa Is Nothing Then Return
            Dim p = _props
            Caixa.ReadOnly = p.ReadOnly OrElse p.TextEditStyle <> TextEditStyles.Standard
            ' A MaxLength of 0 caps the box at 32767 characters, the TextBox default. In
            ' DevExpress, 0 means the length is not limited.
            Caixa.MaxLength = If(p.MaxLength > 0, p.MaxLength, 32767)
            Caixa.UseSystemPasswordChar = p.UseSystemPasswordChar
            If p.PasswordChar <> Nothing Then Caixa.PasswordChar = p.PasswordChar
            Caixa.CharacterCasing = p.CharacterCasing
            ' Only NoBorder is told apart. Every other DevExpress border style (Simple, Flat,
            ' HotFlat, Style3D and the rest) is drawn as a single line here.
            Caixa.BorderStyle = If(p.BorderStyle = BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            If p.Appearance.Font IsNot Nothing Then Font = p.Appearance.Font
            Caixa.Font = Font
            If Not p.Appearance.ForeColor.IsEmpty Then Caixa.ForeColor = p.Appearance.ForeColor
            ' A translucent back color is skipped because a WinForms TextBox throws
            ' ArgumentException on transparent background colors. DevExpress editors paint such
            ' colors, so here the box keeps its previous color instead.
            If Not p.Appearance.BackColor.IsEmpty AndAlso p.Appearance.BackColor.A = 255 Then Caixa.BackColor = p.Appearance.BackColor
            Dim h = p.Appearance.TextOptions.HAlignment
            Caixa.TextAlign = If(h = DevExpress.Utils.HorzAlignment.Far, HorizontalAlignment.Right, If(h = DevExpress.Utils.HorzAlignment.Center, HorizontalAlignment.Center, HorizontalAlignment.Left))
            CriarBotoes()
            MyBase.OnPropertiesChanged()
        End Sub
        Private Sub CriarBotoes()
            If Caixa Is Nothing Then Return
            For Each b In botoes
                Controls.Remove(b)
                b.Dispose()
            Next
            botoes.Clear()
            Dim bs = TryCast(_props, RepositoryItemButtonEdit)
            If bs Is Nothing Then Return
            For Each eb In bs.Buttons
                If Not eb.Visible Then Continue For
                ' Each editor button is a real WinForms Button with a text or an image. DevExpress
                ' paints the buttons inside the editor and draws a built-in glyph for each
                ' predefined Kind, which is not drawn here.
                Dim b As New Button With {.Text = eb.TextoMostrado, .Enabled = eb.Enabled AndAlso Not (bs.ReadOnly AndAlso eb.Kind <> ButtonPredefines.Glyph), .Width = If(eb.Width > 0, eb.Width, 20), .TabStop = False, .Tag = eb, .FlatStyle = FlatStyle.Flat, .Padding = Padding.Empty}
                If eb.ImageOptions.Image IsNot Nothing Then b.Image = eb.ImageOptions.Image : b.Text = ""
                AddHandler b.Click, Sub() PremirBotao(eb)
                botoes.Add(b)
                Controls.Add(b)
            Next
            PerformLayout()
        End Sub
        Protected Overridable Sub PremirBotao(b As EditorButton)
            If Not Enabled Then Return
            CType(_props, RepositoryItemButtonEdit).RaiseButtonClick(Me, New ButtonPressedEventArgs(b))
        End Sub
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            Dim dir = ClientSize.Width
            ' Left to right in the collection's order: the last button is at the right edge.
            For Each b In Enumerable.Reverse(botoes)
                b.SetBounds(dir - b.Width, 0, b.Width, ClientSize.Height)
                dir -= b.Width
            Next
            Caixa.SetBounds(0, 0, Math.Max(dir, 0), ClientSize.Height)
        End Sub
        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            Caixa.Font = Font
        End Sub
        Protected Overrides Sub OnBackColorChanged(e As EventArgs)
            MyBase.OnBackColorChanged(e)
            Caixa.BackColor = BackColor
        End Sub
    End Class

    Partial Public Class ButtonEdit
        Inherits TextEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemButtonEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return CType(_props, RepositoryItemButtonEdit)
            End Get
        End Property
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
        Protected Overrides Sub PremirBotao(b As EditorButton)
            If Not Enabled Then Return
            Dim e As New ButtonPressedEventArgs(b)
            ' ButtonPressed and ButtonClick both fire from the one WinForms Click, ButtonPressed
            ' first. In DevExpress, ButtonPressed fires when the mouse button goes down and
            ' ButtonClick fires after it is released.
            RaiseEvent ButtonPressed(Me, e)
            RaiseEvent ButtonClick(Me, e)
            MyBase.PremirBotao(b)
        End Sub
        Public Sub PerformClick(b As EditorButton)
            PremirBotao(b)
        End Sub
    End Class
End Namespace

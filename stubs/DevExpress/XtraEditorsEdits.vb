' Stand-in for DevExpress.XtraEditors value editors (memo, popup, calc, spin, date, time, check, combo, radio, picture, grid lookup).
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    Partial Public Class MemoEdit
        Inherits TextEdit
        Public Sub New()
            Caixa.Multiline = True
            Caixa.ScrollBars = ScrollBars.Vertical
            Size = New Size(100, 96)
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemMemoEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return CType(_props, RepositoryItemMemoEdit)
            End Get
        End Property
        Protected Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim p = TryCast(_props, RepositoryItemMemoEdit)
            If p Is Nothing OrElse Caixa Is Nothing Then Return
            Caixa.ScrollBars = p.ScrollBars : Caixa.WordWrap = p.WordWrap : Caixa.AcceptsReturn = p.AcceptsReturn
        End Sub
    End Class

    ' An editor with a drop-down: QueryPopUp (cancellable), then the popup (a ToolStripDropDown), Popup, CloseUp.
    Partial Public Class PopupBaseEdit
        Inherits ButtonEdit
        Implements DevExpress.Utils.Win.IPopupControl
        Private janela As ToolStripDropDown
        Private conteudo As Control
        ''' <summary>
        ''' Returns the control that CriarPopup built and the drop-down hosts, not the popup window
        ''' itself as in DevExpress. It is Nothing until the first opening and stays set after
        ''' closing, and GridLookUpEdit casts it to its GridControl.
        ''' </summary>
        Public ReadOnly Property PopupWindow As Control Implements DevExpress.Utils.Win.IPopupControl.PopupWindow
            Get
                Return conteudo
            End Get
        End Property
        Public Event QueryPopUp As CancelEventHandler
        Public Shadows Event Popup As EventHandler
        Public Event CloseUp As EventHandler
        Public Event Closed As EventHandler
        Public Sub New()
            AddHandler Caixa.KeyDown, Sub(s, e)
                                          If (e.KeyCode = Keys.Down AndAlso e.Alt) OrElse e.KeyCode = Keys.F4 Then ShowPopup() : e.Handled = True
                                      End Sub
            AddHandler Caixa.MouseUp, Sub()
                                          If _props.TextEditStyle <> TextEditStyles.Standard Then ShowPopup()
                                      End Sub
        End Sub
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemPopupBase
            Get
                Return CType(_props, RepositoryItemPopupBase)
            End Get
        End Property
        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return janela IsNot Nothing AndAlso janela.Visible
            End Get
        End Property
        Protected Overrides Sub PremirBotao(b As EditorButton)
            If Enabled AndAlso Properties.Buttons.IndexOf(b) = Properties.ActionButtonIndex Then
                ShowPopup()
            Else
                MyBase.PremirBotao(b)
            End If
        End Sub
        ' The control shown in the drop-down; Nothing shows none.
        Protected Overridable Function CriarPopup() As Control
            Return Nothing
        End Function
        Public Overridable Sub ShowPopup()
            If Not Enabled OrElse _props.ReadOnly OrElse IsPopupOpen Then Return
            Dim e As New CancelEventArgs
            RaiseEvent QueryPopUp(Me, e)
            CType(_props, RepositoryItemPopupBase).RaiseQueryPopUp(Me, e)
            If e.Cancel Then Return
            Dim c = CriarPopup()
            If c Is Nothing Then Return
            conteudo = c
            Dim p = CType(_props, RepositoryItemPopupBase)
            If Not p.PopupFormSize.IsEmpty Then c.Size = New Size(Math.Max(p.PopupFormSize.Width, Width), If(p.PopupFormSize.Height > 0, p.PopupFormSize.Height, c.Height))
            janela = New Gaveta With {.AutoSize = True, .Padding = Padding.Empty}
            Dim host As New ToolStripControlHost(c) With {.AutoSize = False, .Size = c.Size, .Margin = Padding.Empty, .Padding = Padding.Empty}
            janela.Items.Add(host)
            AddHandler janela.Closed, Sub(s, a)
                                          SoltarTeclado(CType(s, ToolStrip))
                                          If a.CloseReason = ToolStripDropDownCloseReason.Keyboard Then Focus()
                                          AoFecharPopup()
                                          RaiseEvent CloseUp(Me, EventArgs.Empty)
                                          RaiseEvent Closed(Me, EventArgs.Empty)
                                          p.RaiseCloseUp(Me, EventArgs.Empty)
                                      End Sub
            janela.Show(Me, New Point(0, Height))
            c.Focus()
            RaiseEvent Popup(Me, EventArgs.Empty)
            p.RaisePopup(Me, EventArgs.Empty)
        End Sub
        Protected Overridable Sub AoFecharPopup()
        End Sub
        ' Mono's drop-down keeps the keyboard (Application.KeyboardCapture) when closed by code: the keys go back to the form.
        Private Shared Sub SoltarTeclado(t As ToolStrip)
            GetType(ToolStrip).GetProperty("KeyboardActive", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(t, False)
        End Sub
        ' While open, Mono offers it every key first: Escape closes it, the others (arrows, Enter) go on to the popup's controls.
        Private Class Gaveta
            Inherits ToolStripDropDown
            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                If keyData = Keys.Escape Then Close(ToolStripDropDownCloseReason.Keyboard)
                Return keyData = Keys.Escape
            End Function
        End Class
        Public Sub ClosePopup()
            If janela IsNot Nothing Then janela.Close()
        End Sub
        Public Sub CancelPopup()
            ' Behaves just like ClosePopup: the drop-down closes and CloseUp is raised, whereas in
            ' DevExpress a cancel discards the value edited in the popup.
            ClosePopup()
        End Sub
        Protected Sub Escolher(v As Object)
            ClosePopup()
            Focus()
            EditValue = v
        End Sub
    End Class

    ' A number; the drop-down is a calculator-like box taking a typed expression.
    Partial Public Class CalcEdit
        Inherits PopupBaseEdit
        Public Event ValueChanged As EventHandler
        Public Sub New()
            Caixa.TextAlign = HorizontalAlignment.Right
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCalcEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemCalcEdit
            Get
                Return CType(_props, RepositoryItemCalcEdit)
            End Get
        End Property
        Public Property Value As Decimal
            Get
                Return Numero(EditValue)
            End Get
            Set(v As Decimal)
                EditValue = v
            End Set
        End Property
        Friend Shared Function Numero(v As Object) As Decimal
            If IsNulo(v) Then Return 0D
            Dim d As Decimal
            If Decimal.TryParse(v.ToString(), Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return Convert.ToDecimal(v)
        End Function
        Protected Overrides Function ConverterValor(v As Object) As Object
            If IsNulo(v) OrElse TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return If(_props.AllowNullInput = DevExpress.Utils.DefaultBoolean.True, Nothing, CObj(0D))
            Return Numero(v)
        End Function
        Protected Overrides Function ValorDoTexto(t As String) As Object
            Dim d As Decimal
            If t.Trim() = "" OrElse t = "-" Then Return Nothing
            If Decimal.TryParse(t, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return EditValue
        End Function
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub
        Public Overrides ReadOnly Property DisplayText As String
            Get
                If IsNulo(EditValue) Then Return _props.GetDisplayText(Nothing)
                If _props.Mask.EditMask <> "" OrElse _props.DisplayFormat.FormatString <> "" Then Return _props.GetDisplayText(EditValue)
                Return Value.ToString()
            End Get
        End Property
        ' The keypad: only SimpleButtons, in this order (memory and other extra keys at 2-5, 13, 17, 22-24).
        Private Shared ReadOnly Teclas As String() = {"7", "8", "MC", "MR", "MS", "M+", "9", "/", "4", "5", "6", "*", "1", "√", "2", "3", "-", "%", "0", ",", "=", "+", "M-", "1/x", "x²", "C", "←"}
        Private Shared ReadOnly Posicoes As String() = {"C", "←", "MC", "MR", "MS", "M+", "7", "8", "9", "/", "√", "M-", "4", "5", "6", "*", "%", "1/x", "1", "2", "3", "-", "x²", "", "0", ",", "=", "+"}
        Private memoria As Decimal, acumulado As Decimal?, operacao As String, novo As Boolean = True
        Protected Overrides Function CriarPopup() As Control
            Dim p As New Panel With {.Size = New Size(6 * 34 + 4, 5 * 28 + 4)}
            acumulado = Nothing : operacao = Nothing : novo = True
            For Each t In Teclas
                Dim i = Array.IndexOf(Posicoes, t)
                Dim b As New SimpleButton With {.Text = t, .TabStop = False}
                b.SetBounds(2 + (i Mod 6) * 34, 2 + (i \ 6) * 28, 32, 26)
                AddHandler b.Click, Sub() Tecla(t)
                p.Controls.Add(b)
            Next
            Return p
        End Function
        Private Sub Tecla(t As String)
            Dim sep = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
            Dim txt = If(novo, "", Caixa.Text)
            Select Case t
                Case "1/x" : If Value <> 0 Then EditValue = 1D / Value : novo = True
                Case "0" To "9"
                    Caixa.Text = txt & t : novo = False
                Case ","
                    If Not txt.Contains(sep) Then Caixa.Text = If(txt = "", "0", txt) & sep
                    novo = False
                Case "←"
                    If Caixa.Text.Length > 0 Then Caixa.Text = Caixa.Text.Substring(0, Caixa.Text.Length - 1)
                Case "C"
                    EditValue = 0D : acumulado = Nothing : operacao = Nothing : novo = True
                Case "MC" : memoria = 0
                Case "MR" : EditValue = memoria : novo = True
                Case "MS" : memoria = Value
                Case "M+" : memoria += Value
                Case "M-" : memoria -= Value
                Case "√" : EditValue = CDec(Math.Sqrt(Math.Abs(Value))) : novo = True
                Case "%" : If acumulado.HasValue Then EditValue = acumulado.Value * Value / 100D : novo = True
                Case "x²" : EditValue = Value * Value : novo = True
                Case Else
                    If acumulado.HasValue AndAlso operacao IsNot Nothing AndAlso Not novo Then
                        Select Case operacao
                            Case "+" : EditValue = acumulado.Value + Value
                            Case "-" : EditValue = acumulado.Value - Value
                            Case "*" : EditValue = acumulado.Value * Value
                            Case "/" : If Value <> 0 Then EditValue = acumulado.Value / Value
                        End Select
                    End If
                    If t = "=" Then
                        EditValue = Math.Round(Value, CType(_props, RepositoryItemCalcEdit).Precision)
                        acumulado = Nothing : operacao = Nothing
                        ClosePopup()
                    Else
                        acumulado = Value : operacao = t
                    End If
                    novo = True
            End Select
        End Sub
    End Class

    ' A number with up/down buttons and the arrow keys.
    Partial Public Class SpinEdit
        Inherits ButtonEdit
        Public Event ValueChanged As EventHandler
        Public Sub New()
            Caixa.TextAlign = HorizontalAlignment.Right
            AddHandler Caixa.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Up Then Passo(1) : e.Handled = True
                                          If e.KeyCode = Keys.Down Then Passo(-1) : e.Handled = True
                                      End Sub
            AddHandler Caixa.MouseWheel, Sub(s, e)
                                             If _props.AllowMouseWheel Then Passo(Math.Sign(e.Delta))
                                         End Sub
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Dim p As New RepositoryItemSpinEdit
            p.Buttons.Add(New EditorButton(ButtonPredefines.SpinUp))
            p.Buttons.Add(New EditorButton(ButtonPredefines.SpinDown))
            Return p
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return CType(_props, RepositoryItemSpinEdit)
            End Get
        End Property
        Public Property Value As Decimal
            Get
                Return CalcEdit.Numero(EditValue)
            End Get
            Set(v As Decimal)
                EditValue = v
            End Set
        End Property
        Protected Overrides Function ConverterValor(v As Object) As Object
            If IsNulo(v) OrElse TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return If(_props.AllowNullInput = DevExpress.Utils.DefaultBoolean.True, Nothing, CObj(0D))
            Dim d = CalcEdit.Numero(v)
            Dim p = TryCast(_props, RepositoryItemSpinEdit)
            If p IsNot Nothing AndAlso p.MaxValue > p.MinValue Then d = Math.Min(Math.Max(d, p.MinValue), p.MaxValue)
            If p IsNot Nothing AndAlso Not p.IsFloatValue Then d = Math.Round(d)
            Return d
        End Function
        Protected Overrides Function ValorDoTexto(t As String) As Object
            Dim d As Decimal
            If t.Trim() = "" OrElse t = "-" Then Return Nothing
            If Decimal.TryParse(t, Globalization.NumberStyles.Any, Globalization.CultureInfo.CurrentCulture, d) Then Return d
            Return EditValue
        End Function
        Private Sub Passo(sinal As Integer)
            If _props.ReadOnly OrElse Not Enabled Then Return
            Value += sinal * CType(_props, RepositoryItemSpinEdit).Increment
        End Sub
        Protected Overrides Sub PremirBotao(b As EditorButton)
            If b.Kind = ButtonPredefines.SpinUp OrElse b.Kind = ButtonPredefines.Plus Then
                Passo(1)
            ElseIf b.Kind = ButtonPredefines.SpinDown OrElse b.Kind = ButtonPredefines.Minus Then
                Passo(-1)
            Else
                MyBase.PremirBotao(b)
            End If
        End Sub
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent ValueChanged(Me, e)
        End Sub
    End Class

    ' A date typed as text (dd/MM/yyyy) or picked from a MonthCalendar drop-down.
    Partial Public Class DateEdit
        Inherits PopupBaseEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Dim p As New RepositoryItemDateEdit
            p.DisplayFormat.FormatString = "d"
            Return p
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return CType(_props, RepositoryItemDateEdit)
            End Get
        End Property
        Public Property DateTime As Date
            Get
                Return If(IsNulo(EditValue), Date.MinValue, CDate(EditValue))
            End Get
            Set(v As Date)
                EditValue = v
            End Set
        End Property
        Protected Overrides Function ConverterValor(v As Object) As Object
            If IsNulo(v) OrElse TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return Nothing
            If TypeOf v Is Date Then Return v
            Dim d As Date
            If Date.TryParse(v.ToString(), d) Then Return d
            Return EditValue
        End Function
        Protected Overrides Function ValorDoTexto(t As String) As Object
            Dim d As Date
            If t.Trim() = "" Then Return Nothing
            If Date.TryParse(t, d) AndAlso t.Length >= 8 Then Return d
            Return EditValue
        End Function
        Protected Overrides Function CriarPopup() As Control
            Dim m As New MonthCalendar With {.MaxSelectionCount = 1}
            If Not IsNulo(EditValue) Then m.SetDate(DateTime)
            AddHandler m.DateSelected, Sub(s, e)
                                           Dim hora = If(IsNulo(EditValue), TimeSpan.Zero, DateTime.TimeOfDay)
                                           Escolher(e.Start.Date + hora)
                                       End Sub
            Return m
        End Function
    End Class

    ' A time of day typed as HH:mm[:ss], with up/down steps of a minute.
    Partial Public Class TimeEdit
        Inherits ButtonEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Dim p As New RepositoryItemTimeEdit
            p.DisplayFormat.FormatString = "HH:mm"
            Return p
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemTimeEdit
            Get
                Return CType(_props, RepositoryItemTimeEdit)
            End Get
        End Property
        Public Property Time As Date
            Get
                Return If(IsNulo(EditValue), Date.MinValue, CDate(EditValue))
            End Get
            Set(v As Date)
                EditValue = v
            End Set
        End Property
        Protected Overrides Function ConverterValor(v As Object) As Object
            If IsNulo(v) OrElse TypeOf v Is String AndAlso CStr(v).Trim() = "" Then Return Nothing
            If TypeOf v Is TimeSpan Then Return Date.MinValue + CType(v, TimeSpan)
            If TypeOf v Is Date Then Return v
            Dim d As Date
            If Date.TryParse(v.ToString(), d) Then Return d
            Return EditValue
        End Function
        Protected Overrides Function ValorDoTexto(t As String) As Object
            Dim ts As TimeSpan
            If t.Trim() = "" Then Return Nothing
            If t.Length >= 4 AndAlso TimeSpan.TryParse(t, ts) Then Return Date.MinValue + ts
            Return EditValue
        End Function
    End Class

    ' A check box: Checked and EditValue (ValueChecked / ValueUnchecked) in step.
    Partial Public Class CheckEdit
        Inherits BaseEdit
        Private ReadOnly caixa As New CheckBox With {.Dock = DockStyle.Fill, .AutoCheck = False}
        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler
        Public Sub New()
            Controls.Add(caixa)
            Size = New Size(75, 19)
            Encaminhar(caixa)
            AddHandler caixa.Click, Sub()
                                        If Not _props.ReadOnly Then Checked = Not Checked
                                    End Sub
            OnPropertiesChanged()
            EditValue = False
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return CType(_props, RepositoryItemCheckEdit)
            End Get
        End Property
        Public Property Checked As Boolean
            Get
                Return RepositoryItemLookUpEditBase.MesmoValor(EditValue, Properties.ValueChecked) OrElse (TypeOf EditValue Is Boolean AndAlso CBool(EditValue))
            End Get
            Set(v As Boolean)
                EditValue = If(v, Properties.ValueChecked, Properties.ValueUnchecked)
            End Set
        End Property
        Public Property CheckState As CheckState
            Get
                Return If(Checked, CheckState.Checked, If(Properties.AllowGrayed AndAlso IsNulo(EditValue), CheckState.Indeterminate, CheckState.Unchecked))
            End Get
            Set(v As CheckState)
                If v = CheckState.Indeterminate Then EditValue = Properties.ValueGrayed Else Checked = (v = CheckState.Checked)
            End Set
        End Property
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent CheckedChanged(Me, e)
            RaiseEvent CheckStateChanged(Me, e)
            Properties.RaiseCheckedChanged(Me, e)
        End Sub
        Protected Overrides Sub Mostrar()
            caixa.CheckState = CheckState
        End Sub
        Public Overrides Property Text As String
            Get
                Return caixa.Text
            End Get
            Set(v As String)
                Properties.Caption = v
            End Set
        End Property
        Protected Overrides Sub OnPropertiesChanged()
            If caixa Is Nothing Then Return
            caixa.Text = Properties.Caption
            caixa.CheckAlign = If(Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far, ContentAlignment.MiddleRight, ContentAlignment.MiddleLeft)
            caixa.TextAlign = ContentAlignment.MiddleLeft
            _props.Appearance.ApplyTo(caixa)
            MyBase.OnPropertiesChanged()
        End Sub
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            caixa.Focus()
        End Sub
    End Class

    ' A text box with a drop-down list of Properties.Items.
    Partial Public Class ComboBoxEdit
        Inherits PopupBaseEdit
        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemComboBox
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return CType(_props, RepositoryItemComboBox)
            End Get
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.IndexOf(EditValue)
            End Get
            Set(v As Integer)
                EditValue = If(v < 0 OrElse v >= Properties.Items.Count, Nothing, Properties.Items(v))
            End Set
        End Property
        Public Property SelectedItem As Object
            Get
                Return If(SelectedIndex < 0, Nothing, EditValue)
            End Get
            Set(v As Object)
                EditValue = v
            End Set
        End Property
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent SelectedIndexChanged(Me, e)
            RaiseEvent SelectedValueChanged(Me, e)
            Properties.RaiseSelectedIndexChanged(Me, e)
        End Sub
        Protected Overrides Function CriarPopup() As Control
            Dim l As New ListBox With {.Width = Width, .IntegralHeight = True}
            l.Items.AddRange(Properties.Items.ToArray())
            l.Height = Math.Min(Properties.DropDownRows, Math.Max(1, l.Items.Count)) * l.ItemHeight + 4
            l.SelectedIndex = SelectedIndex
            AddHandler l.Click, Sub() If l.SelectedIndex >= 0 Then Escolher(l.SelectedItem)
            AddHandler l.KeyDown, Sub(s, e)
                                      If e.KeyCode = Keys.Enter AndAlso l.SelectedIndex >= 0 Then Escolher(l.SelectedItem)
                                  End Sub
            Return l
        End Function
    End Class

    ' Radio buttons of Properties.Items; EditValue is the chosen item's Value.
    Partial Public Class RadioGroup
        Inherits BaseEdit
        Private ReadOnly painel As New TableLayoutPanel With {.Dock = DockStyle.Fill}
        Public Event SelectedIndexChanged As EventHandler
        Public Sub New()
            Controls.Add(painel)
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemRadioGroup
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
            Get
                Return CType(_props, RepositoryItemRadioGroup)
            End Get
        End Property
        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.GetItemIndexByValue(EditValue)
            End Get
            Set(v As Integer)
                EditValue = If(v < 0 OrElse v >= Properties.Items.Count, Nothing, Properties.Items(v).Value)
            End Set
        End Property
        Protected Overrides Sub OnPropertiesChanged()
            If painel Is Nothing Then Return
            painel.Controls.Clear()
            Dim its = Properties.Items
            Dim cols = If(Properties.Columns > 0, Properties.Columns, Math.Max(1, its.Count))
            painel.ColumnCount = cols
            painel.RowCount = CInt(Math.Ceiling(its.Count / cols))
            For Each it In its
                Dim r As New RadioButton With {.Text = it.Description, .Enabled = it.Enabled, .AutoCheck = False, .AutoSize = True}
                AddHandler r.Click, Sub()
                                        If Not _props.ReadOnly Then EditValue = it.Value
                                    End Sub
                Encaminhar(r)
                painel.Controls.Add(r)
            Next
            MyBase.OnPropertiesChanged()
        End Sub
        Protected Overrides Sub Mostrar()
            Dim i = SelectedIndex
            For n = 0 To painel.Controls.Count - 1
                CType(painel.Controls(n), RadioButton).Checked = (n = i)
            Next
        End Sub
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent SelectedIndexChanged(Me, e)
            Properties.RaiseSelectedIndexChanged(Me, e)
        End Sub
    End Class

    ' An image: EditValue is the Image (or its bytes); the context menu loads, saves or clears it.
    Partial Public Class PictureEdit
        Inherits BaseEdit
        Private ReadOnly caixa As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
        Private _local As String
        Private _carregada As Image
        Public Event PopupMenuShowing As DevExpress.XtraEditors.Events.PopupMenuShowingEventHandler
        Public Sub New()
            Controls.Add(caixa)
            Encaminhar(caixa)
            AddHandler caixa.MouseUp, AddressOf Menu
            AddHandler caixa.Paint, Sub(s, e) If caixa.Image Is Nothing Then TextRenderer.DrawText(e.Graphics, Properties.NullText, Font, caixa.ClientRectangle, SystemColors.GrayText,
                TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            OnPropertiesChanged()
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPictureEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemPictureEdit
            Get
                Return CType(_props, RepositoryItemPictureEdit)
            End Get
        End Property
        Public Property Image As Image
            Get
                If TypeOf EditValue Is Image Then Return CType(EditValue, Image)
                If TypeOf EditValue Is Byte() Then Return Image.FromStream(New IO.MemoryStream(CType(EditValue, Byte())))
                Return Nothing
            End Get
            Set(v As Image)
                EditValue = v
            End Set
        End Property
        ' The file the user loaded, while its image is still the one shown.
        Public Function GetLoadedImageLocation() As String
            Return If(_carregada IsNot Nothing AndAlso EditValue Is _carregada, _local, "")
        End Function
        Public Sub LoadImage()
            Using d As New OpenFileDialog With {.Filter = "Imagens|*.bmp;*.jpg;*.jpeg;*.png;*.gif;*.tif;*.tiff|*.*|*.*"}
                If d.ShowDialog(Me) <> DialogResult.OK Then Return
                _local = d.FileName
                Using s = IO.File.OpenRead(d.FileName)
                    _carregada = New Bitmap(Image.FromStream(s))
                End Using
                EditValue = _carregada
            End Using
        End Sub
        Protected Overrides Sub Mostrar()
            ' A copy at screen resolution: Mono draws an image at its own DPI, which a JPEG may give as 1 or none.
            caixa.Image = If(Image Is Nothing, Nothing, New Bitmap(Image))
            If caixa.Image Is Nothing Then caixa.Invalidate()
        End Sub
        Protected Overrides Sub OnPropertiesChanged()
            If caixa Is Nothing Then Return
            Select Case Properties.SizeMode
                Case PictureSizeMode.Clip : caixa.SizeMode = PictureBoxSizeMode.Normal
                Case PictureSizeMode.Stretch : caixa.SizeMode = PictureBoxSizeMode.StretchImage
                Case Else : caixa.SizeMode = PictureBoxSizeMode.Zoom
            End Select
            MyBase.OnPropertiesChanged()
        End Sub
        Private Sub Menu(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right OrElse Not Properties.ShowMenu Then Return
            ' The menu holds only Load and Clear, and only when the editor is not read-only, so a
            ' read-only editor shows no menu unless a PopupMenuShowing handler adds items.
            ' DevExpress's menu also offers cut, copy, paste and save.
            Dim m As New DevExpress.Utils.Menu.DXPopupMenu
            If Not _props.ReadOnly Then
                m.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Carregar...", Sub() LoadImage()))
                m.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Limpar", Sub() EditValue = Nothing))
            End If
            Dim a As New DevExpress.XtraEditors.Events.PopupMenuShowingEventArgs(m, e.Location)
            RaiseEvent PopupMenuShowing(Me, a)
            If Not a.Cancel AndAlso m.Items.Count > 0 Then m.ShowPopup(caixa, e.Location)
        End Sub
    End Class

    ' A lookup whose drop-down is a grid (Properties.View over Properties.DataSource); picking a row sets
    ' EditValue to its ValueMember and shows its DisplayMember.
    Partial Public Class GridLookUpEdit
        Inherits PopupBaseEdit
        Public Sub New()
            Caixa.ReadOnly = True
            Caixa.BackColor = SystemColors.Window
            AddHandler Caixa.KeyPress, Sub(s, e)
                                           If Not Char.IsControl(e.KeyChar) AndAlso Not e.Handled AndAlso Not AceitaTexto() Then ShowPopup()
                                       End Sub
            AddHandler Caixa.Enter, Sub()
                                        If AceitaTexto() AndAlso IsNulo(EditValue) Then Caixa.Text = "" : escrito = Nothing
                                    End Sub
            AddHandler Caixa.Leave, Sub() AceitarTexto()
            AddHandler Caixa.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Enter Then AceitarTexto()
                                      End Sub
        End Sub
        ' A Standard text style with AcceptEditorTextAsNewValue lets the user type; on leaving (or Enter) the
        ' typed text picks the row it shows, else becomes the value itself.
        Private escrito As String
        Private Function AceitaTexto() As Boolean
            Return Properties.TextEditStyle = TextEditStyles.Standard AndAlso Properties.AcceptEditorTextAsNewValue = DevExpress.Utils.DefaultBoolean.True AndAlso Not Properties.ReadOnly
        End Function
        Protected Overrides Sub AoEscrever(sender As Object, e As EventArgs)
            If Not AMostrar AndAlso AceitaTexto() Then escrito = Caixa.Text
        End Sub
        Private Sub AceitarTexto()
            If escrito Is Nothing Then Return
            Dim t = escrito : escrito = Nothing
            Dim r = Properties.GetRows().Cast(Of Object)().FirstOrDefault(Function(o) If(RepositoryItemLookUpEditBase.ValorDe(o, Properties.DisplayMember), "").ToString() = t)
            EditValue = If(r IsNot Nothing, Properties.GetKeyValue(r), If(t = "", Nothing, t))
        End Sub
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemGridLookUpEdit
        End Function
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public Shadows ReadOnly Property Properties As RepositoryItemGridLookUpEdit
            Get
                Return CType(_props, RepositoryItemGridLookUpEdit)
            End Get
        End Property
        Protected Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If Caixa IsNot Nothing Then Caixa.ReadOnly = Not AceitaTexto()
        End Sub
        Private Sub AoClicarLinha(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowClickEventArgs)
            Dim r = Properties.View.GetRow(e.RowHandle)
            If r IsNot Nothing Then Escolher(Properties.GetKeyValue(r))
        End Sub
        Protected Overrides Sub AoFecharPopup()
            RemoveHandler Properties.View.RowClick, AddressOf AoClicarLinha
            CType(PopupWindow, DevExpress.XtraGrid.GridControl).MainView = Nothing
        End Sub
        Public Function GetSelectedDataRow() As Object
            Return Properties.GetRowByKeyValue(EditValue)
        End Function
        Public Function GetRowByKeyValue(key As Object) As Object
            Return Properties.GetRowByKeyValue(key)
        End Function
        Public Function CalcBestSize() As Size
            Return New Size(Math.Max(Width, TextRenderer.MeasureText(Text, Font).Width + 30), Height)
        End Function
        Public Overrides Sub ShowPopup()
            MyBase.ShowPopup()
            If IsPopupOpen AndAlso Properties.BestFitMode <> BestFitMode.None Then Properties.View.BestFitColumns()
        End Sub
        Protected Overrides Function CriarPopup() As Control
            Dim p = Properties
            Dim g As New DevExpress.XtraGrid.GridControl
            g.Size = New Size(Math.Max(Width, 400), 250)
            g.BindingContext = BindingContext
            g.MainView = p.View
            g.DataSource = p.DataSource
            Dim v = p.View
            If Not IsNulo(EditValue) AndAlso p.ValueMember <> "" Then v.FocusedRowHandle = v.LocateByValue(p.ValueMember, EditValue)
            Dim pegar = Sub()
                               Dim r = v.GetFocusedRow()
                               If r IsNot Nothing Then Escolher(p.GetKeyValue(r))
                           End Sub
            AddHandler v.RowClick, AddressOf AoClicarLinha
            AddHandler g.KeyDown, Sub(s, e)
                                      If e.KeyCode = Keys.Enter Then pegar() : e.Handled = True
                                      If e.KeyCode = Keys.Escape Then ClosePopup()
                                  End Sub
            Return g
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Events
    Public Class PopupMenuShowingEventArgs
        Inherits CancelEventArgs
        Public Sub New(menu As DevExpress.Utils.Menu.DXPopupMenu, p As Point)
            Me.Menu = menu : Point = p
        End Sub
        Public ReadOnly Property Menu As DevExpress.Utils.Menu.DXPopupMenu
        Public ReadOnly Property Point As Point
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)
End Namespace

' Stand-in for DevExpress.XtraEditors.XtraMessageBox, XtraInputBox, DXErrorProvider, and DevExpress.Utils.Win.IPopupControl.
Namespace DevExpress.XtraEditors
    ' A real modal MessageBox; the look-and-feel argument is only kept.
    Partial Public Class XtraMessageBox
        ''' <summary>
        ''' Only stored: every Show overload hands the text to the plain WinForms MessageBox, so
        ''' HTML tags appear as typed rather than being formatted as in DevExpress.
        ''' </summary>
        Public Shared Property AllowHtmlText As Boolean
        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function
        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function
        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return MessageBox.Show(owner, text)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return MessageBox.Show(owner, text, caption)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function
        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function
        Public Shared Function Show(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, text As String) As DialogResult
            Return Show(TryCast(lookAndFeel?.Owner, IWin32Window), text)
        End Function
        Public Shared Function Show(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String) As DialogResult
            Return Show(TryCast(lookAndFeel?.Owner, IWin32Window), text, caption)
        End Function
        Public Shared Function Show(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return Show(TryCast(lookAndFeel?.Owner, IWin32Window), text, caption, buttons)
        End Function
        Public Shared Function Show(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return Show(TryCast(lookAndFeel?.Owner, IWin32Window), text, caption, buttons, icon)
        End Function
        Public Shared Function Show(lookAndFeel As DevExpress.LookAndFeel.UserLookAndFeel, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return Show(TryCast(lookAndFeel?.Owner, IWin32Window), text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    Partial Public Class XtraInputBoxArgs
        Public Property Caption As String = ""
        Public Property Prompt As String = ""
        Public Property DefaultResponse As Object
        Public Property DefaultButtonIndex As Integer
        Public Property Editor As BaseEdit
        Public Property Owner As IWin32Window
    End Class

    ' A real modal prompt: the caption, the prompt, an editor (Args.Editor or a TextEdit), OK and Cancel.
    Partial Public Class XtraInputBox
        Public Shared Function Show(prompt As String, title As String, defaultResponse As String) As String
            Dim r = Show(New XtraInputBoxArgs With {.Prompt = prompt, .Caption = title, .DefaultResponse = defaultResponse})
            Return If(r Is Nothing, Nothing, r.ToString())
        End Function
        Public Shared Function Show(args As XtraInputBoxArgs) As Object
            Dim ed = If(args.Editor, New TextEdit)
            Using f As New XtraForm With {.Text = args.Caption, .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(360, 120), .ShowInTaskbar = False}
                Dim l As New Label With {.Text = args.Prompt, .AutoSize = False}
                l.SetBounds(10, 8, 340, 34)
                ed.SetBounds(10, 46, 340, 22)
                Dim ok As New SimpleButton With {.Text = "OK", .DialogResult = DialogResult.OK}
                Dim cancelar As New SimpleButton With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                ok.SetBounds(194, 84, 75, 26)
                cancelar.SetBounds(275, 84, 75, 26)
                f.Controls.AddRange(New Control() {l, ed, ok, cancelar})
                f.AcceptButton = ok : f.CancelButton = cancelar
                If args.DefaultResponse IsNot Nothing Then ed.EditValue = args.DefaultResponse
                f.ActiveControl = If(args.DefaultButtonIndex = 1, CType(cancelar, Control), ed)
                Dim r = f.ShowDialog(args.Owner)
                f.Controls.Remove(ed)
                Return If(r = DialogResult.OK, ed.EditValue, Nothing)
            End Using
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraEditors.DXErrorProvider
    Public Enum ErrorType
        None
        [Default]
        Information
        Warning
        Critical
        User1
    End Enum
    ' Shows each control's error beside it through a WinForms ErrorProvider.
    Partial Public Class DXErrorProvider
        Inherits System.ComponentModel.Component
        Private ReadOnly ep As New ErrorProvider
        Private ReadOnly erros As New Dictionary(Of Control, String)
        Public Sub New()
        End Sub
        Public Sub New(container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub
        Public Property ContainerControl As ContainerControl
        Public Sub SetError(c As Control, text As String)
            SetError(c, text, ErrorType.Default)
        End Sub
        ''' <summary>
        ''' The ErrorType is ignored: every error shows the single WinForms ErrorProvider icon,
        ''' whereas DevExpress picks the icon by type.
        ''' </summary>
        Public Sub SetError(c As Control, text As String, t As ErrorType)
            ep.SetError(c, text)
            If String.IsNullOrEmpty(text) Then erros.Remove(c) Else erros(c) = text
        End Sub
        Public Function GetError(c As Control) As String
            Return ep.GetError(c)
        End Function
        Public ReadOnly Property HasErrors As Boolean
            Get
                Return erros.Count > 0
            End Get
        End Property
        Public Sub ClearErrors()
            For Each c In erros.Keys.ToList()
                ep.SetError(c, "")
            Next
            erros.Clear()
        End Sub
    End Class
End Namespace

Namespace DevExpress.Utils.Win
    Public Interface IPopupControl
        ReadOnly Property PopupWindow As Control
    End Interface
End Namespace

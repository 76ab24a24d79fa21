' A modal login dialog driven by an on-screen numeric keypad. It checks a user and PIN against the
' profile class, inside the caller's optional connection and transaction. When a supervisor name
' is passed in, only the PIN is typed and the superuser check is used. Otherwise the production
' check runs, and the keypad moves on by itself after 4 user digits and submits after 4 PIN
' digits. The digit buttons write into textbox_ativa, which the constructor, the Enter handler,
' the navigation buttons and failed logins keep pointing at the right box. After a successful
' check, USERNAME and PIN hold the credentials and the dialog closes with OK.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors

Public Class FormLogin

#Region "Declarações"

    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' Set once in the constructor; it picks the validation call, turns off keypad auto-advance and
    ''' changes what Next does.
    ''' </summary>
    Private isSupervisor As Boolean = False
    ''' <summary>
    ''' Both may be Nothing; they are passed unchanged to the validation calls so the check can run
    ''' in the caller's transaction.
    ''' </summary>
    Private cn As SqlConnection = Nothing
    Private trans As SqlTransaction = Nothing

    ''' <summary>
    ''' Exact lengths that trigger auto-advance and auto-submit from the keypad in production mode;
    ''' typed text of other lengths is not rejected.
    ''' </summary>
    Private Const CARACTERES_USER = 4
    Private Const CARACTERES_PIN = 4

    ''' <summary>
    ''' Holds the supervisor name from the constructor until a successful login overwrites both
    ''' fields; callers read them after an OK result.
    ''' </summary>
    Public USERNAME As String = String.Empty
    Public PIN As String = String.Empty


#End Region


#Region "Rotinas"

    Private Sub atualizarFormTexts()

        Dim form_name As String = Me.Name
        ' The form name is the dictionary key, so each caption is looked up as (form, control
        ' name).
        Me.Text = Class_SolretorDicionario.UpdateText(form_name, "Form")

        'Permissões (só com um perfil com sessão iniciada, como no modo supervisor)
        If Class_SolretorGlobais.GlobalIdPerfil <> 0 Then carregarPermissoes(form_name)

        lblUser.Text = Class_SolretorDicionario.UpdateText(form_name, lblUser.Name)
        lblPin.Text = Class_SolretorDicionario.UpdateText(form_name, lblPin.Name)
        btnCancelar.Text = Class_SolretorDicionario.UpdateText(form_name, btnCancelar.Name)
        btnConfirmar.Text = Class_SolretorDicionario.UpdateText(form_name, btnConfirmar.Name)

        ' Shared by all three failure branches in isLoginValido.
        msg_credenciais_invalidas = Class_SolretorDicionario.UpdateText(form_name, "msg_credenciais_invalidas")

    End Sub

    Private Sub carregarPermissoes(ByVal form As String)

        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        Dim nivel_form = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivel As Integer = 9

        'lblUser
        nivel = Class_SolretorDicionario.GetNivel(form, lblUser.Name)
        ' A control is hidden when its required level is above the profile's level for this form,
        ' e.g. form level 2 and label level 3 hides both label and textbox.
        If nivel_form < nivel Then
            lblUser.Visible = False
            txtUser.Visible = False
        End If

        'lblPin
        nivel = Class_SolretorDicionario.GetNivel(form, lblPin.Name)
        If nivel_form < nivel Then
            lblPin.Visible = False
            txtPin.Visible = False
        End If

        'btnCancelar
        nivel = Class_SolretorDicionario.GetNivel(form, btnCancelar.Name)
        If nivel_form < nivel Then
            btnCancelar.Visible = False
        End If

        'btnConfirmar
        nivel = Class_SolretorDicionario.GetNivel(form, btnConfirmar.Name)
        If nivel_form < nivel Then
            btnConfirmar.Visible = False
        End If


    End Sub

    Private Sub login()


        'Login válido -> confirmação do login
        If Not isLoginValido() Then Return
        ' The only path that ends the dialog with OK.
        DialogResult = DialogResult.OK
        Close()


    End Sub

    Private Function isLoginValido() As Boolean

        ' Blank input is rejected before any database call, and both boxes are reset with the
        ' keypad pointed back at the user.
        If String.IsNullOrWhiteSpace(txtUser.Text) OrElse String.IsNullOrWhiteSpace(txtPin.Text) Then

            XtraMessageBox.Show(Me.LookAndFeel, msg_credenciais_invalidas, "CYBEZO", MessageBoxButtons.OK)

            txtUser.Text = String.Empty
            txtPin.Text = String.Empty
            textbox_ativa = txtUser
            Return False

        End If

        Dim user = txtUser.Text
        Dim codigoPin = txtPin.Text

        ' A supervisor failure keeps the given username and clears only the PIN; a production
        ' failure clears both.
        If isSupervisor Then

            'Login inválido -> mensagem de erro
            If Not Class_SolretorPerfil.isLoginSuperuserValido(user, codigoPin, cn, trans) Then

                XtraMessageBox.Show(Me.LookAndFeel, msg_credenciais_invalidas, "CYBEZO", MessageBoxButtons.OK)

                txtPin.Text = String.Empty
                textbox_ativa = txtPin
                Return False

            End If
        Else

            'Login inválido -> mensagem de erro
            If Not Class_SolretorPerfil.isLoginProducaoValido(user, codigoPin, cn, trans) Then

                XtraMessageBox.Show(Me.LookAndFeel, msg_credenciais_invalidas, "CYBEZO", MessageBoxButtons.OK)

                txtUser.Text = String.Empty
                txtPin.Text = String.Empty
                textbox_ativa = txtUser
                Return False

            End If

        End If

        'Guarda as credenciais
        USERNAME = user
        PIN = codigoPin

        Return True

    End Function

#End Region

#Region "Construtor"
    Public Sub New(ByVal supervisor As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        isSupervisor = Not String.IsNullOrWhiteSpace(supervisor)
        USERNAME = supervisor
        ' With the username supplied, keypad input goes straight to the PIN.
        textbox_ativa = If(isSupervisor, txtPin, txtUser)
        cn = conn
        Me.trans = trans

    End Sub
#End Region

#Region "Botões"
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        login()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    Private Sub NUMERO_Click(sender As Object, e As EventArgs) Handles btn0.Click, btn1.Click, btn2.Click, btn3.Click, btn4.Click, btn5.Click, btn6.Click, btn7.Click, btn8.Click, bnt9.Click

        Dim btn = TryCast(sender, SimpleButton)

        ' Appends to the tracked box, not necessarily the focused one.
        textbox_ativa.Text += btn.Text

        ' Supervisor mode never auto-submits; Confirm must be pressed.
        If isSupervisor Then Return


        ' E.g. pressing 1,2,3,4 moves focus to the PIN (the Enter handler retargets the keypad),
        ' then the fourth PIN digit calls login.
        If textbox_ativa Is txtUser AndAlso textbox_ativa.Text.Length = CARACTERES_USER Then

            txtPin.Focus()

        ElseIf textbox_ativa Is txtPin AndAlso textbox_ativa.Text.Length = CARACTERES_PIN Then

            login()

        End If
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click

        ' Backspace on an empty PIN steps back to the user box and deletes its last character in
        ' the same click.
        If textbox_ativa Is txtPin AndAlso textbox_ativa.Text.Length = 0 Then
            textbox_ativa = txtUser
        End If

        If textbox_ativa.Text.Length > 0 Then
            textbox_ativa.Text = textbox_ativa.Text.Remove(textbox_ativa.Text.Length - 1)
        End If


    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        If isSupervisor Then
            textbox_ativa = txtPin
            Return
        End If


        ' Moves to the PIN only when the user box is full; otherwise it just advances the caret
        ' one place.
        If textbox_ativa Is txtUser AndAlso textbox_ativa.Text.Length = CARACTERES_USER Then
            textbox_ativa = txtPin
        End If

        If textbox_ativa.SelectionStart < textbox_ativa.Text.Length Then
            textbox_ativa.SelectionStart += 1
        End If
    End Sub

#End Region


    Private textbox_ativa As DevExpress.XtraEditors.TextEdit 'Guardar a última textbox focada

    ''' <summary>
    ''' Clicking a box or calling Focus on it makes it the keypad target.
    ''' </summary>
    Private Sub TXTs_Enter(sender As Object, e As EventArgs) Handles txtUser.Properties.Enter, txtPin.Properties.Enter
        Dim txtbox = TryCast(sender, DevExpress.XtraEditors.TextEdit)
        textbox_ativa = txtbox
    End Sub


    Private Sub FormLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shows the supervisor name, which stays fixed, and puts the cursor in the PIN box.
        If isSupervisor Then
            txtUser.Text = USERNAME
            txtPin.Focus()
        End If
    End Sub

    Private msg_credenciais_invalidas As String = String.Empty
    Private Sub FormLogin_Load(sender As Object, e As EventArgs) Handles Me.Load
        atualizarFormTexts()
    End Sub

    ''' <summary>
    ''' Closes the form without setting DialogResult or the stored credentials.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

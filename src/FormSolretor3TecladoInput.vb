''' <summary>
''' Form para pedir para inserir um texto
''' </summary>
Public Class FormSolretor3TecladoInput

    ''' <summary>
    ''' Ao clicar na TextBox TextBoxResposta
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBoxResposta_MouseClick(sender As TextBox, e As MouseEventArgs) Handles TextBoxResposta.MouseClick
        Class_SolretorGlobais.callTeclado(sender, False)
    End Sub
    ''' <summary>
    ''' Ao clicar no botao btnConfirmar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Close()
    End Sub
    ''' <summary>
    ''' Ao clicar no botao btnCancelar
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        ' Clearing the answer before closing means a cancelled dialog leaves an empty answer, the
        ' same as confirming with nothing typed.
        TextBoxResposta.Text = String.Empty
        Close()
    End Sub
    ''' <summary>
    ''' Ao Fechar o form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FormSolretor3TecladoInput_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' A modeless form is disposed on close; a modal one is left for the caller to read and dispose.
        If Not Modal Then Dispose()
    End Sub
    ''' <summary>
    ''' Ao abrir o form
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub FormSolretor3TecladoInput_Load(sender As Object, e As EventArgs) Handles Me.Load
        AtualizarFormTexts()
    End Sub
    ''' <summary>
    ''' Atualizar os textos da GUI
    ''' </summary>
    Private Sub AtualizarFormTexts()
        Dim FormName As String

        FormName = Me.Name
        ' Translations are looked up by the form's Name, so renaming the form or LabelPergunta
        ' changes which entries are found.
        Me.Text = Class_SolretorDicionario.UpdateText(FormName, "Form")

        LabelPergunta.Text = Class_SolretorDicionario.UpdateText(FormName, LabelPergunta.Name)

    End Sub
    ''' <summary>
    ''' Ao clicar no botao Button13
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        ' Like Cancel, this clears the typed answer; the designer gives this button a
        ' Cancel DialogResult.
        TextBoxResposta.Text = String.Empty
        Close()
    End Sub
End Class

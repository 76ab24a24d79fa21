' Preferences window: the side buttons pick which page of tabPreferencias is shown, and the four
' close buttons share one exit check that closes at once unless the changes flag is set, in which
' case it asks first.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors

Public Class FormPreferencias
    ''' <summary>
    ''' Starts False, so an untouched form closes without a prompt; True makes closing ask the user
    ''' first.
    ''' </summary>
    Dim changes As Boolean = False
    Private Function SairDasPreferencias()
        If changes = False Then
            Me.Close()
        Else
            ' Only No closes the form; Yes, Cancel and any other result leave it open.
            Select Case XtraMessageBox.Show("Alterações feitas. Deseja gravar antes de fechar?", "Erro", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Case Windows.Forms.DialogResult.Yes
                Case Windows.Forms.DialogResult.No
                    Me.Close()
                Case Windows.Forms.DialogResult.Cancel
                Case Else

            End Select
        End If
    End Function

    Private Sub btnGeral_Click(sender As Object, e As EventArgs) Handles btnGeral.Click
        tabPreferencias.SelectedTabPage = tabGeral
    End Sub

    Private Sub btnAparencia_Click(sender As Object, e As EventArgs) Handles btnAparencia.Click
        tabPreferencias.SelectedTabPage = tabAparencia
    End Sub

    Private Sub btnAtalhos_Click(sender As Object, e As EventArgs) Handles btnAtalhos.Click
        tabPreferencias.SelectedTabPage = tabAtalhos
    End Sub

    Private Sub btnVisualizacao_Click(sender As Object, e As EventArgs) Handles btnVisualizacao.Click
        tabPreferencias.SelectedTabPage = tabVisualizacao
    End Sub

    ''' <summary>
    ''' All four close buttons go through the same exit check.
    ''' </summary>
    Private Sub btnClose1_Click(sender As Object, e As EventArgs) Handles btnClose1.Click, btnClose3.Click, btnClose2.Click, btnClose4.Click
        SairDasPreferencias()
    End Sub


    Private Sub tabAtalhos_Paint(sender As Object, e As PaintEventArgs) Handles tabAtalhos.Paint

    End Sub
End Class

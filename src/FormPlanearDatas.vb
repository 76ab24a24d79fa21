' Dialog that collects a planned quantity and delivery date against an order's pending quantity.
' The caller passes the order quantity, pending quantity and decimal places to the constructor,
' shows the form, then reads qtdPlaneada and dataPlaneado once it closes. The quantity box is
' clamped and reformatted when focus leaves it, and parsed again on confirm.
Imports System.Windows.Forms
Public Class FormPlanearDatas


    Dim qtdEnc, qtdPend As Decimal
    Public qtdPlaneada As Decimal
    Public dataPlaneado As Date
    Dim numCasasDecimais As Integer = 8

    Public Sub New(ByVal qtdEncomenda As Decimal, ByVal qtdPendente As Decimal, ByVal casasDecimais As Integer)

        InitializeComponent()
        qtdEnc = qtdEncomenda
        qtdPend = qtdPendente
        numCasasDecimais = casasDecimais

    End Sub

    Private Sub FormPlanearDatas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Dates before today cannot be chosen.
        dtpDataEntrega.MinDate = Date.Today
        txtQtdPendente.Text = FormatNumber(qtdPend, numCasasDecimais)
        txtQtdPlaneada.Text = FormatNumber(0, numCasasDecimais)

    End Sub

    Private Sub AtualizarFormTexts()

        Dim formName As String = Me.Name

        Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")

        lblQtdAtribuir.Text = Class_SolretorDicionario.UpdateText(formName, lblQtdAtribuir.Name)
        lblData.Text = Class_SolretorDicionario.UpdateText(formName, lblData.Name)
        lblQtd.Text = Class_SolretorDicionario.UpdateText(formName, lblQtd.Name)
        btnCancelar.Text = Class_SolretorDicionario.UpdateText(formName, btnCancelar.Name)
        btnConfirmar.Text = Class_SolretorDicionario.UpdateText(formName, btnConfirmar.Name)

    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click

        ' A zero quantity tells the caller nothing was planned; dataPlaneado is left as it was.
        qtdPlaneada = 0
        Me.Close()

    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        ' Both '.' and ',' become the configured separator, so "2.5" and "2,5" parse alike.
        qtdPlaneada = CDec(txtQtdPlaneada.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal))
        dataPlaneado = dtpDataEntrega.Value.Date

        Me.Close()

    End Sub

    Private Sub txtQtdPlaneada_Leave(sender As Object, e As EventArgs) Handles txtQtdPlaneada.Leave
        Try
            Dim qtd As Decimal = CDec(txtQtdPlaneada.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal))
            ' Caps the entry at the pending quantity, e.g. pending 10 and typed 15 gives 10.
            If qtd > qtdPend Then
                qtd = qtdPend
            End If
            ' Digit grouping is off so the reformatted text can still be parsed on confirm.
            txtQtdPlaneada.Text = FormatNumber(qtd, numCasasDecimais, GroupDigits:=TriState.False)
        Catch ex As Exception
            ' Any unparsable entry resets the box to zero.
            txtQtdPlaneada.Text = FormatNumber(0, numCasasDecimais)
        End Try
    End Sub

    Private Sub TXTs_DEC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtdPlaneada.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsDecimais(sender, e)
    End Sub

    ''' <summary>
    ''' Closes without setting qtdPlaneada or dataPlaneado.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

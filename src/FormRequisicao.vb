''' <summary>
''' Dialog that takes an item code and quantity and lets the user link them to a document picked
''' from a lookup listing only that item's documents. Choosing a document fills its external number
''' and position and unticks the stock box, while clearing the choice empties them and ticks it
''' again. Confirm validates the quantity, copies the chosen values into the public fields and
''' closes with OK, so the caller should read those fields only after an OK result.
''' </summary>
Public Class FormRequisicao

    Private Artigo As String = String.Empty
    Public NUM_DOC As String = String.Empty
    Public NUM_EXTERNO As String = String.Empty
    Public POSICAO As Integer = 0
    Public QTD As Decimal = 0
    Public DATA_LIMITE As Date? = Nothing
    Public STOCK As Boolean = False

    Public Sub New(Artigo As String, Qtd As Decimal)
        InitializeComponent()
        Me.Artigo = Artigo
        Me.QTD = Qtd
    End Sub

#Region "Métodos"

    ''' <summary>
    ''' Used when no document is chosen, so the stock box is ticked exactly when no document is
    ''' linked.
    ''' </summary>
    Private Sub LimparDadosDocumento()
        txtNumExt.EditValue = Nothing
        txtPosicao.EditValue = Nothing
        chkStock.Checked = True
    End Sub

    Private Sub CarregarDadosDocumento(Numdoc As String)

        If String.IsNullOrWhiteSpace(Numdoc) Then
            LimparDadosDocumento()
            Return
        End If

        ' The row is read from the lookup's current selection rather than looked up by Numdoc.
        Dim objRow As DataRowView = glueDocumentos.GetSelectedDataRow

        txtNumExt.EditValue = objRow("Nº Externo")
        txtPosicao.EditValue = objRow("Posição")
        chkStock.Checked = False

    End Sub

    ''' <summary>
    ''' Editors are filled on Shown, after the constructor has stored the values.
    ''' </summary>
    Private Sub FormRequisicao_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        txtArtigo.EditValue = Artigo
        txtQtd.EditValue = QTD
    End Sub

    Private Sub glueDocumentos_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueDocumentos.QueryPopUp
        ' The list is rebuilt on every popup open, so it reflects the current data for this item.
        glueDocumentos.Properties.DataSource = Class_SolretorEncomendaCliente.GetEncomendasView(Artigo)
        TratarGlue(glueDocumentos, "Nº Posição", "Nº Posição", New Dictionary(Of String, String) From {{"Nº Posição", "Nº - Posição"}, {"Inativo", "Inativo"}})
        gluevDocumentos.ActiveFilterString = "[Inativo] = False"
    End Sub

    Private Sub glueDocumentos_EditValueChanged(sender As Object, e As EventArgs) Handles glueDocumentos.EditValueChanged
        Dim Numdoc As String = CStr(glueDocumentos.EditValue)
        CarregarDadosDocumento(Numdoc)
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' On an invalid quantity the dialog stays open and no later field is assigned.
    ''' </summary>
    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        NUM_DOC = CStr(glueDocumentos.EditValue)
        NUM_EXTERNO = txtNumExt.Text
        POSICAO = If(String.IsNullOrWhiteSpace(txtPosicao.Text), 0, txtPosicao.Text)
        ' Both '.' and ',' are mapped to SeparadorDecimal so either typed separator parses; with
        ' ',' as separator, "1.5" and "1,5" both become "1,5".
        Dim QtdTexto As String = txtQtd.Text.Replace(".", SeparadorDecimal).Replace(",", SeparadorDecimal)
        If IsNumeric(QtdTexto) Then QTD = CDec(QtdTexto)

        If Not IsNumeric(QtdTexto) OrElse QTD < 0 Then
            MsgBox("Qtd. não válida.", MsgBoxStyle.Exclamation, "CYBEZO")
            txtQtd.Focus()
            Exit Sub
        End If

        DATA_LIMITE = dtpDataLimite.EditValue
        STOCK = chkStock.Checked

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub glueDocumentos_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles glueDocumentos.ButtonClick
        ' Button 0 clears the selection, which raises EditValueChanged and resets the dependent
        ' fields.
        If e.Button.Index = 0 Then
            glueDocumentos.EditValue = Nothing
        End If
    End Sub

#End Region

#Region "Validar e Caixas decimais e inteiras"
    Private Sub txtQtd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtQtd.KeyPress
        validaTextBoxsDecimais(sender, e)
    End Sub
#End Region

    Private Sub glueDocumentos_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles glueDocumentos.EditValueChanging

        Dim Glue As DevExpress.XtraEditors.GridLookUpEdit = sender
        ' Only user edits are checked, so code clearing the value to Nothing passes through.
        If Not Glue.ContainsFocus OrElse e.NewValue Is Nothing Then Exit Sub

        Dim dr As DataRowView = Glue.Properties.GetRowByKeyValue(e.NewValue)

        ' Works alongside the popup filter by cancelling an inactive key before it is committed.
        If CBool(dr("Inativo")) Then
            MsgBox("Não é possível selecionar valor inativo.", MsgBoxStyle.Exclamation, "CYBEZO")
            e.Cancel = True
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class

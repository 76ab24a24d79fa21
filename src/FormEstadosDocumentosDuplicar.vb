''' <summary>
''' A dialog that copies every state of one document type (the code given to the constructor) onto
''' another type that the user picks in a lookup. On load it sets the title and starts a background
''' worker that fetches the error texts. The lookup is refilled each time it opens and leaves out
''' the source type. On confirm, gravar saves one state at a time. After the form closes, the caller
''' reads result and newCodigo.
''' </summary>
Public Class FormEstadosDocumentosDuplicar

#Region "Propriedades"

    ''' <summary>
    ''' Source type code. It is shown in the title, left out of the lookup, and used as the type
    ''' whose states are read in gravar.
    ''' </summary>
    Private oldCodigo As String = String.Empty

    ''' <summary>
    ''' Stays Cancel unless gravar succeeds, so closing by any other path reports Cancel.
    ''' </summary>
    Public result As System.Windows.Forms.DialogResult = DialogResult.Cancel
    Public newCodigo As String = String.Empty

    ''' <summary>
    ''' Mensagens de Erro
    ''' </summary>
    Private msg_preencha_novo_codigo As String = String.Empty
    Private msg_cod_invalido As String = String.Empty
    ''' <summary>
    ''' These texts stay empty until bwDicionario_DoWork assigns them, so a message shown earlier
    ''' appears blank.
    ''' </summary>
    Private msg_erro_carregar_lista_tipo_doc As String = String.Empty

#End Region

#Region "Construtor"

    Public Sub New(ByVal codigo As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.oldCodigo = codigo

    End Sub

#End Region

#Region "Métodos Privados"

    Private Sub InicializarGluevTiposDoc()

        gluevTiposDocumento.Columns.Clear()

        Dim colCodigo As DevExpress.XtraGrid.Columns.GridColumn = gluevTiposDocumento.Columns.AddField("Codigo")
        colCodigo.Caption = "Código"
        colCodigo.VisibleIndex = 0

        Dim colDescricao As DevExpress.XtraGrid.Columns.GridColumn = gluevTiposDocumento.Columns.AddField("Descricao")
        colDescricao.Caption = "Descrição"
        colDescricao.VisibleIndex = 1

    End Sub

    ''' <summary>
    ''' If the load fails, list is still the empty list made above, so the lookup opens empty
    ''' instead of failing.
    ''' </summary>
    Private Sub CarregarTiposDoc()

        InicializarGluevTiposDoc()

        Dim list As New List(Of Class_SolretorTiposDocumento)

        ' A load failure is reported and leaves the lookup empty.
        Try
            list = Class_SolretorTiposDocumento.GetLista(False, -1, False)
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical + vbOKOnly, "CYBEZO")
        End Try

        ' Only the first item matching oldCodigo is removed. Exit For must follow Remove, because
        ' the next step of the enumeration would throw once the list has changed.
        For Each item As Class_SolretorTiposDocumento In list
            If item.Codigo = Me.oldCodigo Then
                list.Remove(item)
                Exit For
            End If
        Next

        'Preencher o lookup tipos de documento com o método criado
        glueTiposDocumentos.Properties.DataSource = New BindingSource(list, Nothing)
        glueTiposDocumentos.Properties.DisplayMember = "Descricao"
        glueTiposDocumentos.Properties.ValueMember = "Codigo"
        gluevTiposDocumento.BestFitColumns()

    End Sub

#End Region

#Region "Métodos Privados"

    Private Sub FormProdutoDuplicar_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblTitle.Text = "Duplicação de Estados do Tipo Documento" & vbNewLine & "(" & Me.oldCodigo & ")"
        bwDicionario.RunWorkerAsync()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click

        If String.IsNullOrWhiteSpace(CStr(Me.glueTiposDocumentos.EditValue)) Then
            MsgBox(Me.msg_preencha_novo_codigo, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        If Not Me.gravar() Then Exit Sub

        Me.result = DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' Returns True only when the source type has states and every save succeeds. Saves made before
    ''' a failure are not undone.
    ''' </summary>
    Private Function gravar() As Boolean

        Dim finalResult As Boolean = False

        Try
            Me.newCodigo = CStr(Me.glueTiposDocumentos.EditValue)
            If String.IsNullOrWhiteSpace(Me.newCodigo) Then Throw New Exception("Código vazio.")
        Catch ex As Exception
            Dim msg As String = Me.msg_cod_invalido.Replace("[MESSAGE]", ex.Message)
            MsgBox(msg, vbExclamation + vbOKOnly, "CYBEZO")
            Return finalResult
        End Try

        'Carrega Estados do tipo documento que estamos duplicar
        Dim lstOld As List(Of Class_SolretorTiposDocumentos_Estados) = Class_SolretorTiposDocumentos_Estados.GetLista(oldCodigo, False)

        'Carrega Estados do tipo documento de destino
        Dim lstNew As List(Of Class_SolretorTiposDocumentos_Estados) = Class_SolretorTiposDocumentos_Estados.GetLista(newCodigo, False)

        If lstOld.Count > 0 Then
            finalResult = True
            ' A destination state with the same Descricao passes its Id on, and otherwise Id is 0.
            ' For example, a source state "Aberto" with Id 7 takes Id 12 when the destination
            ' already has "Aberto" with Id 12.
            For Each estado As Class_SolretorTiposDocumentos_Estados In lstOld
                estado.Id = 0
                For Each _new As Class_SolretorTiposDocumentos_Estados In lstNew
                    If estado.Descricao = _new.Descricao Then
                        estado.Id = _new.Id
                        Exit For
                    End If
                Next
                estado.Tipo_Documento = newCodigo
                estado.Registo_user = Class_SolretorGlobais.GlobalUtilizador
                ' The loop stops at the first failed save, so states after it are not copied.
                If Not estado.grava() Then
                    MsgBox(estado.message, vbCritical + vbOKOnly, "CYBEZO")
                    finalResult = False
                    Exit For
                End If
            Next
        Else
            ' The source code is appended to the text, and a source type with no states counts as
            ' a failure.
            MsgBox(Me.msg_erro_carregar_lista_tipo_doc & Me.oldCodigo, vbExclamation + vbOKOnly, "CYBEZO")
            finalResult = False
        End If

        Return finalResult

    End Function

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.result = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Running CarregarTiposDoc on every popup rebuilds the columns and reloads the list from
    ''' GetLista each time.
    ''' </summary>
    Private Sub glueTiposDocumentos_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueTiposDocumentos.QueryPopUp
        CarregarTiposDoc()
    End Sub

    ''' <summary>
    ''' This runs on the worker thread and only fills the three message fields.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim frmName As String = Me.Name
        Me.msg_preencha_novo_codigo = PELVETOR.Class_SolretorDicionario.UpdateText(frmName, "msg_preencha_novo_codigo")
        Me.msg_cod_invalido = Class_SolretorDicionario.UpdateText(frmName, "msg_cod_invalido")
        Me.msg_erro_carregar_lista_tipo_doc = Class_SolretorDicionario.UpdateText(frmName, "msg_erro_carregar_lista_tipo_doc")
    End Sub
#End Region

    ''' <summary>
    ''' Closes without setting result, so the caller sees Cancel.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class

' Event handlers for a document-type editing form, centred on its grid lookup editors for document
' states and the entity. Each time a state lookup opens, and each time the abbreviation text
' changes, the state list is reloaded from Class_SolretorTiposDocumentos_Estados for the
' abbreviation typed in txtAbreviatura. The lookups share one setup through
' Class_SolretorGlobais.TratarGlue. Other handlers focus the grid row given by codigo_inicial when
' data arrives, load message texts on a background worker, and enable or reset option checkboxes
' according to the chosen availability.
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub glues_Popup(sender As GridLookUpEdit, e As EventArgs) Handles glueEstadoInicial.Popup, glueEstadoCancelado.Popup, glueEstadoFechado.Popup, glueEstadoRecParc.Popup, glueEstadoRecTot.Popup, glueEstadoExpTot.Popup, glueEstadoExpParc.Popup, glueEntidade.Popup

        ' Moves focus to the auto-filter row, on the column named by DisplayMember, and opens its
        ' editor. Typing right after the popup opens then filters the list instead of moving
        ' between rows.
        With sender
            CType(.Properties.View, GridView).FocusedRowHandle = GridControl.AutoFilterRowHandle
            CType(.Properties.View, GridView).FocusedColumn = CType(.Properties.View, GridView).Columns(.Properties.DisplayMember)
            .Properties.View.ShowEditor()
        End With

    End Sub
    Private Sub glues_Properties_ButtonClick(sender As Object, e As Controls.ButtonPressedEventArgs) Handles glueEstadoInicial.ButtonClick, glueEstadoCancelado.ButtonClick, glueEstadoFechado.ButtonClick, glueEstadoRecParc.ButtonClick, glueEstadoRecTot.ButtonClick, glueEstadoInterrompido.ButtonClick, glueEstadoEmProducao.ButtonClick, glueEstadoPlaneado.ButtonClick, glueEstadoExpTot.ButtonClick, glueEstadoExpParc.ButtonClick, glueEntidade.ButtonClick

        ' Acts only on the first button in the editor's button collection. The popup is closed
        ' before EditValue is set to Nothing. The sender is late-bound, so any other sender type
        ' fails at run time.
        If e.Button.Index = 0 Then
            sender.ClosePopup()
            sender.EditValue = Nothing
        End If

    End Sub

    Private Sub glues_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueEstadoInicial.QueryPopUp, glueEstadoCancelado.QueryPopUp, glueEstadoFechado.QueryPopUp, glueEstadoRecParc.QueryPopUp, glueEstadoRecTot.QueryPopUp, glueEstadoInterrompido.QueryPopUp, glueEstadoEmProducao.QueryPopUp, glueEstadoPlaneado.QueryPopUp, glueEstadoExpTot.QueryPopUp, glueEstadoExpParc.QueryPopUp
        Dim glue = CType(sender, GridLookUpEdit)
        ' Rebinds the list on every open, so it always matches the current abbreviation. The False
        ' argument is passed to GetLista as it stands.
        glue.Properties.DataSource = Class_SolretorTiposDocumentos_Estados.GetLista(txtAbreviatura.Text, False)
        ' Shows Descricao and stores Id. The dictionary gives the caption for each grid column.
        Class_SolretorGlobais.TratarGlue(glue, "Descricao", "Id", New Dictionary(Of String, String) From {{"Id", "ID"}, {"Descricao", "Descição"}, {"Ativo", "Ativo"}})
    End Sub

    Private Sub FormTiposDocumento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposes the form as soon as closing starts.
        Dispose()
    End Sub

    Private Sub FormTiposDocumento_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Maximizes only after the form is first shown, and only when abrir_form_maximizado is
        ' set.
        If abrir_form_maximizado = True Then
            WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            ' Searches col_abreviatura for the requested code. LocateByValue returns an invalid
            ' handle when the code is absent.
            Dim rowHandle As Integer = GridView1.LocateByValue("col_abreviatura", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                ' podeMudarSelecao is set before the focus changes, so the focus change that
                ' follows is allowed to take place.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                ' The code is cleared only after its row is found. While the row is missing, every
                ' later data source change tries again.
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        ' The form's Name is the key under which each message text is looked up.
        Dim f As String = Me.Name

        ' Runs on the BackgroundWorker thread. Each msg_ field is replaced with the text that
        ' UpdateText returns for its key.
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(f, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(f, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(f, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(f, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(f, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(f, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(f, "msg_cod_n_valido")
        msg_entidade_n_valida = Class_SolretorDicionario.UpdateText(f, "msg_entidade_n_valida")
        msg_selec_disponibilidade = Class_SolretorDicionario.UpdateText(f, "msg_selec_disponibilidade")
        msg_n_possivel_alterar = Class_SolretorDicionario.UpdateText(f, "msg_n_possivel_alterar")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(f, "msg_exist_item_c_mesmo_codigo")
        msg_exist_tipo_doc_default = Class_SolretorDicionario.UpdateText(f, "msg_exist_tipo_doc_default")
        msg_exist_tipo_doc_default_ofom = Class_SolretorDicionario.UpdateText(f, "msg_exist_tipo_doc_default_ofom")

    End Sub

    Private Sub rgDisponibilidade_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgDisponibilidade.SelectedIndexChanged
        ' Only value 4 allows the two OFOM default boxes. Any other value disables them and also
        ' unchecks them, so no hidden default stays set.
        If rgDisponibilidade.EditValue = 4 Then
            chkDefaultIndepOFOM.Enabled = True
            chkDefaultDepOFOM.Enabled = True
        Else
            chkDefaultIndepOFOM.Enabled = False
            chkDefaultIndepOFOM.Checked = False
            chkDefaultDepOFOM.Enabled = False
            chkDefaultDepOFOM.Checked = False
        End If
        ' Example: choosing 5 enables chkPermiteCriacaoOF and checks chkDispPlanFabrico. The OFOM
        ' boxes are disabled and cleared by the block above, and the ERP box is cleared by the
        ' block below.
        If rgDisponibilidade.EditValue = 5 Then
            chkPermiteCriacaoOF.Enabled = True
            chkDispPlanFabrico.Checked = True
            chkDispPlanFabrico.Enabled = True
        Else
            chkPermiteCriacaoOF.Enabled = False
            chkPermiteCriacaoOF.Checked = False
            chkDispPlanFabrico.Enabled = False
            chkDispPlanFabrico.Checked = False
        End If
        ' With value 2 the ERP-without-check box is enabled but still unchecked, so the user must
        ' tick it on purpose.
        If rgDisponibilidade.EditValue = 2 Then
            chkPermiteGravarERPSemConferir.Enabled = True
            chkPermiteGravarERPSemConferir.Checked = False
        Else
            chkPermiteGravarERPSemConferir.Enabled = False
            chkPermiteGravarERPSemConferir.Checked = False
        End If
    End Sub

    Private Sub txtAbreviatura_TextChanged(sender As Object, e As EventArgs) Handles txtAbreviatura.TextChanged
        ' These ten state lookups are rebound, which does not include glueEntidade.
        Dim lista = New List(Of Control) From {glueEstadoInicial, glueEstadoCancelado, glueEstadoFechado, glueEstadoRecParc, glueEstadoRecTot, glueEstadoExpParc, glueEstadoExpTot, glueEstadoPlaneado, glueEstadoEmProducao, glueEstadoInterrompido}
        For Each glue As GridLookUpEdit In lista
            ' GetLista is called once per editor, so one keystroke makes ten lookups.
            glue.Properties.DataSource = Class_SolretorTiposDocumentos_Estados.GetLista(txtAbreviatura.Text, False)
            Class_SolretorGlobais.TratarGlue(glue, "Descricao", "Id", New Dictionary(Of String, String) From {{"Id", "ID"}, {"Descricao", "Descição"}, {"Ativo", "Ativo"}})
        Next
    End Sub

End Class

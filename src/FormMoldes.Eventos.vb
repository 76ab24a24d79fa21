' Event handlers for the molds form. The robot-hand grid gets a row context menu whose delete item
' is disabled for rows already flagged as deleted. Link labels open the robot-hand and cavity
' forms in the same MDI parent. Each time the main grid's data source changes, it tries to focus
' the row whose code matches codigo_inicial, and clears that value once a match is found. A
' background worker loads the form's message texts from the dictionary by form name into the msg_
' fields, and key-press handlers filter the numeric and decimal text boxes.
Partial Public Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub gc_gvMaosRobot_PopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles gc_gvMaosRobot.PopupMenuShowing

        ' Only row menus get the extra items; column, footer and other menu types keep what the
        ' grid builds.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' Create menu items.

            'MENU DA CELULA
            Dim menuMR As New DevExpress.Utils.Menu.DXMenuHeaderItem
            With menuMR
                ' The header's caption is the col_mao_robot value of the focused row, so the menu
                ' shows which robot hand it acts on.
                .Caption = CStr(gc_gvMaosRobot.GetRowCellValue(view.FocusedRowHandle, "col_mao_robot"))
            End With

            ' Clicking runs MenuContextoMR_Eliminar, and BeginGroup draws a separator between the
            ' header and this item.
            Dim itemEliminarLinhaMR As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContextoMR_Eliminar))
            itemEliminarLinhaMR.BeginGroup = True

            ' A row whose col_eliminado converts to True still shows the item, but disabled, so it
            ' cannot be deleted twice.
            If CBool(gc_gvMaosRobot.GetRowCellValue(view.FocusedRowHandle, "col_eliminado")) Then
                itemEliminarLinhaMR.Enabled = False
            End If

            ' Customize the menu.
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(menuMR)
            ' The header is added before the delete item, so it appears above it in the menu.
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(itemEliminarLinhaMR)
        End If
    End Sub

    Private Sub lblMaoRobot_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMaoRobot.LinkClicked
        ' Setting MdiParent to this form's own parent opens the new form as a sibling child window
        ' in the same main window.
        With New FormMaosRobot(False)
            .MdiParent = MdiParent
            .Show()
            .BringToFront()
        End With
    End Sub

    Private Sub lblCavidades_Click(sender As Object, e As EventArgs) Handles lblCavidades.Click
        With New FormCavidades(False)
            .MdiParent = MdiParent
            .Show()
            .BringToFront()
        End With
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' Skipped while codigo_inicial is empty or whitespace, so only a pending initial code
        ' moves the focus.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            'Localiza o artigo
            Dim rowHandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)

            ' LocateByValue gives an invalid handle when no row has that code; codigo_inicial is
            ' then kept and retried on the next data source change.
            If GridView1.IsValidRowHandle(rowHandle) Then
                ' The podeMudarSelecao flag is raised before the focused row changes, so the
                ' change happens with it already set.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)

                ' Clearing the code makes the repositioning happen only once, on the first load
                ' that contains the row.
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    Private Sub FormMoldes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        ' The form's Name is read once and used as the lookup group for every text key below.
        Dim nome_form As String = Name

        ' This runs on the worker thread, and each call fills one msg_ field that the form's
        ' messages use later.
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(nome_form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(nome_form, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(nome_form, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(nome_form, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(nome_form, "msg_eliminar_item")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(nome_form, "msg_selec_linha")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(nome_form, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(nome_form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(nome_form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(nome_form, "msg_alterar_linha_ID")

        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(nome_form, "msg_descricao_n_valida")
        msg_num_ciclos_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_num_ciclos_n_valido")
        msg_tempo_ciclo_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_tempo_ciclo_n_valido")
        msg_peso_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_peso_n_valido")
        msg_peso_jito_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_peso_jito_n_valido")
        msg_num_cavidades_n_valido = Class_SolretorDicionario.UpdateText(nome_form, "msg_num_cavidades_n_valido")

        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(nome_form, "msg_exist_item_c_mesmo_codigo")

        msg_maoRobot_inativa_ativar = Class_SolretorDicionario.UpdateText(nome_form, "msg_maoRobot_inativa_ativar")
        msg_sem_perm_alterar_eliminar = Class_SolretorDicionario.UpdateText(nome_form, "msg_sem_perm_alterar_eliminar")

        msg_n_det_mao_robot = Class_SolretorDicionario.UpdateText(nome_form, "msg_n_det_mao_robot")
        msg_mao_robot_ja_eliminada = Class_SolretorDicionario.UpdateText(nome_form, "msg_mao_robot_ja_eliminada")
        msg_eliminar_mao_robot = Class_SolretorDicionario.UpdateText(nome_form, "msg_eliminar_mao_robot")
        msg_ja_e_maoRobot_molde = Class_SolretorDicionario.UpdateText(nome_form, "msg_ja_e_maoRobot_molde")
    End Sub

    Private Sub TXTs_DECIMAL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTempoCiclo.KeyPress, txtPesoJito.KeyPress, txtPesoMolde.KeyPress
        ' validaTextBoxsDecimais returns True for a key to reject, and setting Handled then stops
        ' that character from reaching the box.
        e.Handled = Class_SolretorGlobais.validaTextBoxsDecimais(sender, e)
    End Sub

    Private Sub TXTs_NUM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCavidades.KeyPress, txtCiclos.KeyPress, txtArtigo.KeyPress, txtRefCliente.KeyPress
        ' The article and client-reference boxes share this numeric filter with the cavity and
        ' cycle boxes.
        e.Handled = Class_SolretorGlobais.validaTextBoxsNumeric(sender, e)
    End Sub
End Class

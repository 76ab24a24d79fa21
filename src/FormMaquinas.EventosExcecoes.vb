' Handles the events of a machine form: adding and soft-deleting exception rows in an exceptions
' grid, lookup popups, keypress filtering, a background load of translated texts, and deleting the
' focused machine. Exceptions are picked in a grid lookup and appended to the exceptions grid's
' data table. The "eliminado" column acts as a soft-delete flag. It drives the strikeout row
' style, which context-menu action is offered, and whether adding a code again restores the row or
' warns. bwDicionario fills the caption and message fields that handlers such as
' btnAddExcecao_Click later show, so those texts depend on the worker having run.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Imports System.Globalization.CultureInfo

Partial Public Class FormMaquinas
    Inherits DevExpress.XtraEditors.XtraForm

    'dicionario

    'armazens

    'horarios

    'excecoes

    Private Sub btnAddExcecao_Click(sender As Object, e As EventArgs) Handles btnAddExcecao.Click
        ' Nothing is selected in the lookup; EditValueChanged also keeps the add button disabled
        ' in this state.
        If String.IsNullOrWhiteSpace(glueExcecoes.EditValue) Then Exit Sub

        Dim excecao As New Class_SolretorExcecao
        ' The loaded exception's Codigo is the key used below to detect a duplicate row in the
        ' grid.
        excecao.Find(glueExcecoes.EditValue)

        ' A matching code never produces a second row. A soft-deleted match has its flag cleared,
        ' which restores it. An active match only shows the "already associated" message.
        For i = 0 To gc_gvExcecoes.DataRowCount - 1
            Dim _codigo_gc As String = gc_gvExcecoes.GetRowCellValue(i, "col_excecoes_codigo")
            Dim eliminado As Boolean = gc_gvExcecoes.GetRowCellValue(i, "col_excecoes_eliminado")
            If _codigo_gc = excecao.Codigo Then
                If eliminado Then
                    gc_gvExcecoes.SetRowCellValue(i, "col_excecoes_eliminado", False)
                    ' Forces a redraw so RowStyle drops the strikeout from the restored row.
                    gc_gvExcecoes.LayoutChanged()
                Else
                    ' Every [CODIGO] token in the translated text is replaced by the code, e.g.
                    ' code "EX1" replaces each token with "EX1".
                    Dim msg As String = msg_excecao_ja_associada_maquina.Replace("[CODIGO]", excecao.Codigo)
                    MsgBox(msg, MsgBoxStyle.Information, "CYBEZO")
                End If

                Exit Sub
            End If
        Next


        ' A newly added row starts as not deleted and active.
        Dim eliminado_linha_gc As Boolean = False
        Dim ativo As Boolean = True

        ' The grid's table is created lazily on the first add, because the Rows.Add call below
        ' needs a data source exposing Rows.
        If gcExcecoes.DataSource Is Nothing Then
            InicializarGridExcecoes()
        End If

        ' Values are positional and must follow the column order of the table built by
        ' InicializarGridExcecoes: code, description, start, end, current time, current user,
        ' deleted flag, active flag.
        gcExcecoes.DataSource.Rows.Add(excecao.Codigo, excecao.Descricao, excecao.DataInicio, excecao.DataFim, Date.Now(), Class_SolretorGlobais.GlobalUtilizador, eliminado_linha_gc, ativo)

        ' Clearing the lookup raises EditValueChanged, which disables the add button until another
        ' exception is chosen.
        glueExcecoes.EditValue = Nothing
    End Sub

    Private Sub glueExcecoes_QueryPopUp(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles glueExcecoes.QueryPopUp
        ' Reloads the lookup list every time before it opens, so it reflects the current data.
        CarregarGluevExcecoes()
    End Sub

    Private Sub glueExcecoes_EditValueChanged(sender As Object, e As EventArgs) Handles glueExcecoes.EditValueChanged
        If String.IsNullOrWhiteSpace(glueExcecoes.EditValue) Then
            btnAddExcecao.Enabled = False
        Else
            btnAddExcecao.Enabled = True
        End If
    End Sub

    Private Sub glueExcecoes_Popup(sender As Object, e As EventArgs) Handles glueExcecoes.Popup
        ' On opening, focus moves to the auto-filter row in the display-member column and its
        ' editor opens, so typing filters the list at once.
        Dim lookUpEdit As DevExpress.XtraEditors.GridLookUpEdit = DirectCast(sender, DevExpress.XtraEditors.GridLookUpEdit)
        Dim gridLookView As DevExpress.XtraGrid.Views.Grid.GridView = lookUpEdit.Properties.View
        gridLookView.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        ' sender is used late-bound here to read Properties.DisplayMember.
        gridLookView.FocusedColumn = gridLookView.Columns.Item(sender.Properties.DisplayMember)
        gridLookView.ShowEditor()
    End Sub

    Private Sub gc_gvExcecoes_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles gc_gvExcecoes.RowStyle
        ' The auto-filter row and invalid handles hold no data row, so they keep the default
        ' style.
        If Not gc_gvExcecoes.IsValidRowHandle(e.RowHandle) Then Exit Sub
        If e.RowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then Exit Sub

        Dim eliminado_linha As Boolean = gc_gvExcecoes.GetRowCellValue(e.RowHandle, "col_excecoes_eliminado")
        If eliminado_linha Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = Drawing.FontStyle.Strikeout
            ' HighPriority lets this grey strikeout override other appearances applied to the row,
            ' such as focus styling.
            e.HighPriority = True
        End If
    End Sub

    Private Sub gc_gvExcecoes_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvExcecoes.PopupMenuShowing
        ' A menu is built only for real data rows; invalid handles and the auto-filter row cancel
        ' the menu via e.Allow.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, GridView)
            If Not gridView.IsValidRowHandle(e.HitInfo.RowHandle) Then
                e.Allow = False
                Exit Sub
            End If

            If e.HitInfo.RowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle Then
                e.Allow = False
                Exit Sub
            End If

            ' Code, description and flag are read from the focused row, not from
            ' e.HitInfo.RowHandle.
            Dim codigo As String = gridView.GetRowCellValue(gridView.FocusedRowHandle, gridView.Columns("col_excecoes_codigo"))
            Dim descricao As String = gridView.GetRowCellValue(gridView.FocusedRowHandle, gridView.Columns("col_excecoes_descricao"))
            Dim eliminado As Boolean = gridView.GetRowCellValue(gridView.FocusedRowHandle, gridView.Columns("col_excecoes_eliminado"))

            Dim caption As New DXMenuHeaderItem
            caption.Caption = codigo & " - " & descricao

            Dim menu_eliminar As New DXMenuItem("Eliminar linha", Sub() EliminarExcecao())
            menu_eliminar.BeginGroup = True
            Dim menu_reativar As New DXMenuItem("Reativar linha", Sub() AtivarExcecao())
            ' Exactly one action is usable. An active row gets an enabled "Eliminar" and a hidden
            ' "Reativar". A deleted row gets a disabled "Eliminar" and a visible "Reativar".
            menu_eliminar.Enabled = Not eliminado
            menu_reativar.Visible = eliminado

            e.Menu.Items.Add(caption)
            e.Menu.Items.Add(menu_eliminar)
            e.Menu.Items.Add(menu_reativar)
        End If
    End Sub

    Private Sub lblHorario_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblHorario.LinkClicked
        ' Opens the schedules form non-modally for the schedule currently selected in
        ' glueHorarios.
        Dim form As New FormHorarios(False, glueHorarios.EditValue, False)
        form.Show()
    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker thread. Each field is filled by a dictionary lookup using this
    ''' form's name and a key string. The key normally matches the field name.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim formName As String = Me.Name

        col_armazens_codigo = Class_SolretorDicionario.UpdateText(formName, "col_armazens_codigo")
        col_armazens_descricao = Class_SolretorDicionario.UpdateText(formName, "col_armazens_descricao")
        col_horarios_codigo = Class_SolretorDicionario.UpdateText(formName, "col_horarios_codigo")
        col_horarios_descricao = Class_SolretorDicionario.UpdateText(formName, "col_horarios_descricao")
        col_excecoes_codigo = Class_SolretorDicionario.UpdateText(formName, "col_excecoes_codigo")
        col_excecoes_descricao = Class_SolretorDicionario.UpdateText(formName, "col_excecoes_descricao")
        col_excecoes_inicio = Class_SolretorDicionario.UpdateText(formName, "col_excecoes_inicio")
        col_excecoes_fim = Class_SolretorDicionario.UpdateText(formName, "col_excecoes_fim")

        col_horas_media_mensal = Class_SolretorDicionario.UpdateText(formName, "col_horas_media_mensal")
        col_custo_hora = Class_SolretorDicionario.UpdateText(formName, "col_custo_hora")
        col_custo_inicial = Class_SolretorDicionario.UpdateText(formName, "col_custo_inicial")
        col_marca = Class_SolretorDicionario.UpdateText(formName, "col_marca")
        col_modelo = Class_SolretorDicionario.UpdateText(formName, "col_modelo")
        col_curso = Class_SolretorDicionario.UpdateText(formName, "col_curso")
        col_obs = Class_SolretorDicionario.UpdateText(formName, "col_obs")
        col_empresa = Class_SolretorDicionario.UpdateText(formName, "col_empresa")

        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_eliminar")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(formName, "msg_eliminar_item")
        msg_sem_perm_alterar_eliminar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_alterar_eliminar")
        msg_horario_ja_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_horario_ja_eliminado")
        msg_eliminar_horario = Class_SolretorDicionario.UpdateText(formName, "msg_eliminar_horario")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(formName, "msg_selec_linha")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_alterar")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_criar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(formName, "msg_alterar_linha_ID")

        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(formName, "msg_descricao_n_valida")
        msg_selec_tipo = Class_SolretorDicionario.UpdateText(formName, "msg_selec_tipo")
        msg_invalid_tonelagem = Class_SolretorDicionario.UpdateText(formName, "msg_invalid_tonelagem")
        msg_selec_horario_valido = Class_SolretorDicionario.UpdateText(formName, "msg_selec_horario_valido")
        msg_selec_data_valida = Class_SolretorDicionario.UpdateText(formName, "msg_selec_data_valida")
        msg_ja_existe_horario_em_vigor = Class_SolretorDicionario.UpdateText(formName, "msg_ja_existe _horario_em_vigor")
        msg_horario_ja_atribuido = Class_SolretorDicionario.UpdateText(formName, "msg_horario_ja_atribuido")
        msg_excecao_ja_associada_maquina = Class_SolretorDicionario.UpdateText(formName, "msg_excecao_ja_associada_maquina")
        msg_horas_media_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_horas_media_n_valido")
        msg_custo_hora_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_custo_hora_n_valido")
        msg_custo_inicial_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_custo_inicial_n_valido")
    End Sub

    ''' <summary>
    ''' Decimal-valued boxes share one filter; when the helper returns True, the key is marked
    ''' handled and never reaches the box.
    ''' </summary>
    Private Sub TXTs_DEC_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTonelagem.KeyPress, txtCustoInicial.KeyPress, txtCustoHora.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsDecimais(sender, e)
    End Sub

    ''' <summary>
    ''' Whole-number boxes use the numeric filter in the same way.
    ''' </summary>
    Private Sub TXTs_NUM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtHoraMediaMensal.KeyPress, txtOrdem.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsNumeric(sender, e)
    End Sub

    Private Sub glueLocalizacoes_QueryPopUp(sender As Object, e As CancelEventArgs) Handles glueLocalizacoes.QueryPopUp
        ' Reloads the locations list on every open, like the exceptions lookup.
        CarregarGluevLocalizacoes()
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        ' A negative handle means there is no data row to delete, such as no focus or the filter
        ' row.
        If GridView1.FocusedRowHandle < 0 Then Exit Sub

        Dim idLista As Integer = GridView1.GetFocusedRowCellValue("col_id")
        Dim maquina As New Class_SolretorMaquina
        maquina.Id = idLista
        maquina.Codigo = GridView1.GetFocusedRowCellValue("col_codigo")
        ' elimina reports success as a Boolean. On success the list is reloaded. On failure the
        ' object's message is shown and the grid is left unchanged.
        If maquina.elimina() Then
            AtualizarGrelha()
        Else
            MsgBox(maquina.message, MsgBoxStyle.OkOnly, "CYBEZO")
        End If
    End Sub

End Class

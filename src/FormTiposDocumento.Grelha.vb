' Drives the grid side of the document-types form. It loads the list from
' Class_SolretorTiposDocumento.GetView into a DevExpress grid, keeps the detail editors in step
' with the focused row, and applies the user's profile levels and create, alter and delete flags
' to the controls. Deletion is soft and runs from the row context menu through
' MenuContexto_Eliminar and EliminarLinha, which marks the row with an UPDATE and reloads the
' grid. Focus moves between rows only through podeMudarSelecao, which MouseDown sets and
' BeforeLeaveRow reads.
Imports System.Data.SqlClient
Imports PELVETOR.Class_SolretorGlobais
Imports PELVETOR.Class_SolretorDicionario
Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Passes the criar, alterar and eliminar fields to GetFormPermissions, and reads them further
    ''' down to enable the action buttons. Each control gets a required level from GetNivel, keyed
    ''' by form name and control name, and is hidden when the user's level is lower.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        ' Obter permissões
        GetFormPermissions(GlobalIdPerfil, form, criar, alterar, eliminar)

        ' Confirmar que tem permissões de visualizar antes de mostrar o ecran
        Dim nivel_utilizador As Integer
        ' Worked example: with a user level of 3, a control whose GetNivel returns 5 is hidden,
        ' and one that returns 3 stays visible, because the test is a strict less-than.
        nivel_utilizador = GetNivelFormulario(GlobalIdPerfil, form)

        ' The 9 is overwritten by GetNivel on the next line, so it never takes part in a
        ' comparison.
        Dim nivel_form As Integer = 9
        nivel_form = GetNivel(form, lblTitle.Name)
        ' Hiding the title also hides the whole split container scc. The checks below still run
        ' and may change controls inside it.
        If nivel_utilizador < nivel_form Then
            Me.lblTitle.Visible = False
            Me.scc.Visible = False
        End If

        ' When the info group is above the user's level, the split container shows only Panel2,
        ' and none of the field checks in the Else branch run.
        nivel_form = GetNivel(form, Me.gbInfo.Name)
        If nivel_utilizador < nivel_form Then
            Me.scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            ' Each label is hidden together with its editor, so no editor is left without its
            ' caption.
            nivel_form = GetNivel(form, Me.lblId.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblId.Visible = False
                Me.txtId.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblAbreviatura.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblAbreviatura.Visible = False
                Me.txtAbreviatura.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblDescricao.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblDescricao.Visible = False
                Me.txtDescricao.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoInicial.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoInicial.Visible = False
                Me.glueEstadoInicial.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoCancelado.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoCancelado.Visible = False
                Me.glueEstadoCancelado.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoFechado.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoFechado.Visible = False
                Me.glueEstadoFechado.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoRecParc.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoRecParc.Visible = False
                Me.glueEstadoRecParc.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoRecTot.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoRecTot.Visible = False
                Me.glueEstadoRecTot.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoExpParc.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoExpParc.Visible = False
                Me.glueEstadoExpParc.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEstadoExpTot.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEstadoExpTot.Visible = False
                Me.glueEstadoExpTot.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblEntidade.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblEntidade.Visible = False
                Me.glueEntidade.Visible = False
            End If

            nivel_form = GetNivel(form, Me.lblDefault.Name)
            If nivel_utilizador < nivel_form Then
                Me.lblDefault.Visible = False
                Me.chkDefault.Visible = False
            End If

            ' Hiding the decimal-places group skips the checks on its four spin editors, because
            ' they are not visible anyway.
            nivel_form = GetNivel(form, Me.gbCasasDecimais.Name)
            If nivel_utilizador < nivel_form Then
                Me.gbCasasDecimais.Visible = False
            Else
                nivel_form = GetNivel(form, Me.lblCDValorLinha.Name)
                If nivel_utilizador < nivel_form Then
                    Me.lblCDValorLinha.Visible = False
                    Me.seCDValorLinha.Visible = False
                End If

                nivel_form = GetNivel(form, Me.lblCDValorTotal.Name)
                If nivel_utilizador < nivel_form Then
                    Me.lblCDValorTotal.Visible = False
                    Me.seCDValorTotal.Visible = False
                End If

                nivel_form = GetNivel(form, Me.lblCDQtd.Name)
                If nivel_utilizador < nivel_form Then
                    Me.lblCDQtd.Visible = False
                    Me.seCDQtd.Visible = False
                End If

                nivel_form = GetNivel(form, Me.lblCDPerc.Name)
                If nivel_utilizador < nivel_form Then
                    Me.lblCDPerc.Visible = False
                    Me.seCDPerc.Visible = False
                End If
            End If
            ' The availability group is checked whatever the decimal-places result was, but only
            ' when the info group itself is allowed.
            nivel_form = GetNivel(form, Me.gbDisponibilidade.Name)
            If nivel_utilizador < nivel_form Then
                Me.gbDisponibilidade.Visible = False
            End If
        End If

        ' From here on, a button above the user's level is hidden. Otherwise it stays visible and
        ' is enabled or disabled from the permission flags.
        nivel_form = GetNivel(form, Me.sbNovalinha.Name)
        If nivel_utilizador < nivel_form Then
            Me.sbNovalinha.Visible = False
        Else
            Me.sbNovalinha.Enabled = Me.criar
        End If

        nivel_form = GetNivel(form, Me.sbGravar.Name)
        If nivel_utilizador < nivel_form Then
            Me.sbGravar.Visible = False
        Else
            ' At load, Gravar needs both alterar and criar. DesbloquearControlos later enables it
            ' with either flag, so this state lasts only until the first focused-row change, new
            ' line or refresh.
            Me.sbGravar.Enabled = (Me.alterar AndAlso Me.criar)
        End If

        nivel_form = GetNivel(form, Me.sbEliminar.Name)
        If nivel_utilizador < nivel_form Then
            Me.sbEliminar.Visible = False
        Else
            Me.sbEliminar.Enabled = Me.eliminar
        End If

        ' Atualizar is only hidden or shown and is never disabled, so a reload is always possible
        ' while it is visible.
        nivel_form = GetNivel(form, Me.sbAtualizar.Name)
        If nivel_utilizador < nivel_form Then
            Me.sbAtualizar.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Clears the lookup first so that repeated loads do not add a second pair of codigo and nome
    ''' columns. The Contains filter condition lets the lookup's filter row match text anywhere in
    ''' the code or name.
    ''' </summary>
    Private Sub InicializarGluevEntidade()
        LimparGlueEntidade()

        Dim col0 As DevExpress.XtraGrid.Columns.GridColumn
        col0 = gluevEntidade.Columns.AddField("codigo")
        col0.Caption = "Código"
        col0.VisibleIndex = 0
        col0.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains

        Dim col1 As DevExpress.XtraGrid.Columns.GridColumn
        col1 = gluevEntidade.Columns.AddField("nome")
        col1.Caption = "Descrição"
        col1.VisibleIndex = 1
        col1.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
    End Sub

    ''' <summary>
    ''' Builds the columns before binding, then shows nome to the user while the editor's value is
    ''' codigo.
    ''' </summary>
    Private Sub CarregarGlueEntidade()
        InicializarGluevEntidade()
        Me.glueEntidade.Properties.DataSource = New BindingSource(Class_SolretorEntidade.GetLista, Nothing)
        Me.glueEntidade.Properties.DisplayMember = "nome"
        Me.glueEntidade.Properties.ValueMember = "codigo"
        gluevEntidade.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Detaches the data source before clearing the columns, so the view is never left bound with
    ''' no columns defined.
    ''' </summary>
    Private Sub LimparGlueEntidade()
        Me.glueEntidade.Properties.DataSource = Nothing
        gluevEntidade.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Rebinds the grid and then renames each column to its field name. The dictionary captions and
    ''' every Columns("col_...") lookup in this class depend on that naming.
    ''' </summary>
    Private Sub CarregarGrelha()
        ' Carrega dados
        Me.GridControl1.DataSource = Class_SolretorTiposDocumento.GetView()
        ' Dicionário de termos
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In Me.GridView1.Columns
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next
        ' Atualiza permissões sobre as colunas
        atualizaPermissoesGrelhaGridView(Me.Name, Me.GridView1)
        ' Define active filter
        Me.GridView1.ActiveFilterString = "[col_eliminado] = False"
        ' invisivel campos ID
        GridView1.Columns("col_id_estado_inicial").Visible = False
        ' These id columns are hidden after the column permissions are applied, so they stay
        ' hidden whatever atualizaPermissoesGrelhaGridView set.
        GridView1.Columns("col_id_estado_cancelado").Visible = False
        GridView1.Columns("col_id_estado_fechado").Visible = False
        GridView1.Columns("col_id_estado_rec_parc").Visible = False
        GridView1.Columns("col_id_estado_rec_tot").Visible = False
        GridView1.Columns("col_id_estado_exp_parc").Visible = False
        GridView1.Columns("col_id_estado_exp_tot").Visible = False

        GridView1.Columns("col_id_estado_planeado").Visible = False
        GridView1.Columns("col_id_estado_producao").Visible = False
        GridView1.Columns("col_id_estado_prod_int").Visible = False

        GridView1.Columns("col_id_entidade").Visible = False


        ' The best fit runs after the visibility changes, so only the shown columns are sized.
        Me.GridView1.BestFitColumns()
        Me.GridView1.RefreshData()

    End Sub

    ''' <summary>
    ''' Negative handles are rows that are not data rows, so they get no style. If col_eliminado
    ''' cannot be converted (for example DBNull), the Try leaves the row with the default style.
    ''' HighPriority lets the grey strikeout win over the selection appearance.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        If (e.RowHandle >= 0) Then

            Try
                ' Se a linha estiver marcada como eliminado, fica a cinzento
                If (CBool(GridView1.GetRowCellValue(e.RowHandle, Me.GridView1.Columns("col_eliminado"))) = True) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing the DataSource before the reload makes the grid bind again to the fresh view from
    ''' GetView.
    ''' </summary>
    Private Sub AtualizarGrelha()
        Me.GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' Reloads the data, then clears the editors and unlocks them, so after a refresh the form is
    ''' ready for a new entry instead of showing stale values.
    ''' </summary>
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    ''' <summary>
    ''' No grid row is added here. The editors are only cleared and unlocked, with the cursor placed
    ''' on the abbreviation.
    ''' </summary>
    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        Me.txtAbreviatura.Focus()
    End Sub

    ''' <summary>
    ''' Column-header menus are suppressed. Row menus get a header showing the focused row's
    ''' abbreviation plus an Eliminar item. A right-click clears podeMudarSelecao, so focus stays
    ''' put and the menu acts on the focused row, not the row under the cursor.
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        If (e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column) Then
            e.Allow = False
        ElseIf (e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row) Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' Cria um header para o menu de contexto com o ID
            Dim header As DevExpress.Utils.Menu.DXMenuHeaderItem
            header = New DevExpress.Utils.Menu.DXMenuHeaderItem()
            header.Caption = CStr(GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_abreviatura")))

            ' Cria o item Eliminar para o menu de contexto
            Dim menuItemDelete As DevExpress.Utils.Menu.DXMenuItem
            menuItemDelete = New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            menuItemDelete.BeginGroup = True

            ' verifica se já foi eliminada, nesse caso, desativa a opção de eliminar 
            If (CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))) = True) Then
                menuItemDelete.Enabled = False
            End If


            ' Adiciona os 2 items desenvolvidos ao menu de contexto
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(header)
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(menuItemDelete)
        End If
    End Sub

    ''' <summary>
    ''' The menu item is offered whatever the flags are, so the delete permission is checked again
    ''' here when the action runs.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If (Not Me.eliminar) Then
            MsgBox(Me.msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        Dim linha As Integer
        ' The Throw sends a negative handle to the same "select a row" message as any other
        ' failure. For example, with no focused row the handle is negative and the user sees
        ' msg_selec_linha.
        Try
            linha = GridView1.FocusedRowHandle
            If (linha < 0) Then
                Throw New Exception()
            End If

        Catch ex As Exception
            MsgBox(Me.msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        EliminarLinha(linha)

    End Sub

    Private Sub EliminarLinha(linha As Integer)
        ' Garante que tem um ID associado.
        Dim id As Integer
        ' The id is read from the cell's display text. If it does not convert, id is still 0 at
        ' this point, so the message's [ID] placeholder shows 0.
        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_id")))
        Catch ex As Exception
            Dim msgId As String
            msgId = Me.msg_n_possivel_det_ID.Replace("[ID]", CStr(id))
            MsgBox(msgId, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Confirma que o item não está previamente marcado como eliminado
        Dim eliminado As Boolean = False
        ' If the flag cannot be read, the row is treated as not deleted and the deletion goes
        ' ahead.
        Try
            eliminado = CBool(GridView1.GetRowCellValue(linha, Me.GridView1.Columns("col_eliminado")))
        Catch ex As Exception

        End Try
        If (eliminado) Then
            MsgBox(Me.msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Obtem codigo
        Dim codigo As String
        ' If the abbreviation cannot be read, the confirmation shows an empty code in place of
        ' [CODIGO].
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, Me.GridView1.Columns("col_abreviatura"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        ' Prepara MSG de confirmação
        Dim msg As String
        Dim res As MsgBoxResult
        msg = Me.msg_eliminar_item.Replace("[CODIGO]", codigo)

        ' Pergunta se quer eliminar
        res = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO")

        ' Se não disser que sim, sai sem fazer nada.
        If (res <> MsgBoxResult.Yes) Then
            Exit Sub
        End If

        ' Vai eliminar
        Dim cn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand()
        Dim ok As Boolean = True
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "UPDATE [Tbl_TiposDocumentos]" &
             " SET [bitEliminado] = 1," &
             " [dtmDataEliminado] = GETDATE()," &
             " [strUserEliminado] = @utilizador" &
             " WHERE [intId] = @id"
            cmd.Parameters.AddWithValue("@utilizador", If(CStr(GlobalUtilizador), String.Empty))
            cmd.Parameters.AddWithValue("@id", id)
            cmd.ExecuteNonQuery()

        Catch ex As Exception
            ' Shows the message and stack trace, and clears ok so the controls stay unlocked.
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ok = False
        Finally
            ' The Finally closes the connection whether or not the UPDATE succeeded.
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        ' The grid is reloaded in both cases, so a failed UPDATE still shows the current database
        ' state.
        If (ok) Then
            ' Foi gravado com sucesso. Logo, bloquear controlos.
            BloquearControlos()
        End If
        AtualizarGrelha()
    End Sub

    ''' <summary>
    ''' Blocks in-grid editing on deleted rows. The DBNull test comes first so a null flag is never
    ''' compared with True.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        Dim eliminado As Object
        eliminado = GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))
        If (Not IsDBNull(eliminado) AndAlso eliminado = True) Then
            e.Cancel = True

        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Negative handles are ignored. Otherwise the editors are filled from the row first, and then
    ''' locked for a deleted row or unlocked for a live one.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        If (e.FocusedRowHandle < 0) Then
            Exit Sub
        End If

        PreencheTextBoxs(e.FocusedRowHandle)

        Dim eliminado As Boolean = False
        ' A flag that cannot be read counts as not deleted, so the controls are unlocked.
        Try
            eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, Me.GridView1.Columns("col_eliminado")))
        Catch ex As Exception

        End Try
        If (eliminado) Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If

    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        'cada vez que alguem clica na grid, é calculado o hit info e dependendo se clicou na area do hit da celula, colocamos a true tbm a flag de podeemudar a selecao
        'caso tenha sido clicado outra area da grid, esta flag, fica a false e apenas se o rato pousar e tiver mudado de linha e se o mouse estiver em baixo, é que muda de linha.

        Dim Info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = Me.GridView1.CalcHitInfo(e.Location)
        If Info.InRowCell And e.Button = Windows.Forms.MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    ''' <summary>
    ''' Only MouseDown sets the flag, so keyboard navigation is allowed or blocked by whatever the
    ''' last mouse press left.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        'aqui volta apenas a linha de baixo ou de cima se estiver permitido.
        e.Allow = podeMudarSelecao

    End Sub

    ''' <summary>
    ''' Locks the editors and the Gravar and Eliminar buttons only. Nova linha and Atualizar stay
    ''' usable, so the user can still start a new entry or reload.
    ''' </summary>
    Private Sub BloquearControlos()
        Me.tlpControlos.Enabled = False
        Me.gbCasasDecimais.Enabled = False
        Me.gbDisponibilidade.Enabled = False

        Me.sbGravar.Enabled = False
        Me.sbEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' This enables Gravar with alterar or criar, as the save checks the one it needs, and
    ''' Eliminar with eliminar. For deletion, MenuContexto_Eliminar also checks
    ''' eliminar.
    ''' </summary>
    Private Sub DesbloquearControlos()
        Me.tlpControlos.Enabled = True
        Me.gbCasasDecimais.Enabled = True
        Me.gbDisponibilidade.Enabled = True
        Me.sbGravar.Enabled = Me.alterar OrElse Me.criar
        Me.sbEliminar.Enabled = Me.eliminar
    End Sub

End Class

' Lists turno records in a DevExpress grid beside an edit panel for code, description, start time
' and end time. On load, the form either takes translated captions, profile permissions and
' per-control access levels from Class_SolretorDicionario, or grants all three rights when
' translation is off. It then binds the grid to Class_SolretorTurno.getView and filters out
' deleted rows. Focusing a row loads that record by code into the shared turno field and fills the
' editors; saving and deleting both act on that same field. The podeMudarSelecao flag, set on
' mouse down, decides whether the grid lets focus leave the current row.
Imports DevExpress.XtraGrid.Views.Grid

Public Class FormTurnos
    'Permissões
    Private criar As Boolean = False
    ''' <summary>
    ''' Together with criar above, these start False. Load sets all three True only when translation
    ''' is off; otherwise CarregarPermissoes is given them for the current profile.
    ''' </summary>
    Private alterar As Boolean = False
    Private eliminar As Boolean = False

    'Detalhes do form
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus once the grid is bound; it is cleared after a match so later
    ''' reloads leave focus alone.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Chooses the Load path: dictionary texts and profile permissions when True, full rights with
    ''' the default texts when False.
    ''' </summary>
    Private traduzirTextos As Boolean = False
    ''' <summary>
    ''' The record currently loaded into the editors. PreencheTextBoxs, btnGravar_Click and
    ''' EliminarLinha all work on it, and LimpaTextBoxs replaces it with a new instance.
    ''' </summary>
    Private turno As New Class_SolretorTurno

    'Permissões
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    ''' <summary>
    ''' These default texts are kept unless bwDicionario_DoWork replaces them. That only happens
    ''' when translation is on, and not before the worker finishes.
    ''' </summary>
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_selec_linha As String = "Selecione uma linha"
    Private msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Private msg_item_ja_eliminado As String = "O item já se encontra eliminado"

    'Variáveis usadas no preenchimento do formulário
    Private msg_cod_n_valido As String = "Código não válido"
    Private msg_descricao_n_valida As String = "Descrição não válida"
    Private msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' The bracketed tokens are swapped for real values with String.Replace before the message is
    ''' shown.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Private msg_incoerencia_dados As String = "Incoerência nos dados"
    Private msg_invervalo_n_valido As String = "Intervalo não válido"
    ''' <summary>
    ''' Starts False, so BeforeLeaveRow refuses focus changes until a mouse press on a row cell or
    ''' DataSourceChanged sets it.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False

    Public Sub New(Optional Traduzir As Boolean = False)
        ' Chamada necessária ao designer.
        InitializeComponent()
        traduzirTextos = Traduzir
    End Sub

    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)
        ' Chains to the first constructor so InitializeComponent has run before the other fields
        ' are set.
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    Private Sub FormTurnos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Permissions must be settled before CarregarGrelha, because the grid and button states
        ' depend on them.
        If traduzirTextos Then
            AtualizaFormTexts()
        Else
            'Define permissões
            criar = True
            alterar = True
            eliminar = True
        End If
        CarregarGrelha()
    End Sub

    Private Sub FormTurnos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Maximizing is done in Shown rather than Load, after the form has first been displayed.
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Each caption is looked up by form name plus control name, and the form title uses the key
    ''' "Form". The message texts are fetched on the background worker, so Load does not wait for
    ''' them.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim form As String = Me.Name

        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")

        CarregarPermissoes(form)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(form, btnAtualizar.Name)
        btnNovo.Text = Class_SolretorDicionario.UpdateText(form, btnNovo.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(form, btnGravar.Name)
        btnEliminar.Text = Class_SolretorDicionario.UpdateText(form, btnEliminar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(form, btnFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(form, gbInfo.Name)

        lblId.Text = Class_SolretorDicionario.UpdateText(form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(form, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(form, lblDescricao.Name)
        lblInicio.Text = Class_SolretorDicionario.UpdateText(form, lblInicio.Name)
        lblFim.Text = Class_SolretorDicionario.UpdateText(form, lblFim.Name)
        bwDicionario.RunWorkerAsync()
    End Sub

    Private Sub CarregarPermissoes(form As String)
        ' The three permission flags are passed along with the profile id and form name; the code
        ' below reads them afterwards to enable the buttons.
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        'Valores predefinidos dos níveis de permissões
        Dim nivel As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        'Nível de acesso dos controlos do formulário
        Dim nivelControlo As Integer = 9

        '1. Títulos
        nivelControlo = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' A control is hidden when the profile level is below the control's required level. For
        ' example, profile 3 with control 5 hides the title and scc, while equal levels keep it
        ' visible.
        If nivel < nivelControlo Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        'Informações
        nivelControlo = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        ' If the info group needs a higher level, only Panel2 of the split container stays visible
        ' and the per-field checks below are skipped.
        If nivel < nivelControlo Then
            'Container com informações
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            nivelControlo = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel < nivelControlo Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            nivelControlo = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivel < nivelControlo Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            nivelControlo = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel < nivelControlo Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

            nivelControlo = Class_SolretorDicionario.GetNivel(form, lblInicio.Name)
            If nivel < nivelControlo Then
                lblInicio.Visible = False
                tInicio.Visible = False
            End If

            nivelControlo = Class_SolretorDicionario.GetNivel(form, lblFim.Name)
            If nivel < nivelControlo Then
                lblFim.Visible = False
                tFim.Visible = False
            End If
        End If

        nivelControlo = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivel < nivelControlo Then
            btnNovo.Visible = False
        Else
            ' A button that is visible is still disabled without the matching permission.
            btnNovo.Enabled = criar
        End If

        nivelControlo = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivel < nivelControlo Then
            btnGravar.Visible = False
        Else
            ' At load, Gravar needs both alterar and criar. DesbloquearControlos later enables it
            ' when either flag is set.
            btnGravar.Enabled = alterar And criar
        End If

        nivelControlo = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivel < nivelControlo Then
            btnEliminar.Visible = False
        Else
            btnEliminar.Enabled = eliminar
        End If

        ' Atualizar is only ever hidden by level, never disabled by permission.
        nivelControlo = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivel < nivelControlo Then
            btnAtualizar.Visible = False
        End If
    End Sub

    Private Sub CarregarGrelha()
        'Setup do DataSource
        GridControl1.DataSource = Class_SolretorTurno.getView

        'Formatação da Grelha
        For Each c As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Column names are set to their field names so the dictionary captions and grid
            ' permissions can be keyed by field name.
            c.Name = c.FieldName
            c.Caption = Class_SolretorDicionario.UpdateText(Me.Name, c.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)
        GridView1.BestFitColumns()
        GridView1.RefreshData()
        ' The filter hides deleted rows. RowStyle still greys them out if the user clears the
        ' filter.
        GridView1.ActiveFilterString = "[col_turnos_eliminado] = false"
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        ' Invalid handles and the new-item row carry no deleted flag, so they are not styled.
        If GridView1.IsValidRowHandle(e.RowHandle) AndAlso Not e.RowHandle = DevExpress.XtraGrid.GridControl.NewItemRowHandle Then
            Dim eliminado As Boolean = CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns.Item("col_turnos_eliminado")))
            If eliminado Then
                e.Appearance.ForeColor = Color.LightGray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                ' HighPriority lets this appearance win over other styling, such as selection
                ' colours.
                e.HighPriority = True
            End If
        End If
    End Sub

    Private Sub AtualizarGrelha()
        ' Clearing the source first guarantees the next assignment is a real change, so columns
        ' are rebuilt and DataSourceChanged fires again.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        AtualizarGrelha()
        ' LimpaTextBoxs empties the id before DesbloquearControlos runs, so the code editor
        ' becomes editable for a new entry.
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed. Row menus get a code-description header and a delete
        ' item.
        If e.MenuType = GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            Dim view As GridView = CType(sender, GridView)

            Dim codigo As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns.Item("col_turnos_codigo"))
            Dim descricao As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns.Item("col_turnos_descricao"))

            Dim menuTitle As New DevExpress.Utils.Menu.DXMenuHeaderItem
            menuTitle.Caption = codigo & " - " & descricao

            Dim menuItem As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            menuItem.BeginGroup = True
            ' The delete item is disabled for rows already flagged as deleted.
            If CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns.Item("col_turnos_eliminado"))) Then
                menuItem.Enabled = False
            End If

            e.Menu.Items.Add(menuTitle)
            e.Menu.Items.Add(menuItem)
        End If
    End Sub

    Private Sub MenuContexto_Eliminar()
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Try
            Dim focusedRowHandle As Integer = GridView1.FocusedRowHandle
            ' Negative handles mean no data row is focused; the thrown exception just routes to
            ' the shared message.
            If focusedRowHandle < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' EliminarLinha deletes turno, not the grid row, so it relies on FocusedRowChanged having
        ' loaded that row.
        EliminarLinha()
    End Sub

    Private Sub EliminarLinha()
        ' An Id of 0 is treated as no record loaded, for example after LimpaTextBoxs.
        If turno.Id = 0 Then
            MsgBox(msg_selec_linha, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", turno.Codigo)
        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
            ' On success, turno still holds the deleted record, so the editors are locked before
            ' the grid is reloaded. On failure, turno.message explains why.
            If turno.elimina Then
                BloquearControlos()
                AtualizarGrelha()
            Else
                MsgBox(turno.message, MsgBoxStyle.Critical, "CYBEZO")
            End If
        End If
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        'Linhas já eliminadas não podem ser editadas
        Dim view As GridView = CType(sender, GridView)

        Dim eliminado As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_turnos_eliminado"))
        ' The DBNull check covers rows with no deleted value. Otherwise a row flagged True cannot
        ' be edited in place.
        If Not IsDBNull(eliminado) Then
            If eliminado = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles, such as group rows, leave the editors and lock state unchanged.
        If e.FocusedRowHandle < 0 Then
            Exit Sub
        End If

        'Preencher TextBoxs
        PreencheTextBoxs(e.FocusedRowHandle)

        Dim eliminado As Boolean = False
        Try
            ' If the value cannot be converted, eliminado stays False and the editors are
            ' unlocked.
            eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_turnos_eliminado")))
        Catch ex As Exception

        End Try
        If eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        ' Only a press on a row cell allows focus to leave the current row. Keyboard navigation
        ' then follows the last press: after clicking a cell the arrow keys move rows, but after
        ' clicking a header they do not.
        If info.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' This locks the editors and both action buttons for deleted records.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        tInicio.Enabled = False
        tFim.Enabled = False
        btnGravar.Enabled = False
        btnEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only for an unsaved record (empty or 0 id), so an existing record
        ' keeps the code that Find looks it up by. CInt throws if txtId holds non-numeric text.
        txtCodigo.Enabled = (String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0)
        txtDescricao.Enabled = True
        tInicio.Enabled = True
        tFim.Enabled = True
        ' Either permission enables Gravar; btnGravar_Click then checks the flag for the actual
        ' operation.
        btnGravar.Enabled = alterar OrElse criar
        btnEliminar.Enabled = eliminar
    End Sub

    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        'Obtém valores da linha
        Dim codigo As String
        Try
            ' The record is reloaded through turno.Find using the code's display text rather than
            ' the other grid cells. If that fails, an empty code is searched.
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_turnos_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        turno.Find(codigo)
        txtId.Text = turno.Id
        txtCodigo.Text = turno.Codigo
        txtDescricao.Text = turno.Descricao
        tInicio.EditValue = turno.Inicio
        tFim.EditValue = turno.Fim
    End Sub

    Private Sub LimpaTextBoxs()
        ' A fresh instance drops the loaded record, so a later save counts as an insert.
        turno = New Class_SolretorTurno
        txtId.Text = turno.Id
        txtCodigo.Text = turno.Codigo
        txtDescricao.Text = turno.Descricao
        tInicio.EditValue = Nothing
        tFim.EditValue = Nothing
        ' Removing grid focus means a click on the same row raises FocusedRowChanged again and
        ' reloads it.
        GridView1.FocusInvalidRow()
    End Sub

    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Dim result As Boolean = False
        Dim operacao As Boolean
        Dim novoID As Integer? = Nothing
        Dim linha As Integer

        ' An empty or 0 id means insert; otherwise the record with that id is updated and its row
        ' handle is kept to refocus it.
        If String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0 Then
            'Inserir
            operacao = True
            novoID = 0
        Else
            'Atualizar
            operacao = False
            novoID = CInt(txtId.Text)
            linha = GridView1.FocusedRowHandle
        End If

        ' Each operation needs its own permission, whatever enabled the button.
        If operacao And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        If Not operacao And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        If Not operacao Then
            'No caso de alterações o utilizador terá que confirmar
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", novoID)
            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim novoCodigo As String

        Try
            novoCodigo = txtCodigo.Text
            If String.IsNullOrWhiteSpace(novoCodigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        Dim novaDescricao As String

        Try
            novaDescricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(novaDescricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        ' The id in the editor must match the loaded record. For an insert, 0 matches only a fresh
        ' turno, which stops the editors being saved over a different record.
        If Not novoID = turno.Id Then
            MsgBox(msg_incoerencia_dados, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If


        Dim novoInicio As TimeSpan = TimeSpan.Zero
        ' Only the time-of-day part is kept.
        novoInicio = tInicio.Time.TimeOfDay
        Dim novoFim As TimeSpan = TimeSpan.Zero
        novoFim = tFim.Time.TimeOfDay

        ' Only equal times are rejected, for example 08:00 to 08:00; an end before the start, such
        ' as 22:00 to 06:00, is accepted.
        If novoInicio = novoFim Then
            MsgBox(msg_invervalo_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            tFim.Focus()
            Exit Sub
        End If

        turno.Id = novoID
        turno.Codigo = novoCodigo
        turno.Descricao = novaDescricao
        turno.Inicio = novoInicio
        turno.Fim = novoFim

        result = turno.grava()
        If result Then
            ' After the reload, an insert focuses the last visible row and an update reapplies the
            ' saved handle. That handle is a position, so it points at whichever row now occupies
            ' it.
            AtualizarGrelha()
            LimpaTextBoxs()
            If operacao Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = linha
            End If

        Else
            MsgBox(turno.message, MsgBoxStyle.Critical, "CYBEZO")
            ' On failure the grid is reloaded but the editors keep what the user typed.
            AtualizarGrelha()
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    Private Sub FormTurnos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' This runs on every rebind until the code is found, so an unmatched code is retried on
        ' the next reload.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim handle As Integer = GridView1.LocateByValue("col_turnos_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(handle) Then
                ' The flag is set so BeforeLeaveRow lets this programmatic focus change through.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = handle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    Private Sub bwDicionario_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        ' This runs on the worker thread and only replaces the message fields. Message boxes shown
        ' before it completes use the default texts.
        Dim form As String = Me.Name

        'Mensagens de Alerta / Erro
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        ' This field's dictionary key is msg_eliminar_turno, not its own name.
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_turno")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_descricao_n_valida")
        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(form, "msg_incoerencia_dados")
        msg_invervalo_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_invervalo_n_valido")
    End Sub
End Class

' Maintains a grid of exception records (code, description, start and end date), with a detail
' panel for creating, editing and deleting them and a row context menu that assigns a record to
' machines and/or lines. On Load, either translations and profile permissions are loaded, which
' sets the criar/alterar/eliminar flags and hides controls by level, or all three flags are forced
' to True; then the grid is filled from Class_SolretorExcecao.getView. Focusing a row reloads that
' record by code into the shared excecao field and fills the editors. Saving validates the
' editors, checks that the displayed ID still matches excecao.Id, writes through excecao.grava and
' reloads the grid. The podeMudarSelecao flag, set by mouse-down and by the initial-code lookup,
' decides whether the grid may leave its current row.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class FormExcecoes
    'permissões
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False
    Dim abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus once the grid is bound; it is cleared after it is found, so later
    ''' reloads do not jump back to it.
    ''' </summary>
    Dim codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Checked on Load: True runs AtualizaFormTexts and the profile permission lookup, False skips
    ''' both and grants all three permissions.
    ''' </summary>
    Private traduzir_textos As Boolean = False  'vai buscar o texto aos ficheiros de léngua em vez de perder tempo no interface
    ''' <summary>
    ''' Record currently shown in the detail editors: PreencheTextBoxs fills it through Find,
    ''' LimpaTextBoxs replaces it with a blank instance, and btnGravar_Click compares its Id with
    ''' txtId before writing.
    ''' </summary>
    Private excecao As New Class_SolretorExcecao
    ''' <summary>
    ''' Portuguese defaults, used until bwDicionario_DoWork replaces them with dictionary texts, and
    ''' kept as they are when translation is off.
    ''' </summary>
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_selec_linha As String = "Selecione uma linha"
    Private msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Private msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Private msg_cod_n_valido As String = "Código não válido"
    Private msg_descricao_n_valida As String = "Descrição não válida"
    Private msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' The [CODIGO] and [ID] placeholders here and below are filled with String.Replace just before
    ''' the message is shown.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Private msg_data_inicio_n_valida As String = "Data de início não válida"
    Private msg_data_fim_n_valida As String = "Data de fim não válida"
    Private msg_invervalo_excecao_n_valido As String = "Intervalo da exceção não válido"
    Private msg_incoerencia_dados As String = "Incoerência nos dados"

#Region "Código Geral"

    Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        traduzir_textos = Traduzir
    End Sub
    ''' <summary>
    ''' Chains to the first constructor so InitializeComponent runs before the window state and
    ''' initial code are stored.
    ''' </summary>
    Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub
    ''' <summary>
    ''' Each caption is looked up by form name plus control name. Permissions are loaded between the
    ''' form title and the control texts, and the message strings are handed to the background
    ''' worker at the end.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        'Este evento server para atualizar os textos do interface consoante os idiomas
        Dim form As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")

        'permissões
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

        ' Message texts are loaded off the UI thread; any message shown before the worker finishes
        ' uses the Portuguese default.
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A control is hidden when the level it requires (GetNivel) is above the profile's level for
    ''' this form. For example, form level 3 and a button at level 5 gives 3 &lt; 5, so the button
    ''' is hidden; equal levels keep it visible.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        'Este procedimento serve para determinar as permissões
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivel_form As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' The 9 is overwritten by the first GetNivel call before any comparison is made.
        Dim nivel As Integer = 9 'começa no pior cenário

        'Etiqueta
        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivel_form < nivel Then
            lblTitle.Visible = False
            scc.Visible = False
        End If
        'group box
        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivel_form < nivel Then
            ' When the info group is above the profile level, only the grid panel stays visible
            ' and the per-field checks in the Else branch are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2 'esconde o painel 1
        Else
            'textos
            nivel = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel_form < nivel Then
                lblId.Visible = False
                txtId.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivel_form < nivel Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel_form < nivel Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblInicio.Name)
            If nivel_form < nivel Then
                lblInicio.Visible = False
                dInicio.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblFim.Name)
            If nivel_form < nivel Then
                lblFim.Visible = False
                dFim.Visible = False
            End If
        End If

        '------estes botões é preciso verificar o nível é preciso verificar a permissão
        'btn Novo
        nivel = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivel_form < nivel Then
            btnNovo.Visible = False
        Else
            ' Buttons that stay visible are still enabled or disabled by the permission flags.
            btnNovo.Enabled = criar
        End If
        'btn gravar
        nivel = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivel_form < nivel Then
            btnGravar.Visible = False
        Else
            ' At this point Gravar is enabled only when both create and edit are allowed.
            btnGravar.Enabled = alterar And criar
        End If
        'btn eliminar
        nivel = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivel_form < nivel Then
            btnEliminar.Visible = False
        Else
            btnEliminar.Enabled = eliminar
        End If
        nivel = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivel_form < nivel Then
            btnAtualizar.Visible = False
        End If
    End Sub

#End Region
#Region "Métodos"
    ''' <summary>
    ''' Rebinds the grid. Each column is renamed to its field name so the dictionary caption lookup
    ''' and the grid permission update are keyed by field name. Column widths are then fitted to the
    ''' new data.
    ''' </summary>
    Private Sub CarregarGrelha()
        GridControl1.DataSource = Class_SolretorExcecao.getView
        For Each column As GridColumn In GridView1.Columns
            column.Name = column.FieldName
            column.Caption = Class_SolretorDicionario.UpdateText(Me.Name, column.Name)
        Next
        'alterar Permissoes Grelha
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    ''' <summary>
    ''' Used for deleted rows and after a successful delete, so a record that cannot be edited
    ''' cannot be saved or deleted again from the panel.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        dInicio.Enabled = False
        dFim.Enabled = False
        btnGravar.Enabled = False
        btnEliminar.Enabled = False
    End Sub
    Private Sub DesbloquearControlos()
        ' The code is editable only for a new record. For example, txtId "" or "0" enables it,
        ' while "12" locks it so an existing record's key cannot change.
        txtCodigo.Enabled = (String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0) 'desbloqueia caso não seja um novo registo
        txtDescricao.Enabled = True
        dInicio.Enabled = True
        dFim.Enabled = True
        ' Enabled when either flag is set, because one button covers both insert and update;
        ' btnGravar_Click then checks the specific flag.
        btnGravar.Enabled = alterar OrElse criar
        btnEliminar.Enabled = eliminar
    End Sub
    ''' <summary>
    ''' Reads the code from the row's displayed cell; if that read throws, an empty code is used.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim Codigo As String
        Try
            Codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_excecoes_codigo"))
        Catch ex As Exception
            Codigo = String.Empty
        End Try

        'Tem de ir à bd buscar os dados de novo
        excecao.Find(Codigo)
        txtId.Text = excecao.Id
        txtCodigo.Text = excecao.Codigo
        txtDescricao.Text = excecao.Descricao
        dInicio.DateTime = excecao.DataInicio
        dFim.DateTime = excecao.DataFim
    End Sub
    Private Sub LimpaTextBoxs()
        ' A fresh object supplies the default Id, code and description shown in the editors; the
        ' dates are cleared separately.
        excecao = New Class_SolretorExcecao ' limpa os dados
        txtId.Text = excecao.Id
        txtCodigo.Text = excecao.Codigo
        txtDescricao.Text = excecao.Descricao
        dInicio.EditValue = Nothing
        dFim.EditValue = Nothing


        ' Removes row focus, so clicking the previously focused row raises FocusedRowChanged again
        ' and reloads it.
        GridView1.FocusInvalidRow()
    End Sub
    ''' <summary>
    ''' Called from the Eliminar button and from the row menu. It needs delete permission, a focused
    ''' data row and a loaded record before asking for confirmation.
    ''' </summary>
    Private Sub EliminarExcecao()
        ' The right is checked again here.
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, vbCritical + vbOKOnly, "CYBEZO")
            Return
        End If

        Dim focused_row_handle As Integer
        Try
            'determina se pode acontecer
            focused_row_handle = GridView1.FocusedRowHandle
            ' A negative handle means no data row is focused; the Throw routes it to the same
            ' "select a row" message as any read failure.
            If focused_row_handle < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, vbCritical + vbOKOnly, "CYBEZO")
            Return
        End Try

        ' Id 0 means excecao is still the blank object from LimpaTextBoxs, so there is nothing to
        ' delete.
        If excecao.Id = 0 Then
            MsgBox(msg_selec_linha, vbExclamation + vbOKOnly, "CYBEZO")
            Return
        End If

        'mensagem de confirmação
        Dim msg_confirm As String = msg_eliminar_item.Replace("[CODIGO]", excecao.Codigo)
        If MsgBox(msg_confirm, vbQuestion + vbYesNo, "CYBEZO") = vbYes Then
            ' On success the panel is locked and cleared. On failure the object's message is
            ' shown. In both cases the grid is reloaded once the user has confirmed.
            If excecao.elimina Then
                BloquearControlos()
                LimpaTextBoxs()
            Else
                'sempre que existe mensagem alerta
                MsgBox(excecao.message, vbCritical + vbOKOnly, "CYBEZO")
            End If
            CarregarGrelha()
        End If
    End Sub
#End Region

#Region "Popup Menu"
    ''' <summary>
    ''' The code comes from the menu item's Tag, set in GridView1_PopupMenuShowing. A separate
    ''' object holding only that code is used, so the record in the detail panel is untouched.
    ''' </summary>
    Private Sub AtribuirMaqsLinhas(sender As Object, e As EventArgs)
        Dim item = CType(sender, DXMenuItem)
        Dim excecao_codigo As String = item.Tag

        'Cria objeto
        Dim obj As New Class_SolretorExcecao
        obj.Codigo = excecao_codigo
        If Not obj.AtribuirMaqsLinhas Then
            'sempre que existe mensagem alerta
            MsgBox(obj.message, vbCritical + vbOKOnly, "CYBEZO")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as AtribuirMaqsLinhas, calling AtribuirMaqs on a new object built from the
    ''' tagged code.
    ''' </summary>
    Private Sub AtribuirMaqs(sender As Object, e As EventArgs)
        Dim item = CType(sender, DXMenuItem)
        Dim excecao_codigo As String = item.Tag

        'Cria objeto
        Dim obj As New Class_SolretorExcecao
        obj.Codigo = excecao_codigo
        If Not obj.AtribuirMaqs Then
            'sempre que existe mensagem alerta
            MsgBox(obj.message, vbCritical + vbOKOnly, "CYBEZO")
        End If
    End Sub
    ''' <summary>
    ''' Same pattern again, calling AtribuirLinhas.
    ''' </summary>
    Private Sub AtribuirLinhas(sender As Object, e As EventArgs)
        Dim item = CType(sender, DXMenuItem)
        Dim excecao_codigo As String = item.Tag

        'Cria objeto
        Dim obj As New Class_SolretorExcecao
        obj.Codigo = excecao_codigo
        If Not obj.AtribuirLinhas Then
            'sempre que existe mensagem alerta
            MsgBox(obj.message, vbCritical + vbOKOnly, "CYBEZO")
        End If
    End Sub
#End Region

#Region "Métodos - Eventos"
    ''' <summary>
    ''' Without translation CarregarPermissoes never runs, so the flags are forced to True to keep
    ''' the buttons usable.
    ''' </summary>
    Private Sub FormExcecoes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If traduzir_textos Then
            'escreve a traduçao das línguas
            AtualizaFormTexts()
        Else 'garante que tem permissão quando não carrega traduções
            criar = True
            alterar = True
            eliminar = True
        End If

        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' The window is maximized only when the constructor asked for it; the default is True.
    ''' </summary>
    Private Sub FormExcecoes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        'Maximiza ecrã
        If abrir_form_maximizado Then Me.WindowState = FormWindowState.Maximized
    End Sub
    ''' <summary>
    ''' Reloads, clears and unlocks the panel, which leaves it ready for a new entry because the
    ''' cleared ID makes the code editable.
    ''' </summary>
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        CarregarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Insert or update is decided from txtId. For example, "" or "0" means insert with ID 0, while
    ''' "7" means update of ID 7 with the focused row handle remembered for refocusing after the
    ''' reload.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        Dim inseriu As Boolean = False 'para indicar se mostra a mensagem de sucesso
        'determina se é inserir ou editar
        Dim insert As Boolean
        Dim ID As Integer? = Nothing
        Dim linha As Integer
        If String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0 Then
            insert = True
            ID = 0
        Else
            insert = False
            ID = CInt(txtId.Text)
            linha = GridView1.FocusedRowHandle
        End If

        'testa as permissões
        If insert And Not criar Then
            MsgBox(msg_sem_perm_criar, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        ElseIf Not insert And Not alterar Then
            MsgBox(msg_sem_perm_alterar, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        'confirmação
        If Not insert Then
            ' Only updates ask for confirmation; inserts go straight to validation.
            Dim msg_confirm As String = msg_alterar_linha_ID.Replace("[ID]", ID.Value)
            If MsgBox(msg_confirm, vbYesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Dim Codigo As String
        Dim Descricao As String
        Dim data_inicio As Date
        Dim data_fim As Date

        'verificar se a pessoa introduziu um codigo correto no text box
        Try
            ' Each editor check throws into its own Catch so that a single message is shown and
            ' focus moves to the offending field.
            Codigo = txtCodigo.Text
            If String.IsNullOrWhiteSpace(Codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, vbCritical + vbOKOnly, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try
        'verificar se a pessoa introduziu uma descricao correta
        Try
            Descricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(Descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, vbCritical + vbOKOnly, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        'verificar se a pessoa introduziu uma data de inicio correta
        Try
            ' An empty date editor has EditValue Nothing, which IsNullOrWhiteSpace treats as
            ' empty, so a missing date is rejected before DateTime is read.
            If String.IsNullOrWhiteSpace(dInicio.EditValue) Then Throw New Exception
            data_inicio = dInicio.DateTime
        Catch ex As Exception
            MsgBox(msg_data_inicio_n_valida, vbCritical + vbOKOnly, "CYBEZO")
            dInicio.Focus()
            Exit Sub
        End Try

        'verificar se a pessoa introduziu uma data de fim correta
        Try
            If String.IsNullOrWhiteSpace(dFim.EditValue) Then Throw New Exception
            data_fim = dFim.DateTime
        Catch ex As Exception
            MsgBox(msg_data_fim_n_valida, vbCritical + vbOKOnly, "CYBEZO")
            dFim.Focus()
            Exit Sub
        End Try

        'verificar se o intervalo é correto
        If data_inicio > data_fim Then
            MsgBox(msg_invervalo_excecao_n_valido, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        'não faz update se foi alterada diretamente pela base de dados (deve estar fora, caso não os dados posteriomente podem ser incoerentes)
        If ID <> excecao.Id Then
            MsgBox(msg_incoerencia_dados, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If
        excecao.Id = ID.Value
        excecao.Codigo = Codigo
        excecao.Descricao = Descricao
        excecao.DataInicio = data_inicio
        excecao.DataFim = data_fim

        ' grava returns whether the write succeeded; on failure excecao.message holds the text
        ' shown below.
        inseriu = excecao.grava()
        If inseriu Then 'sucesso
            'limpa os controlos caso tenha inserido 
            CarregarGrelha()
            LimpaTextBoxs()
            'Localiza o registo que acabou de inserir
            If insert Then
                ' After an insert, focus moves to the last visible row; after an update, the
                ' handle remembered before saving is refocused.
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = linha
            End If
        Else 'caso algo tenha corrido mal
            MsgBox(excecao.message, vbCritical + vbOKOnly, "CYBEZO")
            CarregarGrelha()
            Return
        End If

    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        EliminarExcecao()
    End Sub
    ''' <summary>
    ''' Deleted rows are drawn light grey with strikeout. HighPriority lets this style override
    ''' other row appearances. Invalid handles and the new-item row are skipped because they have no
    ''' stored deleted flag.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        If Not GridView1.IsValidRowHandle(e.RowHandle) OrElse e.RowHandle = DevExpress.XtraGrid.GridControl.NewItemRowHandle Then
            Return
        End If
        Dim eliminado As Boolean = CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_excecoes_eliminado")))
        If eliminado Then
            e.Appearance.ForeColor = Color.LightGray
            e.Appearance.FontStyleDelta = FontStyle.Strikeout
            e.HighPriority = True
        End If
    End Sub
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed entirely; only row menus get the custom items.
        If e.MenuType = GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            ' The header text and the tags come from the focused row of the view that raised the
            ' event.
            Dim view As GridView = CType(sender, GridView)

            'Elementos chaves
            Dim cod_elemento As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_excecoes_codigo"))
            Dim desc_elemento As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_excecoes_descricao"))
            Dim eliminado As Boolean = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_excecoes_eliminado"))

            'Menu popup Elemento
            Dim elemento_caption As New DXMenuHeaderItem
            elemento_caption.Caption = cod_elemento & " - " & desc_elemento

            'OPÇÂO - ELIMINAR LINHA
            Dim unassignRow = New DXMenuItem("Eliminar linha", New EventHandler(AddressOf EliminarExcecao))
            unassignRow.BeginGroup = True
            ' Delete is disabled for rows already marked deleted, while the assign options stay
            ' available.
            unassignRow.Enabled = Not eliminado

            'OPÇÂO - ATRIBUIR A... (todas máquinas e linhas/todas máquinas/ todas as linhas)
            Dim assignMenu As New DXSubMenuItem("Atribuir a ...")
            assignMenu.BeginGroup = True

            Dim assignMaqsLinhas As New DXMenuItem("Todas as máquinas e linhas", New EventHandler(AddressOf AtribuirMaqsLinhas))
            ' Each assign item carries the row code in its Tag, which its handler reads back.
            assignMaqsLinhas.Tag = cod_elemento
            assignMenu.Items.Add(assignMaqsLinhas)

            Dim assignMaqs As New DXMenuItem("Todas as máquinas", New EventHandler(AddressOf AtribuirMaqs))
            assignMaqs.Tag = cod_elemento
            assignMenu.Items.Add(assignMaqs)

            Dim assignLinhas As New DXMenuItem("Todas as linhas", New EventHandler(AddressOf AtribuirLinhas))
            assignLinhas.Tag = cod_elemento
            assignMenu.Items.Add(assignLinhas)

            'junta as SubOpções ao menu
            CType(e.Menu, DXSubMenuItem).Items.Add(elemento_caption)
            CType(e.Menu, DXSubMenuItem).Items.Add(assignMenu)
            CType(e.Menu, DXSubMenuItem).Items.Add(unassignRow)
        End If
    End Sub
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles are ignored, so clearing focus in LimpaTextBoxs leaves the cleared
        ' panel as it is.
        If e.FocusedRowHandle < 0 Then Return
        'Preenche os TextBoxs
        PreencheTextBoxs(e.FocusedRowHandle)

        'Desbloqueia/Bloqueia controlos
        Dim eliminado As Boolean = False
        ' If the deleted flag cannot be read, the row is treated as not deleted and the controls
        ' are unlocked.
        Try
            eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_excecoes_eliminado")))
        Catch ex As Exception
        End Try
        'caso estiver eliminada bloqueia os controlos
        If eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub
    Dim podeMudarSelecao As Boolean = False
    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        'Obtém a info sobre o ponto em que clicou
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)

        ' Clicks on headers, the empty area or row indicators set the flag to False, which then
        ' blocks the grid from leaving its current row.
        If info.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub
    ''' <summary>
    ''' Focus may leave a row only if the last mouse-down in the view hit a row cell, or to focus
    ''' the initial code. The flag keeps that value until the next mouse-down, so keyboard moves are
    ''' allowed or refused by where the last click landed.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Runs after CarregarGrelha binds the data source. When the initial code is found, the flag is
    ''' set so BeforeLeaveRow lets focus move, and the code is cleared. When it is not found, it is
    ''' kept and tried again on the next reload.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' Seleciona o valor vindo da class Solretor caso o haja
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim rowHandle As Integer = GridView1.LocateByValue("col_excecoes_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

#End Region
#Region "Eventos tratamento dos valores"
    ''' <summary>
    ''' An empty start date clears the end date and removes its lower bound. Otherwise an end date
    ''' earlier than the new start is cleared, and the end editor's minimum becomes the start. For
    ''' example, a start of the 10th with an end of the 5th clears the end.
    ''' </summary>
    Private Sub dInicio_EditValueChanged(sender As Object, e As EventArgs) Handles dInicio.EditValueChanged
        If String.IsNullOrWhiteSpace(dInicio.EditValue) Then
            'caso tenha colocado null o utilizador
            dFim.EditValue = Nothing
            dFim.Properties.MinValue = Date.MinValue
        Else
            'caso a data fim seja anterior à data de inicio
            If Not String.IsNullOrWhiteSpace(dFim.EditValue) Then
                Dim data_inicio As Date = dInicio.DateTime
                Dim data_fim As Date = dFim.DateTime
                If data_fim < data_inicio Then
                    dFim.EditValue = Nothing
                End If
            End If
            dFim.Properties.MinValue = dInicio.DateTime
        End If
    End Sub
#End Region

    Private Sub FormExcecoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        'necessário pois programa não fecha normalmente
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and overwrites the message fields by dictionary key. Most keys
    ''' equal the field name, but msg_selec_linha reads "msg_selec_excecao" and msg_eliminar_item
    ''' reads "msg_eliminar_excecao".
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        'mensagens da camada de validação de dados
        'Popup menu
        Dim form As String = Me.Name

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_excecao")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_excecao")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_descricao_n_valida")
        msg_data_inicio_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_data_inicio_n_valida")
        msg_data_fim_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_data_fim_n_valida")
        msg_invervalo_excecao_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_invervalo_excecao_n_valido")
        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(form, "msg_incoerencia_dados")

    End Sub
End Class

Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Public Class FormMaosRobot

    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' This stays True unless the second constructor passes False, so the one-argument constructor
    ''' opens maximized.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    Private codigo_inicial As String = String.Empty

    ''' <summary>
    ''' This flag turns on both text translation and profile permissions.
    ''' </summary>
    Dim traduzirForm As Boolean = False

    ''' <summary>
    ''' This holds the record shown in the text boxes. LimpaTextBoxs replaces it and Find reloads
    ''' it.
    ''' </summary>
    Dim maoRobot As New Class_SolretorMaoRobot

    '--------- MENSAGENS (DICIONÁRIO) ------------------

    Dim msg_sem_perm_criar As String = "Sem permissão para criar"
    Dim msg_sem_perm_alterar As String = "Sem permissão para editar"
    Dim msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Dim msg_selec_linha As String = "Selecione uma linha"
    Dim msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Dim msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Dim msg_cod_n_valido As String = "Código não válido"
    Dim msg_descricao_n_valida As String = "Descrição não válida"
    Dim msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Dim msg_incoerencia_dados As String = "Incoerência nos dados"

    'variável de controlo de seleção de linhas na grelha
    Private podeMudarSelecao As Boolean = False

    '--------- FUNÇÕES CONSTRUTORAS --------------------

    ' Construtor - não maximizado
    Public Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        traduzirForm = Traduzir
    End Sub

    ' Construtor - maximizado
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    '--------- PROCEDIMENTOS DO FORM -------------------

    'LOAD
    Private Sub FormMaosRobot_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Without translation no profile is consulted, so create, edit and delete are all granted.
        ' With translation, AtualizaFormTexts loads the real permissions through
        ' CarregarPermissoes.
        If traduzirForm Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        ' The record and grid focus are cleared before binding, so the form starts in insert mode
        ' unless DataSourceChanged focuses codigo_inicial.
        LimpaTextBoxs()
        CarregarGrelha()
    End Sub

    Private Sub FormMaosRobot_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If abrir_form_maximizado Then Me.WindowState = FormWindowState.Maximized
    End Sub

    Private Sub AtualizaFormTexts()
        Dim FormName As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(FormName, "Form")

        CarregarPermissoes(FormName)

        'TITULOS
        lblTitle.Text = Class_SolretorDicionario.UpdateText(FormName, lblTitle.Name)

        'BOTOES
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(FormName, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(FormName, sbNovalinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(FormName, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(FormName, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(FormName, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(FormName, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(FormName, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(FormName, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(FormName, lblDescricao.Name)

        ' This is started once from Load. RunWorkerAsync throws if the worker is already busy.
        bwDicionario.RunWorkerAsync()
    End Sub

    Private Sub CarregarPermissoes(ByVal form As String)

        'OBTER AS PERMISSOES DE Criar, Alterar Eliminar PARA O UTILIZADOR logados ATUALMENTE
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        'OBTER OS NIVEIS DE ACESSO DE FORMULARIO, CONTROLOS DO MESMO (DE VISIVEL OU NAO)
        Dim nivel_utilizador As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivel_componente As Integer = 9

        'NIVEL DE ACESSO DO FORMULARIO INTEIRO
        nivel_componente = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' The title check stands for the whole form; failing it also hides the split container
        ' with the grid and editors.
        If (nivel_utilizador < nivel_componente) Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        'NIVEL DE ACESSO DO PAINEL
        nivel_componente = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If (nivel_utilizador < nivel_componente) Then
            ' With the editing panel hidden, its field checks are skipped and only the grid
            ' remains.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else

            'NIVEL DE ACESSO DOS TEXTBOXS
            nivel_componente = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If (nivel_utilizador < nivel_componente) Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            nivel_componente = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If (nivel_utilizador < nivel_componente) Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            nivel_componente = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If (nivel_utilizador < nivel_componente) Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

        End If

        'NIVEL DE ACESSO DO SBNOVALINHA
        nivel_componente = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
        If (nivel_utilizador < nivel_componente) Then
            sbNovalinha.Visible = False
        Else
            ' A visible button is still enabled only with the matching permission.
            sbNovalinha.Enabled = criar
        End If

        'NIVEL DE ACESSO DO sbGravar
        nivel_componente = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If (nivel_utilizador < nivel_componente) Then
            sbGravar.Visible = False
        Else
            ' Saving is used both to insert and to edit, so the button needs both rights.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        'NIVEL DE ACESSO DO sbEliminar
        nivel_componente = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If (nivel_utilizador < nivel_componente) Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        'NIVEL DE ACESSO DO sbAtualizar
        nivel_componente = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If (nivel_utilizador < nivel_componente) Then
            sbAtualizar.Visible = False
        End If
    End Sub


    '--------- FUNÇÕES PARA USO NO FORM ----------------

    'bloquear controlos
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False

    End Sub

    'desbloquear controlos
    Private Sub DesbloquearControlos()

        ' The code is the lookup key, so it can be typed only for a new record, where the id is
        ' empty or 0. Existing records keep their code.
        txtCodigo.Enabled = (String.IsNullOrEmpty(txtId.Text) Or CInt(txtId.Text) = 0)
        txtDescricao.Enabled = True
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar

    End Sub

    'preenche controlos de texto
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        ' An empty code, as when the display text could not be read, is still passed to Find.
        maoRobot.Find(codigo)
        'transfere os valores da class para os textbox do form
        txtId.Text = maoRobot.id
        txtCodigo.Text = maoRobot.codigo
        txtDescricao.Text = maoRobot.descricao

    End Sub

    ' limpa controlos de texto
    Private Sub LimpaTextBoxs()

        'limpa a class
        maoRobot = New Class_SolretorMaoRobot

        'limpa os textbox do form
        txtId.Text = maoRobot.id
        txtCodigo.Text = maoRobot.codigo
        txtDescricao.Text = maoRobot.descricao

        ' This enables Eliminar with its right, and Gravar with alterar or criar.
        ' The click handlers also check the rights.
        DesbloquearControlos()

        'limpa a seleçao da grelha
        GridView1.FocusInvalidRow()
    End Sub

    '--------- BOTOES -------------------------------

    'SBATUALIZAR
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
    End Sub

    'SBNOVALINHA
    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        'Limpa textbox para inserir novo registo
        LimpaTextBoxs()
        txtCodigo.Focus()
    End Sub

    'SBINSERIR
    Private Sub sbInserir_Click(sender As System.Object, e As System.EventArgs) Handles sbGravar.Click

        Dim bolResultado As Boolean = False        'Resultado de cada operação
        Dim bolInsercao As Boolean                 'Controlo de inserção/edição
        Dim idGuardado As Integer?                   'Id do registo (caso seja um update)
        Dim posicaoFocus As Integer                'Variável que guarda a posição a focar na grelha no final da edição

        'Define variáveis bolInsercao e idGuardado
        If (String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0) Then
            'Inserção do campo tabela (Modo de Adição)
            bolInsercao = True
            ' An insert uses id 0, which also lets the Nullable comparison below work.
            idGuardado = 0 'apenas definido para evitar erros de preenchimento Nullable
        Else
            'Atualização de campos da tabela (Modo de edição)
            bolInsercao = False
            idGuardado = CInt(txtId.Text)

            ' Kept only for edits, to restore focus after the grid is reloaded.
            posicaoFocus = GridView1.FocusedRowHandle
        End If

        'Verificar código de bloqueio alterar/criar contas
        If bolInsercao And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        If Not bolInsercao And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        'CONFIRMAR A ALTERAÇÃO, CASO SEJA EDIÇÃO DE REGISTO
        Dim strqst As String
        If Not bolInsercao Then
            strqst = msg_alterar_linha_ID.Replace("[ID]", idGuardado)
            If Not (MsgBox(strqst, vbYesNo, "CYBEZO") = MsgBoxResult.Yes) Then
                Exit Sub
            End If
        End If

        Dim varCodigo As String
        Try
            varCodigo = Me.txtCodigo.Text
            ' Only the empty string is rejected; spaces pass.
            If (varCodigo = "") Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            Me.txtCodigo.Focus()
            Exit Sub
        End Try

        Dim varDescricao As String
        Try
            varDescricao = Me.txtDescricao.Text
            If (varDescricao = "") Then
                Throw New Exception
            End If
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            Me.txtDescricao.Focus()
            Exit Sub
        End Try

        ' The id in the text box must match the record last loaded by Find or reset by
        ' LimpaTextBoxs. Otherwise the save would write values shown for one row into another.
        If idGuardado <> maoRobot.id Then
            MsgBox(msg_incoerencia_dados, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        With maoRobot
            .id = idGuardado
            .codigo = varCodigo
            .descricao = varDescricao
            .registo_user = Class_SolretorGlobais.GlobalUtilizador
            .alteracao_user = Class_SolretorGlobais.GlobalUtilizador
        End With

        'Grava controlos
        bolResultado = maoRobot.grava()

        'Faz uma caixa de mensagens a indicar o resultado da operação ao utilizador
        If bolResultado Then

            'Apresenta a Gestão de mão Robot atualizada
            Me.AtualizarGrelha()

            'Limpa campos
            Me.LimpaTextBoxs()

            'Posiciona o focus na grelha
            If bolInsercao Then
                'Se é uma nova linha, o focus passa para a última linha
                GridView1.MoveLastVisible()
            Else
                'Se a alteração foi uma linha já existente, o focus da grelha permanece nessa linha
                GridView1.FocusedRowHandle = posicaoFocus
            End If
        Else
            ' The grid is reset, but the text boxes keep what the user typed so it can be
            ' corrected.
            MsgBox(maoRobot.message, MsgBoxStyle.Critical, "CYBEZO")

            'Repõe estado inicial
            Me.AtualizarGrelha()

        End If

    End Sub

    'SBELIMINAR
    Private Sub sbEliminar_Click(sender As System.Object, e As System.EventArgs) Handles sbEliminar.Click
        'delega no proc. do menu ctxt
        MenuContexto_Eliminar()
    End Sub

    'SBFECHAR
    Private Sub sbFechar_Click(sender As System.Object, e As System.EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    '--------- GRELHA -------------------------------

    'CARREGAR GRELHA
    Private Sub CarregarGrelha()
        GridControl1.DataSource = Class_SolretorMaoRobot.getView()

        For Each coluna As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Columns are named after their field so the dictionary lookup and
            ' atualizaPermissoesGrelhaGridView can find them by name. Naming must happen before
            ' both.
            coluna.Name = coluna.FieldName ' O nome da coluna toma o valor do fieldname
            coluna.Caption = Class_SolretorDicionario.UpdateText(Me.Name, coluna.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Soft-deleted rows are hidden. The strikeout style and the read-only editor rule only
        ' show up if this filter is changed from the auto filter row.
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        GridView1.BestFitColumns()
        GridView1.RefreshData()

    End Sub

    'ATUALIZAR GRELHA
    Private Sub AtualizarGrelha()
        ' The data source is cleared first so CarregarGrelha always binds from an empty state.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    'EVENTO GERAL DA GRELHA
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles are group, filter or new-item rows with no record behind them.
        If (e.RowHandle < 0) Then
            'Non data row.
            Return
        End If

        Try
            ' The value may be DBNull or missing. The empty Catch leaves such rows unstyled.
            If (GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                e.Appearance.ForeColor = Color.Gray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                e.HighPriority = True
            End If
        Catch ex As Exception

        End Try

    End Sub

    'SETCELL EDITOR
    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As GridView = sender
        Dim tmp As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        ' DBNull must be excluded before comparing to True, or the comparison throws.
        If (IsDBNull(tmp) = False) Then
            If (tmp = True) Then
                ' Cell is read-only.
                e.Cancel = True
            End If
        End If
    End Sub

    'ON MOUSE DOWN
    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles GridView1.MouseDown
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If hi.InRowCell Then
            'seleciona a linha clicada
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    'ON BEFORE LEAVEROW
    Private Sub GridView1_BeforeLeaveRow(ByVal sender As Object, ByVal e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Leaving the focused row is allowed only when the last mouse press in the grid landed on
        ' a row cell. Presses on headers or empty space keep the current row and the text boxes in
        ' step with it.
        e.Allow = podeMudarSelecao
    End Sub

    ' MENU DE CONTEXTO DA GRELHA
    Private Sub GridView1_PopupMenuShowing(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        If e.MenuType = GridMenuType.Column Then
            'MOSTRAR O MENU DE COLUNA = FALSE
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            ' The menu is built only for clicks on a data cell. Its header and delete act on the
            ' focused row.
            If Not e.HitInfo.InRowCell Then
                Exit Sub
            End If
            Dim view As GridView = sender
            Dim headerItem As New DXMenuHeaderItem()
            headerItem.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))
            ' VB relaxed delegate conversion lets the parameterless sub serve as an EventHandler.
            Dim eliminarItem As New DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))
            eliminarItem.BeginGroup = True

            ' Already deleted rows keep the menu but cannot be deleted again.
            If Not IsDBNull(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))) AndAlso GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado")) Then
                eliminarItem.Enabled = False
            End If

            e.Menu.Items.Add(headerItem)
            e.Menu.Items.Add(eliminarItem)
        End If

    End Sub

    ' MENU DE CONTEXTO ITEM = ELIMINAR
    Private Sub MenuContexto_Eliminar()
        'Verifica permissões
        If (eliminar = False) Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        'Verifica se a grelha possui alguma seleção
        If Me.GridView1.FocusedRowHandle < 0 Then
            ' A negative handle means no data row is focused, for example right after
            ' LimpaTextBoxs.
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        'Elimina item
        EliminarLinha()
    End Sub

    'ON FOCUSED ROW CHANGED
    Private Sub GridView1_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles, such as after FocusInvalidRow, carry no data. Ignoring them keeps the
        ' text boxes as LimpaTextBoxs left them.
        If (e.FocusedRowHandle < 0) Then Return
        selectRow(e.FocusedRowHandle)
    End Sub

    'selecionar linha
    Private Sub selectRow(ByVal lin As Integer)
        PreencheTextBoxs(lin)

        ' Deleted records load read-only. Only the grid context menu is aware of deletion state.
        If maoRobot.eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    'ELIMINAR LINHA
    Private Sub EliminarLinha()
        Dim resposta As MsgBoxResult

        ' The code comes from maoRobot, the record last loaded when the row got focus, not read
        ' from the grid here.
        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", maoRobot.codigo)

        'Confirmação de eliminação
        resposta = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO")

        If resposta = vbYes Then
            ' On success the record is now deleted, so the form locks like a deleted row. The grid
            ' is reloaded either way to show the database state.
            If maoRobot.elimina() Then
                BloquearControlos()
            Else
                MsgBox(maoRobot.message, MsgBoxStyle.Critical, "CYBEZO")
            End If

            Me.AtualizarGrelha()
        End If
    End Sub

    '--------- FORM FECHADO -------------------------------
    Private Sub FormMaosRobot_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    '--------- ABRIDO PELA APP PRINCIPAL -------------------------------

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' This fires on every rebind, including the one in Load, which is how a caller's code gets
        ' focused on first display.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim rowHandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                ' The code is cleared only once its row is found, so later reloads do not jump
                ' back to it. If it is never found, every data source change tries again.
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

#Region "BACKGROUND WORKER"

    ''' <summary>
    ''' This runs on a worker thread and only replaces message strings. Until it finishes, message
    ''' boxes show the Portuguese defaults.
    ''' </summary>
    Private Sub bwDicionario_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim FormName As String = Me.Name

        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(FormName, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(FormName, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(FormName, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(FormName, "msg_codn_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(FormName, "msg_descricao_n_valida")
        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(FormName, "msg_incoerencia_dados")
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(FormName, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(FormName, "msg_selec_linha")

        ' Looked up under msg_eliminar_mao_robot, not the field's own name.
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(FormName, "msg_eliminar_mao_robot")

    End Sub

#End Region

End Class

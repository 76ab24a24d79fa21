' A Windows Forms editor for operation records: a DevExpress grid lists them and a side panel
' edits the one that has focus. Focusing a row loads that record by its code into the shared
' `operacao` instance, which the save and delete paths then check and write. After either path the
' grid is unbound and rebound. With translation on, load reads captions, permissions and
' visibility levels from the dictionary, and a background worker then replaces the message
' strings; with it off, all three rights are granted. A code passed to the constructor is focused
' the first time the bound data contains it.
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports System.ComponentModel

Public Class FormOperacoes
    ''' <summary>
    ''' Create, edit and delete rights. They start False. Load sets all three True when translation
    ''' is off; otherwise CarregarPermissoes passes them to GetFormPermissions. Button enabling and
    ''' the checks in save and delete read them.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False

    'PERMITE DETERMINAR SE É POSSIVEL MUDAR DE ROW QUANDO A CELULA EM EDIÇÃO CONTEM ERROS 
    'METODO: GridView1_MouseDown 
    'METODO: GridView1_BeforeLeaveRow
    Dim podeMudarSelecao As Boolean = False
    ''' <summary>
    ''' Code to focus after binding. It is emptied only once a matching row is found, so a code that
    ''' is not found is tried again at every later rebind.
    ''' </summary>
    Dim codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Chooses at load between dictionary-driven texts and permissions, and the built-in Portuguese
    ''' messages with full rights.
    ''' </summary>
    Dim TRADUZIR As Boolean = False

    ''' <summary>
    ''' Applied in Shown rather than Load, so maximizing happens once the form is first displayed.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True


    ''' <summary>
    ''' The one record instance read and written by fill, clear, save and delete. PreencheTextBoxs
    ''' reloads it through Find, LimpaTextBoxs replaces it, and save compares its Id with the ID
    ''' text box before overwriting its fields.
    ''' </summary>
    Dim operacao As New Class_SolretorOperacao

    Sub New(Optional Traduzir As Boolean = False)
        InitializeComponent()

        Me.TRADUZIR = Traduzir

    End Sub
    ''' <summary>
    ''' Chains to the first constructor so InitializeComponent runs before the extra fields are set.
    ''' </summary>
    Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)

        Me.abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub


#Region "FORM DICIONARIO"

    ''' <summary>
    ''' Built-in messages used when translation is off; otherwise the background worker overwrites
    ''' them. The [CODIGO] and [ID] placeholders are replaced with Replace when a message is shown.
    ''' </summary>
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
    Dim msg_num_pessoas_n_valido As String = "Número de pessoas não válido"
    Dim msg_tempo_peca_n_valido As String = "Tempo por peça não válido"
    Dim msg_qtd_min_peças_rent_n_validas As String = "Qtd. mínima de peças não válida"
    Dim msg_incoerencia_dados As String = "Incoerência nos dados"

#End Region

#Region "LOAD - FORM"
    Private Sub FormOperacoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Texts and permissions are settled before CarregarGrelha so the buttons are already gated
        ' when the grid first binds.
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        CarregarGrelha()
    End Sub

    Private Sub FormOperacoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' ->ACTUALIZA OS TEXTS DA FORM ATRAVES DO DICIONARIO(ENGLISH, FRANCAIS)
    ''' <para>->ACTUALIZA PERMISSÕES POR PERFIL/UTILIZADOR PARA EDICAO</para>
    ''' <para>->INICIA BACKGROUND WORKER PARA ACTUALIZAR MENSAGENS ADICIONAS FORA DO ESCOPO DO DESIGNER</para>
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AtualizaFormTexts()
        ' The designer name of the form is the first half of every dictionary key; the second half
        ' is the control name or message name.
        Dim NomeForm As String = Me.Name
        '---------------------
        Me.Text = Class_SolretorDicionario.UpdateText(NomeForm, "Form")

        'CARREGAR PERMISSOES
        CarregarPermissoes(NomeForm)

        'CARREGA OS TEXTS (LANGUAGES)
        lblTitle.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblTitle.Name)

        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(NomeForm, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(NomeForm, sbNovalinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(NomeForm, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(NomeForm, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(NomeForm, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(NomeForm, gbInfo.Name)

        lblId.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblDescricao.Name)
        lblPessoas.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblPessoas.Name)
        lblTempoPeca.Text = Class_SolretorDicionario.UpdateText(NomeForm, lblTempoPeca.Name)

        ' Started after the synchronous captions, so a message shown before the worker finishes
        ' still uses the built-in text.
        bwDicionario.RunWorkerAsync()
        '---------------------
    End Sub

    ''' <summary>
    ''' Each control has a required level from GetNivel; it is hidden when the user's level
    ''' NivelUser is lower. Example: NivelUser 3 with a required level of 5 hides the control, while
    ''' a required level of 3 keeps it shown.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim NivelUser As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' This starting value is overwritten before the first comparison.
        Dim nivel As Integer = 9

        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If NivelUser < nivel Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If NivelUser < nivel Then
            ' When the info group is above the user's level, only Panel2 of scc stays visible and
            ' the per-field checks in the Else branch are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            nivel = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If NivelUser < nivel Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If NivelUser < nivel Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If NivelUser < nivel Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If


            nivel = Class_SolretorDicionario.GetNivel(form, lblPessoas.Name)
            If NivelUser < nivel Then
                lblPessoas.Visible = False
                txtPessoas.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblTempoPeca.Name)
            If NivelUser < nivel Then
                lblTempoPeca.Visible = False
                txtTempoPeca.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblExterno.Name)
            If NivelUser < nivel Then
                lblExterno.Visible = False
                chkExterno.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblTempoSetup.Name)
            If NivelUser < nivel Then
                lblTempoSetup.Visible = False
                txtTempoSetup.Visible = False
            End If

            nivel = Class_SolretorDicionario.GetNivel(form, lblQtdMinRent.Name)
            If NivelUser < nivel Then
                lblQtdMinRent.Visible = False
                txtQtdMinRentavel.Visible = False
            End If

        End If

        ' A button that passes the level check is still enabled only by the matching permission
        ' flag.
        nivel = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
        If NivelUser < nivel Then
            sbNovalinha.Visible = False
        Else
            sbNovalinha.Enabled = criar
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If NivelUser < nivel Then
            sbGravar.Visible = False
        Else
            ' Here save needs both edit and create rights, while DesbloquearControlos later
            ' enables it with either one.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If NivelUser < nivel Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        ' Refresh has no permission flag, so only its level decides whether it shows.
        nivel = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If NivelUser < nivel Then
            sbAtualizar.Visible = False
        End If

    End Sub

#End Region

#Region "COMPORTAMENTO DA GRELHA"
    ''' <summary>
    ''' Column Name is set to FieldName so the dictionary caption key is the data field name. Only
    ''' SqlException is caught; the permissions, filter and column fit below still run after a
    ''' failed bind.
    ''' </summary>
    Private Sub CarregarGrelha()

        Try
            GridControl1.DataSource = Class_SolretorOperacao.GetView(True)

            'ALTERAR CAPTIONS DA GRELHA PARA TODAS AS COLUNAS
            For Each column As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
                column.Name = column.FieldName
                column.Caption = Class_SolretorDicionario.UpdateText(Me.Name, column.Name)
            Next

        Catch ex As SqlClient.SqlException
            MessageBox.Show(ex.Message)
        End Try

        'DEFINE AS PERMISSOES DE EDICAO NA GRELHA
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Rows flagged as deleted are hidden by this DevExpress criteria filter unless the filter
        ' is changed.
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        'RESIZE AS COLUMNAS 
        GridView1.BestFitColumns()

        'ACTUALIZAR GRELHA PARA QUE TOD O RESTO FUNCIONE CORRECTAMENTE
        GridView1.RefreshData()

    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        'PODE SER NECESSARIO ALTERAR AS CORES
        If e.RowHandle >= 0 Then
            Try
                If GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado")) Then
                    e.Appearance.BackColor = Color.Tomato
                    e.Appearance.BackColor2 = Color.White
                    ' Gives this row appearance priority over other appearance settings, so the
                    ' deleted-row colours show through.
                    e.HighPriority = True
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The source is set to Nothing before CarregarGrelha binds fresh data. Each bind raises
    ''' DataSourceChanged, where the pending initial code is looked up.
    ''' </summary>
    Private Sub AtualizarGrelha()
        'temp -> para lidar com eliminar linhas
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub


    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        ' Clearing leaves the ID at the new-record value, so the unlock step that follows makes
        ' the code field editable again.
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        ' The cleared ID makes DesbloquearControlos enable txtCodigo, which then takes focus for a
        ' new code.
        LimpaTextBoxs()
        DesbloquearControlos()

        txtCodigo.Focus()
    End Sub

#Region "MENU CONTEXTO"
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' The column-header menu is suppressed. The row menu is built from the focused row, not
        ' the row under the cursor: a header showing its code and a delete item that is disabled
        ' when that row is flagged deleted.
        If e.MenuType = GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            Dim view As GridView = CType(sender, GridView)

            Dim headerMenu As DXMenuHeaderItem = New DXMenuHeaderItem()
            headerMenu.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))

            Dim itemEliminar As DXMenuItem = New DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))
            itemEliminar.BeginGroup = True
            If GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado")) Then itemEliminar.Enabled = False

            'SHOW 
            CType(e.Menu, DXSubMenuItem).Items.Add(headerMenu)
            CType(e.Menu, DXSubMenuItem).Items.Add(itemEliminar)

        End If

    End Sub

    ''' <summary>
    ''' Shared by the context menu and the delete button. The Throw sends a negative focused handle
    ''' into the same message as a failed read; a negative handle happens after FocusInvalidRow or
    ''' when no row is focused.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If eliminar = False Then
            MsgBox(msg_sem_perm_eliminar, vbCritical + vbOKOnly, "CYBEZO")
        Else
            Dim rowHandle As Integer
            Try
                rowHandle = GridView1.FocusedRowHandle
                If rowHandle < 0 Then
                    Throw New Exception
                End If
            Catch ex As Exception
                MsgBox(msg_selec_linha, vbCritical + vbOKOnly, "CYBEZO")
                Exit Sub
            End Try

            ' The delete acts on `operacao`, loaded when the row gained focus, not on the row
            ' handle itself.
            EliminarLinha()
        End If

    End Sub

#End Region

    Private Sub EliminarLinha()
        Dim msg As String = String.Empty
        ' An Id of 0 means no stored record is loaded: either a cleared editor or a new entry.
        If operacao.Id = 0 Then
            MsgBox(msg_selec_linha, vbExclamation + vbOKOnly, "CYBEZO")
            Return
        End If

        If operacao.Eliminado Then
            MsgBox(msg_item_ja_eliminado, vbExclamation + vbOKOnly, "CYBEZO")
            Return
        End If

        msg = msg_eliminar_item.Replace("[CODIGO]", operacao.Codigo)
        ' A confirmed delete calls elimina. Success locks the editor, failure shows
        ' operacao.message, and the grid is reloaded either way. Answering No returns without
        ' reloading.
        If MsgBox(msg, vbYesNo + vbQuestion, "CYBEZO") = vbYes Then
            Dim resultado As Boolean = operacao.elimina

            If resultado Then
                BloquearControlos()
            Else
                MsgBox(operacao.message, vbCritical + vbOKOnly, "CYBEZO")
            End If
        Else
            Return
        End If

        AtualizarGrelha()

    End Sub

    ''' <summary>
    ''' Cancels in-grid editing for rows flagged deleted. A DBNull flag returns early and leaves
    ''' editing allowed.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor
        Dim View As GridView = CType(sender, GridView)

        Dim Rounded As Object = GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        If IsDBNull(Rounded) Then
            Return
        End If

        If Rounded = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles from FocusInvalidRow are ignored, so a cleared editor keeps its empty
        ' values. A flag that cannot be read counts as not deleted and unlocks the editor.
        If e.FocusedRowHandle >= 0 Then
            PreencheTextBoxs(e.FocusedRowHandle)

            Dim eliminado As Boolean = False
            Try
                eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")))
            Catch ex As Exception
            End Try

            If eliminado Then
                BloquearControlos()
            Else
                DesbloquearControlos()

            End If
        End If
    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        ' Any press outside a row cell, such as on a header or empty area, sets the flag False.
        ' Keyboard navigation never changes it, so arrow keys move between rows only if the last
        ' press hit a cell.
        Dim ghi As GridHitInfo = GridView1.CalcHitInfo(e.Location)

        If ghi.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    ''' <summary>
    ''' Leaving a row is allowed only if the last mouse-down landed on a row cell, or while the
    ''' initial code is being focused. The flag starts
    ''' False and keeps its value between clicks.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

#End Region

#Region "COMPORTAMENTO TEXTBOX"
    ''' <summary>
    ''' Used for deleted rows and after a successful delete. The ID box is not touched.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        txtPessoas.Enabled = False
        txtTempoPeca.Enabled = False
        chkExterno.Enabled = False
        txtTempoSetup.Enabled = False
        txtQtdMinRentavel.Enabled = False

        sbGravar.Enabled = False
        sbEliminar.Enabled = False

    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only for a new record (ID empty or 0), because existing records are
        ' reloaded through Find by their code. Example: ID "12" disables it.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0
        txtDescricao.Enabled = True
        txtPessoas.Enabled = True
        txtTempoPeca.Enabled = True
        chkExterno.Enabled = True
        txtTempoSetup.Enabled = True
        txtQtdMinRentavel.Enabled = True

        ' Either right enables save, and sbGravar_Click then checks the specific right for create
        ' or update.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar

    End Sub

    Private Sub PreencheTextBoxs(ByVal linha As Integer)

        Dim codigo As String
        Try
            ' The displayed code is the lookup key. If reading it fails, Find is called with an
            ' empty code.
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        operacao.Find(codigo)

        txtId.Text = operacao.Id
        txtCodigo.Text = operacao.Codigo
        txtDescricao.Text = operacao.Descricao
        txtPessoas.Text = FormatNumber(operacao.Pessoas, 2)
        txtTempoPeca.Text = FormatNumber(operacao.TempoPeca, 2)
        chkExterno.Checked = operacao.Externo
        txtTempoSetup.Text = operacao.TempoSetup

        ' The fifth argument turns off digit grouping, so under en-US 1234.5 shows as "1234.50"
        ' instead of "1,234.50". The only separator left is the decimal one that save normalises.
        txtQtdMinRentavel.Text = FormatNumber(operacao.QtdMinRentavel, 2, , , TriState.False)
    End Sub

    Private Sub LimpaTextBoxs()
        ' A fresh instance supplies the cleared values, including the Id that save treats as new.
        ' FocusInvalidRow then drops grid focus so no row's data stays loaded behind the empty
        ' fields.
        operacao = New Class_SolretorOperacao

        txtId.Text = operacao.Id
        txtCodigo.Text = operacao.Codigo
        txtDescricao.Text = operacao.Descricao
        txtPessoas.Text = FormatNumber(operacao.Pessoas, 2)
        txtTempoPeca.Text = FormatNumber(operacao.TempoPeca, 2)
        chkExterno.Checked = operacao.Externo
        txtTempoSetup.Text = operacao.TempoSetup

        txtQtdMinRentavel.Text = FormatNumber(operacao.QtdMinRentavel, 2)

        GridView1.FocusInvalidRow()
    End Sub

    Private Sub sbGravar_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim operacao_gravada As Boolean = False

        Dim novo_item As Boolean
        Dim id_to_update As Integer? = Nothing

        ' The ID text decides the mode. "" or "0" means create with id 0; "12" means update of id
        ' 12 after confirmation.
        If String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0 Then
            novo_item = True
            id_to_update = 0
        Else
            novo_item = False
            id_to_update = CInt(txtId.Text)
        End If

        'IMPEDIR CRIAR NOVO CASO PERFIL NAO TENHA PERMISSAO
        If novo_item And criar = False Then
            MsgBox(msg_sem_perm_criar, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        'IMPEDIR ALTERAR CASO PERFIL NAO TENHA PERMISSAO
        If novo_item = False And alterar = False Then
            MsgBox(msg_sem_perm_alterar, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        If novo_item = False Then
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", CStr(id_to_update.Value))
            If MsgBox(msg, vbYesNo, "CYBEZO") <> vbYes Then
                'CANCELAR ACTUALIZACAO
                Exit Sub
            End If
        End If

        'TRY-CATCH PARA VALIDAR VALOR DE CODIGO (COMO OBRIGATORIO)
        Dim codigo As String
        Try
            ' Empty text is routed to the catch by the Throw. Whitespace-only text passes.
            Select Case txtCodigo.Text
                Case "" : Throw New Exception
                Case Else
                    codigo = txtCodigo.Text
            End Select
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, vbCritical + vbOKOnly, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        'TRY-CATCH PARA VALIDAR VALOR DE DESCRICAO (COMO OBRIGATORIO)
        Dim descricao As String
        Try
            Select Case txtDescricao.Text
                Case "" : Throw New Exception
                Case Else
                    descricao = txtDescricao.Text
            End Select
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, vbCritical + vbOKOnly, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        'TRY-CATCH PARA VALIDAR butNumpessoas
        Dim butNumpessoas As Decimal
        Try
            ' CDec parses with the current culture. Negative values are rejected and zero is
            ' allowed.
            butNumpessoas = CDec(txtPessoas.Text)
            If butNumpessoas < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_num_pessoas_n_valido, vbCritical + vbOKOnly, "CYBEZO")
            txtPessoas.Focus()
            Exit Sub
        End Try

        'TRY-CATCH PARA VALIDAR butTempoPeca
        Dim butTempoPeca As Decimal
        Try
            butTempoPeca = CDec(txtTempoPeca.Text)
            If butTempoPeca < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_tempo_peca_n_valido, vbCritical + vbOKOnly, "CYBEZO")
            txtTempoPeca.Focus()
            Exit Sub
        End Try

        'TRY-CATCH PARA VALIDAR Checkbox
        Dim chkExterno As Boolean
        Try
            ' The local variable shadows the control, so Me. is needed to reach the checkbox.
            chkExterno = Me.chkExterno.Checked
        Catch ex As Exception
            chkExterno = False
        End Try

        'TRY-CATCH PARA VALIDAR TEMPO SETUP
        Dim TempoSetup As Integer
        Try
            ' Any conversion failure, including an empty box, silently stores 0.
            TempoSetup = CInt(txtTempoSetup.Text)
        Catch ex As Exception
            TempoSetup = 0
        End Try

        'TRY-CATCH PARA VALIDAR butQtdMinRentavel
        Dim butQtdMinRentavel As Decimal
        Try
            ' Both "." and "," become the configured decimal separator. Example: with separator
            ' "," the text "1.5" becomes "1,5" before conversion.
            butQtdMinRentavel = CDec(txtQtdMinRentavel.Text.Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal))
            If butQtdMinRentavel < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_qtd_min_peças_rent_n_validas, vbCritical + vbOKOnly, "CYBEZO")
            txtQtdMinRentavel.Focus()
            Exit Sub
        End Try


        'EXISTING ITEM IS BEING RE-WRITTEN BY A NEW ITEM          
        'ATTEMPTING TO WRITE A NEW ITEM AS AN EXISTING ITEM
        If Not (id_to_update = operacao.Id) Then
            MsgBox(msg_incoerencia_dados, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        operacao.Id = id_to_update
        operacao.Codigo = codigo
        operacao.Descricao = descricao
        operacao.Pessoas = butNumpessoas
        operacao.TempoPeca = butTempoPeca
        operacao.Externo = chkExterno
        operacao.TempoSetup = TempoSetup
        operacao.QtdMinRentavel = butQtdMinRentavel

        ' Both user fields are set on every save; grava decides which one it stores.
        operacao.UserRegisto = Class_SolretorGlobais.GlobalUtilizador
        operacao.UserAlteracao = Class_SolretorGlobais.GlobalUtilizador


        ' On failure the typed values stay in the editor, and operacao.message is shown before the
        ' grid reloads.
        operacao_gravada = operacao.grava

        If operacao_gravada Then
            AtualizarGrelha()
            LimpaTextBoxs()
            GridView1.FocusInvalidRow()
        Else
            MsgBox(operacao.message, vbCritical + vbOKOnly, "CYBEZO")
            AtualizarGrelha()
        End If
    End Sub

    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        ' The button follows the same permission and focus checks as the context menu.
        MenuContexto_Eliminar()
    End Sub
#End Region

#Region "FECHAR FORM"
    Private Sub FormOperacoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub
#End Region

#Region "CODIGO INICIAL"

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' Runs on every bind, including the Nothing assignment in AtualizarGrelha, where no row is
        ' found. The flag is forced True so BeforeLeaveRow lets the programmatic focus through,
        ' then it is restored to its earlier value.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim selHandle As Integer

            selHandle = GridView1.LocateByValue("col_codigo", codigo_inicial)

            If GridView1.IsValidRowHandle(selHandle) Then
                Dim podeMudarAnterior As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = selHandle
                podeMudarSelecao = podeMudarAnterior
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub
#End Region

#Region "BACKGROUND WORKER"
    Private Sub bwDicionario_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwDicionario.DoWork
        ' Runs on the worker thread and only reads Me.Name and assigns string fields; no control
        ' is touched.
        Dim NomeForm As String = Me.Name
        '-------------------------
        'ATUALIZAR TEXTOS ADICIONAIS AO DESIGN
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(NomeForm, "msg_selec_linha")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(NomeForm, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(NomeForm, "msg_eliminar_item")


        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(NomeForm, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(NomeForm, "msg_alterar_linha_ID")

        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(NomeForm, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(NomeForm, "msg_descricao_n_valida")

        msg_num_pessoas_n_valido = Class_SolretorDicionario.UpdateText(NomeForm, "msg_num_pessoas_n_valido")
        msg_tempo_peca_n_valido = Class_SolretorDicionario.UpdateText(NomeForm, "msg_num_tempo_peca_n_valido")
        msg_qtd_min_peças_rent_n_validas = Class_SolretorDicionario.UpdateText(NomeForm, "msg_qtd_min_peças_rent_n_validas")

        msg_incoerencia_dados = Class_SolretorDicionario.UpdateText(NomeForm, "msg_incoerencia_dados")
        '-------------------------
    End Sub
#End Region

#Region "CONTROLOS DE ENTRADA"
    ''' <summary>
    ''' The pessoas and setup boxes share the numeric key validator, and Handled True drops the
    ''' rejected keystroke.
    ''' </summary>
    Private Sub TXTs_NUM_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPessoas.KeyPress, txtTempoSetup.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsNumeric(sender, e)
    End Sub

    ''' <summary>
    ''' The per-piece time and minimum-quantity boxes use the decimal key validator, which is
    ''' consistent with the separator normalisation in save.
    ''' </summary>
    Private Sub TXTs_DECIMAIS_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtTempoPeca.KeyPress, txtQtdMinRentavel.KeyPress
        e.Handled = Class_SolretorGlobais.validaTextBoxsDecimais(sender, e)
    End Sub

#End Region


End Class

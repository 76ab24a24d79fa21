' Shows the records returned by Class_SolretorColoracao.GetView in a DevExpress grid and edits the
' focused row through text boxes for code, description and pantone. A filter hides rows whose
' col_eliminado flag is set. On load, translated mode reads permissions, control levels and
' captions through Class_SolretorDicionario; otherwise create, edit and delete are all granted.
' Then the grid is filled. Focusing a row copies its cells into the text boxes and locks or
' unlocks them by the deleted flag. An empty txtId makes the next save an insert, a filled one an
' update, and both save and delete hand persistence to a Class_SolretorColoracao object and reload
' the grid.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class FormColoracoes
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Declarações"
    ''' <summary>
    ''' Permission flags that gate the buttons, the save path and EliminarLinha; they stay False
    ''' until the Load handler either fills them from the profile or sets all three True.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' Read only in the Shown handler, which runs after Load has already filled the grid.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code to locate in col_codigo once data is bound; DataSourceChanged clears it after the first
    ''' match so later reloads keep the user's own row.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Chooses between the dictionary-driven setup in AtualizaFormTexts and the default of full
    ''' permissions in the Load handler.
    ''' </summary>
    Private m_traduzir As Boolean = False

#Region "MSG"
    ''' <summary>
    ''' Default texts; in translated mode bwDicionario_DoWork overwrites them from the dictionary,
    ''' using each variable's own name as key, and [CODIGO] or [ID] markers are filled with Replace
    ''' before display.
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
    Dim msg_pantone_n_valido As String = "Pantone não válido"
#End Region

#End Region

#Region "Funções"
    Public Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        m_traduzir = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the first constructor so InitializeComponent runs before the window and locate
    ''' options are stored.
    ''' </summary>
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)
        Me.abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub
#End Region

#Region "Form"
    Private Sub FormColoracoes_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Translated mode takes permissions from the current profile inside AtualizaFormTexts;
        ' without it every action is allowed. The grid is loaded in both cases.
        If m_traduzir Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        CarregarGrelha()
    End Sub

    Private Sub FormColoracoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Every lookup uses the form's Name plus the control's Name as key, so renaming a control
    ''' changes which dictionary entry it reads. Permissions and visibility are applied before
    ''' captions, and message texts are loaded afterwards on bwDicionario, so a dialog raised before
    ''' that worker finishes shows the default text.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim f As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(f, "Form")

        CarregarPermissoes(f)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(f, lblTitle.Name)
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(f, btnAtualizar.Name)
        btnNovo.Text = Class_SolretorDicionario.UpdateText(f, btnNovo.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(f, btnGravar.Name)
        btnEliminar.Text = Class_SolretorDicionario.UpdateText(f, btnEliminar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(f, btnFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(f, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(f, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(f, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(f, lblDescricao.Name)
        lblPantone.Text = Class_SolretorDicionario.UpdateText(f, lblPantone.Name)

        'Carregar Dicionários recorrendo a uma Thread-Worker
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Fills criar, alterar and eliminar by reference for the current profile, then hides each
    ''' control whose required level is above the form's level. Example: form level 3 and a level of
    ''' 5 for btnNovo hides the button; a level of 3 or less keeps it visible and enabled only when
    ''' criar is True.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivel_form = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' The 9 is overwritten by the next call before it is ever compared.
        Dim nivel = 9
        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivel_form < nivel Then
            lblTitle.Visible = False
            scc.Visible = False
        End If
        ' When gbInfo is above the form level only Panel2 of scc stays visible and the per-field
        ' checks in the Else branch are skipped.
        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivel_form < nivel Then
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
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
            nivel = Class_SolretorDicionario.GetNivel(form, lblPantone.Name)
            If nivel_form < nivel Then
                lblPantone.Visible = False
                txtPantone.Visible = False
            End If
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivel_form < nivel Then
            btnNovo.Visible = False
        Else
            btnNovo.Enabled = criar
        End If
        nivel = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivel_form < nivel Then
            btnGravar.Visible = False
        Else
            ' Save needs both alterar and criar, the same rule DesbloquearControlos applies, so
            ' one permission alone leaves it disabled.
            btnGravar.Enabled = alterar AndAlso criar
        End If
        nivel = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivel_form < nivel Then
            btnEliminar.Visible = False
        Else
            btnEliminar.Enabled = eliminar
        End If
        nivel = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivel_form < nivel Then btnAtualizar.Visible = False
    End Sub

    ''' <summary>
    ''' Each column's Name is set to its FieldName so the caption lookup and the grid permission
    ''' routine are keyed by field names such as col_id.
    ''' </summary>
    Private Sub CarregarGrelha()
        ' Define a fonte de informação da grelha
        GridControl1.DataSource = Class_SolretorColoracao.GetView(Nothing, Nothing)
        For Each col As GridColumn In GridView1.Columns
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next

        'actualiza permissões da grelha
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Rows flagged deleted are hidden here, so the strikeout style, editor block and disabled
        ' menu entry matter only for rows that stay visible if the user changes this filter.
        GridView1.ActiveFilterString = "[col_eliminado] = false"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        'Colore as linhas marcadas como eliminadas
        If e.RowHandle >= 0 Then
            Try
                If CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    ' HighPriority makes this grey strikeout look take precedence over the view's
                    ' other row appearances.
                    e.HighPriority = True
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub
#End Region

#Region "Lista no Grid"
    ''' <summary>
    ''' Clearing DataSource first forces a full rebind, which raises DataSourceChanged so a pending
    ''' codigo_inicial can still be located.
    ''' </summary>
    Private Sub AtualizarGrelha()
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' After the reload the boxes are cleared and unlocked; with txtId empty, txtCodigo becomes
    ''' editable and the next save inserts.
    ''' </summary>
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub
#End Region

#Region "Gestão de Colorações (INSERT/UPDATE/DELETE)"
    ''' <summary>
    ''' Clearing txtId switches the form into insert mode, which is why the code box is unlocked and
    ''' focused.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub

    'BOTÃO DIREITO SOBRE UMA LINHA
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed; row menus get a header with the focused row's code
        ' and a delete entry that calls EliminarLinha.
        If e.MenuType = GridMenuType.Column Then
            e.Allow = False
            Exit Sub
        End If
        If e.MenuType = GridMenuType.Row Then
            Dim view As GridView = CType(sender, GridView)
            Dim header_item As New DevExpress.Utils.Menu.DXMenuHeaderItem
            ' Uses the focused row, not necessarily the one under the pointer: a right click sets
            ' podeMudarSelecao False in MouseDown, so BeforeLeaveRow keeps the earlier row focused
            ' and the menu acts on it.
            header_item.Caption = CStr(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo")))

            Dim eliminar_item As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf EliminarLinha)
            eliminar_item.BeginGroup = True
            ' The delete entry stays in the menu but is disabled for rows already flagged deleted.
            If CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then
                eliminar_item.Enabled = False
            End If
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(header_item)
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(eliminar_item)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: permission, focused row, ID, deleted flag, then user confirmation, each
    ''' failure showing a message and stopping. After the elimina call the grid is reloaded whether
    ''' or not it succeeded.
    ''' </summary>
    Private Sub EliminarLinha()
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Exit Sub
        End If

        Dim linha As Integer = -1
        Try
            linha = GridView1.FocusedRowHandle
            ' A negative handle means no data row is focused; throwing routes it to the single
            ' Catch that shows the select-row message.
            If linha < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Exit Sub
        End Try
        'carregar objeto
        Dim c As New Class_SolretorColoracao

        Try
            ' The ID is parsed from the cell's display text, so formatted text that CInt cannot
            ' read ends in the Catch.
            c.Id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try
        'verificar linha
        Try
            ' If the flag cannot be read, Anulado keeps whatever value the new object starts with
            ' and the check below uses that.
            c.Anulado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch ex As Exception

        End Try
        If c.Anulado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        'perguntar ao utilizador se eliminar
        Try
            c.Codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            ' An unreadable code does not stop the deletion; the confirmation text just shows an
            ' empty code.
            c.Codigo = String.Empty
        End Try
        ' Example: code "AZ01" turns the default prompt into "Deseja eliminar o item com o código
        ' AZ01?".
        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", c.Codigo)
        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
            Exit Sub
        End If
        'eliminar linha
        If c.elimina(Nothing, Nothing) Then
            BloquearControlos()
        Else
            MsgBox(c.message, MsgBoxStyle.Critical, "CYBEZO")
        End If
        'actualizar grelha
        AtualizarGrelha()
    End Sub

    'QUANDO ESTIVER NUMA LINHA ELIMINADA
    Private Sub GridView1_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        ' Blocks in-place editing on rows flagged deleted; a DBNull flag is treated as not deleted
        ' and editing is allowed.
        Dim view As GridView = CType(sender, GridView)
        Dim val As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        If IsDBNull(val) Then Exit Sub
        If val = True Then
            e.Cancel = True
        End If
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles, such as after LimpaTextBoxs calls FocusInvalidRow, return early so
        ' cleared boxes stay empty.
        If e.FocusedRowHandle < 0 Then
            Exit Sub
        End If

        'Preencher caixas de texto
        PreencheTextBoxs(e.FocusedRowHandle)

        'Saber se a linha está marcada como eliminada:
        'caso esteja marcada como eliminada não é possível alterar
        Dim eliminada As Boolean = False
        Try
            eliminada = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")))
        Catch ex As Exception

        End Try
        ' Deleted rows lock every field and both buttons; other rows unlock, with txtCodigo
        ' staying locked because txtId now holds an ID.
        If eliminada Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    ' Faz fc teste no evento OnMouseDown
    ' chama-se a fc GridView1_MouseDown
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        ' Only a left click inside a data cell allows the next row change, read later by
        ' BeforeLeaveRow. Keyboard moves raise no MouseDown and use whatever value the last mouse
        ' press or locate left.
        Dim hi As GridHitInfo = GridView1.CalcHitInfo(e.Location)

        'Antes de sair da linha (mudar de linha) verifica se a linha é válida
        'então podeMudarSelecao = True
        If (hi.InRowCell) And (e.Button = MouseButtons.Left) Then
            'trata-se de uma linha válida
            podeMudarSelecao = True
        Else
            'não é uma linha válida - não pode fazer outra seleção
            podeMudarSelecao = False
        End If
    End Sub

    ''' <summary>
    ''' A left click on a grid cell, or locating the initial code, sets this True. Right clicks, and clicks on headers or
    ''' empty space, set it False and keep the current row focused.
    ''' </summary>
    Dim podeMudarSelecao As Boolean = False

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Denying the leave keeps the current row focused, so the text boxes are not refilled and
        ' in-progress edits stay.
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Also disables delete regardless of the eliminar permission; DesbloquearControlos restores it
    ''' from the flag.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        txtPantone.Enabled = False
        btnGravar.Enabled = False
        btnEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only while txtId is empty, that is when creating; an existing row
        ' keeps its code.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True
        txtPantone.Enabled = True
        btnGravar.Enabled = alterar AndAlso criar
        btnEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' Values come from display text, so they follow the grid's formatting. Failing to read the ID
    ''' aborts with a message and leaves the boxes unchanged, while the other fields fall back to
    ''' empty strings.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim id As Integer?
        Dim codigo As String
        Dim descricao As String
        Dim pantone As String

        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try
        Try
            codigo = CStr(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo")))
        Catch ex As Exception
            codigo = String.Empty
        End Try
        Try
            descricao = CStr(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao")))
        Catch ex As Exception
            descricao = String.Empty
        End Try
        Try
            pantone = CStr(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_pantone")))
        Catch ex As Exception
            pantone = String.Empty
        End Try

        ' id always has a value here, since the only path leaving it Nothing exits earlier.
        txtId.Text = CStr(id.Value)
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao
        txtPantone.Text = pantone
    End Sub

    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        txtPantone.Text = ""
        ' Removing row focus makes FocusedRowChanged return early, so the emptied boxes are not
        ' refilled from a row.
        GridView1.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' An empty txtId means insert; otherwise it is an update of that ID, and the focused row
    ''' handle is remembered to refocus after the reload.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        'criar objeto
        Dim c As New Class_SolretorColoracao

        'verificar o que se pretende fazer
        Dim inserir As Boolean = False
        Dim iUpdate As Boolean = False
        Dim linha As Integer
        If String.IsNullOrEmpty(txtId.Text) Then
            inserir = True
        Else
            inserir = False
            c.Id = 0
            Try
                c.Id = CInt(txtId.Text)
            Catch ex As Exception
            End Try
            linha = GridView1.FocusedRowHandle
        End If

        'verificar permissões
        If inserir And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Exit Sub
        End If
        If Not inserir And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            Exit Sub
        End If

        'Verifica alterações
        If Not inserir Then
            ' The update is confirmed before field validation, so a confirmed change can still
            ' stop on a blank field below.
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", CStr(c.Id))
            If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        'validar dados
        Try
            c.Codigo = txtCodigo.Text
            If String.IsNullOrWhiteSpace(c.Codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try
        Try
            c.Descricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(c.Descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try
        Try
            c.Pantone = txtPantone.Text
            If String.IsNullOrWhiteSpace(c.Pantone) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_pantone_n_valido, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "CYBEZO")
            txtPantone.Focus()
            Exit Sub
        End Try

        ' On success the grid reloads and the boxes clear; an insert then focuses the last visible
        ' row, and an update returns to the remembered row handle.
        If c.grava(Nothing, Nothing) Then
            AtualizarGrelha()
            LimpaTextBoxs()
            If inserir Then
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = linha
            End If
        Else
            MsgBox(c.message, MsgBoxStyle.Critical, "CYBEZO")
        End If
    End Sub

    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        ' Shares every check and prompt with the context menu's delete entry.
        EliminarLinha()
    End Sub

#End Region

#Region "Locate"
    Private Sub FormColoracoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'libertar memória
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every rebind until a row whose col_codigo equals codigo_inicial is found;
    ''' podeMudarSelecao is set True first so BeforeLeaveRow lets focus move. An unmatched code is
    ''' retried on each reload.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If String.IsNullOrWhiteSpace(codigo_inicial) Then Exit Sub
        Dim row_handle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
        If GridView1.IsValidRowHandle(row_handle) Then
            podeMudarSelecao = True
            GridView1.FocusedRowHandle = row_handle
            GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
            codigo_inicial = String.Empty
        End If
    End Sub
#End Region

#Region "Dicionário"
    ''' <summary>
    ''' Runs on the worker thread and only reassigns the msg_ fields, each looked up by its own
    ''' variable name under this form's Name.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim f As String = Me.Name
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(f, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(f, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(f, "msg_item_ja_eliminado")

        ' Translated texts must keep the [CODIGO] and [ID] markers, otherwise the Replace calls in
        ' EliminarLinha and btnGravar_Click leave the prompt without the code or ID.
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(f, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(f, "msg_n_possivel_obter_dados_linha")

        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(f, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(f, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(f, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(f, "msg_descricao_n_valida")

        msg_pantone_n_valido = Class_SolretorDicionario.UpdateText(f, "msg_pantone_n_valido")
    End Sub

#End Region

End Class

' Shows a grid of records with id, code, description and a deleted flag, and edits them through
' text boxes that insert into or update Tbl_Moldes_TiposCiclo. Deleting is soft: the row's
' bitInativo flag is set, and the grid filter then hides it. Load either fetches translated texts
' and profile-based rights, or grants every right, and then binds the grid. Focusing a row fills
' the text boxes and locks or unlocks editing. Saving, deleting and refreshing reload the grid.
' The focused row can only move after a left click on a cell or during the initial-code jump in
' DataSourceChanged.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors

Public Class FormTiposCiclo
    ''' <summary>
    ''' Create, edit and delete rights. They stay False until Load either grants all three (no
    ''' translation) or CarregarPermissoes fills them from the profile, and each action checks them
    ''' again before touching the database.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' Read only in Shown. The second constructor can set it, and otherwise it defaults to True.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus once grid data arrives. DataSourceChanged empties it after a
    ''' successful match, so later reloads do not jump back to it.
    ''' </summary>
    Private codigo_inicial As String = String.Empty

    ''' <summary>
    ''' When True, Load fetches translated texts and profile permissions. When False, all rights are
    ''' granted and the Portuguese defaults below stay in use.
    ''' </summary>
    Private TRADUZIR As Boolean = False
    ''' <summary>
    ''' Default message texts. When translation is on, bwDicionario_DoWork overwrites them in the
    ''' background, so a message shown before that work finishes still uses the default.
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
    ''' [CODIGO] and [ID] in the next two texts are placeholders, replaced with a plain string
    ''' Replace just before display.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    Public Sub New(Optional Traduzir As Boolean = False)
        InitializeComponent()
        Me.TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the first constructor so that InitializeComponent and the translation flag are set
    ''' before these fields.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

#Region "Load do Form"
    Private Sub FormTiposCiclo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Permissions are loaded only on the translation path. The grid is bound in both cases,
        ' after the rights are known.
        If TRADUZIR = True Then
            AtualizaFormTexts()
        Else
            ' não traduzir: atribuir permissões totais
            criar = True
            alterar = True
            eliminar = True
        End If
        CarregarGrelha()
    End Sub

    Private Sub FormTiposCiclo_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Each text comes from UpdateText keyed by the form's Name and the control's Name, so renaming
    ''' a control changes which entry is read. Message strings are left to bwDicionario, which is
    ''' started last.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim formname As String = Me.Name

        ' ----------------------------------------------------
        ' atualizar form
        ' ----------------------------------------------------
        Me.Text = Class_SolretorDicionario.UpdateText(formname, "Form")

        ' ----------------------------------------------------
        ' atualizar permissões ao form
        ' ----------------------------------------------------
        CarregarPermissoes(formname)

        ' ----------------------------------------------------
        ' atualizar título
        ' ----------------------------------------------------
        lblTitle.Text = Class_SolretorDicionario.UpdateText(formname, lblTitle.Name)

        ' ----------------------------------------------------
        ' atualizar texto dos botões
        ' ----------------------------------------------------
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(formname, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(formname, sbNovalinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(formname, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(formname, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(formname, sbFechar.Name)

        ' ----------------------------------------------------
        ' atualizar nome dos painéis/labels/checkboxes/...
        ' ----------------------------------------------------
        gbInfo.Text = Class_SolretorDicionario.UpdateText(formname, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(formname, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(formname, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(formname, lblDescricao.Name)

        ' ----------------------------------------------------
        ' atualizar textos em background
        ' ----------------------------------------------------
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Hides each control whose required level from GetNivel is above the profile's level for the
    ''' form. For example, a form level of 3 and a button level of 5 hides the button, while equal
    ''' levels keep it. Buttons that stay visible are then enabled from the rights just fetched.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)
        ' buscar permissões (criar/alterar/eliminar)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivelFormulario As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' The starting 9 is always replaced before the first comparison.
        Dim nivel As Integer = 9

        ' -- lblTitle, scc --
        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivelFormulario < nivel Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        ' -- gbInfo --
        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivelFormulario < nivel Then
            ' Showing only Panel2 of scc stands in for hiding gbInfo, and the per-field checks
            ' inside gbInfo are then skipped.
            scc.PanelVisibility = SplitPanelVisibility.Panel2
        Else
            ' gbInfo: lblId/txtId, lblCodigo/txtCodigo, lblDescricao/txtDescricao
            nivel = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelFormulario < nivel Then
                lblId.Visible = False
                txtId.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelFormulario < nivel Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivelFormulario < nivel Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If
        End If

        ' -- SbNovalinha --
        nivel = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
        If nivelFormulario < nivel Then
            sbNovalinha.Visible = False
        Else
            ' This enabled state lasts only until DesbloquearControlos or BloquearControlos run on
            ' the next row focus, refresh or new line.
            sbNovalinha.Enabled = criar
        End If

        ' -- SbGravar --
        nivel = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivelFormulario < nivel Then
            sbGravar.Visible = False
        Else
            ' Here Gravar needs both rights, while DesbloquearControlos enables it with either
            ' right. Its state therefore depends on which of the two ran last.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        ' -- SbEliminar --
        nivel = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivelFormulario < nivel Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        ' -- sbAtualizar --
        nivel = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivelFormulario < nivel Then
            sbAtualizar.Visible = False
        End If
    End Sub
#End Region

#Region "Manipulação da Grelha"
    ''' <summary>
    ''' Binds a fresh view and names each column after its field before the captions and the
    ''' atualizaPermissoesGrelhaGridView call, which both receive those names. It then filters out
    ''' soft-deleted rows and fits the column widths.
    ''' </summary>
    Private Sub CarregarGrelha()
        GridControl1.DataSource = Class_SolretorTipoCiclo.getView()
        For Each c As GridColumn In GridView1.Columns
            c.Name = c.FieldName
            c.Caption = Class_SolretorDicionario.UpdateText(Me.Name, c.Name)
        Next
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)
        ' Rows with col_eliminado True stay in the data source and are only filtered out. If a
        ' user clears the filter they reappear, greyed and struck out by RowStyle.
        GridView1.ActiveFilterString = "[col_eliminado] = false"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        ' assinalar a cinzento e riscado as linhas "eliminado"

        ' não formatar cabeçalho nem a linha de autofilter
        If e.RowHandle < 0 Then
            Return
        End If

        ' Any failure to read or convert the cell, such as a DBNull flag, leaves the row unstyled
        ' instead of throwing from the paint event.
        Try
            If CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                e.Appearance.ForeColor = Color.Gray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                ' HighPriority makes this appearance win over the grid's own row appearances, such
                ' as the focused-row style.
                e.HighPriority = True
            End If
        Catch ex As Exception
            ' mudança de filtro?!
        End Try
    End Sub

    Private Sub AtualizarGrelha()
        ' Clearing DataSource first turns the rebind into a real change, so DataSourceChanged runs
        ' again and a pending codigo_inicial can still be located.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        ' With txtId now empty, DesbloquearControlos enables txtCodigo, which leaves the form
        ' ready for a new entry.
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        ' Clearing txtId is what makes the next save an insert in sbInserir_Click.
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column-header menus are suppressed. Row menus get a header showing the focused row's
        ' code and a delete item.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' adicionar itens de menu
            Dim header As New DevExpress.Utils.Menu.DXMenuHeaderItem()
            ' A right press sets podeMudarSelecao to False in MouseDown, so the focused row does
            ' not move. The header and the delete state therefore come from the row that was
            ' already focused.
            header.Caption = CStr(GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_codigo")))

            Dim delete As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))
            delete.BeginGroup = True

            ' parametrizar menus
            If CBool(GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then
                ' A soft-deleted row still shows the delete item, but disabled.
                delete.Enabled = False
            End If

            ' menus sempre devem ser adicionados, para serem desbloqueados se tiver permissões
            DirectCast(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(header)
            DirectCast(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(delete)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the context menu and the Eliminar button. It checks the delete right and that a
    ''' data row is focused, then passes that handle to EliminarLinha. A negative handle is routed
    ''' through a thrown exception to the select-a-row message.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If eliminar = False Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        Dim selRowHandle As Integer
        Try
            selRowHandle = GridView1.FocusedRowHandle
            If selRowHandle < 0 Then
                Throw New Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        EliminarLinha(selRowHandle)
    End Sub

    ''' <summary>
    ''' Reads the id from the cell's display text and refuses rows already flagged as deleted. It
    ''' then asks for confirmation using the row's code and marks the row inactive with the current
    ''' time and user, instead of removing it.
    ''' </summary>
    Private Sub EliminarLinha(linha As Integer)
        Dim id_eliminar As Integer
        Try
            id_eliminar = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        Dim item_ja_eliminado As Boolean = False
        Try
            ' A missing or DBNull flag fails the conversion and counts as not deleted.
            item_ja_eliminado = CType(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")), Boolean)
        Catch ex As Exception
            ' do nothing; option is false by default
        End Try
        If item_ja_eliminado = True Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        Dim nome_eliminar As String
        Try
            nome_eliminar = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            nome_eliminar = String.Empty
        End Try
        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", nome_eliminar)

        ' A failed code read leaves [CODIGO] replaced by an empty string, so the question still
        ' appears.
        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
            Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand()
            Dim sucesso As Boolean = True
            Try
                sqlConnection1.Open()
                cmd.Connection = sqlConnection1
                ' The row stays in the table. Only the inactive flag, date and user change, and
                ' the grid filter then hides the row.
                cmd.CommandText = "UPDATE [Tbl_Moldes_TiposCiclo] SET [bitInativo] = 1, [dtmDataInativo] = GETDATE(), [strUserInativo] = @utilizador WHERE [intId] = @id"
                ' A Nothing user is sent as an empty string rather than as NULL.
                cmd.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))
                cmd.Parameters.AddWithValue("@id", id_eliminar)
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
                sucesso = False
            Finally
                ' The connection is closed whether the update failed or not. The grid reloads in
                ' both cases, but the controls are locked only on success.
                sqlConnection1.Close()
                cmd = Nothing
                sqlConnection1 = Nothing
            End Try

            ' update info
            If (sucesso = True) Then
                ' bloquear a edição de texto (linha já eliminada)
                BloquearControlos()
            End If

            ' recarrega novamente a grelha
            AtualizarGrelha()
        End If
    End Sub

    ''' <summary>
    ''' Cancels in-grid editing of a soft-deleted row. A DBNull flag leaves editing allowed.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor
        Dim View As GridView = CType(sender, GridView)
        Dim eliminado_obj As Object = GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))

        If Not (IsDBNull(eliminado_obj)) Then
            If eliminado_obj = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click, SimpleButton1.Click
        Me.Close()
    End Sub
#End Region

#Region "Preencher Informação"
    ''' <summary>
    ''' Row focus drives the edit panel. The row's values fill the text boxes, and its deleted flag
    ''' decides whether editing is locked.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Se nenhuma linha está selecionada, não fazer nada
        If e.FocusedRowHandle < 0 Then
            Return
        End If

        ' preencher campos da linha selecionada
        PreencheTextBoxs(e.FocusedRowHandle)

        ' se linha está eliminada: bloquear edição; caso contrário, desbloquear edição
        Dim eliminado As Boolean = False
        Try
            eliminado = CType(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")), Boolean)
        Catch ex As Exception
            ' do nothing
        End Try
        If eliminado = True Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    ''' <summary>
    ''' Set on every mouse-down in the grid. It is true only for a left click inside a row cell, and
    ''' BeforeLeaveRow reads it, so keyboard moves or clicks elsewhere cannot move the focused row.
    ''' DataSourceChanged sets it to focus the initial code. The flag is not reset after a move.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        ' from: https://supportcenter.devexpress.com/ticket/details/t285243/how-do-i-disable-the-change-row-selection-if-the-datavalidatediting-event-fails-on-click

        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If (hi.InRowCell And e.Button = MouseButtons.Left) Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Used for deleted rows and after a successful delete. Gravar and Eliminar stay disabled until
    ''' another row focus, a refresh or a new line unlocks them.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)    ' só permitir editar código em registos novos (id = null)
        txtDescricao.Enabled = True
        ' Either right enables Gravar. sbInserir_Click then checks the specific right for the
        ' insert or update path.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' Fills the three boxes from display text. If the id is not an integer, nothing changes and a
    ''' message is shown, while a failed code or description read becomes an empty string.
    ''' </summary>
    Private Sub PreencheTextBoxs(linha As Integer)
        Dim id As Integer?
        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        Dim nome As String
        Try
            nome = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
            nome = String.Empty
        End Try

        ' id always has a value here, because the Catch returns.
        txtId.Text = CStr(id.Value)
        txtCodigo.Text = codigo
        txtDescricao.Text = nome
    End Sub

    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""

        ' Moves grid focus off every row, so no row stays paired with the cleared boxes.
        GridView1.FocusInvalidRow()
    End Sub
#End Region

#Region "Operações"
    ''' <summary>
    ''' An empty txtId means insert; otherwise the row with that id is updated. The right for the
    ''' chosen path is checked, updates are confirmed, and code and description must be non-empty
    ''' before one parameterized command runs.
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim erro As Boolean = False

        Dim id As Integer? = Nothing
        Dim focusedRowHandle As Integer
        Dim criarNovo As Boolean
        If String.IsNullOrEmpty(txtId.Text) Then
            criarNovo = True
        Else
            criarNovo = False
            id = CInt(txtId.Text)
            ' A handle is a position in the view, so after the reload the focus goes back to
            ' whichever row then sits at that position.
            focusedRowHandle = GridView1.FocusedRowHandle
        End If
        If criarNovo = True And criar = False Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        ElseIf criarNovo = False And alterar = False Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        If criarNovo = False Then
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", CStr(id.Value))
            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                Return
            End If
        End If

        Dim codigo As String
        Try
            codigo = txtCodigo.Text
            ' Only the empty string is refused here. Whitespace-only text passes and is sent as
            ' DBNull by the parameters below.
            If codigo = "" Then
                Throw New Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Return
        End Try

        Dim descricao As String
        Try
            descricao = txtDescricao.Text
            If descricao = "" Then
                Throw New Exception()
            End If

        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Return
        End Try


        ' construção e execução do comando SQL
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand()
        Try
            sqlConnection1.Open()
            cmd.Connection = sqlConnection1

            If criarNovo = True Then
                cmd.CommandText = "INSERT INTO [Tbl_Moldes_TiposCiclo] (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) " +
                   "VALUES (@codigo, @descricao, GETDATE(), @utilizador)"
            Else
                cmd.CommandText = "UPDATE [Tbl_Moldes_TiposCiclo] " +
                    "SET " +
                        "[strCodigo] = @codigo, " +
                        "[strDescricao] = @descricao, " +
                        "[dtmDataAlteracao] = GETDATE(), " +
                        "[strUserAlteracao] = @utilizador " +
                    "WHERE [intId] = @id"
                ' On the update path id always has a value, so the DBNull branch is not taken.
                cmd.Parameters.AddWithValue("@id", If(id.HasValue, CObj(id.Value), DBNull.Value))
            End If
            cmd.Parameters.AddWithValue("@codigo", If(Not String.IsNullOrWhiteSpace(codigo), CObj(codigo), DBNull.Value))
            cmd.Parameters.AddWithValue("@descricao", If(Not String.IsNullOrWhiteSpace(descricao), CObj(descricao), DBNull.Value))
            cmd.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))

            cmd.ExecuteNonQuery()
        Catch ex As Exception
            Dim erro_mensagem As String = ex.Message
            If TypeOf ex Is SqlException Then
                ' Error number 2627 is shown as the same-key message. Any other error shows its
                ' own text.
                If CType(ex, SqlException).Number = 2627 Then
                    erro_mensagem = msg_exist_item_c_mesmo_codigo
                End If
            End If
            MsgBox("ERROR: " & erro_mensagem & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            erro = True
        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try

        ' update info
        If (erro = False) Then
            ' recarrega novamente a grelha
            AtualizarGrelha()
            ' This clears txtId, so the next save is an insert unless a row is focused again.
            LimpaTextBoxs()

            ' After an insert the view scrolls to the last visible row. After an update the saved
            ' handle is refocused.
            If criarNovo = True Then
                ' mover scrollbar para o fim
                GridView1.MoveLastVisible()
            Else
                ' repor foco sobre a linha anterior
                GridView1.FocusedRowHandle = focusedRowHandle
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same right and row checks as the context menu, on the focused row.
    ''' </summary>
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    Private Sub FormTiposCiclo_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Me.Dispose() ' use to clean up after closing form (to avoid window handle from being lost)
    End Sub
#End Region

    ''' <summary>
    ''' Runs on each bind. When codigo_inicial matches a row's col_codigo, it sets podeMudarSelecao
    ''' so BeforeLeaveRow allows the jump, focuses and scrolls to that row, and clears the code so
    ''' it is used once. If nothing matches, the code stays for the next reload.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If Not (String.IsNullOrWhiteSpace(codigo_inicial)) Then
            Dim rowHandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread and only reassigns message strings, touching no control. Any message
    ''' shown before it finishes uses the earlier text.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim formname As String = Me.Name

        ' operações
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(formname, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(formname, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(formname, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(formname, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(formname, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(formname, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(formname, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(formname, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(formname, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(formname, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(formname, "msg_descricao_n_valida")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(formname, "msg_exist_item_c_mesmo_codigo")
    End Sub

    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
End Class

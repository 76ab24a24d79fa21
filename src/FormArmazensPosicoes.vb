''' <summary>
''' Maintains warehouse positions, each with a code and a description, shown in a DevExpress grid
''' and edited in text boxes beside it. Inserts, updates and soft deletes go directly to
''' Tbl_Armazens_Posicoes through SqlClient. On Load, either all three rights are granted, or, when
''' translation is requested, captions, rights and control visibility come from
''' Class_SolretorDicionario and a background worker replaces the message texts. Focusing a row
''' copies its values into the text boxes and locks them when the row is flagged deleted. Saving or
''' deleting reloads the grid through AtualizarGrelha. A flag set on mouse-down gates every change
''' of focused row, and the DataSourceChanged handler sets it once to jump to a requested starting
''' code.
''' </summary>
Public Class FormArmazensPosicoes


    ''' <summary>
    ''' Permission flags read by the buttons and handlers. They stay False unless Load grants them
    ''' all or CarregarPermissoes fills them from the profile, so in translated mode a profile
    ''' without rights can't create, edit or delete.
    ''' </summary>
    Private criar As Boolean = False, alterar As Boolean = False, eliminar As Boolean = False, Traduzir As Boolean = False
    ''' <summary>
    ''' Read in the Shown handler rather than the constructor, so the window state changes after the
    ''' form is on screen.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus after the first load that contains it. It is cleared once found, so
    ''' later reloads keep their own focus.
    ''' </summary>
    Private codigo_inicial As String = String.Empty

    ' TEXTOS 
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    ''' <summary>
    ''' These defaults are overwritten by bwDicionario_DoWork when translation is on, including
    ''' msg_sem_perm_criar above.
    ''' </summary>
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_selec_linha As String = "Selecione uma linha"
    Private msg_n_possivel_det_ID_posicao As String = "Não foi possível determinar o ID"
    Private msg_posicao_ja_eliminada As String = "O item já se encontra eliminado"
    Private msg_cod_posicao_n_valido As String = "Código não válido"
    Private msg_descricao_n_valida As String = "Descrição não válida"
    Private msg_exist_posicao_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' [CODIGO] is a token that EliminarLinha replaces with the row's code. A translated text has
    ''' to keep the same token, or the code won't appear in the question.
    ''' </summary>
    Private msg_eliminar_posicao As String = "Deseja eliminar o item com o código [CODIGO]?"
    ''' <summary>
    ''' [ID] is replaced by the edited row's id in the save handler before asking for confirmation.
    ''' </summary>
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    '-----

    Private podeMudarSelecao As Boolean = False

    '-----


    Public Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        ' Stored so the Load handler can choose between translated mode and the mode where every
        ' right is granted.
        Me.Traduzir = Traduzir
    End Sub
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        ' Chains to the first constructor, so InitializeComponent runs before the extra settings
        ' are kept.
        Me.New(Traduzir)
        Me.abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub


    Private Sub FormArmazensPosicoes_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' With translation, the rights come from the current profile inside AtualizaFormTexts.
        ' Without it, creating, editing and deleting are all allowed.
        If Traduzir Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        ' The grid is bound last in both branches, after the rights are known.
        CarregarGrelha()

    End Sub

    '==============================================================
    '==============================================================
    '==============================================================
    Private Sub AtualizaFormTexts()
        Dim form As String = Me.Name

        ' Each caption is looked up by form name plus control name. The window title uses the
        ' fixed key "Form".
        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")
        ' Rights and level-based hiding are applied before the remaining captions are set. Hidden
        ' controls still receive their translated text.
        CarregarPermissoes(form)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(form, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(form, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(form, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(form, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(form, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(form, lblCodigo.Name)
        ' After these captions, the message texts are fetched on bwDicionario in the background. A
        ' message shown very early may therefore still use its default text.
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(form, lblDescricao.Name)

        '----------------------------
        bwDicionario.RunWorkerAsync()

        '-----

    End Sub

    '------------------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    '------------------------------------------------------------------------------------------------------------------------------------------
    Private Sub CarregarPermissoes(form As String)

        ' Fills criar, alterar and eliminar by reference from the rights of the current profile
        ' for this form.
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        ' Each control has a required level, and a control is hidden when the profile's form level
        ' is below it. For example, with form level 3 and lblCodigo at level 5, the code label and
        ' its box are both hidden.
        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' The starting 9 is overwritten by the first GetNivel call before it is ever compared.
        Dim nivel As Integer = 9

        '' Controls
        nivel = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivelForm < nivel Then
            lblTitle.Visible = False
            ' Hiding the title also hides the split container scc.
            scc.Visible = False
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivelForm < nivel Then
            ' When the info group is above the profile's level, the split container shows only
            ' Panel2 and the per-field checks are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            nivel = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelForm < nivel Then
                lblId.Visible = False
                txtId.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelForm < nivel Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If
            nivel = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivelForm < nivel Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If
        End If

        ''''
        nivel = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If nivelForm < nivel Then
            sbNovaLinha.Visible = False
        Else
            ' A visible button is enabled only when the matching right is granted.
            sbNovaLinha.Enabled = criar
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivelForm < nivel Then
            sbGravar.Visible = False
        Else
            ' Here Save needs both the create and the edit right. DesbloquearControlos later
            ' accepts either one, so the button's state can change once a row is focused.
            sbGravar.Enabled = (alterar AndAlso criar)
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivelForm < nivel Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        nivel = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivelForm < nivel Then
            ' Refresh has no right attached and is only hidden by level.
            sbAtualizar.Visible = False
        End If

    End Sub
    '==============================================================
    '==============================================================
    '==============================================================

    Private Sub CarregarGrelha()

        ' GetViewPosicoes returns deleted rows too; the filter below hides them.
        GridControl1.DataSource = Class_SolretorArmazem.GetViewPosicoes()

        For Each c As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Column names are set to their field names so the dictionary lookup and the grid
            ' permission pass can both key on the field name.
            c.Name = c.FieldName
            c.Caption = Class_SolretorDicionario.UpdateText(Me.Name, c.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Soft-deleted rows are hidden by this filter. The RowStyle and ShowingEditor handlers
        ' still grey them out and lock them if a user clears the filter.
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        GridView1.BestFitColumns()
        GridView1.RefreshData()

    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles are group or special rows that have no data cells.
        If e.RowHandle < 0 Then Exit Sub
        Try

            ' A DBNull or a missing column makes the conversion throw. The empty Catch then leaves
            ' the default appearance.
            Dim eliminado As Boolean = GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))
            If eliminado Then
                e.Appearance.ForeColor = Color.Gray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                ' HighPriority makes this style take precedence over appearances such as focused
                ' or selected.
                e.HighPriority = True
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub AtualizarGrelha()
        ' Setting the source to Nothing and binding it again raises DataSourceChanged, which is
        ' where a pending codigo_inicial is searched for.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()
        ' The fields are cleared and no row is focused after the reload, so the form ends up ready
        ' for a new entry.
        LimpaTextBoxs()
        DesbloquearControlos()

    End Sub

    Private Sub sbNovaLinha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbNovaLinha.Click
        ' An empty txtId is what marks insert mode for the save handler. It also lets
        ' DesbloquearControlos enable the code box.
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub


    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        ' The group-panel menu is suppressed entirely.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Group Then
            e.Allow = False

        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then

            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim hdr As DevExpress.Utils.Menu.DXMenuHeaderItem = New DevExpress.Utils.Menu.DXMenuHeaderItem
            ' A right click sets podeMudarSelecao to False, so focus can't move to the clicked
            ' row. The header and the delete item both act on the row that was already focused.
            hdr.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))

            Dim item1 As DevExpress.Utils.Menu.DXMenuItem = New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))

            item1.BeginGroup = True

            ' For rows already deleted, the item is still added but disabled.
            Dim jaEliminado As Boolean = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
            If jaEliminado Then
                item1.Enabled = False
            End If

            ' Both items are appended to the grid's own row menu.
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(hdr)
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(item1)

        End If
    End Sub


    Private Sub MenuContexto_Eliminar()
        ' The right is checked again here because the context menu is reachable even when the
        ' delete button is hidden or disabled.
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Dim linha As Integer
        Try
            linha = GridView1.FocusedRowHandle
            ' When no row is focused, the handle is negative and gets the same message as a failed
            ' read.
            If linha < 0 Then Throw New System.Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try


        EliminarLinha(linha)

    End Sub

    Private Sub EliminarLinha(linha As Integer)
        Dim id As Integer
        Try
            ' The display text is converted to Integer implicitly. A blank or non-numeric text
            ' throws and ends the delete.
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID_posicao, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim eliminado As Boolean = False
        ' If the flag can't be read, the row is treated as not deleted.
        Try : eliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")) : Catch ex As Exception : End Try


        If eliminado Then
            MsgBox(msg_posicao_ja_eliminada, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        Dim codigo As String
        ' The code only feeds the confirmation text. If it can't be read, the token is replaced by
        ' an empty string.
        Try : codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo")) : Catch ex As Exception : codigo = String.Empty : End Try

        Dim MsgEliminarID As String = msg_eliminar_posicao.Replace("[CODIGO]", codigo)
        Dim msgRes As MsgBoxResult = MsgBox(MsgEliminarID, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO")

        If msgRes = MsgBoxResult.Yes Then

            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlClient.SqlCommand
            Dim save As Boolean = True

            Try
                cn.Open()
                cmd.Connection = cn
                ' This is a soft delete: the record keeps its data and is flagged with a date and
                ' a user, and the grid filter then hides it.
                cmd.CommandText = "UPDATE [Tbl_Armazens_Posicoes] " &
                        "Set [bitEliminado] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = @utilizador WHERE [intId] = @id"
                ' A Nothing user is sent as an empty string.
                cmd.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))
                cmd.Parameters.AddWithValue("@id", id)
                cmd.ExecuteNonQuery()

            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
                save = False
            Finally
                ' The connection is closed on both the success and the error path.
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            ' The edit fields are locked only after a successful update, but the grid reloads in
            ' either case.
            If save Then BloquearControlos()
            AtualizarGrelha()

        End If
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = sender
        ' In-grid editing is refused for rows flagged deleted. DBNull is skipped first because
        ' comparing it with True would throw.
        Dim colEliminado As Object = GridView1.GetRowCellValue(gv.FocusedRowHandle, GridView1.Columns("col_eliminado"))

        If Not IsDBNull(colEliminado) Then
            If colEliminado = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub sbFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        ' Handles below zero, such as after FocusInvalidRow, leave the fields untouched.
        If e.FocusedRowHandle < 0 Then Exit Sub
        PreencheTextBoxs(e.FocusedRowHandle)
        Dim eliminado As Boolean = False
        Try : eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")) : Catch ex As Exception : End Try

        If eliminado Then
            ' PreencheTextBoxs has just filled txtId, so DesbloquearControlos keeps the code box
            ' disabled and an existing row's code can't be changed from here. Deleted rows are
            ' locked completely.
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If

    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim hit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location())
        ' Only a left press on a data cell allows the next row change. Keyboard moves use whatever
        ' the last mouse press set.
        If hit.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Leaving the focused row is refused unless podeMudarSelecao is True. Code that moves
        ' focus itself, like the DataSourceChanged handler, sets the flag first.
        e.Allow = podeMudarSelecao
    End Sub

    '================================================================================
    '================================================================================
    '================================================================================

    Private Sub BloquearControlos()
        ' Used for soft-deleted rows and after a successful delete.
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only while txtId is empty, that is, for new rows.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True
        ' Either right is enough to enable Save here.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar
    End Sub

    '================================================================================
    '================================================================================
    '================================================================================

    Private Sub PreencheTextBoxs(linha As Integer)
        Dim id As Integer?
        Dim codigo As String, descricao As String

        Try
            ' An empty or non-numeric id text throws, so the method stops before any field is
            ' changed.
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Try : codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo")) : Catch ex As Exception : codigo = String.Empty : End Try
        Try : descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao")) : Catch ex As Exception : descricao = String.Empty : End Try

        ' The Integer? value is written back into the box as text.
        txtId.Text = id.Value
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao

    End Sub

    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""

        ' Leaves no row focused, so the grid matches the emptied fields.
        GridView1.FocusInvalidRow()
    End Sub

    '================================================================================
    '================================================================================
    '================================================================================


    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        Dim error_ As Boolean = False
        ' An empty txtId means insert; any other value means an update of that id.
        Dim insert As Boolean = String.IsNullOrEmpty(txtId.Text)
        Dim idLinha As Integer? = Nothing
        Dim idxLinha As Integer

        If Not insert Then
            ' The id text is converted to Integer here. idxLinha keeps the grid position so focus
            ' can be restored after the reload.
            idLinha = txtId.Text
            idxLinha = GridView1.FocusedRowHandle
        End If

        ' An insert needs criar and an update needs alterar. The message names the right that is
        ' missing.
        If insert And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        Else
            If Not insert And Not alterar Then
                MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
                Exit Sub
            End If
        End If

        If Not insert Then
            ' An update needs an explicit Yes before anything else happens; an insert goes
            ' straight to validation.
            Dim msgAlertarLinha As String = msg_alterar_linha_ID.Replace("[ID]", idLinha.Value)
            Dim msgRes As MsgBoxResult = MsgBox(msgAlertarLinha, MsgBoxStyle.YesNo, "CYBEZO")
            If msgRes <> MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Dim codigo As String
        Try
            codigo = txtCodigo.Text
            ' Empty text or text made only of spaces is rejected here.
            If String.IsNullOrWhiteSpace(codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_posicao_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        Dim descricao As String
        Try
            descricao = txtDescricao.Text
            ' Same rule as for the code: a blank description stops the save and puts focus back in
            ' the box.
            If String.IsNullOrWhiteSpace(descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try


        '-------
        '-------
        '-------
        Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        Try
            cn.Open()
            cmd.Connection = cn

            If insert Then
                ' The id column is not listed, so the table generates it. The registration date
                ' comes from the server clock.
                cmd.CommandText = "INSERT INTO [Tbl_Armazens_Posicoes] (strCodPosicao, strDescricao, dtmDataRegisto, strUserRegisto) " &
                    "VALUES (@codigo, @descricao, GETDATE(), @utilizador)"
            Else
                cmd.CommandText = "UPDATE [Tbl_Armazens_Posicoes] " &
                    "SET [strCodPosicao] = @codigo, " &
                    "[strDescricao] = @descricao, " &
                    "[dtmDataAlteracao] = GETDATE(), [strUserAlteracao] = @utilizador " &
                    "WHERE [intId] = @id"
                cmd.Parameters.AddWithValue("@id", If(idLinha.HasValue, CObj(idLinha.Value), DBNull.Value))
            End If

            ' Both values were checked as non-blank above, so DBNull is not sent. The text is
            ' stored as typed, without trimming.
            cmd.Parameters.AddWithValue("@codigo", If(Not String.IsNullOrWhiteSpace(codigo), CObj(codigo), DBNull.Value))
            cmd.Parameters.AddWithValue("@descricao", If(Not String.IsNullOrWhiteSpace(descricao), CObj(descricao), DBNull.Value))
            cmd.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))

            cmd.ExecuteNonQuery()

        Catch ex As Exception

            Dim msgErro As String = ex.Message
            If TypeOf ex Is SqlClient.SqlException Then
                ' 2627 is SQL Server's unique or primary key violation, which is shown as the
                ' duplicate-code message. Any other error shows its own text.
                If CType(ex, SqlClient.SqlException).Number = 2627 Then
                    msgErro = msg_exist_posicao_c_mesmo_codigo
                End If
            End If

            MsgBox("ERROR: " & msgErro & vbCrLf & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            error_ = True
        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try

        ' On failure the fields keep what was typed, so the user can correct it and save again.
        If error_ Then Exit Sub

        AtualizarGrelha()
        LimpaTextBoxs()
        If insert Then
            ' After an insert the last visible row is focused. That is the new row only when the
            ' view's order places it last.
            GridView1.MoveLastVisible()
        Else
            ' Focus returns to the row position the edited row had before the reload.
            GridView1.FocusedRowHandle = idxLinha
        End If
    End Sub

    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        ' Shares the permission and selection checks of the context-menu path.
        MenuContexto_Eliminar()
    End Sub

    Private Sub FormArmazensPosicoes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    Private Sub FormArmazensPosicoes_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The form opens maximized by default; the second constructor can turn this off.
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' This runs on every rebind, including the assignment of Nothing, until the starting code
        ' is found.
        If String.IsNullOrWhiteSpace(codigo_inicial) Then
            Exit Sub
        End If

        Dim index = GridView1.LocateByValue("col_codigo", codigo_inicial)
        If GridView1.IsValidRowHandle(index) Then
            ' The flag is set so that BeforeLeaveRow lets this programmatic focus change through.
            podeMudarSelecao = True
            GridView1.FocusedRowHandle = index
            GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
            ' Cleared so that later reloads don't jump back to this row.
            codigo_inicial = String.Empty
        End If
    End Sub

    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        ' Runs on the worker thread and reassigns the message fields that the UI handlers read. In
        ' some places the dictionary keys differ from the field names, for example
        ' msg_n_possivel_det_ID for msg_n_possivel_det_ID_posicao.
        Dim form As String = Me.Name

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        msg_n_possivel_det_ID_posicao = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_det_ID")
        msg_posicao_ja_eliminada = Class_SolretorDicionario.UpdateText(form, "msg_item_ja_eliminado")
        msg_eliminar_posicao = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")
        msg_cod_posicao_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_descricao_n_valida")
        msg_exist_posicao_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(form, "msg_exist_item_c_mesmo_codigo")

    End Sub

End Class

' Maintains the article categories table through a grid and a detail panel. The grid lists rows
' from Class_SolretorCategoria.GetView, filtered to rows not marked deleted, and focusing a row
' copies its id, code and description into the text boxes. Saving inserts a new row when txtId is
' empty and otherwise updates the row whose id it holds. Deleting only flags the row as deleted
' and records the user and time. Each successful save, and every delete attempt, reloads the grid.
' When built with translation on, Load takes captions, profile permissions and level-based
' visibility from the dictionary, and a background worker swaps in translated messages; otherwise
' all three permissions are granted.
Imports PELVETOR.Class_SolretorDicionario

Public Class FormCategorias

    ''' <summary>
    ''' Permission flags read by the save and delete handlers and by the control-locking helpers.
    ''' They start False and are set True only on the untranslated path of Load; on the translated
    ''' path they are passed to GetFormPermissions.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False

    ''' <summary>
    ''' Read in Shown rather than in the constructor to maximize the window. codigo_inicial is the
    ''' code the grid should focus once it is found after a load.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    Private codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Set only by the constructor and read once in Load to choose between dictionary-driven setup
    ''' and full permissions.
    ''' </summary>
    Private traduzir_form As Boolean = False

    ' MENSAGENS
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    ''' <summary>
    ''' Default message texts, used until the dictionary worker replaces them, and kept if
    ''' translation is off.
    ''' </summary>
    Private msg_sem_perm_alterar As String = "Sem permissão para editar"
    Private msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Private msg_selec_linha As String = "Selecione uma linha"
    Private msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Private msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Private msg_cod_n_valido As String = "Código não válido"
    Private msg_descricao_n_valida As String = "Descrição não válida"
    Private msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' The [CODIGO] and [ID] tokens are replaced with the row's code or id just before the message
    ''' box is shown.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    '############################################################
    ' INICIALIZAÇÃO FORMULÁRIO
    '############################################################
    Public Sub New(Optional Traduzir As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        traduzir_form = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the other constructor, so InitializeComponent runs once and the translation flag
    ''' is set before the extra options.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)

        Me.New(Traduzir)

        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial

    End Sub

    ''' <summary>
    ''' Permissions must be settled before CarregarGrelha, because the grid load applies per-column
    ''' permissions for this form.
    ''' </summary>
    Private Sub FormCategorias_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If traduzir_form Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        CarregarGrelha()

    End Sub

    ''' <summary>
    ''' Captions are looked up by form name plus control name. The form's own title uses the key
    ''' "Form". Permissions and visibility are applied before the captions. The message worker
    ''' starts last, so a message shown before it finishes still uses the default text.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim n As String = Name

        Text = UpdateText(n, "Form")

        CarregarPermissoes(n)

        ' CONTROLOS
        lblTitle.Text = UpdateText(n, lblTitle.Name)
        sbAtualizar.Text = UpdateText(n, sbAtualizar.Name)
        sbNovaLinha.Text = UpdateText(n, sbNovaLinha.Name)
        sbGravar.Text = UpdateText(n, sbGravar.Name)
        sbEliminar.Text = UpdateText(n, sbEliminar.Name)
        sbFechar.Text = UpdateText(n, sbFechar.Name)

        gbInfo.Text = UpdateText(n, gbInfo.Name)

        lblId.Text = UpdateText(n, lblId.Name)
        lblCodigo.Text = UpdateText(n, lblCodigo.Name)
        lblDescricao.Text = UpdateText(n, lblDescricao.Name)

        bwDicionario.RunWorkerAsync()

    End Sub
    '############################################################

    '############################################################
    ' IMPLEMENTA PERMISSÕES UTILIZADORES
    '############################################################
    Private Sub CarregarPermissoes(form As String)

        ' PERMISSÕES GLOBAIS
        GetFormPermissions(GlobalIdPerfil, form, criar, alterar, eliminar)

        ' Each control has a required level from the dictionary, and it is hidden when the
        ' profile's form level is lower. For example, form level 3 against a required level of 5
        ' hides the control; a required level of 3 keeps it.
        Dim formLevel As Integer = GetNivelFormulario(GlobalIdPerfil, form)

        ' This starting value is always overwritten by the first GetNivel call before it is
        ' compared.
        Dim level As Integer = 9

        ' TÍTULO
        level = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If formLevel < level Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        ' GROUPBOX
        level = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If formLevel < level Then

            ' When the group box is hidden, only the split container's second panel remains
            ' visible, and the per-field checks in the Else branch are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2

        Else

            ' ID
            level = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If formLevel < level Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            ' CÓDIGO
            level = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If formLevel < level Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            ' DESCRIÇÃO
            level = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If formLevel < level Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If


        End If

        ' NOVO
        level = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If formLevel < level Then
            sbNovaLinha.Visible = False
        Else
            ' A visible button can still be disabled when the matching permission is missing.
            sbNovaLinha.Enabled = Me.criar
        End If

        ' GRAVAR
        level = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If formLevel < level Then
            sbGravar.Visible = False
        Else
            ' Here Gravar is enabled only when both alterar and criar are granted.
            ' DesbloquearControlos later enables it when either one is granted.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        ' ELIMINAR
        level = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If formLevel < level Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        ' ATUALIZAR
        level = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If formLevel < level Then
            sbAtualizar.Visible = False
        End If

    End Sub
    '############################################################

    '############################################################
    ' CARREGAR GRELHA
    '############################################################
    Private Sub CarregarGrelha()

        ' Load data into DataSource
        GridControl1.DataSource = Class_SolretorCategoria.GetView(Nothing, Nothing)

        ' Translate GridView's Columns
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' The column name is set to its field name, for example col_codigo, so that the
            ' caption lookup and atualizaPermissoesGrelhaGridView use the same key.
            col.Name = col.FieldName
            col.Caption = UpdateText(Me.Name, col.Name)
        Next

        ' Atualizar permissões
        atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Filtra os ITENS ELIMINADOS
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        ' Atualiza VIEW
        GridView1.BestFitColumns()
        GridView1.RefreshData()

    End Sub

    ''' <summary>
    ''' The grid filter hides deleted rows, so this strike-through gray style only shows once the
    ''' user clears or changes that filter. A value that cannot be read as Boolean leaves the row
    ''' unstyled.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        ' Negative handles are not data rows, so they have no col_eliminado value to test.
        If e.RowHandle >= 0 Then

            Try
                If CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If
            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Clears the data source before CarregarGrelha assigns a fresh one. This raises
    ''' DataSourceChanged, where any pending codigo_inicial is located.
    ''' </summary>
    Private Sub AtualizarGrelha()

        GridControl1.DataSource = Nothing
        CarregarGrelha()

    End Sub

    ''' <summary>
    ''' After a refresh, no row is focused and the fields are empty and unlocked, ready for a new
    ''' entry.
    ''' </summary>
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click

        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()

    End Sub
    '############################################################

    '############################################################
    ' NOVA LINHA GRELHA
    '############################################################
    Private Sub sbNovaLinha_Click(sender As System.Object, e As System.EventArgs) Handles sbNovaLinha.Click

        ' Emptying txtId is what makes the next Gravar click an insert. It also unlocks txtCodigo
        ' through DesbloquearControlos.
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()

    End Sub
    '############################################################

    '############################################################
    ' MENU CONTEXTO
    '############################################################
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        ' Column header menus are suppressed entirely; row menus get a header plus one delete
        ' item.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then

            e.Allow = False

        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then

            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

            ' create menu caption (header)
            Dim itemHeader As New DevExpress.Utils.Menu.DXMenuHeaderItem
            ' The header shows the focused row's code, which is not necessarily the row that was
            ' right-clicked.
            itemHeader.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_codigo"))

            ' create menu item
            Dim item As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            item.BeginGroup = True

            ' The delete item stays visible but is disabled for rows already flagged deleted.
            If CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))) Then
                item.Enabled = False
            End If

            ' Add item to menu
            e.Menu.Items.Add(itemHeader)
            e.Menu.Items.Add(item)
        End If

    End Sub

    ''' <summary>
    ''' Shared by the context menu and the Eliminar button. It checks permission first, then
    ''' requires a focused data row; a negative handle means no row is focused.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()

        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Nº Linha GridView
        Dim nr_linha As Integer = -1

        Try
            nr_linha = GridView1.FocusedRowHandle
            If nr_linha < 0 Then Throw New Exception()
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Eliminar
        EliminarLinha(nr_linha)

    End Sub

    ''' <summary>
    ''' Reads the id and the deleted flag from the grid, asks for confirmation showing the code, and
    ''' flags the row. The grid is reloaded afterwards even when the update fails. The controls are
    ''' locked only on success.
    ''' </summary>
    Private Sub EliminarLinha(linha As Integer)

        Dim id As Integer

        ' Tenta obter o ID
        Try
            ' The display text is converted implicitly to Integer. Text that does not convert
            ' lands in the Catch and stops the delete with a message.
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Já se encontra eliminado?
        Dim eliminado As Boolean = False

        Try
            ' If the flag cannot be read as Boolean, the row is treated as not deleted and the
            ' delete continues.
            eliminado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch

        End Try

        If eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Eliminar?
        Dim codigo As String

        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch
            codigo = String.Empty
        End Try

        Dim msg_eliminar_com_cod As String = msg_eliminar_item.Replace("[CODIGO]", codigo)

        ' Any answer other than Yes cancels without touching the database.
        If Not MsgBox(msg_eliminar_com_cod, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then Exit Sub

        ' Eliminar
        Dim objConn As New SqlClient.SqlConnection(conexao)
        Dim objCmd As New SqlClient.SqlCommand

        Dim sucesso As Boolean = True

        Try
            objConn.Open()

            objCmd.Connection = objConn

            ' The row is kept and only flagged, with the server time and the current user. A
            ' Nothing GlobalUtilizador is sent as an empty string.
            objCmd.CommandText = "UPDATE [Tbl_Artigos_Categorias] Set [bitEliminado] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = @user WHERE [intId] = " & id
            objCmd.Parameters.AddWithValue("@user", If(GlobalUtilizador, String.Empty))

            objCmd.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ' Leaves the controls unlocked so the user can retry. The grid is still reloaded
            ' below.
            sucesso = False
        Finally
            objConn.Close()
            objCmd = Nothing
            objConn = Nothing
        End Try

        ' Deu ok...
        If sucesso Then
            ' BLOQUEIA CONTROLOS
            BloquearControlos()
        End If

        ' Actualiza
        AtualizarGrelha()

    End Sub
    '############################################################

    '############################################################
    ' BLOQUEAR EDIT GRELHA
    '############################################################
    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor

        ' Cancels in-grid editing for the focused row when it is flagged deleted. A DBNull flag is
        ' skipped, so editing is allowed.
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)

        Dim val As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, Me.GridView1.Columns("col_eliminado"))
        If Not IsDBNull(val) Then
            If val = True Then
                ' bloquear edição células
                e.Cancel = True
            End If
        End If

    End Sub
    '############################################################

    '############################################################
    ' FECHAR FORMULÁRIO
    '############################################################
    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click

        Close()

    End Sub
    '############################################################

    '############################################################
    ' MUDANÇA LINHA GRELHA
    '############################################################

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        ' Se não há linha selecionada..
        If e.FocusedRowHandle < 0 Then Exit Sub

        ' Fills the fields first, then locks them for deleted rows or unlocks them for live ones.
        PreencheTextBoxs(e.FocusedRowHandle)

        Dim eliminado As Boolean = False

        Try
            eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, Me.GridView1.Columns("col_eliminado")))

        Catch ex As Exception

        End Try

        ' Deleted rows stay visible in the fields but cannot be saved or deleted again.
        If eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If

    End Sub

    '############################################################
    ' DETECTAR CLIQUE NA LINHA
    '############################################################
    Private podeMudarSelecao As Boolean = False

    ''' <summary>
    ''' Records whether this press was a left click on a cell. BeforeLeaveRow reads this to decide
    ''' whether the focused row may change.
    ''' </summary>
    Private Sub GridView1_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown

        'Note that hit info is calculated before MouseDown occurs
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)

        'True if a cell is clicked when the left mouse button is pressed
        If info.InRowCell And e.Button = Windows.Forms.MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    ''' <summary>
    ''' A row change is allowed after a left click on a cell, or when no mouse button is held, which
    ''' covers keyboard moves and code. A press on headers, empty space or with another button keeps
    ''' the current row.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow

        'If mouse is clicked on the cell, allow row change
        e.Allow = podeMudarSelecao OrElse Windows.Forms.Control.MouseButtons = Windows.Forms.MouseButtons.None

    End Sub
    '############################################################

    '############################################################
    ' ACTIVA/DESACTIVA CONTROLOS
    '############################################################
    Private Sub BloquearControlos()

        ' Used for deleted rows and after a successful delete. txtId stays unchanged, so the
        ' fields still show the row.
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False

    End Sub

    Private Sub DesbloquearControlos()

        ' The code is editable only for a new entry (empty txtId). An existing row's code is shown
        ' but cannot be typed over.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True
        sbGravar.Enabled = alterar OrElse criar
        ' Gravar needs alterar or criar; the Gravar and Eliminar handlers check criar, alterar
        ' and eliminar again before acting.
        sbEliminar.Enabled = eliminar

    End Sub
    '############################################################

    '############################################################
    ' PREENCHE TEXTBOXS
    '############################################################
    Private Sub PreencheTextBoxs(linha As Integer)

        ' The id is taken from the cell's display text and converted implicitly. If that fails, a
        ' message is shown and the text boxes keep their previous values.
        Dim id As Integer?

        Try
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim codigo As String

        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch
            codigo = String.Empty
        End Try

        Dim descricao As String

        Try
            descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch
            descricao = String.Empty
        End Try

        ' Writing the id here switches the next Gravar click to an update of this row.
        txtId.Text = id
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao

    End Sub
    '############################################################

    '############################################################
    ' LIMPA TEXTBOXS
    '############################################################
    Private Sub LimpaTextBoxs()

        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""

        ' Clears the grid focus so no row is selected while a new entry is typed.
        GridView1.FocusInvalidRow()

    End Sub
    '############################################################

    '############################################################
    ' BOTÃO GRAVAR
    '############################################################
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        ' Set to True only when the database call throws. In that case the grid refresh and
        ' refocusing below are skipped, and the form stays open.
        Dim fechar_form As Boolean = False

        ' Operação de INSERIR novo item?
        Dim insert As Boolean

        ' Obtém ID da linha
        Dim id_linha As Integer? = Nothing
        Dim nr_linha As Integer

        ' An empty txtId means insert. For example, txtId "12" means update the row with intId 12.
        If String.IsNullOrEmpty(txtId.Text) Then
            insert = True
        Else
            insert = False
            id_linha = CInt(txtId.Text)
            ' Remembered so the same row handle can be refocused after the grid is reloaded.
            nr_linha = GridView1.FocusedRowHandle
        End If

        ' NÃO PODE CRIAR E NÃO PODE EDITAR
        If insert And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        If Not insert And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Confirmar alteração
        If Not insert Then
            ' Only updates ask for confirmation; inserts proceed directly once the fields pass the
            ' checks.
            Dim msg_alterar_com_ID As String = msg_alterar_linha_ID.Replace("[ID]", id_linha)
            If Not MsgBox(msg_alterar_com_ID, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If

        Dim codigo As String
        Dim descricao As String

        ' CÓDIGO
        Try
            codigo = txtCodigo.Text
            ' An empty code or one made only of spaces is rejected here.
            If String.IsNullOrWhiteSpace(codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        ' Descrição
        Try
            descricao = txtDescricao.Text
            ' The same rule as the code: empty or whitespace-only text is rejected and focus
            ' returns to the field.
            If String.IsNullOrWhiteSpace(descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        Dim objConn As New SqlClient.SqlConnection(conexao)
        Dim objCmd As New SqlClient.SqlCommand

        Try
            objConn.Open()

            objCmd.Connection = objConn

            If insert Then
                ' inserir
                objCmd.CommandText = "INSERT INTO [Tbl_Artigos_Categorias] (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) " &
                    "VALUES (@codigo, @descricao, GETDATE(), @user)"
            Else
                ' Alterar
                objCmd.CommandText = "UPDATE [Tbl_Artigos_Categorias] SET " &
                    "[strCodigo] = @codigo" _
                    & ", [strDescricao] = @descricao" _
                    & ", [dtmDataAlteracao] = GETDATE(), [strUserAlteracao] = @user" _
                    & " WHERE [intId] = " & If(id_linha.HasValue, CStr(id_linha), Nothing)
            End If

            ' Both values have already passed the whitespace checks above, so these always send
            ' the text rather than DBNull.
            objCmd.Parameters.AddWithValue("@codigo", If(Not String.IsNullOrWhiteSpace(codigo), CObj(codigo), DBNull.Value))
            objCmd.Parameters.AddWithValue("@descricao", If(Not String.IsNullOrWhiteSpace(descricao), CObj(descricao), DBNull.Value))
            objCmd.Parameters.AddWithValue("@user", If(GlobalUtilizador, String.Empty))

            objCmd.ExecuteNonQuery()

        Catch ex As Exception

            Dim msg As String = ex.Message & vbNewLine & ex.StackTrace
            If TypeOf (ex) Is SqlClient.SqlException Then
                ' 2627 is SQL Server's unique or primary key violation, reported as a duplicate
                ' item instead of the raw error.
                Select Case CType(ex, SqlClient.SqlException).Number
                    Case 2627
                        msg = msg_exist_item_c_mesmo_codigo
                End Select
            End If
            MsgBox("ERROR: " & msg, MsgBoxStyle.Critical, "CYBEZO")
            fechar_form = True

        Finally
            objConn.Close()
            objCmd = Nothing
            objConn = Nothing
        End Try

        ' Não deu erro na bd...
        If Not fechar_form Then

            AtualizarGrelha()
            LimpaTextBoxs()

            ' Posiciona no registo inserido/editado
            If insert Then
                ' A new row is assumed to land at the end of the view, so focus moves to the last
                ' visible row.
                GridView1.MoveLastVisible()
            Else
                ' The handle saved before the reload points at the same position, which is the
                ' edited row if the ordering has not changed.
                GridView1.FocusedRowHandle = nr_linha
            End If

        End If

    End Sub
    '############################################################

    '############################################################
    ' BOTÃO ELIMINAR
    '############################################################
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click

        ' Eliminar
        MenuContexto_Eliminar()

    End Sub
    '############################################################

    Private Sub FormCategorias_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Disposes the form as it closes, so an instance cannot be reopened after closing.
        Me.Dispose()

    End Sub

    Private Sub FormCategorias_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        ' Applied once the form is first shown, after Load has filled the grid.
        If abrir_form_maximizado Then
            WindowState = FormWindowState.Maximized
        End If

    End Sub

    '############################################################
    ' POSICIONA NO CÓDIGO INICIAL PASSADO POR PARÂMETRO
    '############################################################
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        ' Runs on every data source change. The pending code is searched in col_codigo and focused
        ' if found.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then

            Dim row = GridView1.LocateByValue("col_codigo", codigo_inicial)

            If GridView1.IsValidRowHandle(row) Then

                ' Setting the flag lets BeforeLeaveRow allow this change even if a mouse button
                ' happens to be held.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = row
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)

                ' Cleared only when found, so later reloads do not jump back. A code not found is
                ' tried again on the next load.
                codigo_inicial = String.Empty

            End If

        End If

    End Sub

    '############################################################
    ' DICIONÁRIO
    '############################################################
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        ' Runs on a worker thread and only reassigns message strings, not controls. Each message
        ' switches from its default as soon as its line runs.
        Dim n As String = Name

        ' MENSAGENS
        msg_sem_perm_eliminar = UpdateText(n, "msg_sem_perm_eliminar")
        msg_selec_linha = UpdateText(n, "msg_selec_linha")
        msg_n_possivel_det_ID = UpdateText(n, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = UpdateText(n, "msg_item_ja_eliminado")
        msg_eliminar_item = UpdateText(n, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = UpdateText(n, "msg_n_possivel_obter_dados_linha")

        msg_sem_perm_criar = UpdateText(n, "msg_sem_perm_criar")
        msg_sem_perm_alterar = UpdateText(n, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = UpdateText(n, "msg_alterar_linha_ID")
        msg_cod_n_valido = UpdateText(n, "msg_cod_n_valido")
        msg_descricao_n_valida = UpdateText(n, "msg_descricao_n_valida")
        ' This message is looked up with the key msg_exist_c_mesmo_codigo, which differs from the
        ' field name.
        msg_exist_item_c_mesmo_codigo = UpdateText(n, "msg_exist_c_mesmo_codigo")
    End Sub
    '############################################################
End Class

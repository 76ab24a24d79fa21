''' <summary>
''' Lists equipment records from Class_SolretorEquipamento.getView in a DevExpress grid, mirrors the
''' focused row into text boxes, and inserts, updates or marks rows inactive in Tbl_Equipamentos
''' through parameterized SQL. Focusing a row fills the boxes and locks or unlocks the editors;
''' every save or delete then rebinds the grid through AtualizarGrelha. The three permission flags
''' gate the buttons and are checked again inside each action. Row focus changes only when
''' podeMudarSelecao allows it, and that flag is set by MouseDown and by DataSourceChanged. When
''' TRADUZIR is set, captions and permissions are loaded during Load and message texts are loaded on
''' a BackgroundWorker.
''' </summary>
Public Class FormEquipamentos

    ''' <summary>
    ''' Permission flags. They default to False and Load sets all three True when TRADUZIR is off;
    ''' otherwise they are passed to GetFormPermissions in CarregarPermissoes.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False

    ''' <summary>
    ''' Applied in the Shown handler rather than in Load.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of a row to focus once the grid is bound. DataSourceChanged clears it after the first
    ''' match, so later reloads keep their own focus.
    ''' </summary>
    Private codigo_inicial As String = String.Empty

    'Controle de tradução
    Private TRADUZIR As Boolean = False

    'Traduções
    Private msg_sem_perm_criar As String = "Sem permissão para criar"
    ''' <summary>
    ''' Default texts, overwritten in bwDicionario_DoWork when TRADUZIR is set.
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
    ''' EliminarLinha replaces the [CODIGO] token with the row's code, so a translated text needs
    ''' the same token for the code to appear.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    ''' <summary>
    ''' The [ID] token is replaced with the record id in the save handler.
    ''' </summary>
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    Public Sub New(Optional ByVal Traduzir As Boolean = False)
        InitializeComponent()
        Me.TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Me.New runs InitializeComponent and stores TRADUZIR before the extra fields are set.
    ''' </summary>
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    ''' <summary>
    ''' Permissions must be settled before CarregarGrelha binds the grid, because binding can focus
    ''' a row and DesbloquearControlos reads the flags.
    ''' </summary>
    Private Sub FormEquipamentos_Load(sender As Object, e As EventArgs) Handles Me.Load
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        CarregarGrelha()
    End Sub

    Private Sub FormEquipamentos_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' Each control's text is looked up by the form name plus the control's Name, so renaming a
    ''' control changes its dictionary key.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim form As String = Me.Name
        'Titulo do Form
        Me.Text = Class_SolretorDicionario.UpdateText(form, "Form")
        CarregarPermissoes(form)
        'Controlos
        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)

        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(form, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(form, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(form, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(form, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(form, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(form, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(form, lblDescricao.Name)

        ' Message texts load in the background, so the Portuguese defaults apply until the worker
        ' finishes.
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Each control has a required level; it is hidden when the profile's level for this form is
    ''' lower. Example: form level 2 and control level 3 give 2 &lt; 3, so the control is hidden.
    ''' Controls that stay visible are enabled from the permission flags.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        'Extrair os dados das permissões
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        Dim nivel_id_form As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' This starting 9 is overwritten by the first GetNivel call before any comparison.
        Dim nivel_id_controlo As Integer = 9

        'Máscara de permissão - Permissão de ação 
        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivel_id_form < nivel_id_controlo Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivel_id_form < nivel_id_controlo Then
            ' Hiding gbInfo shows only Panel2, and the per-field checks in the Else branch are
            ' skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel_id_form < nivel_id_controlo Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivel_id_form < nivel_id_controlo Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel_id_form < nivel_id_controlo Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If
        End If

        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If nivel_id_form < nivel_id_controlo Then
            sbNovaLinha.Visible = False
        Else
            sbNovaLinha.Enabled = criar
        End If

        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivel_id_form < nivel_id_controlo Then
            sbGravar.Visible = False
        Else
            ' Here Gravar needs both flags, while DesbloquearControlos later enables it with
            ' either one.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivel_id_form < nivel_id_controlo Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        nivel_id_controlo = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivel_id_form < nivel_id_controlo Then
            sbAtualizar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Columns are renamed to their FieldName so that Columns("col_...") lookups and the dictionary
    ''' caption keys both use field names. Captions are translated even when TRADUZIR is off.
    ''' </summary>
    Private Sub CarregarGrelha()
        'Definir sempre a Grelha a partir daqui

        '-----------------------------------------------------------------------------------------
        '   ALTERAR NESTE OUTRO FICHEIRO...
        GridControl1.DataSource = Class_SolretorEquipamento.getView()
        '------------------------------------------------------------------------------------------

        For Each c As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            c.Name = c.FieldName
            c.Caption = Class_SolretorDicionario.UpdateText(Me.Name, c.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Name, GridView1)

        ' Inactive rows are hidden by default; the strike-out style in RowStyle only shows if this
        ' filter is changed.
        GridView1.ActiveFilterString = "[col_inativo] = False"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles are not data rows. A value that cannot convert to Boolean, such as
        ' DBNull, lands in the empty Catch and leaves the row unstyled.
        If e.RowHandle >= 0 Then
            Try
                Dim ina As Boolean = GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_inativo"))
                If ina Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing DataSource before rebinding makes the grid drop the old view. Each assignment
    ''' raises DataSourceChanged, where codigo_inicial may refocus a row.
    ''' </summary>
    Private Sub AtualizarGrelha()
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()

        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click
        ' With txtId cleared, DesbloquearControlos enables txtCodigo, and the next save takes the
        ' insert path.
        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Column header menus are suppressed. Row menus get a header with the code and a delete
        ' item that is disabled for inactive rows.
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            Dim header As DevExpress.Utils.Menu.DXMenuHeaderItem = New DevExpress.Utils.Menu.DXMenuHeaderItem()
            ' This uses the focused row, not the row under the cursor. BeforeLeaveRow keeps a
            ' right click from moving focus, so it is the row shown in the text boxes.
            header.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))

            Dim itemEncomenda As DevExpress.Utils.Menu.DXMenuItem = New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))
            itemEncomenda.BeginGroup = True

            If CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_inativo"))) Then
                itemEncomenda.Enabled = False
            End If

            e.Menu.Items.Add(header)
            e.Menu.Items.Add(itemEncomenda)
        End If
    End Sub

    ''' <summary>
    ''' Takes no parameters; VB relaxed delegate conversion lets it be wrapped as an EventHandler
    ''' for the menu item.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Dim linha_selecionada As Integer

        Try
            linha_selecionada = GridView1.FocusedRowHandle
            ' A handle below zero, such as after FocusInvalidRow, counts as no selection and is
            ' sent to the Catch by the throw.
            If linha_selecionada < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        EliminarLinha(linha_selecionada)
    End Sub

    ''' <summary>
    ''' The id is parsed from the display text and a failed parse aborts. Rows already inactive are
    ''' refused, and the user must confirm. The record is not deleted: bitInativo is set to 1 with
    ''' the time and user, and the default grid filter then hides it.
    ''' </summary>
    Private Sub EliminarLinha(ByVal linha As Integer)
        Dim id As Integer
        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim inativo As Boolean = False
        Try
            ' If the read fails, inativo stays False and the delete proceeds.
            inativo = GridView1.GetRowCellValue(linha, GridView1.Columns("col_inativo"))
        Catch ex As Exception

        End Try

        If inativo Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        'Criar a mensagem e perguntar se tem a certeza que quer eliminar o elemento
        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", codigo)
        If MsgBox(msg, vbQuestion + vbYesNo, "CYBEZO") <> vbYes Then
            Exit Sub
        End If

        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        Dim ok As Boolean = True
        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            myCommand.CommandText = "UPDATE [Tbl_Equipamentos] Set [bitInativo] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = " & _
                "@utilizador WHERE [intId] = @id"
            ' A Nothing user is stored as an empty string.
            myCommand.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))
            myCommand.Parameters.AddWithValue("@id", id)

            myCommand.ExecuteNonQuery()
        Catch odbcEx As Exception
            MsgBox("ERROR: " & odbcEx.Message & vbNewLine & odbcEx.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ok = False
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        ' Controls lock only when the update succeeded, but the grid is reloaded in both cases.
        If ok Then
            BloquearControlos()
        End If

        AtualizarGrelha()
    End Sub

    ''' <summary>
    ''' Inline editing is cancelled for inactive rows; a DBNull flag allows editing.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim aux As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_inativo"))
        If Not IsDBNull(aux) Then
            If aux = True Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles, such as those set by FocusInvalidRow in LimpaTextBoxs, return early so
        ' the boxes stay empty.
        If e.FocusedRowHandle < 0 Then Exit Sub
        PreencheTextBoxs(e.FocusedRowHandle)

        Dim inativo As Boolean = False
        Try
            inativo = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_inativo"))
        Catch ex As Exception

        End Try
        If inativo Then BloquearControlos() Else DesbloquearControlos()
    End Sub

    ''' <summary>
    ''' True only when the last mouse press was a left click inside a row cell, or when
    ''' DataSourceChanged has just found codigo_inicial.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        podeMudarSelecao = hi.InRowCell And e.Button = MouseButtons.Left
    End Sub

    ''' <summary>
    ''' Leaving a row is allowed only when the last mouse press was a left click inside a cell, or
    ''' when DataSourceChanged focuses the initial code. A right click or a click outside a cell
    ''' sets the flag False, so the focused row stays put and the context menu acts on the row
    ''' already shown in the text boxes.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Used for inactive rows and after a successful delete. The Nova Linha and Atualizar buttons
    ''' stay available.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False

        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only when there is no id, that is, for a new row. Existing records
        ' keep their code from the UI.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True

        ' Either flag enables Gravar; the save handler checks the flag for the insert or update
        ' case it takes.
        sbGravar.Enabled = alterar OrElse criar
        ' MenuContexto_Eliminar also checks eliminar before acting.
        sbEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' Values come from the cells' display text. An id that cannot be parsed shows an error and
    ''' leaves the boxes unchanged; a missing code or description becomes empty.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        'Preencher as TextBoxs !
        Dim id As Integer?
        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        Dim descricao As String
        Try
            descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
            descricao = String.Empty
        End Try

        ' The Integer? is converted implicitly to its decimal text, which the save handler parses
        ' back with CInt.
        txtId.Text = id
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao
    End Sub

    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        ' Removing grid focus means that choosing the same row again raises FocusedRowChanged and
        ' refills the boxes.
        GridView1.FocusInvalidRow()
    End Sub

    ''' <summary>
    ''' An empty txtId means insert, otherwise update of that id. Only updates ask for confirmation.
    ''' The code is upper-cased and both fields must be non-empty.
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim ok As Boolean = False
        Dim nova_linha As Boolean
        Dim id As Integer? = Nothing

        If (String.IsNullOrEmpty(txtId.Text)) Then
            nova_linha = True
        Else
            nova_linha = False
            id = CInt(txtId.Text)
        End If

        If nova_linha And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        ElseIf Not nova_linha And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        'Pedir Confirmação de Edição
        If Not nova_linha Then
            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", id)
            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") <> vbYes Then
                Exit Sub
            End If
        End If

        'Obter o código e a validação!
        Dim codigo As String
        Try
            ' Example: "ab1" is stored as "AB1". Surrounding spaces are kept.
            codigo = UCase(txtCodigo.Text)
            If codigo = "" Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        Dim descricao As String
        Try
            descricao = txtDescricao.Text
            If descricao = "" Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            ' A value that is only spaces passes the empty check above but is written as NULL.
            ' Example: a description of "   " produces NULL in strDescricao.
            If nova_linha Then
                myCommand.CommandText = "INSERT INTO [Tbl_Equipamentos] (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) " &
                    "VALUES (" &
                    If(Not String.IsNullOrWhiteSpace(codigo), "@codigo", "NULL") & ", " &
                    If(Not String.IsNullOrWhiteSpace(descricao), "@descricao", "NULL") & ", " &
                    "GETDATE(), " &
                    "@utilizador)"
            Else
                myCommand.CommandText = "UPDATE [Tbl_Equipamentos] SET " &
                    "[strCodigo] = " & If(Not String.IsNullOrWhiteSpace(codigo), "@codigo", "NULL") & ", " &
                    "[strDescricao] = " & If(Not String.IsNullOrWhiteSpace(descricao), "@descricao", "NULL") & ", " &
                    "[dtmDataAlteracao] = GETDATE(), " &
                    "[strUserAlteracao] = @utilizador " &
                    "WHERE [intId] = @id"
                ' id has a value here because txtId was not empty and was parsed by CInt above.
                myCommand.Parameters.AddWithValue("@id", id.Value)
            End If
            ' These parameters are added even when the SQL text uses NULL instead of referencing
            ' them.
            myCommand.Parameters.AddWithValue("@codigo", codigo)
            myCommand.Parameters.AddWithValue("@descricao", descricao)
            myCommand.Parameters.AddWithValue("@utilizador", If(Class_SolretorGlobais.GlobalUtilizador, String.Empty))

            myCommand.ExecuteNonQuery()
        Catch odbcEx As Exception
            Dim s As String = odbcEx.Message
            If TypeOf (odbcEx) Is SqlClient.SqlException Then
                ' 2627 is the SQL Server error number for a primary key or unique constraint
                ' violation, so a duplicate code gets the friendlier message.
                If (TryCast(odbcEx, SqlClient.SqlException)).Number = 2627 Then
                    s = msg_exist_item_c_mesmo_codigo
                End If
            End If
            MsgBox("ERROR: " & s & vbNewLine & odbcEx.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            ' ok becomes True only when this Catch runs.
            ok = True
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        ' This block therefore runs only after a successful insert or update: it reloads the grid
        ' and clears the boxes. After a failure the typed values stay in place for correction.
        If Not ok Then
            AtualizarGrelha()
            LimpaTextBoxs()

            If nova_linha Then
                ' After an insert, focus moves to the last visible row.
                GridView1.MoveLastVisible()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shares the context-menu path, with the same permission check and selected-row check.
    ''' </summary>
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    Private Sub FormEquipamentos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' When the initial code is found, the flag is set so BeforeLeaveRow allows the focus change,
    ''' the row is focused and scrolled into view, and the code is cleared. If no row matches, the
    ''' code stays and is tried again on the next rebind.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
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
    ''' Runs on the BackgroundWorker thread and only reassigns the message fields. Form captions are
    ''' set synchronously in AtualizaFormTexts.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = Me.Name
        'Messages
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(form, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(form, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_descricao_n_valida")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(form, "msg_exist_item_c_mesmo_codigo")
    End Sub
End Class

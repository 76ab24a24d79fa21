' Maintains component types through a grid with a detail panel: the grid lists rows from
' Class_SolretorTipoComponente.getView, focusing a row copies its values into the detail fields,
' and the save and delete buttons write to Tbl_TiposComponente with parameterised SQL before
' reloading the grid. The permission flags criar, alterar and eliminar are set at load and gate
' the buttons, the context menu and each write. Deletion is soft: it sets bitInativo, and the grid
' filter hides rows carrying that flag. Row focus moves only after a left click in a cell or when
' a flag is set in code, and an optional initial code focuses its row once data arrives.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.Utils.Menu
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base

Public Class FormTiposComponente

#Region "Inicializações"
    ''' <summary>
    ''' The permission flags start False. They become True at load only when the form is opened
    ''' without translation; otherwise they stay False unless GetFormPermissions sets them.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False
    ''' <summary>
    ''' Read in the Shown handler, so the window is maximized after it first appears rather than
    ''' during construction.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus on opening. It is cleared once DataSourceChanged has focused that
    ''' row, so the selection happens only once.
    ''' </summary>
    Dim codigo_inicial As String = String.Empty

    ''' <summary>
    ''' Chooses between two load paths: dictionary texts plus stored permissions, or untranslated
    ''' texts with every action allowed.
    ''' </summary>
    Dim traduzirForm As Boolean = False

    Public Sub New(Optional ByVal Traduzir As Boolean = False)
        ' This call is required by the designer.
        InitializeComponent()

        traduzirForm = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the other constructor so InitializeComponent and the translation flag are set
    ''' before the extra options are stored.
    ''' </summary>
    Public Sub New(ByVal maximizado As Boolean, codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)
        Me.New(Traduzir)

        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    ''' <summary>
    ''' Permissions and texts must be resolved before the grid loads, because CarregarGrelha also
    ''' applies per-column permissions and captions.
    ''' </summary>
    Private Sub FormTiposComponente_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If traduzirForm Then
            'Títulos e labels
            AtualizaFormTexts()
        Else
            ' Without translation the stored profile permissions are never read, so every action
            ' is enabled.
            criar = True
            alterar = True
            eliminar = True
        End If

        'Carregar info da grelha
        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' When DataSourceChanged already found the initial code, it emptied codigo_inicial, and this
    ''' search is skipped. The search here runs only when that first attempt did not find the row.
    ''' </summary>
    Private Sub FormTiposComponente_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If (abrir_form_maximizado) Then
            WindowState = FormWindowState.Maximized
        End If

        If (Not String.IsNullOrWhiteSpace(codigo_inicial)) Then
            SelecionarLinha(codigo_inicial)
        End If
    End Sub

#End Region

#Region "Traduções"
    'Mensagens e Messagebox
    Dim msg_sem_perm_criar As String = "Sem permissão para criar"
    ''' <summary>
    ''' Default Portuguese texts. When translation is on, bwDicionario replaces them in the
    ''' background, so a message shown before that worker finishes still uses these defaults.
    ''' </summary>
    Dim msg_sem_perm_alterar As String = "Sem permissão para editar"
    Dim msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Dim msg_selec_linha As String = "Selecione uma linha"
    Dim msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Dim msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Dim msg_cod_n_valido As String = "Código não válido"
    Dim msg_descricao_n_valida As String = "Descrição não válida"
    Dim msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' [CODIGO] and [ID] in these templates are placeholders that the calling code replaces with
    ''' the row's values before showing the message.
    ''' </summary>
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Dim msg_impossivel_alterar_tipo As String = "Não é possível fazer com que este artigo deixe de ser Matéria Prima pois já existem componentes do tipo [CODIGO] com molde."

#End Region

#Region "Loads"
    ''' <summary>
    ''' Each caption is looked up by form name plus control name. Renaming a control in the designer
    ''' therefore changes the dictionary key it uses.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim formName As String = Me.Name

        Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")

        CarregarPermissoes(formName)

        'Títulos e labels
        Me.lblTitle.Text = Class_SolretorDicionario.UpdateText(formName, lblTitle.Name)

        'Botões
        Me.sbAtualizar.Text = Class_SolretorDicionario.UpdateText(formName, sbAtualizar.Name)
        Me.sbNovalinha.Text = Class_SolretorDicionario.UpdateText(formName, sbNovalinha.Name)
        Me.sbGravar.Text = Class_SolretorDicionario.UpdateText(formName, sbGravar.Name)
        Me.sbEliminar.Text = Class_SolretorDicionario.UpdateText(formName, sbEliminar.Name)
        Me.sbFechar.Text = Class_SolretorDicionario.UpdateText(formName, sbFechar.Name)

        Me.gbInfo.Text = Class_SolretorDicionario.UpdateText(formName, gbInfo.Name)
        Me.lblId.Text = Class_SolretorDicionario.UpdateText(formName, lblId.Name)
        Me.lblCodigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodigo.Name)
        Me.lblDescricao.Text = Class_SolretorDicionario.UpdateText(formName, lblDescricao.Name)

        ' Loads the message texts on a background worker so the form does not wait for them.
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Compares the profile's level for this form with the level each control requires. A control
    ''' is hidden when the user's level is lower; for example, user level 3 against a field needing
    ''' 5 hides it, while 5 against 5 keeps it.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        'Permissões
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        'Níveis de acesso
        Dim nv_user As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' The starting value 9 is replaced by the first GetNivel call before it is ever compared.
        Dim nv_campo As Integer = 9

        'Títulos e labels
        nv_campo = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nv_user < nv_campo Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        'Info Componente
        nv_campo = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nv_user < nv_campo Then
            ' When the whole info group is above the user's level, only the second panel of scc is
            ' shown, and the individual field checks below are skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            'Identificação
            nv_campo = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nv_user < nv_campo Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            'Código
            nv_campo = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nv_user < nv_campo Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            'Descrição
            nv_campo = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nv_user < nv_campo Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

            'Matéria Prima
            nv_campo = Class_SolretorDicionario.GetNivel(form, chkMatPrima.Name)
            If nv_user < nv_campo Then
                chkMatPrima.Visible = False
            End If

            'Calculado como percentagem
            nv_campo = Class_SolretorDicionario.GetNivel(form, chkPercentagem.Name)
            If nv_user < nv_campo Then
                chkPercentagem.Visible = False
            End If

        End If


        'Botão novo
        nv_campo = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
        If nv_user < nv_campo Then
            sbNovalinha.Visible = False
        Else
            ' A visible button is still disabled unless the matching permission flag is set.
            sbNovalinha.Enabled = criar
        End If

        'Botão gravar
        nv_campo = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nv_user < nv_campo Then
            sbGravar.Visible = False
        Else
            ' Save is enabled here only when both alterar and criar are set. DesbloquearControlos
            ' later sets it from either flag, so the state after the first row focus can differ
            ' from this one.
            sbGravar.Enabled = (alterar And criar)
        End If

        'Botão eliminar
        nv_campo = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nv_user < nv_campo Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        'Botão Atualizar
        nv_campo = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nv_user < nv_campo Then
            sbAtualizar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Reloads the view, then renames each column to its field name. Both the caption lookup and
    ''' atualizaPermissoesGrelhaGridView key on that name.
    ''' </summary>
    Private Sub CarregarGrelha()
        'Carregar info da grelha
        Me.GridControl1.DataSource = Class_SolretorTipoComponente.getView()

        For Each coluna As GridColumn In GridView1.Columns
            ' Row lookups elsewhere use the same names (col_id, col_codigo, col_eliminado and the
            ' others), so the view must expose columns with those field names.
            coluna.Name = coluna.FieldName
            coluna.Caption = Class_SolretorDicionario.UpdateText(Me.Name, coluna.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, Me.GridView1)

        ' Soft-deleted rows are hidden by default. A user can still show them by clearing the
        ' filter, and RowStyle then marks them.
        GridView1.ActiveFilterString = "[col_eliminado] = false"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    ''' <summary>
    ''' Draws rows flagged col_eliminado in gray strikeout. HighPriority makes this style override
    ''' other appearance settings.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles are group or special rows, which have no data cells.
        If (e.RowHandle >= 0) Then

            Try
                ' A null or missing col_eliminado makes CBool throw, and the empty Catch then
                ' leaves the row with its normal style.
                If (CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado")))) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If
            Catch ex As Exception
            End Try

        End If
    End Sub

#End Region

#Region "Grid"

    ''' <summary>
    ''' Clearing the DataSource first makes the grid rebuild completely, and it raises
    ''' DataSourceChanged again on reload.
    ''' </summary>
    Private Sub AtualizarGrelha()
        'Atualizar DataSource
        GridControl1.DataSource = Nothing
        'Recarregar Dados
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()

        ' The detail fields are cleared after reloading, so the form is left ready for a new
        ' entry.
        LimpaTextBoxs()

        DesbloquearControlos()
    End Sub

    ''' <summary>
    ''' Clearing txtId puts the form into insert mode: DesbloquearControlos then enables txtCodigo,
    ''' and saving treats the entry as new.
    ''' </summary>
    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovalinha.Click
        LimpaTextBoxs()

        DesbloquearControlos()

        txtCodigo.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        ' Right-clicking a column header shows no menu; right-clicking a row shows a header with
        ' that row's code and a delete option.
        If (e.MenuType = GridMenuType.Column) Then
            'Bloquear o menu de contexto que aparece quando o utilizador clica com o botão direito no cabeçalho
            e.Allow = False
        ElseIf (e.MenuType = GridMenuType.Row) Then
            'Menu de contexto da grelha
            Dim view As GridView = DirectCast(sender, GridView)

            'Criar Menu
            Dim header As New DXMenuHeaderItem()

            ' Uses the row that is already focused. A right-button MouseDown sets podeMudarSelecao
            ' False, so BeforeLeaveRow refuses any focus move caused by the right click.
            Dim codigo As String = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))
            header.Caption = codigo

            'Criar Opções do Menu
            Dim menuItemEliminar = New DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            ' Draws a separator line between the header and the delete item.
            menuItemEliminar.BeginGroup = True

            'Desativar botão de eliminar caso a linha já esteja eliminada
            If (CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado")))) Then
                ' The item is still shown for a deleted row, but it cannot be clicked.
                menuItemEliminar.Enabled = False
            End If

            'Mostrar Menu
            DirectCast(e.Menu, DXSubMenuItem).Items.Add(header)
            DirectCast(e.Menu, DXSubMenuItem).Items.Add(menuItemEliminar)
        End If
    End Sub

    ''' <summary>
    ''' Shared by the context menu and the delete button. It checks the permission and that a real
    ''' row is focused before EliminarLinha runs.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()
        If (Not eliminar) Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        'Validar linha selecionada
        Dim linha As Integer

        Try
            linha = GridView1.FocusedRowHandle
            ' A negative handle means no data row is focused, for example after LimpaTextBoxs
            ' called FocusInvalidRow.
            If (linha < 0) Then
                Throw New Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        EliminarLinha(linha)
    End Sub

    ''' <summary>
    ''' Soft delete: after checks and a confirmation, the row is marked inactive with the current
    ''' user and time instead of being removed.
    ''' </summary>
    Private Sub EliminarLinha(linha As Integer)
        'Validar ID selecionado
        Dim id As Integer

        Try
            ' The ID is taken from the display text and converted implicitly to Integer. An empty
            ' or non-numeric text throws, and the method stops with a message.
            id = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        'Verificar se já se encontra eliminado
        Dim eliminado As Boolean = False

        Try
            ' If the flag cannot be read, the row is treated as not deleted.
            eliminado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch ex As Exception
        End Try

        If (eliminado) Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        'Obter nome
        Dim cod As String

        Try
            cod = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            cod = String.Empty
        End Try

        ' With a code of "ABC", the prompt becomes "Deseja eliminar o item com o código ABC?". If
        ' the code cannot be read, it becomes an empty string.
        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", cod)

        'Validar se o utilizador pretende eliminar
        Dim result As Integer = MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO")

        If (result = MsgBoxResult.Yes) Then
            Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlCommand1 As New SqlCommand

            Dim sucess As Boolean = True
            Try
                sqlConnection1.Open()

                sqlCommand1.Connection = sqlConnection1

                ' Only the inactivity columns change. The row stays in the table, and the grid
                ' filter hides it after the reload.
                sqlCommand1.CommandText = "UPDATE [Tbl_TiposComponente] SET [bitInativo] = 1, [dtmDataInativo] = GETDATE(), [strUserInativo] = @User WHERE [intId] = @ID"
                sqlCommand1.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                sqlCommand1.Parameters.Add("@ID", SqlDbType.Int).Value = id
                sqlCommand1.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("ERROR: " & ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
                sucess = False
            Finally
                ' Finally closes the connection whether the update succeeded or failed.
                sqlConnection1.Close()
                sqlCommand1 = Nothing
                sqlConnection1 = Nothing
            End Try

            If (sucess) Then
                ' After a successful delete, the detail fields stay filled but are locked until
                ' another row or a new entry is chosen.
                BloquearControlos()
            End If

            ' The grid reloads even after a failed update, so it always shows what the database
            ' holds.
            AtualizarGrelha()
        End If
    End Sub

    ''' <summary>
    ''' Blocks in-grid editing of soft-deleted rows. A DBNull flag counts as not deleted.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As GridView = DirectCast(sender, GridView)

        Dim eliminado As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        If (Not IsDBNull(eliminado) AndAlso eliminado = True) Then
            e.Cancel = True
        End If
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Negative handles are ignored, so after FocusInvalidRow the detail fields keep whatever
    ''' LimpaTextBoxs left in them.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        If (e.FocusedRowHandle < 0) Then
            Return
        End If

        'Preencher TextBoxs com Dados da grid
        PreencheTextBoxs(e.FocusedRowHandle)

        'Bloquear/Desbloquar textboxs de acordo com eliminado
        Dim deleted As Boolean = False

        Try
            ' If the flag cannot be read, deleted stays False and the controls are unlocked.
            deleted = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")))
        Catch ex As Exception
        End Try

        If (deleted) Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    ''' <summary>
    ''' Set by MouseDown and read by BeforeLeaveRow, so row focus can change only after a left click
    ''' on a cell. Keyboard navigation is therefore refused, and code that moves focus must set this
    ''' flag first.
    ''' </summary>
    Dim podeMudarSelecao As Boolean = False

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim hi As GridHitInfo = GridView1.CalcHitInfo(e.Location)

        ' Clicks on headers, empty space or with any other button set the flag False.
        If (hi.InRowCell And e.Button = MouseButtons.Left) Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub

    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

#End Region

#Region "Controlos"
    ''' <summary>
    ''' Locks every editable field and both write buttons, for soft-deleted rows and after a
    ''' successful delete.
    ''' </summary>
    Private Sub BloquearControlos()
        Me.txtCodigo.Enabled = False
        Me.txtDescricao.Enabled = False
        Me.chkMatPrima.Enabled = False
        Me.chkPercentagem.Enabled = False
        Me.chkEmbalamento.Enabled = False
        Me.sbGravar.Enabled = False
        Me.sbEliminar.Enabled = False
    End Sub

    Private Sub DesbloquearControlos()
        ' The code is editable only while txtId is empty, that is, for a new entry. An existing
        ' row keeps its code on update.
        Me.txtCodigo.Enabled = String.IsNullOrEmpty(Me.txtId.Text)
        Me.txtDescricao.Enabled = True
        Me.chkMatPrima.Enabled = True
        Me.chkPercentagem.Enabled = True
        Me.chkEmbalamento.Enabled = True
        ' Save becomes available with either permission. sbInserir_Click then checks the
        ' permission that matches insert or update.
        Me.sbGravar.Enabled = alterar OrElse criar
        Me.sbEliminar.Enabled = eliminar
    End Sub

#End Region

#Region "TextBoxes"

    ''' <summary>
    ''' Copies the grid row into the detail fields. Only a missing ID aborts with a message; an
    ''' unreadable code or description becomes empty, and an unreadable flag becomes False.
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim id As Integer?
        Dim codigo As String
        Dim descricao As String
        Dim matPrima As Boolean
        Dim calculoPercentagem As Boolean
        Dim embalamento As Boolean

        'Obter id
        Try
            ' Any failure here, including an empty ID cell, stops before any field is changed, so
            ' the previous row's values stay on screen.
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        'Obter Codigo
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        'Obter Descricao
        Try
            descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
            descricao = String.Empty
        End Try

        'Obter Matéria Prima
        Try
            matPrima = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_mat_prima")))
        Catch ex As Exception
            matPrima = False
        End Try

        'Obter Cálculo Percentagem
        Try
            calculoPercentagem = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_calculo_percentagem")))
        Catch ex As Exception
            calculoPercentagem = False
        End Try

        'Obter Embalamento
        Try
            ' The empty Catch leaves embalamento at its default of False.
            embalamento = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_embalamento")))
        Catch ex As Exception
        End Try

        'Preencher campos
        txtId.Text = id
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao
        ' Setting chkMatPrima raises its CheckedChanged handler, which can force chkPercentagem to
        ' checked before the next line assigns it.
        chkMatPrima.Checked = matPrima
        chkPercentagem.Checked = calculoPercentagem
        chkEmbalamento.Checked = embalamento
    End Sub

    ''' <summary>
    ''' Also removes row focus, so a save that follows is treated as an insert and the grid does not
    ''' overwrite the cleared fields.
    ''' </summary>
    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        chkMatPrima.Checked = False
        chkPercentagem.Checked = False
        chkEmbalamento.Checked = False

        GridView1.FocusInvalidRow()
    End Sub

#End Region

#Region "Guardar"

    ''' <summary>
    ''' Checks run in this order: code, insert or update and the matching permission, confirmation
    ''' for an update, description, and the raw-material rule. Only after all of them does it write
    ''' and reload.
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim bError As Boolean
        bError = False

        'Dados
        Dim codigo As String
        Dim novo As Boolean
        Dim id As Integer? = Nothing

        'Validar códido
        Try
            ' Only blank or whitespace codes are rejected. The code is not trimmed, so surrounding
            ' spaces are saved as typed.
            codigo = txtCodigo.Text
            If (String.IsNullOrWhiteSpace(codigo)) Then
                Throw New Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")

            txtCodigo.Focus()
            Return
        End Try

        'Verificar se o código existe
        novo = String.IsNullOrEmpty(txtId.Text) OrElse Class_SolretorTipoComponente.isNovo(codigo)

        ' A new entry (empty ID) always inserts, so an existing code is refused by the unique key;
        ' a row's code is locked, so it updates.
        If (novo And Not criar) Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        If (Not novo And Not alterar) Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        'Validar alteração
        If (Not novo) Then
            ' The implicit conversion of the ID text to Integer relies on txtId having been filled
            ' from a valid row.
            id = txtId.Text

            ' For ID 12 the prompt reads "Deseja alterar a linha com o ID 12?".
            Dim str_msg As String = msg_alterar_linha_ID.Replace("[ID]", id)

            Dim result As Integer = MsgBox(str_msg, MsgBoxStyle.YesNo, "CYBEZO")

            If (result <> MsgBoxResult.Yes) Then
                Return
            End If
        End If

        'Validar descrição
        Dim descricao As String

        Try
            descricao = txtDescricao.Text
            If (String.IsNullOrWhiteSpace(descricao)) Then
                Throw New Exception()
            End If
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")

            txtDescricao.Focus()
            Return
        End Try

        Dim matPrima As Boolean = chkMatPrima.Checked

        ' The raw-material box can be unticked only when the type is not already raw material in
        ' the database, or when it has no components with a mould.
        If (Not matPrima) Then
            'Verificar se é possível desmarcar a opção Matéria-Prima
            Try
                ' Any exception during this check is swallowed, and the save then goes ahead
                ' without the rule being applied.
                If (Class_SolretorTipoComponente.IsMateriaPrima(codigo, Nothing, Nothing)) Then
                    If (Class_SolretorTipoComponente.HasComponentesComMolde(codigo)) Then
                        ' For code "ABC" the [CODIGO] placeholder in the message becomes ABC.
                        Dim msg As String = msg_impossivel_alterar_tipo.Replace("[CODIGO]", codigo)
                        MsgBox(msg, MsgBoxStyle.Exclamation, "CYBEZO")
                        chkMatPrima.Focus()

                        Return
                    End If
                End If
            Catch ex As Exception

            End Try
        End If

        Dim calculoPercentagem As Boolean = chkPercentagem.Checked
        Dim embalamento As Boolean = chkEmbalamento.Checked

        'Gravar Linha
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand1 As New SqlCommand

        Try
            sqlConnection1.Open()

            sqlCommand1.Connection = sqlConnection1

            If (novo) Then
                ' dtmDataRegisto and dtmDataAlteracao are filled by the server's GETDATE(), not by
                ' the client clock.
                sqlCommand1.CommandText = "INSERT INTO [Tbl_TiposComponente] (strCodigo, strDescricao, bitMatPrima, bitCalculoPercentagem, bitEmbalamento, dtmDataRegisto, strUserRegisto) VALUES (@Codigo, @Descricao, @MatPrima, @CalcPerc, @Embalamento, GETDATE(), @User)"
            Else
                sqlCommand1.CommandText = "UPDATE [Tbl_TiposComponente] SET [strCodigo] = @Codigo, [strDescricao] = @Descricao, [bitMatPrima] = @MatPrima, [bitCalculoPercentagem] = @CalcPerc, [bitEmbalamento] = @Embalamento, [dtmDataAlteracao] = GETDATE(), [strUserAlteracao] = @User WHERE [intId] = @ID"
                ' @ID is added only for updates; the INSERT statement has no such parameter.
                sqlCommand1.Parameters.Add("@ID", SqlDbType.Int).Value = id
            End If

            sqlCommand1.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo
            sqlCommand1.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = descricao
            sqlCommand1.Parameters.Add("@MatPrima", SqlDbType.Bit).Value = matPrima
            sqlCommand1.Parameters.Add("@CalcPerc", SqlDbType.Bit).Value = calculoPercentagem
            sqlCommand1.Parameters.Add("@Embalamento", SqlDbType.Bit).Value = embalamento
            sqlCommand1.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            sqlCommand1.ExecuteNonQuery()
        Catch ex As Exception
            Dim msg As String = ex.Message
            If (TypeOf ex Is SqlException) Then
                ' SQL Server error 2627 is a unique or primary key violation. It is reported with
                ' the duplicate-key text instead of the raw server message.
                If (DirectCast(ex, SqlException).Number = 2627) Then
                    msg = msg_exist_item_c_mesmo_codigo
                End If
            End If

            MsgBox("ERROR: " & msg & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "CYBEZO")
            bError = True
        Finally
            sqlConnection1.Close()
            sqlCommand1 = Nothing
            sqlConnection1 = Nothing
        End Try

        'Limpar valores e atualizar grelha
        If (Not bError) Then
            ' The grid reloads before the fields are cleared. Otherwise the reload's focus change
            ' could fill the fields again from a row.
            AtualizarGrelha()

            LimpaTextBoxs()

            ' The new row is shown by moving to the last visible row, as the view orders rows
            ' after a reload.
            If (novo) Then
                'Mudar para ultima pagina
                GridView1.MoveLastVisible()
            End If
        End If
    End Sub
#End Region

#Region "Eliminar"
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

#End Region

#Region "Selecionar linha inicial"

    ''' <summary>
    ''' Forces the grid to load before searching, then compares col_codigo display texts row by row.
    ''' If no row matches, focus is removed.
    ''' </summary>
    Private Sub SelecionarLinha(codigo As String)
        'Forçar Carregamento
        Me.GridControl1.ForceInitialize()

        'Assegurar Loading no ColumnView
        Me.GridView1.CheckLoaded()

        'Forçar View
        Me.GridView1.Invalidate()

        Dim found As Boolean = False

        For i As Integer = 0 To Me.GridView1.DataRowCount - 1
            ' The match is an exact, case-sensitive string comparison against the display text.
            If Me.GridView1.GetRowCellDisplayText(i, "col_codigo") = codigo Then
                'encontrou a linha
                Me.GridView1.FocusedRowHandle = i
                found = True
                Exit For
            End If
        Next

        If Not found Then
            Me.GridView1.FocusInvalidRow()
        End If
    End Sub

#End Region

#Region "Miscelania"
    ''' <summary>
    ''' Raw-material types are always calculated as a percentage, so checking the box forces and
    ''' locks the percentage box. Unchecking it re-enables that box but leaves it checked.
    ''' </summary>
    Private Sub ceBitMatPrima_CheckedChanged(sender As Object, e As EventArgs) Handles chkMatPrima.CheckedChanged
        If (chkMatPrima.Checked) Then
            chkPercentagem.Enabled = False
            chkPercentagem.Checked = True
        Else
            chkPercentagem.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Disposes the form while it is closing, so an instance cannot be shown again once closed.
    ''' </summary>
    Private Sub FormTiposComponente_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Runs on every data source change, including the clearing done in AtualizarGrelha. The search
    ''' succeeds only once data with the initial code is present.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If (Not String.IsNullOrWhiteSpace(codigo_inicial)) Then
            Dim rowHandle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)

            If (GridView1.IsValidRowHandle(rowHandle)) Then
                ' Sets the flag so that BeforeLeaveRow allows this focus change made in code.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)

                ' Clearing the code ensures later reloads do not jump back to this row, and it
                ' also tells the Shown handler that no search is needed.
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

#End Region

#Region "Dicionario"
    ''' <summary>
    ''' Runs on the background worker started by AtualizaFormTexts. It overwrites each default
    ''' message field with its dictionary text, looked up under the field's own name.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim formName As String = Me.Name

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(formName, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(formName, "msg_eliminar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(formName, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(formName, "msg_descricao_n_valida")
        msg_impossivel_alterar_tipo = Class_SolretorDicionario.UpdateText(formName, "msg_impossivel_alterar_tipo")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(formName, "msg_exist_item_c_mesmo_codigo")
    End Sub

#End Region

End Class

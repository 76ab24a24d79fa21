' Lists the shelf records of Tbl_Armazens_Estantes in a DevExpress grid and lets the user create,
' edit and soft-delete them through three text boxes. Load may apply dictionary texts and profile
' permissions (criar, alterar, eliminar) before filling the grid. Focusing a row copies its values
' into txtId, txtCodigo and txtDescricao, and whether txtId is empty decides whether Gravar runs
' an INSERT or an UPDATE. Deleting, from the button or the row context menu, sets bitEliminado
' instead of removing the row, and deleted rows are filtered out, struck through and locked
' against editing. Row changes are allowed only after a left click on a row cell, and a
' BackgroundWorker replaces the message texts.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class FormArmazensEstantes
    ''' <summary>
    ''' Permission flags read by the button handlers. Load sets all three to True when Traduzir is
    ''' False; otherwise they are passed to Class_SolretorDicionario.GetFormPermissions in
    ''' CarregarPermissoes and stay False unless that call changes them.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    Private Traduzir As Boolean = False
    ''' <summary>
    ''' Read in the Shown handler; only the constructor taking maximizado can set it to False.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' When not blank, the DataSourceChanged handler focuses the row whose col_codigo matches it
    ''' and then empties it, so the jump happens once.
    ''' </summary>
    Private codigo_inicial As String = String.Empty

    ''' <summary>
    ''' Default Portuguese message texts. bwDicionario_DoWork overwrites each with a dictionary
    ''' lookup when Traduzir is True, so these defaults are shown until that worker has finished.
    ''' [CODIGO] and [ID] are placeholders filled with Replace.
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
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"

    ''' <summary>
    ''' Only stores the flag; translations and permissions are applied later in Load, after the
    ''' designer controls exist.
    ''' </summary>
    Public Sub New(Optional ByVal Traduzir As Boolean = False)

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Adicione qualquer inicialização após a chamada InitializeComponent().
        Me.Traduzir = Traduzir

    End Sub

    ''' <summary>
    ''' Permissions are settled before CarregarGrelha, so the buttons are configured when rows
    ''' appear. With Traduzir False no dictionary or permission lookup is made and every action is
    ''' allowed.
    ''' </summary>
    Private Sub FormArmazensEstantes_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        If Traduzir Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        'Populates the grid
        CarregarGrelha()

    End Sub

    ''' <summary>
    ''' Chains to the one-argument constructor, which runs InitializeComponent and already stores
    ''' Traduzir, so the Traduzir assignment here repeats that value.
    ''' </summary>
    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal Traduzir As Boolean = False)

        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
        Me.Traduzir = Traduzir

    End Sub

    ''' <summary>
    ''' Atualiza todos os textos e labels do form, consuante a tradução escolhida
    ''' </summary>
    Private Sub AtualizaFormTexts()

        ' Each text is looked up with the form name and the control's Name as key, so renaming a
        ' control in the designer changes its dictionary key.
        Dim formName As String = Me.Name

        If Traduzir Then
            Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")
            CarregarPermissoes(formName)
            lblTitle.Text = Class_SolretorDicionario.UpdateText(formName, lblTitle.Name)
            sbAtualizar.Text = Class_SolretorDicionario.UpdateText(formName, sbAtualizar.Name)
            sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(formName, sbNovaLinha.Name)
            sbGravar.Text = Class_SolretorDicionario.UpdateText(formName, sbGravar.Name)
            sbEliminar.Text = Class_SolretorDicionario.UpdateText(formName, sbEliminar.Name)
            sbFechar.Text = Class_SolretorDicionario.UpdateText(formName, sbFechar.Name)

            gbInfo.Text = Class_SolretorDicionario.UpdateText(formName, gbInfo.Name)

            lblId.Text = Class_SolretorDicionario.UpdateText(formName, lblId.Name)
            lblCodigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodigo.Name)
            lblDescricao.Text = Class_SolretorDicionario.UpdateText(formName, lblDescricao.Name)
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        ' Starts loading the message texts in the background. BackgroundWorker.RunWorkerAsync
        ' throws InvalidOperationException while the worker is still busy, so this method must not
        ' run again before DoWork ends.
        bwDicionario.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Procura no dicionário as permissões de cada um dos campos
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)

        'Permissões no Form
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        'Nivel de visibilidade de controlos
        Dim nivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        'Nivel no dicionario
        Dim nivelDicionario As Integer = 9

        'Título do form
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' A control is hidden when the profile's form level is lower than the level stored for it.
        ' For example, with nivelForm 3 and a stored level of 5 the title and split container are
        ' hidden, while equal levels keep them visible. The initial 9 is always overwritten before
        ' it is used.
        If nivelForm < nivelDicionario Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        'Painel de informações da Estante
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        ' When the info group is hidden, only Panel2 of the split container stays, and the three
        ' field checks are skipped.
        If nivelForm < nivelDicionario Then
            scc.PanelVisibility = SplitPanelVisibility.Panel2
        Else

            'Campo com identificador no SGBD da Estante
            nivelDicionario = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelForm < nivelDicionario Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            'Campo com o código da Estante
            nivelDicionario = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelForm < nivelDicionario Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            'Campo com a descrição da Estante
            nivelDicionario = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivelForm < nivelDicionario Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

        End If

        'Botão de Nova Estante
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        ' Visible buttons are enabled from the permission flags. DesbloquearControlos and
        ' BloquearControlos later overwrite Enabled for Gravar and Eliminar, while Nova Linha
        ' keeps this value.
        If nivelForm < nivelDicionario Then
            sbNovaLinha.Visible = False
        Else
            sbNovaLinha.Enabled = criar
        End If

        'Botão de Gravar Estante
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivelForm < nivelDicionario Then
            sbGravar.Visible = False
        Else
            ' Here Gravar needs both criar and alterar, but DesbloquearControlos enables it with
            ' either one. With criar True and alterar False it therefore starts disabled and
            ' becomes enabled once a row is focused or Nova Linha or Atualizar is clicked.
            sbGravar.Enabled = alterar AndAlso criar
        End If

        'Botão de eliminar a Estante
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivelForm < nivelDicionario Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If

        'Botão de atualizar
        nivelDicionario = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivelForm < nivelDicionario Then
            sbAtualizar.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Carrega a grelha com os registos da DB
    ''' </summary>
    Private Sub CarregarGrelha()

        'Datasource da grelha
        GridControl1.DataSource = Class_SolretorArmazem.GetViewEstantes()

        'Atualiza grelha
        Dim column As DevExpress.XtraGrid.Columns.GridColumn
        ' Column Name is set to FieldName so that the caption lookup, the column permission call
        ' and lookups such as Columns("col_eliminado") all use the data field names.
        For Each column In GridView1.Columns
            column.Name = column.FieldName
            column.Caption = Class_SolretorDicionario.UpdateText(Name, column.Name)
        Next
        ' After this, the filter on col_eliminado hides soft-deleted rows, so the strike-through
        ' in RowStyle only shows if the user removes that filter.
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Name, GridView1)

        'Ativar filtro para ocultar eliminados
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        'Ajusta todas as colunas à grelha
        GridView1.BestFitColumns()

        'Refresh view
        GridView1.RefreshData()

    End Sub

    ''' <summary>
    ''' Editar/acrescentar estilos às linhas
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle

        'Ignora new row
        If (e.RowHandle < 0) Then Exit Sub

        'Linhas eliminadas terão o texto rasurado
        Try
            ' The cell value is used directly as a Boolean. A DBNull value or a missing column
            ' throws, and the empty Catch then leaves the default style.
            If GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado")) Then
                e.Appearance.ForeColor = Color.Gray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                e.HighPriority = True
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Atualiza a grelha
    ''' </summary>
    Private Sub AtualizarGrelha()

        ' Clearing DataSource first makes CarregarGrelha rebuild from a fresh GetViewEstantes
        ' result and rerun the captions, column permissions, filter and best fit.
        GridControl1.DataSource = Nothing
        CarregarGrelha()

    End Sub

    ''' <summary>
    ''' Click do botão de Atualizar
    ''' </summary>
    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click

        'Atualiza a grelha
        AtualizarGrelha()
        ' Clearing empties txtId and focuses the invalid row handle, so DesbloquearControlos then
        ' unlocks txtCodigo for a new entry.
        LimpaTextBoxs()
        DesbloquearControlos()

    End Sub

    ''' <summary>
    ''' Prepares a new record: with txtId empty, the next Gravar click inserts instead of updating.
    ''' </summary>
    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click

        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()

    End Sub

    ''' <summary>
    ''' Mostrar menu de contexto para a grelha
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        'Evitar que o menu de columns apareca
        If e.MenuType = GridMenuType.Column Then
            ' Column header menus are suppressed entirely; only the row menu is extended.
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            ' The header caption and the enabled state of the delete item come from the focused
            ' row. MenuContexto_Eliminar also acts on the focused row, so both refer to the same
            ' row.
            Dim view As GridView = sender

            'Menus
            Dim linha As New DXMenuHeaderItem

            'Cabeçalho
            linha.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_codigo"))

            'Eliminar itens
            Dim deleteItem As New DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar) With {.BeginGroup = True}
            ' Delete is disabled only when col_eliminado holds True; a DBNull value leaves it
            ' enabled. EliminarLinha repeats this check before writing.
            If Not IsDBNull(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))) AndAlso CBool(GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then deleteItem.Enabled = False

            'Adicionar itens
            DirectCast(e.Menu, DXSubMenuItem).Items.Add(linha)
            DirectCast(e.Menu, DXSubMenuItem).Items.Add(deleteItem)

        End If

    End Sub

    ''' <summary>
    ''' Opção do Menu de contexto de eliminar objeto
    ''' </summary>
    Private Sub MenuContexto_Eliminar()

        'Caso não tenha permissão
        If Not eliminar Then
            ' Checked here so that the context menu and sbEliminar_Click, which calls this method,
            ' share the same permission check.
            MsgBox(msg_sem_perm_eliminar, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        'Obter a linha selecionada
        Dim linha As Integer

        Try
            ' A negative handle, as after LimpaTextBoxs focuses the invalid row, is turned into an
            ' exception so the same "select a row" message covers it.
            linha = GridView1.FocusedRowHandle
            If linha < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End Try

        'Eliminar linha
        EliminarLinha(linha)

    End Sub

    ''' <summary>
    ''' Eliminar linha
    ''' </summary>
    ''' <param name="linha">Número da linha</param>
    Private Sub EliminarLinha(ByVal linha As Integer)

        'Verificar se já está eliminado
        Dim bitEliminado As Boolean = False
        Dim id As Integer
        Dim codEstante As String

        Try
            ' The ID is parsed from the displayed text with CInt. A blank or non-numeric value
            ' aborts with a message before anything is asked or written.
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End Try
        Try
            bitEliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado"))
        Catch ex As Exception

        End Try
        ' A failed read of col_eliminado leaves bitEliminado False, so the row is treated as not
        ' deleted.
        If bitEliminado Then
            MsgBox(msg_item_ja_eliminado, vbExclamation + vbOKOnly, "CYBEZO")
            Exit Sub
        End If

        'Pedir confirmação da eliminação
        Try
            codEstante = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codEstante = String.Empty
        End Try
        ' The placeholder includes its brackets, so with code E01 the question reads "Deseja
        ' eliminar o item com o código E01?". An unreadable code leaves the code part empty.
        Dim msgEliminar As String = msg_eliminar_item.Replace("[CODIGO]", codEstante)

        If Not MsgBox(msgEliminar, vbQuestion + vbYesNo, "CYBEZO") = vbYes Then
            Exit Sub
        End If

        'Eliminar
        Dim sqlCon As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCmm As New SqlCommand
        Dim executou As Boolean = True

        Try
            'Abrir ligaçao à DB
            sqlCon.Open()
            sqlCmm.Connection = sqlCon
            ' The delete is soft: the row stays in the table with bitEliminado set, the server
            ' date from GETDATE() and the current user. This is why the grid filters and styles on
            ' col_eliminado.
            sqlCmm.CommandText = "UPDATE [Tbl_Armazens_Estantes] Set [bitEliminado] = 1, [dtmDataEliminado] = GETDATE(), [strUserEliminado] = @utilizador WHERE [intId] = @id"
            sqlCmm.Parameters.AddWithValue("@utilizador", Class_SolretorGlobais.GlobalUtilizador)
            sqlCmm.Parameters.AddWithValue("@id", id)
            sqlCmm.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ERROR: " & ex.Message & vbCrLf & ex.StackTrace, vbOKOnly + vbCritical, "CYBEZO")
            executou = False
        Finally
            sqlCon.Close()
            sqlCmm = Nothing
            sqlCon = Nothing
        End Try

        ' Controls are locked only when the UPDATE ran without error, but the grid is reloaded in
        ' both cases.
        If executou Then
            'Atualiza textboxs
            BloquearControlos()
        End If

        'Atualiza grelha
        AtualizarGrelha()

    End Sub

    ''' <summary>
    ''' Validação do editor de cada uma das colunas
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridView1.ShowingEditor

        ' Any in-place editor on a row whose col_eliminado is True is cancelled. DBNull is skipped
        ' first, so only real values are compared with True.
        Dim view As GridView = sender
        Dim cancelar As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("col_eliminado"))

        If Not IsDBNull(cancelar) Then
            If cancelar = True Then
                e.Cancel = True
            End If
        End If

    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Mudança de seleção da grelha
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        'Ignora new row
        If (e.FocusedRowHandle < 0) Then Exit Sub

        'Atualiza as textbox com os dados da linha
        PreencheTextBoxs(e.FocusedRowHandle)

        'Verificar se já está eliminado
        Dim bitEliminado As Boolean = False
        ' Errors reading col_eliminado are swallowed and leave the row editable.
        Try
            bitEliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        Catch ex As Exception
        End Try
        ' Deleted rows get read-only fields with Gravar and Eliminar disabled. Other rows go
        ' through DesbloquearControlos, which keeps txtCodigo locked because PreencheTextBoxs has
        ' just filled txtId.
        If bitEliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If

    End Sub

    ''' <summary>
    ''' Verificar quando quer mudar de linha
    ''' </summary>
    Dim podeMudarSelecao As Boolean = False
    ''' <summary>
    ''' podeMudarSelecao records whether the last mouse press was a left click inside a row cell,
    ''' and BeforeLeaveRow reads it. Right clicks and clicks on headers or empty space therefore
    ''' block row changes, while after a cell click it stays True until the next press, so keyboard
    ''' moves are still allowed.
    ''' </summary>
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown

        Dim info As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        If info.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    ''' <summary>
    ''' Se está a mudar de linha proibir caso não o possa fazer
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow

        ' Code that moves focus itself must set podeMudarSelecao to True first, as the
        ' DataSourceChanged handler does, or the move is refused.
        e.Allow = podeMudarSelecao

    End Sub

    ''' <summary>
    ''' Bloquear editar campos
    ''' </summary>
    Private Sub BloquearControlos()

        ' Both ReadOnly and Enabled are set, so the fields stay locked either way;
        ' FocusedRowChanged, Nova Linha and Atualizar undo this through DesbloquearControlos.
        txtCodigo.ReadOnly = True
        txtDescricao.ReadOnly = True
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' Desbloquear campos para edição
    ''' </summary>
    Private Sub DesbloquearControlos()

        ' txtCodigo is editable only for a new record with an empty txtId. An existing shelf keeps
        ' its code, although the UPDATE in sbInserir_Click still writes strCodEstante from the
        ' box.
        If String.IsNullOrEmpty(txtId.Text) Then
            txtCodigo.ReadOnly = False
        Else
            txtCodigo.ReadOnly = True
        End If
        txtDescricao.ReadOnly = False
        If String.IsNullOrEmpty(txtId.Text) Then
            txtCodigo.Enabled = True
        Else
            txtCodigo.Enabled = False
        End If
        txtDescricao.Enabled = True
        ' Gravar needs alterar or criar, and Eliminar needs eliminar. The click handlers
        ' check criar, alterar and eliminar again before writing.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar

    End Sub

    ''' <summary>
    ''' Preenche as textboxs com os valores da linha
    ''' </summary>
    Private Sub PreencheTextBoxs(ByVal linha As Integer)

        Dim id As Nullable(Of Integer)
        Dim codigo As String
        Dim descricao As String

        Try
            ' If the ID cannot be parsed, the message is shown and nothing is copied, so the boxes
            ' may still show the previously focused row. id.Value is read further down only after
            ' a successful parse, because the Catch exits first.
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            id = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, vbCritical + vbOKOnly, "CYBEZO")
            Exit Sub
        End Try
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try
        Try
            descricao = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_descricao"))
        Catch ex As Exception
            descricao = String.Empty
        End Try

        ' The Integer is converted to text implicitly. txtId being non-empty afterwards is what
        ' makes the next Gravar an UPDATE.
        txtId.Text = id.Value
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao

    End Sub

    ''' <summary>
    ''' Limpa as texboxs
    ''' </summary>
    Private Sub LimpaTextBoxs()

        ' Emptying txtId is what switches Gravar to INSERT mode.
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""

        'Foca-se na row invalida para poder fazer bind a todas as textboxs
        GridView1.FocusInvalidRow()

    End Sub

    ''' <summary>
    ''' Insere uma nova linha ou atualiza uma existente
    ''' </summary>
    Private Sub sbInserir_Click(sender As Object, e As EventArgs) Handles sbGravar.Click


        'Gravar
        Dim houveErro As Boolean = False
        ' id stays Nothing for a new record and is read through id.Value only on the UPDATE path.
        Dim id As Nullable(Of Integer) = Nothing

        'Verificar se é um registo novo ou antigo a ser alterado
        Dim criar As Boolean
        ' This local criar shadows the permission field. Inside this method Me.criar is the
        ' permission, while criar means that a new row is being inserted.
        Dim linha As Integer
        If String.IsNullOrEmpty(txtId.Text) Then
            'Criar
            criar = True
        Else
            'Alterar
            criar = False
            id = CInt(txtId.Text)
            ' Keeps the focused handle so that focus can be restored after the reload.
            linha = GridView1.FocusedRowHandle
        End If

        'Caso não tenha permissão
        If criar And Not Me.criar Then

            ' Creating needs the criar field and editing needs alterar. Without the matching flag
            ' nothing is validated or written.
            MsgBox(msg_sem_perm_criar, vbCritical + vbOKOnly, "CYBEZO")
        ElseIf Not criar And Not alterar Then

            MsgBox(msg_sem_perm_alterar, vbCritical + vbOKOnly, "CYBEZO")
        Else

            Dim msg As String

            'Caso seja uma alteração pedir confirmação
            If Not criar Then
                ' With ID 42, for example, the question becomes "Deseja alterar a linha com o ID
                ' 42?". Confirmation comes before validation, so an invalid code is reported only
                ' after the user agrees.
                msg = msg_alterar_linha_ID.Replace("[ID]", id.Value)
                If Not MsgBox(msg, vbYesNo, "CYBEZO") = vbYes Then
                    ' After a refusal the ID is kept, so the next Gravar click edits the same record.
                    Exit Sub
                End If
            End If

            Dim codigo As String
            Try
                codigo = txtCodigo.Text
                ' Empty text or text made only of spaces is rejected here.
                If String.IsNullOrWhiteSpace(codigo) Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_cod_n_valido, vbCritical + vbOKOnly, "CYBEZO")
                txtCodigo.Focus()
                Exit Sub
            End Try

            Dim descricao As String
            Try
                descricao = txtDescricao.Text
                ' Same rule as for the code: an empty or whitespace-only description stops the
                ' save and puts focus back in the box.
                If String.IsNullOrWhiteSpace(descricao) Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_descricao_n_valida, vbCritical + vbOKOnly, "CYBEZO")
                txtDescricao.Focus()
                Exit Sub
            End Try

            Dim sqlCon As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlCmm As New SqlCommand()

            Try

                'Abrir ligaçao à DB
                sqlCon.Open()
                sqlCmm.Connection = sqlCon

                ' The INSERT leaves intId to the database and records the registration date and
                ' user. The UPDATE records the change date and user for the row with @id.
                If criar Then
                    sqlCmm.CommandText = "INSERT INTO [Tbl_Armazens_Estantes] (strCodEstante, strDescricao, dtmDataRegisto, strUserRegisto) VALUES (@codigo, @descricao, GETDATE(), @utilizador)"
                Else
                    sqlCmm.CommandText = "UPDATE [Tbl_Armazens_Estantes] SET [strCodEstante] = @codigo, [strDescricao] = @descricao, [dtmDataAlteracao] = GETDATE(), [strUserAlteracao] = @utilizador WHERE [intId] = @id"
                    sqlCmm.Parameters.AddWithValue("@id", id.Value)
                End If
                ' Text made only of spaces is rejected by the checks above, so no NULL is
                ' stored here for these fields.
                sqlCmm.Parameters.AddWithValue("@codigo", If(Not String.IsNullOrWhiteSpace(codigo), CObj(codigo), DBNull.Value))
                sqlCmm.Parameters.AddWithValue("@descricao", If(Not String.IsNullOrWhiteSpace(descricao), CObj(descricao), DBNull.Value))
                sqlCmm.Parameters.AddWithValue("@utilizador", Class_SolretorGlobais.GlobalUtilizador)
                sqlCmm.ExecuteNonQuery()
            Catch ex As Exception
                Dim str As String = ex.Message
                If TypeOf (ex) Is SqlException Then
                    ' 2627 is SQL Server's error number for a PRIMARY KEY or UNIQUE constraint
                    ' violation and is shown with the duplicate-key message. Any other error shows
                    ' its raw message, and both include the stack trace.
                    If DirectCast(ex, SqlException).Number = 2627 Then
                        str = msg_exist_item_c_mesmo_codigo
                    End If
                End If
                MsgBox("ERROR: " & str & vbCrLf & ex.StackTrace, vbOKOnly + vbCritical, "CYBEZO")
                houveErro = True
            Finally
                sqlCon.Close()
                sqlCmm = Nothing
                sqlCon = Nothing
            End Try

            ' After a failed write the text boxes keep what the user typed, so it can be corrected
            ' and saved again.
            If Not houveErro Then
                'Atualiza grelha
                AtualizarGrelha()
                'Limpa os campos
                LimpaTextBoxs()
                'Mover-se para o novo ID
                If criar Then
                    ' A new record is not located by its code; focus simply goes to the last
                    ' visible row of the reloaded grid.
                    GridView1.MoveLastVisible()
                Else
                    ' Restores the handle saved before writing. It points at the same record only
                    ' if the reloaded rows keep their order.
                    GridView1.FocusedRowHandle = linha
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Routes through MenuContexto_Eliminar so that the button and the context menu share the
    ''' permission and row checks.
    ''' </summary>
    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click

        MenuContexto_Eliminar()

    End Sub

    ''' <summary>
    ''' Fechar form
    ''' </summary>
    Private Sub FormArmazensEstantes_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' Disposes the form while it closes, so this instance cannot be shown again afterwards.
        Me.Dispose()

    End Sub

    Private Sub FormArmazensEstantes_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown

        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If

    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        'Caso tenha código inicial mostrar essa linha
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then

            ' LocateByValue returns a row handle, or an invalid handle when no row has that code.
            ' Only a valid handle triggers the jump, so codigo_inicial is kept for later reloads
            ' until a match is found.
            Dim num As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(num) Then
                ' Set first so that BeforeLeaveRow allows this focus change made in code.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = num
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If

        End If

    End Sub

    ''' <summary>
    ''' Runs on the BackgroundWorker thread and only reassigns the message fields, without touching
    ''' any control. The keys are the field names written as text, so renaming a field also requires
    ''' renaming its dictionary key.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As DoWorkEventArgs) Handles bwDicionario.DoWork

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
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(formName, "msg_exist_item_c_mesmo_codigo")

    End Sub

End Class

' Maintains the list of materials and, for the selected material, its list of types, using two
' DevExpress grids and a small edit panel. CarregarGrelha binds the main grid from
' Class_SolretorMaterial.GetView and hides deleted rows. Focusing a row fills the text boxes
' through PreencheTextBoxs, which then loads the types grid for that code. Edits to the types grid
' stay in its bound table until btnGravar_Click collects them with GetListaTipos and saves them
' with the material through grava. The criar, alterar and eliminar flags, set on Load, decide
' which buttons are enabled and are checked again when saving and deleting. podeMudarSelecao, set
' by mouse clicks and by the initial-code search, decides whether the main grid may move its
' focused row.
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class FormMateriais
    ''' <summary>
    ''' Permission flags start False. Load sets all three True when the form is not translated;
    ''' otherwise CarregarPermissoes passes them to GetFormPermissions. They are read again in
    ''' DesbloquearControlos, MenuContexto_Eliminar and btnGravar_Click.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' Applied in the Shown handler. The second constructor is the only shown path that sets it to
    ''' False.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Material code to focus once the grid is bound. GridView1_DataSourceChanged clears it after
    ''' the first successful match, so later reloads keep the user's own position.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    ''' <summary>
    ''' When True, Load takes the dictionary path: translated texts, permissions by profile, and the
    ''' background reload of the messages below.
    ''' </summary>
    Private traduzirForm As Boolean = False
    ' Mensagens de erro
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
    ''' The [CODIGO] and [ID] placeholders are replaced with the row's code or id just before the
    ''' message is shown. Translated texts are expected to keep them.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Private erro_densidade_n_valida As String = "Densidade não válida"
    Private erro_codigo_ja_atribuido As String = "Este código já se encontra atribuído"
    ' Outras variáveis
    Private podeMudarSelecao As Boolean = False
    Public Sub New(Optional Traduzir As Boolean = False)

        ' Esta chamada é requerida pelo Windows Form Designer.
        InitializeComponent()
        traduzirForm = Traduzir
        ' Adicione qualquer inicialização depois da chamada InitializeComponent().
    End Sub
    ''' <summary>
    ''' Chains to the first constructor, so InitializeComponent and the translation flag are handled
    ''' there before the window state and starting code are stored.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub
    Private Sub FormMateriais_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Without translation, CarregarPermissoes is never called, so every control stays visible
        ' and keeps its designer state. Messages also keep their Portuguese defaults.
        If traduzirForm Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        ' The grid is bound after permissions are known. Binding fires DataSourceChanged, which
        ' applies codigo_inicial.
        CarregarGrelha()
    End Sub
    Private Sub FormMateriais_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub
    Private Sub FormMateriais_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub AtualizaFormTexts()
        ' The form's Name is the dictionary key for every lookup, and each control is looked up by
        ' its own Name. Renaming a control in the designer therefore changes which dictionary
        ' entry it gets.
        Dim form As String = Me.Name
        ' Form Texts - Título do formulário
        Text = Class_SolretorDicionario.UpdateText(form, "Form")
        ' Form Texts - Permissões
        CarregarPermissoes(form)
        ' Form Texts - Labels
        lblTitle.Text = Class_SolretorDicionario.UpdateText(form, lblTitle.Name)
        ' Form Texts - Botões
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(form, btnAtualizar.Name)
        btnNovo.Text = Class_SolretorDicionario.UpdateText(form, btnNovo.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(form, btnGravar.Name)
        btnEliminar.Text = Class_SolretorDicionario.UpdateText(form, btnEliminar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(form, btnFechar.Name)
        ' Dicionários - SplitContainerControl
        gbInfo.Text = Class_SolretorDicionario.UpdateText(form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(form, lblCodigo.Name)
        ' Started last. Messages shown before the worker finishes still use the defaults held in
        ' the fields.
        bwDicionario.RunWorkerAsync()
    End Sub
    Private Sub CarregarPermissoes(ByVal form As String)
        '' Permissões
        '' - Novo
        '' - Gravar
        '' - Eliminar
        ' Obter permissões do perfil associado ao utilizador logado
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)
        ' Each control below is hidden when this profile level is lower than the minimum the
        ' dictionary gives for the control. For example, a form level of 3 and a control level of
        ' 5 hide it, while levels 5 and 5 keep it. The starting value 9 is always overwritten
        ' before use.
        Dim nivelMinimoFormulario As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivelMinimoTextBox As Integer = 9
        ' Controlos
        ' Form - Título
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            lblTitle.Visible = False
            ' Hiding the title also hides the whole split container, so neither the edit panel nor
            ' the grid is shown.
            scc.Visible = False
        End If
        ' GroupControl1
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            ' Showing only Panel2 drops the whole edit group. The per-text-box checks in the Else
            ' branch are then skipped.
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else
            ' TextBoxes
            nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivelMinimoFormulario < nivelMinimoTextBox Then
                lblId.Visible = False
                txtId.Visible = False
            End If
            nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivelMinimoFormulario < nivelMinimoTextBox Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If
            nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivelMinimoFormulario < nivelMinimoTextBox Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If
        End If
        ' Botões 
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            btnNovo.Visible = False
        Else
            btnNovo.Enabled = criar
        End If
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            btnGravar.Visible = False
        Else
            ' Here Gravar needs both create and edit rights. DesbloquearControlos later enables it
            ' with either right, and btnGravar_Click checks the right that matches the operation.
            btnGravar.Enabled = (alterar AndAlso criar)
        End If
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            btnEliminar.Visible = False
        Else
            ' A button hidden by level keeps its designer Enabled state, which is invisible
            ' anyway.
            btnEliminar.Enabled = eliminar
        End If
        nivelMinimoTextBox = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivelMinimoFormulario < nivelMinimoTextBox Then
            btnAtualizar.Visible = False
        End If
    End Sub
    Private Sub CarregarGrelha()
        GridControl1.DataSource = Class_SolretorMaterial.GetView()
        ' Each column's Name is set to its field name, so Columns lookups by name match the data
        ' fields.
        For Each col As GridColumn In GridView1.Columns
            col.Name = col.FieldName
        Next
        ' Esconder itens eliminados
        GridView1.ActiveFilterString = "[Eliminado] = false"
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub
    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles, such as group rows and the new-item row, have no data row to read.
        If e.RowHandle < 0 Then Exit Sub
        Try
            'Esconder linhas inactivas
            Dim eliminina As Boolean = GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("Eliminado"))
            If eliminina Then
                e.Appearance.ForeColor = Color.Gray
                e.Appearance.FontStyleDelta = FontStyle.Strikeout
                ' HighPriority lets this style override the focused and selected row appearance.
                e.HighPriority = True
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub AtualizarGrelha()
        ' Drops the current binding so CarregarGrelha binds a freshly fetched view and re-raises
        ' DataSourceChanged.
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click
        AtualizarGrelha()
        LimpaTextBoxs()
        ' After a refresh the text boxes are empty, so DesbloquearControlos leaves Código
        ' editable, ready for a new entry.
        DesbloquearControlos()
    End Sub
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        ' Clearing txtId puts the panel in new-item mode: Código becomes editable and
        ' btnGravar_Click will create instead of update.
        txtCodigo.Focus()
    End Sub
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        If e.MenuType = GridMenuType.Column Then
            ' Column header menus are suppressed entirely.
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            ' Menu de linha
            Dim view As GridView = CType(sender, GridView)
            Dim headerItem As DXMenuHeaderItem = New DXMenuHeaderItem()
            headerItem.Caption = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("Código"))
            ' MenuContexto_Eliminar takes no parameters. VB's relaxed delegate conversion still
            ' lets it be bound to an EventHandler.
            Dim itemEliminaLinha As DXMenuItem = New DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_Eliminar))
            itemEliminaLinha.BeginGroup = True
            Dim jaEliminado As Boolean = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("Eliminado"))
            ' The item stays in the menu but is disabled for rows already flagged as deleted.
            If jaEliminado Then itemEliminaLinha.Enabled = False
            e.Menu.Items.Add(headerItem)
            e.Menu.Items.Add(itemEliminaLinha)
        End If
    End Sub
    Private Sub MenuContexto_Eliminar()
        If eliminar Then
            ' Verifica se existe uma linha selecionada:
            Dim index As Integer
            Try
                index = GridView1.FocusedRowHandle
                ' Throwing sends a negative handle, such as the invalid handle set by
                ' LimpaTextBoxs, to the same "select a row" message as a read failure.
                If index < 0 Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_selec_linha, vbOKOnly + vbCritical, "CYBEZO")
                Exit Sub
            End Try
            EliminarLinha(index)
        Else
            MsgBox(msg_sem_perm_eliminar, vbOKOnly + vbCritical, "CYBEZO")
            Exit Sub
        End If
    End Sub

    Private Sub MenuContexto_EliminarTipoMaterial(sender As Object, e As EventArgs)
        Dim item As DXMenuItem = CType(sender, DXMenuItem)
        ' The Tag holds the Código copied from the header caption in gc_gvTipos_PopupMenuShowing.
        Dim tipoMaterial As String = item.Tag
        RemoverTipoMaterial(tipoMaterial)
    End Sub
    ''' <summary>
    ''' Removes the row only from the types grid. The DataRow is marked deleted, GetListaTipos then
    ''' leaves it out, and the change is persisted only on the next Gravar. It returns False on "No"
    ''' or when the code is not found. Callers shown ignore the result.
    ''' </summary>
    Private Function RemoverTipoMaterial(codigo As String) As Boolean
        ' Solicitar confirmação
        Dim resposta As DialogResult = MessageBox.Show(msg_eliminar_item.Replace("[CODIGO]", codigo), "CYBEZO", MessageBoxButtons.YesNo)
        If Not resposta = DialogResult.Yes Then Return False
        ' Eliminar linha
        Dim rowHandle As Integer = gc_gvTipos.LocateByValue("Código", codigo)
        If Not gc_gvTipos.IsValidRowHandle(rowHandle) Then Return False
        gc_gvTipos.DeleteRow(rowHandle)
        Return True
    End Function
    Private Sub EliminarLinha(ByVal linha As Integer)
        Dim idMaterialLinha As Integer
        Try
            ' The display text is implicitly converted to Integer. Text that is not a number
            ' throws and ends with the "ID" message.
            idMaterialLinha = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("ID"))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, vbOKOnly + vbCritical, "CYBEZO")
            Exit Sub
        End Try
        Dim eliminado As Boolean = False
        Try
            ' Any read or conversion failure leaves eliminado False, so the deletion goes on.
            eliminado = GridView1.GetRowCellValue(linha, GridView1.Columns("Eliminado"))
        Catch ex As Exception

        End Try
        'Verifica se o item já se encontra eliminado
        If eliminado Then
            ' Esta linha já se encontra eliminada, pelo que a seleção é ignorada
            MsgBox(msg_item_ja_eliminado, vbOKOnly + vbExclamation, "CYBEZO")
            Exit Sub
        End If
        ' Solicita confirmação do utilizador
        Dim codigo As String
        Dim msgEliminar As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("Código"))
        Catch ex As Exception
            ' If the code cannot be read, the confirmation still appears, with an empty code in
            ' place of [CODIGO].
            codigo = String.Empty
        End Try
        msgEliminar = msg_eliminar_item.Replace("[CODIGO]", codigo)
        Dim resultEliminar As MsgBoxResult = MsgBox(msgEliminar, CType(vbYesNo + vbQuestion, MsgBoxStyle), "CYBEZO")
        If Not resultEliminar = MsgBoxResult.Yes Then Exit Sub
        ' Elimina a linha
        Dim eliminaResult As Boolean = False
        ' The material is loaded by id and deleted through the returned object. The Boolean result
        ' decides only whether the edit panel is locked.
        eliminaResult = Class_SolretorMaterial.getDados(idMaterialLinha).elimina
        If eliminaResult Then BloquearControlos()
        ' The grid is reloaded even on failure. On success the active filter hides the now-deleted
        ' row.
        AtualizarGrelha()
    End Sub
    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim view As GridView = CType(sender, GridView)
        Dim val As Object = GridView1.GetRowCellValue(view.FocusedRowHandle, GridView1.Columns("Eliminado"))
        ' The DBNull check comes first because comparing DBNull with True would throw.
        If Not IsDBNull(val) Then
            If val = True Then
                ' Cancelling stops in-place editing of rows flagged as deleted.
                e.Cancel = True
            End If
        End If
    End Sub
    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        If e.FocusedRowHandle < 0 Then Exit Sub
        ' The text boxes are filled before the lock decision, so a deleted material is shown
        ' read-only rather than left blank.
        PreencheTextBoxs(e.FocusedRowHandle)
        Dim eliminado As Boolean = False
        Try
            eliminado = GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("Eliminado"))
        Catch ex As Exception
        End Try
        If eliminado Then
            BloquearControlos()
            Return
        End If
        DesbloquearControlos()
    End Sub
    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        Dim info As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        ' Only a left click inside a row cell allows the next focus change. Right clicks, header
        ' clicks and empty-area clicks block it. The flag stays as set until the next mouse down,
        ' so keyboard moves after a cell click are also allowed.
        If info.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If
    End Sub
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' Rejecting leave keeps the current row focused, so the text boxes never change without a
        ' deliberate click.
        e.Allow = podeMudarSelecao
    End Sub
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        btnGravar.Enabled = False
        btnEliminar.Enabled = False
    End Sub
    Private Sub DesbloquearControlos()
        ' Código is editable only while txtId is empty, that is, for a new item. An existing
        ' material keeps its code, which also keys its types.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True
        btnGravar.Enabled = alterar OrElse criar
        btnEliminar.Enabled = eliminar
    End Sub
    Private Sub PreencheTextBoxs(ByVal linha As Integer)
        Dim rowId As Integer?
        Try
            ' If the id cannot be read, the user is told and the method stops, leaving the text
            ' boxes and types grid as they were.
            rowId = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("ID"))
        Catch ex As Exception
            rowId = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, vbOKOnly + vbCritical, "CYBEZO")
            Exit Sub
        End Try
        Dim rowCodigo As String
        Try
            rowCodigo = GridView1.GetRowCellValue(linha, GridView1.Columns("Código"))
        Catch ex As Exception
            rowCodigo = String.Empty
        End Try
        Dim rowDescricao As String
        Try
            rowDescricao = GridView1.GetRowCellValue(linha, "Descrição")
        Catch ex As Exception
            rowDescricao = String.Empty
        End Try
        ' Depois de ter os dados da linha selecionada, preenche os controlos
        txtId.Text = rowId.Value
        txtCodigo.Text = rowCodigo
        txtDescricao.Text = rowDescricao
        ' Must follow the txtCodigo assignment, because CarregarGrelhaTipos reads the code from
        ' that text box.
        CarregarGrelhaTipos()
    End Sub
    Private Sub LimpaTextBoxs()
        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        ' Grelhas
        gcTipos.DataSource = Nothing
        gc_gvTipos.Columns().Clear()
        ' Removing focus makes the delete path report "select a row" until another row is clicked.
        GridView1.FocusInvalidRow()
    End Sub
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click
        Dim novoItem As Boolean

        Dim item As New Class_SolretorMaterial

        ' ID
        If String.IsNullOrEmpty(txtId.Text) Then
            novoItem = True
        Else
            novoItem = False
            item.Id = txtId.Text
        End If
        ' Permissões
        If novoItem And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.OkOnly + vbCritical, "CYBEZO")
            Exit Sub
        End If
        ' Permissões
        If Not novoItem And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.OkOnly + vbCritical, "CYBEZO")
            Exit Sub
        End If
        'Perguntar ao utilizador se deseja realmente alterar a linha em questão
        If Not novoItem Then
            Dim msgAlterar As String = msg_alterar_linha_ID.Replace("[ID]", item.Id)
            Dim resultAlterar As MsgBoxResult = MsgBox(msgAlterar, vbYesNo, "CYBEZO")
            If Not resultAlterar = MsgBoxResult.Yes Then
                Exit Sub
            End If
        End If
        Try
            item.Codigo = txtCodigo.Text
            ' Throwing reuses the catch, so a blank code and a failing assignment give the same
            ' message and focus back to the field.
            If String.IsNullOrWhiteSpace(item.Codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, vbOKOnly + vbCritical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try
        Try
            item.Descricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(item.Descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, vbOKOnly + vbCritical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try
        ' Types are read from the grid at save time, with Material set to the current txtCodigo
        ' text, and are saved together with the material by grava.
        item.Tipos = GetListaTipos()
        If Not item.grava() Then
            ' On failure the panel keeps the user's input and the message comes from the item.
            MsgBox(item.message, vbOKOnly + vbCritical, "CYBEZO")
        Else
            ' Gravação efectuada com sucesso
            ' Atualizar a Grelha
            AtualizarGrelha()
            ' Limpar TextBoxes
            LimpaTextBoxs()
            ' After a new item is created, focus goes to the last visible row of the reloaded
            ' grid.
            If novoItem Then GridView1.MoveLastVisible()
        End If
    End Sub
    Private Function GetListaTipos() As List(Of Class_SolretorMaterial.Tipo)
        Dim resultado As New List(Of Class_SolretorMaterial.Tipo)
        ' Every row of the bound table is read, so types hidden by the auto filter row are in the
        ' list too; Select() leaves out rows deleted in the grid. After Novo no table is bound.
        Dim tabela As DataTable = gcTipos.DataSource
        If tabela Is Nothing Then Return resultado
        For Each linha As DataRow In tabela.Select()
            Dim tipo As New Class_SolretorMaterial.Tipo
            tipo.Material = txtCodigo.Text
            tipo.Codigo = linha("Código")
            tipo.Descricao = linha("Descrição")
            tipo.Densidade = linha("Densidade")
            ' A DBNull Default is read as False. The other columns are converted as they come.
            tipo.Default = If(IsDBNull(linha("Default")), False, linha("Default"))
            resultado.Add(tipo)
        Next
        Return resultado
    End Function
    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        MenuContexto_Eliminar()
    End Sub
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            ' Runs on every bind. When the code is not found, codigo_inicial is kept and tried
            ' again on the next reload.
            Dim rowHandle As Integer = GridView1.LocateByValue("Código", codigo_inicial)
            If GridView1.IsValidRowHandle(rowHandle) Then
                ' Setting the flag first lets BeforeLeaveRow accept this programmatic focus
                ' change.
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = rowHandle
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs on the BackgroundWorker thread and overwrites each message field with the dictionary
    ''' text keyed by the field's own name. Renaming a field with NameOf therefore changes its
    ''' dictionary key.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = Me.Name
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, NameOf(msg_sem_perm_criar))
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, NameOf(msg_sem_perm_alterar))
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, NameOf(msg_sem_perm_eliminar))
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, NameOf(msg_selec_linha))
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(form, NameOf(msg_n_possivel_det_ID))
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(form, NameOf(msg_item_ja_eliminado))
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, NameOf(msg_cod_n_valido))
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, NameOf(msg_descricao_n_valida))
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(form, NameOf(msg_exist_item_c_mesmo_codigo))
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, NameOf(msg_eliminar_item))
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, NameOf(msg_alterar_linha_ID))
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(form, NameOf(msg_n_possivel_obter_dados_linha))
        erro_densidade_n_valida = Class_SolretorDicionario.UpdateText(form, NameOf(erro_densidade_n_valida))
        erro_codigo_ja_atribuido = Class_SolretorDicionario.UpdateText(form, NameOf(erro_codigo_ja_atribuido))
    End Sub
    Private Sub CarregarGrelhaTipos()
        Dim codMaterial As String = txtCodigo.Text
        ' With no code the types grid is left as it is. After LimpaTextBoxs that means unbound and
        ' empty.
        If String.IsNullOrWhiteSpace(codMaterial) Then Exit Sub
        gcTipos.DataSource = Class_SolretorMaterial.Tipo.GetView(codMaterial)
        For Each col As GridColumn In gc_gvTipos.Columns()
            ' Every column other than the four editable fields is hidden. Selecionado stays in the
            ' data and is read below.
            If Not col.FieldName = "Código" AndAlso
                Not col.FieldName = "Descrição" AndAlso
                Not col.FieldName = "Densidade" AndAlso
                Not col.FieldName = "Default" Then
                col.Visible = False
            End If
        Next
        For i = 0 To gc_gvTipos.RowCount - 1
            ' The grid selection mirrors the Selecionado column: True rows are selected and every
            ' other row is unselected.
            Dim seleciona As Boolean = gc_gvTipos.GetRowCellValue(i, "Selecionado")
            If seleciona Then
                gc_gvTipos.SelectRow(i)
            Else
                gc_gvTipos.UnselectRow(i)

            End If
        Next
        gc_gvTipos.BestFitColumns()
    End Sub
    Private Sub gc_gvTipos_ValidatingEditor(sender As Object, e As BaseContainerValidateEditorEventArgs) Handles gc_gvTipos.ValidatingEditor
        Dim view As ColumnView = CType(sender, ColumnView)
        ' In the edit form the column comes from the event args. For in-place editing it is the
        ' view's focused column.
        Dim column As GridColumn = If(TryCast(e, EditFormValidateEditorEventArgs)?.Column, view.FocusedColumn)
        e.Valid = True
        If column Is gc_gvTipos.Columns("Densidade") Then
            Dim dens As Decimal = 0
            Try
                ' Both '.' and ',' become SeparadorDecimal before the text is converted to
                ' Decimal. With SeparadorDecimal "," both "2.5" and "2,5" become "2,5". A value
                ' holding both separators ends up with two, fails to convert and is rejected like
                ' a negative density.
                dens = e.Value.ToString().Replace(".", Class_SolretorGlobais.SeparadorDecimal).Replace(",", Class_SolretorGlobais.SeparadorDecimal)
                If dens < 0 Then Throw New Exception
            Catch ex As Exception
                e.ErrorText = erro_densidade_n_valida
                e.Valid = False
            End Try
        ElseIf column Is gc_gvTipos.Columns("Código") Then
            Dim exist As Integer = gc_gvTipos.LocateByValue("Código", e.Value)
            If gc_gvTipos.IsValidRowHandle(exist) Then
                ' A match on the row being edited is not a duplicate. On the new-item row the
                ' focused handle differs from every data row, so any existing match is rejected.
                If exist <> view.FocusedRowHandle Then
                    e.ErrorText = erro_codigo_ja_atribuido
                    e.Valid = False
                End If
            End If
        ElseIf column Is gc_gvTipos.Columns("Default") Then
            ' Se a linha editada for marcada como Default, colocar as outras a não default;
            Dim linhaDefault As Boolean = e.Value
            If linhaDefault Then
                ' Finds the first other row whose Default is already True and clears it. If the
                ' rows start with at most one default, this keeps a single default. Unchecking
                ' changes no other row, so zero defaults is allowed.
                Dim rowHandle As Integer = gc_gvTipos.LocateByValue("Default", e.Value)
                If gc_gvTipos.IsValidRowHandle(rowHandle) Then
                    If rowHandle <> view.FocusedRowHandle Then
                        gc_gvTipos.SetRowCellValue(rowHandle, "Default", Not linhaDefault)
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub gc_gvTipos_EditFormPrepared(sender As Object, e As EditFormPreparedEventArgs) Handles gc_gvTipos.EditFormPrepared
        Dim view As GridView = CType(sender, GridView)
        Dim rowHandle As Integer = e.RowHandle
        Dim addNewMode As Boolean = (e.RowHandle = DevExpress.XtraGrid.GridControl.NewItemRowHandle)
        ' Código is editable only when adding a row, so an existing type keeps the code that
        ' identifies it and that RemoverTipoMaterial searches for.
        e.BindableControls("Código").Enabled = addNewMode
        If e.BindableControls(view.FocusedColumn) IsNot Nothing Then
            e.FocusField(view.FocusedColumn)
        End If
    End Sub
    Private Sub gc_gvTipos_KeyDown(sender As Object, e As KeyEventArgs) Handles gc_gvTipos.KeyDown
        ' Only Ctrl+Delete with no other modifier acts.
        If e.KeyCode = Keys.Delete And e.Modifiers = Keys.Control Then
            Dim linhasSelecionadas As Integer() = gc_gvTipos.GetSelectedRows()
            If linhasSelecionadas.Length = 0 Then Exit Sub
            ' Only the first entry of the selection is removed, even when several rows are
            ' selected.
            Dim linhaSelecionada As Integer = linhasSelecionadas(0)
            Dim codigoSelecionado As String = gc_gvTipos.GetRowCellValue(linhaSelecionada, "Código")
            RemoverTipoMaterial(codigoSelecionado)
        End If
    End Sub
    Private Sub gc_gvTipos_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles gc_gvTipos.PopupMenuShowing
        If e.MenuType = GridMenuType.Row Then
            Dim view As GridView = CType(sender, GridView)
            Dim item As New DXMenuHeaderItem
            item.Caption = gc_gvTipos.GetRowCellValue(view.FocusedRowHandle, gc_gvTipos.Columns("Código"))
            Dim itemEliminaLinha As New DXMenuItem("Eliminar linha", New EventHandler(AddressOf MenuContexto_EliminarTipoMaterial))
            ' The code travels in the Tag because the click handler receives only the menu item.
            itemEliminaLinha.Tag = item.Caption
            itemEliminaLinha.BeginGroup = True
            e.Menu.Items.Add(item)
            e.Menu.Items.Add(itemEliminaLinha)
        End If
    End Sub
    ''' <summary>
    ''' Empty handler: clicking the title does nothing.
    ''' </summary>
    Private Sub lblTitle_Click(sender As Object, e As EventArgs) Handles lblTitle.Click

    End Sub
    ''' <summary>
    ''' Empty handler: row clicks are handled through GridView1's own events above.
    ''' </summary>
    Private Sub GridControl1_Click(sender As Object, e As EventArgs) Handles GridControl1.Click

    End Sub
End Class

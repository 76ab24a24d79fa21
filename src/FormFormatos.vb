' Maintains a list of formats. A main grid shows the active formats. A side panel edits the
' focused format's code, description and image, and a second grid lets the user choose which
' dimensions the format uses, in what order and with what formula. Focusing a row in the main grid
' fills the panel and then loads that format's dimensions. The selected dimension rows become the
' dimension list sent with the save. Create, edit and delete rights come from three permission
' flags, which CarregarPermissoes sets when translation is on and which are otherwise all set to
' true. Row changes in the main grid go through podeMudarSelecao, and the dimension handlers keep
' the selected numbering as a sequence, with zero meaning the dimension is off.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class FormFormatos
    ''' <summary>
    ''' Permission flags for creating, editing and deleting. They start false and are set either by
    ''' CarregarPermissoes or, without translation, all to true in the load handler. The save and
    ''' delete handlers check them again before acting.
    ''' </summary>
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False
    ''' <summary>
    ''' When true, the Shown handler maximizes the form after it is first displayed.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of a format to focus on the first grid load that contains it. DataSourceChanged clears
    ''' it once the row is found, so later reloads keep the user's position.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    ''' <summary>
    ''' Turns on dictionary-driven texts and permissions. When false, every action is allowed and
    ''' the built-in messages below are used.
    ''' </summary>
    Private TRADUZIR As Boolean = False
    'MENSAGENS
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
    ''' Messages with a token in square brackets are filled with String.Replace where they are used.
    ''' A translated text loaded by bwDicionario must keep the same token, or the value will not
    ''' appear.
    ''' </summary>
    Private msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Private msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Private msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Private msg_formato_em_uso As String = "Existem artigos a usar este formato e, se continuar, as informações das dimensões poderão ficar incoerentes até que edite as dimensões destes artigos manualmente. Deseja continuar?"
    Private msg_definir_numeracao As String = "Defina a numeração para as dimensões"
    Private erro_numeracao_n_sequencial As String = "A numeração deve ser sequencial"
    Private erro_numeracao_repetida As String = "A numeração deve ser única"
    Private erro_dimensao_nr_n_selecionada As String = "A dimensão com o número [NUMERO] não está selecionada"
    Private erro_dimensao_nr_inexistente As String = "Não existe nenhuma dimensão com o número [NUMERO]"
    Private msg_dimensao_em_uso As String = "Esta dimensão está a ser utilizada para calcular [DIMENSAO]"
    'GR
    Private podeMudarSelecao As Boolean = False
    ''' <summary>
    ''' Set by RowUpdated of the dimension grid and reset whenever the panel is filled or cleared.
    ''' btnGravar_Click uses it to warn before changing the dimensions of a format that is already
    ''' in use.
    ''' </summary>
    Private DIMENSOES_ALTERADAS As Boolean = False


    ''' <summary>
    ''' Builds the form. The flag decides, at load, whether texts and permissions come from the
    ''' dictionary.
    ''' </summary>
    Public Sub New(Optional Traduzir As Boolean = False)

        InitializeComponent()

        Me.TRADUZIR = Traduzir

    End Sub

    ''' <summary>
    ''' Chains to the first constructor so InitializeComponent runs before the fields are set. The
    ''' starting code is only acted on when the grid's data source changes.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)

        Me.New(Traduzir)

        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial

    End Sub

    ''' <summary>
    ''' With translation on, AtualizaFormTexts loads captions and permissions and starts the message
    ''' worker. With it off, the three permission flags are all granted. The grid is loaded in both
    ''' cases, which raises DataSourceChanged and focuses the starting code if one was given.
    ''' </summary>
    Private Sub FormFormatos_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'SUBSTITUI AS PALAVRAS PARA O CULTURE ATUAL
        If TRADUZIR Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        'FAZ O LOAD INICIAL DA GRELHA
        CarregarGrelha()

    End Sub

    Private Sub FormFormatos_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'LIBERTA A MEMÓRIA UTILIZADA PELO FORM
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Applies the maximize choice given to the constructor once the form is first shown.
    ''' </summary>
    Private Sub FormFormatos_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If abrir_form_maximizado Then Me.WindowState = FormWindowState.Maximized
    End Sub


    ''' <summary>
    ''' Each caption is looked up by form name and control name, so renaming a control changes its
    ''' dictionary key. Permissions are loaded between the form title and the control captions. The
    ''' message texts are refreshed on a background worker, so the default messages are shown until
    ''' it finishes.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        'CARREGA TODOS OS NOMES DE ACORDO COM O NOME DOS CONTROLOS E A CULTURE ATUAL
        Dim formName As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")
        CarregarPermissoes(formName)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(formName, lblTitle.Name)
        btnAtualizar.Text = Class_SolretorDicionario.UpdateText(formName, btnAtualizar.Name)
        btnNovo.Text = Class_SolretorDicionario.UpdateText(formName, btnNovo.Name)
        btnGravar.Text = Class_SolretorDicionario.UpdateText(formName, btnGravar.Name)
        btnEliminar.Text = Class_SolretorDicionario.UpdateText(formName, btnEliminar.Name)
        btnFechar.Text = Class_SolretorDicionario.UpdateText(formName, btnFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(formName, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(formName, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodigo.Name)

        bwDicionario.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Each control's level is compared with the profile's level for this form. When the user's
    ''' level is below the control's level, the control is hidden; otherwise a button is enabled by
    ''' its matching permission flag. Example: with user level 3 and btnEliminar at level 5, the
    ''' button is hidden. At user level 5 or above it is shown, and enabled only if eliminar is
    ''' true.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        Dim nivel_utilizador As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' The first GetNivel lookup overwrites this starting value before it is read.
        Dim nivel_objeto As Integer = 9

        'LABEL TITLE
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivel_utilizador < nivel_objeto Then
            lblTitle.Visible = False
            scc.Visible = False 'ALTERADO PARA QUE NÃO ABRA ESTA SPLIT QUANDO ABRE O FORM COM O TITULO INVISIVEL
        End If

        'GBINFO
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        ' If the info group box is above the user's level, the split container shows only Panel2.
        ' The per-field checks below are then skipped, since their panel is not shown.
        If nivel_utilizador < nivel_objeto Then
            scc.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel2
        Else

            'ID
            nivel_objeto = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel_utilizador < nivel_objeto Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            'CODIGO
            nivel_objeto = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivel_utilizador < nivel_objeto Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If

            'DESCRICAO
            nivel_objeto = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel_utilizador < nivel_objeto Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

        End If


        'BOTAO NOVO
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, btnNovo.Name)
        If nivel_utilizador < nivel_objeto Then
            btnNovo.Visible = False
        Else
            btnNovo.Enabled = criar
        End If

        'BOTAO GRAVAR
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, btnGravar.Name)
        If nivel_utilizador < nivel_objeto Then
            btnGravar.Visible = False
        Else
            ' At load, Save is enabled only with both create and edit rights.
            ' DesbloquearControlos, run on row focus, Novo and Atualizar, enables it with either
            ' right.
            btnGravar.Enabled = alterar AndAlso criar
        End If

        'BOTAO ELIMINAR
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, btnEliminar.Name)
        If nivel_utilizador < nivel_objeto Then
            btnEliminar.Visible = False
        Else
            btnEliminar.Enabled = eliminar
        End If

        'BOTAO ATUALIZAR
        nivel_objeto = Class_SolretorDicionario.GetNivel(form, btnAtualizar.Name)
        If nivel_utilizador < nivel_objeto Then btnAtualizar.Visible = False

    End Sub

    ''' <summary>
    ''' Binds the format view from GetView, then renames each column to its field name. This way the
    ''' dictionary caption lookup and atualizaPermissoesGrelhaGridView both key on field names. The
    ''' filter lists only rows whose col_eliminado is false, so deleted formats stay in the data but
    ''' are not shown.
    ''' </summary>
    Private Sub CarregarGrelha()

        GridControl1.DataSource = Class_SolretorFormato.GetView()

        'ACERTO DE NOMES DE COLUNAS
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next col

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        'FILTRA PARA MOSTRAR SÓ DADOS ATIVOS
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        GridView1.BestFitColumns()
        GridView1.RefreshData()

    End Sub


    ''' <summary>
    ''' Deleted rows are drawn grey and struck through, and HighPriority makes this style win over
    ''' other row appearances. Negative handles, which are not data rows, are skipped. Any failure
    ''' to read or convert col_eliminado leaves the default style.
    ''' </summary>
    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle

        If e.RowHandle >= 0 Then
            Try
                If CBool(Me.GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    e.HighPriority = True
                End If

            Catch ex As Exception

            End Try

        End If

    End Sub


    ''' <summary>
    ''' Drops the current binding before CarregarGrelha binds a fresh view, so the grid re-reads the
    ''' data after a save or delete.
    ''' </summary>
    Private Sub AtualizarGrelha()

        GridControl1.DataSource = Nothing
        CarregarGrelha()

    End Sub

    ''' <summary>
    ''' Reloads the grid, empties the panel and re-enables it. With txtId cleared, the code box
    ''' becomes editable, as for a new format.
    ''' </summary>
    Private Sub btnAtualizar_Click(sender As Object, e As EventArgs) Handles btnAtualizar.Click

        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()

    End Sub

    ''' <summary>
    ''' Prepares the panel for a new format. Clearing txtId makes btnGravar_Click create rather than
    ''' update, and it is also why DesbloquearControlos enables the code box.
    ''' </summary>
    Private Sub btnNovo_Click(sender As Object, e As EventArgs) Handles btnNovo.Click

        LimpaTextBoxs()
        DesbloquearControlos()
        txtCodigo.Focus()

    End Sub


    ''' <summary>
    ''' The column header menu is suppressed. The row menu gets a header with the focused row's code
    ''' and a delete item that runs MenuContexto_Eliminar; the item is disabled when the row is
    ''' already deleted.
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        'MANTEM O CONTEXT MENU NO CABEÇALHO
        If e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Column Then
            e.Allow = False
        ElseIf e.MenuType = DevExpress.XtraGrid.Views.Grid.GridMenuType.Row Then
            Dim viewgridContext As DevExpress.XtraGrid.Views.Grid.GridView = sender
            Dim menuHeader = New DevExpress.Utils.Menu.DXMenuHeaderItem()
            menuHeader.Caption = CStr(GridView1.GetRowCellValue(viewgridContext.FocusedRowHandle, GridView1.Columns("col_codigo")))
            Dim item As New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            item.BeginGroup = True
            If CBool(GridView1.GetRowCellValue(viewgridContext.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then item.Enabled = False
            e.Menu.Items.Add(menuHeader)
            e.Menu.Items.Add(item)
        End If

    End Sub


    ''' <summary>
    ''' Shared by the context menu and btnEliminar_Click. It checks the delete right first, then
    ''' needs a focused data row, since a negative handle means no valid row is focused.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()

        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        Dim linha As Integer
        Try
            linha = GridView1.FocusedRowHandle
            If linha < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        EliminarLinha(linha)

    End Sub

    ''' <summary>
    ''' The ID is parsed from the display text of col_id, and an unparseable value stops here with
    ''' an error. A read failure on col_eliminado counts as not deleted, so the row goes on to the
    ''' confirmation step.
    ''' </summary>
    Private Sub EliminarLinha(linha As Integer)

        Dim id As Integer
        Try
            id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try


        Dim eliminado As Boolean = False
        Try
            eliminado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch ex As Exception

        End Try


        If eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
        Else

            Dim codigo As String
            Try
                codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
            Catch ex As Exception
                codigo = String.Empty
            End Try

            ' The row's code fills [CODIGO]. If the code cannot be read, the message shows an
            ' empty code.
            Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", codigo)
            If MsgBox(msg, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "CYBEZO") <> MsgBoxResult.Yes Then Exit Sub

            Dim eliminou As Boolean = False
            ' elimina returns True on success; the grid is reloaded either way.
            Dim objEliminar = Class_SolretorFormato.getDados(id)
            eliminou = objEliminar.elimina()
            If eliminou Then
                ' Locks the panel because it still shows the format that was just deleted.
                BloquearControlos()
            Else
                MsgBox(objEliminar.message, MsgBoxStyle.Critical, "CYBEZO")
            End If

            Me.AtualizarGrelha()

        End If
    End Sub


    ''' <summary>
    ''' Editing is cancelled only when col_eliminado holds True. A DBNull value is treated as not
    ''' deleted.
    ''' </summary>
    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim viewgrid As DevExpress.XtraGrid.Views.Grid.GridView = sender
        Dim o As Object = GridView1.GetRowCellValue(viewgrid.FocusedRowHandle, GridView1.Columns("col_eliminado"))
        If Not IsDBNull(o) AndAlso o = True Then e.Cancel = True 'SÓ PERMITE EDITAR A LINHA SE NÃO ESTIVER ELIMINADA
    End Sub

    Private Sub btnFechar_Click(sender As Object, e As EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The panel is filled before the lock state is decided, because PreencheTextBoxs also loads
    ''' the dimension grid for the row. Deleted rows lock the panel; other rows unlock it.
    ''' </summary>
    Private Sub GridView1_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        If e.FocusedRowHandle < 0 Then Exit Sub 'NÃO FAZ NADA SE ESTIVER NUM LOCAL INVÁLIDO AO CLICAR EM UM BOTÃO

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

    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown
        'impedir que ao validar os dados dê erro se for para outra linha
        'estava a fazer de forma estranha porque também se deu uso à propriedade .controllerRow que
        'não é estavel pois por vezes está -3 antes de clicar numa linha válida!!!
        'isso deve-se à minha estratégia de desmarcar a linha atual ao abrir o EditForm
        Dim hi As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = GridView1.CalcHitInfo(e.Location)
        ' Only a left click on a row cell lets BeforeLeaveRow allow a row change. Right clicks and
        ' clicks elsewhere, such as on headers or empty space, block it.
        If hi.InRowCell And e.Button = MouseButtons.Left Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub


    ''' <summary>
    ''' Row changes are allowed only while podeMudarSelecao is true. Keyboard navigation and any
    ''' programmatic focus change are refused unless the flag is raised first, as DataSourceChanged
    ''' does.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

    ''' <summary>
    ''' Disables editing and the save and delete buttons. Used for deleted rows and after a
    ''' successful deletion.
    ''' </summary>
    Private Sub BloquearControlos()

        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        pbImagem.Enabled = False
        btnGravar.Enabled = False

        btnEliminar.Enabled = False

    End Sub

    Private Sub DesbloquearControlos()

        ' The code can only be typed for a new format, where the ID is empty. For an existing
        ' format it stays fixed, since GetListaDimensoes writes it into each dimension's Formato.
        txtCodigo.Enabled = String.IsNullOrEmpty(txtId.Text)
        txtDescricao.Enabled = True
        pbImagem.Enabled = True
        ' Gravar and Eliminar follow the permission flags; btnGravar_Click and
        ' MenuContexto_Eliminar check the flags again.
        btnGravar.Enabled = alterar OrElse criar

        btnEliminar.Enabled = eliminar

    End Sub

    ''' <summary>
    ''' Resets the change flag first, since the dimension grid is about to be reloaded for another
    ''' format. If the ID cannot be parsed, the method stops before touching any box, and the
    ''' previous format's values stay shown.
    ''' </summary>
    Private Sub PreencheTextBoxs(linha As Integer)

        DIMENSOES_ALTERADAS = False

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
            codigo = CStr(GridView1.GetRowCellValue(linha, GridView1.Columns("col_codigo")))
        Catch ex As Exception
            codigo = String.Empty
        End Try

        Dim descricao As String
        Try
            descricao = CStr(GridView1.GetRowCellValue(linha, "col_descricao"))
        Catch ex As Exception
            descricao = String.Empty
        End Try

        ' The image column is read as a byte array. A null, empty or non-image value ends in the
        ' Catch and leaves the picture empty.
        Dim imagem As Image
        Try
            Dim imagemBytes As Byte() = GridView1.GetRowCellValue(linha, "col_imagem")
            Dim bs As New MemoryStream(imagemBytes)
            imagem = Image.FromStream(bs)
        Catch ex As Exception
            imagem = Nothing
        End Try

        ' txtCodigo must be filled before CarregarGrelhaDimensoes runs, because that method reads
        ' the format code from it.
        txtId.Text = id
        txtCodigo.Text = codigo
        txtDescricao.Text = descricao
        pbImagem.Image = imagem

        CarregarGrelhaDimensoes()

    End Sub


    ''' <summary>
    ''' Clears the panel and the dimension grid, including its columns so the next load rebuilds
    ''' them. It also focuses an invalid row in the main grid, so no format is current.
    ''' </summary>
    Private Sub LimpaTextBoxs()

        txtId.Text = ""
        txtCodigo.Text = ""
        txtDescricao.Text = ""
        pbImagem.Image = Nothing

        gcDimensoes.DataSource = Nothing
        gc_gvDimensoes.Columns.Clear()

        GridView1.FocusInvalidRow()

        DIMENSOES_ALTERADAS = False

    End Sub

    ''' <summary>
    ''' Decides between create and update by whether txtId is empty and checks the matching
    ''' permission. It asks for confirmation on update and validates code and description. It then
    ''' builds the dimension list and calls grava, reloading and clearing the form only when that
    ''' succeeds.
    ''' </summary>
    Private Sub btnGravar_Click(sender As Object, e As EventArgs) Handles btnGravar.Click

        Dim objFormato As New Class_SolretorFormato()

        Dim criar_novo As Boolean
        If String.IsNullOrEmpty(txtId.Text) Then
            criar_novo = True
        Else
            criar_novo = False
            objFormato.Id = txtId.Text
        End If

        ' Example: editing an existing row (txtId set) with alterar false stops here, even if
        ' criar is true.
        If criar_novo And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        ElseIf Not criar_novo And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        If Not criar_novo Then

            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", objFormato.Id)
            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                Exit Sub
            End If

        End If

        Try
            objFormato.Codigo = txtCodigo.Text
            ' Whitespace-only values count as empty. The Catch also sends any failure in the
            ' assignment to the same message.
            If String.IsNullOrWhiteSpace(objFormato.Codigo) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            txtCodigo.Focus()
            Exit Sub
        End Try

        Try
            objFormato.Descricao = txtDescricao.Text
            If String.IsNullOrWhiteSpace(objFormato.Descricao) Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
            txtDescricao.Focus()
            Exit Sub
        End Try

        ' When the picture was loaded from a file, that file is resized through resizeImg.
        ' Otherwise the image already in the box, possibly Nothing, is saved as is.
        If Not String.IsNullOrWhiteSpace(pbImagem.GetLoadedImageLocation) Then
            objFormato.Imagem = Class_SolretorGlobais.resizeImg(pbImagem.GetLoadedImageLocation) 'isto é para fazer o resize do anexo para um ficheiro mais leve e é executado apenas uma vez
        Else
            objFormato.Imagem = pbImagem.Image
        End If

        ' The in-use warning appears only when dimension rows were edited in this session and
        ' IsAtribuido reports the code as assigned. No is the default button, so pressing Enter
        ' cancels the save.
        If DIMENSOES_ALTERADAS AndAlso Class_SolretorFormato.IsAtribuido(objFormato.Codigo) Then
            If MsgBox(msg_formato_em_uso, MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "CYBEZO") = MsgBoxResult.Yes Then
                'CONTINUA
            Else
                Exit Sub
            End If
        End If

        ' A selected dimension with number 0 has no position yet, so the save is refused until
        ' every selected row is numbered.
        objFormato.Dimensoes = Me.GetListaDimensoes
        If objFormato.Dimensoes.Exists(Function(x) x.Numero = 0) Then
            MsgBox(msg_definir_numeracao, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If
        If Not objFormato.grava Then
            MsgBox(objFormato.message, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        AtualizarGrelha()
        LimpaTextBoxs()

        ' After a new format is saved, the grid moves to the last visible row.
        If criar_novo Then GridView1.MoveLastVisible()

    End Sub

    ''' <summary>
    ''' Builds one Dimensao for each selected row of the dimension grid, reading cells by their
    ''' column names. Unselected rows are left out, so deselecting a dimension removes it from the
    ''' saved format. DBNull units and formulas become empty strings, while Número, Fixa and
    ''' Variável are converted directly.
    ''' </summary>
    Private Function GetListaDimensoes() As List(Of Class_SolretorFormato.Dimensao)

        Dim dimensoes As New List(Of Class_SolretorFormato.Dimensao)
        For Each linha In gc_gvDimensoes.GetSelectedRows
            Dim dim1 As New Class_SolretorFormato.Dimensao
            With dim1
                .Formato = txtCodigo.Text
                .Codigo = CStr(gc_gvDimensoes.GetRowCellValue(linha, "Código"))
                .Descricao = CStr(gc_gvDimensoes.GetRowCellValue(linha, "Dimensão"))
                .Numero = CInt(gc_gvDimensoes.GetRowCellValue(linha, "Número"))
                .Unidade = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(linha, "Unidade")), "", gc_gvDimensoes.GetRowCellValue(linha, "Unidade"))
                .Fixa = CBool(gc_gvDimensoes.GetRowCellValue(linha, "Fixa"))
                .Variavel = CBool(gc_gvDimensoes.GetRowCellValue(linha, "Variável"))
                .Formula = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(linha, "Fórmula")), "", gc_gvDimensoes.GetRowCellValue(linha, "Fórmula"))
            End With
            dimensoes.Add(dim1)
        Next

        Return dimensoes

    End Function


    Private Sub btnEliminar_Click(sender As Object, e As EventArgs) Handles btnEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    ''' <summary>
    ''' Runs after every rebinding of the main grid. When a starting code was passed in, the first
    ''' row with that code is focused. podeMudarSelecao is raised for the moment so BeforeLeaveRow
    ''' lets the change through, and its earlier value is then restored. The code is cleared only
    ''' once a matching row is found, so a code not yet present is tried again on the next reload.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        '#789 - ABRIR PESQUISA EM MAPA DE TRANSIÇÃO
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim linha As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)
            If GridView1.IsValidRowHandle(linha) Then
                Dim podiaMudarSelecao As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = linha
                podeMudarSelecao = podiaMudarSelecao
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If

    End Sub


    ''' <summary>
    ''' Runs on the background worker and only replaces the message fields. Each dictionary key
    ''' equals its field name, so a new message needs both a field and a dictionary entry under that
    ''' name.
    ''' </summary>
    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        Dim formName As String = Me.Name
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_alterar")
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(formName, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_item_ja_eliminado")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(formName, "msg_descricao_n_valida")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(formName, "msg_exist_item_c_mesmo_codigo")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(formName, "msg_eliminar_item")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(formName, "msg_alterar_linha_ID")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_obter_dados_linha")
        msg_formato_em_uso = Class_SolretorDicionario.UpdateText(formName, "msg_formato_em_uso")
        msg_definir_numeracao = Class_SolretorDicionario.UpdateText(formName, "msg_definir_numeracao")
        erro_numeracao_n_sequencial = Class_SolretorDicionario.UpdateText(formName, "erro_numeracao_n_sequencial")
        erro_numeracao_repetida = Class_SolretorDicionario.UpdateText(formName, "erro_numeracao_repetida")
        erro_dimensao_nr_n_selecionada = Class_SolretorDicionario.UpdateText(formName, "erro_dimensao_nr_n_selecionada")
        erro_dimensao_nr_inexistente = Class_SolretorDicionario.UpdateText(formName, "erro_dimensao_nr_inexistente")
        msg_dimensao_em_uso = Class_SolretorDicionario.UpdateText(formName, "msg_dimensao_em_uso")

    End Sub


    ''' <summary>
    ''' Nothing is loaded until the panel holds a format code. Only the seven listed columns stay
    ''' visible. The formula column gets a memo editor that spans three columns and four rows in the
    ''' edit form.
    ''' </summary>
    Private Sub CarregarGrelhaDimensoes()

        Dim codigoFormato As String = txtCodigo.Text
        If String.IsNullOrWhiteSpace(codigoFormato) Then Exit Sub

        gcDimensoes.DataSource = Class_SolretorFormato.Dimensao.GetView(codigoFormato)

        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gc_gvDimensoes.Columns
            If col.FieldName <> "Número" AndAlso col.FieldName <> "Dimensão" AndAlso col.FieldName <> "Valor" AndAlso col.FieldName <> "Unidade" AndAlso col.FieldName <> "Fixa" AndAlso col.FieldName <> "Variável" AndAlso col.FieldName <> "Fórmula" Then
                col.Visible = False
            Else
                If col.FieldName = "Fórmula" Then
                    col.ColumnEdit = New DevExpress.XtraEditors.Repository.RepositoryItemMemoEdit()
                    col.OptionsEditForm.ColumnSpan = 3
                    col.OptionsEditForm.RowSpan = 4
                    col.OptionsEditForm.CaptionLocation = DevExpress.XtraGrid.EditForm.EditFormColumnCaptionLocation.Near
                    col.OptionsEditForm.UseEditorColRowSpan = False
                End If
            End If
        Next

        ' Selection in the grid mirrors the Selecionado column. Each SelectRow raises
        ' SelectionChanged, whose add branch leaves rows that already have a number untouched.
        For i = 0 To gc_gvDimensoes.RowCount - 1
            Dim selecionado As Boolean = CBool(gc_gvDimensoes.GetRowCellValue(i, "Selecionado"))
            If selecionado Then
                gc_gvDimensoes.SelectRow(i)
            Else
                gc_gvDimensoes.UnselectRow(i)
            End If
        Next

        'APLICAR COLUNA DE UNIDADES
        Dim editUnidade As New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
        ' Unit cells use a lookup over the unit view. They store and show the unit's Código, and
        ' show nothing when the value is null.
        With editUnidade
            .DataSource = Class_Erp_Unidade.GetView(Nothing, Nothing)
            .DisplayMember = "Código"
            .ValueMember = "Código"
            .NullText = ""
            .BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
            .UseCtrlScroll = True
        End With
        gc_gvDimensoes.Columns("Unidade").ColumnEdit = editUnidade


        gc_gvDimensoes.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Checks each edit of a dimension cell, both in the grid and in the edit form. The edit form
    ''' passes its column in EditFormValidateEditorEventArgs instead of through FocusedColumn.
    ''' </summary>
    Private Sub gc_gvDimensoes_ValidatingEditor(sender As Object, e As DevExpress.XtraEditors.Controls.BaseContainerValidateEditorEventArgs) Handles gc_gvDimensoes.ValidatingEditor

        Dim view As DevExpress.XtraGrid.Views.Base.ColumnView = sender
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = If(TypeOf e Is DevExpress.XtraGrid.Views.Grid.EditFormValidateEditorEventArgs, CType(e, DevExpress.XtraGrid.Views.Grid.EditFormValidateEditorEventArgs).Column, view.FocusedColumn)
        e.Valid = True 'começar com validação positiva e depois verificar se deve dar erro

        If col Is gc_gvDimensoes.Columns("Número") Then
            ' A number must lie between 0 and the row count. Example: with 6 dimension rows,
            ' values 0 to 6 pass and 7 fails.
            Dim valido = e.Value >= 0 AndAlso e.Value <= gc_gvDimensoes.RowCount 'se numeração não for sequencial
            If Not valido Then
                e.ErrorText = erro_numeracao_n_sequencial
                e.Valid = False
            Else
                'TAMBÉM NÃO PODE HAVER REPETICAO
                Dim linha As Integer = gc_gvDimensoes.LocateByValue("Número", e.Value)
                ' Only the first row with the same number is checked. It counts as a clash only
                ' when it is another selected row, so the edited row may keep its own number.
                If gc_gvDimensoes.IsValidRowHandle(linha) AndAlso linha <> view.FocusedRowHandle AndAlso view.IsRowSelected(linha) Then
                    e.ErrorText = erro_numeracao_repetida
                    e.Valid = False
                End If
            End If

        ElseIf col Is gc_gvDimensoes.Columns("Fórmula") Then

            'SUBSTITUI A VÍRGULA POR PONTO PARA PODER FAZER O PARSE
            e.Value = e.Value.ToString.Replace(",", ".")

            Dim formula As String = CStr(e.Value)
            ' IsFormulaValida writes its error text straight into e.ErrorText, so the user sees
            ' why the formula was refused.
            If Not IsFormulaValida(formula, e.ErrorText) Then
                e.Valid = False
                Exit Sub
            End If

            Exit Sub

        End If

    End Sub

    ''' <summary>
    ''' Accepts an empty formula. Every token in square brackets is checked: DENSIDADE is allowed as
    ''' is, and any other token must carry a number naming a selected dimension. Each token is then
    ''' replaced by 18.18, and the resulting expression is evaluated with DataTable.Compute only to
    ''' see whether it parses; the result is discarded.
    ''' </summary>
    Private Function IsFormulaValida(formula As String, ByRef erro As String) As Boolean

        If String.IsNullOrWhiteSpace(formula) Then Return True

        Dim formulaTeste As String = formula

        'VERIFICAR SE NA FORMULA EXISTEM DIMENSÕES ENTRE PARÊNTESES RETOS. EX: [D3], [D4]
        Dim pattern As String = "\[(.*?)\]" 'qualquer coisa dentro de acolchetes
        Dim expressao As New System.Text.RegularExpressions.Regex(pattern)
        If System.Text.RegularExpressions.Regex.IsMatch(formula, pattern) Then

            Dim colecao As System.Text.RegularExpressions.MatchCollection = expressao.Matches(formula)
            For i = 0 To colecao.Count - 1

                Dim valor As String = colecao.Item(i).Groups(1).Value

                If valor = "DENSIDADE" Then
                    'Não faz nada para este valor porque por enquanto é fixa
                Else

                    Dim numero As Integer
                    ' The first character of the token is skipped without being checked, so the
                    ' number comes from what follows it. Example: [D3] gives 3. [D] is too short
                    ' and [Dx] does not parse, so both are reported as nonexistent with the raw
                    ' token.
                    If valor.Length < 2 OrElse Not Integer.TryParse(valor.Substring(1), numero) Then
                        erro = Me.erro_dimensao_nr_inexistente.Replace("[NUMERO]", valor)
                        Return False
                    End If

                    'VERIFICA SE EXISTE DE FACTO ESTA DIMENSAO E SE ESTÁ SELECIONADA
                    Dim linha As Integer = gc_gvDimensoes.LocateByValue("Número", numero)
                    If gc_gvDimensoes.IsValidRowHandle(linha) Then
                        If Not gc_gvDimensoes.IsRowSelected(linha) Then
                            Dim erro_dimensao_nr_n_selecionada As String = Me.erro_dimensao_nr_n_selecionada.Replace("[NUMERO]", numero)
                            erro = erro_dimensao_nr_n_selecionada
                            Return False
                        End If
                    Else
                        Dim erro_dimensao_nr_inexistente As String = Me.erro_dimensao_nr_inexistente.Replace("[NUMERO]", numero)
                        erro = erro_dimensao_nr_inexistente
                        Return False
                    End If
                End If

                ' Example: "[D1]*[D2]/2" becomes "18.18*18.18/2", which Compute evaluates. An
                ' unbalanced "([D1]+2" throws, and its exception text becomes the error.
                formulaTeste = formulaTeste.Replace("[" & valor & "]", "18.18")


            Next

        End If

        Try
            Dim temp As Decimal = New DataTable().Compute(formulaTeste, Nothing)
        Catch ex As Exception
            erro = ex.Message
            Return False
        End Try


        Return True

    End Function

    Private Sub gc_gvDimensoes_EditFormPrepared(sender As Object, e As DevExpress.XtraGrid.Views.Grid.EditFormPreparedEventArgs) Handles gc_gvDimensoes.EditFormPrepared
        'DEFINE NOME DA DIMENSÃO NO EDITFORM COMO NÃO EDITÁVEL
        e.BindableControls("Dimensão").Enabled = False
    End Sub


    ''' <summary>
    ''' Keeps the numbers of selected dimensions a sequence starting at 1, with non-fixed dimensions
    ''' first and fixed ones after them. Unselected rows hold 0.
    ''' </summary>
    Private Sub gc_gvDimensoes_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs) Handles gc_gvDimensoes.SelectionChanged

        Select Case e.Action
            Case System.ComponentModel.CollectionChangeAction.Add
                Dim numero As Integer = CInt(gc_gvDimensoes.GetRowCellValue(e.ControllerRow, "Número"))
                If numero > 0 Then Exit Sub 'SÓ FAZ ALGO SE O NOVO VALOR AINDA NÃO TIVER UM NÚMERO

                Dim nr_maximo As Integer = 0
                ' For a non-fixed row, every other selected fixed row moves up by one to make
                ' room. The new row takes the slot right after the non-fixed ones. Example: with
                ' A=1 (non-fixed) and F=2 (fixed), selecting B moves F to 3; the selected count of
                ' 3 minus 1 fixed row gives 2, so B=2.
                If Not gc_gvDimensoes.GetRowCellValue(e.ControllerRow, "Fixa") Then  'SE FOR FIXA NUNCA AUMENTA A NUMERAÇÃO NEM COLOCA NO FIM

                    'AS QUE NÃO ESTÃO SELECIONADAS FICAM EM PRIMEIRO
                    For Each linha In gc_gvDimensoes.GetSelectedRows

                        If Not CBool(gc_gvDimensoes.GetRowCellValue(linha, "Fixa")) OrElse linha = e.ControllerRow Then Continue For 'SÓ AS FIXAS, EXCETO A ADICIONADA, AVANÇAM UM NÚMERO

                        Dim nr As Integer = CInt(gc_gvDimensoes.GetRowCellValue(linha, "Número"))
                        gc_gvDimensoes.SetRowCellValue(linha, "Número", nr + 1)

                    Next
                    nr_maximo = Array.FindAll(gc_gvDimensoes.GetSelectedRows, Function(i) CBool(gc_gvDimensoes.GetRowCellValue(i, "Fixa"))).Length

                    nr_maximo = gc_gvDimensoes.SelectedRowsCount - nr_maximo

                Else
                    ' A fixed row goes to the end. Example: with three rows selected, including
                    ' the new one, it gets 3.
                    nr_maximo = gc_gvDimensoes.SelectedRowsCount
                End If

                Dim linha_existente As Integer = gc_gvDimensoes.LocateByValue("Número", nr_maximo)
                ' If a row already holds the target number, the added row keeps 0. btnGravar_Click
                ' then refuses the save until a number is set.
                If gc_gvDimensoes.IsValidRowHandle(linha_existente) Then Exit Sub
                gc_gvDimensoes.SetRowCellValue(e.ControllerRow, "Número", nr_maximo)


            Case System.ComponentModel.CollectionChangeAction.Remove
                ' Fixed dimensions cannot be turned off, so the row is selected again at once.
                If CBool(gc_gvDimensoes.GetRowCellValue(e.ControllerRow, "Fixa")) Then
                    gc_gvDimensoes.SelectRow(e.ControllerRow)
                Else

                    'VERIFICAR SE NÃO TEM FORMULA OU SE NA FORMULA NÃO TEM ESTA DIMENSAO QUE QUER DESATIVAR
                    Dim numero_da_dimensao_selecionada As Integer = CInt(gc_gvDimensoes.GetRowCellValue(e.ControllerRow, "Número"))
                    For Each linha In gc_gvDimensoes.GetSelectedRows
                        Dim formula As String = If(IsDBNull(gc_gvDimensoes.GetRowCellValue(linha, "Fórmula")), "", gc_gvDimensoes.GetRowCellValue(linha, "Fórmula"))
                        If String.IsNullOrWhiteSpace(formula) Then Continue For

                        ' The search includes the closing bracket, so removing dimension 2 looks
                        ' for [D2] and does not match [D20].
                        If formula.Contains("[D" & numero_da_dimensao_selecionada & "]") Then
                            'se uma delas tiver a formula a utilizar esta dimensão que pretende desativar, nega imediatamente toda a operação de desativação.
                            Dim dimensaoTexto As String = CStr(gc_gvDimensoes.GetRowCellValue(linha, "Dimensão"))
                            MsgBox(msg_dimensao_em_uso.Replace("[DIMENSAO]", dimensaoTexto), MsgBoxStyle.Exclamation, "CYBEZO")
                            gc_gvDimensoes.SelectRow(e.ControllerRow)
                            Exit Sub
                        End If
                    Next

                    'DESLIGA A LINHA E AJUSTA AS RESTANTES
                    Dim numero As Integer = CInt(gc_gvDimensoes.GetRowCellValue(e.ControllerRow, "Número"))
                    ' Example: with A=1, B=2 and F=3, turning A off sets it to 0 and moves B to 1
                    ' and F to 2, closing the gap.
                    gc_gvDimensoes.SetRowCellValue(e.ControllerRow, "Número", 0) 'COLOCAR ESTA EM 0 É O MESMO QUE DESLIGAR
                    For Each linha In gc_gvDimensoes.GetSelectedRows
                        Dim nr As Integer = CInt(gc_gvDimensoes.GetRowCellValue(linha, "Número"))
                        If nr > numero Then
                            gc_gvDimensoes.SetRowCellValue(linha, "Número", nr - 1)
                        End If
                    Next
                End If

        End Select

    End Sub


    ''' <summary>
    ''' LoadImage lets the user pick an image file. The path it records is what btnGravar_Click
    ''' reads through GetLoadedImageLocation to decide on resizing.
    ''' </summary>
    Private Sub pbImagem_DoubleClick(sender As Object, e As EventArgs) Handles pbImagem.DoubleClick

        pbImagem.LoadImage()

    End Sub

    ''' <summary>
    ''' Any committed edit in the dimension grid marks the dimensions as changed, which triggers the
    ''' in-use warning on save.
    ''' </summary>
    Private Sub gc_gvDimensoes_RowUpdated(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowObjectEventArgs) Handles gc_gvDimensoes.RowUpdated
        DIMENSOES_ALTERADAS = True
    End Sub

    Private Sub pbImagem_EditValueChanged(sender As Object, e As EventArgs) Handles pbImagem.EditValueChanged

    End Sub
End Class

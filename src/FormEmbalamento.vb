Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class FormEmbalamento

    ' VARIÁVEIS DE INICIALIZAÇÃO
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False
    Dim abrir_form_maximizado As Boolean = True
    Dim codigo_inicial As String = String.Empty

    ' DICIONÁRIO DE TEXTOS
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
    Private msg_item_nao_eliminado As String = "O item não se encontra eliminado"
    Private msg_tipo_n_valido As String = "Tipo não válido"
    Private msg_reativar_item As String = "Deseja reativar o item [CODIGO]?"
    Private msg_opcao As String = String.Empty

    ''' <summary>
    ''' This maps type code to description. It feeds the glueTipos editor through Key and Value, and
    ''' also the grid's type display text.
    ''' </summary>
    Private lstTipos As New Dictionary(Of String, String)
    Private col_artigos_codigo As String = String.Empty
    Private col_artigos_descricao As String = String.Empty

    Private podeMudarSelecao As Boolean = False

    Private col_tipos_codigo As String
    Private col_tipos_descricao As String

    ' INICIALIZAÇÃO DO FORMULÁRIO
    Public Sub New()

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Every rebind of the grid focuses the row whose col_codigo equals codigo_inicial.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String)

        ' Esta chamada é requerida pelo designer.
        InitializeComponent()

        ' Define as opções de abertura
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    ''' <summary>
    ''' The order matters. CarregarTipos fills lstTipos, which both CarregarGlueTipos and the grid's
    ''' type display text read, so it must run before both.
    ''' </summary>
    Private Sub FormEmbalamento_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Atualiza os textos conforme o idioma selecionado
        AtualizaFormTexts()

        ' Carrega o glueArtigos
        CarregarGlueArtigos()

        ' Carregar Tipos
        CarregarTipos()

        ' Carrega o gluetipos
        CarregarGlueTipos()

        ' Carrega o gridview
        CarregarGrelha()


    End Sub

    Private Sub FormEmbalamento_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' Fecha o formulário
        Me.Dispose()

    End Sub

    ''' <summary>
    ''' Maximizing happens in Shown, after Load has laid out the grid.
    ''' </summary>
    Private Sub FormEmbalamento_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        ' Define para maximizar o ecrã
        If abrir_form_maximizado Then Me.WindowState = FormWindowState.Maximized

    End Sub

    ' ATUALIZAÇÃO DO FORMULÁRIO
    Private Sub AtualizaFormTexts()

        ' Declara as variáveis auxiliares
        Dim formName As String

        ' Atribui o nome do formulário
        formName = Me.Name

        ' Atualiza o nome do Formulário
        Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")

        ' Carrega as permissões de acesso às vistas
        CarregarPermissoes(formName)

        ' Atualiza os textos de cada painel do formulário
        lblTitle.Text = Class_SolretorDicionario.UpdateText(formName, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(formName, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(formName, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(formName, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(formName, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(formName, sbFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(formName, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(formName, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodigo.Name)
        chkInterno.Text = Class_SolretorDicionario.UpdateText(formName, chkInterno.Name)
        chkExterno.Text = Class_SolretorDicionario.UpdateText(formName, chkExterno.Name)
        lblTipo.Text = Class_SolretorDicionario.UpdateText(formName, lblTipo.Name)

        ' Inicia uma thread para o dicionário
        bwDicionario.RunWorkerAsync()

    End Sub

    Private Sub CarregarPermissoes(form As String)

        ' Obtém as permissões
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        ' Obtém o nível do formulário
        Dim NivelForm As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)

        ' Declara variáveis auxiliares
        Dim NivelVista As Integer = 9

        ' Controla as permissões do titulo
        NivelVista = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' A title below the profile level hides the whole split container as well, not just the
        ' label.
        If NivelForm < NivelVista Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        ' Controla as permissões do painel de informações
        NivelVista = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If NivelForm < NivelVista Then
            ' Showing only Panel2 hides the whole info panel, so the per-field checks below are
            ' skipped.
            scc.PanelVisibility = SplitPanelVisibility.Panel2
        Else

            ' Controla as permissões do ID
            NivelVista = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If NivelForm < NivelVista Then
                lblId.Visible = False
                txtId.Visible = False
            End If

            ' Controla as permissões do código
            NivelVista = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If NivelForm < NivelVista Then
                lblCodigo.Visible = False
                glueArtigos.Visible = False
            End If

            ' Controla as permissões do interno
            NivelVista = Class_SolretorDicionario.GetNivel(form, chkInterno.Name)
            If NivelForm < NivelVista Then
                chkInterno.Visible = False
            End If

            ' Controla as permissões do externo
            NivelVista = Class_SolretorDicionario.GetNivel(form, chkExterno.Name)
            If NivelForm < NivelVista Then
                chkExterno.Visible = False
            End If

            NivelVista = Class_SolretorDicionario.GetNivel(form, lblTipo.Name)
            If NivelForm < NivelVista Then
                lblTipo.Visible = False
                glueTipos.Visible = False
            End If

            NivelVista = Class_SolretorDicionario.GetNivel(form, lblObs.Name)
            If NivelForm < NivelVista Then
                lblObs.Visible = False
                txtObs.Visible = False
            End If

        End If

        ' Controla as permissões do botão Novo
        NivelVista = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If NivelForm < NivelVista Then
            sbNovaLinha.Visible = False
        Else

            ' Ativa ou desativa de acordo com as permissões
            sbNovaLinha.Enabled = criar

        End If

        ' Controla as permissões do botão Gravar
        NivelVista = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If NivelForm < NivelVista Then
            sbGravar.Visible = False
        Else

            ' Ativa ou desativa de acordo com as permissões
            sbGravar.Enabled = alterar AndAlso criar

        End If

        ' Controla as permissões do botão Eliminar
        NivelVista = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If NivelForm < NivelVista Then
            sbEliminar.Visible = False
        Else

            ' Ativa ou desativa de acordo com as permissões
            sbEliminar.Enabled = eliminar

        End If

        ' Controla as permissões do botão Atualizar
        NivelVista = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If NivelForm < NivelVista Then sbAtualizar.Visible = False

    End Sub

    Private Sub CarregarTipos()

        ' Carrega as listas
        For Each embalamento_tipo As Class_SolretorEmbalamento.Tipo In Class_SolretorEmbalamento.Tipo.getLista()
            ' Dictionary.Add throws on a duplicate code, and the dictionary is never cleared. This
            ' must therefore run only once per form.
            lstTipos.Add(embalamento_tipo.Codigo, embalamento_tipo.Descricao)
        Next

    End Sub

    Private Sub CarregarGrelha()

        ' Afeta a vista
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        ' Alimenta o gridControl
        GridControl1.DataSource = Class_SolretorEmbalamento.getView

        ' Atualiza os títulos da grelha
        For Each col As GridColumn In GridView1.Columns
            ' UpdateText looks captions up by column name, so each name is set to its field name
            ' first.
            col.Name = col.FieldName
            col.Caption = Class_SolretorDicionario.UpdateText(Me.Name, col.Name)
        Next

        ' Atualiza as permissões
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Optimiza o gridview
        GridView1.BestFitColumns()
        GridView1.RefreshData()

    End Sub

    Private Sub SelecionarCodigoInicial()

        ' Without ForceInitialize, DataRowCount could still be zero right after binding.
        GridControl1.ForceInitialize()

        ' Verifica se o codigo_inicial foi preenchido
        If String.IsNullOrWhiteSpace(codigo_inicial) Then Return

        ' Navega pelas linhas da grelha
        For i = 0 To GridView1.DataRowCount - 1

            ' Verifica o valor desta célula
            Dim cellValueSerie As Object = GridView1.GetRowCellValue(i, "col_codigo")

            ' Compara os valores das células
            If cellValueSerie = codigo_inicial Then

                ' Foca nessa linha
                Dim permitirSelecao As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = i
                podeMudarSelecao = permitirSelecao

            End If

        Next

    End Sub

#Region "GLUE EDITS"

    ''' <summary>
    ''' The columns are cleared first because this runs on every popup. Without the clear, each call
    ''' would add another pair of columns.
    ''' </summary>
    Private Sub InicializarGluevArtigos()

        ' Limpa as colunas anteriores
        gluevArtigos.Columns.Clear()

        ' Adiciona as colunas visíveis
        With gluevArtigos.Columns.AddVisible("Codigo", col_artigos_codigo)
            .OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        End With

        With gluevArtigos.Columns.AddVisible("Descricao", col_artigos_descricao)
            .OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        End With

    End Sub

    Private Sub CarregarGlueArtigos()

        ' Inicializa o gridview do glue
        InicializarGluevArtigos()

        ' Obtém a lista de artigos
        Dim lstArtigos As List(Of Class_SolretorArtigo) = Class_SolretorArtigo.getListaEmbalamento(False)

        ' Define a fonte de dados do glue
        glueArtigos.Properties.DataSource = lstArtigos
        glueArtigos.Properties.DisplayMember = "Descricao"
        ' EditValue is the article code, and Gravar stores it as the entry's codigo.
        glueArtigos.Properties.ValueMember = "Codigo"

        ' Otimiza as colunas da gridview
        gluevArtigos.BestFitColumns()

    End Sub

#End Region

#Region "MEIOS FÍSICOS"

    Private Sub GridView1_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridView1.RowStyle

        ' Ignora a linha de filtro
        If e.RowHandle >= 0 Then

            Try

                ' Verifica se o item está eliminado
                If CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado"))) Then

                    ' Define o estilo para itens eliminados
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    ' HighPriority lets this style override the even-row and focused-row
                    ' appearances.
                    e.HighPriority = True

                End If

            Catch ex As Exception

            End Try

        End If

    End Sub

    Private Sub AtualizarGrelha()

        ' Liberta a ligação entre o gridcontrol e o gridview
        GridControl1.DataSource = Nothing

        ' Carrega a grelha
        CarregarGrelha()

    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click

        ' Atualiza a grelha
        AtualizarGrelha()
        LimpaTextBoxs()
        DesbloquearControlos()

    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click

        ' Limpa as textboxs
        LimpaTextBoxs()
        DesbloquearControlos()
        glueArtigos.Focus()

    End Sub

    ''' <summary>
    ''' The menu entries act on the focused row, not on the row under the cursor.
    ''' </summary>
    Private Sub GridView1_PopupMenuShowing(sender As Object, e As PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing

        ' Não mostra o menu quando o utilizador clicar no indicador de estado
        If e.MenuType = GridMenuType.Column Then

            ' Não mostra o menu de coluna
            e.Allow = False

        ElseIf e.MenuType = GridMenuType.Row Then

            ' Define a gridview
            Dim gridView As GridView = CType(sender, GridView)

            ' Menu de informação
            Dim inforMenu As New DXMenuHeaderItem With {
            .Caption = CStr(GridView1.GetRowCellValue(gridView.FocusedRowHandle, GridView1.Columns("col_codigo")))
        }

            ' Menu de contexto - eliminar
            Dim adicionarMenu As New DXMenuItem("Eliminar linha", AddressOf MenuContexto_Eliminar)
            adicionarMenu.BeginGroup = True
            ' Eliminar is disabled and Reativar is shown only when the focused row is already
            ' deleted.
            If CBool(GridView1.GetRowCellValue(gridView.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then adicionarMenu.Enabled = False

            ' Menu de contexto - Reactivar
            Dim reativarMenu As New DXMenuItem("Reativar linha", AddressOf MenuContexto_Reativar)
            If CBool(GridView1.GetRowCellValue(gridView.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then
                reativarMenu.Visible = True
            Else
                reativarMenu.Visible = False
            End If

            ' Adiciona os menus
            CType(e.Menu, DXSubMenuItem).Items.Add(inforMenu)
            CType(e.Menu, DXSubMenuItem).Items.Add(adicionarMenu)
            CType(e.Menu, DXSubMenuItem).Items.Add(reativarMenu)

        End If

    End Sub

    ''' <summary>
    ''' sbEliminar also calls this method, so this permission check covers both the button and the
    ''' context menu.
    ''' </summary>
    Private Sub MenuContexto_Eliminar()

        ' Verifica se o utilizador tem permissão para eliminar
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        ' Obtém a linha a eliminar
        Dim codigoLinha As Integer
        Try

            ' Determina o código da linha selecionada
            codigoLinha = GridView1.FocusedRowHandle

            ' Verifica se foi possível obter o código
            If codigoLinha < 0 Then Throw New Exception

        Catch ex As Exception

            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub

        End Try

        EliminarLinha(codigoLinha)

    End Sub

    Private Sub MenuContexto_Reativar()

        ' Verifica se o utilizador tem permissão para alterar
        If Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        ' Obtém a linha a reativar
        Dim codigoLinha As Integer
        Try

            ' Determina o código da linha selecionada
            codigoLinha = GridView1.FocusedRowHandle

            ' Verifica se foi possível obter o código
            If codigoLinha < 0 Then Throw New Exception

        Catch ex As Exception

            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub

        End Try

        ReativarLinha(codigoLinha)

    End Sub

    Private Sub EliminarLinha(linha As Integer)

        ' Inicializa os dados do objeto
        Dim itemEliminar As New Class_SolretorEmbalamento

        ' Tenta definir o ID
        Try

            ' Obtém o ID da linha a eliminar
            itemEliminar.id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))

        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Tenta determinar se o item já se encontra eliminado
        Try
            ' If the read fails, eliminado keeps the value the object was constructed with.
            itemEliminar.eliminado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch ex As Exception
        End Try

        ' Verifica se o item já se encontra eliminado
        If itemEliminar.eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Tenta definir o código
        Try
            itemEliminar.codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
        End Try

        ' Constroi a mensagem de confirmação
        Dim msg As String = msg_eliminar_item.Replace("[CODIGO]", itemEliminar.codigo)

        ' Pede confirmação para eliminar
        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then

            ' Tenta eliminar o item
            If itemEliminar.elimina Then

                ' Bloqueia os campos
                BloquearControlos()

                ' Atualiza a grelha
                AtualizarGrelha()

            End If

        End If

    End Sub

    Private Sub ReativarLinha(linha As Integer)

        ' Inicializa os dados do objeto
        Dim itemEliminar As New Class_SolretorEmbalamento

        ' Tenta definir o ID
        Try

            ' Obtém o ID da linha a reativar
            itemEliminar.id = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))

        Catch ex As Exception
            MsgBox(msg_n_possivel_det_ID, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End Try

        ' Tenta determinar se o item já se encontra eliminado
        Try
            itemEliminar.eliminado = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_eliminado")))
        Catch ex As Exception
        End Try

        ' Verifica se o item se encontra eliminado
        If Not itemEliminar.eliminado Then
            MsgBox(msg_item_nao_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Exit Sub
        End If

        ' Tenta definir o código
        Try
            itemEliminar.codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
        End Try

        ' Constroi a mensagem de confirmação
        Dim msg As String = msg_reativar_item.Replace("[CODIGO]", itemEliminar.codigo)

        ' Pede confirmação para reativar
        If MsgBox(msg, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.Yes Then

            ' Tenta reativar o item
            If itemEliminar.recupera_eliminado Then

                ' Bloqueia os campos
                BloquearControlos()

                ' Atualiza a grelha
                AtualizarGrelha()

            End If

        End If

    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor

        ' Define a Gridview
        Dim gridView As GridView = CType(sender, GridView)

        ' Obtém o valor da célula
        Dim cellValue As Object = GridView1.GetRowCellValue(gridView.FocusedRowHandle, GridView1.Columns("col_eliminado"))

        ' Verifica se existe valor
        If Not IsDBNull(cellValue) Then

            ' Verifica se o item está eliminado
            If cellValue = True Then e.Cancel = True

        End If

    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click

        ' Fecha o formulário
        Me.Close()

    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged

        ' Verifica se existe linhas na grelha
        If e.FocusedRowHandle < 0 Then Exit Sub

        ' Preenche a linha selecionada
        PreencheTextBoxs(e.FocusedRowHandle)

        ' Verifica se o item está eliminado
        Dim eliminado As Boolean = False

        ' Obtém o estado da linha
        Try

            ' Obtém um boolean que determina o estado da linha
            eliminado = CBool(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")))

        Catch ex As Exception
        End Try

        ' Aplica as alterações na UI
        If eliminado Then BloquearControlos() Else DesbloquearControlos()

    End Sub

    Private Sub GridView1_MouseDown(sender As Object, e As MouseEventArgs) Handles GridView1.MouseDown

        ' Determinar qual a célula que está a ser feito o click
        Dim hitInfo As GridHitInfo = GridView1.CalcHitInfo(e.Location)

        ' Verifica se alterações na seleção estão bloqueadas
        If hitInfo.InRowCell And e.Button = MouseButtons.Left Then
            ' This flag is read by BeforeLeaveRow.
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    ''' <summary>
    ''' Apart from focus set by the form itself, focus may leave the current row only when the
    ''' latest mouse press on the view was a left
    ''' click inside a row cell. Keyboard navigation is refused until such a click happens. The flag
    ''' is not reset after the move, so it stays open until the next mouse press.
    ''' </summary>
    Private Sub GridView1_BeforeLeaveRow(sender As Object, e As RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        e.Allow = podeMudarSelecao
    End Sub

#End Region

#Region "CONTROLOS"

    Private Sub BloquearControlos()

        ' Bloqueia os controlos
        glueArtigos.Enabled = False
        chkExterno.Enabled = False
        chkInterno.Enabled = False
        glueTipos.Enabled = False
        txtObs.Enabled = False

        sbGravar.Enabled = False
        sbEliminar.Enabled = False

    End Sub

    Private Sub DesbloquearControlos()

        ' Desbloqueia os controlos
        glueArtigos.Enabled = String.IsNullOrEmpty(txtId.Text)
        chkExterno.Enabled = True
        chkInterno.Enabled = True
        glueTipos.Enabled = True
        txtObs.Enabled = True

        ' Gravar needs alterar or criar, and Eliminar needs eliminar. Gravar and
        ' MenuContexto_Eliminar also check criar, alterar and eliminar before acting.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar

    End Sub
#End Region

#Region "MANIPULAÇÃO DE DADOS"

    Private Sub InicializarGluevTipos()

        ' Adiciona uma coluna de código ao gridview
        With gluevTipos.Columns.AddVisible("Key", col_tipos_codigo)
            .OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        End With

        ' Adiciona uma coluna de descrição ao gridview
        With gluevTipos.Columns.AddVisible("Value", col_tipos_descricao)
            .OptionsFilter.AutoFilterCondition = AutoFilterCondition.Contains
        End With

    End Sub

    Private Sub CarregarGlueTipos()

        ' Inicializa o gridview do glue
        InicializarGluevTipos()

        ' Define a fonte de dados do glue
        glueTipos.Properties.DataSource = lstTipos
        glueTipos.Properties.DisplayMember = "Value"
        ' A Dictionary binds as KeyValuePair items, so Key is the stored code and Value is the
        ' text shown.
        glueTipos.Properties.ValueMember = "Key"

        ' Otimiza as colunas da gridview
        gluevTipos.BestFitColumns()

        ' Autodimensiona o controlo
        glueTipos.CalcBestSize()

    End Sub


    Private Sub PreencheTextBoxs(linha As Integer)

        ' Declara as variáveis
        Dim cellValueId? As Integer
        Dim cellValueCod As String
        Dim cellValueIntern As Boolean
        Dim cellValueExtern As Boolean
        Dim cellValueTipo As String
        Dim cellValueObs As String

        ' Tenta determinar o valor da coluna id
        Try
            ' The id is parsed from the cell's display text. If that fails, the whole fill is
            ' abandoned and the previous values stay on screen.
            cellValueId = CInt(GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_id")))
        Catch ex As Exception
            cellValueId = Nothing
            MsgBox(msg_n_possivel_obter_dados_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        ' Tenta determinar o valor da coluna codigo
        Try
            cellValueCod = CStr(GridView1.GetRowCellValue(linha, GridView1.Columns("col_codigo")))
        Catch ex As Exception
            cellValueCod = String.Empty
        End Try

        ' Tenta determinar o valor da coluna interno
        Try
            cellValueIntern = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_interno")))
        Catch ex As Exception
            cellValueIntern = False
        End Try

        ' Tenta determinar o valor da coluna externo
        Try
            cellValueExtern = CBool(GridView1.GetRowCellValue(linha, GridView1.Columns("col_externo")))
        Catch ex As Exception
            cellValueExtern = False
        End Try

        ' Tenta determinar o valor da coluna tipo
        Try
            ' This uses the field name rather than the column object, so the lookup does not
            ' depend on a named column being present.
            cellValueTipo = CStr(GridView1.GetRowCellValue(linha, "col_tipo"))
        Catch ex As Exception
            cellValueTipo = String.Empty
        End Try

        ' Tenta determinar o valor da coluna observações
        cellValueObs = String.Empty
        Try
            cellValueObs = CStr(GridView1.GetRowCellValue(linha, GridView1.Columns("col_obs")))
        Catch ex As Exception
        End Try

        ' Preenhe os dados nas textboxs
        txtId.Text = CStr(cellValueId.Value)
        glueArtigos.EditValue = cellValueCod
        chkInterno.Checked = cellValueIntern
        chkExterno.Checked = cellValueExtern
        glueTipos.EditValue = cellValueTipo
        ' A stored type code that is missing from lstTipos leaves the editor showing no text.
        ' Resetting it to Nothing shows the NullText prompt, and Gravar then rejects the empty
        ' type.
        If String.IsNullOrWhiteSpace(glueTipos.Text) Then glueTipos.EditValue = Nothing
        txtObs.Text = cellValueObs

    End Sub

    Private Sub LimpaTextBoxs()

        txtId.Text = ""

        ' The interno and externo checkboxes are not reset here, so a new entry starts with the
        ' last shown values.
        glueArtigos.EditValue = Nothing
        glueTipos.EditValue = Nothing

        txtObs.Text = ""

        ' Retira o foco das linhas da grelha
        GridView1.FocusInvalidRow()

    End Sub

    Private Sub sbGravar_Click(sender As Object, e As EventArgs) Handles sbGravar.Click

        ' Declara as variáveis
        Dim erro_conv As Boolean = False
        Dim retorno As Boolean
        Dim newItem As Boolean

        ' Cria um objeto do tipo embalamento
        Dim objeto As New Class_SolretorEmbalamento

        ' Verifica se existe algum ID preenchido
        If String.IsNullOrEmpty(txtId.Text) Then
            newItem = True
        Else
            newItem = False
            ' txtId is disabled in the designer, so it holds only ids written by PreencheTextBoxs.
            objeto.id = CInt(txtId.Text)
        End If

        ' Verifica se tem permissões para criar
        If newItem And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Verifica se tem permissões para alterar
        If Not newItem And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Pede confirmação para alterar a linha existente
        If Not newItem Then

            Dim msg As String = msg_alterar_linha_ID.Replace("[ID]", CStr(objeto.id))

            If MsgBox(msg, MsgBoxStyle.YesNo, "CYBEZO") = MsgBoxResult.No Then
                Exit Sub
            End If

        End If

        ' Obtém e verifica o código
        Try

            ' Define e verifica o codigo
            objeto.codigo = CStr(glueArtigos.EditValue)
            If String.IsNullOrWhiteSpace(objeto.codigo) Then Throw New Exception

        Catch ex As Exception
            MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            glueArtigos.Focus()
            Exit Sub
        End Try

        ' Define o objeto com os dados das textboxes
        objeto.descricao = glueArtigos.Text
        objeto.interno = chkInterno.Checked
        objeto.externo = chkExterno.Checked

        ' At least one of interno or externo must be checked.
        If Not objeto.interno AndAlso Not objeto.externo Then
            MsgBox(msg_opcao, MsgBoxStyle.Critical, "CYBEZO")
            Exit Sub
        End If

        ' Define o objeto com os dados das textboxes
        Try

            ' Obtém o valor do glueTipos
            objeto.tipo_emb = CStr(glueTipos.EditValue)

            ' Verifica se o tipo é válido
            If String.IsNullOrWhiteSpace(objeto.tipo_emb) Then Throw New Exception

        Catch ex As Exception
            MsgBox(msg_tipo_n_valido, MsgBoxStyle.Critical, "CYBEZO")
            glueTipos.Focus()
            Exit Sub
        End Try

        objeto.observacoes = txtObs.Text

        ' Começa a gravação
        retorno = objeto.grava

        ' Verifica se houve erro na base de dados
        If Not retorno Then

            ' grava reports failure through its return value, and the reason is in objeto.message.
            MsgBox(objeto.message, MsgBoxStyle.Critical, "CYBEZO")

        Else

            ' Atualiza a grelha
            AtualizarGrelha()
            ' This runs after AtualizarGrelha. The FocusInvalidRow it calls wins over any focus
            ' SelecionarCodigoInicial applied during the rebind.
            LimpaTextBoxs()

            ' Se for um novo registo coloca na última linha
            If newItem Then
                Dim permitirSelecao As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.MoveLastVisible()
                podeMudarSelecao = permitirSelecao
            End If

        End If

    End Sub

    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

#End Region

#Region "EVENTOS GRIDVIEW"

    ''' <summary>
    ''' This runs on every rebind, including after Atualizar, Gravar, delete and reactivate, not
    ''' only when the form opens.
    ''' </summary>
    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged

        ' Seleciona o código inicial
        SelecionarCodigoInicial()

    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles GridView1.CustomColumnDisplayText

        ' Trata tipos
        If e.Column Is GridView1.Columns("col_tipo") Then

            Try

                ' This maps the stored type code to its description. An unknown code raises
                ' KeyNotFoundException, which is swallowed, so the raw code is shown instead.
                e.DisplayText = lstTipos(CStr(e.Value))

            Catch ex As Exception

            End Try

        End If

    End Sub

#End Region

#Region "DICIONÁRIO"

    Private Sub bwDicionario_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork

        ' Obtém o nome do formulário
        Dim formName As String = Me.Name

        ' Carrega os textos auxiliares
        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(formName, "msg_selec_linha")
        msg_n_possivel_det_ID = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_det_ID")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_item_ja_eliminado")
        msg_item_nao_eliminado = Class_SolretorDicionario.UpdateText(formName, "msg_item_nao_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(formName, "msg_eliminar_item")
        msg_reativar_item = Class_SolretorDicionario.UpdateText(formName, "msg_reativar_item")
        msg_n_possivel_obter_dados_linha = Class_SolretorDicionario.UpdateText(formName, "msg_n_possivel_obter_dados_linha")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(formName, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(formName, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(formName, "msg_descricao_n_valida")
        msg_tipo_n_valido = Class_SolretorDicionario.UpdateText(formName, "msg_tipo_n_valido")
        msg_exist_item_c_mesmo_codigo = Class_SolretorDicionario.UpdateText(formName, "msg_exist_item_c_mesmo_codigo")
        msg_opcao = Class_SolretorDicionario.UpdateText(formName, "msg_opcao")

        col_artigos_codigo = Class_SolretorDicionario.UpdateText(formName, "col_artigos_codigo")
        col_artigos_descricao = Class_SolretorDicionario.UpdateText(formName, "col_artigos_descricao")

        col_tipos_codigo = Class_SolretorDicionario.UpdateText(formName, "col_tipos_codigo")
        col_tipos_descricao = Class_SolretorDicionario.UpdateText(formName, "col_tipos_descricao")

    End Sub

    Private Sub bwDicionario_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwDicionario.RunWorkerCompleted

        ' Atualiza os títulos das colunas dos tipos
        If gluevTipos.Columns("Key") IsNot Nothing Then gluevTipos.Columns("Key").Caption = col_tipos_codigo
        If gluevTipos.Columns("Value") IsNot Nothing Then gluevTipos.Columns("Value").Caption = col_tipos_descricao
        gluevTipos.BestFitColumns()

    End Sub

    ''' <summary>
    ''' The article list and its columns are rebuilt on every popup. Each popup therefore uses the
    ''' current list and whatever caption values the worker has set by then.
    ''' </summary>
    Private Sub glueArtigos_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueArtigos.QueryPopUp

        ' Recarrega a lista de artigos
        CarregarGlueArtigos()

    End Sub

#End Region

End Class

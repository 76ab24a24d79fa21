' Maintains warehouse records: a grid lists them from Class_SolretorArmazem.GetView, and a side
' panel edits the record held in the shared armazem field. Focusing a grid row loads that record
' into armazem and the editors. Saving copies the editors back into armazem and calls grava;
' deleting calls elimina; both then reload the grid and clear or lock the panel. When Traduzir is
' set, Load translates captions, reads permissions and display levels, and starts a background
' worker that swaps in translated messages and lookup column captions. A grid row change is
' accepted only after a mouse-down in a cell, and an initial code given to the constructor is
' focused once the grid data arrives.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Public Class FormArmazens
    ''' <summary>
    ''' Permission flags read by the save and delete paths and by the enabling of the buttons. They
    ''' start True and stay True unless Load takes the Traduzir branch and CarregarPermissoes
    ''' receives them.
    ''' </summary>
    Private criar As Boolean = True
    Private alterar As Boolean = True
    Private eliminar As Boolean = True
    ''' <summary>
    ''' Chooses the Load path: True translates the form and loads permissions and levels, False
    ''' forces every permission on.
    ''' </summary>
    Private Traduzir As Boolean = False

    ''' <summary>
    ''' Read in Shown, so the window is maximised after it first appears rather than during
    ''' construction.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Code of the row to focus when grid data first arrives. DataSourceChanged empties it once
    ''' that row is found, so the jump happens at most once.
    ''' </summary>
    Private codigo_inicial As String = String.Empty

    ''' <summary>
    ''' Record currently shown in the panel. PreencheTextBoxs fills it through Find, LimpaTextBoxs
    ''' replaces it with a fresh instance, and both sbGravar_Click and EliminarLinha act on it
    ''' rather than on the grid row.
    ''' </summary>
    Dim armazem As New Class_SolretorArmazem
    ''' <summary>
    ''' Kept as a field because CustomColumnDisplayText looks up state descriptions in it for every
    ''' cell of the state column.
    ''' </summary>
    Dim Estados As New List(Of Class_SolretorEstado)

    ''' <summary>
    ''' Default message texts, overwritten by bwDicionario_DoWork when translation is on. The
    ''' [CODIGO] and [ID] markers are replaced with String.Replace just before the message is shown.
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
    Private msg_cod_ERP_n_valido As String = "Código ERP não válido"

    ''' <summary>
    ''' Lookup column captions. They are read each time the lookup columns are built, so translated
    ''' values apply to columns built after the worker has set them.
    ''' </summary>
    Private col_cod_armazem As String = "Armazém"
    Private col_localizacao_armazem As String = "Localização"
    Private col_cod_armazem2 As String = "Código"
    Private col_desc_armazem As String = "Descrição"

    ''' <summary>
    ''' Starts False, so no row change is accepted until a cell is clicked, except focusing the initial code.
    ''' </summary>
    Private podeMudarSelecao As Boolean = False

    'Construtores
    Public Sub New(Optional Traduzir As Boolean = False)
        ' Esta chamada é exigida pelo Windows Form Designer.
        InitializeComponent()

        ' Adicione qualquer inicialização depois da chamada InitializeComponent().
        Me.Traduzir = Traduzir
    End Sub

    ''' <summary>
    ''' Delegates to the first constructor, so InitializeComponent and Traduzir are always set
    ''' before the window and initial-code options are stored.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codigo_inicial As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado
        Me.codigo_inicial = codigo_inicial
    End Sub

    ''' <summary>
    ''' Order matters here: permissions and translated texts come first, then the three lookups get
    ''' their data, then the grid loads, which raises DataSourceChanged and with it the initial-code
    ''' jump.
    ''' </summary>
    Private Sub FormArmazens_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Carregar as definições de permissões do utilizador
        If Traduzir Then
            ' Permissions are loaded only inside this call, so with Traduzir False the form never
            ' consults the stored profile.
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If

        'Carregar parâmetros iniciais
        CarregarLocalizacoes()
        ' Locations are loaded here without a warehouse filter, and are reloaded filtered by the
        ' typed code each time their popup opens.
        CarregarArmazensERP()
        CarregarEstados()

        'Serão carregados os dados mesmo nas mdi, porque há limitação no carregar de dados
        CarregarGrelha()
    End Sub

    ''' <summary>
    ''' Each caption comes from the dictionary keyed by form name plus control name, so renaming a
    ''' control changes which text it gets.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim name As String = Me.Name
        Me.Text = Class_SolretorDicionario.UpdateText(name, "Form")
        CarregarPermissoes(name)
        lblTitle.Text = Class_SolretorDicionario.UpdateText(name, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(name, sbAtualizar.Name)
        sbNovaLinha.Text = Class_SolretorDicionario.UpdateText(name, sbNovaLinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(name, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(name, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(name, sbFechar.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(name, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(name, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(name, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(name, lblDescricao.Name)

        lblRececao.Text = Class_SolretorDicionario.UpdateText(name, lblRececao.Name)
        lblLocalizacao.Text = Class_SolretorDicionario.UpdateText(name, lblLocalizacao.Name)
        lblCodigoERP.Text = Class_SolretorDicionario.UpdateText(name, lblCodigoERP.Name)
        lblEstadoNecessario.Text = Class_SolretorDicionario.UpdateText(name, lblEstadoNecessario.Name)
        ' Runs asynchronously, so Load continues into the lookups and the grid while messages and
        ' column captions are still being fetched.
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' A control is hidden when the form's level for the current profile is below the level
    ''' registered for that control. For example, form level 3 with a control level of 5 hides it,
    ''' while a control level of 3 keeps it. The starting value of 9 is always overwritten before
    ''' use.
    ''' </summary>
    Private Sub CarregarPermissoes(form As String)
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)

        Dim nivel_form As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        Dim nivel_botao As Integer = 9

        'Label Titulo do formulário
        nivel_botao = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        If nivel_form < nivel_botao Then
            lblTitle.Visible = False
            scc.Visible = False
        End If

        'Groupbox principal
        nivel_botao = Class_SolretorDicionario.GetNivel(form, gbInfo.Name)
        If nivel_form < nivel_botao Then
            ' With the whole group box above the form's level, only the second panel of the split
            ' container stays visible, so the individual field checks are skipped.
            scc.PanelVisibility = SplitPanelVisibility.Panel2
        Else
            '################################ Labels ################################
            'ID
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblId.Name)
            If nivel_form < nivel_botao Then
                lblId.Visible = False
                txtId.Visible = False
            End If
            'Codigo
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
            If nivel_form < nivel_botao Then
                lblCodigo.Visible = False
                txtCodigo.Visible = False
            End If
            'Descricao
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
            If nivel_form < nivel_botao Then
                lblDescricao.Visible = False
                txtDescricao.Visible = False
            End If

            'Rececao
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblRececao.Name)
            If nivel_form < nivel_botao Then
                lblRececao.Visible = False
                chkRececao.Visible = False
            End If
            'Localizacao de Rececao
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblLocalizacao.Name)
            If nivel_form < nivel_botao Then
                lblLocalizacao.Visible = False
                glueLocalizacoes.Visible = False
            End If
            'Codigo ERP
            nivel_botao = Class_SolretorDicionario.GetNivel(form, lblCodigoERP.Name)
            If nivel_form < nivel_botao Then
                lblCodigoERP.Visible = False
                glueCodigoERP.Visible = False
            End If
        End If

        'Novo
        nivel_botao = Class_SolretorDicionario.GetNivel(form, sbNovaLinha.Name)
        If nivel_form < nivel_botao Then
            sbNovaLinha.Visible = False
        Else
            ' Buttons that stay visible are still disabled when the matching permission is
            ' missing.
            sbNovaLinha.Enabled = criar
        End If
        'Gravar (depende de alterar: Para a Gravação são necessárias estas duas permissões)
        nivel_botao = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
        If nivel_form < nivel_botao Then
            sbGravar.Visible = False
        Else
            ' Here save requires both permissions, while DesbloquearControlos later enables it
            ' with either one.
            sbGravar.Enabled = alterar AndAlso criar
        End If
        'Eliminar
        nivel_botao = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
        If nivel_form < nivel_botao Then
            sbEliminar.Visible = False
        Else
            sbEliminar.Enabled = eliminar
        End If
        'Atualizar
        nivel_botao = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
        If nivel_form < nivel_botao Then sbAtualizar.Visible = False
    End Sub

    ''' <summary>
    ''' Columns are cleared and added again on every call, because the location lookup is rebuilt on
    ''' each popup.
    ''' </summary>
    Private Sub InicializarGluevLocalizacoes()
        LimparGlueLocalizacoes()

        ' The field names must match the properties of Class_SolretorLocalizacao for the columns to
        ' show data.
        Dim ucl3 As DevExpress.XtraGrid.Columns.GridColumn = glueLocalizacoes.Properties.View.Columns.AddVisible("codArmazem", col_cod_armazem)
        ' Contains lets the auto-filter row match any part of a code, not just its start.
        ucl3.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains

        Dim ucl4 As DevExpress.XtraGrid.Columns.GridColumn = glueLocalizacoes.Properties.View.Columns.AddVisible("codigo", col_localizacao_armazem)
        ucl4.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
    End Sub

    ''' <summary>
    ''' An empty codArmazem is passed straight to GetLista. The second argument is always False
    ''' here.
    ''' </summary>
    Private Sub CarregarLocalizacoes(Optional codArmazem As String = "")
        InicializarGluevLocalizacoes()

        Dim listaLocalizacoes As List(Of Class_SolretorLocalizacao) = Class_SolretorLocalizacao.GetLista(codArmazem, False)
        ' Wrapping the list in a BindingSource gives the lookup a fresh source each time the list
        ' is rebuilt.
        Dim bws As New BindingSource(listaLocalizacoes, Nothing)
        glueLocalizacoes.Properties.DataSource = bws
        ' The location code is both the shown text and the stored value, so EditValue is the code
        ' string that sbGravar saves.
        glueLocalizacoes.Properties.DisplayMember = "codigo"
        glueLocalizacoes.Properties.ValueMember = "codigo"

        gluevLocalizacoes.BestFitColumns()
    End Sub

    Private Sub LimparGlueLocalizacoes()
        glueLocalizacoes.Properties.DataSource = Nothing
        gluevLocalizacoes.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Called at Load and again on every popup, so the ERP list and its captions are current each
    ''' time it opens.
    ''' </summary>
    Private Sub CarregarArmazensERP()
        glueCodigoERP.Properties.DataSource = Class_Erp_Armazem.GetLista(Nothing, Nothing)
        Class_SolretorGlobais.TratarGlue(glueCodigoERP, "codigo",
                        "codigo",
                        New Dictionary(Of String, String) From {
                            {"codigo", col_cod_armazem2},
                            {"descricao", col_desc_armazem}
                    })
    End Sub

    ''' <summary>
    ''' The state lookup shows descriptions but stores the id, which is what
    ''' armazem.EstadoNecessario receives on save.
    ''' </summary>
    Private Sub CarregarEstados()
        Estados = Class_SolretorEstado.GetLista
        glueEstados.Properties.DataSource = Estados
        Class_SolretorGlobais.TratarGlue(glueEstados, "descricao",
                        "id",
                        New Dictionary(Of String, String) From {
                            {"descricao", "Descrição"}
                    })
    End Sub

    Private Sub CarregarGrelha()
        ' Deleted rows are hidden by default. If the user clears this filter, RowStyle shows
        ' deleted rows greyed and struck out.
        GridView1.ActiveFilterString = "[col_eliminado] = false"

        Try
            ' A failed load only shows the message and stack trace; the caption and layout steps
            ' below still run on whatever the grid holds.
            GridControl1.DataSource = Class_SolretorArmazem.GetView
        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & ex.StackTrace)
        End Try

        For Each Column As DevExpress.XtraGrid.Columns.GridColumn In GridView1.Columns
            ' Column names are set to their field names so the dictionary lookup and later code
            ' such as Columns("col_eliminado") can find them.
            Column.Name = Column.FieldName
            Column.Caption = Class_SolretorDicionario.UpdateText(Me.Name, Column.Name)
        Next

        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)

        ' Alinha as colunas tendo em conta o nr de caracteres do conteúdo
        GridView1.BestFitColumns()

        GridView1.RefreshData()
    End Sub

    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        ' Negative handles belong to group, filter or new-item rows, which have no record to
        ' style.
        If e.RowHandle >= 0 Then
            Try
                ' CBool of a DBNull value throws, and the empty Catch below swallows it, so rows
                ' with no deleted flag keep the default look.
                Dim eliminado As Boolean = CBool(GridView1.GetRowCellValue(e.RowHandle, GridView1.Columns("col_eliminado")))

                If eliminado Then
                    e.Appearance.ForeColor = Color.Gray
                    e.Appearance.FontStyleDelta = FontStyle.Strikeout
                    ' HighPriority keeps this grey strikeout style over other appearance settings
                    ' such as focus or selection colours.
                    e.HighPriority = True
                End If
            Catch ex As Exception

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Clearing the source first means CarregarGrelha always binds to an empty grid, and
    ''' DataSourceChanged runs again for the new data.
    ''' </summary>
    Private Sub AtualizarGrelha()
        GridControl1.DataSource = Nothing
        CarregarGrelha()
    End Sub

    Private Sub sbAtualizar_Click(sender As Object, e As EventArgs) Handles sbAtualizar.Click
        AtualizarGrelha()

        ' Reload, clear, then unlock: the empty panel is ready for a new record after a refresh.
        LimpaTextBoxs()
        DesbloquearControlos()
    End Sub

    Private Sub sbNovaLinha_Click(sender As Object, e As EventArgs) Handles sbNovaLinha.Click
        LimpaTextBoxs()
        DesbloquearControlos()
        ' Code is editable here because DesbloquearControlos sees the cleared id of a new record.
        txtCodigo.Focus()
    End Sub

    Private Sub GridView1_PopupMenuShowing(sender As Object, e As DevExpress.XtraGrid.Views.Grid.PopupMenuShowingEventArgs) Handles GridView1.PopupMenuShowing
        If e.MenuType = GridMenuType.Column Then
            ' Column header menus are suppressed entirely; only row menus are extended.
            e.Allow = False
        ElseIf e.MenuType = GridMenuType.Row Then
            Dim View As GridView = CType(sender, GridView)

            ' The header and the deleted check read the focused row, so the menu reflects the row
            ' already loaded into armazem.
            Dim dxMenuItem1 = New DevExpress.Utils.Menu.DXMenuHeaderItem With {.Caption = CStr(GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_codigo")))}
            Dim EliminarLinha = New DevExpress.Utils.Menu.DXMenuItem("Eliminar linha", (Sub(a, Args) MenuContexto_Eliminar()))
            EliminarLinha.BeginGroup = True

            If CBool(GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))) Then
                ' Already-deleted rows get the delete item greyed out, and EliminarLinha also
                ' refuses them.
                EliminarLinha.Enabled = False
            End If

            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(dxMenuItem1)
            CType(e.Menu, DevExpress.Utils.Menu.DXSubMenuItem).Items.Add(EliminarLinha)
        End If
    End Sub

    Private Sub MenuContexto_Eliminar()
        If Not eliminar Then
            MsgBox(msg_sem_perm_eliminar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End If

        Try
            Dim FocusedRowHandle As Integer = GridView1.FocusedRowHandle
            ' Throwing routes the no-row case into the Catch, so a missing focus and any failure
            ' reading it show the same select-a-row message.
            If FocusedRowHandle < 0 Then Throw New Exception
        Catch ex As Exception
            MsgBox(msg_selec_linha, MsgBoxStyle.Critical, "CYBEZO")
            Return
        End Try

        ' Deletion acts on the record loaded into armazem, which FocusedRowChanged keeps in step
        ' with the focused row.
        EliminarLinha()
    End Sub

    Private Sub EliminarLinha()
        ' An id of 0 means armazem holds no stored record, as after LimpaTextBoxs.
        If armazem.id = 0 Then
            MsgBox(msg_selec_linha, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        If armazem.eliminado Then
            MsgBox(msg_item_ja_eliminado, MsgBoxStyle.Exclamation, "CYBEZO")
            Return
        End If

        ' For a record with code A01 the question reads with A01 in place of [CODIGO].
        Dim msg_eliminar As String = msg_eliminar_item.Replace("[CODIGO]", armazem.codigo)
        Dim msg_result As MsgBoxResult = MsgBox(msg_eliminar, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "CYBEZO")

        If msg_result <> MsgBoxResult.Yes Then
            Return
        End If

        Dim linha_eliminada As Boolean = armazem.elimina()
        If linha_eliminada Then
            ' After a successful delete the panel stays filled but locked, matching how a deleted
            ' row is shown when focused.
            BloquearControlos()
        Else
            MsgBox(armazem.message, MsgBoxStyle.Critical, "CYBEZO")
        End If

        'Atualizar grelha
        AtualizarGrelha()
    End Sub

    Private Sub GridView1_ShowingEditor(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles GridView1.ShowingEditor
        Dim View As GridView = CType(sender, GridView)
        Dim Eliminado As Object = GridView1.GetRowCellValue(View.FocusedRowHandle, GridView1.Columns("col_eliminado"))

        ' The DBNull check comes first because a missing flag cannot be compared with True.
        ' Deleted rows are therefore read-only inside the grid as well.
        If Not IsDBNull(Eliminado) AndAlso Eliminado = True Then e.Cancel = True
    End Sub

    Private Sub sbFechar_Click(sender As Object, e As EventArgs) Handles sbFechar.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Save and delete are disabled together with the fields, so a deleted record cannot be saved
    ''' or deleted again from the panel.
    ''' </summary>
    Private Sub BloquearControlos()
        txtCodigo.Enabled = False
        txtDescricao.Enabled = False
        chkRececao.Enabled = False
        glueLocalizacoes.Enabled = False
        glueCodigoERP.Enabled = False

        sbGravar.Enabled = False
        sbEliminar.Enabled = False
    End Sub

    ''' <summary>
    ''' The code field is the key, so it is editable only for a new record whose id is empty or 0;
    ''' existing records keep their code.
    ''' </summary>
    Private Sub DesbloquearControlos()
        'Validações adicionais para os casos das novas linhas
        If String.IsNullOrEmpty(txtId.Text) Or CInt(txtId.Text) = 0 Then
            txtCodigo.Enabled = True
        Else
            txtCodigo.Enabled = False
        End If

        txtDescricao.Enabled = True
        chkRececao.Enabled = True
        glueLocalizacoes.Enabled = True
        glueCodigoERP.Enabled = True

        ' Save is enabled if either permission is present. sbGravar_Click then checks the one that
        ' applies to a new or existing record.
        sbGravar.Enabled = alterar OrElse criar
        sbEliminar.Enabled = eliminar
    End Sub

    ''' <summary>
    ''' The record is found again by its code as displayed in the grid, so the panel shows what Find
    ''' returns rather than the grid's cell values.
    ''' </summary>
    Private Sub PreencheTextBoxs(linha As Integer)
        Dim codigo As String
        Try
            codigo = GridView1.GetRowCellDisplayText(linha, GridView1.Columns("col_codigo"))
        Catch ex As Exception
            codigo = String.Empty
        End Try
        ' If reading the cell fails, Find is called with an empty code.
        armazem.Find(codigo)

        txtId.Text = armazem.id
        txtCodigo.Text = armazem.codigo
        ' Every editor is filled from armazem, so armazem and the panel match until the user edits
        ' a field.
        txtDescricao.Text = armazem.descricao
        chkRececao.Checked = armazem.rececao
        glueLocalizacoes.EditValue = armazem.localizacaoRececao
        glueCodigoERP.EditValue = armazem.codigoERP
        glueEstados.EditValue = armazem.EstadoNecessario
    End Sub

    Private Sub LimpaTextBoxs()
        ' A fresh instance makes the next save an insert. Its id is written to txtId, which
        ' sbGravar_Click treats as new when it is empty or 0.
        armazem = New Class_SolretorArmazem

        txtId.Text = armazem.id
        txtCodigo.Text = String.Empty
        txtDescricao.Text = String.Empty
        chkRececao.Checked = False
        glueLocalizacoes.EditValue = Nothing
        glueCodigoERP.EditValue = Nothing
        glueEstados.EditValue = Nothing

        ' Leaving no row focused raises FocusedRowChanged with a negative handle, which returns at
        ' once and so keeps the panel empty.
        GridView1.FocusInvalidRow()
    End Sub

    Private Sub sbGravar_Click(sender As Object, e As EventArgs) Handles sbGravar.Click
        Dim linha_gravada As Boolean = False

        Dim nova_linha As Boolean
        Dim id As New Nullable(Of Integer)
        Dim linha_focada As Integer

        ' New versus existing is decided from txtId, not from armazem. OrElse keeps CInt from
        ' running on an empty text.
        If String.IsNullOrEmpty(txtId.Text) OrElse CInt(txtId.Text) = 0 Then
            nova_linha = True
            id = 0
        Else
            nova_linha = False
            id = CInt(txtId.Text)
            ' Remembered as a position, so after the reload focus returns to whatever row then
            ' sits at that position.
            linha_focada = GridView1.FocusedRowHandle
        End If

        'Validações comuns
        If nova_linha And Not criar Then
            MsgBox(msg_sem_perm_criar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        ElseIf Not nova_linha And Not alterar Then
            MsgBox(msg_sem_perm_alterar, MsgBoxStyle.Critical, "CYBEZO")
            Return
        Else
            If Not nova_linha Then
                Dim msg_alterar As String = msg_alterar_linha_ID.Replace("[ID]", CStr(id.Value))

                If MsgBox(msg_alterar, MsgBoxStyle.YesNo, "CYBEZO") <> MsgBoxResult.Yes Then
                    ' Answering No leaves the panel and armazem unchanged and saves nothing.
                    txtId.Text = CStr(id.Value)
                    Return
                End If
            End If

            'Validações campos preenchidos
            Dim codigo As String
            Try
                codigo = txtCodigo.Text
                ' Both code and description must be non-empty; whitespace alone passes this check.
                If codigo = "" Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_cod_n_valido, MsgBoxStyle.Critical, "CYBEZO")
                txtCodigo.Focus()
                Return
            End Try

            Dim descricao As String
            Try
                descricao = txtDescricao.Text
                If descricao = "" Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_descricao_n_valida, MsgBoxStyle.Critical, "CYBEZO")
                txtDescricao.Focus()
                Return
            End Try

            Dim rececao As Boolean = chkRececao.Checked

            Dim localizacaoRececao As String
            Try
                localizacaoRececao = CStr(glueLocalizacoes.EditValue)
                ' Location is optional. A cleared editor gives Nothing, which is saved as an empty
                ' string.
                If localizacaoRececao Is Nothing Then Throw New Exception
            Catch ex As Exception
                localizacaoRececao = ""
            End Try

            Dim codigoERP As String
            Try
                codigoERP = CStr(glueCodigoERP.EditValue)
                ' VB's = treats Nothing as equal to "", so a cleared ERP editor is rejected here
                ' as well as an empty one.
                If codigoERP = "" Then Throw New Exception
            Catch ex As Exception
                MsgBox(msg_cod_ERP_n_valido, MsgBoxStyle.Critical, "CYBEZO")
                glueCodigoERP.Focus()
                Return
            End Try

            armazem.codigo = codigo
            armazem.descricao = descricao
            armazem.rececao = rececao
            armazem.localizacaoRececao = localizacaoRececao
            armazem.codigoERP = codigoERP
            ' A blank state becomes Nothing; otherwise the raw EditValue, which is the state id,
            ' is stored.
            armazem.EstadoNecessario = If(String.IsNullOrWhiteSpace(CStr(glueEstados.EditValue)), Nothing, glueEstados.EditValue)

            armazem.registo_user = Class_SolretorGlobais.GlobalUtilizador
            ' Both user fields get the current user; which of them is persisted is left to grava.
            armazem.alteracao_user = Class_SolretorGlobais.GlobalUtilizador

            'Gravar linha
            linha_gravada = armazem.grava()
        End If

        If linha_gravada Then
            AtualizarGrelha()
            LimpaTextBoxs()

            If nova_linha Then
                ' After a new row is saved, focus goes to the last visible row.
                GridView1.MoveLastVisible()
            Else
                GridView1.FocusedRowHandle = linha_focada
            End If
        Else
            ' Failed saves show the message left in armazem and keep the panel filled, so the user
            ' can correct it and save again.
            MsgBox(armazem.message, MsgBoxStyle.Critical, "CYBEZO")
        End If
    End Sub

    Private Sub sbEliminar_Click(sender As Object, e As EventArgs) Handles sbEliminar.Click
        MenuContexto_Eliminar()
    End Sub

    Private Sub glueLocalizacoes_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueLocalizacoes.QueryPopUp
        ' Locations are filtered by the code typed in the panel, so the list follows the record
        ' being edited, even before it is saved.
        CarregarLocalizacoes(txtCodigo.Text)
    End Sub

    Private Sub lblRececao_Click(sender As Object, e As EventArgs) Handles lblRececao.Click
        ' Clicking the label flips the checkbox, making the label a second click target for it.
        chkRececao.Checked = Not chkRececao.Checked
    End Sub

    Private Sub lblLocalizacao_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblLocalizacao.LinkClicked
        ' Opens the location editor modally, seeded with the selected location. The lookup is not
        ' refreshed afterwards, but its next popup reloads it.
        Dim localizacao As New FormArmazensLocalizacoes(False, CStr(glueLocalizacoes.EditValue), False)
        localizacao.ShowDialog()
    End Sub

    Private Sub GridView1_FocusedRowChanged(sender As Object, e As FocusedRowChangedEventArgs) Handles GridView1.FocusedRowChanged
        ' Negative handles come from LimpaTextBoxs and from non-data rows; the panel is left as it
        ' is for them.
        If e.FocusedRowHandle < 0 Then Return
        PreencheTextBoxs(e.FocusedRowHandle)

        Dim Eliminado As Boolean = False
        Try
            ' A failed read leaves Eliminado False, so the controls are unlocked.
            Eliminado = CType(GridView1.GetRowCellValue(e.FocusedRowHandle, GridView1.Columns("col_eliminado")), Boolean)
        Catch ex As Exception

        End Try

        If Eliminado Then
            BloquearControlos()
        Else
            DesbloquearControlos()
        End If
    End Sub

    Private Sub GridView1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridView1.MouseDown
        ' Allow row selection only if the user clicks within a cell.
        Dim HitInfo As GridHitInfo = GridView1.CalcHitInfo(e.Location)
        ' Clicks on headers, the indicator, empty space or scroll areas all clear the flag.
        If HitInfo.InRowCell Then
            podeMudarSelecao = True
        Else
            podeMudarSelecao = False
        End If

    End Sub

    Private Sub GridView1_BeforeLeaveRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles GridView1.BeforeLeaveRow
        ' A row change is allowed only if the last mouse-down landed in a row cell. The flag keeps
        ' its last value and starts False, so until a cell is clicked, any row change that raises
        ' BeforeLeaveRow is refused, including keyboard moves, except focusing the initial code.
        e.Allow = podeMudarSelecao
    End Sub

    Private Sub glueCodigoERP_QueryPopUp(sender As Object, e As ComponentModel.CancelEventArgs) Handles glueCodigoERP.QueryPopUp
        CarregarArmazensERP()
    End Sub

    Private Sub glueCodigoERP_Popup(sender As Object, e As EventArgs) Handles glueCodigoERP.Popup
        ' Opening the popup with the auto-filter row focused on the displayed column and its
        ' editor active lets typing filter the list at once.
        Me.gluevCodigoERP.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        Me.gluevCodigoERP.FocusedColumn = gluevCodigoERP.Columns(glueCodigoERP.Properties.DisplayMember)
        Me.gluevCodigoERP.ShowEditor()
    End Sub

    Private Sub glueLocalizacoes_Popup(sender As Object, e As EventArgs) Handles glueLocalizacoes.Popup
        Me.gluevLocalizacoes.FocusedRowHandle = DevExpress.XtraGrid.GridControl.AutoFilterRowHandle
        Me.gluevLocalizacoes.FocusedColumn = gluevLocalizacoes.Columns(glueLocalizacoes.Properties.DisplayMember)
        Me.gluevLocalizacoes.ShowEditor()
    End Sub

    Private Sub glues_Properties_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles glueCodigoERP.Properties.ButtonClick, glueLocalizacoes.Properties.ButtonClick, glueEstados.Properties.ButtonClick, glueEstados.Properties.ButtonClick
        ' Only the editor's first button clears the value. Any other button keeps its default
        ' behaviour.
        If e.Button.Index = 0 Then
            sender.ClosePopup()
            sender.EditValue = Nothing
        End If
    End Sub

    Private Sub FormArmazens_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Disposing on FormClosing releases the form and its grids as soon as it starts to close.
        Me.Dispose()
    End Sub

    Private Sub FormArmazens_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If abrir_form_maximizado Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub GridView1_DataSourceChanged(sender As Object, e As EventArgs) Handles GridView1.DataSourceChanged
        ' Runs on every rebind until the code is found. If the code is missing from the data, it
        ' stays set and is tried again on the next reload.
        If Not String.IsNullOrWhiteSpace(codigo_inicial) Then
            Dim row_handle As Integer = GridView1.LocateByValue("col_codigo", codigo_inicial)

            If GridView1.IsValidRowHandle(row_handle) Then
                ' The flag is raised only around the focus change, so BeforeLeaveRow allows this
                ' one jump, then the previous mouse-driven value is restored.
                Dim pode_mudar As Boolean = podeMudarSelecao
                podeMudarSelecao = True
                GridView1.FocusedRowHandle = row_handle
                podeMudarSelecao = pode_mudar
                GridView1.MakeRowVisible(GridView1.FocusedRowHandle)
                codigo_inicial = String.Empty
            End If
        End If
    End Sub

    Private Sub bwDicionario_DoWork(sender As Object, e As ComponentModel.DoWorkEventArgs) Handles bwDicionario.DoWork
        Dim form As String = Me.Name
        ' Replaces the default captions and messages with dictionary texts keyed by each field's
        ' own name.
        col_cod_armazem = Class_SolretorDicionario.UpdateText(form, "col_cod_armazem")
        col_localizacao_armazem = Class_SolretorDicionario.UpdateText(form, "col_localizacao_armazem")
        col_cod_armazem2 = Class_SolretorDicionario.UpdateText(form, "col_cod_armazem2")
        col_desc_armazem = Class_SolretorDicionario.UpdateText(form, "col_desc_armazem")

        msg_sem_perm_eliminar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_eliminar")
        msg_selec_linha = Class_SolretorDicionario.UpdateText(form, "msg_selec_linha")
        msg_item_ja_eliminado = Class_SolretorDicionario.UpdateText(form, "msg_item_ja_eliminado")
        msg_eliminar_item = Class_SolretorDicionario.UpdateText(form, "msg_eliminar_item")
        msg_sem_perm_criar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_criar")
        msg_sem_perm_alterar = Class_SolretorDicionario.UpdateText(form, "msg_sem_perm_alterar")
        msg_alterar_linha_ID = Class_SolretorDicionario.UpdateText(form, "msg_alterar_linha_ID")
        msg_cod_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_n_valido")
        msg_descricao_n_valida = Class_SolretorDicionario.UpdateText(form, "msg_descricao_n_valida")
        msg_cod_ERP_n_valido = Class_SolretorDicionario.UpdateText(form, "msg_cod_ERP_n_valido")
    End Sub

    Private Sub GridView1_RowCellDefaultAlignment(sender As Object, e As RowCellAlignmentEventArgs) Handles GridView1.RowCellDefaultAlignment
        If e.Column.FieldName = "col_id_estado_necessario" Then
            ' The state column shows descriptions instead of ids, so it is aligned left like other
            ' text.
            e.HorzAlignment = DevExpress.Utils.HorzAlignment.Near
        End If
    End Sub

    Private Sub GridView1_CustomColumnDisplayText(sender As Object, e As CustomColumnDisplayTextEventArgs) Handles GridView1.CustomColumnDisplayText
        If e.Column.FieldName = "col_id_estado_necessario" Then
            ' Empty states keep their default (empty) display text.
            If IsDBNull(e.Value) Then Return
            Dim id_estado As String = CStr(e.Value)
            ' Matches the cell's id against the states loaded in CarregarEstados. If no state
            ' matches, the raw id is shown.
            Dim _estado_v As Class_SolretorEstado = Estados.Find(Function(x) x.id = e.Value)
            If _estado_v IsNot Nothing Then
                e.DisplayText = _estado_v.descricao
            End If
        End If
    End Sub
End Class

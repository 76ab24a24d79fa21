' Prepares the machine form before use. The constructors store the opening options.
' AtualizaFormTexts replaces the title, labels, buttons, page texts and lookup placeholders with
' dictionary text for this form, then applies the profile's permissions and levels. The remaining
' routines bind the main grid and the warehouse, location and schedule lookups. Texts and
' permissions are keyed by the form's Name and each control's Name, so renaming a control changes
' which entry it reads. The location lookup reads the warehouse lookup's current value, so the
' warehouse list must be bound and a warehouse selected before locations are loaded.
Imports System.Drawing.Printing
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class FormMaquinas
    Inherits DevExpress.XtraEditors.XtraForm

    ' Variaveis de permissoes
    Private criar As Boolean = False
    Private alterar As Boolean = False
    Private eliminar As Boolean = False

    ''' <summary>
    ''' Defaults to opening maximized; only the three-argument constructor can set it otherwise.
    ''' </summary>
    Private abrir_form_maximizado As Boolean = True
    ''' <summary>
    ''' Starting code supplied by the caller; it keeps its initial value when the single-argument
    ''' constructor is used.
    ''' </summary>
    Private codigo_inicial As String = String.Empty
    Private TRADUZIR As Boolean = False

    ' Mensagens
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
    Private msg_sem_perm_alterar_eliminar As String = "Sem permissões para alterar ou eliminar"
    Private msg_horario_ja_eliminado As String = "O horário já se encontra eliminado"
    Private msg_eliminar_horario As String = "Deseja eliminar o horário [CODIGO]?"
    Private msg_selec_tipo As String = "Selecione um tipo"
    Private msg_invalid_tonelagem As String = "Tonelagem não válida"
    Private msg_selec_horario_valido As String = "Horário não válido"
    Private msg_selec_data_valida As String = "Data não válida"
    Private msg_ja_existe_horario_em_vigor As String = "Já existe um horário a entrar em vigor a [INICIO]"
    Private msg_horario_ja_atribuido As String = "O horário que pretende inserir é o que se encontra atualmente atribuído"
    Private msg_excecao_ja_associada_maquina As String = "A exceção [CODIGO] já está associada a este posto de trabalho"
    Private msg_horas_media_n_valido As String = "Média de horas mensal não válida"
    Private msg_custo_hora_n_valido As String = "Custo/hora não válido"
    Private msg_custo_inicial_n_valido As String = "Custo inicial não válida"

    ' Colunas
    Private col_horas_media_mensal As String = "Média de horas mensal"
    Private col_custo_hora As String = "Custo/hora"
    Private col_custo_inicial As String = "Custo inicial"
    Private col_marca As String = "Marca"
    Private col_modelo As String = "Modelo"
    Private col_curso As String = "Curso"
    Private col_obs As String = "Observações"
    Private col_empresa As String = "Empresa"
    Private col_excecoes_codigo As String = String.Empty
    Private col_excecoes_descricao As String = String.Empty
    Private col_excecoes_inicio As String = String.Empty
    Private col_excecoes_fim As String = String.Empty

    Private podeMudarSelecao As Boolean = False


    ''' <summary>
    ''' Runs the designer setup first so every control exists before any field or caption is
    ''' touched; here only the translate flag is stored.
    ''' </summary>
    Public Sub New(Optional Traduzir As Boolean = False)

        ' Chamada necessária para o Windows Form Designer.
        InitializeComponent()


        Me.TRADUZIR = Traduzir
    End Sub

    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional Traduzir As Boolean = False)
        ' Chains to the other constructor so InitializeComponent and the TRADUZIR assignment
        ' happen before the extra options are stored.
        Me.New(Traduzir)
        abrir_form_maximizado = maximizado

        Me.codigo_inicial = codigo_inicial
    End Sub

    Private Sub AtualizaFormTexts()
        ' The dictionary is keyed by the form's Name, not its displayed Text, for the title and
        ' for every control below.
        Dim Nome_Form As String = Me.Name

        ' Título
        Me.Text = Class_SolretorDicionario.UpdateText(Nome_Form, "Form")

        ' Permissoes
        CarregarPermissoes(Nome_Form)

        ' Barra cabeçalho
        lblTitle.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(Nome_Form, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(Nome_Form, sbNovalinha.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(Nome_Form, sbFechar.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(Nome_Form, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(Nome_Form, sbEliminar.Name)

        ' Página "Geral"
        tnpGeral.PageText = Class_SolretorDicionario.UpdateText(Nome_Form, tnpGeral.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(Nome_Form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblDescricao.Name)
        lblRobot.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblRobot.Name)
        lblArmazem.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblArmazem.Name)
        ' The "_placeholder" suffix gives each lookup's empty-state text its own dictionary entry,
        ' separate from the key built from the control name alone.
        glueArmazens.Properties.NullText = Class_SolretorDicionario.UpdateText(Nome_Form, glueArmazens.Name & "_placeholder")
        lblLocalizacao.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblLocalizacao.Name)
        glueLocalizacoes.Properties.NullText = Class_SolretorDicionario.UpdateText(Nome_Form, glueLocalizacoes.Name & "_placeholder")
        lblOrdem.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblOrdem.Name)
        chkInativo.Text = Class_SolretorDicionario.UpdateText(Nome_Form, chkInativo.Name)

        lblHorasMediaMensal.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblHorasMediaMensal.Name)
        lblCustoHora.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblCustoHora.Name)
        lblCustoInicial.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblCustoInicial.Name)
        lblMarca.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblMarca.Name)
        lblModelo.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblModelo.Name)
        lblCurso.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblCurso.Name)
        lblObs.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblObs.Name)
        lblEmpresa.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblEmpresa.Name)

        ' Página "Horários"
        tnpHorarios.PageText = Class_SolretorDicionario.UpdateText(Nome_Form, tnpHorarios.Name)
        gbHorarios.Text = Class_SolretorDicionario.UpdateText(Nome_Form, gbHorarios.Name)
        lblHorario.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblHorario.Name)
        glueHorarios.Properties.NullText = Class_SolretorDicionario.UpdateText(Nome_Form, glueHorarios.Name & "_placeholder")
        lblApartir.Text = Class_SolretorDicionario.UpdateText(Nome_Form, lblApartir.Name)
        btnAddHorario.Text = Class_SolretorDicionario.UpdateText(Nome_Form, btnAddHorario.Name)

        ' Página "Exceções"
        tnpExcecoes.PageText = Class_SolretorDicionario.UpdateText(Nome_Form, tnpExcecoes.Name)
        gbExcecoes.Text = Class_SolretorDicionario.UpdateText(Nome_Form, gbExcecoes.Name)

        ' Starts the background worker only after all captions and permissions above have been
        ' applied.
        bwDicionario.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Reads the create, alter and delete flags for the current profile into the form's fields. It
    ''' then compares the profile's level for this form with each element's required level. An
    ''' element is hidden when the profile level is lower: profile level 3 against element level 5
    ''' hides it, while 5 against 5 keeps it.
    ''' </summary>
    Private Sub CarregarPermissoes(ByVal form As String)
        ' Obtém as permissões para a form
        Class_SolretorDicionario.GetFormPermissions(Class_SolretorGlobais.GlobalIdPerfil, form, criar, alterar, eliminar)


        ' Composições de nível
        Dim Nivel As Integer = Class_SolretorDicionario.GetNivelFormulario(Class_SolretorGlobais.GlobalIdPerfil, form)
        ' This starting value is overwritten by the first lookup before any comparison uses it.
        Dim NivelElemento As Integer = 9

        ' Nivel mínimo
        ' Título
        NivelElemento = Class_SolretorDicionario.GetNivel(form, lblTitle.Name)
        ' Failing the title level hides the header and the split container and skips every other
        ' check, so pages and buttons keep their designer state in that case.
        If Nivel < NivelElemento Then
            lblTitle.Visible = False
            scc.Visible = False
        Else
            ' Página "Geral"
            NivelElemento = Class_SolretorDicionario.GetNivel(form, tnpGeral.Name)
            If Nivel < NivelElemento Then
                tnpGeral.PageVisible = False
            Else
                ' Each field's level is read by its label's name, and the label and its editor are
                ' hidden together.
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblId.Name)
                If Nivel < NivelElemento Then
                    lblId.Visible = False
                    txtId.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblCodigo.Name)
                If Nivel < NivelElemento Then
                    lblCodigo.Visible = False
                    txtCodigo.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblDescricao.Name)
                If Nivel < NivelElemento Then
                    lblDescricao.Visible = False
                    txtDescricao.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblOrdem.Name)
                If Nivel < NivelElemento Then
                    lblOrdem.Visible = False
                    txtOrdem.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblRobot.Name)
                If Nivel < NivelElemento Then
                    lblRobot.Visible = False
                    chkRobot.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblArmazem.Name)
                If Nivel < NivelElemento Then
                    lblArmazem.Visible = False
                    glueArmazens.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblLocalizacao.Name)
                If Nivel < NivelElemento Then
                    lblLocalizacao.Visible = False
                    glueLocalizacoes.Visible = False
                End If
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblTonelagem.Name)
                If Nivel < NivelElemento Then
                    lblTonelagem.Visible = False
                    txtTonelagem.Visible = False
                End If
                ' The type group box is hidden as a whole by its own level, with no per-option
                ' checks.
                NivelElemento = Class_SolretorDicionario.GetNivel(form, gbTipo.Name)
                If Nivel < NivelElemento Then
                    gbTipo.Visible = False
                End If
            End If

            ' Página "Horários"
            NivelElemento = Class_SolretorDicionario.GetNivel(form, tnpHorarios.Name)
            If Nivel < NivelElemento Then
                tnpHorarios.PageVisible = False
            Else
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblHorario.Name)
                If Nivel < NivelElemento Then lblHorario.Visible = False

                ' Hiding the schedule lookup also hides the start date and the add button, so a
                ' schedule cannot be added without the lookup.
                NivelElemento = Class_SolretorDicionario.GetNivel(form, glueHorarios.Name)
                If Nivel < NivelElemento Then
                    glueHorarios.Visible = False
                    lblApartir.Visible = False
                    dtmVigencia.Visible = False
                    btnAddHorario.Visible = False
                End If
            End If

            ' Página "Exceções"
            NivelElemento = Class_SolretorDicionario.GetNivel(form, tnpExcecoes.Name)
            If Nivel < NivelElemento Then
                tnpExcecoes.PageVisible = False
            Else
                NivelElemento = Class_SolretorDicionario.GetNivel(form, lblExcecao.Name)
                If Nivel < NivelElemento Then lblExcecao.Visible = False

                ' Likewise, hiding the exception lookup also hides its add button.
                NivelElemento = Class_SolretorDicionario.GetNivel(form, glueExcecoes.Name)
                If Nivel < NivelElemento Then
                    glueExcecoes.Visible = False
                    btnAddExcecao.Visible = False
                End If
            End If

            ' Seleciona o separador visível no primeiro controlo
            Class_SolretorGlobais.SelecionarTabDisponivel(tabPane)
            ' When the tab pane ends up hidden, the split container keeps only its second panel
            ' visible.
            If Not tabPane.Visible Then scc.PanelVisibility = SplitPanelVisibility.Panel2


            ' Botões
            NivelElemento = Class_SolretorDicionario.GetNivel(form, sbNovalinha.Name)
            ' Hidden when below the level; otherwise it stays visible and is enabled only with
            ' create permission.
            If Nivel < NivelElemento Then sbNovalinha.Visible = False Else sbNovalinha.Enabled = criar


            NivelElemento = Class_SolretorDicionario.GetNivel(form, sbGravar.Name)
            ' Saving requires both alter and create permission. For example, alterar True with
            ' criar False leaves the button visible but disabled.
            If Nivel < NivelElemento Then sbGravar.Visible = False Else sbGravar.Enabled = alterar AndAlso criar


            NivelElemento = Class_SolretorDicionario.GetNivel(form, sbEliminar.Name)
            If Nivel < NivelElemento Then sbEliminar.Visible = False Else sbEliminar.Enabled = eliminar


            NivelElemento = Class_SolretorDicionario.GetNivel(form, sbAtualizar.Name)
            ' Refresh has no permission flag, only the level check.
            If Nivel < NivelElemento Then sbAtualizar.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Binds the machine view to the main grid, translates and restricts its columns, and hides
    ''' deleted rows.
    ''' </summary>
    Private Sub CarregarGrelha()
        ' The data source is replaced on every call, so calling this again rebinds the grid to a
        ' fresh view.
        GridControl1.DataSource = Class_SolretorMaquina.getView

        ' Traduções
        For Each coluna As GridColumn In GridView1.Columns
            With coluna
                ' Each column's Name is set to its field name first, so the caption lookup on the
                ' next line uses the field name as its dictionary key.
                .Name = .FieldName
                .Caption = Class_SolretorDicionario.UpdateText(Me.Name, .Name)
            End With
        Next

        ' Permissões
        Class_SolretorGlobais.atualizaPermissoesGrelhaGridView(Me.Name, GridView1)
        ' The type column is hidden after the permission pass, whatever that pass decided for it.
        GridView1.Columns("col_tipo").Visible = False

        ' Filtro
        GridView1.ActiveFilterString = "[col_eliminado] = false"
        ' The filter set above keeps rows whose deleted flag is true in the data source but out of
        ' the view; best fit then sizes the columns.
        GridView1.BestFitColumns()
        GridView1.RefreshData()
    End Sub

    ''' <summary>
    ''' Clears the data source and the columns before recreating the code and description columns.
    ''' This way repeated loads do not add duplicate columns, and both columns filter by substring.
    ''' </summary>
    Private Sub InicializarGluevArmazens()
        glueArmazens.Properties.DataSource = Nothing

        gluevArmazens.Columns.Clear()
        Dim colCodigo As GridColumn = gluevArmazens.Columns.AddVisible("codigo", col_armazens_codigo)
        colCodigo.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Dim colDescricao As GridColumn = gluevArmazens.Columns.AddVisible("descricao", col_armazens_descricao)
        colDescricao.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
    End Sub
    Private Sub CarregarGluevArmazens()
        ' Resets the columns before binding, so the view always has exactly these two.
        InicializarGluevArmazens()

        ' The list is sorted by code in place before binding, so the popup lists warehouses in
        ' code order.
        Dim Lista As List(Of Class_SolretorArmazem) = Class_SolretorArmazem.GetLista(False, False)
        Lista.Sort(Function(x As Class_SolretorArmazem, y As Class_SolretorArmazem) x.codigo.CompareTo(y.codigo))
        glueArmazens.Properties.DataSource = Lista
        glueArmazens.Properties.DisplayMember = "descricao"
        ' The editor shows the description while its EditValue holds the code, which
        ' CarregarGluevLocalizacoes reads.
        glueArmazens.Properties.ValueMember = "codigo"

        ' Bestfit
        gluevArmazens.BestFitColumns()
    End Sub

    Private Sub CarregarGluevLocalizacoes()
        ' The selected warehouse code filters the locations returned, so this must run after
        ' glueArmazens has its value.
        Dim Codigo As String = CStr(glueArmazens.EditValue)
        glueLocalizacoes.Properties.DataSource = Class_SolretorLocalizacao.GetLista(Codigo, False)
        ' Code is both shown and stored, so EditValue equals the text the user sees.
        glueLocalizacoes.Properties.DisplayMember = "codigo"
        glueLocalizacoes.Properties.ValueMember = "codigo"

        ' Builds columns from the bound list's properties; the loop below then hides every column
        ' except the code.
        glueLocalizacoes.Properties.PopulateViewColumns()
        ' Traduções
        For Each coluna As GridColumn In gluevLocalizacoes.Columns
            With coluna
                If (.FieldName <> "codigo") Then
                    .Visible = False
                End If
                ' Every column receives the col_codigo caption, but only the visible code column
                ' shows it.
                .Caption = Class_SolretorDicionario.UpdateText(Me.Name, "col_codigo")
            End With
        Next
        ' Bestfit
        gluevLocalizacoes.BestFitColumns()
    End Sub

    ''' <summary>
    ''' Same reset as the warehouse view, for the schedule lookup's Codigo and Descricao columns.
    ''' </summary>
    Private Sub InicializarGluevHorarios()
        glueHorarios.Properties.DataSource = Nothing

        gluevHorarios.Columns.Clear()
        Dim colCodigo As GridColumn = gluevHorarios.Columns.AddVisible("Codigo", col_horarios_codigo)
        colCodigo.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
        Dim colDescricao As GridColumn = gluevHorarios.Columns.AddVisible("Descricao", col_horarios_descricao)
        colDescricao.OptionsFilter.AutoFilterCondition = DevExpress.XtraGrid.Columns.AutoFilterCondition.Contains
    End Sub
    Private Sub CarregarGluevHorarios()
        InicializarGluevHorarios()

        Dim Lista As List(Of Class_SolretorHorario) = Class_SolretorHorario.GetLista(False)
        ' Sorts schedules by Codigo in place, so the popup opens in code order.
        Lista.Sort(Function(x As Class_SolretorHorario, y As Class_SolretorHorario) x.Codigo.CompareTo(y.Codigo))
        ' Wrapped in a BindingSource, unlike the warehouse lookup, which binds its list directly.
        glueHorarios.Properties.DataSource = New BindingSource(Lista, Nothing)
        glueHorarios.Properties.DisplayMember = "Descricao"
        ' The editor displays the description and stores the schedule code in EditValue.
        glueHorarios.Properties.ValueMember = "Codigo"

        ' Bestfit
        gluevHorarios.BestFitColumns()
        ' After the column widths are fitted, the editor recalculates its own best size from the
        ' new content.
        glueHorarios.CalcBestSize()
    End Sub

End Class

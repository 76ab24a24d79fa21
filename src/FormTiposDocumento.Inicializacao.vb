' Sets up the form that maintains document types. The constructors store whether to translate,
' whether to open maximized and a starting code. On load, the form either translates its captions
' and loads permissions, or grants create, edit and delete outright. It then fills the entity
' lookup and the grid. Translation looks up each caption in Class_SolretorDicionario, keyed by the
' form name plus a control name or fixed key, and then starts the bwDicionario background worker.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaração de Variaveis"
    ''' <summary>
    ''' The three permission flags start False. They become True on load only when translation is
    ''' off; otherwise they stay False unless CarregarPermissoes sets them.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False

    ''' <summary>
    ''' These defaults, maximized with no starting code, apply when the form is built with the
    ''' parameterless constructor.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True
    Dim codigo_inicial As String = String.Empty

    'traduções
    Dim TRADUZIR As Boolean = False
    ''' <summary>
    ''' These message fields hold the default Portuguese texts the form shows.
    ''' </summary>
    Dim msg_sem_perm_criar As String = "Sem permissão para criar"
    Dim msg_sem_perm_alterar As String = "Sem permissão para editar"
    Dim msg_sem_perm_eliminar As String = "Sem permissão para eliminar"
    Dim msg_selec_linha As String = "Selecione uma linha"
    Dim msg_n_possivel_det_ID As String = "Não foi possível determinar o ID"
    Dim msg_item_ja_eliminado As String = "O item já se encontra eliminado"
    Dim msg_cod_n_valido As String = "Código não válido"
    Dim msg_descricao_n_valida As String = "Descrição não válida"
    Dim msg_exist_item_c_mesmo_codigo As String = "Já existe um item com a mesma chave primária"
    ''' <summary>
    ''' The text carries the bracketed token [CODIGO] inside the message string.
    ''' </summary>
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Dim msg_entidade_n_valida As String = "Entidade não válida"
    Dim msg_selec_disponibilidade As String = "Selecione a disponibilidade"
    ''' <summary>
    ''' vbNewLine splits this message over two lines when it is shown.
    ''' </summary>
    Dim msg_n_possivel_alterar As String = "Este tipo de documento tem documentos associados." & vbNewLine & "Não é possível alterar a sua abreviatura, disponibilidade ou entidade."
    Dim msg_exist_tipo_doc_default As String = "Já existe um tipo de documento default para a mesma entidade e disponibilidade."
    Dim msg_exist_tipo_doc_default_ofom As String = "Já existe um tipo de documento default para as OFs geradas a partir de OMs."

#End Region

#Region "Previnir que perca acesso à paginação ou que mude de página sem gravar"
    ''' <summary>
    ''' The flag starts False each time a form instance is created.
    ''' </summary>
    Dim podeMudarSelecao As Boolean = False
#End Region

    ''' <summary>
    ''' TRADUZIR is only assigned after InitializeComponent, so designer-created controls exist
    ''' before any later code reads the flag.
    ''' </summary>
    Public Sub New(Optional ByVal traduzirTextos As Boolean = False)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TRADUZIR = traduzirTextos


    End Sub

    Public Sub New(ByVal maximizado As Boolean, ByVal codigo_inicial As String, Optional ByVal traduzirTextos As Boolean = False)
        ' This chains to the first constructor, so InitializeComponent runs exactly once and
        ' TRADUZIR is set. VB requires this call to be the first statement.
        MyClass.New(traduzirTextos)
        abrir_form_maximizado = maximizado
        ' Me. is needed because the parameter has the same name as the field and would otherwise
        ' shadow it.
        Me.codigo_inicial = codigo_inicial
    End Sub

    Private Sub FormTiposDocumento_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Translation and blanket permissions are exclusive. With TRADUZIR True, the flags are
        ' left to CarregarPermissoes; with it False, every operation is allowed.
        If TRADUZIR = True Then
            AtualizaFormTexts()
        Else
            criar = True
            alterar = True
            eliminar = True
        End If
        ' The entity lookup is filled before the grid is loaded, in this fixed order, on every
        ' Load.
        CarregarGlueEntidade()
        CarregarGrelha()
    End Sub

    Private Sub AtualizaFormTexts()
        ' Me.Name is the dictionary key for every lookup below, so renaming the form changes which
        ' entries are found.
        Dim nome_do_form As String = Me.Name

        'form
        Me.Text = Class_SolretorDicionario.UpdateText(nome_do_form, "Form")
        ' Permissions are loaded here, inside the translation path, so they are only loaded when
        ' TRADUZIR is True.
        CarregarPermissoes(nome_do_form)

        'controlos
        lblTitle.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblTitle.Name)

        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(nome_do_form, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(nome_do_form, sbNovalinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(nome_do_form, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(nome_do_form, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(nome_do_form, sbFechar.Name)

        gbInfo.Text = Class_SolretorDicionario.UpdateText(nome_do_form, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblId.Name)
        lblAbreviatura.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblAbreviatura.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblDescricao.Name)

        gbDisponibilidade.Text = Class_SolretorDicionario.UpdateText(nome_do_form, gbDisponibilidade.Name)
        ' GetItemByValue expects the radio group to hold items with values 1 through 7. Their
        ' captions use fixed keys such as lblEncomendas rather than control names.
        rgDisponibilidade.Properties.Items.GetItemByValue(1).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblEncomendas")
        rgDisponibilidade.Properties.Items.GetItemByValue(2).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblCompras")
        rgDisponibilidade.Properties.Items.GetItemByValue(3).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblVendas")
        rgDisponibilidade.Properties.Items.GetItemByValue(4).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblFabrico")
        rgDisponibilidade.Properties.Items.GetItemByValue(5).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblMontagem")
        rgDisponibilidade.Properties.Items.GetItemByValue(6).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblRequisicao")
        rgDisponibilidade.Properties.Items.GetItemByValue(7).Description = Class_SolretorDicionario.UpdateText(nome_do_form, "lblPedidoCotacao")
        ' The checkbox captions are keyed by each control's Name, so renaming a control in the
        ' designer changes its dictionary entry.
        chkPermiteCriacaoOF.Text = Class_SolretorDicionario.UpdateText(nome_do_form, chkPermiteCriacaoOF.Name)
        chkDefaultIndepOFOM.Text = Class_SolretorDicionario.UpdateText(nome_do_form, chkDefaultIndepOFOM.Name)
        chkDefaultDepOFOM.Text = Class_SolretorDicionario.UpdateText(nome_do_form, chkDefaultDepOFOM.Name)
        chkDispPlanFabrico.Text = Class_SolretorDicionario.UpdateText(nome_do_form, chkDispPlanFabrico.Name)
        chkPermiteGravarERPSemConferir.Text = Class_SolretorDicionario.UpdateText(nome_do_form, chkPermiteGravarERPSemConferir.Name)

        'tab estados
        lblEstadoInicial.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoInicial.Name)
        lblEstadoCancelado.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoCancelado.Name)
        lblEstadoFechado.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoFechado.Name)
        lblEstadoRecParc.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoRecParc.Name)
        lblEstadoRecTot.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoRecTot.Name)
        lblEstadoExpParc.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoExpParc.Name)
        lblEstadoExpTot.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEstadoExpTot.Name)

        'aba info
        lblDefault.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblDefault.Name)
        lblEntidade.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblEntidade.Name)

        'aba casas decimais
        gbCasasDecimais.Text = Class_SolretorDicionario.UpdateText(nome_do_form, gbCasasDecimais.Name)
        lblCDValorLinha.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblCDValorLinha.Name)
        lblCDValorTotal.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblCDValorTotal.Name)
        lblCDQtd.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblCDQtd.Name)
        lblCDPerc.Text = Class_SolretorDicionario.UpdateText(nome_do_form, lblCDPerc.Name)

        ' The background worker starts only after all captions are set. RunWorkerAsync throws
        ' InvalidOperationException if the worker is already busy; here it runs once per load.
        bwDicionario.RunWorkerAsync()

    End Sub

End Class

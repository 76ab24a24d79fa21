' Sets up the mold form's state: permission flags, opening options, the default Portuguese message
' texts and grid captions, and the constructors that fill them in. AtualizaFormTexts then replaces
' the window title, button, label, tab page and group captions with values from
' Class_SolretorDicionario.UpdateText. Every lookup is keyed by the form's Name plus a control
' name or a fixed string. Its last step starts the bwDicionario worker.
Imports System.Data.SqlClient
Imports Based
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraScheduler

Partial Public Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The three permission flags start False, so until something sets them every create, edit and
    ''' delete check reads as not permitted.
    ''' </summary>
    Dim criar As Boolean = False
    Dim alterar As Boolean = False
    Dim eliminar As Boolean = False

    ''' <summary>
    ''' Defaults used when the parameterless constructor is called: the form opens maximized and no
    ''' mold code is preselected.
    ''' </summary>
    Dim abrir_form_maximizado As Boolean = True
    Dim codigo_inicial As String = String.Empty

    ''' <summary>
    ''' Holds the Traduzir argument passed to the constructor, False when the caller omits it.
    ''' </summary>
    Dim _TRADUZIR As Boolean = False
    ''' <summary>
    ''' Default message texts in Portuguese, kept in fields rather than literals at each use;
    ''' AtualizaFormTexts does not change them.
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
    ''' The text holds the literal token [CODIGO] where the item code belongs, so whoever shows this
    ''' prompt has to put the code in its place.
    ''' </summary>
    Dim msg_eliminar_item As String = "Deseja eliminar o item com o código [CODIGO]?"
    ''' <summary>
    ''' The literal token [ID] stands where the row identifier belongs in the confirmation text.
    ''' </summary>
    Dim msg_alterar_linha_ID As String = "Deseja alterar a linha com o ID [ID]?"
    Dim msg_n_possivel_obter_dados_linha As String = "Não foi possível obter os dados da linha selecionada"
    Dim msg_num_ciclos_n_valido As String = "Número de ciclos não válido"
    Dim msg_tempo_ciclo_n_valido As String = "Tempo por ciclo não válido"
    Dim msg_peso_n_valido As String = "Peso não válido"
    Dim msg_peso_jito_n_valido As String = "Peso do jito não válido"
    Dim msg_num_cavidades_n_valido As String = "Número de cavidades não válido"

    ''' <summary>
    ''' vbNewLine splits the notice and the question onto two lines of the message.
    ''' </summary>
    Dim msg_maoRobot_inativa_ativar As String = "Esta mão robot já pertence ao molde mas encontra-se inativa." & vbNewLine & "Pretende ativar esta Mão de Robot?"
    Dim msg_sem_perm_alterar_eliminar As String = "Sem permissões para alterar ou eliminar"
    Dim msg_n_det_mao_robot As String = "Não foi possível determinar mão robot"
    Dim msg_mao_robot_ja_eliminada As String = "O item já se encontra eliminado"
    Dim msg_eliminar_mao_robot As String = "Deseja eliminar a mão robot [CODIGO]?" & vbNewLine & _
                                        "Esta mão de robot será eliminada imediatamente"
    Dim msg_ja_e_maoRobot_molde As String = "Esta mão robot já pertence ao molde"
    ''' <summary>
    ''' Default captions for the robot hand code and description columns; AtualizaFormTexts
    ''' overwrites both with the results for the keys "col_maos_robot_codigo" and
    ''' "col_maos_robot_descricao".
    ''' </summary>
    Dim col_maos_robot_codigo As String = "Código"
    Dim col_maos_robot_descricao As String = "Descrição"

    Dim podeMudarSelecao As Boolean = False


    ''' <summary>
    ''' InitializeComponent runs first so every designer control exists before any field or caption
    ''' is touched.
    ''' </summary>
    Public Sub New(Optional Traduzir As Boolean = False)
        InitializeComponent()
        _TRADUZIR = Traduzir
    End Sub

    ''' <summary>
    ''' Chains to the first constructor, so controls are built and _TRADUZIR is stored before the
    ''' opening options are overridden; for example New(False, "M01") opens the form unmaximized
    ''' with "M01" as codigo_inicial.
    ''' </summary>
    Public Sub New(maximizado As Boolean, codMolde As String, Optional Traduzir As Boolean = False)
        Me.New(Traduzir)

        abrir_form_maximizado = maximizado
        codigo_inicial = codMolde
    End Sub

    ''' <summary>
    ''' Sets each caption to the string returned by UpdateText, called with the form's Name and the
    ''' control's own Name, so renaming a control changes the key it is looked up by.
    ''' </summary>
    Private Sub AtualizaFormTexts()
        Dim formName As String = Me.Name
        ' The window title uses the fixed key "Form" instead of a control name.
        Me.Text = Class_SolretorDicionario.UpdateText(formName, "Form")
        ' Permissions are loaded with the same form name before any control caption is updated.
        Me.CarregarPermissoes(formName)

        lblTitle.Text = Class_SolretorDicionario.UpdateText(formName, lblTitle.Name)
        sbAtualizar.Text = Class_SolretorDicionario.UpdateText(formName, sbAtualizar.Name)
        sbNovalinha.Text = Class_SolretorDicionario.UpdateText(formName, sbNovalinha.Name)
        sbGravar.Text = Class_SolretorDicionario.UpdateText(formName, sbGravar.Name)
        sbEliminar.Text = Class_SolretorDicionario.UpdateText(formName, sbEliminar.Name)
        sbFechar.Text = Class_SolretorDicionario.UpdateText(formName, sbFechar.Name)
        sbAdicionar.Text = Class_SolretorDicionario.UpdateText(formName, sbAdicionar.Name)

        ' Tab pages take their caption through PageText, not Text.
        tnpGeral.PageText = Class_SolretorDicionario.UpdateText(formName, tnpGeral.Name)
        gbInfo.Text = Class_SolretorDicionario.UpdateText(formName, gbInfo.Name)
        lblId.Text = Class_SolretorDicionario.UpdateText(formName, lblId.Name)
        lblCodigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodigo.Name)
        lblDescricao.Text = Class_SolretorDicionario.UpdateText(formName, lblDescricao.Name)
        lblTempoCiclo.Text = Class_SolretorDicionario.UpdateText(formName, lblTempoCiclo.Name)
        lblPesoMolde.Text = Class_SolretorDicionario.UpdateText(formName, lblPesoMolde.Name)
        lblPesoMoldacao.Text = Class_SolretorDicionario.UpdateText(formName, lblPesoMoldacao.Name)
        lblPesoJito.Text = Class_SolretorDicionario.UpdateText(formName, lblPesoJito.Name)
        lblCavidades2.Text = Class_SolretorDicionario.UpdateText(formName, lblCavidades2.Name)
        lblLayout.Text = Class_SolretorDicionario.UpdateText(formName, lblLayout.Name)
        lblCliente.Text = Class_SolretorDicionario.UpdateText(formName, lblCliente.Name)
        lblRefCliente.Text = Class_SolretorDicionario.UpdateText(formName, lblRefCliente.Name)
        lblCodArtigo.Text = Class_SolretorDicionario.UpdateText(formName, lblCodArtigo.Name)
        lblMaoObra.Text = Class_SolretorDicionario.UpdateText(formName, lblMaoObra.Name)
        lblObs.Text = Class_SolretorDicionario.UpdateText(formName, lblObs.Name)
        lblTempoMontagem.Text = Class_SolretorDicionario.UpdateText(formName, lblTempoMontagem.Name)
        lblTempoDesmontagem.Text = Class_SolretorDicionario.UpdateText(formName, lblTempoDesmontagem.Name)
        lblCustoSetup.Text = Class_SolretorDicionario.UpdateText(formName, lblCustoSetup.Name)
        chkInjetorRot.Text = Class_SolretorDicionario.UpdateText(formName, chkInjetorRot.Name)

        tnpMaosRobot.PageText = Class_SolretorDicionario.UpdateText(formName, tnpMaosRobot.Name)
        gbMaosRobot.Text = Class_SolretorDicionario.UpdateText(formName, gbMaosRobot.Name)
        lblMaoRobot.Text = Class_SolretorDicionario.UpdateText(formName, lblMaoRobot.Name)

        tnpArtigos.PageText = Class_SolretorDicionario.UpdateText(formName, tnpArtigos.Name)
        gbArtigosProduzidos.Text = Class_SolretorDicionario.UpdateText(formName, gbArtigosProduzidos.Name)

        tnpMaquinas.PageText = Class_SolretorDicionario.UpdateText(formName, tnpMaquinas.Name)
        gbMaquinas.Text = Class_SolretorDicionario.UpdateText(formName, gbMaquinas.Name)

        ' These two results go into fields instead of a grid column, so only code that reads the
        ' fields afterwards gets the new captions.
        col_maos_robot_codigo = Class_SolretorDicionario.UpdateText(formName, "col_maos_robot_codigo")
        col_maos_robot_descricao = Class_SolretorDicionario.UpdateText(formName, "col_maos_robot_descricao")

        ' The worker starts only after every synchronous caption update has finished, so its work
        ' begins from a fully captioned form.
        bwDicionario.RunWorkerAsync()
    End Sub


End Class

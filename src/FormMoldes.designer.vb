Partial Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMoldes))
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtObservacoes = New System.Windows.Forms.TextBox()
        Me.txtTempoCiclo = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtMarca = New DevExpress.XtraEditors.TextEdit()
        Me.txtCentroDatador = New DevExpress.XtraEditors.TextEdit()
        Me.txtRefFornecedor = New DevExpress.XtraEditors.TextEdit()
        Me.txtFornecedor = New DevExpress.XtraEditors.TextEdit()
        Me.txtArtigo = New DevExpress.XtraEditors.TextEdit()
        Me.txtCliente = New DevExpress.XtraEditors.TextEdit()
        Me.txtRefCliente = New DevExpress.XtraEditors.TextEdit()
        Me.txtLayout = New DevExpress.XtraEditors.TextEdit()
        Me.txtPesoMolde = New DevExpress.XtraEditors.TextEdit()
        Me.txtDescricao = New DevExpress.XtraEditors.TextEdit()
        Me.txtCodigo = New DevExpress.XtraEditors.TextEdit()
        Me.txtId = New DevExpress.XtraEditors.TextEdit()
        Me.chkInjetorRot = New DevExpress.XtraEditors.CheckEdit()
        Me.lblCavidades = New DevExpress.XtraEditors.HyperlinkLabelControl()
        Me.chkBiInjecao = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDatador = New DevExpress.XtraEditors.CheckEdit()
        Me.txtPesoJito = New DevExpress.XtraEditors.TextEdit()
        Me.txtTempoDesmont = New DevExpress.XtraEditors.TextEdit()
        Me.txtCiclos = New DevExpress.XtraEditors.TextEdit()
        Me.txtTempoMont = New DevExpress.XtraEditors.TextEdit()
        Me.txtPesoMoldacao = New DevExpress.XtraEditors.TextEdit()
        Me.txtMaoObra = New DevExpress.XtraEditors.TextEdit()
        Me.txtCavidades = New DevExpress.XtraEditors.TextEdit()
        Me.txtCustoSetup = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lblObs = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblTempoMontagem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblTempoDesmontagem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCiclos = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblTempoCiclo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblPesoMoldacao = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCavidades2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem22 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblPesoJito = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblMaoObra = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem23 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCustoSetup = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblId = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCodigo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblDescricao = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblPesoMolde = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblLayout = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblRefCliente = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCliente = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCodArtigo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblFornecedor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblRefFornecedor = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCentroDatador = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblMarca = New DevExpress.XtraLayout.LayoutControlItem()
        Me.gcMaosRobot = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvMaosRobot = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.sbAdicionar = New DevExpress.XtraEditors.SimpleButton()
        Me.lblMaoRobot = New System.Windows.Forms.LinkLabel()
        Me.glueMaosRobot = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevMaosRobot = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpGeral = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.tnpMaosRobot = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbMaosRobot = New DevExpress.XtraEditors.GroupControl()
        Me.tnpArtigos = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbArtigosProduzidos = New DevExpress.XtraEditors.GroupControl()
        Me.gcArtigos = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvArtigos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tnpMaquinas = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbMaquinas = New DevExpress.XtraEditors.GroupControl()
        Me.gcMaquinas = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvMaquinas = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.toast = New DevExpress.XtraBars.ToastNotifications.ToastNotificationsManager(Me.components)
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovalinha = New DevExpress.XtraEditors.SimpleButton()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem19 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTempoCiclo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtMarca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCentroDatador.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefFornecedor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFornecedor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtigo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefCliente.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLayout.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPesoMolde.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInjetorRot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBiInjecao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDatador.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPesoJito.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTempoDesmont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCiclos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTempoMont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPesoMoldacao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaoObra.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCavidades.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustoSetup.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblObs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTempoMontagem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTempoDesmontagem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCiclos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblTempoCiclo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPesoMoldacao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCavidades2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPesoJito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMaoObra, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCustoSetup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblId, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCodigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDescricao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPesoMolde, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRefCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCliente, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCodArtigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblRefFornecedor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCentroDatador, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblMarca, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMaosRobot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvMaosRobot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueMaosRobot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevMaosRobot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPane.SuspendLayout()
        Me.tnpGeral.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.tnpMaosRobot.SuspendLayout()
        CType(Me.gbMaosRobot, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMaosRobot.SuspendLayout()
        Me.tnpArtigos.SuspendLayout()
        CType(Me.gbArtigosProduzidos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbArtigosProduzidos.SuspendLayout()
        CType(Me.gcArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tnpMaquinas.SuspendLayout()
        CType(Me.gbMaquinas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbMaquinas.SuspendLayout()
        CType(Me.gcMaquinas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvMaquinas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.toast, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(471, 563)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.TabStop = False
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.GridView1.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.GridView1.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.GridView1.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.DetailTip.Options.UseFont = True
        Me.GridView1.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.Empty.Options.UseFont = True
        Me.GridView1.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.EvenRow.Options.UseFont = True
        Me.GridView1.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.FilterCloseButton.Options.UseFont = True
        Me.GridView1.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.FilterPanel.Options.UseFont = True
        Me.GridView1.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.FixedLine.Options.UseFont = True
        Me.GridView1.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.FocusedCell.Options.UseFont = True
        Me.GridView1.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView1.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.GridView1.Appearance.FocusedRow.Options.UseFont = True
        Me.GridView1.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.FooterPanel.Options.UseFont = True
        Me.GridView1.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.GroupButton.Options.UseFont = True
        Me.GridView1.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.GroupFooter.Options.UseFont = True
        Me.GridView1.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.GroupPanel.Options.UseFont = True
        Me.GridView1.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.GroupRow.Options.UseFont = True
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GridView1.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.GridView1.Appearance.HideSelectionRow.Options.UseFont = True
        Me.GridView1.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.HorzLine.Options.UseFont = True
        Me.GridView1.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.OddRow.Options.UseFont = True
        Me.GridView1.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.Preview.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.RowSeparator.Options.UseFont = True
        Me.GridView1.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.SelectedRow.Options.UseFont = True
        Me.GridView1.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.TopNewRow.Options.UseFont = True
        Me.GridView1.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.VertLine.Options.UseFont = True
        Me.GridView1.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.ViewCaption.Options.UseFont = True
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsFind.AllowFindPanel = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.ShowAutoFilterRowItem = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'txtObservacoes
        '
        Me.txtObservacoes.BackColor = System.Drawing.Color.White
        Me.txtObservacoes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObservacoes.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtObservacoes.Location = New System.Drawing.Point(256, 410)
        Me.txtObservacoes.Multiline = True
        Me.txtObservacoes.Name = "txtObservacoes"
        Me.txtObservacoes.Size = New System.Drawing.Size(485, 86)
        Me.txtObservacoes.TabIndex = 13
        '
        'txtTempoCiclo
        '
        Me.txtTempoCiclo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTempoCiclo.Location = New System.Drawing.Point(256, 141)
        Me.txtTempoCiclo.Name = "txtTempoCiclo"
        Me.txtTempoCiclo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtTempoCiclo.Properties.Appearance.Options.UseFont = True
        Me.txtTempoCiclo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtTempoCiclo.Properties.Mask.EditMask = "n2"
        Me.txtTempoCiclo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTempoCiclo.Properties.MaxLength = 16
        Me.txtTempoCiclo.Size = New System.Drawing.Size(112, 24)
        Me.txtTempoCiclo.StyleController = Me.LayoutControl1
        Me.txtTempoCiclo.TabIndex = 4
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Appearance.Control.BackColor = System.Drawing.Color.White
        Me.LayoutControl1.Appearance.Control.Options.UseBackColor = True
        Me.LayoutControl1.BackColor = System.Drawing.Color.Transparent
        Me.LayoutControl1.Controls.Add(Me.txtMarca)
        Me.LayoutControl1.Controls.Add(Me.txtCentroDatador)
        Me.LayoutControl1.Controls.Add(Me.txtRefFornecedor)
        Me.LayoutControl1.Controls.Add(Me.txtFornecedor)
        Me.LayoutControl1.Controls.Add(Me.txtArtigo)
        Me.LayoutControl1.Controls.Add(Me.txtCliente)
        Me.LayoutControl1.Controls.Add(Me.txtRefCliente)
        Me.LayoutControl1.Controls.Add(Me.txtLayout)
        Me.LayoutControl1.Controls.Add(Me.txtPesoMolde)
        Me.LayoutControl1.Controls.Add(Me.txtDescricao)
        Me.LayoutControl1.Controls.Add(Me.txtCodigo)
        Me.LayoutControl1.Controls.Add(Me.txtId)
        Me.LayoutControl1.Controls.Add(Me.chkInjetorRot)
        Me.LayoutControl1.Controls.Add(Me.lblCavidades)
        Me.LayoutControl1.Controls.Add(Me.chkBiInjecao)
        Me.LayoutControl1.Controls.Add(Me.chkDatador)
        Me.LayoutControl1.Controls.Add(Me.txtPesoJito)
        Me.LayoutControl1.Controls.Add(Me.txtObservacoes)
        Me.LayoutControl1.Controls.Add(Me.txtTempoDesmont)
        Me.LayoutControl1.Controls.Add(Me.txtCiclos)
        Me.LayoutControl1.Controls.Add(Me.txtTempoMont)
        Me.LayoutControl1.Controls.Add(Me.txtTempoCiclo)
        Me.LayoutControl1.Controls.Add(Me.txtPesoMoldacao)
        Me.LayoutControl1.Controls.Add(Me.txtMaoObra)
        Me.LayoutControl1.Controls.Add(Me.txtCavidades)
        Me.LayoutControl1.Controls.Add(Me.txtCustoSetup)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Location = New System.Drawing.Point(2, 27)
        Me.LayoutControl1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.LayoutControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(573, 384, 450, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(746, 501)
        Me.LayoutControl1.TabIndex = 26
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'txtMarca
        '
        Me.txtMarca.Location = New System.Drawing.Point(629, 376)
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtMarca.Properties.Appearance.Options.UseFont = True
        Me.txtMarca.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtMarca.Size = New System.Drawing.Size(112, 24)
        Me.txtMarca.StyleController = Me.LayoutControl1
        Me.txtMarca.TabIndex = 114
        '
        'txtCentroDatador
        '
        Me.txtCentroDatador.Location = New System.Drawing.Point(256, 376)
        Me.txtCentroDatador.Name = "txtCentroDatador"
        Me.txtCentroDatador.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCentroDatador.Properties.Appearance.Options.UseFont = True
        Me.txtCentroDatador.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCentroDatador.Size = New System.Drawing.Size(112, 24)
        Me.txtCentroDatador.StyleController = Me.LayoutControl1
        Me.txtCentroDatador.TabIndex = 113
        '
        'txtRefFornecedor
        '
        Me.txtRefFornecedor.Location = New System.Drawing.Point(629, 311)
        Me.txtRefFornecedor.Name = "txtRefFornecedor"
        Me.txtRefFornecedor.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtRefFornecedor.Properties.Appearance.Options.UseFont = True
        Me.txtRefFornecedor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtRefFornecedor.Size = New System.Drawing.Size(112, 24)
        Me.txtRefFornecedor.StyleController = Me.LayoutControl1
        Me.txtRefFornecedor.TabIndex = 112
        '
        'txtFornecedor
        '
        Me.txtFornecedor.Location = New System.Drawing.Point(256, 311)
        Me.txtFornecedor.Name = "txtFornecedor"
        Me.txtFornecedor.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtFornecedor.Properties.Appearance.Options.UseFont = True
        Me.txtFornecedor.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtFornecedor.Size = New System.Drawing.Size(112, 24)
        Me.txtFornecedor.StyleController = Me.LayoutControl1
        Me.txtFornecedor.TabIndex = 111
        '
        'txtArtigo
        '
        Me.txtArtigo.Location = New System.Drawing.Point(256, 277)
        Me.txtArtigo.Name = "txtArtigo"
        Me.txtArtigo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtArtigo.Properties.Appearance.Options.UseFont = True
        Me.txtArtigo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtArtigo.Size = New System.Drawing.Size(112, 24)
        Me.txtArtigo.StyleController = Me.LayoutControl1
        Me.txtArtigo.TabIndex = 110
        '
        'txtCliente
        '
        Me.txtCliente.Location = New System.Drawing.Point(256, 243)
        Me.txtCliente.Name = "txtCliente"
        Me.txtCliente.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCliente.Properties.Appearance.Options.UseFont = True
        Me.txtCliente.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCliente.Size = New System.Drawing.Size(112, 24)
        Me.txtCliente.StyleController = Me.LayoutControl1
        Me.txtCliente.TabIndex = 109
        '
        'txtRefCliente
        '
        Me.txtRefCliente.Location = New System.Drawing.Point(629, 243)
        Me.txtRefCliente.Name = "txtRefCliente"
        Me.txtRefCliente.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtRefCliente.Properties.Appearance.Options.UseFont = True
        Me.txtRefCliente.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtRefCliente.Size = New System.Drawing.Size(112, 24)
        Me.txtRefCliente.StyleController = Me.LayoutControl1
        Me.txtRefCliente.TabIndex = 108
        '
        'txtLayout
        '
        Me.txtLayout.Location = New System.Drawing.Point(629, 209)
        Me.txtLayout.Name = "txtLayout"
        Me.txtLayout.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtLayout.Properties.Appearance.Options.UseFont = True
        Me.txtLayout.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtLayout.Size = New System.Drawing.Size(112, 24)
        Me.txtLayout.StyleController = Me.LayoutControl1
        Me.txtLayout.TabIndex = 107
        '
        'txtPesoMolde
        '
        Me.txtPesoMolde.Location = New System.Drawing.Point(629, 141)
        Me.txtPesoMolde.Name = "txtPesoMolde"
        Me.txtPesoMolde.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtPesoMolde.Properties.Appearance.Options.UseFont = True
        Me.txtPesoMolde.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtPesoMolde.Size = New System.Drawing.Size(112, 24)
        Me.txtPesoMolde.StyleController = Me.LayoutControl1
        Me.txtPesoMolde.TabIndex = 106
        '
        'txtDescricao
        '
        Me.txtDescricao.Location = New System.Drawing.Point(256, 73)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Properties.Appearance.Options.UseFont = True
        Me.txtDescricao.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtDescricao.Size = New System.Drawing.Size(112, 24)
        Me.txtDescricao.StyleController = Me.LayoutControl1
        Me.txtDescricao.TabIndex = 105
        '
        'txtCodigo
        '
        Me.txtCodigo.Location = New System.Drawing.Point(256, 39)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCodigo.Properties.Appearance.Options.UseFont = True
        Me.txtCodigo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCodigo.Size = New System.Drawing.Size(112, 24)
        Me.txtCodigo.StyleController = Me.LayoutControl1
        Me.txtCodigo.TabIndex = 104
        '
        'txtId
        '
        Me.txtId.Enabled = False
        Me.txtId.Location = New System.Drawing.Point(256, 5)
        Me.txtId.Name = "txtId"
        Me.txtId.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Properties.Appearance.Options.UseFont = True
        Me.txtId.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtId.Size = New System.Drawing.Size(112, 24)
        Me.txtId.StyleController = Me.LayoutControl1
        Me.txtId.TabIndex = 103
        '
        'chkInjetorRot
        '
        Me.chkInjetorRot.Location = New System.Drawing.Point(378, 73)
        Me.chkInjetorRot.Name = "chkInjetorRot"
        Me.chkInjetorRot.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkInjetorRot.Properties.Appearance.Options.UseFont = True
        Me.chkInjetorRot.Properties.Caption = "Injetor Rotativo: "
        Me.chkInjetorRot.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkInjetorRot.Size = New System.Drawing.Size(363, 21)
        Me.chkInjetorRot.StyleController = Me.LayoutControl1
        Me.chkInjetorRot.TabIndex = 99
        '
        'lblCavidades
        '
        Me.lblCavidades.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCavidades.Appearance.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblCavidades.Appearance.Options.UseFont = True
        Me.lblCavidades.Appearance.Options.UseLinkColor = True
        Me.lblCavidades.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCavidades.Location = New System.Drawing.Point(5, 209)
        Me.lblCavidades.Name = "lblCavidades"
        Me.lblCavidades.Size = New System.Drawing.Size(242, 24)
        Me.lblCavidades.StyleController = Me.LayoutControl1
        Me.lblCavidades.TabIndex = 98
        Me.lblCavidades.Text = "Cavidades: "
        '
        'chkBiInjecao
        '
        Me.chkBiInjecao.Location = New System.Drawing.Point(378, 345)
        Me.chkBiInjecao.Name = "chkBiInjecao"
        Me.chkBiInjecao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkBiInjecao.Properties.Appearance.Options.UseFont = True
        Me.chkBiInjecao.Properties.Caption = "Bi-injeção: "
        Me.chkBiInjecao.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkBiInjecao.Size = New System.Drawing.Size(363, 21)
        Me.chkBiInjecao.StyleController = Me.LayoutControl1
        Me.chkBiInjecao.TabIndex = 95
        '
        'chkDatador
        '
        Me.chkDatador.Location = New System.Drawing.Point(5, 345)
        Me.chkDatador.Name = "chkDatador"
        Me.chkDatador.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkDatador.Properties.Appearance.Options.UseFont = True
        Me.chkDatador.Properties.Caption = "Datador: "
        Me.chkDatador.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkDatador.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDatador.Size = New System.Drawing.Size(363, 21)
        Me.chkDatador.StyleController = Me.LayoutControl1
        Me.chkDatador.TabIndex = 94
        '
        'txtPesoJito
        '
        Me.txtPesoJito.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesoJito.Location = New System.Drawing.Point(629, 175)
        Me.txtPesoJito.Name = "txtPesoJito"
        Me.txtPesoJito.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtPesoJito.Properties.Appearance.Options.UseFont = True
        Me.txtPesoJito.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtPesoJito.Properties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.txtPesoJito.Properties.Mask.EditMask = "f8"
        Me.txtPesoJito.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtPesoJito.Properties.MaxLength = 16
        Me.txtPesoJito.Size = New System.Drawing.Size(112, 24)
        Me.txtPesoJito.StyleController = Me.LayoutControl1
        Me.txtPesoJito.TabIndex = 91
        '
        'txtTempoDesmont
        '
        Me.txtTempoDesmont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTempoDesmont.Location = New System.Drawing.Point(629, 39)
        Me.txtTempoDesmont.Name = "txtTempoDesmont"
        Me.txtTempoDesmont.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtTempoDesmont.Properties.Appearance.Options.UseFont = True
        Me.txtTempoDesmont.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtTempoDesmont.Properties.Mask.EditMask = "n0"
        Me.txtTempoDesmont.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTempoDesmont.Size = New System.Drawing.Size(112, 24)
        Me.txtTempoDesmont.StyleController = Me.LayoutControl1
        Me.txtTempoDesmont.TabIndex = 15
        '
        'txtCiclos
        '
        Me.txtCiclos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCiclos.Location = New System.Drawing.Point(256, 107)
        Me.txtCiclos.Name = "txtCiclos"
        Me.txtCiclos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCiclos.Properties.Appearance.Options.UseFont = True
        Me.txtCiclos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCiclos.Properties.Mask.EditMask = "n0"
        Me.txtCiclos.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtCiclos.Properties.MaxLength = 16
        Me.txtCiclos.Size = New System.Drawing.Size(112, 24)
        Me.txtCiclos.StyleController = Me.LayoutControl1
        Me.txtCiclos.TabIndex = 3
        '
        'txtTempoMont
        '
        Me.txtTempoMont.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTempoMont.Location = New System.Drawing.Point(629, 5)
        Me.txtTempoMont.Name = "txtTempoMont"
        Me.txtTempoMont.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtTempoMont.Properties.Appearance.Options.UseFont = True
        Me.txtTempoMont.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtTempoMont.Properties.Mask.EditMask = "n0"
        Me.txtTempoMont.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTempoMont.Size = New System.Drawing.Size(112, 24)
        Me.txtTempoMont.StyleController = Me.LayoutControl1
        Me.txtTempoMont.TabIndex = 14
        '
        'txtPesoMoldacao
        '
        Me.txtPesoMoldacao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPesoMoldacao.Location = New System.Drawing.Point(256, 175)
        Me.txtPesoMoldacao.Name = "txtPesoMoldacao"
        Me.txtPesoMoldacao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtPesoMoldacao.Properties.Appearance.Options.UseFont = True
        Me.txtPesoMoldacao.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtPesoMoldacao.Properties.Mask.EditMask = "n8"
        Me.txtPesoMoldacao.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtPesoMoldacao.Properties.MaxLength = 16
        Me.txtPesoMoldacao.Size = New System.Drawing.Size(112, 24)
        Me.txtPesoMoldacao.StyleController = Me.LayoutControl1
        Me.txtPesoMoldacao.TabIndex = 6
        '
        'txtMaoObra
        '
        Me.txtMaoObra.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMaoObra.Location = New System.Drawing.Point(629, 277)
        Me.txtMaoObra.Name = "txtMaoObra"
        Me.txtMaoObra.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtMaoObra.Properties.Appearance.Options.UseFont = True
        Me.txtMaoObra.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtMaoObra.Properties.Mask.EditMask = "n4"
        Me.txtMaoObra.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtMaoObra.Properties.MaxLength = 50
        Me.txtMaoObra.Size = New System.Drawing.Size(112, 24)
        Me.txtMaoObra.StyleController = Me.LayoutControl1
        Me.txtMaoObra.TabIndex = 12
        '
        'txtCavidades
        '
        Me.txtCavidades.Location = New System.Drawing.Point(257, 209)
        Me.txtCavidades.Name = "txtCavidades"
        Me.txtCavidades.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCavidades.Properties.Appearance.Options.UseFont = True
        Me.txtCavidades.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCavidades.Properties.Mask.EditMask = "n0"
        Me.txtCavidades.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtCavidades.Properties.MaxLength = 16
        Me.txtCavidades.Size = New System.Drawing.Size(111, 24)
        Me.txtCavidades.StyleController = Me.LayoutControl1
        Me.txtCavidades.TabIndex = 7
        '
        'txtCustoSetup
        '
        Me.txtCustoSetup.Location = New System.Drawing.Point(629, 107)
        Me.txtCustoSetup.Name = "txtCustoSetup"
        Me.txtCustoSetup.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCustoSetup.Properties.Appearance.Options.UseFont = True
        Me.txtCustoSetup.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCustoSetup.Size = New System.Drawing.Size(112, 24)
        Me.txtCustoSetup.StyleController = Me.LayoutControl1
        Me.txtCustoSetup.TabIndex = 102
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.AppearanceGroup.BackColor = System.Drawing.Color.White
        Me.LayoutControlGroup1.AppearanceGroup.Options.UseBackColor = True
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lblObs, Me.lblTempoMontagem, Me.lblTempoDesmontagem, Me.lblCiclos, Me.lblTempoCiclo, Me.lblPesoMoldacao, Me.lblCavidades2, Me.LayoutControlItem22, Me.lblPesoJito, Me.lblMaoObra, Me.LayoutControlItem23, Me.LayoutControlItem1, Me.LayoutControlItem2, Me.lblCustoSetup, Me.lblId, Me.lblCodigo, Me.lblDescricao, Me.lblPesoMolde, Me.lblLayout, Me.lblRefCliente, Me.lblCliente, Me.lblCodArtigo, Me.lblFornecedor, Me.lblRefFornecedor, Me.lblCentroDatador, Me.lblMarca})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(746, 501)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'lblObs
        '
        Me.lblObs.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblObs.AppearanceItemCaption.Options.UseFont = True
        Me.lblObs.Control = Me.txtObservacoes
        Me.lblObs.Location = New System.Drawing.Point(0, 405)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblObs.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblObs.Size = New System.Drawing.Size(746, 96)
        Me.lblObs.Text = "Observações: "
        Me.lblObs.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblTempoMontagem
        '
        Me.lblTempoMontagem.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoMontagem.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoMontagem.Control = Me.txtTempoMont
        Me.lblTempoMontagem.Location = New System.Drawing.Point(373, 0)
        Me.lblTempoMontagem.Name = "lblTempoMontagem"
        Me.lblTempoMontagem.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoMontagem.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoMontagem.Size = New System.Drawing.Size(373, 34)
        Me.lblTempoMontagem.Text = "Tempo Mont. Molde/Equip. (segs): "
        Me.lblTempoMontagem.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblTempoDesmontagem
        '
        Me.lblTempoDesmontagem.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoDesmontagem.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoDesmontagem.Control = Me.txtTempoDesmont
        Me.lblTempoDesmontagem.Location = New System.Drawing.Point(373, 34)
        Me.lblTempoDesmontagem.Name = "lblTempoDesmontagem"
        Me.lblTempoDesmontagem.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoDesmontagem.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoDesmontagem.Size = New System.Drawing.Size(373, 34)
        Me.lblTempoDesmontagem.Text = "Tempo Desmont. Molde/Equip. (segs): "
        Me.lblTempoDesmontagem.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCiclos
        '
        Me.lblCiclos.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCiclos.AppearanceItemCaption.Options.UseFont = True
        Me.lblCiclos.Control = Me.txtCiclos
        Me.lblCiclos.Location = New System.Drawing.Point(0, 102)
        Me.lblCiclos.Name = "LayoutControlItem8"
        Me.lblCiclos.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCiclos.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCiclos.Size = New System.Drawing.Size(373, 34)
        Me.lblCiclos.Text = "Ciclos: "
        Me.lblCiclos.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblTempoCiclo
        '
        Me.lblTempoCiclo.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoCiclo.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoCiclo.Control = Me.txtTempoCiclo
        Me.lblTempoCiclo.Location = New System.Drawing.Point(0, 136)
        Me.lblTempoCiclo.Name = "lblTempoCiclo"
        Me.lblTempoCiclo.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoCiclo.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblTempoCiclo.Size = New System.Drawing.Size(373, 34)
        Me.lblTempoCiclo.Text = "Tempo Ciclo (segs): "
        Me.lblTempoCiclo.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblPesoMoldacao
        '
        Me.lblPesoMoldacao.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoMoldacao.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoMoldacao.Control = Me.txtPesoMoldacao
        Me.lblPesoMoldacao.Location = New System.Drawing.Point(0, 170)
        Me.lblPesoMoldacao.Name = "lblPesoMoldacao"
        Me.lblPesoMoldacao.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoMoldacao.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoMoldacao.Size = New System.Drawing.Size(373, 34)
        Me.lblPesoMoldacao.Text = "Peso de Moldação (g): "
        Me.lblPesoMoldacao.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCavidades2
        '
        Me.lblCavidades2.Control = Me.txtCavidades
        Me.lblCavidades2.Location = New System.Drawing.Point(252, 204)
        Me.lblCavidades2.MinSize = New System.Drawing.Size(54, 24)
        Me.lblCavidades2.Name = "lblCavidades2"
        Me.lblCavidades2.Size = New System.Drawing.Size(121, 34)
        Me.lblCavidades2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lblCavidades2.Text = "Cavidades: "
        Me.lblCavidades2.TextSize = New System.Drawing.Size(0, 0)
        Me.lblCavidades2.TextVisible = False
        '
        'LayoutControlItem22
        '
        Me.LayoutControlItem22.Control = Me.chkDatador
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 340)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(373, 31)
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem22.TextVisible = False
        '
        'lblPesoJito
        '
        Me.lblPesoJito.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoJito.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoJito.Control = Me.txtPesoJito
        Me.lblPesoJito.Location = New System.Drawing.Point(373, 170)
        Me.lblPesoJito.Name = "lblPesoJito"
        Me.lblPesoJito.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoJito.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoJito.Size = New System.Drawing.Size(373, 34)
        Me.lblPesoJito.Text = "Peso total do jito (g): "
        Me.lblPesoJito.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblMaoObra
        '
        Me.lblMaoObra.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMaoObra.AppearanceItemCaption.Options.UseFont = True
        Me.lblMaoObra.Control = Me.txtMaoObra
        Me.lblMaoObra.Location = New System.Drawing.Point(373, 272)
        Me.lblMaoObra.Name = "lblMaoObra"
        Me.lblMaoObra.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMaoObra.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblMaoObra.Size = New System.Drawing.Size(373, 34)
        Me.lblMaoObra.Text = "Mão Obra: "
        Me.lblMaoObra.TextSize = New System.Drawing.Size(248, 17)
        '
        'LayoutControlItem23
        '
        Me.LayoutControlItem23.Control = Me.chkBiInjecao
        Me.LayoutControlItem23.Location = New System.Drawing.Point(373, 340)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.LayoutControlItem23.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Size = New System.Drawing.Size(373, 31)
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem23.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.lblCavidades
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 204)
        Me.LayoutControlItem1.MinSize = New System.Drawing.Size(61, 17)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(252, 34)
        Me.LayoutControlItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.chkInjetorRot
        Me.LayoutControlItem2.Location = New System.Drawing.Point(373, 68)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(110, 23)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(373, 34)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'lblCustoSetup
        '
        Me.lblCustoSetup.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCustoSetup.AppearanceItemCaption.Options.UseFont = True
        Me.lblCustoSetup.Control = Me.txtCustoSetup
        Me.lblCustoSetup.Location = New System.Drawing.Point(373, 102)
        Me.lblCustoSetup.Name = "lblCustoSetup"
        Me.lblCustoSetup.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCustoSetup.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCustoSetup.Size = New System.Drawing.Size(373, 34)
        Me.lblCustoSetup.Text = "Custo do Setup: "
        Me.lblCustoSetup.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblId
        '
        Me.lblId.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.AppearanceItemCaption.Options.UseFont = True
        Me.lblId.Control = Me.txtId
        Me.lblId.Location = New System.Drawing.Point(0, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblId.Size = New System.Drawing.Size(373, 34)
        Me.lblId.Text = "ID:"
        Me.lblId.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCodigo
        '
        Me.lblCodigo.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.AppearanceItemCaption.Options.UseFont = True
        Me.lblCodigo.Control = Me.txtCodigo
        Me.lblCodigo.Location = New System.Drawing.Point(0, 34)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCodigo.Size = New System.Drawing.Size(373, 34)
        Me.lblCodigo.Text = "Código: "
        Me.lblCodigo.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblDescricao
        '
        Me.lblDescricao.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.AppearanceItemCaption.Options.UseFont = True
        Me.lblDescricao.Control = Me.txtDescricao
        Me.lblDescricao.Location = New System.Drawing.Point(0, 68)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblDescricao.Size = New System.Drawing.Size(373, 34)
        Me.lblDescricao.Text = "Descrição: "
        Me.lblDescricao.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblPesoMolde
        '
        Me.lblPesoMolde.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoMolde.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoMolde.Control = Me.txtPesoMolde
        Me.lblPesoMolde.Location = New System.Drawing.Point(373, 136)
        Me.lblPesoMolde.Name = "lblPesoMolde"
        Me.lblPesoMolde.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPesoMolde.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblPesoMolde.Size = New System.Drawing.Size(373, 34)
        Me.lblPesoMolde.Text = "Peso do Molde (kg):"
        Me.lblPesoMolde.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblLayout
        '
        Me.lblLayout.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblLayout.AppearanceItemCaption.Options.UseFont = True
        Me.lblLayout.Control = Me.txtLayout
        Me.lblLayout.Location = New System.Drawing.Point(373, 204)
        Me.lblLayout.Name = "lblLayout"
        Me.lblLayout.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblLayout.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblLayout.Size = New System.Drawing.Size(373, 34)
        Me.lblLayout.Text = "Layout:"
        Me.lblLayout.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblRefCliente
        '
        Me.lblRefCliente.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRefCliente.AppearanceItemCaption.Options.UseFont = True
        Me.lblRefCliente.Control = Me.txtRefCliente
        Me.lblRefCliente.Location = New System.Drawing.Point(373, 238)
        Me.lblRefCliente.Name = "lblRefCliente"
        Me.lblRefCliente.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRefCliente.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblRefCliente.Size = New System.Drawing.Size(373, 34)
        Me.lblRefCliente.Text = "Refª Cliente:"
        Me.lblRefCliente.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCliente
        '
        Me.lblCliente.AppearanceItemCaption.BackColor = System.Drawing.Color.White
        Me.lblCliente.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCliente.AppearanceItemCaption.Options.UseBackColor = True
        Me.lblCliente.AppearanceItemCaption.Options.UseFont = True
        Me.lblCliente.Control = Me.txtCliente
        Me.lblCliente.Location = New System.Drawing.Point(0, 238)
        Me.lblCliente.Name = "lblCliente"
        Me.lblCliente.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCliente.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCliente.Size = New System.Drawing.Size(373, 34)
        Me.lblCliente.Text = "Cliente: "
        Me.lblCliente.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCodArtigo
        '
        Me.lblCodArtigo.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodArtigo.AppearanceItemCaption.Options.UseFont = True
        Me.lblCodArtigo.Control = Me.txtArtigo
        Me.lblCodArtigo.Location = New System.Drawing.Point(0, 272)
        Me.lblCodArtigo.Name = "lblCodArtigo"
        Me.lblCodArtigo.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodArtigo.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCodArtigo.Size = New System.Drawing.Size(373, 34)
        Me.lblCodArtigo.Text = "Cód. Artigo: "
        Me.lblCodArtigo.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblFornecedor
        '
        Me.lblFornecedor.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblFornecedor.AppearanceItemCaption.Options.UseFont = True
        Me.lblFornecedor.Control = Me.txtFornecedor
        Me.lblFornecedor.Location = New System.Drawing.Point(0, 306)
        Me.lblFornecedor.Name = "lblFornecedor"
        Me.lblFornecedor.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblFornecedor.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblFornecedor.Size = New System.Drawing.Size(373, 34)
        Me.lblFornecedor.Text = "Fornecedor: "
        Me.lblFornecedor.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblRefFornecedor
        '
        Me.lblRefFornecedor.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRefFornecedor.AppearanceItemCaption.Options.UseFont = True
        Me.lblRefFornecedor.Control = Me.txtRefFornecedor
        Me.lblRefFornecedor.Location = New System.Drawing.Point(373, 306)
        Me.lblRefFornecedor.Name = "lblRefFornecedor"
        Me.lblRefFornecedor.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRefFornecedor.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblRefFornecedor.Size = New System.Drawing.Size(373, 34)
        Me.lblRefFornecedor.Text = "Ref. Fornecedor: "
        Me.lblRefFornecedor.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblCentroDatador
        '
        Me.lblCentroDatador.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCentroDatador.AppearanceItemCaption.Options.UseFont = True
        Me.lblCentroDatador.Control = Me.txtCentroDatador
        Me.lblCentroDatador.Location = New System.Drawing.Point(0, 371)
        Me.lblCentroDatador.Name = "lblCentroDatador"
        Me.lblCentroDatador.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCentroDatador.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblCentroDatador.Size = New System.Drawing.Size(373, 34)
        Me.lblCentroDatador.Text = "Centro Datador: "
        Me.lblCentroDatador.TextSize = New System.Drawing.Size(248, 17)
        '
        'lblMarca
        '
        Me.lblMarca.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMarca.AppearanceItemCaption.Options.UseFont = True
        Me.lblMarca.Control = Me.txtMarca
        Me.lblMarca.Location = New System.Drawing.Point(373, 371)
        Me.lblMarca.Name = "lblMarca"
        Me.lblMarca.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMarca.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblMarca.Size = New System.Drawing.Size(373, 34)
        Me.lblMarca.Text = "Marca: "
        Me.lblMarca.TextSize = New System.Drawing.Size(248, 17)
        '
        'gcMaosRobot
        '
        Me.gcMaosRobot.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcMaosRobot.Location = New System.Drawing.Point(8, 87)
        Me.gcMaosRobot.MainView = Me.gc_gvMaosRobot
        Me.gcMaosRobot.Name = "gcMaosRobot"
        Me.gcMaosRobot.Size = New System.Drawing.Size(731, 428)
        Me.gcMaosRobot.TabIndex = 74
        Me.gcMaosRobot.TabStop = False
        Me.gcMaosRobot.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvMaosRobot})
        '
        'gc_gvMaosRobot
        '
        Me.gc_gvMaosRobot.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvMaosRobot.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvMaosRobot.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvMaosRobot.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvMaosRobot.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvMaosRobot.GridControl = Me.gcMaosRobot
        Me.gc_gvMaosRobot.Name = "gc_gvMaosRobot"
        Me.gc_gvMaosRobot.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvMaosRobot.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvMaosRobot.OptionsBehavior.Editable = False
        Me.gc_gvMaosRobot.OptionsBehavior.ReadOnly = True
        Me.gc_gvMaosRobot.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvMaosRobot.OptionsCustomization.AllowFilter = False
        Me.gc_gvMaosRobot.OptionsCustomization.AllowGroup = False
        Me.gc_gvMaosRobot.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvMaosRobot.OptionsFind.AllowFindPanel = False
        Me.gc_gvMaosRobot.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvMaosRobot.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvMaosRobot.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvMaosRobot.OptionsView.ColumnAutoWidth = False
        Me.gc_gvMaosRobot.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvMaosRobot.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvMaosRobot.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvMaosRobot.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvMaosRobot.OptionsView.ShowGroupPanel = False
        Me.gc_gvMaosRobot.OptionsView.ShowIndicator = False
        '
        'sbAdicionar
        '
        Me.sbAdicionar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.sbAdicionar.Appearance.Options.UseFont = True
        Me.sbAdicionar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.sbAdicionar.Enabled = False
        Me.sbAdicionar.ImageOptions.Image = CType(resources.GetObject("sbAdicionar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAdicionar.Location = New System.Drawing.Point(626, 48)
        Me.sbAdicionar.Name = "sbAdicionar"
        Me.sbAdicionar.Size = New System.Drawing.Size(113, 33)
        Me.sbAdicionar.TabIndex = 19
        Me.sbAdicionar.Text = "Adicionar"
        '
        'lblMaoRobot
        '
        Me.lblMaoRobot.BackColor = System.Drawing.Color.Transparent
        Me.lblMaoRobot.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaoRobot.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblMaoRobot.Location = New System.Drawing.Point(5, 40)
        Me.lblMaoRobot.Name = "lblMaoRobot"
        Me.lblMaoRobot.Size = New System.Drawing.Size(168, 17)
        Me.lblMaoRobot.TabIndex = 76
        Me.lblMaoRobot.TabStop = True
        Me.lblMaoRobot.Text = "Mão Robot:"
        Me.lblMaoRobot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueMaosRobot
        '
        Me.glueMaosRobot.EditValue = ""
        Me.glueMaosRobot.Location = New System.Drawing.Point(8, 57)
        Me.glueMaosRobot.Name = "glueMaosRobot"
        Me.glueMaosRobot.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueMaosRobot.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueMaosRobot.Properties.Appearance.Options.UseFont = True
        Me.glueMaosRobot.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueMaosRobot.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueMaosRobot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueMaosRobot.Properties.NullText = "Selecione uma mão robot..."
        Me.glueMaosRobot.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueMaosRobot.Properties.PopupSizeable = False
        Me.glueMaosRobot.Properties.PopupView = Me.gluevMaosRobot
        Me.glueMaosRobot.Properties.ShowFooter = False
        Me.glueMaosRobot.Size = New System.Drawing.Size(224, 24)
        Me.glueMaosRobot.TabIndex = 18
        '
        'gluevMaosRobot
        '
        Me.gluevMaosRobot.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevMaosRobot.Name = "gluevMaosRobot"
        Me.gluevMaosRobot.OptionsCustomization.AllowColumnMoving = False
        Me.gluevMaosRobot.OptionsCustomization.AllowFilter = False
        Me.gluevMaosRobot.OptionsCustomization.AllowGroup = False
        Me.gluevMaosRobot.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevMaosRobot.OptionsFind.ShowCloseButton = False
        Me.gluevMaosRobot.OptionsFind.ShowFindButton = False
        Me.gluevMaosRobot.OptionsMenu.EnableColumnMenu = False
        Me.gluevMaosRobot.OptionsMenu.EnableFooterMenu = False
        Me.gluevMaosRobot.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevMaosRobot.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevMaosRobot.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevMaosRobot.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevMaosRobot.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevMaosRobot.OptionsView.ShowAutoFilterRow = True
        Me.gluevMaosRobot.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevMaosRobot.OptionsView.ShowGroupPanel = False
        Me.gluevMaosRobot.OptionsView.ShowIndicator = False
        '
        'tabPane
        '
        Me.tabPane.AllowCollapse = DevExpress.Utils.DefaultBoolean.[Default]
        Me.tabPane.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Appearance.Options.UseFont = True
        Me.tabPane.AppearanceButton.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Hovered.Options.UseFont = True
        Me.tabPane.AppearanceButton.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Normal.Options.UseFont = True
        Me.tabPane.AppearanceButton.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Pressed.Options.UseFont = True
        Me.tabPane.Controls.Add(Me.tnpGeral)
        Me.tabPane.Controls.Add(Me.tnpMaosRobot)
        Me.tabPane.Controls.Add(Me.tnpArtigos)
        Me.tabPane.Controls.Add(Me.tnpMaquinas)
        Me.tabPane.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPane.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Location = New System.Drawing.Point(0, 0)
        Me.tabPane.Name = "tabPane"
        Me.tabPane.PageProperties.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.PageProperties.AppearanceCaption.Options.UseFont = True
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpGeral, Me.tnpMaosRobot, Me.tnpArtigos, Me.tnpMaquinas})
        Me.tabPane.RegularSize = New System.Drawing.Size(750, 608)
        Me.tabPane.SelectedPage = Me.tnpGeral
        Me.tabPane.Size = New System.Drawing.Size(750, 608)
        Me.tabPane.TabIndex = 94
        Me.tabPane.Text = "TabPane1"
        '
        'tnpGeral
        '
        Me.tnpGeral.Appearance.BackColor = System.Drawing.Color.White
        Me.tnpGeral.Appearance.Options.UseBackColor = True
        Me.tnpGeral.Caption = "TabNavigationPage1"
        Me.tnpGeral.Controls.Add(Me.gbInfo)
        Me.tnpGeral.Name = "tnpGeral"
        Me.tnpGeral.PageText = "Geral"
        Me.tnpGeral.Size = New System.Drawing.Size(750, 575)
        '
        'gbInfo
        '
        Me.gbInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.Appearance.Options.UseBackColor = True
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.Appearance.Options.UseFont = True
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.LayoutControl1)
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(750, 530)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Detalhes do Molde"
        '
        'tnpMaosRobot
        '
        Me.tnpMaosRobot.Caption = "TabNavigationPage2"
        Me.tnpMaosRobot.Controls.Add(Me.gbMaosRobot)
        Me.tnpMaosRobot.Name = "tnpMaosRobot"
        Me.tnpMaosRobot.PageText = "Mãos Robot"
        Me.tnpMaosRobot.Size = New System.Drawing.Size(750, 575)
        '
        'gbMaosRobot
        '
        Me.gbMaosRobot.Appearance.BackColor = System.Drawing.Color.White
        Me.gbMaosRobot.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbMaosRobot.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbMaosRobot.Appearance.Options.UseBackColor = True
        Me.gbMaosRobot.Appearance.Options.UseBorderColor = True
        Me.gbMaosRobot.Appearance.Options.UseFont = True
        Me.gbMaosRobot.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbMaosRobot.AppearanceCaption.Options.UseFont = True
        Me.gbMaosRobot.Controls.Add(Me.sbAdicionar)
        Me.gbMaosRobot.Controls.Add(Me.lblMaoRobot)
        Me.gbMaosRobot.Controls.Add(Me.glueMaosRobot)
        Me.gbMaosRobot.Controls.Add(Me.gcMaosRobot)
        Me.gbMaosRobot.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMaosRobot.Location = New System.Drawing.Point(0, 0)
        Me.gbMaosRobot.Name = "gbMaosRobot"
        Me.gbMaosRobot.Size = New System.Drawing.Size(750, 530)
        Me.gbMaosRobot.TabIndex = 96
        Me.gbMaosRobot.Text = "Mãos Robot"
        '
        'tnpArtigos
        '
        Me.tnpArtigos.Caption = "tnpArtigos"
        Me.tnpArtigos.Controls.Add(Me.gbArtigosProduzidos)
        Me.tnpArtigos.Name = "tnpArtigos"
        Me.tnpArtigos.PageText = "Artigos Produzidos"
        Me.tnpArtigos.Size = New System.Drawing.Size(750, 575)
        '
        'gbArtigosProduzidos
        '
        Me.gbArtigosProduzidos.Appearance.BackColor = System.Drawing.Color.White
        Me.gbArtigosProduzidos.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbArtigosProduzidos.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosProduzidos.Appearance.Options.UseBackColor = True
        Me.gbArtigosProduzidos.Appearance.Options.UseBorderColor = True
        Me.gbArtigosProduzidos.Appearance.Options.UseFont = True
        Me.gbArtigosProduzidos.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosProduzidos.AppearanceCaption.Options.UseFont = True
        Me.gbArtigosProduzidos.Controls.Add(Me.gcArtigos)
        Me.gbArtigosProduzidos.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbArtigosProduzidos.Location = New System.Drawing.Point(0, 0)
        Me.gbArtigosProduzidos.Name = "gbArtigosProduzidos"
        Me.gbArtigosProduzidos.Size = New System.Drawing.Size(750, 530)
        Me.gbArtigosProduzidos.TabIndex = 0
        Me.gbArtigosProduzidos.Text = "Artigos produzidos pelo molde"
        '
        'gcArtigos
        '
        Me.gcArtigos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigos.Location = New System.Drawing.Point(2, 27)
        Me.gcArtigos.MainView = Me.gc_gvArtigos
        Me.gcArtigos.Name = "gcArtigos"
        Me.gcArtigos.Size = New System.Drawing.Size(746, 501)
        Me.gcArtigos.TabIndex = 75
        Me.gcArtigos.TabStop = False
        Me.gcArtigos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvArtigos})
        '
        'gc_gvArtigos
        '
        Me.gc_gvArtigos.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.Empty.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvArtigos.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvArtigos.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvArtigos.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvArtigos.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.Preview.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.Row.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvArtigos.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigos.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvArtigos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvArtigos.GridControl = Me.gcArtigos
        Me.gc_gvArtigos.Name = "gc_gvArtigos"
        Me.gc_gvArtigos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvArtigos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvArtigos.OptionsBehavior.Editable = False
        Me.gc_gvArtigos.OptionsBehavior.ReadOnly = True
        Me.gc_gvArtigos.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvArtigos.OptionsCustomization.AllowFilter = False
        Me.gc_gvArtigos.OptionsCustomization.AllowGroup = False
        Me.gc_gvArtigos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvArtigos.OptionsFind.AllowFindPanel = False
        Me.gc_gvArtigos.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvArtigos.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvArtigos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvArtigos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvArtigos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigos.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvArtigos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvArtigos.OptionsView.ShowGroupPanel = False
        Me.gc_gvArtigos.OptionsView.ShowIndicator = False
        '
        'tnpMaquinas
        '
        Me.tnpMaquinas.Caption = "TabNavigationPage1"
        Me.tnpMaquinas.Controls.Add(Me.gbMaquinas)
        Me.tnpMaquinas.Name = "tnpMaquinas"
        Me.tnpMaquinas.PageText = "Máquinas"
        Me.tnpMaquinas.Size = New System.Drawing.Size(750, 575)
        '
        'gbMaquinas
        '
        Me.gbMaquinas.Appearance.BackColor = System.Drawing.Color.White
        Me.gbMaquinas.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbMaquinas.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbMaquinas.Appearance.Options.UseBackColor = True
        Me.gbMaquinas.Appearance.Options.UseBorderColor = True
        Me.gbMaquinas.Appearance.Options.UseFont = True
        Me.gbMaquinas.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbMaquinas.AppearanceCaption.Options.UseFont = True
        Me.gbMaquinas.Controls.Add(Me.gcMaquinas)
        Me.gbMaquinas.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbMaquinas.Location = New System.Drawing.Point(0, 0)
        Me.gbMaquinas.Name = "gbMaquinas"
        Me.gbMaquinas.Size = New System.Drawing.Size(750, 530)
        Me.gbMaquinas.TabIndex = 2
        Me.gbMaquinas.Text = "Máquinas Permitidas"
        '
        'gcMaquinas
        '
        Me.gcMaquinas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMaquinas.Location = New System.Drawing.Point(2, 27)
        Me.gcMaquinas.MainView = Me.gc_gvMaquinas
        Me.gcMaquinas.Name = "gcMaquinas"
        Me.gcMaquinas.Size = New System.Drawing.Size(746, 501)
        Me.gcMaquinas.TabIndex = 1
        Me.gcMaquinas.TabStop = False
        Me.gcMaquinas.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvMaquinas})
        '
        'gc_gvMaquinas
        '
        Me.gc_gvMaquinas.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.Empty.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvMaquinas.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvMaquinas.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvMaquinas.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvMaquinas.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.Preview.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.Row.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvMaquinas.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvMaquinas.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvMaquinas.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvMaquinas.GridControl = Me.gcMaquinas
        Me.gc_gvMaquinas.Name = "gc_gvMaquinas"
        Me.gc_gvMaquinas.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvMaquinas.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvMaquinas.OptionsBehavior.Editable = False
        Me.gc_gvMaquinas.OptionsBehavior.ReadOnly = True
        Me.gc_gvMaquinas.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvMaquinas.OptionsCustomization.AllowFilter = False
        Me.gc_gvMaquinas.OptionsCustomization.AllowGroup = False
        Me.gc_gvMaquinas.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvMaquinas.OptionsFind.AllowFindPanel = False
        Me.gc_gvMaquinas.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvMaquinas.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvMaquinas.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvMaquinas.OptionsSelection.MultiSelect = True
        Me.gc_gvMaquinas.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvMaquinas.OptionsView.ColumnAutoWidth = False
        Me.gc_gvMaquinas.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvMaquinas.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvMaquinas.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvMaquinas.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvMaquinas.OptionsView.ShowGroupPanel = False
        Me.gc_gvMaquinas.OptionsView.ShowIndicator = False
        '
        'toast
        '
        Me.toast.ApplicationIconPath = ""
        Me.toast.ApplicationId = "a205575e-d046-4490-8476-79172531698a"
        Me.toast.ApplicationName = "CybeZo"
        Me.toast.CreateApplicationShortcut = DevExpress.Utils.DefaultBoolean.[True]
        Me.toast.Notifications.AddRange(New DevExpress.XtraBars.ToastNotifications.IToastNotificationProperties() {New DevExpress.XtraBars.ToastNotifications.ToastNotification("284c7233-b9f3-4539-bc46-bbed000288d4", Nothing, "", "", "", DevExpress.XtraBars.ToastNotifications.ToastNotificationTemplate.ImageAndText02)})
        '
        'scc
        '
        Me.scc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.scc.Location = New System.Drawing.Point(12, 47)
        Me.scc.Name = "scc"
        '
        'scc.Panel1
        '
        Me.scc.Panel1.Controls.Add(Me.sbGravar)
        Me.scc.Panel1.Controls.Add(Me.sbNovalinha)
        Me.scc.Panel1.Controls.Add(Me.tabPane)
        Me.scc.Panel1.MinSize = 608
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(1231, 608)
        Me.scc.SplitterPosition = 750
        Me.scc.TabIndex = 95
        Me.scc.Text = "SplitContainerControl1"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 569)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 128
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovalinha
        '
        Me.sbNovalinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovalinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovalinha.Appearance.Options.UseFont = True
        Me.sbNovalinha.ImageOptions.Image = CType(resources.GetObject("sbNovalinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovalinha.Location = New System.Drawing.Point(0, 569)
        Me.sbNovalinha.Name = "sbNovalinha"
        Me.sbNovalinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovalinha.TabIndex = 129
        Me.sbNovalinha.Text = "Novo"
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopRight
        Me.sbFechar.Location = New System.Drawing.Point(369, 569)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 131
        Me.sbFechar.Text = "Fechar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(0, 569)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 132
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(268, 569)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 130
        Me.sbAtualizar.Text = "Atualizar"
        '
        'SplitterItem1
        '
        Me.SplitterItem1.AllowHotTrack = True
        Me.SplitterItem1.Location = New System.Drawing.Point(36, 0)
        Me.SplitterItem1.Name = "SplitterItem1"
        Me.SplitterItem1.Size = New System.Drawing.Size(124, 100)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(80, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.OptionsTableLayoutItem.ColumnIndex = 1
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(80, 50)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(36, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(124, 100)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(24, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(136, 100)
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.txtCiclos
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(276, 24)
        Me.LayoutControlItem8.Text = "Ciclos: "
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(186, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.txtTempoCiclo
        Me.LayoutControlItem10.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(276, 24)
        Me.LayoutControlItem10.Text = "Tempo Ciclo (segs): "
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(186, 13)
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.txtPesoJito
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(553, 24)
        Me.LayoutControlItem13.Text = "Peso total do jito (g): "
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(186, 13)
        '
        'LayoutControlItem19
        '
        Me.LayoutControlItem19.Control = Me.txtMaoObra
        Me.LayoutControlItem19.Location = New System.Drawing.Point(0, 288)
        Me.LayoutControlItem19.Name = "LayoutControlItem19"
        Me.LayoutControlItem19.Size = New System.Drawing.Size(553, 24)
        Me.LayoutControlItem19.Text = "Mão Obra: "
        Me.LayoutControlItem19.TextSize = New System.Drawing.Size(186, 13)
        '
        'LayoutControlGroup4
        '
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 144)
        Me.LayoutControlGroup4.Name = "LayoutControlGroup4"
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(276, 67)
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(185, 25)
        Me.lblTitle.TabIndex = 112
        Me.lblTitle.Text = "Gestão de Moldes"
        '
        'FormMoldes
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(1250, 668)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.scc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(1000, 600)
        Me.Name = "FormMoldes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Moldes"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTempoCiclo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtMarca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCentroDatador.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefFornecedor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFornecedor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtigo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefCliente.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPesoMolde.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInjetorRot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBiInjecao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDatador.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPesoJito.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTempoDesmont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCiclos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTempoMont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPesoMoldacao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaoObra.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCavidades.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustoSetup.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblObs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTempoMontagem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTempoDesmontagem, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCiclos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblTempoCiclo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPesoMoldacao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCavidades2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPesoJito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMaoObra, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCustoSetup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblId, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCodigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDescricao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPesoMolde, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRefCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCliente, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCodArtigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblRefFornecedor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCentroDatador, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblMarca, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMaosRobot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvMaosRobot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueMaosRobot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevMaosRobot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPane.ResumeLayout(False)
        Me.tnpGeral.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.tnpMaosRobot.ResumeLayout(False)
        CType(Me.gbMaosRobot, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMaosRobot.ResumeLayout(False)
        Me.tnpArtigos.ResumeLayout(False)
        CType(Me.gbArtigosProduzidos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbArtigosProduzidos.ResumeLayout(False)
        CType(Me.gcArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpMaquinas.ResumeLayout(False)
        CType(Me.gbMaquinas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbMaquinas.ResumeLayout(False)
        CType(Me.gcMaquinas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvMaquinas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.toast, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

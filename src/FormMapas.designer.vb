Partial Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMapas))
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gcFiltros1 = New DevExpress.XtraEditors.GroupControl()
        Me.ppTreeMapas = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.tlMapas = New DevExpress.XtraTreeList.TreeList()
        Me.lcFiltros = New DevExpress.XtraLayout.LayoutControl()
        Me.ppFiltros = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.glueColunaData = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevColunaData = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dtpDataFim = New DevExpress.XtraEditors.DateEdit()
        Me.dtpDataInicio = New DevExpress.XtraEditors.DateEdit()
        Me.btnAplicarFiltros = New DevExpress.XtraEditors.SimpleButton()
        Me.lcgFiltros1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblDataInicio = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblDataFim = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblColunaData = New DevExpress.XtraLayout.LayoutControlItem()
        Me.gbFiltros = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.tabFiltros = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.tnpFiltros = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.tnpFiltrosLoading = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.chkMostrarTodos = New DevExpress.XtraEditors.CheckEdit()
        Me.gbCaminhoMapa = New DevExpress.XtraEditors.GroupControl()
        Me.ppGridMapas = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.gcMapa = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvMapa = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pnlButtons = New DevExpress.XtraEditors.PanelControl()
        Me.btnSair = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExportar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.hideContainerLeft = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.dpCriarMapa = New DevExpress.XtraBars.Docking.DockPanel()
        Me.dp_cpCriarMapa = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.ProgressPanel2 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.ProgressPanel3 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.ProgressPanel1 = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.gcPerfis = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvPerfis = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcColunasIdentificadoras = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvColunasIdentificadoras = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcFiltros = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvFiltros = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueViews = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevViews = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueFamilia = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevFamilia = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnCriar = New DevExpress.XtraEditors.SimpleButton()
        Me.txtNomeMapa = New DevExpress.XtraEditors.TextEdit()
        Me.txtIdMapa = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lblNomeMapa = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblFamilia = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblView = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblIdMapa = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tabPermissoes = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.tnpPermissoes = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tnpPermissoesLoading = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tabGridFiltros = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.tnpGridFiltros = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tnpGridFiltrosLoading = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem12 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tabColunasIdentificadoras = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.tnpColunasIdent = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.tnpColunasIdentLoading = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.GridLookUpEdit1 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblView1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.bwGridMapa = New System.ComponentModel.BackgroundWorker()
        Me.bwTreeMapas = New System.ComponentModel.BackgroundWorker()
        Me.bwGridColunasIdent = New System.ComponentModel.BackgroundWorker()
        Me.bwGridFiltros = New System.ComponentModel.BackgroundWorker()
        Me.bwGridPermissoes = New System.ComponentModel.BackgroundWorker()
        Me.bwFiltros = New System.ComponentModel.BackgroundWorker()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.bwFiltros2 = New System.ComponentModel.BackgroundWorker()
        Me.TabbedControlGroup1 = New DevExpress.XtraLayout.TabbedControlGroup()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.gcFiltros1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcFiltros1.SuspendLayout()
        CType(Me.tlMapas, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lcFiltros.SuspendLayout()
        CType(Me.glueColunaData.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevColunaData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataFim.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataFim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataInicio.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataInicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcgFiltros1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDataInicio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDataFim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblColunaData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpFiltrosLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMostrarTodos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbCaminhoMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCaminhoMapa.SuspendLayout()
        CType(Me.gcMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtons.SuspendLayout()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerLeft.SuspendLayout()
        Me.dpCriarMapa.SuspendLayout()
        Me.dp_cpCriarMapa.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.gcPerfis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvPerfis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcColunasIdentificadoras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvColunasIdentificadoras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueViews.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevViews, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueFamilia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevFamilia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNomeMapa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtIdMapa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNomeMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblFamilia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblIdMapa, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpPermissoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpPermissoesLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabGridFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpGridFiltros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpGridFiltrosLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabColunasIdentificadoras, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpColunasIdent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tnpColunasIdentLoading, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TabbedControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(23, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.SplitContainerControl2)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.chkMostrarTodos)
        Me.SplitContainerControl1.Panel1.MinSize = 250
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbCaminhoMapa)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(986, 863)
        Me.SplitContainerControl1.SplitterPosition = 292
        Me.SplitContainerControl1.TabIndex = 0
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        '
        'SplitContainerControl2.Panel1
        '
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.gcFiltros1)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        '
        'SplitContainerControl2.Panel2
        '
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.lcFiltros)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(292, 863)
        Me.SplitContainerControl2.SplitterPosition = 406
        Me.SplitContainerControl2.TabIndex = 1
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'gcFiltros1
        '
        Me.gcFiltros1.Appearance.BackColor = System.Drawing.Color.White
        Me.gcFiltros1.Appearance.Options.UseBackColor = True
        Me.gcFiltros1.Controls.Add(Me.ppTreeMapas)
        Me.gcFiltros1.Controls.Add(Me.tlMapas)
        Me.gcFiltros1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcFiltros1.Location = New System.Drawing.Point(0, 0)
        Me.gcFiltros1.LookAndFeel.SkinName = "The Bezier"
        Me.gcFiltros1.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.gcFiltros1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcFiltros1.Name = "gcFiltros1"
        Me.gcFiltros1.Size = New System.Drawing.Size(292, 406)
        Me.gcFiltros1.TabIndex = 1
        '
        'ppTreeMapas
        '
        Me.ppTreeMapas.Appearance.BackColor = System.Drawing.Color.White
        Me.ppTreeMapas.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppTreeMapas.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ppTreeMapas.Appearance.Options.UseBackColor = True
        Me.ppTreeMapas.Appearance.Options.UseFont = True
        Me.ppTreeMapas.Appearance.Options.UseForeColor = True
        Me.ppTreeMapas.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppTreeMapas.AppearanceCaption.Options.UseFont = True
        Me.ppTreeMapas.AppearanceDescription.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppTreeMapas.AppearanceDescription.Options.UseFont = True
        Me.ppTreeMapas.BarAnimationElementThickness = 2
        Me.ppTreeMapas.Caption = "A carregar mapas..."
        Me.ppTreeMapas.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ppTreeMapas.Description = "Por favor, aguarde"
        Me.ppTreeMapas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppTreeMapas.Location = New System.Drawing.Point(3, 18)
        Me.ppTreeMapas.Name = "ppTreeMapas"
        Me.ppTreeMapas.Size = New System.Drawing.Size(286, 385)
        Me.ppTreeMapas.TabIndex = 5
        Me.ppTreeMapas.Text = "ProgressPanel1"
        Me.ppTreeMapas.Visible = False
        Me.ppTreeMapas.WaitAnimationType = DevExpress.Utils.Animation.WaitingAnimatorType.Bars
        '
        'tlMapas
        '
        Me.tlMapas.Appearance.BandPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.BandPanel.Options.UseFont = True
        Me.tlMapas.Appearance.Caption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.Caption.Options.UseFont = True
        Me.tlMapas.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.tlMapas.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.Empty.Options.UseFont = True
        Me.tlMapas.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.EvenRow.Options.UseFont = True
        Me.tlMapas.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.FilterPanel.Options.UseFont = True
        Me.tlMapas.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.FixedLine.Options.UseFont = True
        Me.tlMapas.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.FocusedCell.Options.UseFont = True
        Me.tlMapas.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.FocusedRow.Options.UseFont = True
        Me.tlMapas.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.FooterPanel.Options.UseFont = True
        Me.tlMapas.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.GroupButton.Options.UseFont = True
        Me.tlMapas.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.GroupFooter.Options.UseFont = True
        Me.tlMapas.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.HeaderPanel.Options.UseFont = True
        Me.tlMapas.Appearance.HeaderPanelBackground.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.HeaderPanelBackground.Options.UseFont = True
        Me.tlMapas.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.HideSelectionRow.Options.UseFont = True
        Me.tlMapas.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.HorzLine.Options.UseFont = True
        Me.tlMapas.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.OddRow.Options.UseFont = True
        Me.tlMapas.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.Preview.Options.UseFont = True
        Me.tlMapas.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.Row.Options.UseFont = True
        Me.tlMapas.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.SelectedRow.Options.UseFont = True
        Me.tlMapas.Appearance.Separator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.Separator.Options.UseFont = True
        Me.tlMapas.Appearance.TreeLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.TreeLine.Options.UseFont = True
        Me.tlMapas.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Appearance.VertLine.Options.UseFont = True
        Me.tlMapas.AppearancePrint.BandPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.BandPanel.Options.UseFont = True
        Me.tlMapas.AppearancePrint.Caption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.Caption.Options.UseFont = True
        Me.tlMapas.AppearancePrint.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.EvenRow.Options.UseFont = True
        Me.tlMapas.AppearancePrint.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.FooterPanel.Options.UseFont = True
        Me.tlMapas.AppearancePrint.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.GroupFooter.Options.UseFont = True
        Me.tlMapas.AppearancePrint.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.HeaderPanel.Options.UseFont = True
        Me.tlMapas.AppearancePrint.Lines.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.Lines.Options.UseFont = True
        Me.tlMapas.AppearancePrint.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.OddRow.Options.UseFont = True
        Me.tlMapas.AppearancePrint.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.Preview.Options.UseFont = True
        Me.tlMapas.AppearancePrint.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.AppearancePrint.Row.Options.UseFont = True
        Me.tlMapas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlMapas.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tlMapas.Location = New System.Drawing.Point(3, 18)
        Me.tlMapas.MinWidth = 19
        Me.tlMapas.Name = "tlMapas"
        Me.tlMapas.OptionsBehavior.Editable = False
        Me.tlMapas.OptionsBehavior.PopulateServiceColumns = True
        Me.tlMapas.OptionsSelection.SelectNodesOnRightClick = True
        Me.tlMapas.OptionsView.EnableAppearanceEvenRow = True
        Me.tlMapas.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.tlMapas.OptionsView.ShowColumns = False
        Me.tlMapas.OptionsView.ShowIndicator = False
        Me.tlMapas.Size = New System.Drawing.Size(286, 385)
        Me.tlMapas.TabIndex = 1
        Me.tlMapas.TreeLevelWidth = 15
        '
        'lcFiltros
        '
        Me.lcFiltros.Controls.Add(Me.ppFiltros)
        Me.lcFiltros.Controls.Add(Me.glueColunaData)
        Me.lcFiltros.Controls.Add(Me.dtpDataFim)
        Me.lcFiltros.Controls.Add(Me.dtpDataInicio)
        Me.lcFiltros.Controls.Add(Me.btnAplicarFiltros)
        Me.lcFiltros.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lcFiltros.Location = New System.Drawing.Point(0, 0)
        Me.lcFiltros.Name = "lcFiltros"
        Me.lcFiltros.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(185, 161, 1485, 772)
        Me.lcFiltros.OptionsView.UseDefaultDragAndDropRendering = False
        Me.lcFiltros.Root = Me.lcgFiltros1
        Me.lcFiltros.Size = New System.Drawing.Size(292, 445)
        Me.lcFiltros.TabIndex = 0
        Me.lcFiltros.Text = "LayoutControl2"
        '
        'ppFiltros
        '
        Me.ppFiltros.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.ppFiltros.Appearance.Options.UseBackColor = True
        Me.ppFiltros.BarAnimationElementThickness = 2
        Me.ppFiltros.Caption = "A carregar filtros..."
        Me.ppFiltros.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ppFiltros.Description = "Por favor, aguarde"
        Me.ppFiltros.Location = New System.Drawing.Point(18, 109)
        Me.ppFiltros.Name = "ppFiltros"
        Me.ppFiltros.Size = New System.Drawing.Size(256, 278)
        Me.ppFiltros.StyleController = Me.lcFiltros
        Me.ppFiltros.TabIndex = 6
        Me.ppFiltros.Text = "ProgressPanel1"
        '
        'glueColunaData
        '
        Me.glueColunaData.Location = New System.Drawing.Point(104, 12)
        Me.glueColunaData.Name = "glueColunaData"
        Me.glueColunaData.Properties.ActionButtonIndex = 1
        Me.glueColunaData.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueColunaData.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueColunaData.Properties.NullText = ""
        Me.glueColunaData.Properties.PopupView = Me.gluevColunaData
        Me.glueColunaData.Properties.ShowFooter = False
        Me.glueColunaData.Size = New System.Drawing.Size(176, 20)
        Me.glueColunaData.StyleController = Me.lcFiltros
        Me.glueColunaData.TabIndex = 7
        '
        'gluevColunaData
        '
        Me.gluevColunaData.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gluevColunaData.Name = "gluevColunaData"
        Me.gluevColunaData.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevColunaData.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevColunaData.OptionsView.ShowAutoFilterRow = True
        Me.gluevColunaData.OptionsView.ShowGroupPanel = False
        Me.gluevColunaData.OptionsView.ShowIndicator = False
        '
        'dtpDataFim
        '
        Me.dtpDataFim.EditValue = Nothing
        Me.dtpDataFim.Location = New System.Drawing.Point(104, 60)
        Me.dtpDataFim.Name = "dtpDataFim"
        Me.dtpDataFim.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.dtpDataFim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpDataFim.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpDataFim.Size = New System.Drawing.Size(176, 20)
        Me.dtpDataFim.StyleController = Me.lcFiltros
        Me.dtpDataFim.TabIndex = 6
        '
        'dtpDataInicio
        '
        Me.dtpDataInicio.EditValue = Nothing
        Me.dtpDataInicio.Location = New System.Drawing.Point(104, 36)
        Me.dtpDataInicio.Name = "dtpDataInicio"
        Me.dtpDataInicio.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.dtpDataInicio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpDataInicio.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.dtpDataInicio.Size = New System.Drawing.Size(176, 20)
        Me.dtpDataInicio.StyleController = Me.lcFiltros
        Me.dtpDataInicio.TabIndex = 5
        '
        'btnAplicarFiltros
        '
        Me.btnAplicarFiltros.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnAplicarFiltros.Appearance.Options.UseFont = True
        Me.btnAplicarFiltros.ImageOptions.Image = CType(resources.GetObject("btnAplicarFiltros.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAplicarFiltros.Location = New System.Drawing.Point(12, 397)
        Me.btnAplicarFiltros.Name = "btnAplicarFiltros"
        Me.btnAplicarFiltros.Size = New System.Drawing.Size(268, 36)
        Me.btnAplicarFiltros.StyleController = Me.lcFiltros
        Me.btnAplicarFiltros.TabIndex = 4
        Me.btnAplicarFiltros.Text = "Aplicar Filtros"
        '
        'lcgFiltros1
        '
        Me.lcgFiltros1.DefaultLayoutType = DevExpress.XtraLayout.Utils.LayoutType.Horizontal
        Me.lcgFiltros1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgFiltros1.GroupBordersVisible = False
        Me.lcgFiltros1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem5, Me.lblDataInicio, Me.lblDataFim, Me.lblColunaData, Me.gbFiltros})
        Me.lcgFiltros1.MoveFocusDirection = DevExpress.XtraLayout.MoveFocusDirectionGroup.UseParentOptions
        Me.lcgFiltros1.Name = "lcgFiltros1"
        Me.lcgFiltros1.Size = New System.Drawing.Size(292, 445)
        Me.lcgFiltros1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.btnAplicarFiltros
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 385)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(272, 40)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'lblDataInicio
        '
        Me.lblDataInicio.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDataInicio.AppearanceItemCaption.Options.UseFont = True
        Me.lblDataInicio.Control = Me.dtpDataInicio
        Me.lblDataInicio.Location = New System.Drawing.Point(0, 24)
        Me.lblDataInicio.Name = "lblDataInicio"
        Me.lblDataInicio.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDataInicio.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblDataInicio.Size = New System.Drawing.Size(272, 24)
        Me.lblDataInicio.Text = "De:"
        Me.lblDataInicio.TextSize = New System.Drawing.Size(89, 17)
        '
        'lblDataFim
        '
        Me.lblDataFim.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDataFim.AppearanceItemCaption.Options.UseFont = True
        Me.lblDataFim.Control = Me.dtpDataFim
        Me.lblDataFim.Location = New System.Drawing.Point(0, 48)
        Me.lblDataFim.Name = "lblDataFim"
        Me.lblDataFim.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDataFim.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblDataFim.Size = New System.Drawing.Size(272, 24)
        Me.lblDataFim.Text = "Até:"
        Me.lblDataFim.TextSize = New System.Drawing.Size(89, 17)
        '
        'lblColunaData
        '
        Me.lblColunaData.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblColunaData.AppearanceItemCaption.Options.UseFont = True
        Me.lblColunaData.Control = Me.glueColunaData
        Me.lblColunaData.Location = New System.Drawing.Point(0, 0)
        Me.lblColunaData.Name = "lblColunaData"
        Me.lblColunaData.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblColunaData.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblColunaData.Size = New System.Drawing.Size(272, 24)
        Me.lblColunaData.Text = "Coluna Data:"
        Me.lblColunaData.TextSize = New System.Drawing.Size(89, 17)
        '
        'gbFiltros
        '
        Me.gbFiltros.AppearanceGroup.BackColor = System.Drawing.Color.White
        Me.gbFiltros.AppearanceGroup.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceGroup.Options.UseBackColor = True
        Me.gbFiltros.AppearanceGroup.Options.UseFont = True
        Me.gbFiltros.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceItemCaption.Options.UseFont = True
        Me.gbFiltros.AppearanceTabPage.Header.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceTabPage.Header.Options.UseFont = True
        Me.gbFiltros.AppearanceTabPage.HeaderActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceTabPage.HeaderActive.Options.UseFont = True
        Me.gbFiltros.AppearanceTabPage.HeaderDisabled.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceTabPage.HeaderDisabled.Options.UseFont = True
        Me.gbFiltros.AppearanceTabPage.HeaderHotTracked.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceTabPage.HeaderHotTracked.Options.UseFont = True
        Me.gbFiltros.AppearanceTabPage.PageClient.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.AppearanceTabPage.PageClient.Options.UseFont = True
        Me.gbFiltros.GroupStyle = DevExpress.Utils.GroupStyle.Title
        Me.gbFiltros.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tabFiltros})
        Me.gbFiltros.Location = New System.Drawing.Point(0, 72)
        Me.gbFiltros.Name = "gbFiltros"
        Me.gbFiltros.OptionsPrint.AppearanceGroupCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.OptionsPrint.AppearanceGroupCaption.Options.UseFont = True
        Me.gbFiltros.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFiltros.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.gbFiltros.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.gbFiltros.Size = New System.Drawing.Size(272, 313)
        Me.gbFiltros.Text = "Filtros"
        '
        'tabFiltros
        '
        Me.tabFiltros.Location = New System.Drawing.Point(0, 0)
        Me.tabFiltros.Name = "tabFiltros"
        Me.tabFiltros.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.tabFiltros.SelectedTabPage = Me.tnpFiltros
        Me.tabFiltros.SelectedTabPageIndex = 0
        Me.tabFiltros.ShowTabHeader = DevExpress.Utils.DefaultBoolean.[False]
        Me.tabFiltros.Size = New System.Drawing.Size(266, 288)
        Me.tabFiltros.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tnpFiltros, Me.tnpFiltrosLoading})
        '
        'tnpFiltros
        '
        Me.tnpFiltros.AppearanceGroup.BackColor = System.Drawing.Color.White
        Me.tnpFiltros.AppearanceGroup.Options.UseBackColor = True
        Me.tnpFiltros.Location = New System.Drawing.Point(0, 0)
        Me.tnpFiltros.Name = "tnpFiltros"
        Me.tnpFiltros.Size = New System.Drawing.Size(260, 282)
        Me.tnpFiltros.Text = "Filtros"
        '
        'tnpFiltrosLoading
        '
        Me.tnpFiltrosLoading.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem7})
        Me.tnpFiltrosLoading.Location = New System.Drawing.Point(0, 0)
        Me.tnpFiltrosLoading.Name = "tnpFiltrosLoading"
        Me.tnpFiltrosLoading.Size = New System.Drawing.Size(260, 282)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.ppFiltros
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.MinSize = New System.Drawing.Size(63, 23)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(260, 282)
        Me.LayoutControlItem7.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'chkMostrarTodos
        '
        Me.chkMostrarTodos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkMostrarTodos.Location = New System.Drawing.Point(8, 838)
        Me.chkMostrarTodos.Name = "chkMostrarTodos"
        Me.chkMostrarTodos.Properties.Caption = "Mostrar vistas de todos os utilizadores"
        Me.chkMostrarTodos.Size = New System.Drawing.Size(283, 19)
        Me.chkMostrarTodos.TabIndex = 2
        '
        'gbCaminhoMapa
        '
        Me.gbCaminhoMapa.Appearance.BackColor = System.Drawing.Color.White
        Me.gbCaminhoMapa.Appearance.Options.UseBackColor = True
        Me.gbCaminhoMapa.Controls.Add(Me.ppGridMapas)
        Me.gbCaminhoMapa.Controls.Add(Me.gcMapa)
        Me.gbCaminhoMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbCaminhoMapa.Location = New System.Drawing.Point(0, 0)
        Me.gbCaminhoMapa.LookAndFeel.SkinName = "The Bezier"
        Me.gbCaminhoMapa.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.gbCaminhoMapa.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbCaminhoMapa.Name = "gbCaminhoMapa"
        Me.gbCaminhoMapa.Size = New System.Drawing.Size(682, 863)
        Me.gbCaminhoMapa.TabIndex = 1
        '
        'ppGridMapas
        '
        Me.ppGridMapas.Appearance.BackColor = System.Drawing.Color.White
        Me.ppGridMapas.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppGridMapas.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ppGridMapas.Appearance.Options.UseBackColor = True
        Me.ppGridMapas.Appearance.Options.UseFont = True
        Me.ppGridMapas.Appearance.Options.UseForeColor = True
        Me.ppGridMapas.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppGridMapas.AppearanceCaption.Options.UseFont = True
        Me.ppGridMapas.AppearanceDescription.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.ppGridMapas.AppearanceDescription.Options.UseFont = True
        Me.ppGridMapas.BarAnimationElementThickness = 2
        Me.ppGridMapas.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.ppGridMapas.Caption = "A carregar mapa..."
        Me.ppGridMapas.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ppGridMapas.Description = "Por favor, aguarde"
        Me.ppGridMapas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppGridMapas.Location = New System.Drawing.Point(3, 18)
        Me.ppGridMapas.Name = "ppGridMapas"
        Me.ppGridMapas.Size = New System.Drawing.Size(676, 842)
        Me.ppGridMapas.TabIndex = 4
        Me.ppGridMapas.Text = "Century Gothic; 9,75pt"
        Me.ppGridMapas.Visible = False
        Me.ppGridMapas.WaitAnimationType = DevExpress.Utils.Animation.WaitingAnimatorType.Bars
        '
        'gcMapa
        '
        Me.gcMapa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMapa.Location = New System.Drawing.Point(3, 18)
        Me.gcMapa.MainView = Me.gc_gvMapa
        Me.gcMapa.Name = "gcMapa"
        Me.gcMapa.Size = New System.Drawing.Size(676, 842)
        Me.gcMapa.TabIndex = 0
        Me.gcMapa.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvMapa})
        '
        'gc_gvMapa
        '
        Me.gc_gvMapa.DetailHeight = 404
        Me.gc_gvMapa.GridControl = Me.gcMapa
        Me.gc_gvMapa.Name = "gc_gvMapa"
        Me.gc_gvMapa.OptionsBehavior.Editable = False
        Me.gc_gvMapa.OptionsLayout.Columns.StoreAllOptions = True
        Me.gc_gvMapa.OptionsLayout.Columns.StoreAppearance = True
        Me.gc_gvMapa.OptionsLayout.StoreAllOptions = True
        Me.gc_gvMapa.OptionsLayout.StoreAppearance = True
        Me.gc_gvMapa.OptionsMenu.ShowAddNewSummaryItem = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvMapa.OptionsMenu.ShowGroupSummaryEditorItem = True
        Me.gc_gvMapa.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvMapa.OptionsView.ColumnAutoWidth = False
        Me.gc_gvMapa.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvMapa.OptionsView.ShowIndicator = False
        '
        'pnlButtons
        '
        Me.pnlButtons.Appearance.BackColor = System.Drawing.Color.White
        Me.pnlButtons.Appearance.BackColor2 = System.Drawing.Color.White
        Me.pnlButtons.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.pnlButtons.Appearance.Options.UseBackColor = True
        Me.pnlButtons.Appearance.Options.UseFont = True
        Me.pnlButtons.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlButtons.Controls.Add(Me.btnSair)
        Me.pnlButtons.Controls.Add(Me.btnGravar)
        Me.pnlButtons.Controls.Add(Me.btnExportar)
        Me.pnlButtons.Controls.Add(Me.btnAtualizar)
        Me.pnlButtons.Dock = System.Windows.Forms.DockStyle.Right
        Me.pnlButtons.Location = New System.Drawing.Point(1009, 0)
        Me.pnlButtons.LookAndFeel.SkinName = "The Bezier"
        Me.pnlButtons.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.pnlButtons.LookAndFeel.UseDefaultLookAndFeel = False
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(121, 863)
        Me.pnlButtons.TabIndex = 2
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnSair.Appearance.Options.UseFont = True
        Me.btnSair.ImageOptions.Image = CType(resources.GetObject("btnSair.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSair.Location = New System.Drawing.Point(7, 815)
        Me.btnSair.LookAndFeel.SkinName = "The Bezier"
        Me.btnSair.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSair.Margin = New System.Windows.Forms.Padding(2)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(108, 38)
        Me.btnSair.TabIndex = 106
        Me.btnSair.Text = "Sair"
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnGravar.Appearance.Options.UseFont = True
        Me.btnGravar.ImageOptions.Image = CType(resources.GetObject("btnGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGravar.Location = New System.Drawing.Point(7, 97)
        Me.btnGravar.LookAndFeel.SkinName = "The Bezier"
        Me.btnGravar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnGravar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(108, 38)
        Me.btnGravar.TabIndex = 105
        Me.btnGravar.Text = "Gravar"
        '
        'btnExportar
        '
        Me.btnExportar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExportar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnExportar.Appearance.Options.UseFont = True
        Me.btnExportar.ImageOptions.Image = CType(resources.GetObject("btnExportar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExportar.Location = New System.Drawing.Point(7, 54)
        Me.btnExportar.LookAndFeel.SkinName = "The Bezier"
        Me.btnExportar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnExportar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(108, 38)
        Me.btnExportar.TabIndex = 104
        Me.btnExportar.Text = "Exportar"
        '
        'btnAtualizar
        '
        Me.btnAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnAtualizar.Appearance.Options.UseFont = True
        Me.btnAtualizar.ImageOptions.Image = CType(resources.GetObject("btnAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAtualizar.Location = New System.Drawing.Point(7, 10)
        Me.btnAtualizar.LookAndFeel.SkinName = "The Bezier"
        Me.btnAtualizar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAtualizar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnAtualizar.Name = "btnAtualizar"
        Me.btnAtualizar.Size = New System.Drawing.Size(108, 38)
        Me.btnAtualizar.TabIndex = 103
        Me.btnAtualizar.Text = "Atualizar"
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerLeft})
        Me.DockManager1.Form = Me
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'hideContainerLeft
        '
        Me.hideContainerLeft.BackColor = System.Drawing.Color.White
        Me.hideContainerLeft.Controls.Add(Me.dpCriarMapa)
        Me.hideContainerLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.hideContainerLeft.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.hideContainerLeft.Location = New System.Drawing.Point(0, 0)
        Me.hideContainerLeft.Margin = New System.Windows.Forms.Padding(2)
        Me.hideContainerLeft.Name = "hideContainerLeft"
        Me.hideContainerLeft.Size = New System.Drawing.Size(23, 863)
        '
        'dpCriarMapa
        '
        Me.dpCriarMapa.Appearance.BackColor = System.Drawing.Color.White
        Me.dpCriarMapa.Appearance.Options.UseBackColor = True
        Me.dpCriarMapa.Controls.Add(Me.dp_cpCriarMapa)
        Me.dpCriarMapa.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.dpCriarMapa.ID = New System.Guid("150ff936-a7c2-4b15-bdb3-17a98038fae4")
        Me.dpCriarMapa.Location = New System.Drawing.Point(0, 0)
        Me.dpCriarMapa.Name = "dpCriarMapa"
        Me.dpCriarMapa.Options.AllowDockFill = False
        Me.dpCriarMapa.Options.ShowCloseButton = False
        Me.dpCriarMapa.OriginalSize = New System.Drawing.Size(514, 200)
        Me.dpCriarMapa.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.dpCriarMapa.SavedIndex = 0
        Me.dpCriarMapa.SavedSizeFactor = 1.0R
        Me.dpCriarMapa.Size = New System.Drawing.Size(514, 863)
        Me.dpCriarMapa.Text = "Novo Mapa"
        Me.dpCriarMapa.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'dp_cpCriarMapa
        '
        Me.dp_cpCriarMapa.Controls.Add(Me.LayoutControl1)
        Me.dp_cpCriarMapa.Location = New System.Drawing.Point(4, 38)
        Me.dp_cpCriarMapa.Name = "dp_cpCriarMapa"
        Me.dp_cpCriarMapa.Size = New System.Drawing.Size(505, 821)
        Me.dp_cpCriarMapa.TabIndex = 0
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.ProgressPanel2)
        Me.LayoutControl1.Controls.Add(Me.ProgressPanel3)
        Me.LayoutControl1.Controls.Add(Me.ProgressPanel1)
        Me.LayoutControl1.Controls.Add(Me.gcPerfis)
        Me.LayoutControl1.Controls.Add(Me.gcColunasIdentificadoras)
        Me.LayoutControl1.Controls.Add(Me.gcFiltros)
        Me.LayoutControl1.Controls.Add(Me.glueViews)
        Me.LayoutControl1.Controls.Add(Me.glueFamilia)
        Me.LayoutControl1.Controls.Add(Me.btnCriar)
        Me.LayoutControl1.Controls.Add(Me.txtNomeMapa)
        Me.LayoutControl1.Controls.Add(Me.txtIdMapa)
        Me.LayoutControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LayoutControl1.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.LayoutControl1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(464, 364, 650, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(505, 821)
        Me.LayoutControl1.TabIndex = 0
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'ProgressPanel2
        '
        Me.ProgressPanel2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressPanel2.Appearance.BackColor = System.Drawing.Color.White
        Me.ProgressPanel2.Appearance.Options.UseBackColor = True
        Me.ProgressPanel2.BarAnimationElementThickness = 2
        Me.ProgressPanel2.Caption = "A carregar colunas identificadoras..."
        Me.ProgressPanel2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProgressPanel2.Description = "Por favor, aguarde"
        Me.ProgressPanel2.Location = New System.Drawing.Point(15, 154)
        Me.ProgressPanel2.Name = "ProgressPanel2"
        Me.ProgressPanel2.Size = New System.Drawing.Size(458, 200)
        Me.ProgressPanel2.StyleController = Me.LayoutControl1
        Me.ProgressPanel2.TabIndex = 5
        Me.ProgressPanel2.Text = "ProgressPanel1"
        '
        'ProgressPanel3
        '
        Me.ProgressPanel3.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressPanel3.Appearance.BackColor = System.Drawing.Color.White
        Me.ProgressPanel3.Appearance.Options.UseBackColor = True
        Me.ProgressPanel3.BarAnimationElementThickness = 2
        Me.ProgressPanel3.Caption = "A carregar filtros..."
        Me.ProgressPanel3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProgressPanel3.Description = "Por favor, aguarde"
        Me.ProgressPanel3.Location = New System.Drawing.Point(15, 391)
        Me.ProgressPanel3.Name = "ProgressPanel3"
        Me.ProgressPanel3.Size = New System.Drawing.Size(458, 200)
        Me.ProgressPanel3.StyleController = Me.LayoutControl1
        Me.ProgressPanel3.TabIndex = 5
        Me.ProgressPanel3.Text = "ProgressPanel1"
        '
        'ProgressPanel1
        '
        Me.ProgressPanel1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressPanel1.Appearance.BackColor = System.Drawing.Color.White
        Me.ProgressPanel1.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ProgressPanel1.Appearance.Options.UseBackColor = True
        Me.ProgressPanel1.Appearance.Options.UseForeColor = True
        Me.ProgressPanel1.BarAnimationElementThickness = 2
        Me.ProgressPanel1.Caption = "A carregar permissões..."
        Me.ProgressPanel1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProgressPanel1.Description = "Por favor, aguarde"
        Me.ProgressPanel1.Location = New System.Drawing.Point(15, 628)
        Me.ProgressPanel1.Name = "ProgressPanel1"
        Me.ProgressPanel1.Size = New System.Drawing.Size(458, 200)
        Me.ProgressPanel1.StyleController = Me.LayoutControl1
        Me.ProgressPanel1.TabIndex = 5
        Me.ProgressPanel1.Text = "ProgressPanel1"
        Me.ProgressPanel1.WaitAnimationType = DevExpress.Utils.Animation.WaitingAnimatorType.Bars
        '
        'gcPerfis
        '
        Me.gcPerfis.Location = New System.Drawing.Point(15, 628)
        Me.gcPerfis.MainView = Me.gc_gvPerfis
        Me.gcPerfis.MinimumSize = New System.Drawing.Size(271, 200)
        Me.gcPerfis.Name = "gcPerfis"
        Me.gcPerfis.Size = New System.Drawing.Size(458, 200)
        Me.gcPerfis.TabIndex = 17
        Me.gcPerfis.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvPerfis})
        '
        'gc_gvPerfis
        '
        Me.gc_gvPerfis.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.Empty.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.Preview.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.Row.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvPerfis.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvPerfis.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvPerfis.GridControl = Me.gcPerfis
        Me.gc_gvPerfis.Name = "gc_gvPerfis"
        Me.gc_gvPerfis.OptionsBehavior.Editable = False
        Me.gc_gvPerfis.OptionsSelection.CheckBoxSelectorColumnWidth = 25
        Me.gc_gvPerfis.OptionsSelection.MultiSelect = True
        Me.gc_gvPerfis.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvPerfis.OptionsView.ColumnAutoWidth = False
        Me.gc_gvPerfis.OptionsView.ShowGroupPanel = False
        Me.gc_gvPerfis.OptionsView.ShowIndicator = False
        '
        'gcColunasIdentificadoras
        '
        Me.gcColunasIdentificadoras.Location = New System.Drawing.Point(15, 154)
        Me.gcColunasIdentificadoras.MainView = Me.gc_gvColunasIdentificadoras
        Me.gcColunasIdentificadoras.MinimumSize = New System.Drawing.Size(271, 200)
        Me.gcColunasIdentificadoras.Name = "gcColunasIdentificadoras"
        Me.gcColunasIdentificadoras.Size = New System.Drawing.Size(458, 200)
        Me.gcColunasIdentificadoras.TabIndex = 15
        Me.gcColunasIdentificadoras.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvColunasIdentificadoras})
        '
        'gc_gvColunasIdentificadoras
        '
        Me.gc_gvColunasIdentificadoras.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.Empty.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.Preview.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.Row.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvColunasIdentificadoras.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvColunasIdentificadoras.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvColunasIdentificadoras.GridControl = Me.gcColunasIdentificadoras
        Me.gc_gvColunasIdentificadoras.Name = "gc_gvColunasIdentificadoras"
        Me.gc_gvColunasIdentificadoras.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditFormInplaceHideCurrentRow
        Me.gc_gvColunasIdentificadoras.OptionsView.ColumnAutoWidth = False
        Me.gc_gvColunasIdentificadoras.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvColunasIdentificadoras.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Top
        Me.gc_gvColunasIdentificadoras.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvColunasIdentificadoras.OptionsView.ShowGroupPanel = False
        Me.gc_gvColunasIdentificadoras.OptionsView.ShowIndicator = False
        '
        'gcFiltros
        '
        Me.gcFiltros.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gcFiltros.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.gcFiltros.Location = New System.Drawing.Point(15, 391)
        Me.gcFiltros.MainView = Me.gc_gvFiltros
        Me.gcFiltros.MinimumSize = New System.Drawing.Size(271, 200)
        Me.gcFiltros.Name = "gcFiltros"
        Me.gcFiltros.Size = New System.Drawing.Size(458, 200)
        Me.gcFiltros.TabIndex = 14
        Me.gcFiltros.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvFiltros})
        '
        'gc_gvFiltros
        '
        Me.gc_gvFiltros.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.Empty.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.Preview.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.Row.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvFiltros.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvFiltros.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvFiltros.GridControl = Me.gcFiltros
        Me.gc_gvFiltros.Name = "gc_gvFiltros"
        Me.gc_gvFiltros.OptionsSelection.CheckBoxSelectorColumnWidth = 25
        Me.gc_gvFiltros.OptionsSelection.MultiSelect = True
        Me.gc_gvFiltros.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvFiltros.OptionsView.ColumnAutoWidth = False
        Me.gc_gvFiltros.OptionsView.ShowGroupPanel = False
        Me.gc_gvFiltros.OptionsView.ShowIndicator = False
        '
        'glueViews
        '
        Me.glueViews.Location = New System.Drawing.Point(127, 96)
        Me.glueViews.Name = "glueViews"
        Me.glueViews.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueViews.Properties.Appearance.Options.UseFont = True
        Me.glueViews.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueViews.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueViews.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueViews.Properties.NullText = "Selecione uma view..."
        Me.glueViews.Properties.PopupView = Me.gluevViews
        Me.glueViews.Properties.ShowFooter = False
        Me.glueViews.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.glueViews.Size = New System.Drawing.Size(349, 24)
        Me.glueViews.StyleController = Me.LayoutControl1
        Me.glueViews.TabIndex = 9
        '
        'gluevViews
        '
        Me.gluevViews.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gluevViews.Name = "gluevViews"
        Me.gluevViews.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevViews.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevViews.OptionsView.ShowAutoFilterRow = True
        Me.gluevViews.OptionsView.ShowGroupPanel = False
        Me.gluevViews.OptionsView.ShowIndicator = False
        '
        'glueFamilia
        '
        Me.glueFamilia.Location = New System.Drawing.Point(127, 12)
        Me.glueFamilia.Name = "glueFamilia"
        Me.glueFamilia.Properties.AcceptEditorTextAsNewValue = DevExpress.Utils.DefaultBoolean.[True]
        Me.glueFamilia.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueFamilia.Properties.Appearance.Options.UseFont = True
        Me.glueFamilia.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueFamilia.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueFamilia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueFamilia.Properties.NullText = "Selecione uma família..."
        Me.glueFamilia.Properties.PopupView = Me.gluevFamilia
        Me.glueFamilia.Properties.ShowFooter = False
        Me.glueFamilia.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.glueFamilia.Size = New System.Drawing.Size(349, 24)
        Me.glueFamilia.StyleController = Me.LayoutControl1
        Me.glueFamilia.TabIndex = 8
        '
        'gluevFamilia
        '
        Me.gluevFamilia.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.gluevFamilia.Name = "gluevFamilia"
        Me.gluevFamilia.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevFamilia.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevFamilia.OptionsView.ShowAutoFilterRow = True
        Me.gluevFamilia.OptionsView.ShowGroupPanel = False
        Me.gluevFamilia.OptionsView.ShowIndicator = False
        '
        'btnCriar
        '
        Me.btnCriar.ImageOptions.Image = CType(resources.GetObject("btnCriar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCriar.Location = New System.Drawing.Point(12, 835)
        Me.btnCriar.Name = "btnCriar"
        Me.btnCriar.Size = New System.Drawing.Size(464, 36)
        Me.btnCriar.StyleController = Me.LayoutControl1
        Me.btnCriar.TabIndex = 7
        Me.btnCriar.Text = "Criar"
        '
        'txtNomeMapa
        '
        Me.txtNomeMapa.Location = New System.Drawing.Point(127, 68)
        Me.txtNomeMapa.Name = "txtNomeMapa"
        Me.txtNomeMapa.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtNomeMapa.Properties.Appearance.Options.UseFont = True
        Me.txtNomeMapa.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtNomeMapa.Size = New System.Drawing.Size(349, 24)
        Me.txtNomeMapa.StyleController = Me.LayoutControl1
        Me.txtNomeMapa.TabIndex = 4
        '
        'txtIdMapa
        '
        Me.txtIdMapa.Enabled = False
        Me.txtIdMapa.Location = New System.Drawing.Point(127, 40)
        Me.txtIdMapa.Name = "txtIdMapa"
        Me.txtIdMapa.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtIdMapa.Properties.Appearance.Options.UseFont = True
        Me.txtIdMapa.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtIdMapa.Size = New System.Drawing.Size(349, 24)
        Me.txtIdMapa.StyleController = Me.LayoutControl1
        Me.txtIdMapa.TabIndex = 18
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lblNomeMapa, Me.lblFamilia, Me.lblView, Me.LayoutControlItem1, Me.lblIdMapa, Me.tabPermissoes, Me.tabGridFiltros, Me.tabColunasIdentificadoras})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(488, 883)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'lblNomeMapa
        '
        Me.lblNomeMapa.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblNomeMapa.AppearanceItemCaption.Options.UseFont = True
        Me.lblNomeMapa.Control = Me.txtNomeMapa
        Me.lblNomeMapa.Location = New System.Drawing.Point(0, 56)
        Me.lblNomeMapa.Name = "lblNomeMapa"
        Me.lblNomeMapa.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblNomeMapa.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblNomeMapa.Size = New System.Drawing.Size(468, 28)
        Me.lblNomeMapa.Text = "Nome do Mapa: "
        Me.lblNomeMapa.TextSize = New System.Drawing.Size(112, 17)
        '
        'lblFamilia
        '
        Me.lblFamilia.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblFamilia.AppearanceItemCaption.Options.UseFont = True
        Me.lblFamilia.Control = Me.glueFamilia
        Me.lblFamilia.Location = New System.Drawing.Point(0, 0)
        Me.lblFamilia.Name = "lblFamilia"
        Me.lblFamilia.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblFamilia.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblFamilia.Size = New System.Drawing.Size(468, 28)
        Me.lblFamilia.Text = "Família: "
        Me.lblFamilia.TextSize = New System.Drawing.Size(112, 17)
        '
        'lblView
        '
        Me.lblView.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblView.AppearanceItemCaption.Options.UseFont = True
        Me.lblView.Control = Me.glueViews
        Me.lblView.Location = New System.Drawing.Point(0, 84)
        Me.lblView.Name = "lblView"
        Me.lblView.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblView.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblView.Size = New System.Drawing.Size(468, 28)
        Me.lblView.Text = "View: "
        Me.lblView.TextSize = New System.Drawing.Size(112, 17)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.btnCriar
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 823)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(468, 40)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'lblIdMapa
        '
        Me.lblIdMapa.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblIdMapa.AppearanceItemCaption.Options.UseFont = True
        Me.lblIdMapa.Control = Me.txtIdMapa
        Me.lblIdMapa.Location = New System.Drawing.Point(0, 28)
        Me.lblIdMapa.Name = "lblIdMapa"
        Me.lblIdMapa.Size = New System.Drawing.Size(468, 28)
        Me.lblIdMapa.Text = "ID Mapa:"
        Me.lblIdMapa.TextSize = New System.Drawing.Size(112, 17)
        '
        'tabPermissoes
        '
        Me.tabPermissoes.Location = New System.Drawing.Point(0, 586)
        Me.tabPermissoes.Name = "tabPermissoes"
        Me.tabPermissoes.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.tabPermissoes.SelectedTabPage = Me.tnpPermissoes
        Me.tabPermissoes.SelectedTabPageIndex = 0
        Me.tabPermissoes.Size = New System.Drawing.Size(468, 237)
        Me.tabPermissoes.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tnpPermissoes, Me.tnpPermissoesLoading})
        '
        'tnpPermissoes
        '
        Me.tnpPermissoes.AppearanceGroup.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceGroup.Options.UseFont = True
        Me.tnpPermissoes.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceItemCaption.Options.UseFont = True
        Me.tnpPermissoes.AppearanceTabPage.Header.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceTabPage.Header.Options.UseFont = True
        Me.tnpPermissoes.AppearanceTabPage.HeaderActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceTabPage.HeaderActive.Options.UseFont = True
        Me.tnpPermissoes.AppearanceTabPage.HeaderDisabled.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceTabPage.HeaderDisabled.Options.UseFont = True
        Me.tnpPermissoes.AppearanceTabPage.HeaderHotTracked.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceTabPage.HeaderHotTracked.Options.UseFont = True
        Me.tnpPermissoes.AppearanceTabPage.PageClient.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.AppearanceTabPage.PageClient.Options.UseFont = True
        Me.tnpPermissoes.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem6})
        Me.tnpPermissoes.Location = New System.Drawing.Point(0, 0)
        Me.tnpPermissoes.Name = "tnpPermissoes"
        Me.tnpPermissoes.OptionsPrint.AppearanceGroupCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.OptionsPrint.AppearanceGroupCaption.Options.UseFont = True
        Me.tnpPermissoes.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpPermissoes.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.tnpPermissoes.Size = New System.Drawing.Size(462, 204)
        Me.tnpPermissoes.Text = "Perfis com Permissão"
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.gcPerfis
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextVisible = False
        '
        'tnpPermissoesLoading
        '
        Me.tnpPermissoesLoading.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem8})
        Me.tnpPermissoesLoading.Location = New System.Drawing.Point(0, 0)
        Me.tnpPermissoesLoading.Name = "tnpPermissoesLoading"
        Me.tnpPermissoesLoading.Size = New System.Drawing.Size(462, 204)
        Me.tnpPermissoesLoading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInCustomization
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.ProgressPanel1
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem8.MinSize = New System.Drawing.Size(63, 23)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextVisible = False
        '
        'tabGridFiltros
        '
        Me.tabGridFiltros.Location = New System.Drawing.Point(0, 349)
        Me.tabGridFiltros.Name = "tabGridFiltros"
        Me.tabGridFiltros.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.tabGridFiltros.SelectedTabPage = Me.tnpGridFiltros
        Me.tabGridFiltros.SelectedTabPageIndex = 0
        Me.tabGridFiltros.Size = New System.Drawing.Size(468, 237)
        Me.tabGridFiltros.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tnpGridFiltros, Me.tnpGridFiltrosLoading})
        '
        'tnpGridFiltros
        '
        Me.tnpGridFiltros.AppearanceGroup.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceGroup.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceItemCaption.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceTabPage.Header.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceTabPage.Header.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceTabPage.HeaderActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceTabPage.HeaderActive.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceTabPage.HeaderDisabled.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceTabPage.HeaderDisabled.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceTabPage.HeaderHotTracked.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceTabPage.HeaderHotTracked.Options.UseFont = True
        Me.tnpGridFiltros.AppearanceTabPage.PageClient.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.AppearanceTabPage.PageClient.Options.UseFont = True
        Me.tnpGridFiltros.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem2})
        Me.tnpGridFiltros.Location = New System.Drawing.Point(0, 0)
        Me.tnpGridFiltros.Name = "tnpGridFiltros"
        Me.tnpGridFiltros.OptionsPrint.AppearanceGroupCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.OptionsPrint.AppearanceGroupCaption.Options.UseFont = True
        Me.tnpGridFiltros.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpGridFiltros.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.tnpGridFiltros.Size = New System.Drawing.Size(462, 204)
        Me.tnpGridFiltros.Text = "Filtros Disponíveis"
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.gcFiltros
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'tnpGridFiltrosLoading
        '
        Me.tnpGridFiltrosLoading.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12})
        Me.tnpGridFiltrosLoading.Location = New System.Drawing.Point(0, 0)
        Me.tnpGridFiltrosLoading.Name = "tnpGridFiltrosLoading"
        Me.tnpGridFiltrosLoading.Size = New System.Drawing.Size(462, 204)
        Me.tnpGridFiltrosLoading.TextVisible = False
        Me.tnpGridFiltrosLoading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInCustomization
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.ProgressPanel3
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.MinSize = New System.Drawing.Size(63, 23)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem12.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'tabColunasIdentificadoras
        '
        Me.tabColunasIdentificadoras.Location = New System.Drawing.Point(0, 112)
        Me.tabColunasIdentificadoras.Name = "tabColunasIdentificadoras"
        Me.tabColunasIdentificadoras.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.tabColunasIdentificadoras.SelectedTabPage = Me.tnpColunasIdent
        Me.tabColunasIdentificadoras.SelectedTabPageIndex = 0
        Me.tabColunasIdentificadoras.Size = New System.Drawing.Size(468, 237)
        Me.tabColunasIdentificadoras.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.tnpColunasIdent, Me.tnpColunasIdentLoading})
        '
        'tnpColunasIdent
        '
        Me.tnpColunasIdent.AppearanceGroup.BackColor = System.Drawing.Color.White
        Me.tnpColunasIdent.AppearanceGroup.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceGroup.Options.UseBackColor = True
        Me.tnpColunasIdent.AppearanceGroup.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceItemCaption.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceTabPage.Header.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceTabPage.Header.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceTabPage.HeaderActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceTabPage.HeaderActive.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceTabPage.HeaderDisabled.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceTabPage.HeaderDisabled.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceTabPage.HeaderHotTracked.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceTabPage.HeaderHotTracked.Options.UseFont = True
        Me.tnpColunasIdent.AppearanceTabPage.PageClient.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.AppearanceTabPage.PageClient.Options.UseFont = True
        Me.tnpColunasIdent.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3})
        Me.tnpColunasIdent.Location = New System.Drawing.Point(0, 0)
        Me.tnpColunasIdent.Name = "tnpColunasIdent"
        Me.tnpColunasIdent.OptionsPrint.AppearanceGroupCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.OptionsPrint.AppearanceGroupCaption.Options.UseFont = True
        Me.tnpColunasIdent.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tnpColunasIdent.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.tnpColunasIdent.Size = New System.Drawing.Size(462, 204)
        Me.tnpColunasIdent.Text = "Colunas Identificadoras"
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.gcColunasIdentificadoras
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'tnpColunasIdentLoading
        '
        Me.tnpColunasIdentLoading.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem9})
        Me.tnpColunasIdentLoading.Location = New System.Drawing.Point(0, 0)
        Me.tnpColunasIdentLoading.Name = "tnpColunasIdentLoading"
        Me.tnpColunasIdentLoading.Size = New System.Drawing.Size(462, 204)
        Me.tnpColunasIdentLoading.TextVisible = False
        Me.tnpColunasIdentLoading.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInCustomization
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.ProgressPanel2
        Me.LayoutControlItem9.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem9.MinSize = New System.Drawing.Size(63, 23)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Size = New System.Drawing.Size(462, 204)
        Me.LayoutControlItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem9.TextVisible = False
        '
        'GridLookUpEdit1
        '
        Me.GridLookUpEdit1.Location = New System.Drawing.Point(122, 810)
        Me.GridLookUpEdit1.Name = "GridLookUpEdit1"
        Me.GridLookUpEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GridLookUpEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.GridLookUpEdit1.Properties.NullText = "Selecione uma view..."
        Me.GridLookUpEdit1.Properties.PopupView = Me.GridView1
        Me.GridLookUpEdit1.Properties.ShowFooter = False
        Me.GridLookUpEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.GridLookUpEdit1.Size = New System.Drawing.Size(218, 24)
        Me.GridLookUpEdit1.TabIndex = 9
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'lblView1
        '
        Me.lblView1.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblView1.AppearanceItemCaption.Options.UseFont = True
        Me.lblView1.Control = Me.GridLookUpEdit1
        Me.lblView1.CustomizationFormText = "View: "
        Me.lblView1.Location = New System.Drawing.Point(0, 798)
        Me.lblView1.Name = "lblView1"
        Me.lblView1.OptionsPrint.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblView1.OptionsPrint.AppearanceItemCaption.Options.UseFont = True
        Me.lblView1.Size = New System.Drawing.Size(332, 24)
        Me.lblView1.Text = "View: "
        Me.lblView1.TextSize = New System.Drawing.Size(107, 13)
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 578)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(332, 43)
        '
        'TabbedControlGroup1
        '
        Me.TabbedControlGroup1.Location = New System.Drawing.Point(0, 72)
        Me.TabbedControlGroup1.Name = "TabbedControlGroup1"
        Me.TabbedControlGroup1.SelectedTabPage = Me.LayoutControlGroup3
        Me.TabbedControlGroup1.SelectedTabPageIndex = 0
        Me.TabbedControlGroup1.Size = New System.Drawing.Size(230, 252)
        Me.TabbedControlGroup1.TabPages.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlGroup3})
        '
        'LayoutControlGroup3
        '
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "LayoutControlGroup3"
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(206, 205)
        '
        'FormMapas
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1130, 863)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.pnlButtons)
        Me.Controls.Add(Me.hideContainerLeft)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.Name = "FormMapas"
        Me.ShowInTaskbar = False
        Me.Text = "Mapas"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.gcFiltros1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcFiltros1.ResumeLayout(False)
        CType(Me.tlMapas, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lcFiltros.ResumeLayout(False)
        CType(Me.glueColunaData.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevColunaData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataFim.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataFim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataInicio.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataInicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcgFiltros1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDataInicio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDataFim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblColunaData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpFiltrosLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMostrarTodos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbCaminhoMapa, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCaminhoMapa.ResumeLayout(False)
        CType(Me.gcMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlButtons, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtons.ResumeLayout(False)
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerLeft.ResumeLayout(False)
        Me.dpCriarMapa.ResumeLayout(False)
        Me.dp_cpCriarMapa.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.gcPerfis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvPerfis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcColunasIdentificadoras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvColunasIdentificadoras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueViews.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevViews, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueFamilia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevFamilia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNomeMapa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtIdMapa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNomeMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblFamilia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblIdMapa, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpPermissoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpPermissoesLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabGridFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpGridFiltros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpGridFiltrosLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabColunasIdentificadoras, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpColunasIdent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tnpColunasIdentLoading, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabbedControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

Partial Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim lblDataDoc As System.Windows.Forms.Label
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPedidosCotacao))
        Dim TableColumnDefinition5 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition5 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableColumnDefinition6 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition6 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement8 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TableColumnDefinition9 As DevExpress.XtraEditors.TableLayout.TableColumnDefinition = New DevExpress.XtraEditors.TableLayout.TableColumnDefinition()
        Dim TableRowDefinition9 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement12 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Me.txtNumDocExterno = New System.Windows.Forms.TextBox()
        Me.glueTiposDoc = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTiposDoc = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.dtpDataDoc = New System.Windows.Forms.DateTimePicker()
        Me.chkAnulado = New System.Windows.Forms.CheckBox()
        Me.btnUltimo = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrimeiro = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSeguinte = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnterior = New DevExpress.XtraEditors.SimpleButton()
        Me.meHist_Obs = New DevExpress.XtraEditors.MemoEdit()
        Me.lblTipoDoc = New System.Windows.Forms.LinkLabel()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.txtTipoDoc = New System.Windows.Forms.TextBox()
        Me.lblNrDoc = New System.Windows.Forms.Label()
        Me.txtNumeroDoc = New System.Windows.Forms.TextBox()
        Me.glueEstados = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnGuardar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnImprimir = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrevisualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExportar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnular = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSair = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNovo = New DevExpress.XtraEditors.SimpleButton()
        Me.gbArtigosRequisitados = New DevExpress.XtraEditors.GroupControl()
        Me.gcArtigos = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvArtigos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbDetalhes = New DevExpress.XtraEditors.GroupControl()
        Me.gcDetalhes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvDetalhes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpArtigos = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.SplitContainerControl2 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbFornecedores = New DevExpress.XtraEditors.GroupControl()
        Me.gcFornecedores = New DevExpress.XtraGrid.GridControl()
        Me.gc_tvFornecedores = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.gbFamilias = New DevExpress.XtraEditors.GroupControl()
        Me.gcFamilias = New DevExpress.XtraGrid.GridControl()
        Me.gc_tvFamilias = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.tnpObservacoes = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbObservacoes = New DevExpress.XtraEditors.GroupControl()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.tnpEstados = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbHistoricoEstados = New DevExpress.XtraEditors.GroupControl()
        Me.gcEstados = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvEstados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tnpPrecos = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.SplitContainerControl3 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbFornecedoresPrecos = New DevExpress.XtraEditors.GroupControl()
        Me.gcFornecedoresPrecos = New DevExpress.XtraGrid.GridControl()
        Me.gc_tvFornecedoresPrecos = New DevExpress.XtraGrid.Views.Tile.TileView()
        Me.gbArtigos = New DevExpress.XtraEditors.GroupControl()
        Me.gcArtigosPrecos = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvArtigosPrecos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtFicheiro = New DevExpress.XtraEditors.TextEdit()
        Me.btnAbrirExcel = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.btnSearchDocumento = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAlterarEstado = New DevExpress.XtraEditors.SimpleButton()
        Me.gcCabecalho = New DevExpress.XtraEditors.GroupControl()
        lblDataDoc = New System.Windows.Forms.Label()
        CType(Me.glueTiposDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTiposDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.meHist_Obs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.gbArtigosRequisitados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbArtigosRequisitados.SuspendLayout()
        CType(Me.gcArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.gbDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDetalhes.SuspendLayout()
        CType(Me.gcDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvDetalhes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPane.SuspendLayout()
        Me.tnpArtigos.SuspendLayout()
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl2.SuspendLayout()
        CType(Me.gbFornecedores, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFornecedores.SuspendLayout()
        CType(Me.gcFornecedores, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_tvFornecedores, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFamilias.SuspendLayout()
        CType(Me.gcFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_tvFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tnpObservacoes.SuspendLayout()
        CType(Me.gbObservacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbObservacoes.SuspendLayout()
        Me.tnpEstados.SuspendLayout()
        CType(Me.gbHistoricoEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHistoricoEstados.SuspendLayout()
        CType(Me.gcEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tnpPrecos.SuspendLayout()
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl3.SuspendLayout()
        CType(Me.gbFornecedoresPrecos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbFornecedoresPrecos.SuspendLayout()
        CType(Me.gcFornecedoresPrecos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_tvFornecedoresPrecos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbArtigos.SuspendLayout()
        CType(Me.gcArtigosPrecos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvArtigosPrecos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtFicheiro.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcCabecalho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcCabecalho.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDataDoc
        '
        lblDataDoc.AutoSize = True
        lblDataDoc.BackColor = System.Drawing.Color.White
        lblDataDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblDataDoc.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        lblDataDoc.Location = New System.Drawing.Point(3, 62)
        lblDataDoc.Name = "lblDataDoc"
        lblDataDoc.Size = New System.Drawing.Size(127, 17)
        lblDataDoc.TabIndex = 151
        lblDataDoc.Text = "Data Documento:"
        lblDataDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumDocExterno
        '
        Me.txtNumDocExterno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumDocExterno.BackColor = System.Drawing.Color.White
        Me.txtNumDocExterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumDocExterno.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumDocExterno.Location = New System.Drawing.Point(263, 33)
        Me.txtNumDocExterno.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNumDocExterno.Name = "txtNumDocExterno"
        Me.txtNumDocExterno.Size = New System.Drawing.Size(830, 23)
        Me.txtNumDocExterno.TabIndex = 143
        Me.txtNumDocExterno.Text = "ABC123456"
        '
        'glueTiposDoc
        '
        Me.glueTiposDoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueTiposDoc.Location = New System.Drawing.Point(263, 5)
        Me.glueTiposDoc.Margin = New System.Windows.Forms.Padding(0)
        Me.glueTiposDoc.Name = "glueTiposDoc"
        Me.glueTiposDoc.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueTiposDoc.Properties.Appearance.Options.UseFont = True
        Me.glueTiposDoc.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTiposDoc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTiposDoc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTiposDoc.Properties.NullText = "Selecione um tipo de documento..."
        Me.glueTiposDoc.Properties.PopupFormSize = New System.Drawing.Size(190, 0)
        Me.glueTiposDoc.Properties.PopupView = Me.gluevTiposDoc
        Me.glueTiposDoc.Properties.ShowFooter = False
        Me.glueTiposDoc.Size = New System.Drawing.Size(970, 24)
        Me.glueTiposDoc.TabIndex = 167
        '
        'gluevTiposDoc
        '
        Me.gluevTiposDoc.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevTiposDoc.Name = "gluevTiposDoc"
        Me.gluevTiposDoc.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTiposDoc.OptionsCustomization.AllowFilter = False
        Me.gluevTiposDoc.OptionsCustomization.AllowGroup = False
        Me.gluevTiposDoc.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevTiposDoc.OptionsFind.ShowCloseButton = False
        Me.gluevTiposDoc.OptionsFind.ShowFindButton = False
        Me.gluevTiposDoc.OptionsMenu.EnableColumnMenu = False
        Me.gluevTiposDoc.OptionsMenu.EnableFooterMenu = False
        Me.gluevTiposDoc.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevTiposDoc.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTiposDoc.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevTiposDoc.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevTiposDoc.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTiposDoc.OptionsView.ShowAutoFilterRow = True
        Me.gluevTiposDoc.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevTiposDoc.OptionsView.ShowGroupPanel = False
        Me.gluevTiposDoc.OptionsView.ShowIndicator = False
        '
        'dtpDataDoc
        '
        Me.dtpDataDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataDoc.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataDoc.Location = New System.Drawing.Point(136, 60)
        Me.dtpDataDoc.Margin = New System.Windows.Forms.Padding(0)
        Me.dtpDataDoc.Name = "dtpDataDoc"
        Me.dtpDataDoc.Size = New System.Drawing.Size(118, 23)
        Me.dtpDataDoc.TabIndex = 145
        '
        'chkAnulado
        '
        Me.chkAnulado.AutoSize = True
        Me.chkAnulado.Enabled = False
        Me.chkAnulado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnulado.Location = New System.Drawing.Point(136, 116)
        Me.chkAnulado.Name = "chkAnulado"
        Me.chkAnulado.Size = New System.Drawing.Size(101, 21)
        Me.chkAnulado.TabIndex = 147
        Me.chkAnulado.Text = "Cancelada"
        Me.chkAnulado.UseVisualStyleBackColor = True
        '
        'btnUltimo
        '
        Me.btnUltimo.Appearance.BackColor = System.Drawing.Color.White
        Me.btnUltimo.Appearance.Options.UseBackColor = True
        Me.btnUltimo.ImageOptions.Image = CType(resources.GetObject("btnUltimo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUltimo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnUltimo.Location = New System.Drawing.Point(231, 87)
        Me.btnUltimo.Name = "btnUltimo"
        Me.btnUltimo.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnUltimo.Size = New System.Drawing.Size(23, 23)
        Me.btnUltimo.TabIndex = 112
        '
        'btnPrimeiro
        '
        Me.btnPrimeiro.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPrimeiro.Appearance.Options.UseBackColor = True
        Me.btnPrimeiro.ImageOptions.Image = CType(resources.GetObject("btnPrimeiro.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrimeiro.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrimeiro.Location = New System.Drawing.Point(136, 87)
        Me.btnPrimeiro.Name = "btnPrimeiro"
        Me.btnPrimeiro.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPrimeiro.Size = New System.Drawing.Size(23, 23)
        Me.btnPrimeiro.TabIndex = 109
        Me.btnPrimeiro.Text = "1"
        '
        'btnSeguinte
        '
        Me.btnSeguinte.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSeguinte.Appearance.Options.UseBackColor = True
        Me.btnSeguinte.ImageOptions.Image = CType(resources.GetObject("btnSeguinte.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSeguinte.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSeguinte.Location = New System.Drawing.Point(202, 87)
        Me.btnSeguinte.Name = "btnSeguinte"
        Me.btnSeguinte.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSeguinte.Size = New System.Drawing.Size(23, 23)
        Me.btnSeguinte.TabIndex = 111
        '
        'btnAnterior
        '
        Me.btnAnterior.Appearance.BackColor = System.Drawing.Color.White
        Me.btnAnterior.Appearance.Options.UseBackColor = True
        Me.btnAnterior.ImageOptions.Image = CType(resources.GetObject("btnAnterior.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnterior.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnAnterior.Location = New System.Drawing.Point(165, 87)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnAnterior.Size = New System.Drawing.Size(23, 23)
        Me.btnAnterior.TabIndex = 110
        '
        'meHist_Obs
        '
        Me.meHist_Obs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.meHist_Obs.Location = New System.Drawing.Point(263, 115)
        Me.meHist_Obs.Name = "meHist_Obs"
        Me.meHist_Obs.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meHist_Obs.Properties.Appearance.Options.UseFont = True
        Me.meHist_Obs.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.meHist_Obs.Size = New System.Drawing.Size(970, 23)
        Me.meHist_Obs.TabIndex = 169
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.AutoSize = True
        Me.lblTipoDoc.BackColor = System.Drawing.Color.White
        Me.lblTipoDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTipoDoc.Location = New System.Drawing.Point(3, 8)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.Size = New System.Drawing.Size(69, 17)
        Me.lblTipoDoc.TabIndex = 165
        Me.lblTipoDoc.TabStop = True
        Me.lblTipoDoc.Text = "Tipo Doc:"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEstado
        '
        Me.txtEstado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEstado.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEstado.Enabled = False
        Me.txtEstado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstado.Location = New System.Drawing.Point(263, 60)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(970, 23)
        Me.txtEstado.TabIndex = 163
        Me.txtEstado.Text = "Aguarda Aprovação"
        '
        'txtTipoDoc
        '
        Me.txtTipoDoc.BackColor = System.Drawing.SystemColors.Control
        Me.txtTipoDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoDoc.Enabled = False
        Me.txtTipoDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDoc.Location = New System.Drawing.Point(136, 6)
        Me.txtTipoDoc.Margin = New System.Windows.Forms.Padding(0)
        Me.txtTipoDoc.Name = "txtTipoDoc"
        Me.txtTipoDoc.Size = New System.Drawing.Size(118, 23)
        Me.txtTipoDoc.TabIndex = 149
        Me.txtTipoDoc.Text = "REQ1"
        Me.txtTipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNrDoc
        '
        Me.lblNrDoc.AutoSize = True
        Me.lblNrDoc.BackColor = System.Drawing.Color.White
        Me.lblNrDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDoc.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblNrDoc.Location = New System.Drawing.Point(3, 35)
        Me.lblNrDoc.Name = "lblNrDoc"
        Me.lblNrDoc.Size = New System.Drawing.Size(113, 17)
        Me.lblNrDoc.TabIndex = 148
        Me.lblNrDoc.Text = "Nº. Documento:"
        Me.lblNrDoc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtNumeroDoc
        '
        Me.txtNumeroDoc.BackColor = System.Drawing.Color.White
        Me.txtNumeroDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumeroDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDoc.Location = New System.Drawing.Point(136, 33)
        Me.txtNumeroDoc.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNumeroDoc.Name = "txtNumeroDoc"
        Me.txtNumeroDoc.Size = New System.Drawing.Size(118, 23)
        Me.txtNumeroDoc.TabIndex = 141
        Me.txtNumeroDoc.Text = "PCOT1-2018.0001"
        '
        'glueEstados
        '
        Me.glueEstados.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueEstados.Location = New System.Drawing.Point(263, 87)
        Me.glueEstados.Name = "glueEstados"
        Me.glueEstados.Properties.ActionButtonIndex = 1
        Me.glueEstados.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueEstados.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueEstados.Properties.Appearance.Options.UseFont = True
        Me.glueEstados.Properties.AutoHeight = False
        Me.glueEstados.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstados.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstados.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Options), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstados.Properties.NullText = "Selecione um estado..."
        Me.glueEstados.Properties.PopupView = Me.gluevEstados
        Me.glueEstados.Properties.ShowFooter = False
        Me.glueEstados.Properties.UseCtrlScroll = True
        Me.glueEstados.Size = New System.Drawing.Size(830, 24)
        Me.glueEstados.TabIndex = 166
        '
        'gluevEstados
        '
        Me.gluevEstados.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstados.Name = "gluevEstados"
        Me.gluevEstados.OptionsCustomization.AllowColumnMoving = False
        Me.gluevEstados.OptionsCustomization.AllowFilter = False
        Me.gluevEstados.OptionsCustomization.AllowGroup = False
        Me.gluevEstados.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevEstados.OptionsFind.ShowCloseButton = False
        Me.gluevEstados.OptionsFind.ShowFindButton = False
        Me.gluevEstados.OptionsMenu.EnableColumnMenu = False
        Me.gluevEstados.OptionsMenu.EnableFooterMenu = False
        Me.gluevEstados.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevEstados.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstados.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevEstados.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevEstados.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevEstados.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstados.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevEstados.OptionsView.ShowGroupPanel = False
        Me.gluevEstados.OptionsView.ShowIndicator = False
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnGuardar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnImprimir, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPrevisualizar, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExportar, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAnular, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSair, 0, 8)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNovo, 0, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1200, 186)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 9
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(47, 603)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'btnGuardar
        '
        Me.btnGuardar.Appearance.BackColor = System.Drawing.Color.White
        Me.btnGuardar.Appearance.Options.UseBackColor = True
        Me.btnGuardar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnGuardar.ImageOptions.Image = CType(resources.GetObject("btnGuardar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGuardar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnGuardar.Location = New System.Drawing.Point(3, 49)
        Me.btnGuardar.LookAndFeel.SkinName = "The Bezier"
        Me.btnGuardar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(41, 40)
        Me.btnGuardar.TabIndex = 173
        '
        'btnImprimir
        '
        Me.btnImprimir.Appearance.BackColor = System.Drawing.Color.White
        Me.btnImprimir.Appearance.Options.UseBackColor = True
        Me.btnImprimir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnImprimir.ImageOptions.Image = CType(resources.GetObject("btnImprimir.ImageOptions.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnImprimir.Location = New System.Drawing.Point(3, 235)
        Me.btnImprimir.LookAndFeel.SkinName = "The Bezier"
        Me.btnImprimir.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(41, 40)
        Me.btnImprimir.TabIndex = 174
        Me.btnImprimir.Visible = False
        '
        'btnPrevisualizar
        '
        Me.btnPrevisualizar.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPrevisualizar.Appearance.Options.UseBackColor = True
        Me.btnPrevisualizar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPrevisualizar.ImageOptions.Image = CType(resources.GetObject("btnPrevisualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrevisualizar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnPrevisualizar.Location = New System.Drawing.Point(3, 281)
        Me.btnPrevisualizar.LookAndFeel.SkinName = "The Bezier"
        Me.btnPrevisualizar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnPrevisualizar.Name = "btnPrevisualizar"
        Me.btnPrevisualizar.Size = New System.Drawing.Size(41, 40)
        Me.btnPrevisualizar.TabIndex = 175
        Me.btnPrevisualizar.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.Appearance.BackColor = System.Drawing.Color.White
        Me.btnExportar.Appearance.Options.UseBackColor = True
        Me.btnExportar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnExportar.ImageOptions.Image = CType(resources.GetObject("btnExportar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExportar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnExportar.Location = New System.Drawing.Point(3, 327)
        Me.btnExportar.LookAndFeel.SkinName = "The Bezier"
        Me.btnExportar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(41, 40)
        Me.btnExportar.TabIndex = 176
        Me.btnExportar.Visible = False
        '
        'btnAnular
        '
        Me.btnAnular.Appearance.BackColor = System.Drawing.Color.White
        Me.btnAnular.Appearance.Options.UseBackColor = True
        Me.btnAnular.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnAnular.ImageOptions.Image = CType(resources.GetObject("btnAnular.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnular.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnAnular.Location = New System.Drawing.Point(3, 513)
        Me.btnAnular.LookAndFeel.SkinName = "The Bezier"
        Me.btnAnular.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAnular.Name = "btnAnular"
        Me.btnAnular.Size = New System.Drawing.Size(41, 40)
        Me.btnAnular.TabIndex = 177
        Me.btnAnular.Visible = False
        '
        'btnSair
        '
        Me.btnSair.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSair.Appearance.Options.UseBackColor = True
        Me.btnSair.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnSair.ImageOptions.Image = CType(resources.GetObject("btnSair.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSair.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSair.Location = New System.Drawing.Point(3, 559)
        Me.btnSair.LookAndFeel.SkinName = "The Bezier"
        Me.btnSair.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(41, 41)
        Me.btnSair.TabIndex = 178
        '
        'btnNovo
        '
        Me.btnNovo.Appearance.BackColor = System.Drawing.Color.White
        Me.btnNovo.Appearance.Options.UseBackColor = True
        Me.btnNovo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNovo.ImageOptions.Image = CType(resources.GetObject("btnNovo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNovo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnNovo.Location = New System.Drawing.Point(3, 3)
        Me.btnNovo.LookAndFeel.SkinName = "The Bezier"
        Me.btnNovo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(41, 40)
        Me.btnNovo.TabIndex = 172
        '
        'gbArtigosRequisitados
        '
        Me.gbArtigosRequisitados.AllowBorderColorBlending = True
        Me.gbArtigosRequisitados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbArtigosRequisitados.Appearance.BackColor = System.Drawing.Color.White
        Me.gbArtigosRequisitados.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbArtigosRequisitados.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosRequisitados.Appearance.Options.UseBackColor = True
        Me.gbArtigosRequisitados.Appearance.Options.UseBorderColor = True
        Me.gbArtigosRequisitados.Appearance.Options.UseFont = True
        Me.gbArtigosRequisitados.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosRequisitados.AppearanceCaption.Options.UseFont = True
        Me.gbArtigosRequisitados.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbArtigosRequisitados.Controls.Add(Me.gcArtigos)
        Me.gbArtigosRequisitados.Location = New System.Drawing.Point(0, 6)
        Me.gbArtigosRequisitados.LookAndFeel.SkinName = "The Bezier"
        Me.gbArtigosRequisitados.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbArtigosRequisitados.Name = "gbArtigosRequisitados"
        Me.gbArtigosRequisitados.Size = New System.Drawing.Size(649, 443)
        Me.gbArtigosRequisitados.TabIndex = 3
        Me.gbArtigosRequisitados.Text = "Artigos Requisitados"
        '
        'gcArtigos
        '
        Me.gcArtigos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcArtigos.Location = New System.Drawing.Point(2, 27)
        Me.gcArtigos.LookAndFeel.SkinName = "The Bezier"
        Me.gcArtigos.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcArtigos.MainView = Me.gc_gvArtigos
        Me.gcArtigos.Name = "gcArtigos"
        Me.gcArtigos.Size = New System.Drawing.Size(645, 414)
        Me.gcArtigos.TabIndex = 59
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
        Me.gc_gvArtigos.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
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
        Me.gc_gvArtigos.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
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
        Me.gc_gvArtigos.OptionsBehavior.Editable = False
        Me.gc_gvArtigos.OptionsCustomization.AllowFilter = False
        Me.gc_gvArtigos.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvArtigos.OptionsSelection.MultiSelect = True
        Me.gc_gvArtigos.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvArtigos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigos.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvArtigos.OptionsView.ShowIndicator = False
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitContainerControl1.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl1.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
        Me.SplitContainerControl1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.gbArtigosRequisitados)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbDetalhes)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(890, 448)
        Me.SplitContainerControl1.SplitterPosition = 651
        Me.SplitContainerControl1.TabIndex = 4
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'gbDetalhes
        '
        Me.gbDetalhes.AllowBorderColorBlending = True
        Me.gbDetalhes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDetalhes.Appearance.BackColor = System.Drawing.Color.White
        Me.gbDetalhes.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbDetalhes.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDetalhes.Appearance.Options.UseBackColor = True
        Me.gbDetalhes.Appearance.Options.UseBorderColor = True
        Me.gbDetalhes.Appearance.Options.UseFont = True
        Me.gbDetalhes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDetalhes.AppearanceCaption.Options.UseFont = True
        Me.gbDetalhes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbDetalhes.Controls.Add(Me.gcDetalhes)
        Me.gbDetalhes.Location = New System.Drawing.Point(9, 6)
        Me.gbDetalhes.LookAndFeel.SkinName = "The Bezier"
        Me.gbDetalhes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbDetalhes.Name = "gbDetalhes"
        Me.gbDetalhes.Size = New System.Drawing.Size(218, 443)
        Me.gbDetalhes.TabIndex = 97
        Me.gbDetalhes.Text = "Detalhes"
        '
        'gcDetalhes
        '
        Me.gcDetalhes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcDetalhes.Location = New System.Drawing.Point(2, 27)
        Me.gcDetalhes.LookAndFeel.SkinName = "The Bezier"
        Me.gcDetalhes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcDetalhes.MainView = Me.gc_gvDetalhes
        Me.gcDetalhes.Name = "gcDetalhes"
        Me.gcDetalhes.Size = New System.Drawing.Size(214, 414)
        Me.gcDetalhes.TabIndex = 58
        Me.gcDetalhes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvDetalhes})
        '
        'gc_gvDetalhes
        '
        Me.gc_gvDetalhes.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.Empty.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.Preview.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.Row.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvDetalhes.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDetalhes.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvDetalhes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvDetalhes.GridControl = Me.gcDetalhes
        Me.gc_gvDetalhes.Name = "gc_gvDetalhes"
        Me.gc_gvDetalhes.OptionsBehavior.Editable = False
        Me.gc_gvDetalhes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvDetalhes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvDetalhes.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvDetalhes.OptionsView.ColumnAutoWidth = False
        Me.gc_gvDetalhes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvDetalhes.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvDetalhes.OptionsView.ShowGroupPanel = False
        Me.gc_gvDetalhes.OptionsView.ShowIndicator = False
        '
        'tabPane
        '
        Me.tabPane.AllowCollapse = DevExpress.Utils.DefaultBoolean.[Default]
        Me.tabPane.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabPane.Appearance.BackColor = System.Drawing.Color.White
        Me.tabPane.Appearance.Options.UseBackColor = True
        Me.tabPane.AppearanceButton.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Hovered.Options.UseFont = True
        Me.tabPane.AppearanceButton.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Normal.Options.UseFont = True
        Me.tabPane.AppearanceButton.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Pressed.Options.UseFont = True
        Me.tabPane.Controls.Add(Me.tnpArtigos)
        Me.tabPane.Controls.Add(Me.tnpObservacoes)
        Me.tabPane.Controls.Add(Me.tnpEstados)
        Me.tabPane.Controls.Add(Me.tnpPrecos)
        Me.tabPane.Location = New System.Drawing.Point(15, 186)
        Me.tabPane.LookAndFeel.SkinName = "The Bezier"
        Me.tabPane.LookAndFeel.UseDefaultLookAndFeel = False
        Me.tabPane.Name = "tabPane"
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpArtigos, Me.tnpObservacoes, Me.tnpEstados, Me.tnpPrecos})
        Me.tabPane.RegularSize = New System.Drawing.Size(1175, 603)
        Me.tabPane.SelectedPage = Me.tnpArtigos
        Me.tabPane.Size = New System.Drawing.Size(1175, 603)
        Me.tabPane.TabIndex = 5
        Me.tabPane.Text = "TabPane1"
        '
        'tnpArtigos
        '
        Me.tnpArtigos.Caption = "TabNavigationPage1"
        Me.tnpArtigos.Controls.Add(Me.SplitContainerControl2)
        Me.tnpArtigos.Controls.Add(Me.gbFamilias)
        Me.tnpArtigos.Name = "tnpArtigos"
        Me.tnpArtigos.PageText = "Artigos"
        Me.tnpArtigos.Size = New System.Drawing.Size(1175, 570)
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl2.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitContainerControl2.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl2.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.SplitContainerControl2.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 119)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.SplitContainerControl1)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        Me.SplitContainerControl2.Panel2.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitContainerControl2.Panel2.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.gbFornecedores)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(1175, 448)
        Me.SplitContainerControl2.SplitterPosition = 890
        Me.SplitContainerControl2.TabIndex = 6
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'gbFornecedores
        '
        Me.gbFornecedores.AllowBorderColorBlending = True
        Me.gbFornecedores.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFornecedores.Appearance.BackColor = System.Drawing.Color.White
        Me.gbFornecedores.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbFornecedores.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFornecedores.Appearance.Options.UseBackColor = True
        Me.gbFornecedores.Appearance.Options.UseBorderColor = True
        Me.gbFornecedores.Appearance.Options.UseFont = True
        Me.gbFornecedores.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFornecedores.AppearanceCaption.Options.UseFont = True
        Me.gbFornecedores.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbFornecedores.Controls.Add(Me.gcFornecedores)
        Me.gbFornecedores.Location = New System.Drawing.Point(5, 6)
        Me.gbFornecedores.LookAndFeel.SkinName = "The Bezier"
        Me.gbFornecedores.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbFornecedores.Name = "gbFornecedores"
        Me.gbFornecedores.Size = New System.Drawing.Size(268, 443)
        Me.gbFornecedores.TabIndex = 0
        Me.gbFornecedores.Text = "Fornecedores"
        '
        'gcFornecedores
        '
        Me.gcFornecedores.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcFornecedores.Location = New System.Drawing.Point(2, 27)
        Me.gcFornecedores.MainView = Me.gc_tvFornecedores
        Me.gcFornecedores.Name = "gcFornecedores"
        Me.gcFornecedores.Size = New System.Drawing.Size(264, 414)
        Me.gcFornecedores.TabIndex = 1
        Me.gcFornecedores.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvFornecedores})
        '
        'gc_tvFornecedores
        '
        Me.gc_tvFornecedores.Appearance.EmptySpace.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.EmptySpace.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.GroupText.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.GroupText.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ItemFocused.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ItemFocused.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ItemHovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ItemHovered.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ItemNormal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ItemNormal.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ItemPressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ItemPressed.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ItemSelected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ItemSelected.Options.UseFont = True
        Me.gc_tvFornecedores.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_tvFornecedores.AppearancePrint.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.AppearancePrint.FilterPanel.Options.UseFont = True
        Me.gc_tvFornecedores.AppearancePrint.Item.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedores.AppearancePrint.Item.Options.UseFont = True
        Me.gc_tvFornecedores.GridControl = Me.gcFornecedores
        Me.gc_tvFornecedores.Name = "gc_tvFornecedores"
        Me.gc_tvFornecedores.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.gc_tvFornecedores.OptionsTiles.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gc_tvFornecedores.OptionsTiles.IndentBetweenGroups = 0
        Me.gc_tvFornecedores.OptionsTiles.IndentBetweenItems = 0
        Me.gc_tvFornecedores.OptionsTiles.ItemSize = New System.Drawing.Size(130, 31)
        Me.gc_tvFornecedores.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Table
        Me.gc_tvFornecedores.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvFornecedores.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.gc_tvFornecedores.OptionsTiles.RowCount = 0
        Me.gc_tvFornecedores.TileColumns.Add(TableColumnDefinition5)
        TableRowDefinition5.Length.Value = 15.0R
        Me.gc_tvFornecedores.TileRows.Add(TableRowDefinition5)
        TileViewItemElement5.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement5.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement5.Appearance.Selected.Options.UseFont = True
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement5.Name = "Fornecedor"
        TileViewItemElement5.Text = "Fornecedor"
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFornecedores.TileTemplate.Add(TileViewItemElement5)
        '
        'gbFamilias
        '
        Me.gbFamilias.AllowBorderColorBlending = True
        Me.gbFamilias.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFamilias.Appearance.BackColor = System.Drawing.Color.White
        Me.gbFamilias.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbFamilias.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFamilias.Appearance.Options.UseBackColor = True
        Me.gbFamilias.Appearance.Options.UseBorderColor = True
        Me.gbFamilias.Appearance.Options.UseFont = True
        Me.gbFamilias.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFamilias.AppearanceCaption.Options.UseFont = True
        Me.gbFamilias.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbFamilias.Controls.Add(Me.gcFamilias)
        Me.gbFamilias.Location = New System.Drawing.Point(0, 8)
        Me.gbFamilias.LookAndFeel.SkinName = "The Bezier"
        Me.gbFamilias.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbFamilias.Name = "gbFamilias"
        Me.gbFamilias.Size = New System.Drawing.Size(1175, 109)
        Me.gbFamilias.TabIndex = 5
        Me.gbFamilias.Text = "Famílias"
        '
        'gcFamilias
        '
        Me.gcFamilias.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcFamilias.EmbeddedNavigator.Appearance.BackColor = System.Drawing.Color.White
        Me.gcFamilias.EmbeddedNavigator.Appearance.Options.UseBackColor = True
        Me.gcFamilias.Location = New System.Drawing.Point(2, 27)
        Me.gcFamilias.MainView = Me.gc_tvFamilias
        Me.gcFamilias.Name = "gcFamilias"
        Me.gcFamilias.Size = New System.Drawing.Size(1171, 80)
        Me.gcFamilias.TabIndex = 0
        Me.gcFamilias.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvFamilias})
        '
        'gc_tvFamilias
        '
        Me.gc_tvFamilias.Appearance.ItemFocused.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvFamilias.Appearance.ItemFocused.Options.UseBackColor = True
        Me.gc_tvFamilias.Appearance.ItemNormal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gc_tvFamilias.Appearance.ItemNormal.Options.UseBackColor = True
        Me.gc_tvFamilias.Appearance.ItemPressed.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvFamilias.Appearance.ItemPressed.Options.UseBackColor = True
        Me.gc_tvFamilias.Appearance.ItemSelected.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvFamilias.Appearance.ItemSelected.Options.UseBackColor = True
        Me.gc_tvFamilias.AppearancePrint.FilterPanel.BackColor = System.Drawing.Color.White
        Me.gc_tvFamilias.AppearancePrint.FilterPanel.Options.UseBackColor = True
        Me.gc_tvFamilias.GridControl = Me.gcFamilias
        Me.gc_tvFamilias.Name = "gc_tvFamilias"
        Me.gc_tvFamilias.OptionsTiles.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gc_tvFamilias.OptionsTiles.ItemSize = New System.Drawing.Size(176, 31)
        Me.gc_tvFamilias.OptionsTiles.RowCount = 0
        Me.gc_tvFamilias.OptionsTiles.VerticalContentAlignment = DevExpress.Utils.VertAlignment.Center
        Me.gc_tvFamilias.TileColumns.Add(TableColumnDefinition6)
        TableRowDefinition6.Length.Value = 15.0R
        Me.gc_tvFamilias.TileRows.Add(TableRowDefinition6)
        TileViewItemElement8.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement8.Appearance.Hovered.ForeColor = System.Drawing.Color.White
        TileViewItemElement8.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement8.Appearance.Hovered.Options.UseForeColor = True
        TileViewItemElement8.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement8.Appearance.Normal.ForeColor = System.Drawing.Color.White
        TileViewItemElement8.Appearance.Normal.Options.UseFont = True
        TileViewItemElement8.Appearance.Normal.Options.UseForeColor = True
        TileViewItemElement8.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement8.Appearance.Pressed.ForeColor = System.Drawing.Color.White
        TileViewItemElement8.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement8.Appearance.Pressed.Options.UseForeColor = True
        TileViewItemElement8.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement8.Appearance.Selected.ForeColor = System.Drawing.Color.White
        TileViewItemElement8.Appearance.Selected.Options.UseFont = True
        TileViewItemElement8.Appearance.Selected.Options.UseForeColor = True
        TileViewItemElement8.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement8.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement8.Name = "Familia"
        TileViewItemElement8.Text = "Família"
        TileViewItemElement8.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFamilias.TileTemplate.Add(TileViewItemElement8)
        '
        'tnpObservacoes
        '
        Me.tnpObservacoes.Caption = "TabNavigationPage2"
        Me.tnpObservacoes.Controls.Add(Me.gbObservacoes)
        Me.tnpObservacoes.Name = "tnpObservacoes"
        Me.tnpObservacoes.PageText = "Observações"
        Me.tnpObservacoes.Size = New System.Drawing.Size(1175, 570)
        '
        'gbObservacoes
        '
        Me.gbObservacoes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbObservacoes.Appearance.BackColor = System.Drawing.Color.White
        Me.gbObservacoes.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbObservacoes.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbObservacoes.Appearance.Options.UseBackColor = True
        Me.gbObservacoes.Appearance.Options.UseBorderColor = True
        Me.gbObservacoes.Appearance.Options.UseFont = True
        Me.gbObservacoes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbObservacoes.AppearanceCaption.Options.UseFont = True
        Me.gbObservacoes.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbObservacoes.Controls.Add(Me.txtObs)
        Me.gbObservacoes.Location = New System.Drawing.Point(0, 7)
        Me.gbObservacoes.LookAndFeel.SkinName = "The Bezier"
        Me.gbObservacoes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbObservacoes.Name = "gbObservacoes"
        Me.gbObservacoes.Size = New System.Drawing.Size(1175, 543)
        Me.gbObservacoes.TabIndex = 35
        Me.gbObservacoes.Text = "Observações"
        '
        'txtObs
        '
        Me.txtObs.BackColor = System.Drawing.Color.White
        Me.txtObs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObs.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtObs.Location = New System.Drawing.Point(2, 27)
        Me.txtObs.Multiline = True
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(1171, 514)
        Me.txtObs.TabIndex = 34
        '
        'tnpEstados
        '
        Me.tnpEstados.Caption = "tnpEstados"
        Me.tnpEstados.Controls.Add(Me.gbHistoricoEstados)
        Me.tnpEstados.Name = "tnpEstados"
        Me.tnpEstados.PageText = "Histórico de Estados"
        Me.tnpEstados.Size = New System.Drawing.Size(1175, 570)
        '
        'gbHistoricoEstados
        '
        Me.gbHistoricoEstados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbHistoricoEstados.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbHistoricoEstados.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHistoricoEstados.Appearance.Options.UseBorderColor = True
        Me.gbHistoricoEstados.Appearance.Options.UseFont = True
        Me.gbHistoricoEstados.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHistoricoEstados.AppearanceCaption.Options.UseFont = True
        Me.gbHistoricoEstados.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbHistoricoEstados.Controls.Add(Me.gcEstados)
        Me.gbHistoricoEstados.Location = New System.Drawing.Point(0, 7)
        Me.gbHistoricoEstados.LookAndFeel.SkinName = "The Bezier"
        Me.gbHistoricoEstados.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbHistoricoEstados.Name = "gbHistoricoEstados"
        Me.gbHistoricoEstados.Size = New System.Drawing.Size(1175, 543)
        Me.gbHistoricoEstados.TabIndex = 59
        Me.gbHistoricoEstados.Text = "Histórico de Estados"
        '
        'gcEstados
        '
        Me.gcEstados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcEstados.Location = New System.Drawing.Point(2, 27)
        Me.gcEstados.MainView = Me.gc_gvEstados
        Me.gcEstados.Name = "gcEstados"
        Me.gcEstados.Size = New System.Drawing.Size(1171, 514)
        Me.gcEstados.TabIndex = 58
        Me.gcEstados.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvEstados})
        '
        'gc_gvEstados
        '
        Me.gc_gvEstados.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvEstados.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvEstados.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvEstados.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvEstados.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.Empty.Options.UseFont = True
        Me.gc_gvEstados.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvEstados.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvEstados.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvEstados.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvEstados.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvEstados.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvEstados.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvEstados.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvEstados.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvEstados.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvEstados.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.Preview.Options.UseFont = True
        Me.gc_gvEstados.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.Row.Options.UseFont = True
        Me.gc_gvEstados.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvEstados.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvEstados.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvEstados.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvEstados.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvEstados.GridControl = Me.gcEstados
        Me.gc_gvEstados.Name = "gc_gvEstados"
        Me.gc_gvEstados.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvEstados.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvEstados.OptionsBehavior.Editable = False
        Me.gc_gvEstados.OptionsBehavior.ReadOnly = True
        Me.gc_gvEstados.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvEstados.OptionsCustomization.AllowFilter = False
        Me.gc_gvEstados.OptionsCustomization.AllowGroup = False
        Me.gc_gvEstados.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvEstados.OptionsFind.AllowFindPanel = False
        Me.gc_gvEstados.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvEstados.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvEstados.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvEstados.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvEstados.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gc_gvEstados.OptionsSelection.EnableAppearanceHideSelection = False
        Me.gc_gvEstados.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvEstados.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvEstados.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvEstados.OptionsView.ShowGroupPanel = False
        Me.gc_gvEstados.OptionsView.ShowIndicator = False
        Me.gc_gvEstados.OptionsView.ShowPreviewRowLines = DevExpress.Utils.DefaultBoolean.[False]
        '
        'tnpPrecos
        '
        Me.tnpPrecos.Caption = "tnpPrecos"
        Me.tnpPrecos.Controls.Add(Me.SplitContainerControl3)
        Me.tnpPrecos.Name = "tnpPrecos"
        Me.tnpPrecos.PageText = "Preços por Fornecedor"
        Me.tnpPrecos.Size = New System.Drawing.Size(1175, 570)
        '
        'SplitContainerControl3
        '
        Me.SplitContainerControl3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl3.Name = "SplitContainerControl3"
        Me.SplitContainerControl3.Panel1.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitContainerControl3.Panel1.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl3.Panel1.Controls.Add(Me.gbFornecedoresPrecos)
        Me.SplitContainerControl3.Panel1.Text = "Panel1"
        Me.SplitContainerControl3.Panel2.Appearance.BackColor = System.Drawing.Color.White
        Me.SplitContainerControl3.Panel2.Appearance.Options.UseBackColor = True
        Me.SplitContainerControl3.Panel2.Controls.Add(Me.gbArtigos)
        Me.SplitContainerControl3.Panel2.Text = "Panel2"
        Me.SplitContainerControl3.Size = New System.Drawing.Size(1175, 570)
        Me.SplitContainerControl3.SplitterPosition = 282
        Me.SplitContainerControl3.TabIndex = 3
        Me.SplitContainerControl3.Text = "SplitContainerControl3"
        '
        'gbFornecedoresPrecos
        '
        Me.gbFornecedoresPrecos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbFornecedoresPrecos.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbFornecedoresPrecos.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFornecedoresPrecos.Appearance.Options.UseBorderColor = True
        Me.gbFornecedoresPrecos.Appearance.Options.UseFont = True
        Me.gbFornecedoresPrecos.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbFornecedoresPrecos.AppearanceCaption.Options.UseFont = True
        Me.gbFornecedoresPrecos.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbFornecedoresPrecos.Controls.Add(Me.gcFornecedoresPrecos)
        Me.gbFornecedoresPrecos.Location = New System.Drawing.Point(0, 7)
        Me.gbFornecedoresPrecos.LookAndFeel.SkinName = "The Bezier"
        Me.gbFornecedoresPrecos.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbFornecedoresPrecos.Name = "gbFornecedoresPrecos"
        Me.gbFornecedoresPrecos.Size = New System.Drawing.Size(282, 556)
        Me.gbFornecedoresPrecos.TabIndex = 1
        Me.gbFornecedoresPrecos.Text = "Fornecedores"
        '
        'gcFornecedoresPrecos
        '
        Me.gcFornecedoresPrecos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcFornecedoresPrecos.Location = New System.Drawing.Point(2, 27)
        Me.gcFornecedoresPrecos.MainView = Me.gc_tvFornecedoresPrecos
        Me.gcFornecedoresPrecos.Name = "gcFornecedoresPrecos"
        Me.gcFornecedoresPrecos.Size = New System.Drawing.Size(278, 527)
        Me.gcFornecedoresPrecos.TabIndex = 1
        Me.gcFornecedoresPrecos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvFornecedoresPrecos})
        '
        'gc_tvFornecedoresPrecos
        '
        Me.gc_tvFornecedoresPrecos.Appearance.EmptySpace.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.EmptySpace.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.GroupText.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.GroupText.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ItemFocused.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ItemFocused.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ItemHovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ItemHovered.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ItemNormal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ItemNormal.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ItemPressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ItemPressed.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ItemSelected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ItemSelected.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.AppearancePrint.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.AppearancePrint.FilterPanel.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.AppearancePrint.Item.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_tvFornecedoresPrecos.AppearancePrint.Item.Options.UseFont = True
        Me.gc_tvFornecedoresPrecos.GridControl = Me.gcFornecedoresPrecos
        Me.gc_tvFornecedoresPrecos.Name = "gc_tvFornecedoresPrecos"
        Me.gc_tvFornecedoresPrecos.OptionsTiles.GroupTextPadding = New System.Windows.Forms.Padding(12, 8, 12, 8)
        Me.gc_tvFornecedoresPrecos.OptionsTiles.HorizontalContentAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.gc_tvFornecedoresPrecos.OptionsTiles.IndentBetweenGroups = 0
        Me.gc_tvFornecedoresPrecos.OptionsTiles.IndentBetweenItems = 0
        Me.gc_tvFornecedoresPrecos.OptionsTiles.ItemSize = New System.Drawing.Size(130, 31)
        Me.gc_tvFornecedoresPrecos.OptionsTiles.LayoutMode = DevExpress.XtraGrid.Views.Tile.TileViewLayoutMode.Table
        Me.gc_tvFornecedoresPrecos.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvFornecedoresPrecos.OptionsTiles.Padding = New System.Windows.Forms.Padding(0)
        Me.gc_tvFornecedoresPrecos.OptionsTiles.RowCount = 0
        Me.gc_tvFornecedoresPrecos.TileColumns.Add(TableColumnDefinition9)
        TableRowDefinition9.Length.Value = 15.0R
        Me.gc_tvFornecedoresPrecos.TileRows.Add(TableRowDefinition9)
        TileViewItemElement12.Appearance.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement12.Appearance.Hovered.Options.UseFont = True
        TileViewItemElement12.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement12.Appearance.Normal.Options.UseFont = True
        TileViewItemElement12.Appearance.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement12.Appearance.Pressed.Options.UseFont = True
        TileViewItemElement12.Appearance.Selected.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        TileViewItemElement12.Appearance.Selected.Options.UseFont = True
        TileViewItemElement12.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement12.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.Squeeze
        TileViewItemElement12.Name = "Fornecedor"
        TileViewItemElement12.Text = "Fornecedor"
        TileViewItemElement12.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFornecedoresPrecos.TileTemplate.Add(TileViewItemElement12)
        '
        'gbArtigos
        '
        Me.gbArtigos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbArtigos.Appearance.BorderColor = System.Drawing.Color.White
        Me.gbArtigos.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigos.Appearance.Options.UseBorderColor = True
        Me.gbArtigos.Appearance.Options.UseFont = True
        Me.gbArtigos.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigos.AppearanceCaption.Options.UseFont = True
        Me.gbArtigos.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gbArtigos.Controls.Add(Me.gcArtigosPrecos)
        Me.gbArtigos.Controls.Add(Me.PanelControl1)
        Me.gbArtigos.Location = New System.Drawing.Point(0, 7)
        Me.gbArtigos.LookAndFeel.SkinName = "The Bezier"
        Me.gbArtigos.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbArtigos.Name = "gbArtigos"
        Me.gbArtigos.Size = New System.Drawing.Size(887, 556)
        Me.gbArtigos.TabIndex = 2
        Me.gbArtigos.Text = "Artigos"
        '
        'gcArtigosPrecos
        '
        Me.gcArtigosPrecos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigosPrecos.Location = New System.Drawing.Point(2, 55)
        Me.gcArtigosPrecos.MainView = Me.gc_gvArtigosPrecos
        Me.gcArtigosPrecos.Name = "gcArtigosPrecos"
        Me.gcArtigosPrecos.Size = New System.Drawing.Size(883, 499)
        Me.gcArtigosPrecos.TabIndex = 1
        Me.gcArtigosPrecos.ToolTipController = Me.ToolTipController1
        Me.gcArtigosPrecos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvArtigosPrecos})
        '
        'gc_gvArtigosPrecos
        '
        Me.gc_gvArtigosPrecos.ActiveFilterEnabled = False
        Me.gc_gvArtigosPrecos.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.Empty.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.Preview.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.Row.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvArtigosPrecos.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvArtigosPrecos.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvArtigosPrecos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvArtigosPrecos.GridControl = Me.gcArtigosPrecos
        Me.gc_gvArtigosPrecos.Name = "gc_gvArtigosPrecos"
        Me.gc_gvArtigosPrecos.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditForm
        Me.gc_gvArtigosPrecos.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvArtigosPrecos.OptionsCustomization.AllowFilter = False
        Me.gc_gvArtigosPrecos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvArtigosPrecos.OptionsEditForm.EditFormColumnCount = 1
        Me.gc_gvArtigosPrecos.OptionsEditForm.PopupEditFormWidth = 400
        Me.gc_gvArtigosPrecos.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvArtigosPrecos.OptionsPrint.AutoWidth = False
        Me.gc_gvArtigosPrecos.OptionsPrint.EnableAppearanceEvenRow = True
        Me.gc_gvArtigosPrecos.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvArtigosPrecos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigosPrecos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigosPrecos.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvArtigosPrecos.OptionsView.ShowGroupPanel = False
        Me.gc_gvArtigosPrecos.OptionsView.ShowIndicator = False
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl1.Controls.Add(Me.txtFicheiro)
        Me.PanelControl1.Controls.Add(Me.btnAbrirExcel)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(2, 27)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(883, 28)
        Me.PanelControl1.TabIndex = 5
        '
        'txtFicheiro
        '
        Me.txtFicheiro.Location = New System.Drawing.Point(0, 2)
        Me.txtFicheiro.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.txtFicheiro.Name = "txtFicheiro"
        Me.txtFicheiro.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtFicheiro.Properties.Appearance.Options.UseFont = True
        Me.txtFicheiro.Properties.ReadOnly = True
        Me.txtFicheiro.Size = New System.Drawing.Size(393, 24)
        Me.txtFicheiro.TabIndex = 3
        '
        'btnAbrirExcel
        '
        Me.btnAbrirExcel.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnAbrirExcel.Appearance.Options.UseFont = True
        Me.btnAbrirExcel.ImageOptions.Image = CType(resources.GetObject("btnAbrirExcel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAbrirExcel.Location = New System.Drawing.Point(399, 2)
        Me.btnAbrirExcel.Name = "btnAbrirExcel"
        Me.btnAbrirExcel.Size = New System.Drawing.Size(109, 23)
        Me.btnAbrirExcel.TabIndex = 4
        Me.btnAbrirExcel.Text = "Importar"
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(1342, 25)
        Me.lblTitle.TabIndex = 105
        Me.lblTitle.Text = resources.GetString("lblTitle.Text")
        '
        'btnSearchDocumento
        '
        Me.btnSearchDocumento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchDocumento.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSearchDocumento.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearchDocumento.Appearance.Options.UseBackColor = True
        Me.btnSearchDocumento.Appearance.Options.UseFont = True
        Me.btnSearchDocumento.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnSearchDocumento.Location = New System.Drawing.Point(1099, 33)
        Me.btnSearchDocumento.Name = "btnSearchDocumento"
        Me.btnSearchDocumento.Size = New System.Drawing.Size(134, 23)
        Me.btnSearchDocumento.TabIndex = 171
        Me.btnSearchDocumento.Text = "Pesquisar"
        '
        'btnAlterarEstado
        '
        Me.btnAlterarEstado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAlterarEstado.Appearance.BackColor = System.Drawing.Color.White
        Me.btnAlterarEstado.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnAlterarEstado.Appearance.Options.UseBackColor = True
        Me.btnAlterarEstado.Appearance.Options.UseFont = True
        Me.btnAlterarEstado.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnAlterarEstado.Location = New System.Drawing.Point(1099, 87)
        Me.btnAlterarEstado.Name = "btnAlterarEstado"
        Me.btnAlterarEstado.Size = New System.Drawing.Size(134, 24)
        Me.btnAlterarEstado.TabIndex = 172
        Me.btnAlterarEstado.Text = "Alterar Estado"
        '
        'gcCabecalho
        '
        Me.gcCabecalho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcCabecalho.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gcCabecalho.Controls.Add(Me.btnUltimo)
        Me.gcCabecalho.Controls.Add(Me.btnAlterarEstado)
        Me.gcCabecalho.Controls.Add(Me.btnPrimeiro)
        Me.gcCabecalho.Controls.Add(Me.btnSeguinte)
        Me.gcCabecalho.Controls.Add(Me.btnSearchDocumento)
        Me.gcCabecalho.Controls.Add(Me.btnAnterior)
        Me.gcCabecalho.Controls.Add(Me.txtNumDocExterno)
        Me.gcCabecalho.Controls.Add(Me.glueTiposDoc)
        Me.gcCabecalho.Controls.Add(Me.dtpDataDoc)
        Me.gcCabecalho.Controls.Add(Me.lblTipoDoc)
        Me.gcCabecalho.Controls.Add(Me.glueEstados)
        Me.gcCabecalho.Controls.Add(Me.txtNumeroDoc)
        Me.gcCabecalho.Controls.Add(Me.lblNrDoc)
        Me.gcCabecalho.Controls.Add(Me.txtEstado)
        Me.gcCabecalho.Controls.Add(Me.txtTipoDoc)
        Me.gcCabecalho.Controls.Add(lblDataDoc)
        Me.gcCabecalho.Controls.Add(Me.chkAnulado)
        Me.gcCabecalho.Controls.Add(Me.meHist_Obs)
        Me.gcCabecalho.Location = New System.Drawing.Point(12, 37)
        Me.gcCabecalho.Name = "gcCabecalho"
        Me.gcCabecalho.Size = New System.Drawing.Size(1235, 143)
        Me.gcCabecalho.TabIndex = 173
        '
        'FormPedidosCotacao
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1258, 801)
        Me.Controls.Add(Me.gcCabecalho)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.tabPane)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(916, 546)
        Me.Name = "FormPedidosCotacao"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Pedidos de Cotação"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.glueTiposDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTiposDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.meHist_Obs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.gbArtigosRequisitados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbArtigosRequisitados.ResumeLayout(False)
        CType(Me.gcArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.gbDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDetalhes.ResumeLayout(False)
        CType(Me.gcDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvDetalhes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPane.ResumeLayout(False)
        Me.tnpArtigos.ResumeLayout(False)
        CType(Me.SplitContainerControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl2.ResumeLayout(False)
        CType(Me.gbFornecedores, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFornecedores.ResumeLayout(False)
        CType(Me.gcFornecedores, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvFornecedores, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFamilias.ResumeLayout(False)
        CType(Me.gcFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpObservacoes.ResumeLayout(False)
        CType(Me.gbObservacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbObservacoes.ResumeLayout(False)
        Me.gbObservacoes.PerformLayout()
        Me.tnpEstados.ResumeLayout(False)
        CType(Me.gbHistoricoEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHistoricoEstados.ResumeLayout(False)
        CType(Me.gcEstados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpPrecos.ResumeLayout(False)
        CType(Me.SplitContainerControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl3.ResumeLayout(False)
        CType(Me.gbFornecedoresPrecos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbFornecedoresPrecos.ResumeLayout(False)
        CType(Me.gcFornecedoresPrecos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_tvFornecedoresPrecos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbArtigos.ResumeLayout(False)
        CType(Me.gcArtigosPrecos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvArtigosPrecos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.txtFicheiro.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcCabecalho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcCabecalho.ResumeLayout(False)
        Me.gcCabecalho.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

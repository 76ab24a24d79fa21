Partial Class FormRequisicoes
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRequisicoes))
        Me.gbCabecalho = New DevExpress.XtraEditors.GroupControl()
        Me.btnSearchDocumento = New DevExpress.XtraEditors.SimpleButton()
        Me.btnUltimo = New DevExpress.XtraEditors.SimpleButton()
        Me.txtNumDocExterno = New System.Windows.Forms.TextBox()
        Me.btnPrimeiro = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSeguinte = New DevExpress.XtraEditors.SimpleButton()
        Me.glueTiposDoc = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTiposDoc = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnAnterior = New DevExpress.XtraEditors.SimpleButton()
        Me.dtpDataDoc = New System.Windows.Forms.DateTimePicker()
        Me.chkAnulado = New System.Windows.Forms.CheckBox()
        Me.btnAlterarEstado = New DevExpress.XtraEditors.SimpleButton()
        Me.meHist_Obs = New DevExpress.XtraEditors.MemoEdit()
        Me.lblTipoDoc = New System.Windows.Forms.LinkLabel()
        Me.txtEstado = New System.Windows.Forms.TextBox()
        Me.lblDataDoc = New System.Windows.Forms.Label()
        Me.txtTipoDoc = New System.Windows.Forms.TextBox()
        Me.lblNrDoc = New System.Windows.Forms.Label()
        Me.txtNumeroDoc = New System.Windows.Forms.TextBox()
        Me.glueEstados = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl2 = New DevExpress.XtraLayout.LayoutControl()
        Me.GridLookUpEdit1 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridLookUpEdit2 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.gbDocDestino = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.glueArtigos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevArtigos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueDocsDestino = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevDocsDestino = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtPosDocDestino = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lblPosDocDestino = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblNumDocDestino = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblCodPai = New DevExpress.XtraLayout.LayoutControlItem()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btnGuardar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNovo = New DevExpress.XtraEditors.SimpleButton()
        Me.btnImprimir = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrevisualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnExportar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAnular = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSair = New DevExpress.XtraEditors.SimpleButton()
        Me.gbArtigosRequisitados = New DevExpress.XtraEditors.GroupControl()
        Me.gcArtigos = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvArtigos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbDetalhes = New DevExpress.XtraEditors.GroupControl()
        Me.gcDetalhes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvDetalhes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpArtigos = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.tnpObservacoes = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbObservacoes = New DevExpress.XtraEditors.GroupControl()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.tnpEstados = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbHistoricoEstados = New DevExpress.XtraEditors.GroupControl()
        Me.gcEstados = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvEstados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.gbCabecalho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCabecalho.SuspendLayout()
        CType(Me.glueTiposDoc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTiposDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.meHist_Obs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl2.SuspendLayout()
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbDocDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocDestino.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.glueArtigos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueDocsDestino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevDocsDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPosDocDestino.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPosDocDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNumDocDestino, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCodPai, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tnpObservacoes.SuspendLayout()
        CType(Me.gbObservacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbObservacoes.SuspendLayout()
        Me.tnpEstados.SuspendLayout()
        CType(Me.gbHistoricoEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHistoricoEstados.SuspendLayout()
        CType(Me.gcEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbCabecalho
        '
        Me.gbCabecalho.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCabecalho.Appearance.BackColor = System.Drawing.Color.White
        Me.gbCabecalho.Appearance.Options.UseBackColor = True
        Me.gbCabecalho.AppearanceCaption.BackColor = System.Drawing.Color.White
        Me.gbCabecalho.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 12.0!, System.Drawing.FontStyle.Bold)
        Me.gbCabecalho.AppearanceCaption.Options.UseBackColor = True
        Me.gbCabecalho.AppearanceCaption.Options.UseFont = True
        Me.gbCabecalho.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gbCabecalho.Controls.Add(Me.btnSearchDocumento)
        Me.gbCabecalho.Controls.Add(Me.btnUltimo)
        Me.gbCabecalho.Controls.Add(Me.txtNumDocExterno)
        Me.gbCabecalho.Controls.Add(Me.btnPrimeiro)
        Me.gbCabecalho.Controls.Add(Me.btnSeguinte)
        Me.gbCabecalho.Controls.Add(Me.glueTiposDoc)
        Me.gbCabecalho.Controls.Add(Me.btnAnterior)
        Me.gbCabecalho.Controls.Add(Me.dtpDataDoc)
        Me.gbCabecalho.Controls.Add(Me.chkAnulado)
        Me.gbCabecalho.Controls.Add(Me.btnAlterarEstado)
        Me.gbCabecalho.Controls.Add(Me.meHist_Obs)
        Me.gbCabecalho.Controls.Add(Me.lblTipoDoc)
        Me.gbCabecalho.Controls.Add(Me.txtEstado)
        Me.gbCabecalho.Controls.Add(Me.lblDataDoc)
        Me.gbCabecalho.Controls.Add(Me.txtTipoDoc)
        Me.gbCabecalho.Controls.Add(Me.lblNrDoc)
        Me.gbCabecalho.Controls.Add(Me.txtNumeroDoc)
        Me.gbCabecalho.Controls.Add(Me.glueEstados)
        Me.gbCabecalho.Controls.Add(Me.GroupControl1)
        Me.gbCabecalho.Controls.Add(Me.gbDocDestino)
        Me.gbCabecalho.Location = New System.Drawing.Point(12, 37)
        Me.gbCabecalho.LookAndFeel.SkinName = "The Bezier"
        Me.gbCabecalho.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbCabecalho.Name = "gbCabecalho"
        Me.gbCabecalho.Size = New System.Drawing.Size(1123, 147)
        Me.gbCabecalho.TabIndex = 0
        Me.gbCabecalho.Text = "Requisição"
        '
        'btnSearchDocumento
        '
        Me.btnSearchDocumento.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearchDocumento.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSearchDocumento.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSearchDocumento.Appearance.Options.UseBackColor = True
        Me.btnSearchDocumento.Appearance.Options.UseFont = True
        Me.btnSearchDocumento.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnSearchDocumento.Location = New System.Drawing.Point(654, 35)
        Me.btnSearchDocumento.LookAndFeel.SkinName = "The Bezier"
        Me.btnSearchDocumento.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSearchDocumento.Name = "btnSearchDocumento"
        Me.btnSearchDocumento.Size = New System.Drawing.Size(119, 22)
        Me.btnSearchDocumento.TabIndex = 173
        Me.btnSearchDocumento.Text = "Pesquisar"
        '
        'btnUltimo
        '
        Me.btnUltimo.ImageOptions.Image = CType(resources.GetObject("btnUltimo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUltimo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnUltimo.Location = New System.Drawing.Point(171, 90)
        Me.btnUltimo.Name = "btnUltimo"
        Me.btnUltimo.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnUltimo.Size = New System.Drawing.Size(25, 22)
        Me.btnUltimo.TabIndex = 112
        '
        'txtNumDocExterno
        '
        Me.txtNumDocExterno.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNumDocExterno.BackColor = System.Drawing.Color.White
        Me.txtNumDocExterno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumDocExterno.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumDocExterno.Location = New System.Drawing.Point(237, 35)
        Me.txtNumDocExterno.Name = "txtNumDocExterno"
        Me.txtNumDocExterno.Size = New System.Drawing.Size(411, 23)
        Me.txtNumDocExterno.TabIndex = 143
        Me.txtNumDocExterno.Text = "ABC123456"
        '
        'btnPrimeiro
        '
        Me.btnPrimeiro.ImageOptions.Image = CType(resources.GetObject("btnPrimeiro.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrimeiro.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnPrimeiro.Location = New System.Drawing.Point(78, 90)
        Me.btnPrimeiro.Name = "btnPrimeiro"
        Me.btnPrimeiro.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnPrimeiro.Size = New System.Drawing.Size(23, 22)
        Me.btnPrimeiro.TabIndex = 109
        '
        'btnSeguinte
        '
        Me.btnSeguinte.ImageOptions.Image = CType(resources.GetObject("btnSeguinte.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSeguinte.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnSeguinte.Location = New System.Drawing.Point(142, 90)
        Me.btnSeguinte.Name = "btnSeguinte"
        Me.btnSeguinte.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnSeguinte.Size = New System.Drawing.Size(23, 22)
        Me.btnSeguinte.TabIndex = 111
        '
        'glueTiposDoc
        '
        Me.glueTiposDoc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueTiposDoc.Location = New System.Drawing.Point(237, 6)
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
        Me.glueTiposDoc.Size = New System.Drawing.Size(536, 24)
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
        'btnAnterior
        '
        Me.btnAnterior.ImageOptions.Image = CType(resources.GetObject("btnAnterior.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnterior.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnAnterior.Location = New System.Drawing.Point(107, 90)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnAnterior.Size = New System.Drawing.Size(23, 22)
        Me.btnAnterior.TabIndex = 110
        '
        'dtpDataDoc
        '
        Me.dtpDataDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataDoc.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataDoc.Location = New System.Drawing.Point(78, 62)
        Me.dtpDataDoc.Name = "dtpDataDoc"
        Me.dtpDataDoc.Size = New System.Drawing.Size(118, 23)
        Me.dtpDataDoc.TabIndex = 145
        '
        'chkAnulado
        '
        Me.chkAnulado.AutoSize = True
        Me.chkAnulado.Enabled = False
        Me.chkAnulado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAnulado.Location = New System.Drawing.Point(78, 119)
        Me.chkAnulado.Name = "chkAnulado"
        Me.chkAnulado.Size = New System.Drawing.Size(101, 21)
        Me.chkAnulado.TabIndex = 147
        Me.chkAnulado.Text = "Cancelada"
        Me.chkAnulado.UseVisualStyleBackColor = True
        '
        'btnAlterarEstado
        '
        Me.btnAlterarEstado.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAlterarEstado.Appearance.BackColor = System.Drawing.Color.White
        Me.btnAlterarEstado.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAlterarEstado.Appearance.Options.UseBackColor = True
        Me.btnAlterarEstado.Appearance.Options.UseFont = True
        Me.btnAlterarEstado.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnAlterarEstado.Location = New System.Drawing.Point(654, 90)
        Me.btnAlterarEstado.LookAndFeel.SkinName = "The Bezier"
        Me.btnAlterarEstado.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAlterarEstado.Name = "btnAlterarEstado"
        Me.btnAlterarEstado.Size = New System.Drawing.Size(119, 23)
        Me.btnAlterarEstado.TabIndex = 168
        Me.btnAlterarEstado.Text = "Alterar Estado"
        '
        'meHist_Obs
        '
        Me.meHist_Obs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.meHist_Obs.Location = New System.Drawing.Point(237, 118)
        Me.meHist_Obs.Name = "meHist_Obs"
        Me.meHist_Obs.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.meHist_Obs.Properties.Appearance.Options.UseFont = True
        Me.meHist_Obs.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.meHist_Obs.Size = New System.Drawing.Size(536, 24)
        Me.meHist_Obs.TabIndex = 169
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.AutoSize = True
        Me.lblTipoDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoDoc.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTipoDoc.Location = New System.Drawing.Point(3, 8)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.Size = New System.Drawing.Size(69, 17)
        Me.lblTipoDoc.TabIndex = 165
        Me.lblTipoDoc.TabStop = True
        Me.lblTipoDoc.Text = "Tipo Doc:"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtEstado
        '
        Me.txtEstado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEstado.BackColor = System.Drawing.SystemColors.Control
        Me.txtEstado.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtEstado.Enabled = False
        Me.txtEstado.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEstado.Location = New System.Drawing.Point(237, 62)
        Me.txtEstado.Name = "txtEstado"
        Me.txtEstado.Size = New System.Drawing.Size(536, 23)
        Me.txtEstado.TabIndex = 163
        Me.txtEstado.Text = "Aguarda Aprovação"
        '
        'lblDataDoc
        '
        Me.lblDataDoc.AutoSize = True
        Me.lblDataDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataDoc.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblDataDoc.Location = New System.Drawing.Point(3, 64)
        Me.lblDataDoc.Name = "lblDataDoc"
        Me.lblDataDoc.Size = New System.Drawing.Size(41, 17)
        Me.lblDataDoc.TabIndex = 151
        Me.lblDataDoc.Text = "Data"
        Me.lblDataDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTipoDoc
        '
        Me.txtTipoDoc.BackColor = System.Drawing.SystemColors.Control
        Me.txtTipoDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTipoDoc.Enabled = False
        Me.txtTipoDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTipoDoc.Location = New System.Drawing.Point(78, 6)
        Me.txtTipoDoc.Name = "txtTipoDoc"
        Me.txtTipoDoc.Size = New System.Drawing.Size(118, 23)
        Me.txtTipoDoc.TabIndex = 149
        Me.txtTipoDoc.Text = "REQ1"
        Me.txtTipoDoc.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblNrDoc
        '
        Me.lblNrDoc.AutoSize = True
        Me.lblNrDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNrDoc.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.lblNrDoc.Location = New System.Drawing.Point(3, 33)
        Me.lblNrDoc.Name = "lblNrDoc"
        Me.lblNrDoc.Size = New System.Drawing.Size(23, 17)
        Me.lblNrDoc.TabIndex = 148
        Me.lblNrDoc.Text = "Nº"
        Me.lblNrDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNumeroDoc
        '
        Me.txtNumeroDoc.BackColor = System.Drawing.Color.White
        Me.txtNumeroDoc.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNumeroDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumeroDoc.Location = New System.Drawing.Point(78, 34)
        Me.txtNumeroDoc.Name = "txtNumeroDoc"
        Me.txtNumeroDoc.Size = New System.Drawing.Size(118, 23)
        Me.txtNumeroDoc.TabIndex = 141
        Me.txtNumeroDoc.Text = "REQ1-2018.0001"
        '
        'glueEstados
        '
        Me.glueEstados.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueEstados.Location = New System.Drawing.Point(237, 90)
        Me.glueEstados.Name = "glueEstados"
        Me.glueEstados.Properties.ActionButtonIndex = 1
        Me.glueEstados.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueEstados.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueEstados.Properties.Appearance.Options.UseFont = True
        Me.glueEstados.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstados.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstados.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstados.Properties.NullText = "Selecione um estado..."
        Me.glueEstados.Properties.PopupView = Me.gluevEstados
        Me.glueEstados.Properties.ShowFooter = False
        Me.glueEstados.Properties.UseCtrlScroll = True
        Me.glueEstados.Size = New System.Drawing.Size(411, 24)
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
        'GroupControl1
        '
        Me.GroupControl1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupControl1.Appearance.BackColor = System.Drawing.Color.White
        Me.GroupControl1.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupControl1.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GroupControl1.Appearance.Options.UseBackColor = True
        Me.GroupControl1.Appearance.Options.UseBorderColor = True
        Me.GroupControl1.Appearance.Options.UseFont = True
        Me.GroupControl1.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GroupControl1.AppearanceCaption.Options.UseFont = True
        Me.GroupControl1.Controls.Add(Me.LayoutControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(785, 6)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(335, 135)
        Me.GroupControl1.TabIndex = 172
        Me.GroupControl1.Text = "Gerar Linhas"
        Me.GroupControl1.Visible = False
        '
        'LayoutControl2
        '
        Me.LayoutControl2.BackColor = System.Drawing.Color.Transparent
        Me.LayoutControl2.Controls.Add(Me.GridLookUpEdit1)
        Me.LayoutControl2.Controls.Add(Me.GridLookUpEdit2)
        Me.LayoutControl2.Controls.Add(Me.TextEdit1)
        Me.LayoutControl2.Location = New System.Drawing.Point(5, 30)
        Me.LayoutControl2.Name = "LayoutControl2"
        Me.LayoutControl2.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(910, 313, 650, 400)
        Me.LayoutControl2.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl2.Root = Me.LayoutControlGroup2
        Me.LayoutControl2.Size = New System.Drawing.Size(324, 99)
        Me.LayoutControl2.TabIndex = 171
        Me.LayoutControl2.Text = "LayoutControl1"
        '
        'GridLookUpEdit1
        '
        Me.GridLookUpEdit1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridLookUpEdit1.Location = New System.Drawing.Point(128, 36)
        Me.GridLookUpEdit1.Name = "GridLookUpEdit1"
        Me.GridLookUpEdit1.Properties.AllowMouseWheel = False
        Me.GridLookUpEdit1.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridLookUpEdit1.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridLookUpEdit1.Properties.Appearance.Options.UseFont = True
        Me.GridLookUpEdit1.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.GridLookUpEdit1.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GridLookUpEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit1.Properties.NullText = ""
        Me.GridLookUpEdit1.Properties.PopupView = Me.GridView1
        Me.GridLookUpEdit1.Properties.ShowFooter = False
        Me.GridLookUpEdit1.Properties.UseCtrlScroll = True
        Me.GridLookUpEdit1.Size = New System.Drawing.Size(184, 20)
        Me.GridLookUpEdit1.StyleController = Me.LayoutControl2
        Me.GridLookUpEdit1.TabIndex = 173
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsCustomization.AllowColumnMoving = False
        Me.GridView1.OptionsCustomization.AllowFilter = False
        Me.GridView1.OptionsCustomization.AllowGroup = False
        Me.GridView1.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView1.OptionsFind.ShowCloseButton = False
        Me.GridView1.OptionsFind.ShowFindButton = False
        Me.GridView1.OptionsMenu.EnableColumnMenu = False
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView1.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'GridLookUpEdit2
        '
        Me.GridLookUpEdit2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridLookUpEdit2.Location = New System.Drawing.Point(128, 12)
        Me.GridLookUpEdit2.Name = "GridLookUpEdit2"
        Me.GridLookUpEdit2.Properties.ActionButtonIndex = 1
        Me.GridLookUpEdit2.Properties.AllowMouseWheel = False
        Me.GridLookUpEdit2.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridLookUpEdit2.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.GridLookUpEdit2.Properties.Appearance.Options.UseFont = True
        Me.GridLookUpEdit2.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.GridLookUpEdit2.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.GridLookUpEdit2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit2.Properties.NullText = "STOCK"
        Me.GridLookUpEdit2.Properties.PopupView = Me.GridView2
        Me.GridLookUpEdit2.Properties.ShowFooter = False
        Me.GridLookUpEdit2.Properties.UseCtrlScroll = True
        Me.GridLookUpEdit2.Size = New System.Drawing.Size(93, 20)
        Me.GridLookUpEdit2.StyleController = Me.LayoutControl2
        Me.GridLookUpEdit2.TabIndex = 172
        '
        'GridView2
        '
        Me.GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsCustomization.AllowColumnMoving = False
        Me.GridView2.OptionsCustomization.AllowFilter = False
        Me.GridView2.OptionsCustomization.AllowGroup = False
        Me.GridView2.OptionsCustomization.AllowQuickHideColumns = False
        Me.GridView2.OptionsFind.ShowCloseButton = False
        Me.GridView2.OptionsFind.ShowFindButton = False
        Me.GridView2.OptionsMenu.EnableColumnMenu = False
        Me.GridView2.OptionsMenu.EnableFooterMenu = False
        Me.GridView2.OptionsMenu.EnableGroupPanelMenu = False
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridView2.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridView2.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView2.OptionsView.ShowAutoFilterRow = True
        Me.GridView2.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.GridView2.OptionsView.ShowGroupPanel = False
        Me.GridView2.OptionsView.ShowIndicator = False
        '
        'TextEdit1
        '
        Me.TextEdit1.Enabled = False
        Me.TextEdit1.Location = New System.Drawing.Point(260, 12)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(52, 20)
        Me.TextEdit1.StyleController = Me.LayoutControl2
        Me.TextEdit1.TabIndex = 5
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem2, Me.LayoutControlItem3})
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(324, 99)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.TextEdit1
        Me.LayoutControlItem1.Location = New System.Drawing.Point(213, 0)
        Me.LayoutControlItem1.Name = "lblPosDocDestino"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(91, 24)
        Me.LayoutControlItem1.Text = "Pos.:"
        Me.LayoutControlItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(30, 17)
        Me.LayoutControlItem1.TextToControlDistance = 5
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.AppearanceItemCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutControlItem2.AppearanceItemCaption.BackColor2 = System.Drawing.Color.Transparent
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseBackColor = True
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.GridLookUpEdit2
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem2.Name = "lblNumDocDestino"
        Me.LayoutControlItem2.OptionsPrint.AppearanceItemCaption.BackColor = System.Drawing.Color.White
        Me.LayoutControlItem2.OptionsPrint.AppearanceItemCaption.BackColor2 = System.Drawing.Color.White
        Me.LayoutControlItem2.OptionsPrint.AppearanceItemCaption.Options.UseBackColor = True
        Me.LayoutControlItem2.Size = New System.Drawing.Size(213, 24)
        Me.LayoutControlItem2.Text = "Nº Doc."
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(113, 17)
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.AppearanceItemCaption.BackColor = System.Drawing.Color.Transparent
        Me.LayoutControlItem3.AppearanceItemCaption.BackColor2 = System.Drawing.Color.Transparent
        Me.LayoutControlItem3.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseBackColor = True
        Me.LayoutControlItem3.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem3.Control = Me.GridLookUpEdit1
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItem3.Name = "lblCodPai"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(304, 55)
        Me.LayoutControlItem3.Text = "Artigo Composto"
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(113, 17)
        '
        'gbDocDestino
        '
        Me.gbDocDestino.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDocDestino.Appearance.BackColor = System.Drawing.Color.White
        Me.gbDocDestino.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbDocDestino.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDocDestino.Appearance.Options.UseBackColor = True
        Me.gbDocDestino.Appearance.Options.UseBorderColor = True
        Me.gbDocDestino.Appearance.Options.UseFont = True
        Me.gbDocDestino.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDocDestino.AppearanceCaption.Options.UseFont = True
        Me.gbDocDestino.Controls.Add(Me.LayoutControl1)
        Me.gbDocDestino.Location = New System.Drawing.Point(785, 11)
        Me.gbDocDestino.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.gbDocDestino.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbDocDestino.Name = "gbDocDestino"
        Me.gbDocDestino.Size = New System.Drawing.Size(335, 116)
        Me.gbDocDestino.TabIndex = 172
        Me.gbDocDestino.Text = "Gerar Linhas"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.glueArtigos)
        Me.LayoutControl1.Controls.Add(Me.glueDocsDestino)
        Me.LayoutControl1.Controls.Add(Me.txtPosDocDestino)
        Me.LayoutControl1.Location = New System.Drawing.Point(5, 30)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(910, 313, 650, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(324, 65)
        Me.LayoutControl1.TabIndex = 171
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'glueArtigos
        '
        Me.glueArtigos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueArtigos.Location = New System.Drawing.Point(121, 37)
        Me.glueArtigos.Name = "glueArtigos"
        Me.glueArtigos.Properties.AllowMouseWheel = False
        Me.glueArtigos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.glueArtigos.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.glueArtigos.Properties.Appearance.Options.UseFont = True
        Me.glueArtigos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueArtigos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueArtigos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueArtigos.Properties.NullText = ""
        Me.glueArtigos.Properties.PopupView = Me.gluevArtigos
        Me.glueArtigos.Properties.ShowFooter = False
        Me.glueArtigos.Properties.UseCtrlScroll = True
        Me.glueArtigos.Size = New System.Drawing.Size(198, 20)
        Me.glueArtigos.StyleController = Me.LayoutControl1
        Me.glueArtigos.TabIndex = 173
        '
        'gluevArtigos
        '
        Me.gluevArtigos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevArtigos.Name = "gluevArtigos"
        Me.gluevArtigos.OptionsCustomization.AllowColumnMoving = False
        Me.gluevArtigos.OptionsCustomization.AllowFilter = False
        Me.gluevArtigos.OptionsCustomization.AllowGroup = False
        Me.gluevArtigos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevArtigos.OptionsFind.ShowCloseButton = False
        Me.gluevArtigos.OptionsFind.ShowFindButton = False
        Me.gluevArtigos.OptionsMenu.EnableColumnMenu = False
        Me.gluevArtigos.OptionsMenu.EnableFooterMenu = False
        Me.gluevArtigos.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevArtigos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevArtigos.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevArtigos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevArtigos.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevArtigos.OptionsView.ShowAutoFilterRow = True
        Me.gluevArtigos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevArtigos.OptionsView.ShowGroupPanel = False
        Me.gluevArtigos.OptionsView.ShowIndicator = False
        '
        'glueDocsDestino
        '
        Me.glueDocsDestino.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueDocsDestino.Location = New System.Drawing.Point(121, 5)
        Me.glueDocsDestino.Name = "glueDocsDestino"
        Me.glueDocsDestino.Properties.ActionButtonIndex = 1
        Me.glueDocsDestino.Properties.AllowMouseWheel = False
        Me.glueDocsDestino.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.glueDocsDestino.Properties.Appearance.Font = New System.Drawing.Font("Verdana", 8.25!)
        Me.glueDocsDestino.Properties.Appearance.Options.UseFont = True
        Me.glueDocsDestino.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueDocsDestino.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueDocsDestino.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueDocsDestino.Properties.NullText = "STOCK"
        Me.glueDocsDestino.Properties.PopupView = Me.gluevDocsDestino
        Me.glueDocsDestino.Properties.ShowFooter = False
        Me.glueDocsDestino.Properties.UseCtrlScroll = True
        Me.glueDocsDestino.Size = New System.Drawing.Size(101, 20)
        Me.glueDocsDestino.StyleController = Me.LayoutControl1
        Me.glueDocsDestino.TabIndex = 172
        '
        'gluevDocsDestino
        '
        Me.gluevDocsDestino.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevDocsDestino.Name = "gluevDocsDestino"
        Me.gluevDocsDestino.OptionsCustomization.AllowColumnMoving = False
        Me.gluevDocsDestino.OptionsCustomization.AllowFilter = False
        Me.gluevDocsDestino.OptionsCustomization.AllowGroup = False
        Me.gluevDocsDestino.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevDocsDestino.OptionsFind.ShowCloseButton = False
        Me.gluevDocsDestino.OptionsFind.ShowFindButton = False
        Me.gluevDocsDestino.OptionsMenu.EnableColumnMenu = False
        Me.gluevDocsDestino.OptionsMenu.EnableFooterMenu = False
        Me.gluevDocsDestino.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevDocsDestino.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevDocsDestino.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevDocsDestino.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevDocsDestino.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevDocsDestino.OptionsView.ShowAutoFilterRow = True
        Me.gluevDocsDestino.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevDocsDestino.OptionsView.ShowGroupPanel = False
        Me.gluevDocsDestino.OptionsView.ShowIndicator = False
        '
        'txtPosDocDestino
        '
        Me.txtPosDocDestino.Enabled = False
        Me.txtPosDocDestino.Location = New System.Drawing.Point(267, 5)
        Me.txtPosDocDestino.Name = "txtPosDocDestino"
        Me.txtPosDocDestino.Size = New System.Drawing.Size(52, 22)
        Me.txtPosDocDestino.StyleController = Me.LayoutControl1
        Me.txtPosDocDestino.TabIndex = 5
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lblPosDocDestino, Me.lblNumDocDestino, Me.lblCodPai})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(324, 65)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'lblPosDocDestino
        '
        Me.lblPosDocDestino.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPosDocDestino.AppearanceItemCaption.Options.UseFont = True
        Me.lblPosDocDestino.Control = Me.txtPosDocDestino
        Me.lblPosDocDestino.Location = New System.Drawing.Point(227, 0)
        Me.lblPosDocDestino.Name = "lblPosDocDestino"
        Me.lblPosDocDestino.Size = New System.Drawing.Size(97, 32)
        Me.lblPosDocDestino.Text = "Pos.:"
        Me.lblPosDocDestino.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.AutoSize
        Me.lblPosDocDestino.TextSize = New System.Drawing.Size(30, 17)
        Me.lblPosDocDestino.TextToControlDistance = 5
        '
        'lblNumDocDestino
        '
        Me.lblNumDocDestino.AppearanceItemCaption.BackColor = System.Drawing.Color.White
        Me.lblNumDocDestino.AppearanceItemCaption.BackColor2 = System.Drawing.Color.White
        Me.lblNumDocDestino.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblNumDocDestino.AppearanceItemCaption.Options.UseBackColor = True
        Me.lblNumDocDestino.AppearanceItemCaption.Options.UseFont = True
        Me.lblNumDocDestino.Control = Me.glueDocsDestino
        Me.lblNumDocDestino.Location = New System.Drawing.Point(0, 0)
        Me.lblNumDocDestino.Name = "lblNumDocDestino"
        Me.lblNumDocDestino.OptionsPrint.AppearanceItemCaption.BackColor = System.Drawing.Color.White
        Me.lblNumDocDestino.OptionsPrint.AppearanceItemCaption.BackColor2 = System.Drawing.Color.White
        Me.lblNumDocDestino.OptionsPrint.AppearanceItemCaption.Options.UseBackColor = True
        Me.lblNumDocDestino.Size = New System.Drawing.Size(227, 32)
        Me.lblNumDocDestino.Text = "Nº Doc."
        Me.lblNumDocDestino.TextSize = New System.Drawing.Size(113, 17)
        '
        'lblCodPai
        '
        Me.lblCodPai.AppearanceItemCaption.BackColor = System.Drawing.Color.White
        Me.lblCodPai.AppearanceItemCaption.BackColor2 = System.Drawing.Color.White
        Me.lblCodPai.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodPai.AppearanceItemCaption.Options.UseBackColor = True
        Me.lblCodPai.AppearanceItemCaption.Options.UseFont = True
        Me.lblCodPai.Control = Me.glueArtigos
        Me.lblCodPai.Location = New System.Drawing.Point(0, 32)
        Me.lblCodPai.Name = "lblCodPai"
        Me.lblCodPai.Size = New System.Drawing.Size(324, 33)
        Me.lblCodPai.Text = "Artigo Composto"
        Me.lblCodPai.TextSize = New System.Drawing.Size(113, 17)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnGuardar, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.btnNovo, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnImprimir, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.btnPrevisualizar, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.btnExportar, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.btnAnular, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSair, 0, 8)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(1098, 190)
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
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(40, 415)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'btnGuardar
        '
        Me.btnGuardar.ImageOptions.Image = CType(resources.GetObject("btnGuardar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGuardar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnGuardar.Location = New System.Drawing.Point(3, 41)
        Me.btnGuardar.Name = "btnGuardar"
        Me.btnGuardar.Size = New System.Drawing.Size(34, 32)
        Me.btnGuardar.TabIndex = 173
        '
        'btnNovo
        '
        Me.btnNovo.ImageOptions.Image = CType(resources.GetObject("btnNovo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNovo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNovo.Location = New System.Drawing.Point(3, 3)
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(34, 32)
        Me.btnNovo.TabIndex = 172
        '
        'btnImprimir
        '
        Me.btnImprimir.ImageOptions.Image = CType(resources.GetObject("btnImprimir.ImageOptions.Image"), System.Drawing.Image)
        Me.btnImprimir.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnImprimir.Location = New System.Drawing.Point(3, 153)
        Me.btnImprimir.Name = "btnImprimir"
        Me.btnImprimir.Size = New System.Drawing.Size(34, 32)
        Me.btnImprimir.TabIndex = 174
        Me.btnImprimir.Visible = False
        '
        'btnPrevisualizar
        '
        Me.btnPrevisualizar.ImageOptions.Image = CType(resources.GetObject("btnPrevisualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrevisualizar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrevisualizar.Location = New System.Drawing.Point(3, 191)
        Me.btnPrevisualizar.Name = "btnPrevisualizar"
        Me.btnPrevisualizar.Size = New System.Drawing.Size(34, 32)
        Me.btnPrevisualizar.TabIndex = 175
        Me.btnPrevisualizar.Visible = False
        '
        'btnExportar
        '
        Me.btnExportar.ImageOptions.Image = CType(resources.GetObject("btnExportar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnExportar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnExportar.Location = New System.Drawing.Point(3, 229)
        Me.btnExportar.Name = "btnExportar"
        Me.btnExportar.Size = New System.Drawing.Size(34, 32)
        Me.btnExportar.TabIndex = 176
        Me.btnExportar.Visible = False
        '
        'btnAnular
        '
        Me.btnAnular.ImageOptions.Image = CType(resources.GetObject("btnAnular.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnular.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAnular.Location = New System.Drawing.Point(3, 341)
        Me.btnAnular.Name = "btnAnular"
        Me.btnAnular.Size = New System.Drawing.Size(34, 32)
        Me.btnAnular.TabIndex = 177
        Me.btnAnular.Visible = False
        '
        'btnSair
        '
        Me.btnSair.ImageOptions.Image = CType(resources.GetObject("btnSair.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSair.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSair.Location = New System.Drawing.Point(3, 379)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(34, 32)
        Me.btnSair.TabIndex = 178
        '
        'gbArtigosRequisitados
        '
        Me.gbArtigosRequisitados.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbArtigosRequisitados.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosRequisitados.Appearance.Options.UseBorderColor = True
        Me.gbArtigosRequisitados.Appearance.Options.UseFont = True
        Me.gbArtigosRequisitados.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbArtigosRequisitados.AppearanceCaption.Options.UseFont = True
        Me.gbArtigosRequisitados.Controls.Add(Me.gcArtigos)
        Me.gbArtigosRequisitados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbArtigosRequisitados.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbArtigosRequisitados.Location = New System.Drawing.Point(0, 0)
        Me.gbArtigosRequisitados.Name = "gbArtigosRequisitados"
        Me.gbArtigosRequisitados.Size = New System.Drawing.Size(771, 382)
        Me.gbArtigosRequisitados.TabIndex = 3
        Me.gbArtigosRequisitados.Text = "Artigos Requisitados"
        '
        'gcArtigos
        '
        Me.gcArtigos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigos.Location = New System.Drawing.Point(2, 27)
        Me.gcArtigos.MainView = Me.gc_gvArtigos
        Me.gcArtigos.Name = "gcArtigos"
        Me.gcArtigos.Size = New System.Drawing.Size(767, 353)
        Me.gcArtigos.TabIndex = 59
        Me.gcArtigos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvArtigos})
        '
        'gc_gvArtigos
        '
        Me.gc_gvArtigos.GridControl = Me.gcArtigos
        Me.gc_gvArtigos.Name = "gc_gvArtigos"
        Me.gc_gvArtigos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvArtigos.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditFormInplaceHideCurrentRow
        Me.gc_gvArtigos.OptionsCustomization.AllowFilter = False
        Me.gc_gvArtigos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvArtigos.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvArtigos.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvArtigos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigos.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Top
        Me.gc_gvArtigos.OptionsView.ShowGroupPanel = False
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
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.gbArtigosRequisitados)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbDetalhes)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1080, 382)
        Me.SplitContainerControl1.SplitterPosition = 771
        Me.SplitContainerControl1.TabIndex = 4
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'gbDetalhes
        '
        Me.gbDetalhes.Appearance.BackColor = System.Drawing.Color.White
        Me.gbDetalhes.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbDetalhes.Appearance.Options.UseBackColor = True
        Me.gbDetalhes.Appearance.Options.UseBorderColor = True
        Me.gbDetalhes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDetalhes.AppearanceCaption.Options.UseFont = True
        Me.gbDetalhes.Controls.Add(Me.gcDetalhes)
        Me.gbDetalhes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbDetalhes.Location = New System.Drawing.Point(0, 0)
        Me.gbDetalhes.Name = "gbDetalhes"
        Me.gbDetalhes.Size = New System.Drawing.Size(299, 382)
        Me.gbDetalhes.TabIndex = 97
        Me.gbDetalhes.Text = "Detalhes"
        '
        'gcDetalhes
        '
        Me.gcDetalhes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcDetalhes.Location = New System.Drawing.Point(2, 27)
        Me.gcDetalhes.MainView = Me.gc_gvDetalhes
        Me.gcDetalhes.Name = "gcDetalhes"
        Me.gcDetalhes.Size = New System.Drawing.Size(295, 353)
        Me.gcDetalhes.TabIndex = 58
        Me.gcDetalhes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvDetalhes})
        '
        'gc_gvDetalhes
        '
        Me.gc_gvDetalhes.GridControl = Me.gcDetalhes
        Me.gc_gvDetalhes.Name = "gc_gvDetalhes"
        Me.gc_gvDetalhes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvDetalhes.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditFormInplaceHideCurrentRow
        Me.gc_gvDetalhes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvDetalhes.OptionsEditForm.EditFormColumnCount = 1
        Me.gc_gvDetalhes.OptionsEditForm.PopupEditFormWidth = 250
        Me.gc_gvDetalhes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvDetalhes.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvDetalhes.OptionsView.ColumnAutoWidth = False
        Me.gc_gvDetalhes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvDetalhes.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Top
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
        Me.tabPane.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Appearance.Options.UseFont = True
        Me.tabPane.AppearanceButton.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Hovered.Options.UseFont = True
        Me.tabPane.AppearanceButton.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Normal.Options.UseFont = True
        Me.tabPane.AppearanceButton.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Pressed.Options.UseFont = True
        Me.tabPane.Controls.Add(Me.tnpArtigos)
        Me.tabPane.Controls.Add(Me.tnpObservacoes)
        Me.tabPane.Controls.Add(Me.tnpEstados)
        Me.tabPane.Location = New System.Drawing.Point(12, 190)
        Me.tabPane.Name = "tabPane"
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpArtigos, Me.tnpObservacoes, Me.tnpEstados})
        Me.tabPane.RegularSize = New System.Drawing.Size(1080, 415)
        Me.tabPane.SelectedPage = Me.tnpArtigos
        Me.tabPane.Size = New System.Drawing.Size(1080, 415)
        Me.tabPane.TabIndex = 5
        Me.tabPane.Text = "TabPane1"
        '
        'tnpArtigos
        '
        Me.tnpArtigos.Caption = "TabNavigationPage1"
        Me.tnpArtigos.Controls.Add(Me.SplitContainerControl1)
        Me.tnpArtigos.Name = "tnpArtigos"
        Me.tnpArtigos.PageText = "Artigos"
        Me.tnpArtigos.Size = New System.Drawing.Size(1080, 382)
        '
        'tnpObservacoes
        '
        Me.tnpObservacoes.Caption = "TabNavigationPage2"
        Me.tnpObservacoes.Controls.Add(Me.gbObservacoes)
        Me.tnpObservacoes.Name = "tnpObservacoes"
        Me.tnpObservacoes.PageText = "Observações"
        Me.tnpObservacoes.Size = New System.Drawing.Size(1080, 382)
        '
        'gbObservacoes
        '
        Me.gbObservacoes.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbObservacoes.Appearance.Options.UseFont = True
        Me.gbObservacoes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbObservacoes.AppearanceCaption.Options.UseFont = True
        Me.gbObservacoes.Controls.Add(Me.txtObs)
        Me.gbObservacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbObservacoes.Location = New System.Drawing.Point(0, 0)
        Me.gbObservacoes.Name = "gbObservacoes"
        Me.gbObservacoes.Size = New System.Drawing.Size(1080, 382)
        Me.gbObservacoes.TabIndex = 35
        Me.gbObservacoes.Text = "Observações"
        '
        'txtObs
        '
        Me.txtObs.BackColor = System.Drawing.Color.White
        Me.txtObs.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObs.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObs.Location = New System.Drawing.Point(2, 27)
        Me.txtObs.Multiline = True
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Size = New System.Drawing.Size(1076, 353)
        Me.txtObs.TabIndex = 34
        '
        'tnpEstados
        '
        Me.tnpEstados.Caption = "tnpEstados"
        Me.tnpEstados.Controls.Add(Me.gbHistoricoEstados)
        Me.tnpEstados.Name = "tnpEstados"
        Me.tnpEstados.PageText = "Histórico de Estados"
        Me.tnpEstados.Size = New System.Drawing.Size(1080, 382)
        '
        'gbHistoricoEstados
        '
        Me.gbHistoricoEstados.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHistoricoEstados.Appearance.Options.UseFont = True
        Me.gbHistoricoEstados.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHistoricoEstados.AppearanceCaption.Options.UseFont = True
        Me.gbHistoricoEstados.Controls.Add(Me.gcEstados)
        Me.gbHistoricoEstados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbHistoricoEstados.Location = New System.Drawing.Point(0, 0)
        Me.gbHistoricoEstados.Name = "gbHistoricoEstados"
        Me.gbHistoricoEstados.Size = New System.Drawing.Size(1080, 382)
        Me.gbHistoricoEstados.TabIndex = 59
        Me.gbHistoricoEstados.Text = "Histórico de Estados"
        '
        'gcEstados
        '
        Me.gcEstados.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcEstados.Location = New System.Drawing.Point(2, 27)
        Me.gcEstados.MainView = Me.gc_gvEstados
        Me.gcEstados.Name = "gcEstados"
        Me.gcEstados.Size = New System.Drawing.Size(1076, 353)
        Me.gcEstados.TabIndex = 58
        Me.gcEstados.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvEstados})
        '
        'gc_gvEstados
        '
        Me.gc_gvEstados.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvEstados.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvEstados.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvEstados.Appearance.HideSelectionRow.Options.UseFont = True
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
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(119, 25)
        Me.lblTitle.TabIndex = 108
        Me.lblTitle.Text = "Requisições"
        '
        'FormRequisicoes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(1150, 617)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.gbCabecalho)
        Me.Controls.Add(Me.tabPane)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(916, 546)
        Me.Name = "FormRequisicoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Requisições"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.gbCabecalho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCabecalho.ResumeLayout(False)
        Me.gbCabecalho.PerformLayout()
        CType(Me.glueTiposDoc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTiposDoc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.meHist_Obs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.LayoutControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl2.ResumeLayout(False)
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDocDestino, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocDestino.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.glueArtigos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueDocsDestino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevDocsDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPosDocDestino.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPosDocDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNumDocDestino, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCodPai, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.tnpObservacoes.ResumeLayout(False)
        CType(Me.gbObservacoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbObservacoes.ResumeLayout(False)
        Me.gbObservacoes.PerformLayout()
        Me.tnpEstados.ResumeLayout(False)
        CType(Me.gbHistoricoEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHistoricoEstados.ResumeLayout(False)
        CType(Me.gcEstados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

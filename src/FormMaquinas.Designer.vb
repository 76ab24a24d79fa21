Partial Class FormMaquinas
    Inherits DevExpress.XtraEditors.XtraForm

    'IMPORTANTE: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMaquinas))
        Me.lblId = New System.Windows.Forms.Label()
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.lblRobot = New System.Windows.Forms.Label()
        Me.lblOrdem = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtCodigo = New DevExpress.XtraEditors.TextEdit()
        Me.txtDescricao = New DevExpress.XtraEditors.TextEdit()
        Me.chkRobot = New DevExpress.XtraEditors.CheckEdit()
        Me.txtId = New DevExpress.XtraEditors.TextEdit()
        Me.rgTipo = New DevExpress.XtraEditors.RadioGroup()
        Me.gbTipo = New DevExpress.XtraEditors.GroupControl()
        Me.tlpInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.txtOrdem = New DevExpress.XtraEditors.TextEdit()
        Me.lblHorasMediaMensal = New DevExpress.XtraEditors.LabelControl()
        Me.glueLocalizacoes = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevLocalizacoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtEmpresa = New DevExpress.XtraEditors.TextEdit()
        Me.lblLocalizacao = New System.Windows.Forms.Label()
        Me.txtTonelagem = New DevExpress.XtraEditors.TextEdit()
        Me.lblTonelagem = New System.Windows.Forms.Label()
        Me.lblArmazem = New System.Windows.Forms.Label()
        Me.glueArmazens = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevArmazens = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtHoraMediaMensal = New DevExpress.XtraEditors.TextEdit()
        Me.lblCustoHora = New DevExpress.XtraEditors.LabelControl()
        Me.txtCustoHora = New DevExpress.XtraEditors.TextEdit()
        Me.lblCustoInicial = New DevExpress.XtraEditors.LabelControl()
        Me.txtCustoInicial = New DevExpress.XtraEditors.TextEdit()
        Me.lblMarca = New DevExpress.XtraEditors.LabelControl()
        Me.lblModelo = New DevExpress.XtraEditors.LabelControl()
        Me.lblCurso = New DevExpress.XtraEditors.LabelControl()
        Me.lblEmpresa = New DevExpress.XtraEditors.LabelControl()
        Me.txtMarca = New DevExpress.XtraEditors.TextEdit()
        Me.txtModelo = New DevExpress.XtraEditors.TextEdit()
        Me.txtCurso = New DevExpress.XtraEditors.TextEdit()
        Me.lblObs = New DevExpress.XtraEditors.LabelControl()
        Me.txtObs = New DevExpress.XtraEditors.MemoEdit()
        Me.chkInativo = New DevExpress.XtraEditors.CheckEdit()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpGeral = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.tnpHorarios = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbHorarios = New DevExpress.XtraEditors.GroupControl()
        Me.btnAddHorario = New DevExpress.XtraEditors.SimpleButton()
        Me.lblApartir = New DevExpress.XtraEditors.LabelControl()
        Me.dtmVigencia = New DevExpress.XtraEditors.DateEdit()
        Me.lblHorario = New System.Windows.Forms.LinkLabel()
        Me.glueHorarios = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevHorarios = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcHorarios = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvHorarios = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.tnpExcecoes = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbExcecoes = New DevExpress.XtraEditors.GroupControl()
        Me.btnAddExcecao = New DevExpress.XtraEditors.SimpleButton()
        Me.lblExcecao = New System.Windows.Forms.LinkLabel()
        Me.glueExcecoes = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevExcecoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcExcecoes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvExcecoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovalinha = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRobot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgTipo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbTipo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTipo.SuspendLayout()
        Me.tlpInfo.SuspendLayout()
        CType(Me.txtOrdem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueLocalizacoes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevLocalizacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmpresa.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTonelagem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueArmazens.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevArmazens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHoraMediaMensal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustoHora.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustoInicial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMarca.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtModelo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCurso.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtObs.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInativo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPane.SuspendLayout()
        Me.tnpGeral.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.tnpHorarios.SuspendLayout()
        CType(Me.gbHorarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbHorarios.SuspendLayout()
        CType(Me.dtmVigencia.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtmVigencia.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueHorarios.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevHorarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcHorarios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvHorarios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tnpExcecoes.SuspendLayout()
        CType(Me.gbExcecoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbExcecoes.SuspendLayout()
        CType(Me.glueExcecoes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevExcecoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcExcecoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvExcecoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 3)
        Me.lblId.Margin = New System.Windows.Forms.Padding(3)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(104, 19)
        Me.lblId.TabIndex = 71
        Me.lblId.Text = "ID"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 28)
        Me.lblCodigo.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(104, 19)
        Me.lblCodigo.TabIndex = 73
        Me.lblCodigo.Text = "Código"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescricao
        '
        Me.lblDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Location = New System.Drawing.Point(3, 53)
        Me.lblDescricao.Margin = New System.Windows.Forms.Padding(3)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(104, 19)
        Me.lblDescricao.TabIndex = 75
        Me.lblDescricao.Text = "Descrição"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRobot
        '
        Me.lblRobot.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRobot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRobot.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRobot.Location = New System.Drawing.Point(3, 103)
        Me.lblRobot.Margin = New System.Windows.Forms.Padding(3)
        Me.lblRobot.Name = "lblRobot"
        Me.lblRobot.Size = New System.Drawing.Size(104, 19)
        Me.lblRobot.TabIndex = 83
        Me.lblRobot.Text = "Robot"
        Me.lblRobot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOrdem
        '
        Me.lblOrdem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOrdem.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblOrdem.Location = New System.Drawing.Point(3, 78)
        Me.lblOrdem.Margin = New System.Windows.Forms.Padding(3)
        Me.lblOrdem.Name = "lblOrdem"
        Me.lblOrdem.Size = New System.Drawing.Size(104, 19)
        Me.lblOrdem.TabIndex = 85
        Me.lblOrdem.Text = "Ordem"
        Me.lblOrdem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(372, 403)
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
        'txtCodigo
        '
        Me.txtCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCodigo.Location = New System.Drawing.Point(113, 28)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCodigo.Properties.Appearance.Options.UseFont = True
        Me.txtCodigo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCodigo.Properties.MaxLength = 10
        Me.txtCodigo.Size = New System.Drawing.Size(144, 24)
        Me.txtCodigo.TabIndex = 1
        '
        'txtDescricao
        '
        Me.txtDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescricao.Location = New System.Drawing.Point(113, 53)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Properties.Appearance.Options.UseFont = True
        Me.txtDescricao.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtDescricao.Properties.MaxLength = 255
        Me.txtDescricao.Size = New System.Drawing.Size(144, 24)
        Me.txtDescricao.TabIndex = 2
        '
        'chkRobot
        '
        Me.chkRobot.Location = New System.Drawing.Point(113, 103)
        Me.chkRobot.Name = "chkRobot"
        Me.chkRobot.Properties.AutoWidth = True
        Me.chkRobot.Properties.Caption = ""
        Me.chkRobot.Size = New System.Drawing.Size(20, 20)
        Me.chkRobot.TabIndex = 3
        '
        'txtId
        '
        Me.txtId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtId.EditValue = ""
        Me.txtId.Enabled = False
        Me.txtId.Location = New System.Drawing.Point(113, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Properties.Appearance.Options.UseFont = True
        Me.txtId.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtId.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtId.Properties.Mask.EditMask = "N00"
        Me.txtId.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtId.Size = New System.Drawing.Size(144, 24)
        Me.txtId.TabIndex = 0
        '
        'rgTipo
        '
        Me.rgTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rgTipo.Location = New System.Drawing.Point(2, 27)
        Me.rgTipo.Name = "rgTipo"
        Me.rgTipo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgTipo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.rgTipo.Properties.Appearance.Options.UseBackColor = True
        Me.rgTipo.Properties.Appearance.Options.UseFont = True
        Me.rgTipo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgTipo.Properties.Columns = 2
        Me.rgTipo.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Default]
        Me.rgTipo.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(1, Byte), "Máquina"), New DevExpress.XtraEditors.Controls.RadioGroupItem(CType(2, Byte), "Linha")})
        Me.rgTipo.Size = New System.Drawing.Size(250, 40)
        Me.rgTipo.TabIndex = 87
        '
        'gbTipo
        '
        Me.gbTipo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbTipo.Appearance.Options.UseFont = True
        Me.gbTipo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbTipo.AppearanceCaption.Options.UseFont = True
        Me.tlpInfo.SetColumnSpan(Me.gbTipo, 2)
        Me.gbTipo.Controls.Add(Me.rgTipo)
        Me.gbTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTipo.Location = New System.Drawing.Point(3, 203)
        Me.gbTipo.Name = "gbTipo"
        Me.tlpInfo.SetRowSpan(Me.gbTipo, 3)
        Me.gbTipo.Size = New System.Drawing.Size(254, 69)
        Me.gbTipo.TabIndex = 88
        Me.gbTipo.Text = "Tipo"
        '
        'tlpInfo
        '
        Me.tlpInfo.ColumnCount = 4
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpInfo.Controls.Add(Me.txtOrdem, 1, 3)
        Me.tlpInfo.Controls.Add(Me.lblHorasMediaMensal, 2, 0)
        Me.tlpInfo.Controls.Add(Me.glueLocalizacoes, 1, 6)
        Me.tlpInfo.Controls.Add(Me.txtEmpresa, 3, 6)
        Me.tlpInfo.Controls.Add(Me.lblLocalizacao, 0, 6)
        Me.tlpInfo.Controls.Add(Me.txtTonelagem, 1, 7)
        Me.tlpInfo.Controls.Add(Me.lblTonelagem, 0, 7)
        Me.tlpInfo.Controls.Add(Me.lblArmazem, 0, 5)
        Me.tlpInfo.Controls.Add(Me.lblId, 0, 0)
        Me.tlpInfo.Controls.Add(Me.txtId, 1, 0)
        Me.tlpInfo.Controls.Add(Me.chkRobot, 1, 4)
        Me.tlpInfo.Controls.Add(Me.lblRobot, 0, 4)
        Me.tlpInfo.Controls.Add(Me.txtDescricao, 1, 2)
        Me.tlpInfo.Controls.Add(Me.lblDescricao, 0, 2)
        Me.tlpInfo.Controls.Add(Me.lblOrdem, 0, 3)
        Me.tlpInfo.Controls.Add(Me.txtCodigo, 1, 1)
        Me.tlpInfo.Controls.Add(Me.lblCodigo, 0, 1)
        Me.tlpInfo.Controls.Add(Me.glueArmazens, 1, 5)
        Me.tlpInfo.Controls.Add(Me.gbTipo, 0, 8)
        Me.tlpInfo.Controls.Add(Me.txtHoraMediaMensal, 3, 0)
        Me.tlpInfo.Controls.Add(Me.lblCustoHora, 2, 1)
        Me.tlpInfo.Controls.Add(Me.txtCustoHora, 3, 1)
        Me.tlpInfo.Controls.Add(Me.lblCustoInicial, 2, 2)
        Me.tlpInfo.Controls.Add(Me.txtCustoInicial, 3, 2)
        Me.tlpInfo.Controls.Add(Me.lblMarca, 2, 3)
        Me.tlpInfo.Controls.Add(Me.lblModelo, 2, 4)
        Me.tlpInfo.Controls.Add(Me.lblCurso, 2, 5)
        Me.tlpInfo.Controls.Add(Me.lblEmpresa, 2, 6)
        Me.tlpInfo.Controls.Add(Me.txtMarca, 3, 3)
        Me.tlpInfo.Controls.Add(Me.txtModelo, 3, 4)
        Me.tlpInfo.Controls.Add(Me.txtCurso, 3, 5)
        Me.tlpInfo.Controls.Add(Me.lblObs, 2, 7)
        Me.tlpInfo.Controls.Add(Me.txtObs, 2, 8)
        Me.tlpInfo.Controls.Add(Me.chkInativo, 0, 11)
        Me.tlpInfo.Location = New System.Drawing.Point(10, 33)
        Me.tlpInfo.Name = "tlpInfo"
        Me.tlpInfo.RowCount = 12
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpInfo.Size = New System.Drawing.Size(540, 320)
        Me.tlpInfo.TabIndex = 90
        '
        'txtOrdem
        '
        Me.txtOrdem.Location = New System.Drawing.Point(113, 78)
        Me.txtOrdem.Name = "txtOrdem"
        Me.txtOrdem.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtOrdem.Properties.Appearance.Options.UseFont = True
        Me.txtOrdem.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtOrdem.Properties.MaxLength = 255
        Me.txtOrdem.Size = New System.Drawing.Size(143, 24)
        Me.txtOrdem.TabIndex = 107
        '
        'lblHorasMediaMensal
        '
        Me.lblHorasMediaMensal.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblHorasMediaMensal.Appearance.Options.UseFont = True
        Me.lblHorasMediaMensal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHorasMediaMensal.Location = New System.Drawing.Point(263, 3)
        Me.lblHorasMediaMensal.Name = "lblHorasMediaMensal"
        Me.lblHorasMediaMensal.Size = New System.Drawing.Size(104, 19)
        Me.lblHorasMediaMensal.TabIndex = 102
        Me.lblHorasMediaMensal.Text = "Horas Média Mensal"
        '
        'glueLocalizacoes
        '
        Me.glueLocalizacoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueLocalizacoes.Location = New System.Drawing.Point(113, 153)
        Me.glueLocalizacoes.Name = "glueLocalizacoes"
        Me.glueLocalizacoes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueLocalizacoes.Properties.Appearance.Options.UseFont = True
        Me.glueLocalizacoes.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueLocalizacoes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueLocalizacoes.Properties.NullText = "Selecione uma localização..."
        Me.glueLocalizacoes.Properties.PopupView = Me.gluevLocalizacoes
        Me.glueLocalizacoes.Properties.ShowFooter = False
        Me.glueLocalizacoes.Size = New System.Drawing.Size(144, 24)
        Me.glueLocalizacoes.TabIndex = 91
        '
        'gluevLocalizacoes
        '
        Me.gluevLocalizacoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevLocalizacoes.Name = "gluevLocalizacoes"
        Me.gluevLocalizacoes.OptionsCustomization.AllowColumnMoving = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowFilter = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowGroup = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowMergedGrouping = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevLocalizacoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevLocalizacoes.OptionsMenu.EnableColumnMenu = False
        Me.gluevLocalizacoes.OptionsMenu.EnableFooterMenu = False
        Me.gluevLocalizacoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevLocalizacoes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevLocalizacoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevLocalizacoes.OptionsView.ShowAutoFilterRow = True
        Me.gluevLocalizacoes.OptionsView.ShowGroupPanel = False
        Me.gluevLocalizacoes.OptionsView.ShowIndicator = False
        '
        'txtEmpresa
        '
        Me.txtEmpresa.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtEmpresa.Location = New System.Drawing.Point(373, 153)
        Me.txtEmpresa.Name = "txtEmpresa"
        Me.txtEmpresa.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtEmpresa.Properties.Appearance.Options.UseFont = True
        Me.txtEmpresa.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtEmpresa.Properties.MaxLength = 255
        Me.txtEmpresa.Size = New System.Drawing.Size(174, 24)
        Me.txtEmpresa.TabIndex = 115
        '
        'lblLocalizacao
        '
        Me.lblLocalizacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLocalizacao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblLocalizacao.Location = New System.Drawing.Point(3, 153)
        Me.lblLocalizacao.Margin = New System.Windows.Forms.Padding(3)
        Me.lblLocalizacao.Name = "lblLocalizacao"
        Me.lblLocalizacao.Size = New System.Drawing.Size(104, 19)
        Me.lblLocalizacao.TabIndex = 90
        Me.lblLocalizacao.Text = "Localização"
        Me.lblLocalizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTonelagem
        '
        Me.txtTonelagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTonelagem.Location = New System.Drawing.Point(113, 178)
        Me.txtTonelagem.Name = "txtTonelagem"
        Me.txtTonelagem.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtTonelagem.Properties.Appearance.Options.UseFont = True
        Me.txtTonelagem.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtTonelagem.Properties.MaxLength = 255
        Me.txtTonelagem.Size = New System.Drawing.Size(144, 24)
        Me.txtTonelagem.TabIndex = 91
        '
        'lblTonelagem
        '
        Me.lblTonelagem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTonelagem.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTonelagem.Location = New System.Drawing.Point(3, 178)
        Me.lblTonelagem.Margin = New System.Windows.Forms.Padding(3)
        Me.lblTonelagem.Name = "lblTonelagem"
        Me.lblTonelagem.Size = New System.Drawing.Size(104, 19)
        Me.lblTonelagem.TabIndex = 91
        Me.lblTonelagem.Text = "Tonelagem"
        Me.lblTonelagem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblArmazem
        '
        Me.lblArmazem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblArmazem.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblArmazem.Location = New System.Drawing.Point(3, 128)
        Me.lblArmazem.Margin = New System.Windows.Forms.Padding(3)
        Me.lblArmazem.Name = "lblArmazem"
        Me.lblArmazem.Size = New System.Drawing.Size(104, 19)
        Me.lblArmazem.TabIndex = 89
        Me.lblArmazem.Text = "Armazém"
        Me.lblArmazem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueArmazens
        '
        Me.glueArmazens.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueArmazens.Location = New System.Drawing.Point(113, 128)
        Me.glueArmazens.Name = "glueArmazens"
        Me.glueArmazens.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueArmazens.Properties.Appearance.Options.UseFont = True
        Me.glueArmazens.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueArmazens.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueArmazens.Properties.NullText = "Selecione um armazém..."
        Me.glueArmazens.Properties.PopupView = Me.gluevArmazens
        Me.glueArmazens.Properties.ShowFooter = False
        Me.glueArmazens.Size = New System.Drawing.Size(144, 24)
        Me.glueArmazens.TabIndex = 90
        '
        'gluevArmazens
        '
        Me.gluevArmazens.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevArmazens.Name = "gluevArmazens"
        Me.gluevArmazens.OptionsCustomization.AllowColumnMoving = False
        Me.gluevArmazens.OptionsCustomization.AllowFilter = False
        Me.gluevArmazens.OptionsCustomization.AllowGroup = False
        Me.gluevArmazens.OptionsCustomization.AllowMergedGrouping = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevArmazens.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevArmazens.OptionsMenu.EnableColumnMenu = False
        Me.gluevArmazens.OptionsMenu.EnableFooterMenu = False
        Me.gluevArmazens.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevArmazens.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevArmazens.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevArmazens.OptionsView.ShowAutoFilterRow = True
        Me.gluevArmazens.OptionsView.ShowGroupPanel = False
        Me.gluevArmazens.OptionsView.ShowIndicator = False
        '
        'txtHoraMediaMensal
        '
        Me.txtHoraMediaMensal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtHoraMediaMensal.Location = New System.Drawing.Point(373, 3)
        Me.txtHoraMediaMensal.Name = "txtHoraMediaMensal"
        Me.txtHoraMediaMensal.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtHoraMediaMensal.Properties.Appearance.Options.UseFont = True
        Me.txtHoraMediaMensal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtHoraMediaMensal.Properties.MaxLength = 255
        Me.txtHoraMediaMensal.Size = New System.Drawing.Size(174, 24)
        Me.txtHoraMediaMensal.TabIndex = 106
        '
        'lblCustoHora
        '
        Me.lblCustoHora.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCustoHora.Appearance.Options.UseFont = True
        Me.lblCustoHora.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCustoHora.Location = New System.Drawing.Point(263, 28)
        Me.lblCustoHora.Name = "lblCustoHora"
        Me.lblCustoHora.Size = New System.Drawing.Size(104, 19)
        Me.lblCustoHora.TabIndex = 95
        Me.lblCustoHora.Text = "Custo Hora"
        '
        'txtCustoHora
        '
        Me.txtCustoHora.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCustoHora.Location = New System.Drawing.Point(373, 28)
        Me.txtCustoHora.Name = "txtCustoHora"
        Me.txtCustoHora.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCustoHora.Properties.Appearance.Options.UseFont = True
        Me.txtCustoHora.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCustoHora.Properties.MaxLength = 255
        Me.txtCustoHora.Size = New System.Drawing.Size(174, 24)
        Me.txtCustoHora.TabIndex = 107
        '
        'lblCustoInicial
        '
        Me.lblCustoInicial.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCustoInicial.Appearance.Options.UseFont = True
        Me.lblCustoInicial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCustoInicial.Location = New System.Drawing.Point(263, 53)
        Me.lblCustoInicial.Name = "lblCustoInicial"
        Me.lblCustoInicial.Size = New System.Drawing.Size(104, 19)
        Me.lblCustoInicial.TabIndex = 101
        Me.lblCustoInicial.Text = "Custo Inicial"
        '
        'txtCustoInicial
        '
        Me.txtCustoInicial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCustoInicial.Location = New System.Drawing.Point(373, 53)
        Me.txtCustoInicial.Name = "txtCustoInicial"
        Me.txtCustoInicial.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCustoInicial.Properties.Appearance.Options.UseFont = True
        Me.txtCustoInicial.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCustoInicial.Properties.MaxLength = 255
        Me.txtCustoInicial.Size = New System.Drawing.Size(174, 24)
        Me.txtCustoInicial.TabIndex = 110
        '
        'lblMarca
        '
        Me.lblMarca.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMarca.Appearance.Options.UseFont = True
        Me.lblMarca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMarca.Location = New System.Drawing.Point(263, 78)
        Me.lblMarca.Name = "lblMarca"
        Me.lblMarca.Size = New System.Drawing.Size(104, 19)
        Me.lblMarca.TabIndex = 102
        Me.lblMarca.Text = "Marca"
        '
        'lblModelo
        '
        Me.lblModelo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblModelo.Appearance.Options.UseFont = True
        Me.lblModelo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblModelo.Location = New System.Drawing.Point(263, 103)
        Me.lblModelo.Name = "lblModelo"
        Me.lblModelo.Size = New System.Drawing.Size(104, 19)
        Me.lblModelo.TabIndex = 103
        Me.lblModelo.Text = "Modelo"
        '
        'lblCurso
        '
        Me.lblCurso.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCurso.Appearance.Options.UseFont = True
        Me.lblCurso.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCurso.Location = New System.Drawing.Point(263, 128)
        Me.lblCurso.Name = "lblCurso"
        Me.lblCurso.Size = New System.Drawing.Size(104, 19)
        Me.lblCurso.TabIndex = 104
        Me.lblCurso.Text = "Curso"
        '
        'lblEmpresa
        '
        Me.lblEmpresa.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEmpresa.Appearance.Options.UseFont = True
        Me.lblEmpresa.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEmpresa.Location = New System.Drawing.Point(263, 153)
        Me.lblEmpresa.Name = "lblEmpresa"
        Me.lblEmpresa.Size = New System.Drawing.Size(104, 19)
        Me.lblEmpresa.TabIndex = 96
        Me.lblEmpresa.Text = "Empresa"
        '
        'txtMarca
        '
        Me.txtMarca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtMarca.Location = New System.Drawing.Point(373, 78)
        Me.txtMarca.Name = "txtMarca"
        Me.txtMarca.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtMarca.Properties.Appearance.Options.UseFont = True
        Me.txtMarca.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtMarca.Properties.MaxLength = 255
        Me.txtMarca.Size = New System.Drawing.Size(174, 24)
        Me.txtMarca.TabIndex = 111
        '
        'txtModelo
        '
        Me.txtModelo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtModelo.Location = New System.Drawing.Point(373, 103)
        Me.txtModelo.Name = "txtModelo"
        Me.txtModelo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtModelo.Properties.Appearance.Options.UseFont = True
        Me.txtModelo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtModelo.Properties.MaxLength = 255
        Me.txtModelo.Size = New System.Drawing.Size(174, 24)
        Me.txtModelo.TabIndex = 112
        '
        'txtCurso
        '
        Me.txtCurso.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtCurso.Location = New System.Drawing.Point(373, 128)
        Me.txtCurso.Name = "txtCurso"
        Me.txtCurso.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCurso.Properties.Appearance.Options.UseFont = True
        Me.txtCurso.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCurso.Properties.MaxLength = 255
        Me.txtCurso.Size = New System.Drawing.Size(174, 24)
        Me.txtCurso.TabIndex = 113
        '
        'lblObs
        '
        Me.lblObs.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblObs.Appearance.Options.UseFont = True
        Me.lblObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblObs.Location = New System.Drawing.Point(263, 178)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(104, 19)
        Me.lblObs.TabIndex = 105
        Me.lblObs.Text = "Observações"
        '
        'txtObs
        '
        Me.txtObs.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tlpInfo.SetColumnSpan(Me.txtObs, 2)
        Me.txtObs.Location = New System.Drawing.Point(263, 203)
        Me.txtObs.Name = "txtObs"
        Me.txtObs.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtObs.Properties.Appearance.Options.UseFont = True
        Me.txtObs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tlpInfo.SetRowSpan(Me.txtObs, 3)
        Me.txtObs.Size = New System.Drawing.Size(284, 69)
        Me.txtObs.TabIndex = 116
        '
        'chkInativo
        '
        Me.tlpInfo.SetColumnSpan(Me.chkInativo, 2)
        Me.chkInativo.Location = New System.Drawing.Point(3, 278)
        Me.chkInativo.Name = "chkInativo"
        Me.chkInativo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkInativo.Properties.Appearance.Options.UseFont = True
        Me.chkInativo.Properties.Caption = "Inativo"
        Me.chkInativo.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.chkInativo.Size = New System.Drawing.Size(127, 21)
        Me.chkInativo.TabIndex = 93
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
        Me.tabPane.Controls.Add(Me.tnpHorarios)
        Me.tabPane.Controls.Add(Me.tnpExcecoes)
        Me.tabPane.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabPane.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Location = New System.Drawing.Point(0, 0)
        Me.tabPane.Name = "tabPane"
        Me.tabPane.PageProperties.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.PageProperties.AppearanceCaption.Options.UseFont = True
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpGeral, Me.tnpHorarios, Me.tnpExcecoes})
        Me.tabPane.RegularSize = New System.Drawing.Size(563, 403)
        Me.tabPane.SelectedPage = Me.tnpGeral
        Me.tabPane.Size = New System.Drawing.Size(563, 403)
        Me.tabPane.TabIndex = 92
        Me.tabPane.Text = "TabPane1"
        '
        'tnpGeral
        '
        Me.tnpGeral.Caption = "TabNavigationPage1"
        Me.tnpGeral.Controls.Add(Me.gbInfo)
        Me.tnpGeral.Name = "tnpGeral"
        Me.tnpGeral.PageText = "Informações da máquina/linha"
        Me.tnpGeral.Size = New System.Drawing.Size(563, 370)
        '
        'gbInfo
        '
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.Appearance.Options.UseFont = True
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.tlpInfo)
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Padding = New System.Windows.Forms.Padding(22, 23, 22, 23)
        Me.gbInfo.Size = New System.Drawing.Size(563, 370)
        Me.gbInfo.TabIndex = 91
        Me.gbInfo.Text = "Informações da Maquina/Linha"
        '
        'tnpHorarios
        '
        Me.tnpHorarios.Caption = "TabNavigationPage2"
        Me.tnpHorarios.Controls.Add(Me.gbHorarios)
        Me.tnpHorarios.Name = "tnpHorarios"
        Me.tnpHorarios.PageText = "Horário"
        Me.tnpHorarios.Size = New System.Drawing.Size(563, 370)
        '
        'gbHorarios
        '
        Me.gbHorarios.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbHorarios.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHorarios.Appearance.Options.UseBorderColor = True
        Me.gbHorarios.Appearance.Options.UseFont = True
        Me.gbHorarios.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbHorarios.AppearanceCaption.Options.UseFont = True
        Me.gbHorarios.Controls.Add(Me.btnAddHorario)
        Me.gbHorarios.Controls.Add(Me.lblApartir)
        Me.gbHorarios.Controls.Add(Me.dtmVigencia)
        Me.gbHorarios.Controls.Add(Me.lblHorario)
        Me.gbHorarios.Controls.Add(Me.glueHorarios)
        Me.gbHorarios.Controls.Add(Me.gcHorarios)
        Me.gbHorarios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbHorarios.Location = New System.Drawing.Point(0, 0)
        Me.gbHorarios.Name = "gbHorarios"
        Me.gbHorarios.Size = New System.Drawing.Size(563, 370)
        Me.gbHorarios.TabIndex = 97
        Me.gbHorarios.Text = "Horários"
        '
        'btnAddHorario
        '
        Me.btnAddHorario.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddHorario.Appearance.Options.UseFont = True
        Me.btnAddHorario.ImageOptions.Image = CType(resources.GetObject("btnAddHorario.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAddHorario.Location = New System.Drawing.Point(356, 45)
        Me.btnAddHorario.LookAndFeel.SkinName = "The Bezier"
        Me.btnAddHorario.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAddHorario.Name = "btnAddHorario"
        Me.btnAddHorario.Size = New System.Drawing.Size(103, 31)
        Me.btnAddHorario.TabIndex = 125
        Me.btnAddHorario.Text = "Adcionar"
        '
        'lblApartir
        '
        Me.lblApartir.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblApartir.Appearance.Options.UseFont = True
        Me.lblApartir.Location = New System.Drawing.Point(220, 34)
        Me.lblApartir.Name = "lblApartir"
        Me.lblApartir.Size = New System.Drawing.Size(112, 17)
        Me.lblApartir.TabIndex = 78
        Me.lblApartir.Text = "Entra em vigor a:"
        '
        'dtmVigencia
        '
        Me.dtmVigencia.EditValue = Nothing
        Me.dtmVigencia.Location = New System.Drawing.Point(220, 52)
        Me.dtmVigencia.Name = "dtmVigencia"
        Me.dtmVigencia.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtmVigencia.Properties.Appearance.Options.UseFont = True
        Me.dtmVigencia.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.dtmVigencia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtmVigencia.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtmVigencia.Size = New System.Drawing.Size(130, 24)
        Me.dtmVigencia.TabIndex = 77
        '
        'lblHorario
        '
        Me.lblHorario.AutoSize = True
        Me.lblHorario.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHorario.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblHorario.Location = New System.Drawing.Point(14, 34)
        Me.lblHorario.Name = "lblHorario"
        Me.lblHorario.Size = New System.Drawing.Size(59, 17)
        Me.lblHorario.TabIndex = 76
        Me.lblHorario.TabStop = True
        Me.lblHorario.Text = "Horário:"
        Me.lblHorario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueHorarios
        '
        Me.glueHorarios.Location = New System.Drawing.Point(16, 52)
        Me.glueHorarios.Name = "glueHorarios"
        Me.glueHorarios.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueHorarios.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueHorarios.Properties.Appearance.Options.UseFont = True
        Me.glueHorarios.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueHorarios.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueHorarios.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueHorarios.Properties.NullText = "Selecione um horário..."
        Me.glueHorarios.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueHorarios.Properties.PopupSizeable = False
        Me.glueHorarios.Properties.PopupView = Me.gluevHorarios
        Me.glueHorarios.Properties.ShowFooter = False
        Me.glueHorarios.Size = New System.Drawing.Size(198, 24)
        Me.glueHorarios.TabIndex = 18
        '
        'gluevHorarios
        '
        Me.gluevHorarios.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevHorarios.Name = "gluevHorarios"
        Me.gluevHorarios.OptionsCustomization.AllowColumnMoving = False
        Me.gluevHorarios.OptionsCustomization.AllowFilter = False
        Me.gluevHorarios.OptionsCustomization.AllowGroup = False
        Me.gluevHorarios.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevHorarios.OptionsFind.ShowCloseButton = False
        Me.gluevHorarios.OptionsFind.ShowFindButton = False
        Me.gluevHorarios.OptionsMenu.EnableColumnMenu = False
        Me.gluevHorarios.OptionsMenu.EnableFooterMenu = False
        Me.gluevHorarios.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevHorarios.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevHorarios.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevHorarios.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevHorarios.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevHorarios.OptionsView.ShowAutoFilterRow = True
        Me.gluevHorarios.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevHorarios.OptionsView.ShowGroupPanel = False
        Me.gluevHorarios.OptionsView.ShowIndicator = False
        '
        'gcHorarios
        '
        Me.gcHorarios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcHorarios.Location = New System.Drawing.Point(17, 82)
        Me.gcHorarios.MainView = Me.gc_gvHorarios
        Me.gcHorarios.Name = "gcHorarios"
        Me.gcHorarios.Size = New System.Drawing.Size(531, 279)
        Me.gcHorarios.TabIndex = 74
        Me.gcHorarios.TabStop = False
        Me.gcHorarios.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvHorarios})
        '
        'gc_gvHorarios
        '
        Me.gc_gvHorarios.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.Empty.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvHorarios.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvHorarios.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvHorarios.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvHorarios.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.Preview.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.Row.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvHorarios.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvHorarios.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvHorarios.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvHorarios.GridControl = Me.gcHorarios
        Me.gc_gvHorarios.Name = "gc_gvHorarios"
        Me.gc_gvHorarios.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvHorarios.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvHorarios.OptionsBehavior.Editable = False
        Me.gc_gvHorarios.OptionsBehavior.ReadOnly = True
        Me.gc_gvHorarios.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvHorarios.OptionsCustomization.AllowFilter = False
        Me.gc_gvHorarios.OptionsCustomization.AllowGroup = False
        Me.gc_gvHorarios.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvHorarios.OptionsCustomization.AllowSort = False
        Me.gc_gvHorarios.OptionsFind.AllowFindPanel = False
        Me.gc_gvHorarios.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvHorarios.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvHorarios.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvHorarios.OptionsView.ColumnAutoWidth = False
        Me.gc_gvHorarios.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvHorarios.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvHorarios.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvHorarios.OptionsView.ShowGroupPanel = False
        Me.gc_gvHorarios.OptionsView.ShowIndicator = False
        '
        'tnpExcecoes
        '
        Me.tnpExcecoes.Caption = "tnpExcecoes"
        Me.tnpExcecoes.Controls.Add(Me.gbExcecoes)
        Me.tnpExcecoes.Name = "tnpExcecoes"
        Me.tnpExcecoes.PageText = "Exceções"
        Me.tnpExcecoes.Size = New System.Drawing.Size(563, 370)
        '
        'gbExcecoes
        '
        Me.gbExcecoes.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbExcecoes.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbExcecoes.Appearance.Options.UseBorderColor = True
        Me.gbExcecoes.Appearance.Options.UseFont = True
        Me.gbExcecoes.AppearanceCaption.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbExcecoes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbExcecoes.AppearanceCaption.Options.UseBorderColor = True
        Me.gbExcecoes.AppearanceCaption.Options.UseFont = True
        Me.gbExcecoes.Controls.Add(Me.btnAddExcecao)
        Me.gbExcecoes.Controls.Add(Me.lblExcecao)
        Me.gbExcecoes.Controls.Add(Me.glueExcecoes)
        Me.gbExcecoes.Controls.Add(Me.gcExcecoes)
        Me.gbExcecoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbExcecoes.Location = New System.Drawing.Point(0, 0)
        Me.gbExcecoes.Name = "gbExcecoes"
        Me.gbExcecoes.Size = New System.Drawing.Size(563, 370)
        Me.gbExcecoes.TabIndex = 98
        Me.gbExcecoes.Text = "Exceções"
        '
        'btnAddExcecao
        '
        Me.btnAddExcecao.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddExcecao.Appearance.Options.UseFont = True
        Me.btnAddExcecao.ImageOptions.Image = CType(resources.GetObject("btnAddExcecao.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAddExcecao.Location = New System.Drawing.Point(218, 46)
        Me.btnAddExcecao.LookAndFeel.SkinName = "The Bezier"
        Me.btnAddExcecao.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAddExcecao.Name = "btnAddExcecao"
        Me.btnAddExcecao.Size = New System.Drawing.Size(103, 31)
        Me.btnAddExcecao.TabIndex = 126
        Me.btnAddExcecao.Text = "Adcionar"
        '
        'lblExcecao
        '
        Me.lblExcecao.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExcecao.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblExcecao.Location = New System.Drawing.Point(14, 36)
        Me.lblExcecao.Name = "lblExcecao"
        Me.lblExcecao.Size = New System.Drawing.Size(168, 13)
        Me.lblExcecao.TabIndex = 76
        Me.lblExcecao.TabStop = True
        Me.lblExcecao.Text = "Exceção:"
        Me.lblExcecao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueExcecoes
        '
        Me.glueExcecoes.Location = New System.Drawing.Point(16, 52)
        Me.glueExcecoes.Name = "glueExcecoes"
        Me.glueExcecoes.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueExcecoes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueExcecoes.Properties.Appearance.Options.UseFont = True
        Me.glueExcecoes.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueExcecoes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueExcecoes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueExcecoes.Properties.NullText = "Selecione uma exceção..."
        Me.glueExcecoes.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueExcecoes.Properties.PopupSizeable = False
        Me.glueExcecoes.Properties.PopupView = Me.gluevExcecoes
        Me.glueExcecoes.Properties.ShowFooter = False
        Me.glueExcecoes.Size = New System.Drawing.Size(196, 24)
        Me.glueExcecoes.TabIndex = 18
        '
        'gluevExcecoes
        '
        Me.gluevExcecoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevExcecoes.Name = "gluevExcecoes"
        Me.gluevExcecoes.OptionsCustomization.AllowColumnMoving = False
        Me.gluevExcecoes.OptionsCustomization.AllowFilter = False
        Me.gluevExcecoes.OptionsCustomization.AllowGroup = False
        Me.gluevExcecoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevExcecoes.OptionsFind.ShowCloseButton = False
        Me.gluevExcecoes.OptionsFind.ShowFindButton = False
        Me.gluevExcecoes.OptionsMenu.EnableColumnMenu = False
        Me.gluevExcecoes.OptionsMenu.EnableFooterMenu = False
        Me.gluevExcecoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevExcecoes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevExcecoes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevExcecoes.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevExcecoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevExcecoes.OptionsView.ShowAutoFilterRow = True
        Me.gluevExcecoes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevExcecoes.OptionsView.ShowGroupPanel = False
        Me.gluevExcecoes.OptionsView.ShowIndicator = False
        '
        'gcExcecoes
        '
        Me.gcExcecoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcExcecoes.Location = New System.Drawing.Point(17, 82)
        Me.gcExcecoes.MainView = Me.gc_gvExcecoes
        Me.gcExcecoes.Name = "gcExcecoes"
        Me.gcExcecoes.Size = New System.Drawing.Size(531, 279)
        Me.gcExcecoes.TabIndex = 74
        Me.gcExcecoes.TabStop = False
        Me.gcExcecoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvExcecoes})
        '
        'gc_gvExcecoes
        '
        Me.gc_gvExcecoes.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvExcecoes.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvExcecoes.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvExcecoes.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvExcecoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvExcecoes.GridControl = Me.gcExcecoes
        Me.gc_gvExcecoes.Name = "gc_gvExcecoes"
        Me.gc_gvExcecoes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvExcecoes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvExcecoes.OptionsBehavior.Editable = False
        Me.gc_gvExcecoes.OptionsBehavior.ReadOnly = True
        Me.gc_gvExcecoes.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvExcecoes.OptionsCustomization.AllowFilter = False
        Me.gc_gvExcecoes.OptionsCustomization.AllowGroup = False
        Me.gc_gvExcecoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvExcecoes.OptionsCustomization.AllowSort = False
        Me.gc_gvExcecoes.OptionsFind.AllowFindPanel = False
        Me.gc_gvExcecoes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvExcecoes.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvExcecoes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvExcecoes.OptionsView.ColumnAutoWidth = False
        Me.gc_gvExcecoes.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvExcecoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvExcecoes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvExcecoes.OptionsView.ShowGroupPanel = False
        Me.gc_gvExcecoes.OptionsView.ShowIndicator = False
        '
        'scc
        '
        Me.scc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.scc.Location = New System.Drawing.Point(12, 46)
        Me.scc.Name = "scc"
        '
        'scc.Panel1
        '
        Me.scc.Panel1.Controls.Add(Me.sbGravar)
        Me.scc.Panel1.Controls.Add(Me.sbNovalinha)
        Me.scc.Panel1.Controls.Add(Me.tabPane)
        Me.scc.Panel1.MinSize = 540
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Appearance.BackColor = System.Drawing.Color.White
        Me.scc.Panel2.Appearance.Options.UseBackColor = True
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(945, 442)
        Me.scc.SplitterPosition = 563
        Me.scc.TabIndex = 94
        Me.scc.Text = "SplitContainerControl1"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 409)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 123
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovalinha
        '
        Me.sbNovalinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovalinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovalinha.Appearance.Options.UseFont = True
        Me.sbNovalinha.ImageOptions.Image = CType(resources.GetObject("sbNovalinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovalinha.Location = New System.Drawing.Point(0, 409)
        Me.sbNovalinha.Name = "sbNovalinha"
        Me.sbNovalinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovalinha.TabIndex = 124
        Me.sbNovalinha.Text = "Novo"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(0, 409)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 127
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(176, 409)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 125
        Me.sbAtualizar.Text = "Atualizar"
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.sbFechar.Location = New System.Drawing.Point(277, 409)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 126
        Me.sbFechar.Text = "Fechar"
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(213, 25)
        Me.lblTitle.TabIndex = 111
        Me.lblTitle.Text = "Gestão de Máquinas"
        '
        'FormMaquinas
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(969, 500)
        Me.Controls.Add(Me.scc)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(950, 500)
        Me.Name = "FormMaquinas"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Máquinas / Linhas"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRobot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgTipo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbTipo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTipo.ResumeLayout(False)
        Me.tlpInfo.ResumeLayout(False)
        Me.tlpInfo.PerformLayout()
        CType(Me.txtOrdem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueLocalizacoes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevLocalizacoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmpresa.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTonelagem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueArmazens.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevArmazens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHoraMediaMensal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustoHora.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustoInicial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMarca.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtModelo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCurso.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtObs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInativo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPane.ResumeLayout(False)
        Me.tnpGeral.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.tnpHorarios.ResumeLayout(False)
        CType(Me.gbHorarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbHorarios.ResumeLayout(False)
        Me.gbHorarios.PerformLayout()
        CType(Me.dtmVigencia.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtmVigencia.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueHorarios.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevHorarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcHorarios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvHorarios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tnpExcecoes.ResumeLayout(False)
        CType(Me.gbExcecoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbExcecoes.ResumeLayout(False)
        CType(Me.glueExcecoes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevExcecoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcExcecoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvExcecoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

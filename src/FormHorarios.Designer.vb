<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormHorarios
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormHorarios))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.btnGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNovo = New DevExpress.XtraEditors.SimpleButton()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpInfo = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.tlpInformacoes = New System.Windows.Forms.TableLayoutPanel()
        Me.tnpTurnos = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbTurnos = New DevExpress.XtraEditors.GroupControl()
        Me.btnAdicionar = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTurno = New System.Windows.Forms.LinkLabel()
        Me.glueTurnos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTurnos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcTurnos = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvTurnos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPane.SuspendLayout()
        Me.tnpInfo.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.tlpInformacoes.SuspendLayout()
        Me.tnpTurnos.SuspendLayout()
        CType(Me.gbTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbTurnos.SuspendLayout()
        CType(Me.glueTurnos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvTurnos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 34)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(80, 34)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código:"
        '
        'lblDescricao
        '
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Location = New System.Drawing.Point(3, 68)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(80, 34)
        Me.lblDescricao.TabIndex = 41
        Me.lblDescricao.Text = "Descrição:"
        '
        'lblId
        '
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(80, 34)
        Me.lblId.TabIndex = 37
        Me.lblId.Text = "ID:"
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(391, 400)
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
        Me.GridView1.OptionsMenu.EnableFooterMenu = False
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
        Me.txtCodigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCodigo.Location = New System.Drawing.Point(89, 37)
        Me.txtCodigo.MaxLength = 10
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(280, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'txtDescricao
        '
        Me.txtDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Location = New System.Drawing.Point(89, 71)
        Me.txtDescricao.MaxLength = 50
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(280, 23)
        Me.txtDescricao.TabIndex = 2
        '
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Enabled = False
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Location = New System.Drawing.Point(89, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(280, 23)
        Me.txtId.TabIndex = 0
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
        Me.scc.Panel1.Controls.Add(Me.btnGravar)
        Me.scc.Panel1.Controls.Add(Me.btnNovo)
        Me.scc.Panel1.Controls.Add(Me.tabPane)
        Me.scc.Panel1.MinSize = 375
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.btnFechar)
        Me.scc.Panel2.Controls.Add(Me.btnEliminar)
        Me.scc.Panel2.Controls.Add(Me.btnAtualizar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 54
        Me.scc.Text = "SplitContainerControl1"
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Appearance.Options.UseFont = True
        Me.btnGravar.ImageOptions.Image = CType(resources.GetObject("btnGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGravar.Location = New System.Drawing.Point(101, 406)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(95, 31)
        Me.btnGravar.TabIndex = 122
        Me.btnGravar.Text = "Gravar"
        '
        'btnNovo
        '
        Me.btnNovo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnNovo.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNovo.Appearance.Options.UseFont = True
        Me.btnNovo.ImageOptions.Image = CType(resources.GetObject("btnNovo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnNovo.Location = New System.Drawing.Point(0, 406)
        Me.btnNovo.Name = "btnNovo"
        Me.btnNovo.Size = New System.Drawing.Size(95, 31)
        Me.btnNovo.TabIndex = 123
        Me.btnNovo.Text = "Novo"
        '
        'tabPane
        '
        Me.tabPane.AllowCollapse = DevExpress.Utils.DefaultBoolean.[Default]
        Me.tabPane.Appearance.BackColor = System.Drawing.Color.White
        Me.tabPane.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Appearance.Options.UseBackColor = True
        Me.tabPane.Appearance.Options.UseFont = True
        Me.tabPane.AppearanceButton.Hovered.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Hovered.Options.UseFont = True
        Me.tabPane.AppearanceButton.Normal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Normal.Options.UseFont = True
        Me.tabPane.AppearanceButton.Pressed.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.AppearanceButton.Pressed.Options.UseFont = True
        Me.tabPane.Controls.Add(Me.tnpInfo)
        Me.tabPane.Controls.Add(Me.tnpTurnos)
        Me.tabPane.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabPane.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Location = New System.Drawing.Point(0, 0)
        Me.tabPane.Name = "tabPane"
        Me.tabPane.PageProperties.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.PageProperties.AppearanceCaption.Options.UseFont = True
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpInfo, Me.tnpTurnos})
        Me.tabPane.RegularSize = New System.Drawing.Size(375, 351)
        Me.tabPane.SelectedPage = Me.tnpInfo
        Me.tabPane.Size = New System.Drawing.Size(375, 351)
        Me.tabPane.TabIndex = 10
        Me.tabPane.Text = "TabPane1"
        '
        'tnpInfo
        '
        Me.tnpInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.tnpInfo.Appearance.Options.UseBackColor = True
        Me.tnpInfo.Caption = "TabNavigationPage1"
        Me.tnpInfo.Controls.Add(Me.gbInfo)
        Me.tnpInfo.Name = "tnpInfo"
        Me.tnpInfo.PageText = "Geral"
        Me.tnpInfo.Size = New System.Drawing.Size(375, 318)
        '
        'gbInfo
        '
        Me.gbInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.gbInfo.Appearance.Options.UseBackColor = True
        Me.gbInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.gbInfo.Controls.Add(Me.tlpInformacoes)
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(372, 103)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Informações do Turno"
        '
        'tlpInformacoes
        '
        Me.tlpInformacoes.ColumnCount = 2
        Me.tlpInformacoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 86.0!))
        Me.tlpInformacoes.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpInformacoes.Controls.Add(Me.txtDescricao, 1, 2)
        Me.tlpInformacoes.Controls.Add(Me.txtCodigo, 1, 1)
        Me.tlpInformacoes.Controls.Add(Me.lblId, 0, 0)
        Me.tlpInformacoes.Controls.Add(Me.lblCodigo, 0, 1)
        Me.tlpInformacoes.Controls.Add(Me.lblDescricao, 0, 2)
        Me.tlpInformacoes.Controls.Add(Me.txtId, 1, 0)
        Me.tlpInformacoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.tlpInformacoes.Location = New System.Drawing.Point(0, 0)
        Me.tlpInformacoes.Margin = New System.Windows.Forms.Padding(2)
        Me.tlpInformacoes.Name = "tlpInformacoes"
        Me.tlpInformacoes.RowCount = 3
        Me.tlpInformacoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpInformacoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpInformacoes.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.tlpInformacoes.Size = New System.Drawing.Size(372, 102)
        Me.tlpInformacoes.TabIndex = 47
        '
        'tnpTurnos
        '
        Me.tnpTurnos.Caption = "TabNavigationPage2"
        Me.tnpTurnos.Controls.Add(Me.gbTurnos)
        Me.tnpTurnos.Name = "tnpTurnos"
        Me.tnpTurnos.PageText = "Turnos"
        Me.tnpTurnos.Size = New System.Drawing.Size(375, 318)
        '
        'gbTurnos
        '
        Me.gbTurnos.Appearance.BackColor = System.Drawing.Color.White
        Me.gbTurnos.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbTurnos.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbTurnos.Appearance.Options.UseBackColor = True
        Me.gbTurnos.Appearance.Options.UseBorderColor = True
        Me.gbTurnos.Appearance.Options.UseFont = True
        Me.gbTurnos.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbTurnos.AppearanceCaption.Options.UseFont = True
        Me.gbTurnos.Controls.Add(Me.btnAdicionar)
        Me.gbTurnos.Controls.Add(Me.lblTurno)
        Me.gbTurnos.Controls.Add(Me.glueTurnos)
        Me.gbTurnos.Controls.Add(Me.gcTurnos)
        Me.gbTurnos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTurnos.Location = New System.Drawing.Point(0, 0)
        Me.gbTurnos.Name = "gbTurnos"
        Me.gbTurnos.Size = New System.Drawing.Size(375, 318)
        Me.gbTurnos.TabIndex = 97
        Me.gbTurnos.Text = "Turnos"
        '
        'btnAdicionar
        '
        Me.btnAdicionar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAdicionar.Appearance.Options.UseFont = True
        Me.btnAdicionar.ImageOptions.Image = CType(resources.GetObject("btnAdicionar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAdicionar.Location = New System.Drawing.Point(258, 42)
        Me.btnAdicionar.LookAndFeel.SkinName = "The Bezier"
        Me.btnAdicionar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnAdicionar.Name = "btnAdicionar"
        Me.btnAdicionar.Size = New System.Drawing.Size(107, 30)
        Me.btnAdicionar.TabIndex = 124
        Me.btnAdicionar.Text = "Adicionar"
        '
        'lblTurno
        '
        Me.lblTurno.AutoSize = True
        Me.lblTurno.BackColor = System.Drawing.Color.Transparent
        Me.lblTurno.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTurno.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblTurno.Location = New System.Drawing.Point(7, 28)
        Me.lblTurno.Name = "lblTurno"
        Me.lblTurno.Size = New System.Drawing.Size(46, 17)
        Me.lblTurno.TabIndex = 76
        Me.lblTurno.TabStop = True
        Me.lblTurno.Text = "Turno:"
        Me.lblTurno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueTurnos
        '
        Me.glueTurnos.Location = New System.Drawing.Point(10, 48)
        Me.glueTurnos.Name = "glueTurnos"
        Me.glueTurnos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueTurnos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueTurnos.Properties.Appearance.Options.UseFont = True
        Me.glueTurnos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTurnos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTurnos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTurnos.Properties.NullText = "Selecione um turno..."
        Me.glueTurnos.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueTurnos.Properties.PopupSizeable = False
        Me.glueTurnos.Properties.PopupView = Me.gluevTurnos
        Me.glueTurnos.Properties.ShowFooter = False
        Me.glueTurnos.Size = New System.Drawing.Size(242, 24)
        Me.glueTurnos.TabIndex = 18
        '
        'gluevTurnos
        '
        Me.gluevTurnos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevTurnos.Name = "gluevTurnos"
        Me.gluevTurnos.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTurnos.OptionsCustomization.AllowFilter = False
        Me.gluevTurnos.OptionsCustomization.AllowGroup = False
        Me.gluevTurnos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevTurnos.OptionsFind.ShowCloseButton = False
        Me.gluevTurnos.OptionsFind.ShowFindButton = False
        Me.gluevTurnos.OptionsMenu.EnableColumnMenu = False
        Me.gluevTurnos.OptionsMenu.EnableFooterMenu = False
        Me.gluevTurnos.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevTurnos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTurnos.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevTurnos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevTurnos.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTurnos.OptionsView.ShowAutoFilterRow = True
        Me.gluevTurnos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevTurnos.OptionsView.ShowGroupPanel = False
        Me.gluevTurnos.OptionsView.ShowIndicator = False
        '
        'gcTurnos
        '
        Me.gcTurnos.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcTurnos.Location = New System.Drawing.Point(10, 78)
        Me.gcTurnos.MainView = Me.gc_gvTurnos
        Me.gcTurnos.Name = "gcTurnos"
        Me.gcTurnos.Size = New System.Drawing.Size(355, 234)
        Me.gcTurnos.TabIndex = 74
        Me.gcTurnos.TabStop = False
        Me.gcTurnos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvTurnos})
        '
        'gc_gvTurnos
        '
        Me.gc_gvTurnos.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.Empty.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvTurnos.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvTurnos.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvTurnos.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvTurnos.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.Preview.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.Row.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvTurnos.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvTurnos.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvTurnos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvTurnos.GridControl = Me.gcTurnos
        Me.gc_gvTurnos.Name = "gc_gvTurnos"
        Me.gc_gvTurnos.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvTurnos.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvTurnos.OptionsBehavior.Editable = False
        Me.gc_gvTurnos.OptionsBehavior.ReadOnly = True
        Me.gc_gvTurnos.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvTurnos.OptionsCustomization.AllowFilter = False
        Me.gc_gvTurnos.OptionsCustomization.AllowGroup = False
        Me.gc_gvTurnos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvTurnos.OptionsFind.AllowFindPanel = False
        Me.gc_gvTurnos.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvTurnos.OptionsMenu.ShowAutoFilterRowItem = False
        Me.gc_gvTurnos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gc_gvTurnos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvTurnos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gc_gvTurnos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvTurnos.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvTurnos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gc_gvTurnos.OptionsView.ShowGroupPanel = False
        Me.gc_gvTurnos.OptionsView.ShowIndicator = False
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.Appearance.Options.UseFont = True
        Me.btnFechar.ImageOptions.Image = CType(resources.GetObject("btnFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnFechar.ImageOptions.ImageToTextIndent = 5
        Me.btnFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopRight
        Me.btnFechar.Location = New System.Drawing.Point(296, 406)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(95, 31)
        Me.btnFechar.TabIndex = 126
        Me.btnFechar.Text = "Fechar"
        '
        'btnEliminar
        '
        Me.btnEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEliminar.Appearance.Options.UseFont = True
        Me.btnEliminar.ImageOptions.Image = CType(resources.GetObject("btnEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEliminar.Location = New System.Drawing.Point(0, 406)
        Me.btnEliminar.Name = "btnEliminar"
        Me.btnEliminar.Size = New System.Drawing.Size(95, 31)
        Me.btnEliminar.TabIndex = 124
        Me.btnEliminar.Text = "Eliminar"
        '
        'btnAtualizar
        '
        Me.btnAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizar.Appearance.Options.UseFont = True
        Me.btnAtualizar.ImageOptions.Image = CType(resources.GetObject("btnAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAtualizar.Location = New System.Drawing.Point(195, 406)
        Me.btnAtualizar.Name = "btnAtualizar"
        Me.btnAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.btnAtualizar.TabIndex = 125
        Me.btnAtualizar.Text = "Atualizar"
        '
        'bwDicionario
        '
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
        Me.lblTitle.Size = New System.Drawing.Size(194, 25)
        Me.lblTitle.TabIndex = 110
        Me.lblTitle.Text = "Gestão de Horários"
        '
        'FormHorarios
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.scc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormHorarios"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Horários"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPane.ResumeLayout(False)
        Me.tnpInfo.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.tlpInformacoes.ResumeLayout(False)
        Me.tlpInformacoes.PerformLayout()
        Me.tnpTurnos.ResumeLayout(False)
        CType(Me.gbTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbTurnos.ResumeLayout(False)
        Me.gbTurnos.PerformLayout()
        CType(Me.glueTurnos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvTurnos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents txtDescricao As TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblDescricao As Label
    Friend WithEvents lblId As Label
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents tnpInfo As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents tnpTurnos As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents gbTurnos As DevExpress.XtraEditors.GroupControl
    Friend WithEvents glueTurnos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTurnos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcTurnos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvTurnos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNovo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tlpInformacoes As TableLayoutPanel
    Friend WithEvents btnAdicionar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTurno As LinkLabel
End Class

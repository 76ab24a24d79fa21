<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFormatos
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormFormatos))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.btnGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.pbImagem = New DevExpress.XtraEditors.PictureEdit()
        Me.btnNovo = New DevExpress.XtraEditors.SimpleButton()
        Me.btnFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.tabPane = New DevExpress.XtraBars.Navigation.TabPane()
        Me.tnpGeral = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.tnpDimensoes = New DevExpress.XtraBars.Navigation.TabNavigationPage()
        Me.lblExemploFormula = New DevExpress.XtraEditors.LabelControl()
        Me.gcDimensoes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvDimensoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.pbImagem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPane.SuspendLayout()
        Me.tnpGeral.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.tnpDimensoes.SuspendLayout()
        CType(Me.gcDimensoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvDimensoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 27)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(96, 27)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código:"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(96, 27)
        Me.lblId.TabIndex = 37
        Me.lblId.Text = "ID:"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(388, 400)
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
        Me.GridView1.OptionsMenu.EnableGroupPanelMenu = False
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
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Enabled = False
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Location = New System.Drawing.Point(105, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(266, 23)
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
        Me.scc.Panel1.Controls.Add(Me.pbImagem)
        Me.scc.Panel1.Controls.Add(Me.btnNovo)
        Me.scc.Panel1.MinSize = 378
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
        Me.scc.TabIndex = 72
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
        Me.btnGravar.TabIndex = 117
        Me.btnGravar.Text = "Gravar"
        '
        'pbImagem
        '
        Me.pbImagem.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbImagem.Location = New System.Drawing.Point(0, 0)
        Me.pbImagem.Name = "pbImagem"
        Me.pbImagem.Properties.NullText = "Sem imagem"
        Me.pbImagem.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbImagem.Size = New System.Drawing.Size(95, 95)
        Me.pbImagem.TabIndex = 78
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
        Me.btnNovo.TabIndex = 118
        Me.btnNovo.Text = "Novo"
        '
        'btnFechar
        '
        Me.btnFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFechar.Appearance.Options.UseFont = True
        Me.btnFechar.ImageOptions.Image = CType(resources.GetObject("btnFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnFechar.ImageOptions.ImageToTextIndent = 5
        Me.btnFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.btnFechar.Location = New System.Drawing.Point(293, 406)
        Me.btnFechar.Name = "btnFechar"
        Me.btnFechar.Size = New System.Drawing.Size(95, 31)
        Me.btnFechar.TabIndex = 121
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
        Me.btnEliminar.TabIndex = 119
        Me.btnEliminar.Text = "Eliminar"
        '
        'btnAtualizar
        '
        Me.btnAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtualizar.Appearance.Options.UseFont = True
        Me.btnAtualizar.ImageOptions.Image = CType(resources.GetObject("btnAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAtualizar.Location = New System.Drawing.Point(192, 406)
        Me.btnAtualizar.Name = "btnAtualizar"
        Me.btnAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.btnAtualizar.TabIndex = 120
        Me.btnAtualizar.Text = "Atualizar"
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
        Me.tabPane.Controls.Add(Me.tnpGeral)
        Me.tabPane.Controls.Add(Me.tnpDimensoes)
        Me.tabPane.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.Location = New System.Drawing.Point(12, 147)
        Me.tabPane.Name = "tabPane"
        Me.tabPane.PageProperties.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.tabPane.PageProperties.AppearanceCaption.Options.UseFont = True
        Me.tabPane.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpGeral, Me.tnpDimensoes})
        Me.tabPane.RegularSize = New System.Drawing.Size(375, 249)
        Me.tabPane.SelectedPage = Me.tnpGeral
        Me.tabPane.Size = New System.Drawing.Size(378, 249)
        Me.tabPane.TabIndex = 8
        '
        'tnpGeral
        '
        Me.tnpGeral.Appearance.BackColor = System.Drawing.Color.White
        Me.tnpGeral.Appearance.Options.UseBackColor = True
        Me.tnpGeral.Caption = "TabNavigationPage2"
        Me.tnpGeral.Controls.Add(Me.gbInfo)
        Me.tnpGeral.Name = "tnpGeral"
        Me.tnpGeral.PageText = "Geral"
        Me.tnpGeral.Size = New System.Drawing.Size(378, 216)
        '
        'gbInfo
        '
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.Appearance.Options.UseFont = True
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(378, 112)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Informações do Formato"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtId, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCodigo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDescricao, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDescricao, 1, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(374, 83)
        Me.TableLayoutPanel1.TabIndex = 73
        '
        'txtCodigo
        '
        Me.txtCodigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCodigo.Location = New System.Drawing.Point(105, 30)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(266, 23)
        Me.txtCodigo.TabIndex = 74
        '
        'lblDescricao
        '
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Location = New System.Drawing.Point(3, 54)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(96, 27)
        Me.lblDescricao.TabIndex = 75
        Me.lblDescricao.Text = "Descrição:"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDescricao
        '
        Me.txtDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Enabled = False
        Me.txtDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Location = New System.Drawing.Point(105, 57)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(266, 23)
        Me.txtDescricao.TabIndex = 76
        '
        'tnpDimensoes
        '
        Me.tnpDimensoes.Caption = "tnpDimensoes"
        Me.tnpDimensoes.Controls.Add(Me.lblExemploFormula)
        Me.tnpDimensoes.Controls.Add(Me.gcDimensoes)
        Me.tnpDimensoes.Name = "tnpDimensoes"
        Me.tnpDimensoes.PageText = "Dimensões"
        Me.tnpDimensoes.Size = New System.Drawing.Size(378, 216)
        '
        'lblExemploFormula
        '
        Me.lblExemploFormula.AllowHtmlString = True
        Me.lblExemploFormula.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.25!)
        Me.lblExemploFormula.Appearance.Options.UseFont = True
        Me.lblExemploFormula.Appearance.Options.UseTextOptions = True
        Me.lblExemploFormula.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblExemploFormula.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.lblExemploFormula.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblExemploFormula.Location = New System.Drawing.Point(0, 151)
        Me.lblExemploFormula.Name = "lblExemploFormula"
        Me.lblExemploFormula.Size = New System.Drawing.Size(378, 60)
        Me.lblExemploFormula.TabIndex = 64
        Me.lblExemploFormula.Text = resources.GetString("lblExemploFormula.Text")
        '
        'gcDimensoes
        '
        Me.gcDimensoes.AllowDrop = True
        Me.gcDimensoes.Dock = System.Windows.Forms.DockStyle.Top
        Me.gcDimensoes.Location = New System.Drawing.Point(0, 0)
        Me.gcDimensoes.MainView = Me.gc_gvDimensoes
        Me.gcDimensoes.Name = "gcDimensoes"
        Me.gcDimensoes.Size = New System.Drawing.Size(378, 151)
        Me.gcDimensoes.TabIndex = 63
        Me.gcDimensoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvDimensoes})
        '
        'gc_gvDimensoes
        '
        Me.gc_gvDimensoes.Appearance.ColumnFilterButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.ColumnFilterButton.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.ColumnFilterButtonActive.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.ColumnFilterButtonActive.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.CustomizationFormHint.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.CustomizationFormHint.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.DetailTip.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.DetailTip.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.Empty.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.Empty.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.EvenRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.EvenRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FilterCloseButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.FilterCloseButton.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FilterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.FilterPanel.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FixedLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.FixedLine.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FocusedCell.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.FocusedCell.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvDimensoes.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvDimensoes.Appearance.FocusedRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.FooterPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.FooterPanel.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.GroupButton.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.GroupButton.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.GroupFooter.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.GroupFooter.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.GroupPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.GroupPanel.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.GroupRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.GroupRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.HeaderPanel.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.gc_gvDimensoes.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.gc_gvDimensoes.Appearance.HideSelectionRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.HorzLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.HorzLine.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.OddRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.OddRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.Preview.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.Preview.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.Row.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.RowSeparator.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.RowSeparator.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.SelectedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.SelectedRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.TopNewRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.TopNewRow.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.VertLine.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.VertLine.Options.UseFont = True
        Me.gc_gvDimensoes.Appearance.ViewCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gc_gvDimensoes.Appearance.ViewCaption.Options.UseFont = True
        Me.gc_gvDimensoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gc_gvDimensoes.GridControl = Me.gcDimensoes
        Me.gc_gvDimensoes.Name = "gc_gvDimensoes"
        Me.gc_gvDimensoes.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvDimensoes.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvDimensoes.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gc_gvDimensoes.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditFormInplaceHideCurrentRow
        Me.gc_gvDimensoes.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseUp
        Me.gc_gvDimensoes.OptionsCustomization.AllowColumnMoving = False
        Me.gc_gvDimensoes.OptionsCustomization.AllowFilter = False
        Me.gc_gvDimensoes.OptionsCustomization.AllowGroup = False
        Me.gc_gvDimensoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gc_gvDimensoes.OptionsFilter.AllowFilterEditor = False
        Me.gc_gvDimensoes.OptionsFind.AllowFindPanel = False
        Me.gc_gvDimensoes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvDimensoes.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvDimensoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gc_gvDimensoes.OptionsSelection.MultiSelect = True
        Me.gc_gvDimensoes.OptionsSelection.MultiSelectMode = DevExpress.XtraGrid.Views.Grid.GridMultiSelectMode.CheckBoxRowSelect
        Me.gc_gvDimensoes.OptionsView.ColumnAutoWidth = False
        Me.gc_gvDimensoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvDimensoes.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvDimensoes.OptionsView.ShowGroupPanel = False
        Me.gc_gvDimensoes.OptionsView.ShowIndicator = False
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
        Me.lblTitle.Size = New System.Drawing.Size(204, 25)
        Me.lblTitle.TabIndex = 109
        Me.lblTitle.Text = "Gestão de Formatos"
        '
        'FormFormatos
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.tabPane)
        Me.Controls.Add(Me.scc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormFormatos"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Formatos"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.pbImagem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabPane, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPane.ResumeLayout(False)
        Me.tnpGeral.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.tnpDimensoes.ResumeLayout(False)
        CType(Me.gcDimensoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvDimensoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents lblCodigo As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtCodigo As System.Windows.Forms.TextBox
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents tabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents tnpGeral As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents tnpDimensoes As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents gcDimensoes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvDimensoes As DevExpress.XtraGrid.Views.Grid.GridView
    Private WithEvents pbImagem As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents lblExemploFormula As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNovo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAtualizar As DevExpress.XtraEditors.SimpleButton
End Class

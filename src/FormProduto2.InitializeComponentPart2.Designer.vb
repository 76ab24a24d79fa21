Partial Class FormProduto2
    Inherits System.Windows.Forms.Form


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim TableRowDefinition1 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TableRowDefinition3 As DevExpress.XtraEditors.TableLayout.TableRowDefinition = New DevExpress.XtraEditors.TableLayout.TableRowDefinition()
        Dim TileViewItemElement1 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement2 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement3 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement4 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement5 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement6 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        Dim TileViewItemElement7 As DevExpress.XtraGrid.Views.Tile.TileViewItemElement = New DevExpress.XtraGrid.Views.Tile.TileViewItemElement()
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerLeft})
        Me.DockManager1.Form = Me
        '
        'hideContainerLeft
        '
        Me.hideContainerLeft.BackColor = System.Drawing.Color.White
        Me.hideContainerLeft.Controls.Add(Me.DockPanel1)
        Me.hideContainerLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.hideContainerLeft.Location = New System.Drawing.Point(0, 0)
        Me.hideContainerLeft.Name = "hideContainerLeft"
        Me.hideContainerLeft.Size = New System.Drawing.Size(25, 937)
        '
        'DockPanel1
        '
        Me.DockPanel1.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanel1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.ID = New System.Guid("3f6b1c52-7d1e-4a8b-9c2d-5e0f4a1b2c3d")
        Me.DockPanel1.Location = New System.Drawing.Point(0, 0)
        Me.DockPanel1.Name = "DockPanel1"
        Me.DockPanel1.Options.ShowCloseButton = False
        Me.DockPanel1.OriginalSize = New System.Drawing.Size(260, 200)
        Me.DockPanel1.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanel1.SavedIndex = 0
        Me.DockPanel1.Size = New System.Drawing.Size(260, 937)
        Me.DockPanel1.Text = "Artigos"
        Me.DockPanel1.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.gcArtigos)
        Me.DockPanel1_Container.Location = New System.Drawing.Point(4, 38)
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.DockPanel1_Container.Size = New System.Drawing.Size(252, 895)
        Me.DockPanel1_Container.TabIndex = 0
        '
        'gcArtigos
        '
        Me.gcArtigos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigos.Name = "gcArtigos"
        Me.gcArtigos.TabIndex = 0
        Me.gcArtigos.MainView = Me.gc_tvArtigos
        Me.gcArtigos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvArtigos})
        '
        'gc_tvArtigos
        '
        Me.gc_tvArtigos.Appearance.ItemFocused.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvArtigos.Appearance.ItemFocused.Options.UseForeColor = True
        Me.gc_tvArtigos.GridControl = Me.gcArtigos
        Me.gc_tvArtigos.Name = "gc_tvArtigos"
        Me.gc_tvArtigos.OptionsTiles.ItemSize = New System.Drawing.Size(230, 60)
        Me.gc_tvArtigos.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvArtigos.OptionsTiles.RowCount = 0
        TileViewItemElement1.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement1.Appearance.Normal.Options.UseFont = True
        TileViewItemElement1.Name = "Ref"
        TileViewItemElement1.Text = "Ref"
        TileViewItemElement1.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvArtigos.TileTemplate.Add(TileViewItemElement1)
        TileViewItemElement2.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement2.Appearance.Normal.Options.UseFont = True
        TileViewItemElement2.Name = "NumPos"
        TileViewItemElement2.RowIndex = 1
        TileViewItemElement2.Text = "NumPos"
        TileViewItemElement2.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvArtigos.TileTemplate.Add(TileViewItemElement2)
        TableRowDefinition1.Length.Value = 25.0R
        TableRowDefinition3.Length.Value = 25.0R
        Me.gc_tvArtigos.TileRows.Add(TableRowDefinition1)
        Me.gc_tvArtigos.TileRows.Add(TableRowDefinition3)
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(217, 0)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1051, 937)
        Me.SplitContainerControl1.TabIndex = 2
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.pnlNavegacao)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.XtraTabControl1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbDadosEncomenda)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbSubPosicoes)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.gbCorteGeral)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.lblPDF)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.picPDF)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.lbl2D)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.pic2D)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnSair)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.SplitterPosition = 640
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'pnlBotoesOperacao
        '
        Me.pnlBotoesOperacao.Controls.Add(Me.btnAdicionarMaterial)
        Me.pnlBotoesOperacao.Controls.Add(Me.btnGravarOperacao)
        Me.pnlBotoesOperacao.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBotoesOperacao.Location = New System.Drawing.Point(0, 736)
        Me.pnlBotoesOperacao.Name = "pnlBotoesOperacao"
        Me.pnlBotoesOperacao.Size = New System.Drawing.Size(630, 50)
        Me.pnlBotoesOperacao.TabIndex = 4
        '
        'btnGravarOperacao
        '
        Me.btnGravarOperacao.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.btnGravarOperacao.Appearance.Options.UseFont = True
        Me.btnGravarOperacao.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnGravarOperacao.Location = New System.Drawing.Point(390, 8)
        Me.btnGravarOperacao.Name = "btnGravarOperacao"
        Me.btnGravarOperacao.Size = New System.Drawing.Size(115, 36)
        Me.btnGravarOperacao.TabIndex = 0
        Me.btnGravarOperacao.Text = "Gravar"
        '
        'btnAdicionarMaterial
        '
        Me.btnAdicionarMaterial.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.btnAdicionarMaterial.Appearance.Options.UseFont = True
        Me.btnAdicionarMaterial.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnAdicionarMaterial.Location = New System.Drawing.Point(511, 8)
        Me.btnAdicionarMaterial.Name = "btnAdicionarMaterial"
        Me.btnAdicionarMaterial.Size = New System.Drawing.Size(115, 36)
        Me.btnAdicionarMaterial.TabIndex = 1
        Me.btnAdicionarMaterial.Text = "Material"
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.XtraTabControl1.Location = New System.Drawing.Point(3, 67)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.Size = New System.Drawing.Size(632, 866)
        Me.XtraTabControl1.SelectedTabPage = Me.tnpOperacao
        Me.XtraTabControl1.TabIndex = 4
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tnpOperacao, Me.tnpMaterial, Me.tnpCorte})
        '
        'tnpOperacao
        '
        Me.tnpOperacao.Controls.Add(Me.tabPaneOperacao)
        Me.tnpOperacao.Controls.Add(Me.pnlBotoesOperacao)
        Me.tnpOperacao.Controls.Add(Me.Panel2)
        Me.tnpOperacao.Controls.Add(Me.Panel6)
        Me.tnpOperacao.Controls.Add(Me.lblNomeOperacao)
        Me.tnpOperacao.Name = "tnpOperacao"
        Me.tnpOperacao.Size = New System.Drawing.Size(630, 837)
        Me.tnpOperacao.Tag = "Operação"
        Me.tnpOperacao.Text = "Operação"
        '
        'tabPaneOperacao
        '
        Me.tabPaneOperacao.AppearanceButton.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.tabPaneOperacao.AppearanceButton.Normal.Options.UseFont = True
        Me.tabPaneOperacao.Controls.Add(Me.tnpObs)
        Me.tabPaneOperacao.Controls.Add(Me.tnpEquipamentos)
        Me.tabPaneOperacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabPaneOperacao.Location = New System.Drawing.Point(0, 196)
        Me.tabPaneOperacao.Name = "tabPaneOperacao"
        Me.tabPaneOperacao.Pages.AddRange(New DevExpress.XtraBars.Navigation.NavigationPageBase() {Me.tnpObs, Me.tnpEquipamentos})
        Me.tabPaneOperacao.RegularSize = New System.Drawing.Size(630, 540)
        Me.tabPaneOperacao.SelectedPage = Me.tnpObs
        Me.tabPaneOperacao.Size = New System.Drawing.Size(630, 540)
        Me.tabPaneOperacao.TabIndex = 3
        '
        'tnpObs
        '
        Me.tnpObs.Caption = "Observações"
        Me.tnpObs.Controls.Add(Me.txtObsOperacao)
        Me.tnpObs.Name = "tnpObs"
        Me.tnpObs.Size = New System.Drawing.Size(630, 507)
        Me.tnpObs.PageText = "Observações"
        '
        'txtObsOperacao
        '
        Me.txtObsOperacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtObsOperacao.Location = New System.Drawing.Point(0, 0)
        Me.txtObsOperacao.Name = "txtObsOperacao"
        Me.txtObsOperacao.Size = New System.Drawing.Size(630, 507)
        Me.txtObsOperacao.TabIndex = 0
        Me.txtObsOperacao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.txtObsOperacao.Properties.Appearance.Options.UseFont = True
        '
        'tnpEquipamentos
        '
        Me.tnpEquipamentos.Caption = "Equipamentos"
        Me.tnpEquipamentos.Controls.Add(Me.gcEquipamentos)
        Me.tnpEquipamentos.Name = "tnpEquipamentos"
        Me.tnpEquipamentos.Size = New System.Drawing.Size(630, 507)
        Me.tnpEquipamentos.PageText = "Equipamentos"
        '
        'gcEquipamentos
        '
        Me.gcEquipamentos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcEquipamentos.Location = New System.Drawing.Point(0, 0)
        Me.gcEquipamentos.Name = "gcEquipamentos"
        Me.gcEquipamentos.Size = New System.Drawing.Size(630, 507)
        Me.gcEquipamentos.TabIndex = 0
        Me.gcEquipamentos.MainView = Me.gc_gvEquipamentos
        Me.gcEquipamentos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvEquipamentos})
        '
        'gc_gvEquipamentos
        '
        Me.gc_gvEquipamentos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvEquipamentos.GridControl = Me.gcEquipamentos
        Me.gc_gvEquipamentos.Name = "gc_gvEquipamentos"
        Me.gc_gvEquipamentos.OptionsBehavior.Editable = True
        Me.gc_gvEquipamentos.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvEquipamentos.OptionsView.ColumnAutoWidth = False
        Me.gc_gvEquipamentos.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvEquipamentos.OptionsView.ShowGroupPanel = False
        Me.gc_gvEquipamentos.OptionsView.ShowIndicator = False
        Me.gc_gvEquipamentos.OptionsBehavior.EditingMode = DevExpress.XtraGrid.Views.Grid.GridEditingMode.EditForm
        Me.gc_gvEquipamentos.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 186)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(630, 10)
        Me.Panel2.TabIndex = 2
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.pnlDadosOperacao)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel6.Location = New System.Drawing.Point(0, 36)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(630, 150)
        Me.Panel6.TabIndex = 1
        '
        'pnlDadosOperacao
        '
        Me.pnlDadosOperacao.ColumnCount = 4
        Me.pnlDadosOperacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlDadosOperacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlDadosOperacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlDadosOperacao.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel1, 0, 0)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel2, 1, 0)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel3, 2, 0)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel4, 3, 0)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel5, 0, 1)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel6, 1, 1)
        Me.pnlDadosOperacao.Controls.Add(Me.TableLayoutPanel7, 2, 1)
        Me.pnlDadosOperacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDadosOperacao.Location = New System.Drawing.Point(0, 0)
        Me.pnlDadosOperacao.Name = "pnlDadosOperacao"
        Me.pnlDadosOperacao.Size = New System.Drawing.Size(630, 150)
        Me.pnlDadosOperacao.TabIndex = 0
        Me.pnlDadosOperacao.RowCount = 2
        Me.pnlDadosOperacao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlDadosOperacao.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.pnlDadosOperacao.SetColumnSpan(Me.TableLayoutPanel7, 2)
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblExterno, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkExterna, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.TabIndex = 0
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblExterno
        '
        Me.lblExterno.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblExterno.Appearance.Options.UseFont = True
        Me.lblExterno.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblExterno.Name = "lblExterno"
        Me.lblExterno.TabIndex = 0
        Me.lblExterno.Text = "Externa"
        '
        'chkExterna
        '
        Me.chkExterna.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkExterna.Name = "chkExterna"
        Me.chkExterna.TabIndex = 1
        Me.chkExterna.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.chkExterna.Properties.Appearance.Options.UseFont = True
        Me.chkExterna.Properties.Caption = ""
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblPessoas, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtPessoas, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.TabIndex = 0
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblPessoas
        '
        Me.lblPessoas.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPessoas.Appearance.Options.UseFont = True
        Me.lblPessoas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPessoas.Name = "lblPessoas"
        Me.lblPessoas.TabIndex = 0
        Me.lblPessoas.Text = "Nº Pessoas"
        '
        'txtPessoas
        '
        Me.txtPessoas.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPessoas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtPessoas.Name = "txtPessoas"
        Me.txtPessoas.TabIndex = 1
        Me.txtPessoas.Properties.AllowMouseWheel = False
        Me.txtPessoas.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtPessoas.Properties.Appearance.Options.UseFont = True
        Me.txtPessoas.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtPessoas.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtPessoas.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtPessoas.Properties.Mask.EditMask = "n"
        Me.txtPessoas.Properties.Precision = 3
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblTempoPeca, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.txtTempoPeca, 0, 1)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.TabIndex = 0
        Me.TableLayoutPanel3.RowCount = 2
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblTempoPeca
        '
        Me.lblTempoPeca.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoPeca.Appearance.Options.UseFont = True
        Me.lblTempoPeca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTempoPeca.Name = "lblTempoPeca"
        Me.lblTempoPeca.TabIndex = 0
        Me.lblTempoPeca.Text = "Tempo/Peça"
        '
        'txtTempoPeca
        '
        Me.txtTempoPeca.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTempoPeca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTempoPeca.Name = "txtTempoPeca"
        Me.txtTempoPeca.TabIndex = 1
        Me.txtTempoPeca.Properties.AllowMouseWheel = False
        Me.txtTempoPeca.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtTempoPeca.Properties.Appearance.Options.UseFont = True
        Me.txtTempoPeca.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtTempoPeca.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtTempoPeca.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtTempoPeca.Properties.Mask.EditMask = "n"
        Me.txtTempoPeca.Properties.Precision = 3
        '
        'TableLayoutPanel4
        '
        Me.TableLayoutPanel4.ColumnCount = 1
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblTempoSetup, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.txtTempoSetup, 0, 1)
        Me.TableLayoutPanel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.TabIndex = 0
        Me.TableLayoutPanel4.RowCount = 2
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblTempoSetup
        '
        Me.lblTempoSetup.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTempoSetup.Appearance.Options.UseFont = True
        Me.lblTempoSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTempoSetup.Name = "lblTempoSetup"
        Me.lblTempoSetup.TabIndex = 0
        Me.lblTempoSetup.Text = "Tempo Setup"
        '
        'txtTempoSetup
        '
        Me.txtTempoSetup.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTempoSetup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTempoSetup.Name = "txtTempoSetup"
        Me.txtTempoSetup.TabIndex = 1
        Me.txtTempoSetup.Properties.AllowMouseWheel = False
        Me.txtTempoSetup.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtTempoSetup.Properties.Appearance.Options.UseFont = True
        Me.txtTempoSetup.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtTempoSetup.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtTempoSetup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtTempoSetup.Properties.Mask.EditMask = "n"
        Me.txtTempoSetup.Properties.Precision = 3
        '
        'TableLayoutPanel5
        '
        Me.TableLayoutPanel5.ColumnCount = 1
        Me.TableLayoutPanel5.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel5.Controls.Add(Me.lblQtdMinRent, 0, 0)
        Me.TableLayoutPanel5.Controls.Add(Me.txtQtdMinRent, 0, 1)
        Me.TableLayoutPanel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel5.Name = "TableLayoutPanel5"
        Me.TableLayoutPanel5.TabIndex = 0
        Me.TableLayoutPanel5.RowCount = 2
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel5.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblQtdMinRent
        '
        Me.lblQtdMinRent.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblQtdMinRent.Appearance.Options.UseFont = True
        Me.lblQtdMinRent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQtdMinRent.Name = "lblQtdMinRent"
        Me.lblQtdMinRent.TabIndex = 0
        Me.lblQtdMinRent.Text = "Qtd. Mínima Rentável"
        '
        'txtQtdMinRent
        '
        Me.txtQtdMinRent.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtQtdMinRent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQtdMinRent.Name = "txtQtdMinRent"
        Me.txtQtdMinRent.TabIndex = 1
        Me.txtQtdMinRent.Properties.AllowMouseWheel = False
        Me.txtQtdMinRent.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtQtdMinRent.Properties.Appearance.Options.UseFont = True
        Me.txtQtdMinRent.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtQtdMinRent.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtQtdMinRent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtQtdMinRent.Properties.Mask.EditMask = "n"
        Me.txtQtdMinRent.Properties.Precision = 3
        '
        'TableLayoutPanel6
        '
        Me.TableLayoutPanel6.ColumnCount = 1
        Me.TableLayoutPanel6.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel6.Controls.Add(Me.lblCusto, 0, 0)
        Me.TableLayoutPanel6.Controls.Add(Me.txtCusto, 0, 1)
        Me.TableLayoutPanel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel6.Name = "TableLayoutPanel6"
        Me.TableLayoutPanel6.TabIndex = 0
        Me.TableLayoutPanel6.RowCount = 2
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel6.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblCusto
        '
        Me.lblCusto.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCusto.Appearance.Options.UseFont = True
        Me.lblCusto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCusto.Name = "lblCusto"
        Me.lblCusto.TabIndex = 0
        Me.lblCusto.Text = "Custo"
        '
        'txtCusto
        '
        Me.txtCusto.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtCusto.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCusto.Name = "txtCusto"
        Me.txtCusto.TabIndex = 1
        Me.txtCusto.Properties.AllowMouseWheel = False
        Me.txtCusto.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtCusto.Properties.Appearance.Options.UseFont = True
        Me.txtCusto.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtCusto.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtCusto.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtCusto.Properties.Mask.EditMask = "n"
        Me.txtCusto.Properties.Precision = 3
        '
        'TableLayoutPanel7
        '
        Me.TableLayoutPanel7.ColumnCount = 1
        Me.TableLayoutPanel7.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel7.Controls.Add(Me.lblMolde, 0, 0)
        Me.TableLayoutPanel7.Controls.Add(Me.glueMoldes, 0, 1)
        Me.TableLayoutPanel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel7.Name = "TableLayoutPanel7"
        Me.TableLayoutPanel7.TabIndex = 0
        Me.TableLayoutPanel7.RowCount = 2
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel7.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblMolde
        '
        Me.lblMolde.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblMolde.Appearance.Options.UseFont = True
        Me.lblMolde.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMolde.Name = "lblMolde"
        Me.lblMolde.TabIndex = 0
        Me.lblMolde.Text = "Molde"
        '
        'glueMoldes
        '
        Me.glueMoldes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueMoldes.Name = "glueMoldes"
        Me.glueMoldes.TabIndex = 1
        Me.glueMoldes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.glueMoldes.Properties.Appearance.Options.UseFont = True
        Me.glueMoldes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueMoldes.Properties.NullText = ""
        Me.glueMoldes.Properties.PopupView = Me.gluevMoldes
        '
        'gluevMoldes
        '
        Me.gluevMoldes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevMoldes.Name = "gluevMoldes"
        Me.gluevMoldes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevMoldes.OptionsView.ShowGroupPanel = False
        '
        'lblNomeOperacao
        '
        Me.lblNomeOperacao.Appearance.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Bold)
        Me.lblNomeOperacao.Appearance.Options.UseFont = True
        Me.lblNomeOperacao.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblNomeOperacao.Location = New System.Drawing.Point(0, 0)
        Me.lblNomeOperacao.Name = "lblNomeOperacao"
        Me.lblNomeOperacao.Size = New System.Drawing.Size(630, 36)
        Me.lblNomeOperacao.TabIndex = 0
        Me.lblNomeOperacao.Text = ""
        Me.lblNomeOperacao.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        '
        'tnpMaterial
        '
        Me.tnpMaterial.Controls.Add(Me.TableLayoutPanel8)
        Me.tnpMaterial.Name = "tnpMaterial"
        Me.tnpMaterial.Size = New System.Drawing.Size(630, 837)
        Me.tnpMaterial.Tag = "Material"
        Me.tnpMaterial.Text = "Material"
        '
        'TableLayoutPanel8
        '
        Me.TableLayoutPanel8.ColumnCount = 3
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel8.Controls.Add(Me.gbTipoMat, 0, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.gbQualidade, 1, 0)
        Me.TableLayoutPanel8.Controls.Add(Me.gbFormato, 2, 0)
        Me.TableLayoutPanel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel8.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel8.Name = "TableLayoutPanel8"
        Me.TableLayoutPanel8.Size = New System.Drawing.Size(630, 837)
        Me.TableLayoutPanel8.TabIndex = 0
        Me.TableLayoutPanel8.RowCount = 1
        Me.TableLayoutPanel8.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'gbTipoMat
        '
        Me.gbTipoMat.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbTipoMat.AppearanceCaption.Options.UseFont = True
        Me.gbTipoMat.Controls.Add(Me.gcTipoMaterial)
        Me.gbTipoMat.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Atualizar")})
        Me.gbTipoMat.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbTipoMat.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbTipoMat.Name = "gbTipoMat"
        Me.gbTipoMat.TabIndex = 0
        Me.gbTipoMat.Text = "Tipo de Material"
        '
        'gcTipoMaterial
        '
        Me.gcTipoMaterial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcTipoMaterial.Name = "gcTipoMaterial"
        Me.gcTipoMaterial.TabIndex = 0
        Me.gcTipoMaterial.MainView = Me.gc_tvTipoMaterial
        Me.gcTipoMaterial.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvTipoMaterial})
        '
        'gc_tvTipoMaterial
        '
        Me.gc_tvTipoMaterial.Appearance.ItemFocused.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvTipoMaterial.Appearance.ItemFocused.Options.UseForeColor = True
        Me.gc_tvTipoMaterial.GridControl = Me.gcTipoMaterial
        Me.gc_tvTipoMaterial.Name = "gc_tvTipoMaterial"
        Me.gc_tvTipoMaterial.OptionsTiles.ItemSize = New System.Drawing.Size(180, 50)
        Me.gc_tvTipoMaterial.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvTipoMaterial.OptionsTiles.RowCount = 0
        TileViewItemElement3.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement3.Appearance.Normal.Options.UseFont = True
        TileViewItemElement3.Name = "Descricao"
        TileViewItemElement3.Text = "Descrição"
        TileViewItemElement3.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvTipoMaterial.TileTemplate.Add(TileViewItemElement3)
        '
        'gbQualidade
        '
        Me.gbQualidade.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbQualidade.AppearanceCaption.Options.UseFont = True
        Me.gbQualidade.Controls.Add(Me.gcQualidade)
        Me.gbQualidade.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Atualizar")})
        Me.gbQualidade.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbQualidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbQualidade.Name = "gbQualidade"
        Me.gbQualidade.TabIndex = 1
        Me.gbQualidade.Text = "Qualidade"
        '
        'gcQualidade
        '
        Me.gcQualidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcQualidade.Name = "gcQualidade"
        Me.gcQualidade.TabIndex = 0
        Me.gcQualidade.MainView = Me.gc_tvQualidade
        Me.gcQualidade.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvQualidade})
        '
        'gc_tvQualidade
        '
        Me.gc_tvQualidade.Appearance.ItemFocused.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvQualidade.Appearance.ItemFocused.Options.UseForeColor = True
        Me.gc_tvQualidade.GridControl = Me.gcQualidade
        Me.gc_tvQualidade.Name = "gc_tvQualidade"
        Me.gc_tvQualidade.OptionsTiles.ItemSize = New System.Drawing.Size(180, 50)
        Me.gc_tvQualidade.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvQualidade.OptionsTiles.RowCount = 0
        TileViewItemElement4.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement4.Appearance.Normal.Options.UseFont = True
        TileViewItemElement4.Name = "Descricao"
        TileViewItemElement4.Text = "Descrição"
        TileViewItemElement4.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvQualidade.TileTemplate.Add(TileViewItemElement4)
        '
        'gbFormato
        '
        Me.gbFormato.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbFormato.AppearanceCaption.Options.UseFont = True
        Me.gbFormato.Controls.Add(Me.gcFormatos)
        Me.gbFormato.CustomHeaderButtons.AddRange(New DevExpress.XtraEditors.ButtonPanel.IBaseButton() {New DevExpress.XtraEditors.ButtonsPanelControl.GroupBoxButton("Atualizar")})
        Me.gbFormato.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbFormato.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbFormato.Name = "gbFormato"
        Me.gbFormato.TabIndex = 2
        Me.gbFormato.Text = "Formato"
        '
        'gcFormatos
        '
        Me.gcFormatos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcFormatos.Name = "gcFormatos"
        Me.gcFormatos.TabIndex = 0
        Me.gcFormatos.MainView = Me.gc_tvFormatos
        Me.gcFormatos.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_tvFormatos})
        '
        'gc_tvFormatos
        '
        Me.gc_tvFormatos.Appearance.ItemFocused.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.gc_tvFormatos.Appearance.ItemFocused.Options.UseForeColor = True
        Me.gc_tvFormatos.GridControl = Me.gcFormatos
        Me.gc_tvFormatos.Name = "gc_tvFormatos"
        Me.gc_tvFormatos.OptionsTiles.ItemSize = New System.Drawing.Size(180, 150)
        Me.gc_tvFormatos.OptionsTiles.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.gc_tvFormatos.OptionsTiles.RowCount = 0
        TileViewItemElement5.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement5.Appearance.Normal.Options.UseFont = True
        TileViewItemElement5.ImageOptions.ImageAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        TileViewItemElement5.ImageOptions.ImageScaleMode = DevExpress.XtraEditors.TileItemImageScaleMode.ZoomInside
        TileViewItemElement5.Name = "Imagem"
        TileViewItemElement5.Text = ""
        TileViewItemElement5.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFormatos.TileTemplate.Add(TileViewItemElement5)
        TileViewItemElement6.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement6.Appearance.Normal.Options.UseFont = True
        TileViewItemElement6.Name = "Codigo"
        TileViewItemElement6.RowIndex = 1
        TileViewItemElement6.Text = "Código"
        TileViewItemElement6.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFormatos.TileTemplate.Add(TileViewItemElement6)
        TileViewItemElement7.Appearance.Normal.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        TileViewItemElement7.Appearance.Normal.Options.UseFont = True
        TileViewItemElement7.Name = "Descricao"
        TileViewItemElement7.RowIndex = 2
        TileViewItemElement7.Text = "Descrição"
        TileViewItemElement7.TextAlignment = DevExpress.XtraEditors.TileItemContentAlignment.MiddleCenter
        Me.gc_tvFormatos.TileTemplate.Add(TileViewItemElement7)
        '
        'tnpCorte
        '
        Me.tnpCorte.Controls.Add(Me.SplitContainerControl2)
        Me.tnpCorte.Name = "tnpCorte"
        Me.tnpCorte.Size = New System.Drawing.Size(630, 837)
        Me.tnpCorte.Tag = "Corte"
        Me.tnpCorte.Text = "Corte"
        '
        'SplitContainerControl2
        '
        Me.SplitContainerControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerControl2.Name = "SplitContainerControl2"
        Me.SplitContainerControl2.Size = New System.Drawing.Size(630, 837)
        Me.SplitContainerControl2.TabIndex = 0
        Me.SplitContainerControl2.Horizontal = False
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.SplitContainerControl4)
        Me.SplitContainerControl2.Panel1.Controls.Add(Me.Panel4)
        Me.SplitContainerControl2.Panel1.Text = "Panel1"
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.gcCorte)
        Me.SplitContainerControl2.Panel2.Controls.Add(Me.Panel5)
        Me.SplitContainerControl2.Panel2.Text = "Panel2"
        Me.SplitContainerControl2.SplitterPosition = 380
        Me.SplitContainerControl2.Text = "SplitContainerControl2"
        '
        'SplitContainerControl4
        '
        Me.SplitContainerControl4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl4.Location = New System.Drawing.Point(0, 80)
        Me.SplitContainerControl4.Name = "SplitContainerControl4"
        Me.SplitContainerControl4.Size = New System.Drawing.Size(630, 300)
        Me.SplitContainerControl4.TabIndex = 1
        Me.SplitContainerControl4.Panel1.Controls.Add(Me.gbArtigos)
        Me.SplitContainerControl4.Panel1.Text = "Panel1"
        Me.SplitContainerControl4.Panel2.Controls.Add(Me.gbStock)
        Me.SplitContainerControl4.Panel2.Text = "Panel2"
        Me.SplitContainerControl4.SplitterPosition = 380
        Me.SplitContainerControl4.Text = "SplitContainerControl4"
        '
        'gbArtigos
        '
        Me.gbArtigos.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbArtigos.AppearanceCaption.Options.UseFont = True
        Me.gbArtigos.Controls.Add(Me.gcArtigosDims)
        Me.gbArtigos.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbArtigos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbArtigos.Name = "gbArtigos"
        Me.gbArtigos.TabIndex = 0
        Me.gbArtigos.Text = "Componentes"
        '
        'gcArtigosDims
        '
        Me.gcArtigosDims.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigosDims.Name = "gcArtigosDims"
        Me.gcArtigosDims.TabIndex = 0
        Me.gcArtigosDims.MainView = Me.gc_gvArtigosDims
        Me.gcArtigosDims.ToolTipController = Me.ToolTipController1
        Me.gcArtigosDims.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvArtigosDims})
        '
        'gc_gvArtigosDims
        '
        Me.gc_gvArtigosDims.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvArtigosDims.GridControl = Me.gcArtigosDims
        Me.gc_gvArtigosDims.Name = "gc_gvArtigosDims"
        Me.gc_gvArtigosDims.OptionsBehavior.Editable = False
        Me.gc_gvArtigosDims.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvArtigosDims.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigosDims.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigosDims.OptionsView.ShowGroupPanel = False
        Me.gc_gvArtigosDims.OptionsView.ShowIndicator = False
        '
        'ToolTipController1
        '
        '
        'gbStock
        '
        Me.gbStock.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbStock.AppearanceCaption.Options.UseFont = True
        Me.gbStock.Controls.Add(Me.gcArtigosStock)
        Me.gbStock.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbStock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gbStock.Name = "gbStock"
        Me.gbStock.TabIndex = 0
        Me.gbStock.Text = "Stock"
        '
        'gcArtigosStock
        '
        Me.gcArtigosStock.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcArtigosStock.Name = "gcArtigosStock"
        Me.gcArtigosStock.TabIndex = 0
        Me.gcArtigosStock.MainView = Me.gc_gvArtigosStock
        Me.gcArtigosStock.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvArtigosStock})
        '
        'gc_gvArtigosStock
        '
        Me.gc_gvArtigosStock.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvArtigosStock.GridControl = Me.gcArtigosStock
        Me.gc_gvArtigosStock.Name = "gc_gvArtigosStock"
        Me.gc_gvArtigosStock.OptionsBehavior.Editable = False
        Me.gc_gvArtigosStock.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvArtigosStock.OptionsView.ColumnAutoWidth = False
        Me.gc_gvArtigosStock.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvArtigosStock.OptionsView.ShowGroupPanel = False
        Me.gc_gvArtigosStock.OptionsView.ShowIndicator = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.TableLayoutPanel9)
        Me.Panel4.Controls.Add(Me.chkCima)
        Me.Panel4.Controls.Add(Me.chkBaixo)
        Me.Panel4.Controls.Add(Me.btnProcurarDimensoes)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(630, 80)
        Me.Panel4.TabIndex = 0
        '
        'TableLayoutPanel9
        '
        Me.TableLayoutPanel9.ColumnCount = 5
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel9.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel9.Controls.Add(Me.lblD1, 0, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.lblD2, 1, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.lblD3, 2, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.lblD4, 3, 0)
        Me.TableLayoutPanel9.Controls.Add(Me.txtD1, 0, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.txtD2, 1, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.txtD3, 2, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.txtD4, 3, 1)
        Me.TableLayoutPanel9.Controls.Add(Me.txtTolerancia, 4, 1)
        Me.TableLayoutPanel9.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel9.Location = New System.Drawing.Point(3, 4)
        Me.TableLayoutPanel9.Name = "TableLayoutPanel9"
        Me.TableLayoutPanel9.Size = New System.Drawing.Size(450, 72)
        Me.TableLayoutPanel9.TabIndex = 0
        Me.TableLayoutPanel9.RowCount = 2
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 22.0!))
        Me.TableLayoutPanel9.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        '
        'lblD1
        '
        Me.lblD1.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD1.Appearance.Options.UseFont = True
        Me.lblD1.Appearance.Options.UseTextOptions = True
        Me.lblD1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD1.Name = "lblD1"
        Me.lblD1.TabIndex = 0
        Me.lblD1.Text = "[D1]"
        '
        'lblD2
        '
        Me.lblD2.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD2.Appearance.Options.UseFont = True
        Me.lblD2.Appearance.Options.UseTextOptions = True
        Me.lblD2.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD2.Name = "lblD2"
        Me.lblD2.TabIndex = 1
        Me.lblD2.Text = "[D2]"
        '
        'lblD3
        '
        Me.lblD3.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD3.Appearance.Options.UseFont = True
        Me.lblD3.Appearance.Options.UseTextOptions = True
        Me.lblD3.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD3.Name = "lblD3"
        Me.lblD3.TabIndex = 2
        Me.lblD3.Text = "[D3]"
        '
        'lblD4
        '
        Me.lblD4.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD4.Appearance.Options.UseFont = True
        Me.lblD4.Appearance.Options.UseTextOptions = True
        Me.lblD4.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD4.Name = "lblD4"
        Me.lblD4.TabIndex = 3
        Me.lblD4.Text = "[D4]"
        '
        'txtD1
        '
        Me.txtD1.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD1.Name = "txtD1"
        Me.txtD1.TabIndex = 4
        Me.txtD1.Properties.AllowMouseWheel = False
        Me.txtD1.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtD1.Properties.Appearance.Options.UseFont = True
        Me.txtD1.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD1.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtD1.Properties.Mask.EditMask = "n"
        Me.txtD1.Properties.Precision = 3
        '
        'txtD2
        '
        Me.txtD2.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD2.Name = "txtD2"
        Me.txtD2.TabIndex = 5
        Me.txtD2.Properties.AllowMouseWheel = False
        Me.txtD2.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtD2.Properties.Appearance.Options.UseFont = True
        Me.txtD2.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD2.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtD2.Properties.Mask.EditMask = "n"
        Me.txtD2.Properties.Precision = 3
        '
        'txtD3
        '
        Me.txtD3.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD3.Name = "txtD3"
        Me.txtD3.TabIndex = 6
        Me.txtD3.Properties.AllowMouseWheel = False
        Me.txtD3.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtD3.Properties.Appearance.Options.UseFont = True
        Me.txtD3.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD3.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtD3.Properties.Mask.EditMask = "n"
        Me.txtD3.Properties.Precision = 3
        '
        'txtD4
        '
        Me.txtD4.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD4.Name = "txtD4"
        Me.txtD4.TabIndex = 7
        Me.txtD4.Properties.AllowMouseWheel = False
        Me.txtD4.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtD4.Properties.Appearance.Options.UseFont = True
        Me.txtD4.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD4.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtD4.Properties.Mask.EditMask = "n"
        Me.txtD4.Properties.Precision = 3
        '
        'txtTolerancia
        '
        Me.txtTolerancia.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTolerancia.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtTolerancia.Name = "txtTolerancia"
        Me.txtTolerancia.TabIndex = 8
        Me.txtTolerancia.Properties.AllowMouseWheel = False
        Me.txtTolerancia.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 12.0!)
        Me.txtTolerancia.Properties.Appearance.Options.UseFont = True
        Me.txtTolerancia.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtTolerancia.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtTolerancia.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtTolerancia.Properties.Mask.EditMask = "n"
        Me.txtTolerancia.Properties.Precision = 3
        '
        'chkCima
        '
        Me.chkCima.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.chkCima.Appearance.Options.UseFont = True
        Me.chkCima.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.chkCima.Location = New System.Drawing.Point(459, 4)
        Me.chkCima.Name = "chkCima"
        Me.chkCima.Size = New System.Drawing.Size(70, 34)
        Me.chkCima.TabIndex = 1
        Me.chkCima.Text = "Cima"
        '
        'chkBaixo
        '
        Me.chkBaixo.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.chkBaixo.Appearance.Options.UseFont = True
        Me.chkBaixo.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.chkBaixo.Location = New System.Drawing.Point(459, 42)
        Me.chkBaixo.Name = "chkBaixo"
        Me.chkBaixo.Size = New System.Drawing.Size(70, 34)
        Me.chkBaixo.TabIndex = 2
        Me.chkBaixo.Text = "Baixo"
        '
        'btnProcurarDimensoes
        '
        Me.btnProcurarDimensoes.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.btnProcurarDimensoes.Appearance.Options.UseFont = True
        Me.btnProcurarDimensoes.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnProcurarDimensoes.Location = New System.Drawing.Point(535, 4)
        Me.btnProcurarDimensoes.Name = "btnProcurarDimensoes"
        Me.btnProcurarDimensoes.Size = New System.Drawing.Size(90, 72)
        Me.btnProcurarDimensoes.TabIndex = 3
        Me.btnProcurarDimensoes.Text = "Procurar"
        '
        'gcCorte
        '
        Me.gcCorte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcCorte.Name = "gcCorte"
        Me.gcCorte.TabIndex = 0
        Me.gcCorte.MainView = Me.gc_gvCorte
        Me.gcCorte.ToolTipController = Me.ToolTipController1
        Me.gcCorte.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvCorte})
        '
        'gc_gvCorte
        '
        Me.gc_gvCorte.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvCorte.GridControl = Me.gcCorte
        Me.gc_gvCorte.Name = "gc_gvCorte"
        Me.gc_gvCorte.OptionsBehavior.Editable = False
        Me.gc_gvCorte.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvCorte.OptionsView.ColumnAutoWidth = False
        Me.gc_gvCorte.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvCorte.OptionsView.ShowGroupPanel = False
        Me.gc_gvCorte.OptionsView.ShowIndicator = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.TableLayoutPanel10)
        Me.Panel5.Controls.Add(Me.btnAdicionarDetalhe)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(630, 142)
        Me.Panel5.TabIndex = 1
        '
        'btnAdicionarDetalhe
        '
        Me.btnAdicionarDetalhe.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.btnAdicionarDetalhe.Appearance.Options.UseFont = True
        Me.btnAdicionarDetalhe.Location = New System.Drawing.Point(3, 104)
        Me.btnAdicionarDetalhe.Name = "btnAdicionarDetalhe"
        Me.btnAdicionarDetalhe.Size = New System.Drawing.Size(150, 34)
        Me.btnAdicionarDetalhe.TabIndex = 1
        Me.btnAdicionarDetalhe.Text = "Adicionar"
        '
        'TableLayoutPanel10
        '
        Me.TableLayoutPanel10.ColumnCount = 8
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 47.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 109.0!))
        Me.TableLayoutPanel10.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 162.0!))
        Me.TableLayoutPanel10.Controls.Add(Me.lblD4_Corte, 5, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.lblD3_Corte, 4, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.lblD2_Corte, 3, 1)
        Me.TableLayoutPanel10.Controls.Add(Me.rgStock, 6, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.lblD1_Corte, 2, 1)
        Me.TableLayoutPanel10.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel10.SetRowSpan(Me.lblRep, 2)
        Me.TableLayoutPanel10.SetRowSpan(Me.lblDataLimite, 2)
    End Sub

End Class

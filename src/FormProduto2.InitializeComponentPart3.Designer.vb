Imports DevExpress.XtraEditors
Imports System.ComponentModel

Partial Class FormProduto2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormProduto2))
        Me.TableLayoutPanel10.Controls.Add(Me.txtQtdPecas, 1, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.lblDataLimite, 7, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.dtpDataLimite, 7, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.txtD1_Corte, 2, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.txtD2_Corte, 3, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.txtD4_Corte, 5, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.txtD3_Corte, 4, 2)
        Me.TableLayoutPanel10.Controls.Add(Me.lblRep, 0, 0)
        Me.TableLayoutPanel10.Controls.Add(Me.txtRep, 0, 2)
        Me.TableLayoutPanel10.Location = New System.Drawing.Point(3, 4)
        Me.TableLayoutPanel10.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.TableLayoutPanel10.MaximumSize = New System.Drawing.Size(869, 0)
        Me.TableLayoutPanel10.MinimumSize = New System.Drawing.Size(0, 94)
        Me.TableLayoutPanel10.Name = "TableLayoutPanel10"
        Me.TableLayoutPanel10.RowCount = 3
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 18.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel10.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel10.Size = New System.Drawing.Size(609, 94)
        Me.TableLayoutPanel10.TabIndex = 3
        '
        'lblD4_Corte
        '
        Me.lblD4_Corte.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD4_Corte.Appearance.Options.UseFont = True
        Me.lblD4_Corte.Appearance.Options.UseTextOptions = True
        Me.lblD4_Corte.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD4_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD4_Corte.Location = New System.Drawing.Point(498, 22)
        Me.lblD4_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblD4_Corte.Name = "lblD4_Corte"
        Me.lblD4_Corte.Size = New System.Drawing.Size(106, 17)
        Me.lblD4_Corte.TabIndex = 18
        Me.lblD4_Corte.Text = "[D4]"
        '
        'lblD3_Corte
        '
        Me.lblD3_Corte.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD3_Corte.Appearance.Options.UseFont = True
        Me.lblD3_Corte.Appearance.Options.UseTextOptions = True
        Me.lblD3_Corte.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD3_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD3_Corte.Location = New System.Drawing.Point(386, 22)
        Me.lblD3_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblD3_Corte.Name = "lblD3_Corte"
        Me.lblD3_Corte.Size = New System.Drawing.Size(106, 17)
        Me.lblD3_Corte.TabIndex = 17
        Me.lblD3_Corte.Text = "[D3]"
        '
        'lblD2_Corte
        '
        Me.lblD2_Corte.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD2_Corte.Appearance.Options.UseFont = True
        Me.lblD2_Corte.Appearance.Options.UseTextOptions = True
        Me.lblD2_Corte.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD2_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD2_Corte.Location = New System.Drawing.Point(274, 22)
        Me.lblD2_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblD2_Corte.Name = "lblD2_Corte"
        Me.lblD2_Corte.Size = New System.Drawing.Size(106, 17)
        Me.lblD2_Corte.TabIndex = 16
        Me.lblD2_Corte.Text = "[D2]"
        '
        'rgStock
        '
        Me.rgStock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rgStock.EditValue = "STOCK"
        Me.rgStock.Location = New System.Drawing.Point(613, 4)
        Me.rgStock.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rgStock.Name = "rgStock"
        Me.rgStock.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgStock.Properties.Appearance.Options.UseBackColor = True
        Me.rgStock.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgStock.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem("STOCK", "Stock"), New DevExpress.XtraEditors.Controls.RadioGroupItem("ENC", "Encomendar")})
        Me.TableLayoutPanel10.SetRowSpan(Me.rgStock, 3)
        Me.rgStock.Size = New System.Drawing.Size(103, 86)
        Me.rgStock.TabIndex = 5
        '
        'lblD1_Corte
        '
        Me.lblD1_Corte.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblD1_Corte.Appearance.Options.UseFont = True
        Me.lblD1_Corte.Appearance.Options.UseTextOptions = True
        Me.lblD1_Corte.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblD1_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblD1_Corte.Location = New System.Drawing.Point(162, 22)
        Me.lblD1_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblD1_Corte.Name = "lblD1_Corte"
        Me.lblD1_Corte.Size = New System.Drawing.Size(106, 17)
        Me.lblD1_Corte.TabIndex = 9
        Me.lblD1_Corte.Text = "[D1]"
        '
        'txtQtdPecas
        '
        Me.txtQtdPecas.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtQtdPecas.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtQtdPecas.Location = New System.Drawing.Point(50, 47)
        Me.txtQtdPecas.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtQtdPecas.Name = "txtQtdPecas"
        Me.txtQtdPecas.Properties.AllowMouseWheel = False
        Me.txtQtdPecas.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtQtdPecas.Properties.Appearance.Options.UseFont = True
        Me.txtQtdPecas.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtQtdPecas.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtQtdPecas.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtQtdPecas.Properties.Mask.EditMask = "n"
        Me.txtQtdPecas.Properties.Precision = 3
        Me.txtQtdPecas.Size = New System.Drawing.Size(106, 36)
        Me.txtQtdPecas.TabIndex = 4
        '
        'lblDataLimite
        '
        Me.lblDataLimite.Appearance.Options.UseTextOptions = True
        Me.lblDataLimite.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblDataLimite.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDataLimite.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDataLimite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDataLimite.Location = New System.Drawing.Point(722, 4)
        Me.lblDataLimite.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDataLimite.Name = "lblDataLimite"
        Me.TableLayoutPanel10.SetRowSpan(Me.lblDataLimite, 2)
        Me.lblDataLimite.Size = New System.Drawing.Size(156, 35)
        Me.lblDataLimite.TabIndex = 22
        Me.lblDataLimite.Text = "Data Limite"
        Me.lblDataLimite.Visible = False
        '
        'dtpDataLimite
        '
        Me.dtpDataLimite.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtpDataLimite.EditValue = Nothing
        Me.dtpDataLimite.Location = New System.Drawing.Point(722, 47)
        Me.dtpDataLimite.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpDataLimite.Name = "dtpDataLimite"
        Me.dtpDataLimite.Properties.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!)
        Me.dtpDataLimite.Properties.Appearance.Options.UseFont = True
        Me.dtpDataLimite.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 18.0!)
        Me.dtpDataLimite.Properties.AppearanceDropDown.Options.UseFont = True
        Me.dtpDataLimite.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpDataLimite.Size = New System.Drawing.Size(156, 36)
        Me.dtpDataLimite.TabIndex = 23
        Me.dtpDataLimite.Visible = False
        '
        'txtD1_Corte
        '
        Me.txtD1_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD1_Corte.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD1_Corte.Location = New System.Drawing.Point(162, 47)
        Me.txtD1_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtD1_Corte.Name = "txtD1_Corte"
        Me.txtD1_Corte.Properties.AllowMouseWheel = False
        Me.txtD1_Corte.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtD1_Corte.Properties.Appearance.Options.UseFont = True
        Me.txtD1_Corte.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD1_Corte.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD1_Corte.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtD1_Corte.Properties.Mask.EditMask = "n"
        Me.txtD1_Corte.Properties.Precision = 3
        Me.txtD1_Corte.Size = New System.Drawing.Size(106, 36)
        Me.txtD1_Corte.TabIndex = 19
        '
        'txtD2_Corte
        '
        Me.txtD2_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD2_Corte.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD2_Corte.Location = New System.Drawing.Point(274, 47)
        Me.txtD2_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtD2_Corte.Name = "txtD2_Corte"
        Me.txtD2_Corte.Properties.AllowMouseWheel = False
        Me.txtD2_Corte.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtD2_Corte.Properties.Appearance.Options.UseFont = True
        Me.txtD2_Corte.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD2_Corte.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD2_Corte.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtD2_Corte.Properties.Mask.EditMask = "n"
        Me.txtD2_Corte.Properties.Precision = 3
        Me.txtD2_Corte.Size = New System.Drawing.Size(106, 36)
        Me.txtD2_Corte.TabIndex = 20
        '
        'txtD4_Corte
        '
        Me.txtD4_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD4_Corte.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD4_Corte.Location = New System.Drawing.Point(498, 47)
        Me.txtD4_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtD4_Corte.Name = "txtD4_Corte"
        Me.txtD4_Corte.Properties.AllowMouseWheel = False
        Me.txtD4_Corte.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtD4_Corte.Properties.Appearance.Options.UseFont = True
        Me.txtD4_Corte.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD4_Corte.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD4_Corte.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtD4_Corte.Properties.Mask.EditMask = "n"
        Me.txtD4_Corte.Properties.Precision = 3
        Me.txtD4_Corte.Size = New System.Drawing.Size(106, 36)
        Me.txtD4_Corte.TabIndex = 12
        '
        'txtD3_Corte
        '
        Me.txtD3_Corte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtD3_Corte.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtD3_Corte.Location = New System.Drawing.Point(386, 47)
        Me.txtD3_Corte.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtD3_Corte.Name = "txtD3_Corte"
        Me.txtD3_Corte.Properties.AllowMouseWheel = False
        Me.txtD3_Corte.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtD3_Corte.Properties.Appearance.Options.UseFont = True
        Me.txtD3_Corte.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtD3_Corte.Properties.AppearanceDropDown.Options.UseFont = True
        Me.txtD3_Corte.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtD3_Corte.Properties.Mask.EditMask = "n"
        Me.txtD3_Corte.Properties.Precision = 3
        Me.txtD3_Corte.Size = New System.Drawing.Size(106, 36)
        Me.txtD3_Corte.TabIndex = 21
        '
        'lblRep
        '
        Me.lblRep.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRep.Appearance.Options.UseFont = True
        Me.lblRep.Appearance.Options.UseTextOptions = True
        Me.lblRep.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRep.Location = New System.Drawing.Point(3, 4)
        Me.lblRep.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblRep.Name = "lblRep"
        Me.TableLayoutPanel10.SetRowSpan(Me.lblRep, 2)
        Me.lblRep.Size = New System.Drawing.Size(41, 35)
        Me.lblRep.TabIndex = 24
        Me.lblRep.Text = "Rep."
        '
        'txtRep
        '
        Me.txtRep.Location = New System.Drawing.Point(3, 47)
        Me.txtRep.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtRep.Name = "txtRep"
        Me.txtRep.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.txtRep.Properties.Appearance.Options.UseFont = True
        Me.txtRep.Size = New System.Drawing.Size(40, 36)
        Me.txtRep.TabIndex = 25
        '
        'pnlNavegacao
        '
        Me.pnlNavegacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlNavegacao.Controls.Add(Me.lblTituloTab)
        Me.pnlNavegacao.Controls.Add(Me.btnAnterior)
        Me.pnlNavegacao.Controls.Add(Me.lblComponente)
        Me.pnlNavegacao.Controls.Add(Me.btnProximo)
        Me.pnlNavegacao.Location = New System.Drawing.Point(3, 0)
        Me.pnlNavegacao.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlNavegacao.Name = "pnlNavegacao"
        Me.pnlNavegacao.Size = New System.Drawing.Size(622, 63)
        Me.pnlNavegacao.TabIndex = 3
        '
        'lblTituloTab
        '
        Me.lblTituloTab.Appearance.BackColor = System.Drawing.Color.White
        Me.lblTituloTab.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.lblTituloTab.Appearance.Options.UseBackColor = True
        Me.lblTituloTab.Appearance.Options.UseFont = True
        Me.lblTituloTab.Location = New System.Drawing.Point(55, 14)
        Me.lblTituloTab.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblTituloTab.Name = "lblTituloTab"
        Me.lblTituloTab.Size = New System.Drawing.Size(246, 30)
        Me.lblTituloTab.TabIndex = 4
        Me.lblTituloTab.Text = "Dados da Operação"
        '
        'btnAnterior
        '
        Me.btnAnterior.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnAnterior.ImageOptions.Image = CType(resources.GetObject("btnAnterior.ImageOptions.Image"), System.Drawing.Image)
        Me.btnAnterior.Location = New System.Drawing.Point(7, 10)
        Me.btnAnterior.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnAnterior.Name = "btnAnterior"
        Me.btnAnterior.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnAnterior.Size = New System.Drawing.Size(41, 43)
        Me.btnAnterior.TabIndex = 3
        Me.btnAnterior.Visible = False
        '
        'lblComponente
        '
        Me.lblComponente.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblComponente.Appearance.BackColor = System.Drawing.Color.White
        Me.lblComponente.Appearance.Font = New System.Drawing.Font("Century Gothic", 18.0!)
        Me.lblComponente.Appearance.Options.UseBackColor = True
        Me.lblComponente.Appearance.Options.UseFont = True
        Me.lblComponente.Appearance.Options.UseTextOptions = True
        Me.lblComponente.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblComponente.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblComponente.Location = New System.Drawing.Point(355, 14)
        Me.lblComponente.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblComponente.Name = "lblComponente"
        Me.lblComponente.Size = New System.Drawing.Size(214, 36)
        Me.lblComponente.TabIndex = 1
        Me.lblComponente.Text = "AC01T0"
        '
        'btnProximo
        '
        Me.btnProximo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnProximo.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnProximo.ImageOptions.Image = CType(resources.GetObject("btnProximo.ImageOptions.Image"), System.Drawing.Image)
        Me.btnProximo.Location = New System.Drawing.Point(575, 10)
        Me.btnProximo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnProximo.Name = "btnProximo"
        Me.btnProximo.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.btnProximo.Size = New System.Drawing.Size(40, 43)
        Me.btnProximo.TabIndex = 2
        '
        'gbCorteGeral
        '
        Me.gbCorteGeral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbCorteGeral.Appearance.BackColor = System.Drawing.Color.White
        Me.gbCorteGeral.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbCorteGeral.Appearance.Options.UseBackColor = True
        Me.gbCorteGeral.Appearance.Options.UseFont = True
        Me.gbCorteGeral.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbCorteGeral.AppearanceCaption.Options.UseFont = True
        Me.gbCorteGeral.Controls.Add(Me.gcCorteGeral)
        Me.gbCorteGeral.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbCorteGeral.Location = New System.Drawing.Point(7, 451)
        Me.gbCorteGeral.LookAndFeel.SkinName = "The Bezier"
        Me.gbCorteGeral.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbCorteGeral.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbCorteGeral.Name = "gbCorteGeral"
        Me.gbCorteGeral.Size = New System.Drawing.Size(386, 255)
        Me.gbCorteGeral.TabIndex = 5
        Me.gbCorteGeral.Text = "Lista de Corte"
        '
        'gcCorteGeral
        '
        Me.gcCorteGeral.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcCorteGeral.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcCorteGeral.Location = New System.Drawing.Point(2, 27)
        Me.gcCorteGeral.MainView = Me.gc_gvCorteGeral
        Me.gcCorteGeral.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcCorteGeral.Name = "gcCorteGeral"
        Me.gcCorteGeral.Size = New System.Drawing.Size(382, 226)
        Me.gcCorteGeral.TabIndex = 0
        Me.gcCorteGeral.ToolTipController = Me.ToolTipController1
        Me.gcCorteGeral.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvCorteGeral})
        '
        'gc_gvCorteGeral
        '
        Me.gc_gvCorteGeral.ActiveFilterEnabled = False
        Me.gc_gvCorteGeral.DetailHeight = 431
        Me.gc_gvCorteGeral.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvCorteGeral.GridControl = Me.gcCorteGeral
        Me.gc_gvCorteGeral.Name = "gc_gvCorteGeral"
        Me.gc_gvCorteGeral.OptionsBehavior.Editable = False
        Me.gc_gvCorteGeral.OptionsFilter.AllowFilterEditor = False
        Me.gc_gvCorteGeral.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvCorteGeral.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvCorteGeral.OptionsView.ColumnAutoWidth = False
        Me.gc_gvCorteGeral.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvCorteGeral.OptionsView.ShowGroupPanel = False
        Me.gc_gvCorteGeral.OptionsView.ShowIndicator = False
        '
        'gbSubPosicoes
        '
        Me.gbSubPosicoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbSubPosicoes.Appearance.BackColor = System.Drawing.Color.White
        Me.gbSubPosicoes.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbSubPosicoes.Appearance.Options.UseBackColor = True
        Me.gbSubPosicoes.Appearance.Options.UseFont = True
        Me.gbSubPosicoes.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbSubPosicoes.AppearanceCaption.Options.UseFont = True
        Me.gbSubPosicoes.Controls.Add(Me.gcSubPosicoes)
        Me.gbSubPosicoes.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbSubPosicoes.Location = New System.Drawing.Point(7, 321)
        Me.gbSubPosicoes.LookAndFeel.SkinName = "The Bezier"
        Me.gbSubPosicoes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbSubPosicoes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbSubPosicoes.Name = "gbSubPosicoes"
        Me.gbSubPosicoes.Size = New System.Drawing.Size(386, 122)
        Me.gbSubPosicoes.TabIndex = 4
        Me.gbSubPosicoes.Text = "Subposições"
        '
        'gcSubPosicoes
        '
        Me.gcSubPosicoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcSubPosicoes.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcSubPosicoes.Location = New System.Drawing.Point(2, 27)
        Me.gcSubPosicoes.MainView = Me.gc_gvSubPosicoes
        Me.gcSubPosicoes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gcSubPosicoes.Name = "gcSubPosicoes"
        Me.gcSubPosicoes.Size = New System.Drawing.Size(382, 93)
        Me.gcSubPosicoes.TabIndex = 0
        Me.gcSubPosicoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvSubPosicoes})
        '
        'gc_gvSubPosicoes
        '
        Me.gc_gvSubPosicoes.ActiveFilterEnabled = False
        Me.gc_gvSubPosicoes.DetailHeight = 431
        Me.gc_gvSubPosicoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gc_gvSubPosicoes.GridControl = Me.gcSubPosicoes
        Me.gc_gvSubPosicoes.Name = "gc_gvSubPosicoes"
        Me.gc_gvSubPosicoes.OptionsBehavior.Editable = False
        Me.gc_gvSubPosicoes.OptionsFilter.AllowFilterEditor = False
        Me.gc_gvSubPosicoes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvSubPosicoes.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvSubPosicoes.OptionsView.ColumnAutoWidth = False
        Me.gc_gvSubPosicoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvSubPosicoes.OptionsView.ShowGroupPanel = False
        Me.gc_gvSubPosicoes.OptionsView.ShowIndicator = False
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSair.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Appearance.Options.UseBackColor = True
        Me.btnSair.Appearance.Options.UseFont = True
        Me.btnSair.ImageOptions.Image = CType(resources.GetObject("btnSair.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSair.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnSair.ImageOptions.ImageToTextIndent = 5
        Me.btnSair.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSair.Location = New System.Drawing.Point(7, 876)
        Me.btnSair.LookAndFeel.SkinName = "The Bezier"
        Me.btnSair.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnSair.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(109, 41)
        Me.btnSair.TabIndex = 19
        Me.btnSair.Text = "Fechar"
        '
        'lbl2D
        '
        Me.lbl2D.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.lbl2D.Appearance.Options.UseFont = True
        Me.lbl2D.Location = New System.Drawing.Point(122, 714)
        Me.lbl2D.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lbl2D.Name = "lbl2D"
        Me.lbl2D.Size = New System.Drawing.Size(17, 17)
        Me.lbl2D.TabIndex = 18
        Me.lbl2D.Text = "2D"
        '
        'gbDadosEncomenda
        '
        Me.gbDadosEncomenda.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDadosEncomenda.Appearance.BackColor = System.Drawing.Color.White
        Me.gbDadosEncomenda.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbDadosEncomenda.Appearance.Options.UseBackColor = True
        Me.gbDadosEncomenda.Appearance.Options.UseFont = True
        Me.gbDadosEncomenda.AppearanceCaption.BackColor = System.Drawing.Color.White
        Me.gbDadosEncomenda.AppearanceCaption.BorderColor = System.Drawing.Color.White
        Me.gbDadosEncomenda.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbDadosEncomenda.AppearanceCaption.Options.UseBackColor = True
        Me.gbDadosEncomenda.AppearanceCaption.Options.UseBorderColor = True
        Me.gbDadosEncomenda.AppearanceCaption.Options.UseFont = True
        Me.gbDadosEncomenda.Controls.Add(Me.tlpCabEncomenda)
        Me.gbDadosEncomenda.Controls.Add(Me.tlpDadosPeca)
        Me.gbDadosEncomenda.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbDadosEncomenda.Location = New System.Drawing.Point(7, 14)
        Me.gbDadosEncomenda.LookAndFeel.SkinName = "The Bezier"
        Me.gbDadosEncomenda.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gbDadosEncomenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.gbDadosEncomenda.Name = "gbDadosEncomenda"
        Me.gbDadosEncomenda.Size = New System.Drawing.Size(386, 299)
        Me.gbDadosEncomenda.TabIndex = 0
        Me.gbDadosEncomenda.Text = "Dados da Encomenda"
        '
        'tlpCabEncomenda
        '
        Me.tlpCabEncomenda.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.tlpCabEncomenda.ColumnCount = 1
        Me.tlpCabEncomenda.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpCabEncomenda.Controls.Add(Me.lblNumEncomenda, 0, 0)
        Me.tlpCabEncomenda.Controls.Add(Me.lblPosEncomenda, 0, 1)
        Me.tlpCabEncomenda.Location = New System.Drawing.Point(0, 25)
        Me.tlpCabEncomenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpCabEncomenda.Name = "tlpCabEncomenda"
        Me.tlpCabEncomenda.RowCount = 2
        Me.tlpCabEncomenda.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 30.0!))
        Me.tlpCabEncomenda.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 70.0!))
        Me.tlpCabEncomenda.Size = New System.Drawing.Size(386, 123)
        Me.tlpCabEncomenda.TabIndex = 3
        '
        'lblNumEncomenda
        '
        Me.lblNumEncomenda.Appearance.Font = New System.Drawing.Font("Century Gothic", 16.0!, System.Drawing.FontStyle.Bold)
        Me.lblNumEncomenda.Appearance.Options.UseFont = True
        Me.lblNumEncomenda.Appearance.Options.UseTextOptions = True
        Me.lblNumEncomenda.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblNumEncomenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNumEncomenda.Location = New System.Drawing.Point(3, 4)
        Me.lblNumEncomenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblNumEncomenda.Name = "lblNumEncomenda"
        Me.lblNumEncomenda.Size = New System.Drawing.Size(380, 28)
        Me.lblNumEncomenda.TabIndex = 1
        Me.lblNumEncomenda.Text = "O2018001"
        '
        'lblPosEncomenda
        '
        Me.lblPosEncomenda.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblPosEncomenda.Appearance.Font = New System.Drawing.Font("Century Gothic", 38.0!)
        Me.lblPosEncomenda.Appearance.ForeColor = System.Drawing.Color.White
        Me.lblPosEncomenda.Appearance.Options.UseBackColor = True
        Me.lblPosEncomenda.Appearance.Options.UseFont = True
        Me.lblPosEncomenda.Appearance.Options.UseForeColor = True
        Me.lblPosEncomenda.Appearance.Options.UseTextOptions = True
        Me.lblPosEncomenda.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblPosEncomenda.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblPosEncomenda.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPosEncomenda.Location = New System.Drawing.Point(3, 40)
        Me.lblPosEncomenda.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblPosEncomenda.Name = "lblPosEncomenda"
        Me.lblPosEncomenda.Size = New System.Drawing.Size(380, 79)
        Me.lblPosEncomenda.TabIndex = 2
        Me.lblPosEncomenda.Text = "1"
        '
        'tlpDadosPeca
        '
        Me.tlpDadosPeca.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpDadosPeca.ColumnCount = 2
        Me.tlpDadosPeca.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 145.0!))
        Me.tlpDadosPeca.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpDadosPeca.Controls.Add(Me.lblDataEntrega_Edit, 1, 4)
        Me.tlpDadosPeca.Controls.Add(Me.lblDataEntrega, 0, 4)
        Me.tlpDadosPeca.Controls.Add(Me.lblQtdEnc_Edit, 1, 3)
        Me.tlpDadosPeca.Controls.Add(Me.lblQtdEnc, 0, 3)
        Me.tlpDadosPeca.Controls.Add(Me.lblDescPeca_Edit, 1, 2)
        Me.tlpDadosPeca.Controls.Add(Me.lblDescPeca, 0, 2)
        Me.tlpDadosPeca.Controls.Add(Me.lblCodPeca_Edit, 1, 1)
        Me.tlpDadosPeca.Controls.Add(Me.lblCodPeca, 0, 1)
        Me.tlpDadosPeca.Controls.Add(Me.lblRefPeca_Edit, 1, 0)
        Me.tlpDadosPeca.Controls.Add(Me.lblRefPeca, 0, 0)
        Me.tlpDadosPeca.Location = New System.Drawing.Point(0, 146)
        Me.tlpDadosPeca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tlpDadosPeca.Name = "tlpDadosPeca"
        Me.tlpDadosPeca.RowCount = 5
        Me.tlpDadosPeca.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpDadosPeca.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpDadosPeca.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.tlpDadosPeca.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDadosPeca.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.tlpDadosPeca.Size = New System.Drawing.Size(386, 153)
        Me.tlpDadosPeca.TabIndex = 0
        '
        'lblDataEntrega_Edit
        '
        Me.lblDataEntrega_Edit.Location = New System.Drawing.Point(148, 134)
        Me.lblDataEntrega_Edit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDataEntrega_Edit.Name = "lblDataEntrega_Edit"
        Me.lblDataEntrega_Edit.Size = New System.Drawing.Size(0, 13)
        Me.lblDataEntrega_Edit.TabIndex = 9
        '
        'lblDataEntrega
        '
        Me.lblDataEntrega.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDataEntrega.Appearance.Options.UseFont = True
        Me.lblDataEntrega.Appearance.Options.UseTextOptions = True
        Me.lblDataEntrega.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDataEntrega.Location = New System.Drawing.Point(3, 134)
        Me.lblDataEntrega.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDataEntrega.Name = "lblDataEntrega"
        Me.lblDataEntrega.Size = New System.Drawing.Size(91, 17)
        Me.lblDataEntrega.TabIndex = 8
        Me.lblDataEntrega.Text = "Data Entrega:"
        '
        'lblQtdEnc_Edit
        '
        Me.lblQtdEnc_Edit.Location = New System.Drawing.Point(148, 109)
        Me.lblQtdEnc_Edit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblQtdEnc_Edit.Name = "lblQtdEnc_Edit"
        Me.lblQtdEnc_Edit.Size = New System.Drawing.Size(0, 13)
        Me.lblQtdEnc_Edit.TabIndex = 7
        '
        'lblQtdEnc
        '
        Me.lblQtdEnc.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQtdEnc.Appearance.Options.UseFont = True
        Me.lblQtdEnc.Appearance.Options.UseTextOptions = True
        Me.lblQtdEnc.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblQtdEnc.Location = New System.Drawing.Point(3, 109)
        Me.lblQtdEnc.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblQtdEnc.Name = "lblQtdEnc"
        Me.lblQtdEnc.Size = New System.Drawing.Size(116, 17)
        Me.lblQtdEnc.TabIndex = 6
        Me.lblQtdEnc.Text = "Qtd. Encomenda:"
        '
        'lblDescPeca_Edit
        '
        Me.lblDescPeca_Edit.Appearance.Options.UseTextOptions = True
        Me.lblDescPeca_Edit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDescPeca_Edit.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDescPeca_Edit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescPeca_Edit.Location = New System.Drawing.Point(148, 74)
        Me.lblDescPeca_Edit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDescPeca_Edit.Name = "lblDescPeca_Edit"
        Me.lblDescPeca_Edit.Size = New System.Drawing.Size(235, 27)
        Me.lblDescPeca_Edit.TabIndex = 5
        '
        'lblDescPeca
        '
        Me.lblDescPeca.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescPeca.Appearance.Options.UseFont = True
        Me.lblDescPeca.Appearance.Options.UseTextOptions = True
        Me.lblDescPeca.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblDescPeca.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblDescPeca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescPeca.Location = New System.Drawing.Point(3, 74)
        Me.lblDescPeca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDescPeca.Name = "lblDescPeca"
        Me.lblDescPeca.Size = New System.Drawing.Size(139, 27)
        Me.lblDescPeca.TabIndex = 4
        Me.lblDescPeca.Text = "Descritivo Peça:"
        '
        'lblCodPeca_Edit
        '
        Me.lblCodPeca_Edit.Appearance.Options.UseTextOptions = True
        Me.lblCodPeca_Edit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblCodPeca_Edit.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblCodPeca_Edit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodPeca_Edit.Location = New System.Drawing.Point(148, 39)
        Me.lblCodPeca_Edit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblCodPeca_Edit.Name = "lblCodPeca_Edit"
        Me.lblCodPeca_Edit.Size = New System.Drawing.Size(235, 27)
        Me.lblCodPeca_Edit.TabIndex = 3
        '
        'lblCodPeca
        '
        Me.lblCodPeca.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodPeca.Appearance.Options.UseFont = True
        Me.lblCodPeca.Appearance.Options.UseTextOptions = True
        Me.lblCodPeca.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblCodPeca.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblCodPeca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodPeca.Location = New System.Drawing.Point(3, 39)
        Me.lblCodPeca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblCodPeca.Name = "lblCodPeca"
        Me.lblCodPeca.Size = New System.Drawing.Size(139, 27)
        Me.lblCodPeca.TabIndex = 2
        Me.lblCodPeca.Text = "Cód. Interno Peça:"
        '
        'lblRefPeca_Edit
        '
        Me.lblRefPeca_Edit.Appearance.Options.UseTextOptions = True
        Me.lblRefPeca_Edit.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblRefPeca_Edit.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblRefPeca_Edit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRefPeca_Edit.Location = New System.Drawing.Point(148, 4)
        Me.lblRefPeca_Edit.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblRefPeca_Edit.Name = "lblRefPeca_Edit"
        Me.lblRefPeca_Edit.Size = New System.Drawing.Size(235, 27)
        Me.lblRefPeca_Edit.TabIndex = 1
        '
        'lblRefPeca
        '
        Me.lblRefPeca.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRefPeca.Appearance.Options.UseFont = True
        Me.lblRefPeca.Appearance.Options.UseTextOptions = True
        Me.lblRefPeca.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblRefPeca.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblRefPeca.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRefPeca.Location = New System.Drawing.Point(3, 4)
        Me.lblRefPeca.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblRefPeca.Name = "lblRefPeca"
        Me.lblRefPeca.Size = New System.Drawing.Size(139, 27)
        Me.lblRefPeca.TabIndex = 0
        Me.lblRefPeca.Text = "Cód. Peça:"
        '
        'pic2D
        '
        Me.pic2D.Location = New System.Drawing.Point(122, 739)
        Me.pic2D.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pic2D.Name = "pic2D"
        Me.pic2D.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.pic2D.Properties.Appearance.Options.UseFont = True
        Me.pic2D.Properties.NullText = "Sem 2D"
        Me.pic2D.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pic2D.Size = New System.Drawing.Size(109, 109)
        Me.pic2D.TabIndex = 17
        '
        'lblPDF
        '
        Me.lblPDF.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.lblPDF.Appearance.Options.UseFont = True
        Me.lblPDF.Location = New System.Drawing.Point(7, 714)
        Me.lblPDF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormCavidades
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormCavidades))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.txtTotal = New DevExpress.XtraEditors.TextEdit()
        Me.txtUtilizado = New DevExpress.XtraEditors.TextEdit()
        Me.lblUtilizado = New System.Windows.Forms.Label()
        Me.lblInativo = New System.Windows.Forms.Label()
        Me.chkInativo = New DevExpress.XtraEditors.CheckEdit()
        Me.tlpInfo = New System.Windows.Forms.TableLayoutPanel()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovaLinha = New DevExpress.XtraEditors.SimpleButton()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUtilizado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInativo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpInfo.SuspendLayout()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 29)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(96, 29)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal
        '
        Me.lblTotal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTotal.Location = New System.Drawing.Point(3, 87)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.Size = New System.Drawing.Size(96, 29)
        Me.lblTotal.TabIndex = 41
        Me.lblTotal.Text = "Total"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(96, 29)
        Me.lblId.TabIndex = 37
        Me.lblId.Text = "ID"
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
        'txtCodigo
        '
        Me.txtCodigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCodigo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtCodigo.Location = New System.Drawing.Point(105, 32)
        Me.txtCodigo.MaxLength = 10
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.ReadOnly = True
        Me.txtCodigo.Size = New System.Drawing.Size(263, 23)
        Me.txtCodigo.TabIndex = 1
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
        Me.txtId.Size = New System.Drawing.Size(263, 23)
        Me.txtId.TabIndex = 0
        '
        'txtTotal
        '
        Me.txtTotal.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotal.EditValue = ""
        Me.txtTotal.Location = New System.Drawing.Point(105, 90)
        Me.txtTotal.Name = "txtTotal"
        Me.txtTotal.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtTotal.Properties.Appearance.Options.UseFont = True
        Me.txtTotal.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtTotal.Properties.Mask.EditMask = "f0"
        Me.txtTotal.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtTotal.Size = New System.Drawing.Size(263, 24)
        Me.txtTotal.TabIndex = 3
        '
        'txtUtilizado
        '
        Me.txtUtilizado.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUtilizado.EditValue = ""
        Me.txtUtilizado.Location = New System.Drawing.Point(105, 61)
        Me.txtUtilizado.Name = "txtUtilizado"
        Me.txtUtilizado.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtUtilizado.Properties.Appearance.Options.UseFont = True
        Me.txtUtilizado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtUtilizado.Properties.Mask.EditMask = "f0"
        Me.txtUtilizado.Properties.Mask.IgnoreMaskBlank = False
        Me.txtUtilizado.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtUtilizado.Properties.Mask.SaveLiteral = False
        Me.txtUtilizado.Size = New System.Drawing.Size(263, 24)
        Me.txtUtilizado.TabIndex = 2
        '
        'lblUtilizado
        '
        Me.lblUtilizado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUtilizado.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblUtilizado.Location = New System.Drawing.Point(3, 58)
        Me.lblUtilizado.Name = "lblUtilizado"
        Me.lblUtilizado.Size = New System.Drawing.Size(96, 29)
        Me.lblUtilizado.TabIndex = 44
        Me.lblUtilizado.Text = "Utilizado"
        Me.lblUtilizado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInativo
        '
        Me.lblInativo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblInativo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblInativo.Location = New System.Drawing.Point(3, 116)
        Me.lblInativo.Name = "lblInativo"
        Me.lblInativo.Size = New System.Drawing.Size(96, 29)
        Me.lblInativo.TabIndex = 46
        Me.lblInativo.Text = "Inativo"
        Me.lblInativo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkInativo
        '
        Me.chkInativo.Location = New System.Drawing.Point(105, 119)
        Me.chkInativo.Name = "chkInativo"
        Me.chkInativo.Properties.AutoWidth = True
        Me.chkInativo.Properties.Caption = ""
        Me.chkInativo.Size = New System.Drawing.Size(20, 20)
        Me.chkInativo.TabIndex = 4
        '
        'tlpInfo
        '
        Me.tlpInfo.ColumnCount = 2
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.tlpInfo.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpInfo.Controls.Add(Me.lblId, 0, 0)
        Me.tlpInfo.Controls.Add(Me.txtId, 1, 0)
        Me.tlpInfo.Controls.Add(Me.lblInativo, 0, 4)
        Me.tlpInfo.Controls.Add(Me.lblCodigo, 0, 1)
        Me.tlpInfo.Controls.Add(Me.txtTotal, 1, 3)
        Me.tlpInfo.Controls.Add(Me.txtUtilizado, 1, 2)
        Me.tlpInfo.Controls.Add(Me.txtCodigo, 1, 1)
        Me.tlpInfo.Controls.Add(Me.lblTotal, 0, 3)
        Me.tlpInfo.Controls.Add(Me.lblUtilizado, 0, 2)
        Me.tlpInfo.Controls.Add(Me.chkInativo, 1, 4)
        Me.tlpInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpInfo.Location = New System.Drawing.Point(2, 27)
        Me.tlpInfo.Name = "tlpInfo"
        Me.tlpInfo.RowCount = 5
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpInfo.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.tlpInfo.Size = New System.Drawing.Size(371, 145)
        Me.tlpInfo.TabIndex = 48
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
        Me.scc.Panel1.Controls.Add(Me.sbNovaLinha)
        Me.scc.Panel1.Controls.Add(Me.gbInfo)
        Me.scc.Panel1.MinSize = 370
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 49
        Me.scc.Text = "SplitContainerControl1"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 406)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 112
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovaLinha
        '
        Me.sbNovaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovaLinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovaLinha.Appearance.Options.UseFont = True
        Me.sbNovaLinha.ImageOptions.Image = CType(resources.GetObject("sbNovaLinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovaLinha.Location = New System.Drawing.Point(0, 406)
        Me.sbNovaLinha.Name = "sbNovaLinha"
        Me.sbNovaLinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovaLinha.TabIndex = 113
        Me.sbNovaLinha.Text = "Novo"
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
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(375, 174)
        Me.gbInfo.TabIndex = 49
        Me.gbInfo.Text = "Informações da Cavidade"
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.sbFechar.Location = New System.Drawing.Point(296, 406)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 116
        Me.sbFechar.Text = "Fechar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(0, 406)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 114
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.DialogResult = System.Windows.Forms.DialogResult.None
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(195, 406)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 115
        Me.sbAtualizar.Text = "Atualizar"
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
        Me.lblTitle.Size = New System.Drawing.Size(223, 25)
        Me.lblTitle.TabIndex = 107
        Me.lblTitle.Text = "Gestão de Cavidades"
        '
        'FormCavidades
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CancelButton = Me.sbFechar
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.scc)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.[Default]
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormCavidades"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Cavidades"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUtilizado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInativo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpInfo.ResumeLayout(False)
        Me.tlpInfo.PerformLayout()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblTotal As Label
    Friend WithEvents lblId As Label
    Friend WithEvents chkInativo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblInativo As Label
    Friend WithEvents txtUtilizado As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblUtilizado As Label
    Friend WithEvents txtTotal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents tlpInfo As TableLayoutPanel
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbNovaLinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormArmazens
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormArmazens))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblRececao = New System.Windows.Forms.Label()
        Me.chkRececao = New DevExpress.XtraEditors.CheckEdit()
        Me.lblLocalizacao = New System.Windows.Forms.LinkLabel()
        Me.lblCodigoERP = New System.Windows.Forms.Label()
        Me.glueCodigoERP = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevCodigoERP = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueLocalizacoes = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevLocalizacoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovaLinha = New DevExpress.XtraEditors.SimpleButton()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblEstadoNecessario = New System.Windows.Forms.Label()
        Me.glueEstados = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstados = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRececao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueCodigoERP.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevCodigoERP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueLocalizacoes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevLocalizacoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 27)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(140, 27)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDescricao
        '
        Me.lblDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Location = New System.Drawing.Point(3, 54)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(140, 27)
        Me.lblDescricao.TabIndex = 41
        Me.lblDescricao.Text = "Descrição"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(140, 27)
        Me.lblId.TabIndex = 37
        Me.lblId.Text = "ID"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Font = New System.Drawing.Font("Century Gothic", 10.0!)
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
        Me.txtCodigo.Location = New System.Drawing.Point(149, 30)
        Me.txtCodigo.MaxLength = 20
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Size = New System.Drawing.Size(219, 24)
        Me.txtCodigo.TabIndex = 1
        '
        'txtDescricao
        '
        Me.txtDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Location = New System.Drawing.Point(149, 57)
        Me.txtDescricao.MaxLength = 100
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(219, 24)
        Me.txtDescricao.TabIndex = 2
        '
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Enabled = False
        Me.txtId.Location = New System.Drawing.Point(149, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(219, 24)
        Me.txtId.TabIndex = 0
        '
        'lblRececao
        '
        Me.lblRececao.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblRececao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblRececao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblRececao.Location = New System.Drawing.Point(3, 81)
        Me.lblRececao.Name = "lblRececao"
        Me.lblRececao.Size = New System.Drawing.Size(140, 27)
        Me.lblRececao.TabIndex = 85
        Me.lblRececao.Text = "Receção"
        Me.lblRececao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkRececao
        '
        Me.chkRececao.Location = New System.Drawing.Point(149, 84)
        Me.chkRececao.Name = "chkRececao"
        Me.chkRececao.Properties.AutoWidth = True
        Me.chkRececao.Properties.Caption = ""
        Me.chkRececao.Size = New System.Drawing.Size(20, 20)
        Me.chkRececao.TabIndex = 3
        '
        'lblLocalizacao
        '
        Me.lblLocalizacao.AutoSize = True
        Me.lblLocalizacao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblLocalizacao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblLocalizacao.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblLocalizacao.Location = New System.Drawing.Point(3, 108)
        Me.lblLocalizacao.Name = "lblLocalizacao"
        Me.lblLocalizacao.Size = New System.Drawing.Size(140, 27)
        Me.lblLocalizacao.TabIndex = 90
        Me.lblLocalizacao.TabStop = True
        Me.lblLocalizacao.Text = "Localiz. de Receção"
        Me.lblLocalizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodigoERP
        '
        Me.lblCodigoERP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigoERP.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigoERP.Location = New System.Drawing.Point(3, 135)
        Me.lblCodigoERP.Name = "lblCodigoERP"
        Me.lblCodigoERP.Size = New System.Drawing.Size(140, 27)
        Me.lblCodigoERP.TabIndex = 92
        Me.lblCodigoERP.Text = "Cód. ERP:"
        Me.lblCodigoERP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueCodigoERP
        '
        Me.glueCodigoERP.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueCodigoERP.EditValue = ""
        Me.glueCodigoERP.Location = New System.Drawing.Point(149, 138)
        Me.glueCodigoERP.Name = "glueCodigoERP"
        Me.glueCodigoERP.Properties.ActionButtonIndex = 1
        Me.glueCodigoERP.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueCodigoERP.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueCodigoERP.Properties.Appearance.Options.UseFont = True
        Me.glueCodigoERP.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueCodigoERP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueCodigoERP.Properties.NullText = "Selecione um código..."
        Me.glueCodigoERP.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueCodigoERP.Properties.PopupView = Me.gluevCodigoERP
        Me.glueCodigoERP.Properties.ShowFooter = False
        Me.glueCodigoERP.Size = New System.Drawing.Size(219, 24)
        Me.glueCodigoERP.TabIndex = 5
        '
        'gluevCodigoERP
        '
        Me.gluevCodigoERP.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevCodigoERP.Name = "gluevCodigoERP"
        Me.gluevCodigoERP.OptionsCustomization.AllowColumnMoving = False
        Me.gluevCodigoERP.OptionsCustomization.AllowFilter = False
        Me.gluevCodigoERP.OptionsCustomization.AllowGroup = False
        Me.gluevCodigoERP.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevCodigoERP.OptionsFind.ShowCloseButton = False
        Me.gluevCodigoERP.OptionsFind.ShowFindButton = False
        Me.gluevCodigoERP.OptionsMenu.EnableColumnMenu = False
        Me.gluevCodigoERP.OptionsMenu.EnableFooterMenu = False
        Me.gluevCodigoERP.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevCodigoERP.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevCodigoERP.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevCodigoERP.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevCodigoERP.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevCodigoERP.OptionsView.ShowAutoFilterRow = True
        Me.gluevCodigoERP.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevCodigoERP.OptionsView.ShowGroupPanel = False
        Me.gluevCodigoERP.OptionsView.ShowIndicator = False
        '
        'glueLocalizacoes
        '
        Me.glueLocalizacoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueLocalizacoes.EditValue = ""
        Me.glueLocalizacoes.Location = New System.Drawing.Point(149, 111)
        Me.glueLocalizacoes.Name = "glueLocalizacoes"
        Me.glueLocalizacoes.Properties.ActionButtonIndex = 1
        Me.glueLocalizacoes.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueLocalizacoes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueLocalizacoes.Properties.Appearance.Options.UseFont = True
        Me.glueLocalizacoes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueLocalizacoes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueLocalizacoes.Properties.NullText = "Selecione uma loc. receção..."
        Me.glueLocalizacoes.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueLocalizacoes.Properties.PopupView = Me.gluevLocalizacoes
        Me.glueLocalizacoes.Properties.ShowFooter = False
        Me.glueLocalizacoes.Size = New System.Drawing.Size(219, 24)
        Me.glueLocalizacoes.TabIndex = 4
        '
        'gluevLocalizacoes
        '
        Me.gluevLocalizacoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevLocalizacoes.Name = "gluevLocalizacoes"
        Me.gluevLocalizacoes.OptionsCustomization.AllowColumnMoving = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowFilter = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowGroup = False
        Me.gluevLocalizacoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevLocalizacoes.OptionsFind.ShowCloseButton = False
        Me.gluevLocalizacoes.OptionsFind.ShowFindButton = False
        Me.gluevLocalizacoes.OptionsMenu.EnableColumnMenu = False
        Me.gluevLocalizacoes.OptionsMenu.EnableFooterMenu = False
        Me.gluevLocalizacoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevLocalizacoes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevLocalizacoes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevLocalizacoes.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevLocalizacoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevLocalizacoes.OptionsView.ShowAutoFilterRow = True
        Me.gluevLocalizacoes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevLocalizacoes.OptionsView.ShowGroupPanel = False
        Me.gluevLocalizacoes.OptionsView.ShowIndicator = False
        '
        'scc
        '
        Me.scc.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.scc.Location = New System.Drawing.Point(12, 46)
        Me.scc.Name = "scc"
        '
        'scc.Panel1
        '
        Me.scc.Panel1.Controls.Add(Me.sbGravar)
        Me.scc.Panel1.Controls.Add(Me.sbNovaLinha)
        Me.scc.Panel1.Controls.Add(Me.gbInfo)
        Me.scc.Panel1.MinSize = 336
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 93
        Me.scc.Text = "SplitContainerControl1"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.sbGravar.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseBackColor = True
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 406)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 6
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovaLinha
        '
        Me.sbNovaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovaLinha.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.sbNovaLinha.Appearance.BackColor2 = System.Drawing.Color.Transparent
        Me.sbNovaLinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovaLinha.Appearance.Options.UseBackColor = True
        Me.sbNovaLinha.Appearance.Options.UseFont = True
        Me.sbNovaLinha.ImageOptions.Image = CType(resources.GetObject("sbNovaLinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovaLinha.Location = New System.Drawing.Point(0, 406)
        Me.sbNovaLinha.Name = "sbNovaLinha"
        Me.sbNovaLinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovaLinha.TabIndex = 7
        Me.sbNovaLinha.Text = "Novo"
        '
        'gbInfo
        '
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.Appearance.Options.UseFont = True
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(375, 223)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Informações do Armazém"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 146.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblEstadoNecessario, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodigoERP, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblLocalizacao, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDescricao, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.glueCodigoERP, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.glueLocalizacoes, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDescricao, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRececao, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.glueEstados, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.txtId, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCodigo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkRececao, 1, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 16.66667!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(371, 194)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'lblEstadoNecessario
        '
        Me.lblEstadoNecessario.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoNecessario.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoNecessario.Location = New System.Drawing.Point(3, 162)
        Me.lblEstadoNecessario.Name = "lblEstadoNecessario"
        Me.lblEstadoNecessario.Size = New System.Drawing.Size(140, 32)
        Me.lblEstadoNecessario.TabIndex = 93
        Me.lblEstadoNecessario.Text = "Estado Necessário:"
        Me.lblEstadoNecessario.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstados
        '
        Me.glueEstados.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueEstados.EditValue = ""
        Me.glueEstados.Location = New System.Drawing.Point(149, 165)
        Me.glueEstados.Name = "glueEstados"
        Me.glueEstados.Properties.ActionButtonIndex = 1
        Me.glueEstados.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueEstados.Properties.Appearance.Options.UseFont = True
        Me.glueEstados.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstados.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear)})
        Me.glueEstados.Properties.LookAndFeel.SkinName = "The Bezier"
        Me.glueEstados.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.glueEstados.Properties.NullText = "Selecione um estado..."
        Me.glueEstados.Properties.PopupView = Me.gluevEstados
        Me.glueEstados.Properties.ShowFooter = False
        Me.glueEstados.Size = New System.Drawing.Size(219, 24)
        Me.glueEstados.TabIndex = 94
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
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.sbFechar.Location = New System.Drawing.Point(296, 406)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 11
        Me.sbFechar.Text = "Fechar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(195, 406)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 10
        Me.sbAtualizar.Text = "Atualizar"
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
        Me.sbEliminar.TabIndex = 9
        Me.sbEliminar.Text = "Eliminar"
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
        Me.lblTitle.Size = New System.Drawing.Size(214, 25)
        Me.lblTitle.TabIndex = 94
        Me.lblTitle.Text = "Gestão de Armazéns"
        '
        'FormArmazens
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
        Me.Name = "FormArmazens"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Armazéns"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRececao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueCodigoERP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevCodigoERP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueLocalizacoes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevLocalizacoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.glueEstados.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtDescricao As TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblDescricao As Label
    Friend WithEvents lblId As Label
    Friend WithEvents lblRececao As Label
    Friend WithEvents chkRececao As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblLocalizacao As LinkLabel
    Friend WithEvents lblCodigoERP As Label
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents glueCodigoERP As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevCodigoERP As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueLocalizacoes As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevLocalizacoes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents WorkspaceManager1 As DevExpress.Utils.WorkspaceManager
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblEstadoNecessario As Label
    Friend WithEvents glueEstados As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstados As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbNovaLinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
End Class

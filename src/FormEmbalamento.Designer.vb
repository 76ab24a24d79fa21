<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEmbalamento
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEmbalamento))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.chkInterno = New DevExpress.XtraEditors.CheckEdit()
        Me.chkExterno = New DevExpress.XtraEditors.CheckEdit()
        Me.lblObs = New System.Windows.Forms.Label()
        Me.txtObs = New System.Windows.Forms.TextBox()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovaLinha = New DevExpress.XtraEditors.SimpleButton()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.glueArtigos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevArtigos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblTipo = New System.Windows.Forms.Label()
        Me.glueTipos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTipos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInterno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExterno.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.glueArtigos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevArtigos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueTipos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTipos, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Location = New System.Drawing.Point(3, 28)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(96, 28)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código:"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(96, 28)
        Me.lblId.TabIndex = 37
        Me.lblId.Text = "ID:"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(387, 402)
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
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtId.Location = New System.Drawing.Point(105, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(263, 23)
        Me.txtId.TabIndex = 0
        '
        'chkInterno
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkInterno, 2)
        Me.chkInterno.Location = New System.Drawing.Point(3, 59)
        Me.chkInterno.Name = "chkInterno"
        Me.chkInterno.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInterno.Properties.Appearance.Options.UseFont = True
        Me.chkInterno.Properties.Caption = "Interno:"
        Me.chkInterno.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.chkInterno.Size = New System.Drawing.Size(118, 21)
        Me.chkInterno.TabIndex = 3
        '
        'chkExterno
        '
        Me.TableLayoutPanel1.SetColumnSpan(Me.chkExterno, 2)
        Me.chkExterno.Location = New System.Drawing.Point(3, 87)
        Me.chkExterno.Name = "chkExterno"
        Me.chkExterno.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkExterno.Properties.Appearance.Options.UseFont = True
        Me.chkExterno.Properties.Caption = "Externo:"
        Me.chkExterno.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.[Far]
        Me.chkExterno.Size = New System.Drawing.Size(118, 21)
        Me.chkExterno.TabIndex = 4
        '
        'lblObs
        '
        Me.lblObs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblObs.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblObs.Location = New System.Drawing.Point(3, 140)
        Me.lblObs.Name = "lblObs"
        Me.lblObs.Size = New System.Drawing.Size(96, 28)
        Me.lblObs.TabIndex = 71
        Me.lblObs.Text = "Observações:"
        Me.lblObs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtObs
        '
        Me.txtObs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtObs.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtObs.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtObs.Location = New System.Drawing.Point(105, 143)
        Me.txtObs.Multiline = True
        Me.txtObs.Name = "txtObs"
        Me.TableLayoutPanel1.SetRowSpan(Me.txtObs, 2)
        Me.txtObs.Size = New System.Drawing.Size(263, 53)
        Me.txtObs.TabIndex = 5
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
        Me.scc.Panel1.MinSize = 314
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 72
        Me.scc.Text = "SplitContainerControl1"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.BackColor = System.Drawing.Color.White
        Me.sbGravar.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseBackColor = True
        Me.sbGravar.Appearance.Options.UseBorderColor = True
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 408)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 117
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovaLinha
        '
        Me.sbNovaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovaLinha.Appearance.BackColor = System.Drawing.Color.White
        Me.sbNovaLinha.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbNovaLinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovaLinha.Appearance.Options.UseBackColor = True
        Me.sbNovaLinha.Appearance.Options.UseBorderColor = True
        Me.sbNovaLinha.Appearance.Options.UseFont = True
        Me.sbNovaLinha.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbNovaLinha.ImageOptions.Image = CType(resources.GetObject("sbNovaLinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovaLinha.Location = New System.Drawing.Point(0, 408)
        Me.sbNovaLinha.Name = "sbNovaLinha"
        Me.sbNovaLinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovaLinha.TabIndex = 118
        Me.sbNovaLinha.Text = "Novo"
        '
        'gbInfo
        '
        Me.gbInfo.Appearance.BackColor = System.Drawing.Color.White
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Options.UseBackColor = True
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.AppearanceCaption.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.gbInfo.AppearanceCaption.Options.UseBorderColor = True
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat
        Me.gbInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.gbInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.gbInfo.GroupStyle = DevExpress.Utils.GroupStyle.Light
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(375, 222)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Informações do Embalamento"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 102.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.glueArtigos, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTipo, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtObs, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblObs, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtId, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.chkExterno, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.chkInterno, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.glueTipos, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 21)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 7
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(371, 199)
        Me.TableLayoutPanel1.TabIndex = 73
        '
        'glueArtigos
        '
        Me.glueArtigos.EditValue = ""
        Me.glueArtigos.Location = New System.Drawing.Point(105, 31)
        Me.glueArtigos.Name = "glueArtigos"
        Me.glueArtigos.Properties.AllowMouseWheel = False
        Me.glueArtigos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueArtigos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueArtigos.Properties.Appearance.Options.UseFont = True
        Me.glueArtigos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueArtigos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueArtigos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueArtigos.Properties.NullText = "Selecione um artigo..."
        Me.glueArtigos.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueArtigos.Properties.PopupSizeable = False
        Me.glueArtigos.Properties.PopupView = Me.gluevArtigos
        Me.glueArtigos.Properties.ShowFooter = False
        Me.glueArtigos.Size = New System.Drawing.Size(202, 24)
        Me.glueArtigos.TabIndex = 12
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
        'lblTipo
        '
        Me.lblTipo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTipo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipo.Location = New System.Drawing.Point(3, 112)
        Me.lblTipo.Name = "lblTipo"
        Me.lblTipo.Size = New System.Drawing.Size(96, 28)
        Me.lblTipo.TabIndex = 73
        Me.lblTipo.Text = "Tipo:"
        Me.lblTipo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueTipos
        '
        Me.glueTipos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueTipos.Location = New System.Drawing.Point(105, 115)
        Me.glueTipos.Name = "glueTipos"
        Me.glueTipos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueTipos.Properties.Appearance.Options.UseFont = True
        Me.glueTipos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTipos.Properties.NullText = "Selecione um tipo..."
        Me.glueTipos.Properties.PopupView = Me.gluevTipos
        Me.glueTipos.Size = New System.Drawing.Size(263, 24)
        Me.glueTipos.TabIndex = 72
        '
        'gluevTipos
        '
        Me.gluevTipos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevTipos.Name = "gluevTipos"
        Me.gluevTipos.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTipos.OptionsCustomization.AllowFilter = False
        Me.gluevTipos.OptionsCustomization.AllowGroup = False
        Me.gluevTipos.OptionsMenu.EnableColumnMenu = False
        Me.gluevTipos.OptionsMenu.EnableFooterMenu = False
        Me.gluevTipos.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevTipos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTipos.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTipos.OptionsView.ShowGroupPanel = False
        Me.gluevTipos.OptionsView.ShowIndicator = False
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.BackColor = System.Drawing.Color.White
        Me.sbFechar.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseBackColor = True
        Me.sbFechar.Appearance.Options.UseBorderColor = True
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleRight
        Me.sbFechar.Location = New System.Drawing.Point(290, 408)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 121
        Me.sbFechar.Text = "Fechar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.BackColor = System.Drawing.Color.White
        Me.sbAtualizar.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseBackColor = True
        Me.sbAtualizar.Appearance.Options.UseBorderColor = True
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbAtualizar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(189, 408)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 120
        Me.sbAtualizar.Text = "Atualizar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.BackColor = System.Drawing.Color.White
        Me.sbEliminar.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseBackColor = True
        Me.sbEliminar.Appearance.Options.UseBorderColor = True
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(0, 408)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 119
        Me.sbEliminar.Text = "Eliminar"
        '
        'bwDicionario
        '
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
        Me.lblTitle.Size = New System.Drawing.Size(264, 25)
        Me.lblTitle.TabIndex = 95
        Me.lblTitle.Text = "Gestão de Embalamentos"
        '
        'FormEmbalamento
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
        Me.Location = New System.Drawing.Point(12, 12)
        Me.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormEmbalamento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Embalamentos"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInterno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExterno.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        CType(Me.glueArtigos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevArtigos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueTipos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTipos, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblId As Label
    Friend WithEvents chkInterno As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkExterno As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblObs As Label
    Friend WithEvents txtObs As TextBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblTipo As Label
    Friend WithEvents glueTipos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTipos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents glueArtigos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevArtigos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbNovaLinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEstadosDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'A descrição a seguir é necessária para o Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEstadosDocumento))
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblAtivo = New System.Windows.Forms.Label()
        Me.chkAtivo = New DevExpress.XtraEditors.CheckEdit()
        Me.lblOrdem = New System.Windows.Forms.Label()
        Me.txtOrdem = New DevExpress.XtraEditors.SpinEdit()
        Me.lblTipoDoc = New System.Windows.Forms.Label()
        Me.glueTiposDocumentos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTiposDocumento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnDuplicarEstados = New DevExpress.XtraEditors.SimpleButton()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovaLinha = New DevExpress.XtraEditors.SimpleButton()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAtivo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrdem.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueTiposDocumentos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTiposDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDescricao
        '
        Me.lblDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Location = New System.Drawing.Point(3, 56)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.Size = New System.Drawing.Size(122, 28)
        Me.lblDescricao.TabIndex = 39
        Me.lblDescricao.Text = "Descrição"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 28)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(122, 28)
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
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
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
        'txtDescricao
        '
        Me.txtDescricao.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Location = New System.Drawing.Point(131, 59)
        Me.txtDescricao.MaxLength = 50
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Size = New System.Drawing.Size(234, 23)
        Me.txtDescricao.TabIndex = 1
        '
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Enabled = False
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Location = New System.Drawing.Point(131, 31)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(234, 23)
        Me.txtId.TabIndex = 0
        '
        'lblAtivo
        '
        Me.lblAtivo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblAtivo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAtivo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblAtivo.Location = New System.Drawing.Point(3, 84)
        Me.lblAtivo.Name = "lblAtivo"
        Me.lblAtivo.Size = New System.Drawing.Size(122, 28)
        Me.lblAtivo.TabIndex = 85
        Me.lblAtivo.Text = "Ativo"
        Me.lblAtivo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkAtivo
        '
        Me.chkAtivo.Location = New System.Drawing.Point(131, 87)
        Me.chkAtivo.Name = "chkAtivo"
        Me.chkAtivo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkAtivo.Properties.Appearance.Options.UseFont = True
        Me.chkAtivo.Properties.AutoWidth = True
        Me.chkAtivo.Properties.Caption = ""
        Me.chkAtivo.Size = New System.Drawing.Size(20, 20)
        Me.chkAtivo.TabIndex = 2
        '
        'lblOrdem
        '
        Me.lblOrdem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblOrdem.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblOrdem.Location = New System.Drawing.Point(3, 112)
        Me.lblOrdem.Name = "lblOrdem"
        Me.lblOrdem.Size = New System.Drawing.Size(122, 30)
        Me.lblOrdem.TabIndex = 91
        Me.lblOrdem.Text = "Ordem"
        Me.lblOrdem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOrdem
        '
        Me.txtOrdem.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtOrdem.Location = New System.Drawing.Point(131, 115)
        Me.txtOrdem.Name = "txtOrdem"
        Me.txtOrdem.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtOrdem.Properties.Appearance.Options.UseFont = True
        Me.txtOrdem.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtOrdem.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtOrdem.Properties.IsFloatValue = False
        Me.txtOrdem.Properties.Mask.EditMask = "n0"
        Me.txtOrdem.Size = New System.Drawing.Size(85, 24)
        Me.txtOrdem.TabIndex = 3
        '
        'lblTipoDoc
        '
        Me.lblTipoDoc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTipoDoc.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblTipoDoc.Location = New System.Drawing.Point(3, 0)
        Me.lblTipoDoc.Name = "lblTipoDoc"
        Me.lblTipoDoc.Size = New System.Drawing.Size(122, 28)
        Me.lblTipoDoc.TabIndex = 93
        Me.lblTipoDoc.Text = "Tipo Documento:"
        Me.lblTipoDoc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueTiposDocumentos
        '
        Me.glueTiposDocumentos.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueTiposDocumentos.EditValue = ""
        Me.glueTiposDocumentos.Location = New System.Drawing.Point(131, 3)
        Me.glueTiposDocumentos.Name = "glueTiposDocumentos"
        Me.glueTiposDocumentos.Properties.AllowMouseWheel = False
        Me.glueTiposDocumentos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueTiposDocumentos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueTiposDocumentos.Properties.Appearance.Options.UseFont = True
        Me.glueTiposDocumentos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTiposDocumentos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTiposDocumentos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTiposDocumentos.Properties.NullText = "Selecione um documento..."
        Me.glueTiposDocumentos.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueTiposDocumentos.Properties.PopupSizeable = False
        Me.glueTiposDocumentos.Properties.PopupView = Me.gluevTiposDocumento
        Me.glueTiposDocumentos.Properties.ShowFooter = False
        Me.glueTiposDocumentos.Size = New System.Drawing.Size(234, 24)
        Me.glueTiposDocumentos.TabIndex = 94
        '
        'gluevTiposDocumento
        '
        Me.gluevTiposDocumento.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.gluevTiposDocumento.Name = "gluevTiposDocumento"
        Me.gluevTiposDocumento.OptionsBehavior.Editable = False
        Me.gluevTiposDocumento.OptionsBehavior.ReadOnly = True
        Me.gluevTiposDocumento.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTiposDocumento.OptionsCustomization.AllowFilter = False
        Me.gluevTiposDocumento.OptionsCustomization.AllowGroup = False
        Me.gluevTiposDocumento.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevTiposDocumento.OptionsFind.ShowClearButton = False
        Me.gluevTiposDocumento.OptionsFind.ShowCloseButton = False
        Me.gluevTiposDocumento.OptionsFind.ShowFindButton = False
        Me.gluevTiposDocumento.OptionsMenu.EnableColumnMenu = False
        Me.gluevTiposDocumento.OptionsMenu.EnableFooterMenu = False
        Me.gluevTiposDocumento.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTiposDocumento.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevTiposDocumento.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTiposDocumento.OptionsView.ShowAutoFilterRow = True
        Me.gluevTiposDocumento.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevTiposDocumento.OptionsView.ShowGroupPanel = False
        Me.gluevTiposDocumento.OptionsView.ShowIndicator = False
        '
        'btnDuplicarEstados
        '
        Me.btnDuplicarEstados.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnDuplicarEstados.Appearance.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.btnDuplicarEstados.Appearance.Options.UseFont = True
        Me.btnDuplicarEstados.Appearance.Options.UseTextOptions = True
        Me.btnDuplicarEstados.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.btnDuplicarEstados.ImageOptions.Image = CType(resources.GetObject("btnDuplicarEstados.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDuplicarEstados.Location = New System.Drawing.Point(102, 406)
        Me.btnDuplicarEstados.Name = "btnDuplicarEstados"
        Me.btnDuplicarEstados.Size = New System.Drawing.Size(152, 31)
        Me.btnDuplicarEstados.TabIndex = 96
        Me.btnDuplicarEstados.Text = "Duplicar estados"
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
        Me.scc.Panel1.MinSize = 309
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.btnDuplicarEstados)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 97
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
        Me.sbGravar.TabIndex = 14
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
        Me.sbNovaLinha.TabIndex = 15
        Me.sbNovaLinha.Text = "Novo"
        '
        'gbInfo
        '
        Me.gbInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbInfo.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.gbInfo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.Appearance.Options.UseBorderColor = True
        Me.gbInfo.Appearance.Options.UseFont = True
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.TableLayoutPanel1)
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(372, 171)
        Me.gbInfo.TabIndex = 0
        Me.gbInfo.Text = "Informações do Estado de Documento"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 128.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblTipoDoc, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.chkAtivo, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.glueTiposDocumentos, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblDescricao, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDescricao, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtOrdem, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtId, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOrdem, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAtivo, 0, 3)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(368, 142)
        Me.TableLayoutPanel1.TabIndex = 0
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
        Me.sbFechar.Location = New System.Drawing.Point(299, 406)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 18
        Me.sbFechar.Text = "Fechar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(1, 406)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 16
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(198, 406)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 17
        Me.sbAtualizar.Text = "Atualizar"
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
        Me.lblTitle.Size = New System.Drawing.Size(346, 25)
        Me.lblTitle.TabIndex = 110
        Me.lblTitle.Text = "Gestão de Estados de Documento"
        '
        'FormEstadosDocumento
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
        Me.Name = "FormEstadosDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Estados de Documento"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAtivo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrdem.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueTiposDocumentos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTiposDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As System.Windows.Forms.TextBox
    Friend WithEvents txtDescricao As System.Windows.Forms.TextBox
    Friend WithEvents lblDescricao As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents lblAtivo As System.Windows.Forms.Label
    Friend WithEvents chkAtivo As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblOrdem As System.Windows.Forms.Label
    Friend WithEvents txtOrdem As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblTipoDoc As System.Windows.Forms.Label
    Friend WithEvents glueTiposDocumentos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTiposDocumento As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents btnDuplicarEstados As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbNovaLinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
End Class

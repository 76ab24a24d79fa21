Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormArmazensLocalizacoes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormArmazensLocalizacoes))
        Me.lblCodigo = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtCodigo = New System.Windows.Forms.TextBox()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblPushBack = New System.Windows.Forms.Label()
        Me.chkPushBack = New DevExpress.XtraEditors.CheckEdit()
        Me.txtNivel = New DevExpress.XtraEditors.TextEdit()
        Me.txtDimensoes = New DevExpress.XtraEditors.TextEdit()
        Me.lblQtdDimensoes = New System.Windows.Forms.Label()
        Me.lblEstante = New System.Windows.Forms.LinkLabel()
        Me.lblPosicao = New System.Windows.Forms.LinkLabel()
        Me.lblNivel = New System.Windows.Forms.Label()
        Me.lblCodArmazem = New System.Windows.Forms.LinkLabel()
        Me.glueEstantes = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstantes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueArmazens = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevArmazens = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gluePosicoes = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevPosicoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbNovaLinha = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPushBack.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNivel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDimensoes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstantes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstantes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueArmazens.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevArmazens, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluePosicoes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevPosicoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblCodigo
        '
        Me.lblCodigo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Location = New System.Drawing.Point(3, 27)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(116, 27)
        Me.lblCodigo.TabIndex = 39
        Me.lblCodigo.Text = "Código"
        Me.lblCodigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Location = New System.Drawing.Point(3, 0)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(116, 27)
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
        Me.GridControl1.Size = New System.Drawing.Size(391, 401)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.TabStop = False
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.FocusedRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.GridView1.Appearance.FocusedRow.Options.UseFont = True
        Me.GridView1.Appearance.HideSelectionRow.FontStyleDelta = System.Drawing.FontStyle.Bold
        Me.GridView1.Appearance.HideSelectionRow.Options.UseFont = True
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
        Me.txtCodigo.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Location = New System.Drawing.Point(125, 30)
        Me.txtCodigo.MaxLength = 20
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.ReadOnly = True
        Me.txtCodigo.Size = New System.Drawing.Size(243, 23)
        Me.txtCodigo.TabIndex = 1
        '
        'txtId
        '
        Me.txtId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Enabled = False
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtId.Location = New System.Drawing.Point(125, 3)
        Me.txtId.Name = "txtId"
        Me.txtId.Size = New System.Drawing.Size(243, 23)
        Me.txtId.TabIndex = 0
        '
        'lblPushBack
        '
        Me.lblPushBack.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPushBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPushBack.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPushBack.Location = New System.Drawing.Point(3, 189)
        Me.lblPushBack.Name = "lblPushBack"
        Me.lblPushBack.Size = New System.Drawing.Size(116, 23)
        Me.lblPushBack.TabIndex = 85
        Me.lblPushBack.Text = "Pushback"
        Me.lblPushBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkPushBack
        '
        Me.chkPushBack.Location = New System.Drawing.Point(125, 192)
        Me.chkPushBack.Name = "chkPushBack"
        Me.chkPushBack.Properties.AutoWidth = True
        Me.chkPushBack.Properties.Caption = ""
        Me.chkPushBack.Size = New System.Drawing.Size(20, 20)
        Me.chkPushBack.TabIndex = 7
        '
        'txtNivel
        '
        Me.txtNivel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNivel.Enabled = False
        Me.txtNivel.Location = New System.Drawing.Point(125, 138)
        Me.txtNivel.Name = "txtNivel"
        Me.txtNivel.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNivel.Properties.Appearance.Options.UseFont = True
        Me.txtNivel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtNivel.Properties.Mask.EditMask = "n0"
        Me.txtNivel.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtNivel.Size = New System.Drawing.Size(243, 24)
        Me.txtNivel.TabIndex = 5
        '
        'txtDimensoes
        '
        Me.txtDimensoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDimensoes.Location = New System.Drawing.Point(125, 165)
        Me.txtDimensoes.Name = "txtDimensoes"
        Me.txtDimensoes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDimensoes.Properties.Appearance.Options.UseFont = True
        Me.txtDimensoes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtDimensoes.Properties.Mask.EditMask = "n0"
        Me.txtDimensoes.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.txtDimensoes.Size = New System.Drawing.Size(243, 24)
        Me.txtDimensoes.TabIndex = 6
        '
        'lblQtdDimensoes
        '
        Me.lblQtdDimensoes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblQtdDimensoes.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblQtdDimensoes.Location = New System.Drawing.Point(3, 162)
        Me.lblQtdDimensoes.Name = "lblQtdDimensoes"
        Me.lblQtdDimensoes.Size = New System.Drawing.Size(116, 27)
        Me.lblQtdDimensoes.TabIndex = 93
        Me.lblQtdDimensoes.Text = "Qtd. Dimensões"
        Me.lblQtdDimensoes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEstante
        '
        Me.lblEstante.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstante.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstante.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblEstante.Location = New System.Drawing.Point(3, 81)
        Me.lblEstante.Name = "lblEstante"
        Me.lblEstante.Size = New System.Drawing.Size(116, 27)
        Me.lblEstante.TabIndex = 98
        Me.lblEstante.TabStop = True
        Me.lblEstante.Text = "Estante"
        Me.lblEstante.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPosicao
        '
        Me.lblPosicao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblPosicao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPosicao.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblPosicao.Location = New System.Drawing.Point(3, 108)
        Me.lblPosicao.Name = "lblPosicao"
        Me.lblPosicao.Size = New System.Drawing.Size(116, 27)
        Me.lblPosicao.TabIndex = 99
        Me.lblPosicao.TabStop = True
        Me.lblPosicao.Text = "Posição"
        Me.lblPosicao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNivel
        '
        Me.lblNivel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNivel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblNivel.Location = New System.Drawing.Point(3, 135)
        Me.lblNivel.Name = "lblNivel"
        Me.lblNivel.Size = New System.Drawing.Size(116, 27)
        Me.lblNivel.TabIndex = 102
        Me.lblNivel.Text = "Nível"
        Me.lblNivel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCodArmazem
        '
        Me.lblCodArmazem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblCodArmazem.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodArmazem.LinkColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.lblCodArmazem.Location = New System.Drawing.Point(3, 54)
        Me.lblCodArmazem.Name = "lblCodArmazem"
        Me.lblCodArmazem.Size = New System.Drawing.Size(116, 27)
        Me.lblCodArmazem.TabIndex = 104
        Me.lblCodArmazem.TabStop = True
        Me.lblCodArmazem.Text = "Cód. Armazem"
        Me.lblCodArmazem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstantes
        '
        Me.glueEstantes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueEstantes.Enabled = False
        Me.glueEstantes.Location = New System.Drawing.Point(125, 84)
        Me.glueEstantes.Name = "glueEstantes"
        Me.glueEstantes.Properties.ActionButtonIndex = 1
        Me.glueEstantes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueEstantes.Properties.Appearance.Options.UseFont = True
        Me.glueEstantes.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstantes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstantes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.glueEstantes.Properties.ImmediatePopup = True
        Me.glueEstantes.Properties.NullText = "Selecione uma estante..."
        Me.glueEstantes.Properties.PopupView = Me.gluevEstantes
        Me.glueEstantes.Properties.ShowFooter = False
        Me.glueEstantes.Size = New System.Drawing.Size(243, 24)
        Me.glueEstantes.TabIndex = 3
        '
        'gluevEstantes
        '
        Me.gluevEstantes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstantes.Name = "gluevEstantes"
        Me.gluevEstantes.OptionsCustomization.AllowColumnMoving = False
        Me.gluevEstantes.OptionsCustomization.AllowFilter = False
        Me.gluevEstantes.OptionsCustomization.AllowGroup = False
        Me.gluevEstantes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevEstantes.OptionsFind.ShowCloseButton = False
        Me.gluevEstantes.OptionsFind.ShowFindButton = False
        Me.gluevEstantes.OptionsMenu.EnableColumnMenu = False
        Me.gluevEstantes.OptionsMenu.EnableFooterMenu = False
        Me.gluevEstantes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevEstantes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstantes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevEstantes.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevEstantes.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevEstantes.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstantes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevEstantes.OptionsView.ShowGroupPanel = False
        Me.gluevEstantes.OptionsView.ShowIndicator = False
        '
        'glueArmazens
        '
        Me.glueArmazens.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.glueArmazens.Enabled = False
        Me.glueArmazens.Location = New System.Drawing.Point(125, 57)
        Me.glueArmazens.Name = "glueArmazens"
        Me.glueArmazens.Properties.ActionButtonIndex = 1
        Me.glueArmazens.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueArmazens.Properties.Appearance.Options.UseFont = True
        Me.glueArmazens.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueArmazens.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueArmazens.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.glueArmazens.Properties.ImmediatePopup = True
        Me.glueArmazens.Properties.NullText = "Selecione um armazém..."
        Me.glueArmazens.Properties.PopupView = Me.gluevArmazens
        Me.glueArmazens.Properties.ShowFooter = False
        Me.glueArmazens.Size = New System.Drawing.Size(243, 24)
        Me.glueArmazens.TabIndex = 2
        '
        'gluevArmazens
        '
        Me.gluevArmazens.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevArmazens.Name = "gluevArmazens"
        Me.gluevArmazens.OptionsCustomization.AllowColumnMoving = False
        Me.gluevArmazens.OptionsCustomization.AllowFilter = False
        Me.gluevArmazens.OptionsCustomization.AllowGroup = False
        Me.gluevArmazens.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevArmazens.OptionsFind.ShowCloseButton = False
        Me.gluevArmazens.OptionsFind.ShowFindButton = False
        Me.gluevArmazens.OptionsMenu.EnableColumnMenu = False
        Me.gluevArmazens.OptionsMenu.EnableFooterMenu = False
        Me.gluevArmazens.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevArmazens.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevArmazens.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevArmazens.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevArmazens.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevArmazens.OptionsView.ShowAutoFilterRow = True
        Me.gluevArmazens.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevArmazens.OptionsView.ShowGroupPanel = False
        Me.gluevArmazens.OptionsView.ShowIndicator = False
        '
        'gluePosicoes
        '
        Me.gluePosicoes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gluePosicoes.EditValue = ""
        Me.gluePosicoes.Location = New System.Drawing.Point(125, 111)
        Me.gluePosicoes.Name = "gluePosicoes"
        Me.gluePosicoes.Properties.ActionButtonIndex = 1
        Me.gluePosicoes.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.gluePosicoes.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gluePosicoes.Properties.Appearance.Options.UseFont = True
        Me.gluePosicoes.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.gluePosicoes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.gluePosicoes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.gluePosicoes.Properties.NullText = "Selecione uma posição..."
        Me.gluePosicoes.Properties.NullValuePromptShowForEmptyValue = True
        Me.gluePosicoes.Properties.PopupView = Me.gluevPosicoes
        Me.gluePosicoes.Properties.ShowFooter = False
        Me.gluePosicoes.Size = New System.Drawing.Size(243, 24)
        Me.gluePosicoes.TabIndex = 4
        '
        'gluevPosicoes
        '
        Me.gluevPosicoes.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevPosicoes.Name = "gluevPosicoes"
        Me.gluevPosicoes.OptionsCustomization.AllowColumnMoving = False
        Me.gluevPosicoes.OptionsCustomization.AllowFilter = False
        Me.gluevPosicoes.OptionsCustomization.AllowGroup = False
        Me.gluevPosicoes.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevPosicoes.OptionsFind.ShowCloseButton = False
        Me.gluevPosicoes.OptionsFind.ShowFindButton = False
        Me.gluevPosicoes.OptionsMenu.EnableColumnMenu = False
        Me.gluevPosicoes.OptionsMenu.EnableFooterMenu = False
        Me.gluevPosicoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevPosicoes.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevPosicoes.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevPosicoes.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevPosicoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevPosicoes.OptionsView.ShowAutoFilterRow = True
        Me.gluevPosicoes.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevPosicoes.OptionsView.ShowGroupPanel = False
        Me.gluevPosicoes.OptionsView.ShowIndicator = False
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
        Me.scc.Panel1.Controls.Add(Me.gbInfo)
        Me.scc.Panel1.Controls.Add(Me.sbGravar)
        Me.scc.Panel1.Controls.Add(Me.sbNovaLinha)
        Me.scc.Panel1.MinSize = 314
        Me.scc.Panel1.Text = "Panel1"
        '
        'scc.Panel2
        '
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(776, 442)
        Me.scc.SplitterPosition = 375
        Me.scc.TabIndex = 105
        Me.scc.Text = "SplitContainerControl1"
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
        Me.gbInfo.Size = New System.Drawing.Size(375, 241)
        Me.gbInfo.TabIndex = 10
        Me.gbInfo.Text = "Informações da Localização"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 122.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblId, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtId, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPushBack, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.txtDimensoes, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.chkPushBack, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNivel, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblQtdDimensoes, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.glueEstantes, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtNivel, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPosicao, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.glueArmazens, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodigo, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.txtCodigo, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lblEstante, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCodArmazem, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.gluePosicoes, 1, 4)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(2, 27)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 8
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 14.28571!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(371, 212)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.ImageOptions.Image = CType(resources.GetObject("sbGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbGravar.Location = New System.Drawing.Point(101, 407)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 107
        Me.sbGravar.Text = "Gravar"
        '
        'sbNovaLinha
        '
        Me.sbNovaLinha.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbNovaLinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbNovaLinha.Appearance.Options.UseFont = True
        Me.sbNovaLinha.ImageOptions.Image = CType(resources.GetObject("sbNovaLinha.ImageOptions.Image"), System.Drawing.Image)
        Me.sbNovaLinha.Location = New System.Drawing.Point(0, 407)
        Me.sbNovaLinha.Name = "sbNovaLinha"
        Me.sbNovaLinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovaLinha.TabIndex = 108
        Me.sbNovaLinha.Text = "Novo"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.ImageOptions.Image = CType(resources.GetObject("sbAtualizar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbAtualizar.Location = New System.Drawing.Point(195, 407)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 110
        Me.sbAtualizar.Text = "Atualizar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.ImageOptions.Image = CType(resources.GetObject("sbEliminar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbEliminar.Location = New System.Drawing.Point(0, 407)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 109
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.ImageOptions.Image = CType(resources.GetObject("sbFechar.ImageOptions.Image"), System.Drawing.Image)
        Me.sbFechar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.sbFechar.ImageOptions.ImageToTextIndent = 5
        Me.sbFechar.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.sbFechar.Location = New System.Drawing.Point(296, 407)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 111
        Me.sbFechar.Text = "Fechar"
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
        Me.lblTitle.Size = New System.Drawing.Size(384, 25)
        Me.lblTitle.TabIndex = 106
        Me.lblTitle.Text = "Gestão de Localizações de Armazéns"
        '
        'FormArmazensLocalizacoes
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.CausesValidation = False
        Me.ClientSize = New System.Drawing.Size(800, 500)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.scc)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.None
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(800, 500)
        Me.Name = "FormArmazensLocalizacoes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Localizações de Armazéns"
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPushBack.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNivel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDimensoes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstantes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstantes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueArmazens.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevArmazens, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluePosicoes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevPosicoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtCodigo As TextBox
    Friend WithEvents lblCodigo As Label
    Friend WithEvents lblId As Label
    Friend WithEvents lblPushBack As Label
    Friend WithEvents chkPushBack As CheckEdit
    Friend WithEvents txtDimensoes As TextEdit
    Friend WithEvents lblQtdDimensoes As Label
    Friend WithEvents txtNivel As TextEdit
    Friend WithEvents lblPosicao As LinkLabel
    Friend WithEvents lblEstante As LinkLabel
    Friend WithEvents lblNivel As Label
    Friend WithEvents lblCodArmazem As LinkLabel
    Friend WithEvents glueEstantes As GridLookUpEdit
    Friend WithEvents gluevEstantes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueArmazens As GridLookUpEdit
    Friend WithEvents gluevArmazens As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gluePosicoes As GridLookUpEdit
    Friend WithEvents gluevPosicoes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents scc As SplitContainerControl
    Friend WithEvents gbInfo As GroupControl
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblTitle As LabelControl
    Friend WithEvents sbGravar As SimpleButton
    Friend WithEvents sbNovaLinha As SimpleButton
    Friend WithEvents sbAtualizar As SimpleButton
    Friend WithEvents sbEliminar As SimpleButton
    Friend WithEvents sbFechar As SimpleButton
End Class

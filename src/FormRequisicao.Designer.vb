<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormRequisicao
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormRequisicao))
        Me.glueDocumentos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevDocumentos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.txtNumExt = New DevExpress.XtraEditors.TextEdit()
        Me.txtPosicao = New DevExpress.XtraEditors.TextEdit()
        Me.chkStock = New DevExpress.XtraEditors.CheckEdit()
        Me.txtQtd = New DevExpress.XtraEditors.TextEdit()
        Me.dtpDataLimite = New DevExpress.XtraEditors.DateEdit()
        Me.txtArtigo = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.lblStock = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblArtigo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblDocumento = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblNumExt = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.lblQtd = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblDataLimite = New DevExpress.XtraLayout.LayoutControlItem()
        Me.lblPosicao = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        CType(Me.glueDocumentos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevDocumentos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.txtNumExt.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPosicao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStock.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtQtd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataLimite.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDataLimite.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArtigo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStock, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblArtigo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblNumExt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblQtd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblDataLimite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPosicao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'glueDocumentos
        '
        Me.glueDocumentos.Location = New System.Drawing.Point(2, 70)
        Me.glueDocumentos.Name = "glueDocumentos"
        Me.glueDocumentos.Properties.ActionButtonIndex = 1
        Me.glueDocumentos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueDocumentos.Properties.Appearance.Options.UseFont = True
        Me.glueDocumentos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueDocumentos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.glueDocumentos.Properties.ImmediatePopup = True
        Me.glueDocumentos.Properties.NullText = "Selecione um documento..."
        Me.glueDocumentos.Properties.PopupView = Me.gluevDocumentos
        Me.glueDocumentos.Properties.ShowFooter = False
        Me.glueDocumentos.Size = New System.Drawing.Size(182, 24)
        Me.glueDocumentos.StyleController = Me.LayoutControl1
        Me.glueDocumentos.TabIndex = 2
        '
        'gluevDocumentos
        '
        Me.gluevDocumentos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevDocumentos.Name = "gluevDocumentos"
        Me.gluevDocumentos.OptionsBehavior.Editable = False
        Me.gluevDocumentos.OptionsMenu.EnableColumnMenu = False
        Me.gluevDocumentos.OptionsMenu.EnableFooterMenu = False
        Me.gluevDocumentos.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevDocumentos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevDocumentos.OptionsView.ColumnAutoWidth = False
        Me.gluevDocumentos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[False]
        Me.gluevDocumentos.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevDocumentos.OptionsView.ShowAutoFilterRow = True
        Me.gluevDocumentos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevDocumentos.OptionsView.ShowGroupPanel = False
        Me.gluevDocumentos.OptionsView.ShowIndicator = False
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.glueDocumentos)
        Me.LayoutControl1.Controls.Add(Me.txtNumExt)
        Me.LayoutControl1.Controls.Add(Me.txtPosicao)
        Me.LayoutControl1.Controls.Add(Me.chkStock)
        Me.LayoutControl1.Controls.Add(Me.txtQtd)
        Me.LayoutControl1.Controls.Add(Me.dtpDataLimite)
        Me.LayoutControl1.Controls.Add(Me.txtArtigo)
        Me.LayoutControl1.Location = New System.Drawing.Point(12, 55)
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(81, 252, 650, 400)
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        Me.LayoutControl1.Size = New System.Drawing.Size(448, 96)
        Me.LayoutControl1.TabIndex = 2
        Me.LayoutControl1.Text = "LayoutControl1"
        '
        'txtNumExt
        '
        Me.txtNumExt.Location = New System.Drawing.Point(188, 70)
        Me.txtNumExt.Name = "txtNumExt"
        Me.txtNumExt.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtNumExt.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNumExt.Properties.Appearance.Options.UseBackColor = True
        Me.txtNumExt.Properties.Appearance.Options.UseFont = True
        Me.txtNumExt.Properties.ReadOnly = True
        Me.txtNumExt.Size = New System.Drawing.Size(91, 24)
        Me.txtNumExt.StyleController = Me.LayoutControl1
        Me.txtNumExt.TabIndex = 4
        '
        'txtPosicao
        '
        Me.txtPosicao.Location = New System.Drawing.Point(283, 70)
        Me.txtPosicao.Name = "txtPosicao"
        Me.txtPosicao.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtPosicao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPosicao.Properties.Appearance.Options.UseBackColor = True
        Me.txtPosicao.Properties.Appearance.Options.UseFont = True
        Me.txtPosicao.Properties.ReadOnly = True
        Me.txtPosicao.Size = New System.Drawing.Size(101, 24)
        Me.txtPosicao.StyleController = Me.LayoutControl1
        Me.txtPosicao.TabIndex = 5
        '
        'chkStock
        '
        Me.chkStock.EditValue = True
        Me.chkStock.Location = New System.Drawing.Point(388, 70)
        Me.chkStock.Name = "chkStock"
        Me.chkStock.Properties.Caption = ""
        Me.chkStock.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.chkStock.Properties.ReadOnly = True
        Me.chkStock.Size = New System.Drawing.Size(58, 20)
        Me.chkStock.StyleController = Me.LayoutControl1
        Me.chkStock.TabIndex = 6
        '
        'txtQtd
        '
        Me.txtQtd.Location = New System.Drawing.Point(188, 22)
        Me.txtQtd.Name = "txtQtd"
        Me.txtQtd.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtQtd.Properties.Appearance.Options.UseFont = True
        Me.txtQtd.Size = New System.Drawing.Size(91, 24)
        Me.txtQtd.StyleController = Me.LayoutControl1
        Me.txtQtd.TabIndex = 0
        '
        'dtpDataLimite
        '
        Me.dtpDataLimite.EditValue = Nothing
        Me.dtpDataLimite.Location = New System.Drawing.Point(283, 22)
        Me.dtpDataLimite.Name = "dtpDataLimite"
        Me.dtpDataLimite.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtpDataLimite.Properties.Appearance.Options.UseFont = True
        Me.dtpDataLimite.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.dtpDataLimite.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Delete)})
        Me.dtpDataLimite.Properties.NullText = "Sem data limite"
        Me.dtpDataLimite.Size = New System.Drawing.Size(101, 24)
        Me.dtpDataLimite.StyleController = Me.LayoutControl1
        Me.dtpDataLimite.TabIndex = 1
        '
        'txtArtigo
        '
        Me.txtArtigo.Location = New System.Drawing.Point(2, 22)
        Me.txtArtigo.Name = "txtArtigo"
        Me.txtArtigo.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtArtigo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtArtigo.Properties.Appearance.Options.UseBackColor = True
        Me.txtArtigo.Properties.Appearance.Options.UseFont = True
        Me.txtArtigo.Properties.ReadOnly = True
        Me.txtArtigo.Size = New System.Drawing.Size(182, 24)
        Me.txtArtigo.StyleController = Me.LayoutControl1
        Me.txtArtigo.TabIndex = 9
        '
        'LayoutControlGroup1
        '
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lblStock, Me.lblArtigo, Me.lblDocumento, Me.lblNumExt, Me.EmptySpaceItem1, Me.lblQtd, Me.lblDataLimite, Me.lblPosicao, Me.EmptySpaceItem2})
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(448, 96)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'lblStock
        '
        Me.lblStock.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblStock.AppearanceItemCaption.Options.UseFont = True
        Me.lblStock.AppearanceItemCaption.Options.UseTextOptions = True
        Me.lblStock.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblStock.Control = Me.chkStock
        Me.lblStock.ControlAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblStock.Location = New System.Drawing.Point(386, 48)
        Me.lblStock.MaxSize = New System.Drawing.Size(62, 41)
        Me.lblStock.MinSize = New System.Drawing.Size(62, 41)
        Me.lblStock.Name = "lblStock"
        Me.lblStock.Size = New System.Drawing.Size(62, 48)
        Me.lblStock.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lblStock.Text = "Stock:"
        Me.lblStock.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblStock.TextSize = New System.Drawing.Size(82, 17)
        '
        'lblArtigo
        '
        Me.lblArtigo.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblArtigo.AppearanceItemCaption.Options.UseFont = True
        Me.lblArtigo.Control = Me.txtArtigo
        Me.lblArtigo.Location = New System.Drawing.Point(0, 0)
        Me.lblArtigo.Name = "lblArtigo"
        Me.lblArtigo.Size = New System.Drawing.Size(186, 48)
        Me.lblArtigo.Text = "Artigo:"
        Me.lblArtigo.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblArtigo.TextSize = New System.Drawing.Size(82, 17)
        '
        'lblDocumento
        '
        Me.lblDocumento.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDocumento.AppearanceItemCaption.Options.UseFont = True
        Me.lblDocumento.Control = Me.glueDocumentos
        Me.lblDocumento.Location = New System.Drawing.Point(0, 48)
        Me.lblDocumento.MinSize = New System.Drawing.Size(62, 40)
        Me.lblDocumento.Name = "lblDocumento"
        Me.lblDocumento.Size = New System.Drawing.Size(186, 48)
        Me.lblDocumento.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.lblDocumento.Text = "Documento:"
        Me.lblDocumento.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblDocumento.TextSize = New System.Drawing.Size(82, 17)
        '
        'lblNumExt
        '
        Me.lblNumExt.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblNumExt.AppearanceItemCaption.Options.UseFont = True
        Me.lblNumExt.Control = Me.txtNumExt
        Me.lblNumExt.Location = New System.Drawing.Point(186, 48)
        Me.lblNumExt.Name = "lblNumExt"
        Me.lblNumExt.Size = New System.Drawing.Size(95, 48)
        Me.lblNumExt.Text = "Nº Externo:"
        Me.lblNumExt.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblNumExt.TextSize = New System.Drawing.Size(82, 17)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(386, 0)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(62, 23)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'lblQtd
        '
        Me.lblQtd.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblQtd.AppearanceItemCaption.Options.UseFont = True
        Me.lblQtd.Control = Me.txtQtd
        Me.lblQtd.Location = New System.Drawing.Point(186, 0)
        Me.lblQtd.Name = "lblQtd"
        Me.lblQtd.Size = New System.Drawing.Size(95, 48)
        Me.lblQtd.Text = "Qtd.:"
        Me.lblQtd.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblQtd.TextSize = New System.Drawing.Size(82, 17)
        '
        'lblDataLimite
        '
        Me.lblDataLimite.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDataLimite.AppearanceItemCaption.Options.UseFont = True
        Me.lblDataLimite.Control = Me.dtpDataLimite
        Me.lblDataLimite.Location = New System.Drawing.Point(281, 0)
        Me.lblDataLimite.Name = "lblDataLimite"
        Me.lblDataLimite.Size = New System.Drawing.Size(105, 48)
        Me.lblDataLimite.Text = "Data Limite:"
        Me.lblDataLimite.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblDataLimite.TextSize = New System.Drawing.Size(82, 17)
        '
        'lblPosicao
        '
        Me.lblPosicao.AppearanceItemCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblPosicao.AppearanceItemCaption.Options.UseFont = True
        Me.lblPosicao.Control = Me.txtPosicao
        Me.lblPosicao.Location = New System.Drawing.Point(281, 48)
        Me.lblPosicao.Name = "lblPosicao"
        Me.lblPosicao.Size = New System.Drawing.Size(105, 48)
        Me.lblPosicao.Text = "Posição:"
        Me.lblPosicao.TextLocation = DevExpress.Utils.Locations.Top
        Me.lblPosicao.TextSize = New System.Drawing.Size(82, 17)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(386, 23)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(62, 25)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Transparent
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.Button2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.FlatAppearance.BorderSize = 0
        Me.Button2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Button2.Location = New System.Drawing.Point(444, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(15)
        Me.Button2.Size = New System.Drawing.Size(17, 17)
        Me.Button2.TabIndex = 98
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(353, 160)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(107, 43)
        Me.btnCancelar.TabIndex = 102
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.ImageOptions.Image = CType(resources.GetObject("btnConfirmar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfirmar.Location = New System.Drawing.Point(242, 160)
        Me.btnConfirmar.LookAndFeel.SkinName = "The Bezier"
        Me.btnConfirmar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(107, 43)
        Me.btnConfirmar.TabIndex = 101
        Me.btnConfirmar.Text = "Confirmar"
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(166, 25)
        Me.lblTitle.TabIndex = 107
        Me.lblTitle.Text = "Criar Requisição"
        '
        'FormRequisicao
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(473, 214)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.LayoutControl1)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.MaximizeBox = False
        Me.Name = "FormRequisicao"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Requisição"
        CType(Me.glueDocumentos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevDocumentos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.txtNumExt.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPosicao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStock.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtQtd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataLimite.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDataLimite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArtigo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStock, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblArtigo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblNumExt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblQtd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblDataLimite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPosicao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents glueDocumentos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevDocumentos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtNumExt As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPosicao As DevExpress.XtraEditors.TextEdit
    Friend WithEvents chkStock As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtQtd As DevExpress.XtraEditors.TextEdit
    Friend WithEvents dtpDataLimite As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lblDocumento As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblNumExt As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblPosicao As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblStock As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblQtd As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblDataLimite As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents txtArtigo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblArtigo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents Button2 As Button
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
End Class

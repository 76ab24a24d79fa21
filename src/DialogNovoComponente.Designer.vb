<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogNovoComponente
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

    'OBSERVAÇÃO: O procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogNovoComponente))
        Dim TXTsEditButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.lblCodigo = New DevExpress.XtraEditors.LabelControl()
        Me.txtCodigo = New DevExpress.XtraEditors.TextEdit()
        Me.lblMaterial = New DevExpress.XtraEditors.LabelControl()
        Me.lblTipoMaterial = New DevExpress.XtraEditors.LabelControl()
        Me.glueTiposMaterial = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTiposMaterial = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueFormatos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevFormatos = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblFormato = New DevExpress.XtraEditors.LabelControl()
        Me.glueMateriais = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevMateriais = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtDescricao = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.gcDimensoes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvDimensoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblFamilia = New DevExpress.XtraEditors.LabelControl()
        Me.lblCategoria = New DevExpress.XtraEditors.LabelControl()
        Me.glueCategorias = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevCategorias = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueFamilias = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevFamilias = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblUnidade = New DevExpress.XtraEditors.LabelControl()
        Me.glueUnidades = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevUnidades = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.glueTaxasIva = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTaxasIva = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblIVA = New DevExpress.XtraEditors.LabelControl()
        Me.lblPreco = New DevExpress.XtraEditors.LabelControl()
        Me.glueEntidadesForn = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEntidadesForn = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEntidadeForn = New DevExpress.XtraEditors.LabelControl()
        Me.txtPreco = New DevExpress.XtraEditors.CalcEdit()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueTiposMaterial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTiposMaterial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueFormatos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevFormatos, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueMateriais.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevMateriais, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcDimensoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvDimensoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueCategorias.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevCategorias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueFamilias.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevFamilias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueUnidades.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevUnidades, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueTaxasIva.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTaxasIva, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEntidadesForn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEntidadesForn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPreco.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(353, 587)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(107, 43)
        Me.btnCancelar.TabIndex = 1
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.ImageOptions.Image = CType(resources.GetObject("btnOK.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOK.Location = New System.Drawing.Point(240, 587)
        Me.btnOK.LookAndFeel.SkinName = "The Bezier"
        Me.btnOK.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(107, 43)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "Confirmar"
        '
        'lblCodigo
        '
        Me.lblCodigo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCodigo.Appearance.Options.UseFont = True
        Me.lblCodigo.Location = New System.Drawing.Point(12, 45)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(54, 17)
        Me.lblCodigo.TabIndex = 1
        Me.lblCodigo.Text = "Código:"
        '
        'txtCodigo
        '
        Me.txtCodigo.Enabled = False
        Me.txtCodigo.Location = New System.Drawing.Point(12, 65)
        Me.txtCodigo.Name = "txtCodigo"
        Me.txtCodigo.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCodigo.Properties.Appearance.Options.UseFont = True
        Me.txtCodigo.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtCodigo.Properties.MaxLength = 30
        Me.txtCodigo.Size = New System.Drawing.Size(199, 24)
        Me.txtCodigo.TabIndex = 2
        '
        'lblMaterial
        '
        Me.lblMaterial.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMaterial.Appearance.Options.UseFont = True
        Me.lblMaterial.Location = New System.Drawing.Point(13, 144)
        Me.lblMaterial.Name = "lblMaterial"
        Me.lblMaterial.Size = New System.Drawing.Size(56, 17)
        Me.lblMaterial.TabIndex = 4
        Me.lblMaterial.Text = "Material:"
        '
        'lblTipoMaterial
        '
        Me.lblTipoMaterial.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTipoMaterial.Appearance.Options.UseFont = True
        Me.lblTipoMaterial.Location = New System.Drawing.Point(260, 144)
        Me.lblTipoMaterial.Name = "lblTipoMaterial"
        Me.lblTipoMaterial.Size = New System.Drawing.Size(107, 17)
        Me.lblTipoMaterial.TabIndex = 6
        Me.lblTipoMaterial.Text = "Tipo de Material:"
        '
        'glueTiposMaterial
        '
        Me.glueTiposMaterial.Location = New System.Drawing.Point(260, 163)
        Me.glueTiposMaterial.Name = "glueTiposMaterial"
        Me.glueTiposMaterial.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueTiposMaterial.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueTiposMaterial.Properties.Appearance.Options.UseFont = True
        Me.glueTiposMaterial.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTiposMaterial.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTiposMaterial.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTiposMaterial.Properties.NullText = "Selecione um tipo..."
        Me.glueTiposMaterial.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueTiposMaterial.Properties.PopupSizeable = False
        Me.glueTiposMaterial.Properties.PopupView = Me.gluevTiposMaterial
        Me.glueTiposMaterial.Properties.ShowFooter = False
        Me.glueTiposMaterial.Size = New System.Drawing.Size(199, 24)
        Me.glueTiposMaterial.TabIndex = 59
        '
        'gluevTiposMaterial
        '
        Me.gluevTiposMaterial.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevTiposMaterial.Name = "gluevTiposMaterial"
        Me.gluevTiposMaterial.OptionsBehavior.Editable = False
        Me.gluevTiposMaterial.OptionsBehavior.ReadOnly = True
        Me.gluevTiposMaterial.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTiposMaterial.OptionsCustomization.AllowFilter = False
        Me.gluevTiposMaterial.OptionsCustomization.AllowGroup = False
        Me.gluevTiposMaterial.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevTiposMaterial.OptionsFind.ShowClearButton = False
        Me.gluevTiposMaterial.OptionsFind.ShowCloseButton = False
        Me.gluevTiposMaterial.OptionsFind.ShowFindButton = False
        Me.gluevTiposMaterial.OptionsMenu.EnableColumnMenu = False
        Me.gluevTiposMaterial.OptionsMenu.EnableFooterMenu = False
        Me.gluevTiposMaterial.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTiposMaterial.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevTiposMaterial.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTiposMaterial.OptionsView.ShowAutoFilterRow = True
        Me.gluevTiposMaterial.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevTiposMaterial.OptionsView.ShowGroupPanel = False
        Me.gluevTiposMaterial.OptionsView.ShowIndicator = False
        '
        'glueFormatos
        '
        Me.glueFormatos.Location = New System.Drawing.Point(13, 208)
        Me.glueFormatos.Name = "glueFormatos"
        Me.glueFormatos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueFormatos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueFormatos.Properties.Appearance.Options.UseFont = True
        Me.glueFormatos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueFormatos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueFormatos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueFormatos.Properties.NullText = "Selecione um formato..."
        Me.glueFormatos.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueFormatos.Properties.PopupSizeable = False
        Me.glueFormatos.Properties.PopupView = Me.gluevFormatos
        Me.glueFormatos.Properties.ShowFooter = False
        Me.glueFormatos.Size = New System.Drawing.Size(200, 24)
        Me.glueFormatos.TabIndex = 60
        '
        'gluevFormatos
        '
        Me.gluevFormatos.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevFormatos.Name = "gluevFormatos"
        Me.gluevFormatos.OptionsBehavior.Editable = False
        Me.gluevFormatos.OptionsBehavior.ReadOnly = True
        Me.gluevFormatos.OptionsCustomization.AllowColumnMoving = False
        Me.gluevFormatos.OptionsCustomization.AllowFilter = False
        Me.gluevFormatos.OptionsCustomization.AllowGroup = False
        Me.gluevFormatos.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevFormatos.OptionsFind.ShowClearButton = False
        Me.gluevFormatos.OptionsFind.ShowCloseButton = False
        Me.gluevFormatos.OptionsFind.ShowFindButton = False
        Me.gluevFormatos.OptionsMenu.EnableColumnMenu = False
        Me.gluevFormatos.OptionsMenu.EnableFooterMenu = False
        Me.gluevFormatos.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevFormatos.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevFormatos.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevFormatos.OptionsView.ShowAutoFilterRow = True
        Me.gluevFormatos.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevFormatos.OptionsView.ShowGroupPanel = False
        Me.gluevFormatos.OptionsView.ShowIndicator = False
        '
        'lblFormato
        '
        Me.lblFormato.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormato.Appearance.Options.UseFont = True
        Me.lblFormato.Location = New System.Drawing.Point(13, 189)
        Me.lblFormato.Name = "lblFormato"
        Me.lblFormato.Size = New System.Drawing.Size(59, 17)
        Me.lblFormato.TabIndex = 61
        Me.lblFormato.Text = "Formato:"
        '
        'glueMateriais
        '
        Me.glueMateriais.Location = New System.Drawing.Point(12, 163)
        Me.glueMateriais.Name = "glueMateriais"
        Me.glueMateriais.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueMateriais.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueMateriais.Properties.Appearance.Options.UseFont = True
        Me.glueMateriais.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueMateriais.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueMateriais.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueMateriais.Properties.NullText = "Selecione um material..."
        Me.glueMateriais.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueMateriais.Properties.PopupSizeable = False
        Me.glueMateriais.Properties.PopupView = Me.gluevMateriais
        Me.glueMateriais.Properties.ShowFooter = False
        Me.glueMateriais.Size = New System.Drawing.Size(200, 24)
        Me.glueMateriais.TabIndex = 66
        '
        'gluevMateriais
        '
        Me.gluevMateriais.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevMateriais.Name = "gluevMateriais"
        Me.gluevMateriais.OptionsBehavior.Editable = False
        Me.gluevMateriais.OptionsBehavior.ReadOnly = True
        Me.gluevMateriais.OptionsCustomization.AllowColumnMoving = False
        Me.gluevMateriais.OptionsCustomization.AllowFilter = False
        Me.gluevMateriais.OptionsCustomization.AllowGroup = False
        Me.gluevMateriais.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevMateriais.OptionsFind.ShowClearButton = False
        Me.gluevMateriais.OptionsFind.ShowCloseButton = False
        Me.gluevMateriais.OptionsFind.ShowFindButton = False
        Me.gluevMateriais.OptionsMenu.EnableColumnMenu = False
        Me.gluevMateriais.OptionsMenu.EnableFooterMenu = False
        Me.gluevMateriais.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevMateriais.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevMateriais.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevMateriais.OptionsView.ShowAutoFilterRow = True
        Me.gluevMateriais.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevMateriais.OptionsView.ShowGroupPanel = False
        Me.gluevMateriais.OptionsView.ShowIndicator = False
        '
        'txtDescricao
        '
        Me.txtDescricao.Location = New System.Drawing.Point(13, 114)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescricao.Properties.Appearance.Options.UseFont = True
        Me.txtDescricao.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.txtDescricao.Properties.MaxLength = 150
        Me.txtDescricao.Size = New System.Drawing.Size(447, 24)
        Me.txtDescricao.TabIndex = 68
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(13, 95)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(68, 17)
        Me.LabelControl1.TabIndex = 67
        Me.LabelControl1.Text = "Descrição:"
        '
        'gcDimensoes
        '
        Me.gcDimensoes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcDimensoes.EmbeddedNavigator.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gcDimensoes.EmbeddedNavigator.Appearance.Options.UseFont = True
        Me.gcDimensoes.Location = New System.Drawing.Point(12, 340)
        Me.gcDimensoes.LookAndFeel.SkinName = "The Bezier"
        Me.gcDimensoes.LookAndFeel.UseDefaultLookAndFeel = False
        Me.gcDimensoes.MainView = Me.gc_gvDimensoes
        Me.gcDimensoes.Name = "gcDimensoes"
        Me.gcDimensoes.Size = New System.Drawing.Size(448, 239)
        Me.gcDimensoes.TabIndex = 62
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
        Me.gc_gvDimensoes.Appearance.FocusedRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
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
        Me.gc_gvDimensoes.Appearance.HideSelectionRow.Font = New System.Drawing.Font("Century Gothic", 9.75!)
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
        Me.gc_gvDimensoes.OptionsEditForm.EditFormColumnCount = 1
        Me.gc_gvDimensoes.OptionsEditForm.PopupEditFormWidth = 250
        Me.gc_gvDimensoes.OptionsFind.AllowFindPanel = False
        Me.gc_gvDimensoes.OptionsMenu.EnableColumnMenu = False
        Me.gc_gvDimensoes.OptionsMenu.EnableFooterMenu = False
        Me.gc_gvDimensoes.OptionsMenu.EnableGroupPanelMenu = False
        Me.gc_gvDimensoes.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvDimensoes.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvDimensoes.OptionsView.ShowGroupPanel = False
        Me.gc_gvDimensoes.OptionsView.ShowIndicator = False
        '
        'lblFamilia
        '
        Me.lblFamilia.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFamilia.Appearance.Options.UseFont = True
        Me.lblFamilia.Location = New System.Drawing.Point(259, 189)
        Me.lblFamilia.Name = "lblFamilia"
        Me.lblFamilia.Size = New System.Drawing.Size(50, 17)
        Me.lblFamilia.TabIndex = 79
        Me.lblFamilia.Text = "Família:"
        '
        'lblCategoria
        '
        Me.lblCategoria.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategoria.Appearance.Options.UseFont = True
        Me.lblCategoria.Location = New System.Drawing.Point(260, 284)
        Me.lblCategoria.Name = "lblCategoria"
        Me.lblCategoria.Size = New System.Drawing.Size(71, 17)
        Me.lblCategoria.TabIndex = 78
        Me.lblCategoria.Text = "Categoria:"
        '
        'glueCategorias
        '
        Me.glueCategorias.Location = New System.Drawing.Point(260, 303)
        Me.glueCategorias.Name = "glueCategorias"
        Me.glueCategorias.Properties.AllowMouseWheel = False
        Me.glueCategorias.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueCategorias.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueCategorias.Properties.Appearance.Options.UseFont = True
        Me.glueCategorias.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueCategorias.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueCategorias.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueCategorias.Properties.NullText = "Selecione uma categoria..."
        Me.glueCategorias.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueCategorias.Properties.PopupSizeable = False
        Me.glueCategorias.Properties.PopupView = Me.gluevCategorias
        Me.glueCategorias.Properties.ShowFooter = False
        Me.glueCategorias.Size = New System.Drawing.Size(200, 24)
        Me.glueCategorias.TabIndex = 76
        '
        'gluevCategorias
        '
        Me.gluevCategorias.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevCategorias.Name = "gluevCategorias"
        Me.gluevCategorias.OptionsBehavior.Editable = False
        Me.gluevCategorias.OptionsBehavior.ReadOnly = True
        Me.gluevCategorias.OptionsCustomization.AllowColumnMoving = False
        Me.gluevCategorias.OptionsCustomization.AllowFilter = False
        Me.gluevCategorias.OptionsCustomization.AllowGroup = False
        Me.gluevCategorias.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevCategorias.OptionsFind.ShowClearButton = False
        Me.gluevCategorias.OptionsFind.ShowCloseButton = False
        Me.gluevCategorias.OptionsFind.ShowFindButton = False
        Me.gluevCategorias.OptionsMenu.EnableColumnMenu = False
        Me.gluevCategorias.OptionsMenu.EnableFooterMenu = False
        Me.gluevCategorias.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevCategorias.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevCategorias.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevCategorias.OptionsView.ShowAutoFilterRow = True
        Me.gluevCategorias.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevCategorias.OptionsView.ShowGroupPanel = False
        Me.gluevCategorias.OptionsView.ShowIndicator = False
        '
        'glueFamilias
        '
        Me.glueFamilias.Location = New System.Drawing.Point(259, 208)
        Me.glueFamilias.Name = "glueFamilias"
        Me.glueFamilias.Properties.AllowMouseWheel = False
        Me.glueFamilias.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.glueFamilias.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueFamilias.Properties.Appearance.Options.UseFont = True
        Me.glueFamilias.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueFamilias.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueFamilias.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueFamilias.Properties.NullText = "Selecione uma família..."
        Me.glueFamilias.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueFamilias.Properties.PopupSizeable = False
        Me.glueFamilias.Properties.PopupView = Me.gluevFamilias
        Me.glueFamilias.Properties.ShowFooter = False
        Me.glueFamilias.Size = New System.Drawing.Size(201, 24)
        Me.glueFamilias.TabIndex = 77
        '
        'gluevFamilias
        '
        Me.gluevFamilias.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevFamilias.Name = "gluevFamilias"
        Me.gluevFamilias.OptionsCustomization.AllowColumnMoving = False
        Me.gluevFamilias.OptionsCustomization.AllowFilter = False
        Me.gluevFamilias.OptionsCustomization.AllowGroup = False
        Me.gluevFamilias.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevFamilias.OptionsFind.ShowCloseButton = False
        Me.gluevFamilias.OptionsFind.ShowFindButton = False
        Me.gluevFamilias.OptionsMenu.EnableColumnMenu = False
        Me.gluevFamilias.OptionsMenu.EnableFooterMenu = False
        Me.gluevFamilias.OptionsMenu.EnableGroupPanelMenu = False
        Me.gluevFamilias.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevFamilias.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gluevFamilias.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevFamilias.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevFamilias.OptionsView.ShowAutoFilterRow = True
        Me.gluevFamilias.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevFamilias.OptionsView.ShowGroupPanel = False
        Me.gluevFamilias.OptionsView.ShowIndicator = False
        '
        'lblUnidade
        '
        Me.lblUnidade.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUnidade.Appearance.Options.UseFont = True
        Me.lblUnidade.Location = New System.Drawing.Point(12, 284)
        Me.lblUnidade.Name = "lblUnidade"
        Me.lblUnidade.Size = New System.Drawing.Size(58, 17)
        Me.lblUnidade.TabIndex = 75
        Me.lblUnidade.Text = "Unidade:"
        '
        'glueUnidades
        '
        Me.glueUnidades.Location = New System.Drawing.Point(12, 303)
        Me.glueUnidades.Name = "glueUnidades"
        Me.glueUnidades.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueUnidades.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueUnidades.Properties.Appearance.Options.UseFont = True
        Me.glueUnidades.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueUnidades.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueUnidades.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueUnidades.Properties.NullText = "Selecione uma unidade..."
        Me.glueUnidades.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueUnidades.Properties.PopupSizeable = False
        Me.glueUnidades.Properties.PopupView = Me.gluevUnidades
        Me.glueUnidades.Properties.ShowFooter = False
        Me.glueUnidades.Size = New System.Drawing.Size(199, 24)
        Me.glueUnidades.TabIndex = 74
        '
        'gluevUnidades
        '
        Me.gluevUnidades.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevUnidades.Name = "gluevUnidades"
        Me.gluevUnidades.OptionsBehavior.Editable = False
        Me.gluevUnidades.OptionsBehavior.ReadOnly = True
        Me.gluevUnidades.OptionsCustomization.AllowColumnMoving = False
        Me.gluevUnidades.OptionsCustomization.AllowFilter = False
        Me.gluevUnidades.OptionsCustomization.AllowGroup = False
        Me.gluevUnidades.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevUnidades.OptionsFind.ShowClearButton = False
        Me.gluevUnidades.OptionsFind.ShowCloseButton = False
        Me.gluevUnidades.OptionsFind.ShowFindButton = False
        Me.gluevUnidades.OptionsMenu.EnableColumnMenu = False
        Me.gluevUnidades.OptionsMenu.EnableFooterMenu = False
        Me.gluevUnidades.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevUnidades.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevUnidades.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevUnidades.OptionsView.ShowAutoFilterRow = True
        Me.gluevUnidades.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevUnidades.OptionsView.ShowGroupPanel = False
        Me.gluevUnidades.OptionsView.ShowIndicator = False
        '
        'glueTaxasIva
        '
        Me.glueTaxasIva.Location = New System.Drawing.Point(260, 254)
        Me.glueTaxasIva.Name = "glueTaxasIva"
        Me.glueTaxasIva.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueTaxasIva.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueTaxasIva.Properties.Appearance.Options.UseFont = True
        Me.glueTaxasIva.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTaxasIva.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTaxasIva.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueTaxasIva.Properties.NullText = "Selecione uma taxa..."
        Me.glueTaxasIva.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueTaxasIva.Properties.PopupSizeable = False
        Me.glueTaxasIva.Properties.PopupView = Me.gluevTaxasIva
        Me.glueTaxasIva.Properties.ShowFooter = False
        Me.glueTaxasIva.Size = New System.Drawing.Size(200, 24)
        Me.glueTaxasIva.TabIndex = 73
        '
        'gluevTaxasIva
        '
        Me.gluevTaxasIva.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevTaxasIva.Name = "gluevTaxasIva"
        Me.gluevTaxasIva.OptionsBehavior.Editable = False
        Me.gluevTaxasIva.OptionsBehavior.ReadOnly = True
        Me.gluevTaxasIva.OptionsCustomization.AllowColumnMoving = False
        Me.gluevTaxasIva.OptionsCustomization.AllowFilter = False
        Me.gluevTaxasIva.OptionsCustomization.AllowGroup = False
        Me.gluevTaxasIva.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevTaxasIva.OptionsFind.ShowClearButton = False
        Me.gluevTaxasIva.OptionsFind.ShowCloseButton = False
        Me.gluevTaxasIva.OptionsFind.ShowFindButton = False
        Me.gluevTaxasIva.OptionsMenu.EnableColumnMenu = False
        Me.gluevTaxasIva.OptionsMenu.EnableFooterMenu = False
        Me.gluevTaxasIva.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevTaxasIva.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevTaxasIva.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevTaxasIva.OptionsView.ShowAutoFilterRow = True
        Me.gluevTaxasIva.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevTaxasIva.OptionsView.ShowGroupPanel = False
        Me.gluevTaxasIva.OptionsView.ShowIndicator = False
        '
        'lblIVA
        '
        Me.lblIVA.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIVA.Appearance.Options.UseFont = True
        Me.lblIVA.Location = New System.Drawing.Point(259, 235)
        Me.lblIVA.Name = "lblIVA"
        Me.lblIVA.Size = New System.Drawing.Size(25, 17)
        Me.lblIVA.TabIndex = 72
        Me.lblIVA.Text = "IVA:"
        '
        'lblPreco
        '
        Me.lblPreco.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreco.Appearance.Options.UseFont = True
        Me.lblPreco.Location = New System.Drawing.Point(12, 235)
        Me.lblPreco.Name = "lblPreco"
        Me.lblPreco.Size = New System.Drawing.Size(41, 17)
        Me.lblPreco.TabIndex = 71
        Me.lblPreco.Text = "Preço:"
        '
        'glueEntidadesForn
        '
        Me.glueEntidadesForn.Location = New System.Drawing.Point(259, 65)
        Me.glueEntidadesForn.Name = "glueEntidadesForn"
        Me.glueEntidadesForn.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueEntidadesForn.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueEntidadesForn.Properties.Appearance.Options.UseFont = True
        Me.glueEntidadesForn.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEntidadesForn.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEntidadesForn.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEntidadesForn.Properties.NullText = "Selecione uma entidade..."
        Me.glueEntidadesForn.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueEntidadesForn.Properties.PopupSizeable = False
        Me.glueEntidadesForn.Properties.PopupView = Me.gluevEntidadesForn
        Me.glueEntidadesForn.Properties.ShowFooter = False
        Me.glueEntidadesForn.Size = New System.Drawing.Size(200, 24)
        Me.glueEntidadesForn.TabIndex = 81
        '
        'gluevEntidadesForn
        '
        Me.gluevEntidadesForn.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEntidadesForn.Name = "gluevEntidadesForn"
        Me.gluevEntidadesForn.OptionsBehavior.Editable = False
        Me.gluevEntidadesForn.OptionsBehavior.ReadOnly = True
        Me.gluevEntidadesForn.OptionsCustomization.AllowColumnMoving = False
        Me.gluevEntidadesForn.OptionsCustomization.AllowFilter = False
        Me.gluevEntidadesForn.OptionsCustomization.AllowGroup = False
        Me.gluevEntidadesForn.OptionsCustomization.AllowQuickHideColumns = False
        Me.gluevEntidadesForn.OptionsFind.ShowClearButton = False
        Me.gluevEntidadesForn.OptionsFind.ShowCloseButton = False
        Me.gluevEntidadesForn.OptionsFind.ShowFindButton = False
        Me.gluevEntidadesForn.OptionsMenu.EnableColumnMenu = False
        Me.gluevEntidadesForn.OptionsMenu.EnableFooterMenu = False
        Me.gluevEntidadesForn.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEntidadesForn.OptionsView.ColumnHeaderAutoHeight = DevExpress.Utils.DefaultBoolean.[True]
        Me.gluevEntidadesForn.OptionsView.EnableAppearanceEvenRow = True
        Me.gluevEntidadesForn.OptionsView.ShowAutoFilterRow = True
        Me.gluevEntidadesForn.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gluevEntidadesForn.OptionsView.ShowGroupPanel = False
        Me.gluevEntidadesForn.OptionsView.ShowIndicator = False
        '
        'lblEntidadeForn
        '
        Me.lblEntidadeForn.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEntidadeForn.Appearance.Options.UseFont = True
        Me.lblEntidadeForn.Location = New System.Drawing.Point(260, 45)
        Me.lblEntidadeForn.Name = "lblEntidadeForn"
        Me.lblEntidadeForn.Size = New System.Drawing.Size(148, 17)
        Me.lblEntidadeForn.TabIndex = 80
        Me.lblEntidadeForn.Text = "Entidade Fornecedora:"
        '
        'txtPreco
        '
        Me.txtPreco.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtPreco.Location = New System.Drawing.Point(12, 254)
        Me.txtPreco.Name = "txtPreco"
        Me.txtPreco.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPreco.Properties.Appearance.Options.UseFont = True
        Me.txtPreco.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtPreco.Properties.AppearanceDropDown.Options.UseFont = True
        SerializableAppearanceObject1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject1.Options.UseFont = True
        SerializableAppearanceObject2.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject2.Options.UseFont = True
        SerializableAppearanceObject3.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject3.Options.UseFont = True
        SerializableAppearanceObject4.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject4.Options.UseFont = True
        Me.txtPreco.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", -1, True, True, False, TXTsEditButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.txtPreco.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtPreco.Properties.Mask.EditMask = "n"
        Me.txtPreco.Properties.Precision = 3
        Me.txtPreco.Size = New System.Drawing.Size(200, 24)
        Me.txtPreco.TabIndex = 82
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
        Me.Button2.Location = New System.Drawing.Point(442, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(15)
        Me.Button2.Size = New System.Drawing.Size(17, 17)
        Me.Button2.TabIndex = 83
        Me.Button2.Text = " "
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(206, 25)
        Me.Label1.TabIndex = 84
        Me.Label1.Text = "Novo Componente"
        '
        'DialogNovoComponente
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 642)
        Me.Controls.Add(Me.gcDimensoes)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtPreco)
        Me.Controls.Add(Me.glueUnidades)
        Me.Controls.Add(Me.glueEntidadesForn)
        Me.Controls.Add(Me.lblEntidadeForn)
        Me.Controls.Add(Me.lblFamilia)
        Me.Controls.Add(Me.lblCategoria)
        Me.Controls.Add(Me.glueCategorias)
        Me.Controls.Add(Me.glueFamilias)
        Me.Controls.Add(Me.lblUnidade)
        Me.Controls.Add(Me.glueTaxasIva)
        Me.Controls.Add(Me.lblIVA)
        Me.Controls.Add(Me.lblPreco)
        Me.Controls.Add(Me.txtDescricao)
        Me.Controls.Add(Me.LabelControl1)
        Me.Controls.Add(Me.glueMateriais)
        Me.Controls.Add(Me.lblFormato)
        Me.Controls.Add(Me.glueFormatos)
        Me.Controls.Add(Me.glueTiposMaterial)
        Me.Controls.Add(Me.lblTipoMaterial)
        Me.Controls.Add(Me.lblMaterial)
        Me.Controls.Add(Me.txtCodigo)
        Me.Controls.Add(Me.lblCodigo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.MinimumSize = New System.Drawing.Size(471, 606)
        Me.Name = "DialogNovoComponente"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Novo Componente"
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        CType(Me.txtCodigo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueTiposMaterial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTiposMaterial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueFormatos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevFormatos, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueMateriais.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevMateriais, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescricao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcDimensoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvDimensoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueCategorias.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevCategorias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueFamilias.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevFamilias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueUnidades.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevUnidades, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueTaxasIva.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTaxasIva, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEntidadesForn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEntidadesForn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPreco.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblCodigo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCodigo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMaterial As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTipoMaterial As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueTiposMaterial As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTiposMaterial As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueFormatos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevFormatos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblFormato As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueMateriais As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevMateriais As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents txtDescricao As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcDimensoes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvDimensoes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblFamilia As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCategoria As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueCategorias As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevCategorias As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueFamilias As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevFamilias As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblUnidade As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueUnidades As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevUnidades As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueTaxasIva As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTaxasIva As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblIVA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblPreco As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueEntidadesForn As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEntidadesForn As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEntidadeForn As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPreco As DevExpress.XtraEditors.CalcEdit
    Friend WithEvents Button2 As Button
    Friend WithEvents Label1 As Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSolretor3PermissoesForms
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSolretor3PermissoesForms))
        Me.lblLingua = New System.Windows.Forms.Label()
        Me.cbLinguas = New System.Windows.Forms.ComboBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.btnSair = New DevExpress.XtraEditors.SimpleButton()
        Me.btnGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.gcFormularios = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvFormularios = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gcTraducoes = New DevExpress.XtraGrid.GridControl()
        Me.gc_gvTraducoes = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.Button2 = New System.Windows.Forms.Button()
        CType(Me.gcFormularios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvFormularios, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcTraducoes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gc_gvTraducoes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblLingua
        '
        Me.lblLingua.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLingua.Location = New System.Drawing.Point(28, 45)
        Me.lblLingua.Name = "lblLingua"
        Me.lblLingua.Size = New System.Drawing.Size(285, 21)
        Me.lblLingua.TabIndex = 8
        Me.lblLingua.Text = "Traduzir para:"
        Me.lblLingua.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cbLinguas
        '
        Me.cbLinguas.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLinguas.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbLinguas.FormattingEnabled = True
        Me.cbLinguas.Location = New System.Drawing.Point(319, 44)
        Me.cbLinguas.Name = "cbLinguas"
        Me.cbLinguas.Size = New System.Drawing.Size(167, 25)
        Me.cbLinguas.TabIndex = 9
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
        Me.lblTitle.Margin = New System.Windows.Forms.Padding(4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(352, 25)
        Me.lblTitle.TabIndex = 106
        Me.lblTitle.Text = "Gestão de Permissões e Traduções"
        '
        'btnSair
        '
        Me.btnSair.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSair.Appearance.BackColor = System.Drawing.Color.White
        Me.btnSair.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSair.Appearance.Options.UseBackColor = True
        Me.btnSair.Appearance.Options.UseFont = True
        Me.btnSair.ImageOptions.Image = CType(resources.GetObject("btnSair.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSair.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnSair.ImageOptions.ImageToTextIndent = 5
        Me.btnSair.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopRight
        Me.btnSair.Location = New System.Drawing.Point(737, 482)
        Me.btnSair.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSair.Name = "btnSair"
        Me.btnSair.Size = New System.Drawing.Size(123, 41)
        Me.btnSair.TabIndex = 113
        Me.btnSair.Text = "Fechar"
        '
        'btnGravar
        '
        Me.btnGravar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGravar.Appearance.BackColor = System.Drawing.Color.White
        Me.btnGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGravar.Appearance.Options.UseBackColor = True
        Me.btnGravar.Appearance.Options.UseFont = True
        Me.btnGravar.ImageOptions.Image = CType(resources.GetObject("btnGravar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnGravar.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnGravar.Location = New System.Drawing.Point(606, 482)
        Me.btnGravar.Margin = New System.Windows.Forms.Padding(4)
        Me.btnGravar.Name = "btnGravar"
        Me.btnGravar.Size = New System.Drawing.Size(123, 41)
        Me.btnGravar.TabIndex = 112
        Me.btnGravar.Text = "Gravar"
        '
        'gcFormularios
        '
        Me.gcFormularios.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gcFormularios.Location = New System.Drawing.Point(16, 75)
        Me.gcFormularios.MainView = Me.gc_gvFormularios
        Me.gcFormularios.Name = "gcFormularios"
        Me.gcFormularios.Size = New System.Drawing.Size(297, 398)
        Me.gcFormularios.TabIndex = 116
        Me.gcFormularios.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvFormularios})
        '
        'gc_gvFormularios
        '
        Me.gc_gvFormularios.GridControl = Me.gcFormularios
        Me.gc_gvFormularios.Name = "gc_gvFormularios"
        Me.gc_gvFormularios.OptionsBehavior.Editable = False
        Me.gc_gvFormularios.OptionsView.EnableAppearanceEvenRow = True
        Me.gc_gvFormularios.OptionsView.ShowAutoFilterRow = True
        Me.gc_gvFormularios.OptionsView.ShowGroupPanel = False
        Me.gc_gvFormularios.OptionsView.ShowIndicator = False
        '
        'gcTraducoes
        '
        Me.gcTraducoes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcTraducoes.Location = New System.Drawing.Point(319, 75)
        Me.gcTraducoes.MainView = Me.gc_gvTraducoes
        Me.gcTraducoes.Name = "gcTraducoes"
        Me.gcTraducoes.Size = New System.Drawing.Size(541, 398)
        Me.gcTraducoes.TabIndex = 117
        Me.gcTraducoes.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gc_gvTraducoes})
        '
        'gc_gvTraducoes
        '
        Me.gc_gvTraducoes.GridControl = Me.gcTraducoes
        Me.gc_gvTraducoes.Name = "gc_gvTraducoes"
        Me.gc_gvTraducoes.OptionsView.ShowIndicator = False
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
        Me.Button2.ForeColor = System.Drawing.Color.Transparent
        Me.Button2.Location = New System.Drawing.Point(835, 12)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(11)
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 118
        Me.Button2.UseVisualStyleBackColor = False
        '
        'FormSolretor3PermissoesForms
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(873, 534)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.gcTraducoes)
        Me.Controls.Add(Me.gcFormularios)
        Me.Controls.Add(Me.cbLinguas)
        Me.Controls.Add(Me.lblLingua)
        Me.Controls.Add(Me.btnSair)
        Me.Controls.Add(Me.btnGravar)
        Me.Controls.Add(Me.lblTitle)
        Me.Font = New System.Drawing.Font("Calibri", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.LookAndFeel.SkinName = "The Bezier"
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MinimumSize = New System.Drawing.Size(873, 534)
        Me.Name = "FormSolretor3PermissoesForms"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormSolretor3PermissoesForms"
        CType(Me.gcFormularios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvFormularios, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcTraducoes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gc_gvTraducoes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLingua As System.Windows.Forms.Label
    Friend WithEvents cbLinguas As System.Windows.Forms.ComboBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSair As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcFormularios As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvFormularios As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gcTraducoes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvTraducoes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents Button2 As Button
End Class

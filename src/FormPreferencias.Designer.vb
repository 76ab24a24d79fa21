<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPreferencias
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPreferencias))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnClose1 = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnVisualizacao = New System.Windows.Forms.Button()
        Me.btnAtalhos = New System.Windows.Forms.Button()
        Me.btnAparencia = New System.Windows.Forms.Button()
        Me.btnGeral = New System.Windows.Forms.Button()
        Me.tabPreferencias = New DevExpress.XtraTab.XtraTabControl()
        Me.tabAtalhos = New DevExpress.XtraTab.XtraTabPage()
        Me.Button15 = New System.Windows.Forms.Button()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit11 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView11 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl26 = New DevExpress.XtraEditors.LabelControl()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.LabelControl27 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit12 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView12 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl28 = New DevExpress.XtraEditors.LabelControl()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit2 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit3 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView3 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit4 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView8 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.LabelControl22 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit9 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView9 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl23 = New DevExpress.XtraEditors.LabelControl()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.LabelControl24 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit10 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView10 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl25 = New DevExpress.XtraEditors.LabelControl()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit1 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit5 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView4 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.LabelControl16 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit6 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView5 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl17 = New DevExpress.XtraEditors.LabelControl()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.LabelControl18 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit7 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView6 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl19 = New DevExpress.XtraEditors.LabelControl()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.LabelControl20 = New DevExpress.XtraEditors.LabelControl()
        Me.GridLookUpEdit8 = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GridView7 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LabelControl21 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAtalhos = New System.Windows.Forms.Label()
        Me.btnClose3 = New System.Windows.Forms.Button()
        Me.tabGeral = New DevExpress.XtraTab.XtraTabPage()
        Me.lblGeral = New System.Windows.Forms.Label()
        Me.tabAparencia = New DevExpress.XtraTab.XtraTabPage()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.lblTokyo = New DevExpress.XtraEditors.LabelControl()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.lblGrasshopper = New DevExpress.XtraEditors.LabelControl()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.lblFireball = New DevExpress.XtraEditors.LabelControl()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblLolipop = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.lblAparencia = New System.Windows.Forms.Label()
        Me.btnClose2 = New System.Windows.Forms.Button()
        Me.tabVisualizacao = New DevExpress.XtraTab.XtraTabPage()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnClose4 = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        CType(Me.tabPreferencias, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPreferencias.SuspendLayout()
        Me.tabAtalhos.SuspendLayout()
        CType(Me.GridLookUpEdit11.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit12.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit4.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit9.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit10.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit5.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit6.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit7.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridLookUpEdit8.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabGeral.SuspendLayout()
        Me.tabAparencia.SuspendLayout()
        Me.tabVisualizacao.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 25)
        Me.Label1.TabIndex = 89
        Me.Label1.Text = "Preferências"
        '
        'btnClose1
        '
        Me.btnClose1.BackColor = System.Drawing.Color.Transparent
        Me.btnClose1.BackgroundImage = CType(resources.GetObject("btnClose1.BackgroundImage"), System.Drawing.Image)
        Me.btnClose1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClose1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose1.FlatAppearance.BorderSize = 0
        Me.btnClose1.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnClose1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose1.ForeColor = System.Drawing.Color.Transparent
        Me.btnClose1.Location = New System.Drawing.Point(456, 9)
        Me.btnClose1.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose1.Name = "btnClose1"
        Me.btnClose1.Padding = New System.Windows.Forms.Padding(11)
        Me.btnClose1.Size = New System.Drawing.Size(20, 20)
        Me.btnClose1.TabIndex = 90
        Me.btnClose1.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Panel1.Controls.Add(Me.btnVisualizacao)
        Me.Panel1.Controls.Add(Me.btnAtalhos)
        Me.Panel1.Controls.Add(Me.btnAparencia)
        Me.Panel1.Controls.Add(Me.btnGeral)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Location = New System.Drawing.Point(0, -2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(214, 604)
        Me.Panel1.TabIndex = 91
        '
        'btnVisualizacao
        '
        Me.btnVisualizacao.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnVisualizacao.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnVisualizacao.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnVisualizacao.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnVisualizacao.ForeColor = System.Drawing.Color.White
        Me.btnVisualizacao.Location = New System.Drawing.Point(-1, 205)
        Me.btnVisualizacao.Name = "btnVisualizacao"
        Me.btnVisualizacao.Size = New System.Drawing.Size(216, 50)
        Me.btnVisualizacao.TabIndex = 94
        Me.btnVisualizacao.Text = "   Visualização"
        Me.btnVisualizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnVisualizacao.UseVisualStyleBackColor = False
        '
        'btnAtalhos
        '
        Me.btnAtalhos.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnAtalhos.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnAtalhos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAtalhos.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAtalhos.ForeColor = System.Drawing.Color.White
        Me.btnAtalhos.Location = New System.Drawing.Point(-1, 156)
        Me.btnAtalhos.Name = "btnAtalhos"
        Me.btnAtalhos.Size = New System.Drawing.Size(216, 50)
        Me.btnAtalhos.TabIndex = 93
        Me.btnAtalhos.Text = "   Atalhos"
        Me.btnAtalhos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAtalhos.UseVisualStyleBackColor = False
        '
        'btnAparencia
        '
        Me.btnAparencia.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnAparencia.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnAparencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAparencia.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAparencia.ForeColor = System.Drawing.Color.White
        Me.btnAparencia.Location = New System.Drawing.Point(-1, 107)
        Me.btnAparencia.Name = "btnAparencia"
        Me.btnAparencia.Size = New System.Drawing.Size(216, 50)
        Me.btnAparencia.TabIndex = 93
        Me.btnAparencia.Text = "   Aparência"
        Me.btnAparencia.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAparencia.UseVisualStyleBackColor = False
        '
        'btnGeral
        '
        Me.btnGeral.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnGeral.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnGeral.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeral.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnGeral.ForeColor = System.Drawing.Color.White
        Me.btnGeral.Location = New System.Drawing.Point(-1, 58)
        Me.btnGeral.Name = "btnGeral"
        Me.btnGeral.Size = New System.Drawing.Size(216, 50)
        Me.btnGeral.TabIndex = 92
        Me.btnGeral.Text = "   Geral"
        Me.btnGeral.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGeral.UseVisualStyleBackColor = False
        '
        'tabPreferencias
        '
        Me.tabPreferencias.Appearance.BackColor = System.Drawing.Color.White
        Me.tabPreferencias.Appearance.Options.UseBackColor = True
        Me.tabPreferencias.Location = New System.Drawing.Point(212, -35)
        Me.tabPreferencias.Name = "tabPreferencias"
        Me.tabPreferencias.SelectedTabPage = Me.tabAtalhos
        Me.tabPreferencias.Size = New System.Drawing.Size(490, 637)
        Me.tabPreferencias.TabIndex = 92
        Me.tabPreferencias.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tabGeral, Me.tabAparencia, Me.tabAtalhos, Me.tabVisualizacao})
        '
        'tabAtalhos
        '
        Me.tabAtalhos.Controls.Add(Me.Button15)
        Me.tabAtalhos.Controls.Add(Me.LabelControl4)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit11)
        Me.tabAtalhos.Controls.Add(Me.LabelControl26)
        Me.tabAtalhos.Controls.Add(Me.Button16)
        Me.tabAtalhos.Controls.Add(Me.LabelControl27)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit12)
        Me.tabAtalhos.Controls.Add(Me.LabelControl28)
        Me.tabAtalhos.Controls.Add(Me.Button6)
        Me.tabAtalhos.Controls.Add(Me.LabelControl8)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit2)
        Me.tabAtalhos.Controls.Add(Me.LabelControl9)
        Me.tabAtalhos.Controls.Add(Me.Button7)
        Me.tabAtalhos.Controls.Add(Me.LabelControl10)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit3)
        Me.tabAtalhos.Controls.Add(Me.LabelControl11)
        Me.tabAtalhos.Controls.Add(Me.Button8)
        Me.tabAtalhos.Controls.Add(Me.LabelControl12)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit4)
        Me.tabAtalhos.Controls.Add(Me.LabelControl13)
        Me.tabAtalhos.Controls.Add(Me.Button13)
        Me.tabAtalhos.Controls.Add(Me.LabelControl22)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit9)
        Me.tabAtalhos.Controls.Add(Me.LabelControl23)
        Me.tabAtalhos.Controls.Add(Me.Button14)
        Me.tabAtalhos.Controls.Add(Me.LabelControl24)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit10)
        Me.tabAtalhos.Controls.Add(Me.LabelControl25)
        Me.tabAtalhos.Controls.Add(Me.Button5)
        Me.tabAtalhos.Controls.Add(Me.LabelControl6)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit1)
        Me.tabAtalhos.Controls.Add(Me.LabelControl7)
        Me.tabAtalhos.Controls.Add(Me.Button9)
        Me.tabAtalhos.Controls.Add(Me.LabelControl14)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit5)
        Me.tabAtalhos.Controls.Add(Me.LabelControl15)
        Me.tabAtalhos.Controls.Add(Me.Button10)
        Me.tabAtalhos.Controls.Add(Me.LabelControl16)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit6)
        Me.tabAtalhos.Controls.Add(Me.LabelControl17)
        Me.tabAtalhos.Controls.Add(Me.Button11)
        Me.tabAtalhos.Controls.Add(Me.LabelControl18)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit7)
        Me.tabAtalhos.Controls.Add(Me.LabelControl19)
        Me.tabAtalhos.Controls.Add(Me.Button12)
        Me.tabAtalhos.Controls.Add(Me.LabelControl20)
        Me.tabAtalhos.Controls.Add(Me.GridLookUpEdit8)
        Me.tabAtalhos.Controls.Add(Me.LabelControl21)
        Me.tabAtalhos.Controls.Add(Me.LabelControl5)
        Me.tabAtalhos.Controls.Add(Me.lblAtalhos)
        Me.tabAtalhos.Controls.Add(Me.btnClose3)
        Me.tabAtalhos.Name = "tabAtalhos"
        Me.tabAtalhos.Size = New System.Drawing.Size(488, 601)
        Me.tabAtalhos.Text = "Atalhos"
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.Transparent
        Me.Button15.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button15.FlatAppearance.BorderSize = 2
        Me.Button15.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button15.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button15.Location = New System.Drawing.Point(412, 319)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(31, 33)
        Me.Button15.TabIndex = 161
        Me.Button15.UseVisualStyleBackColor = False
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl4.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Appearance.Options.UseForeColor = True
        Me.LabelControl4.Location = New System.Drawing.Point(373, 329)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl4.TabIndex = 164
        Me.LabelControl4.Text = "Tecla"
        '
        'GridLookUpEdit11
        '
        Me.GridLookUpEdit11.Location = New System.Drawing.Point(254, 328)
        Me.GridLookUpEdit11.Name = "GridLookUpEdit11"
        Me.GridLookUpEdit11.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit11.Properties.PopupView = Me.GridView11
        Me.GridLookUpEdit11.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit11.TabIndex = 163
        '
        'GridView11
        '
        Me.GridView11.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView11.Name = "GridView11"
        Me.GridView11.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView11.OptionsView.ShowGroupPanel = False
        '
        'LabelControl26
        '
        Me.LabelControl26.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl26.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl26.Appearance.Options.UseFont = True
        Me.LabelControl26.Appearance.Options.UseForeColor = True
        Me.LabelControl26.Location = New System.Drawing.Point(254, 305)
        Me.LabelControl26.Name = "LabelControl26"
        Me.LabelControl26.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl26.TabIndex = 162
        Me.LabelControl26.Text = "Função"
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.Transparent
        Me.Button16.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button16.FlatAppearance.BorderSize = 2
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button16.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button16.Location = New System.Drawing.Point(169, 318)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(31, 33)
        Me.Button16.TabIndex = 157
        Me.Button16.UseVisualStyleBackColor = False
        '
        'LabelControl27
        '
        Me.LabelControl27.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl27.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl27.Appearance.Options.UseFont = True
        Me.LabelControl27.Appearance.Options.UseForeColor = True
        Me.LabelControl27.Location = New System.Drawing.Point(130, 328)
        Me.LabelControl27.Name = "LabelControl27"
        Me.LabelControl27.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl27.TabIndex = 160
        Me.LabelControl27.Text = "Tecla"
        '
        'GridLookUpEdit12
        '
        Me.GridLookUpEdit12.Location = New System.Drawing.Point(11, 327)
        Me.GridLookUpEdit12.Name = "GridLookUpEdit12"
        Me.GridLookUpEdit12.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit12.Properties.PopupView = Me.GridView12
        Me.GridLookUpEdit12.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit12.TabIndex = 159
        '
        'GridView12
        '
        Me.GridView12.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView12.Name = "GridView12"
        Me.GridView12.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView12.OptionsView.ShowGroupPanel = False
        '
        'LabelControl28
        '
        Me.LabelControl28.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl28.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl28.Appearance.Options.UseFont = True
        Me.LabelControl28.Appearance.Options.UseForeColor = True
        Me.LabelControl28.Location = New System.Drawing.Point(11, 304)
        Me.LabelControl28.Name = "LabelControl28"
        Me.LabelControl28.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl28.TabIndex = 158
        Me.LabelControl28.Text = "Função"
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Transparent
        Me.Button6.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button6.FlatAppearance.BorderSize = 2
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button6.Location = New System.Drawing.Point(412, 270)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(31, 33)
        Me.Button6.TabIndex = 153
        Me.Button6.UseVisualStyleBackColor = False
        '
        'LabelControl8
        '
        Me.LabelControl8.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl8.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl8.Appearance.Options.UseFont = True
        Me.LabelControl8.Appearance.Options.UseForeColor = True
        Me.LabelControl8.Location = New System.Drawing.Point(373, 280)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl8.TabIndex = 156
        Me.LabelControl8.Text = "Tecla"
        '
        'GridLookUpEdit2
        '
        Me.GridLookUpEdit2.Location = New System.Drawing.Point(254, 279)
        Me.GridLookUpEdit2.Name = "GridLookUpEdit2"
        Me.GridLookUpEdit2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit2.Properties.PopupView = Me.GridView2
        Me.GridLookUpEdit2.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit2.TabIndex = 155
        '
        'GridView2
        '
        Me.GridView2.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView2.Name = "GridView2"
        Me.GridView2.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView2.OptionsView.ShowGroupPanel = False
        '
        'LabelControl9
        '
        Me.LabelControl9.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl9.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl9.Appearance.Options.UseFont = True
        Me.LabelControl9.Appearance.Options.UseForeColor = True
        Me.LabelControl9.Location = New System.Drawing.Point(254, 256)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl9.TabIndex = 154
        Me.LabelControl9.Text = "Função"
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Transparent
        Me.Button7.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 2
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button7.Location = New System.Drawing.Point(412, 221)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(31, 33)
        Me.Button7.TabIndex = 149
        Me.Button7.UseVisualStyleBackColor = False
        '
        'LabelControl10
        '
        Me.LabelControl10.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl10.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl10.Appearance.Options.UseFont = True
        Me.LabelControl10.Appearance.Options.UseForeColor = True
        Me.LabelControl10.Location = New System.Drawing.Point(373, 231)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl10.TabIndex = 152
        Me.LabelControl10.Text = "Tecla"
        '
        'GridLookUpEdit3
        '
        Me.GridLookUpEdit3.Location = New System.Drawing.Point(254, 230)
        Me.GridLookUpEdit3.Name = "GridLookUpEdit3"
        Me.GridLookUpEdit3.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit3.Properties.PopupView = Me.GridView3
        Me.GridLookUpEdit3.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit3.TabIndex = 151
        '
        'GridView3
        '
        Me.GridView3.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView3.Name = "GridView3"
        Me.GridView3.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView3.OptionsView.ShowGroupPanel = False
        '
        'LabelControl11
        '
        Me.LabelControl11.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl11.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl11.Appearance.Options.UseFont = True
        Me.LabelControl11.Appearance.Options.UseForeColor = True
        Me.LabelControl11.Location = New System.Drawing.Point(254, 207)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl11.TabIndex = 150
        Me.LabelControl11.Text = "Função"
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Transparent
        Me.Button8.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button8.FlatAppearance.BorderSize = 2
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(412, 172)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(31, 33)
        Me.Button8.TabIndex = 145
        Me.Button8.UseVisualStyleBackColor = False
        '
        'LabelControl12
        '
        Me.LabelControl12.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl12.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl12.Appearance.Options.UseFont = True
        Me.LabelControl12.Appearance.Options.UseForeColor = True
        Me.LabelControl12.Location = New System.Drawing.Point(373, 182)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl12.TabIndex = 148
        Me.LabelControl12.Text = "Tecla"
        '
        'GridLookUpEdit4
        '
        Me.GridLookUpEdit4.Location = New System.Drawing.Point(254, 181)
        Me.GridLookUpEdit4.Name = "GridLookUpEdit4"
        Me.GridLookUpEdit4.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit4.Properties.PopupView = Me.GridView8
        Me.GridLookUpEdit4.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit4.TabIndex = 147
        '
        'GridView8
        '
        Me.GridView8.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView8.Name = "GridView8"
        Me.GridView8.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView8.OptionsView.ShowGroupPanel = False
        '
        'LabelControl13
        '
        Me.LabelControl13.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl13.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl13.Appearance.Options.UseFont = True
        Me.LabelControl13.Appearance.Options.UseForeColor = True
        Me.LabelControl13.Location = New System.Drawing.Point(254, 158)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl13.TabIndex = 146
        Me.LabelControl13.Text = "Função"
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.Transparent
        Me.Button13.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button13.FlatAppearance.BorderSize = 2
        Me.Button13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button13.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button13.Location = New System.Drawing.Point(412, 123)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(31, 33)
        Me.Button13.TabIndex = 141
        Me.Button13.UseVisualStyleBackColor = False
        '
        'LabelControl22
        '
        Me.LabelControl22.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl22.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl22.Appearance.Options.UseFont = True
        Me.LabelControl22.Appearance.Options.UseForeColor = True
        Me.LabelControl22.Location = New System.Drawing.Point(373, 133)
        Me.LabelControl22.Name = "LabelControl22"
        Me.LabelControl22.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl22.TabIndex = 144
        Me.LabelControl22.Text = "Tecla"
        '
        'GridLookUpEdit9
        '
        Me.GridLookUpEdit9.Location = New System.Drawing.Point(254, 132)
        Me.GridLookUpEdit9.Name = "GridLookUpEdit9"
        Me.GridLookUpEdit9.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit9.Properties.PopupView = Me.GridView9
        Me.GridLookUpEdit9.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit9.TabIndex = 143
        '
        'GridView9
        '
        Me.GridView9.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView9.Name = "GridView9"
        Me.GridView9.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView9.OptionsView.ShowGroupPanel = False
        '
        'LabelControl23
        '
        Me.LabelControl23.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl23.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl23.Appearance.Options.UseFont = True
        Me.LabelControl23.Appearance.Options.UseForeColor = True
        Me.LabelControl23.Location = New System.Drawing.Point(254, 109)
        Me.LabelControl23.Name = "LabelControl23"
        Me.LabelControl23.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl23.TabIndex = 142
        Me.LabelControl23.Text = "Função"
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.Transparent
        Me.Button14.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button14.FlatAppearance.BorderSize = 2
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button14.Location = New System.Drawing.Point(412, 78)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(31, 33)
        Me.Button14.TabIndex = 137
        Me.Button14.UseVisualStyleBackColor = False
        '
        'LabelControl24
        '
        Me.LabelControl24.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl24.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl24.Appearance.Options.UseFont = True
        Me.LabelControl24.Appearance.Options.UseForeColor = True
        Me.LabelControl24.Location = New System.Drawing.Point(373, 84)
        Me.LabelControl24.Name = "LabelControl24"
        Me.LabelControl24.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl24.TabIndex = 140
        Me.LabelControl24.Text = "Tecla"
        '
        'GridLookUpEdit10
        '
        Me.GridLookUpEdit10.Location = New System.Drawing.Point(254, 83)
        Me.GridLookUpEdit10.Name = "GridLookUpEdit10"
        Me.GridLookUpEdit10.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit10.Properties.PopupView = Me.GridView10
        Me.GridLookUpEdit10.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit10.TabIndex = 139
        '
        'GridView10
        '
        Me.GridView10.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView10.Name = "GridView10"
        Me.GridView10.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView10.OptionsView.ShowGroupPanel = False
        '
        'LabelControl25
        '
        Me.LabelControl25.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl25.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl25.Appearance.Options.UseFont = True
        Me.LabelControl25.Appearance.Options.UseForeColor = True
        Me.LabelControl25.Location = New System.Drawing.Point(254, 61)
        Me.LabelControl25.Name = "LabelControl25"
        Me.LabelControl25.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl25.TabIndex = 138
        Me.LabelControl25.Text = "Função"
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button5.FlatAppearance.BorderSize = 2
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button5.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button5.Location = New System.Drawing.Point(169, 269)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(31, 33)
        Me.Button5.TabIndex = 133
        Me.Button5.UseVisualStyleBackColor = False
        '
        'LabelControl6
        '
        Me.LabelControl6.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl6.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl6.Appearance.Options.UseFont = True
        Me.LabelControl6.Appearance.Options.UseForeColor = True
        Me.LabelControl6.Location = New System.Drawing.Point(130, 279)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl6.TabIndex = 136
        Me.LabelControl6.Text = "Tecla"
        '
        'GridLookUpEdit1
        '
        Me.GridLookUpEdit1.Location = New System.Drawing.Point(11, 278)
        Me.GridLookUpEdit1.Name = "GridLookUpEdit1"
        Me.GridLookUpEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit1.Properties.PopupView = Me.GridView1
        Me.GridLookUpEdit1.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit1.TabIndex = 135
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'LabelControl7
        '
        Me.LabelControl7.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl7.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl7.Appearance.Options.UseFont = True
        Me.LabelControl7.Appearance.Options.UseForeColor = True
        Me.LabelControl7.Location = New System.Drawing.Point(11, 255)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl7.TabIndex = 134
        Me.LabelControl7.Text = "Função"
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Transparent
        Me.Button9.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button9.FlatAppearance.BorderSize = 2
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(169, 220)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(31, 33)
        Me.Button9.TabIndex = 129
        Me.Button9.UseVisualStyleBackColor = False
        '
        'LabelControl14
        '
        Me.LabelControl14.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl14.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl14.Appearance.Options.UseFont = True
        Me.LabelControl14.Appearance.Options.UseForeColor = True
        Me.LabelControl14.Location = New System.Drawing.Point(130, 230)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl14.TabIndex = 132
        Me.LabelControl14.Text = "Tecla"
        '
        'GridLookUpEdit5
        '
        Me.GridLookUpEdit5.Location = New System.Drawing.Point(11, 229)
        Me.GridLookUpEdit5.Name = "GridLookUpEdit5"
        Me.GridLookUpEdit5.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit5.Properties.PopupView = Me.GridView4
        Me.GridLookUpEdit5.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit5.TabIndex = 131
        '
        'GridView4
        '
        Me.GridView4.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView4.Name = "GridView4"
        Me.GridView4.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView4.OptionsView.ShowGroupPanel = False
        '
        'LabelControl15
        '
        Me.LabelControl15.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl15.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl15.Appearance.Options.UseFont = True
        Me.LabelControl15.Appearance.Options.UseForeColor = True
        Me.LabelControl15.Location = New System.Drawing.Point(11, 206)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl15.TabIndex = 130
        Me.LabelControl15.Text = "Função"
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Transparent
        Me.Button10.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button10.FlatAppearance.BorderSize = 2
        Me.Button10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button10.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button10.Location = New System.Drawing.Point(169, 171)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(31, 33)
        Me.Button10.TabIndex = 125
        Me.Button10.UseVisualStyleBackColor = False
        '
        'LabelControl16
        '
        Me.LabelControl16.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl16.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl16.Appearance.Options.UseFont = True
        Me.LabelControl16.Appearance.Options.UseForeColor = True
        Me.LabelControl16.Location = New System.Drawing.Point(130, 181)
        Me.LabelControl16.Name = "LabelControl16"
        Me.LabelControl16.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl16.TabIndex = 128
        Me.LabelControl16.Text = "Tecla"
        '
        'GridLookUpEdit6
        '
        Me.GridLookUpEdit6.Location = New System.Drawing.Point(11, 180)
        Me.GridLookUpEdit6.Name = "GridLookUpEdit6"
        Me.GridLookUpEdit6.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit6.Properties.PopupView = Me.GridView5
        Me.GridLookUpEdit6.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit6.TabIndex = 127
        '
        'GridView5
        '
        Me.GridView5.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView5.Name = "GridView5"
        Me.GridView5.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView5.OptionsView.ShowGroupPanel = False
        '
        'LabelControl17
        '
        Me.LabelControl17.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl17.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl17.Appearance.Options.UseFont = True
        Me.LabelControl17.Appearance.Options.UseForeColor = True
        Me.LabelControl17.Location = New System.Drawing.Point(11, 157)
        Me.LabelControl17.Name = "LabelControl17"
        Me.LabelControl17.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl17.TabIndex = 126
        Me.LabelControl17.Text = "Função"
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Transparent
        Me.Button11.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button11.FlatAppearance.BorderSize = 2
        Me.Button11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button11.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button11.Location = New System.Drawing.Point(169, 122)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(31, 33)
        Me.Button11.TabIndex = 121
        Me.Button11.UseVisualStyleBackColor = False
        '
        'LabelControl18
        '
        Me.LabelControl18.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl18.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl18.Appearance.Options.UseFont = True
        Me.LabelControl18.Appearance.Options.UseForeColor = True
        Me.LabelControl18.Location = New System.Drawing.Point(130, 132)
        Me.LabelControl18.Name = "LabelControl18"
        Me.LabelControl18.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl18.TabIndex = 124
        Me.LabelControl18.Text = "Tecla"
        '
        'GridLookUpEdit7
        '
        Me.GridLookUpEdit7.Location = New System.Drawing.Point(11, 131)
        Me.GridLookUpEdit7.Name = "GridLookUpEdit7"
        Me.GridLookUpEdit7.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit7.Properties.PopupView = Me.GridView6
        Me.GridLookUpEdit7.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit7.TabIndex = 123
        '
        'GridView6
        '
        Me.GridView6.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView6.Name = "GridView6"
        Me.GridView6.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView6.OptionsView.ShowGroupPanel = False
        '
        'LabelControl19
        '
        Me.LabelControl19.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl19.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl19.Appearance.Options.UseFont = True
        Me.LabelControl19.Appearance.Options.UseForeColor = True
        Me.LabelControl19.Location = New System.Drawing.Point(11, 108)
        Me.LabelControl19.Name = "LabelControl19"
        Me.LabelControl19.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl19.TabIndex = 122
        Me.LabelControl19.Text = "Função"
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.Transparent
        Me.Button12.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button12.FlatAppearance.BorderSize = 2
        Me.Button12.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button12.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Button12.Location = New System.Drawing.Point(169, 77)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(31, 33)
        Me.Button12.TabIndex = 117
        Me.Button12.UseVisualStyleBackColor = False
        '
        'LabelControl20
        '
        Me.LabelControl20.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl20.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl20.Appearance.Options.UseFont = True
        Me.LabelControl20.Appearance.Options.UseForeColor = True
        Me.LabelControl20.Location = New System.Drawing.Point(130, 83)
        Me.LabelControl20.Name = "LabelControl20"
        Me.LabelControl20.Size = New System.Drawing.Size(32, 17)
        Me.LabelControl20.TabIndex = 120
        Me.LabelControl20.Text = "Tecla"
        '
        'GridLookUpEdit8
        '
        Me.GridLookUpEdit8.Location = New System.Drawing.Point(11, 82)
        Me.GridLookUpEdit8.Name = "GridLookUpEdit8"
        Me.GridLookUpEdit8.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.GridLookUpEdit8.Properties.PopupView = Me.GridView7
        Me.GridLookUpEdit8.Size = New System.Drawing.Size(113, 20)
        Me.GridLookUpEdit8.TabIndex = 119
        '
        'GridView7
        '
        Me.GridView7.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView7.Name = "GridView7"
        Me.GridView7.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView7.OptionsView.ShowGroupPanel = False
        '
        'LabelControl21
        '
        Me.LabelControl21.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.LabelControl21.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl21.Appearance.Options.UseFont = True
        Me.LabelControl21.Appearance.Options.UseForeColor = True
        Me.LabelControl21.Location = New System.Drawing.Point(11, 61)
        Me.LabelControl21.Name = "LabelControl21"
        Me.LabelControl21.Size = New System.Drawing.Size(44, 17)
        Me.LabelControl21.TabIndex = 118
        Me.LabelControl21.Text = "Função"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Appearance.Options.UseForeColor = True
        Me.LabelControl5.Location = New System.Drawing.Point(11, 37)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(124, 17)
        Me.LabelControl5.TabIndex = 101
        Me.LabelControl5.Text = "Atalhos de Teclado"
        '
        'lblAtalhos
        '
        Me.lblAtalhos.AutoSize = True
        Me.lblAtalhos.BackColor = System.Drawing.Color.Transparent
        Me.lblAtalhos.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAtalhos.ForeColor = System.Drawing.Color.Black
        Me.lblAtalhos.Location = New System.Drawing.Point(6, 9)
        Me.lblAtalhos.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAtalhos.Name = "lblAtalhos"
        Me.lblAtalhos.Size = New System.Drawing.Size(88, 25)
        Me.lblAtalhos.TabIndex = 99
        Me.lblAtalhos.Text = "Atalhos"
        '
        'btnClose3
        '
        Me.btnClose3.BackColor = System.Drawing.Color.Transparent
        Me.btnClose3.BackgroundImage = CType(resources.GetObject("btnClose3.BackgroundImage"), System.Drawing.Image)
        Me.btnClose3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClose3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose3.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose3.FlatAppearance.BorderSize = 0
        Me.btnClose3.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnClose3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose3.ForeColor = System.Drawing.Color.Transparent
        Me.btnClose3.Location = New System.Drawing.Point(456, 9)
        Me.btnClose3.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose3.Name = "btnClose3"
        Me.btnClose3.Padding = New System.Windows.Forms.Padding(11)
        Me.btnClose3.Size = New System.Drawing.Size(20, 20)
        Me.btnClose3.TabIndex = 98
        Me.btnClose3.UseVisualStyleBackColor = False
        '
        'tabGeral
        '
        Me.tabGeral.Controls.Add(Me.lblGeral)
        Me.tabGeral.Controls.Add(Me.btnClose1)
        Me.tabGeral.Name = "tabGeral"
        Me.tabGeral.Size = New System.Drawing.Size(488, 608)
        Me.tabGeral.Text = "Geral"
        '
        'lblGeral
        '
        Me.lblGeral.AutoSize = True
        Me.lblGeral.BackColor = System.Drawing.Color.Transparent
        Me.lblGeral.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeral.ForeColor = System.Drawing.Color.Black
        Me.lblGeral.Location = New System.Drawing.Point(6, 9)
        Me.lblGeral.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblGeral.Name = "lblGeral"
        Me.lblGeral.Size = New System.Drawing.Size(69, 25)
        Me.lblGeral.TabIndex = 95
        Me.lblGeral.Text = "Geral"
        '
        'tabAparencia
        '
        Me.tabAparencia.Controls.Add(Me.LabelControl3)
        Me.tabAparencia.Controls.Add(Me.lblTokyo)
        Me.tabAparencia.Controls.Add(Me.Button3)
        Me.tabAparencia.Controls.Add(Me.lblGrasshopper)
        Me.tabAparencia.Controls.Add(Me.Button4)
        Me.tabAparencia.Controls.Add(Me.lblFireball)
        Me.tabAparencia.Controls.Add(Me.Button2)
        Me.tabAparencia.Controls.Add(Me.lblLolipop)
        Me.tabAparencia.Controls.Add(Me.LabelControl2)
        Me.tabAparencia.Controls.Add(Me.Button1)
        Me.tabAparencia.Controls.Add(Me.LabelControl1)
        Me.tabAparencia.Controls.Add(Me.lblAparencia)
        Me.tabAparencia.Controls.Add(Me.btnClose2)
        Me.tabAparencia.Name = "tabAparencia"
        Me.tabAparencia.Size = New System.Drawing.Size(488, 601)
        Me.tabAparencia.Text = "Aparência"
        '
        'LabelControl3
        '
        Me.LabelControl3.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Bold)
        Me.LabelControl3.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.LabelControl3.Appearance.Options.UseFont = True
        Me.LabelControl3.Appearance.Options.UseForeColor = True
        Me.LabelControl3.Location = New System.Drawing.Point(11, 141)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(95, 16)
        Me.LabelControl3.TabIndex = 119
        Me.LabelControl3.Text = "Recomendado"
        '
        'lblTokyo
        '
        Me.lblTokyo.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.lblTokyo.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblTokyo.Appearance.Options.UseFont = True
        Me.lblTokyo.Appearance.Options.UseForeColor = True
        Me.lblTokyo.Location = New System.Drawing.Point(253, 233)
        Me.lblTokyo.Name = "lblTokyo"
        Me.lblTokyo.Size = New System.Drawing.Size(33, 17)
        Me.lblTokyo.TabIndex = 118
        Me.lblTokyo.Text = "Tokyo"
        '
        'Button3
        '
        Me.Button3.BackgroundImage = CType(resources.GetObject("Button3.BackgroundImage"), System.Drawing.Image)
        Me.Button3.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.ForeColor = System.Drawing.Color.Transparent
        Me.Button3.Location = New System.Drawing.Point(253, 179)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 52)
        Me.Button3.TabIndex = 117
        Me.Button3.UseVisualStyleBackColor = True
        '
        'lblGrasshopper
        '
        Me.lblGrasshopper.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.lblGrasshopper.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblGrasshopper.Appearance.Options.UseFont = True
        Me.lblGrasshopper.Appearance.Options.UseForeColor = True
        Me.lblGrasshopper.Location = New System.Drawing.Point(132, 233)
        Me.lblGrasshopper.Name = "lblGrasshopper"
        Me.lblGrasshopper.Size = New System.Drawing.Size(76, 17)
        Me.lblGrasshopper.TabIndex = 116
        Me.lblGrasshopper.Text = "Grasshopper"
        '
        'Button4
        '
        Me.Button4.BackgroundImage = CType(resources.GetObject("Button4.BackgroundImage"), System.Drawing.Image)
        Me.Button4.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button4.ForeColor = System.Drawing.Color.Transparent
        Me.Button4.Location = New System.Drawing.Point(132, 179)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(100, 52)
        Me.Button4.TabIndex = 115
        Me.Button4.UseVisualStyleBackColor = True
        '
        'lblFireball
        '
        Me.lblFireball.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.lblFireball.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblFireball.Appearance.Options.UseFont = True
        Me.lblFireball.Appearance.Options.UseForeColor = True
        Me.lblFireball.Location = New System.Drawing.Point(11, 233)
        Me.lblFireball.Name = "lblFireball"
        Me.lblFireball.Size = New System.Drawing.Size(43, 17)
        Me.lblFireball.TabIndex = 114
        Me.lblFireball.Text = "Fireball"
        '
        'Button2
        '
        Me.Button2.BackgroundImage = CType(resources.GetObject("Button2.BackgroundImage"), System.Drawing.Image)
        Me.Button2.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.ForeColor = System.Drawing.Color.Transparent
        Me.Button2.Location = New System.Drawing.Point(11, 179)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 52)
        Me.Button2.TabIndex = 113
        Me.Button2.UseVisualStyleBackColor = True
        '
        'lblLolipop
        '
        Me.lblLolipop.Appearance.Font = New System.Drawing.Font("Century Gothic", 8.75!)
        Me.lblLolipop.Appearance.ForeColor = System.Drawing.Color.Gray
        Me.lblLolipop.Appearance.Options.UseFont = True
        Me.lblLolipop.Appearance.Options.UseForeColor = True
        Me.lblLolipop.Location = New System.Drawing.Point(11, 124)
        Me.lblLolipop.Name = "lblLolipop"
        Me.lblLolipop.Size = New System.Drawing.Size(79, 17)
        Me.lblLolipop.TabIndex = 112
        Me.lblLolipop.Text = "Neon Lolipop"
        '
        'LabelControl2
        '
        Me.LabelControl2.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl2.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl2.Appearance.Options.UseFont = True
        Me.LabelControl2.Appearance.Options.UseForeColor = True
        Me.LabelControl2.Location = New System.Drawing.Point(11, 286)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(36, 17)
        Me.LabelControl2.TabIndex = 111
        Me.LabelControl2.Text = "Fonte"
        '
        'Button1
        '
        Me.Button1.BackgroundImage = CType(resources.GetObject("Button1.BackgroundImage"), System.Drawing.Image)
        Me.Button1.FlatAppearance.BorderColor = System.Drawing.Color.Gray
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ForeColor = System.Drawing.Color.Transparent
        Me.Button1.Location = New System.Drawing.Point(11, 70)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 52)
        Me.Button1.TabIndex = 99
        Me.Button1.UseVisualStyleBackColor = True
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl1.Appearance.ForeColor = System.Drawing.Color.Black
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Appearance.Options.UseForeColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(11, 47)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(35, 17)
        Me.LabelControl1.TabIndex = 98
        Me.LabelControl1.Text = "Tema"
        '
        'lblAparencia
        '
        Me.lblAparencia.AutoSize = True
        Me.lblAparencia.BackColor = System.Drawing.Color.Transparent
        Me.lblAparencia.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAparencia.ForeColor = System.Drawing.Color.Black
        Me.lblAparencia.Location = New System.Drawing.Point(6, 9)
        Me.lblAparencia.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblAparencia.Name = "lblAparencia"
        Me.lblAparencia.Size = New System.Drawing.Size(121, 25)
        Me.lblAparencia.TabIndex = 97
        Me.lblAparencia.Text = "Aparência"
        '
        'btnClose2
        '
        Me.btnClose2.BackColor = System.Drawing.Color.Transparent
        Me.btnClose2.BackgroundImage = CType(resources.GetObject("btnClose2.BackgroundImage"), System.Drawing.Image)
        Me.btnClose2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClose2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose2.FlatAppearance.BorderSize = 0
        Me.btnClose2.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnClose2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose2.ForeColor = System.Drawing.Color.Transparent
        Me.btnClose2.Location = New System.Drawing.Point(456, 9)
        Me.btnClose2.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose2.Name = "btnClose2"
        Me.btnClose2.Padding = New System.Windows.Forms.Padding(11)
        Me.btnClose2.Size = New System.Drawing.Size(20, 20)
        Me.btnClose2.TabIndex = 96
        Me.btnClose2.UseVisualStyleBackColor = False
        '
        'tabVisualizacao
        '
        Me.tabVisualizacao.Controls.Add(Me.Label2)
        Me.tabVisualizacao.Controls.Add(Me.btnClose4)
        Me.tabVisualizacao.Name = "tabVisualizacao"
        Me.tabVisualizacao.Size = New System.Drawing.Size(488, 601)
        Me.tabVisualizacao.Text = "Visualização"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(6, 9)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(142, 25)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "Visualização"
        '
        'btnClose4
        '
        Me.btnClose4.BackColor = System.Drawing.Color.Transparent
        Me.btnClose4.BackgroundImage = CType(resources.GetObject("btnClose4.BackgroundImage"), System.Drawing.Image)
        Me.btnClose4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnClose4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnClose4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose4.FlatAppearance.BorderSize = 0
        Me.btnClose4.FlatAppearance.MouseOverBackColor = System.Drawing.Color.Transparent
        Me.btnClose4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose4.ForeColor = System.Drawing.Color.Transparent
        Me.btnClose4.Location = New System.Drawing.Point(456, 9)
        Me.btnClose4.Margin = New System.Windows.Forms.Padding(2)
        Me.btnClose4.Name = "btnClose4"
        Me.btnClose4.Padding = New System.Windows.Forms.Padding(11)
        Me.btnClose4.Size = New System.Drawing.Size(20, 20)
        Me.btnClose4.TabIndex = 100
        Me.btnClose4.UseVisualStyleBackColor = False
        '
        'FormPreferencias
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(700, 600)
        Me.Controls.Add(Me.tabPreferencias)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Name = "FormPreferencias"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preferências"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.tabPreferencias, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPreferencias.ResumeLayout(False)
        Me.tabAtalhos.ResumeLayout(False)
        Me.tabAtalhos.PerformLayout()
        CType(Me.GridLookUpEdit11.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit12.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit4.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit9.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit10.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit5.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit6.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit7.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridLookUpEdit8.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabGeral.ResumeLayout(False)
        Me.tabGeral.PerformLayout()
        Me.tabAparencia.ResumeLayout(False)
        Me.tabAparencia.PerformLayout()
        Me.tabVisualizacao.ResumeLayout(False)
        Me.tabVisualizacao.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnClose1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnVisualizacao As System.Windows.Forms.Button
    Friend WithEvents btnAtalhos As System.Windows.Forms.Button
    Friend WithEvents btnAparencia As System.Windows.Forms.Button
    Friend WithEvents btnGeral As System.Windows.Forms.Button
    Friend WithEvents tabPreferencias As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents tabAtalhos As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabGeral As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents tabVisualizacao As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents lblGeral As System.Windows.Forms.Label
    Friend WithEvents lblAtalhos As System.Windows.Forms.Label
    Friend WithEvents btnClose3 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose4 As System.Windows.Forms.Button
    Friend WithEvents tabAparencia As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTokyo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button3 As Button
    Friend WithEvents lblGrasshopper As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button4 As Button
    Friend WithEvents lblFireball As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button2 As Button
    Friend WithEvents lblLolipop As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button1 As Button
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblAparencia As Label
    Friend WithEvents btnClose2 As Button
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button15 As Button
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit11 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView11 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl26 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button16 As Button
    Friend WithEvents LabelControl27 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit12 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView12 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl28 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button6 As Button
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit2 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button7 As Button
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit3 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button8 As Button
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit4 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView8 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button13 As Button
    Friend WithEvents LabelControl22 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit9 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView9 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl23 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button14 As Button
    Friend WithEvents LabelControl24 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit10 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView10 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl25 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button5 As Button
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit1 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button9 As Button
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit5 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button10 As Button
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit6 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView5 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl17 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button11 As Button
    Friend WithEvents LabelControl18 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit7 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView6 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl19 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button12 As Button
    Friend WithEvents LabelControl20 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GridLookUpEdit8 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView7 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LabelControl21 As DevExpress.XtraEditors.LabelControl
End Class

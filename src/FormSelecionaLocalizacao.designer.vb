<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelecionaLocalizacao
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSelecionaLocalizacao))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.pnlArmazem = New System.Windows.Forms.Panel()
        Me.flpArmazem = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblArmazem = New System.Windows.Forms.Label()
        Me.pnlEstante = New System.Windows.Forms.Panel()
        Me.flpEstante = New System.Windows.Forms.FlowLayoutPanel()
        Me.lblEstante = New System.Windows.Forms.Label()
        Me.pnlPosicao = New System.Windows.Forms.Panel()
        Me.lblPosicao = New System.Windows.Forms.Label()
        Me.flpPosicao = New System.Windows.Forms.FlowLayoutPanel()
        Me.pnlNivel = New System.Windows.Forms.Panel()
        Me.lblNivel = New System.Windows.Forms.Label()
        Me.flpNivel = New System.Windows.Forms.FlowLayoutPanel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip()
        Me.lblTitulo = New DevExpress.XtraEditors.LabelControl()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.lblOF = New System.Windows.Forms.Label()
        Me.glueOrdens = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevOrdens = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.txtLocalizacao = New System.Windows.Forms.TextBox()
        Me.lblLocalizacao = New System.Windows.Forms.Label()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlArmazem.SuspendLayout()
        Me.pnlEstante.SuspendLayout()
        Me.pnlPosicao.SuspendLayout()
        Me.pnlNivel.SuspendLayout()
        CType(Me.glueOrdens.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevOrdens, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 4
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.89641!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 24.00398!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.pnlArmazem, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlEstante, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlPosicao, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.pnlNivel, 3, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 51)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 425.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1004, 425)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'pnlArmazem
        '
        Me.pnlArmazem.Controls.Add(Me.flpArmazem)
        Me.pnlArmazem.Controls.Add(Me.lblArmazem)
        Me.pnlArmazem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlArmazem.Location = New System.Drawing.Point(0, 0)
        Me.pnlArmazem.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlArmazem.Name = "pnlArmazem"
        Me.pnlArmazem.Size = New System.Drawing.Size(251, 425)
        Me.pnlArmazem.TabIndex = 0
        '
        'flpArmazem
        '
        Me.flpArmazem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpArmazem.AutoScroll = True
        Me.flpArmazem.Location = New System.Drawing.Point(15, 28)
        Me.flpArmazem.Name = "flpArmazem"
        Me.flpArmazem.Size = New System.Drawing.Size(224, 394)
        Me.flpArmazem.TabIndex = 1
        '
        'lblArmazem
        '
        Me.lblArmazem.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArmazem.Location = New System.Drawing.Point(12, 9)
        Me.lblArmazem.Name = "lblArmazem"
        Me.lblArmazem.Size = New System.Drawing.Size(139, 16)
        Me.lblArmazem.TabIndex = 0
        Me.lblArmazem.Text = "Armazém:"
        '
        'pnlEstante
        '
        Me.pnlEstante.Controls.Add(Me.flpEstante)
        Me.pnlEstante.Controls.Add(Me.lblEstante)
        Me.pnlEstante.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlEstante.Location = New System.Drawing.Point(251, 0)
        Me.pnlEstante.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlEstante.Name = "pnlEstante"
        Me.pnlEstante.Size = New System.Drawing.Size(260, 425)
        Me.pnlEstante.TabIndex = 1
        '
        'flpEstante
        '
        Me.flpEstante.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpEstante.AutoScroll = True
        Me.flpEstante.Location = New System.Drawing.Point(15, 27)
        Me.flpEstante.Name = "flpEstante"
        Me.flpEstante.Size = New System.Drawing.Size(233, 394)
        Me.flpEstante.TabIndex = 3
        '
        'lblEstante
        '
        Me.lblEstante.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEstante.Location = New System.Drawing.Point(12, 8)
        Me.lblEstante.Name = "lblEstante"
        Me.lblEstante.Size = New System.Drawing.Size(139, 18)
        Me.lblEstante.TabIndex = 2
        Me.lblEstante.Text = "Estante:"
        '
        'pnlPosicao
        '
        Me.pnlPosicao.Controls.Add(Me.lblPosicao)
        Me.pnlPosicao.Controls.Add(Me.flpPosicao)
        Me.pnlPosicao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlPosicao.Location = New System.Drawing.Point(511, 0)
        Me.pnlPosicao.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlPosicao.Name = "pnlPosicao"
        Me.pnlPosicao.Size = New System.Drawing.Size(241, 425)
        Me.pnlPosicao.TabIndex = 2
        '
        'lblPosicao
        '
        Me.lblPosicao.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPosicao.Location = New System.Drawing.Point(12, 8)
        Me.lblPosicao.Name = "lblPosicao"
        Me.lblPosicao.Size = New System.Drawing.Size(139, 18)
        Me.lblPosicao.TabIndex = 4
        Me.lblPosicao.Text = "Posição:"
        '
        'flpPosicao
        '
        Me.flpPosicao.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpPosicao.AutoScroll = True
        Me.flpPosicao.Location = New System.Drawing.Point(15, 29)
        Me.flpPosicao.Name = "flpPosicao"
        Me.flpPosicao.Size = New System.Drawing.Size(214, 392)
        Me.flpPosicao.TabIndex = 5
        '
        'pnlNivel
        '
        Me.pnlNivel.Controls.Add(Me.lblNivel)
        Me.pnlNivel.Controls.Add(Me.flpNivel)
        Me.pnlNivel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlNivel.Location = New System.Drawing.Point(752, 0)
        Me.pnlNivel.Margin = New System.Windows.Forms.Padding(0)
        Me.pnlNivel.Name = "pnlNivel"
        Me.pnlNivel.Size = New System.Drawing.Size(252, 425)
        Me.pnlNivel.TabIndex = 3
        '
        'lblNivel
        '
        Me.lblNivel.BackColor = System.Drawing.Color.Transparent
        Me.lblNivel.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNivel.Location = New System.Drawing.Point(12, 4)
        Me.lblNivel.Name = "lblNivel"
        Me.lblNivel.Size = New System.Drawing.Size(139, 18)
        Me.lblNivel.TabIndex = 6
        Me.lblNivel.Text = "Nivel:"
        '
        'flpNivel
        '
        Me.flpNivel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.flpNivel.AutoScroll = True
        Me.flpNivel.Location = New System.Drawing.Point(15, 25)
        Me.flpNivel.Name = "flpNivel"
        Me.flpNivel.Size = New System.Drawing.Size(225, 394)
        Me.flpNivel.TabIndex = 7
        '
        'lblTitulo
        '
        Me.lblTitulo.Appearance.Font = New System.Drawing.Font("Century Gothic", 16.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitulo.Appearance.Options.UseFont = True
        Me.lblTitulo.Appearance.Options.UseForeColor = True
        Me.lblTitulo.Location = New System.Drawing.Point(12, 12)
        Me.lblTitulo.Margin = New System.Windows.Forms.Padding(4)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(262, 25)
        Me.lblTitulo.TabIndex = 101
        Me.lblTitulo.Text = "Localização de Armazém"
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
        Me.Button2.Location = New System.Drawing.Point(975, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(15)
        Me.Button2.Size = New System.Drawing.Size(17, 17)
        Me.Button2.TabIndex = 102
        Me.Button2.UseVisualStyleBackColor = False
        '
        'lblOF
        '
        Me.lblOF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblOF.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOF.Location = New System.Drawing.Point(12, 493)
        Me.lblOF.Name = "lblOF"
        Me.lblOF.Size = New System.Drawing.Size(239, 23)
        Me.lblOF.TabIndex = 105
        Me.lblOF.Text = "Ordem de Fabrico/Montagem"
        Me.lblOF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueOrdens
        '
        Me.glueOrdens.Location = New System.Drawing.Point(15, 516)
        Me.glueOrdens.Name = "glueOrdens"
        Me.glueOrdens.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.glueOrdens.Properties.Appearance.Options.UseFont = True
        Me.glueOrdens.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueOrdens.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueOrdens.Properties.NullText = "Selecione um documento..."
        Me.glueOrdens.Properties.PopupView = Me.gluevOrdens
        Me.glueOrdens.Properties.ShowFooter = False
        Me.glueOrdens.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.glueOrdens.Size = New System.Drawing.Size(224, 24)
        Me.glueOrdens.TabIndex = 104
        '
        'gluevOrdens
        '
        Me.gluevOrdens.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevOrdens.Name = "gluevOrdens"
        Me.gluevOrdens.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevOrdens.OptionsView.ShowGroupPanel = False
        Me.gluevOrdens.OptionsView.ShowIndicator = False
        '
        'txtLocalizacao
        '
        Me.txtLocalizacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtLocalizacao.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLocalizacao.Location = New System.Drawing.Point(266, 516)
        Me.txtLocalizacao.Name = "txtLocalizacao"
        Me.txtLocalizacao.Size = New System.Drawing.Size(233, 23)
        Me.txtLocalizacao.TabIndex = 3
        '
        'lblLocalizacao
        '
        Me.lblLocalizacao.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblLocalizacao.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocalizacao.Location = New System.Drawing.Point(263, 493)
        Me.lblLocalizacao.Name = "lblLocalizacao"
        Me.lblLocalizacao.Size = New System.Drawing.Size(164, 23)
        Me.lblLocalizacao.TabIndex = 0
        Me.lblLocalizacao.Text = "Localização:"
        Me.lblLocalizacao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(885, 497)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(107, 43)
        Me.btnCancelar.TabIndex = 107
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.ImageOptions.Image = CType(resources.GetObject("btnConfirmar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfirmar.Location = New System.Drawing.Point(767, 497)
        Me.btnConfirmar.LookAndFeel.SkinName = "The Bezier"
        Me.btnConfirmar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(107, 43)
        Me.btnConfirmar.TabIndex = 106
        Me.btnConfirmar.Text = "Confirmar"
        '
        'FormSelecionaLocalizacao
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1004, 561)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.txtLocalizacao)
        Me.Controls.Add(Me.lblOF)
        Me.Controls.Add(Me.lblLocalizacao)
        Me.Controls.Add(Me.glueOrdens)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Name = "FormSelecionaLocalizacao"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Localização de Armazém"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlArmazem.ResumeLayout(False)
        Me.pnlEstante.ResumeLayout(False)
        Me.pnlPosicao.ResumeLayout(False)
        Me.pnlNivel.ResumeLayout(False)
        CType(Me.glueOrdens.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevOrdens, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents pnlArmazem As Panel
    Friend WithEvents lblArmazem As Label
    Friend WithEvents pnlEstante As Panel
    Friend WithEvents pnlPosicao As Panel
    Friend WithEvents pnlNivel As Panel
    Friend WithEvents flpArmazem As FlowLayoutPanel
    Friend WithEvents flpEstante As FlowLayoutPanel
    Friend WithEvents lblEstante As Label
    Friend WithEvents lblPosicao As Label
    Friend WithEvents flpPosicao As FlowLayoutPanel
    Friend WithEvents lblNivel As Label
    Friend WithEvents flpNivel As FlowLayoutPanel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents lblTitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button2 As Button
    Friend WithEvents lblOF As Label
    Friend WithEvents glueOrdens As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevOrdens As DevExpress.XtraGrid.Views.Grid.GridView
    Public WithEvents txtLocalizacao As TextBox
    Friend WithEvents lblLocalizacao As Label
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPlanearDatas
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPlanearDatas))
        Me.lblData = New System.Windows.Forms.Label()
        Me.lblQtd = New System.Windows.Forms.Label()
        Me.dtpDataEntrega = New System.Windows.Forms.DateTimePicker()
        Me.txtQtdPlaneada = New System.Windows.Forms.TextBox()
        Me.lblQtdAtribuir = New System.Windows.Forms.Label()
        Me.txtQtdPendente = New System.Windows.Forms.TextBox()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblData
        '
        Me.lblData.Location = New System.Drawing.Point(13, 122)
        Me.lblData.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblData.Name = "lblData"
        Me.lblData.Size = New System.Drawing.Size(168, 17)
        Me.lblData.TabIndex = 0
        Me.lblData.Text = "Data Entrega:"
        '
        'lblQtd
        '
        Me.lblQtd.Location = New System.Drawing.Point(13, 172)
        Me.lblQtd.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblQtd.Name = "lblQtd"
        Me.lblQtd.Size = New System.Drawing.Size(168, 21)
        Me.lblQtd.TabIndex = 1
        Me.lblQtd.Text = "Quantidade:"
        '
        'dtpDataEntrega
        '
        Me.dtpDataEntrega.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDataEntrega.Location = New System.Drawing.Point(13, 143)
        Me.dtpDataEntrega.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpDataEntrega.Name = "dtpDataEntrega"
        Me.dtpDataEntrega.Size = New System.Drawing.Size(217, 23)
        Me.dtpDataEntrega.TabIndex = 2
        '
        'txtQtdPlaneada
        '
        Me.txtQtdPlaneada.Location = New System.Drawing.Point(13, 195)
        Me.txtQtdPlaneada.Margin = New System.Windows.Forms.Padding(4)
        Me.txtQtdPlaneada.Name = "txtQtdPlaneada"
        Me.txtQtdPlaneada.Size = New System.Drawing.Size(218, 23)
        Me.txtQtdPlaneada.TabIndex = 3
        Me.txtQtdPlaneada.Text = "0,00000000"
        Me.txtQtdPlaneada.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblQtdAtribuir
        '
        Me.lblQtdAtribuir.Location = New System.Drawing.Point(13, 73)
        Me.lblQtdAtribuir.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblQtdAtribuir.Name = "lblQtdAtribuir"
        Me.lblQtdAtribuir.Size = New System.Drawing.Size(168, 17)
        Me.lblQtdAtribuir.TabIndex = 6
        Me.lblQtdAtribuir.Text = "Qtd Por Atribuir:"
        '
        'txtQtdPendente
        '
        Me.txtQtdPendente.Enabled = False
        Me.txtQtdPendente.Location = New System.Drawing.Point(13, 94)
        Me.txtQtdPendente.Margin = New System.Windows.Forms.Padding(4)
        Me.txtQtdPendente.Name = "txtQtdPendente"
        Me.txtQtdPendente.Size = New System.Drawing.Size(217, 23)
        Me.txtQtdPendente.TabIndex = 7
        Me.txtQtdPendente.Text = "0,00000000"
        Me.txtQtdPendente.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(125, 255)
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
        Me.btnConfirmar.Location = New System.Drawing.Point(12, 255)
        Me.btnConfirmar.LookAndFeel.SkinName = "The Bezier"
        Me.btnConfirmar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(107, 43)
        Me.btnConfirmar.TabIndex = 101
        Me.btnConfirmar.Text = "Confirmar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 25)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Planear Datas"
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
        Me.Button2.Location = New System.Drawing.Point(215, 12)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(15)
        Me.Button2.Size = New System.Drawing.Size(17, 17)
        Me.Button2.TabIndex = 104
        Me.Button2.UseVisualStyleBackColor = False
        '
        'FormPlanearDatas
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(244, 310)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.txtQtdPendente)
        Me.Controls.Add(Me.lblQtdAtribuir)
        Me.Controls.Add(Me.txtQtdPlaneada)
        Me.Controls.Add(Me.dtpDataEntrega)
        Me.Controls.Add(Me.lblQtd)
        Me.Controls.Add(Me.lblData)
        Me.Font = New System.Drawing.Font("Century Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "FormPlanearDatas"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Planear Datas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblData As System.Windows.Forms.Label
    Friend WithEvents lblQtd As System.Windows.Forms.Label
    Friend WithEvents dtpDataEntrega As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtQtdPlaneada As System.Windows.Forms.TextBox
    Friend WithEvents lblQtdAtribuir As System.Windows.Forms.Label
    Friend WithEvents txtQtdPendente As System.Windows.Forms.TextBox
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Button2 As Button
End Class

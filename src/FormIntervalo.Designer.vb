<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormIntervalo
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormIntervalo))
        Me.tlpMaisMenosEtiqFim = New System.Windows.Forms.TableLayoutPanel()
        Me.btnMaisEtiqFim = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMenosEtiqFim = New DevExpress.XtraEditors.SimpleButton()
        Me.tlpMaisMenosEtiqInicio = New System.Windows.Forms.TableLayoutPanel()
        Me.btnMaisEtiqInicio = New DevExpress.XtraEditors.SimpleButton()
        Me.btnMenosEtiqInicio = New DevExpress.XtraEditors.SimpleButton()
        Me.lblA = New DevExpress.XtraEditors.LabelControl()
        Me.txtFim = New DevExpress.XtraEditors.CalcEdit()
        Me.txtInicio = New DevExpress.XtraEditors.CalcEdit()
        Me.lblTitulo = New DevExpress.XtraEditors.LabelControl()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.tlpMaisMenosEtiqFim.SuspendLayout()
        Me.tlpMaisMenosEtiqInicio.SuspendLayout()
        CType(Me.txtFim.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInicio.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tlpMaisMenosEtiqFim
        '
        Me.tlpMaisMenosEtiqFim.ColumnCount = 2
        Me.tlpMaisMenosEtiqFim.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqFim.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqFim.Controls.Add(Me.btnMaisEtiqFim, 1, 0)
        Me.tlpMaisMenosEtiqFim.Controls.Add(Me.btnMenosEtiqFim, 0, 0)
        Me.tlpMaisMenosEtiqFim.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlpMaisMenosEtiqFim.Location = New System.Drawing.Point(224, 90)
        Me.tlpMaisMenosEtiqFim.Name = "tlpMaisMenosEtiqFim"
        Me.tlpMaisMenosEtiqFim.RowCount = 1
        Me.tlpMaisMenosEtiqFim.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqFim.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 41.0!))
        Me.tlpMaisMenosEtiqFim.Size = New System.Drawing.Size(166, 41)
        Me.tlpMaisMenosEtiqFim.TabIndex = 4
        '
        'btnMaisEtiqFim
        '
        Me.btnMaisEtiqFim.Appearance.Font = New System.Drawing.Font("Century Gothic", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaisEtiqFim.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnMaisEtiqFim.Appearance.Options.UseFont = True
        Me.btnMaisEtiqFim.Appearance.Options.UseForeColor = True
        Me.btnMaisEtiqFim.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMaisEtiqFim.Location = New System.Drawing.Point(85, 2)
        Me.btnMaisEtiqFim.LookAndFeel.SkinName = "The Bezier"
        Me.btnMaisEtiqFim.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMaisEtiqFim.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMaisEtiqFim.Name = "btnMaisEtiqFim"
        Me.btnMaisEtiqFim.Size = New System.Drawing.Size(79, 37)
        Me.btnMaisEtiqFim.TabIndex = 102
        Me.btnMaisEtiqFim.Text = "+"
        '
        'btnMenosEtiqFim
        '
        Me.btnMenosEtiqFim.Appearance.Font = New System.Drawing.Font("Century Gothic", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenosEtiqFim.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnMenosEtiqFim.Appearance.Options.UseFont = True
        Me.btnMenosEtiqFim.Appearance.Options.UseForeColor = True
        Me.btnMenosEtiqFim.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenosEtiqFim.Location = New System.Drawing.Point(2, 2)
        Me.btnMenosEtiqFim.LookAndFeel.SkinName = "The Bezier"
        Me.btnMenosEtiqFim.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMenosEtiqFim.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMenosEtiqFim.Name = "btnMenosEtiqFim"
        Me.btnMenosEtiqFim.Size = New System.Drawing.Size(79, 37)
        Me.btnMenosEtiqFim.TabIndex = 101
        Me.btnMenosEtiqFim.Text = "-"
        '
        'tlpMaisMenosEtiqInicio
        '
        Me.tlpMaisMenosEtiqInicio.ColumnCount = 2
        Me.tlpMaisMenosEtiqInicio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqInicio.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqInicio.Controls.Add(Me.btnMaisEtiqInicio, 1, 0)
        Me.tlpMaisMenosEtiqInicio.Controls.Add(Me.btnMenosEtiqInicio, 0, 0)
        Me.tlpMaisMenosEtiqInicio.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tlpMaisMenosEtiqInicio.Location = New System.Drawing.Point(8, 90)
        Me.tlpMaisMenosEtiqInicio.Name = "tlpMaisMenosEtiqInicio"
        Me.tlpMaisMenosEtiqInicio.RowCount = 1
        Me.tlpMaisMenosEtiqInicio.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpMaisMenosEtiqInicio.Size = New System.Drawing.Size(165, 40)
        Me.tlpMaisMenosEtiqInicio.TabIndex = 3
        '
        'btnMaisEtiqInicio
        '
        Me.btnMaisEtiqInicio.Appearance.Font = New System.Drawing.Font("Century Gothic", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMaisEtiqInicio.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnMaisEtiqInicio.Appearance.Options.UseFont = True
        Me.btnMaisEtiqInicio.Appearance.Options.UseForeColor = True
        Me.btnMaisEtiqInicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMaisEtiqInicio.Location = New System.Drawing.Point(84, 2)
        Me.btnMaisEtiqInicio.LookAndFeel.SkinName = "The Bezier"
        Me.btnMaisEtiqInicio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMaisEtiqInicio.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMaisEtiqInicio.Name = "btnMaisEtiqInicio"
        Me.btnMaisEtiqInicio.Size = New System.Drawing.Size(79, 36)
        Me.btnMaisEtiqInicio.TabIndex = 103
        Me.btnMaisEtiqInicio.Text = "+"
        '
        'btnMenosEtiqInicio
        '
        Me.btnMenosEtiqInicio.Appearance.Font = New System.Drawing.Font("Century Gothic", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMenosEtiqInicio.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnMenosEtiqInicio.Appearance.Options.UseFont = True
        Me.btnMenosEtiqInicio.Appearance.Options.UseForeColor = True
        Me.btnMenosEtiqInicio.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnMenosEtiqInicio.Location = New System.Drawing.Point(2, 2)
        Me.btnMenosEtiqInicio.LookAndFeel.SkinName = "The Bezier"
        Me.btnMenosEtiqInicio.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnMenosEtiqInicio.Margin = New System.Windows.Forms.Padding(2)
        Me.btnMenosEtiqInicio.Name = "btnMenosEtiqInicio"
        Me.btnMenosEtiqInicio.Size = New System.Drawing.Size(78, 36)
        Me.btnMenosEtiqInicio.TabIndex = 102
        Me.btnMenosEtiqInicio.Text = "-"
        '
        'lblA
        '
        Me.lblA.Appearance.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblA.Appearance.Options.UseFont = True
        Me.lblA.Location = New System.Drawing.Point(194, 65)
        Me.lblA.Margin = New System.Windows.Forms.Padding(9, 3, 9, 3)
        Me.lblA.Name = "lblA"
        Me.lblA.Size = New System.Drawing.Size(13, 22)
        Me.lblA.TabIndex = 2
        Me.lblA.Text = "a"
        '
        'txtFim
        '
        Me.txtFim.EditValue = New Decimal(New Integer() {24, 0, 0, 0})
        Me.txtFim.Location = New System.Drawing.Point(226, 63)
        Me.txtFim.Name = "txtFim"
        Me.txtFim.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFim.Properties.Appearance.Options.UseFont = True
        Me.txtFim.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtFim.Properties.AppearanceDropDown.Options.UseFont = True
        SerializableAppearanceObject1.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject1.Options.UseFont = True
        SerializableAppearanceObject2.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject2.Options.UseFont = True
        SerializableAppearanceObject3.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject3.Options.UseFont = True
        SerializableAppearanceObject4.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject4.Options.UseFont = True
        Me.txtFim.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", 46, True, True, False, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.txtFim.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtFim.Properties.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.txtFim.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtFim.Properties.Mask.EditMask = "N00"
        Me.txtFim.Properties.Precision = 0
        Me.txtFim.Size = New System.Drawing.Size(161, 28)
        Me.txtFim.TabIndex = 1
        '
        'txtInicio
        '
        Me.txtInicio.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtInicio.Location = New System.Drawing.Point(10, 63)
        Me.txtInicio.Name = "txtInicio"
        Me.txtInicio.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInicio.Properties.Appearance.Options.UseFont = True
        Me.txtInicio.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!)
        Me.txtInicio.Properties.AppearanceDropDown.Options.UseFont = True
        SerializableAppearanceObject5.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject5.Options.UseFont = True
        SerializableAppearanceObject6.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject6.Options.UseFont = True
        SerializableAppearanceObject7.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject7.Options.UseFont = True
        SerializableAppearanceObject8.Font = New System.Drawing.Font("Microsoft Sans Serif", 24.0!)
        SerializableAppearanceObject8.Options.UseFont = True
        Me.txtInicio.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo, "", 46, True, True, False, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.txtInicio.Properties.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Buffered
        Me.txtInicio.Properties.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.txtInicio.Properties.LookAndFeel.UseDefaultLookAndFeel = False
        Me.txtInicio.Properties.Mask.EditMask = "N00"
        Me.txtInicio.Properties.Precision = 0
        Me.txtInicio.Size = New System.Drawing.Size(160, 28)
        Me.txtInicio.TabIndex = 0
        '
        'lblTitulo
        '
        Me.lblTitulo.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitulo.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitulo.Appearance.Options.UseFont = True
        Me.lblTitulo.Appearance.Options.UseForeColor = True
        Me.lblTitulo.Location = New System.Drawing.Point(12, 12)
        Me.lblTitulo.Name = "lblTitulo"
        Me.lblTitulo.Size = New System.Drawing.Size(79, 25)
        Me.lblTitulo.TabIndex = 5
        Me.lblTitulo.Text = "[TITULO]"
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
        Me.Button2.Location = New System.Drawing.Point(373, 12)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(11)
        Me.Button2.Size = New System.Drawing.Size(13, 13)
        Me.Button2.TabIndex = 97
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(279, 162)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(107, 33)
        Me.btnCancelar.TabIndex = 100
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnOK
        '
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.ImageOptions.Image = CType(resources.GetObject("btnOK.ImageOptions.Image"), System.Drawing.Image)
        Me.btnOK.Location = New System.Drawing.Point(166, 162)
        Me.btnOK.LookAndFeel.SkinName = "The Bezier"
        Me.btnOK.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnOK.Margin = New System.Windows.Forms.Padding(2)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(109, 33)
        Me.btnOK.TabIndex = 99
        Me.btnOK.Text = "Confirmar"
        '
        'FormIntervalo
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 204)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblTitulo)
        Me.Controls.Add(Me.tlpMaisMenosEtiqFim)
        Me.Controls.Add(Me.tlpMaisMenosEtiqInicio)
        Me.Controls.Add(Me.txtInicio)
        Me.Controls.Add(Me.lblA)
        Me.Controls.Add(Me.txtFim)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Name = "FormIntervalo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.tlpMaisMenosEtiqFim.ResumeLayout(False)
        Me.tlpMaisMenosEtiqInicio.ResumeLayout(False)
        CType(Me.txtFim.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInicio.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tlpMaisMenosEtiqFim As TableLayoutPanel
    Friend WithEvents tlpMaisMenosEtiqInicio As TableLayoutPanel
    Friend WithEvents lblA As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtFim As DevExpress.XtraEditors.CalcEdit
    Friend WithEvents txtInicio As DevExpress.XtraEditors.CalcEdit
    Friend WithEvents lblTitulo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button2 As Button
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMenosEtiqFim As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMaisEtiqFim As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMenosEtiqInicio As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnMaisEtiqInicio As DevExpress.XtraEditors.SimpleButton
End Class

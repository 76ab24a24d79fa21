<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormEstadosDocumentosDuplicar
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEstadosDocumentosDuplicar))
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.glueTiposDocumentos = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevTiposDocumento = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblCodigo = New DevExpress.XtraEditors.LabelControl()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.glueTiposDocumentos.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevTiposDocumento, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.BackColor = System.Drawing.Color.White
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Appearance.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTitle.Appearance.Options.UseBackColor = True
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Appearance.Options.UseImageAlign = True
        Me.lblTitle.Appearance.Options.UseTextOptions = True
        Me.lblTitle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblTitle.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.lblTitle.Location = New System.Drawing.Point(10, 5)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(439, 50)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Duplicação de Estados do Tipo Documento" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "([Tipo_Doc])"
        '
        'glueTiposDocumentos
        '
        Me.glueTiposDocumentos.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.glueTiposDocumentos.EditValue = ""
        Me.glueTiposDocumentos.Location = New System.Drawing.Point(193, 82)
        Me.glueTiposDocumentos.Name = "glueTiposDocumentos"
        Me.glueTiposDocumentos.Properties.AllowMouseWheel = False
        Me.glueTiposDocumentos.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.glueTiposDocumentos.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueTiposDocumentos.Properties.Appearance.Options.UseFont = True
        Me.glueTiposDocumentos.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueTiposDocumentos.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueTiposDocumentos.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.glueTiposDocumentos.Properties.NullText = ""
        Me.glueTiposDocumentos.Properties.NullValuePromptShowForEmptyValue = True
        Me.glueTiposDocumentos.Properties.PopupSizeable = False
        Me.glueTiposDocumentos.Properties.PopupView = Me.gluevTiposDocumento
        Me.glueTiposDocumentos.Properties.ShowFooter = False
        Me.glueTiposDocumentos.Size = New System.Drawing.Size(212, 24)
        Me.glueTiposDocumentos.TabIndex = 95
        '
        'gluevTiposDocumento
        '
        Me.gluevTiposDocumento.FocusRectStyle = CType(1, DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle)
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
        'lblCodigo
        '
        Me.lblCodigo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblCodigo.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCodigo.Appearance.Options.UseFont = True
        Me.lblCodigo.Appearance.Options.UseTextOptions = True
        Me.lblCodigo.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
        Me.lblCodigo.AutoSizeMode = CType(3, DevExpress.XtraEditors.LabelAutoSizeMode)
        Me.lblCodigo.Location = New System.Drawing.Point(93, 85)
        Me.lblCodigo.Name = "lblCodigo"
        Me.lblCodigo.Size = New System.Drawing.Size(94, 17)
        Me.lblCodigo.TabIndex = 4
        Me.lblCodigo.Text = "Novo Código:"
        '
        'bwDicionario
        '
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
        Me.Button2.Location = New System.Drawing.Point(484, 9)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(11)
        Me.Button2.Size = New System.Drawing.Size(13, 13)
        Me.Button2.TabIndex = 96
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnCancelar
        '
        Me.btnCancelar.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.ImageOptions.Image = CType(resources.GetObject("btnCancelar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancelar.Location = New System.Drawing.Point(394, 145)
        Me.btnCancelar.LookAndFeel.SkinName = "The Bezier"
        Me.btnCancelar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnCancelar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(103, 33)
        Me.btnCancelar.TabIndex = 98
        Me.btnCancelar.Text = "Cancelar"
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.ImageOptions.Image = CType(resources.GetObject("btnConfirmar.ImageOptions.Image"), System.Drawing.Image)
        Me.btnConfirmar.Location = New System.Drawing.Point(287, 145)
        Me.btnConfirmar.LookAndFeel.SkinName = "The Bezier"
        Me.btnConfirmar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.btnConfirmar.Margin = New System.Windows.Forms.Padding(2)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(103, 33)
        Me.btnConfirmar.TabIndex = 97
        Me.btnConfirmar.Text = "Confirmar"
        '
        'FormEstadosDocumentosDuplicar
        '
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 187)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.glueTiposDocumentos)
        Me.Controls.Add(Me.lblCodigo)
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Name = "FormEstadosDocumentosDuplicar"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicação de Estados do Tipo Documento"
        CType(Me.glueTiposDocumentos.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevTiposDocumento, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblCodigo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents glueTiposDocumentos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTiposDocumento As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents Button2 As Button
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEtiquetaEntrada
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEtiquetaEntrada))
        Me.LabelSolretorNomeLicença = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelSolretorQtd = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LabelSolretorLote = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LabelSolretorEncomenda = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.LabelSolretorRequezição = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LabelSolretorCodArtigo = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LabelSolretorArmazem = New System.Windows.Forms.Label()
        Me.LabelSolretorDataSSCC = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblNaoConforme = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelSolretorDataConf = New System.Windows.Forms.Label()
        Me.LabelSolretorDescritivo = New System.Windows.Forms.Label()
        Me.LabelSolretorEstadoSSCC = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.LabelSolretorCodBarSSCC = New System.Windows.Forms.Label()
        Me.BarcodeProfessional1 = New Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'LabelSolretorNomeLicença
        '
        Me.LabelSolretorNomeLicença.BackColor = System.Drawing.Color.Transparent
        Me.LabelSolretorNomeLicença.Font = New System.Drawing.Font("Arial", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorNomeLicença.Location = New System.Drawing.Point(6, 7)
        Me.LabelSolretorNomeLicença.Name = "LabelSolretorNomeLicença"
        Me.LabelSolretorNomeLicença.Size = New System.Drawing.Size(292, 36)
        Me.LabelSolretorNomeLicença.TabIndex = 0
        Me.LabelSolretorNomeLicença.Text = "Demonstrativo"
        Me.LabelSolretorNomeLicença.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(6, 62)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 15)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "QUANTIDADE:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorQtd
        '
        Me.LabelSolretorQtd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorQtd.BackColor = System.Drawing.Color.Transparent
        Me.LabelSolretorQtd.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorQtd.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LabelSolretorQtd.Location = New System.Drawing.Point(98, 55)
        Me.LabelSolretorQtd.Name = "LabelSolretorQtd"
        Me.LabelSolretorQtd.Size = New System.Drawing.Size(164, 28)
        Me.LabelSolretorQtd.TabIndex = 1
        Me.LabelSolretorQtd.Text = "10500,0078"
        Me.LabelSolretorQtd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(268, 11)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 15)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "LOTE:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorLote
        '
        Me.LabelSolretorLote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorLote.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorLote.Location = New System.Drawing.Point(315, 8)
        Me.LabelSolretorLote.Name = "LabelSolretorLote"
        Me.LabelSolretorLote.Size = New System.Drawing.Size(87, 20)
        Me.LabelSolretorLote.TabIndex = 1
        Me.LabelSolretorLote.Text = "L12345678"
        Me.LabelSolretorLote.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(206, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 16)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "ORD. PROD.:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LabelSolretorEncomenda
        '
        Me.LabelSolretorEncomenda.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorEncomenda.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorEncomenda.Location = New System.Drawing.Point(301, 8)
        Me.LabelSolretorEncomenda.Name = "LabelSolretorEncomenda"
        Me.LabelSolretorEncomenda.Size = New System.Drawing.Size(97, 16)
        Me.LabelSolretorEncomenda.TabIndex = 1
        Me.LabelSolretorEncomenda.Text = "21012563"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(5, 8)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 16)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "UTILIZADOR:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorRequezição
        '
        Me.LabelSolretorRequezição.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorRequezição.Location = New System.Drawing.Point(103, 8)
        Me.LabelSolretorRequezição.Name = "LabelSolretorRequezição"
        Me.LabelSolretorRequezição.Size = New System.Drawing.Size(79, 16)
        Me.LabelSolretorRequezição.TabIndex = 1
        Me.LabelSolretorRequezição.Text = "0000"
        Me.LabelSolretorRequezição.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(7, 11)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(86, 15)
        Me.Label15.TabIndex = 1
        Me.Label15.Text = "COD. ARTIGO:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorCodArtigo
        '
        Me.LabelSolretorCodArtigo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorCodArtigo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorCodArtigo.Location = New System.Drawing.Point(99, 9)
        Me.LabelSolretorCodArtigo.Name = "LabelSolretorCodArtigo"
        Me.LabelSolretorCodArtigo.Size = New System.Drawing.Size(163, 18)
        Me.LabelSolretorCodArtigo.TabIndex = 1
        Me.LabelSolretorCodArtigo.Text = "452365891"
        Me.LabelSolretorCodArtigo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LabelSolretorArmazem)
        Me.GroupBox1.Controls.Add(Me.LabelSolretorDataSSCC)
        Me.GroupBox1.Controls.Add(Me.LabelSolretorNomeLicença)
        Me.GroupBox1.Location = New System.Drawing.Point(2, -2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(407, 46)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'LabelSolretorArmazem
        '
        Me.LabelSolretorArmazem.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorArmazem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorArmazem.Location = New System.Drawing.Point(304, 9)
        Me.LabelSolretorArmazem.Name = "LabelSolretorArmazem"
        Me.LabelSolretorArmazem.Size = New System.Drawing.Size(94, 13)
        Me.LabelSolretorArmazem.TabIndex = 1
        Me.LabelSolretorArmazem.Text = "-Arm-"
        Me.LabelSolretorArmazem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorDataSSCC
        '
        Me.LabelSolretorDataSSCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorDataSSCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorDataSSCC.Location = New System.Drawing.Point(304, 28)
        Me.LabelSolretorDataSSCC.Name = "LabelSolretorDataSSCC"
        Me.LabelSolretorDataSSCC.Size = New System.Drawing.Size(94, 13)
        Me.LabelSolretorDataSSCC.TabIndex = 1
        Me.LabelSolretorDataSSCC.Text = "15-06-2007"
        Me.LabelSolretorDataSSCC.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.lblNaoConforme)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.LabelSolretorDataConf)
        Me.GroupBox2.Controls.Add(Me.LabelSolretorQtd)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.LabelSolretorDescritivo)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.LabelSolretorCodArtigo)
        Me.GroupBox2.Controls.Add(Me.LabelSolretorLote)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Location = New System.Drawing.Point(2, 153)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(407, 122)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'lblNaoConforme
        '
        Me.lblNaoConforme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNaoConforme.BackColor = System.Drawing.Color.Transparent
        Me.lblNaoConforme.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNaoConforme.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNaoConforme.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNaoConforme.Location = New System.Drawing.Point(268, 33)
        Me.lblNaoConforme.Name = "lblNaoConforme"
        Me.lblNaoConforme.Size = New System.Drawing.Size(139, 54)
        Me.lblNaoConforme.TabIndex = 4
        Me.lblNaoConforme.Text = "NÃO CONFORME"
        Me.lblNaoConforme.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNaoConforme.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(17, 36)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "DATA CONF:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelSolretorDataConf
        '
        Me.LabelSolretorDataConf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorDataConf.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorDataConf.Location = New System.Drawing.Point(99, 33)
        Me.LabelSolretorDataConf.Name = "LabelSolretorDataConf"
        Me.LabelSolretorDataConf.Size = New System.Drawing.Size(163, 20)
        Me.LabelSolretorDataConf.TabIndex = 3
        Me.LabelSolretorDataConf.Text = "2016-12-14"
        Me.LabelSolretorDataConf.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelSolretorDescritivo
        '
        Me.LabelSolretorDescritivo.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorDescritivo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorDescritivo.Location = New System.Drawing.Point(5, 87)
        Me.LabelSolretorDescritivo.Name = "LabelSolretorDescritivo"
        Me.LabelSolretorDescritivo.Size = New System.Drawing.Size(393, 32)
        Me.LabelSolretorDescritivo.TabIndex = 1
        Me.LabelSolretorDescritivo.Text = " "
        Me.LabelSolretorDescritivo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'LabelSolretorEstadoSSCC
        '
        Me.LabelSolretorEstadoSSCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorEstadoSSCC.BackColor = System.Drawing.Color.Transparent
        Me.LabelSolretorEstadoSSCC.Font = New System.Drawing.Font("Microsoft Sans Serif", 27.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorEstadoSSCC.Location = New System.Drawing.Point(8, 15)
        Me.LabelSolretorEstadoSSCC.Name = "LabelSolretorEstadoSSCC"
        Me.LabelSolretorEstadoSSCC.Size = New System.Drawing.Size(394, 38)
        Me.LabelSolretorEstadoSSCC.TabIndex = 3
        Me.LabelSolretorEstadoSSCC.Text = "ELIMINADO"
        Me.LabelSolretorEstadoSSCC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LabelSolretorEstadoSSCC.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.LabelSolretorEstadoSSCC)
        Me.GroupBox4.Controls.Add(Me.LabelSolretorCodBarSSCC)
        Me.GroupBox4.Controls.Add(Me.BarcodeProfessional1)
        Me.GroupBox4.Location = New System.Drawing.Point(2, 43)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(408, 80)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        '
        'LabelSolretorCodBarSSCC
        '
        Me.LabelSolretorCodBarSSCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelSolretorCodBarSSCC.BackColor = System.Drawing.Color.Transparent
        Me.LabelSolretorCodBarSSCC.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelSolretorCodBarSSCC.Location = New System.Drawing.Point(6, 60)
        Me.LabelSolretorCodBarSSCC.Name = "LabelSolretorCodBarSSCC"
        Me.LabelSolretorCodBarSSCC.Size = New System.Drawing.Size(396, 15)
        Me.LabelSolretorCodBarSSCC.TabIndex = 1
        Me.LabelSolretorCodBarSSCC.Text = " 0000"
        Me.LabelSolretorCodBarSSCC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BarcodeProfessional1
        '
        Me.BarcodeProfessional1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BarcodeProfessional1.AutoSize = False
        Me.BarcodeProfessional1.BackColor = System.Drawing.Color.White
        Me.BarcodeProfessional1.BarcodePadding = New Neodynamic.WinControls.BarcodeProfessional.Margin(0.0R, 0.0R, 0.0R, 0.0R)
        Me.BarcodeProfessional1.BarHeight = 0.7R
        Me.BarcodeProfessional1.BarRatio = 4.0R
        Me.BarcodeProfessional1.BarWidth = 0.010416666666676665R
        Me.BarcodeProfessional1.BarWidthAdjustment = 0.0R
        Me.BarcodeProfessional1.BorderStyle = System.Windows.Forms.Border3DStyle.Adjust
        Me.BarcodeProfessional1.BorderWidth = 0.0R
        Me.BarcodeProfessional1.Code = "00356015170007326516"
        Me.BarcodeProfessional1.DisplayCode = False
        Me.BarcodeProfessional1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarcodeProfessional1.GuardBarHeight = 0.25R
        Me.BarcodeProfessional1.EanUpcSupplementCode = "0"
        Me.BarcodeProfessional1.Location = New System.Drawing.Point(6, 11)
        Me.BarcodeProfessional1.Name = "BarcodeProfessional1"
        Me.BarcodeProfessional1.Pdf417AspectRatio = 0.0R
        Me.BarcodeProfessional1.PlanetHeightShortBar = 0.1R
        Me.BarcodeProfessional1.PlanetHeightTallBar = 0.2R
        Me.BarcodeProfessional1.PostnetHeightShortBar = 0.1R
        Me.BarcodeProfessional1.PostnetHeightTallBar = 0.2R
        Me.BarcodeProfessional1.QuietZoneWidth = 0.105R
        Me.BarcodeProfessional1.Size = New System.Drawing.Size(396, 46)
        Me.BarcodeProfessional1.Symbology = CType(85, Neodynamic.WinControls.BarcodeProfessional.Symbology)
        Me.BarcodeProfessional1.TabIndex = 2
        Me.BarcodeProfessional1.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BarcodeProfessional1.TextForeColor = System.Drawing.Color.Black
        Me.BarcodeProfessional1.TiffCompression = CType(1, Neodynamic.WinControls.BarcodeProfessional.TiffCompression)
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.LabelSolretorRequezição)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.LabelSolretorEncomenda)
        Me.GroupBox5.Location = New System.Drawing.Point(2, 123)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(407, 30)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'FormEtiquetaEntrada
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(412, 277)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "FormEtiquetaEntrada"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FormEtiqueta1"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelSolretorNomeLicença As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorQtd As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorLote As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorEncomenda As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorRequezição As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorCodArtigo As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSolretorDescritivo As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorDataSSCC As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents LabelSolretorCodBarSSCC As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorEstadoSSCC As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorArmazem As System.Windows.Forms.Label
    Friend WithEvents BarcodeProfessional1 As Neodynamic.WinControls.BarcodeProfessional.BarcodeProfessional
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LabelSolretorDataConf As System.Windows.Forms.Label
    Friend WithEvents lblNaoConforme As System.Windows.Forms.Label
End Class

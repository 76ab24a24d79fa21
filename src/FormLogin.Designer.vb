<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormLogin
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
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
    Friend WithEvents lblUser As Label
    Friend WithEvents lblPin As Label

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLogin))
        Me.lblUser = New System.Windows.Forms.Label()
        Me.lblPin = New System.Windows.Forms.Label()
        Me.txtUser = New DevExpress.XtraEditors.TextEdit()
        Me.txtPin = New DevExpress.XtraEditors.TextEdit()
        Me.btnConfirmar = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancelar = New DevExpress.XtraEditors.SimpleButton()
        Me.tlpTeclado = New System.Windows.Forms.TableLayoutPanel()
        Me.btn6 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn5 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn4 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn3 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn2 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn1 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn7 = New DevExpress.XtraEditors.SimpleButton()
        Me.btn8 = New DevExpress.XtraEditors.SimpleButton()
        Me.bnt9 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPrev = New DevExpress.XtraEditors.SimpleButton()
        Me.btn0 = New DevExpress.XtraEditors.SimpleButton()
        Me.btnNext = New DevExpress.XtraEditors.SimpleButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpTeclado.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUser
        '
        Me.lblUser.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.lblUser.Location = New System.Drawing.Point(10, 39)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(106, 23)
        Me.lblUser.TabIndex = 0
        Me.lblUser.Text = "Utilizador:"
        Me.lblUser.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPin
        '
        Me.lblPin.Font = New System.Drawing.Font("Century Gothic", 10.0!)
        Me.lblPin.Location = New System.Drawing.Point(160, 39)
        Me.lblPin.Name = "lblPin"
        Me.lblPin.Size = New System.Drawing.Size(109, 23)
        Me.lblPin.TabIndex = 2
        Me.lblPin.Text = "PIN:"
        Me.lblPin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUser
        '
        Me.txtUser.Location = New System.Drawing.Point(13, 59)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtUser.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 22.0!)
        Me.txtUser.Properties.Appearance.Options.UseBackColor = True
        Me.txtUser.Properties.Appearance.Options.UseFont = True
        Me.txtUser.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtUser.Size = New System.Drawing.Size(144, 42)
        Me.txtUser.TabIndex = 0
        '
        'txtPin
        '
        Me.txtPin.Location = New System.Drawing.Point(164, 59)
        Me.txtPin.Name = "txtPin"
        Me.txtPin.Properties.Appearance.BackColor = System.Drawing.Color.White
        Me.txtPin.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 22.0!)
        Me.txtPin.Properties.Appearance.Options.UseBackColor = True
        Me.txtPin.Properties.Appearance.Options.UseFont = True
        Me.txtPin.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.txtPin.Properties.UseSystemPasswordChar = True
        Me.txtPin.Size = New System.Drawing.Size(144, 42)
        Me.txtPin.TabIndex = 1
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnConfirmar.Appearance.Font = New System.Drawing.Font("Century Gothic", 13.0!)
        Me.btnConfirmar.Appearance.ForeColor = System.Drawing.Color.White
        Me.btnConfirmar.Appearance.Options.UseBackColor = True
        Me.btnConfirmar.Appearance.Options.UseFont = True
        Me.btnConfirmar.Appearance.Options.UseForeColor = True
        Me.btnConfirmar.Appearance.Options.UseTextOptions = True
        Me.btnConfirmar.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btnConfirmar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnConfirmar.Location = New System.Drawing.Point(313, 393)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(94, 89)
        Me.btnConfirmar.TabIndex = 8
        Me.btnConfirmar.Text = "Confirmar"
        '
        'btnCancelar
        '
        Me.btnCancelar.Appearance.BackColor = System.Drawing.Color.White
        Me.btnCancelar.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnCancelar.Appearance.Font = New System.Drawing.Font("Century Gothic", 13.0!)
        Me.btnCancelar.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnCancelar.Appearance.Options.UseBackColor = True
        Me.btnCancelar.Appearance.Options.UseBorderColor = True
        Me.btnCancelar.Appearance.Options.UseFont = True
        Me.btnCancelar.Appearance.Options.UseForeColor = True
        Me.btnCancelar.Appearance.Options.UseTextOptions = True
        Me.btnCancelar.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btnCancelar.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(313, 297)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(94, 89)
        Me.btnCancelar.TabIndex = 9
        Me.btnCancelar.Text = "Cancelar"
        '
        'tlpTeclado
        '
        Me.tlpTeclado.ColumnCount = 3
        Me.tlpTeclado.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.Controls.Add(Me.btn6, 2, 1)
        Me.tlpTeclado.Controls.Add(Me.btn5, 1, 1)
        Me.tlpTeclado.Controls.Add(Me.btn4, 0, 1)
        Me.tlpTeclado.Controls.Add(Me.btn3, 2, 0)
        Me.tlpTeclado.Controls.Add(Me.btn2, 1, 0)
        Me.tlpTeclado.Controls.Add(Me.btn1, 0, 0)
        Me.tlpTeclado.Controls.Add(Me.btn7, 0, 2)
        Me.tlpTeclado.Controls.Add(Me.btn8, 1, 2)
        Me.tlpTeclado.Controls.Add(Me.bnt9, 2, 2)
        Me.tlpTeclado.Controls.Add(Me.btnPrev, 0, 3)
        Me.tlpTeclado.Controls.Add(Me.btn0, 1, 3)
        Me.tlpTeclado.Controls.Add(Me.btnNext, 2, 3)
        Me.tlpTeclado.Location = New System.Drawing.Point(10, 103)
        Me.tlpTeclado.Name = "tlpTeclado"
        Me.tlpTeclado.RowCount = 4
        Me.tlpTeclado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.tlpTeclado.Size = New System.Drawing.Size(300, 382)
        Me.tlpTeclado.TabIndex = 12
        '
        'btn6
        '
        Me.btn6.Appearance.BackColor = System.Drawing.Color.White
        Me.btn6.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn6.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn6.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn6.Appearance.Options.UseBackColor = True
        Me.btn6.Appearance.Options.UseBorderColor = True
        Me.btn6.Appearance.Options.UseFont = True
        Me.btn6.Appearance.Options.UseForeColor = True
        Me.btn6.Appearance.Options.UseTextOptions = True
        Me.btn6.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn6.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn6.Location = New System.Drawing.Point(203, 98)
        Me.btn6.Name = "btn6"
        Me.btn6.Size = New System.Drawing.Size(94, 89)
        Me.btn6.TabIndex = 6
        Me.btn6.Text = "6"
        '
        'btn5
        '
        Me.btn5.Appearance.BackColor = System.Drawing.Color.White
        Me.btn5.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn5.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn5.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn5.Appearance.Options.UseBackColor = True
        Me.btn5.Appearance.Options.UseBorderColor = True
        Me.btn5.Appearance.Options.UseFont = True
        Me.btn5.Appearance.Options.UseForeColor = True
        Me.btn5.Appearance.Options.UseTextOptions = True
        Me.btn5.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn5.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn5.Location = New System.Drawing.Point(103, 98)
        Me.btn5.Name = "btn5"
        Me.btn5.Size = New System.Drawing.Size(94, 89)
        Me.btn5.TabIndex = 5
        Me.btn5.Text = "5"
        '
        'btn4
        '
        Me.btn4.Appearance.BackColor = System.Drawing.Color.White
        Me.btn4.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn4.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn4.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn4.Appearance.Options.UseBackColor = True
        Me.btn4.Appearance.Options.UseBorderColor = True
        Me.btn4.Appearance.Options.UseFont = True
        Me.btn4.Appearance.Options.UseForeColor = True
        Me.btn4.Appearance.Options.UseTextOptions = True
        Me.btn4.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn4.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn4.Location = New System.Drawing.Point(3, 98)
        Me.btn4.Name = "btn4"
        Me.btn4.Size = New System.Drawing.Size(94, 89)
        Me.btn4.TabIndex = 4
        Me.btn4.Text = "4"
        '
        'btn3
        '
        Me.btn3.Appearance.BackColor = System.Drawing.Color.White
        Me.btn3.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn3.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn3.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn3.Appearance.Options.UseBackColor = True
        Me.btn3.Appearance.Options.UseBorderColor = True
        Me.btn3.Appearance.Options.UseFont = True
        Me.btn3.Appearance.Options.UseForeColor = True
        Me.btn3.Appearance.Options.UseTextOptions = True
        Me.btn3.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn3.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn3.Location = New System.Drawing.Point(203, 3)
        Me.btn3.Name = "btn3"
        Me.btn3.Size = New System.Drawing.Size(94, 89)
        Me.btn3.TabIndex = 2
        Me.btn3.Text = "3"
        '
        'btn2
        '
        Me.btn2.Appearance.BackColor = System.Drawing.Color.White
        Me.btn2.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn2.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn2.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn2.Appearance.Options.UseBackColor = True
        Me.btn2.Appearance.Options.UseBorderColor = True
        Me.btn2.Appearance.Options.UseFont = True
        Me.btn2.Appearance.Options.UseForeColor = True
        Me.btn2.Appearance.Options.UseTextOptions = True
        Me.btn2.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn2.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn2.Location = New System.Drawing.Point(103, 3)
        Me.btn2.Name = "btn2"
        Me.btn2.Size = New System.Drawing.Size(94, 89)
        Me.btn2.TabIndex = 1
        Me.btn2.Text = "2"
        '
        'btn1
        '
        Me.btn1.Appearance.BackColor = System.Drawing.Color.White
        Me.btn1.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn1.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn1.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn1.Appearance.Options.UseBackColor = True
        Me.btn1.Appearance.Options.UseBorderColor = True
        Me.btn1.Appearance.Options.UseFont = True
        Me.btn1.Appearance.Options.UseForeColor = True
        Me.btn1.Appearance.Options.UseTextOptions = True
        Me.btn1.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn1.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn1.Location = New System.Drawing.Point(3, 3)
        Me.btn1.Name = "btn1"
        Me.btn1.Size = New System.Drawing.Size(94, 89)
        Me.btn1.TabIndex = 0
        Me.btn1.Text = "1"
        '
        'btn7
        '
        Me.btn7.Appearance.BackColor = System.Drawing.Color.White
        Me.btn7.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn7.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn7.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn7.Appearance.Options.UseBackColor = True
        Me.btn7.Appearance.Options.UseBorderColor = True
        Me.btn7.Appearance.Options.UseFont = True
        Me.btn7.Appearance.Options.UseForeColor = True
        Me.btn7.Appearance.Options.UseTextOptions = True
        Me.btn7.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn7.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn7.Location = New System.Drawing.Point(3, 193)
        Me.btn7.Name = "btn7"
        Me.btn7.Size = New System.Drawing.Size(94, 89)
        Me.btn7.TabIndex = 7
        Me.btn7.Text = "7"
        '
        'btn8
        '
        Me.btn8.Appearance.BackColor = System.Drawing.Color.White
        Me.btn8.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn8.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn8.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn8.Appearance.Options.UseBackColor = True
        Me.btn8.Appearance.Options.UseBorderColor = True
        Me.btn8.Appearance.Options.UseFont = True
        Me.btn8.Appearance.Options.UseForeColor = True
        Me.btn8.Appearance.Options.UseTextOptions = True
        Me.btn8.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn8.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn8.Location = New System.Drawing.Point(103, 193)
        Me.btn8.Name = "btn8"
        Me.btn8.Size = New System.Drawing.Size(94, 89)
        Me.btn8.TabIndex = 8
        Me.btn8.Text = "8"
        '
        'bnt9
        '
        Me.bnt9.Appearance.BackColor = System.Drawing.Color.White
        Me.bnt9.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.bnt9.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.bnt9.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.bnt9.Appearance.Options.UseBackColor = True
        Me.bnt9.Appearance.Options.UseBorderColor = True
        Me.bnt9.Appearance.Options.UseFont = True
        Me.bnt9.Appearance.Options.UseForeColor = True
        Me.bnt9.Appearance.Options.UseTextOptions = True
        Me.bnt9.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.bnt9.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.bnt9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.bnt9.Location = New System.Drawing.Point(203, 193)
        Me.bnt9.Name = "bnt9"
        Me.bnt9.Size = New System.Drawing.Size(94, 89)
        Me.bnt9.TabIndex = 9
        Me.bnt9.Text = "9"
        '
        'btnPrev
        '
        Me.btnPrev.Appearance.BackColor = System.Drawing.Color.White
        Me.btnPrev.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnPrev.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btnPrev.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnPrev.Appearance.Options.UseBackColor = True
        Me.btnPrev.Appearance.Options.UseBorderColor = True
        Me.btnPrev.Appearance.Options.UseFont = True
        Me.btnPrev.Appearance.Options.UseForeColor = True
        Me.btnPrev.Appearance.Options.UseTextOptions = True
        Me.btnPrev.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btnPrev.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnPrev.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnPrev.Location = New System.Drawing.Point(3, 288)
        Me.btnPrev.Name = "btnPrev"
        Me.btnPrev.Size = New System.Drawing.Size(94, 91)
        Me.btnPrev.TabIndex = 10
        Me.btnPrev.Text = "<"
        '
        'btn0
        '
        Me.btn0.Appearance.BackColor = System.Drawing.Color.White
        Me.btn0.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn0.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btn0.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btn0.Appearance.Options.UseBackColor = True
        Me.btn0.Appearance.Options.UseBorderColor = True
        Me.btn0.Appearance.Options.UseFont = True
        Me.btn0.Appearance.Options.UseForeColor = True
        Me.btn0.Appearance.Options.UseTextOptions = True
        Me.btn0.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btn0.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btn0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btn0.Location = New System.Drawing.Point(103, 288)
        Me.btn0.Name = "btn0"
        Me.btn0.Size = New System.Drawing.Size(94, 91)
        Me.btn0.TabIndex = 11
        Me.btn0.Text = "0"
        '
        'btnNext
        '
        Me.btnNext.Appearance.BackColor = System.Drawing.Color.White
        Me.btnNext.Appearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNext.Appearance.Font = New System.Drawing.Font("Century Gothic", 50.0!)
        Me.btnNext.Appearance.ForeColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.btnNext.Appearance.Options.UseBackColor = True
        Me.btnNext.Appearance.Options.UseBorderColor = True
        Me.btnNext.Appearance.Options.UseFont = True
        Me.btnNext.Appearance.Options.UseForeColor = True
        Me.btnNext.Appearance.Options.UseTextOptions = True
        Me.btnNext.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.btnNext.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.btnNext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnNext.Location = New System.Drawing.Point(203, 288)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(94, 91)
        Me.btnNext.TabIndex = 12
        Me.btnNext.Text = ">"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(190, 25)
        Me.Label1.TabIndex = 85
        Me.Label1.Text = "Início de Sessão -"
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
        Me.Button2.Location = New System.Drawing.Point(395, 12)
        Me.Button2.Margin = New System.Windows.Forms.Padding(2)
        Me.Button2.Name = "Button2"
        Me.Button2.Padding = New System.Windows.Forms.Padding(11)
        Me.Button2.Size = New System.Drawing.Size(13, 13)
        Me.Button2.TabIndex = 86
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(199, 12)
        Me.Label2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(111, 24)
        Me.Label2.TabIndex = 87
        Me.Label2.Text = "Produção"
        '
        'FormLogin
        '
        Me.AcceptButton = Me.btnConfirmar
        Me.ActiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(417, 493)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPin)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.tlpTeclado)
        Me.Controls.Add(Me.btnCancelar)
        Me.Controls.Add(Me.lblPin)
        Me.Controls.Add(Me.lblUser)
        Me.Cursor = System.Windows.Forms.Cursors.Hand
        Me.FormBorderEffect = DevExpress.XtraEditors.FormBorderEffect.Glow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.InactiveGlowColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(171, Byte), Integer), CType(CType(217, Byte), Integer))
        Me.LookAndFeel.SkinName = "Office 2016 Colorful"
        Me.LookAndFeel.TouchUIMode = DevExpress.Utils.DefaultBoolean.[False]
        Me.LookAndFeel.UseDefaultLookAndFeel = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormLogin"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Acesso à Produção"
        CType(Me.txtUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpTeclado.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtUser As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPin As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnConfirmar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancelar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents tlpTeclado As TableLayoutPanel
    Friend WithEvents btn6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents bnt9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrev As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btn0 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNext As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents Label2 As Label
End Class

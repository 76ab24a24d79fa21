Partial Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents bwDicionario As System.ComponentModel.BackgroundWorker
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridControl1 As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gbInfo As DevExpress.XtraEditors.GroupControl
    Friend WithEvents chkPermiteCriacaoOF As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDispPlanFabrico As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDefaultDepOFOM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkDefaultIndepOFOM As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents gbDisponibilidade As DevExpress.XtraEditors.GroupControl
    Friend WithEvents rgDisponibilidade As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents tlpControlos As TableLayoutPanel
    Friend WithEvents lblId As Label
    Friend WithEvents lblAbreviatura As Label
    Friend WithEvents lblEstadoRecTot As LinkLabel
    Friend WithEvents lblDescricao As Label
    Friend WithEvents txtId As TextBox
    Friend WithEvents txtDescricao As TextBox
    Friend WithEvents txtAbreviatura As TextBox
    Friend WithEvents lblEstadoRecParc As LinkLabel
    Friend WithEvents lblEstadoInicial As LinkLabel
    Friend WithEvents glueEstadoInicial As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoInicial As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoCancelado As LinkLabel
    Friend WithEvents glueEstadoCancelado As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoCancelado As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoFechado As LinkLabel
    Friend WithEvents glueEstadoFechado As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoFechado As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueEstadoRecParc As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoRecParc As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueEstadoRecTot As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoRecTot As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueEstadoInterrompido As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoInterrompido As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoProducaoInterrompida As LinkLabel
    Friend WithEvents glueEstadoEmProducao As DevExpress.XtraEditors.GridLookUpEdit

    'OBSERVAÇÃO: o procedimento a seguir é exigido pelo Windows Form Designer
    'Pode ser modificado usando o Windows Form Designer.  
    'Não o modifique usando o editor de códigos.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
        Me.scc = New DevExpress.XtraEditors.SplitContainerControl()
        Me.gbInfo = New DevExpress.XtraEditors.GroupControl()
        Me.tlpControlos = New System.Windows.Forms.TableLayoutPanel()
        Me.lblId = New System.Windows.Forms.Label()
        Me.txtId = New System.Windows.Forms.TextBox()
        Me.lblAbreviatura = New System.Windows.Forms.Label()
        Me.txtAbreviatura = New System.Windows.Forms.TextBox()
        Me.lblDescricao = New System.Windows.Forms.Label()
        Me.txtDescricao = New System.Windows.Forms.TextBox()
        Me.lblEntidade = New System.Windows.Forms.Label()
        Me.glueEntidade = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEntidade = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblDefault = New System.Windows.Forms.Label()
        Me.chkDefault = New DevExpress.XtraEditors.CheckEdit()
        Me.lblEstadoInicial = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoInicial = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoInicial = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoCancelado = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoCancelado = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoCancelado = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoFechado = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoFechado = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoFechado = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoRecParc = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoRecParc = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoRecParc = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoRecTot = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoRecTot = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoRecTot = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoExpParc = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoExpParc = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoExpParc = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoExpTot = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoExpTot = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoExpTot = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoPlaneado = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoPlaneado = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoPlaneado = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoEmProducao = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoEmProducao = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoEmProducao = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblEstadoProducaoInterrompida = New System.Windows.Forms.LinkLabel()
        Me.glueEstadoInterrompido = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.gluevEstadoInterrompido = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.gbDisponibilidade = New DevExpress.XtraEditors.GroupControl()
        Me.rgDisponibilidade = New DevExpress.XtraEditors.RadioGroup()
        Me.chkPermiteCriacaoOF = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDispPlanFabrico = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDefaultIndepOFOM = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDefaultDepOFOM = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPermiteGravarERPSemConferir = New DevExpress.XtraEditors.CheckEdit()
        Me.gbCasasDecimais = New DevExpress.XtraEditors.GroupControl()
        Me.lblCDValorLinha = New System.Windows.Forms.Label()
        Me.seCDValorLinha = New DevExpress.XtraEditors.SpinEdit()
        Me.lblCDValorTotal = New System.Windows.Forms.Label()
        Me.seCDValorTotal = New DevExpress.XtraEditors.SpinEdit()
        Me.lblCDQtd = New System.Windows.Forms.Label()
        Me.seCDQtd = New DevExpress.XtraEditors.SpinEdit()
        Me.lblCDPerc = New System.Windows.Forms.Label()
        Me.seCDPerc = New DevExpress.XtraEditors.SpinEdit()
        Me.sbNovalinha = New DevExpress.XtraEditors.SimpleButton()
        Me.sbGravar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbEliminar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbAtualizar = New DevExpress.XtraEditors.SimpleButton()
        Me.sbFechar = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControl1 = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.bwDicionario = New System.ComponentModel.BackgroundWorker()
        CType(Me.scc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scc.SuspendLayout()
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbInfo.SuspendLayout()
        CType(Me.glueEntidade.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEntidade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoInicial.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoCancelado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoCancelado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoFechado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoFechado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoRecParc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoRecParc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoRecTot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoRecTot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoExpParc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoExpParc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoExpTot.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoExpTot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoPlaneado.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoPlaneado, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoEmProducao.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoEmProducao, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.glueEstadoInterrompido.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gluevEstadoInterrompido, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbDisponibilidade, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDisponibilidade.SuspendLayout()
        CType(Me.rgDisponibilidade.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPermiteCriacaoOF.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDispPlanFabrico.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultIndepOFOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultDepOFOM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPermiteGravarERPSemConferir.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbCasasDecimais, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbCasasDecimais.SuspendLayout()
        CType(Me.seCDValorLinha.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seCDValorTotal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seCDQtd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.seCDPerc.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpControlos.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitle
        '
        Me.lblTitle.Appearance.Font = New System.Drawing.Font("Century Gothic", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Appearance.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Appearance.Options.UseFont = True
        Me.lblTitle.Appearance.Options.UseForeColor = True
        Me.lblTitle.Location = New System.Drawing.Point(12, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(330, 25)
        Me.lblTitle.TabIndex = 0
        Me.lblTitle.Text = "Gestão de Tipos de Documento"
        '
        'scc
        '
        Me.scc.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.scc.Location = New System.Drawing.Point(12, 46)
        Me.scc.Name = "scc"
        Me.scc.Panel1.Controls.Add(Me.gbInfo)
        Me.scc.Panel1.Controls.Add(Me.gbDisponibilidade)
        Me.scc.Panel1.Controls.Add(Me.gbCasasDecimais)
        Me.scc.Panel1.Controls.Add(Me.sbNovalinha)
        Me.scc.Panel1.Controls.Add(Me.sbGravar)
        Me.scc.Panel1.MinSize = 480
        Me.scc.Panel1.Text = "Panel1"
        Me.scc.Panel2.Controls.Add(Me.GridControl1)
        Me.scc.Panel2.Controls.Add(Me.sbEliminar)
        Me.scc.Panel2.Controls.Add(Me.sbAtualizar)
        Me.scc.Panel2.Controls.Add(Me.sbFechar)
        Me.scc.Panel2.Text = "Panel2"
        Me.scc.Size = New System.Drawing.Size(976, 702)
        Me.scc.SplitterPosition = 480
        Me.scc.TabIndex = 1
        '
        'gbInfo
        '
        Me.gbInfo.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbInfo.AppearanceCaption.Options.UseFont = True
        Me.gbInfo.Controls.Add(Me.tlpControlos)
        Me.gbInfo.Location = New System.Drawing.Point(0, 0)
        Me.gbInfo.Name = "gbInfo"
        Me.gbInfo.Size = New System.Drawing.Size(477, 440)
        Me.gbInfo.Text = "Informações do Tipo de Documento"
        '
        'tlpControlos
        '
        Me.tlpControlos.ColumnCount = 2
        Me.tlpControlos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 210.0!))
        Me.tlpControlos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpControlos.Controls.Add(Me.lblId, 0, 0)
        Me.tlpControlos.Controls.Add(Me.txtId, 1, 0)
        Me.tlpControlos.Controls.Add(Me.lblAbreviatura, 0, 1)
        Me.tlpControlos.Controls.Add(Me.txtAbreviatura, 1, 1)
        Me.tlpControlos.Controls.Add(Me.lblDescricao, 0, 2)
        Me.tlpControlos.Controls.Add(Me.txtDescricao, 1, 2)
        Me.tlpControlos.Controls.Add(Me.lblEntidade, 0, 3)
        Me.tlpControlos.Controls.Add(Me.glueEntidade, 1, 3)
        Me.tlpControlos.Controls.Add(Me.lblDefault, 0, 4)
        Me.tlpControlos.Controls.Add(Me.chkDefault, 1, 4)
        Me.tlpControlos.Controls.Add(Me.lblEstadoInicial, 0, 5)
        Me.tlpControlos.Controls.Add(Me.glueEstadoInicial, 1, 5)
        Me.tlpControlos.Controls.Add(Me.lblEstadoCancelado, 0, 6)
        Me.tlpControlos.Controls.Add(Me.glueEstadoCancelado, 1, 6)
        Me.tlpControlos.Controls.Add(Me.lblEstadoFechado, 0, 7)
        Me.tlpControlos.Controls.Add(Me.glueEstadoFechado, 1, 7)
        Me.tlpControlos.Controls.Add(Me.lblEstadoRecParc, 0, 8)
        Me.tlpControlos.Controls.Add(Me.glueEstadoRecParc, 1, 8)
        Me.tlpControlos.Controls.Add(Me.lblEstadoRecTot, 0, 9)
        Me.tlpControlos.Controls.Add(Me.glueEstadoRecTot, 1, 9)
        Me.tlpControlos.Controls.Add(Me.lblEstadoExpParc, 0, 10)
        Me.tlpControlos.Controls.Add(Me.glueEstadoExpParc, 1, 10)
        Me.tlpControlos.Controls.Add(Me.lblEstadoExpTot, 0, 11)
        Me.tlpControlos.Controls.Add(Me.glueEstadoExpTot, 1, 11)
        Me.tlpControlos.Controls.Add(Me.lblEstadoPlaneado, 0, 12)
        Me.tlpControlos.Controls.Add(Me.glueEstadoPlaneado, 1, 12)
        Me.tlpControlos.Controls.Add(Me.lblEstadoEmProducao, 0, 13)
        Me.tlpControlos.Controls.Add(Me.glueEstadoEmProducao, 1, 13)
        Me.tlpControlos.Controls.Add(Me.lblEstadoProducaoInterrompida, 0, 14)
        Me.tlpControlos.Controls.Add(Me.glueEstadoInterrompido, 1, 14)
        Me.tlpControlos.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tlpControlos.Name = "tlpControlos"
        Me.tlpControlos.RowCount = 15
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 27.0!))
        Me.tlpControlos.TabIndex = 0
        '
        'lblId
        '
        Me.lblId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblId.Name = "lblId"
        Me.lblId.TabIndex = 0
        Me.lblId.Text = "ID"
        Me.lblId.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtId
        '
        Me.txtId.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtId.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtId.Enabled = False
        Me.txtId.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtId.Name = "txtId"
        Me.txtId.TabIndex = 1
        '
        'lblAbreviatura
        '
        Me.lblAbreviatura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblAbreviatura.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblAbreviatura.Name = "lblAbreviatura"
        Me.lblAbreviatura.TabIndex = 2
        Me.lblAbreviatura.Text = "Abreviatura"
        Me.lblAbreviatura.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtAbreviatura
        '
        Me.txtAbreviatura.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAbreviatura.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtAbreviatura.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtAbreviatura.Name = "txtAbreviatura"
        Me.txtAbreviatura.TabIndex = 3
        '
        'lblDescricao
        '
        Me.lblDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDescricao.Name = "lblDescricao"
        Me.lblDescricao.TabIndex = 4
        Me.lblDescricao.Text = "Descrição"
        Me.lblDescricao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDescricao
        '
        Me.txtDescricao.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtDescricao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtDescricao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.txtDescricao.Name = "txtDescricao"
        Me.txtDescricao.TabIndex = 5
        '
        'lblEntidade
        '
        Me.lblEntidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEntidade.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEntidade.Name = "lblEntidade"
        Me.lblEntidade.TabIndex = 6
        Me.lblEntidade.Text = "Entidade"
        Me.lblEntidade.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEntidade
        '
        Me.glueEntidade.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEntidade.Name = "glueEntidade"
        Me.glueEntidade.Properties.ActionButtonIndex = 1
        Me.glueEntidade.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEntidade.Properties.Appearance.Options.UseFont = True
        Me.glueEntidade.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEntidade.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEntidade.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEntidade.Properties.NullText = ""
        Me.glueEntidade.Properties.PopupView = Me.gluevEntidade
        Me.glueEntidade.Properties.ShowFooter = False
        Me.glueEntidade.TabIndex = 7
        '
        'gluevEntidade
        '
        Me.gluevEntidade.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEntidade.Name = "gluevEntidade"
        Me.gluevEntidade.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEntidade.OptionsView.ShowAutoFilterRow = True
        Me.gluevEntidade.OptionsView.ShowGroupPanel = False
        '
        'lblDefault
        '
        Me.lblDefault.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDefault.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDefault.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.TabIndex = 8
        Me.lblDefault.Text = "Default"
        Me.lblDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkDefault
        '
        Me.chkDefault.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDefault.Name = "chkDefault"
        Me.chkDefault.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkDefault.Properties.Appearance.Options.UseFont = True
        Me.chkDefault.Properties.Caption = ""
        Me.chkDefault.TabIndex = 9
        '
        'lblEstadoInicial
        '
        Me.lblEstadoInicial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoInicial.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoInicial.Name = "lblEstadoInicial"
        Me.lblEstadoInicial.TabIndex = 10
        Me.lblEstadoInicial.Text = "Estado inicial"
        Me.lblEstadoInicial.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoInicial
        '
        Me.glueEstadoInicial.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoInicial.Name = "glueEstadoInicial"
        Me.glueEstadoInicial.Properties.ActionButtonIndex = 1
        Me.glueEstadoInicial.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoInicial.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoInicial.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoInicial.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoInicial.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoInicial.Properties.NullText = ""
        Me.glueEstadoInicial.Properties.PopupView = Me.gluevEstadoInicial
        Me.glueEstadoInicial.Properties.ShowFooter = False
        Me.glueEstadoInicial.TabIndex = 11
        '
        'gluevEstadoInicial
        '
        Me.gluevEstadoInicial.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoInicial.Name = "gluevEstadoInicial"
        Me.gluevEstadoInicial.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoInicial.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoInicial.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoCancelado
        '
        Me.lblEstadoCancelado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoCancelado.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoCancelado.Name = "lblEstadoCancelado"
        Me.lblEstadoCancelado.TabIndex = 12
        Me.lblEstadoCancelado.Text = "Estado cancelado"
        Me.lblEstadoCancelado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoCancelado
        '
        Me.glueEstadoCancelado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoCancelado.Name = "glueEstadoCancelado"
        Me.glueEstadoCancelado.Properties.ActionButtonIndex = 1
        Me.glueEstadoCancelado.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoCancelado.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoCancelado.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoCancelado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoCancelado.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoCancelado.Properties.NullText = ""
        Me.glueEstadoCancelado.Properties.PopupView = Me.gluevEstadoCancelado
        Me.glueEstadoCancelado.Properties.ShowFooter = False
        Me.glueEstadoCancelado.TabIndex = 13
        '
        'gluevEstadoCancelado
        '
        Me.gluevEstadoCancelado.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoCancelado.Name = "gluevEstadoCancelado"
        Me.gluevEstadoCancelado.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoCancelado.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoCancelado.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoFechado
        '
        Me.lblEstadoFechado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoFechado.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoFechado.Name = "lblEstadoFechado"
        Me.lblEstadoFechado.TabIndex = 14
        Me.lblEstadoFechado.Text = "Estado fechado"
        Me.lblEstadoFechado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoFechado
        '
        Me.glueEstadoFechado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoFechado.Name = "glueEstadoFechado"
        Me.glueEstadoFechado.Properties.ActionButtonIndex = 1
        Me.glueEstadoFechado.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoFechado.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoFechado.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoFechado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoFechado.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoFechado.Properties.NullText = ""
        Me.glueEstadoFechado.Properties.PopupView = Me.gluevEstadoFechado
        Me.glueEstadoFechado.Properties.ShowFooter = False
        Me.glueEstadoFechado.TabIndex = 15
        '
        'gluevEstadoFechado
        '
        Me.gluevEstadoFechado.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoFechado.Name = "gluevEstadoFechado"
        Me.gluevEstadoFechado.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoFechado.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoFechado.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoRecParc
        '
        Me.lblEstadoRecParc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoRecParc.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoRecParc.Name = "lblEstadoRecParc"
        Me.lblEstadoRecParc.TabIndex = 16
        Me.lblEstadoRecParc.Text = "Estado rececionado parcialmente"
        Me.lblEstadoRecParc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoRecParc
        '
        Me.glueEstadoRecParc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoRecParc.Name = "glueEstadoRecParc"
        Me.glueEstadoRecParc.Properties.ActionButtonIndex = 1
        Me.glueEstadoRecParc.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoRecParc.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoRecParc.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoRecParc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoRecParc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoRecParc.Properties.NullText = ""
        Me.glueEstadoRecParc.Properties.PopupView = Me.gluevEstadoRecParc
        Me.glueEstadoRecParc.Properties.ShowFooter = False
        Me.glueEstadoRecParc.TabIndex = 17
        '
        'gluevEstadoRecParc
        '
        Me.gluevEstadoRecParc.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoRecParc.Name = "gluevEstadoRecParc"
        Me.gluevEstadoRecParc.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoRecParc.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoRecParc.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoRecTot
        '
        Me.lblEstadoRecTot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoRecTot.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoRecTot.Name = "lblEstadoRecTot"
        Me.lblEstadoRecTot.TabIndex = 18
        Me.lblEstadoRecTot.Text = "Estado rececionado totalmente"
        Me.lblEstadoRecTot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoRecTot
        '
        Me.glueEstadoRecTot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoRecTot.Name = "glueEstadoRecTot"
        Me.glueEstadoRecTot.Properties.ActionButtonIndex = 1
        Me.glueEstadoRecTot.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoRecTot.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoRecTot.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoRecTot.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoRecTot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoRecTot.Properties.NullText = ""
        Me.glueEstadoRecTot.Properties.PopupView = Me.gluevEstadoRecTot
        Me.glueEstadoRecTot.Properties.ShowFooter = False
        Me.glueEstadoRecTot.TabIndex = 19
        '
        'gluevEstadoRecTot
        '
        Me.gluevEstadoRecTot.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoRecTot.Name = "gluevEstadoRecTot"
        Me.gluevEstadoRecTot.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoRecTot.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoRecTot.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoExpParc
        '
        Me.lblEstadoExpParc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoExpParc.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoExpParc.Name = "lblEstadoExpParc"
        Me.lblEstadoExpParc.TabIndex = 20
        Me.lblEstadoExpParc.Text = "Estado expedido parcialmente"
        Me.lblEstadoExpParc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoExpParc
        '
        Me.glueEstadoExpParc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoExpParc.Name = "glueEstadoExpParc"
        Me.glueEstadoExpParc.Properties.ActionButtonIndex = 1
        Me.glueEstadoExpParc.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoExpParc.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoExpParc.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoExpParc.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoExpParc.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoExpParc.Properties.NullText = ""
        Me.glueEstadoExpParc.Properties.PopupView = Me.gluevEstadoExpParc
        Me.glueEstadoExpParc.Properties.ShowFooter = False
        Me.glueEstadoExpParc.TabIndex = 21
        '
        'gluevEstadoExpParc
        '
        Me.gluevEstadoExpParc.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoExpParc.Name = "gluevEstadoExpParc"
        Me.gluevEstadoExpParc.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoExpParc.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoExpParc.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoExpTot
        '
        Me.lblEstadoExpTot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoExpTot.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoExpTot.Name = "lblEstadoExpTot"
        Me.lblEstadoExpTot.TabIndex = 22
        Me.lblEstadoExpTot.Text = "Estado expedido totalmente"
        Me.lblEstadoExpTot.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoExpTot
        '
        Me.glueEstadoExpTot.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoExpTot.Name = "glueEstadoExpTot"
        Me.glueEstadoExpTot.Properties.ActionButtonIndex = 1
        Me.glueEstadoExpTot.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoExpTot.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoExpTot.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoExpTot.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoExpTot.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoExpTot.Properties.NullText = ""
        Me.glueEstadoExpTot.Properties.PopupView = Me.gluevEstadoExpTot
        Me.glueEstadoExpTot.Properties.ShowFooter = False
        Me.glueEstadoExpTot.TabIndex = 23
        '
        'gluevEstadoExpTot
        '
        Me.gluevEstadoExpTot.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoExpTot.Name = "gluevEstadoExpTot"
        Me.gluevEstadoExpTot.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoExpTot.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoExpTot.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoPlaneado
        '
        Me.lblEstadoPlaneado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoPlaneado.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoPlaneado.Name = "lblEstadoPlaneado"
        Me.lblEstadoPlaneado.TabIndex = 24
        Me.lblEstadoPlaneado.Text = "Estado planeado"
        Me.lblEstadoPlaneado.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoPlaneado
        '
        Me.glueEstadoPlaneado.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoPlaneado.Name = "glueEstadoPlaneado"
        Me.glueEstadoPlaneado.Properties.ActionButtonIndex = 1
        Me.glueEstadoPlaneado.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoPlaneado.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoPlaneado.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoPlaneado.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoPlaneado.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoPlaneado.Properties.NullText = ""
        Me.glueEstadoPlaneado.Properties.PopupView = Me.gluevEstadoPlaneado
        Me.glueEstadoPlaneado.Properties.ShowFooter = False
        Me.glueEstadoPlaneado.TabIndex = 25
        '
        'gluevEstadoPlaneado
        '
        Me.gluevEstadoPlaneado.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoPlaneado.Name = "gluevEstadoPlaneado"
        Me.gluevEstadoPlaneado.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoPlaneado.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoPlaneado.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoEmProducao
        '
        Me.lblEstadoEmProducao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoEmProducao.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoEmProducao.Name = "lblEstadoEmProducao"
        Me.lblEstadoEmProducao.TabIndex = 26
        Me.lblEstadoEmProducao.Text = "Estado em produção"
        Me.lblEstadoEmProducao.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoEmProducao
        '
        Me.glueEstadoEmProducao.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoEmProducao.Name = "glueEstadoEmProducao"
        Me.glueEstadoEmProducao.Properties.ActionButtonIndex = 1
        Me.glueEstadoEmProducao.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoEmProducao.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoEmProducao.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoEmProducao.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoEmProducao.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoEmProducao.Properties.NullText = ""
        Me.glueEstadoEmProducao.Properties.PopupView = Me.gluevEstadoEmProducao
        Me.glueEstadoEmProducao.Properties.ShowFooter = False
        Me.glueEstadoEmProducao.TabIndex = 27
        '
        'gluevEstadoEmProducao
        '
        Me.gluevEstadoEmProducao.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoEmProducao.Name = "gluevEstadoEmProducao"
        Me.gluevEstadoEmProducao.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoEmProducao.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoEmProducao.OptionsView.ShowGroupPanel = False
        '
        'lblEstadoProducaoInterrompida
        '
        Me.lblEstadoProducaoInterrompida.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblEstadoProducaoInterrompida.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblEstadoProducaoInterrompida.Name = "lblEstadoProducaoInterrompida"
        Me.lblEstadoProducaoInterrompida.TabIndex = 28
        Me.lblEstadoProducaoInterrompida.Text = "Estado produção interrompida"
        Me.lblEstadoProducaoInterrompida.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'glueEstadoInterrompido
        '
        Me.glueEstadoInterrompido.Dock = System.Windows.Forms.DockStyle.Fill
        Me.glueEstadoInterrompido.Name = "glueEstadoInterrompido"
        Me.glueEstadoInterrompido.Properties.ActionButtonIndex = 1
        Me.glueEstadoInterrompido.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.glueEstadoInterrompido.Properties.Appearance.Options.UseFont = True
        Me.glueEstadoInterrompido.Properties.BestFitMode = DevExpress.XtraEditors.Controls.BestFitMode.BestFitResizePopup
        Me.glueEstadoInterrompido.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.glueEstadoInterrompido.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Clear), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.glueEstadoInterrompido.Properties.NullText = ""
        Me.glueEstadoInterrompido.Properties.PopupView = Me.gluevEstadoInterrompido
        Me.glueEstadoInterrompido.Properties.ShowFooter = False
        Me.glueEstadoInterrompido.TabIndex = 29
        '
        'gluevEstadoInterrompido
        '
        Me.gluevEstadoInterrompido.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.gluevEstadoInterrompido.Name = "gluevEstadoInterrompido"
        Me.gluevEstadoInterrompido.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gluevEstadoInterrompido.OptionsView.ShowAutoFilterRow = True
        Me.gluevEstadoInterrompido.OptionsView.ShowGroupPanel = False
        '
        'gbDisponibilidade
        '
        Me.gbDisponibilidade.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbDisponibilidade.AppearanceCaption.Options.UseFont = True
        Me.gbDisponibilidade.Controls.Add(Me.rgDisponibilidade)
        Me.gbDisponibilidade.Controls.Add(Me.chkPermiteCriacaoOF)
        Me.gbDisponibilidade.Controls.Add(Me.chkDispPlanFabrico)
        Me.gbDisponibilidade.Controls.Add(Me.chkDefaultIndepOFOM)
        Me.gbDisponibilidade.Controls.Add(Me.chkDefaultDepOFOM)
        Me.gbDisponibilidade.Controls.Add(Me.chkPermiteGravarERPSemConferir)
        Me.gbDisponibilidade.Location = New System.Drawing.Point(0, 446)
        Me.gbDisponibilidade.Name = "gbDisponibilidade"
        Me.gbDisponibilidade.Size = New System.Drawing.Size(290, 222)
        Me.gbDisponibilidade.Text = "Disponibilidade"
        '
        'rgDisponibilidade
        '
        Me.rgDisponibilidade.Location = New System.Drawing.Point(5, 24)
        Me.rgDisponibilidade.Name = "rgDisponibilidade"
        Me.rgDisponibilidade.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.rgDisponibilidade.Properties.Appearance.Options.UseFont = True
        Me.rgDisponibilidade.Properties.Columns = 2
        Me.rgDisponibilidade.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(1, "Encomendas"), New DevExpress.XtraEditors.Controls.RadioGroupItem(2, "Compras"), New DevExpress.XtraEditors.Controls.RadioGroupItem(3, "Vendas"), New DevExpress.XtraEditors.Controls.RadioGroupItem(4, "Fabrico"), New DevExpress.XtraEditors.Controls.RadioGroupItem(5, "Montagem"), New DevExpress.XtraEditors.Controls.RadioGroupItem(6, "Requisição"), New DevExpress.XtraEditors.Controls.RadioGroupItem(7, "Pedido de cotação")})
        Me.rgDisponibilidade.Size = New System.Drawing.Size(280, 110)
        Me.rgDisponibilidade.TabIndex = 0
        '
        'chkPermiteCriacaoOF
        '
        Me.chkPermiteCriacaoOF.Location = New System.Drawing.Point(5, 134)
        Me.chkPermiteCriacaoOF.Name = "chkPermiteCriacaoOF"
        Me.chkPermiteCriacaoOF.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkPermiteCriacaoOF.Properties.Appearance.Options.UseFont = True
        Me.chkPermiteCriacaoOF.Properties.Caption = "Permite criação de OF"
        Me.chkPermiteCriacaoOF.Size = New System.Drawing.Size(280, 18)
        Me.chkPermiteCriacaoOF.TabIndex = 1
        '
        'chkDispPlanFabrico
        '
        Me.chkDispPlanFabrico.Location = New System.Drawing.Point(5, 151)
        Me.chkDispPlanFabrico.Name = "chkDispPlanFabrico"
        Me.chkDispPlanFabrico.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkDispPlanFabrico.Properties.Appearance.Options.UseFont = True
        Me.chkDispPlanFabrico.Properties.Caption = "Disponível no planeamento de fabrico"
        Me.chkDispPlanFabrico.Size = New System.Drawing.Size(280, 18)
        Me.chkDispPlanFabrico.TabIndex = 2
        '
        'chkDefaultIndepOFOM
        '
        Me.chkDefaultIndepOFOM.Location = New System.Drawing.Point(5, 168)
        Me.chkDefaultIndepOFOM.Name = "chkDefaultIndepOFOM"
        Me.chkDefaultIndepOFOM.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkDefaultIndepOFOM.Properties.Appearance.Options.UseFont = True
        Me.chkDefaultIndepOFOM.Properties.Caption = "Default para OFs independentes de OMs"
        Me.chkDefaultIndepOFOM.Size = New System.Drawing.Size(280, 18)
        Me.chkDefaultIndepOFOM.TabIndex = 3
        '
        'chkDefaultDepOFOM
        '
        Me.chkDefaultDepOFOM.Location = New System.Drawing.Point(5, 185)
        Me.chkDefaultDepOFOM.Name = "chkDefaultDepOFOM"
        Me.chkDefaultDepOFOM.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkDefaultDepOFOM.Properties.Appearance.Options.UseFont = True
        Me.chkDefaultDepOFOM.Properties.Caption = "Default para OFs geradas a partir de OMs"
        Me.chkDefaultDepOFOM.Size = New System.Drawing.Size(280, 18)
        Me.chkDefaultDepOFOM.TabIndex = 4
        '
        'chkPermiteGravarERPSemConferir
        '
        Me.chkPermiteGravarERPSemConferir.Location = New System.Drawing.Point(5, 202)
        Me.chkPermiteGravarERPSemConferir.Name = "chkPermiteGravarERPSemConferir"
        Me.chkPermiteGravarERPSemConferir.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.chkPermiteGravarERPSemConferir.Properties.Appearance.Options.UseFont = True
        Me.chkPermiteGravarERPSemConferir.Properties.Caption = "Permite gravar no ERP sem conferir"
        Me.chkPermiteGravarERPSemConferir.Size = New System.Drawing.Size(280, 18)
        Me.chkPermiteGravarERPSemConferir.TabIndex = 5
        '
        'gbCasasDecimais
        '
        Me.gbCasasDecimais.AppearanceCaption.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.gbCasasDecimais.AppearanceCaption.Options.UseFont = True
        Me.gbCasasDecimais.Controls.Add(Me.lblCDValorLinha)
        Me.gbCasasDecimais.Controls.Add(Me.seCDValorLinha)
        Me.gbCasasDecimais.Controls.Add(Me.lblCDValorTotal)
        Me.gbCasasDecimais.Controls.Add(Me.seCDValorTotal)
        Me.gbCasasDecimais.Controls.Add(Me.lblCDQtd)
        Me.gbCasasDecimais.Controls.Add(Me.seCDQtd)
        Me.gbCasasDecimais.Controls.Add(Me.lblCDPerc)
        Me.gbCasasDecimais.Controls.Add(Me.seCDPerc)
        Me.gbCasasDecimais.Location = New System.Drawing.Point(296, 446)
        Me.gbCasasDecimais.Name = "gbCasasDecimais"
        Me.gbCasasDecimais.Size = New System.Drawing.Size(181, 222)
        Me.gbCasasDecimais.Text = "Casas decimais"
        '
        'lblCDValorLinha
        '
        Me.lblCDValorLinha.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCDValorLinha.Location = New System.Drawing.Point(5, 32)
        Me.lblCDValorLinha.Name = "lblCDValorLinha"
        Me.lblCDValorLinha.Size = New System.Drawing.Size(100, 24)
        Me.lblCDValorLinha.TabIndex = 0
        Me.lblCDValorLinha.Text = "Valor linha"
        Me.lblCDValorLinha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'seCDValorLinha
        '
        Me.seCDValorLinha.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.seCDValorLinha.Location = New System.Drawing.Point(110, 32)
        Me.seCDValorLinha.Name = "seCDValorLinha"
        Me.seCDValorLinha.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.seCDValorLinha.Properties.Appearance.Options.UseFont = True
        Me.seCDValorLinha.Properties.IsFloatValue = False
        Me.seCDValorLinha.Properties.Mask.EditMask = "n0"
        Me.seCDValorLinha.Size = New System.Drawing.Size(64, 24)
        Me.seCDValorLinha.TabIndex = 1
        '
        'lblCDValorTotal
        '
        Me.lblCDValorTotal.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCDValorTotal.Location = New System.Drawing.Point(5, 64)
        Me.lblCDValorTotal.Name = "lblCDValorTotal"
        Me.lblCDValorTotal.Size = New System.Drawing.Size(100, 24)
        Me.lblCDValorTotal.TabIndex = 2
        Me.lblCDValorTotal.Text = "Valor total"
        Me.lblCDValorTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'seCDValorTotal
        '
        Me.seCDValorTotal.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.seCDValorTotal.Location = New System.Drawing.Point(110, 64)
        Me.seCDValorTotal.Name = "seCDValorTotal"
        Me.seCDValorTotal.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.seCDValorTotal.Properties.Appearance.Options.UseFont = True
        Me.seCDValorTotal.Properties.IsFloatValue = False
        Me.seCDValorTotal.Properties.Mask.EditMask = "n0"
        Me.seCDValorTotal.Size = New System.Drawing.Size(64, 24)
        Me.seCDValorTotal.TabIndex = 3
        '
        'lblCDQtd
        '
        Me.lblCDQtd.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCDQtd.Location = New System.Drawing.Point(5, 96)
        Me.lblCDQtd.Name = "lblCDQtd"
        Me.lblCDQtd.Size = New System.Drawing.Size(100, 24)
        Me.lblCDQtd.TabIndex = 4
        Me.lblCDQtd.Text = "Quantidade"
        Me.lblCDQtd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'seCDQtd
        '
        Me.seCDQtd.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.seCDQtd.Location = New System.Drawing.Point(110, 96)
        Me.seCDQtd.Name = "seCDQtd"
        Me.seCDQtd.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.seCDQtd.Properties.Appearance.Options.UseFont = True
        Me.seCDQtd.Properties.IsFloatValue = False
        Me.seCDQtd.Properties.Mask.EditMask = "n0"
        Me.seCDQtd.Size = New System.Drawing.Size(64, 24)
        Me.seCDQtd.TabIndex = 5
        '
        'lblCDPerc
        '
        Me.lblCDPerc.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.lblCDPerc.Location = New System.Drawing.Point(5, 128)
        Me.lblCDPerc.Name = "lblCDPerc"
        Me.lblCDPerc.Size = New System.Drawing.Size(100, 24)
        Me.lblCDPerc.TabIndex = 6
        Me.lblCDPerc.Text = "Percentagem"
        Me.lblCDPerc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'seCDPerc
        '
        Me.seCDPerc.EditValue = New Decimal(New Integer() {2, 0, 0, 0})
        Me.seCDPerc.Location = New System.Drawing.Point(110, 128)
        Me.seCDPerc.Name = "seCDPerc"
        Me.seCDPerc.Properties.Appearance.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.seCDPerc.Properties.Appearance.Options.UseFont = True
        Me.seCDPerc.Properties.IsFloatValue = False
        Me.seCDPerc.Properties.Mask.EditMask = "n0"
        Me.seCDPerc.Size = New System.Drawing.Size(64, 24)
        Me.seCDPerc.TabIndex = 7
        '
        'sbNovalinha
        '
        Me.sbNovalinha.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.sbNovalinha.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!)
        Me.sbNovalinha.Appearance.Options.UseFont = True
        Me.sbNovalinha.Location = New System.Drawing.Point(0, 671)
        Me.sbNovalinha.Name = "sbNovalinha"
        Me.sbNovalinha.Size = New System.Drawing.Size(95, 31)
        Me.sbNovalinha.TabIndex = 10
        Me.sbNovalinha.Text = "Novo"
        '
        'sbGravar
        '
        Me.sbGravar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.sbGravar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!)
        Me.sbGravar.Appearance.Options.UseFont = True
        Me.sbGravar.Location = New System.Drawing.Point(101, 671)
        Me.sbGravar.Name = "sbGravar"
        Me.sbGravar.Size = New System.Drawing.Size(95, 31)
        Me.sbGravar.TabIndex = 11
        Me.sbGravar.Text = "Gravar"
        '
        'sbEliminar
        '
        Me.sbEliminar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.sbEliminar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!)
        Me.sbEliminar.Appearance.Options.UseFont = True
        Me.sbEliminar.Location = New System.Drawing.Point(1, 671)
        Me.sbEliminar.Name = "sbEliminar"
        Me.sbEliminar.Size = New System.Drawing.Size(95, 31)
        Me.sbEliminar.TabIndex = 12
        Me.sbEliminar.Text = "Eliminar"
        '
        'sbAtualizar
        '
        Me.sbAtualizar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.sbAtualizar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!)
        Me.sbAtualizar.Appearance.Options.UseFont = True
        Me.sbAtualizar.Location = New System.Drawing.Point(292, 671)
        Me.sbAtualizar.Name = "sbAtualizar"
        Me.sbAtualizar.Size = New System.Drawing.Size(95, 31)
        Me.sbAtualizar.TabIndex = 13
        Me.sbAtualizar.Text = "Atualizar"
        '
        'sbFechar
        '
        Me.sbFechar.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.sbFechar.Appearance.Font = New System.Drawing.Font("Century Gothic", 11.25!)
        Me.sbFechar.Appearance.Options.UseFont = True
        Me.sbFechar.Location = New System.Drawing.Point(393, 671)
        Me.sbFechar.Name = "sbFechar"
        Me.sbFechar.Size = New System.Drawing.Size(95, 31)
        Me.sbFechar.TabIndex = 14
        Me.sbFechar.Text = "Fechar"
        '
        'GridControl1
        '
        Me.GridControl1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.GridControl1.Location = New System.Drawing.Point(0, 0)
        Me.GridControl1.MainView = Me.GridView1
        Me.GridControl1.Name = "GridControl1"
        Me.GridControl1.Size = New System.Drawing.Size(488, 665)
        Me.GridControl1.TabIndex = 0
        Me.GridControl1.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Appearance.HeaderPanel.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.HeaderPanel.Options.UseFont = True
        Me.GridView1.Appearance.Row.Font = New System.Drawing.Font("Century Gothic", 9.75!)
        Me.GridView1.Appearance.Row.Options.UseFont = True
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.GridControl = Me.GridControl1
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsBehavior.Editable = False
        Me.GridView1.OptionsBehavior.ReadOnly = True
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ColumnAutoWidth = False
        Me.GridView1.OptionsView.EnableAppearanceEvenRow = True
        Me.GridView1.OptionsView.ShowAutoFilterRow = True
        Me.GridView1.OptionsView.ShowGroupPanel = False
        Me.GridView1.OptionsView.ShowIndicator = False
        '
        'bwDicionario
        '
        '
        'FormTiposDocumento
        '
        Me.Appearance.BackColor = System.Drawing.Color.White
        Me.Appearance.Options.UseBackColor = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1000, 760)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.scc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MinimumSize = New System.Drawing.Size(1000, 760)
        Me.Name = "FormTiposDocumento"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Gestão de Tipos de Documento"
        CType(Me.scc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scc.ResumeLayout(False)
        CType(Me.gbInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbInfo.ResumeLayout(False)
        CType(Me.glueEntidade.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEntidade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoInicial.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoCancelado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoCancelado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoFechado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoFechado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoRecParc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoRecParc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoRecTot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoRecTot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoExpParc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoExpParc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoExpTot.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoExpTot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoPlaneado.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoPlaneado, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoEmProducao.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoEmProducao, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.glueEstadoInterrompido.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gluevEstadoInterrompido, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefault.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDisponibilidade, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDisponibilidade.ResumeLayout(False)
        CType(Me.rgDisponibilidade.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPermiteCriacaoOF.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDispPlanFabrico.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultIndepOFOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultDepOFOM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPermiteGravarERPSemConferir.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbCasasDecimais, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbCasasDecimais.ResumeLayout(False)
        CType(Me.seCDValorLinha.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seCDValorTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seCDQtd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.seCDPerc.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpControlos.ResumeLayout(False)
        Me.tlpControlos.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

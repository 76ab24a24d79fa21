Partial Class FormRequisicoes
    Inherits System.Windows.Forms.Form

    Friend WithEvents gbCabecalho As DevExpress.XtraEditors.GroupControl
    Friend WithEvents dtpDataDoc As System.Windows.Forms.DateTimePicker
    Friend WithEvents chkAnulado As System.Windows.Forms.CheckBox
    Friend WithEvents btnUltimo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrimeiro As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSeguinte As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnterior As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAlterarEstado As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents meHist_Obs As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblTipoDoc As System.Windows.Forms.LinkLabel
    Friend WithEvents txtEstado As System.Windows.Forms.TextBox
    Friend WithEvents txtNumDocExterno As System.Windows.Forms.TextBox
    Friend WithEvents lblDataDoc As System.Windows.Forms.Label
    Friend WithEvents txtTipoDoc As System.Windows.Forms.TextBox
    Friend WithEvents lblNrDoc As System.Windows.Forms.Label
    Public WithEvents txtNumeroDoc As System.Windows.Forms.TextBox
    Friend WithEvents glueEstados As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstados As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents glueTiposDoc As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevTiposDoc As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents txtPosDocDestino As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents lblPosDocDestino As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TableLayoutPanel1 As Windows.Forms.TableLayoutPanel
    Friend WithEvents gbArtigosRequisitados As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gcArtigos As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvArtigos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gbDetalhes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gcDetalhes As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvDetalhes As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents tabPane As DevExpress.XtraBars.Navigation.TabPane
    Friend WithEvents tnpArtigos As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents tnpObservacoes As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents tnpEstados As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents txtObs As System.Windows.Forms.TextBox
    Friend WithEvents btnGuardar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnNovo As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnImprimir As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPrevisualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnExportar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAnular As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSair As DevExpress.XtraEditors.SimpleButton
End Class

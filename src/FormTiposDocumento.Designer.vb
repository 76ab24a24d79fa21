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
End Class

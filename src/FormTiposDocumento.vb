' Designer half of a DevExpress form for document types. It declares the form's controls: grid
' lookup editors with their grid views and link labels for several states and an entity, a default
' check box, a group of spin editors for decimal places, and save, new-line and close buttons
' inside a split container. Dispose frees the component container before the base form releases
' its own resources.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormTiposDocumento
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, when disposing is
        ' True. The Nothing check covers the case where the designer created no components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on both paths, so the base form always frees its handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class bind to these controls' events through Handles
    ''' clauses. Friend exposes the controls to the rest of the assembly.
    ''' </summary>
    Friend WithEvents gluevEstadoEmProducao As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoEmProducao As System.Windows.Forms.LinkLabel
    Friend WithEvents glueEstadoPlaneado As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoPlaneado As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoPlaneado As System.Windows.Forms.LinkLabel
    Friend WithEvents glueEstadoExpTot As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoExpTot As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoExpTot As System.Windows.Forms.LinkLabel
    Friend WithEvents glueEstadoExpParc As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEstadoExpParc As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEstadoExpParc As System.Windows.Forms.LinkLabel
    Friend WithEvents glueEntidade As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevEntidade As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblEntidade As System.Windows.Forms.Label
    Friend WithEvents chkDefault As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    ''' <summary>
    ''' Each spin editor in this group is paired with its own label, giving separate decimal-place
    ''' settings for quantity, percentage, line value and total value.
    ''' </summary>
    Friend WithEvents gbCasasDecimais As DevExpress.XtraEditors.GroupControl
    Friend WithEvents seCDValorTotal As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblCDValorLinha As System.Windows.Forms.Label
    Friend WithEvents lblCDValorTotal As System.Windows.Forms.Label
    Friend WithEvents lblCDQtd As System.Windows.Forms.Label
    Friend WithEvents seCDQtd As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents lblCDPerc As System.Windows.Forms.Label
    Friend WithEvents seCDPerc As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents seCDValorLinha As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents sbNovalinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents scc As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkPermiteGravarERPSemConferir As DevExpress.XtraEditors.CheckEdit

End Class

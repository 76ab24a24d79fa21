<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMoldes
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Because the field is declared WithEvents, any handler bound to it with a Handles clause is
    ''' moved from the old TextEdit to the new one whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents txtCustoSetup As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCustoSetup As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A TextEdit exposes both EditValue and Text, so code reading these fields gets either the
    ''' stored value or its displayed string, depending on which property it uses.
    ''' </summary>
    Friend WithEvents txtMarca As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCentroDatador As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRefFornecedor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtFornecedor As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtArtigo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCliente As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtRefCliente As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtLayout As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtPesoMolde As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtDescricao As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCodigo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtId As DevExpress.XtraEditors.TextEdit
    ''' <summary>
    ''' A LayoutControlItem is a cell of the DevExpress layout control that hosts one control and
    ''' shows its caption from the item's Text property, so on-screen labels are set there rather
    ''' than on the editors.
    ''' </summary>
    Friend WithEvents lblId As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblCodigo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblDescricao As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblPesoMolde As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblLayout As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblRefCliente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblCliente As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblCodArtigo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblFornecedor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblRefFornecedor As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblCentroDatador As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblMarca As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' A TabNavigationPage is shown only inside a TabPane, and the controls it holds are laid out
    ''' on the page rather than on the form itself.
    ''' </summary>
    Friend WithEvents tnpMaquinas As DevExpress.XtraBars.Navigation.TabNavigationPage
    Friend WithEvents gbMaquinas As DevExpress.XtraEditors.GroupControl
    ''' <summary>
    ''' The GridControl draws through its view, gc_gvMaquinas, so row, column and focus events are
    ''' raised by the GridView rather than by the control.
    ''' </summary>
    Friend WithEvents gcMaquinas As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvMaquinas As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbNovalinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' Friend access lets any code in the same assembly read or drive these buttons and editors
    ''' directly, not only this form.
    ''' </summary>
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton

    ' PERMISSÕES DO OPERADOR MANUTENÇÃO

    ' VERIFICAR SE É PARA ABRIR O ECRÃ MAXIMIZADO OU NÃO

    ' VARIÁVEIS QUE VÊM DO FICHEIRO DE PARÂMETROS DE CONFIGURAÇÃO DO ECRÃ

    ' TRADUÇÃO MENSAGENS DO FORMULÁRIO
    Private TRADUZIR As Boolean

    ' PERMITIR MUDANÇA NA SELEÇÃO DA GRID

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormPedidosCotacao
    Inherits System.Windows.Forms.Form

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents SplitContainerControl3 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents gc_gvArtigosPrecos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents txtFicheiro As DevExpress.XtraEditors.TextEdit
    Friend WithEvents btnAbrirExcel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnSearchDocumento As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAlterarEstado As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents gcCabecalho As DevExpress.XtraEditors.GroupControl

    'PERMISSÕES
    ''' <summary>
    ''' Nothing until a document is loaded.
    ''' </summary>
    Dim TimeStampCab() As Byte   'Contem o UtlTimeStamp corrente da venda

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is always disposed, even if disposing the
        ' components throws.
        Try
            ' Only dispose owned components on an explicit Dispose call; a finalizer run
            ' (disposing False) must not touch other managed objects. The field stays Nothing when
            ' the form holds no container-managed component.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class

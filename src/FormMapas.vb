' Holds the designer-managed part of the form: its disposal routine and the buttons, progress
' panels, layout groups, background workers and docking container it keeps as fields. Every
' control field is declared WithEvents, so any Handles clause on it is attached when the field is
' assigned.
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraTreeList.Nodes

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormMapas
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposes the container only when called through Dispose (disposing is True) and when a
        ' container exists; on the finalizer path, other managed objects are left alone.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally, so the base form still releases its handle and child controls
            ' even if disposing the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A BackgroundWorker raises DoWork on a thread-pool thread, so code in DoWork must not touch
    ''' these controls directly. ProgressChanged and RunWorkerCompleted are raised through the
    ''' synchronization context that was current when RunWorkerAsync was called.
    ''' </summary>
    Friend WithEvents bwGridPermissoes As System.ComponentModel.BackgroundWorker
    Friend WithEvents bwFiltros As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' A ProgressPanel only draws an animated wait indicator and does no work itself.
    ''' </summary>
    Friend WithEvents ppGridMapas As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents ppTreeMapas As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents ppFiltros As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents ProgressPanel1 As DevExpress.XtraWaitForm.ProgressPanel
    ''' <summary>
    ''' A TabbedControlGroup shows one LayoutControlGroup page at a time, namely the page set as its
    ''' selected tab.
    ''' </summary>
    Friend WithEvents tabPermissoes As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents tnpPermissoesLoading As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tnpPermissoes As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents ProgressPanel3 As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents tabGridFiltros As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents tnpGridFiltrosLoading As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents tnpGridFiltros As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ProgressPanel2 As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents tabColunasIdentificadoras As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents tnpColunasIdentLoading As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents tnpColunasIdent As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents bwFiltros2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents tabFiltros As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents tnpFiltros As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TabbedControlGroup1 As DevExpress.XtraLayout.TabbedControlGroup
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents gbFiltros As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents tnpFiltrosLoading As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' If one of these fields is replaced or set to Nothing, WithEvents unhooks the Handles-based
    ''' handlers from the old button.
    ''' </summary>
    Friend WithEvents btnSair As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnExportar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAtualizar As DevExpress.XtraEditors.SimpleButton
    ''' <summary>
    ''' An AutoHideContainer holds dock panels collapsed against one edge of the form.
    ''' </summary>
    Friend WithEvents hideContainerLeft As DevExpress.XtraBars.Docking.AutoHideContainer

End Class

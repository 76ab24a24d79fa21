' Partial, designer-generated half of a Windows Forms form built from DevExpress grids, lookups,
' group boxes and layout controls. Besides the controls, it keeps the form's state: permission
' flags, a header byte array, four integer settings, lists of document types and states, a table
' of requested items, per-key detail tables and the previous document number. The constructor
' builds the controls and Dispose releases the shared component container.
Imports BasBE_Mapas.Enumerados
Imports BasBE_Utils
Imports BasBE_Utils.Enumerados
Imports BasBE_Utils.StdBE_BaseBD
Imports BasBE_Utils.Windows
Imports BasBE_Utils.Windows.FuncoesForms
Imports BasBE_Utils.Windows.JanelaPesquisa
Imports BasBE_Windows.Forms
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FormRequisicoes
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in this partial class bind to these controls'
    ''' events, and Friend lets other code in the assembly reach them.
    ''' </summary>
    Friend WithEvents gcEstados As DevExpress.XtraGrid.GridControl
    Friend WithEvents gc_gvEstados As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gbDocDestino As DevExpress.XtraEditors.GroupControl
    Friend WithEvents glueDocsDestino As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevDocsDestino As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblNumDocDestino As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents gbObservacoes As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbHistoricoEstados As DevExpress.XtraEditors.GroupControl
    Friend WithEvents glueArtigos As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents gluevArtigos As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblCodPai As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents btnSearchDocumento As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LayoutControl2 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents GridLookUpEdit1 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridLookUpEdit2 As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl

    'Cabeçalho

    Private criar As Boolean = True
    ''' <summary>
    ''' These flags, like criar above, start True, and no shown code changes them.
    ''' </summary>
    Private alterar As Boolean = True
    Private eliminar As Boolean = True

    ''' <summary>
    ''' This starts as Nothing, so any reader must check for Nothing before indexing it.
    ''' </summary>
    Private TimeStampCab() As Byte = Nothing

    ''' <summary>
    ''' All four integer settings start at 2.
    ''' </summary>
    Private CDvalorLinha As Integer = 2
    Private CDvalorTotal As Integer = 2
    Private CDqtd As Integer = 2
    Private CDperc As Integer = 2

    'TIPO DOCUMENTO
    Private Documentos As New List(Of Class_SolretorTiposDocumento)

    'ESTADOS
    Private Estados As New List(Of Class_SolretorTiposDocumentos_Estados)

    ''' <summary>
    ''' The table starts with no columns or rows. In DictDetalhes, Add with an existing key throws
    ''' ArgumentException, while assigning through the indexer replaces the table.
    ''' </summary>
    Private ArtigosRequisitados As New DataTable
    Private DictDetalhes As New Dictionary(Of Integer, DataTable)
    Private QTD_COL_STOCK As Decimal = 0

    'Aux
    Private nr_documento_anterior As String = String.Empty

    ''' <summary>
    ''' InitializeComponent runs first, so the controls exist before any other code in the class
    ''' uses them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if releasing the components throws.
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class

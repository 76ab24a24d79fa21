' Declares part of a DevExpress XtraForm that holds text and memo editors, labels, seven action
' buttons and four string fields meant for grid column identifiers. Dispose releases the
' designer's component container before the base form cleans up.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Paint
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMaquinas
    Inherits DevExpress.XtraEditors.XtraForm

    'Descartar substituições de formulário para limpar a lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container may be Nothing when the designer added no components; when
        ' disposing is False (finalizer path), managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base call always runs, so the form's handle and child controls are released even
        ' when no container exists.
        MyBase.Dispose(disposing)
    End Sub

    'Exigido pelo Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on methods of this partial class bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents txtModelo As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtMarca As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCustoInicial As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtCustoHora As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHoraMediaMensal As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtObs As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents txtOrdem As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblHorasMediaMensal As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents sbGravar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbNovalinha As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbAtualizar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbFechar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents sbEliminar As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddHorario As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnAddExcecao As DevExpress.XtraEditors.SimpleButton

    '===================================================================================
    '                                   VARIÁVEIS
    '===================================================================================
#Region "Variáveis"

    'MENSAGENS DE AVISO

    'COLUNAS
    Dim col_armazens_codigo As String
    Dim col_armazens_descricao As String
    ''' <summary>
    ''' Dim at class level makes these fields Private; they stay Nothing until assigned.
    ''' </summary>
    Dim col_horarios_codigo As String
    Dim col_horarios_descricao As String


#End Region
End Class

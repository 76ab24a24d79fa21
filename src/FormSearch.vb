Imports DevExpress.XtraGrid.Views.Grid

''' <summary>
''' Picks one code from a list. tipo says what is listed (11: equipment); texto is the text the
''' list starts filtered by; mostrarEliminados also lists the inactive entries.
''' </summary>
Public Class FormSearch

    ''' <summary>
    ''' The chosen row's code; only set when the dialog returns OK.
    ''' </summary>
    Public cod As String = String.Empty

    Private tipo As Integer
    Private mostrarEliminados As Boolean
    Private dados As New DataTable

    Public Sub New(tipo As Integer, texto As String, mostrarEliminados As Boolean)
        InitializeComponent()

        Me.tipo = tipo
        Me.mostrarEliminados = mostrarEliminados
        txtPesquisa.Text = texto
    End Sub

    Private Sub FormSearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dados.Columns.Add("Código")
        dados.Columns.Add("Descrição")

        Select Case tipo
            Case 11
                For Each eq As Class_SolretorEquipamento In Class_SolretorEquipamento.getLista(mostrarEliminados)
                    dados.Rows.Add(eq.codigo, eq.descricao)
                Next
        End Select

        Filtrar()
    End Sub

    ''' <summary>
    ''' Shows the rows whose code or description contains the search text, case ignored.
    ''' </summary>
    Private Sub Filtrar()
        Dim texto As String = txtPesquisa.Text.Trim.ToUpper
        Dim dt As DataTable = dados.Clone

        For Each row As DataRow In dados.Rows
            If row("Código").ToString.ToUpper.Contains(texto) OrElse row("Descrição").ToString.ToUpper.Contains(texto) Then
                dt.ImportRow(row)
            End If
        Next

        gcSearch.DataSource = dt
    End Sub

    Private Sub Confirmar()
        If gc_gvSearch.FocusedRowHandle < 0 Then Return

        cod = gc_gvSearch.GetFocusedRowCellValue("Código")
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub txtPesquisa_TextChanged(sender As Object, e As EventArgs) Handles txtPesquisa.TextChanged
        Filtrar()
    End Sub

    Private Sub gc_gvSearch_RowClick(sender As Object, e As RowClickEventArgs) Handles gc_gvSearch.RowClick
        If e.RowHandle < 0 OrElse e.Clicks < 2 Then Return

        gc_gvSearch.FocusedRowHandle = e.RowHandle
        Confirmar()
    End Sub

    Private Sub btnConfirmar_Click(sender As Object, e As EventArgs) Handles btnConfirmar.Click
        Confirmar()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class

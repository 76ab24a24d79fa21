' Reads every payment condition from the USR_SOLRETOR3_VIEW_ERP_CondPagamentos view into
' Class_Erp_CondPagamento objects holding code, description, days and condition type.
' GetPagamentos is an instance method, so callers create an instance first. It opens its own
' connection from Class_SolretorGlobais.conexao, uses the caller's conn and trans when given, and
' closes its connection in Finally.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class Class_Erp_CondPagamento

    Public Property codigo As String
    Public Property nome As String
    Public Property dias As Integer
    Public Property tipoCondicao As Integer

    Public Sub New()
        Me.codigo = String.Empty
        Me.nome = String.Empty
        Me.dias = 0
        Me.tipoCondicao = 0
    End Sub


    Public Function GetPagamentos(Optional ByVal conn As SqlConnection = Nothing,
                                         Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_CondPagamento)
        Dim sLista As New List(Of Class_Erp_CondPagamento)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT condPag, descricao, dias, tipocondicao FROM USR_SOLRETOR3_VIEW_ERP_CondPagamentos"
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Try
                        Dim sAux As New Class_Erp_CondPagamento
                        ' A row whose values cannot be converted, such as a NULL condPag, throws,
                        ' and the Catch skips that row.
                        sAux.codigo = reader("condPag")
                        ' A NULL description becomes an empty string, and NULL days or condition
                        ' type become 0, so such rows are still added.
                        sAux.nome = If(IsDBNull(reader("descricao")), "", reader("descricao"))
                        sAux.dias = If(IsDBNull(reader("dias")), 0, reader("dias"))
                        sAux.tipoCondicao = If(IsDBNull(reader("tipocondicao")), 0, reader("tipocondicao"))
                        sLista.Add(sAux)
                    Catch ex As Exception
                    End Try

                End While
                reader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            sqlConnection1.Close()
        End Try
        Return sLista
    End Function


End Class

' Loads every payment method from USR_SOLRETOR3_VIEW_ERP_ModosPagamentos into a list. A private
' connection is opened on each call and closed in Finally, while the command runs on the caller's
' connection and transaction when they are supplied.
Imports System.Data.SqlClient
''' <summary>
''' Payment method from USR_SOLRETOR3_VIEW_ERP_ModosPagamentos.
''' </summary>
Public Class Class_Erp_ModoPagamento
    Property codigo As String = String.Empty
    Property nome As String = String.Empty
    Property tipoMov As Char = ""

    ''' <summary>
    ''' A row whose movim is NULL fails conversion and is skipped; a query error is passed on
    ''' to the caller.
    ''' </summary>
    Public Shared Function GetPagamentos(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_ModoPagamento)

        Dim _List As New List(Of Class_Erp_ModoPagamento)

        Dim Conn_EMPRESA As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_EMPRESA.Open()
        cmd.Connection = If(conn Is Nothing, Conn_EMPRESA, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT movim, descricao, tipomv FROM USR_SOLRETOR3_VIEW_ERP_ModosPagamentos"
            Using DataReader As SqlDataReader = cmd.ExecuteReader()
                Do While DataReader.Read()
                    Try

                        Dim [myClass] As New Class_Erp_ModoPagamento
                        [myClass].codigo = DataReader("movim")
                        [myClass].nome = If(IsDBNull(DataReader("descricao")), "", DataReader("descricao"))
                        ' A NULL tipomv becomes an empty string before the Char conversion. A
                        ' non-NULL value is narrowed to Char, which keeps only its first
                        ' character.
                        [myClass].tipoMov = If(IsDBNull(DataReader("tipomv")), "", DataReader("tipomv"))

                        _List.Add([myClass])

                    Catch ex As Exception

                    End Try
                Loop
                DataReader.Close()
            End Using

        Catch ex As Exception
            ' Rethrown so the caller sees the failure after Finally has closed the private
            ' connection.
            Throw

        Finally
            Conn_EMPRESA.Close()
        End Try

        Return _List

    End Function

End Class

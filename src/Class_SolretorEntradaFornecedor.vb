Imports System.Data.SqlClient

Public Class Class_SolretorEntradaFornecedor


#Region "Construtores"
    Public Sub New()

    End Sub
#End Region ' Construtores

#Region "Shared Functions"
    ''' <summary>
    ''' Returns strSSCC for every line of the receipt whose header hash is HashCab, skipping lines
    ''' with bitEliminado set. Repeated codes are kept. No match gives an empty list, and an error
    ''' is passed on to the caller.
    ''' </summary>
    Public Shared Function GetListaSSCCs(HashCab As String) As List(Of String)
        Dim _Lista As New List(Of String)

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "SELECT strSSCC FROM Mov_EntradasFornecedor_Lin WHERE strHashCab = @Hash AND bitEliminado = 0"
            SQLComm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = HashCab
            Using SQLDataReader As SqlDataReader = SQLComm.ExecuteReader
                While SQLDataReader.Read
                    Dim _Tmp As String

                    _Tmp = SQLDataReader.Item("strSSCC")

                    _Lista.Add(_Tmp)
                End While
                SQLDataReader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            SQLConn.Close()
        End Try

        Return _Lista
    End Function
#End Region ' Shared Functions


End Class

' Lists every currency in USR_SOLRETOR3_VIEW_ERP_Moedas with its purchase and sale rates, rounding
' decimals and ISO 4217 code. GetMoedas opens a private connection on each call, runs the query on
' the caller's connection and transaction when given, and skips rows that fail conversion. It
' closes only its own connection in Finally.
Imports System.Data.SqlClient
Public Class Class_Erp_Moeda
    Property codigo As String = String.Empty
    Property nome As String = String.Empty
    ''' <summary>
    ''' The defaults of 1 and 2 hold only for objects created directly. Listed currencies always
    ''' take Compra and Venda from the row, and a NULL DecArredonda is replaced by the same value,
    ''' 2.
    ''' </summary>
    Property cambioCompra As Decimal = 1
    Property cambioVenda As Decimal = 1
    Property casasDecimais As Integer = 2
    Property ISO4217 As String = String.Empty

    ''' <summary>
    ''' Compra and Venda have no NULL check, so a currency with a NULL rate is left out of the list;
    ''' a query error is raised to the caller.
    ''' </summary>
    Public Shared Function GetMoedas(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_Moeda)

        Dim _List As New List(Of Class_Erp_Moeda)

        Dim Conn_EMPRESA As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_EMPRESA.Open()
        ' When conn is passed it must already be open, since the private connection opened above
        ' is used only when conn is Nothing.
        cmd.Connection = If(conn Is Nothing, Conn_EMPRESA, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT Moeda, Descricao, Compra, Venda, DataCambio, DecArredonda, ISO4217 " +
                                    "FROM USR_SOLRETOR3_VIEW_ERP_Moedas"
            Using DataReader As SqlDataReader = cmd.ExecuteReader()
                Do While DataReader.Read()
                    Try

                        Dim [myClass] As New Class_Erp_Moeda
                        [myClass].codigo = DataReader("Moeda")
                        [myClass].nome = If(IsDBNull(DataReader("Descricao")), "", DataReader("Descricao"))
                        [myClass].cambioCompra = DataReader("Compra")
                        [myClass].cambioVenda = DataReader("Venda")
                        [myClass].casasDecimais = If(IsDBNull(DataReader("DecArredonda")), 2, DataReader("DecArredonda"))
                        [myClass].ISO4217 = If(IsDBNull(DataReader("ISO4217")), "", DataReader("ISO4217"))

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

' Reads supplier rows from the USR_SOLRETOR3_VIEW_ERP_Fornecedores view in three ways: as a list
' of suppliers, as one full record looked up by code, or as a name alone. All three shared methods
' follow the same pattern. Each opens a private connection from Class_SolretorGlobais.conexao,
' points the command at the caller's connection when one is given, attaches the caller's
' transaction, runs the query and closes only the private connection in Finally. Column values are
' assigned from Object through implicit conversions, so a NULL without a check raises a cast error
' that the nearest Catch absorbs.
Imports System.Data.SqlClient
''' <summary>
''' Supplier record from USR_SOLRETOR3_VIEW_ERP_Fornecedores; any field not read below keeps its empty or
''' False default.
''' </summary>
Public Class Class_Erp_Fornecedor
    Property codigo As String = String.Empty
    Property nome As String = String.Empty
    Property morada As String = String.Empty
    Property cod_postal As String = String.Empty
    Property localidade As String = String.Empty
    Property pais As String = String.Empty
    Property NIF As String = String.Empty
    Property email As String = String.Empty
    Property contacto As String = String.Empty
    Property moeda As String = String.Empty
    Property anulado As Boolean = False
    Property condPag As String = String.Empty
    Property modoPag As String = String.Empty

    ''' <summary>
    ''' Fills only code, name and NIF. A row that fails to convert is skipped, and a query error
    ''' is passed on to the caller.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_Fornecedor)

        Dim _List As New List(Of Class_Erp_Fornecedor)

        Dim Conn_EMPRESA As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_EMPRESA.Open()
        ' The private connection is opened on every call, but when conn is supplied the command
        ' runs on conn instead. That connection must already be open, and it is neither opened nor
        ' closed here.
        cmd.Connection = If(conn Is Nothing, Conn_EMPRESA, conn)
        ' trans must belong to the connection the command actually uses. If it is passed without
        ' conn, it is paired with the private connection and ADO.NET raises an error when the
        ' command runs.
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            ' Not nome = '' also drops rows whose Nome is NULL, because the comparison yields
            ' unknown in SQL, so every listed supplier has a non-empty name.
            cmd.CommandText = "SELECT Fornecedor, Nome, NumContrib FROM USR_SOLRETOR3_VIEW_ERP_Fornecedores WHERE Not nome = ''"
            Using DataReader As SqlDataReader = cmd.ExecuteReader()
                Do While DataReader.Read()
                    Try

                        Dim [myClass] As New Class_Erp_Fornecedor
                        ' Fornecedor has no NULL check, so a NULL code fails the String conversion
                        ' and that row is left out.
                        [myClass].codigo = DataReader("Fornecedor")
                        [myClass].nome = If(IsDBNull(DataReader("Nome")), "", DataReader("Nome"))
                        [myClass].NIF = If(IsDBNull(DataReader("NumContrib")), "", DataReader("NumContrib"))

                        _List.Add([myClass])

                    Catch ex As Exception

                    End Try
                Loop
                DataReader.Close()
            End Using

        Catch ex As Exception
            ' Rethrowing keeps the original exception and still lets Finally close the private
            ' connection.
            Throw
        Finally
            Conn_EMPRESA.Close()
        End Try

        Return _List

    End Function

    Public Shared Function GetDados(cod As String, Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As Class_Erp_Fornecedor

        Dim _Class As New Class_Erp_Fornecedor

        Dim Conn_EMPRESA As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        Conn_EMPRESA.Open()
        cmd.Connection = If(conn Is Nothing, Conn_EMPRESA, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try

            cmd.CommandText = "SELECT Fornecedor, Nome, NumContrib, Morada, Local, Cp, Tel, FornecedorAnulado, " +
                                    "CpLoc, Pais, Moeda, CondPag, ModoPag " +
                                "FROM USR_SOLRETOR3_VIEW_ERP_Fornecedores " +
                                "WHERE Fornecedor = @Fornecedor"

            cmd.Parameters.Add("@Fornecedor", SqlDbType.NVarChar).Value = cod

            Using DataReader As SqlDataReader = cmd.ExecuteReader()

                ' The result of Read is not checked. When no supplier matches, the first field
                ' access throws, the Catch below absorbs it, and the caller gets an object with
                ' every field at its default, for example an empty codigo.
                DataReader.Read()
                Try

                    ' Fields are set in order, so a cast failure part-way through (say on
                    ' FornecedorAnulado) leaves the fields above it filled and the rest at their
                    ' defaults.
                    _Class.codigo = DataReader("Fornecedor")
                    _Class.nome = If(IsDBNull(DataReader("Nome")), "", DataReader("Nome"))
                    _Class.NIF = If(IsDBNull(DataReader("NumContrib")), "", DataReader("NumContrib"))
                    _Class.morada = If(IsDBNull(DataReader("Morada")), "", DataReader("Morada"))
                    _Class.localidade = If(IsDBNull(DataReader("Local")), "", DataReader("Local"))
                    _Class.cod_postal = If(IsDBNull(DataReader("Cp")), "", DataReader("Cp"))
                    _Class.pais = If(IsDBNull(DataReader("Pais")), "", DataReader("Pais"))
                    _Class.contacto = If(IsDBNull(DataReader("Tel")), "", DataReader("Tel"))
                    _Class.moeda = If(IsDBNull(DataReader("Moeda")), "", DataReader("Moeda"))
                    ' A NULL flag becomes False; any other value is converted to Boolean.
                    _Class.anulado = If(IsDBNull(DataReader("FornecedorAnulado")), False, DataReader("FornecedorAnulado"))
                    _Class.condPag = If(IsDBNull(DataReader("CondPag")), "", DataReader("CondPag"))
                    _Class.modoPag = If(IsDBNull(DataReader("ModoPag")), "", DataReader("ModoPag"))

                Catch ex As Exception

                End Try
                DataReader.Close()
            End Using

        Catch ex As Exception
            Throw
        Finally
            Conn_EMPRESA.Close()
        End Try

        Return _Class

    End Function

    ''' <summary>
    ''' Returns Nothing when no supplier matches, and String.Empty when Nome is NULL; a query error
    ''' is passed on to the caller.
    ''' </summary>
    Public Shared Function GetNome(Codigo As String, Optional ByVal conn As SqlConnection = Nothing,
                                   Optional ByVal trans As SqlTransaction = Nothing) As String

        ' Starts as String.Empty so that a swallowed conversion error still returns String.Empty.
        Dim total As String = String.Empty

        Dim Conn_ As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand

        ' This is opened before the Try, so a failure to connect reaches the caller directly.
        Conn_.Open()
        cmd.Connection = If(conn Is Nothing, Conn_, conn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try

            cmd.CommandText = "SELECT Nome FROM USR_SOLRETOR3_VIEW_ERP_Fornecedores WHERE Fornecedor = @Codigo"

            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = Codigo
            ' ExecuteScalar gives Nothing when no row matches and DBNull when Nome is NULL. DBNull
            ' cannot convert to String, so that case falls to the general Catch and total keeps
            ' String.Empty.
            total = cmd.ExecuteScalar()

        Catch ex As SqlException
            ' Only SQL errors are rethrown; any other exception is swallowed and the current value
            ' of total is returned.
            Throw
        Catch ex As Exception

        Finally
            Conn_.Close()
        End Try

        Return total

    End Function

End Class

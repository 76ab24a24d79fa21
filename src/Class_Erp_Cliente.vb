' Loads customer data from the USR_SOLRETOR3_VIEW_ERP_Clientes view. GetLista fills a short list
' of code, name and tax number for customers with a name. GetDados fills one Class_Erp_Cliente
' with billing address, country, currency, cancelled flag and payment terms, while GetContacto and
' GetMoeda each return a single column for one customer code. Every method opens its own
' connection from Class_SolretorGlobais.conexao, runs on the caller's conn and trans when given,
' and closes its own connection in Finally.
Imports System.Collections.Generic
Imports System.Data.SqlClient

Public Class Class_Erp_Cliente

    Public Property Codigo As String
    Public Property Nome As String
    Public Property Morada As String
    Public Property CodPostal As String
    Public Property Localidade As String
    Public Property Pais As String
    Public Property NIF As String
    Public Property Email As String
    Public Property Contacto As String
    Public Property Moeda As String
    Public Property Anulado As Boolean
    Public Property CondPag As String
    Public Property ModoPag As String

    ''' <summary>
    ''' All text fields default to empty and Anulado to False. Fields the queries never fill, such
    ''' as Email, and fields skipped after a failed read stay usable without null checks.
    ''' </summary>
    Public Sub New()
        Me.Codigo = String.Empty
        Me.Nome = String.Empty
        Me.Morada = String.Empty
        Me.CodPostal = String.Empty
        Me.Localidade = String.Empty
        Me.Pais = String.Empty
        Me.NIF = String.Empty
        Me.Email = String.Empty
        Me.Contacto = String.Empty
        Me.Moeda = String.Empty
        Me.Anulado = False
        Me.CondPag = String.Empty
        Me.ModoPag = String.Empty
    End Sub

    Public Shared Function GetLista(Optional ByVal conn As SqlConnection = Nothing,
                                    Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_Erp_Cliente)
        Dim sLista As New List(Of Class_Erp_Cliente)
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            ' Not nome = '' drops customers with an empty name. Because a comparison with NULL is
            ' never true, it also drops customers with a NULL name. Rows come back sorted by
            ' customer code.
            cmd.CommandText = "SELECT Cliente, Nome, NumContrib FROM USR_SOLRETOR3_VIEW_ERP_Clientes WHERE Not nome = '' ORDER BY Cliente ASC"
            Using reader As SqlDataReader = cmd.ExecuteReader()
                While reader.Read()
                    Try
                        Dim sAux As New Class_Erp_Cliente
                        sAux.Codigo = reader("Cliente")
                        sAux.Nome = reader("Nome")
                        ' Only Codigo, Nome and NIF are filled here. A NULL NumContrib becomes an
                        ' empty string, while a NULL code or name makes the assignment throw, and
                        ' the Catch below skips that row.
                        sAux.NIF = If(IsDBNull(reader("NumContrib")), "", reader("NumContrib"))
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

    Public Shared Function GetDados(cod As String,
                                    Optional conn As SqlConnection = Nothing,
                                    Optional trans As SqlTransaction = Nothing) As Class_Erp_Cliente

        Dim Pag As New Class_Erp_Cliente
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Cliente, Nome, NumContrib, Fac_Mor, Fac_Local, Fac_Cp, Fac_Tel, Fac_Fax, ClienteAnulado, Fac_Cploc, Pais, Moeda, CondPag, ModoPag FROM USR_SOLRETOR3_VIEW_ERP_Clientes WHERE Cliente = @Cliente"
            cmd.Parameters.Add("@Cliente", SqlDbType.NVarChar).Value = cod
            Using reader As SqlDataReader = cmd.ExecuteReader()
                ' With no matching customer the first column read throws, and the Catch leaves
                ' every field at its constructor default.
                reader.Read()
                Try
                    Pag.Codigo = reader("Cliente")
                    Pag.Nome = reader("Nome")
                    Pag.NIF = If(IsDBNull(reader("NumContrib")), "", reader("NumContrib"))
                    Pag.Morada = If(IsDBNull(reader("Fac_Mor")), "", reader("Fac_Mor"))
                    Pag.Localidade = If(IsDBNull(reader("Fac_Local")), "", reader("Fac_Local"))
                    Pag.CodPostal = If(IsDBNull(reader("Fac_Cp")), "", reader("Fac_Cp"))
                    Pag.Pais = If(IsDBNull(reader("Pais")), "", reader("Pais"))
                    Pag.Contacto = If(IsDBNull(reader("Fac_Tel")), "", reader("Fac_Tel"))
                    Pag.Moeda = If(IsDBNull(reader("Moeda")), "", reader("Moeda"))
                    ' A NULL cancelled flag counts as not cancelled.
                    Pag.Anulado = If(IsDBNull(reader("ClienteAnulado")), False, reader("ClienteAnulado"))
                    ' If CondPag is NULL the cast throws and the Catch ends the block. Both
                    ' CondPag and ModoPag then keep their empty defaults, while the fields already
                    ' set above keep their values.
                    Pag.CondPag = reader("CondPag")
                    Pag.ModoPag = reader("ModoPag")
                Catch ex As Exception
                End Try

                reader.Close()
            End Using
        Catch ex As Exception
            Throw
        Finally
            sqlConnection1.Close()
        End Try
        Return Pag
    End Function

    Public Shared Function GetContacto(codigo As String,
                        Optional conn As SqlConnection = Nothing,
                        Optional trans As SqlTransaction = Nothing) As String
        Dim cont As String = String.Empty
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Fac_Tel FROM USR_SOLRETOR3_VIEW_ERP_Clientes WHERE Cliente = @Cliente"
            cmd.Parameters.Add("@Cliente", SqlDbType.NVarChar).Value = codigo
            ' ExecuteScalar gives Nothing when no customer matches, and that Nothing is returned.
            ' A NULL Fac_Tel fails the string conversion, the general Catch swallows the error,
            ' and String.Empty is returned. Only SqlException reaches the caller.
            cont = cmd.ExecuteScalar()
        Catch ex As SqlException
            Throw
        Catch ex As Exception
        Finally
            sqlConnection1.Close()
            cmd = Nothing
            sqlConnection1 = Nothing
        End Try
        Return cont
    End Function

    Public Shared Function GetMoeda(codigo As String,
                        Optional conn As SqlConnection = Nothing,
                        Optional trans As SqlTransaction = Nothing) As String
        Dim moeda As String = String.Empty
        Dim sqlConnection1 As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlCommand
        sqlConnection1.Open()
        cmd.Connection = If(conn Is Nothing, sqlConnection1, conn)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT Moeda FROM USR_SOLRETOR3_VIEW_ERP_Clientes WHERE Cliente = @Cliente"
            cmd.Parameters.Add("@Cliente", SqlDbType.NVarChar).Value = codigo
            ' The outcomes match GetContacto: no row yields Nothing, a NULL Moeda yields
            ' String.Empty, and only SqlException propagates.
            moeda = cmd.ExecuteScalar()
        Catch ex As SqlException
            Throw
        Catch ex As Exception
        Finally
            sqlConnection1.Close()
        End Try
        Return moeda
    End Function

End Class

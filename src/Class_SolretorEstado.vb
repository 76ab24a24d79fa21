' Holds one state record (id, description, stock flag, multiplier, notes) and provides shared
' lookups against SQL Server through the connection string in Class_SolretorGlobais.conexao.
' GetLista loads the state catalogue from Tbl_Estados. The GetEstado* functions each query one
' movement table's state history by hash or document number, sort by intId descending and keep
' only the first row, so they return the most recently inserted state. Most lookups catch their
' exceptions and return a default (0, or an object with id 0 and empty notes) when nothing is
' read. getViewHistorico returns the whole history as a DataTable instead.
Imports System.Data.SqlClient

Public Class Class_SolretorEstado
    ''' <summary>
    ''' Starts at 0, so a lookup that finds no row hands back an object whose id is still 0.
    ''' </summary>
    Private intId As Integer = 0
    Private strDescricao As String
    Private bitStock As Boolean
    Private intMultiplicacao As Integer
    ''' <summary>
    ''' Initialised to an empty string, so Observacoes is never Nothing unless a caller assigns
    ''' Nothing.
    ''' </summary>
    Private _observacoes As String = String.Empty

    Public Property id() As Integer
        Get
            Return intId
        End Get
        Set(ByVal value As Integer)
            intId = value
        End Set
    End Property

    Public Property descricao() As String
        Get
            Return strDescricao
        End Get
        Set(ByVal value As String)
            strDescricao = value
        End Set
    End Property

    Public Property stock() As Boolean
        Get
            Return bitStock
        End Get
        Set(ByVal value As Boolean)
            bitStock = value
        End Set
    End Property

    Public Property multiplicacao() As Integer
        Get
            Return intMultiplicacao
        End Get
        Set(ByVal value As Integer)
            intMultiplicacao = value
        End Set
    End Property

    Public Property Observacoes() As String
        Get
            Return _observacoes
        End Get
        Set(ByVal value As String)
            _observacoes = value
        End Set
    End Property

    ''' <summary>
    ''' Only id and descricao are filled from the query, so stock and multiplicacao keep their
    ''' defaults (False and 0) on every returned item.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorEstado)
        Dim listaRetorno As List(Of Class_SolretorEstado) = New List(Of Class_SolretorEstado)()
        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim reader As SqlDataReader
        Dim bError As Boolean = False

        Try
            conn.Open()

            comm.Connection = conn
            comm.CommandText = "SELECT intId, strDescricao FROM Tbl_Estados"
            reader = comm.ExecuteReader()

            While reader.Read()
                ' Each row is converted inside its own Try, so a row whose conversion fails is
                ' skipped and the loop carries on with the next one.
                Try
                    Dim tmpClass As Class_SolretorEstado = New Class_SolretorEstado()
                    tmpClass.id = CInt(reader("intId"))
                    tmpClass.descricao = CStr(reader("strDescricao"))
                    listaRetorno.Add(tmpClass)
                Catch exe As Exception

                End Try
            End While
            reader.Close()
        Catch exc As Exception

        Finally
            conn.Close()
            reader = Nothing
            comm = Nothing
            conn = Nothing
        End Try

        Return listaRetorno
    End Function

    Public Shared Function GetEstadoFornecedor(ByVal hash As String) As Integer
        Dim estado As Integer

        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim bError As Boolean = False

        Try
            conn.Open()

            comm.Connection = conn
            ' ExecuteScalar takes the first column of the first row, and the descending order
            ' makes that the newest entry: rows intId 3 (state 1) and 7 (state 4) give 4.
            comm.CommandText = "SELECT intIdEstado FROM Mov_EncomendasFornecedor_Estados WHERE strHash = @Hash ORDER BY intId DESC"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            estado = comm.ExecuteScalar()
        Catch exc As Exception

        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return estado
    End Function

    ''' <summary>
    ''' The state id is read as an Integer and returned as text, so state 4 comes back as "4" and a
    ''' failed lookup as "0".
    ''' </summary>
    Public Shared Function GetEstadoCliente(ByVal hash As String) As String
        Dim estado As Integer = 0

        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim bError As Boolean = False

        Try
            conn.Open()

            comm.Connection = conn
            comm.CommandText = "SELECT intIdEstado FROM Mov_EncomendasCliente_Estados WHERE strHash = @Hash ORDER BY intId DESC"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            estado = comm.ExecuteScalar()
        Catch exc As Exception

        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return estado
    End Function

    Public Shared Function GetEstadoOF(ByVal hash As String) As Class_SolretorEstado
        Dim estado As New Class_SolretorEstado
        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim reader As SqlDataReader
        Dim bError As Boolean = False

        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT intIdEstado, strObs FROM Mov_OrdensFabrico_Estados WHERE strHash = @Hash ORDER BY intId DESC"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash

            reader = comm.ExecuteReader()
            ' Only the first row is read, which is the newest because of the descending order. A
            ' null strObs becomes an empty string.
            If reader.Read() Then
                estado.id = reader("intIdEstado")
                estado.Observacoes = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                reader.Close()
            End If
        Catch exc As Exception

        Finally
            conn.Close()
            reader = Nothing
            comm = Nothing
            conn = Nothing
        End Try

        Return estado
    End Function
    ''' <summary>
    ''' If conn is given, the command runs on it and inside trans, so the read can see uncommitted
    ''' changes from the caller's transaction. A private connection is still created and opened in
    ''' every case, but only that private one is closed in Finally; the caller's connection stays
    ''' open.
    ''' </summary>
    Public Shared Function GetEstadoOM(ByVal hash As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_SolretorEstado
        Dim estado As New Class_SolretorEstado
        Dim connConnection As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        ' This Open sits outside the Try, so a failure to connect reaches the caller instead of
        ' being swallowed.
        connConnection.Open()
        comm.Connection = If(conn, connConnection)
        If trans IsNot Nothing Then comm.Transaction = trans
        Dim bError As Boolean = False

        Try
            comm.CommandText = "SELECT intIdEstado, strObs FROM Mov_OrdensMontagem_Estados WHERE strHash = @Hash ORDER BY intId DESC"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash

            ' The Using block closes the reader even when reading fails, which frees a
            ' caller-supplied connection for its next command.
            Using reader = comm.ExecuteReader()
                If reader.Read() Then
                    estado.id = reader("intIdEstado")
                    estado.Observacoes = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                End If
            End Using
        Catch exc As Exception

        Finally
            connConnection.Close()
            comm = Nothing
            connConnection = Nothing
        End Try

        Return estado
    End Function

    Public Shared Function GetEstadoRequisicao(ByVal NumDoc As String) As Class_SolretorEstado
        Dim estado As New Class_SolretorEstado
        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim reader As SqlDataReader
        Dim bError As Boolean = False

        Try
            conn.Open()
            comm.Connection = conn
            ' Looks up by document number rather than hash. Apart from that, it follows the same
            ' newest-row-first pattern as GetEstadoOF.
            comm.CommandText = "SELECT intIdEstado, strObs FROM Mov_RequisicoesPedidoCotacao_Estados WHERE strNumDoc = @NumDoc ORDER BY intId DESC"
            comm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            reader = comm.ExecuteReader()
            If reader.Read() Then
                estado.id = reader("intIdEstado")
                estado.Observacoes = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                reader.Close()
            End If

        Catch exc As Exception

        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return estado
    End Function

    Public Shared Function GetEstadoPedidoCot(ByVal NumDoc As String) As Class_SolretorEstado
        Dim estado As New Class_SolretorEstado
        Dim conn As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As SqlCommand = New SqlCommand()
        Dim reader As SqlDataReader
        Dim bError As Boolean = False

        Try
            conn.Open()
            comm.Connection = conn
            ' Uses the same document-number lookup as GetEstadoRequisicao, but reads the
            ' quotation-request history table.
            comm.CommandText = "SELECT intIdEstado, strObs FROM Mov_PedidosCotacao_Estados WHERE strNumDoc = @NumDoc ORDER BY intId DESC"
            comm.Parameters.Add("@NumDoc", SqlDbType.NVarChar).Value = NumDoc

            reader = comm.ExecuteReader()
            If reader.Read() Then
                estado.id = reader("intIdEstado")
                estado.Observacoes = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                reader.Close()
            End If

        Catch exc As Exception

        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return estado
    End Function

    Public Shared Function getViewHistorico(ByVal tabela As String, ByVal hash As String) As DataTable
        Dim SQL As String

        ' Style 120 with VARCHAR(19) formats the registration date as yyyy-mm-dd hh:mi:ss, for
        ' example 2000-01-31 14:05:09. Login and user name are joined as "login - user". The query
        ' always reads the OrdensMontagem history view.
        SQL = "SELECT strEstado AS [col_hist_estado], strObs AS [col_hist_observacoes], " &
            "CONVERT(VARCHAR(19), dtmDataRegisto, 120) AS [col_hist_data], " &
            "(CONVERT(VARCHAR, strT1001Login) + ' - ' + CONVERT(VARCHAR, strT1001Utilizador)) AS [col_hist_utilizador] " &
            "FROM USR_SOLRETOR3_VIEW_OrdensMontagem_HistoricoEstados " &
            "WHERE strHash = @Hash ORDER BY dtmDataRegisto DESC"

        Dim table As New DataTable
        Try
            ' SqlDataAdapter opens and closes its own connection during Fill, so nothing here
            ' needs closing.
            Dim dataAdap As SqlDataAdapter = New SqlDataAdapter(SQL, Class_SolretorGlobais.conexao)
            dataAdap.SelectCommand.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            ' The invariant locale makes sorting and comparison in the table independent of the
            ' machine's regional settings.
            table.Locale() = System.Globalization.CultureInfo.InvariantCulture
            dataAdap.Fill(table)

        Catch ex As SqlException
            MessageBox.Show(ex.Message)
        End Try

        Return table
    End Function

End Class

' Maps rows of Tbl_Coloracoes (code, description, Pantone, audit stamps and a soft-delete flag)
' onto instances of this class and back. Find and GetDados set Codigo and call GetData, which
' fills the object from the row with that code. grava validates, asks isNew whether intId is
' already stored, and then inserts or updates; elimina sets the annulled flag. Both then reload
' the object by code. Every method takes an optional connection and transaction: when given,
' commands run on them, otherwise on a connection built from Class_SolretorGlobais.conexao. Errors
' raised while the save and delete commands run are reported through message and a False result.
Imports System.Data.SqlClient

Public Class Class_SolretorColoracao

    Public Property Id As Integer = 0
    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty
    Public Property Pantone As String = String.Empty
    ''' <summary>
    ''' Not nullable, so it keeps its default value until GetData finds a row.
    ''' </summary>
    Public Property DataRegisto As Date
    Public Property UserRegisto As String = String.Empty
    ''' <summary>
    ''' Nothing whenever the stored row has no alteration date; GetData clears it in that case.
    ''' </summary>
    Public Property DataAlteracao As Date? = Nothing
    Public Property UserAlteracao As String = String.Empty
    Public Property Anulado As Boolean = False
    Public Property DataAnulacao As Date? = Nothing
    Public Property UserAnulacao As String = String.Empty

    ''' <summary>
    ''' Holds the text of the last validation or database error. grava, elimina and insert reset it
    ''' to empty before they work, so a non-empty value after a call means that call failed.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Rows reported by the last insert, update or delete. It is 0 when delete finds the row
    ''' already annulled.
    ''' </summary>
    Private Property afected_rows As Integer = 0

    ''' <summary>
    ''' If no row has this code, GetData sets Id to 0 and leaves the other properties as they were,
    ''' so Id = 0 is the "not found" signal.
    ''' </summary>
    Public Sub Find(ByVal codigo As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)
        Me.Codigo = codigo
        Me.GetData(conn, trans)
    End Sub

    ''' <summary>
    ''' Returns a new instance even when the code is not found; callers must check Id &gt; 0 to know
    ''' whether it was loaded.
    ''' </summary>
    Public Shared Function GetDados(ByVal codigo As String, Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_SolretorColoracao
        Dim res = New Class_SolretorColoracao With {
            .Codigo = codigo
        }
        res.GetData(conn, trans)
        Return res
    End Function

    ''' <summary>
    ''' Reads the list of codes first and then loads each item with its own GetData call, so N codes
    ''' cost N + 1 queries. The connection from Class_SolretorGlobais.conexao is opened even when
    ''' conn is given, and it is closed in Finally. A passed connection must already be open and is
    ''' never closed here.
    ''' </summary>
    Public Shared Function GetLista(Optional mostrarEliminados As Boolean = False, Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorColoracao)

        Dim result = New List(Of Class_SolretorColoracao)()
        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            ' With mostrarEliminados = False the text becomes "SELECT strCodigo FROM
            ' Tbl_Coloracoes WHERE bitAnulado = 0 ORDER BY strCodigo ASC"; with True the WHERE
            ' part is empty, and annulled rows are listed too.
            comm.CommandText = "SELECT strCodigo FROM Tbl_Coloracoes " &
                                    If(Not mostrarEliminados, "WHERE bitAnulado = 0 ", "") &
                                    "ORDER BY strCodigo ASC"

            Using reader As SqlDataReader = comm.ExecuteReader()
                Do While reader.Read()
                    Dim item = New Class_SolretorColoracao With {
                        .Codigo = CStr(reader("strCodigo"))
                    }
                    item.GetData()
                    result.Add(item)
                Loop
                reader.Close()
            End Using

        Catch ex As Exception
            ' Rethrows the same exception to the caller after Finally closes the local connection;
            ' unlike most methods here, GetLista does not hide errors.
            Throw

        Finally
            local_conn.Close()
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Checks by code only and ignores bitAnulado, so an annulled code still counts as existing.
    ''' Any error while querying is swallowed and leaves the result False.
    ''' </summary>
    Public Shared Function Existe(ByVal codigo As String, Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean = False
        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT CASE WHEN EXISTS (" &
                               "     SELECT TOP 1 * " &
                               "     FROM Tbl_Coloracoes " &
                               "     WHERE strCodigo = @Codigo) THEN CAST(1 AS BIT) " &
                               "ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo

            result = CBool(comm.ExecuteScalar())

        Catch ex As Exception

        Finally
            local_conn.Close()
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Checks run in order and the first failure sets message and stops. The duplicate-code check
    ''' runs only for unsaved objects (_Id = 0), so updating an existing row with its own code
    ''' passes.
    ''' </summary>
    Private Function validate_save(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = "Código não válido"
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = "Descrição não válida"
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Pantone) Then
            message = "Pantone não válido"
            Return False
        End If

        If _Id = 0 AndAlso Existe(_Codigo, conn, trans) Then
            message = "Já existe um item com a mesma chave primária"
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Order is validate_save, then isNew, then insert or update, then a reload. After an insert
    ''' _Id is still 0 until the final GetData reads the new row back by strCodigo and sets it. For
    ''' example, saving a new item with Codigo "C1" inserts the row, and the reload fills Id,
    ''' DataRegisto and UserRegisto from the database.
    ''' </summary>
    Public Function grava(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean = False
        afected_rows = 0
        message = String.Empty

        If Not Me.validate_save(conn, trans) Then
            Return False
        End If

        Dim is_new As Boolean? = Me.isNew(conn, trans)
        ' isNew returns False both for an existing row and on error; a non-empty message is the
        ' only way to tell the error case apart.
        If Not String.IsNullOrEmpty(message) Then
            Return False
        End If

        If is_new Then

            'inserir
            result = Me.insert(conn, trans)

        ElseIf Not is_new Then

            'modificar
            If _Id = 0 Then
                ' Reached only when isNew found a row whose intId is 0, so it is treated as a key
                ' clash rather than an update.
                message = "Já existe um item com a mesma chave primária"
                Return result
            Else
                result = Me.update(conn, trans)
            End If

        End If

        'historico
        If result Then
            If afected_rows > 0 Then

            End If
        End If

        'reler Class do disco
        Me.GetData(conn, trans)

        Return result

    End Function

    ''' <summary>
    ''' Requires an Id of at least 1, so the object must have been loaded from the database (Find,
    ''' GetDados or a successful grava) before elimina is called.
    ''' </summary>
    Private Function validate_delete() As Boolean

        If _Id < 1 Then
            message = "Não foi possível determinar o ID"
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = "Código não válido"
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Rereads the row by code before deleting, so the annulled check uses the stored flag rather
    ''' than whatever the caller set in Anulado. Afterwards it reloads again, so Anulado,
    ''' DataAnulacao and UserAnulacao show the stored values.
    ''' </summary>
    Public Function elimina(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = False
        afected_rows = 0
        message = String.Empty

        If Not validate_delete() Then
            Return False

        Else
            'ler registo
            Me.GetData(conn, trans)
            If _Anulado Then
                message = "O item já se encontra eliminado"
                Return result

            Else
                'modificar
                result = Me.delete(conn, trans)

            End If

        End If

        'historico
        If result Then
            If afected_rows > 0 Then

            End If
        End If

        'reler Class do disco
        Me.GetData(conn, trans)

        Return result

    End Function

    ''' <summary>
    ''' The query returns 1 (new) when no row has intId = _Id and 0 when one does, so an unsaved
    ''' object with _Id = 0 is normally new. On an exception result becomes Nothing, message gets
    ''' the error text, and GetValueOrDefault turns that into False.
    ''' </summary>
    Private Function isNew(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean? = True
        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT CASE WHEN EXISTS (" &
                               "     SELECT TOP 1 * " &
                               "     FROM Tbl_Coloracoes " &
                               "     WHERE intId = @ID) THEN CAST(0 AS BIT) " &
                               "ELSE CAST(1 AS BIT) END"
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            result = CType(comm.ExecuteScalar(), Boolean?)

        Catch ex As Exception
            result = Nothing
            message = ex.Message
        Finally
            local_conn.Close()
        End Try

        Return result.GetValueOrDefault()

    End Function

    ''' <summary>
    ''' Only code, description, Pantone, the registration date (GETDATE() on the server) and the
    ''' current user are written. intId and the annulment columns are left to the database. The
    ''' Return inside Try still runs Finally, so the local connection is closed on both paths.
    ''' </summary>
    Private Function insert(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        afected_rows = 0
        message = String.Empty

        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "INSERT INTO Tbl_Coloracoes (strCodigo, strDescricao, " &
                                    "strPantone, dtmDataRegisto, strUserRegisto) " &
                                    "VALUES(@Codigo, @Descricao, @Pantone, " &
                                    "GETDATE(), @User)"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            comm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            comm.Parameters.Add("@Pantone", SqlDbType.VarChar).Value = _Pantone
            comm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            afected_rows = comm.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            message = ex.Message
            If TypeOf ex Is SqlException Then
                ' SQL Server error 2627 is a primary key or unique constraint violation. The
                ' duplicate-key text is put before the server message.
                If (TryCast(ex, SqlException)).Number = 2627 Then
                    message = "Já existe um item com a mesma chave primária" & vbNewLine & ex.Message
                End If
            End If
            Return False

        Finally
            local_conn.Close()
        End Try

    End Function

    Private Function update(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean = False

        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            ' When _Anulado is False this clears dtmDataAnulacao and strUserAnulacao and stamps
            ' the alteration date and user, so saving a soft-deleted item with Anulado = False
            ' restores it. When True it stamps the annulment unless the row is already annulled,
            ' and leaves the alteration fields as stored. strCodigo is never changed here.
            comm.CommandText = "UPDATE Tbl_Coloracoes SET strDescricao = @Descricao, strPantone = @Pantone, " &
                                    If(Not _Anulado, "dtmDataAlteracao = GETDATE(), ", "") &
                                    If(Not _Anulado, "strUserAlteracao = @User, ", "") &
                                    "bitAnulado = @Eliminado, " &
                                    "dtmDataAnulacao = " & If(_Anulado, "CASE WHEN bitAnulado = 1 THEN dtmDataAnulacao ELSE GETDATE() END", "NULL") & ", " &
                                    "strUserAnulacao = " & If(_Anulado, "CASE WHEN bitAnulado = 1 THEN strUserAnulacao ELSE @UserEliminado END", "@UserEliminado") & " " &
                                    "WHERE intId = @ID"
            comm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            comm.Parameters.Add("@Pantone", SqlDbType.VarChar).Value = _Pantone
            comm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Anulado
            ' When not annulled this sends DBNull, so the "@UserEliminado" branch of the SET
            ' clause writes NULL into strUserAnulacao.
            comm.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(_Anulado, Class_SolretorGlobais.GlobalUtilizador, DBNull.Value)
            comm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            afected_rows = comm.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            message = ex.Message
            If TypeOf ex Is SqlException Then
                If (TryCast(ex, SqlException)).Number = 2627 Then
                    message = "Já existe um item com a mesma chave primária" & vbNewLine & ex.Message
                End If
            End If
            Return False

        Finally
            local_conn.Close()
            comm = Nothing
            local_conn = Nothing

        End Try

    End Function

    Private Function delete(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim result As Boolean = False

        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "UPDATE Tbl_Coloracoes " &
                               "SET bitAnulado = @Eliminado, " &
                               "dtmDataAnulacao = GETDATE(), " &
                               "strUserAnulacao = @Eliminado_User " &
                               "WHERE intId = @Id AND " &
                               "NOT (bitAnulado = @Eliminado)"
            comm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            comm.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            comm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            afected_rows = comm.ExecuteNonQuery()

            Return True

        Catch ex As Exception
            result = False
            message = ex.Message

        Finally
            local_conn.Close()
            comm = Nothing
            local_conn = Nothing

        End Try

        Return result

    End Function

    ''' <summary>
    ''' Looks the row up by strCodigo, not by intId, so it can also serve as the reload after an
    ''' insert that does not yet know its Id. Exceptions are swallowed, leaving the fields as they
    ''' were. A missing row sets only _Id to 0.
    ''' </summary>
    Private Sub GetData(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)

        Dim local_conn = New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        local_conn.Open()
        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT intId, strCodigo, strDescricao, strPantone, dtmDataRegisto, " &
                               "strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitAnulado, " &
                               "dtmDataAnulacao, strUserAnulacao " &
                               "FROM Tbl_Coloracoes " &
                               "WHERE strCodigo = @Codigo"
            comm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo

            Using reader As SqlDataReader = comm.ExecuteReader
                If Not reader.Read() Then
                    Me._Id = 0
                    Return
                End If

                Me._Id = reader("intId")
                Me._Codigo = reader("strCodigo")
                Me._Descricao = reader("strDescricao")
                ' A NULL Pantone becomes an empty string. A row saved that way would fail
                ' validate_save until a Pantone is given.
                Me._Pantone = If(IsDBNull(reader("strPantone")), "", reader("strPantone"))
                Me._DataRegisto = reader("dtmDataRegisto")
                Me._UserRegisto = reader("strUserRegisto")

                ' The alteration and annulment fields are cleared when the row does not have them set.
                If Not IsDBNull(reader("dtmDataAlteracao")) Then
                    Me._DataAlteracao = reader("dtmDataAlteracao")
                    Me._UserAlteracao = reader("strUserAlteracao")
                Else
                    Me._DataAlteracao = Nothing
                    Me._UserAlteracao = String.Empty
                End If

                Me._Anulado = reader("bitAnulado")
                ' The annulment date and user are read only when the flag is set, so an unannulled
                ' row always yields Nothing and an empty string here.
                If Me.Anulado Then
                    Me._DataAnulacao = reader("dtmDataAnulacao")
                    Me._UserAnulacao = reader("strUserAnulacao")
                Else
                    Me._DataAnulacao = Nothing
                    Me._UserAnulacao = String.Empty
                End If

                reader.Close()
            End Using
        Catch ex As Exception

        Finally
            local_conn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the whole table, including annulled rows, with columns renamed to col_* names. The
    ''' local connection is never opened here: SqlDataAdapter.Fill opens a closed connection and
    ''' closes it again, while a passed connection that is already open is left open.
    ''' </summary>
    Public Shared Function GetView(Optional ByVal conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable

        Dim result As New DataTable
        Dim local_conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlCommand()

        comm.Connection = If(conn, local_conn)
        If trans IsNot Nothing Then
            comm.Transaction = trans
        End If

        comm.CommandText = "SELECT intId AS [col_id], " &
                                "strCodigo AS [col_codigo], " &
                                "strDescricao AS [col_descricao], " &
                                "strPantone AS [col_pantone], " &
                                "dtmDataRegisto AS [col_data_registo], " &
                                "strUserRegisto AS [col_user_registo], " &
                                "dtmDataAlteracao AS [col_data_alteracao], " &
                                "strUserAlteracao AS [col_user_alteracao], " &
                                "bitAnulado AS [col_eliminado], " &
                                "dtmDataAnulacao AS [col_data_eliminado], " &
                                "strUserAnulacao AS [col_user_eliminado] " &
                                "FROM Tbl_Coloracoes"

        Try
            Dim adapter = New SqlDataAdapter(comm)
            ' Setting InvariantCulture keeps the table's comparisons and formatting independent of
            ' the machine's regional settings.
            result.Locale = System.Globalization.CultureInfo.InvariantCulture
            adapter.Fill(result)
        Catch ex As System.Data.SqlClient.SqlException
            ' A SQL error is shown to the user in a message box and the table is returned empty or
            ' partly filled; other exception types propagate.
            MsgBox(ex.Message)
        End Try

        Return result
    End Function

End Class

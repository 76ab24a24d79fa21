' Maps rows of Tbl_Turnos (shifts with a start and end time) to objects and back with SqlClient,
' opening a new connection from Class_SolretorGlobais.conexao for every query. Shared functions
' read lists, counts, descriptions and a grid view, while an instance loads itself by code through
' getData. grava validates the fields and asks isNew whether intId already exists, then runs
' insert or update. elimina validates, reloads and soft-deletes by setting bitEliminado. Both
' write paths end with getData, so the instance matches the database afterwards, and both report
' failure through message instead of raising exceptions.
Imports System.Data.SqlClient

Public Class Class_SolretorTurno

    ''' <summary>
    ''' _Id mirrors intId, which the database generates because insert never supplies it. 0 marks an
    ''' object not yet stored, and update, delete and isNew all match rows by this value.
    ''' </summary>
    Private _Id As Int32 = 0
    Private _Codigo As String = String.Empty
    Private _Descricao As String = String.Empty
    ''' <summary>
    ''' Inicio and Fim are sent as SQL time values. grava rejects them only when they are equal, so
    ''' an end earlier than the start, such as 22:00 to 06:00, is accepted.
    ''' </summary>
    Private _Inicio As TimeSpan = TimeSpan.Zero
    Private _Fim As TimeSpan = TimeSpan.Zero
    Private _DataRegisto As Date
    Private _UserRegisto As String = String.Empty
    Private _DataAlteracao As Date
    Private _UserAlteracao As String = String.Empty
    ''' <summary>
    ''' _Eliminado marks a soft delete. update writes it back and uses it to decide whether to stamp
    ''' the change audit columns or the deletion audit columns.
    ''' </summary>
    Private _Eliminado As Boolean = False
    Private _DataEliminado As Date
    Private _UserEliminado As String = String.Empty

    Public Property Id As Int32
        Get
            Return _Id
        End Get
        Set(ByVal value As Int32)
            _Id = value
        End Set
    End Property

    Public Property Codigo As String
        Get
            Return _Codigo
        End Get
        Set(ByVal value As String)
            _Codigo = value
        End Set
    End Property

    Public Property Descricao As String
        Get
            Return _Descricao
        End Get
        Set(ByVal value As String)
            _Descricao = value
        End Set
    End Property

    Public Property Inicio As TimeSpan
        Get
            Return _Inicio
        End Get
        Set(ByVal value As TimeSpan)
            _Inicio = value
        End Set
    End Property

    Public Property Fim As TimeSpan
        Get
            Return _Fim
        End Get
        Set(ByVal value As TimeSpan)
            _Fim = value
        End Set
    End Property

    Public Property DataRegisto As Date
        Get
            Return _DataRegisto
        End Get
        Set(ByVal value As Date)
            _DataRegisto = value
        End Set
    End Property

    Public Property UserRegisto As String
        Get
            Return _UserRegisto
        End Get
        Set(ByVal value As String)
            _UserRegisto = value
        End Set
    End Property

    Public Property DataAlteracao As Date
        Get
            Return _DataAlteracao
        End Get
        Set(ByVal value As Date)
            _DataAlteracao = value
        End Set
    End Property

    Public Property UserAlteracao As String
        Get
            Return _UserAlteracao
        End Get
        Set(ByVal value As String)
            _UserAlteracao = value
        End Set
    End Property

    Public Property Eliminado As Boolean
        Get
            Return _Eliminado
        End Get
        Set(ByVal value As Boolean)
            _Eliminado = value
        End Set
    End Property

    Public Property DataEliminado As Date
        Get
            Return _DataEliminado
        End Get
        Set(ByVal value As Date)
            _DataEliminado = value
        End Set
    End Property

    Public Property UserEliminado As String
        Get
            Return _UserEliminado
        End Get
        Set(ByVal value As String)
            _UserEliminado = value
        End Set
    End Property

''' <summary>
''' message holds the text of the last failure. grava and elimina clear it on entry, and isNew and
''' IsAssociadoHorario store exception text in it.
''' </summary>
Public Property message As String = String.Empty
''' <summary>
''' afected_rows receives the row count from the last insert, update or delete. delete can succeed
''' with a count of 0 when the row was already flagged.
''' </summary>
Private Property afected_rows As Int32 = 0

    ''' <summary>
    ''' Find reloads this same instance by code, overwriting earlier values wherever a matching row
    ''' supplies them.
    ''' </summary>
    Public Sub Find(ByVal codigo As String)
        _Codigo = codigo
        Me.getData()
    End Sub

    ''' <summary>
    ''' GetDados builds a fresh instance, so when the code is missing the result has Id 0 and
    ''' default values everywhere except Codigo.
    ''' </summary>
    Public Shared Function GetDados(ByVal codigo As String) As Class_SolretorTurno
        Dim classe As New Class_SolretorTurno
        classe.Codigo = codigo
        classe.getData()

        Return classe
    End Function

    ''' <summary>
    ''' Deleted shifts are included unless the flag says otherwise, which is the opposite default to
    ''' GetNumTurnos. Each object carries only code, description, times and flag, so Id and the
    ''' audit fields stay at their defaults. A failure while opening or reading returns whatever was
    ''' collected so far, possibly an empty list.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal mostrarEliminados As Boolean = True) As List(Of Class_SolretorTurno)

        Dim lista As New List(Of Class_SolretorTurno)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Dim reader As SqlDataReader

        Try
            conn.Open()

            sqlComm.Connection = conn
            ' The optional filter is one of two fixed strings chosen by the flag, so this query
            ' needs no parameter.
            sqlComm.CommandText = "SELECT strCodigo, strDescricao, tInicio, tFim, bitEliminado " +
                "FROM Tbl_Turnos " +
                If(Not mostrarEliminados, "WHERE bitEliminado = 0", "")

            reader = sqlComm.ExecuteReader()
            While reader.Read()
                Dim classe As New Class_SolretorTurno
                ' A row that fails any conversion, for example one with a NULL description, is
                ' skipped silently and the loop moves on to the next row.
                Try
                    classe.Codigo = reader("strCodigo")
                    classe.Descricao = reader("strDescricao")
                    classe.Inicio = CType(reader("tInicio"), TimeSpan)
                    classe.Fim = CType(reader("tFim"), TimeSpan)
                    classe.Eliminado = reader("bitEliminado")

                    lista.Add(classe)
                Catch ex As Exception

                End Try

            End While

            reader.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            reader = Nothing
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return lista

    End Function

    ''' <summary>
    ''' For a schedule code, this overload reads the linked shift codes from Tbl_Horario_Turno and
    ''' loads each one with getData. Each getData opens its own connection while this reader stays
    ''' open. Deleted shifts are included.
    ''' </summary>
    Public Shared Function GetLista(ByVal codigo_horario As String) As List(Of Class_SolretorTurno)

        Dim lista As New List(Of Class_SolretorTurno)
        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Dim reader As SqlDataReader

        Try
            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT strCod_Tur FROM Tbl_Horario_Turno WHERE strCod_Hor = @CodigoHorario"
            sqlComm.Parameters.Add("@CodigoHorario", SqlDbType.VarChar).Value = codigo_horario

            reader = sqlComm.ExecuteReader()
            While reader.Read()
                Dim classe As New Class_SolretorTurno
                ' If the code cannot be read, the object keeps an empty code. getData still runs
                ' against that empty code, and the object is still added to the list.
                Try
                    classe.Codigo = reader("strCod_Tur")
                Catch ex As Exception

                End Try

                classe.getData()

                lista.Add(classe)
            End While

            reader.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            reader = Nothing
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return lista

    End Function

    ''' <summary>
    ''' Existe checks the code only, whatever bitEliminado holds, so the code of a deleted shift
    ''' still counts as taken. Any database error returns False.
    ''' </summary>
    Public Shared Function Existe(ByVal codigo As String) As Boolean

        Dim encontrado As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Turnos WHERE strCodigo = @Codigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sqlComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            ' ExecuteScalar returns the boxed BIT produced by the CASE expression, and it converts
            ' implicitly to Boolean.
            encontrado = sqlComm.ExecuteScalar()

        Catch ex As Exception
            encontrado = False
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return encontrado

    End Function

    ''' <summary>
    ''' grava runs the field checks first, then a duplicate-code check for new objects, then lets
    ''' isNew choose between insert and update by Id. It returns True only when the SQL ran without
    ''' error, and leaves the reason for a False result in message.
    ''' </summary>
    Public Function grava() As Boolean
        Dim result As Boolean = False
        Me.afected_rows = 0
        Me.message = String.Empty


        If (String.IsNullOrWhiteSpace(_Id)) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_invalid_id
            Return result
        End If

        If (String.IsNullOrWhiteSpace(_Codigo)) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_invalid_cod
            Return result
        End If

        If (String.IsNullOrWhiteSpace(_Descricao)) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_invalid_descricao
            Return result
        End If

        ' Only equal times are refused. For example, 08:00 to 08:00 stops here, while 08:00 to
        ' 07:59 passes.
        If (_Inicio = _Fim) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_invalid_intervalo
            Return result
        End If

        ' Only a new object (Id 0) is checked against existing codes. A stored row keeps its code
        ' anyway, because update never writes strCodigo.
        If (_Id = 0) AndAlso (Class_SolretorTurno.Existe(_Codigo)) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_save_duplicated
            Return result
        End If

        ' isNew returns Nothing on a database error and sets message. That is why message is
        ' tested next, before novo is used.
        Dim novo As Boolean? = Me.isNew()
        If Not String.IsNullOrEmpty(Me.message) Then
            Return result
        End If

        ' True means no row has this intId, so insert runs and the database assigns the id. For
        ' example, Id 0 with an unused code "T1" inserts a row, and the closing getData then picks
        ' up the new id.
        If novo Then
            result = Me.insert
        ElseIf Not novo Then
            ' Reaching this point with Id 0 means a row with intId 0 exists, and it is reported as
            ' a duplicate instead of being overwritten.
            If (_Id = 0) Then
                Me.message = Class_SolretorTurno.Mensagens.msg_save_duplicated
                Return result
            End If

            ' update matches by intId and leaves strCodigo unchanged, so the reload by code that
            ' follows finds the same row.
            result = Me.update
        End If

        ' On inserts and updates we should get data
        Me.getData

        Return result
    End Function

    ''' <summary>
    ''' A shift blocks deletion only through links to schedules whose bitEliminado is 0. A database
    ''' error reports True, so deletion is refused, and leaves the exception text in message.
    ''' </summary>
    Private Function IsAssociadoHorario() As Boolean
        Dim existe As Boolean = True

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Horario_Turno WHERE strCod_Tur = @CodTurno AND (SELECT bitEliminado FROM Tbl_Horarios WHERE strCodigo = strCod_Hor) = 0) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sqlComm.Parameters.Add("@CodTurno", SqlDbType.VarChar).Value = _Codigo
            existe = sqlComm.ExecuteScalar()

        Catch ex As Exception
            existe = True
            Me.message = ex.Message
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return existe
    End Function

    ''' <summary>
    ''' validate_delete checks the object's current state. A code must be set, the object must not
    ''' already be flagged as deleted, and the shift must not be linked to an active schedule. Each
    ''' failure sets message.
    ''' </summary>
    Private Function validate_delete() As Boolean

        If (String.IsNullOrWhiteSpace(_Codigo)) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_invalid_cod
            Return False
        End If

        ' The flag checked here is whatever the object currently holds, which may not have been
        ' loaded from the database. elimina checks it again after reloading.
        If (Eliminado = True) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_deleted
            Return False
        End If

        If Me.IsAssociadoHorario Then
            Me.message = Class_SolretorTurno.Mensagens.msg_associado
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' elimina validates, reloads from the database, checks the deletion flag again, runs delete,
    ''' and reloads once more so that Eliminado and the deletion audit fields reflect the stored
    ''' row.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim result As Boolean = False
        Me.afected_rows = 0
        Me.message = String.Empty

        If Not (Me.validate_delete()) Then
            Return False
        End If

        Me.getData()

        ' After the reload this flag comes from the database row, which covers an object that was
        ' stale when validate_delete ran.
        If (_Eliminado) Then
            Me.message = Class_SolretorTurno.Mensagens.msg_deleted
            Return result
        End If


        ' delete matches by Id, which the reload has just taken from the row found by code.
        result = Me.delete

        Me.getData

        Return result
    End Function

    ''' <summary>
    ''' isNew answers by intId. It returns True when no row has that id, False when one exists, and
    ''' Nothing when the query fails.
    ''' </summary>
    Private Function isNew() As Boolean?
        Dim existe As Boolean? = True

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn

            ' The CASE inverts EXISTS, so an existing row maps to 0 (not new) and a missing one
            ' maps to 1 (new).
            sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Turnos WHERE intId = @ID) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            existe = sqlComm.ExecuteScalar()

        Catch ex As Exception

            existe = Nothing
            Me.message = ex.Message

        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return existe
    End Function

    ''' <summary>
    ''' insert adds a row from the code, description and times. The registration date comes from the
    ''' server's GETDATE() and the user from Class_SolretorGlobais.GlobalUtilizador. The new id is
    ''' not read back here; grava's closing getData supplies it.
    ''' </summary>
    Private Function insert() As Boolean
        Me.afected_rows = 0
        Me.message = String.Empty
        Dim result As Boolean

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try
            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "INSERT INTO Tbl_Turnos (strCodigo, strDescricao, tInicio, tFim, dtmDataRegisto, strUserRegisto) VALUES(@Codigo, @Descricao, @Inicio, @Fim, GETDATE(), @User)"
            sqlComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sqlComm.Parameters.Add("@Inicio", SqlDbType.Time).Value = _Inicio
            sqlComm.Parameters.Add("@Fim", SqlDbType.Time).Value = _Fim
            sqlComm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            Me.afected_rows = sqlComm.ExecuteNonQuery()
            result = True

        Catch ex As Exception

            Me.message = Class_SolretorTurno.Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message

            ' SQL Server error 2627 is a primary key or unique constraint violation, so when the
            ' table's key rejects the row, the duplicate message replaces the generic save error.
            If (TypeOf ex Is SqlException) Then
                If ((TryCast(ex, SqlException).Number) = 2627) Then
                    Me.message = Class_SolretorTurno.Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If

            result = False

        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' update rewrites the description, the times and the deletion state of the row with this
    ''' intId. strCodigo is never changed.
    ''' </summary>
    Private Function update() As Boolean
        Dim result As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            ' The SET list depends on _Eliminado. When it is False, the change date and user are
            ' stamped and dtmDataEliminado becomes NULL. When it is True, the change columns keep
            ' their values and dtmDataEliminado gets GETDATE().
            sqlComm.CommandText = "UPDATE Tbl_Turnos SET " +
                                "strDescricao = @Descricao, " +
                                 "tInicio = @Inicio, " +
                                 "tFim = @Fim, " +
                 If(Not _Eliminado, "dtmDataAlteracao = GETDATE(), ", "") +
                  If(Not _Eliminado, "strUserAlteracao = @User, ", "") +
                                "bitEliminado = @Eliminado, " +
                                "dtmDataEliminado = " + If(_Eliminado, "GETDATE()", "NULL") + ", " +
                                "strUserEliminado = @UserEliminado " +
                                "WHERE intId = @ID"

            sqlComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sqlComm.Parameters.Add("@Inicio", SqlDbType.Time).Value = _Inicio
            sqlComm.Parameters.Add("@Fim", SqlDbType.Time).Value = _Fim
            sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
            ' This matches the SQL above: the deleting user is cleared to NULL for an active shift
            ' and set to the current user for a deleted one.
            sqlComm.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Not (_Eliminado), DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)
            sqlComm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            Me.afected_rows = sqlComm.ExecuteNonQuery()
            result = True

        Catch ex As Exception
            Me.message = Class_SolretorTurno.Mensagens.msg_save_error + vbNewLine + "ERROR: " + ex.Message

            If (TypeOf ex Is SqlException) Then
                If ((TryCast(ex, SqlException).Number) = 2627) Then
                    Me.message = Class_SolretorTurno.Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If

            result = False

        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' delete flags the row and stamps the date and user instead of removing it. The NOT condition
    ''' makes a repeated call change nothing, yet it still returns True, with afected_rows at 0.
    ''' </summary>
    Private Function delete() As Boolean
        Dim result As Boolean = False

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "UPDATE Tbl_Turnos SET " +
                                  "bitEliminado = @Eliminado, " +
                                  "dtmDataEliminado = GETDATE(), " +
                                  "strUserEliminado = @Eliminado_User " +
                                  "WHERE intId = @Id AND NOT (bitEliminado = @Eliminado)"

            sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            sqlComm.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            sqlComm.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            Me.afected_rows = sqlComm.ExecuteNonQuery()
            result = True

        Catch ex As Exception
            result = False
            Me.message = Class_SolretorTurno.Mensagens.msg_delete_error + vbNewLine + "ERROR: " + ex.Message
        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Loads by code. When no row matches, Id is reset to 0, every other field keeps its previous
    ''' value and no error is raised. A NULL column skips its whole group, so a missing dtmDataAlteracao also leaves
    ''' UserAlteracao unchanged.
    ''' </summary>
    Private Sub getData()

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand
        Dim reader As SqlDataReader

        Try
            conn.Open()

            sqlComm.Connection = conn
            ' The row is found by code, not by Id, which is how an object with Id 0 gets its
            ' database id after insert.
            sqlComm.CommandText = "SELECT intId, strCodigo, strDescricao, tInicio, tFim, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Tbl_Turnos WHERE strCodigo = @Codigo"
            sqlComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            reader = sqlComm.ExecuteReader
            If Not reader.Read() Then _Id = 0

            Try
                _Id = CType(reader("intId"), Integer)
                _Codigo = reader("strCodigo")
                _Descricao = reader("strDescricao")
                _Inicio = CType(reader("tInicio"), TimeSpan)
                _Fim = CType(reader("tFim"), TimeSpan)
            Catch ex As Exception

            End Try

            Try
                _DataRegisto = reader("dtmDataRegisto")
                _UserRegisto = reader("strUserRegisto")
            Catch ex As Exception

            End Try

            Try
                _DataAlteracao = reader("dtmDataAlteracao")
                _UserAlteracao = reader("strUserAlteracao")
            Catch ex As Exception

            End Try

            _Eliminado = CType(reader("bitEliminado"), Boolean)
            Try
                _DataEliminado = reader("dtmDataEliminado")
                _UserEliminado = reader("strUserEliminado")
            Catch ex As Exception
            End Try

            reader.Close()

        Catch ex As Exception

        Finally
            conn.Close()
            reader = Nothing
            sqlComm = Nothing
            conn = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' getDescricao returns String.Empty on a database error or a NULL description. When no row
    ''' matches, ExecuteScalar gives Nothing, so the result is Nothing rather than an empty string.
    ''' </summary>
    Public Shared Function getDescricao(ByVal codigo As String) As String

        Dim descricao As String = String.Empty

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT strDescricao FROM Tbl_Turnos WHERE strCodigo = @Codigo"
            sqlComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo
            descricao = sqlComm.ExecuteScalar()

        Catch ex As Exception

        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return descricao

    End Function

    ''' <summary>
    ''' Counts only active shifts by default, unlike GetLista. Any error returns 0.
    ''' </summary>
    Public Shared Function GetNumTurnos(Optional ByVal ContarEliminados As Boolean = False) As Int32

        Dim num As Int32 = 0

        Dim conn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlComm As New SqlCommand

        Try

            conn.Open()

            sqlComm.Connection = conn
            sqlComm.CommandText = "SELECT COUNT(*) FROM Tbl_Turnos " +
                If(Not ContarEliminados, "WHERE bitEliminado = 0", "")

            num = sqlComm.ExecuteScalar()

        Catch ex As Exception

        Finally
            conn.Close()
            sqlComm = Nothing
            conn = Nothing
        End Try

        Return num

    End Function


    ''' <summary>
    ''' getView returns every shift, deleted ones included, with columns renamed to col_turnos_
    ''' names. The adapter opens and closes its own connection during Fill.
    ''' </summary>
    Public Shared Function getView() As DataTable

        Dim dttView As New DataTable
        Dim sql As String = "SELECT intId AS [col_turnos_id]" +
                            ", strCodigo AS [col_turnos_codigo]" +
                            ", strDescricao AS [col_turnos_descricao]" +
                            ", tInicio AS [col_turnos_inicio]" +
                            ", tFim AS [col_turnos_fim]" +
                            ", dtmDataRegisto AS [col_turnos_data_registo]" +
                            ", strUserRegisto AS [col_turnos_user_registo]" +
                            ", dtmDataAlteracao AS [col_turnos_data_alteracao]" +
                            ", strUserAlteracao AS [col_turnos_user_alteracao]" +
                            ", CAST(bitEliminado AS BIT) AS [col_turnos_eliminado]" +
                            ", dtmDataEliminado AS [col_turnos_data_eliminado]" +
                            ", strUserEliminado AS [col_turnos_user_eliminado]" +
                            " FROM Tbl_Turnos"

        Try
            Dim daTb As New SqlDataAdapter(sql, Class_SolretorGlobais.conexao)
            ' The locale is set before filling, so the table's formatting and comparisons use the
            ' invariant culture instead of the user's regional settings.
            dttView.Locale = Globalization.CultureInfo.InvariantCulture
            daTb.Fill(dttView)
        Catch excepcao As SqlException
            MsgBox(excepcao.Message)
        End Try

        Return dttView
    End Function

    ''' <summary>
    ''' Mensagens holds the Portuguese texts that are placed in message. They are Shared fields
    ''' rather than constants, so they can be reassigned at runtime.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "ID não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_invalid_intervalo As String = "Intervalo não válido."
        Public Shared msg_save_success As String = "Turno gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar turno."
        Public Shared msg_save_duplicated As String = "Já existe um turno com o mesmo código."
        Public Shared msg_deleted As String = "Turno já eliminado."
        Public Shared msg_delete_error As String = "Erro ao eliminar turno."
        Public Shared msg_associado As String = "Não é possível eliminar turno associado a horário."
    End Structure

End Class

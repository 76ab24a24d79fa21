' Loads, lists, validates, saves and soft-deletes schedule records in the Tbl_Horarios table,
' together with the shift codes linked to each schedule in Tbl_Horario_Turno. Shared functions
' read lists, existence flags and DataTable views straight from SQL Server. Instance operations
' work on one record. grava validates, inserts or updates the header row, then rewrites the shift
' links in one transaction. elimina checks that no machine using the schedule has current or
' future orders before flagging the row as deleted. Both finish with getData, which reloads the
' instance by its code, so in-memory edits are replaced by what the database holds.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class Class_SolretorHorario

#Region "Dados dos horarios"

    ''' <summary>
    ''' 0 marks a record that getData did not find. isNew and validate_save treat 0 as a schedule
    ''' not yet stored, so insert is chosen over update.
    ''' </summary>
    Private _Id As Integer = 0
    Private _Codigo As String = String.Empty
    Private _Descricao As String = String.Empty

    ''' <summary>
    ''' GravaTurnos writes this list to Tbl_Horario_Turno, and getData replaces it with a freshly
    ''' loaded list. A caller's list reference can stop being the one this instance holds.
    ''' </summary>
    Private _Turnos As New List(Of Class_SolretorTurno)

    Private _DataInicio As DateTime

    Private _DataRegisto As DateTime
    Private _UserRegisto As String = String.Empty
    Private _DataAlteracao As DateTime
    Private _UserAlteracao As String = String.Empty
    ''' <summary>
    ''' update reads this flag to choose which audit columns to set: alteration fields when false,
    ''' deletion date and user when true.
    ''' </summary>
    Private _Eliminado As Boolean = False
    Private _DataEliminado As DateTime
    Private _UserEliminado As String = String.Empty

    Public Property Id As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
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

    Public Property Turnos As List(Of Class_SolretorTurno)
        Get
            Return _Turnos
        End Get
        Set(ByVal value As List(Of Class_SolretorTurno))
            _Turnos = value
        End Set
    End Property

    Public Property DataInicio As DateTime
        Get
            Return _DataInicio
        End Get
        Set(ByVal value As DateTime)
            _DataInicio = value
        End Set
    End Property

    Public Property DataRegisto As DateTime
        Get
            Return _DataRegisto
        End Get
        Set(ByVal value As DateTime)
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

    Public Property DataAlteracao As DateTime
        Get
            Return _DataAlteracao
        End Get
        Set(ByVal value As DateTime)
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

    Public Property DataEliminado As DateTime
        Get
            Return _DataEliminado
        End Get
        Set(ByVal value As DateTime)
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

#End Region

#Region "Funções e métodos"

    ''' <summary>
    ''' Holds the user-facing text of the last validation failure or database error. grava and
    ''' elimina clear it at the start, so it only describes the latest call.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Receives the row count from the last ExecuteNonQuery in insert, update, delete or
    ''' GravaTurnos.
    ''' </summary>
    Private Property afected_rows As Integer = 0

    ''' <summary>
    ''' The parameter is untyped and is assigned straight to the code field. Any value reaching it
    ''' is converted to String before getData searches for it.
    ''' </summary>
    Public Sub Find(codigo)
        _Codigo = codigo
        getData()
    End Sub

    ''' <summary>
    ''' Builds a new instance rather than changing an existing one. If no row has the code, the
    ''' result keeps that code with Id 0 and empty fields.
    ''' </summary>
    Public Shared Function GetDados(codigo As String) As Class_SolretorHorario
        Dim ret As New Class_SolretorHorario With {.Codigo = codigo}
        ret.getData()
        Return ret
    End Function

    ''' <summary>
    ''' With the default True, every row is returned, deleted ones included. Passing False adds the
    ''' bitEliminado = 0 filter. Only code, description and deletion flag are filled in.
    ''' </summary>
    Public Shared Function GetLista(Optional ByVal mostrarEliminados As Boolean = True) As List(Of Class_SolretorHorario)
        Dim lista As New List(Of Class_SolretorHorario)
        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand
        Dim sql_reader As SqlDataReader

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "SELECT strCodigo, strDescricao, bitEliminado FROM Tbl_Horarios " + If(Not mostrarEliminados, "WHERE bitEliminado = 0", "")
            sql_reader = sql_cmd.ExecuteReader()

            ' A row whose columns cannot be assigned, for example a NULL description, is skipped
            ' by the inner Catch while the rest continue. A failure to open or query leaves the
            ' list empty, or partly filled, with no message.
            While sql_reader.Read()
                Dim tmp As New Class_SolretorHorario

                Try
                    tmp.Codigo = sql_reader.Item("strCodigo")
                    tmp.Descricao = sql_reader.Item("strDescricao")
                    tmp.Eliminado = sql_reader.Item("bitEliminado")

                    lista.Add(tmp)
                Catch ex As Exception
                End Try
            End While

            sql_reader.Close()

        Catch ex As Exception
        Finally
            sql_con.Close()
            sql_reader = Nothing
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Reads the linked shift codes first, then replaces each placeholder with the full shift
    ''' returned by Class_SolretorTurno.GetDados. The result holds one lookup result per link row.
    ''' </summary>
    Public Shared Function getTurnos(horario As String) As List(Of Class_SolretorTurno)
        Dim lista As New List(Of Class_SolretorTurno)
        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand
        Dim sql_reader As SqlDataReader

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "SELECT strCod_Tur FROM Tbl_Horario_Turno WHERE strCod_Hor = @Horario"
            sql_cmd.Parameters.Add("@Horario", SqlDbType.NVarChar).Value = horario
            sql_reader = sql_cmd.ExecuteReader()

            While sql_reader.Read()
                Dim tmp As New Class_SolretorTurno

                Try
                    tmp.Codigo = sql_reader.Item("strCod_Tur")
                    tmp = Class_SolretorTurno.GetDados(tmp.Codigo)

                    lista.Add(tmp)
                Catch ex As Exception
                End Try
            End While

            sql_reader.Close()

        Catch ex As Exception
        Finally
            sql_con.Close()
            sql_reader = Nothing
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return lista
    End Function

    ''' <summary>
    ''' Checks by code, not by intId, and counts deleted rows as existing too. Any error, such as a
    ''' failed connection, reports False.
    ''' </summary>
    Public Shared Function Existe(codigo As String) As Boolean
        Dim ret As Boolean = False

        Dim sql_con As New SqlConnection(conexao)
        Dim sql_cmd As New SqlCommand

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Horarios WHERE strCodigo = @Codigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            sql_cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo

            ' The BIT result arrives as a Boolean object and is converted implicitly to the return
            ' value.
            ret = sql_cmd.ExecuteScalar()

        Catch ex As Exception
            ret = False
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

#Region "Grava"

    ''' <summary>
    ''' Replaces all shift links of this schedule with the current _Turnos list in a single batch
    ''' inside one transaction. Either the delete and every insert commit together or all are rolled
    ''' back. The connection is opened before the Try, so an open failure reaches the caller of
    ''' grava instead of setting message.
    ''' </summary>
    Private Function GravaTurnos() As Boolean
        Dim ret As Boolean = True
        message = String.Empty

        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand

        sql_con.Open()
        Dim sql_trans As SqlTransaction = sql_con.BeginTransaction

        Try

            sql_cmd.Connection = sql_con
            sql_cmd.Transaction = sql_trans
            ' The DELETE runs first in the same batch, so links removed from _Turnos disappear. An
            ' empty list would leave the schedule with no links, which validate_save prevents.
            sql_cmd.CommandText = "DELETE FROM Tbl_Horario_Turno WHERE strCod_Hor = @Codigo"

            ' GRAVA LISTA DE TURNOS
            Dim n As Integer = 0
            ' Each shift gets its own numbered parameters. For two shifts the batch uses @Turno0,
            ' @UserTurno0, @Turno1 and @UserTurno1, while all rows share @Codigo. The registration
            ' date is written as a literal built by DateToQuery instead of as a parameter.
            For Each t In _Turnos
                sql_cmd.CommandText += vbCrLf & "INSERT INTO Tbl_Horario_Turno (strCod_Hor, strCod_Tur, dtmDataRegisto, strUserRegisto) " &
                    "VALUES(@Codigo, @Turno" & n & ", " & Class_SolretorGlobais.DateToQuery(t.DataRegisto, True) & ", @UserTurno" & n & ")"
                sql_cmd.Parameters.Add("@Turno" & n, SqlDbType.VarChar).Value = If(t.Codigo, String.Empty)
                sql_cmd.Parameters.Add("@UserTurno" & n, SqlDbType.VarChar).Value = If(t.UserRegisto, String.Empty)
                n += 1
            Next

            ' @Codigo is added after the loop. It is referenced by the DELETE and by every INSERT,
            ' so a single parameter serves them all.
            sql_cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            afected_rows = sql_cmd.ExecuteNonQuery

            ret = True
            sql_trans.Commit()

        Catch ex As Exception
            message = Class_SolretorHorario.Mensagens.msg_save_error + vbCrLf + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException Then
                ' 2627 is the SQL Server error number for a primary key or unique constraint
                ' violation. Here that means the same shift is listed twice for this schedule.
                If DirectCast(ex, SqlException).Number = 2627 Then ' Error de duplicate key
                    message = Class_SolretorHorario.Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If

            sql_trans.Rollback()
            ret = False
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_trans = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, leaving its text in message. The
    ''' duplicate-code lookup runs only when _Id is 0, so an existing record keeps its own code
    ''' without clashing with itself. A schedule must have at least one shift.
    ''' </summary>
    Private Function validate_save() As Boolean
        If String.IsNullOrWhiteSpace(_Id) Then
            message = Mensagens.msg_invalid_id
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Descricao) Then
            message = Mensagens.msg_invalid_descricao
            Return False
        End If

        If _Id = 0 Then
            If Existe(_Codigo) Then
                message = Mensagens.msg_save_duplicated
                Return False
            End If
        End If

        If _Turnos.Count < 1 Then
            message = Mensagens.msg_invalid_turnos
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs validation, then an insert or update of the header row. Shift links are written only if
    ''' that step succeeded. getData runs whatever the outcome, so after an insert the instance
    ''' receives the new intId found by its code.
    ''' </summary>
    Public Function grava() As Boolean
        Dim ret As Boolean = False
        afected_rows = 0
        message = String.Empty

        If Not validate_save() Then Return False

        ' isNew returns Nothing when its query fails. Then neither branch runs, ret stays False,
        ' shift links are not touched, and message holds the exception text.
        Dim novo As Boolean? = isNew()
        If novo Then
            ret = insert()
        ElseIf Not novo Then
            ' This branch is reached only when a row with intId 0 exists. The save is refused as a
            ' duplicate rather than updating that row.
            If _Id = 0 Then
                message = Mensagens.msg_save_duplicated
                Return ret
            End If

            ' An update is blocked under the same condition as a delete: a machine using this
            ' schedule has an order running now or starting later.
            If Not validate_update() Then
                ret = False
            Else
                ret = update()
            End If
        End If

        If ret Then ' Se correu ok
            ret = GravaTurnos()
        End If

        ' Volta a carregar os dados da base de dados
        getData()
        Return ret
    End Function

#End Region

#Region "Elimina"

    ''' <summary>
    ''' Takes every machine returned by Class_SolretorMaquina.GetListaHorario for this code and
    ''' stops at the first with either an order covering the current time or an order from now on.
    ''' No machines, or none with such orders, gives False.
    ''' </summary>
    Private Function VaiSerUtilizado(codigo) As Boolean
        For Each m In Class_SolretorMaquina.GetListaHorario(codigo)
            ' Se esta linha ou máquina tiver documentos a decorrer bloquear eliminação do horario
            If Class_SolretorOrdem.IntersetaOrdem(m.Codigo, Date.Now) Then
                Return True
            End If

            If Class_SolretorOrdem.ExistemOrdensAPartirDe(m.Codigo, Date.Now) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' getData reloads the record before the checks, which refreshes _Id for delete. Unsaved
    ''' changes to this instance are lost at this point.
    ''' </summary>
    Private Function validate_delete() As Boolean
        If String.IsNullOrWhiteSpace(_Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        Call getData()
        If _Eliminado Then
            message = Mensagens.msg_deleted
            Return False
        End If

        If VaiSerUtilizado(_Codigo) Then
            message = Mensagens.msg_delete_utilizado
            Return False
        End If


        Return True
    End Function

    ''' <summary>
    ''' Returns the result of delete. A True result can still mean no row changed, for example when
    ''' the row was flagged deleted after validation read it.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim ret As Boolean = False
        afected_rows = 0
        message = String.Empty

        If Not validate_delete() Then Return False

        ret = delete()

        ' Volta a carregar os dados da base de dados
        getData()
        Return ret
    End Function

#End Region

#Region "SQL"

    ''' <summary>
    ''' Answers whether no row holds the current intId: True when absent, False when present. On
    ''' error it returns Nothing and puts the exception text in message. grava must therefore handle
    ''' three outcomes.
    ''' </summary>
    Private Function isNew() As Boolean?
        Dim ret As Boolean? = True

        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Horarios WHERE intId = @ID) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            sql_cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            ret = sql_cmd.ExecuteScalar

        Catch ex As Exception
            ret = Nothing
            message = ex.Message
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Writes only code, description and registration audit fields. The registration date comes
    ''' from the server clock through GETDATE(), and the user comes from GlobalUtilizador. intId is
    ''' not sent, so getData must run afterwards to learn it.
    ''' </summary>
    Private Function insert() As Boolean
        afected_rows = 0
        message = String.Empty
        Dim ret As Boolean

        Dim sql_con As New SqlConnection(conexao)
        Dim sql_cmd As New SqlCommand

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "INSERT INTO Tbl_Horarios (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) " +
                                  "VALUES(@Codigo, @Descricao, GETDATE(), @User)"
            sql_cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            sql_cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sql_cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = sql_cmd.ExecuteNonQuery

            ret = True

        Catch ex As Exception

            message = Class_SolretorHorario.Mensagens.msg_save_error + vbCrLf + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException Then
                If DirectCast(ex, SqlException).Number = 2627 Then ' Error de duplicate key
                    message = Class_SolretorHorario.Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If

            ret = False
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

    Private Function validate_update() As Boolean
        If VaiSerUtilizado(_Codigo) Then
            message = Mensagens.msg_delete_utilizado
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Keys the row by intId, so the code itself is never changed by an update.
    ''' </summary>
    Private Function update() As Boolean
        Dim ret As Boolean = False

        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            ' When not deleted, the statement sets alteration date and user, and writes NULL to
            ' both deletion date and deletion user, which restores a deleted row. When deleted,
            ' the alteration fields stay as they are, and the deletion date is set to now and the
            ' user to GlobalUtilizador.
            sql_cmd.CommandText = "UPDATE Tbl_Horarios SET strDescricao = @Descricao, " +
                If(Not _Eliminado, "dtmDataAlteracao = GETDATE(), ", "") +
                If(Not _Eliminado, "strUserAlteracao = @User, ", "") +
                "bitEliminado = @Eliminado, " +
                "dtmDataEliminado = " + If(_Eliminado, "GETDATE()", "NULL") + ", " +
                "strUserEliminado = @UserEliminado " +
                "WHERE intId = @ID"
            sql_cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao
            sql_cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
            sql_cmd.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(_Eliminado, GlobalUtilizador, DBNull.Value)
            sql_cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
            sql_cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            afected_rows = sql_cmd.ExecuteNonQuery

            ret = True

        Catch ex As Exception

            message = Class_SolretorHorario.Mensagens.msg_save_error + vbCrLf + "ERROR: " + ex.Message
            If TypeOf ex Is SqlException Then
                If DirectCast(ex, SqlException).Number = 2627 Then ' Error de duplicate key
                    message = Class_SolretorHorario.Mensagens.msg_save_duplicated + "ERROR: " + ex.Message
                End If
            End If

            ret = False
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Soft delete: the row stays in the table with its flag, date and user set.
    ''' </summary>
    Private Function delete() As Boolean
        Dim ret As Boolean = False

        Dim sql_con As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_cmd As New SqlCommand

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            sql_cmd.CommandText = "UPDATE Tbl_Horarios " +
                "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User " +
                "WHERE intId = @ID AND NOT (bitEliminado = @Eliminado)"
            sql_cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            sql_cmd.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = GlobalUtilizador
            sql_cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
            afected_rows = sql_cmd.ExecuteNonQuery

            ret = True

        Catch ex As Exception
            ret = False
            message = Class_SolretorHorario.Mensagens.msg_delete_error + vbCrLf + "ERROR: " + ex.Message
        Finally
            sql_con.Close()
            sql_cmd = Nothing
            sql_con = Nothing
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Each group of columns sits in its own Try, so a NULL in an optional pair, such as the
    ''' alteration date and user, leaves those fields unchanged while the rest still load.
    ''' </summary>
    Private Sub getData()
        Dim sql_con As New SqlConnection(conexao)
        Dim sql_cmd As New SqlCommand
        Dim sql_reader As SqlDataReader

        Try
            sql_con.Open()

            sql_cmd.Connection = sql_con
            ' Looks up by code, not intId. When no row matches, Read returns False, Id is reset to 0
            ' and each Item call throws.
            sql_cmd.CommandText = "SELECT intId, strCodigo, strDescricao, " +
                                    "dtmDataRegisto, strUserRegisto, " +
                                    "dtmDataAlteracao, strUserAlteracao, " +
                                    "bitEliminado, dtmDataEliminado, strUserEliminado " +
                                  "FROM Tbl_Horarios " +
                                  "WHERE strCodigo = @Codigo"
            sql_cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            sql_reader = sql_cmd.ExecuteReader()
            If Not sql_reader.Read() Then _Id = 0

            Try
                _Id = sql_reader.Item("intId")
                _Codigo = sql_reader.Item("strCodigo")
                _Descricao = sql_reader.Item("strDescricao")
            Catch ex As Exception
            End Try

            Try
                _DataRegisto = sql_reader.Item("dtmDataRegisto")
                _UserRegisto = sql_reader.Item("strUserRegisto")

            Catch ex As Exception
            End Try

            Try
                _DataAlteracao = sql_reader.Item("dtmDataAlteracao")
                _UserAlteracao = sql_reader.Item("strUserAlteracao")
            Catch ex As Exception
            End Try

            ' This read sits outside any inner Try. When no row matched, the exception jumps to
            ' the outer Catch, and _Turnos keeps its previous list instead of being reloaded.
            _Eliminado = sql_reader.Item("bitEliminado")
            Try
                _DataEliminado = sql_reader.Item("dtmDataEliminado")
                _UserEliminado = sql_reader.Item("strUserEliminado")
            Catch ex As Exception
            End Try

            ' Shifts are loaded by schedule code through Class_SolretorTurno.GetLista while this
            ' reader is still open.
            _Turnos = Class_SolretorTurno.GetLista(_Codigo)

            sql_reader.Close()

        Catch ex As Exception

        Finally
            sql_con.Close()
            sql_reader = Nothing
            sql_cmd = Nothing
            sql_con = Nothing
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' The aliases give every column a fixed col_horarios_ name that the result is read by. Deleted
    ''' rows are included. A SqlException shows a message box and returns an empty table, while
    ''' other exceptions reach the caller.
    ''' </summary>
    Public Shared Function getView() As DataTable
        Dim ret As New DataTable
        Dim strsql As String

        strsql = "SELECT intId AS [col_horarios_id], strCodigo AS [col_horarios_codigo], strDescricao AS [col_horarios_descricao], " +
            "dtmDataRegisto AS [col_horarios_data_registo], strUserRegisto AS [col_horarios_user_registo], " +
            "dtmDataAlteracao AS [col_horarios_data_alteracao], strUserAlteracao AS [col_horarios_user_alteracao], " +
            "CAST(bitEliminado AS BIT) AS [col_horarios_eliminado], dtmDataEliminado AS [col_horarios_data_eliminado], strUserEliminado AS [col_horarios_user_eliminado] " +
            "FROM Tbl_Horarios"

        Try
            Dim sql_da As New SqlDataAdapter(strsql, conexao)
            ' The invariant locale makes the table's sorting and string comparisons independent of
            ' the user's regional settings.
            ret.Locale = CultureInfo.InvariantCulture
            sql_da.Fill(ret)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Lists the schedules assigned to one machine, newest start date first. The description is
    ''' fetched per row by a correlated subquery. The two flag columns are always returned as false.
    ''' A null machine code is sent as an empty string and so matches no assigned rows.
    ''' </summary>
    Public Shared Function getViewByMaquina(codigo_maq As String) As DataTable
        Dim ret As New DataTable
        Dim strsql As String

        strsql = "SELECT strCod_Hor AS [col_horarios_codigo], (SELECT strDescricao FROM Tbl_Horarios WHERE strCodigo = strCod_Hor) AS [col_horarios_descricao], " +
            "dtmDataInicio AS [col_horarios_inicio], " +
            "CAST(0 AS BIT) AS [col_horarios_eliminado], CAST(0 AS BIT) AS [col_horarios_alterado] " +
            "FROM Tbl_Maquina_Horario WHERE strCod_Maq = @Maquina ORDER BY dtmDataInicio DESC"

        Try
            Dim sql_da As New SqlDataAdapter(strsql, conexao)
            sql_da.SelectCommand.Parameters.Add("@Maquina", SqlDbType.VarChar).Value = If(codigo_maq, String.Empty)
            ret.Locale = CultureInfo.InvariantCulture
            sql_da.Fill(ret)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Each shift's description, start and end come from separate correlated subqueries on
    ''' Tbl_Turnos. Rows are ordered by the start-time alias, which SQL Server accepts in ORDER BY.
    ''' </summary>
    Public Shared Function getViewTurnos(codigo_horario As String) As DataTable
        Dim ret As New DataTable
        Dim strsql As String

        strsql = "SELECT strCod_Tur AS [col_turnos_codigo], " +
            "(SELECT strDescricao FROM Tbl_Turnos WHERE strCodigo = strCod_Tur) AS [col_turnos_descricao], " +
            "(SELECT tInicio FROM Tbl_Turnos WHERE strCodigo = strCod_Tur) AS [col_turnos_inicio], " +
            "(SELECT tFim FROM Tbl_Turnos WHERE strCodigo = strCod_Tur) AS [col_turnos_fim], " +
            "dtmDataRegisto AS [col_turnos_data_registo], strUserRegisto AS [col_turnos_user_registo], " +
            "CAST(0 AS BIT) AS [col_turnos_eliminado] " +
            "FROM Tbl_Horario_Turno WHERE strCod_Hor = @Horario ORDER BY col_turnos_inicio ASC"

        Try
            Dim sql_da As New SqlDataAdapter(strsql, conexao)
            sql_da.SelectCommand.Parameters.Add("@Horario", SqlDbType.VarChar).Value = If(codigo_horario, String.Empty)
            ret.Locale = CultureInfo.InvariantCulture
            sql_da.Fill(ret)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return ret
    End Function

#End Region

    ''' <summary>
    ''' Shared texts that every validation and error path writes into message. Since they are Shared
    ''' fields, changing one changes it for every instance.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "ID não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_invalid_turnos As String = "Não é possível guardar horário sem turnos associados."
        Public Shared msg_save_success As String = "Horário gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar horário."
        Public Shared msg_save_duplicated As String = "Já existe um horário com o mesmo código."
        Public Shared msg_deleted As String = "Horário já eliminado."
        Public Shared msg_delete_error As String = "Erro ao eliminar horário."
        Public Shared msg_delete_utilizado As String = "O horário está associado a uma máquina/linha com documentos a decorrer ou planeados."

    End Structure

End Class

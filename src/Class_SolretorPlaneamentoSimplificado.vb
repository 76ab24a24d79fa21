''' <summary>
''' Holds one row of the Mov_PlaneamentoSimplificado table, which pairs a document (number plus
''' hash) with a work station and quantities to produce and produced. The private fields mirror the
''' table columns. The public grava, elimina and recupera_eliminado methods validate, write through
''' insert, update or delete, and then reload every field with GetData, so the object always
''' reflects the stored row after a call. Every SQL helper opens its own connection but runs on the
''' caller's connection and transaction when these are given, so a whole grava call can share one
''' transaction. Failures are reported through the message and afected_rows properties rather than
''' by throwing, except where noted.
''' </summary>
Public Class Class_SolretorPlaneamentoSimplificado
    ''' <summary>
    ''' User-facing Portuguese texts assigned to message by the validation and persistence methods;
    ''' they are Shared fields, so changing one changes it for every instance.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_save_success As String = "Documento associado com sucesso."
        Public Shared msg_save_error As String = "Erro ao associar documento."
        Public Shared msg_save_duplicated As String = "Já existe uma linha do planeamento com o mesmo ID."
        Public Shared msg_invalid_hash As String = "Hash não especificada."
        Public Shared msg_invalid_nr As String = "Número de documento não especificado."
        Public Shared msg_invalid_posto As String = "Posto não especificado."
        Public Shared msg_invalid_qtd_produzir As String = "Qtd. Produzir não válida."
        Public Shared msg_invalid_qtd_produzida As String = "Qtd. Produzida não válida"
        Public Shared msg_delete_error As String = "Não foi possível eliminar linha de planeamento."
        Public Shared msg_delete_error_qtd As String = "Não é possível eliminar linha de planeamento com Qtd. Produzida."
        Public Shared msg_deleted As String = "Documento já desassociado."
        Public Shared msg_not_deleted As String = "Documento não desassociado."
    End Structure

#Region "Atributos"

    ''' <summary>
    ''' Zero marks an object not yet inserted: isNew, validate_delete and grava all branch on this
    ''' value.
    ''' </summary>
    Private _Id As Integer = 0
    Private _NumeroDoc As String = String.Empty
    Private _HashDoc As String = String.Empty
    Private _Posto As String = String.Empty
    Private _QtdProduzir As Decimal = 0
    Private _QtdProduzida As Decimal = 0
    Private _Concluido As Boolean = False
    ''' <summary>
    ''' Set by the database with GETDATE() on insert and only filled here by GetData.
    ''' </summary>
    Private _DataRegisto As Date
    Private _UserRegisto As String = String.Empty
    Private _DataAlteracao As Nullable(Of Date) = Nothing
    Private _UserAlteracao As String = String.Empty
    Private _Eliminado As Boolean = False
    Private _DataEliminado As Nullable(Of Date) = Nothing
    Private _UserEliminado As String = String.Empty

#End Region 'Atributos

#Region "Propriedades"

    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property
    Public Property NumeroDoc() As String
        Get
            Return _NumeroDoc
        End Get
        Set(ByVal value As String)
            _NumeroDoc = value
        End Set
    End Property
    Public Property HashDoc() As String
        Get
            Return _HashDoc
        End Get
        Set(ByVal value As String)
            _HashDoc = value
        End Set
    End Property
    Public Property Posto() As String
        Get
            Return _Posto
        End Get
        Set(ByVal value As String)
            _Posto = value
        End Set
    End Property
    Public Property QtdProduzir() As Decimal
        Get
            Return _QtdProduzir
        End Get
        Set(ByVal value As Decimal)
            _QtdProduzir = value
        End Set
    End Property
    Public Property QtdProduzida() As Decimal
        Get
            Return _QtdProduzida
        End Get
        Set(ByVal value As Decimal)
            _QtdProduzida = value
        End Set
    End Property
    Public Property Concluido() As Boolean
        Get
            Return _Concluido
        End Get
        Set(ByVal value As Boolean)
            _Concluido = value
        End Set
    End Property
    Public Property DataRegisto() As Date
        Get
            Return _DataRegisto
        End Get
        Set(ByVal value As Date)
            _DataRegisto = value
        End Set
    End Property
    Public Property UserRegisto() As String
        Get
            Return _UserRegisto
        End Get
        Set(ByVal value As String)
            _UserRegisto = value
        End Set
    End Property
    Public Property DataAlteracao() As Nullable(Of Date)
        Get
            Return _DataAlteracao
        End Get
        Set(ByVal value As Nullable(Of Date))
            _DataAlteracao = value
        End Set
    End Property
    Public Property UserAlteracao() As String
        Get
            Return _UserAlteracao
        End Get
        Set(ByVal value As String)
            _UserAlteracao = value
        End Set
    End Property
    Public Property Eliminado() As Boolean
        Get
            Return _Eliminado
        End Get
        Set(ByVal value As Boolean)
            _Eliminado = value
        End Set
    End Property
    Public Property DataEliminado() As Nullable(Of Date)
        Get
            Return _DataEliminado
        End Get
        Set(ByVal value As Nullable(Of Date))
            _DataEliminado = value
        End Set
    End Property
    Public Property UserEliminado() As String
        Get
            Return _UserEliminado
        End Get
        Set(ByVal value As String)
            _UserEliminado = value
        End Set
    End Property
    ''' <summary>
    ''' Reset to empty by each public operation and then set to the first failing validation text or
    ''' to an error text that includes the exception message and stack trace.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Rows touched by the last update or delete; zero after a successful call means the row
    ''' already held the same values or flag, because of the WHERE filters in update and delete.
    ''' </summary>
    Public Property afected_rows As Integer = 0

#End Region 'Propriedades

#Region "Metodos Privados"

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure, leaving its text in
    ''' message. For a new row whose station is busy, it overwrites _Posto in place, so callers can
    ''' get back a different station than the one they set.
    ''' </summary>
    Private Function validate_save(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        If String.IsNullOrWhiteSpace(_NumeroDoc) Then
            message = Mensagens.msg_invalid_nr
            Return False
        End If

        If String.IsNullOrWhiteSpace(_HashDoc) Then
            message = Mensagens.msg_invalid_hash
            Return False
        End If

        If String.IsNullOrWhiteSpace(_Posto) Then
            message = Mensagens.msg_invalid_posto
            Return False
        Else
            ' Station reassignment runs only for inserts; an update keeps the given station even
            ' when it is busy.
            If isNew() Then
                If Not IsPostoDisponivel(conn, trans) Then
                    ' Tries PT001, PT002 … PT999 and keeps the first free one; e.g. if PT001 and
                    ' PT002 have open lines, _Posto becomes PT003. If none is free the loop ends
                    ' with _Posto set to PT999 and validation still passes.
                    For i = 1 To 999
                        _Posto = "PT" & (i.ToString.PadLeft(3, "0"c))
                        If IsPostoDisponivel(conn, trans) Then Exit For
                    Next
                End If
            End If
        End If

        ' The quantity to produce must be strictly positive, while the produced quantity may be
        ' zero.
        If _QtdProduzir <= 0 Then
            message = Mensagens.msg_invalid_qtd_produzir
            Return False
        End If

        If _QtdProduzida < 0 Then
            message = Mensagens.msg_invalid_qtd_produzida
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' Uses the in-memory _QtdProduzida, not the stored value, so the object should be loaded or
    ''' kept in step with the row before deleting; the eliminar argument does not affect the checks.
    ''' </summary>
    Private Function validate_delete(ByVal eliminar As Boolean) As Boolean
        If _Id = 0 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If
        If _QtdProduzida > 0 Then
            message = Mensagens.msg_delete_error_qtd
            Return False
        End If

        Return True
    End Function
    Private Function isNew(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Return _Id = 0
    End Function
    ''' <summary>
    ''' The new identity is written into the id argument; grava passes _Id by reference, so a
    ''' successful insert turns the object from new into existing.
    ''' </summary>
    Private Function insert(ByRef id As Integer, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        ' The local connection is opened even when a caller's connection is used, and it is closed
        ' in Finally either way.
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans
        Try
            sql_command.CommandText = "INSERT INTO Mov_PlaneamentoSimplificado (strNumeroDoc, strHashDoc, strPostoTrabalho, fltQtdProduzir, fltQtdProduzida, bitConcluido, dtmDataRegisto, strUserRegisto) " &
                "VALUES (@NumeroDoc, @HashDoc, @Posto, @QtdProduzir, @QtdProduzida, @Concluido, GETDATE(), @User)" & vbCrLf &
                "SELECT SCOPE_IDENTITY()"

            sql_command.Parameters.Add("@NumeroDoc", SqlDbType.NVarChar).Value = _NumeroDoc
            sql_command.Parameters.Add("@HashDoc", SqlDbType.NVarChar).Value = _HashDoc
            sql_command.Parameters.Add("@Posto", SqlDbType.NVarChar).Value = _Posto
            sql_command.Parameters.Add("@QtdProduzir", SqlDbType.Decimal).Value = _QtdProduzir
            sql_command.Parameters.Add("@QtdProduzida", SqlDbType.Decimal).Value = _QtdProduzida
            sql_command.Parameters.Add("@Concluido", SqlDbType.NVarChar).Value = _Concluido
            sql_command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            id = sql_command.ExecuteScalar()
            success = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message & vbCrLf & ex.StackTrace
            If TypeOf ex Is SqlClient.SqlException Then
                ' 2627 is SQL Server's unique-key violation, which is reported with the
                ' duplicate-line text instead of the generic save error.
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message & vbCrLf & ex.StackTrace
                End If
            End If
            success = False
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return success
    End Function
    ''' <summary>
    ''' The WHERE clause changes the row only when at least one business column differs, so saving
    ''' an unchanged object sets afected_rows to 0 and leaves dtmDataAlteracao and strUserAlteracao
    ''' untouched.
    ''' </summary>
    Private Function update(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans
        Try
            sql_command.CommandText = "UPDATE Mov_PlaneamentoSimplificado SET strNumeroDoc = @NumeroDoc, strHashDoc = @HashDoc, strPostoTrabalho = @Posto, fltQtdProduzir = @QtdProduzir, fltQtdProduzida = @QtdProduzida, bitConcluido = @Concluido, " &
                "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User " &
                "WHERE intId = @Id AND (NOT strNumeroDoc = @NumeroDoc OR NOT strHashDoc = @HashDoc OR NOT strPostoTrabalho = @Posto OR NOT fltQtdProduzir = @QtdProduzir OR NOT fltQtdProduzida = @QtdProduzida OR NOT bitConcluido = @Concluido)"

            sql_command.Parameters.Add("@Id", SqlDbType.Int).Value = Id
            sql_command.Parameters.Add("@NumeroDoc", SqlDbType.NVarChar).Value = _NumeroDoc
            sql_command.Parameters.Add("@HashDoc", SqlDbType.NVarChar).Value = _HashDoc
            sql_command.Parameters.Add("@Posto", SqlDbType.NVarChar).Value = _Posto
            sql_command.Parameters.Add("@QtdProduzir", SqlDbType.Decimal).Value = _QtdProduzir
            sql_command.Parameters.Add("@QtdProduzida", SqlDbType.Decimal).Value = _QtdProduzida
            sql_command.Parameters.Add("@Concluido", SqlDbType.Bit).Value = _Concluido
            sql_command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = sql_command.ExecuteNonQuery()
            success = True
        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message & vbCrLf & ex.StackTrace
            If TypeOf ex Is SqlClient.SqlException Then
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message & vbCrLf & ex.StackTrace
                End If
            End If
            success = False
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return success
    End Function
    ''' <summary>
    ''' eliminar = True soft-deletes (bitEliminado = 1, stamping dtmDataEliminado and
    ''' strUserEliminado); False restores the row and stamps the alteration columns instead.
    ''' </summary>
    Private Function delete(ByVal eliminar As Boolean, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans
        Try
            sql_command.CommandText = "UPDATE Mov_PlaneamentoSimplificado " &
                "SET bitEliminado = @Eliminado, " & If(eliminar, "dtmDataEliminado", "dtmDataAlteracao") & " = GETDATE(), " & If(eliminar, "strUserEliminado", "strUserAlteracao") & " = @User " &
                "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            sql_command.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            sql_command.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            sql_command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = sql_command.ExecuteNonQuery()
            success = True
        Catch ex As Exception
            success = False
            message = Mensagens.msg_delete_error & vbCrLf & "ERROR: " & ex.Message & vbCrLf & ex.StackTrace
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return success
    End Function
    ''' <summary>
    ''' Reloads every field from the row with the current _Id. The result of Read is not checked, so
    ''' when no row matches, the first field access throws, the empty Catch swallows it and the
    ''' object keeps its previous values.
    ''' </summary>
    Private Sub GetData(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing)
        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans

        Try
            sql_command.CommandText = "SELECT intId, strNumeroDoc, strHashDoc, strPostoTrabalho, fltQtdProduzir, fltQtdProduzida, bitConcluido, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Mov_PlaneamentoSimplificado WHERE intId = @ID"
            sql_command.Parameters.Add("@ID", SqlDbType.Int).Value = _Id

            Using sdr As SqlClient.SqlDataReader = sql_command.ExecuteReader()
                sdr.Read()
                _Id = sdr("intId")
                _NumeroDoc = sdr("strNumeroDoc")
                _HashDoc = sdr("strHashDoc")
                _Posto = sdr("strPostoTrabalho")
                _QtdProduzir = sdr("fltQtdProduzir")
                _QtdProduzida = sdr("fltQtdProduzida")
                _Concluido = sdr("bitConcluido")
                _DataRegisto = sdr("dtmDataRegisto")
                _UserRegisto = sdr("strUserRegisto")
                ' The alteration pair is copied only when the date is not NULL; otherwise the
                ' in-memory values stay as they were.
                If Not IsDBNull(sdr("dtmDataAlteracao")) Then
                    _DataAlteracao = sdr("dtmDataAlteracao")
                    _UserAlteracao = sdr("strUserAlteracao")
                End If
                _Eliminado = sdr("bitEliminado")
                ' The deletion pair is read only for deleted rows; after a restore, _DataEliminado
                ' and _UserEliminado keep whatever they held before.
                If _Eliminado Then
                    _DataEliminado = sdr("dtmDataEliminado")
                    _UserEliminado = sdr("strUserEliminado")
                End If
            End Using
        Catch ex As Exception
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' A station counts as busy while any line on it is neither concluded nor soft-deleted. If the
    ''' query throws, the error reaches the caller.
    ''' </summary>
    Private Function IsPostoDisponivel(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = True

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans

        Try
            sql_command.CommandText = "SELECT CASE WHEN EXISTS " &
                    "(SELECT TOP 1 * FROM Mov_PlaneamentoSimplificado WHERE strPostoTrabalho = @Posto AND bitConcluido = 0 AND bitEliminado = 0) " &
                    "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

            sql_command.Parameters.Add("@Posto", SqlDbType.NVarChar).Value = _Posto
            success = sql_command.ExecuteScalar()
        Catch ex As Exception
            Throw
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return success
    End Function

#End Region 'Metodos Privados

#Region "Metodos Públicos"

    ''' <summary>
    ''' Order matters: validation may change _Posto before the write; after an insert, the assembly
    ''' order with the same hash is flagged as planned; if the object is marked eliminated, elimina
    ''' runs afterwards; finally GetData reloads the row, including the new _Id.
    ''' </summary>
    Public Function grava(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False
        afected_rows = 0
        message = String.Empty

        ' No database write happens when validation fails, and message holds the reason.
        If Not validate_save(conn, trans) Then
            Return success
        End If

        If isNew(conn, trans) Then
            success = insert(_Id, conn, trans)
            If success Then
                Dim ordem As New Class_SolretorOrdemMontagem
                ordem.Hash = _HashDoc
                ' Runs only after a successful insert, so updates never touch the assembly order's
                ' planning flag.
                ordem.SetPlaneamentoSimplificado(True, conn, trans)
            End If
        Else
            success = update(conn, trans)
        End If

        If success Then
            ' Soft-deletion goes through elimina, which resets message and afected_rows and
            ' reloads the row itself, so its outcome replaces what insert or update left in those
            ' properties.
            If _Eliminado Then
                If elimina(conn, trans) Then
                    ' The order's planning flag is cleared only when no other non-deleted line
                    ' remains for the same document number; IsDocPlaneado answers True on error,
                    ' which skips the clearing.
                    If Not IsDocPlaneado(_NumeroDoc, conn, trans) Then
                        Dim ordem As New Class_SolretorOrdemMontagem
                        ordem.Hash = _HashDoc
                        ordem.SetPlaneamentoSimplificado(False, conn, trans)
                    End If
                Else
                    success = False
                End If
            End If
            If afected_rows > 0 Then
            End If
        End If

        GetData(conn, trans)

        Return success
    End Function
    ''' <summary>
    ''' Soft-deletes the current row after validate_delete passes, then reloads it; success means
    ''' the UPDATE ran, even if afected_rows is 0 because the row was already deleted.
    ''' </summary>
    Public Function elimina(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False
        afected_rows = 0
        message = String.Empty

        Dim eliminar As Boolean = True
        If Not validate_delete(eliminar) Then
            Return success
        End If

        success = delete(eliminar, conn, trans)

        If success Then
            If afected_rows > 0 Then
            End If
        End If

        GetData(conn, trans)

        Return success
    End Function
    ''' <summary>
    ''' Restores a soft-deleted row under the same rules as elimina, but always on its own
    ''' connection with no caller transaction.
    ''' </summary>
    Public Function recupera_eliminado() As Boolean
        Dim success As Boolean = False
        afected_rows = 0
        message = String.Empty

        Dim eliminar As Boolean = False

        If Not validate_delete(eliminar) Then
            Return success
        End If

        success = delete(eliminar)

        If success Then
            If afected_rows > 0 Then
            End If
        End If

        GetData()

        Return success
    End Function

    ''' <summary>
    ''' Looks up a line's id by document hash, by default ignoring soft-deleted lines. When no row
    ''' matches, ExecuteScalar returns Nothing, which converts to 0; with several matches the first
    ''' returned id is used. Query errors reach the caller because there is no Catch.
    ''' </summary>
    Public Shared Function GetID(ByVal Hash As String, Optional ByVal ExcluirEliminado As Boolean = True, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Integer
        Dim id As Integer = 0

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans

        Try
            sql_command.CommandText = "SELECT intId FROM Mov_PlaneamentoSimplificado WHERE strHashDoc = @Hash" & If(ExcluirEliminado, " AND bitEliminado = 0", "")
            sql_command.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Hash

            id = sql_command.ExecuteScalar()
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return id
    End Function

    ''' <summary>
    ''' Returns True when any non-deleted line exists for the document number, regardless of hash or
    ''' station; query errors also yield True.
    ''' </summary>
    Private Shared Function IsDocPlaneado(ByVal Numero As String, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = False

        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        sql_conn.Open()
        sql_command.Connection = If(conn, sql_conn)
        If trans IsNot Nothing Then sql_command.Transaction = trans

        Try
            sql_command.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_PlaneamentoSimplificado WHERE strNumeroDoc = @Numero AND bitEliminado = 0) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            sql_command.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
            success = sql_command.ExecuteScalar()
        Catch ex As Exception
            success = True
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Returns the produced quantity of the line with this hash, or 0 when no row matches or the
    ''' read fails, since exceptions are swallowed; deleted lines are not excluded.
    ''' </summary>
    Public Shared Function GetQtdProduzida(ByVal hash As String) As Decimal
        Dim qtd As Decimal = 0
        Dim sql_conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim sql_command As New SqlClient.SqlCommand()
        Try
            sql_conn.Open()
            sql_command.Connection = sql_conn
            sql_command.CommandText = "SELECT fltQtdProduzida FROM Mov_PlaneamentoSimplificado WHERE strHashDoc = @Hash"
            sql_command.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash

            qtd = sql_command.ExecuteScalar()
        Catch ex As Exception
        Finally
            sql_conn.Close()
            sql_command = Nothing
            sql_conn = Nothing
        End Try

        Return qtd
    End Function

    ''' <summary>
    ''' Builds a grid-ready table of all lines, including deleted ones, newest first, with
    ''' Portuguese column captions as aliases.
    ''' </summary>
    Public Shared Function GetView() As DataTable
        Dim query As String = "SELECT intId AS [ID], strNumeroDoc AS [Número], strHashDoc AS [Hash], strPostoTrabalho AS [Posto], fltQtdProduzir AS [Qtd. Produzir], fltQtdProduzida AS [Qtd. Produzida], " &
            "bitConcluido AS [Concluído], strUserRegisto AS [Utiliz. Registo], dtmDataRegisto AS [Data Registo], strUserAlteracao AS [Utiliz. Alteração], dtmDataAlteracao AS [Data Alteração], " &
            "bitEliminado AS [Eliminado], strUserEliminado AS [Utiliz. Eliminação], dtmDataEliminado AS [Data Eliminação] " &
            "FROM Mov_PlaneamentoSimplificado ORDER BY dtmDataRegisto DESC"
        Dim table As New DataTable
        Try
            Dim adapter As New SqlClient.SqlDataAdapter(query, Class_SolretorGlobais.conexao)
            ' Invariant culture keeps the table's sorting and filtering independent of the
            ' machine's regional settings.
            table.Locale = System.Globalization.CultureInfo.InvariantCulture

            adapter.Fill(table)
        Catch ex As SqlClient.SqlException
            ' Only SQL errors are caught here; they are shown to the user and the table is
            ' returned empty or partly filled, while other exceptions reach the caller.
            MessageBox.Show(ex.Message)
        End Try
        Return table
    End Function

#End Region 'Metodos Públicos

End Class

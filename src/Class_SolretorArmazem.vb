' Reads and writes warehouse rows in Tbl_Armazens through ADO.NET, with most methods opening their
' own SqlConnection from Class_SolretorGlobais.conexao and closing it in a Finally block. An
' instance holds one row. Find and GetData load it by codigo, grava inserts or updates depending
' on whether that codigo already exists, and elimina soft-deletes by flagging bitEliminado; each
' of these ends by reloading through GetData so the object mirrors what is stored. Shared methods
' need no instance and return lists or DataTables. GetEstantes, GetPosicoes and GetNiveis walk
' Tbl_ArmazensLocalizacoes one level deeper each by adding one filter. Most database errors are
' swallowed, so failures show up as empty results or as text in message.
Imports System.Data.SqlClient
Public Class Class_SolretorArmazem

    ''' <summary>
    ''' Filled from intId by GetData. Update and delete target the row by this value, and grava
    ''' refuses to update while it is 0.
    ''' </summary>
    Property id As Integer = 0
    ''' <summary>
    ''' Lookup key for the instance: Find, GetData and isNew match StrCodigo against it, so changing
    ''' it changes which row the object refers to.
    ''' </summary>
    Property codigo As String = String.Empty
    Property descricao As String = String.Empty
    Property rececao As Boolean = False
    Property localizacaoRececao As String = String.Empty
    Property codigoERP As String = String.Empty
    ''' <summary>
    ''' Nothing maps to a NULL intEstadoNecessario in both directions: insert and update send
    ''' DBNull, and GetData clears it when the column is NULL.
    ''' </summary>
    Property EstadoNecessario As Nullable(Of Integer) = Nothing
    ''' <summary>
    ''' Not nullable, so it stays at DateTime's default until GetData reads a non-NULL
    ''' dtmDataRegisto.
    ''' </summary>
    Property registo_data As DateTime
    Property registo_user As String = String.Empty
    Property alteracao_data As Nullable(Of DateTime) = Nothing
    Property alteracao_user As String = String.Empty
    ''' <summary>
    ''' Soft-delete flag. Rows are never removed; delete only sets bitEliminado and stamps its date
    ''' and user.
    ''' </summary>
    Property eliminado As Boolean = False
    Property eliminado_data As Nullable(Of DateTime) = Nothing
    Property eliminado_user As String = String.Empty
    ''' <summary>
    ''' Cleared at the start of grava and elimina, then set to a validation text or an exception
    ''' message when a step fails. It is the only error detail callers get.
    ''' </summary>
    Property message As String = String.Empty
    ''' <summary>
    ''' Row count from the last ExecuteNonQuery. A True result with 0 here means the statement ran
    ''' but matched no row.
    ''' </summary>
    Property afected_rows As Integer = 0

    ''' <summary>
    ''' Loads the row whose StrCodigo equals codigo. If no row matches, id is reset to 0, reading the
    ''' empty reader throws inside GetData and is swallowed, so the other properties keep whatever
    ''' values they had before.
    ''' </summary>
    Public Sub Find(codigo)

        ' Written to the backing field that GetData filters on. The parameter is untyped, so the
        ' argument is converted to String on assignment.
        Me._codigo = codigo

        Me.GetData()

    End Sub

    ''' <summary>
    ''' Returns warehouses as new instances filled from a subset of columns, so their audit fields
    ''' stay at their defaults. Any exception ends the loop and is swallowed: a failure midway
    ''' returns the rows read so far, and a connection failure returns an empty list.
    ''' </summary>
    Public Shared Function GetLista(apenasRececao As Boolean, mostrarEliminados As Boolean) As List(Of Class_SolretorArmazem)

        Dim listArmazens As List(Of Class_SolretorArmazem) = New List(Of Class_SolretorArmazem)()

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            ' The WHERE text is built only from the two Boolean flags, never from caller text.
            ' Example: apenasRececao = True and mostrarEliminados = False gives WHERE bitRececao =
            ' 1 AND bitEliminado = 0. False and True gives WHERE (bitRececao = 0 OR bitRececao =
            ' 1), which still leaves out rows whose bitRececao is NULL. There is no ORDER BY, so
            ' row order is whatever the server returns.
            sqlCommand.CommandText = "SELECT IntId, StrCodigo, StrDescricao, BitRececao, StrLocalizacaoRececao, strCodigoERP, intEstadoNecessario, bitEliminado " &
                                     "FROM Tbl_Armazens " &
                                     "WHERE " & If(apenasRececao, "bitRececao = 1", "(bitRececao = 0 OR bitRececao = 1)") & If(Not mostrarEliminados, " AND bitEliminado = 0", "")

            sqlReader = sqlCommand.ExecuteReader

            While sqlReader.Read
                Dim objArmazem As New Class_SolretorArmazem

                ' The reader's indexer falls back to a case-insensitive name match, so intId finds
                ' the IntId column.
                objArmazem.id = sqlReader("intId")
                objArmazem.codigo = sqlReader("StrCodigo")
                objArmazem.descricao = sqlReader("StrDescricao")
                objArmazem.rececao = sqlReader("BitRececao")
                ' A NULL in this text column cannot convert to String and throws. Catching it per
                ' field keeps String.Empty and still adds the row. StrDescricao has no such guard,
                ' so a NULL there aborts the whole loop.
                Try
                    objArmazem.localizacaoRececao = sqlReader("StrLocalizacaoRececao")
                Catch ex As Exception
                End Try
                Try
                    objArmazem.codigoERP = sqlReader("strCodigoERP")
                Catch ex As Exception

                End Try

                ' The IsDBNull check maps NULL to Nothing instead of throwing on the Nullable
                ' conversion.
                objArmazem.EstadoNecessario = If(IsDBNull(sqlReader("intEstadoNecessario")), Nothing, sqlReader("intEstadoNecessario"))
                objArmazem.eliminado = sqlReader("bitEliminado")

                listArmazens.Add(objArmazem)
                objArmazem = Nothing

            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlReader = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return listArmazens

    End Function

    ''' <summary>
    ''' First level of the location hierarchy: the distinct shelves of one warehouse code.
    ''' GetPosicoes and GetNiveis each add one more filter. Rows flagged bitEliminado are not
    ''' excluded, and there is no ORDER BY.
    ''' </summary>
    Public Shared Function GetEstantes(codigoArmazem As String) As List(Of String)

        Dim listEstantes As List(Of String) = New List(Of String)()

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "SELECT DISTINCT StrEstante " &
                                     "FROM Tbl_ArmazensLocalizacoes " &
                                     "WHERE StrCodArmazem = @Armazem"
            ' Passed as a parameter, so the code is never concatenated into the SQL text.
            sqlCommand.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigoArmazem

            sqlReader = sqlCommand.ExecuteReader

            While sqlReader.Read
                ' A NULL StrEstante fails the String conversion and is skipped, so the list holds
                ' only non-NULL shelves. DISTINCT has already removed duplicates.
                Try
                    listEstantes.Add(sqlReader("StrEstante"))
                Catch ex As Exception
                End Try
            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlReader = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return listEstantes

    End Function

    ''' <summary>
    ''' Distinct positions for one shelf of one warehouse; both keys must match exactly as stored.
    ''' An error returns the positions read so far, or an empty list.
    ''' </summary>
    Public Shared Function GetPosicoes(codigoArmazem As String, codigoEstante As String) As List(Of String)

        Dim listPosicoes As List(Of String) = New List(Of String)()

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "SELECT DISTINCT StrPosicao " &
                                     "FROM Tbl_ArmazensLocalizacoes " &
                                     "WHERE StrCodArmazem = @Armazem AND StrEstante = @Estante"
            sqlCommand.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigoArmazem
            sqlCommand.Parameters.Add("@Estante", SqlDbType.NVarChar).Value = codigoEstante

            sqlReader = sqlCommand.ExecuteReader

            While sqlReader.Read
                Try
                    ' NULL positions are skipped by the per-row catch, as in GetEstantes.
                    listPosicoes.Add(sqlReader("StrPosicao"))
                Catch ex As Exception
                End Try
            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlReader = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return listPosicoes

    End Function

    Public Shared Function GetNiveis(codigoArmazem As String, codigoEstante As String, codigoPosicao As String) As List(Of String)

        Dim listNiveis As List(Of String) = New List(Of String)()

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            ' DISTINCT applies to IntNivel alone. A level shared by several location codes is
            ' returned once. Levels come highest first.
            sqlCommand.CommandText = "SELECT DISTINCT IntNivel " &
                                     "FROM Tbl_ArmazensLocalizacoes " &
                                     "WHERE StrCodArmazem = @Armazem AND StrEstante = @Estante " &
                                                 " AND StrPosicao = @Posicao" &
                                     " ORDER BY IntNivel DESC"
            sqlCommand.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigoArmazem
            sqlCommand.Parameters.Add("@Estante", SqlDbType.NVarChar).Value = codigoEstante
            sqlCommand.Parameters.Add("@Posicao", SqlDbType.NVarChar).Value = codigoPosicao

            sqlReader = sqlCommand.ExecuteReader

            While sqlReader.Read
                Try
                    ' Adding to a List(Of String) turns the number into text, so an IntNivel of 3
                    ' arrives as "3" and callers comparing levels must parse them back. A NULL
                    ' level is skipped by the catch.
                    listNiveis.Add(sqlReader("IntNivel"))
                Catch ex As Exception
                End Try
            End While

            sqlReader.Close()

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlReader = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return listNiveis

    End Function

    ''' <summary>
    ''' Returns the ERP code for a warehouse code. A missing row makes ExecuteScalar return Nothing,
    ''' so the result is Nothing. A NULL column throws on the String conversion and leaves
    ''' String.Empty, as does any error after the connection opens.
    ''' </summary>
    Public Shared Function GetCodigoERP(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim cod As String = String.Empty

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        ' Opened even when conn is supplied, and outside the Try, so an unreachable database
        ' throws to the caller instead of returning an empty code.
        sqlConnection.Open()

        ' A supplied conn must already be open. It is left open, because Finally closes only the
        ' local connection.
        sqlCommand.Connection = If(conn Is Nothing, sqlConnection, conn)

        ' When conn has an active transaction, SqlClient rejects a command that lacks it, so trans
        ' must be that transaction. The resulting error would be swallowed and return
        ' String.Empty.
        If Not trans Is Nothing Then
            sqlCommand.Transaction = trans
        End If

        Try

            sqlCommand.CommandText = "SELECT strCodigoERP FROM Tbl_Armazens WHERE StrCodigo = @Armazem"
            sqlCommand.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigo

            cod = sqlCommand.ExecuteScalar

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return cod
    End Function

    ''' <summary>
    ''' Follows the same connection and transaction rules as GetCodigoERP. No row, a NULL
    ''' intEstadoNecessario (which fails the Nullable conversion) and any error after opening all
    ''' return Nothing, so callers cannot tell them apart.
    ''' </summary>
    Public Shared Function GetEstadoNecessario(codigo As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Nullable(Of Integer)
        Dim estado As Nullable(Of Integer) = Nothing

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        sqlConnection.Open()

        sqlCommand.Connection = If(conn Is Nothing, sqlConnection, conn)

        If Not trans Is Nothing Then
            sqlCommand.Transaction = trans
        End If

        Try

            sqlCommand.CommandText = "SELECT intEstadoNecessario FROM Tbl_Armazens WHERE StrCodigo = @Armazem"
            sqlCommand.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = codigo

            estado = sqlCommand.ExecuteScalar

        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return estado
    End Function

    ''' <summary>
    ''' Validates, asks isNew whether _codigo exists, then inserts or updates, and finally reloads
    ''' through GetData. Returns True only when the chosen statement ran without an exception.
    ''' </summary>
    Public Function grava() As Boolean
        Dim res As Boolean = False

        afected_rows = 0
        message = String.Empty

        If Not validate_save() Then
            Return res
        End If

        ' isNew returns Nothing on a database error. A Nothing condition counts as False in If,
        ' and Nothing = False is also Nothing, so neither branch runs: res stays False and message
        ' keeps the error text from isNew.
        Dim is_new As Nullable(Of Boolean) = isNew()

        ' Existence is decided by code, not by _id. A loaded object whose codigo was changed to an
        ' unused value is inserted as a new row. A new object reusing an existing code reaches the
        ' update branch with _id 0 and is refused.
        If is_new Then
            res = insert()
        ElseIf is_new = False Then
            If _id = 0 Then
                message = "Não foi possível determinar o ID"
                Return res
            Else
                res = update()
            End If
        End If

        If res Then
            If afected_rows > 0 Then

            End If
        End If

        ' Runs even after a failure and reloads by _codigo. This gives a freshly inserted row its
        ' intId, since insert does not read it back. After a failed update it replaces in-memory
        ' values with the stored non-NULL ones.
        GetData()

        Return res
    End Function

    ''' <summary>
    ''' Soft-deletes the row identified by _id after validate_delete, then reloads so eliminado,
    ''' eliminado_data and eliminado_user reflect the stored row.
    ''' </summary>
    Public Function elimina() As Boolean

        Dim res As Boolean = False

        afected_rows = 0
        message = String.Empty

        If Not validate_delete() Then
            Return res
        End If

        ' res is True whenever the UPDATE ran, even if it matched nothing; afected_rows tells the
        ' two apart.
        res = delete()

        If res Then
            If afected_rows > 0 Then

            End If
        End If

        GetData()

        Return res
    End Function

    ''' <summary>
    ''' Only codigo and descricao are checked, and whitespace counts as empty. The first failure
    ''' sets message and stops.
    ''' </summary>
    Private Function validate_save() As Boolean

        If String.IsNullOrWhiteSpace(_codigo) Then
            message = "Código não válido"
            Return False
        End If

        If String.IsNullOrWhiteSpace(_descricao) Then
            message = "Descrição não válida"
            Return False
        End If

        Return True
    End Function

    Private Function validate_delete() As Boolean

        If _id = 0 Then
            message = "Não foi possível determinar o ID"
            Return False
        End If

        If String.IsNullOrWhiteSpace(_codigo) Then
            message = "Código não válido"
            Return False
        End If

        ' Reloads before the check so _eliminado reflects the database rather than an in-memory
        ' value. This also replaces _id with the intId of the row that has _codigo.
        GetData()

        If _eliminado Then
            message = "O item já se encontra eliminado"
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Three-state result: True when no row has _codigo, False when one does, and Nothing when the
    ''' query fails, with the exception text left in message. Rows flagged as deleted still count as
    ''' existing.
    ''' </summary>
    Private Function isNew() As Nullable(Of Boolean)

        Dim res As Nullable(Of Boolean) = True

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        Try

            sqlConnection.Open()
            sqlCommand.Connection = sqlConnection

            ' The CASE yields a BIT, which arrives as Boolean, so the scalar assigns straight to
            ' the Nullable.
            sqlCommand.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Armazens WHERE strCodigo = @Codigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            sqlCommand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo

            res = sqlCommand.ExecuteScalar

        Catch ex As Exception
            res = Nothing
            message = ex.Message
        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try
        Return res
    End Function

    ''' <summary>
    ''' Inserts a new row. intId, bitEliminado and the change and delete columns are not supplied,
    ''' and the registration date comes from the server's GETDATE().
    ''' </summary>
    Private Function insert() As Boolean

        Dim res As Boolean = False

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "INSERT INTO Tbl_Armazens (strCodigo, strDescricao, bitRececao, strLocalizacaoRececao, strCodigoERP, intEstadoNecessario, dtmDataRegisto, strUserRegisto)" &
                                                 " VALUES (@Codigo, @Descricao, @Rececao, @LocalRececao, @CodigoERP, @Estado, GETDATE(), @Registo_User)"

            sqlCommand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            sqlCommand.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            sqlCommand.Parameters.Add("@Rececao", SqlDbType.Bit).Value = _rececao
            sqlCommand.Parameters.Add("@LocalRececao", SqlDbType.VarChar).Value = _localizacaoRececao
            ' Stores Class_SolretorGlobais.GlobalUtilizador in strUserRegisto. Update and delete
            ' write the same value to their own user columns.
            sqlCommand.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            sqlCommand.Parameters.Add("@CodigoERP", SqlDbType.VarChar).Value = _codigoERP
            Dim estado = sqlCommand.Parameters.Add("@Estado", SqlDbType.VarChar)
            ' With two operands, If returns the Nullable's value when it has one and DBNull
            ' otherwise, so Nothing is stored as NULL.
            estado.Value = If(_EstadoNecessario, CObj(DBNull.Value))

            afected_rows = sqlCommand.ExecuteNonQuery

            res = True

        Catch ex As Exception
            message = ex.Message
            ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation. The
            ' Portuguese prefix is added and the server text is kept on the next line.
            If TypeOf ex Is SqlException AndAlso DirectCast(ex, SqlException).Number = 2627 Then
                message = "Já existe um item com a mesma chave primária" + vbNewLine + ex.Message
            End If

            res = False
        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Rewrites every editable column of the row with intId = id, strCodigo included. Registration
    ''' and deletion columns are not touched.
    ''' </summary>
    Private Function update() As Boolean

        Dim res As Boolean = False

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "UPDATE Tbl_Armazens " &
                                         "SET strCodigo = @Codigo, strDescricao = @Descricao, BitRececao = @Rececao, StrLocalizacaoRececao = @LocalRececao, " &
                                         "dtmDataAlteracao = GETDATE(), strUserAlteracao = @Alteracao_User, strCodigoERP = @CodigoERP, intEstadoNecessario = @Estado " &
                                      "WHERE intId = @Id "

            sqlCommand.Parameters.Add("@Id", SqlDbType.Int).Value = id
            sqlCommand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            sqlCommand.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            sqlCommand.Parameters.Add("@Rececao", SqlDbType.Bit).Value = _rececao
            sqlCommand.Parameters.Add("@LocalRececao", SqlDbType.VarChar).Value = _localizacaoRececao
            sqlCommand.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            sqlCommand.Parameters.Add("@CodigoERP", SqlDbType.VarChar).Value = _codigoERP
            Dim estado = sqlCommand.Parameters.Add("@Estado", SqlDbType.VarChar)
            estado.Value = If(_EstadoNecessario, CObj(DBNull.Value))

            ' This is 0 when no row has this intId, and res is still True.
            afected_rows = sqlCommand.ExecuteNonQuery

            res = True

        Catch ex As Exception
            message = ex.Message
            If TypeOf ex Is SqlException AndAlso DirectCast(ex, SqlException).Number = 2627 Then
                message = "Já existe um item com a mesma chave primária" + vbNewLine + ex.Message
            End If

            res = False
        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Soft delete: flags the row and stamps the date and user. NOT (bitEliminado = 1) leaves an
    ''' already-deleted row untouched, so a repeat call affects 0 rows. A row whose bitEliminado is
    ''' NULL also fails that test and is not flagged.
    ''' </summary>
    Private Function delete() As Boolean

        Dim res As Boolean = False

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand

        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "UPDATE Tbl_Armazens " &
                                     "SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @Eliminado_User " &
                                     "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            sqlCommand.Parameters.Add("@Id", SqlDbType.Int).Value = _id

            ' The same @Eliminado value both sets the flag and excludes rows that already have it.
            sqlCommand.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            sqlCommand.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            afected_rows = sqlCommand.ExecuteNonQuery

            res = True

        Catch ex As Exception
            res = False
            message = ex.Message
        Finally
            sqlConnection.Close()
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Fills the object from the row matching _codigo, overwriting _id as well. Fields whose column
    ''' is NULL keep their current in-memory value. No matching row resets _id to 0. Errors,
    ''' including no matching row, are swallowed.
    ''' </summary>
    Private Sub GetData()

        Dim sqlConnection As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim sqlCommand As New SqlCommand
        Dim sqlReader As SqlDataReader


        Try

            sqlConnection.Open()

            sqlCommand.Connection = sqlConnection

            sqlCommand.CommandText = "SELECT IntId, StrCodigo, StrDescricao, BitRececao, StrLocalizacaoRececao, strCodigoERP, intEstadoNecessario, dtmDataRegisto, strUserRegisto, dtmDataAlteracao," &
                                     " strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " &
                                     "FROM Tbl_Armazens " &
                                     "WHERE StrCodigo = @Codigo"
            sqlCommand.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _codigo

            sqlReader = sqlCommand.ExecuteReader
            If Not sqlReader.Read() Then
                _id = 0
            End If

            ' Fields are assigned in order. An exception on a later field, for example a NULL
            ' strUserRegisto under a non-NULL dtmDataRegisto, leaves earlier fields refreshed and
            ' later ones stale.
            _id = sqlReader("intId")
            _codigo = sqlReader("StrCodigo")
            _descricao = sqlReader("StrDescricao")
            _rececao = sqlReader("BitRececao")

            If Not IsDBNull(sqlReader("StrLocalizacaoRececao")) Then
                _localizacaoRececao = sqlReader("StrLocalizacaoRececao")
            End If
            If Not IsDBNull(sqlReader("strCodigoERP")) Then
                _codigoERP = sqlReader("strCodigoERP")
            End If

            ' Unlike the text fields, a NULL here clears the value to Nothing.
            EstadoNecessario = If(IsDBNull(sqlReader("intEstadoNecessario")), Nothing, sqlReader("intEstadoNecessario"))

            If Not IsDBNull(sqlReader("dtmDataRegisto")) Then
                _registo_data = sqlReader("dtmDataRegisto")
                _registo_user = sqlReader("strUserRegisto")
            End If

            If Not IsDBNull(sqlReader("dtmDataAlteracao")) Then
                _alteracao_data = sqlReader("dtmDataAlteracao")
                _alteracao_user = sqlReader("strUserAlteracao")
            End If

            _eliminado = sqlReader("bitEliminado")

            ' The delete date and user are read only while the flag is set. When the flag is
            ' clear, they keep any earlier values.
            If _eliminado Then
                _eliminado_data = sqlReader("dtmDataEliminado")
                _eliminado_user = sqlReader("strUserEliminado")
            End If

            sqlReader.Close()


        Catch ex As Exception

        Finally
            sqlConnection.Close()
            sqlReader = Nothing
            sqlCommand = Nothing
            sqlConnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Returns every Tbl_Armazens row, deleted ones included, with columns renamed to col_*
    ''' aliases. Fill opens and closes its own connection from the connection string. Only
    ''' SqlException is caught: such a failure returns the table as it stands, and other exceptions
    ''' reach the caller.
    ''' </summary>
    Public Shared Function GetView() As DataTable
        Dim view = "SELECT intId AS [col_id], strCodigo AS [col_codigo], strDescricao AS [col_descricao]," &
                          " bitRececao AS [col_rececao], strLocalizacaoRececao AS [col_localizacao], strCodigoERP AS [col_codigo_ERP], intEstadoNecessario AS [col_id_estado_necessario]," &
                          " dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao]," &
                          " strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado]," &
                          " strUserEliminado AS [col_user_eliminado]" &
                          " FROM Tbl_Armazens"

        Dim returnTable As New DataTable
        Try
            Dim mySqlAdapter = New SqlDataAdapter(view, Class_SolretorGlobais.conexao)
            ' The invariant locale makes string sorting and filtering on the table independent of
            ' the machine's culture.
            returnTable.Locale = Globalization.CultureInfo.InvariantCulture
            mySqlAdapter.Fill(returnTable)
        Catch ex As SqlClient.SqlException

        End Try

        Return returnTable
    End Function

    ''' <summary>
    ''' Same pattern over Tbl_Armazens_Posicoes, with strCodPosicao exposed as col_codigo. Each of
    ''' these views names its code column col_codigo.
    ''' </summary>
    Public Shared Function GetViewPosicoes() As DataTable
        Dim view = "SELECT intId AS [col_id], strCodPosicao AS [col_codigo], strDescricao AS [col_descricao]," &
                          " dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao]," &
                          " strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado]," &
                          " strUserEliminado AS [col_user_eliminado]" &
                          " FROM Tbl_Armazens_Posicoes"


        Dim returnTable As New DataTable
        Try
            Dim mySqlAdapter = New SqlDataAdapter(view, Class_SolretorGlobais.conexao)
            returnTable.Locale = Globalization.CultureInfo.InvariantCulture
            mySqlAdapter.Fill(returnTable)
        Catch ex As SqlClient.SqlException

        End Try

        Return returnTable
    End Function

    ''' <summary>
    ''' Same pattern over Tbl_Armazens_Estantes, with strCodEstante exposed as col_codigo.
    ''' </summary>
    Public Shared Function GetViewEstantes() As DataTable
        Dim view = "SELECT intId AS [col_id], strCodEstante AS [col_codigo], strDescricao AS [col_descricao]," &
                          " dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao]," &
                          " strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado]," &
                          " strUserEliminado AS [col_user_eliminado]" &
                          " FROM Tbl_Armazens_Estantes"


        Dim returnTable As New DataTable
        Try
            Dim mySqlAdapter = New SqlDataAdapter(view, Class_SolretorGlobais.conexao)
            returnTable.Locale = Globalization.CultureInfo.InvariantCulture
            mySqlAdapter.Fill(returnTable)
        Catch ex As SqlClient.SqlException

        End Try

        Return returnTable
    End Function

    ''' <summary>
    ''' Returns the whole Tbl_ArmazensLocalizacoes table that GetEstantes, GetPosicoes and GetNiveis
    ''' query one column at a time. It includes deleted rows and columns those methods never read,
    ''' such as intQtdDimensoes and bitPushBack.
    ''' </summary>
    Public Shared Function GetViewLocalizacoes() As DataTable
        Dim view = "SELECT intId AS [col_id], strCodigo AS [col_codigo], strCodArmazem AS [col_cod_armazem]," &
                          " strEstante AS [col_estante], strPosicao AS [col_posicao], intNivel AS [col_nivel], intQtdDimensoes AS [col_qtd_dimensoes]," &
                          " bitPushBack AS [col_pushback], dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo]," &
                          " dtmDataAlteracao AS [col_data_alteracao], strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado]," &
                          " dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado]" &
                          " FROM [Tbl_ArmazensLocalizacoes]"

        Dim returnTable As New DataTable
        Try
            Dim mySqlAdapter = New SqlDataAdapter(view, Class_SolretorGlobais.conexao)
            returnTable.Locale = Globalization.CultureInfo.InvariantCulture
            mySqlAdapter.Fill(returnTable)
        Catch ex As SqlClient.SqlException

        End Try

        Return returnTable
    End Function

End Class

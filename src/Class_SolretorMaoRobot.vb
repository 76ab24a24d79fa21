''' <summary>
''' Holds one row of Tbl_MaosRobot and moves it between the object and the database: shared methods
''' return lists, a single loaded object or a grid-ready DataTable, while instance methods load by
''' code, save and soft-delete. Every public write path clears message and afected_rows, runs
''' private helpers that each open their own connection and report failures by setting message, and
''' then reloads the row by code through getData. elimina needs _id and _codigo already filled,
''' typically through Find or getDados. Before the soft delete it can remove the hand's links in
''' Tbl_Moldes_MaosRobot after asking the user.
''' </summary>
Public Class Class_SolretorMaoRobot

    ''' <summary>
    ''' User-facing texts that grava, elimina and the private helpers copy into message. Some have
    ''' extra "ERROR:" detail appended from the exception.
    ''' </summary>
    Public Structure Mensagens

        Public Const msg_invalid_id As String = "Id não válido"
        Public Const msg_invalid_cod As String = "Código não válido."
        Public Const msg_invalid_desc As String = "Descrição não válida."
        Public Const msg_associated As String = "Não foi possível eliminar esta Mão de Robot porque encontra-se associada a um ou mais moldes."
        Public Const msg_save_success As String = "Mão de robot gravada com sucesso."
        Public Const msg_save_error As String = "Erro ao gravar mão de robot."
        Public Const msg_delete_success As String = "Mão de robot eliminada com sucesso"
        Public Const msg_delete_error As String = "Erro ao eliminar mão de robot."
        Public Const msg_deleted As String = "Mão de robot eliminada."

    End Structure

#Region " Variaveis "

    ''' <summary>
    ''' Zero means the object has not been loaded from a row: elimina refuses it, grava treats it as
    ''' a duplicate when the code exists, and getData sets it back to 0 when no row matches.
    ''' </summary>
    Private _id As Integer = 0
    ''' <summary>
    ''' Lookup key for getData, isNew, isInMolde and desassociarMaoRobot, whereas update and delete
    ''' locate the row by _id.
    ''' </summary>
    Private _codigo As String = String.Empty
    Private _descricao As String = String.Empty
    ''' <summary>
    ''' The audit dates keep their previous value, or the Date default on a fresh object, when the
    ''' column is NULL, because the failed conversion is swallowed by the loaders.
    ''' </summary>
    Private _registo_data As Date
    Private _registo_user As String = String.Empty
    Private _alteracao_data As Date
    Private _alteracao_user As String = String.Empty
    Private _eliminado As Boolean = False
    Private _eliminado_data As Date
    Private _eliminado_user As String = String.Empty
    ''' <summary>
    ''' Empty after a helper means it did not fail. grava and elimina clear it first and test it
    ''' after isNew, isInMolde and desassociarMaoRobot. update and delete also set a success text,
    ''' but insert leaves it empty on success.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Row count from the last ExecuteNonQuery in insert, update or delete. The link deletion in
    ''' desassociarMaoRobot does not record its count here.
    ''' </summary>
    Public Property afected_rows As Integer = 0

#End Region

#Region " Propriedades "

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            _id = Value
        End Set
    End Property

    Public Property codigo() As String
        Get
            Return _codigo
        End Get
        Set(ByVal Value As String)
            _codigo = Value
        End Set
    End Property

    Public Property descricao() As String
        Get
            Return _descricao
        End Get
        Set(ByVal Value As String)
            _descricao = Value
        End Set
    End Property

    Public Property registo_data() As Date
        Get
            Return _registo_data
        End Get
        Set(ByVal Value As Date)
            _registo_data = Value
        End Set
    End Property

    Public Property registo_user() As String
        Get
            Return _registo_user
        End Get
        Set(ByVal Value As String)
            _registo_user = Value
        End Set
    End Property

    Public Property alteracao_data() As Date
        Get
            Return _alteracao_data
        End Get
        Set(ByVal Value As Date)
            _alteracao_data = Value
        End Set
    End Property

    Public Property alteracao_user() As String
        Get
            Return _alteracao_user
        End Get
        Set(ByVal Value As String)
            _alteracao_user = Value
        End Set
    End Property

    Public Property eliminado() As Boolean
        Get
            Return _eliminado
        End Get
        Set(ByVal Value As Boolean)
            _eliminado = Value
        End Set
    End Property

    Public Property eliminado_data() As Date
        Get
            Return _eliminado_data
        End Get
        Set(ByVal Value As Date)
            _eliminado_data = Value
        End Set
    End Property

    Public Property eliminado_user() As String
        Get
            Return _eliminado_user
        End Get
        Set(ByVal Value As String)
            _eliminado_user = Value
        End Set
    End Property

#End Region

#Region " Metodos Publicos "

    ''' <summary>
    ''' The untyped parameter is assigned to _codigo by implicit conversion. Nothing is returned, so
    ''' callers check id afterwards: it is 0 when no row has that code.
    ''' </summary>
    Public Sub Find(codigo)
        _codigo = codigo
        getData()
    End Sub

    ''' <summary>
    ''' Each object carries only codigo, descricao and eliminado, so id stays 0. Any failure while
    ''' opening or reading is swallowed, and the rows collected so far are returned, possibly none.
    ''' </summary>
    Public Shared Function GetLista(Optional mostrarEliminados As Boolean = False) As List(Of Class_SolretorMaoRobot)

        Dim tmp_Obj As Class_SolretorMaoRobot
        Dim tmp_Lista As New List(Of Class_SolretorMaoRobot)

        Dim strSQL As String
        Dim tmp_SQlConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand
        Dim tmp_Data As SqlClient.SqlDataReader

        Try
            tmp_SQlConnection.Open()

            tmp_SQLComand.Connection = tmp_SQlConnection
            ' The filter is appended only when mostrarEliminados is False. Passing True returns
            ' soft-deleted rows as well.
            strSQL = "SELECT strCodigo, strDescricao, bitEliminado " &
                     "FROM Tbl_MaosRobot" & If(Not mostrarEliminados, " WHERE bitEliminado = 0", "")

            tmp_SQLComand.CommandText = strSQL

            tmp_Data = tmp_SQLComand.ExecuteReader()

            While tmp_Data.Read()
                tmp_Obj = New Class_SolretorMaoRobot

                With tmp_Obj
                    Try
                        ' A NULL in any of the three columns throws on conversion and the inner
                        ' catch skips that row. Add is the last statement, so a partly filled
                        ' object is never listed.
                        .codigo = tmp_Data("strCodigo")
                        .descricao = tmp_Data("strDescricao")
                        .eliminado = tmp_Data("bitEliminado")
                        tmp_Lista.Add(tmp_Obj)
                    Catch ex As Exception

                    End Try
                End With
                tmp_Obj = Nothing
            End While
            tmp_Data.Close()
        Catch ex As Exception

        Finally
            tmp_SQlConnection.Close()
            tmp_Data = Nothing
            tmp_SQLComand = Nothing
            tmp_SQlConnection = Nothing
        End Try

        Return tmp_Lista

    End Function

    ''' <summary>
    ''' Returns hands linked to the given mold code, keeping only rows where both the hand and the
    ''' link are not flagged as deleted. A Nothing mold code is sent as an empty string.
    ''' </summary>
    Public Shared Function GetListaByMolde(codMolde As String) As List(Of Class_SolretorMaoRobot)

        Dim tmp_Obj As Class_SolretorMaoRobot
        Dim tmp_Lista As New List(Of Class_SolretorMaoRobot)

        Dim strSQL As String
        Dim tmp_SQlConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand
        Dim tmp_Data As SqlClient.SqlDataReader

        Try
            tmp_SQlConnection.Open()

            tmp_SQLComand.Connection = tmp_SQlConnection
            strSQL = "SELECT strCodigo, strDescricao, bitEliminado " &
                     "FROM Tbl_MaosRobot WHERE bitEliminado = 0 AND strCodigo IN (SELECT strMaoRobot FROM Tbl_Moldes_MaosRobot WHERE strMolde = @Molde AND bitEliminado = 0)"

            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Molde", SqlDbType.VarChar).Value = If(codMolde, String.Empty)

            tmp_Data = tmp_SQLComand.ExecuteReader()

            While tmp_Data.Read()
                tmp_Obj = New Class_SolretorMaoRobot

                With tmp_Obj
                    Try
                        .codigo = tmp_Data("strCodigo")
                        .descricao = tmp_Data("strDescricao")
                        .eliminado = tmp_Data("bitEliminado")
                        tmp_Lista.Add(tmp_Obj)
                    Catch ex As Exception

                    End Try
                End With
                tmp_Obj = Nothing
            End While
            tmp_Data.Close()
        Catch ex As Exception

        Finally
            tmp_SQlConnection.Close()
            tmp_Data = Nothing
            tmp_SQLComand = Nothing
            tmp_SQlConnection = Nothing
        End Try

        Return tmp_Lista

    End Function

    ''' <summary>
    ''' Builds a new object rather than filling this one. When no row matches, Read returns False,
    ''' reading intId throws, and the outer catch hands back a blank object with id 0, which grava
    ''' relies on when comparing ids.
    ''' </summary>
    Public Shared Function getDados(codigo As String) As Class_SolretorMaoRobot

        Dim tmp_Obj As New Class_SolretorMaoRobot

        Dim strSQL As String
        Dim tmp_SQlConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand
        Dim tmp_Data As SqlClient.SqlDataReader

        Try
            tmp_SQlConnection.Open()

            tmp_SQLComand.Connection = tmp_SQlConnection
            strSQL = "SELECT intId, strCodigo, strDescricao, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " &
                     " bitEliminado, dtmDataEliminado, strUserEliminado " &
                     " FROM Tbl_MaosRobot WHERE strCodigo = @Codigo "

            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = If(codigo, String.Empty)

            tmp_Data = tmp_SQLComand.ExecuteReader()

            ' The Read result is ignored; a missing row is detected through the exception that
            ' follows.
            Call tmp_Data.Read()

            With tmp_Obj
                .id = tmp_Data("intId")
                .codigo = tmp_Data("strCodigo")
                .descricao = tmp_Data("strDescricao")

                ' Each optional column pair sits in its own Try, so a NULL registration date does
                ' not stop the change columns from loading. Within a pair, a NULL date also skips
                ' the user.
                Try
                    .registo_data = tmp_Data("dtmDataRegisto")
                    .registo_user = tmp_Data("strUserRegisto")
                Catch ex As Exception

                End Try

                Try
                    .alteracao_data = tmp_Data("dtmDataAlteracao")
                    .alteracao_user = tmp_Data("strUserAlteracao")
                Catch ex As Exception

                End Try

                Try
                    ' For a row never deleted, bitEliminado 0 sets eliminado to False, then the
                    ' NULL dtmDataEliminado throws, so eliminado_data and eliminado_user stay at
                    ' their defaults.
                    .eliminado = If(IsDBNull(tmp_Data("bitEliminado")), False, tmp_Data("bitEliminado"))
                    .eliminado_data = tmp_Data("dtmDataEliminado")
                    .eliminado_user = tmp_Data("strUserEliminado")
                Catch ex As Exception

                End Try

            End With
            tmp_Data.Close()
        Catch ex As Exception
            ' Any failure outside the inner Try blocks discards the partly filled object and
            ' returns a blank one.
            tmp_Obj = New Class_SolretorMaoRobot
        Finally
            tmp_SQlConnection.Close()
            tmp_Data = Nothing
            tmp_SQLComand = Nothing
            tmp_SQlConnection = Nothing
        End Try

        Return tmp_Obj

    End Function

    ''' <summary>
    ''' Checks run in order: id, code, a reload from the database, the deleted flag, links to molds
    ''' (with a prompt), then the soft delete. Each refusal returns False with message set. Because
    ''' the deleted flag is re-read before it is tested, a stale in-memory value does not decide the
    ''' outcome.
    ''' </summary>
    Public Function elimina() As Boolean

        Dim resultado As Boolean = False

        afected_rows = 0
        message = String.Empty

        If _id = 0 Then
            message = Class_SolretorMaoRobot.Mensagens.msg_invalid_id
            Return resultado
        End If

        If String.IsNullOrWhiteSpace(_codigo) Then
            message = Class_SolretorMaoRobot.Mensagens.msg_invalid_cod
            Return resultado
        End If

        getData()

        If _eliminado = True Then
            message = Class_SolretorMaoRobot.Mensagens.msg_deleted
            Return resultado
        End If

        ' isInMolde returns True when its query fails, so message is checked first to keep a
        ' failure from being treated as an existing link.
        Dim associado As Boolean = isInMolde()

        If Not String.IsNullOrEmpty(message) Then
            Return resultado
        End If

        If associado Then

            ' The modal prompt runs inside this data class. vbDefaultButton2 makes No the default,
            ' so pressing Enter keeps the links and cancels the delete.
            If MsgBox("Esta mão de robot está associada a um ou mais moldes. Pretende desassociá-las?",
                      vbYesNo + vbQuestion + vbDefaultButton2,
                      "CYBEZO") = vbYes Then

                ' Vamos desassociar e continuar a função
                desassociarMaoRobot()

                ' If removing the links failed, the hand is not flagged as deleted.
                If Not String.IsNullOrEmpty(message) Then
                    Return resultado
                End If

            Else

                ' Não vamos eliminar, esta mão de robot está associada a um molde
                message = Class_SolretorMaoRobot.Mensagens.msg_associated
                Return resultado

            End If

        End If

        ' delete sets message and afected_rows itself, whether it succeeds or fails.
        resultado = delete()

        ' Reloads so eliminado, eliminado_data and eliminado_user show what the server stamped.
        getData()

        Return resultado

    End Function

    ''' <summary>
    ''' Example: a fresh object with codigo "X", not yet in the table, makes isNew return True and
    ''' takes the insert path. getData then loads that row's intId into _id, so a second grava on
    ''' the same object finds the code, matching ids, and runs update. Changing codigo on a loaded
    ''' object to an unused code also reads as new and inserts a row, because isNew looks only at
    ''' the code.
    ''' </summary>
    Public Function grava() As Boolean

        Dim resultado As Boolean = False

        afected_rows = 0
        message = String.Empty

        If String.IsNullOrWhiteSpace(_codigo) Then
            message = Class_SolretorMaoRobot.Mensagens.msg_invalid_cod
            Return resultado
        End If

        ' Both code and description must hold non-whitespace text before any database access.
        If String.IsNullOrWhiteSpace(_descricao) Then
            message = Class_SolretorMaoRobot.Mensagens.msg_invalid_desc
            Return resultado
        End If

        ' isNew returns a plain Boolean, so novo is never Nothing. On a query failure it is True
        ' with message set, and the check below stops the insert.
        Dim novo As Boolean? = isNew()

        If Not String.IsNullOrEmpty(message) Then
            Return resultado
        End If

        ' With a non-null value, the ElseIf condition is simply the complement of the If.
        If novo Then
            resultado = insert()
        ElseIf Not novo Then
            ' The code exists but belongs to another row, or _id is still 0 so this object was not
            ' loaded from that row (for example one taken from GetLista). It is refused as a
            ' duplicate code instead of being updated.
            If _id = 0 OrElse getDados(_codigo).id <> _id Then
                message = Class_SolretorMaoRobot.Mensagens.msg_save_error & vbNewLine &
                          "Código já existente."
                Return resultado
            End If
            resultado = update()
        End If

        ' Reloads by code so _id and the audit fields match the row just written, including the id
        ' assigned on insert.
        getData()

        Return resultado

    End Function

#End Region

#Region " Metodos Privados "

    ''' <summary>
    ''' The query yields bit 1 when no row has the code and 0 otherwise. It has no bitEliminado
    ''' filter, so a soft-deleted row's code still counts as taken.
    ''' </summary>
    Private Function isNew() As Boolean

        Dim resultado As Boolean? = True
        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try

            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection

            strSQL = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_MaosRobot WHERE strCodigo = @CodArtigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = _codigo
            ' The scalar comes back as a boxed bit and is converted to Boolean? on assignment.
            resultado = tmp_SQLComand.ExecuteScalar

        Catch ex As Exception
            resultado = Nothing
            message = ex.Message
        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

        ' After an exception resultado is Nothing, so this returns True and leaves the error in
        ' message.
        Return resultado.GetValueOrDefault(True)

    End Function

    ''' <summary>
    ''' The registration date comes from the server's GETDATE() and the user from GlobalUtilizador.
    ''' intId is not supplied, so it is read back later through getData.
    ''' </summary>
    Private Function insert() As Boolean

        Dim resultado As Boolean = False
        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try

            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection

            strSQL = "INSERT INTO Tbl_MaosRobot " &
                     "(strCodigo " &
                     ",strDescricao " &
                     ",dtmDataRegisto " &
                     ",strUserRegisto) " &
                     " VALUES " &
                     "(@Codigo " &
                     ",@Descricao " &
                     ",GETDATE() " &
                     ",@Registo_User)"
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            tmp_SQLComand.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            tmp_SQLComand.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = tmp_SQLComand.ExecuteNonQuery
            resultado = True
        Catch ex As Exception
            resultado = False
            message = Class_SolretorMaoRobot.Mensagens.msg_save_error & vbNewLine &
                      "ERROR: " & ex.Message
        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

        Return resultado


    End Function

    ''' <summary>
    ''' Finds the row by intId and rewrites its code as well. If no row has that id, afected_rows is
    ''' 0 but the method still returns True with the success message.
    ''' </summary>
    Private Function update() As Boolean

        Dim resultado As Boolean = False
        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try

            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection

            strSQL = "UPDATE Tbl_MaosRobot SET " &
                     "strCodigo = @Codigo " &
                     ",strDescricao = @Descricao " &
                     ",dtmDataAlteracao = GETDATE() " &
                     ",strUserAlteracao = @Alteracao_User" &
                     " WHERE intId = @Id "
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Id", SqlDbType.Int).Value = _id
            tmp_SQLComand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            tmp_SQLComand.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            tmp_SQLComand.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = tmp_SQLComand.ExecuteNonQuery
            message = Class_SolretorMaoRobot.Mensagens.msg_save_success
            resultado = True
        Catch ex As Exception
            resultado = False
            message = Class_SolretorMaoRobot.Mensagens.msg_save_error & vbNewLine &
                    "ERROR: " & ex.Message
        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Soft delete: the row stays in the table with the flag, server date and user set. GetLista
    ''' hides it unless mostrarEliminados is True.
    ''' </summary>
    Private Function delete() As Boolean

        Dim resultado As Boolean = False
        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try

            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection

            strSQL = "UPDATE Tbl_MaosRobot SET" &
                     " bitEliminado = 1 " &
                     ",dtmDataEliminado = GETDATE() " &
                     ",strUserEliminado = @Eliminado_User" &
                     " WHERE intId = @Id"

            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Id", SqlDbType.Int).Value = _id
            tmp_SQLComand.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = GlobalUtilizador
            afected_rows = tmp_SQLComand.ExecuteNonQuery
            message = Class_SolretorMaoRobot.Mensagens.msg_delete_success
            resultado = True
        Catch ex As Exception
            resultado = False
            message = Class_SolretorMaoRobot.Mensagens.msg_delete_error & vbNewLine &
                      "ERROR: " & ex.Message
        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

        Return resultado

    End Function

    ''' <summary>
    ''' Fills this instance's fields from the row whose code is _codigo, with the same per-pair NULL
    ''' handling as getDados. Any other failure is swallowed, leaving the fields as they were.
    ''' </summary>
    Private Sub getData()

        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand
        Dim tmp_DataReader As SqlClient.SqlDataReader

        Try
            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection
            strSQL = "SELECT intId, strCodigo, strDescricao, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " &
                     " bitEliminado, dtmDataEliminado, strUserEliminado " &
                     " FROM Tbl_MaosRobot WHERE strCodigo = @Codigo "
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = If(_codigo, String.Empty)
            tmp_DataReader = tmp_SQLComand.ExecuteReader
            If Not tmp_DataReader.Read() Then _id = 0

            ' If no row has this code, the id is reset to 0, reading the first column throws and the
            ' outer catch ignores it. The other fields then keep their previous values.
            _id = tmp_DataReader("intId")
            _codigo = tmp_DataReader("strCodigo")
            _descricao = tmp_DataReader("strDescricao")

            Try
                _registo_data = tmp_DataReader("dtmDataRegisto")
                _registo_user = tmp_DataReader("strUserRegisto")
            Catch ex As Exception

            End Try

            Try
                _alteracao_data = tmp_DataReader("dtmDataAlteracao")
                _alteracao_user = tmp_DataReader("strUserAlteracao")
            Catch ex As Exception

            End Try

            Try
                ' As in getDados, a row that is not deleted sets _eliminado and then stops at the
                ' NULL deletion date.
                _eliminado = If(IsDBNull(tmp_DataReader("bitEliminado")), False, tmp_DataReader("bitEliminado"))
                _eliminado_data = tmp_DataReader("dtmDataEliminado")
                _eliminado_user = tmp_DataReader("strUserEliminado")
            Catch ex As Exception

            End Try

            tmp_DataReader.Close()

        Catch ex As Exception

        Finally
            tmp_SQLconnection.Close()
            tmp_DataReader = Nothing
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Looks for any link row with this code, whatever the link's own bitEliminado. So a hand whose
    ''' links are all flagged as deleted still counts as associated, unlike in GetListaByMolde.
    ''' </summary>
    Private Function isInMolde() As Boolean

        Dim resultado As Boolean? = True
        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try

            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection

            strSQL = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Moldes_MaosRobot WHERE strMaoRobot = @MaoRobot) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@MaoRobot", SqlDbType.VarChar).Value = _codigo
            resultado = tmp_SQLComand.ExecuteScalar

        Catch ex As Exception
            resultado = Nothing
            message = ex.Message
        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

        ' A failed query returns True with message set, which elimina checks before prompting.
        Return resultado.GetValueOrDefault(True)

    End Function

    ''' <summary>
    ''' Physically deletes every link row for this code, including ones already flagged as deleted,
    ''' unlike the flag-only delete of the hand itself. The only sign of failure is message.
    ''' </summary>
    Private Sub desassociarMaoRobot()

        Dim strSQL As String
        Dim tmp_SQLconnection As New SqlClient.SqlConnection(conexao)
        Dim tmp_SQLComand As New SqlClient.SqlCommand

        Try
            tmp_SQLconnection.Open()
            tmp_SQLComand.Connection = tmp_SQLconnection
            strSQL = "DELETE FROM Tbl_Moldes_MaosRobot WHERE strMaoRobot = @MaoRobot "
            tmp_SQLComand.CommandText = strSQL
            tmp_SQLComand.Parameters.Add("@MaoRobot", SqlDbType.VarChar).Value = If(_codigo, String.Empty)
            tmp_SQLComand.ExecuteNonQuery()

        Catch ex As Exception
            message = Class_SolretorMaoRobot.Mensagens.msg_delete_error & vbNewLine &
                      "ERROR: " & ex.Message

        Finally
            tmp_SQLconnection.Close()
            tmp_SQLComand = Nothing
            tmp_SQLconnection = Nothing
        End Try

    End Sub

#End Region

#Region " Metodo Shared "

    ''' <summary>
    ''' Returns every row, deleted ones included, with columns aliased col_*. The adapter opens and
    ''' closes its own connection. Only SqlException is caught: it is shown in a message box and an
    ''' empty table is returned, while other exceptions reach the caller.
    ''' </summary>
    Public Shared Function getView() As DataTable

        Dim strSQL As String
        Dim tmp_DataTable As New DataTable

        strSQL = "SELECT intId AS [col_id], strCodigo AS [col_codigo], strDescricao AS [col_descricao], " &
                 "dtmDataRegisto AS [col_data_registo], strUserRegisto AS [col_user_registo], dtmDataAlteracao AS [col_data_alteracao], " &
                 "strUserAlteracao AS [col_user_alteracao], bitEliminado AS [col_eliminado], dtmDataEliminado AS [col_data_eliminado], strUserEliminado AS [col_user_eliminado] " &
                 "FROM Tbl_MaosRobot"

        Try
            Dim tmp_DataAdapter As New SqlClient.SqlDataAdapter(strSQL, conexao)
            ' Invariant culture makes the table's sorting and comparisons independent of the
            ' machine's regional settings.
            tmp_DataTable.Locale = System.Globalization.CultureInfo.InvariantCulture
            tmp_DataAdapter.Fill(tmp_DataTable)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        End Try

        Return tmp_DataTable

    End Function

#End Region

End Class

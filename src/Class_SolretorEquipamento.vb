' Reads and maintains equipment rows in Tbl_Equipamentos. The shared functions list equipment,
' look up a code and check whether it exists, each opening its own connection. An instance is
' filled by the caller and then saved with grava or marked inactive with elimina. Both paths reset
' message and afected_rows, validate, write through insert, update or delete, and finish with
' getData, which reloads the object by its code so id, audit fields and the inactive flag match
' the stored row. Instance methods report failure as a False return with the text left in message,
' not as an exception.
Imports System.Data.SqlClient
Imports System.Globalization

Public Class Class_SolretorEquipamento

#Region "Properties"

    Public Property id() As Integer

    Public Property codigo() As String

    Public Property descricao() As String

    ''' <summary>
    ''' Maps to bitInativo. update writes it in both directions, delete only sets it to 1, and
    ''' getData refreshes it from the row, so elimina and validate_delete use it as the "already
    ''' deleted" test.
    ''' </summary>
    Public Property inativo As Boolean


    ''' <summary>
    ''' Data de registo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataRegisto As Date

    ''' <summary>
    ''' User de registo
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserRegisto As String = String.Empty

    ''' <summary>
    ''' Data da última alteração
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataAlteracao As Date? = Nothing

    ''' <summary>
    ''' User da última alteração
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserAlteracao As String = String.Empty

    ''' <summary>
    ''' Indica se equipamento está eliminado
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Eliminado As Boolean = False

    ''' <summary>
    ''' Data de eliminação
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DataEliminado As Date? = Nothing

    ''' <summary>
    ''' User da eliminação
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserEliminado As String = String.Empty

    ''' <summary>
    ''' Mensagem de erro.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property message As String = String.Empty

    ''' <summary>
    ''' Número de linhas afectadas pela ultima Query. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Se o valor for superior a zero quando não espeerado, deve fazer um rollback.</remarks>
    Private Property afected_rows As Integer = 0

#End Region ' Properties

#Region "Shared Functions"

    'Return a Lista
    Public Shared Function getLista(Optional mostrarEliminados As Boolean = True) As List(Of Class_SolretorEquipamento)
        ' Rows are added in the order the reader returns them, since the query has no ORDER BY.
        Dim resultado As New List(Of Class_SolretorEquipamento)

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand
        Dim SQLDataReader As SqlDataReader
        Dim eliminados As Boolean = False

        Try
            'Connection to database and Command
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' With mostrarEliminados False the filter is "bitInativo = 0". With the default True
            ' it is "(bitInativo = 0 OR bitInativo = 1)", which still leaves out rows whose
            ' bitInativo is NULL, because both comparisons are unknown for NULL.
            SQLComm.CommandText = "SELECT intId, strCodigo, strDescricao, bitInativo FROM Tbl_Equipamentos WHERE " & If(mostrarEliminados = False, "bitInativo = 0", "(bitInativo = 0 OR bitInativo = 1)")
            SQLDataReader = SQLComm.ExecuteReader

            While SQLDataReader.Read
                Dim _Tmp As New Class_SolretorEquipamento


                'ID
                Try
                    ' Each column is read inside its own Try, so a column that fails to convert
                    ' leaves that property at its default (0, Nothing or False) and the row is
                    ' still added to the list.
                    _Tmp.id = SQLDataReader.Item("intId")
                Catch ex As Exception

                End Try


                'Codigo Equipamento
                Try
                    _Tmp.codigo = SQLDataReader.Item("strCodigo")
                Catch ex As Exception

                End Try


                'Descrição
                Try
                    ' A NULL description becomes an empty string instead of raising an exception.
                    _Tmp.descricao = If(IsDBNull(SQLDataReader.Item("strDescricao")), "", SQLDataReader.Item("strDescricao"))
                Catch ex As Exception

                End Try

                'Inativo
                Try
                    ' A NULL flag is read as active (False).
                    _Tmp.inativo = If(IsDBNull(SQLDataReader.Item("bitInativo")), False, SQLDataReader.Item("bitInativo"))
                Catch ex As Exception

                End Try

                resultado.Add(_Tmp)

            End While
            'Close Data Reader
            SQLDataReader.Close()

        Catch ex As Exception
            Throw
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLDataReader = Nothing
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return resultado
    End Function

    ''' <summary>
    ''' Verifica se o equipamento está inativo.
    ''' </summary>
    ''' <param name="codEquipamento"></param>
    ''' <returns></returns>
    ''' <remarks>Cria uma nova ligação à base de dados pelo que não deve ser utilizada em transações.</remarks>
    Public Shared Function IsInativo(codEquipamento As String) As Boolean
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        ' Starts as True and the Catch is empty, so any error in opening, querying or converting
        ' the scalar makes the method report the equipment as inactive.
        Dim result As Boolean = True

        Try
            'Connection to database and Command
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "SELECT bitInativo FROM Tbl_Equipamentos WHERE strCodigo = @Codigo"
            SQLComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codEquipamento

            ' ExecuteScalar returns the first column of the first row only, so if several rows
            ' share the code, only one of them decides the result.
            result = SQLComm.ExecuteScalar

        Catch ex As Exception
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Retorna a Descrição do equipamento.
    ''' </summary>
    ''' <param name="codEquipamento"></param>
    ''' <returns></returns>
    ''' <remarks>Cria uma nova ligação à base de dados pelo que não deve ser utilizada em transações.</remarks>
    Public Shared Function getDescricao(codEquipamento As String) As String
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        ' Stays empty when the query or the conversion raises an exception, because the Catch
        ' swallows it.
        Dim result As String = String.Empty

        Try
            'Connection to database and Command
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "SELECT strDescricao FROM Tbl_Equipamentos WHERE strCodigo = @Codigo"
            SQLComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codEquipamento

            result = SQLComm.ExecuteScalar

        Catch ex As Exception
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Verifica se existe um equipamento com o código.
    ''' </summary>
    ''' <param name="codigo"></param>
    ''' <returns>Codigo existe na base de dados (True, False).</returns>
    ''' <remarks>Cria uma nova ligação à base de dados pelo que não deve ser utilizada em transações.</remarks>
    Public Shared Function Existe(codigo As String) As Boolean
        Dim result As Boolean = False
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try
            'Connection to database and Command
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' The CASE EXISTS form always yields exactly one bit value, 1 or 0, whether or not the
            ' code matches, so ExecuteScalar never has to handle an empty result here.
            SQLComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Equipamentos WHERE strCodigo = @Codigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            SQLComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = codigo

            result = SQLComm.ExecuteScalar

        Catch ex As Exception
            ' A failed query is reported as "does not exist", which validate_save reads as no
            ' duplicate.
            result = False
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Shared strings assigned to message by the validation and write methods. msg_save_duplicated
    ''' is also used as a prefix for the database error text when insert or update hits error 2627.
    ''' </summary>
    Public Structure Mensagens
        Public Shared msg_invalid_id As String = "ID não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_descricao As String = "Descrição não válida."
        Public Shared msg_save_success As String = "Equipamento gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar equipamento."
        Public Shared msg_save_duplicated As String = "Já existe um equipamento com o mesmo código."

        Public Shared msg_deleted As String = "Equipamento já eliminado."
        Public Shared msg_delete_error As String = "Erro ao eliminar equipamento."
    End Structure

#End Region ' Shared Functions


#Region "Methods"

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, leaving its text in message:
    ''' empty or whitespace code, then empty description, then, only for an unsaved object (id 0), a
    ''' code that already exists.
    ''' </summary>
    Private Function validate_save() As Boolean
        'codigo
        If String.IsNullOrWhiteSpace(_codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        'descricao
        If String.IsNullOrWhiteSpace(_descricao) Then
            message = Mensagens.msg_invalid_descricao
            Return False
        End If

        'duplicading
        If _id = 0 AndAlso Existe(_codigo) Then
            ' Existing records (id other than 0) skip this test, so an update never fails on its
            ' own code here.
            message = Mensagens.msg_save_duplicated
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when validation passes and the insert or update command runs without an
    ''' exception. A value of 0 in afected_rows does not make it fail.
    ''' </summary>
    Public Function grava() As Boolean
        Dim result As Boolean = False

        'Reset properties
        afected_rows = 0
        message = String.Empty

        If Not validate_save() Then Return False

        ' isNew asks the database whether a row with this id exists. When that query fails, isNew
        ' returns False and sets message, which the next check turns into an early False return.
        Dim novo As Boolean = isNew()
        If message <> String.Empty Then Return False

        Select Case novo
            Case True
                result = insert()
            Case False
                ' This branch is reached only when a row with intId 0 already exists, so an object
                ' still at id 0 is treated as a duplicate instead of overwriting that row.
                If _id = 0 Then
                    message = Mensagens.msg_save_duplicated
                    Return result
                End If
                result = update()
        End Select

        'If no error, get data fields
        If result Then
            If afected_rows > 0 Then

            End If

        End If

        'GetData
        Call getData()

        ' getData has already run by this point even if the write failed. The object is reloaded
        ' from whatever row matches its code, which can replace values the caller had typed in.
        Return result
    End Function


    ''' <summary>
    ''' The object must already be saved (id 1 or more), must have a code, and must not be inactive.
    ''' The inactive test uses the in-memory flag, and elimina checks it again after reloading.
    ''' </summary>
    Private Function validate_delete() As Boolean
        ' # id
        If _id < 1 Then
            message = Mensagens.msg_invalid_id
            Return False
        End If

        ' # codigo
        If String.IsNullOrWhiteSpace(_codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        If _inativo Then
            message = Mensagens.msg_deleted
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A soft delete. It validates, reloads the row by code so the inactive flag reflects the
    ''' database, and then sets bitInativo through delete. If the row was already inactive, it stops
    ''' with msg_deleted.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim result As Boolean = False

        'Reset properties
        afected_rows = 0
        message = String.Empty

        If Not validate_delete() Then Return False

        'GetData
        getData()

        ' This second check catches a row that another user made inactive after this object was
        ' loaded.
        If _inativo Then
            message = Mensagens.msg_deleted
            Return result
        End If


        ' delete can return True with afected_rows 0 when its WHERE clause no longer matches the
        ' row.
        result = delete()

        'If no error, get data fields
        If result Then
            If afected_rows > 0 Then

            End If

        End If

        'GetData
        Call getData()

        Return result
    End Function

#End Region ' Methods

#Region "Private Functions"

    'Verificar se esta adicionar -true, ou se esta editar -false
    Private Function isNew() As Boolean
        ' Nullable so that ExecuteScalar's boxed bit can be assigned directly. On an error it
        ' becomes False, which grava treats as "existing record", together with the exception text
        ' in message.
        Dim result As Boolean? = True

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' The bits are inverted compared with Existe: 0 means a row with this id exists
            ' (edit), and 1 means it does not (insert).
            SQLComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Equipamentos WHERE intId = @ID) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            SQLComm.Parameters.Add("@ID", SqlDbType.Int).Value = _id

            result = SQLComm.ExecuteScalar

        Catch ex As Exception
            result = False
            message = ex.Message
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Writes only the code, the description, the server time from GETDATE() and the global user.
    ''' The id is not written here; getData reads it back afterwards by looking up the code.
    ''' </summary>
    Private Function insert() As Boolean
        '-------------------------------------------------------------
        ' Acrescenta um nono registo
        '-------------------------------------------------------------
        afected_rows = 0
        message = String.Empty

        Dim result As Boolean

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try
            'Abre SQL Server Connection
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "INSERT INTO Tbl_Equipamentos (strCodigo, strDescricao, dtmDataRegisto, strUserRegisto) VALUES(@Codigo, @Descricao, GETDATE(), @User)"
            SQLComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            SQLComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            SQLComm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            ' ExecuteNonQuery returns the number of inserted rows, normally 1.
            afected_rows = SQLComm.ExecuteNonQuery
            result = True

        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            If TypeOf (ex) Is SqlException Then
                Dim SQLex As SqlException = TryCast(ex, SqlException)
                ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation, so a code
                ' that already exists in the database gets the duplicate message even when
                ' validate_save did not catch it.
                If SQLex.Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            result = False
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Writes the description and the inactive state, and stamps audit columns according to
    ''' _inativo. The code itself is never updated, so getData still finds the row by its old code.
    ''' </summary>
    Private Function update() As Boolean
        ' ------------------------------------------------------------
        ' Grava alterações ao registo
        '-------------------------------------------------------------

        Dim result As Boolean = False

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try
            'Abre SQL Server Connection
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' Example with _inativo True: "SET strDescricao = @Descricao, bitInativo = @Eliminado,
            ' dtmDataEliminado = GETDATE(), strUserEliminado = @UserEliminado WHERE intId = @ID".
            ' With False, the two alteration columns are stamped instead, and dtmDataEliminado is
            ' set to NULL.
            SQLComm.CommandText = "UPDATE Tbl_Equipamentos SET " &
                                       "strDescricao = @Descricao, " &
                                       If(_inativo = False, "dtmDataAlteracao = GETDATE(), ", "") &
                                       If(_inativo = False, "strUserAlteracao = @User, ", "") &
                                       "bitInativo = @Eliminado, " &
                                       "dtmDataEliminado = " & If(_inativo, "GETDATE()", "NULL") & ", " &
                                       "strUserEliminado = @UserEliminado " &
                                   "WHERE intId = @ID"

            SQLComm.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _descricao
            SQLComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _inativo
            ' Making a record active again clears the deleting user, in step with dtmDataEliminado
            ' becoming NULL.
            SQLComm.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(_inativo = False, DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)
            SQLComm.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            SQLComm.Parameters.Add("@ID", SqlDbType.Int).Value = _id
            afected_rows = SQLComm.ExecuteNonQuery
            result = True

        Catch ex As Exception
            message = Mensagens.msg_save_error & vbCrLf & "ERROR: " & ex.Message
            If TypeOf (ex) Is SqlException Then
                Dim SQLex As SqlException = TryCast(ex, SqlException)
                If SQLex.Number = 2627 Then
                    message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If
            result = False
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Marks the row inactive and stamps the deletion date and user. It never removes the row.
    ''' </summary>
    Private Function delete() As Boolean
        '-------------------------------------------------------------
        ' Apaga um registo
        '-------------------------------------------------------------

        Dim result As Boolean = False

        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand

        Try

            'Abre SQL Server Connection
            SQLConn.Open()
            SQLComm.Connection = SQLConn
            ' "NOT (bitInativo = @Eliminado)" matches only rows that are still active, so a second
            ' call changes 0 rows and keeps the first deletion timestamp.
            SQLComm.CommandText = "UPDATE Tbl_Equipamentos SET " &
                                        "bitInativo = @Eliminado, " &
                                        "dtmDataEliminado = GETDATE(), " &
                                        "strUserEliminado = @Eliminado_User " &
                                  "WHERE intId = @Id AND NOT (bitInativo = @Eliminado)"

            SQLComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
            SQLComm.Parameters.Add("@Eliminado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            SQLComm.Parameters.Add("@ID", SqlDbType.Int).Value = _id


            afected_rows = SQLComm.ExecuteNonQuery
            result = True

        Catch ex As Exception
            result = False
            message = Mensagens.msg_delete_error & vbCrLf & "ERROR: " & ex.Message
        Finally
            'Close connection to database
            SQLConn.Close()
            SQLComm = Nothing
            SQLConn = Nothing
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads the first row whose strCodigo equals _codigo into the backing fields and audit
    ''' properties. Every exception is swallowed, so when nothing matches, the object keeps its
    ''' current values.
    ''' </summary>
    Private Sub getData()
        Dim SQLConn As New SqlConnection(Class_SolretorGlobais.conexao)
        Dim SQLComm As SqlCommand = New SqlCommand
        Dim SQLdataReader As SqlDataReader

        Try

            SQLConn.Open()
            SQLComm.Connection = SQLConn
            SQLComm.CommandText = "SELECT intId, strCodigo, strDescricao, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitInativo, dtmDataEliminado, strUserEliminado FROM Tbl_Equipamentos WHERE strCodigo = @Codigo"
            SQLComm.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _codigo
            SQLdataReader = SQLComm.ExecuteReader

            ' The return value of Read is not checked. With no matching row, reading the first
            ' column throws, and the inner Catch swallows that exception.
            SQLdataReader.Read()

            Try
                _id = SQLdataReader.Item("intId")
                _codigo = SQLdataReader.Item("strCodigo")
                _descricao = SQLdataReader.Item("strDescricao")
            Catch ex As Exception

            End Try


            'Registo
            Try
                Me.DataRegisto = SQLdataReader.Item("dtmDataRegisto")
                Me.UserRegisto = SQLdataReader.Item("strUserRegisto")
            Catch ex As Exception

            End Try


            ' Alteração
            Try
                ' The fields are read in groups. If the first column of a group throws, for
                ' example on a NULL value, the rest of that group is skipped and keeps its earlier
                ' value.
                Me.DataAlteracao = SQLdataReader.Item("dtmDataAlteracao")
                Me.UserAlteracao = SQLdataReader.Item("strUserAlteracao")
            Catch ex As Exception

            End Try


            ' Equipamento
            Me._inativo = SQLdataReader.Item("bitInativo")
            ' bitInativo is read outside any inner Try, so if that read fails, the deletion fields
            ' are not loaded and control jumps to the outer Catch.
            Try
                Me._DataEliminado = SQLdataReader.Item("dtmDataEliminado")
                Me._UserEliminado = SQLdataReader.Item("strUserEliminado")
            Catch ex As Exception

            End Try

            SQLdataReader.Close()

        Catch ex As Exception
        Finally
            'Fechar connexao à BD
            SQLConn.Close()
            'Limpar dataReader
            SQLdataReader = Nothing
            'Limpar CommandSQL
            SQLComm = Nothing
            SQLConn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns every row, including inactive ones, with columns renamed to col_ aliases.
    ''' </summary>
    Public Shared Function getView() As DataTable
        Dim _dataTable As New DataTable

        Dim SQLQuery As String = "SELECT " &
                                    "intId AS [col_id], " &
                                    "strCodigo AS [col_codigo], " &
                                    "strDescricao AS [col_descricao], " &
                                    "dtmDataRegisto AS [col_data_registo], " &
                                    "strUserRegisto AS [col_user_registo], " &
                                    "dtmDataAlteracao AS [col_data_alteracao], " &
                                    "strUserAlteracao AS [col_user_alteracao], " &
                                    "bitInativo AS [col_inativo], " &
                                    "dtmDataEliminado AS [col_data_eliminado], " &
                                    "strUserEliminado AS [col_user_eliminado] " &
                                "FROM Tbl_Equipamentos"

        Try
            Dim SQLdataAdapt As New SqlClient.SqlDataAdapter(SQLQuery, Class_SolretorGlobais.conexao)
            ' The invariant culture makes sorting and filtering on this DataTable independent of
            ' the user's regional settings.
            _dataTable.Locale = CultureInfo.InvariantCulture
            SQLdataAdapt.Fill(_dataTable)
        Catch ex As SqlException
            ' Only SqlException is caught here. The user sees a message box and gets an empty or
            ' partly filled table, while any other exception type reaches the caller.
            MsgBox(ex.Message)
        End Try

        Return _dataTable
    End Function
#End Region ' Private Functions


End Class

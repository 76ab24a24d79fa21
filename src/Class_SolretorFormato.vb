' Reads and writes format records in Tbl_Formatos (code, description, JPEG image, audit columns
' and a soft-delete flag), and through the nested Dimensao class the rows of
' Tbl_Formatos_Dimensoes that link a format code to dimension codes. A caller fills Codigo,
' Descricao, Imagem and Dimensoes, then calls grava. grava validates, uses isNew to choose between
' insert and update, rewrites the dimension rows through GravarDimensoes, and finally reloads the
' fields with getdata. elimina and recupera_eliminado toggle bitEliminado after validate_delete
' has reloaded the record and compared its current flag. Instance operations report through a
' Boolean result plus the message and afected_rows properties, while the shared lookups mostly
' swallow errors and return a default value. Most methods open their own connection from the
' shared conexao string and stamp audit columns with GlobalUtilizador.
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Imaging

Public Class Class_SolretorFormato

    'DEFINIÇAO DE MENSAGENS
    Public Structure Mensagens
        ''' <summary>
        ''' Shared, writable fields, so one assignment changes the text for every instance.
        ''' msg_save_error prefixes every insert and update failure, and validate_delete uses
        ''' msg_deleted for both directions: deleting an already deleted record and restoring one
        ''' that is not deleted.
        ''' </summary>
        Public Shared msg_invalid_id As String = "Id não válido"
        Public Shared msg_invalid_cod As String = "Código não válido."
        Public Shared msg_invalid_desc As String = "Descrição não válida."
        Public Shared msg_save_success As String = "Tipo de embalamento gravado com sucesso."
        Public Shared msg_save_error As String = "Erro ao gravar tipo de embalamento."
        Public Shared msg_save_duplicated As String = "Já existe um tipo de embalamento com o mesmo código."
        Public Shared msg_delete_error As String = "Erro ao eliminar embalamento."
        Public Shared msg_deleted As String = "Embalamento já eliminado."
    End Structure

    'ATRIBUTOS
    Public Property Id As Integer = 0
    ''' <summary>
    ''' Natural key of the record. getdata, isNew and getDados(String) look rows up by it, and
    ''' GravarDimensoes clears and rewrites dimension rows under it, whereas update and delete
    ''' target the row by Id.
    ''' </summary>
    Public Property Codigo As String = String.Empty
    Public Property Descricao As String = String.Empty
    ''' <summary>
    ''' Encoded as JPEG on every insert or update. When it is Nothing, imgImagem is written as NULL.
    ''' getdata only replaces it when the column holds bytes.
    ''' </summary>
    Public Property Imagem As Image

    ''' <summary>
    ''' Written to the database by GravarDimensoes after the main row is saved. getdata does not
    ''' fill it, so after a reload it still holds whatever the caller put in.
    ''' </summary>
    Public Property Dimensoes As New List(Of Dimensao)

    'LOGS
    Public Property DataRegisto As Date
    ''' <summary>
    ''' The audit fields below are filled only by getdata; insert, update and delete stamp the
    ''' database columns with GETDATE() and GlobalUtilizador instead of using these values.
    ''' </summary>
    Public Property UserRegisto As String = String.Empty
    ''' <summary>
    ''' Nullable because the column can be NULL. In that case the assignment in getdata throws, the
    ''' inner Catch swallows it, and both this field and UserAlteracao keep their previous values.
    ''' </summary>
    Public Property DataAlteracao As Date? = Nothing
    Public Property UserAlteracao As String = String.Empty
    Public Property Eliminado As Boolean = False
    ''' <summary>
    ''' Left unchanged when dtmDataEliminado is NULL, since getdata assigns Eliminado first and then
    ''' stops inside that group; UserEliminado is then also skipped.
    ''' </summary>
    Public Property DataEliminado As Date? = Nothing
    Public Property UserEliminado As String = String.Empty

    ''' <summary>
    ''' Cleared at the start of each public operation and then set by the first validation or
    ''' database error. GravarDimensoes overwrites it with the text from the last failing dimension.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' Row count from the most recent ExecuteNonQuery; grava, elimina and recupera_eliminado reset
    ''' it to 0 first. A delete or restore on a row already in the target state leaves it at 0 while
    ''' the result is still True.
    ''' </summary>
    Public Property afected_rows As Integer = 0

    ''' <summary>
    ''' Only non-deleted formats, ordered by code, with only Codigo and Descricao set, so Id stays 0
    ''' on every item. Any error ends the loop and returns the items read so far, possibly an empty
    ''' list.
    ''' </summary>
    Public Shared Function GetLista() As List(Of Class_SolretorFormato)

        Dim lista As New List(Of Class_SolretorFormato)
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            ' The accented aliases are the exact names read back below, so renaming one requires
            ' the matching reader lookup to change.
            cmd.CommandText = "SELECT strCodigo AS [Código], strDescricao AS [Descrição] " &
                              "FROM Tbl_Formatos " &
                              "WHERE bitEliminado = 0 ORDER BY strCodigo ASC"
            reader = cmd.ExecuteReader
            While reader.Read
                Dim solretor As New Class_SolretorFormato
                ' Implicit Object-to-String conversion: a NULL code or description throws here,
                ' and the Catch then returns the list collected up to that row.
                solretor.Codigo = reader("Código")
                solretor.Descricao = reader("Descrição")
                lista.Add(solretor)
            End While
            reader.Close()
        Catch ex As Exception

        Finally
            ' Runs whether or not the query succeeded, so the connection is closed even when
            ' reading stopped partway.
            conn.Close()
            reader = Nothing
            cmd = Nothing
            conn = Nothing
        End Try

        Return lista

    End Function


    ' ** METODOS ** PUBLICOS ** FUNCTION/BOOL **
    Public Function grava() As Boolean
        ' Order of steps: validate fields, decide new versus existing by code, insert or update
        ' the main row, rewrite the dimensions, then reload from the database. True only when both
        ' the main row and every dimension were saved.
        Dim res As Boolean = False
        Me.afected_rows = 0
        Me.message = String.Empty

        ' A validation failure returns before any database access and before the reload, so the
        ' fields keep the caller's values.
        If Not validate_save() Then Return res

        'Se id for novo é um insert, senão update
        Dim novo As Boolean? = isNew()
        ' isNew returns False on a database error but sets message. This check stops the save so
        ' that a failed lookup is not treated as an existing record and sent to update.
        If Not String.IsNullOrEmpty(Me.message) Then Return res
        ' isNew returns a plain Boolean, so novo is never Nothing here and the two branches cover
        ' every case.
        If novo Then
            res = insert()
        Else

            'Edição registo
            If Not novo Then

                ' Id is only filled by getdata. Example: a fresh instance with Codigo "A1" when a
                ' row "A1" already exists gives novo False and Id 0, so the save is refused as a
                ' duplicate code instead of updating a row it never loaded.
                If Me._Id = 0 Then
                    Me.message = Mensagens.msg_save_error & vbNewLine & "Código já existente."
                    Return res
                Else
                    ' Reached only when some row already has this Codigo. The UPDATE matches on
                    ' Id, so if the code belongs to a different row the statement can fail with
                    ' duplicate key 2627, which update reports with msg_save_duplicated.
                    res = update()
                End If

            End If

        End If

        ' Dimensions are rewritten only after the main row succeeded, because GravarDimensoes
        ' clears and reinserts rows under Codigo.
        If res Then res = GravarDimensoes()

        If res Then
            If Me.afected_rows > 0 Then

            Else

            End If
        End If

        'Recupera outros dados da BD
        getdata()

        ' getdata has already run whatever the outcome. After a successful insert it fills Id, so
        ' the next grava call takes the update path. If no row has the code, the empty read throws
        ' inside getdata and the fields stay as they were.
        Return res
    End Function

    Private Function GravarDimensoes()

        ' Deletes every existing dimension row of this code before reinserting, so an empty
        ' Dimensoes list leaves the format with none. LimparDimensoes swallows its own errors, so
        ' the inserts run even if the clear failed.
        Dimensao.LimparDimensoes(Me._Codigo)

        ' Items are saved under their own Formato, not Me.Codigo, so each must carry the format
        ' code. Removal and each insert use separate connections. An item whose grava fails stays
        ' removed, and the failure is reported with the item's message.
        Dim ok As Boolean = True
        ' The loop does not stop on failure, so every item is attempted; only the message of the
        ' last failing item survives.
        For Each dimensaoItem As Dimensao In Me._Dimensoes
            If Not dimensaoItem.grava Then
                ok = False
                Me.message = dimensaoItem.message
            End If
        Next

        ' False when any item failed.
        Return ok

    End Function

    ''' <summary>
    ''' Soft delete: sets bitEliminado to 1 on the row with this Id, after validate_delete has
    ''' checked Id and Codigo and confirmed the row is not already deleted.
    ''' </summary>
    Public Function elimina() As Boolean
        Dim res As Boolean = False
        Me.afected_rows = 0
        Me.message = String.Empty

        ' Target value of the flag, passed both to the check and to the UPDATE.
        Dim eliminar As Boolean = True

        ' validate_delete reloads the fields by Codigo first, so the Id used by delete is the one
        ' the database holds for that code, not necessarily the one the caller set.
        If Not validate_delete(eliminar) Then Return res

        ' On success the reload below refreshes Eliminado, DataEliminado and UserEliminado from
        ' the row just changed.
        res = delete(eliminar)

        If res Then
            If Me.afected_rows > 0 Then

            Else

            End If
        End If

        'Recupera outros dados da BD
        getdata()

        Return res
    End Function

    ''' <summary>
    ''' Restore of a soft-deleted format: the same path as elimina with the target flag set to
    ''' False.
    ''' </summary>
    Public Function recupera_eliminado() As Boolean
        Dim res As Boolean = False
        Me.afected_rows = 0
        Me.message = String.Empty

        ' The restore goes through the same UPDATE, which also overwrites dtmDataEliminado and
        ' strUserEliminado with the restore time and user.
        Dim eliminar As Boolean = False

        If Not validate_delete(eliminar) Then Return res

        res = delete(eliminar)

        If res Then
            If Me.afected_rows > 0 Then

            Else

            End If
        End If

        'Recupera outros dados da BD
        getdata()

        Return res
    End Function
    ' ** METODOS ** PUBLICOS ** FUNCTION/BOOL **

    ' ** METODOS ** PRIVADOS ** FUNCTION/BOOL **
    Private Function validate_save() As Boolean
        'Validações: Campo a null ou '', ou tamanho inválido
        If String.IsNullOrWhiteSpace(_Codigo) Then
            ' Codigo is checked before Descricao, so with both blank only the code message is
            ' reported. Strings made only of spaces count as blank.
            Me.message = Mensagens.msg_invalid_cod
            Return False
        ElseIf String.IsNullOrWhiteSpace(_Descricao) Then
            Me.message = Mensagens.msg_invalid_desc
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Takes the target flag state. Returns False with a message when Id is 0, Codigo is blank, or
    ''' the reloaded record already has that state.
    ''' </summary>
    Private Function validate_delete(eliminar As Boolean) As Boolean
        'Validações de Id
        If _Id = 0 Then
            Me.message = Mensagens.msg_invalid_id
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me._Codigo) Then
            message = Mensagens.msg_invalid_cod
            Return False
        End If

        ' Reload by Codigo. If no row matches, the read throws inside getdata and Eliminado keeps
        ' its in-memory value for the comparison below.
        getdata()

        'Verifica se já está eliminado
        If Me._Eliminado = eliminar Then
            ' Example: elimina on a row whose bitEliminado is 1 reloads Eliminado as True, which
            ' equals eliminar True, so nothing is written. A restore on a live row fails the same
            ' way with the same message.
            Me.message = Mensagens.msg_deleted
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' True when no row in Tbl_Formatos has this code, deleted rows included, so a soft-deleted
    ''' code counts as existing and goes to update. Returns False with message set when the query
    ''' fails.
    ''' </summary>
    Private Function isNew() As Boolean
        'Retorna falso se já existir um registo com o mesmo código

        Dim res As Boolean? = True
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            ' The bit is inverted inside SQL (0 when a row exists, 1 otherwise), so the scalar
            ' already means "is new" and needs no negation.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Formatos WHERE strCodigo = @Codigo) " &
                              "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

            'Parametros
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo

            ' ExecuteScalar returns a boxed bit, which is converted to the nullable Boolean.
            res = cmd.ExecuteScalar()

        Catch ex As Exception
            ' Nothing marks the failure. GetValueOrDefault then returns False, and grava sees the
            ' non-empty message and stops.
            res = Nothing
            Me.message = ex.Message
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res.GetValueOrDefault(False)

    End Function

    ''' <summary>
    ''' Inserts the main row with the audit columns set by the server clock and the current user.
    ''' Returns True when the statement ran, leaving the row count in afected_rows.
    ''' </summary>
    Private Function insert() As Boolean
        Dim res As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "INSERT INTO Tbl_Formatos " &
                              "(strCodigo, strDescricao, imgImagem, dtmDataRegisto, strUserRegisto) " &
                              "VALUES " &
                              "(@Codigo, @Descricao, @Imagem, GETDATE(), @User)"

            ' Parameters
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao

            ' A one-element array holding 0 serves as the "no image" marker. If Imagem is Nothing
            ' or encoding throws, the marker survives and the parameter becomes DBNull. A real
            ' JPEG starts with the 0xFF marker byte, so encoded data never looks like the marker.
            Dim imgByteArray(0) As Byte
            Try
                Dim ms As New MemoryStream()
                ' The image is always re-encoded as JPEG, whatever format it was loaded in. JPEG
                ' is lossy, so each save can change the stored bytes.
                Me._Imagem.Save(ms, ImageFormat.Jpeg)
                imgByteArray = ms.ToArray()
            Catch ex As Exception

            End Try

            ' Size is set to the full byte length so the whole image is sent; the NULL branch
            ' needs no size.
            With cmd.Parameters.Add("@Imagem", SqlDbType.Image)
                If imgByteArray Is Nothing OrElse imgByteArray(0) = 0 Then
                    .Value = DBNull.Value
                Else
                    .Value = imgByteArray
                    .Size = imgByteArray.Length
                End If
            End With


            ' GlobalUtilizador supplies the audit user; the registration date comes from GETDATE()
            ' on the server, not from DataRegisto.
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            Me.afected_rows = cmd.ExecuteNonQuery
            res = True
        Catch ex As Exception
            ' The generic error text is set first so that every failure carries it; the
            ' duplicate-key case below replaces it.
            Me.message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

            If TypeOf ex Is SqlException Then
                ' SQL Server error 2627 is a violation of a primary key or unique constraint,
                ' reported with the duplicate-code text. That text is joined to the error without
                ' a line break.
                If TryCast(ex, SqlException).Number = 2627 Then
                    Me.message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If

            res = False
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Overwrites code, description, image and modification stamp on the row whose Id matches. A
    ''' Nothing Imagem clears the stored image, because the marker path sends DBNull.
    ''' </summary>
    Private Function update() As Boolean
        Dim res As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "UPDATE Tbl_Formatos SET " &
                              "strCodigo = @Codigo, " &
                              "strDescricao = @Descricao, " &
                              "imgImagem = @Imagem, " &
                              "dtmDataAlteracao = GETDATE(), " &
                              "strUserAlteracao = @User " &
                              "WHERE intId = @Id"

            ' Parameters
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = Me.Id
            cmd.Parameters.Add("@Codigo", SqlDbType.VarChar).Value = _Codigo
            cmd.Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _Descricao


            ' Same "no image" marker as insert: a failed or missing encode writes NULL over any
            ' image the row had.
            Dim imgByteArray(0) As Byte
            Try
                Dim ms As New MemoryStream()
                Me._Imagem.Save(ms, ImageFormat.Jpeg)
                imgByteArray = ms.ToArray()
            Catch ex As Exception

            End Try

            With cmd.Parameters.Add("@Imagem", SqlDbType.Image)
                If imgByteArray Is Nothing OrElse imgByteArray(0) = 0 Then
                    .Value = DBNull.Value
                Else
                    .Value = imgByteArray
                    .Size = imgByteArray.Length
                End If
            End With

            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            Me.afected_rows = cmd.ExecuteNonQuery
            res = True
        Catch ex As Exception
            Me.message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

            If TypeOf ex Is SqlException Then
                If TryCast(ex, SqlException).Number = 2627 Then
                    Me.message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                End If
            End If

            res = False
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Sets the soft-delete flag and stamps who and when. The WHERE skips rows already in the
    ''' target state. Example: eliminar True on a row with bit 0 changes 1 row; a second call
    ''' changes 0 rows and still returns True.
    ''' </summary>
    Private Function delete(eliminar As Boolean) As Boolean
        Dim res As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "UPDATE Tbl_Formatos SET " &
                              "bitEliminado = @Eliminado, " &
                              "dtmDataEliminado = GETDATE(), " &
                              "strUserEliminado = @User " &
                              "WHERE (intId = @Id) AND NOT (bitEliminado = @Eliminado)"

            ' Parameters
            cmd.Parameters.Add("@Id", SqlDbType.Int).Value = _Id
            ' The Boolean target maps directly to the bit column and is compared in the WHERE too,
            ' which makes a repeat call a no-op.
            cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
            cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador

            Me.afected_rows = cmd.ExecuteNonQuery
            res = True
        Catch ex As Exception
            res = False
            Me.message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Loads the row whose code equals Codigo and overwrites Id, Codigo, Descricao and, where not
    ''' NULL, the image and audit fields. When no row matches, the first column read throws, the
    ''' outer Catch swallows it, and no field changes.
    ''' </summary>
    Private Sub getdata()
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand
        Dim reader As SqlDataReader

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT " &
                              "intId, " &
                              "strCodigo, " &
                              "strDescricao, " &
                              "imgImagem, " &
                              "dtmDataRegisto, " &
                              "strUserRegisto, " &
                              "dtmDataAlteracao, " &
                              "strUserAlteracao, " &
                              "bitEliminado, " &
                              "dtmDataEliminado, " &
                              "strUserEliminado " &
                              "FROM Tbl_Formatos WHERE strCodigo = @Codigo"

            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _Codigo

            reader = cmd.ExecuteReader
            ' The result of Read is not checked; if several rows share the code, only the first
            ' returned is used.
            reader.Read()

            ' This is where an inserted record gets its Id, which later update and delete calls
            ' match on.
            _Id = reader("intId")
            _Codigo = reader("strCodigo")
            _Descricao = reader("strDescricao")

            Try
                ' Converting a NULL column to Byte() throws, and the Catch leaves any image
                ' already held in Imagem in place.
                Dim byteimagem As Byte() = CType(reader("imgImagem"), Byte())
                Dim ms As New MemoryStream(byteimagem)
                _Imagem = Image.FromStream(ms)
            Catch ex As Exception

            End Try

            Try
                ' Each group sits in its own Try so that a NULL in one group skips only the fields
                ' after it in that group. Example: a NULL registration date also leaves
                ' UserRegisto unchanged.
                _DataRegisto = reader("dtmDataRegisto")
                _UserRegisto = reader("strUserRegisto")
            Catch ex As Exception

            End Try

            Try
                _DataAlteracao = reader("dtmDataAlteracao")
                _UserAlteracao = reader("strUserAlteracao")
            Catch ex As Exception

            End Try

            Try
                ' The flag is read before the nullable date, so a row that was never deleted (date
                ' NULL) still sets Eliminado, which validate_delete depends on.
                _Eliminado = reader("bitEliminado")
                _DataEliminado = reader("dtmDataEliminado")
                _UserEliminado = reader("strUserEliminado")
            Catch ex As Exception

            End Try

            reader.Close()
        Catch ex As Exception

        Finally
            conn.Close()
            reader = Nothing
            cmd = Nothing
            conn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new instance loaded by code. If no row matches, only Codigo is set and Id is 0,
    ''' which validate_delete rejects and grava treats as new.
    ''' </summary>
    Public Shared Function getDados(codigo As String) As Class_SolretorFormato

        Dim solretor As New Class_SolretorFormato
        solretor.Codigo = codigo
        solretor.getdata()
        Return solretor

    End Function

    ''' <summary>
    ''' Resolves the code for an Id, deleted rows included, then reuses getdata to load everything
    ''' else. If no row has the Id, ExecuteScalar yields Nothing, Codigo becomes Nothing and nothing
    ''' is loaded.
    ''' </summary>
    Public Shared Function getDados(id As Integer) As Class_SolretorFormato

        Dim solretor As New Class_SolretorFormato
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT " &
                              "strCodigo " &
                              "FROM Tbl_Formatos WHERE intId = @ID"


            cmd.Parameters.Add("@ID", SqlDbType.Int).Value = id

            ' getdata opens its own second connection while this one is still open; the Id-to-code
            ' lookup is the only use of this one.
            solretor.Codigo = cmd.ExecuteScalar()
            solretor.getdata()

        Catch ex As Exception

        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return solretor
    End Function

    ''' <summary>
    ''' The Boolean flag is converted to the declared String return, giving "True" or "False". An
    ''' unknown code or a failed query both give "False".
    ''' </summary>
    Public Shared Function isEliminado(codigo As String) As String

        Dim res As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT bitEliminado FROM Tbl_Formatos WHERE strCodigo = @Codigo"

            cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = codigo

            ' No matching row makes ExecuteScalar return Nothing, which converts to False.
            res = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' True when at least one row in Tbl_Artigos_Dimensoes references the format code. Database
    ''' errors are swallowed and give False.
    ''' </summary>
    Public Shared Function IsAtribuido(formato As String) As Boolean

        Dim res As Boolean = False
        Dim conn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        Try
            conn.Open()
            cmd.Connection = conn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_Artigos_Dimensoes WHERE strCodFormato = @Formato) " &
                              "THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato

            res = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            conn.Close()
            cmd = Nothing
            conn = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Every format, deleted ones included, with col_ aliases, ordered by Id. Only SqlException is
    ''' caught: it shows a message box and returns an empty table, while other exceptions reach the
    ''' caller.
    ''' </summary>
    Public Shared Function GetView() As DataTable

        Dim dt As New DataTable

        Dim SQL As String = "SELECT intId AS [col_id], " &
                            "strCodigo AS [col_codigo], " &
                            "strDescricao AS [col_descricao], " &
                            "imgImagem AS [col_imagem], " &
                            "dtmDataRegisto AS [col_data_registo], " &
                            "strUserRegisto AS [col_user_registo], " &
                            "dtmDataAlteracao AS [col_data_alteracao], " &
                            "strUserAlteracao AS [col_user_alteracao], " &
                            "bitEliminado AS [col_eliminado], " &
                            "dtmDataEliminado AS [col_data_eliminado], " &
                            "strUserEliminado AS [col_user_eliminado] " &
                            "FROM Tbl_Formatos " &
                            "ORDER BY intId ASC"

        Try
            Dim da As New SqlDataAdapter(SQL, conexao)
            ' An invariant Locale makes the DataTable's string comparisons, sorting and filtering
            ' independent of the user's regional settings.
            dt.Locale = CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return dt

    End Function

    ''' <summary>
    ''' Unlike GetLista, this includes deleted formats, and it adds the image column; rows are
    ''' ordered by code.
    ''' </summary>
    Public Shared Function GetViewSimples() As DataTable

        Dim dt As New DataTable

        Dim SQL As String = "SELECT strCodigo AS [Código], " &
                            "strDescricao AS [Descrição], " &
                            "imgImagem AS [Imagem] " &
                            "FROM Tbl_Formatos " &
                            "ORDER BY strCodigo"

        Try
            Dim da As New SqlDataAdapter(SQL, conexao)
            dt.Locale = CultureInfo.InvariantCulture
            da.Fill(dt)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return dt

    End Function


    ' *DIMENSOES*

    Public Class Dimensao

        'DEFINIÇAO DE MENSAGENS
        Public Structure Mensagens
            ''' <summary>
            ''' A separate structure from the outer Mensagens; inside Dimensao the unqualified name
            ''' Mensagens resolves to this one.
            ''' </summary>
            Public Shared msg_invalid_formato As String = "Formato não válido"
            Public Shared msg_invalid_dimensao As String = "Dimensão não válida."
            Public Shared msg_invalid_numero As String = "Número não válido."
            Public Shared msg_save_success As String = "Dimensão gravada com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar dimensão."
            Public Shared msg_save_duplicated As String = "Já existe uma dimensão com o mesmo código, para este formato e para este artigo."
            Public Shared msg_delete_error As String = "Erro ao eliminar dimensão."
            Public Shared msg_deleted As String = "Dimensão já eliminada."
        End Structure

        'ATRIBUTOS
        Public Property Id As Integer = 0
        ''' <summary>
        ''' Owning format code. Must be non-blank to save, and together with Codigo it is the key
        ''' getdata looks the row up by.
        ''' </summary>
        Public Property Formato As String = String.Empty
        ''' <summary>
        ''' Dimension code. getdata joins it to Tbl_Dimensoes.strCodigo, so the code must exist
        ''' there for a reload to find the row.
        ''' </summary>
        Public Property Codigo As String = String.Empty
        Public Property Descricao As String = String.Empty
        ''' <summary>
        ''' Position of the dimension within the format. It must be above 0 to save, and GetCodigo,
        ''' GetDescricao and IsFixa(Integer) look rows up by it.
        ''' </summary>
        Public Property Numero As Integer = 0
        ''' <summary>
        ''' Stored not per format but on Tbl_Dimensoes, so saving one link sets the unit for that
        ''' dimension code in every format.
        ''' </summary>
        Public Property Unidade As String = String.Empty
        Public Property Fixa As Boolean = False
        Public Property Variavel As Boolean = False
        ''' <summary>
        ''' An empty string and NULL both count as "no formula" in the filters of GetLista,
        ''' GetListaFormulas and GetListaView.
        ''' </summary>
        Public Property Formula As String = String.Empty

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

        ''' <summary>
        ''' Fills only Numero, Codigo, Descricao and Variavel. Formato stays empty, so an item from
        ''' here fails validate_save unless the caller sets Formato before grava. Errors return the
        ''' items read so far.
        ''' </summary>
        Public Shared Function GetLista(formato As String, Optional ByVal IncluirFormulas As Boolean = True) As List(Of Dimensao)

            Dim lista As New List(Of Dimensao)
            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            Try
                conn.Open()
                cmd.Connection = conn
                ' Example: with IncluirFormulas False the query becomes "... WHERE strCodFormato =
                ' @Formato AND (strFormula IS NULL OR strFormula = '') ORDER BY intNumDimensao",
                ' which drops the dimensions that carry a formula.
                cmd.CommandText = "SELECT intNumDimensao AS [Número], " &
                                  "strCodDimensao AS [Código], " &
                                  "strDescDimensao AS [Descrição], " &
                                  "CAST(bitVariavel AS BIT) AS [Variável] " &
                                  "FROM Tbl_Formatos_Dimensoes " &
                                  "WHERE strCodFormato = @Formato" & If(Not IncluirFormulas, " AND (strFormula IS NULL OR strFormula = '') ", " ") & "ORDER BY intNumDimensao"

                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato

                reader = cmd.ExecuteReader
                While reader.Read
                    Dim res As New Dimensao
                    res.Numero = reader("Número")
                    res.Codigo = reader("Código")
                    res.Descricao = reader("Descrição")
                    res.Variavel = reader("Variável")
                    lista.Add(res)
                End While
                reader.Close()
            Catch ex As Exception

            Finally
                conn.Close()
                reader = Nothing
                cmd = Nothing
                conn = Nothing
            End Try

            Return lista

        End Function

        ''' <summary>
        ''' Lets the caller pass a connection and transaction so the query sees that transaction's
        ''' uncommitted rows. A temporary connection is always opened, outside the Try, so a failure
        ''' to open it reaches the caller; the caller's connection is never closed here.
        ''' </summary>
        Public Shared Function GetListaFormulas(formato As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As List(Of Dimensao)

            Dim lista As New List(Of Dimensao)
            Dim tempConn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand
            Dim reader As SqlDataReader

            tempConn.Open()
            ' A given transaction is attached as is; it must belong to the connection the command
            ' ends up using, otherwise execution fails and the Catch returns an empty list.
            cmd.Connection = If(conn Is Nothing, tempConn, conn)
            If Not trans Is Nothing Then cmd.Transaction = trans

            Try

                cmd.CommandText = "SELECT intNumDimensao AS [Número], " &
                                  "strCodDimensao AS [Código], " &
                                  "strDescDimensao AS [Descrição], " &
                                  "strFormula AS [Fórmula] " &
                                  "FROM Tbl_Formatos_Dimensoes " &
                                  "WHERE strCodFormato = @Formato AND (strFormula IS NOT NULL AND NOT strFormula = '') " &
                                  "ORDER BY intNumDimensao ASC"


                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato

                reader = cmd.ExecuteReader
                While reader.Read
                    Dim res As New Dimensao
                    res.Numero = reader("Número")
                    res.Codigo = reader("Código")
                    res.Descricao = reader("Descrição")
                    ' The WHERE clause excludes NULL and empty formulas, so this string conversion
                    ' always has a value.
                    res.Formula = reader("Fórmula")
                    lista.Add(res)
                End While
                reader.Close()
            Catch ex As Exception

            Finally
                tempConn.Close()
                reader = Nothing
                cmd = Nothing
                tempConn = Nothing
            End Try

            Return lista

        End Function

        ' ** METODOS ** PUBLICOS ** FUNCTION/BOOL **
        Public Function grava() As Boolean
            ' Insert only, with no update path, so existing rows for the same format and code must
            ' be removed first, as GravarDimensoes does through LimparDimensoes. The reload
            ' afterwards fills Id and Unidade from the join.
            Dim res As Boolean = False
            Me.afected_rows = 0
            Me.message = String.Empty

            If Not validate_save() Then Return res

            res = insert()
            If res Then

                If Me.afected_rows > 0 Then

                Else

                End If

            End If

            'Recupera outros dados da BD
            getdata()

            Return res

        End Function

        ' ** METODOS ** PRIVADOS ** FUNCTION/BOOL **
        Private Function validate_save() As Boolean
            'Validações: Campo a null ou '', ou tamanho inválido
            If String.IsNullOrWhiteSpace(_Formato) Then
                ' Checked in order Formato, Codigo, Numero. Example: a complete item with Numero 0
                ' stops at the third check with msg_invalid_numero.
                Me.message = Mensagens.msg_invalid_formato
                Return False
            ElseIf String.IsNullOrWhiteSpace(_Codigo) Then
                Me.message = Mensagens.msg_invalid_dimensao
                Return False
            ElseIf _Numero <= 0 Then
                Me.message = Mensagens.msg_invalid_numero
                Return False
            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' Runs two statements in one batch: the link insert and an update of the unit on
        ''' Tbl_Dimensoes. ExecuteNonQuery returns their combined count, e.g. 2 when both touch a
        ''' row, or 1 when the dimension code is absent from Tbl_Dimensoes.
        ''' </summary>
        Private Function insert() As Boolean
            Dim res As Boolean = False
            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "INSERT INTO Tbl_Formatos_Dimensoes " &
                                  "(strCodFormato, strCodDimensao, strDescDimensao, intNumDimensao, strFormula, bitFixa, bitVariavel, dtmDataRegisto, strUserRegisto) " &
                                  "VALUES " &
                                  "(@Formato, @Codigo, @Descricao, @Numero, @Formula, @Fixa, @Variavel, GETDATE(), @User)" & vbNewLine &
                                  "UPDATE Tbl_Dimensoes SET strCodUnidade = @Unidade WHERE strCodigo = @Codigo"

                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = _Formato
                cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = _Codigo
                cmd.Parameters.Add("@Descricao", SqlDbType.NVarChar).Value = _Descricao
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                ' The default empty Formula is stored as '' rather than NULL; the read filters
                ' treat both the same.
                cmd.Parameters.Add("@Formula", SqlDbType.NVarChar).Value = _Formula
                cmd.Parameters.Add("@Fixa", SqlDbType.Bit).Value = _Fixa
                cmd.Parameters.Add("@Variavel", SqlDbType.Bit).Value = _Variavel
                ' The UPDATE runs on every save, so an empty Unidade writes '' as the unit of that
                ' dimension code for all formats.
                cmd.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = _Unidade
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador

                Me.afected_rows = cmd.ExecuteNonQuery
                res = True
            Catch ex As Exception
                Me.message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message

                If TypeOf ex Is SqlException Then
                    ' Error 2627 means the format, dimension and article combination already
                    ' exists as a key, and it is reported with the duplicate text.
                    If TryCast(ex, SqlException).Number = 2627 Then
                        Me.message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If

                res = False
            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Reloads the link by format and dimension code through an inner join, so a row whose code
        ''' is missing from Tbl_Dimensoes is not found and the fields stay as they were. Formula is
        ''' not selected and keeps its in-memory value.
        ''' </summary>
        Private Sub getdata()
            Dim conn As New SqlConnection(conexao)
            Dim read As SqlDataReader
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT a.intId, " &
                                  "a.strCodFormato, " &
                                  "a.strCodDimensao, " &
                                  "a.strDescDimensao, " &
                                  "a.intNumDimensao, " &
                                  "a.bitFixa, " &
                                  "a.bitVariavel, " &
                                  "d.strCodUnidade " &
                                  "FROM Tbl_Formatos_Dimensoes a " &
                                  "JOIN Tbl_Dimensoes d ON d.strCodigo = a.strCodDimensao " &
                                  "WHERE a.strCodFormato = @Formato AND a.strCodDimensao = @Dimensao"

                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = _Formato
                cmd.Parameters.Add("@Dimensao", SqlDbType.NVarChar).Value = _Codigo

                read = cmd.ExecuteReader
                ' The Read result is not checked; with no row the next line throws and the Catch
                ' leaves every field unchanged.
                read.Read()

                _Id = read("intId")
                _Formato = read("strCodFormato")
                _Codigo = read("strCodDimensao")
                _Descricao = read("strDescDimensao")
                _Numero = read("intNumDimensao")
                _Fixa = read("bitFixa")
                _Variavel = read("bitVariavel")
                _Unidade = read("strCodUnidade")


                read.Close()

            Catch ex As Exception

            Finally
                conn.Close()
                read = Nothing
                cmd = Nothing
                conn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Hard-deletes every dimension link of the format. Errors are swallowed, so the caller
        ''' cannot tell whether rows were removed.
        ''' </summary>
        Public Shared Sub LimparDimensoes(formato As String)

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "DELETE FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato

                cmd.ExecuteNonQuery()

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Dimension code at position NumDim of the format. No matching row gives Nothing, because
        ''' ExecuteScalar returns Nothing, while a database error leaves String.Empty.
        ''' </summary>
        Public Shared Function GetCodigo(Formato As String, NumDim As Integer) As String

            Dim codigo As String = String.Empty

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT strCodDimensao FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND intNumDimensao = @NumDim"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = Formato
                cmd.Parameters.Add("@NumDim", SqlDbType.Int).Value = NumDim

                codigo = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return codigo
        End Function

        ''' <summary>
        ''' Same lookup as GetCodigo for the description: Nothing when no row matches, String.Empty
        ''' on error.
        ''' </summary>
        Public Shared Function GetDescricao(Formato As String, NumDim As Integer) As String

            Dim descricao As String = String.Empty

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT strDescDimensao FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND intNumDimensao = @NumDim"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = Formato
                cmd.Parameters.Add("@NumDim", SqlDbType.Int).Value = NumDim

                descricao = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return descricao
        End Function

        ''' <summary>
        ''' Fixed flag of one dimension code within a format. No row or an error both give False.
        ''' </summary>
        Public Shared Function IsFixa(formato As String, dimensao As String) As Boolean

            Dim res As Boolean = False

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT bitFixa FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND strCodDimensao = @Codigo"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato
                cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = dimensao

                res = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Same flag looked up by position instead of dimension code.
        ''' </summary>
        Public Shared Function IsFixa(Formato As String, NumDim As Integer) As Boolean

            Dim res As Boolean = False

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT bitFixa FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND intNumDimensao = @NumDim"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = Formato
                cmd.Parameters.Add("@NumDim", SqlDbType.Int).Value = NumDim

                res = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Variable flag by format and dimension code. No row or an error both give False.
        ''' </summary>
        Public Shared Function IsVariavel(formato As String, dimensao As String) As Boolean

            Dim res As Boolean = False

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT bitVariavel FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND strCodDimensao = @Codigo"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato
                cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = dimensao

                res = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Unit read from Tbl_Dimensoes, independent of any format. No row gives Nothing, while a
        ''' NULL unit fails the String conversion and leaves String.Empty.
        ''' </summary>
        Public Shared Function GetUnidade(dimensao As String) As String

            Dim res As String = String.Empty

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT strCodUnidade FROM Tbl_Dimensoes WHERE strCodigo = @Codigo"

                'Parameters
                cmd.Parameters.Add("@Codigo", SqlDbType.NVarChar).Value = dimensao

                res = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Formula of one link. A NULL formula fails the String conversion and returns
        ''' String.Empty, whereas no matching row returns Nothing.
        ''' </summary>
        Public Shared Function GetFormula(formato As String, dimensao As String) As String

            Dim res As String = String.Empty

            Dim conn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            Try
                conn.Open()
                cmd.Connection = conn
                cmd.CommandText = "SELECT strFormula FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato AND strCodDimensao = @Dimensao"

                'Parameters
                cmd.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = formato
                cmd.Parameters.Add("@Dimensao", SqlDbType.NVarChar).Value = dimensao

                res = cmd.ExecuteScalar

            Catch ex As Exception

            Finally
                conn.Close()
                cmd = Nothing
                conn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Position of the article's dimension flagged bitStock. COALESCE turns a NULL position
        ''' into -1, the If turns an empty result (Nothing) into -1, and errors also leave -1.
        ''' Example: an article whose stock dimension is number 2 returns 2.
        ''' </summary>
        Public Shared Function GetDimensaoStock(artigo As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer

            Dim res As Integer = -1

            Dim tempConn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand

            ' As in GetListaFormulas, the temporary connection is opened before the Try and is the
            ' only one closed; a passed connection stays open.
            tempConn.Open()
            cmd.Connection = If(conn Is Nothing, tempConn, conn)
            If Not trans Is Nothing Then cmd.Transaction = trans

            Try
                cmd.CommandText = "SELECT COALESCE(intNumDimensao, -1) FROM Tbl_Artigos_Dimensoes WHERE strCodArtigo = @Artigo AND bitStock = 1"

                'Parameters
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo

                res = If(cmd.ExecuteScalar, -1)

            Catch ex As Exception

            Finally
                tempConn.Close()
                cmd = Nothing
                tempConn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Editing grid for a format. The first branch lists its linked dimensions with their own
        ''' flags and formula, marked Selecionado. The second lists every other dimension from
        ''' Tbl_Dimensoes with Numero 0, preselected only when fixed. ORDER BY Fixa ASC puts
        ''' non-fixed rows first, and UNION drops exact duplicate rows.
        ''' </summary>
        Public Shared Function GetView(formato As String) As DataTable

            Dim dt As New DataTable

            Dim SQL As String = "SELECT intNumDimensao AS [Número], " &
                                "strCodDimensao AS [Código], " &
                                "strDescDimensao AS [Dimensão], " &
                                "   (SELECT strCodUnidade FROM Tbl_Dimensoes WHERE Tbl_Dimensoes.strCodigo = Tbl_Formatos_Dimensoes.strCodDimensao) AS [Unidade], " &
                                "   CAST(bitFixa AS BIT) AS [Fixa], CAST(bitVariavel AS BIT) AS [Variável], strFormula AS [Fórmula], CAST(1 AS BIT) AS [Selecionado] " &
                                "   FROM Tbl_Formatos_Dimensoes " &
                                "   WHERE strCodFormato = @Formato" & vbNewLine &
                                "UNION" & vbNewLine &
                                "   SELECT 0 AS [Número], strCodigo AS [Código], strDescricao AS [Dimensão], strCodUnidade AS [Unidade], CAST(bitFixa AS BIT) AS [Fixa], " &
                                "   CAST(bitVariavel AS BIT) AS [Variável] , " &
                                "  (SELECT strFormula FROM Tbl_Formatos_Dimensoes WHERE Tbl_Dimensoes.strCodigo = Tbl_Formatos_Dimensoes.strCodDimensao AND Tbl_Formatos_Dimensoes.strCodFormato = @Formato) AS [Fórmula], " &
                                "   CAST(bitFixa AS BIT) AS [Selecionado] " &
                                "   FROM Tbl_Dimensoes " &
                                "   WHERE NOT strCodigo IN (SELECT strCodDimensao FROM Tbl_Formatos_Dimensoes WHERE strCodFormato = @Formato) ORDER BY Fixa ASC"

            Try
                Dim da As New SqlDataAdapter(SQL, conexao)
                ' A Nothing format becomes an empty string, so no links match and every dimension
                ' appears in the unlinked branch with Numero 0.
                da.SelectCommand.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = If(formato, String.Empty)
                dt.Locale = CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt

        End Function

        ''' <summary>
        ''' Grid for entering values: each dimension of the format plus a zero Valor column of type
        ''' DECIMAL(16,0) and an unchecked Stock column for the user to fill. IncluirFormulas
        ''' applies the same filter as GetLista.
        ''' </summary>
        Public Shared Function GetListaView(formato As String, Optional ByVal IncluirFormulas As Boolean = True) As DataTable

            Dim dt As New DataTable

            Dim SQL As String = "SELECT intNumDimensao AS [Número], " &
                                "strCodDimensao AS [Código], " &
                                "strDescDimensao AS [Descrição], " &
                                "CAST(bitVariavel AS BIT) AS [Variável], " &
                                "CONVERT(DECIMAL(16, 0), 0) AS [Valor], " &
                                "CAST(0 AS BIT) AS [Stock], " &
                                "strFormula AS [Fórmula] " &
                                "FROM Tbl_Formatos_Dimensoes " &
                                "WHERE strCodFormato = @Formato" & If(Not IncluirFormulas, " AND (strFormula IS NULL OR strFormula = '') ", " ") &
                                "ORDER BY intNumDimensao"

            Try
                Dim da As New SqlDataAdapter(SQL, conexao)
                da.SelectCommand.Parameters.Add("@Formato", SqlDbType.NVarChar).Value = If(formato, String.Empty)
                dt.Locale = CultureInfo.InvariantCulture
                da.Fill(dt)
            Catch ex As SqlException
                MsgBox(ex.Message)
            End Try

            Return dt

        End Function


    End Class

End Class

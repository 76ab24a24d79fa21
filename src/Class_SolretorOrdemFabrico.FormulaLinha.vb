' Maps the component lines of an order to rows of Mov_OrdensFabrico_Formula, keyed by CodEmp,
' TipoDoc, Ano, Numero and Componente. GetLinhas and the shared GetTimeStamp read rows by order
' key. An instance saves itself through grava: validate_save runs first, then isNew checks whether
' the key exists, then insert or update writes the row, all on the caller's connection and
' transaction when one is given. elimina and recupera_eliminado flip bitEliminado through
' validate_delete and delete on a connection of their own, so they never join a caller's
' transaction. Writes leave their row count in afected_rows and their outcome text in message, and
' once validation passes each public write ends by calling getdata.
Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

    Partial Public Class Formula
        Partial Public Class Linha
            ''' <summary>
            ''' Filled from intId by GetLinhas; insert and update never send it, since every write
            ''' matches its row by the five-part key instead.
            ''' </summary>
            Private _Id As Integer = 0
            Public Property Id() As Integer
                Get
                Return _Id
                End Get
                Set(ByVal Value As Integer)
                    _Id = Value
                End Set
            End Property

            ''' <summary>
            ''' First part of the row key; both validators reject a null, empty or whitespace-only
            ''' value, but only validate_save sets a message for it.
            ''' </summary>
            Private _CodEmp As String = String.Empty
            Public Property CodEmp() As String
                Get
                Return _CodEmp
                End Get
                Set(ByVal Value As String)
                    _CodEmp = Value
                End Set
            End Property

            Private _TipoDoc As String = String.Empty
            Public Property TipoDoc() As String
                Get
                Return _TipoDoc
                End Get
                Set(ByVal Value As String)
                    _TipoDoc = Value
                End Set
            End Property

            Private _Ano As String = String.Empty
            Public Property Ano() As String
                Get
                Return _Ano
                End Get
                Set(ByVal Value As String)
                    _Ano = Value
                End Set
            End Property

            Private _Numero As Integer = 0
            Public Property Numero() As Integer
                Get
                Return _Numero
                End Get
                Set(ByVal Value As Integer)
                    _Numero = Value
                End Set
            End Property

            ''' <summary>
            ''' Last part of the key and the only one that separates the lines of one order; a null
            ''' or whitespace-only value fails both validators with "Componente não válido.".
            ''' </summary>
            Private _Componente As String = String.Empty
            Public Property Componente() As String
                Get
                Return _Componente
                End Get
                Set(ByVal Value As String)
                    _Componente = Value
                End Set
            End Property

            ''' <summary>
            ''' Together with DescricaoComponente, written only by insert; update leaves
            ''' strTipoComponente and strDescricaoComponente as stored, so changing either on an
            ''' existing line has no effect when saving.
            ''' </summary>
            Private _TipoComponente As String = String.Empty
            Public Property TipoComponente() As String
                Get
                Return _TipoComponente
                End Get
                Set(ByVal Value As String)
                    _TipoComponente = Value
                End Set
            End Property

            Private _DescricaoComponente As String = String.Empty
            Public Property DescricaoComponente() As String
                Get
                Return _DescricaoComponente
                End Get
                Set(ByVal Value As String)
                    _DescricaoComponente = Value
                End Set
            End Property

            Private _Percentagem As Decimal = 0
            Public Property Percentagem() As Decimal
                Get
                Return _Percentagem
                End Get
                Set(ByVal Value As Decimal)
                    _Percentagem = Value
                End Set
            End Property

            ''' <summary>
            ''' Estufar, EstufarTemperatura and EstufarDuracao are read inside one Try in GetLinhas,
            ''' so a value that fails to convert leaves itself and the ones after it at their
            ''' defaults.
            ''' </summary>
            Private _Estufar As Boolean = False
            Public Property Estufar() As Boolean
                Get
                Return _Estufar
                End Get
                Set(ByVal Value As Boolean)
                    _Estufar = Value
                End Set
            End Property

            Private _EstufarTemperatura As Decimal = 0
            Public Property EstufarTemperatura() As Decimal
                Get
                Return _EstufarTemperatura
                End Get
                Set(ByVal Value As Decimal)
                    _EstufarTemperatura = Value
                End Set
            End Property

            Private _EstufarDuracao As Integer = 0
            Public Property EstufarDuracao() As Integer
                Get
                Return _EstufarDuracao
                End Get
                Set(Value As Integer)
                    _EstufarDuracao = Value
                End Set
            End Property

            Private _QtdNecessaria As Decimal = 0
            Public Property QtdNecessaria() As Decimal
                Get
                Return _QtdNecessaria
                End Get
                Set(ByVal Value As Decimal)
                    _QtdNecessaria = Value
                End Set
            End Property

            ''' <summary>
            ''' Holds updateStamp as read by GetLinhas; insert and update neither send nor compare
            ''' it, and GetTimeStamp fetches the stored value anew.
            ''' </summary>
            Private _Timestamp As Byte()
            Public Property Timestamp() As Byte()
                Get
                Return _Timestamp
                End Get
                Set(ByVal Value As Byte())
                    _Timestamp = Value
                End Set
            End Property

            ''' <summary>
            ''' Not sent by insert; the server fills dtmDataRegisto with GETDATE() and
            ''' strUserRegisto with Class_SolretorGlobais.GlobalUtilizador, so this field and
            ''' UserRegisto only reflect what was read.
            ''' </summary>
            Private _DataRegisto As Nullable(Of DateTime)
            Public Property DataRegisto As Nullable(Of DateTime)
                Get
                Return _DataRegisto
                End Get
                Set(value As Nullable(Of DateTime))
                    _DataRegisto = value
                End Set
            End Property

            Private _UserRegisto As String = String.Empty
            Public Property UserRegisto() As String
                Get
                Return _UserRegisto
                End Get
                Set(ByVal Value As String)
                    _UserRegisto = Value
                End Set
            End Property

            ''' <summary>
            ''' Likewise for update: dtmDataAlteracao and strUserAlteracao come from GETDATE() and
            ''' GlobalUtilizador, not from this field or UserAlteracao.
            ''' </summary>
            Private _DataAlteracao As Nullable(Of DateTime)
            Public Property DataAlteracao As Nullable(Of DateTime)
                Get
                Return _DataAlteracao
                End Get
                Set(value As Nullable(Of DateTime))
                    _DataAlteracao = value
                End Set
            End Property

            Private _UserAlteracao As String = String.Empty
            Public Property UserAlteracao() As String
                Get
                Return _UserAlteracao
                End Get
                Set(ByVal Value As String)
                    _UserAlteracao = Value
                End Set
            End Property

            ''' <summary>
            ''' Sent as bitEliminado by insert and update; delete takes its own eliminar argument
            ''' instead, and validate_delete compares this field with the requested state after
            ''' getdata.
            ''' </summary>
            Private _Eliminado As Boolean = False
            Public Property Eliminado As Boolean
                Get
                Return _Eliminado
                End Get
                Set(ByVal Value As Boolean)
                    _Eliminado = Value
                End Set
            End Property
            ''' <summary>
            ''' Never sent: insert and delete write dtmDataEliminado as the literal GETDATE() or
            ''' NULL in the SQL text and strUserEliminado as GlobalUtilizador or DBNull, chosen by
            ''' the deleted state.
            ''' </summary>
            Private _DataEliminado As Nullable(Of DateTime)
            Public Property DataEliminado As Nullable(Of DateTime)
                Get
                Return _DataEliminado
                End Get
                Set(value As Nullable(Of DateTime))
                    _DataEliminado = value
                End Set
            End Property

            Private _UserEliminado As String = String.Empty
            Public Property UserEliminado() As String
                Get
                Return _UserEliminado
                End Get
                Set(ByVal Value As String)
                    _UserEliminado = Value
                End Set
            End Property

            ''' <summary>
            ''' Set on failure by the validators and by insert, update and delete, and by delete on
            ''' success; elimina and recupera_eliminado clear it first but grava does not, so after
            ''' grava it can still hold text from an earlier call.
            ''' </summary>
            Public Property message As String = String.Empty
            ''' <summary>
            ''' Row count from the last ExecuteNonQuery; grava, elimina and recupera_eliminado reset
            ''' it to 0 first, so it stays 0 when validation fails.
            ''' </summary>
            Public Property afected_rows As Integer = 0

            ''' <summary>
            ''' Returns the lines of one order. Null key strings are sent as empty strings rather
            ''' than DBNull. Any error is passed on to the caller, so a returned list holds every
            ''' row read for the order.
            ''' </summary>
            Public Shared Function GetLinhas(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero As Integer, Optional incluirEliminadas As Boolean = False) As List(Of Linha)

                Dim response As New List(Of Linha)
                Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand
                Dim reader As SqlClient.SqlDataReader

                Try

                    conn.Open()
                    cmd.Connection = conn

                    ' The deleted-row filter is appended only when incluirEliminadas is False, so
                    ' the default call returns just rows with bitEliminado = 0.
                    With cmd
                        .CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strComponente, strTipoComponente, strDescricaoComponente, fltPercentagem, bitEstufar, fltEstufarTemp, intEstufarDuracao, fltQtdNecessaria, updateStamp, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Mov_OrdensFabrico_Formula " &
                            "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" &
                            If(Not incluirEliminadas, " AND bitEliminado = 0", "")

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = If(codEmp, "")
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = If(tipoDoc, "")
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = If(ano, "")
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = numero

                    End With

                    reader = cmd.ExecuteReader()

                    ' Columns converted outside a Try, such as intId, strComponente,
                    ' fltPercentagem, fltQtdNecessaria and bitEliminado, throw on DBNull, and
                    ' through the rethrow below that aborts the whole call.
                    While reader.Read()
                        Dim r As New Linha()

                        r.Id = CInt(reader("intId"))
                        r.CodEmp = CStr(reader("strCodEmp"))
                        r.TipoDoc = CStr(reader("strTipoDoc"))
                        r.Ano = CStr(reader("strAno"))
                        r.Numero = CInt(reader("intNumero"))
                        r.Componente = CStr(reader("strComponente"))
                        ' These two text columns are the only ones that map DBNull to an empty
                        ' string explicitly.
                        r.TipoComponente = If(IsDBNull(reader("strTipoComponente")), "", reader("strTipoComponente"))
                        r.DescricaoComponente = If(IsDBNull(reader("strDescricaoComponente")), "", reader("strDescricaoComponente"))
                        r.Percentagem = CDec(reader("fltPercentagem"))

                        ' A conversion failure here, such as a DBNull in fltEstufarTemp, is
                        ' swallowed: assignments already made stay and the rest keep their
                        ' defaults. Example: bitEstufar = 1 with a null temperature gives Estufar
                        ' True, EstufarTemperatura 0, EstufarDuracao 0.
                        Try

                            r.Estufar = CBool(reader("bitEstufar"))
                            r.EstufarTemperatura = CDec(reader("fltEstufarTemp"))
                            r.EstufarDuracao = CInt(reader("intEstufarDuracao"))

                        Catch ex As Exception

                        End Try

                        r.QtdNecessaria = CDec(reader("fltQtdNecessaria"))

                        ' A DBNull date cannot be converted to Nullable(Of DateTime), so
                        ' DataRegisto stays Nothing and UserRegisto is skipped, keeping its empty
                        ' default.
                        Try
                            r.DataRegisto = reader("dtmDataRegisto")
                            r.UserRegisto = CStr(reader("strUserRegisto"))
                        Catch ex As Exception

                        End Try

                        ' Same pattern: a row never updated has no alteration date, so
                        ' DataAlteracao stays Nothing and UserAlteracao stays empty.
                        Try
                            r.DataAlteracao = reader("dtmDataAlteracao")
                            r.UserAlteracao = CStr(reader("strUserAlteracao"))
                        Catch ex As Exception

                        End Try

                        r.Eliminado = CBool(reader("bitEliminado"))

                        ' insert and delete store NULL here for rows not deleted, so for those
                        ' rows DataEliminado is Nothing and UserEliminado stays empty.
                        Try
                            r.DataEliminado = reader("dtmDataEliminado")
                            r.UserEliminado = CStr(reader("strUserEliminado"))
                        Catch ex As Exception

                        End Try

                        r.Timestamp = CType(reader("updateStamp"), Byte())

                        response.Add(r)

                    End While

                    ' Closed only on success; when an exception is raised, closing the connection
                    ' in Finally also ends the reader.
                    reader.Close()

                Catch ex As Exception
                    ' A bare Throw keeps the original stack trace, and the partly filled list is
                    ' dropped.
                    Throw
                Finally
                    conn.Close()

                    reader = Nothing
                    cmd = Nothing
                    conn = Nothing

                End Try

                Return response

            End Function
            ''' <summary>
            ''' Reads updateStamp by order key, and by strComponente only when componente is given.
            ''' Without it, when the order has several lines, the scalar is the first row the server
            ''' returns. Returns Nothing when there is no row or on any error.
            ''' </summary>
            Public Shared Function GetTimeStamp(ByVal codEmp As String, ByVal tipoDoc As String, ByVal ano As String, ByVal numero_Int As Integer, Optional componente As String = Nothing) As Byte()
                GetTimeStamp = Nothing
                Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand
                Try
                    conn.Open()
                    cmd.Connection = conn
                    With cmd
                        ' The strComponente filter depends only on componente being Nothing; any
                        ' other value, even an empty string, adds it and narrows the match to that
                        ' exact component.
                        .CommandText = "SELECT updateStamp FROM Mov_OrdensFabrico_Formula " &
                            "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" &
                            If(componente Is Nothing, "", " AND strComponente = @Componente")

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = If(codEmp, "")
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = If(tipoDoc, "")
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = If(ano, "")
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int
                        If componente IsNot Nothing Then .Parameters.Add("@Componente", SqlDbType.VarChar).Value = componente
                    End With
                    ' A DBNull or non-byte scalar makes this cast throw, which the empty Catch
                    ' turns into a Nothing result.
                    GetTimeStamp = CType(cmd.ExecuteScalar, Byte())

                Catch ex As Exception
                Finally
                    conn.Close()
                    cmd = Nothing
                    conn = Nothing
                End Try
            End Function
            ''' <summary>
            ''' Uses this line's full key, Componente included.
            ''' </summary>
            Public Function GetTimeStamp() As Byte()
                ' If(_Componente, "") never passes Nothing, so the strComponente filter is always
                ' applied and the first-row-of-the-order case of the shared overload cannot occur
                ' here.
                Return GetTimeStamp(_CodEmp, _TipoDoc, _Ano, _Numero, If(_Componente, ""))
            End Function
            ''' <summary>
            ''' Returns True when no row exists for the five-part key. Any query error is passed
            ''' on to the caller.
            ''' </summary>
            Private Function isNew(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

                isNew = True
                ' A connection of its own is opened even when conn is supplied; the command runs
                ' on conn when given, so cn only carries it when the caller passes none.
                Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn IsNot Nothing, conn, cn)
                ' SqlClient rejects a command on a connection with a pending local transaction
                ' unless the command is enlisted in it; enlisting also lets the check see rows
                ' written earlier in that transaction.
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try

                    With cmd

                        ' The CASE inverts EXISTS: a found row gives 0 (not new) and a missing one
                        ' gives 1 (new), so CBool maps the bit straight to the result.
                        .CommandText = "SELECT CASE WHEN EXISTS " & _
                            "(SELECT TOP 1 * FROM Mov_OrdensFabrico_Formula " & _
                                "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strComponente = @Componente) " & _
                            "THEN CAST(0 AS BIT) " & _
                            "ELSE CAST(1 AS BIT) END"

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                        .Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente

                        isNew = CBool(.ExecuteScalar())

                    End With

                Catch ex As Exception
                    isNew = False
                    Throw
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Validates, then inserts when isNew finds no row for the key and updates otherwise,
            ''' both on conn and trans when given, and returns that write's result; validation
            ''' failure returns False before any database work.
            ''' </summary>
            Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

                grava = False
                afected_rows = 0

                If Not validate_save() Then Return grava

                ' isNew throws instead of returning Nothing, so a query error leaves grava through
                ' the exception and neither a write nor getdata runs.
                Dim _isNew As Boolean? = isNew(conn, trans)

                ' A key match on any row, deleted or not, counts as existing, so saving over a
                ' deleted line updates that row rather than inserting a second one.
                If _isNew Then
                    grava = insert(conn, trans)
                Else
                    grava = update(conn, trans)
                End If

                If grava Then

                    If afected_rows > 0 Then


                    End If

                End If

                ' Runs on the same connection and transaction as the write, whether insert or
                ' update succeeded or failed.
                getdata(conn, trans)

            End Function
            ''' <summary>
            ''' Marks the stored row as deleted instead of removing it; delete opens its own
            ''' connection, so this change is not part of any caller's transaction.
            ''' </summary>
            Public Function elimina() As Boolean

                elimina = False
                afected_rows = 0
                message = String.Empty

                Dim newEliminado As Boolean = True

                ' validate_delete(True) calls getdata and fails with "Linha anulada." when the
                ' line is already marked deleted, so a second elimina returns False without
                ' writing.
                If Not validate_delete(newEliminado) Then Return elimina

                If _Eliminado Then
                    message = "Linha anulada."
                    Return elimina
                End If

                elimina = delete(newEliminado)

                If elimina Then

                    If afected_rows > 0 Then

                    End If

                End If

                ' Runs after delete whatever its result, but not when validation failed.
                getdata(Nothing, Nothing)

            End Function
            ''' <summary>
            ''' Clears the deleted flag through the same delete method with eliminar False, which
            ''' also sets dtmDataEliminado and strUserEliminado back to NULL.
            ''' </summary>
            Public Function recupera_eliminado() As Boolean

                recupera_eliminado = False
                afected_rows = 0
                message = String.Empty

                Dim newEliminado As Boolean = False

                ' validate_delete(False) fails when the stored flag is already False, so restoring
                ' a line that is not deleted returns False without writing.
                If Not validate_delete(newEliminado) Then Return recupera_eliminado

                recupera_eliminado = delete(newEliminado)

                If recupera_eliminado Then

                    If afected_rows > 0 Then

                    End If

                End If

                getdata(Nothing, Nothing)

            End Function
            ''' <summary>
            ''' Checks run in a fixed order and stop at the first failure, whose message is the one
            ''' left; whitespace-only strings count as empty. Example: empty TipoDoc and empty Ano
            ''' give only "Tipo de documento não válido.".
            ''' </summary>
            Private Function validate_save() As Boolean

                If String.IsNullOrWhiteSpace(_CodEmp) Then
                    message = "Erro ao gravar linha."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = "Tipo de documento não válido."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = "Data de documento não válida."
                    Return False
                End If

                ' Numero 0 or negative fails without setting message.
                If _Numero < 1 Then
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Componente) Then
                    message = "Componente não válido."
                    Return False
                End If

                Return True

            End Function
            ''' <summary>
            ''' Same key checks as validate_save, except that an empty CodEmp fails without a
            ''' message and Componente is checked before Numero.
            ''' </summary>
            Private Function validate_delete(eliminar As Boolean) As Boolean

                If String.IsNullOrWhiteSpace(_CodEmp) Then
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = "Tipo de documento não válido."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = "Data de documento não válida."
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Componente) Then
                    message = "Componente não válido."
                    Return False
                End If

                If _Numero < 1 Then
                    Return False
                End If

                ' Called only after every key check passes, and _Eliminado is compared after it,
                ' so the comparison uses the state getdata leaves rather than what the caller set.
                getdata(Nothing, Nothing)

                If _Eliminado = eliminar Then
                    message = "Linha anulada."
                    Return False
                End If

                Return True

            End Function
            Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

                insert = True
                Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn IsNot Nothing, conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try

                    With cmd

                        ' dtmDataRegisto is the server's GETDATE(); dtmDataEliminado is built into
                        ' the SQL text from _Eliminado, so a line inserted as deleted gets both
                        ' date and user, and one not deleted gets NULL for both.
                        .CommandText = "INSERT INTO Mov_OrdensFabrico_Formula " & _
                            "(strCodEmp, strTipoDoc, strAno, intNumero, strComponente, strTipoComponente, strDescricaoComponente, fltPercentagem, bitEstufar, fltEstufarTemp, intEstufarDuracao, fltQtdNecessaria, dtmDataRegisto, strUserRegisto, bitEliminado, dtmDataEliminado, strUserEliminado) " & _
                            "VALUES " & _
                            "(@CodEmp, @TipoDoc, @Ano, @Numero, @Componente, @TipoComponente, @Descricao, @Percentagem, @Estufar, @EstufarTemp, @EstufarDuracao, @QtdNecessaria, GETDATE(), @UserRegisto, @Eliminado, " & If(_Eliminado, "GETDATE()", "NULL") & ", @UserEliminado)"

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                        .Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente
                        .Parameters.Add("@TipoComponente", SqlDbType.VarChar).Value = _TipoComponente
                        .Parameters.Add("@Descricao", SqlDbType.VarChar).Value = _DescricaoComponente
                        .Parameters.Add("@Percentagem", SqlDbType.Decimal).Value = _Percentagem
                        .Parameters.Add("@Estufar", SqlDbType.Bit).Value = _Estufar
                        .Parameters.Add("@EstufarTemp", SqlDbType.Decimal).Value = _EstufarTemperatura
                        .Parameters.Add("@EstufarDuracao", SqlDbType.Int).Value = _EstufarDuracao
                        .Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                        .Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                        .Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
                        .Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Not _Eliminado, DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)

                        afected_rows = .ExecuteNonQuery

                        insert = True

                    End With

                Catch ex As Exception

                    ' Errors are reported only through message and the False result, never thrown.
                    message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message

                    ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation; only
                    ' that number switches to the duplicate-key text, and every other error keeps
                    ' the generic one.
                    If TypeOf ex Is SqlClient.SqlException Then
                        If CType(ex, SqlClient.SqlException).Number = 2627 Then
                            message = "Erro ao gravar linha. Chave duplicada." & "ERROR: " & ex.Message
                        End If
                    End If

                    insert = False

                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Rewrites the editable columns of the row matching the five-part key; key columns,
            ''' strTipoComponente, strDescricaoComponente and the registration and deletion audit
            ''' columns stay as stored.
            ''' </summary>
            Private Function update(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

                update = True
                Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand

                cn.Open()
                cmd.Connection = If(conn IsNot Nothing, conn, cn)
                If trans IsNot Nothing Then
                    cmd.Transaction = trans
                End If

                Try

                    With cmd

                        .CommandText = "UPDATE Mov_OrdensFabrico_Formula SET " &
                            "fltPercentagem = @Percentagem, bitEstufar = @Estufar, fltEstufarTemp = @EstufarTemp, intEstufarDuracao = @EstufarDuracao, fltQtdNecessaria = @QtdNecessaria, bitEliminado = @Eliminado, dtmDataAlteracao = GETDATE(), strUserAlteracao = @UserAlteracao " &
                            "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strComponente = @Componente"

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                        .Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente
                        .Parameters.Add("@Percentagem", SqlDbType.Decimal).Value = _Percentagem
                        .Parameters.Add("@Estufar", SqlDbType.Bit).Value = _Estufar
                        .Parameters.Add("@EstufarTemp", SqlDbType.Decimal).Value = _EstufarTemperatura
                        .Parameters.Add("@EstufarDuracao", SqlDbType.Int).Value = _EstufarDuracao
                        .Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                        .Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
                        .Parameters.Add("@UserAlteracao", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

                        ' The result is True even when afected_rows is 0, for example when no row
                        ' matches the key any more, so only afected_rows shows whether a row
                        ' changed.
                        afected_rows = .ExecuteNonQuery

                        update = True

                    End With

                Catch ex As Exception
                    ' Like insert, errors become message text and a False result instead of being
                    ' thrown.
                    update = False
                    message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Takes no connection or transaction; it always opens its own and commits on its own.
            ''' </summary>
            Private Function delete(eliminar As Boolean) As Boolean

                delete = False

                Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd As New SqlClient.SqlCommand

                Try

                    cn.Open()
                    cmd.Connection = cn

                    With cmd

                        ' dtmDataEliminado is GETDATE() when eliminar is True and NULL otherwise,
                        ' and strUserEliminado is GlobalUtilizador or DBNull to match, so a
                        ' restore clears both audit values.
                        .CommandText = "UPDATE Mov_OrdensFabrico_Formula SET " &
                            "bitEliminado = @Eliminado, dtmDataEliminado = " & If(eliminar, "GETDATE()", "NULL") & ", strUserEliminado = @UserEliminado " &
                            "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strComponente = @Componente"

                        .Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                        .Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                        .Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                        .Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                        .Parameters.Add("@Componente", SqlDbType.VarChar).Value = _Componente
                        .Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                        .Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(Not eliminar, DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)

                        afected_rows = .ExecuteNonQuery

                        ' This message is set in both directions and even when afected_rows is 0.
                        message = "Linha anulada com sucesso"
                        delete = True

                    End With

                Catch ex As Exception
                    delete = False
                    message = "Erro ao anular linha." & vbNewLine & "ERROR: " & ex.Message
                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try

            End Function
        End Class
    End Class

End Class

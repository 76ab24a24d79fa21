' Stores and reads the packaging records of a manufacturing order line in
' Tbl_OrdensFabrico_Embalamento, where each record is identified by document type, year, number,
' packaging code and article code. grava validates, asks isNew whether that key already exists,
' then inserts or updates and reloads the row with getData. elimina validates, reloads, marks the
' row deleted by setting bitEliminado and then reloads again. The instance methods report through
' the message and afected_rows fields, which each entry point resets first, and the key fields
' must be set before any call. Shared helpers return an article's packaging list, a single
' capacity, and the full packaging list for an order number.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento


    '-------------------------- NÍVEL DA LINHA  DO EMBALAMENTO ------------------------
    Partial Public Class Linha

        Partial Public Class Embalamento

#Region "Funções/Sub-Rotinas Shared"

            ''' <summary>
            ''' Reads the packaging definitions stored for an article in Tbl_Artigos_Embalamento, an
            ''' article-level table rather than the order-level one used elsewhere here, with
            ''' columns aliased for display. A null artigo is sent as DBNull, so the equality test
            ''' matches no row and an empty table is returned. A SqlException is shown to the user
            ''' in a message box and not rethrown, so the caller gets an empty or partly filled
            ''' table; other exception types propagate.
            ''' </summary>
            Shared Function getListaDaFichaProduto(artigo As String) As DataTable
                Dim dt As New DataTable()
                Dim strquery As String = String.Empty
                Dim da As New SqlDataAdapter()
                strquery = "SELECT intId, strCodEmb AS [CodEmb], strCodTipoEmb AS [TipoEmb], strCodArtigo AS [CodArtigo], fltCapacidade AS [Capacidade], strObservacoes AS [Observacoes], bitEtiquetas AS [Etiquetas], bitLogistico AS [Logistico], dtmDataRegisto AS [DataRegisto], strUserRegisto AS [UserRegisto], dtmDataAlteracao AS [DataAlteracao], strUserAlteracao AS [UserAlteracao] FROM Tbl_Artigos_Embalamento WHERE strCodArtigo = @CodArtigo"
                Try
                    da = New SqlDataAdapter(strquery, conexao)
                    da.SelectCommand.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = If(artigo IsNot Nothing, CObj(artigo), DBNull.Value)
                    ' The invariant culture makes formatting and comparisons inside the DataTable
                    ' independent of the user's regional settings.
                    dt.Locale = System.Globalization.CultureInfo.InvariantCulture
                    da.Fill(dt)
                Catch ex As SqlException
                    MessageBox.Show(ex.Message)
                End Try
                Return dt
            End Function

#End Region 'Funções/Sub-Rotinas Shared

#Region "Funções/Sub-Rotinas"

            ''' <summary>
            ''' Checks the five key parts and then the capacity, in that order, and stops at the
            ''' first failure, leaving its text in message. For example, an empty _Ano together with
            ''' _Numero = 0 reports msg_invalid_ano, not the number error. Capacity must be strictly
            ''' positive, so 0 is rejected just like a negative value.
            ''' </summary>
            Private Function validate_save() As Boolean
                If String.IsNullOrWhiteSpace(_TipoDoc) Then message = Mensagens.msg_invalid_tipo_doc : Return False
                If String.IsNullOrWhiteSpace(_Ano) Then message = Mensagens.msg_invalid_ano : Return False
                If _Numero <= 0 Then message = Mensagens.msg_invalid_nr : Return False
                If String.IsNullOrWhiteSpace(_CodArtigo) Then message = Mensagens.msg_invalid_cod : Return False
                If String.IsNullOrWhiteSpace(_CodEmb) Then message = Mensagens.msg_invalid_cod_emb : Return False
                If _Capacidade <= 0 Then message = Mensagens.msg_invalid_capacidade : Return False
                Return True
            End Function

            ''' <summary>
            ''' Saves the current packaging record, optionally on the caller's connection and
            ''' transaction, which are passed on to isNew, insert, update and getData. Returns True
            ''' only when the insert or update statement ran without error. A new record already
            ''' flagged _Eliminado is not inserted, and the call returns False with an empty
            ''' message.
            ''' </summary>
            Function grava(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

                Dim result As Boolean = False

                ' Both fields are reset here so that a message left by an earlier call is not
                ' mistaken for an error raised by isNew below.
                afected_rows = 0
                message = String.Empty

                If validate_save() = False Then Return False

                Dim SqlInsert As Boolean? = isNew(conn, trans)
                ' isNew reports a failed lookup only through message, since its return value falls
                ' back to False; this check keeps that failure from being treated as an update.
                If Not String.IsNullOrEmpty(message) Then Return False

                If SqlInsert Then
                    If _Eliminado <> True Then
                        result = insert(conn, trans)
                    End If
                Else
                    ' Existing rows are updated even when _Eliminado is True, so a save can also
                    ' mark a row deleted; see update.
                    result = update(conn, trans)
                End If


                If result = True Then
                    If afected_rows > 0 Then
                    End If
                End If

                ' Runs whether or not the save succeeded. When the row exists, the fields are
                ' overwritten by the stored values, such as server-set dates; when it does not,
                ' the fields keep their current values.
                getData(conn, trans)

                Return result
            End Function

            ''' <summary>
            ''' Applies the same key checks as validate_save but skips the capacity check, and also
            ''' rejects a record whose in-memory flag already says it is deleted.
            ''' </summary>
            Private Function validate_delete() As Boolean
                If String.IsNullOrWhiteSpace(_TipoDoc) Then message = Mensagens.msg_invalid_tipo_doc : Return False
                If String.IsNullOrWhiteSpace(_Ano) Then message = Mensagens.msg_invalid_ano : Return False
                If _Numero <= 0 Then message = Mensagens.msg_invalid_nr : Return False
                If String.IsNullOrWhiteSpace(_CodArtigo) Then message = Mensagens.msg_invalid_cod : Return False
                If String.IsNullOrWhiteSpace(_CodEmb) Then message = Mensagens.msg_invalid_cod_emb : Return False
                If _Eliminado = True Then message = Mensagens.msg_deleted : Return False
                Return True
            End Function

            ''' <summary>
            ''' Marks the record deleted on its own connection; unlike grava, it accepts no
            ''' connection or transaction. Reloading first replaces the in-memory deletion flag with
            ''' the stored one. As a result, a row deleted elsewhere since it was loaded is reported
            ''' with msg_deleted instead of being stamped again.
            ''' </summary>
            Function elimina() As Boolean

                Dim result As Boolean = False

                afected_rows = 0
                message = String.Empty

                If validate_delete() = False Then Return False

                getData()

                If _Eliminado = True Then
                    message = Mensagens.msg_deleted
                    Return result
                End If

                ' delete only changes a row that is not yet flagged, so afected_rows is 0 when
                ' nothing matched, even though result is True.
                result = delete()

                If result = True Then
                    If afected_rows > 0 Then
                    End If
                End If

                ' Reloads so that _Eliminado, _DataEliminado and _UserEliminado show the values
                ' just written.
                getData()

                Return result

            End Function

            ''' <summary>
            ''' Asks the database whether a row with the full five-part key exists. The CASE yields
            ''' 1 (True, meaning new) when no such row exists and 0 when one does. On any error,
            ''' message is filled and the nullable is cleared, so the method returns False and grava
            ''' detects the failure through message.
            ''' </summary>
            Private Function isNew(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                Dim bNew As Boolean? = True
                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' The private connection is opened before the Try, so a failure to open it
                ' propagates to the caller. It is opened even when conn is supplied, and it is
                ' closed in Finally in both cases.
                conn2.Open()
                cmd.Connection = If(conn, conn2)
                If trans IsNot Nothing Then cmd.Transaction = trans
                Try
                    cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_OrdensFabrico_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodArtigo = @CodArtigo) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    ' ExecuteScalar returns the single BIT produced by the CASE, which arrives as
                    ' a Boolean.
                    bNew = CType(cmd.ExecuteScalar, Boolean?)
                Catch ex As Exception
                    bNew = Nothing
                    message = ex.Message
                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try

                Return bNew.GetValueOrDefault()

            End Function

            ''' <summary>
            ''' Inserts a new row. The registration date comes from the server through GETDATE() and
            ''' the user from GlobalUtilizador, while the alteration and deletion columns are not
            ''' named in the statement. Returns True when the statement ran, with the row count in
            ''' afected_rows; any exception becomes False plus a message.
            ''' </summary>
            Private Function insert(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

                afected_rows = 0
                message = String.Empty
                Dim result As Boolean
                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                conn2.Open()
                cmd.Connection = If(conn, conn2)
                If trans IsNot Nothing Then cmd.Transaction = trans
                Try
                    cmd.CommandText = "INSERT INTO Tbl_OrdensFabrico_Embalamento (strCodEmb, strCodTipoEmb, strHashOF, strTipoDoc, strAno, intNumero, strCodArtigo, fltCapacidade, strObservacoes, bitEtiquetas, bitLogistico, dtmDataRegisto, strUserRegisto) VALUES(@CodEmb, @TipoEmb, @HashOF, @TipoDoc, @Ano, @Numero, @CodArtigo, @Capacidade, @Observacoes, @Etiquetas, @Logistico, GETDATE(), @User)"

                    cmd.Parameters.Add("@TipoEmb", SqlDbType.NVarChar).Value = _TipoEmb
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd.Parameters.Add("@HashOF", SqlDbType.NVarChar).Value = _HashOF
                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd.Parameters.Add("@Capacidade", SqlDbType.Decimal).Value = _Capacidade
                    cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
                    cmd.Parameters.Add("@Etiquetas", SqlDbType.Bit).Value = _Etiquetas
                    cmd.Parameters.Add("@Logistico", SqlDbType.Bit).Value = _Logistico
                    cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                    ' A plain INSERT with VALUES adds one row, so afected_rows is normally 1 here.
                    afected_rows = cmd.ExecuteNonQuery()
                    result = True
                Catch ex As Exception
                    message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        ' SQL Server error 2627 is a PRIMARY KEY or UNIQUE constraint violation. A
                        ' row with the same key created between isNew and this insert therefore
                        ' gets the duplicate message instead of the generic one.
                        If (TryCast(ex, SqlException).Number = 2627) Then
                            message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                        End If
                    End If
                    result = False
                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try

                Return result

            End Function

            ''' <summary>
            ''' Overwrites only the non-key columns of the row matched by the five key parts, and
            ''' stamps the alteration date and user. bitEliminado is always written from _Eliminado.
            ''' When it is True, the deletion date and user are stamped too, so saving a record
            ''' flagged deleted also deletes it.
            ''' </summary>
            Private Function update(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                Dim result As Boolean = False
                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                conn2.Open()
                cmd.Connection = If(conn, conn2)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    ' The deletion fragment is concatenated into the SQL text, and it reuses
                    ' @User, which is always added below. Both forms of the statement therefore
                    ' have every parameter they reference.
                    cmd.CommandText = "UPDATE Tbl_OrdensFabrico_Embalamento SET fltCapacidade = @Capacidade, strObservacoes = @Observacoes, bitEtiquetas = @Etiquetas, bitLogistico = @Logistico, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, bitEliminado = @Eliminado " & If(_Eliminado = True, ", dtmDataEliminado = GETDATE(), strUserEliminado = @User ", "") & "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodArtigo = @CodArtigo"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero

                    cmd.Parameters.Add("@Capacidade", SqlDbType.Decimal).Value = _Capacidade
                    cmd.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
                    cmd.Parameters.Add("@Etiquetas", SqlDbType.Bit).Value = _Etiquetas
                    cmd.Parameters.Add("@Logistico", SqlDbType.Bit).Value = _Logistico
                    cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
                    cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                    afected_rows = cmd.ExecuteNonQuery()
                    result = True

                Catch ex As Exception
                    message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        If (TryCast(ex, SqlException).Number = 2627) Then
                            message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                        End If
                    End If
                    result = False
                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try
                Return result
            End Function

            Private Function delete() As Boolean
                Dim result As Boolean = False
                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                Try
                    conn2.Open()
                    cmd.Connection = conn2
                    cmd.CommandText = "UPDATE Tbl_OrdensFabrico_Embalamento SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodArtigo = @CodArtigo AND NOT (bitEliminado = @Eliminado)"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero

                    ' The same True value serves as the new flag and as the value the WHERE clause
                    ' excludes.
                    cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
                    cmd.Parameters.Add("@User", SqlDbType.VarChar).Value = GlobalUtilizador
                    afected_rows = cmd.ExecuteNonQuery()
                    result = True

                Catch ex As Exception
                    result = False
                    message = Mensagens.msg_delete_error & vbNewLine & "ERROR: " & ex.Message

                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try

                Return result

            End Function

            ''' <summary>
            ''' Loads the row for the five key parts into the fields. The assignments are grouped in
            ''' separate Try blocks, so a NULL or unconvertible value stops only the rest of its own
            ''' group. For example, a NULL strObservacoes leaves _Etiquetas and _Logistico at their
            ''' previous values, while the audit groups still load. Any outer failure is caught and
            ''' discarded, so callers get no signal that the load failed.
            ''' </summary>
            Private Sub getData(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)
                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                conn2.Open()
                cmd.Connection = If(conn, conn2)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    cmd.CommandText = "SELECT intId, strCodEmb, strCodTipoEmb, strHashOF, strTipoDoc, strAno, intNumero, strCodArtigo, fltCapacidade, strObservacoes, bitEtiquetas, bitLogistico, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado FROM Tbl_OrdensFabrico_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodArtigo = @CodArtigo"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero

                    Using dr As SqlDataReader = cmd.ExecuteReader()
                        ' The result of Read is not checked. When no row exists, every read below
                        ' throws, each guarded group is skipped, and the unguarded _Eliminado read
                        ' falls to the outer Catch, so all fields keep their previous values.
                        dr.Read()

                        Try
                            _Id = CInt(dr("intId"))
                            _CodEmb = CStr(dr("strCodEmb"))
                            _TipoEmb = CStr(dr("strCodTipoEmb"))
                            _HashOF = CStr(dr("strHashOF"))
                            _TipoDoc = CStr(dr("strTipoDoc"))
                            _Ano = CStr(dr("strAno"))
                            _Numero = CInt(dr("intNumero"))
                            _CodArtigo = CStr(dr("strCodArtigo"))
                            _Capacidade = CDec(dr("fltCapacidade"))
                            _Observacoes = CStr(dr("strObservacoes"))
                            _Etiquetas = CBool(dr("bitEtiquetas"))
                            _Logistico = CBool(dr("bitLogistico"))
                        Catch ex As Exception
                        End Try
                        Try
                            _DataRegisto = CDate(dr("dtmDataRegisto"))
                            _UserRegisto = CStr(dr("strUserRegisto"))
                        Catch ex As Exception
                        End Try
                        Try
                            _DataAlteracao = CType(dr("dtmDataAlteracao"), Date?)
                            _UserAlteracao = CStr(dr("strUserAlteracao"))
                        Catch ex As Exception
                        End Try

                        ' This line has no Try of its own, so a failure here also skips the
                        ' deletion date and user and ends the whole load through the outer Catch.
                        _Eliminado = CBool(dr("bitEliminado"))
                        Try
                            _DataEliminado = CType(dr("dtmDataEliminado"), Date?)
                            _UserEliminado = CStr(dr("strUserEliminado"))
                        Catch ex As Exception
                        End Try

                        dr.Close()
                    End Using
                Catch ex As Exception
                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try
            End Sub

#End Region 'Funções/Sub-Rotinas

            ''' <summary>
            ''' Returns the capacity of the first row that matches the order and packaging code,
            ''' whatever its article or deletion flag. Because TOP 1 has no ORDER BY, the server
            ''' chooses which row is used when several articles match. CInt rounds to the nearest
            ''' integer with ties to even, so 12.5 becomes 12 and 13.5 becomes 14. When no row
            ''' matches, ExecuteScalar returns Nothing and CInt gives 0; errors are swallowed and
            ''' also give 0.
            ''' </summary>
            Public Shared Function getCapacidade(TipoDoc As String, Ano As String, Numero As Integer, cod_emb As String) As Integer

                Dim result As Integer = 0

                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                Try
                    conn2.Open()
                    cmd.Connection = conn2
                    cmd.CommandText = "SELECT TOP 1 fltCapacidade FROM Tbl_OrdensFabrico_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                    cmd.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = cod_emb
                    result = CInt(cmd.ExecuteScalar)

                Catch ex As Exception


                Finally
                    conn2.Close()
                    cmd = Nothing
                    conn2 = Nothing
                End Try

                Return result

            End Function

            ''' <summary>
            ''' Devolve a Lista dos Embalamentos para esta ordem de Fabrico
            ''' </summary>
            ''' <param name="conn"></param>
            ''' <param name="trans"></param>
            ''' <returns></returns>
            Public Shared Function GetLista(NumOrdem As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As List(Of Class_SolretorOrdemFabrico.Linha.Embalamento)

                ' The order number is split by position. The last five characters are the number,
                ' the four before them are the year, the character before those is dropped, and
                ' the rest is the document type. For "OF 202400017", Numero is 17, Ano is "2024"
                ' and strTipoDoc is "OF". Input shorter than ten characters makes Left throw
                ' before any connection is opened.
                Dim result As New List(Of Class_SolretorOrdemFabrico.Linha.Embalamento)

                'Parse Nome String
                Dim Numero As Integer = CInt(Right(NumOrdem, 5))
                Dim Ano As String = Left(Right(NumOrdem, 9), 4)
                Dim strTipoDoc As String = Left(NumOrdem, NumOrdem.Length - 10)

                Dim conn2 As New SqlConnection(conexao)
                Dim cmd As New SqlCommand

                ' As in isNew, the private connection is opened before the Try even when conn is
                ' supplied, and Finally closes it.
                conn2.Open()
                cmd.Connection = If(conn, conn2)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Dim dr As SqlDataReader = Nothing

                Try
                    ' There is no filter on bitEliminado, so the list includes rows flagged
                    ' deleted along with their deletion stamps.
                    cmd.CommandText = "SELECT intId AS [ID], strCodEmb AS [CodEmb], strCodTipoEmb AS [TipoEmb], strCodArtigo AS [CodArtigo], fltCapacidade AS [Capacidade], strObservacoes AS [Observacoes], bitEtiquetas AS [Etiquetas], bitLogistico AS [Logistico], dtmDataRegisto AS [DataRegisto], strUserRegisto AS [UserRegisto], dtmDataAlteracao AS [DataAlteracao], strUserAlteracao AS [UserAlteracao], bitEliminado AS [Eliminado], dtmDataEliminado AS [DataEliminado], strUserEliminado AS [UserEliminado], strHashOF AS [HashOF] FROM Tbl_OrdensFabrico_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = strTipoDoc
                    cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero

                    dr = cmd.ExecuteReader()

                    While dr.Read()

                        ' Each row becomes a new instance filled through the property setters, not
                        ' the private fields used by getData.
                        Dim emb As New Class_SolretorOrdemFabrico.Linha.Embalamento

                        With emb

                            ' The grouping works as in getData. A NULL Observacoes, for example,
                            ' also leaves Etiquetas, Logistico and HashOF unset for that item,
                            ' which is still added to the list.
                            Try
                                .Id = CInt(dr("ID"))
                                .CodEmb = CStr(dr("CodEmb"))
                                .TipoEmb = CStr(dr("TipoEmb"))
                                .CodArtigo = CStr(dr("CodArtigo"))
                                .Capacidade = CDec(dr("Capacidade"))
                                .Observacoes = CStr(dr("Observacoes"))
                                .Etiquetas = CBool(dr("Etiquetas"))
                                .Logistico = CBool(dr("Logistico"))
                                .HashOF = CStr(dr("HashOF"))

                            Catch ex As Exception
                            End Try
                            Try
                                .DataRegisto = CDate(dr("DataRegisto"))
                                .UserRegisto = CStr(dr("UserRegisto"))
                            Catch ex As Exception
                            End Try
                            Try
                                .DataAlteracao = CType(dr("DataAlteracao"), Date?)
                                .UserAlteracao = CStr(dr("UserAlteracao"))
                            Catch ex As Exception
                            End Try

                            ' If this conversion fails, the outer Catch ends the loop and the
                            ' error is passed on to the caller.
                            .Eliminado = CBool(dr("Eliminado"))
                            Try
                                .DataEliminado = CType(dr("DataEliminado"), Date?)
                                .UserEliminado = CStr(dr("UserEliminado"))
                            Catch ex As Exception
                            End Try

                        End With

                        ' Items keep the order in which the server returns the rows, since the
                        ' query has no ORDER BY.
                        result.Add(emb)

                    End While

                    dr.Close()
                Catch ex As Exception
                    ' Rethrowing sends reading and conversion errors to the caller, while Finally
                    ' still closes the reader and the private connection.
                    Throw
                Finally
                    ' The reader can still be open here when an exception left the loop before the
                    ' Close above.
                    If dr IsNot Nothing AndAlso Not dr.IsClosed Then dr.Close()
                    conn2.Close()
                    dr = Nothing
                    cmd = Nothing
                    conn2 = Nothing
                End Try

                Return result
            End Function


        End Class 'Embalamento

    End Class 'Linha
End Class

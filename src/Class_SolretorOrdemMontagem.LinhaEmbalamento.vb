' Stores and reads packaging lines of an assembly order in Tbl_OrdensMontagem_Embalamento, where
' one line is identified by document type, year, number, packaging code and an operation column
' that is filled from _CodArtigo. The instance methods share the private fields of Embalamento,
' plus message and afected_rows, which report the outcome of the last call. elimina runs in order:
' validate, reload through getData, refuse lines already deleted, soft-delete through delete, then
' reload again. The shared functions read by order or by article without needing an instance. The
' file also holds the message texts for Linha and the constructor of Formula.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemMontagem
    Inherits PELVETOR.Class_SolretorOrdem
    Implements PELVETOR.ISolretorDocumento

    Partial Public Class Linha

        Partial Public Class Embalamento
#Region "Estrutura Classe"

            ' REGISTO ------------------------------------------------------------------------------------------------------------- ''

            ' ELIMINAR ------------------------------------------------------------------------------------------------------------- ''


            Structure Mensagens
                ''' <summary>
                ''' These Shared texts are what the methods of Embalamento put into message. Inside
                ''' Embalamento, the name Mensagens resolves to this structure and not to the one
                ''' declared in Linha, which has the same member names but different wording.
                ''' </summary>
                Shared msg_invalid_id As String = "Id não válido"
                Shared msg_invalid_tipo_doc As String = "Tipo de Doc. da OM não válido."
                Shared msg_invalid_ano As String = "Ano da OM não válido."
                Shared msg_invalid_nr As String = "Nº da OM não válido."
                Shared msg_invalid_cod As String = "Código de artigo não válido."
                Shared msg_invalid_cod_emb As String = "Código do embalamento não válido."
                Shared msg_invalid_capacidade As String = "Capacidade não válida."

                Shared msg_save_success As String = "Embalamento gravado com sucesso."
                Shared msg_save_error As String = "Erro ao gravar linha de embalamento."
                Shared msg_save_duplicated As String = "Já existe uma linha com o mesmo código."

                Shared msg_delete_error As String = "Erro ao eliminar linha de embalamento."
                Shared msg_deleted As String = "Linha de embalamento já eliminada."

            End Structure

#End Region
#Region "Métodos privados"

            ''' <summary>
            ''' Returns True only when the soft delete ran without error and changed at least one
            ''' row. In every other case the reason is left in message, and the fields are reloaded
            ''' from the database afterwards.
            ''' </summary>
            Public Function elimina() As Boolean
                elimina = False
                afected_rows = 0
                message = String.Empty

                ' Runs before any database access, so if validation fails, getData and delete
                ' never run.
                If validate_delete() = False Then
                    Exit Function
                End If

                'obtem informação da linha a eliminar
                getData()

                ' se já estiver cancelada/eliminada, retorna mensagem de erro
                If _Eliminado Then
                    ' _Eliminado was just reloaded by getData, so this checks the stored row, not
                    ' a stale in-memory flag.
                    message = Mensagens.msg_deleted
                    Exit Function
                End If

                'efetua a eliminação
                elimina = delete()

                ' delete returns True even when its WHERE matched nothing. Example: no row has
                ' this key, so getData fails and clears _Eliminado; delete then updates 0 rows,
                ' and the call ends here with msg_delete_error.
                If elimina AndAlso afected_rows = 0 Then
                    elimina = False
                    message = Mensagens.msg_delete_error
                End If


                'actualiza informação
                getData()

            End Function

            ''' <summary>
            ''' Returns True when no row with the five-part key exists, so the caller knows whether
            ''' the line needs an insert or an update.
            ''' </summary>
            Private Function isNew(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                Dim resultado As Boolean? = True
                ' conn1 is opened on every call, even when the caller passes conn, and the Finally
                ' always closes it. Because Open sits outside the Try, a connection failure
                ' reaches the caller instead of message.
                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand
                conn1.Open()
                ' A caller's connection and transaction are used together. A transaction from
                ' SqlClient must belong to the connection the command runs on, so pass both or
                ' neither.
                cmd1.Connection = If(conn IsNot Nothing, conn, conn1)
                If trans IsNot Nothing Then cmd1.Transaction = trans

                Try

                    ' The CASE inverts the test: an existing row yields bit 0 (False) and a
                    ' missing row yields bit 1 (True). ExecuteScalar therefore returns the "is
                    ' new" answer directly.
                    cmd1.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Tbl_OrdensMontagem_Embalamento " &
                                       "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb " &
                                       "AND strCodOperacao = @CodOperacao) " &
                                       "THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    ' strCodOperacao is compared with _CodArtigo. insert, update, delete and
                    ' getData all use the same mapping, so they address the same row.
                    cmd1.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero

                    resultado = cmd1.ExecuteScalar
                Catch ex As Exception
                    ' On error the result becomes Nothing and the exception text goes to message,
                    ' so a caller cannot tell a failure from a real answer by the return value
                    ' alone.
                    resultado = Nothing
                    message = ex.Message
                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

                Return resultado

            End Function
            ''' <summary>
            ''' Creates the row with the current fields. The registration date comes from the server
            ''' clock and the user from Class_SolretorGlobais.GlobalUtilizador.
            ''' </summary>
            Private Function insert(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                ' Both are cleared first, so after the call they describe only this insert.
                afected_rows = 0
                message = String.Empty

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand
                conn1.Open()
                cmd1.Connection = If(conn IsNot Nothing, conn, conn1)
                If trans IsNot Nothing Then cmd1.Transaction = trans


                Try
                    ' No elimination columns appear in the column list, so a new row gets whatever
                    ' the table gives them by default.
                    cmd1.CommandText = "INSERT INTO Tbl_OrdensMontagem_Embalamento (strCodEmb, strCodTipoEmb, strHashOM, strTipoDoc, strAno, intNumero, strCodOperacao, " &
                                       "fltCapacidade, strObservacoes, bitEtiquetas, bitLogistico, dtmDataRegisto, strUserRegisto) " &
                                       "VALUES(@CodEmb, @TipoCodEmb, @HashOM, @TipoDoc, @Ano, @Numero, @CodArtigo, " &
                                       "@Capacidade, @Observacoes, @Etiquetas, @Logistico, GETDATE(), @User)"


                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd1.Parameters.Add("@TipoCodEmb", SqlDbType.NVarChar).Value = _TipoEmb
                    cmd1.Parameters.Add("@HashOM", SqlDbType.NVarChar).Value = _HashOM

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    cmd1.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = _CodArtigo


                    cmd1.Parameters.Add("@Capacidade", SqlDbType.Decimal).Value = _Capacidade
                    cmd1.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
                    cmd1.Parameters.Add("@Etiquetas", SqlDbType.Bit).Value = _Etiquetas
                    cmd1.Parameters.Add("@Logistico", SqlDbType.Bit).Value = _Logistico
                    cmd1.Parameters.Add("@User", SqlDbType.NVarChar).Value = Class_SolretorGlobais.GlobalUtilizador


                    ' Holds 1 after a successful single-row insert. The True on the next line does
                    ' not depend on this count.
                    afected_rows = cmd1.ExecuteNonQuery()

                    insert = True

                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        ' SQL Server error 2627 is a unique key violation. In that case message is
                        ' replaced with the duplicate text so the caller can report an existing
                        ' line rather than a generic save error.
                        If TryCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                    insert = False
                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Rewrites the editable columns of the row that matches the five-part key. The key
            ''' columns, type code and order hash are never changed here. Unlike insert, it does not
            ''' clear message or afected_rows first, so after an exception afected_rows keeps the
            ''' value from the previous call.
            ''' </summary>
            Private Function update(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
                update = False

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand
                conn1.Open()
                cmd1.Connection = If(conn IsNot Nothing, conn, conn1)
                If trans IsNot Nothing Then cmd1.Transaction = trans

                Try
                    ' The elimination date and user are written only when _Eliminado is True, and
                    ' then on every save of that line. Example: with _Eliminado False, only
                    ' bitEliminado = 0 is set and the stored elimination date and user stay as
                    ' they were.
                    cmd1.CommandText = "UPDATE Tbl_OrdensMontagem_Embalamento SET fltCapacidade = @Capacidade, strObservacoes = @Observacoes, " &
                                       "bitEtiquetas = @Etiquetas, bitLogistico = @Logistico, " &
                                        "dtmDataAlteracao = GETDATE(), strUserAlteracao = @User, bitEliminado = @Eliminado " & If(_Eliminado, ", dtmDataEliminado = GETDATE(), strUserEliminado = @User ", "") &
                                       "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodOperacao = @CodOperacao"

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd1.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero

                    cmd1.Parameters.Add("@Capacidade", SqlDbType.Decimal).Value = _Capacidade
                    cmd1.Parameters.Add("@Observacoes", SqlDbType.NVarChar).Value = _Observacoes
                    cmd1.Parameters.Add("@Etiquetas", SqlDbType.Bit).Value = _Etiquetas
                    cmd1.Parameters.Add("@Logistico", SqlDbType.Bit).Value = _Logistico

                    cmd1.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Eliminado
                    cmd1.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                    ' Returns True even when no row matched. A caller must check afected_rows = 0
                    ' to detect a missing line.
                    afected_rows = cmd1.ExecuteNonQuery()

                    update = True

                Catch ex As Exception
                    message = Mensagens.msg_save_error & ControlChars.NewLine & "ERROR: " & ex.Message
                    If TypeOf ex Is SqlException Then
                        If TryCast(ex, SqlException).Number = 2627 Then message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                    update = False
                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Takes no connection or transaction and always works on its own connection. Open sits
            ''' inside the Try, so a connection failure ends up in message and the result is False.
            ''' </summary>
            Private Function delete() As Boolean
                delete = False

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand

                Try
                    conn1.Open()
                    cmd1.Connection = conn1


                    ' The NOT (bitEliminado = @Eliminado) condition makes a repeat call on an
                    ' already deleted row match 0 rows. elimina turns that case into an error.
                    cmd1.CommandText = "UPDATE Tbl_OrdensMontagem_Embalamento SET bitEliminado = @Eliminado, dtmDataEliminado = GETDATE(), strUserEliminado = @User " &
                                       "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodOperacao = @CodOperacao " &
                                       "AND NOT (bitEliminado = @Eliminado)"

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd1.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero


                    ' The flag is always True here. delete only ever marks rows as deleted and
                    ' never restores them.
                    cmd1.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = True
                    cmd1.Parameters.Add("@User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                    afected_rows = cmd1.ExecuteNonQuery()

                    delete = True

                Catch ex As Exception
                    delete = False
                    message = Mensagens.msg_delete_error & ControlChars.NewLine & "ERROR: " & ex.Message
                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

            End Function
            ''' <summary>
            ''' Reloads every field of the instance from the row matching the current key fields.
            ''' The key fields themselves are overwritten with the stored values.
            ''' </summary>
            Private Sub getData(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand
                conn1.Open()
                cmd1.Connection = If(conn IsNot Nothing, conn, conn1)
                If trans IsNot Nothing Then cmd1.Transaction = trans

                Try
                    cmd1.CommandText = "SELECT intId, strCodEmb, strCodTipoEmb, strHashOM, strTipoDoc, strAno, intNumero, strCodOperacao, " &
                                        "fltCapacidade, strObservacoes, bitEtiquetas, bitLogistico, dtmDataRegisto, strUserRegisto, " &
                                        "dtmDataAlteracao, strUserAlteracao, bitEliminado, dtmDataEliminado, strUserEliminado " &
                                        "FROM Tbl_OrdensMontagem_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb AND strCodOperacao = @CodOperacao"

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = _CodEmb
                    cmd1.Parameters.Add("@CodOperacao", SqlDbType.NVarChar).Value = _CodArtigo
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero


                    ' The result of Read is not checked. When no row matches, the first column
                    ' read throws; the outer Catch keeps the error text in message and clears the
                    ' deleted flag, and the other fields keep their previous value.
                    Using dr1 As SqlDataReader = cmd1.ExecuteReader()
                        dr1.Read()
                        'DADOS GERAIS ------------------------------------------------------------------------------------------------------------- ''

                        Try
                            ' Each group of fields has its own Try, so a failed conversion stops
                            ' only the rest of that group. Example: a NULL strHashOM leaves
                            ' _HashOM and every field after it in this group with their previous
                            ' values, while the later groups still load.
                            _Id = dr1("intId")
                            _CodEmb = dr1("strCodEmb")
                            ' NULL type codes and notes become empty strings so they never trigger
                            ' the swallowed exception.
                            _TipoEmb = If(IsDBNull(dr1("strCodTipoEmb")), "", dr1("strCodTipoEmb"))
                            _HashOM = dr1("strHashOM")
                            _TipoDoc = dr1("strTipoDoc")
                            _Ano = dr1("strAno")
                            _Numero = dr1("intNumero")
                            _CodArtigo = dr1("strCodOperacao")
                            _Capacidade = dr1("fltCapacidade")
                            _Observacoes = If(IsDBNull(dr1("strObservacoes")), "", dr1("strObservacoes"))
                            _Etiquetas = dr1("bitEtiquetas")
                            _Logistico = dr1("bitLogistico")
                        Catch ex As Exception

                        End Try


                        'REGISTO ------------------------------------------------------------------------------------------------------------- ''

                        Try
                            _DataRegisto = dr1("dtmDataRegisto")
                            _UserRegisto = dr1("strUserRegisto")
                        Catch ex As Exception

                        End Try

                        Try
                            ' A line that was never updated has NULL here. Converting it to Date
                            ' throws, so _DataAlteracao and _UserAlteracao keep their previous
                            ' values.
                            _DataAlteracao = dr1("dtmDataAlteracao")
                            _UserAlteracao = dr1("strUserAlteracao")
                        Catch ex As Exception

                        End Try

                        'ELIMINAR ------------------------------------------------------------------------------------------------------------- ''

                        _Eliminado = dr1("bitEliminado")

                        Try
                            _DataEliminado = dr1("dtmDataEliminado")
                            _UserEliminado = dr1("strUserEliminado")
                        Catch ex As Exception

                        End Try

                        dr1.Close()
                    End Using

                Catch ex As Exception
                    ' _Eliminado becomes False on any outer failure, and elimina relies on that
                    ' when the row is missing.
                    _Eliminado = False
                    message = ex.Message
                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

            End Sub
#End Region

            ''' <summary>
            ''' Returns the packaging rows of one order and article when the order has any.
            ''' Otherwise it returns the article's default packaging from Tbl_Artigos_Embalamento,
            ''' with placeholder audit columns under the same aliases, so both cases bind to the
            ''' same columns.
            ''' </summary>
            Public Shared Function GetView(ByVal artigo As String, Optional ByVal tipo_doc As String = "", Optional ByVal ano As String = "", Optional ByVal numero As Integer = 0) As DataTable

                Dim Tabela As New DataTable

                Dim SQL_query As String

                ' The EXISTS test does not look at bitEliminado. An order whose lines are all
                ' deleted still returns those lines, not the article defaults.
                SQL_query = "IF EXISTS (SELECT * FROM Tbl_OrdensMontagem_Embalamento WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodOperacao = @Artigo) " &
                        "BEGIN " &
                            "   SELECT strCodEmb AS [CodEmb], strCodTipoEmb AS [TipoEmb], strCodOperacao AS [CodOperacao], " &
                            "       fltCapacidade AS [Capacidade], strObservacoes AS [Observacoes], bitEtiquetas AS [Etiquetas], " &
                            "       bitLogistico AS [Logistico], dtmDataRegisto AS [DataRegisto], strUserRegisto AS [UserRegisto], " &
                            "       dtmDataAlteracao AS [DataAlteracao], strUserAlteracao AS [UserAlteracao], bitEliminado AS [Eliminado], " &
                            "       dtmDataEliminado AS [DataEliminado], strUserEliminado AS [UserEliminado] " &
                            "   FROM Tbl_OrdensMontagem_Embalamento " &
                            "   WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodOperacao = @Artigo " &
                        "END " &
                        "ELSE " &
                        "BEGIN " &
                            "   SELECT strCodEmb AS [CodEmb], strCodTipoEmb AS [TipoEmb], strCodArtigo AS [CodOperacao], " &
                            "       fltCapacidade AS [Capacidade], strObservacoes AS [Observacoes], bitEtiquetas AS [Etiquetas], " &
                            "       bitLogistico AS [Logistico], GETDATE() AS [DataRegisto], '' AS [UserRegisto], NULL AS [DataAlteracao], " &
                            "       '' AS [UserAlteracao], CAST(0 AS BIT) AS [Eliminado], NULL AS [DataEliminado], '' AS [UserEliminado] " &
                            "   FROM Tbl_Artigos_Embalamento " &
                            "   WHERE strCodArtigo = @Artigo " &
                        "END"

                Try

                    Dim Adaptador As New SqlDataAdapter(SQL_query, Class_SolretorGlobais.conexao)
                    ' Nothing arguments become empty strings. With the default tipo_doc, ano and
                    ' numero = 0, the order branch only matches rows stored with those exact
                    ' values, so the article defaults are normally returned.
                    Adaptador.SelectCommand.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = If(tipo_doc, "")
                    Adaptador.SelectCommand.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = If(ano, "")
                    Adaptador.SelectCommand.Parameters.Add("@Numero", SqlDbType.Int).Value = numero
                    Adaptador.SelectCommand.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = If(artigo, "")
                    ' The invariant culture keeps sorting, filtering and formatting in the table
                    ' independent of the user's regional settings.
                    Tabela.Locale = System.Globalization.CultureInfo.InvariantCulture
                    Adaptador.Fill(Tabela)

                Catch ex As SqlException
                    ' Only SqlException is caught and shown in a message box. The function then
                    ' returns Tabela as it stands. Other exception types propagate to the caller.
                    MsgBox(ex.Message)
                End Try

                GetView = Tabela

            End Function
            ''' <summary>
            ''' Devolve uma lista completa da Ordem de Montagem
            ''' </summary>
            ''' <param name="NumOrdem"></param>
            ''' <returns></returns>
            Public Shared Function GetLista(ByVal NumOrdem As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As List(Of Linha.Embalamento)
                ' Builds one Embalamento per stored line of the order, deleted ones included, and
                ' returns them in reader order.
                Dim lista As New List(Of Linha.Embalamento)

                ' NumOrdem is split by position: the last five characters are the number, the four
                ' before them are the year, and one character before the year is skipped. Example:
                ' "OM-202300012" gives Numero 12, Ano "2023" and TipoDoc "OM".
                Dim Numero As Integer = Microsoft.VisualBasic.Right(NumOrdem, 5)
                Dim Ano As String = Microsoft.VisualBasic.Left(Microsoft.VisualBasic.Right(NumOrdem, 9), 4)
                ' These splits run before the Try. A NumOrdem shorter than ten characters makes
                ' Left throw on a negative length, and a non-numeric tail fails the Integer
                ' conversion. Both reach the caller.
                Dim TipoDoc As String = Microsoft.VisualBasic.Left(NumOrdem, NumOrdem.Length - 10)

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand
                conn1.Open()
                cmd1.Connection = If(conn IsNot Nothing, conn, conn1)
                If trans IsNot Nothing Then cmd1.Transaction = trans
                Dim dr1 As SqlDataReader

                Try
                    cmd1.CommandText = "SELECT intId AS [ID], strCodEmb AS [CodEmb], strCodTipoEmb AS [TipoEmb], fltCapacidade AS [Capacidade], " &
                                    "strObservacoes AS [Observacoes], bitEtiquetas AS [Etiquetas], bitLogistico AS [Logistico], " &
                                    "dtmDataRegisto AS [DataRegisto], strUserRegisto AS [UserRegisto], dtmDataAlteracao AS [DataAlteracao], " &
                                    "strUserAlteracao AS [UserAlteracao], bitEliminado AS [Eliminado], dtmDataEliminado AS [DataEliminado], " &
                                    "strUserEliminado AS [UserEliminado], strHashOM AS [HashOM] " &
                                    "FROM Tbl_OrdensMontagem_Embalamento " &
                                    "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                    dr1 = cmd1.ExecuteReader()
                    While dr1.Read()
                        ' The loop sets no order key or operation code on the new items. Only the
                        ' columns read below are copied onto them.
                        Dim linhaEmb As New Linha.Embalamento
                        With linhaEmb
                            ' As in getData, each group has its own Try. A bad value skips the
                            ' rest of its group, and those properties keep their initial values.
                            Try
                                .Id = dr1("ID")
                                .CodEmb = If(IsDBNull(dr1("CodEmb")), "", dr1("CodEmb"))
                                .TipoEmb = If(IsDBNull(dr1("TipoEmb")), "", dr1("TipoEmb"))
                                .Capacidade = dr1("Capacidade")
                                .Observacoes = If(IsDBNull(dr1("Observacoes")), "", dr1("Observacoes"))
                                .Etiquetas = dr1("Etiquetas")
                                .Logistico = dr1("Logistico")
                                .HashOM = dr1("HashOM")
                            Catch ex As Exception
                            End Try
                            Try
                                .DataRegisto = dr1("DataRegisto")
                                .UserRegisto = dr1("UserRegisto")
                            Catch ex As Exception

                            End Try
                            Try
                                .DataAlteracao = dr1("DataAlteracao")
                                .UserAlteracao = dr1("UserAlteracao")
                            Catch ex As Exception

                            End Try
                            ' Outside any nested Try, so a failure here reaches the outer Catch.
                            ' That stops the loop and returns only the lines already added.
                            .Eliminado = dr1("Eliminado")
                            Try
                                .DataEliminado = dr1("DataEliminado")
                                .UserEliminado = dr1("UserEliminado")
                            Catch ex As Exception

                            End Try
                        End With
                        lista.Add(linhaEmb)
                    End While
                    dr1.Close()
                Catch ex As Exception
                    ' Errors are shown in a message box and are not rethrown. The caller gets the
                    ' partial list and has no error indicator.
                    MsgBox(ex.Message)
                Finally
                    conn1.Close()
                    dr1 = Nothing
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

                Return lista
            End Function
            ''' <summary>
            ''' Returns the capacity of the first row found for the order and packaging code. The
            ''' operation is not part of the filter, and with no ORDER BY, the chosen row is
            ''' arbitrary when several operations share the code.
            ''' </summary>
            Public Shared Function getCapacidade(ByVal TipoDoc As String, ByVal Ano As String, ByVal Numero As Integer, ByVal cod_emb As String) As Integer
                getCapacidade = 0

                Dim conn1 As New SqlConnection(Class_SolretorGlobais.conexao)
                Dim cmd1 As New SqlCommand

                Try
                    conn1.Open()
                    cmd1.Connection = conn1


                    cmd1.CommandText = "SELECT TOP 1 fltCapacidade FROM Tbl_OrdensMontagem_Embalamento " &
                                   "WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodEmb = @CodEmb"

                    cmd1.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = TipoDoc
                    cmd1.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = Ano
                    cmd1.Parameters.Add("@Numero", SqlDbType.Int).Value = Numero
                    cmd1.Parameters.Add("@CodEmb", SqlDbType.NVarChar).Value = cod_emb
                    ' The float capacity is converted to Integer with the language's banker's
                    ' rounding, so 12.5 becomes 12 and 13.5 becomes 14. When no row matches,
                    ' ExecuteScalar returns Nothing, which converts to 0.
                    getCapacidade = cmd1.ExecuteScalar

                Catch ex As Exception

                Finally
                    conn1.Close()
                    cmd1 = Nothing
                    conn1 = Nothing
                End Try

            End Function
        End Class

#Region "Estrutura Classe"
        ''' <summary>
        ''' Const texts for operations on Linha itself. Embalamento declares its own Mensagens,
        ''' which takes precedence inside that class.
        ''' </summary>
        Structure Mensagens
            Public Const msg_invalid_tipo_doc As String = "Tipo de documento não válido."
            Public Const msg_invalid_ano As String = "Data de documento não válida."
            Public Const msg_invalid_artigo As String = "Artigo não válido."
            Public Const msg_invalid_composto As String = "Artigo Composto não válido."
            Public Const msg_invalid_operacao As String = "Operação não válida."
            Public Const msg_invalid_cliente_pulmao As String = "É necessário especificar um cliente para ordens de fabrico que não são para pulmão."
            Public Const msg_invalid_data_limite As String = "Data limite inferior à data do documento."

            Public Const msg_planeada As String = "A operação é realizada numa Ordem de Montagem independente que já se encontra planeada."


            Public Const msg_save_success As String = "Linha gravada com sucesso."
            Public Const msg_save_error As String = "Erro ao gravar linha."
            Public Const msg_save_duplicated As String = "Erro ao gravar linha. Chave duplicada."

            Public Const msg_delete_success As String = "Linha anulada com sucesso"
            Public Const msg_delete_error As String = "Erro ao anular linha."
            Public Const msg_deleted As String = "Linha anulada."

        End Structure

#End Region

    End Class

    Partial Public Class Formula

        ''' <summary>
        ''' A parameterless constructor with an empty body. Every field of Formula keeps its type's
        ''' default value until set elsewhere.
        ''' </summary>
        Public Sub New()
        End Sub

        Partial Public Class Linha


#Region "ESTRUTURA DA CLASSE - CAMPOS PRIVADOS"

            ''' <summary>
            ''' Identificador da tabela
            ''' </summary>
            ''' <remarks></remarks>
            Private _Id As Integer

            ''' <summary>
            ''' Empresa
            ''' </summary>
            ''' <remarks></remarks>
            Private _CodEmp As String

            ''' <summary>
            ''' Tipo do documento Pai
            ''' </summary>
            ''' <remarks></remarks>
            Private _TipoDoc As String

            ''' <summary>
            ''' Ano do documento Pai
            ''' </summary>
            ''' <remarks></remarks>
            Private _Ano As String

            ''' <summary>
            ''' Número do Documento Pai
            ''' </summary>
            ''' <remarks></remarks>
            Private _Numero As Integer

            ''' <summary>
            ''' Código do artigo
            ''' </summary>
            ''' <remarks></remarks>
            Private _Artigo As String

            ''' <summary>
            ''' Código do Artigo Pai (se componente) ou do Próprio artigo
            ''' </summary>
            ''' <remarks></remarks>
            Private _Composto As String

            ''' <summary>
            ''' Operação
            ''' </summary>
            ''' <remarks></remarks>
            Private _Operacao As String

            ''' <summary>
            ''' ID do Artigo
            ''' </summary>
            ''' <remarks></remarks>
            Private _IdArtigo As Integer

            ''' <summary>
            ''' ID do Composto
            ''' </summary>
            ''' <remarks></remarks>
            Private _IdComposto As Integer

            ''' <summary>
            ''' Nome do composto
            ''' </summary>
            ''' <remarks></remarks>
            Private _NomeComposto As String

            ''' <summary>
            ''' Fator de multiplicação
            ''' </summary>
            ''' <remarks></remarks>
            Private _Fator As Decimal

            ''' <summary>
            ''' Quantidade de produção
            ''' </summary>
            ''' <remarks></remarks>
            Private _QtdProduzir As Decimal

            ''' <summary>
            ''' Quantidade necessário
            ''' </summary>
            ''' <remarks></remarks>
            Private _QtdNecessaria As Decimal

            ''' <summary>
            ''' Quantidade em stock
            ''' </summary>
            ''' <remarks></remarks>
            Private _QtdStock As Decimal

            ''' <summary>
            ''' Quantidade em falta
            ''' </summary>
            ''' <remarks></remarks>
            Private _QtdFalta As Decimal

            ''' <summary>
            ''' Data em que foram actualizadas as quantidades
            ''' </summary>
            ''' <remarks></remarks>
            Private _DataQtds As Date?

            ''' <summary>
            ''' Timestamp da linha
            ''' </summary>
            ''' <remarks></remarks>
            Private _Timestamp As Byte()

            ' REGISTO ------------------------------------------------------------------------------------------------------------- ''
            ''' <summary>
            ''' Data de registo de documento
            ''' </summary>
            ''' <remarks></remarks>
            Private _DataRegisto As Date

            ''' <summary>
            ''' Utilizador da criação do Doc.
            ''' </summary>
            ''' <remarks></remarks>
            Private _UserRegisto As String

            ''' <summary>
            ''' Data de ultima alteração
            ''' </summary>
            ''' <remarks></remarks>
            Private _DataAlteracao As Date

            ''' <summary>
            ''' Utilizador da ultima Alteração
            ''' </summary>
            ''' <remarks></remarks>
            Private _UserAlteracao As String


            ' ELIMINAR ------------------------------------------------------------------------------------------------------------- ''
            ''' <summary>
            ''' Indica se a linha está eliminada
            ''' </summary>
            ''' <remarks></remarks>
            Private _Eliminado As Boolean

            ''' <summary>
            ''' Data de anulação
            ''' </summary>
            ''' <remarks></remarks>
            Private _DataEliminado As Date

            ''' <summary>
            ''' Utilizador da eliminação
            ''' </summary>
            ''' <remarks></remarks>
            Private _UserEliminado As String

            ''' <summary>
            ''' Indica se a linha foi produzida
            ''' </summary>
            ''' <remarks></remarks>
            Private _ProduzidoLinha As Boolean


#End Region

        End Class
    End Class

End Class

' Saves and reads one line of a manufacturing order in table Mov_OrdensFabrico_Lin, keyed by
' company, document type, year, number and article. insert, update and getdata use a caller's
' connection and transaction when one is given, while delete always runs on its own connection.
' elimina and recupera_eliminado validate the keys, reload the row through getdata to check its
' annulled flag, flip that flag with delete and then reload again. TratarEmbalamentos saves the
' line's packaging rows as Embalamento records that carry the header hash computed by insert.
' Shared functions work per order, identified by its header hash: one returns the line with the
' most quantity left, and others return the slowest cadence and a rejection percentage.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento


    Partial Public Class Linha


        ''' <summary>
        ''' Turns each row of _Embalamentos into an Embalamento record and saves it with grava. The
        ''' line's header hash, document keys and article are copied into every record. The first
        ''' failure shows a message box and returns False at once. Records saved earlier in the loop
        ''' are not undone here, so any rollback depends on the connection and transaction passed
        ''' in. With no rows it returns True and saves nothing.
        ''' </summary>
        Private Function TratarEmbalamentos(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

            For Each R As DataRow In _Embalamentos.Rows
                Dim novo_solretor = New Embalamento
                novo_solretor.HashOF = _HashCab
                novo_solretor.TipoDoc = _TipoDoc
                novo_solretor.Ano = _Ano
                novo_solretor.Numero = _Numero_Int
                ' If a column is missing or DBNull (other than the notes), the assignment throws
                ' and the packaging is not saved.
                Try
                    novo_solretor.CodArtigo = _Artigo
                    novo_solretor.CodEmb = R.Item("CodEmb")
                    ' TipoEmb falls back to an empty string on DBNull, the same way the notes do.
                    novo_solretor.TipoEmb = If(IsDBNull(R.Item("TipoEmb")), "", R.Item("TipoEmb"))
                    novo_solretor.Capacidade = R.Item("Capacidade")
                    novo_solretor.Etiquetas = R.Item("Etiquetas")
                    novo_solretor.Logistico = R.Item("Logistico")
                    novo_solretor.Eliminado = R.Item("Eliminado")
                    novo_solretor.Observacoes = If(IsDBNull(R.Item("Observacoes")), "", R.Item("Observacoes"))

                Catch ex As Exception
                    MsgBox(ex.Message, vbCritical, "CYBEZO")
                    Return False
                End Try
                ' grava receives the same optional connection and transaction, so the packaging
                ' saves can share the line's transaction.
                If Not novo_solretor.grava(conn, trans) Then
                    MsgBox(novo_solretor.message, vbCritical, "CYBEZO")
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Soft-deletes the line by setting bitAnulado to 1 through delete(True). validate_delete
        ''' first reloads the row and refuses if it is already annulled. The final getdata refreshes
        ''' the fields, including _Anulado and the annulment date and user, from the database
        ''' whether or not the update succeeded.
        ''' </summary>
        Public Function elimina() As Boolean
            Dim res As Boolean = False
            afected_rows = 0
            message = String.Empty

            Dim eliminar As Boolean = True
            If Not validate_delete(eliminar) Then Return res

            If _Anulado Then
                message = "Linha eliminada."
                Return res
            End If

            res = delete(eliminar)

            If res Then
                If afected_rows > 0 Then
                End If
            End If

            getdata()

            Return res
        End Function

        ''' <summary>
        ''' Mirror of elimina that clears bitAnulado through delete(False). validate_delete rejects
        ''' the call when the row is already not annulled, and in that case message is also set to
        ''' "Linha eliminada.". The update also stamps dtmDataAnulacao and strUserAnulacao with the
        ''' time and user of the recovery.
        ''' </summary>
        Public Function recupera_eliminado() As Boolean
            Dim res As Boolean = False
            afected_rows = 0
            message = String.Empty

            Dim eliminar As Boolean = False
            If Not validate_delete(eliminar) Then Return res

            res = delete(eliminar)

            If res Then
                If afected_rows > 0 Then
                End If
            End If

            getdata()

            Return res
        End Function

        ''' <summary>
        ''' Checks that every key field is present before a save, and the article as well. A
        ''' _Numero_Int below 1 fails without setting message, so message keeps whatever it held
        ''' before.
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
            ' Document numbers start at 1, so 0 is treated as an unset key.
            If _Numero_Int < 1 Then Return False

            If String.IsNullOrWhiteSpace(_Artigo) Then
                message = "Artigo não válido."
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' The flag eliminar is the annulled state being requested. After the key checks, getdata
        ''' reloads the row, and the call is refused when the stored bitAnulado already equals that
        ''' state. For example, elimina passes True, so an already annulled row (_Anulado = True) is
        ''' rejected. The article is not checked here. An empty company code returns False without
        ''' setting message.
        ''' </summary>
        Private Function validate_delete(ByVal eliminar As Boolean) As Boolean


            If String.IsNullOrWhiteSpace(_CodEmp) Then Return False

            If String.IsNullOrWhiteSpace(_TipoDoc) Then
                message = "Tipo de documento não válido."
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Ano) Then
                message = "Data de documento não válida."
                Return False
            End If
            If _Numero_Int < 1 Then Return False

            ' This reload gives _Anulado the current database value before it is compared. If no
            ' row matches, getdata leaves the fields unchanged, so the comparison uses the values
            ' already in memory.
            getdata()

            If _Anulado = eliminar Then
                message = "Linha eliminada."
                Return False
            End If


            Return True
        End Function

        ''' <summary>
        ''' Inserts the line with the registration date taken from the server clock (GETDATE) and
        ''' the current global user. Notes that are blank or whitespace are stored as empty strings.
        ''' The private connection is opened before the Try block, so a failure to open it throws to
        ''' the caller instead of returning False.
        ''' </summary>
        Private Function insert(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = True
            Dim cmd As SqlCommand = New SqlCommand
            Dim connSQL As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)

            ' The hash is built from the header keys only, without the article, so every line of
            ' the same order shares it. It is the value that getdata later reads back and that the
            ' Embalamento records and the shared queries match on.
            _HashCab = getHash(_CodEmp, _TipoDoc, _Ano, _Numero_Int)

            connSQL.Open()
            ' A caller's connection takes priority. The private connection is still opened and
            ' closed in Finally either way.
            cmd.Connection = If(conn Is Nothing, connSQL, conn)
            If Not trans Is Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText =
                    "INSERT INTO Mov_OrdensFabrico_Lin (" &
                        "strCodEmp, strTipoDoc, strAno, " &
                        "intNumero, strArtigo, " &
                        "strDescricaoArtigo, strHashCab, fltQtd, " &
                        "intCavidades, fltPesoMoldacao, intCiclos, " &
                        "strObsInternas, strObsExternas, dtmDataRegisto, " &
                        "strUserRegisto, bitSelecionado, bitIncompativel" &
                    ") VALUES (" &
                        "@CodigoEmp, @TipoDoc, @Ano, " &
                        "@Numero, @Artigo, " &
                        "@DescricaoArtigo, @HashCab, @Qtd, " &
                        "@Cavidades, @PesoMoldacao, @Ciclos, " &
                        "@ObsInternas, @ObsExternas, GETDATE(), " &
                        "@Registo_User, @Selecionado, @Incompativel" &
                    ")"

                cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@DescricaoArtigo", SqlDbType.NVarChar).Value = _DescricaoArtigo
                cmd.Parameters.Add("@HashCab", SqlDbType.VarChar).Value = _HashCab
                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _Qtd
                cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = _Cavidades
                cmd.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = _PesoMoldacao
                cmd.Parameters.Add("@Ciclos", SqlDbType.Int).Value = _Ciclos
                cmd.Parameters.Add("@Registo_User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.Parameters.Add("@ObsInternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsInternas), "", _ObsInternas)
                cmd.Parameters.Add("@ObsExternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsExternas), "", _ObsExternas)
                cmd.Parameters.Add("@Selecionado", SqlDbType.Bit).Value = _Selecionado
                cmd.Parameters.Add("@Incompativel", SqlDbType.Bit).Value = _Incompativel

                afected_rows = cmd.ExecuteNonQuery()
                res = True
            Catch ex As Exception
                message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    ' SQL Server error 2627 is a primary key or unique constraint violation, for
                    ' example inserting the same company, type, year, number and article twice. In
                    ' that case the message is replaced with one that mentions the duplicate key.
                    If DirectCast(ex, SqlException).Number = 2627 Then
                        message = "Erro ao gravar linha. Chave duplicada." & "ERROR: " & ex.Message
                    End If
                End If
                res = False
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Updates only the editable fields of an existing line and stamps the alteration date and
        ''' user. Keys, description and header hash are left untouched. If no row matches the
        ''' five-part key, ExecuteNonQuery sets afected_rows to 0 and the function still returns
        ''' True, so callers that care must check afected_rows.
        ''' </summary>
        Private Function update(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = True
            Dim cmd As SqlCommand = New SqlCommand
            Dim connSQL As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)

            connSQL.Open()
            cmd.Connection = If(conn Is Nothing, connSQL, conn)
            If Not trans Is Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText =
                    "UPDATE Mov_OrdensFabrico_Lin " &
                    "SET fltQtd = @Qtd, intCavidades = @Cavidades, fltPesoMoldacao = @PesoMoldacao," &
                            " intCiclos = @Ciclos, strObsInternas = @ObsInternas, strObsExternas = @ObsExternas, " &
                            "bitSelecionado = @Selecionado, bitIncompativel = @Incompativel, " &
                            "dtmDataAlteracao = GETDATE(), strUserAlteracao = @Alteracao_User " &
                    "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano " &
                    "AND intNumero = @Numero AND strArtigo = @Artigo"

                cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = _Qtd
                cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = _Cavidades
                cmd.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = _PesoMoldacao
                cmd.Parameters.Add("@Ciclos", SqlDbType.Int).Value = _Ciclos
                cmd.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.Parameters.Add("@ObsInternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsInternas), "", _ObsInternas)
                cmd.Parameters.Add("@ObsExternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsExternas), "", _ObsExternas)
                cmd.Parameters.Add("@Selecionado", SqlDbType.Bit).Value = _Selecionado
                cmd.Parameters.Add("@Incompativel", SqlDbType.Bit).Value = _Incompativel

                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo

                afected_rows = cmd.ExecuteNonQuery()
                res = True
            Catch ex As Exception
                res = False
                message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return res
        End Function

        Private Function delete(ByVal eliminar As Boolean) As Boolean
            Dim res As Boolean = False
            Dim connSQL As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                connSQL.Open()
                cmd.Connection = connSQL
                cmd.CommandText =
                    "UPDATE Mov_OrdensFabrico_Lin " &
                    "SET bitAnulado = @Anulado, dtmDataAnulacao = GETDATE(), strUserAnulacao = @Anulado_User " &
                    "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano " &
                    "AND intNumero = @Numero AND strArtigo = @Artigo AND NOT bitAnulado = @Anulado"

                cmd.Parameters.Add("@Anulado", SqlDbType.Bit).Value = eliminar
                cmd.Parameters.Add("@Anulado_User", SqlDbType.VarChar).Value = GlobalUtilizador
                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo

                afected_rows = cmd.ExecuteNonQuery()
                message = "Linha eliminada com sucesso"
                res = True
            Catch ex As Exception
                res = False
                message = "Erro ao eliminar linha." & vbNewLine & "ERROR: " & ex.Message
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Reloads every field of this line from the row matching the five-part key, and also
        ''' refreshes _Embalamentos. Any exception in the main block, including the one raised when
        ''' Read finds no row, is swallowed. Fields assigned before the failure keep their new
        ''' values and the rest keep their old ones. Opening the private connection happens outside
        ''' the Try block and can throw.
        ''' </summary>
        Private Sub getdata(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim cmd As SqlCommand = New SqlCommand
            Dim connSQL As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)

            connSQL.Open()
            cmd.Connection = If(conn Is Nothing, connSQL, conn)
            If Not trans Is Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText =
                "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strDescricaoArtigo, strHashCab, fltQtd, intCavidades, fltPesoMoldacao, intCiclos, " &
                "strObsInternas, strObsExternas, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitAnulado, dtmDataAnulacao, strUserAnulacao, " &
                "bitSelecionado, bitIncompativel " &
                "FROM Mov_OrdensFabrico_Lin WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strArtigo = @Artigo"

                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = CStr(_Ano)
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero_Int
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo

                Using cdr As SqlDataReader = cmd.ExecuteReader()
                    cdr.Read()

                    _Id = cdr("intId")
                    _CodEmp = cdr("strCodEmp")
                    _TipoDoc = cdr("strTipoDoc")
                    _Ano = cdr("strAno")
                    _Numero_Int = cdr("intNumero")
                    _Artigo = cdr("strArtigo")
                    _DescricaoArtigo = cdr("strDescricaoArtigo")
                    _HashCab = cdr("strHashCab")
                    _Qtd = cdr("fltQtd")
                    _Cavidades = cdr("intCavidades")
                    _PesoMoldacao = cdr("fltPesoMoldacao")
                    _Ciclos = cdr("intCiclos")
                    ' The packaging rows are fetched through Embalamento.getView using the values
                    ' just read, not the ones held before the reload.
                    _Embalamentos = Embalamento.getView(_Artigo, _TipoDoc, _Ano, _Numero_Int)


                    _ObsInternas = If(IsDBNull(cdr("strObsInternas")), "", cdr("strObsInternas"))
                    _ObsExternas = If(IsDBNull(cdr("strObsExternas")), "", cdr("strObsExternas"))
                    _Selecionado = cdr("bitSelecionado")
                    _Incompativel = cdr("bitIncompativel")

                    ' Audit pairs are read in their own Try blocks so that a failing assignment,
                    ' such as a DBNull date on a row never altered, does not stop the rest of the
                    ' load. The date is assigned before the user, so a null user can leave the new
                    ' date next to the old user.
                    Try
                        _DataRegisto = cdr("dtmDataRegisto")
                        _UserRegisto = cdr("strUserRegisto")
                    Catch ex As Exception
                    End Try

                    Try
                        _DataAlteracao = cdr("dtmDataAlteracao")
                        _UserAlteracao = cdr("strUserAlteracao")
                    Catch ex As Exception
                    End Try

                    _Anulado = cdr("bitAnulado")

                    Try
                        _DataAnulado = cdr("dtmDataAnulacao")
                        _UserAnulado = cdr("strUserAnulacao")
                    Catch ex As Exception
                    End Try

                    cdr.Close()
                End Using
            Catch
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Returns the line of the given order with the most quantity still to produce, QtdPrevista
        ''' minus QtdProduzida, taken from the production view. For example, a line at 100 planned
        ''' and 40 produced (60 left) is chosen over one at 50 and 45 (5 left). The keys are copied
        ''' through the public properties and getdata then loads the full row. When there is no row
        ''' or an error occurs, a new, unloaded Linha is returned.
        ''' </summary>
        Public Shared Function getMaisLenta(ByVal hash_ordem As String) As Linha
            Dim linha_lenta As Linha = New Linha
            Dim connSQL As SqlConnection = New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As SqlCommand = New SqlCommand
            Dim solretor_read As SqlDataReader

            Try
                connSQL.Open()
                cmd.Connection = connSQL
                cmd.CommandText = "SELECT TOP 1 strArtigo, strCodEmp, strTipoDoc, strAno, intNumero FROM USR_SOLRETOR3_VIEW_OrdensFabrico_Producao WHERE strHashCab = @Hash " &
                    "ORDER BY (QtdPrevista - QtdProduzida) DESC"

                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash_ordem

                solretor_read = cmd.ExecuteReader
                solretor_read.Read()

                Try
                    linha_lenta.Artigo = solretor_read("strArtigo")
                    linha_lenta.CodEmp = solretor_read("strCodEmp")
                    linha_lenta.TipoDoc = solretor_read("strTipoDoc")
                    linha_lenta.Ano = solretor_read("strAno")
                    linha_lenta.Numero_Int = solretor_read("intNumero")
                    linha_lenta.getdata()
                Catch ex As Exception
                End Try
                solretor_read.Close()
            Catch

            Finally
                connSQL.Close()
                solretor_read = Nothing
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return linha_lenta
        End Function

        ''' <summary>
        ''' The result is 0 when the order has no lines, because a Nothing scalar converts to a
        ''' Decimal 0, and also when the query raises an error, which the empty Catch swallows.
        ''' </summary>
        Public Shared Function getCadenciaLinhaMaisDemorada(ByVal hash_ordem As String) As Decimal
            Dim cadencia As Decimal
            Dim connSQL As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                connSQL.Open()
                cmd.Connection = connSQL
                ' The value is 3600 / (intCiclos × fltTempoCiclo). For example, 2 cycles of 30
                ' gives 3600 / 60 = 60. The float casts avoid integer division, and the row with
                ' the smallest value is returned.
                cmd.CommandText = "SELECT TOP 1 CAST(3600 AS float) / CAST(l.intCiclos*c.fltTempoCiclo AS float) AS [Cadencia]" &
                            " FROM Mov_OrdensFabrico_Lin l JOIN Mov_OrdensFabrico_Cab c" &
                            " ON l.strHashCab = c.strHash" &
                            " GROUP BY l.intCiclos, c.fltTempoCiclo, c.strHash" &
                            " HAVING c.strHash = @Hash ORDER BY [Cadencia] ASC"

                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash_ordem

                cadencia = cmd.ExecuteScalar()

            Catch
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return cadencia
        End Function

        ''' <summary>
        ''' Takes the production-view row with the most breakages for the order and returns its
        ''' breakages as a percentage of breakages plus produced quantity. For example, 5 breakages
        ''' and 95 produced give 5 / 100 × 100 = 5. When both are 0, NULLIF makes the result NULL.
        ''' Converting that DBNull to Decimal fails and the empty Catch leaves 0, which is also the
        ''' value returned when the order has no rows.
        ''' </summary>
        Public Shared Function getMaisRejeitada(ByVal hash_ordem As String) As Decimal
            Dim rejeicao As Decimal
            Dim connSQL As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlCommand

            Try
                connSQL.Open()
                cmd.Connection = connSQL
                cmd.CommandText = "SELECT TOP 1 (CAST(QtdQuebras AS float) / NULLIF(CAST(QtdQuebras AS float) + CAST(QtdProduzida AS float), 0)) * CAST(100 AS float) AS fltRejeicao FROM USR_SOLRETOR3_VIEW_OrdensFabrico_Producao " &
                                  "WHERE strHashCab = @Hash ORDER BY QtdQuebras DESC"

                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash_ordem

                rejeicao = cmd.ExecuteScalar()

            Catch
            Finally
                connSQL.Close()
                cmd = Nothing
                connSQL = Nothing
            End Try

            Return rejeicao
        End Function

        Partial Public Class Embalamento

            ''' <summary>
            ''' These are the defaults of a new packaging record.
            ''' </summary>
            Public Property Id As Integer = 0
            ''' <summary>
            ''' Filled from the owning line's _HashCab, which ties a packaging record to its order
            ''' header.
            ''' </summary>
            Public Property HashOF As String = String.Empty
            Public Property Ano As String = String.Empty
            Public Property TipoDoc As String = String.Empty
            Public Property Numero As Integer = 0
            Public Property CodArtigo As String = String.Empty
            Public Property CodEmb As String = String.Empty
            Public Property Capacidade As Decimal = 0
            Public Property Observacoes As String = String.Empty
            Public Property Etiquetas As Boolean = False
            Public Property Logistico As Boolean = False
            Public Property TipoEmb As String = String.Empty
            Public Property DataRegisto As DateTime
            Public Property UserRegisto As String = String.Empty
            ''' <summary>
            ''' The alteration and elimination dates are nullable so that a record never altered or
            ''' eliminated has no date. The registration date is not nullable.
            ''' </summary>
            Public Property DataAlteracao As DateTime? = Nothing
            Public Property UserAlteracao As String = String.Empty
            Public Property Eliminado As Boolean = False
            Public Property DataEliminado As DateTime? = Nothing
            Public Property UserEliminado As String = String.Empty
            ''' <summary>
            ''' message and afected_rows hold the outcome of the last operation. TratarEmbalamentos
            ''' shows message when grava fails.
            ''' </summary>
            Public Property message As String = String.Empty
            Public Property afected_rows As Integer = 0

        End Class

    End Class
End Class

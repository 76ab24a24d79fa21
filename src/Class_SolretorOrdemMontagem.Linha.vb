' Reads, saves and soft-deletes the lines of an assembly order, stored as rows of
' Mov_OrdensMontagem_Arvore keyed by company, document type, year, number, article, composite and
' operation. A line flagged Independente gets its own generated assembly order. grava inserts or
' updates the row, then creates, refreshes or deletes that independent order, depending on the
' flag and on whether the independent order is already planned. The packaging rows held in
' _Embalamentos are then saved, and getdata reloads the line. The database methods take an
' optional conn and trans so a caller can run the whole chain in one transaction.
Imports System.Data.SqlClient

Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem

    Partial Public Class Linha

#Region " -- VARIÁVEIS GLOBAIS CLASS -- "

#End Region

#Region " -- CLASS FUNCTIONS  -- "

        ''' <summary>
        ''' Loads the lines of one assembly order, keyed by company, document type, year and number.
        ''' With ApenasSelecionados left True, only lines with bitSelecionada = 1 come back. On
        ''' error the exception is passed on to the caller.
        ''' </summary>
        Public Shared Function GetLinhas(codEmp As String, tipoDoc As String, ano As String, numero As Integer, Optional ApenasSelecionados As Boolean = True, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Class_SolretorOrdemMontagem.Linha)
            ' The list stays empty, not Nothing, when no row matches the key.
            Dim res As New List(Of Class_SolretorOrdemMontagem.Linha)

            ' A local connection is always created and opened. The command runs on it only when
            ' conn is Nothing, and the Finally block closes only this local connection.
            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand

            sqlConn.Open()
            sqlComm.Connection = If(conn, sqlConn)
            ' SqlCommand requires the transaction to belong to the command's connection, so trans
            ' only makes sense together with the matching conn.
            If (trans IsNot Nothing) Then sqlComm.Transaction = trans
            Try
                ' When ApenasSelecionados is True, the filter on bitSelecionada is appended to the
                ' text. bitExterno is converted to BIT so the reader hands back a Boolean for the
                ' cast at the Externo assignment.
                sqlComm.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strCodArtigo, strCodComposto, strOperacao, intIdArtigo, intIdComposto, strHashCab, strNomeComposto, bitIndependente, " &
                                      "fltQtdNecessaria, fltQtdStock, fltQtdFalta, fltQtdProduzir, dtmDataQtds, fltPessoas, intTempoSetup, fltQtdMinRent, fltCustoOperacao, fltTempoPeca, CONVERT(BIT, bitExterno) AS [bitExterno], " &
                                      "strObsInternas, strObsExternas, bitSelecionada, updateStamp, strHashIndependente, strNrDocIndependente, fltFator, bitEliminado, dtmDataEliminado, strUserEliminado " &
                                      "FROM Mov_OrdensMontagem_Arvore " &
                                      "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" & If(ApenasSelecionados, " AND bitSelecionada = 1", "")
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = codEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = numero

                Using reader As SqlDataReader = sqlComm.ExecuteReader()
                    While reader.Read()
                        Dim linha As New Class_SolretorOrdemMontagem.Linha

                        ' Columns read without an IsDBNull check are expected to be non-null: a
                        ' DBNull there throws InvalidCastException, which leaves the loop and is
                        ' rethrown to the caller.
                        linha.Id = CType(reader("intId"), Integer)
                        linha.CodEmp = CType(reader("strCodEmp"), String)
                        linha.TipoDoc = CType(reader("strTipoDoc"), String)
                        linha.Ano = CType(reader("strAno"), String)
                        linha.Numero = CType(reader("intNumero"), Integer)
                        linha.Artigo = CType(reader("strCodArtigo"), String)
                        linha.Composto = CType(reader("strCodComposto"), String)
                        linha.IdArtigo = CType(reader("intIdArtigo"), Integer)
                        linha.IdComposto = CType(reader("intIdComposto"), Integer)
                        linha.NomeComposto = CType(reader("strNomeComposto"), String)
                        linha.Independente = CType(reader("bitIndependente"), Boolean)
                        ' Null hash and document-number columns become empty strings, so other
                        ' methods test them with IsNullOrWhiteSpace rather than against Nothing.
                        linha.HashIndependente = CType(If(IsDBNull(reader("strHashIndependente")), "", reader("strHashIndependente")), String)
                        linha.DocGerado = CType(If(IsDBNull(reader("strNrDocIndependente")), "", reader("strNrDocIndependente")), String)
                        ' The flt columns are converted to Decimal by CType, whatever numeric type
                        ' the reader returns.
                        linha.Fator = CType(reader("fltFator"), Decimal)
                        linha.QtdNecessaria = CType(reader("fltQtdNecessaria"), Decimal)
                        linha.QtdStock = CType(reader("fltQtdStock"), Decimal)
                        linha.QtdFalta = CType(reader("fltQtdFalta"), Decimal)
                        linha.QtdProduzir = CType(reader("fltQtdProduzir"), Decimal)
                        ' DataQtds stays Nothing when the column is null, instead of taking the
                        ' DateTime default.
                        linha.DataQtds = If(IsDBNull(reader("dtmDataQtds")), Nothing, CType(reader("dtmDataQtds"), DateTime?))
                        linha.Selecionada = CType(reader("bitSelecionada"), Boolean)
                        linha.Operacao = CType(reader("strOperacao"), String)
                        linha.HashCab = CType(reader("strHashCab"), String)
                        linha.Pessoas = CType(reader("fltPessoas"), Decimal)
                        linha.TempoSetup = CType(reader("intTempoSetup"), Integer)
                        linha.QtdMinRentavel = CType(reader("fltQtdMinRent"), Decimal)
                        linha.PrecoUnitario = CType(reader("fltCustoOperacao"), Decimal)
                        linha.TempoPeca = CType(reader("fltTempoPeca"), Decimal)
                        linha.Externo = CType(reader("bitExterno"), Boolean)
                        linha.ObsInternas = CType(If(IsDBNull(reader("strObsInternas")), "", reader("strObsInternas")), String)
                        linha.ObsExternas = CType(If(IsDBNull(reader("strObsExternas")), "", reader("strObsExternas")), String)
                        linha.Anulado = CType(reader("bitEliminado"), Boolean)
                        ' Both columns are null for a line that was never deleted. The cast then
                        ' throws and the empty Catch leaves DataAnulado and UserAnulado at their
                        ' defaults. If the date is set but the user is null, DataAnulado is filled
                        ' and UserAnulado is not.
                        Try
                            linha.DataAnulado = CType(reader("dtmDataEliminado"), Date)
                            linha.UserAnulado = CType(reader("strUserEliminado"), String)
                        Catch ex As Exception
                        End Try
                        ' The raw bytes of updateStamp are kept in TimeStamp. GetTimeStamp reads
                        ' the same column, so the two byte arrays can be compared.
                        linha.TimeStamp = CType(reader("updateStamp"), Byte())

                        res.Add(linha)
                    End While
                    reader.Close()
                End Using
            Catch ex As Exception
                ' A bare Throw rethrows with the original stack trace. The Finally block still
                ' closes the local connection first.
                Throw
            Finally
                sqlConn.Close()
                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' The WHERE clause uses only the order key, not article, composite or operation. When the
        ''' order has several lines, ExecuteScalar returns updateStamp from the first row the server
        ''' sends. This overload takes no conn or trans, and any error is caught and leaves the
        ''' result as Nothing.
        ''' </summary>
        Public Shared Function GetTimeStamp(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer) As Byte()
            Dim res As Byte() = Nothing
            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand
            Try
                sqlConn.Open()
                sqlComm.Connection = sqlConn

                '
                ' --- SQL - Get TimeStamp ---
                '
                sqlComm.CommandText = "SELECT updateStamp " &
                                      "FROM Mov_OrdensMontagem_Arvore " &
                                      "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int

                ' When no row matches, ExecuteScalar returns Nothing, and CType passes Nothing
                ' through.
                res = CType(sqlComm.ExecuteScalar, Byte())

            Catch ex As Exception
            Finally
                sqlConn.Close()
                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return res
        End Function

        ''' <summary>
        ''' Uses this line's own order key, so it returns the same value as the shared overload
        ''' called with that key.
        ''' </summary>
        Public Function GetTimeStamp() As Byte()
            Return GetTimeStamp(_CodEmp, _TipoDoc, _Ano, _Numero)
        End Function

        ''' <summary>
        ''' Loads the parent order through HashCab and builds a new order with the same company,
        ''' type and year, a fresh number and copied header data. It produces this line's article in
        ''' quantity QtdProduzir, built from _Linhas. Returns the new order's hash after a
        ''' successful save; otherwise it returns an empty string and copies the save message to
        ''' this line.
        ''' </summary>
        Private Function CriarDocumentoIndependente(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
            Dim res As String = String.Empty

            Dim omOri As New Class_SolretorOrdemMontagem
            omOri.Hash = HashCab
            omOri = omOri.GetDados(conn, trans)

            Dim iom As New Class_SolretorOrdemMontagem
            iom.CodEmp = omOri.CodEmp
            iom.TipoDoc = omOri.TipoDoc
            iom.Ano = omOri.Ano
            ' GetNumeroNovo runs after CodEmp, TipoDoc and Ano are set on iom, so the new number
            ' is asked for within that company, type and year.
            iom.Numero_Int = iom.GetNumeroNovo(conn, trans)
            iom.Numero_Str = iom.TipoDoc & "-" & getStrNumero(iom.Ano, iom.Numero_Int)

            iom.Data = omOri.Data
            iom.DataLimite = omOri.DataLimite
            iom.NumeroExterno = omOri.NumeroExterno
            ' GeradoAutomaticamente and HashDocOriginal tie the generated order back to its parent
            ' order. Cativo is always False here, whatever the parent holds.
            iom.GeradoAutomaticamente = True
            iom.HashDocOriginal = omOri.Hash
            iom.Cliente = omOri.Cliente
            iom.Cativo = False
            iom.Pulmao = omOri.Pulmao

            iom.Artigo = _Artigo
            iom.Qtd = _QtdProduzir

            iom.Linhas = _Linhas
            ' The duration is whatever getDuracao(0) returns, read as a count of minutes.
            iom.Duracao = TimeSpan.FromMinutes(iom.getDuracao(0))
            iom.Operadores = 0

            ' The new order takes the parent order's current state and state notes.
            Dim estado As Class_SolretorEstado = Class_SolretorEstado.GetEstadoOM(omOri.Hash, conn, trans)
            iom.Estado = estado.id
            iom.EstadoObs = estado.Observacoes

            ' Runs before grava so the line flags and LinhasFormula of iom are final when it is
            ' saved.
            GerarLinhasAndFormulaDocIndependente(omOri, iom, conn:=conn, trans:=trans)

            'grava 
            If iom.grava(conn, trans) Then
                ' The hash is read back by key after the save, on the same conn and trans, so a
                ' row written inside an open transaction is still found.
                res = Class_SolretorOrdem.getHash(iom.CodEmp, iom.TipoDoc, iom.Ano, iom.Numero_Int, conn, trans)
            Else
                Me.message = iom.message
            End If

            Return res
        End Function

        ''' <summary>
        ''' Prepares the lines of an independent order. Every line loses its independent flag and
        ''' hash, and every independent line except the first is deselected. The distinct articles
        ''' of the lines still selected are then collected. For example, lines A (first,
        ''' independent, selected), B (selected) and C (independent, selected) give C deselected and
        ''' the articles {A, B}. Only the parent's formula lines for those articles are kept.
        ''' </summary>
        Private Sub GerarLinhasAndFormulaDocIndependente(om_original As Class_SolretorOrdemMontagem, ByRef om_indep As Class_SolretorOrdemMontagem, Optional procurarIDs As Boolean = False, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
            Dim l_remove As New List(Of String)
            For Each l_ori In om_indep.Linhas
                'se a linha nao for a primeira e for independente, desmarca a selecao
                'As linhas independentes, unidas a OM normal, ja estao marcadas como selecionadas
                If l_ori IsNot om_indep.Linhas(0) Then
                    If l_ori.Independente Then
                        l_ori.Selecionada = False
                    End If
                End If
                'desfaz o independente
                l_ori.Independente = False
                l_ori.HashIndependente = String.Empty

                If l_ori.Selecionada Then
                    If Not l_remove.Contains(l_ori.Artigo) Then
                        l_remove.Add(l_ori.Artigo)
                    End If
                End If
            Next

            ' The formula lines are read from the original order's key, not from the independent
            ' order, and then filtered below.
            om_indep.LinhasFormula = Formula.Linha.GetLinhas(om_original.CodEmp, om_original.TipoDoc, om_original.Ano, om_original.Numero_Int, False, conn, trans)
            'remove das linhas da formula as linhas dos artigos que nao estao selecionados
            For i As Integer = om_indep.LinhasFormula.Count - 1 To 0 Step -1
                Dim l_for As Formula.Linha = om_indep.LinhasFormula(i)
                If Not l_remove.Contains(l_for.Artigo) Then
                    om_indep.LinhasFormula.RemoveAt(i)
                Else
                    ' With procurarIDs True, each kept formula line gets the id of the matching
                    ' row already in the independent order. With False the id is 0.
                    l_for.Id = If(procurarIDs, Formula.Linha.GetID(om_indep.CodEmp, om_indep.TipoDoc, om_indep.Ano, om_indep.Numero_Int, l_for.Artigo, l_for.Composto, l_for.Operacao, conn, trans), 0)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Atualiza o documento indepentente deste documento COM AS Linhas únicas
        ''' </summary>
        ''' <returns></returns>
        Private Function AtualizarDocumentoIndependente(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False

            Dim omOri As New Class_SolretorOrdemMontagem
            omOri.Hash = HashCab
            omOri = omOri.GetDados(conn, trans)

            Dim iom As New Class_SolretorOrdemMontagem
            iom.Hash = HashIndependente
            iom = iom.GetDados(conn, trans)

            Dim estado As Class_SolretorEstado = Class_SolretorEstado.GetEstadoOM(omOri.Hash, conn, trans)
            iom.Estado = estado.id
            iom.EstadoObs = estado.Observacoes

            iom.Qtd = _QtdProduzir

            'elimina as linhas da OM indep
            For Each l_indep As Linha In iom.Linhas
                ' Lines already marked deleted are skipped, because validate_delete would reject
                ' them with "Linha anulada." and stop the loop.
                If l_indep.Anulado Then Continue For

                If Not l_indep.elimina(conn, trans) Then
                    Me.message = l_indep.message
                    Return res
                End If
            Next

            'substitui as linhas pelas novas calculadas
            iom.Linhas = _Linhas
            GerarLinhasAndFormulaDocIndependente(omOri, iom, True, conn, trans)
            If iom.grava(conn, trans) Then
                res = True
            Else
                Me.message = iom.message
            End If

            Return res
        End Function

        ''' <summary>
        ''' Creates the independent order for this line, stores its hash and document number on this
        ''' line, and writes them with update. The key fields are saved before the creation and
        ''' restored after it, so update targets this line's original row.
        ''' </summary>
        Private Function TratarNovoIndependente(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False

            Dim codEmpOri As String = _CodEmp
            Dim tipoDocOri As String = _TipoDoc
            Dim anoOri As String = _Ano
            Dim numeroOri As Integer = _Numero

            _HashIndependente = CriarDocumentoIndependente(conn, trans)
            ' getNumero is called even when creation failed and the hash is empty. _Independente
            ' is set to True in both cases.
            _DocGerado = Class_SolretorOrdem.getNumero(_HashIndependente, conn, trans)
            _Independente = True

            _CodEmp = codEmpOri
            _TipoDoc = tipoDocOri
            _Ano = anoOri
            _Numero = numeroOri

            'atualiza esta linha da om com o independente gerado
            If Not String.IsNullOrWhiteSpace(_HashIndependente) Then
                res = update(conn, trans)
            Else
                ' An empty hash means the independent order was not saved, so the line row is not
                ' updated. The message already set by CriarDocumentoIndependente is left for the
                ' caller.
                res = False
            End If
            Return res
        End Function


        ''' <summary>
        ''' A line is identified by company, type, year, number, article, composite and operation.
        ''' Returns True when no such row exists. On error the exception is passed on to the
        ''' caller.
        ''' </summary>
        Private Function isNew(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            ' Defaults to True, but any database error is rethrown, so the default is only
            ' returned if the query ran.
            Dim res As Boolean = True

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand
            sqlConn.Open()

            sqlComm.Connection = If(conn, sqlConn)
            If (trans IsNot Nothing) Then sqlComm.Transaction = trans
            Try
                ' The server returns 0 when the row exists and 1 otherwise. For example, an
                ' existing line reads back as False, and grava takes the update branch.
                sqlComm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensMontagem_Arvore WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero " &
                                      "AND strCodArtigo = @Artigo AND strCodComposto = @Composto AND strOperacao = @Operacao) " &
                                      "THEN CAST(0 AS BIT) " &
                                      "ELSE CAST(1 AS BIT) END"
                sqlComm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                sqlComm.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                sqlComm.Parameters.Add("@Composto", SqlDbType.VarChar).Value = _Composto
                sqlComm.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Operacao

                res = CType(sqlComm.ExecuteScalar(), Boolean)
            Catch ex As Exception
                Throw
            Finally
                sqlConn.Close()
                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return res

        End Function

        ''' <summary>
        ''' Validation failure returns False without touching the database. isNew then chooses
        ''' insert or update. An independent line creates, refreshes or keeps its independent order.
        ''' A line that is no longer independent first deletes any independent order it had.
        ''' Packaging is saved only after a successful row save, and getdata runs on both success
        ''' and failure.
        ''' </summary>
        Public Function grava(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False
            ' afected_rows is reset so the count read after the save belongs to this call only.
            afected_rows = 0

            'Verificações
            If Not validate_save() Then Return res

            ' isNew throws instead of returning Nothing, so resNew always holds a value here.
            Dim resNew As Boolean? = isNew(conn, trans)
            If resNew Then
                'Grava linha
                res = insert(conn, trans)
                If res Then
                    If _Independente Then
                        ' The row must be inserted first, because TratarNovoIndependente finishes
                        ' with an update of that row.
                        res = TratarNovoIndependente(conn, trans)
                    End If
                End If
            Else 'update
                If Not _Independente Then 'não é Independente
                    'o pai deste documento continua nao sendo independente
                    If Not String.IsNullOrWhiteSpace(_HashIndependente) Then
                        'Eliminar documento independente
                        Dim iom As New Class_SolretorOrdemMontagem
                        iom.Hash = HashIndependente

                        iom = iom.GetDados(conn, trans)
                        ' If the independent order cannot be deleted, the method returns before
                        ' update, so the row keeps its old hash and the old order stays linked.
                        If Not iom.elimina(conn, trans) Then
                            Me.message = iom.message
                            Return res
                        End If
                        ' The hash is cleared before update, so the stored row no longer points at
                        ' the deleted order.
                        _HashIndependente = ""
                    End If

                    res = update(conn, trans)
                Else 'é Independente

                    'so altera se o documento independente ainda nao estiver planeado
                    If Not Class_SolretorOrdemMontagem.IsPlaneada(_HashIndependente, False, conn, trans) Then
                        'sendo Independente, grava as alterações a este documento 
                        res = update(conn, trans)

                        'se existe doc independente, atualiza-o
                        If Not String.IsNullOrWhiteSpace(_HashIndependente) Then
                            ' The line row is already updated at this point. A failed refresh only
                            ' turns the result to False and does not undo that update.
                            If Not AtualizarDocumentoIndependente(conn, trans) Then res = False

                        Else
                            'cria o primeiro documento independente para esta linha do PAI
                            If Not TratarNovoIndependente(conn, trans) Then res = False
                        End If
                    Else
                        ' A planned independent order is left untouched and nothing is written for
                        ' this line, yet the result is True, so packaging is still saved.
                        res = True
                    End If
                End If
            End If

            'Tratar Embalamento
            If res Then
                ' Packaging rows are written only after the line row itself was saved.
                If _Embalamentos.Rows.Count > 0 Then
                    'Gravar embalamentos
                    res = TratarEmbalamentos(conn, trans)
                End If

                If afected_rows > 0 Then

                End If

            End If

            ' The line is reloaded from the database even when the save failed.
            getdata(conn, trans)
            Return res
        End Function

        ''' <summary>
        ''' Turns each row of _Embalamentos into a packaging record tied to this line's order key
        ''' and article, and saves it. The loop stops at the first failure, showing a message box,
        ''' and packaging records saved before it stay saved. CodEmb, Capacidade, Etiquetas,
        ''' Logistico and Eliminado must be non-null; TipoEmb and Observacoes may be null and become
        ''' empty strings.
        ''' </summary>
        Private Function TratarEmbalamentos(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            For Each row As DataRow In _Embalamentos.Rows
                Dim embalamento As New Class_SolretorOrdemMontagem.Linha.Embalamento
                ' The packaging record is tied to the parent order's hash, not to an independent
                ' order.
                embalamento.HashOM = _HashCab    'strHashOM
                embalamento.TipoDoc = _TipoDoc
                embalamento.Ano = _Ano
                embalamento.Numero = _Numero

                ' A missing or invalid column shows a message box and returns False, and the
                ' record is not saved.
                Try
                    embalamento.CodArtigo = _Artigo
                    embalamento.CodEmb = CType(row("CodEmb"), String)
                    embalamento.TipoEmb = CType(If(IsDBNull(row("TipoEmb")), "", row("TipoEmb")), String)
                    embalamento.Capacidade = CType(row("Capacidade"), Decimal)
                    embalamento.Etiquetas = CType(row("Etiquetas"), Boolean)
                    embalamento.Logistico = CType(row("Logistico"), Boolean)
                    embalamento.Eliminado = CType(row("Eliminado"), Boolean)
                    embalamento.Observacoes = CType(If(IsDBNull(row("Observacoes")), "", row("Observacoes")), String)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "CYBEZO")
                    Return False
                End Try

                If Not embalamento.grava(conn, trans) Then
                    MsgBox(embalamento.message, MsgBoxStyle.Critical, "CYBEZO")
                    Return False
                End If
            Next

            Return True
        End Function


        ''' <summary>
        ''' Checks the key fields before a save. A number below 1 fails without setting message, so
        ''' the caller sees the previous message. The operation field, part of the row key, is not
        ''' checked.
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

            If _Numero < 1 Then
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Artigo) Then
                message = "Artigo não válido."
                Return False
            End If

            If String.IsNullOrWhiteSpace(_Composto) Then
                message = "Artigo Composto não válido."
                Return False
            End If

            Return True
        End Function

        ''' <summary>
        ''' eliminar is the target deletion state. The check rejects a line whose independent order
        ''' is already planned, reloads the line, and rejects it when the stored state already
        ''' equals the target. For example, eliminar True with a stored bitEliminado of 1 fails with
        ''' "Linha anulada.".
        ''' </summary>
        Private Function validate_delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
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

            If _Numero < 1 Then
                Return False
            End If

            If Not String.IsNullOrWhiteSpace(_HashIndependente) AndAlso Class_SolretorOrdemMontagem.IsPlaneada(_HashIndependente, False, conn, trans) Then
                message = "A operação é realizada numa Ordem de Montagem independente que já se encontra planeada."
                Return False
            End If

            ' Reloading here makes _Anulado reflect the stored row rather than an in-memory copy.
            ' This also overwrites any unsaved field changes before the delete runs.
            getdata(conn, trans)
            If _Anulado = eliminar Then
                message = "Linha anulada."
                Return False
            End If


            Return True
        End Function

        ''' <summary>
        ''' Always soft-deletes, calling delete with eliminar True. The row stays in the table,
        ''' flagged with date and user.
        ''' </summary>
        Public Function elimina(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False
            afected_rows = 0
            Me.message = String.Empty

            Dim eliminar As Boolean = True
            'Verificações
            If Not validate_delete(eliminar, conn, trans) Then Return res

            'linha já está anulada
            If _Anulado Then
                Me.message = "Linha anulada."
                Return res
            End If

            ' afected_rows is set by delete. It is 0 when the row was already in the target state
            ' or did not match the key.
            res = delete(eliminar, conn, trans)

            If res Then

                If afected_rows > 0 Then

                End If
            End If

            Return res
        End Function

        Private Function delete(eliminar As Boolean, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
            Dim res As Boolean = False

            Dim sqlConn As New SqlConnection(Class_SolretorGlobais.conexao)
            Dim sqlComm As New SqlCommand
            sqlConn.Open()

            sqlComm.Connection = If(conn, sqlConn)
            If (trans IsNot Nothing) Then sqlComm.Transaction = trans

            Try
                sqlComm.CommandText = "UPDATE Mov_OrdensMontagem_Arvore SET " &
                                      "bitEliminado = @Eliminado, " &
                                      "dtmDataEliminado = " & If(eliminar, "GETDATE()", "NULL") & ", " &
                                      "strUserEliminado = @UserEliminado " &
                                      "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero " &
                                      "AND strCodArtigo = @Artigo AND strCodComposto = @Composto AND strOperacao = @Operacao " &
                                      "AND NOT bitEliminado = @Eliminado"

                sqlComm.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = eliminar
                ' The user name is written only when deleting. Restoring stores DBNull.
                sqlComm.Parameters.Add("@UserEliminado", SqlDbType.VarChar).Value = If(eliminar = False, DBNull.Value, Class_SolretorGlobais.GlobalUtilizador)
                sqlComm.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                sqlComm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                sqlComm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                sqlComm.Parameters.Add("@Numero", SqlDbType.VarChar).Value = _Numero
                sqlComm.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                sqlComm.Parameters.Add("@Composto", SqlDbType.VarChar).Value = _Composto
                sqlComm.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Operacao

                ' The row count is kept in afected_rows for the caller, because res alone does not
                ' say whether a row changed.
                afected_rows = sqlComm.ExecuteNonQuery()
                message = "Linha anulada com sucesso"
                res = True

            Catch ex As Exception
                res = False
                ' A database error is turned into False plus a message and is not rethrown, unlike
                ' GetLinhas and isNew.
                message = "Erro ao anular linha." & vbCrLf & "ERROR: " & ex.Message
            Finally
                sqlConn.Close()
                sqlComm = Nothing
                sqlConn = Nothing
            End Try

            Return res
        End Function

#End Region

    End Class

End Class

' Reads, inserts and updates the rows of an assembly order's tree (table
' Mov_OrdensMontagem_Arvore) through the nested Linha class, plus shared helpers that summarise a
' whole order found by its hash. Each row is found by a seven-part key: company, document type,
' year, number, article, composite and operation. The private insert, update and getdata methods
' each build their own parameterised command on an optional caller connection and transaction, and
' report failure through the message property instead of throwing. SetDocumentoGerado rereads a
' row by that key, changes only the generated document, and saves it through grava. The nested
' Embalamento class holds one packaging record of an order line and validates its fields before
' grava saves it.
Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements PELVETOR.ISolretorDocumento

    ''' <summary>
    ''' CLASS PARA AS LINHAS DE UMA ORDEM DE FABRICO/MONTAGEM
    ''' Contém toda as operações que podem ser realizadas em qualquer uma das linhas.
    ''' </summary>
    Partial Public Class Linha
#Region "Propriedades"
        'PRIVATE PROPERTIES
#End Region
#Region "Métodos Privados"
        ''' <summary>
        ''' Adds this line as a new tree row and returns True when the command ran without an
        ''' exception; on failure it returns False and puts the reason in message.
        ''' </summary>
        Private Function insert(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
            Dim i As Boolean = True

            'Update to new Hash
            _HashCab = getHash(_CodEmp, _TipoDoc, _Ano, _Numero, Nothing, Nothing)

            ' dtmDataQtds is stamped by the server with GETDATE(), _PrecoUnitario goes to
            ' fltCustoOperacao and _DocGerado goes to strNrDocIndependente; no deletion or
            ' change-audit columns are written here.
            Dim sql As String = "INSERT INTO Mov_OrdensMontagem_Arvore (strCodEmp, strTipoDoc, strAno, intNumero, strCodArtigo, strCodComposto, strOperacao, intIdArtigo, intIdComposto, strHashCab, strNomeComposto, bitIndependente, fltQtdNecessaria, fltQtdStock, fltQtdFalta, fltQtdProduzir, dtmDataQtds, fltPessoas, intTempoSetup, fltQtdMinRent, fltCustoOperacao, fltTempoPeca, bitExterno, strObsInternas, strObsExternas, bitSelecionada, strHashIndependente, strNrDocIndependente, fltFator) " _
                                & "VALUES (@CodigoEmp, @TipoDoc, @Ano, @Numero, @Artigo, @Composto, @Operacao, @IdArtigo, @IdComposto, @HashCab, @NomeComposto, @Independente, @QtdNecessaria, @QtdStock, @QtdFalta, @QtdProduzir, GETDATE(), @Pessoas, @TempoSetup, @QtdMinRentavel, @CustoOperacao, @TempoPeca, @Externo, @ObsInternas, @ObsExternas, @Selecionada, @HashIndependente, @OmIndependente, @Fator)"

            Dim cmd As New SqlClient.SqlCommand
            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)

            ' A local connection is opened on every call, even when the caller passes one, and is
            ' closed in Finally.
            cn.Open()

            ' With a caller connection the command runs on it, so it can join the caller's work;
            ' otherwise it runs on the local connection.
            If conn IsNot Nothing Then
                cmd.Connection = conn
            Else
                cmd.Connection = cn
            End If

            ' A transaction passed in must belong to the connection the command uses, otherwise
            ' ADO.NET rejects the command when it runs.
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = sql
                cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@Composto", SqlDbType.VarChar).Value = _Composto
                cmd.Parameters.Add("@IdArtigo", SqlDbType.Int).Value = _IdArtigo
                cmd.Parameters.Add("@IdComposto", SqlDbType.Int).Value = _IdComposto
                cmd.Parameters.Add("@NomeComposto", SqlDbType.VarChar).Value = _NomeComposto
                cmd.Parameters.Add("@Independente", SqlDbType.Bit).Value = _Independente
                cmd.Parameters.Add("@Fator", SqlDbType.Decimal).Value = _Fator
                cmd.Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                cmd.Parameters.Add("@QtdStock", SqlDbType.Decimal).Value = _QtdStock
                cmd.Parameters.Add("@QtdFalta", SqlDbType.Decimal).Value = _QtdFalta
                cmd.Parameters.Add("@QtdProduzir", SqlDbType.Decimal).Value = _QtdProduzir
                cmd.Parameters.Add("@Selecionada", SqlDbType.Bit).Value = _Selecionada
                cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Operacao
                cmd.Parameters.Add("@HashCab", SqlDbType.VarChar).Value = _HashCab
                cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = _Pessoas
                cmd.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = _TempoSetup
                cmd.Parameters.Add("@QtdMinRentavel", SqlDbType.Decimal).Value = _QtdMinRentavel
                cmd.Parameters.Add("@CustoOperacao", SqlDbType.Decimal).Value = _PrecoUnitario
                cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = _TempoPeca
                cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = _Externo
                ' Notes and independent-document fields that are null, empty or only whitespace
                ' are stored as an empty string rather than NULL.
                cmd.Parameters.Add("@ObsInternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsInternas), "", _ObsInternas)
                cmd.Parameters.Add("@ObsExternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsExternas), "", _ObsExternas)
                cmd.Parameters.Add("@HashIndependente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_HashIndependente), "", _HashIndependente)
                cmd.Parameters.Add("@OmIndependente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_DocGerado), "", _DocGerado)

                ' afected_rows keeps the count from the server; success here depends only on no
                ' exception being raised.
                afected_rows = cmd.ExecuteNonQuery()
                i = True
            Catch ex As Exception
                message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message
                If TypeOf (ex) Is SqlClient.SqlException Then
                    ' SQL Server error 2627 is a primary key or unique constraint violation, so a
                    ' row with the same key already exists and the message is replaced with a
                    ' duplicate-key text.
                    If (TryCast(ex, SqlClient.SqlException).Number = 2627) Then
                        message = "Erro ao gravar linha. Chave duplicada." & "ERROR: " & ex.Message
                    End If
                End If
                i = False
            Finally
                ' Only the local connection is closed; a caller's connection and transaction stay
                ' open for the caller to commit or roll back.
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return i
        End Function

        ''' <summary>
        ''' Writes the line's editable fields back to the row that matches its seven-part key; the
        ''' key columns themselves are never changed by this statement.
        ''' </summary>
        Private Function update(Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing) As Boolean
            Dim i As Boolean = True

            ' bitEliminado always takes _Anulado, and only when _Anulado is True are the deleting
            ' user and date also set; a later update with _Anulado False clears the flag but
            ' leaves those two columns as they were.
            Dim sql As String = "UPDATE Mov_OrdensMontagem_Arvore SET bitIndependente = @Independente, strHashIndependente = @HashIndependente, strNrDocIndependente = @DocGerado, fltFator = @Fator, fltQtdNecessaria = @QtdNecessaria, fltQtdStock = @QtdStock, fltQtdFalta = @QtdFalta, fltQtdProduzir = @QtdProduzir, dtmDataQtds = @DataQtds, bitSelecionada = @Selecionada, fltPessoas = @Pessoas, intTempoSetup = @TempoSetup, fltQtdMinRent = @QtdMinRentavel, fltCustoOperacao = @PrecoUnitario, fltTempoPeca = @TempoPeca, bitExterno = @Externo, strObsInternas = @ObsInternas, strObsExternas = @ObsExternas, dtmDataAlteracao = GETDATE(), strUserAlteracao = @Alteracao_User, bitEliminado = @Eliminado " _
                                & If(_Anulado, ", strUserEliminado = @Alteracao_User, dtmDataEliminado = GETDATE() ", "") _
                                & "WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodArtigo = @CodArtigo AND strCodComposto = @CodComposto AND strOperacao = @Operacao"

            Dim cmd As New SqlClient.SqlCommand
            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)

            cn.Open()

            If conn IsNot Nothing Then
                cmd.Connection = conn
            Else
                cmd.Connection = cn
            End If

            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If

            Try
                cmd.CommandText = sql


                cmd.Parameters.Add("@Independente", SqlDbType.Bit).Value = _Independente
                ' Unlike the insert, the independent hash is passed as it stands, without turning
                ' blank values into an empty string.
                cmd.Parameters.Add("@HashIndependente", SqlDbType.VarChar).Value = _HashIndependente
                cmd.Parameters.Add("@DocGerado", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_DocGerado), "", _DocGerado)
                cmd.Parameters.Add("@Fator", SqlDbType.Decimal).Value = _Fator
                cmd.Parameters.Add("@QtdNecessaria", SqlDbType.Decimal).Value = _QtdNecessaria
                cmd.Parameters.Add("@QtdStock", SqlDbType.Decimal).Value = _QtdStock
                cmd.Parameters.Add("@QtdFalta", SqlDbType.Decimal).Value = _QtdFalta
                cmd.Parameters.Add("@QtdProduzir", SqlDbType.Decimal).Value = _QtdProduzir
                ' dtmDataQtds receives the date held on the line, so the quantities date changes
                ' only when _DataQtds has been changed, while the insert always stamps the server
                ' time.
                cmd.Parameters.Add("@DataQtds", SqlDbType.DateTime).Value = _DataQtds
                cmd.Parameters.Add("@Selecionada", SqlDbType.Decimal).Value = _Selecionada
                cmd.Parameters.Add("@Pessoas", SqlDbType.Decimal).Value = _Pessoas
                cmd.Parameters.Add("@TempoSetup", SqlDbType.Int).Value = _TempoSetup
                cmd.Parameters.Add("@QtdMinRentavel", SqlDbType.Decimal).Value = _QtdMinRentavel
                cmd.Parameters.Add("@PrecoUnitario", SqlDbType.Decimal).Value = _PrecoUnitario
                cmd.Parameters.Add("@TempoPeca", SqlDbType.Decimal).Value = _TempoPeca
                cmd.Parameters.Add("@Externo", SqlDbType.Bit).Value = _Externo
                ' The modifying user comes from Class_SolretorGlobais.GlobalUtilizador, not from the
                ' line. The same value is used as the deleting user.
                cmd.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
                cmd.Parameters.Add("@Eliminado", SqlDbType.Bit).Value = _Anulado
                cmd.Parameters.Add("@ObsInternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsInternas), "", _ObsInternas)
                cmd.Parameters.Add("@ObsExternas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(_ObsExternas), "", _ObsExternas)

                ' These last seven parameters only select the row in the WHERE clause.
                cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@CodArtigo", SqlDbType.VarChar).Value = _Artigo
                cmd.Parameters.Add("@CodComposto", SqlDbType.VarChar).Value = _Composto
                cmd.Parameters.Add("@Operacao", SqlDbType.VarChar).Value = _Operacao

                ' A key that matches no row still returns True; afected_rows is then 0 and is the
                ' only sign of it.
                afected_rows = cmd.ExecuteNonQuery()
                i = True
            Catch ex As Exception
                ' The reason goes into message for the caller; unlike the insert, no special text
                ' is used for any SQL error number.
                i = False
                message = "Erro ao gravar linha." & vbNewLine & "ERROR: " & ex.Message

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try

            Return i
        End Function

        ''' <summary>
        ''' Loads every column of the row that matches the line's seven-part key into the fields,
        ''' replacing what they held; failures are reported only through message.
        ''' </summary>
        Private Sub getdata(Optional conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing)

            Dim sql As String = "SELECT intId, strCodEmp, strTipoDoc, strAno, intNumero, strCodArtigo, strCodComposto, strOperacao, intIdArtigo, intIdComposto, strHashCab, strNomeComposto, bitIndependente, fltQtdNecessaria, fltQtdStock, fltQtdFalta, fltQtdProduzir, dtmDataQtds, fltPessoas, intTempoSetup, fltQtdMinRent, fltCustoOperacao, fltTempoPeca, CONVERT(BIT, bitExterno) AS [bitExterno], strObsInternas, strObsExternas, bitSelecionada, strHashIndependente, strNrDocIndependente, fltFator, updateStamp " _
                                & " FROM Mov_OrdensMontagem_Arvore" _
                                & " WHERE strCodEmp = @CodEmp" _
                                & " AND strTipoDoc = @TipoDoc" _
                                & " AND strAno = @Ano" _
                                & " AND intNumero = @Numero" _
                                & " AND strCodArtigo = @Artigo" _
                                & " AND strCodComposto = @Composto" _
                                & " AND strOperacao = @Operacao"
            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlClient.SqlCommand
            cn.Open()
            If conn IsNot Nothing Then
                cmd.Connection = conn
            Else
                cmd.Connection = cn
            End If
            If trans IsNot Nothing Then
                cmd.Transaction = trans
            End If
            Try
                cmd.CommandText = sql
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = _CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo
                cmd.Parameters.Add("@Composto", SqlDbType.NVarChar).Value = _Composto
                cmd.Parameters.Add("@Operacao", SqlDbType.NVarChar).Value = _Operacao

                ' The key is expected to match one row; only the first row read is used.
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    If Not reader.Read() Then
                        ' A missing row raises an exception that the Catch below turns into
                        ' message, which is how callers such as SetDocumentoGerado see that
                        ' nothing was loaded.
                        Throw New InvalidOperationException("Linha não encontrada.")
                    End If

                    ' Columns copied without a DBNull check must be non-null; a NULL fails the
                    ' conversion, the Catch sets message, and the fields already copied keep their
                    ' new values.
                    _Id = reader.Item("intId")
                    _CodEmp = reader.Item("strCodEmp")
                    _TipoDoc = reader.Item("strTipoDoc")
                    _Ano = reader.Item("strAno")
                    _Numero = reader.Item("intNumero")
                    _Artigo = reader.Item("strCodArtigo")
                    _Composto = reader.Item("strCodComposto")
                    _IdArtigo = reader.Item("intIdArtigo")
                    _IdComposto = reader.Item("intIdComposto")
                    _NomeComposto = reader.Item("strNomeComposto")
                    _Independente = reader.Item("bitIndependente")
                    _Fator = reader.Item("fltFator")
                    _QtdNecessaria = reader.Item("fltQtdNecessaria")
                    _QtdStock = reader.Item("fltQtdStock")
                    _QtdFalta = reader.Item("fltQtdFalta")
                    _QtdProduzir = reader.Item("fltQtdProduzir")
                    ' A NULL quantities date leaves _DataQtds as Nothing instead of failing the
                    ' conversion.
                    _DataQtds = If(IsDBNull(reader.Item("dtmDataQtds")), Nothing, CType(reader.Item("dtmDataQtds"), Global.System.Nullable(Of Date)))
                    _Selecionada = reader.Item("bitSelecionada")
                    _Operacao = reader.Item("strOperacao")
                    _HashCab = reader.Item("strHashCab")
                    _Pessoas = reader.Item("fltPessoas")
                    _TempoSetup = reader.Item("intTempoSetup")
                    _QtdMinRentavel = reader.Item("fltQtdMinRent")
                    _PrecoUnitario = reader.Item("fltCustoOperacao")
                    _TempoPeca = reader.Item("fltTempoPeca")
                    _Externo = reader.Item("bitExterno")
                    ' Packaging records are loaded by a separate call keyed only by article, type,
                    ' year and number, outside any connection or transaction the caller passed.
                    _Embalamentos = Class_SolretorOrdemMontagem.Linha.Embalamento.GetView(_Artigo, _TipoDoc, _Ano, _Numero)

                    ' NULL notes and independent-document values become empty strings, the same
                    ' form the insert writes for blank values.
                    _ObsInternas = If(IsDBNull(reader.Item("strObsInternas")), "", reader.Item("strObsInternas"))
                    _ObsExternas = If(IsDBNull(reader.Item("strObsExternas")), "", reader.Item("strObsExternas"))
                    _HashIndependente = If(IsDBNull(reader.Item("strHashIndependente")), "", reader.Item("strHashIndependente"))
                    _DocGerado = If(IsDBNull(reader.Item("strNrDocIndependente")), "", reader.Item("strNrDocIndependente"))

                    ' updateStamp is read as a byte array and kept in _TimeStamp.
                    _TimeStamp = CType(reader.Item("updateStamp"), Byte())
                    reader.Close()
                End Using
            Catch ex As Exception
                ' message is only set on failure and is never cleared here, so a message from
                ' earlier on this object is still there after a successful read.
                message = "Erro ao ler linha." & vbNewLine & "ERROR: " & ex.Message
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End Sub
#End Region
#Region "Métodos Públicos"
        ''' <summary>
        ''' Returns the order's total quantity per hour of its duration, for the order whose hash is
        ''' given.
        ''' </summary>
        Public Shared Function getCadenciaLinhaMaisDemorada(hash_ordem As String) As Decimal
            Dim cadencia As Decimal

            Dim mDoc As New Class_SolretorOrdemMontagem
            mDoc.Hash = hash_ordem
            ' GetDados returns the loaded order, which replaces the empty object used to pass the
            ' hash.
            mDoc = mDoc.GetDados(Nothing, Nothing)

            Dim mTempoTotal As New Decimal

            ' The returned duration is taken as minutes below, and mTempoTotal is read as
            ' getDuracao leaves it.
            Dim tempo_doc As Integer = mDoc.getDuracao(mTempoTotal, False)

            ' For example, 90 minutes is 1.5 hours, so a total of 300 gives a cadence of 300 / 1.5
            ' = 200.
            Dim time_span As TimeSpan = TimeSpan.FromMinutes(tempo_doc)

            ' A duration of 0 minutes gives a cadence of 0, as for a fabrication order whose cycle
            ' time is 0.
            Dim tempo_real As Double = If(tempo_doc = 0, 0, mTempoTotal / time_span.TotalHours)

            ' The Double result is converted to Decimal; a value outside the Decimal range would
            ' raise OverflowException here.
            cadencia = New Decimal(tempo_real)

            Return cadencia
        End Function

        ''' <summary>
        ''' Returns the highest rejection percentage among the production rows of the order with the
        ''' given hash, or 0.
        ''' </summary>
        Public Shared Function getMaisRejeitada(hash_ordem As String) As Decimal
            Dim perc_rej As Decimal = 0

            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim cm As New SqlClient.SqlCommand

            Try
                cn.Open()
                cm.Connection = cn
                ' Each row's rate is breaks / (breaks + produced) * 100, for example 5 breaks and
                ' 95 produced give 5; NULLIF turns a zero sum into NULL so there is no division by
                ' zero, and the inner COALESCE makes that row count as 0.
                cm.CommandText = "SELECT TOP 1 COALESCE(MAX(COALESCE((QtdQuebras/NULLIF(QtdQuebras+QtdProduzida, 0))*100, 0)), 0) AS fltRejeicao " _
                               & "FROM USR_SOLRETOR3_VIEW_OrdensFabrico_Producao " _
                               & "WHERE strHashCab = @Hash"

                ' The hash is compared as NVarChar with strHashCab in the production view.
                cm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash_ordem

                ' When the order has no rows, MAX returns NULL and the outer COALESCE turns it
                ' into 0. Any other error leaves perc_rej at 0 and also returns
                ' 0.
                perc_rej = cm.ExecuteScalar()
            Catch ex As Exception
            Finally
                ' The connection is closed whether or not the query failed, and the Catch above
                ' swallows the error.
                cn.Close()
                cm = Nothing
                cn = Nothing
            End Try

            Return perc_rej
        End Function

        ''' <summary>
        ''' Records the document generated from this line in the stored row, returning False with
        ''' the reason in message when the row can't be read or saved.
        ''' </summary>
        Public Function SetDocumentoGerado(Documento As String) As Boolean
            'getDados
            Dim mLinha As New Class_SolretorOrdemMontagem.Linha
            ' A new line is filled with only the seven key fields of this one, so the stored row
            ' is the starting point.
            With mLinha
                .CodEmp = _CodEmp
                .TipoDoc = _TipoDoc
                .Ano = _Ano
                .Numero = _Numero
                .Artigo = _Artigo
                .Composto = _Composto
                .Operacao = _Operacao
            End With

            ' Reloading from the database means edits held on this instance that were never saved
            ' are not written by this method.
            mLinha.getdata(Nothing, Nothing)
            ' getdata signals failure only through message, and the new object starts with none,
            ' so any text here means the read failed.
            If Not String.IsNullOrEmpty(mLinha.message) Then
                message = mLinha.message
                Return False
            End If
            With mLinha
                ' Only the generated document changes before the save; this instance's own
                ' _DocGerado is left as it was.
                .DocGerado = Documento
                'grava
                If Not .grava(Nothing, Nothing) Then
                    message = .message
                    Return False
                End If
            End With

            Return True
        End Function
#End Region

        Partial Public Class Embalamento
#Region "Propriedades"
            ''' <summary>
            ''' Packaging record fields; the strings start empty and the numbers at zero, so an
            ''' unfilled record fails validate_save.
            ''' </summary>
            Private _Id As Integer = 0
            Private _HashOM As String = String.Empty
            Private _Ano As String = String.Empty
            Private _TipoDoc As String = String.Empty
            Private _Numero As Integer = 0
            Private _CodArtigo As String = String.Empty
            Private _CodEmb As String = String.Empty
            Private _Capacidade As Decimal = 0
            Private _Observacoes As String = String.Empty
            Private _Etiquetas As Boolean = False
            Private _Logistico As Boolean = False
            Private _TipoEmb As String = String.Empty
            ''' <summary>
            ''' The registration date is a plain Date, while the change and deletion dates are
            ''' nullable because they stay empty until those events happen.
            ''' </summary>
            Private _DataRegisto As Date
            Private _UserRegisto As String = String.Empty
            Private _DataAlteracao As Date? = Nothing
            Private _UserAlteracao As String = String.Empty
            Private _Eliminado As Boolean = False
            Private _DataEliminado As Date? = Nothing
            Private _UserEliminado As String = String.Empty

            Public Property Id As Integer
                Get
                    Return _Id
                End Get
                Set(value As Integer)
                    _Id = value
                End Set
            End Property

            Public Property HashOM As String
                Get
                    Return _HashOM
                End Get
                Set(value As String)
                    _HashOM = value
                End Set
            End Property

            Public Property Ano As String
                Get
                    Return _Ano
                End Get
                Set(value As String)
                    _Ano = value
                End Set
            End Property

            Public Property TipoDoc As String
                Get
                    Return _TipoDoc
                End Get
                Set(value As String)
                    _TipoDoc = value
                End Set
            End Property

            Public Property Numero As Integer
                Get
                    Return _Numero
                End Get
                Set(value As Integer)
                    _Numero = value
                End Set
            End Property

            Public Property CodArtigo As String
                Get
                    Return _CodArtigo
                End Get
                Set(value As String)
                    _CodArtigo = value
                End Set
            End Property

            Public Property CodEmb As String
                Get
                    Return _CodEmb
                End Get
                Set(value As String)
                    _CodEmb = value
                End Set
            End Property

            Public Property TipoEmb As String
                Get
                    Return _TipoEmb
                End Get
                Set(value As String)
                    _TipoEmb = value
                End Set
            End Property

            Public Property Capacidade As Decimal
                Get
                    Return _Capacidade
                End Get
                Set(value As Decimal)
                    _Capacidade = value
                End Set
            End Property

            Public Property Observacoes As String
                Get
                    Return _Observacoes
                End Get
                Set(value As String)
                    _Observacoes = value
                End Set
            End Property

            Public Property Etiquetas As Boolean
                Get
                    Return _Etiquetas
                End Get
                Set(value As Boolean)
                    _Etiquetas = value
                End Set
            End Property

            Public Property Logistico As Boolean
                Get
                    Return _Logistico
                End Get
                Set(value As Boolean)
                    _Logistico = value
                End Set
            End Property

            Public Property DataRegisto As Date
                Get
                    Return _DataRegisto
                End Get
                Set(value As Date)
                    _DataRegisto = value
                End Set
            End Property

            Public Property UserRegisto As String
                Get
                    Return _UserRegisto
                End Get
                Set(value As String)
                    _UserRegisto = value
                End Set
            End Property

            Public Property DataAlteracao As Date?
                Get
                    Return _DataAlteracao
                End Get
                Set(value As Date?)
                    _DataAlteracao = value
                End Set
            End Property

            Public Property UserAlteracao As String
                Get
                    Return _UserAlteracao
                End Get
                Set(value As String)
                    _UserAlteracao = value
                End Set
            End Property

            Public Property Eliminado As Boolean
                Get
                    Return _Eliminado
                End Get
                Set(value As Boolean)
                    _Eliminado = value
                End Set
            End Property

            Public Property DataEliminado As Date?
                Get
                    Return _DataEliminado
                End Get
                Set(value As Date?)
                    _DataEliminado = value
                End Set
            End Property

            Public Property UserEliminado As String
                Get
                    Return _UserEliminado
                End Get
                Set(value As String)
                    _UserEliminado = value
                End Set
            End Property

            ''' <summary>
            ''' grava clears both of these before each save, so they describe only the last save.
            ''' </summary>
            Public Property message As String = String.Empty
            Public Property afected_rows As Integer = 0


#End Region
#Region "Métodos Privados"
            ''' <summary>
            ''' Verifica se um artigo tem embalamento definido para uma determinada linha na O.M.
            ''' </summary>
            ''' <param name="artigo">Codigo do artigo a verificar</param>
            ''' <param name="tipo_doc">Tipo de documento</param>
            ''' <param name="ano">Ano da ordem</param>
            ''' <param name="numero">Numero de documento</param>
            ''' <returns>Boolean</returns>
            Public Shared Function hasEmbalamento(artigo As String, tipo_doc As String, ano As String, numero As Integer) As Boolean
                ' The artigo argument is matched against the view's operation column, as noted
                ' below, and the result comes from one query.
                Dim has_embalamento As Boolean = False

                Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
                Dim cm As New SqlClient.SqlCommand

                Try
                    cn.Open()
                    cm.Connection = cn
                    ' The artigo argument is compared with strCodOperacao in the view. Any error
                    ' is passed on to the caller.
                    cm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM USR_SOLRETOR3_VIEW_OrdensMontagem_Embalamentos WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero AND strCodOperacao = @Artigo) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

                    cm.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = artigo
                    cm.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipo_doc
                    cm.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
                    cm.Parameters.Add("@Numero", SqlDbType.Int).Value = numero

                    ' EXISTS inside CASE always yields exactly one bit value, so the scalar is
                    ' never NULL and converts directly to Boolean.
                    has_embalamento = cm.ExecuteScalar()
                Catch ex As Exception
                    Throw
                Finally
                    cn.Close()
                    cm = Nothing
                    cn = Nothing
                End Try

                Return has_embalamento
            End Function

            ''' <summary>
            ''' Checks the fields a save needs in a fixed order and stops at the first failure,
            ''' putting that check's text in message.
            ''' </summary>
            Private Function validate_save() As Boolean
                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = Mensagens.msg_invalid_tipo_doc

                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = Mensagens.msg_invalid_ano
                    Return False
                End If

                ' The document number must be positive; zero, the default, counts as missing.
                If _Numero <= 0 Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_CodArtigo) Then
                    message = Mensagens.msg_invalid_cod
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_CodEmb) Then
                    message = Mensagens.msg_invalid_cod_emb
                    Return False
                End If

                ' A capacity of zero, the default, or below is rejected.
                If _Capacidade <= 0 Then
                    message = Mensagens.msg_invalid_capacidade

                    Return False
                End If

                Return True
            End Function

            ''' <summary>
            ''' Validates, then inserts or updates this packaging record, returning False with
            ''' message set when validation fails.
            ''' </summary>
            Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
                Dim i As Boolean = False

                ' Both results are reset first, so values from an earlier save can't be mistaken
                ' for this one.
                afected_rows = 0
                message = String.Empty

                If Not validate_save() Then
                    Return False
                End If

                ' isNew decides between insert and update with the same connection and
                ' transaction; a new record already marked deleted is not inserted, and grava then
                ' returns False with an empty message.
                Select Case isNew(conn, trans)
                    Case True
                        If Not _Eliminado Then
                            i = insert(conn, trans)
                        End If
                    Case False
                        i = update(conn, trans)
                End Select

                ' getData runs after either branch, also when the write failed or was skipped,
                ' using the caller's connection and transaction.
                getData(conn, trans)

                Return i
            End Function

            ''' <summary>
            ''' Uses the same key checks as validate_save without the capacity check, and also
            ''' rejects a record already marked deleted.
            ''' </summary>
            Private Function validate_delete() As Boolean
                If String.IsNullOrWhiteSpace(_TipoDoc) Then
                    message = Mensagens.msg_invalid_tipo_doc
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_Ano) Then
                    message = Mensagens.msg_invalid_ano
                    Return False
                End If

                If _Numero <= 0 Then
                    message = Mensagens.msg_invalid_nr
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_CodArtigo) Then
                    message = Mensagens.msg_invalid_cod
                    Return False
                End If

                If String.IsNullOrWhiteSpace(_CodEmb) Then
                    message = Mensagens.msg_invalid_cod_emb
                    Return False
                End If

                ' A record already marked deleted can't be deleted again; that case gets its own
                ' message.
                If _Eliminado Then
                    message = Mensagens.msg_deleted
                    Return False
                End If

                Return True
            End Function
#End Region
        End Class

    End Class

End Class

' Persists assembly orders (the Mov_OrdensMontagem_Cab header row) and looks up their numbering
' and neighbours. Rows are addressed in two ways: by company, document type, year and number in
' insert, update, delete, getdata and GetNumeroNovo, and by the GUID Hash in
' SetPlaneamentoSimplificado and in the interruptions that getdata loads. Callers normally obtain
' a number from GetNumeroNovo, fill the properties and call insert; they later reload with getdata
' or change the row with update and delete. Methods that take conn and trans run their command on
' the caller's connection and transaction when given, and failures surface as False plus message,
' or as default return values.
Imports PELVETOR.Class_SolretorOrdem


Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

#Region "Interface Functions"

    ''' <summary>
    ''' Writes a new header row from the current properties and returns True on success; on failure
    ''' it returns False and replaces message, so callers must read message rather than expect an
    ''' exception.
    ''' </summary>
    Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.insert
        Dim res As Boolean = True

        ' A new GUID string is generated on every call, so a failed insert still leaves the object
        ' with a Hash that no row has; getdata later uses Hash to find the order's interruptions.
        Hash = Guid.NewGuid().ToString

        ' A connection to Class_SolretorGlobais.conexao is opened on every call, even when conn is
        ' supplied; in that case the command runs on conn and the private connection is only
        ' opened and closed in Finally.
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            'INSERT DOCUMENTO NA TABELA
            myCommand.CommandText = "INSERT INTO Mov_OrdensMontagem_Cab (strCodEmp, strTipoDoc, strAno, dtmData, intNumero, strNumero, strNumExterno, strHash, bitPulmao, bitGeradoAutomaticamente, strHashDocOriginal, strCodCliente, strCodArtigo, fltQtdProduzir, strObs, strNotas, bitCativo, bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, intDuracaoTicks, dtmDataRegisto, strUserRegisto, fltOperadores, bitPlaneamentoSimplificado) VALUES (@CodigoEmp, @TipoDoc, @Ano, @Data, @Numero_Int, @Numero_Str, @NumeroExt, @Hash, @Pulmao, @GeradoAutomaticamente, @HashDocOriginal, @Cliente, @Artigo, @Qtd, @Obs, @Notas, @Cativo, @TrabalhaFds, @TrabalhaFerias, @TrabalhaPontes, @TrabalhaFeriados, @DuracaoTicks, GETDATE(), @UserRegisto, @Operadores, @PlaneamentoSimplificado)"

            myCommand.Parameters.Add("@Numero_Str", SqlDbType.VarChar).Value = Me.Numero_Str
            myCommand.Parameters.Add("@NumeroExt", SqlDbType.VarChar).Value = Me.NumeroExterno
            myCommand.Parameters.Add("@Hash", SqlDbType.VarChar).Value = Me.Hash
            myCommand.Parameters.Add("@Pulmao", SqlDbType.Bit).Value = Me.Pulmao
            myCommand.Parameters.Add("@GeradoAutomaticamente", SqlDbType.Bit).Value = Me.GeradoAutomaticamente
            myCommand.Parameters.Add("@HashDocOriginal", SqlDbType.VarChar).Value = Me.HashDocOriginal
            ' A blank or whitespace Cliente, Obs or Notas is stored as an empty string rather than
            ' NULL, whereas update stores a blank Cliente as NULL.
            myCommand.Parameters.Add("@Cliente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Cliente), "", Me.Cliente)
            myCommand.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Me.Artigo
            myCommand.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Me.Qtd
            myCommand.Parameters.Add("@Obs", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Obs), "", Me.Obs)
            myCommand.Parameters.Add("@Notas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Notas), "", Me.Notas)
            myCommand.Parameters.Add("@Cativo", SqlDbType.Bit).Value = Me.Cativo
            myCommand.Parameters.Add("@TrabalhaFds", SqlDbType.Bit).Value = Me.TrabalhaFds
            myCommand.Parameters.Add("@TrabalhaFerias", SqlDbType.Bit).Value = Me.TrabalhaFerias
            myCommand.Parameters.Add("@TrabalhaPontes", SqlDbType.Bit).Value = Me.TrabalhaPontes
            myCommand.Parameters.Add("@TrabalhaFeriados", SqlDbType.Bit).Value = Me.TrabalhaFeriados
            ' Duracao is stored as raw ticks, so a duration of 2 hours is written as
            ' 72,000,000,000 (2 × 3600 × 10,000,000).
            myCommand.Parameters.Add("@DuracaoTicks", SqlDbType.BigInt).Value = Me.Duracao.Ticks
            myCommand.Parameters.Add("@Operadores", SqlDbType.Decimal).Value = Me.Operadores
            myCommand.Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            myCommand.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            myCommand.Parameters.Add("@Data", SqlDbType.DateTime).Value = Me.Data
            myCommand.Parameters.Add("@Numero_Int", SqlDbType.Int).Value = Me.Numero_Int
            myCommand.Parameters.Add("@PlaneamentoSimplificado", SqlDbType.Bit).Value = Me.PlaneamentoSimplificado

            ' afected_rows is left from the last command that ran, so callers can read it after
            ' any of these methods.
            afected_rows = myCommand.ExecuteNonQuery

            res = True

        Catch ex As Exception

            message = "Erro ao gravar documento." & vbNewLine & "ERROR: " & ex.Message

            If TypeOf ex Is SqlClient.SqlException Then
                ' SQL Server error 2627 is a unique or primary key violation, typically a number
                ' already taken for this company, type and year; the generic message is then
                ' replaced with one that names the duplicate key.
                If (TryCast(ex, SqlClient.SqlException)).Number = 2627 Then  'Chave Duplicada
                    message = "Erro ao gravar documento. Chave duplicada." & "ERROR: " & ex.Message
                End If
            End If

            res = False
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Rewrites the editable columns of the row matched by company, type, year and number; the
    ''' number, date, hash and registration fields are never changed here. It returns True even when
    ''' no row matched, and only afected_rows shows that.
    ''' </summary>
    Private Function update(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.update
        Dim res As Boolean = True

        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            'UPDATE DOCUMENTO NA TABELA
            myCommand.CommandText = "UPDATE Mov_OrdensMontagem_Cab SET strNumExterno = @NumeroExt, bitPulmao = @Pulmao, strCodCliente = @Cliente, strCodArtigo = @Artigo, fltQtdProduzir = @Qtd, strObs = @Observacoes, strNotas = @Notas, bitCativo = @Cativo, bitTrabalhaFds = @TrabalhaFds, bitTrabalhaFerias = @TrabalhaFerias, bitTrabalhaPontes = @TrabalhaPontes, bitTrabalhaFeriados = @TrabalhaFeriados, intDuracaoTicks = @DuracaoTicks, fltOperadores = @Operadores, dtmDataLimite = @DataLimite, bitPlaneamentoSimplificado = @PlaneamentoSimplificado, dtmDataAlteracao = GETDATE(), strUserAlteracao = @Alteracao_User WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

            myCommand.Parameters.Add("@NumeroExt", SqlDbType.VarChar).Value = Me.NumeroExterno
            myCommand.Parameters.Add("@Pulmao", SqlDbType.Bit).Value = Me.Pulmao
            ' Unlike insert, a blank Cliente becomes NULL here, and Obs and Notas are sent as they
            ' are, with no blank-to-empty conversion.
            myCommand.Parameters.Add("@Cliente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Cliente), DBNull.Value, Me.Cliente)
            myCommand.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Me.Artigo
            myCommand.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Me.Qtd
            myCommand.Parameters.Add("@Observacoes", SqlDbType.VarChar).Value = Me.Obs
            myCommand.Parameters.Add("@Notas", SqlDbType.VarChar).Value = Me.Notas
            myCommand.Parameters.Add("@Cativo", SqlDbType.Bit).Value = Me.Cativo
            myCommand.Parameters.Add("@TrabalhaFds", SqlDbType.Bit).Value = Me.TrabalhaFds
            myCommand.Parameters.Add("@TrabalhaFerias", SqlDbType.Bit).Value = Me.TrabalhaFerias
            myCommand.Parameters.Add("@TrabalhaPontes", SqlDbType.Bit).Value = Me.TrabalhaPontes
            myCommand.Parameters.Add("@TrabalhaFeriados", SqlDbType.Bit).Value = Me.TrabalhaFeriados
            ' An unset DataLimite is written as NULL, clearing any earlier limit date.
            myCommand.Parameters.Add("@DataLimite", SqlDbType.Date).Value = If(Not Me.DataLimite.HasValue, DBNull.Value, Me.DataLimite)
            ' The stored ticks come from DuracaoComInterrupcoes rather than Duracao; getdata
            ' subtracts every loaded interruption from the stored value, so saving and reloading
            ' with the same interruptions gives back the net Duracao.
            myCommand.Parameters.Add("@DuracaoTicks", SqlDbType.BigInt).Value = Me.DuracaoComInterrupcoes().Ticks
            myCommand.Parameters.Add("@Operadores", SqlDbType.Decimal).Value = Me.Operadores
            myCommand.Parameters.Add("@Alteracao_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            myCommand.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            myCommand.Parameters.Add("@Numero", SqlDbType.Int).Value = Me.Numero_Int
            myCommand.Parameters.Add("@PlaneamentoSimplificado", SqlDbType.Bit).Value = Me.PlaneamentoSimplificado

            afected_rows = myCommand.ExecuteNonQuery

            res = True

        Catch ex As Exception
            res = False

            message = "Erro ao gravar documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Cancels or restores an order by setting bitAnulado to eliminar, so the row is kept and only
    ''' flagged. True sets the flag and False clears it, and either way the cancellation date and
    ''' user are overwritten.
    ''' </summary>
    Private Function delete(eliminar As Boolean, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.delete
        Dim res As Boolean = False
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            'DELETE DOCUMENTO NA TABELA
            myCommand.CommandText = "UPDATE Mov_OrdensMontagem_Cab SET bitAnulado = @Anulado, dtmDataAnulacao = GETDATE(), strUserAnulacao = @Anulado_User WHERE (strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) AND NOT (bitAnulado = @Anulado)"

            myCommand.Parameters.Add("@Anulado", SqlDbType.Bit).Value = eliminar
            myCommand.Parameters.Add("@Anulado_User", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador
            myCommand.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            myCommand.Parameters.Add("@Numero", SqlDbType.Int).Value = Me.Numero_Int

            afected_rows = myCommand.ExecuteNonQuery
            ' The success text is set whenever the command runs without error, including the case
            ' where afected_rows is 0.
            message = "Documento anulado com sucesso"
            res = True

        Catch ex As Exception
            res = False

            message = "Erro ao anular documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Loads the order identified by company, type, year and number into this object, with its
    ''' lines and interruptions. An error is reported through message.
    ''' </summary>
    Private Sub getdata(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) Implements ISolretorDocumento.getdata
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            'IMPORTA DADOS PARA PROPRIEDADES
            myCommand.CommandText = "SELECT intId, strCodEmp, strTipoDoc, strAno, dtmData, intNumero, strNumero, strMaquina, strNumExterno, strHash, bitPulmao, bitGeradoAutomaticamente, strHashDocOriginal, strCodCliente, strCodArtigo, fltQtdProduzir, strObs, strNotas, bitCativo, dtmDataLimite, fltOperadores, dtmDataInicio, dtmDataFim, intDuracaoTicks, bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, bitAnulado, dtmDataAnulacao, strUserAnulacao, updateStamp, bitPlaneamentoSimplificado FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"

            myCommand.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            myCommand.Parameters.Add("@Numero", SqlDbType.Int).Value = Me.Numero_Int

            Using myReader As SqlClient.SqlDataReader = myCommand.ExecuteReader()
                ' If no row matches, Read returns False and the first field access throws. The
                ' outer Catch then adds it to message, leaving every property as it was.
                myReader.Read()

                Me.Id = CType(myReader("intId"), Int32)
                Me.CodEmp = CType(myReader("strCodEmp"), String)
                Me.TipoDoc = CType(myReader("strTipoDoc"), String)
                ' strAno is read into an Integer, although the other methods bind Ano as VarChar;
                ' SQL Server converts between the two when comparing.
                Me.Ano = CType(myReader("strAno"), Integer)
                Me.Data = CType(myReader("dtmData"), Date)
                Me.Numero_Int = CType(myReader("intNumero"), Integer)
                Me.Numero_Str = CType(myReader("strNumero"), String)
                ' Nullable text columns are mapped to an empty string, so these properties never
                ' come back as Nothing after a successful load.
                Me.Maquina = CType(If(IsDBNull(myReader("strMaquina")), "", myReader("strMaquina")), String)
                Me.NumeroExterno = CType(If(IsDBNull(myReader("strNumExterno")), "", myReader("strNumExterno")), String)
                Me.Hash = CType(myReader("strHash"), String)
                Me.Pulmao = CType(myReader("bitPulmao"), Boolean)
                Me.GeradoAutomaticamente = CType(myReader("bitGeradoAutomaticamente"), Boolean)
                Me.HashDocOriginal = CType(If(IsDBNull(myReader("strHashDocOriginal")), "", myReader("strHashDocOriginal")), String)
                Me.Cliente = CType(If(IsDBNull(myReader("strCodCliente")), "", myReader("strCodCliente")), String)
                Me.Artigo = CType(myReader("strCodArtigo"), String)
                Me.Qtd = CType(myReader("fltQtdProduzir"), Decimal)
                Me.Obs = CType(If(IsDBNull(myReader("strObs")), "", myReader("strObs")), String)
                Me.Notas = CType(If(IsDBNull(myReader("strNotas")), "", myReader("strNotas")), String)
                Me.Cativo = CType(myReader("bitCativo"), Boolean)
                ' A NULL limit date becomes an empty Date?, which update then writes back as NULL.
                Me.DataLimite = CType(If(IsDBNull(myReader("dtmDataLimite")), Nothing, myReader("dtmDataLimite")), Date?)
                Me.Operadores = CType(myReader("fltOperadores"), Decimal)

                ' Lines and interruptions are read through their own calls with Nothing for
                ' connection and transaction, so they do not see uncommitted changes made on the
                ' caller's trans.
                Me.Linhas = Linha.GetLinhas(Me.CodEmp, Me.TipoDoc, Me.Ano, Me.Numero_Int, True, Nothing, Nothing)
                ' Interruptions must be loaded before the duration block below, which subtracts
                ' each of them; the lookup is by Hash, which is therefore read before this line.
                Me.Interrupcoes = Interrupcao.GetLista(Me.Hash, Nothing, Nothing)

                Me.TrabalhaFds = CType(myReader("bitTrabalhaFds"), Boolean)
                Me.TrabalhaFerias = CType(myReader("bitTrabalhaFerias"), Boolean)
                Me.TrabalhaPontes = CType(myReader("bitTrabalhaPontes"), Boolean)
                Me.TrabalhaFeriados = CType(myReader("bitTrabalhaFeriados"), Boolean)


                ' Each optional group is wrapped in its own Try, so a NULL or failed cast skips
                ' only that group and keeps the property's previous value. Because both
                ' assignments share one Try, a NULL dtmDataInicio also leaves DataFim unset.
                Try
                    Me.DataInicio = CType(myReader("dtmDataInicio"), Date)
                    Me.DataFim = CType(myReader("dtmDataFim"), Date)
                Catch ex As Exception

                End Try

                Try
                    ' Net duration is the stored ticks minus every interruption: 10 hours stored
                    ' with interruptions of 1 hour and 30 minutes gives 8 hours 30 minutes. If
                    ' intDuracaoTicks is NULL, Duracao keeps its previous value and no
                    ' interruptions are subtracted.
                    Me.Duracao = TimeSpan.FromTicks(CType(myReader("intDuracaoTicks"), Int64))
                    For Each inter As Interrupcao In Me.Interrupcoes
                        Me.Duracao = Me.Duracao.Subtract(inter.Duracao)
                    Next
                Catch ex As Exception

                End Try

                Try
                    Me.DataRegisto = CType(myReader("dtmDataRegisto"), Date)
                    Me.UserRegisto = CType(myReader("strUserRegisto"), String)
                Catch ex As Exception

                End Try

                Try
                    ' These are assigned without CType, so the conversion of the reader value
                    ' depends on the property type.
                    Me.DataAlteracao = myReader("dtmDataAlteracao")
                    Me.UserAlteracao = CType(myReader("strUserAlteracao"), String)
                Catch ex As Exception

                End Try

                Me.Anulado = CType(myReader("bitAnulado"), Boolean)

                Try
                    Me.DataAnulado = myReader("dtmDataAnulacao")
                    Me.UserAnulado = CType(myReader("strUserAnulacao"), String)
                Catch ex As Exception

                End Try

                ' updateStamp is read as a byte array and kept in TimeStamp.
                Me.TimeStamp = CType(myReader("updateStamp"), Byte())
                Me.PlaneamentoSimplificado = CType(myReader("bitPlaneamentoSimplificado"), Boolean)


                myReader.Close()
            End Using
        Catch ex As Exception
            ' The error is appended to any text already in message rather than replacing it, so
            ' messages from earlier calls on the same object accumulate.
            message = If(String.IsNullOrEmpty(message), "", message & vbNewLine) & "Erro ao ler documento." & vbNewLine & "ERROR: " & ex.Message
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try
    End Sub

#End Region 'Interface Functions

#Region "Custom Functions"

    ''' <summary>
    ''' Reads the quantity to produce straight from the database for the row whose strNumero equals
    ''' Numero_Str, without filtering on company or type. No row gives 0, because converting Nothing
    ''' to Decimal yields 0, and any error, such as a NULL value, is swallowed and also returns 0.
    ''' </summary>
    Public Function GetQtdProduzir() As Decimal
        Dim res As Decimal = 0
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand

        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            myCommand.CommandText = "SELECT fltQtdProduzir FROM Mov_OrdensMontagem_Cab WHERE strNumero = @Numero"
            myCommand.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Me.Numero_Str

            res = CType(myCommand.ExecuteScalar, Decimal)
        Catch ex As Exception

        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function


    ''' <summary>
    ''' Changes only bitPlaneamentoSimplificado on the row whose strHash matches Hash; the object's
    ''' own PlaneamentoSimplificado property is not updated, and errors are swallowed with no return
    ''' value, so afected_rows is the only sign of the outcome.
    ''' </summary>
    Public Sub SetPlaneamentoSimplificado(IsPlaneamentoSimplificado As Boolean, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing)

        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            myCommand.CommandText = "UPDATE Mov_OrdensMontagem_Cab SET bitPlaneamentoSimplificado = @PlaneamentoSimplificado WHERE strHash = @Hash"

            myCommand.Parameters.Add("@PlaneamentoSimplificado", SqlDbType.Bit).Value = IsPlaneamentoSimplificado
            myCommand.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Me.Hash

            afected_rows = myCommand.ExecuteNonQuery

        Catch ex As Exception

        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Shared lookup of an order's Hash from its intId. An unknown ID returns Nothing, because
    ''' ExecuteScalar returns Nothing, while a database error leaves the initial String.Empty.
    ''' </summary>
    Public Overloads Shared Function getHash(ID As Integer) As String
        Dim res As String = String.Empty
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand

        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            myCommand.CommandText = "SELECT strHash FROM Mov_OrdensMontagem_Cab WHERE intId = @ID"
            myCommand.Parameters.Add("@ID", SqlDbType.Int).Value = ID

            res = CType(myCommand.ExecuteScalar, String)
        Catch ex As Exception

        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Proposes the next number for the current company, type and year: the highest existing
    ''' intNumero plus one, so with 41 as the highest it returns 42. It only reads, so two callers
    ''' that run it before either inserts get the same number, and the duplicate-key branch in
    ''' insert then reports the collision.
    ''' </summary>
    Public Function GetNumeroNovo(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Integer Implements ISolretorDocumento.GetNumeroNovo
        Dim res As Integer = 0

        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand
        myConnection.Open()
        myCommand.Connection = If(conn Is Nothing, myConnection, conn)
        If Not trans Is Nothing Then myCommand.Transaction = trans
        Try
            'VERIFICA ULTIMO NUMERO DO DOCUMENTO
            myCommand.CommandText = "SELECT TOP 1 intNumero FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano ORDER BY intNumero DESC"

            myCommand.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano

            Try
                ' With no rows ExecuteScalar returns Nothing, which converts to 0 and becomes 1. A
                ' NULL value throws InvalidCastException, which is caught and also yields 1.
                res = CType(myCommand.ExecuteScalar, Integer)
                res += 1
            Catch ex As InvalidCastException
                res = 1
            End Try


        Catch ex As Exception

        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Returns True when any order of the same company and type has a parsed number lower than the
    ''' current one, in any year; any SQL error, including a strNumero that cannot be parsed, gives
    ''' False.
    ''' </summary>
    Public Function HasPreviousDoc() As Boolean Implements ISolretorDocumento.HasPreviousDoc
        Dim res As Boolean = False
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand

        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            ' The number is parsed out of strNumero by skipping the type code plus one separator
            ' character: for type AB and strNumero AB-123, SUBSTRING starts at position 4 and
            ' yields 123. The length argument overshoots, which SUBSTRING tolerates by stopping at
            ' the end of the string.
            myCommand.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) < @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"

            myCommand.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            myCommand.Parameters.Add("@Ano", SqlDbType.Int).Value = Me.Ano
            ' The comparison value comes from getStrNumero(Ano, Numero_Int), bound as Int, so it
            ' must be convertible to an integer or the call fails and returns False.
            myCommand.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Me.Ano, Me.Numero_Int)

            res = CType(myCommand.ExecuteScalar(), Boolean)
        Catch ex As Exception
            res = False
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function
    ''' <summary>
    ''' Returns the Hash of the earliest order for this company and type, ordered by strAno and then
    ''' intNumero. ExecuteScalar takes only the first row's first column. No matching row and any
    ''' error both return Nothing.
    ''' </summary>
    Public Function GetFirstDoc() As String Implements ISolretorDocumento.GetFirstDoc
        Dim res As String = String.Empty
        Dim myConnection As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim myCommand As New SqlClient.SqlCommand

        Try
            myConnection.Open()
            myCommand.Connection = myConnection

            ' strAno is sorted as text, which matches numeric order only while every year has the
            ' same number of digits.
            myCommand.CommandText = "SELECT strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno ASC, intNumero ASC"

            myCommand.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            myCommand.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc

            res = CType(myCommand.ExecuteScalar(), String)
        Catch ex As Exception
            res = Nothing
        Finally
            myConnection.Close()
            myCommand = Nothing
            myConnection = Nothing
        End Try

        Return res
    End Function

#End Region 'Custom Functions

End Class

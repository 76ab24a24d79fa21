' Manufacturing-order header that loads, saves and cancels its row in Mov_OrdensFabrico_Cab and
' the child rows tied to it, building on the shared order fields of Class_SolretorOrdem. grava
' drives a save: validate_save checks the stored updateStamp and the required fields, isNew picks
' insert or update, and then the state, formula lines, lines and consumption rows are written in
' that order. Every step receives the same optional connection and transaction, so a caller can
' run a whole save in one transaction. elimina runs validate_delete, which refuses planned orders
' and orders whose cancel flag already matches the request, before calling the base delete. Errors
' caught inside the Try blocks come back as False, with the reason in message; after a validated
' save or delete, getdata reloads the object.
Partial Public Class Class_SolretorOrdemFabrico
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

    ' Properties
    Private _DocMontagem As String = String.Empty
    ''' <summary>
    ''' Fabrication-specific header values. insert writes each one to its own column, for example
    ''' Cavidades to intCavidades, TempoCiclo to fltTempoCiclo and Cativo to bitCativo.
    ''' </summary>
    Private _Molde As String = String.Empty
    Private _Cavidades As Integer = 0
    Private _PesoMoldacao As Decimal = 0
    Private _Inspecoes As Integer = 0
    Private _MaoRobot As String = String.Empty
    Private _Ciclos As Integer = 0
    Private _TempoCiclo As Decimal = 0
    Private _TipoCiclo As String = String.Empty
    Private _Cativo As Boolean = False

    Public Property DocMontagem As String
        Get
            Return _DocMontagem
        End Get
        Set(value As String)
            _DocMontagem = value
        End Set
    End Property
    Public Property Molde As String
        Get
            Return _Molde
        End Get
        Set(value As String)
            _Molde = value
        End Set
    End Property
    Public Property Cavidades As Integer
        Get
            Return _Cavidades
        End Get
        Set(value As Integer)
            _Cavidades = value
        End Set
    End Property
    Public Property PesoMoldacao As Decimal
        Get
            Return _PesoMoldacao
        End Get
        Set(value As Decimal)
            _PesoMoldacao = value
        End Set
    End Property
    Public Property Inspecoes As Integer
        Get
            Return _Inspecoes
        End Get
        Set(value As Integer)
            _Inspecoes = value
        End Set
    End Property
    Public Property MaoRobot As String
        Get
            Return _MaoRobot
        End Get
        Set(value As String)
            _MaoRobot = value
        End Set
    End Property
    Public Property Ciclos As Integer
        Get
            Return _Ciclos
        End Get
        Set(value As Integer)
            _Ciclos = value
        End Set
    End Property
    Public Property TempoCiclo As Decimal
        Get
            Return _TempoCiclo
        End Get
        Set(value As Decimal)
            _TempoCiclo = value
        End Set
    End Property
    Public Property TipoCiclo As String
        Get
            Return _TipoCiclo
        End Get
        Set(value As String)
            _TipoCiclo = value
        End Set
    End Property
    Public Property Cativo As Boolean
        Get
            Return _Cativo
        End Get
        Set(value As Boolean)
            _Cativo = value
        End Set
    End Property


    ' LINHAS
    Private _Linhas As New List(Of Linha) : Public Property Linhas As List(Of Linha)
        Get
            Return _Linhas
        End Get
        Set(value As List(Of Linha))
            _Linhas = value
        End Set
    End Property

    ''' <summary>
    ''' Formula lines are bound to the header by the four-part key (company, type, year, number).
    ''' The plain Linhas list is bound by the header hash instead, as TrataLinhasFormula and
    ''' TrataLinhas show.
    ''' </summary>
    Private _LinhasFormula As New List(Of Formula.Linha) : Public Property LinhasFormula As List(Of Formula.Linha)
        Get
            Return _LinhasFormula
        End Get
        Set(value As List(Of Formula.Linha))
            _LinhasFormula = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the user-facing reason for the last failed validation or database step. Callers read
    ''' it after grava or elimina returns False.
    ''' </summary>
    Public Property message As String = String.Empty
    ''' <summary>
    ''' grava and elimina reset this to 0 first. After that it holds the count from whichever
    ''' statement last set it, which is insert, then the consumption batch in TrataLinhasConsumo.
    ''' </summary>
    Public Property afected_rows As Integer = 0

    ' Functions

    ' GET

    Public Function GetDados() As PELVETOR.Class_SolretorOrdemFabrico
        ' Returns a new instance rather than refreshing Me. Only the hash or the four key fields
        ' are carried over, and getdata fills in the rest.
        Dim solretorOrdemFabrico_Aux As New Class_SolretorOrdemFabrico
        solretorOrdemFabrico_Aux.Hash = Me.Hash
        ' With a hash, the key is looked up in the header table. Without one, the key fields
        ' already on Me are used directly.
        If Not String.IsNullOrWhiteSpace(solretorOrdemFabrico_Aux.Hash) Then
            Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlClient.SqlCommand
            Dim reader As SqlClient.SqlDataReader
            Try
                con.Open()
                cmd.Connection = con
                cmd.CommandText = "SELECT strCodEmp, strTipoDoc, strAno, intNumero, dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao FROM Mov_OrdensFabrico_Cab WHERE strHash = @Hash"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = solretorOrdemFabrico_Aux.Hash
                reader = cmd.ExecuteReader
                ' The result of Read is not checked. When no row matches, the first field access
                ' throws, the inner Catch swallows it, and the copy keeps only its hash before
                ' getdata runs.
                reader.Read()
                Try
                    solretorOrdemFabrico_Aux.CodEmp = reader("strCodEmp")
                    solretorOrdemFabrico_Aux.TipoDoc = reader("strTipoDoc")
                    solretorOrdemFabrico_Aux.Ano = reader("strAno")
                    solretorOrdemFabrico_Aux.Numero_Int = reader("intNumero")
                    solretorOrdemFabrico_Aux.DataRegisto = reader("dtmDataRegisto")
                    solretorOrdemFabrico_Aux.UserRegisto = reader("strUserRegisto")

                    ' The alteration fields sit in their own Try. A never-altered row, where
                    ' casting a NULL column fails, still keeps the registration fields read above.
                    Try
                        solretorOrdemFabrico_Aux.DataAlteracao = reader("dtmDataAlteracao")
                        solretorOrdemFabrico_Aux.UserAlteracao = reader("strUserAlteracao")
                    Catch ex As Exception

                    End Try
                Catch ex As Exception

                End Try
                reader.Close()
            Catch ex As Exception
            Finally
                con.Close()
                reader = Nothing
                cmd = Nothing
                con = Nothing
            End Try
        Else
            solretorOrdemFabrico_Aux.CodEmp = CodEmp
            solretorOrdemFabrico_Aux.TipoDoc = TipoDoc
            solretorOrdemFabrico_Aux.Ano = Ano
            solretorOrdemFabrico_Aux.Numero_Int = Numero_Int
        End If
        ' Runs in both branches, so the returned object is fully loaded whichever way its key was
        ' found.
        solretorOrdemFabrico_Aux.getdata()

        Return solretorOrdemFabrico_Aux
    End Function

    ''' <summary>
    ''' Reads the row-version bytes of the header identified by the four-part key.
    ''' validate_alteracoes_externas compares them with the stamp held in memory. result stays
    ''' Nothing when the query throws.
    ''' </summary>
    Public Shared Function GetTimeStamp(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Byte()
        Dim result As Byte() = Nothing
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        con.Open()
        ' The caller's connection wins when given, so the read joins its transaction. The locally
        ' created connection is still opened and closed regardless.
        cmd.Connection = If(conn, con)
        If Not trans Is Nothing Then
            cmd.Transaction = trans
        End If
        Try
            cmd.CommandText = "SELECT updateStamp FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero"
            cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Instance overload for the interface. It forwards this order's own key to the shared version.
    ''' </summary>
    Public Function GetTimeStamp(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Byte() Implements ISolretorDocumento.GetTimeStamp
        Return GetTimeStamp(Me.CodEmp, Me.TipoDoc, Me.Ano, Me.Numero_Int, conn, trans)
    End Function
    ''' <summary>
    ''' Wraps the instance method. A throwaway order carries only Numero_Str, which is the sole
    ''' filter of the query.
    ''' </summary>
    Public Shared Function GetDocMontagem(nr_ordem As String) As String
        Dim nova_ordem_de_fabrico As New Class_SolretorOrdemFabrico
        nova_ordem_de_fabrico.Numero_Str = nr_ordem
        Return nova_ordem_de_fabrico.GetDocMontagem
    End Function
    Public Function GetDocMontagem() As String
        Dim result As String = String.Empty
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        Try
            con.Open()
            cmd.Connection = con
            ' Filters on strNumero alone, not on company, type or year. If two headers share that
            ' number text, ExecuteScalar returns the first row's value.
            cmd.CommandText = "SELECT strDocMontagem FROM Mov_OrdensFabrico_Cab WHERE strNumero = @Numero"
            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Me.Numero_Str
            ' ExecuteScalar yields Nothing when no header matches. If the query throws, result
            ' keeps its String.Empty start value.
            result = cmd.ExecuteScalar
        Catch ex As Exception
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try
        Return result
    End Function



    ' INSERT/UPDATE
    Private Function isNew(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.isNew
        ' Starts as True, but the Catch sets it to False. A failed existence check therefore sends
        ' grava down the update path, not the insert path.
        Dim result As Boolean = True
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        con.Open()
        cmd.Connection = If(conn, con)
        If Not trans Is Nothing Then
            cmd.Transaction = trans
        End If
        Try
            ' Yields bit 1 (new) when no header carries the four-part key, and bit 0 when one
            ' does.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensFabrico_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
            cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = Me.Numero_Int
            result = cmd.ExecuteScalar
        Catch ex As Exception
            result = False
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try
        Return result
    End Function

    ''' <summary>
    ''' An order counts as planned once its header has a dtmDataInicio. validate_delete uses this to
    ''' block cancelling planned orders. A failed query reports False, meaning not planned.
    ''' </summary>
    Public Shared Function IsPlaneada(hash As String, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = True
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand
        con.Open()
        cmd.Connection = If(conn, con)
        If Not trans Is Nothing Then
            cmd.Transaction = trans
        End If
        Try
            ' For example, a header with the given hash and a start date returns 1. A header with
            ' a NULL start date, or no matching header, returns 0.
            cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensFabrico_Cab WHERE strHash = @Hash AND dtmDataInicio IS NOT NULL) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Hash", SqlDbType.VarChar).Value = hash
            result = cmd.ExecuteScalar
        Catch ex As Exception
            result = False
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try

        Return result
    End Function

    Private Sub TrataEstado(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing)
        Dim estado As Nullable(Of Integer)
        estado = Nothing

        ' Passes a null state together with the order's hash and EstadoObs. grava calls this only
        ' after a successful insert or update, so on insert the freshly generated hash is already
        ' set.
        Call PELVETOR.Class_SolretorTiposDocumentos_Estados.AlterarEstado(PELVETOR.Class_SolretorTiposEntidade.Entidades.CLIENTE, Me.Hash, estado, Me.EstadoObs, True, False, conn, trans)
    End Sub
    ''' <summary>
    ''' Writes every formula line to the header's current key before saving it, so lines built
    ''' before the number was known are still attached correctly. The first failing line stops the
    ''' loop and copies its message up.
    ''' </summary>
    Private Function TrataLinhasFormula(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        For Each linha In Me._LinhasFormula
            linha.CodEmp = Me.CodEmp
            linha.TipoDoc = Me.TipoDoc
            linha.Ano = Me.Ano
            linha.Numero = Me.Numero_Int
            If Not linha.grava(conn, trans) Then
                Me.message = linha.message
                Return False
            End If
        Next
        Return True
    End Function
    Private Function TrataLinhas(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        For Each linha In Me._Linhas
            ' Each line gets the header hash, not the numeric key. This is why insert must assign
            ' Me.Hash before this step runs.
            linha.HashCab = Hash

            If Not linha.grava(conn, trans) Then
                Me.message = linha.message
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Replaces all consumption rows of this order in one batch: a DELETE of the old rows followed
    ''' by one INSERT per entry in LinhasConsumo. With an empty list, only the DELETE runs and the
    ''' order ends with no consumption rows.
    ''' </summary>
    Private Function TrataLinhasConsumo(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean
        Dim result As Boolean = True
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        con.Open()
        cmd.Connection = If(conn, con)
        If Not trans Is Nothing Then
            cmd.Transaction = trans
        End If

        Try
            ' The four key parameters are added once and shared by the DELETE and by every INSERT
            ' appended below.
            cmd.CommandText = "DELETE FROM Mov_OrdensFabrico_Consumos WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero_Int"
            cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            cmd.Parameters.Add("@Numero_Int", SqlDbType.Int).Value = Numero_Int

            ' Suffixes each entry's parameter names with its position so they stay distinct within
            ' the single command. For two entries, the batch uses @Artigo0, @Comp0 … and then
            ' @Artigo1, @Comp1 ….
            Dim indice As Integer = 0
            For Each linhas_consumos In LinhasConsumo
                cmd.CommandText += vbCrLf & "INSERT INTO Mov_OrdensFabrico_Consumos (strCodEmp, strTipoDoc, strAno, intNumero, strArtigo, strComponente, strTipoComponente, strDescricao, fltPercentagem, fltQtd, fltQtdTotal) VALUES (@CodEmp, @TipoDoc, @Ano, @Numero_Int, @Artigo" & indice & ", @Comp" & indice & ", @TipoComp" & indice & ", @Descricao" & indice & ", @Percentagem" & indice & ", @Qtd" & indice & ", @QtdTotal" & indice & ")"
                ' Null text fields are stored as empty strings, not NULL. The numeric fields are
                ' passed through as they are.
                cmd.Parameters.Add("@Artigo" & indice, SqlDbType.VarChar).Value = If(linhas_consumos.Artigo, String.Empty)
                cmd.Parameters.Add("@Comp" & indice, SqlDbType.VarChar).Value = If(linhas_consumos.Comp, String.Empty)
                cmd.Parameters.Add("@TipoComp" & indice, SqlDbType.VarChar).Value = If(linhas_consumos.TipoComp, String.Empty)
                cmd.Parameters.Add("@Descricao" & indice, SqlDbType.VarChar).Value = If(linhas_consumos.Descricao, String.Empty)
                cmd.Parameters.Add("@Percentagem" & indice, SqlDbType.Float).Value = linhas_consumos.Percentagem
                cmd.Parameters.Add("@Qtd" & indice, SqlDbType.Float).Value = linhas_consumos.Qtd
                cmd.Parameters.Add("@QtdTotal" & indice, SqlDbType.Float).Value = linhas_consumos.QtdTotal
                indice += 1
            Next

            ' One round trip runs the whole batch. If any statement fails, the Catch reports it,
            ' but statements that already ran are undone only if the caller's transaction is
            ' rolled back.
            Me.afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            Me.message = "Erro ao gravar documento." & vbCrLf & "ERROR: " & ex.Message

            If TypeOf (ex) Is SqlClient.SqlException Then
                ' SQL Server error 2627 is a unique or primary key violation. It gets the
                ' duplicate-key wording, and the generic message is replaced.
                If DirectCast(ex, SqlClient.SqlException).Number = 2627 Then
                    Me.message = "Erro ao gravar documento. Chave duplicada." & "ERROR: " & ex.Message
                End If
            End If

            result = False
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try

        Return result
    End Function
    ''' <summary>
    ''' Public entry point for saving. When validation fails, nothing is written and the object is
    ''' not reloaded. Otherwise getdata runs at the end even after a failed step, so Me reflects
    ''' what the database now holds.
    ''' </summary>
    Public Function grava(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.grava
        Dim result As Boolean = False
        Me.afected_rows = 0
        If Me.validate_save(conn, trans) Then
            ' isNew is checked against the database, not a flag on the object, so saving a loaded
            ' order twice updates it both times.
            If isNew(conn, trans) Then
                result = insert(conn, trans)
            Else
                result = update(conn, trans)
            End If

            If result Then
                ' The state call's outcome is not checked. Only the three line steps below can
                ' turn result to False.
                Call TrataEstado(conn, trans)
                ' Each step's result is kept in result, and a failing step stops the later ones;
                ' its message says which.
                result = TrataLinhasFormula(conn, trans)
                If result Then
                    result = TrataLinhas(conn, trans)
                    If result Then
                        result = TrataLinhasConsumo(conn, trans)
                    End If
                End If
                If Me.afected_rows > 0 Then
                Else
                End If
            End If

            ' Reloading here also refreshes TimeStamp. Without it, a second grava on the same
            ' object would fail the external-change check against its own earlier write.
            Call getdata(conn, trans)

            Return result
        Else
            Return result
        End If
    End Function

    ' DELETE
    Public Function elimina(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.elimina
        Dim result As Boolean = False
        Me.afected_rows = 0
        ' Cleared up front, because validate_delete can return False without setting a message,
        ' for example when the order is already cancelled.
        Me.message = String.Empty
        ' Always True here: elimina only ever asks for the cancelled state. validate_delete and
        ' delete both receive it, so they agree on the target state.
        Dim eliminar As Boolean = True
        If Me.validate_delete(eliminar, conn, trans) Then
            result = Me.delete(eliminar, conn, trans)
            If result Then
                If Me.afected_rows > 0 Then
                Else
                End If
            End If

            ' Reloads so Anulado and the other fields show the outcome of the delete.
            Call getdata(conn, trans)

            Return result
        Else
            Return result
        End If
    End Function

    ' VALIDATE
    Private Function validate_alteracoes_externas(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean

        ' Refuses the save when the stamp stored in the database differs from the one held since
        ' the last load. Someone else's save in between therefore blocks this one from overwriting
        ' it.
        If Not Class_SolretorGlobais.ArraysEqual(Me.TimeStamp, GetTimeStamp(conn, trans)) Then

            Return False
        End If
        Return True
    End Function

    Private Function validate_save(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_save
        If Not Me.validate_alteracoes_externas(conn, trans) Then
            Me.message = "O documento sofreu alterações externas."
            Return False
        End If
        ' Checks run in order, and only the first failure's message is kept.
        If String.IsNullOrWhiteSpace(Me.CodEmp) Then
            Me.message = "Erro ao gravar documento."
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me.TipoDoc) Then
            Me.message = "Tipo de documento não válido."
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me.Ano) Then
            Me.message = "Data de documento não válida."
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me.Cliente) And Me.Pulmao = False Then
            Me.message = "É necessário especificar um cliente para ordens de fabrico que não são para pulmão."
            Return False
        ElseIf Me.Numero_Int < 1 Then
            Return False
        ElseIf Not Me.Existe(Me.Numero_Str, conn, trans) AndAlso Me.DataLimite < Date.Now.Date Then
            Me.message = "Data limite inferior à data do documento."
            Return False
        End If
        Return True
    End Function
    Private Function validate_delete(eliminar As Boolean, Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.validate_delete
        If String.IsNullOrWhiteSpace(Me.CodEmp) Then
            Me.message = "Erro ao anular documento."
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me.TipoDoc) Then
            Me.message = "Tipo de documento não válido."
            Return False
        ElseIf String.IsNullOrWhiteSpace(Me.Ano) Then
            Me.message = "Data de documento não válida."
            Return False
        ElseIf Me.Numero_Int < 1 Then
            Return False
        End If

        ' The hash is looked up again from the key rather than taken from Me.Hash, so the planned
        ' check uses the stored header.
        Dim hash_ordem As String = Class_SolretorOrdem.getHash(CodEmp, TipoDoc, Ano, Numero_Int, conn, trans)

        If Class_SolretorOrdemFabrico.IsPlaneada(hash_ordem, conn, trans) Then
            Me.message = "Impossível anular documento pois a Ordem de Fabrico já se encontra planeada."
            Return False
        Else
            ' Reloads before comparing, so the check sees the stored Anulado value, not a stale
            ' one in memory.
            Call getdata(conn, trans)
            ' When the stored cancel flag already equals the requested one, there is nothing to do
            ' and the delete is refused without a message.
            If Me.Anulado = eliminar Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the full header in one INSERT. dtmDataRegisto comes from the server clock via
    ''' GETDATE(), and strUserRegisto comes from the global current user.
    ''' </summary>
    Private Function insert(Optional conn As SqlClient.SqlConnection = Nothing, Optional trans As SqlClient.SqlTransaction = Nothing) As Boolean Implements ISolretorDocumento.insert
        Dim result As Boolean = True
        Dim con As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand

        con.Open()
        ' As in the other writers, the caller's connection and transaction take precedence over
        ' the local connection.
        cmd.Connection = If(conn, con)
        If Not trans Is Nothing Then
            cmd.Transaction = trans
        End If

        Try
            cmd.CommandText = "INSERT INTO Mov_OrdensFabrico_Cab (strCodEmp, strTipoDoc, strAno, dtmData, intNumero, strNumero, strNumExterno, strHash, bitPulmao, strCodCliente, strDocMontagem, strCodArtigo, strCodMolde, strObs, strNotas, fltQtd, intCavidades, fltPesoMoldacao, intInspecoes, strMaoRobot, intCiclos, fltTempoCiclo, strTipoCiclo, fltOperadores, bitCativo, bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, dtmDataLimite, intDuracaoTicks, dtmDataRegisto, strUserRegisto) VALUES (@CodigoEmp, @TipoDoc, @Ano, @Data, @Numero_Int, @Numero_Str, @NumeroExt, @Hash, @Pulmao, @Cliente, @DocMontagem, @Artigo, @Molde, @Obs, @Notas, @Qtd, @Cavidades, @PesoMoldacao, @Inspecoes, @MaoRobot, @Ciclos, @TempoCiclo, @TipoCiclo, @Operadores, @Cativo, @TrabalhaFds, @TrabalhaFerias, @TrabalhaPontes, @TrabalhaFeriados, @DataLimite, @DuracaoTicks, GETDATE(), @UserRegisto)"

            ' Parameters are bound by name, so the order they are added in need not follow the
            ' column list.
            cmd.Parameters.Add("@Numero_Str", SqlDbType.VarChar).Value = Me.Numero_Str
            cmd.Parameters.Add("@NumeroExt", SqlDbType.VarChar).Value = Me.NumeroExterno
            ' Each insert gives the order a new GUID as strHash and keeps it in Me.Hash, which the
            ' state and the lines saved after it are tied to.
            Me.Hash = Guid.NewGuid.ToString
            cmd.Parameters.Add("@Hash", SqlDbType.VarChar).Value = Me.Hash
            cmd.Parameters.Add("@Pulmao", SqlDbType.Bit).Value = Me.Pulmao
            ' Blank optional text is stored as an empty string. DocMontagem is the exception: it
            ' is stored as NULL when blank.
            cmd.Parameters.Add("@Cliente", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Cliente), "", Me.Cliente)
            cmd.Parameters.Add("@DocMontagem", SqlDbType.VarChar).Value = If(Not String.IsNullOrWhiteSpace(Me.DocMontagem), Me.DocMontagem, DBNull.Value)
            cmd.Parameters.Add("@Artigo", SqlDbType.VarChar).Value = Me.Artigo
            cmd.Parameters.Add("@Molde", SqlDbType.VarChar).Value = Me.Molde
            cmd.Parameters.Add("@Obs", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Obs), "", Me.Obs)
            cmd.Parameters.Add("@Notas", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.Notas), "", Me.Notas)
            cmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Me.Qtd
            cmd.Parameters.Add("@Cavidades", SqlDbType.Int).Value = Me.Cavidades
            cmd.Parameters.Add("@PesoMoldacao", SqlDbType.Decimal).Value = Me.PesoMoldacao
            cmd.Parameters.Add("@Inspecoes", SqlDbType.Int).Value = Me.Inspecoes
            cmd.Parameters.Add("@MaoRobot", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.MaoRobot), "", Me.MaoRobot)
            cmd.Parameters.Add("@Ciclos", SqlDbType.Int).Value = Me.Ciclos
            cmd.Parameters.Add("@TempoCiclo", SqlDbType.Decimal).Value = Me.TempoCiclo
            cmd.Parameters.Add("@TipoCiclo", SqlDbType.VarChar).Value = If(String.IsNullOrWhiteSpace(Me.TipoCiclo), "", Me.TipoCiclo)
            cmd.Parameters.Add("@Operadores", SqlDbType.Decimal).Value = Me.Operadores
            cmd.Parameters.Add("@Cativo", SqlDbType.Bit).Value = Me.Cativo
            cmd.Parameters.Add("@TrabalhaFds", SqlDbType.Bit).Value = Me.TrabalhaFds
            cmd.Parameters.Add("@TrabalhaFerias", SqlDbType.Bit).Value = Me.TrabalhaFerias
            cmd.Parameters.Add("@TrabalhaPontes", SqlDbType.Bit).Value = Me.TrabalhaPontes
            cmd.Parameters.Add("@TrabalhaFeriados", SqlDbType.Bit).Value = Me.TrabalhaFeriados
            ' A missing deadline becomes NULL. A set one is sent as a date only, so any time part
            ' is dropped.
            cmd.Parameters.Add("@DataLimite", SqlDbType.Date).Value = If(Me.DataLimite.HasValue, Me.DataLimite.Value, DBNull.Value)
            ' Duration is stored as a tick count in a bigint. For example, one hour is
            ' 36,000,000,000 ticks.
            cmd.Parameters.Add("@DuracaoTicks", SqlDbType.BigInt).Value = Me.Duracao.Ticks
            cmd.Parameters.Add("@UserRegisto", SqlDbType.VarChar).Value = Class_SolretorGlobais.GlobalUtilizador

            cmd.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = Me.CodEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = Me.TipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Me.Ano
            cmd.Parameters.Add("@Data", SqlDbType.DateTime).Value = Me.Data
            cmd.Parameters.Add("@Numero_Int", SqlDbType.Int).Value = Me.Numero_Int

            ' On success this is normally 1. grava then continues with the child steps, which use
            ' the hash set above.
            Me.afected_rows = cmd.ExecuteNonQuery
            result = True
        Catch ex As Exception
            Me.message = "Erro ao gravar documento." & vbCrLf & "ERROR: " & ex.Message

            If TypeOf (ex) Is SqlClient.SqlException Then
                If DirectCast(ex, SqlClient.SqlException).Number = 2627 Then
                    Me.message = "Erro ao gravar documento. Chave duplicada." & "ERROR: " & ex.Message
                End If
            End If

            result = False
        Finally
            con.Close()
            cmd = Nothing
            con = Nothing
        End Try
        Return result
    End Function

End Class

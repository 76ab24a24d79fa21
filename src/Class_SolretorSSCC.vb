' Creates, splits, closes and queries SSCC records kept in Mov_SSCC_Cab, together with their line,
' state and dimension rows in Mov_SSCC_Lin, Mov_SSCC_Estados and Mov_SSCC_Dimensoes. A new SSCC is
' made in fixed steps: the header row is inserted and its identity read back. A code is then built
' from CodPaisEAN, CodRegCodipor, the zero-padded id and a computed check digit, and that code is
' written onto the row. Finally the initial state and a line row are recorded. DivideSSCC follows
' the same steps, but it copies an origin row and takes the moved quantity off that origin. Most
' methods accept an optional connection and transaction so that a chain of calls can share one
' transaction; otherwise they run on a local connection built from conexao. Errors mostly come
' back through a ByRef string that callers test for non-blank text, so that string must be empty
' on entry.
Imports System.Data.SqlClient
Imports System.Globalization
Public Class Class_SolretorSSCC

    ''' <summary>
    ''' Code of the SSCC that the instance methods act on; IniciarTerminarProducao, trataFecho and
    ''' InserirDimensao read it, and NovoSSCC sets it just before inserting dimensions.
    ''' </summary>
    Public Property [SSCC] As String = String.Empty

    ''' <summary>
    ''' Adds qtd to fltQtdReservada of the header with this code, treating a NULL reservation as 0,
    ''' so a reservation of 5 plus qtd 2.5 becomes 7.5; a negative qtd lowers it. A code matching no
    ''' row changes nothing and still returns True; only a thrown error, shown in a message box,
    ''' gives False.
    ''' </summary>
    Public Shared Function IncrementarQtdReservada(SSCC As String, qtd As Decimal, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = True

        Dim sqlConn As New SqlConnection(conexao)

        Dim sqlCmd As New SqlCommand

        ' The local connection is opened before the Try even when conn is supplied, so a failure
        ' to open it reaches the caller as an exception instead of a False result; the other
        ' helpers repeat this pattern.
        sqlConn.Open()

        ' Inserir dados
        sqlCmd.Connection = If(conn, sqlConn)
        ' Enlisting the command in the caller's transaction is required, because SqlClient refuses
        ' to run a command on a connection with a pending transaction unless the command carries
        ' that transaction.
        If trans IsNot Nothing Then
            sqlCmd.Transaction = trans
        End If

        Try


            sqlCmd.CommandText = "UPDATE Mov_SSCC_Cab SET fltQtdReservada = COALESCE(fltQtdReservada, 0) + @Qtd WHERE strIA_00_SSCC = @SSCC"
            sqlCmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = qtd
            sqlCmd.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            sqlCmd.ExecuteNonQuery()

        Catch ex As Exception

            MsgBox("ERROR: " & ex.Message, MsgBoxStyle.Critical)
            success = False
        Finally

            ' Only the local connection is closed; a connection supplied by the caller stays open
            ' for its remaining commands.
            sqlConn.Close()

            sqlCmd = Nothing
            sqlConn = Nothing

        End Try

        Return success

    End Function

    ''' <summary>
    ''' Computes a mod-10 check digit over a string of digits, returned through digito. Characters
    ''' are weighted by their position counted from the left, the weighted values are summed, and
    ''' the digit is whatever brings the sum up to the next multiple of 10.
    ''' </summary>
    Public Shared Sub CalcularCheckDigit(ByVal sscc As String, ByRef digito As Integer)

        Dim I As Integer, poss As Integer, soma As Integer                  'variavis de soma e posição
        ' Both arrays are indexed by character position starting at 1, so an input longer than 99
        ' characters raises an index error; a non-digit character makes CInt throw.
        Dim dcd(99) As Integer, lnc(99) As Integer                          'arrays para guardar os valores de STR
        Dim Str As Integer, strcd As Integer

        poss = 1
        Str = Len(sscc)

        'criação do STR baseado na soma dos STR individuais
        For I = 1 To Str
            ' strcd counts characters from the right so that Left(Right(sscc, strcd), 1) yields
            ' the character at position poss from the left; for "123" and poss 2, Right gives "23"
            ' and Left gives "2".
            strcd = Str + 1 - poss
            dcd(I) = CInt(Left(Right(sscc, strcd), 1))

            ' ciclo que compara a posição com o resto e soma todos os valores de STR
            If poss = 1 Then
                lnc(I) = dcd(I) * 3
            Else
                If poss Mod 2 = 0 Then
                    lnc(I) = dcd(I) * 1
                Else
                    lnc(I) = dcd(I) * 3
                End If
            End If

            soma = soma + lnc(I)
            poss = I + 1
        Next

        ' ciclo que verifica pela regra rcd que o STR seja 10
        If CInt(Right(soma, 1)) = 0 Then
            digito = 0
        Else
            digito = 10 - CInt(Right(soma, 1))
        End If
    End Sub

    ''' <summary>
    ''' Returns the warehouse code of the SSCC. With no matching row ExecuteScalar returns Nothing,
    ''' so the result is Nothing rather than String.Empty; any exception is swallowed and
    ''' String.Empty is returned.
    ''' </summary>
    Public Shared Function GetArmazem(SSCC As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As String

        Dim sqlconnection As New SqlConnection(conexao)
        Dim command As New SqlCommand
        Dim resultado As String = String.Empty

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "SELECT strCodArmazem FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = @SSCC"
            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            resultado = command.ExecuteScalar

        Catch ex As Exception
        Finally
            sqlconnection.Close()
            command = Nothing
            sqlconnection = Nothing
        End Try


        Return resultado

    End Function

    ''' <summary>
    ''' Returns the initial quantity of the SSCC; a missing row converts Nothing to 0 and any error
    ''' also yields 0, so the result alone does not separate a missing SSCC from a zero quantity.
    ''' </summary>
    Public Shared Function GetQtdInicial(SSCC As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Decimal

        Dim sqlconnection As New SqlConnection(conexao)
        Dim command As New SqlCommand
        Dim resultado As Decimal = 0

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "SELECT fltQuantidadeInicial FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = @SSCC"
            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            resultado = command.ExecuteScalar

        Catch ex As Exception
        Finally
            sqlconnection.Close()
            command = Nothing
            sqlconnection = Nothing
        End Try


        Return resultado

    End Function

    ''' <summary>
    ''' Decides whether IdEstado may be given to the SSCC, based on the state its current warehouse
    ''' requires. A blank code or a state of 0 or less is rejected before any lookup.
    ''' </summary>
    Private Shared Function IsAlteracaoEstadoValida(IdEstado As Integer, SSCC As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        If String.IsNullOrWhiteSpace(SSCC) OrElse IdEstado <= 0 Then Return False
        ' The lookup runs on the caller's connection and transaction, so a header whose code was
        ' written earlier in the same transaction is found.
        Dim CodArmazem As String = GetArmazem(SSCC, conn, trans)
        Dim EstadoNecessario As Integer? = Class_SolretorArmazem.GetEstadoNecessario(CodArmazem, conn, trans)
        ' A warehouse with no required state accepts any positive state; otherwise only an exact
        ' match passes, e.g. required 2 with IdEstado 3 gives False.
        If Not EstadoNecessario.HasValue Then Return True
        Return EstadoNecessario = IdEstado

    End Function

    ''' <summary>
    ''' Records a state change by appending a row to Mov_SSCC_Estados stamped with the server time;
    ''' earlier state rows are never updated. Erro is written only on rejection or failure, so
    ''' callers pass it empty and test it afterwards.
    ''' </summary>
    Public Shared Sub AtualizarEstado(ByVal SSCC As String, ByVal IdEstado As Integer, ByVal Utilizador As String, ByRef Erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)

        ' Validation runs before any connection of this method is opened, so a rejected state
        ' writes nothing.
        If Not IsAlteracaoEstadoValida(IdEstado, SSCC, conn, trans) Then
            Erro = "O estado a atribuír ao SSCC não é compatível com o estado necessário pelo armazém em que se encontra."
            Return
        End If

        Dim sqlconnection As New SqlConnection(conexao)

        Dim command As New SqlCommand

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "INSERT INTO Mov_SSCC_Estados (strSSCC, intEstado, dtmDataRegisto, strUserRegisto) VALUES(@SSCC, @Estado, GETDATE(), @User)"

            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            command.Parameters.Add("@Estado", SqlDbType.Int).Value = IdEstado
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Utilizador
            command.ExecuteNonQuery()

        Catch ex As Exception
            Erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
        Finally
            sqlconnection.Close()
            command = Nothing
            sqlconnection = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Inserts a header row from the given values and returns True, or sets erro and returns False
    ''' on any error. The row gets no SSCC code here.
    ''' </summary>
    Private Shared Function insert(CodArtigo As String, DescArtigo As String, Peca As String, Tamanho As String, DataMovimento As Date, GTIN As String, EAN As String, Lote As String, QtdRececionada As Decimal, QtdInicial As Decimal, QtdAtual As Decimal, Peso As Decimal, Modulo As String, Misto As Boolean, CodArmazem As String, Observacoes As String, Carro As String, DataRegisto As Date, IdCPU As String, MacAddress As String, Localizacao As String, Logistico As Boolean, Importado As Boolean, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim command As New SqlCommand

        sqlConnection1.Open()
        command.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            ' strIA_00_SSCC is absent from the column list because the code depends on the
            ' identity this insert creates; AtualizarSsccPorId writes it afterwards.
            command.CommandText = "INSERT INTO Mov_SSCC_Cab (strArtigoCodigo, strArtigoDescricao, StrPeça, StrTamanho, dtmDataMovimento, strIA_01_GTIN, strIA_02_EAN, strIA_10_Lote," _
            & " fltQuantidadeRecepcionada, fltQuantidadeInicial, fltQtdActual, fltPeso, strModulo, bitSSCCMisto, strCodArmazem, strObs, StrCarro, dtmDataRegisto, strUser, strCPU_ID, strMacAddress, strCodLocalizacao, bitSSCCLogistico, bitImportado) " _
            & "VALUES(@CodArtigo, @DescArtigo, @Peca, @Tamanho, @DataMovimento, @GTIN, @EAN, @Lote, @QtdRececionada, @QtdInicial, @QtdAtual, @Peso, @Modulo, @SsccMisto, @CodArmazem, @Obs, @Carro, @DataRegisto, @User, @CpuID, @MacAddress, @Localizacao, @Logistico, @Importado)"


            command.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            command.Parameters.Add("@DescArtigo", SqlDbType.NVarChar).Value = DescArtigo
            command.Parameters.Add("@Peca", SqlDbType.NVarChar).Value = Peca
            command.Parameters.Add("@Tamanho", SqlDbType.NVarChar).Value = Tamanho
            command.Parameters.Add("@DataMovimento", SqlDbType.DateTime).Value = DataMovimento
            command.Parameters.Add("@GTIN", SqlDbType.NVarChar).Value = GTIN
            command.Parameters.Add("@EAN", SqlDbType.NVarChar).Value = EAN
            ' The lot is stored upper-cased; a Nothing Lote throws here, inside the Try, so it
            ' ends as erro text and False.
            command.Parameters.Add("@Lote", SqlDbType.NVarChar).Value = Lote.ToUpper
            command.Parameters.Add("@QtdRececionada", SqlDbType.Decimal).Value = QtdRececionada
            command.Parameters.Add("@QtdInicial", SqlDbType.Decimal).Value = QtdInicial
            command.Parameters.Add("@QtdAtual", SqlDbType.Decimal).Value = QtdAtual
            command.Parameters.Add("@Peso", SqlDbType.Decimal).Value = Peso
            command.Parameters.Add("@Modulo", SqlDbType.NVarChar).Value = Modulo
            command.Parameters.Add("@SsccMisto", SqlDbType.Bit).Value = Misto
            command.Parameters.Add("@CodArmazem", SqlDbType.NVarChar).Value = CodArmazem
            command.Parameters.Add("@Obs", SqlDbType.NVarChar).Value = Observacoes
            command.Parameters.Add("@Carro", SqlDbType.NVarChar).Value = Carro
            command.Parameters.Add("@DataRegisto", SqlDbType.DateTime).Value = DataRegisto
            ' The row is stamped with GlobalUtilizador, CPU_ID and the MAC address; GetUltimoId
            ' later filters on these same three values to find this row's id.
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            command.Parameters.Add("@CpuID", SqlDbType.NVarChar).Value = CPU_ID
            command.Parameters.Add("@MacAddress", SqlDbType.NVarChar).Value = MacAddress
            command.Parameters.Add("@Localizacao", SqlDbType.NVarChar).Value = Localizacao
            command.Parameters.Add("@Logistico", SqlDbType.Bit).Value = Logistico
            command.Parameters.Add("@Importado", SqlDbType.Bit).Value = Importado
            command.ExecuteNonQuery()

        Catch ex As Exception
            erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
            Return False
        Finally
            sqlConnection1.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns the highest header id among rows stamped with the current user, CPU id and MAC
    ''' address. NovoSSCC calls it right after insert and takes the result as the id of the row just
    ''' created.
    ''' </summary>
    Private Shared Function GetUltimoId(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer
        Dim sqlconnection As New SqlConnection(conexao)

        Dim command As New SqlCommand

        Dim _solretor As Integer = 0

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "SELECT MAX(intIdCabSSCC) AS idSSCC FROM Mov_SSCC_Cab GROUP BY strUser, strCPU_ID, strMacAddress HAVING (strUser = @User AND strCPU_ID = @CpuId AND strMacAddress = @MacAddress)"
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            command.Parameters.Add("@CpuId", SqlDbType.NVarChar).Value = CPU_ID
            command.Parameters.Add("@MacAddress", SqlDbType.NVarChar).Value = MacAddress
            ' If the query fails, the initial 0 is kept; if no row matches, the Nothing result
            ' also converts to 0.
            _solretor = command.ExecuteScalar
        Catch ex As Exception
        Finally
            sqlconnection.Close()
            command = Nothing
            sqlconnection = Nothing
        End Try

        Return _solretor
    End Function

    ''' <summary>
    ''' Writes the generated code onto the header found by id; an id matching no row updates nothing
    ''' and still returns True.
    ''' </summary>
    Private Shared Function AtualizarSsccPorId(SSCC As String, Id As Integer, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim command As New SqlCommand

        sqlConnection1.Open()
        command.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try

            command.CommandText = "UPDATE Mov_SSCC_Cab Set strIA_00_SSCC = @SSCC WHERE intIdCabSSCC = @IdCabSSCC"

            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            command.Parameters.Add("@IdCabSSCC", SqlDbType.Int).Value = Id
            command.ExecuteNonQuery()


        Catch ex As Exception
            erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
            Return False
        Finally
            sqlConnection1.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Creates a complete SSCC by calling helpers in a fixed order: it inserts the header, finds
    ''' its id, builds the code and writes it onto the row. It then records the initial state, adds
    ''' a line row and stores any dimensions. Each step stops the method as soon as StrErro holds
    ''' text, and writes already made are undone only if the caller rolls back trans. On success the
    ''' id and the code come back through intIdCabSSCC and strIA_00_SSCC.
    ''' </summary>
    Public Sub NovoSSCC(ByRef intIdCabSSCC As Integer, ByRef strIA_00_SSCC As String, strArtigoCodigo As String, strArtigoDescricao As String, StrPeça As String, StrTamanho As String, dtmDataMovimento As String,
                        strIA_01_GTIN As String, strIA_02_EAN As String, strIA_10_Lote As String, fltQuantidadeRecepcionada As Decimal, fltQuantidadeInicial As Decimal, fltQtdActual As Decimal,
                        fltPeso As Decimal, dtmDataRegisto As String, strModulo As String, bitSSCCMisto As Boolean, strCodArmazem As String, strObs As String, StrCarro As String, StrLocalizacao As String, intEstado As Integer, bitLogistico As Boolean, bitImportado As Boolean, ByRef StrErro As String, Optional dimensoes As List(Of Class_SolretorArtigo.Dimensao) = Nothing, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)

        ' dtmDataMovimento and dtmDataRegisto arrive as strings and are converted to Date by this
        ' call, outside any Try, so an unparsable date throws to the caller.
        insert(strArtigoCodigo, strArtigoDescricao, StrPeça, StrTamanho, dtmDataMovimento, strIA_01_GTIN,
               strIA_02_EAN, strIA_10_Lote, fltQuantidadeRecepcionada, fltQuantidadeInicial, fltQtdActual, fltPeso, strModulo, bitSSCCMisto, strCodArmazem, strObs, StrCarro, dtmDataRegisto, CPU_ID, MacAddress, StrLocalizacao, bitLogistico, bitImportado, StrErro, conn, trans)
        ' StrErro must be empty on entry, because every step is judged only by whether it left
        ' text in StrErro.
        If Not String.IsNullOrWhiteSpace(StrErro) Then Exit Sub
        Try
            intIdCabSSCC = GetUltimoId(conn, trans)
            If intIdCabSSCC <= 0 Then
                StrErro = "Erro: não foi possível obter o id do SSCC criado."
                Exit Sub
            End If

            ' The code is CodPaisEAN, then CodRegCodipor, then the id padded to 9 digits, so id 42
            ' contributes "000000042"; an id longer than 9 digits is kept whole because PadLeft
            ' never truncates.
            strIA_00_SSCC = CodPaisEAN & CodRegCodipor & intIdCabSSCC.ToString.PadLeft(9, "0")
            ' A leading "3" is placed in front before the check digit is computed, so the digit
            ' covers it; the final code is "3", the two prefixes, the padded id and the digit.
            Dim EANToCheck As String = "3" & strIA_00_SSCC
            Dim Digito As Integer
            CalcularCheckDigit(EANToCheck, Digito)
            strIA_00_SSCC = EANToCheck & Digito

        Catch ex As Exception

            ' If building the code throws, a fixed suffix replaces the padded id, and the
            ' resulting code is still written to the row below.
            strIA_00_SSCC = CodPaisEAN & CodRegCodipor & "0000000001"

            Dim EANToCheck As String = "3" & strIA_00_SSCC
            Dim Digito As Integer
            CalcularCheckDigit(EANToCheck, Digito)
            strIA_00_SSCC = EANToCheck & Digito

        End Try
        ' The code must be on the row before AtualizarEstado and NovoSSCCLin, since the warehouse
        ' check and GetID both find the header by its code.
        AtualizarSsccPorId(strIA_00_SSCC, intIdCabSSCC, StrErro, conn, trans)
        If Not String.IsNullOrWhiteSpace(StrErro) Then Exit Sub
        AtualizarEstado(strIA_00_SSCC, intEstado, GlobalUtilizador, StrErro, conn, trans)
        If Not String.IsNullOrWhiteSpace(StrErro) Then Exit Sub
        ' With an empty origin, GetDadosCab normally finds no header, so the origin id stays 0.
        ' The line row then records the full current quantity under the new SSCC. When that
        ' quantity is above 0, the negative balance for id 0 is refused without error text. The
        ' literal 0 arguments are passed ByRef as temporaries, so their outputs are discarded.
        NovoSSCCLin(0, 0, strIA_00_SSCC, 0, "", fltQtdActual, GlobalUtilizador, StrErro, conn, trans)
        If Not String.IsNullOrWhiteSpace(StrErro) Then Exit Sub

        If dimensoes Is Nothing OrElse dimensoes.Count < 1 Then Exit Sub
        ' InserirDimensao takes its @SSCC value from this property, so it must be set before the
        ' loop.
        SSCC = strIA_00_SSCC
        For Each dim1 As Class_SolretorArtigo.Dimensao In dimensoes
            InserirDimensao(strArtigoCodigo, dim1, StrErro, conn, trans)
            ' The first failing dimension stops the loop; dimensions already inserted remain
            ' unless the caller rolls back trans.
            If Not String.IsNullOrWhiteSpace(StrErro) Then Return
        Next
    End Sub

    ''' <summary>
    ''' Inserts one dimension row for the SSCC in the SSCC property, adding the article's format,
    ''' the dimension's code, number, value and unit, the server time and the current user.
    ''' </summary>
    Private Function InserirDimensao(CodArtigo As String, dimensao As Class_SolretorArtigo.Dimensao, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim command As New SqlCommand

        sqlConnection1.Open()
        command.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "INSERT INTO Mov_SSCC_Dimensoes (strSSCC, strCodArtigo, strCodFormato, strCodDimensao, intNumDimensao, " _
                & "fltValor, strCodUnidade, dtmDataRegisto, strUserRegisto) VALUES (" _
                & "@SSCC, @CodArtigo, @CodFormato, @CodDimensao, @NumDimensao, @Valor, @Unidade, GETDATE(), @User)"

            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            command.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            ' The format lookup uses command.Connection and trans, which means the caller's
            ' connection whenever one was given.
            command.Parameters.Add("@CodFormato", SqlDbType.NVarChar).Value = Class_SolretorArtigo.GetFormato(CodArtigo, command.Connection, trans)
            command.Parameters.Add("@CodDimensao", SqlDbType.NVarChar).Value = dimensao.Codigo
            command.Parameters.Add("@NumDimensao", SqlDbType.Int).Value = dimensao.Numero
            command.Parameters.Add("@Valor", SqlDbType.Decimal).Value = dimensao.Valor
            command.Parameters.Add("@Unidade", SqlDbType.NVarChar).Value = dimensao.Unidade

            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            command.ExecuteNonQuery()
            ' After a successful insert the statement text, holding parameter names rather than
            ' values, is passed to InsereNoLog.
            Dim nResult As Integer = InsereNoLog(True, command.CommandText, False)

        Catch ex As Exception
            erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
            Return False
        Finally
            sqlConnection1.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Returns the header id for a code; no match or any error gives 0.
    ''' </summary>
    Public Shared Function GetID(SSCC As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer

        Dim sqlconnection As New SqlConnection(conexao)
        Dim command As New SqlCommand
        Dim _Id As Integer = 0

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            command.CommandText = "SELECT intIdCabSSCC FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = @SSCC"
            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            _Id = command.ExecuteScalar
        Catch ex As Exception
        Finally
            sqlconnection.Close()
            command = Nothing
            sqlconnection = Nothing
        End Try

        Return _Id

    End Function

    ''' <summary>
    ''' Fills the ByRef outputs from the header with the given code: its id, article, lot, initial
    ''' and current quantity. Every error is swallowed, so a missing row shows only as outputs left
    ''' unchanged.
    ''' </summary>
    Public Shared Sub GetDadosCab(ByRef IdSsccOrigem As Integer, SSCC As String, ByRef CodArtigo As String, ByRef Lote As String, ByRef QtdInicial As Decimal, ByRef QtdAtual As Decimal, Optional ByVal conn As SqlClient.SqlConnection = Nothing, Optional ByVal trans As SqlClient.SqlTransaction = Nothing)
        Dim sqlconnection As New SqlClient.SqlConnection(conexao)
        Dim command As New SqlClient.SqlCommand
        Dim myReader As SqlClient.SqlDataReader

        sqlconnection.Open()
        command.Connection = If(conn, sqlconnection)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try


            ' UPDLOCK with ROWLOCK holds an update lock on the origin row until the surrounding
            ' transaction ends, so two splits of the same origin cannot both read one balance
            ' before either writes it back; without a transaction the lock ends with the
            ' statement.
            command.CommandText = "SELECT intIdCabSSCC, strArtigoCodigo, strIA_10_Lote, fltQuantidadeInicial, fltQtdActual FROM Mov_SSCC_Cab WITH (UPDLOCK, ROWLOCK) WHERE strIA_00_SSCC = @SsccOrigem"

            command.Parameters.Add("@SsccOrigem", SqlDbType.NVarChar).Value = SSCC

            myReader = command.ExecuteReader

            ' With no matching row Read returns False and the first field access throws; the inner
            ' Catch swallows it, leaving every output with the value the caller passed in.
            myReader.Read()
            Try
                IdSsccOrigem = CInt(myReader("intIdCabSSCC"))
                ' NULL text columns become "" and NULL quantities become 0.
                CodArtigo = If(IsDBNull(myReader("strArtigoCodigo")), "", myReader("strArtigoCodigo"))
                Lote = If(IsDBNull(myReader("strIA_10_Lote")), "", myReader("strIA_10_Lote"))
                QtdInicial = CDec(If(IsDBNull(myReader("fltQuantidadeInicial")), 0, myReader("fltQuantidadeInicial")))
                QtdAtual = CDec(If(IsDBNull(myReader("fltQtdActual")), 0, myReader("fltQtdActual")))
            Catch ex As Exception
            End Try
            myReader.Close()

        Catch ex As Exception
        Finally
            sqlconnection.Close()
            myReader = Nothing
            command = Nothing
            sqlconnection = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one composition line under the header id and code, recording the origin code,
    ''' article, lot, the quantity moved, the user and the server time.
    ''' </summary>
    Private Shared Function insertLin(IdCabSSCC As Integer, SSCC As String, NumItem As Integer, SsccOrigem As String, CodArtigo As String, Lote As String, Qtd As Decimal, Utilizador As String, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim command As New SqlCommand

        sqlConnection1.Open()
        command.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Try

            command.CommandText = "INSERT INTO Mov_SSCC_Lin (intM2003IdCabSSCC, strM2003SSCCCab, intM2004NumItem, strM2004SSCCOrigem, strM2004CodArtigo," _
            & " strM2004Lote, fltM2004Quantidade, dtmM2004DataRegisto, strM2004User) " _
            & "VALUES (@IdCabSSCC, @SSCC, @NumItem, @SsccOrigem, @CodArtigo, @Lote, @QtdLin, GETDATE(), @User)"

            command.Parameters.Add("@IdCabSSCC", SqlDbType.Int).Value = IdCabSSCC
            command.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            command.Parameters.Add("@NumItem", SqlDbType.Int).Value = NumItem
            command.Parameters.Add("@SsccOrigem", SqlDbType.NVarChar).Value = SsccOrigem
            command.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = CodArtigo
            command.Parameters.Add("@Lote", SqlDbType.NVarChar).Value = Lote
            command.Parameters.Add("@QtdLin", SqlDbType.Decimal).Value = Qtd
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Utilizador
            command.ExecuteNonQuery()

        Catch ex As Exception
            erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
            Return False
        Finally
            sqlConnection1.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Overwrites fltQtdActual with the value given, not a delta; NovoSSCCLin computes the new
    ''' balance before calling, and the change is stamped with the user and server time.
    ''' </summary>
    Private Shared Function AtualizarQtdAtualByID(IdCabSSCC As Integer, qtd As Decimal, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = True
        ' A negative result, such as moving 120 out of 100, is refused here: False is returned and
        ' erro is set. With no origin (id 0 or less) erro is left as it was.
        If IdCabSSCC > 0 AndAlso qtd < 0 Then erro = "Erro: a quantidade a retirar excede a quantidade atual do SSCC."
        If IdCabSSCC < 0 OrElse qtd < 0 Then Return False

        Dim sqlConn As New SqlConnection(conexao)
        Dim sqlCmd As New SqlCommand

        sqlConn.Open()
        ' Inserir dados
        sqlCmd.Connection = If(conn, sqlConn)
        If trans IsNot Nothing Then
            sqlCmd.Transaction = trans
        End If

        Try
            sqlCmd.CommandText = "UPDATE Mov_SSCC_Cab SET fltQtdActual = @Qtd, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE intIdCabSSCC = @IdCabSSCC"
            sqlCmd.Parameters.Add("@IdCabSSCC", SqlDbType.NVarChar).Value = IdCabSSCC
            sqlCmd.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = qtd
            sqlCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            sqlCmd.ExecuteNonQuery()

        Catch ex As Exception
            success = False
            erro = ex.Message & vbCrLf & ex.StackTrace

        Finally
            sqlConn.Close()
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Records that fltQuantidade moved from strSSCCOrigem into strIA_00_SSCC: it reads the origin,
    ''' inserts a line under the new SSCC and writes the reduced balance back to the origin. Each
    ''' step reports through StrErro, which callers check once both writes have run.
    ''' </summary>
    Public Shared Sub NovoSSCCLin(ByRef intIdLinSSCC As Integer, ByRef intIdCabSSCC As Integer, strIA_00_SSCC As String, ByRef intNumItem As Integer, strSSCCOrigem As String, fltQuantidade As Decimal, strUser As String, ByRef StrErro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing)

        Dim SsccOrigemId As Integer

        Dim CodArtigo As String = String.Empty
        Dim Lote As String = String.Empty
        Dim QtdInicial, QtdAtual As Decimal

        ' The origin's article, lot and balance read here are what the line row copies and what
        ' the new balance is based on.
        GetDadosCab(SsccOrigemId, strSSCCOrigem, CodArtigo, Lote, QtdInicial, QtdAtual, conn, trans)

        ' The origin balance after the move, e.g. 100 − 30 = 70; moving 120 gives −20, which
        ' AtualizarQtdAtualByID refuses with an error.
        QtdAtual -= fltQuantidade

        ' Item numbers start at 1 and intNumItem is left one past the number used, so a caller
        ' passing its own variable gets consecutive numbers across repeated calls.
        If intNumItem = 0 Then intNumItem = 1
        ' The new SSCC's header id is found by its code, so the code must already be written on
        ' that row.
        intIdCabSSCC = GetID(strIA_00_SSCC, conn, trans)

        insertLin(intIdCabSSCC, strIA_00_SSCC, intNumItem, strSSCCOrigem, CodArtigo, Lote, fltQuantidade, strUser, StrErro, conn, trans)
        intNumItem += 1
        AtualizarQtdAtualByID(SsccOrigemId, QtdAtual, StrErro, conn, trans)

        ' On return intIdCabSSCC holds the origin's id, replacing the new SSCC's id used for the
        ' line.
        intIdCabSSCC = SsccOrigemId 'Id do SSCC original
        strSSCCOrigem = String.Empty 'Para não subtrair de novo a quantidade

    End Sub

    ''' <summary>
    ''' Stamps the server time into the production start or end column of the header carrying the
    ''' SSCC property's code. The column is chosen between two fixed names, never taken from input.
    ''' Updating no row is turned into an exception so that it returns False, as any other error
    ''' does.
    ''' </summary>
    Public Function IniciarTerminarProducao(inicio As Boolean, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean

        Dim success As Boolean = True
        Dim sqlConn As New SqlConnection(conexao)
        Dim sqlCmd As New SqlCommand

        ' Inserir dados
        sqlConn.Open()
        sqlCmd.Connection = If(conn, sqlConn)
        If trans IsNot Nothing Then
            sqlCmd.Transaction = trans
        End If

        Try

            sqlCmd.CommandText = "UPDATE Mov_SSCC_Cab SET " & If(inicio, "dtmInicioProducao", "dtmFimProducao") & " = GETDATE() WHERE strIA_00_SSCC = @SSCC"
            sqlCmd.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC

            If sqlCmd.ExecuteNonQuery < 1 Then Throw New Exception

        Catch ex As Exception
            success = False
        Finally
            sqlConn.Close()
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try

        Return success

    End Function

    ''' <summary>
    ''' Closes the SSCC, then stamps the end of production only if closing succeeded; the returned
    ''' value reflects the closing step alone.
    ''' </summary>
    Public Function concluirSSCC(Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        Dim bolFechado As Boolean = True
        Dim Concluiu As Boolean = trataFecho(bolFechado, conn, trans)
        If Concluiu Then IniciarTerminarProducao(False, conn, trans)
        Return Concluiu
    End Function

    ''' <summary>
    ''' Sets or clears bitFechado and records who changed it and when. A blank SSCC property returns
    ''' False without touching the database; a code matching no row still returns True.
    ''' </summary>
    Private Function trataFecho(fechar As Boolean, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        Dim success As Boolean = True
        If String.IsNullOrWhiteSpace(SSCC) Then Return False
        Dim sqlConn As New SqlConnection(conexao)
        Dim sqlCmd As New SqlCommand

        ' Inserir dados
        sqlConn.Open()
        sqlCmd.Connection = If(conn, sqlConn)
        If trans IsNot Nothing Then
            sqlCmd.Transaction = trans
        End If

        Try

            sqlCmd.CommandText = "UPDATE Mov_SSCC_Cab SET bitFechado = @Fechado, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE strIA_00_SSCC = @SSCC"
            sqlCmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            sqlCmd.Parameters.Add("@SSCC", SqlDbType.NVarChar).Value = SSCC
            sqlCmd.Parameters.Add("@Fechado", SqlDbType.Bit).Value = fechar
            sqlCmd.ExecuteNonQuery()

        Catch ex As Exception
            success = False

        Finally
            sqlConn.Close()
            sqlCmd = Nothing
            sqlConn = Nothing
        End Try

        Return success
    End Function

    ''' <summary>
    ''' Clears the closed flag through trataFecho on its local connection, outside any caller
    ''' transaction.
    ''' </summary>
    Public Function reabrirSSCC() As Boolean
        Dim bolFechado As Boolean = False
        Dim Concluiu As Boolean = trataFecho(bolFechado)
        Return Concluiu
    End Function

    ''' <summary>
    ''' Copies the origin row's article, description, piece, size, cart, movement date, GTIN, EAN
    ''' and lot in one INSERT…SELECT. Received, initial and current quantity are all set to
    ''' QtdRetirar, and warehouse, location, weight and logistic SSCC come from the arguments.
    ''' SELECT SCOPE_IDENTITY() in the same batch returns the id created by this insert and by no
    ''' other. On error erro is set and 0 returned.
    ''' </summary>
    Private Shared Function insertDivisao(SsccOrigem As String, QtdRetirar As Decimal, Utilizador As String, Armazem As String, Localizacao As String, PesoUnitario As Decimal, SsccLogistico As String, ByRef erro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Integer
        'Ao inserir obriga a inserir os mesmos dados da origem, associa o SSCC origem ao SSCC Logístico

        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim command As New SqlCommand

        sqlConnection1.Open()
        command.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            command.Transaction = trans
        End If
        Dim _Id As Integer
        Try

            command.CommandText = "INSERT INTO Mov_SSCC_Cab (strArtigoCodigo, strArtigoDescricao, StrPeça, StrTamanho, StrCarro, dtmDataMovimento, strIA_01_GTIN," _
                & " strIA_02_EAN, strIA_10_Lote, fltQuantidadeRecepcionada, fltQuantidadeInicial, fltQtdActual, dtmDataRegisto, strUser, strModulo, strCodArmazem," _
                & " strCodLocalizacao, fltPeso, strSSCCLogistica)" _
                & " SELECT strArtigoCodigo, strArtigoDescricao, StrPeça, StrTamanho, StrCarro, dtmDataMovimento, strIA_01_GTIN, strIA_02_EAN, strIA_10_Lote, @QtdRetirar, @QtdRetirar, @QtdRetirar, GETDATE(), @User, strModulo," _
                & " @Armazem, @Localizacao, @PesoUnitario, @SsccLogistico FROM Mov_SSCC_Cab WHERE strIA_00_SSCC = @SsccOrigem" & vbCrLf &
                    "SELECT SCOPE_IDENTITY()"

            command.Parameters.Add("@SsccOrigem", SqlDbType.NVarChar).Value = SsccOrigem
            command.Parameters.Add("@QtdRetirar", SqlDbType.Decimal).Value = QtdRetirar
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = Utilizador
            command.Parameters.Add("@Armazem", SqlDbType.NVarChar).Value = Armazem
            command.Parameters.Add("@Localizacao", SqlDbType.NVarChar).Value = Localizacao
            command.Parameters.Add("@PesoUnitario", SqlDbType.Decimal).Value = PesoUnitario
            command.Parameters.Add("@SsccLogistico", SqlDbType.NVarChar).Value = SsccLogistico

            _Id = command.ExecuteScalar

        Catch ex As Exception
            erro = "Erro: " & ex.Message & vbCrLf & "Fonte: " & ex.Source & vbCrLf & "Detalhe: " & ex.StackTrace
            Return 0
        Finally
            sqlConnection1.Close()
        End Try

        Return _Id
    End Function

    ''' <summary>
    ''' Splits QtdRetirar off SSCCOrigem into a new SSCC, running insertDivisao, code generation,
    ''' AtualizarSsccPorId, AtualizarEstado and NovoSSCCLin in that order. Any step that leaves text
    ''' in strErro throws, which rolls back every step when the method owns the transaction. It
    ''' returns True with the new code in NovoSSCC only after all steps succeed. strErro must be
    ''' empty on entry.
    ''' </summary>
    Shared Function DivideSSCC(SSCCOrigem As String, QtdRetirar As Decimal, ByRef NovoSSCC As String, Utilizador As String, armazem As String, localizacao As String, pesoUnitario As Decimal, intEstado As Integer, strSSCCLogistico As String, ByRef strErro As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        'Divide um SSCC de forma lógica, associando-o a um SSCC Logístico, quando aplicável
        Dim Resultado As Boolean = False
        Dim sqlconnection As New SqlConnection(conexao)
        Dim command As New SqlCommand
        sqlconnection.Open()

        ' A transaction is always begun on the local connection, but it is used only when the
        ' caller supplied no connection.
        Dim InternalTrans As SqlTransaction = sqlconnection.BeginTransaction
        command.Connection = If(conn, sqlconnection)
        ' Transaction choice: the caller's trans if given; else InternalTrans when running on the
        ' local connection; else none, so a caller connection without trans runs each step on its
        ' own.
        command.Transaction = If(trans, If(conn Is Nothing, InternalTrans, Nothing))
        Try
            ' Each helper gets command.Connection and command.Transaction, so every later step,
            ' including the warehouse check and the origin lookup, sees the uncommitted rows
            ' written by earlier steps.
            Dim _IdCab As Integer = insertDivisao(SSCCOrigem, QtdRetirar, Utilizador, armazem, localizacao, pesoUnitario, strSSCCLogistico, strErro, command.Connection, command.Transaction)
            If Not String.IsNullOrWhiteSpace(strErro) Then
                Throw New Exception
            Else
                Try
                    ' Same code scheme as NovoSSCC: the prefixes, the new id padded to 9 digits, a
                    ' leading "3" and the check digit computed over all of it.
                    NovoSSCC = CodPaisEAN & CodRegCodipor & _IdCab.ToString.PadLeft(9, "0")
                    Dim EANToCheck As String = "3" & NovoSSCC
                    Dim Digito As Integer
                    CalcularCheckDigit(EANToCheck, Digito)
                    NovoSSCC = EANToCheck & Digito
                Catch ex As Exception
                    NovoSSCC = CodPaisEAN & CodRegCodipor & "0000000001"

                    Dim EANToCheck As String = "3" & NovoSSCC
                    Dim Digito As Integer
                    CalcularCheckDigit(EANToCheck, Digito)
                    NovoSSCC = EANToCheck & Digito
                End Try

                If Not AtualizarSsccPorId(NovoSSCC, _IdCab, strErro, command.Connection, command.Transaction) Then
                    Throw New Exception
                Else
                    AtualizarEstado(NovoSSCC, intEstado, Utilizador, strErro, command.Connection, command.Transaction)
                    If Not String.IsNullOrWhiteSpace(strErro) Then Throw New Exception
                    ' Takes QtdRetirar off the origin's balance and records the line; splitting 30
                    ' from an origin holding 100 leaves the origin at 70 beside a new SSCC holding
                    ' 30.
                    NovoSSCCLin(0, 0, NovoSSCC, 0, SSCCOrigem, QtdRetirar, Utilizador, strErro, command.Connection, command.Transaction)
                    If Not String.IsNullOrWhiteSpace(strErro) Then Throw New Exception
                    ' Commit and rollback happen only on the local connection; with a
                    ' caller-supplied connection the caller decides the outcome.
                    If Not command.Connection Is sqlconnection Then
                    Else
                        InternalTrans.Commit()
                    End If
                    Resultado = True
                End If
            End If
        Catch ex As Exception
            If Not command.Connection Is sqlconnection Then
            Else
                ' Undoes the new header, its code, its state and the origin update together.
                InternalTrans.Rollback()
            End If
        Finally
            sqlconnection.Close()
            command = Nothing
            InternalTrans = Nothing
            sqlconnection = Nothing

        End Try

        Return Resultado
    End Function

    ''' <summary>
    ''' Marks the header deleted by setting bitEliminado to 1, keeping the row, and then reads the
    ''' flag back by reopening the same connection. That read decides the outcome: if the row shows
    ''' as deleted, StrErro is cleared even when the update reported an error. If no row has the id,
    ''' reading the flag throws and the error text remains. The method always uses its own
    ''' connection and never joins a caller's transaction.
    ''' </summary>
    Public Shared Sub EliminarByID(IdSSCC As Integer, ByRef StrErro As String)
        StrErro = ""
        Const Filename As String = "M01_SSCC_Cab"

        Dim sqlconnection1 As New SqlConnection(conexao)

        Try
            sqlconnection1.Open()
            Dim command As New SqlCommand

            command.Connection = sqlconnection1
            command.CommandText = "UPDATE Mov_SSCC_Cab SET bitEliminado = 1, dtmDataAlteracao = GETDATE(), strUserAlteracao = @User WHERE intIdCabSSCC = @IdSSCC"
            command.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            command.Parameters.Add("@IdSSCC", SqlDbType.Int).Value = IdSSCC

            command.ExecuteNonQuery()
        Catch ex As Exception
            StrErro = "Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace
        Finally
            sqlconnection1.Close()
        End Try

        Dim Eliminado As Boolean = False
        Try

            sqlconnection1.Open()
            Dim command As New SqlCommand("SELECT bitEliminado FROM Mov_SSCC_Cab WHERE intIdCabSSCC = @IdSSCC", sqlconnection1)
            command.Parameters.Add("@IdSSCC", SqlDbType.Int).Value = IdSSCC
            Dim Reader As SqlDataReader = command.ExecuteReader
            Reader.Read()
            Try
                Eliminado = CBool(Reader("bitEliminado"))
            Catch ex As Exception
                StrErro = "Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace
            End Try
            Reader.Close()
        Catch ex As Exception
            StrErro = "Erro: " & ex.Message & vbLf & "Fonte:" & ex.Source & vbLf & "Detalhe:" & ex.StackTrace
        Finally
            sqlconnection1.Close()
        End Try

        If Eliminado Then StrErro = ""
    End Sub

    ''' <summary>
    ''' Lists the non-deleted SSCCs of an article with stock above 0. Each row shows lot, initial
    ''' quantity, reserved quantity (NULL shown as 0), current quantity, the article's unit, the
    ''' location, and dimension values 1 to 7 as D1 to D7. Each dimension subquery must return at
    ''' most one row per SSCC; otherwise SQL Server raises an error and the table is not filled.
    ''' </summary>
    Shared Function GetSSCCsPorComponente(componente As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As System.Data.DataTable
        Dim _Tabela As New DataTable
        Dim sqlConnection1 As New SqlConnection(conexao)
        Dim cmd As New SqlCommand

        ' The connection is not opened here: SqlDataAdapter.Fill opens a closed connection and
        ' closes it afterwards, and leaves an already open caller connection open.
        cmd.Connection = If(conn, sqlConnection1)
        If trans IsNot Nothing Then
            cmd.Transaction = trans
        End If
        cmd.CommandText = "SELECT strIA_00_SSCC AS [SSCC], strIA_10_Lote AS [Lote], fltQuantidadeInicial AS [Qtd. Inicial], COALESCE(fltQtdReservada, 0) AS [Qtd. Reservada], fltQtdActual AS [Qtd. Atual]," _
                            & " (SELECT strCodUnidade FROM Tbl_Artigos WHERE strCodArtigo = strArtigoCodigo) AS [Un.], strCodLocalizacao AS [Localização]," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 1) AS D1," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 2) AS D2," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 3) AS D3," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 4) AS D4," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 5) AS D5," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 6) AS D6," _
                            & " (SELECT fltValor FROM Mov_SSCC_Dimensoes WHERE strSSCC = strIA_00_SSCC AND intNumDimensao = 7) AS D7" _
                            & " FROM Mov_SSCC_Cab" _
                            & " WHERE strArtigoCodigo = @Componente" _
                            & " AND bitEliminado = 0" _
                            & " AND fltQtdActual > 0"

        cmd.Parameters.Add("@Componente", SqlDbType.NVarChar).Value = componente

        Dim _Adaptador As SqlDataAdapter
        Try
            _Adaptador = New SqlDataAdapter(cmd)
            ' The invariant culture fixes how the DataTable compares, sorts and filters strings,
            ' independent of the machine's regional settings.
            _Tabela.Locale = CultureInfo.InvariantCulture
            _Adaptador.Fill(_Tabela)
        Catch ex As SqlClient.SqlException
            MsgBox(ex.Message)
        Finally
        End Try

        Return _Tabela

    End Function
End Class

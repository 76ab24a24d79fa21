' Queries the Mov_OrdensMontagem_Cab header table and related tables to move between documents,
' check whether a document exists or is planned, list documents, find a machine's next order and
' compute durations. Each query method opens its own SqlConnection from
' Class_SolretorGlobais.conexao, runs one parameterised command and closes the connection in
' Finally. The shared methods that accept conn and trans run their command on the caller's
' connection and transaction instead. The instance navigation methods read CodEmp, TipoDoc, Ano
' and Numero_Int from the current object and compare them with the numeric suffix of strNumero,
' using getStrNumero to build the value they compare against. Most query methods catch failures
' and return Nothing, False, a partial list or an unfilled object, but IsPlaneada and
' IsPlaneamentoSimplificado let exceptions reach the caller.
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class Class_SolretorOrdemMontagem
    Inherits Class_SolretorOrdem
    Implements ISolretorDocumento

    ''' <summary>
    ''' Returns the strHash of the highest-ordered document for the current company and type, or
    ''' Nothing when there is none.
    ''' </summary>
    Public Function GetLastDoc() As String Implements ISolretorDocumento.GetLastDoc
        Dim str_out As String = String.Empty

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand

        Try
            conn.Open()
            comm.Connection = conn
            ' No TOP 1 is needed because ExecuteScalar reads only the first column of the first
            ' row, which after the descending sort on strAno then intNumero is the latest
            ' document.
            comm.CommandText = "SELECT strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc ORDER BY strAno DESC, intNumero DESC"
            comm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            ' When no row matches, ExecuteScalar returns Nothing, so the result is Nothing rather
            ' than an empty string.
            str_out = comm.ExecuteScalar
        Catch ex As Exception
            ' Any failure, including a failed Open, also yields Nothing, and Finally still closes
            ' the connection.
            str_out = Nothing
        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return str_out
    End Function

    Public Function GetPreviousDoc() As String Implements ISolretorDocumento.GetPreviousDoc
        Dim str_out As String = String.Empty

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand

        Try
            conn.Open()
            comm.Connection = conn
            ' SUBSTRING skips the type code plus one separator character and casts the rest to
            ' INT. For strTipoDoc "OM" and strNumero "OM/123", it starts at position 4 and yields
            ' 123, which is then compared with @NumeroEnc. The descending sort picks the nearest
            ' lower document.
            comm.CommandText = "SELECT TOP 1 strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) < @NumeroEnc ORDER BY strAno DESC, intNumero DESC"
            comm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            comm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            ' The value compared is Ano followed by Numero_Int padded to five digits, as built by
            ' getStrNumero.
            comm.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)
            str_out = comm.ExecuteScalar
        Catch ex As Exception
            str_out = Nothing
        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return str_out
    End Function

    Public Function HasNextDoc() As Boolean Implements ISolretorDocumento.HasNextDoc
        Dim bo_out As Boolean = False

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand

        Try
            conn.Open()
            comm.Connection = conn
            ' EXISTS wrapped in CASE always returns exactly one BIT row, which converts to
            ' Boolean. It uses the same suffix comparison as GetPreviousDoc, but with
            ' greater-than.
            comm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) > @NumeroEnc) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            comm.Parameters.Add("@Ano", SqlDbType.VarChar).Value = Ano
            comm.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)
            bo_out = comm.ExecuteScalar
        Catch ex As Exception
            bo_out = False
        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return bo_out
    End Function

    Public Function GetNextDoc() As String Implements ISolretorDocumento.GetNextDoc
        Dim str_out As String = String.Empty

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand

        Try
            conn.Open()
            comm.Connection = conn
            ' The ascending sort makes the first row the closest following document by year, then
            ' by number.
            comm.CommandText = "SELECT TOP 1 strHash FROM Mov_OrdensMontagem_Cab WHERE strCodEmp = @CodigoEmp AND strTipoDoc = @TipoDoc AND CAST(SUBSTRING(strNumero, LEN(strTipoDoc)+2, LEN(strNumero) - LEN(strTipoDoc)+1) AS INT) > @NumeroEnc ORDER BY strAno ASC, intNumero ASC"
            comm.Parameters.Add("@CodigoEmp", SqlDbType.VarChar).Value = CodEmp
            comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = TipoDoc
            comm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            comm.Parameters.Add("@NumeroEnc", SqlDbType.Int).Value = getStrNumero(Ano, Numero_Int)
            str_out = comm.ExecuteScalar
        Catch ex As Exception
            str_out = Nothing
        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return str_out
    End Function

    ''' <summary>
    ''' Concatenates ano with nr left-padded with '0' to at least five characters, so ano "X" and nr
    ''' 42 give "X00042". Numbers with more than five digits are kept whole.
    ''' </summary>
    Public Shared Function getStrNumero(ByVal ano As String, ByVal nr As Integer) As String
        Return ano & nr.ToString.PadLeft(5, Chr(48))
    End Function

    ''' <summary>
    ''' Reports whether any header row has exactly this strNumero, across all companies and types,
    ''' and returns False if the query fails.
    ''' </summary>
    Public Shared Function Existe(ByVal nr_documento As String, Optional ByVal conn As SqlConnection = Nothing, Optional ByVal trans As SqlTransaction = Nothing) As Boolean
        Dim ls_bol_out As Boolean = False
        Dim sqlconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        sqlconn.Open()
        ' A local connection is always opened, but the command runs on the caller's connection
        ' when one is passed, so it shares the caller's transaction.
        comm.Connection = If(conn Is Nothing, sqlconn, conn)
        If Not trans Is Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensMontagem_Cab WHERE strNumero = @Numero) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@Numero", SqlDbType.VarChar).Value = nr_documento

            ls_bol_out = comm.ExecuteScalar
        Catch ex As Exception
            ls_bol_out = False
        Finally
            sqlconn.Close()
            comm = Nothing
            sqlconn = Nothing
        End Try

        Return ls_bol_out
    End Function
    ''' <summary>
    ''' Returns True when the header with this hash has dtmDataInicio set. Otherwise the result
    ''' comes from IsPlaneamentoSimplificado, called with the same conn and trans. Because there is
    ''' no Catch, a query error propagates once Finally has closed the local connection.
    ''' </summary>
    Public Shared Function IsPlaneada(ByVal hash As String, Optional VerificarSimplificado As Boolean = False, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim ls_bol_out As Boolean = True

        Dim sqlconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        sqlconn.Open()
        comm.Connection = If(conn Is Nothing, sqlconn, conn)
        If Not trans Is Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_OrdensMontagem_Cab WHERE strHash = @Hash AND dtmDataInicio IS NOT NULL) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash

            ls_bol_out = comm.ExecuteScalar
        Finally
            sqlconn.Close()
            comm = Nothing
            sqlconn = Nothing
        End Try

        ' This runs after the local connection is closed, and the fallback opens its own.
        If Not ls_bol_out Then
            ls_bol_out = IsPlaneamentoSimplificado(hash, conn, trans)
        End If

        Return ls_bol_out
    End Function
    ''' <summary>
    ''' Returns bitPlaneamentoSimplificado for the hash. When no row matches, ExecuteScalar gives
    ''' Nothing, which converts to False.
    ''' </summary>
    Public Shared Function IsPlaneamentoSimplificado(ByVal hash As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean
        Dim ls_bol_out As Boolean = True

        Dim sqlconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        sqlconn.Open()
        comm.Connection = If(conn Is Nothing, sqlconn, conn)
        If Not trans Is Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT bitPlaneamentoSimplificado FROM Mov_OrdensMontagem_Cab WHERE strHash = @Hash"
            comm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash

            ls_bol_out = comm.ExecuteScalar
        Finally
            sqlconn.Close()
            comm = Nothing
            sqlconn = Nothing
        End Try

        Return ls_bol_out
    End Function

    ''' <summary>
    ''' Builds a WHERE clause from the flags, then reads every matching header into a plain
    ''' Class_SolretorOrdem, newest dtmDataRegisto first.
    ''' </summary>
    Public Shared Function GetLista(ByVal comMaquina As Boolean, ByVal semMaquina As Boolean, ByVal excluirPlnSimplificado As Boolean, Optional incluirEliminadas As Boolean = False, Optional tipoDoc As String = "") As List(Of Class_SolretorOrdem)
        Dim ls_lst_out As New List(Of Class_SolretorOrdem)
        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Dim reader As SqlDataReader

        Dim whereMaquina As String = String.Empty
        ' With both machine flags set, only the optional type filter applies. With neither set, no
        ' machine or type filter is added at all. An empty strMaquina counts as having no machine.
        If comMaquina And semMaquina Then
            whereMaquina = If(Not String.IsNullOrWhiteSpace(tipoDoc), "strTipoDoc = @TipoDoc", "")
        ElseIf comMaquina Then
            whereMaquina = "(strMaquina IS NOT NULL AND strMaquina <> '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        ElseIf semMaquina Then
            whereMaquina = "(strMaquina IS NULL OR strMaquina = '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        End If
        ' Each later condition gets a leading AND only when earlier text exists, so the clause
        ' never begins with AND.
        If excluirPlnSimplificado Then
            If String.IsNullOrWhiteSpace(whereMaquina) Then
                whereMaquina = "bitPlaneamentoSimplificado = 0"
            Else
                whereMaquina &= " AND bitPlaneamentoSimplificado = 0"
            End If
        End If
        If Not incluirEliminadas Then
            If String.IsNullOrWhiteSpace(whereMaquina) Then
                whereMaquina = "bitAnulado = 0"
            Else
                whereMaquina &= " AND bitAnulado = 0"
            End If
        End If

        Try
            conn.Open()
            comm.Connection = conn
            comm.CommandText = "SELECT intId, strNumero, strHash, strNumExterno, strCodCliente, dtmDataRegisto FROM Mov_OrdensMontagem_Cab " & If(Not String.IsNullOrWhiteSpace(whereMaquina), "WHERE " & whereMaquina & " ", " ") & "ORDER BY dtmDataRegisto DESC"
            ' The parameter is always added, even when the clause never references @TipoDoc, and a
            ' parameter the query does not use has no effect on it.
            comm.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = If(tipoDoc, String.Empty)

            reader = comm.ExecuteReader
            While reader.Read
                Dim doc As New Class_SolretorOrdem
                ' A row that fails to convert is skipped silently, so the list can be shorter than
                ' the result set.
                Try
                    doc.Id = reader("intId")
                    doc.Numero_Str = reader("strNumero")
                    ' A null external number or client code becomes an empty string. A null
                    ' strNumero or strHash makes the assignment throw, and the inner Catch then
                    ' drops that row.
                    doc.NumeroExterno = If(IsDBNull(reader("strNumExterno")), "", reader("strNumExterno"))
                    doc.Hash = reader("strHash")
                    doc.Cliente = If(IsDBNull(reader("strCodCliente")), "", reader("strCodCliente"))

                    ls_lst_out.Add(doc)
                Catch ex As Exception
                Finally
                    doc = Nothing
                End Try
            End While

            ' If the outer query fails, the method returns whatever rows were already added.
            reader.Close()
        Catch ex As Exception
        Finally
            conn.Close()

            reader = Nothing
            comm = Nothing
            conn = Nothing
        End Try

        Return ls_lst_out
    End Function

    ''' <summary>
    ''' Among checked nodes that are not marked independent and have a nonzero tempo_peca, finds the
    ''' largest qtd_produzir times tempo_peca. It splits that value into horas and minutos by 60 and
    ''' into turnos by 480. For a maximum of 530, horas is 8, minutos is 50 and turnos is about
    ''' 1.104.
    ''' </summary>
    Public Shared Sub getDuracao(arvore As TreeList, ByRef horas As Integer, ByRef minutos As Integer, ByRef turnos As Decimal)
        Dim ls_int_out As Integer = 0
        For Each node As TreeListNode In arvore.GetAllCheckedNodes
            Dim independente As Boolean = node(arvore.Columns.ColumnByName("col_arvore_independente").FieldName)

            If independente Then Continue For

            Dim qtd_produzir As Decimal = node(arvore.Columns.ColumnByName("col_arvore_qtd_produzir").FieldName)
            Dim tempo_peca As Decimal = node(arvore.Columns.ColumnByName("col_arvore_tempo_peca").FieldName)

            If tempo_peca = 0 Then Continue For

            Dim time As Decimal = qtd_produzir * tempo_peca
            ' Assigning the Decimal product to the Integer accumulator rounds it to a whole
            ' number.
            If time > ls_int_out Then ls_int_out = time
        Next

        horas = ls_int_out \ 60
        minutos = ls_int_out - (horas * 60)
        turnos = ls_int_out / 480
    End Sub
    ''' <summary>
    ''' Instance counterpart that works on Linhas. Among the selected lines it returns the largest
    ''' QtdProduzir times TempoPeca as an Integer and writes that line's QtdProduzir to the ByRef
    ''' argument. If no line qualifies, it returns 0 and leaves QtdProduzir unchanged.
    ''' </summary>
    Public Function getDuracao(ByRef QtdProduzir As Decimal, Optional incluirIndependentes As Boolean = False) As Integer
        Dim ls_int_out As Integer = 0
        For Each lin As Linha In Linhas.FindAll(Function(x) x.Selecionada = True)
            ' AndAlso binds tighter than OrElse, so a line is skipped when TempoPeca is zero, or
            ' when it is independent and incluirIndependentes is False.
            If lin.TempoPeca = 0 OrElse Not incluirIndependentes AndAlso lin.Independente Then Continue For

            Dim time As Decimal = lin.QtdProduzir * lin.TempoPeca
            If time > ls_int_out Then
                ls_int_out = time
                QtdProduzir = lin.QtdProduzir
            End If
        Next

        Return ls_int_out
    End Function

    ''' <summary>
    ''' For the machine, picks the order whose own end, or one of whose interruption ends, comes
    ''' first after data, then loads it through GetDados.
    ''' </summary>
    Public Shared Function getProxima(ByVal maquina As String, ByVal data As Date) As Class_SolretorOrdemMontagem
        Dim ls_ord_out As New Class_SolretorOrdemMontagem

        Dim conn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        Try
            conn.Open()
            comm.Connection = conn
            ' Each inner query takes the earliest end after @Data from its own table. UNION merges
            ' the two candidates and the outer TOP 1 keeps the earlier one. Interruptions are
            ' matched to the machine through their header's strMaquina.
            comm.CommandText = "SELECT TOP 1 [Hash]" & vbCrLf &
                               "FROM (SELECT * FROM (SELECT TOP 1 strHash AS [Hash], dtmDataFim FROM Mov_OrdensMontagem_Cab WHERE strMaquina = @Maquina AND dtmDataFim > @Data ORDER BY dtmDataFim ASC) AS T_Ordens" & vbCrLf &
                               "UNION" & vbCrLf &
                               "SELECT * FROM (SELECT TOP 1 strHashOM AS [Hash], dtmDataFim FROM Mov_OrdensMontagem_Interrupcoes WHERE (SELECT strMaquina FROM Mov_OrdensMontagem_Cab WHERE Mov_OrdensMontagem_Cab.strHash = strHashOM) = @Maquina AND dtmDataFim > @Data ORDER BY dtmDataFim ASC) AS T_Interrupcoes) AS T_Linhas ORDER BY dtmDataFim ASC"
            comm.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            ' SqlDbType.Date carries no time of day, so data is compared as midnight of its date.
            comm.Parameters.Add("@Data", SqlDbType.Date).Value = data
            ls_ord_out.Hash = comm.ExecuteScalar
            ' Any exception here is swallowed, and the method returns ls_ord_out as it stood when
            ' the failure happened.
            ls_ord_out = ls_ord_out.GetDados(Nothing, Nothing)
        Catch ex As Exception
        Finally
            conn.Close()
            comm = Nothing
            conn = Nothing
        End Try

        Return ls_ord_out
    End Function

    ''' <summary>
    ''' Lists the distinct strCodArtigo values of the Mov_OrdensFabrico_Cab rows whose
    ''' strDocMontagem equals DocOM. On error it returns whatever was read so far.
    ''' </summary>
    Public Shared Function GetArtigosDocsDependentes(ByVal DocOM As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of String)
        Dim ls_lst_out As New List(Of String)

        Dim sqlconn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim comm As New SqlClient.SqlCommand
        sqlconn.Open()
        comm.Connection = If(conn Is Nothing, sqlconn, conn)
        If Not trans Is Nothing Then
            comm.Transaction = trans
        End If

        Try
            comm.CommandText = "SELECT DISTINCT strCodArtigo FROM Mov_OrdensFabrico_Cab WHERE strDocMontagem = @DocMontagem"
            comm.Parameters.Add("@DocMontagem", SqlDbType.NVarChar).Value = DocOM

            Using reader As SqlDataReader = comm.ExecuteReader
                While reader.Read
                    ls_lst_out.Add(reader("strCodArtigo"))
                End While
                reader.Close()
            End Using
        Catch ex As Exception
        Finally
            sqlconn.Close()
            comm = Nothing
            sqlconn = Nothing
        End Try

        Return ls_lst_out
    End Function

    Public Shared Function getViewHistorico(ByVal hash As String) As DataTable
        ' Delegates to Class_SolretorEstado.getViewHistorico, passing the history view for this
        ' header table.
        Return Class_SolretorEstado.getViewHistorico("USR_SOLRETOR3_VIEW_OrdensMontagem_HistoricoEstados", hash)
    End Function

    Partial Public Class Linha

        Public Property Id As Integer = 0
        Public Property CodEmp As String = String.Empty
        Public Property TipoDoc As String = String.Empty
        Public Property Ano As String = String.Empty
        Public Property Numero As Integer = 0
        Public Property Artigo As String = String.Empty
        Public Property [Composto] As String = String.Empty
        Public Property [IdArtigo] As Integer = -1
        Public Property [IdComposto] As Integer = -1
        Public Property [NomeComposto] As String = String.Empty
        Public Property Independente As Boolean = False
        Public Property Fator As Decimal = 0
        Public Property QtdNecessaria As Decimal = 0
        Public Property QtdStock As Decimal = 0
        Public Property QtdFalta As Decimal = 0
        Public Property QtdProduzir As Decimal = 0
        Public Property DataQtds As Date? = Nothing
        ''' <summary>
        ''' Selecionada, Independente, QtdProduzir and TempoPeca are the values the instance
        ''' getDuracao reads to pick the longest line.
        ''' </summary>
        Public Property Selecionada As Boolean = False
        Public Property Operacao As String = String.Empty
        Public Property HashCab As String = String.Empty
        Public Property Pessoas As Decimal = 0
        Public Property TempoSetup As Integer = 0
        Public Property QtdMinRentavel As Decimal = 0
        Public Property PrecoUnitario As Decimal = 0
        Public Property TempoPeca As Decimal = 0
        Public Property Externo As Boolean = False
        Public Property ObsInternas As String = String.Empty
        Public Property ObsExternas As String = String.Empty
        Public Property HashIndependente As String = String.Empty
        Public Property DocGerado As String = String.Empty

        ''' <summary>
        ''' Child lines of the same type, so lines can form a tree.
        ''' </summary>
        Public Property Linhas As New List(Of Linha)

        Public Property DataRegisto As DateTime
        Public Property UserRegisto As String = String.Empty

        Public Property DataAlteracao As DateTime
        Public Property UserAlteracao As String = String.Empty

        Public Property Anulado As Boolean = False
        Public Property DataAnulado As DateTime
        Public Property UserAnulado As String = String.Empty
        Public Property TimeStamp As Byte() = Nothing

        Public Property Embalamentos As New DataTable

        Public Property message As String = String.Empty
        Public Property afected_rows As Integer = 0

        ''' <summary>
        ''' MemberwiseClone copies field values only, so the copy shares the same Linhas list,
        ''' Embalamentos DataTable and TimeStamp array with the original.
        ''' </summary>
        Public Function ShallowCopy() As Linha
            Return DirectCast(Me.MemberwiseClone(), Linha)
        End Function

    End Class

End Class

' Loads, looks up and records production orders of two kinds, fabrico and montagem, which sit in
' parallel header tables that the queries here combine with UNION. The order hash is the main key:
' GetLista and Producao.insert first get a hash and then build the full order with GetDados.
' GetDados also reads the order's interruptions and scales its quantity down by the time they
' take. Nested classes carry related records: lines with their packaging, interruptions, other
' machine bookings, consumptions, and the production record with its setup and production times.
' Most errors are caught inside each method, so callers get empty strings, 0, Nothing or partial
' lists rather than exceptions.
Imports System.Data.SqlClient
Imports PELVETOR.Class_SolretorGlobais
Imports DevExpress.XtraScheduler

''' <summary>
''' Holds one order header read from either the fabrico or the montagem tables, which share these
''' fields. For fabrico, Qtd is derived from intCiclos * intCavidades; for montagem, it comes from
''' fltQtdProduzir (see GetDados).
''' </summary>
Public Class Class_SolretorOrdem
    '***************************************Enumeraçao***************************************
    ''' <summary>
    ''' Uso exclusivo da Class_SolretorOrdem
    ''' </summary>
    Public Structure Tipos
        ''' <summary>
        ''' Numeric codes for the two order kinds. GetTipo returns one of them and getProxima
        ''' dispatches on them. Any other value, such as the 0 that GetTipo returns on error,
        ''' matches neither.
        ''' </summary>
        Public Const FABRICO = 1
        Public Const MONTAGEM = 2
    End Structure
    '***************************************Propriedades da base de dados***************************************
    Public Property Id As Integer = 0
    Public Property CodEmp As String = String.Empty
    Public Property TipoDoc As String = String.Empty
    ''' <summary>
    ''' Integer here although the column strAno is text. GetDados converts on assignment, and
    ''' Producao.insert sends the value back as NVarChar.
    ''' </summary>
    Public Property Ano As Integer = 0
    Public Property Data As Date
    Public Property Numero_Int As Integer = 0
    ''' <summary>
    ''' Numero_Int maps intNumero. This text form maps strNumero, the full document number that
    ''' getHash(numero), getMaquina and the view queries filter on.
    ''' </summary>
    Public Property Numero_Str As String = String.Empty
    Public Property NumeroExterno As String = String.Empty
    ''' <summary>
    ''' Identifies the order in every table that refers to it. GetDados, GetTipo and the instance
    ''' GetNrArtigos read it from here, so it must be set before those calls.
    ''' </summary>
    Public Property Hash As String = String.Empty
    Public Property Pulmao As Boolean = False
    Public Property Cliente As String = String.Empty
    Public Property Artigo As String = String.Empty
    Public Property Obs As String = String.Empty
    Public Property Notas As String = String.Empty
    ''' <summary>
    ''' After GetDados this is the planned quantity multiplied by the share of time not spent in
    ''' interruptions, so it can be lower than the stored value.
    ''' </summary>
    Public Property Qtd As Decimal = 0.0
    Public Property Maquina As String = String.Empty
    ''' <summary>
    ''' DataInicio and DataFim keep their default, the minimum DateTime, when the column is NULL,
    ''' because GetDados assigns them only for non-null values.
    ''' </summary>
    Public Property DataInicio As DateTime
    Public Property DataFim As DateTime
    Public Property Duracao As TimeSpan = TimeSpan.Zero
    ''' <summary>
    ''' Nullable so that a missing deadline stays Nothing instead of a default date.
    ''' </summary>
    Public Property DataLimite As Date? = Nothing
    Public Property Operadores As Decimal = 0.0 'Numero de operadores necessários para produzir a ordem
    Public Property Estado As Integer? = Nothing
    Public Property EstadoObs As String = String.Empty 'Observações do estado
    'Uso interno do administrador
    Public Property DataRegisto As Date
    'Utilizador que criou o registo
    Public Property UserRegisto As String = String.Empty
    'Data da última alteração
    Public Property DataAlteracao As Date? = Nothing
    'Utilizador que fez a ultima alteração
    Public Property UserAlteracao As String = String.Empty
    'Anula a entrada
    Public Property Anulado As Boolean = False
    'Data de anulamento da entrada
    Public Property DataAnulado As Date? = Nothing
    'Utilizador que anulou a entrada
    Public Property UserAnulado As String = String.Empty
    ''' <summary>
    ''' Raw bytes of the updateStamp column as read by GetDados.
    ''' </summary>
    Public Property TimeStamp As Byte() = Nothing

    ''' <summary>
    ''' GetDados replaces this with the list from Interrupcao.GetLista for an order row. For a row
    ''' that is itself an interruption, it stays an empty list.
    ''' </summary>
    Public Property Interrupcoes As List(Of Interrupcao) = New List(Of Interrupcao)

    ''' <summary>
    ''' Duracao holds the net duration; the stored total adds every interruption back.
    ''' </summary>
    Protected Function DuracaoComInterrupcoes() As TimeSpan
        ' Starts from the net duration and adds each interruption. For Duracao 6 h with
        ' interruptions of 1 h and 30 min, the result is 7 h 30 min.
        Dim duracaoTotal As TimeSpan = Duracao
        ' The property is public and can be set to Nothing; in that case the net duration is
        ' returned unchanged.
        If Interrupcoes IsNot Nothing Then
            For Each inter As Interrupcao In Interrupcoes
                duracaoTotal = duracaoTotal.Add(inter.Duracao)
            Next
        End If
        Return duracaoTotal
    End Function
    Public Property LinhasConsumo As List(Of Consumo) = New List(Of Consumo)

    ''' <summary>
    ''' These four work-calendar flags are copied from the matching bit columns by GetDados.
    ''' </summary>
    Public Property TrabalhaFds As Boolean = False
    Public Property TrabalhaFerias As Boolean = False
    Public Property TrabalhaPontes As Boolean = False
    Public Property TrabalhaFeriados As Boolean = False
    '***************************************Propriedades com dados relacionados na base de dados***************************************

    Public Shared Function GetLista(comMaquina As Boolean, semMaquina As Boolean, Optional intervalo As TimeInterval = Nothing, Optional tipoDoc As String = "") As List(Of Class_SolretorOrdem)
        Dim retorno As New List(Of Class_SolretorOrdem)
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()
        Dim reader As SqlDataReader
        Dim clausulas As String = String.Empty
        Dim clausula_tipoDoc As String = String.Empty

        ' Builds the WHERE text that both halves of the UNION share. The three branches keep
        ' orders with a machine only, orders without a machine only, or both (no machine filter).
        ' The tipoDoc filter is appended only inside these branches, so with both flags False the
        ' clause stays empty and tipoDoc has no effect.
        If comMaquina AndAlso Not semMaquina Then
            clausulas = "(strMaquina IS NOT NULL AND strMaquina <> '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        ElseIf semMaquina AndAlso Not comMaquina Then
            clausulas = "(strMaquina IS NULL OR strMaquina = '')" & If(Not String.IsNullOrWhiteSpace(tipoDoc), " AND strTipoDoc = @TipoDoc", "")
        ElseIf semMaquina AndAlso comMaquina Then
            clausulas = If(Not String.IsNullOrWhiteSpace(tipoDoc), "strTipoDoc = @TipoDoc", "")
        End If

        ' Overlap test: an order is kept when it starts no later than the interval end and ends no
        ' earlier than the interval start, so touching at an edge counts. For an interval
        ' 08:00–12:00, an order 11:00–14:00 is kept, and so is one from 12:00 to 13:00, because
        ' 12:00 <= 12:00.
        If intervalo IsNot Nothing Then
            ' Either starts the clause or appends with AND, depending on whether a machine or type
            ' filter is already present.
            If String.IsNullOrWhiteSpace(clausulas) Then
                clausulas = "(dtmDataInicio <= @IntervaloFim" &
                    " AND dtmDataFim >= @IntervaloInicio)"
            Else
                clausulas &= " AND (dtmDataInicio <= @IntervaloFim" &
                    " AND dtmDataFim >= @IntervaloInicio)"
            End If
        End If

        ' Any failure, including opening the connection, ends the loop and returns the list built
        ' so far.
        Try
            cn.Open()
            cmd.Connection = cn
            ' Only hash and start are selected. UNION drops identical pairs across the two tables,
            ' and the final ORDER BY sorts the combined rows by start.
            cmd.CommandText = "SELECT strHash, dtmDataInicio "
            cmd.CommandText &= "   FROM Mov_OrdensFabrico_Cab "
            If Not String.IsNullOrWhiteSpace(clausulas) Then cmd.CommandText &= "WHERE " & clausulas
            cmd.CommandText &= vbNewLine & "UNION " & vbNewLine
            cmd.CommandText &= "   (SELECT strHash, dtmDataInicio "
            cmd.CommandText &= "   FROM Mov_OrdensMontagem_Cab "
            If Not String.IsNullOrWhiteSpace(clausulas) Then cmd.CommandText &= "WHERE " & clausulas
            cmd.CommandText &= ") ORDER BY dtmDataInicio ASC"
            ' Parameters are added only for placeholders that can appear; the interval parameters
            ' follow the same rule.
            If Not String.IsNullOrWhiteSpace(tipoDoc) Then cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipoDoc
            If intervalo IsNot Nothing Then
                cmd.Parameters.Add("@IntervaloInicio", SqlDbType.DateTime).Value = intervalo.Start
                cmd.Parameters.Add("@IntervaloFim", SqlDbType.DateTime).Value = intervalo.End
            End If
            reader = cmd.ExecuteReader
            While reader.Read
                ' Each row becomes a full order through a separate GetDados call, which opens its
                ' own connection while this reader stays open. A row whose load throws is skipped
                ' and the loop goes on.
                Dim tmp As New Class_SolretorOrdem
                Try
                    tmp.Hash = reader("strHash")
                    ' GetDados returns a new object, so tmp is replaced by it rather than filled
                    ' in place.
                    tmp = tmp.GetDados()
                    retorno.Add(tmp)
                Catch ex As Exception

                End Try
            End While
            reader.Close()
        Catch ex As Exception

        Finally
            cn.Close()
            reader = Nothing
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Looks up the record whose hash is in Me.Hash and returns it as a new object; Me is not
    ''' changed. Four sources are unioned (two header tables and two interruption views), each
    ''' tagged with IsInterrupcao. A hash belonging to an interruption therefore also resolves to a
    ''' record.
    ''' </summary>
    Public Function GetDados(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Class_SolretorOrdem
        Dim retorno As New Class_SolretorOrdem
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        ' The local connection is opened even when conn is given; in that case the command runs on
        ' conn, inside trans if one is passed, and the local connection is only closed in Finally.
        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        Dim reader As SqlDataReader
        Dim aux_interrupcao As Boolean
        Try
            ' Every branch exposes the quantity as fltQtd. Montagem uses fltQtdProduzir, fabrico
            ' multiplies cycles by cavities, and the interruption views already carry fltQtd.
            ' UNION also drops duplicate rows across branches.
            cmd.CommandText = "SELECT * FROM (SELECT intId, strCodEmp, strTipoDoc, strAno, " & _
            "intNumero, strNumero, strNumExterno, strHash, dtmData, bitPulmao, strCodCliente, strCodArtigo, " & _
            "   strObs, strNotas, updateStamp, fltQtdProduzir AS [fltQtd], strMaquina, " & _
            "dtmDataInicio, dtmDataFim, intDuracaoTicks, dtmDataLimite, fltOperadores, " & _
            "   bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, " & _
            "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " & _
            "   bitAnulado, dtmDataAnulacao, strUserAnulacao, CAST(0 AS BIT) AS [IsInterrupcao] " & _
            "   FROM Mov_OrdensMontagem_Cab UNION " & _
            "   SELECT intId, strCodEmp, strTipoDoc, strAno, " & _
            "intNumero, strNumero, strNumExterno, strHash, dtmData, bitPulmao, strCodCliente, strCodArtigo, " & _
            "   strObs, strNotas, updateStamp, (intCiclos * intCavidades) AS [fltQtd], strMaquina, " & _
            "dtmDataInicio, dtmDataFim, intDuracaoTicks, dtmDataLimite, fltOperadores, " & _
            "   bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, " & _
            "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " & _
            "   bitAnulado, dtmDataAnulacao, strUserAnulacao, CAST(0 AS BIT) AS [IsInterrupcao] " & _
            "   FROM Mov_OrdensFabrico_Cab UNION " & _
            "   SELECT intId, strCodEmp, strTipoDoc, strAno, " & _
            "intNumero, strNumero, strNumExterno, strHash, dtmData, bitPulmao, strCodCliente, strCodArtigo, " & _
            "   strObs, strNotas, updateStamp, fltQtd, strMaquina, " & _
            "dtmDataInicio, dtmDataFim, intDuracaoTicks, dtmDataLimite, fltOperadores, " & _
            "   bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, " & _
            "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " & _
            "   bitAnulado, dtmDataAnulacao, strUserAnulacao, CAST(1 AS BIT) AS [IsInterrupcao] " & _
            "   FROM USR_SOLRETOR3_VIEW_OrdensFabrico_Interrupcoes UNION " & _
            "   SELECT intId, strCodEmp, strTipoDoc, strAno, " & _
            "intNumero, strNumero, strNumExterno, strHash, dtmData, bitPulmao, strCodCliente, strCodArtigo, " & _
            "   strObs, strNotas, updateStamp, fltQtd, strMaquina, " & _
            "dtmDataInicio, dtmDataFim, intDuracaoTicks, dtmDataLimite, fltOperadores, " & _
            "   bitTrabalhaFds, bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, " & _
            "dtmDataRegisto, strUserRegisto, dtmDataAlteracao, strUserAlteracao, " & _
            "   bitAnulado, dtmDataAnulacao, strUserAnulacao, CAST(1 AS BIT) AS [IsInterrupcao] " & _
            "   FROM USR_SOLRETOR3_VIEW_OrdensMontagem_Interrupcoes ) " & _
            "Tbl_Ordens WHERE strHash = @Hash"

            cmd.Parameters.Add("@Hash", SqlDbType.VarChar).Value = Hash

            reader = cmd.ExecuteReader
            ' Only the first matching row is read. When no row matches, the first field access
            ' throws, the catch below swallows it, and an empty Class_SolretorOrdem is returned.
            reader.Read()
            Try
                ' Columns read without a DBNull check must hold a value. A NULL in one of them
                ' throws here and leaves the fields after it at their defaults, while earlier
                ' fields are already set.
                retorno.Id = reader("intId")
                retorno.CodEmp = reader("strCodEmp")
                retorno.TipoDoc = reader("strTipoDoc")
                ' The text strAno is converted to Integer by the assignment, so a non-numeric
                ' value throws and stops the mapping at this point.
                retorno.Ano = reader("strAno")
                retorno.Numero_Int = reader("intNumero")
                retorno.Numero_Str = reader("strNumero")
                If Not IsDBNull(reader("strNumExterno")) Then retorno.NumeroExterno = reader("strNumExterno")
                retorno.Hash = reader("strHash")
                If Not IsDBNull(reader("dtmData")) Then retorno.Data = reader("dtmData")
                retorno.Pulmao = reader("bitPulmao")
                ' A NULL client or machine becomes an empty string instead of ending the mapping.
                retorno.Cliente = If(IsDBNull(reader("strCodCliente")), "", reader("strCodCliente"))
                retorno.Artigo = reader("strCodArtigo")
                retorno.Obs = reader("strObs")
                retorno.Notas = reader("strNotas")
                retorno.TimeStamp = reader("updateStamp")
                retorno.Qtd = reader("fltQtd")
                retorno.Maquina = If(IsDBNull(reader("strMaquina")), "", reader("strMaquina"))
                If Not IsDBNull(reader("dtmDataInicio")) Then retorno.DataInicio = reader("dtmDataInicio")
                If Not IsDBNull(reader("dtmDataFim")) Then retorno.DataFim = reader("dtmDataFim")
                ' Wrapped separately so that a NULL or unusable tick count leaves Duracao at zero
                ' without stopping the rest of the mapping.
                Try
                    retorno.Duracao = New TimeSpan(reader("intDuracaoTicks"))
                Catch ex As Exception

                End Try
                If Not IsDBNull(reader("dtmDataLimite")) Then retorno.DataLimite = CType(reader("dtmDataLimite"), Date?)
                If Not IsDBNull(reader("fltOperadores")) Then retorno.Operadores = reader("fltOperadores")
                retorno.DataRegisto = reader("dtmDataRegisto")
                retorno.UserRegisto = reader("strUserRegisto")
                ' The alteration user is read only together with its date, so a NULL date leaves
                ' both empty. The annulment date and user below follow the same pairing.
                If Not IsDBNull(reader("dtmDataAlteracao")) Then
                    retorno.DataAlteracao = CType(reader("dtmDataAlteracao"), Date?)
                    retorno.UserAlteracao = reader("strUserAlteracao")
                End If
                retorno.Anulado = reader("bitAnulado")
                If Not IsDBNull(reader("dtmDataAnulacao")) Then
                    retorno.DataAnulado = CType(reader("dtmDataAnulacao"), Date?)
                    retorno.UserAnulado = reader("strUserAnulacao")
                End If

                retorno.TrabalhaFds = reader("bitTrabalhaFds")
                retorno.TrabalhaFerias = reader("bitTrabalhaFerias")
                retorno.TrabalhaPontes = reader("bitTrabalhaPontes")
                retorno.TrabalhaFeriados = reader("bitTrabalhaFeriados")

                ' Interruption rows skip the block below; only an order row loads its
                ' interruptions and has its quantity prorated.
                aux_interrupcao = reader("IsInterrupcao")
                If Not aux_interrupcao Then
                    ' Passes the caller's conn and trans as given, so the interruptions are read
                    ' inside the same transaction when there is one.
                    retorno.Interrupcoes = Interrupcao.GetLista(retorno.Hash, conn, trans)
                    If retorno.Interrupcoes.Count > 0 Then
                        Dim duracao_total As New TimeSpan
                        Dim percentagem As Decimal = 1
                        Dim duracao_total_original As TimeSpan = retorno.Duracao
                        For Each item_interrupcao In retorno.Interrupcoes
                            duracao_total = duracao_total.Add(item_interrupcao.Duracao)
                        Next
                        ' Share of total time spent producing: the net duration divided by the net
                        ' duration plus all interruptions. With Duracao 6 h and two 1 h
                        ' interruptions, 6 / 8 = 0.75, so a Qtd of 1000 becomes 750. A zero
                        ' Duracao with non-zero interruptions gives 0, so Qtd becomes 0.
                        percentagem = (duracao_total_original.Ticks / (duracao_total_original.Add(duracao_total).Ticks))
                        retorno.Qtd *= percentagem
                    End If
                End If


            Catch ex As Exception

            End Try
            reader.Close()
        Catch ex As Exception

        Finally
            cn.Close()
            reader = Nothing
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Classifies the order in Me.Hash by looking for it in the fabrico header and fabrico
    ''' interruptions tables. Anything not found there is reported as MONTAGEM, including a hash
    ''' that exists nowhere. The result is 0 when the query fails.
    ''' </summary>
    Public Function GetTipo(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer
        Dim retorno As Integer = 0
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT CASE WHEN EXISTS (" &
                "   SELECT TOP 1 strHash   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strHash = @Hash UNION   " &
                " SELECT TOP 1 strHash   " &
                " FROM Mov_OrdensFabrico_Interrupcoes   " &
                " WHERE strHash = @Hash) THEN CAST(@TipoFabrico AS INT) ELSE CAST(@TipoMontagem AS INT) END"

            ' The kind codes are sent as text and cast to INT inside the SQL, so the scalar comes
            ' back as an int for the Integer result.
            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Hash
            cmd.Parameters.Add("@TipoFabrico", SqlDbType.NVarChar).Value = Tipos.FABRICO
            cmd.Parameters.Add("@TipoMontagem", SqlDbType.NVarChar).Value = Tipos.MONTAGEM
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Returns the machine of the order whose strNumero matches, checking both header tables. UNION
    ''' removes duplicate machine values and ExecuteScalar takes the first row. With no match the
    ''' scalar is Nothing and that is returned. A NULL machine fails the conversion to String; that
    ''' error is caught, leaving String.Empty.
    ''' </summary>
    Public Shared Function getMaquina(nr_ordem As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim retorno As String = String.Empty
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT strMaquina   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strNumero = @Numero " & vbNewLine & "UNION " & vbNewLine &
                "   SELECT strMaquina   " &
                " FROM Mov_OrdensMontagem_Cab   " &
                " WHERE strNumero = @Numero"

            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = nr_ordem
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Counts the selected items of an order given by its document number. The number is first
    ''' resolved to a hash with getHash(numero). An unknown number yields no hash, so no query runs
    ''' and the result stays 0.
    ''' </summary>
    Public Shared Function GetNrArtigos(NumDoc As String) As Integer
        Dim retorno As Integer = 0
        Dim str_hash As String = getHash(NumDoc)
        If Not String.IsNullOrWhiteSpace(str_hash) Then
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                ' Adds selected fabrico lines to selected montagem tree nodes. A subquery counts
                ' zero when the hash has no rows in its table, so the sum works for either kind of
                ' order.
                cmd.CommandText = "SELECT " &
                    "(SELECT COUNT(*) FROM Mov_OrdensFabrico_Lin WHERE strHashCab = @Hash AND bitSelecionado = 1) + (SELECT COUNT(*) FROM Mov_OrdensMontagem_Arvore WHERE strHashCab = @Hash AND bitSelecionada = 1)"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = str_hash
                retorno = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' Same count as the shared overload, but takes Me.Hash directly instead of resolving a number;
    ''' an empty hash returns 0 without a query.
    ''' </summary>
    Public Function GetNrArtigos() As Integer
        Dim retorno As Integer = 0
        If Not String.IsNullOrWhiteSpace(Me.Hash) Then
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT " &
                    "(SELECT COUNT(*) FROM Mov_OrdensFabrico_Lin WHERE strHashCab = @Hash AND bitSelecionado = 1) + (SELECT COUNT(*) FROM Mov_OrdensMontagem_Arvore WHERE strHashCab = @Hash AND bitSelecionada = 1)"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Me.Hash
                retorno = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
        End If
        Return retorno
    End Function

    ''' <summary>
    ''' True when some order on the machine is running at the given moment, with start inclusive and
    ''' end exclusive. For an order 08:00–12:00, a data of 08:00 gives True and 12:00 gives False,
    ''' so one order can end exactly when the next begins.
    ''' </summary>
    Public Shared Function IntersetaOrdem(maquina As String, [data] As Date) As Boolean
        Dim retorno As Boolean = False
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (" &
                "   SELECT TOP 1 intId   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strMaquina = @Maquina AND dtmDataInicio <= @Data AND dtmDataFim > @Data" & vbNewLine &
                "UNION" & vbNewLine &
                "   SELECT TOP 1 intId   " &
                " FROM Mov_OrdensMontagem_Cab   " &
                " WHERE strMaquina = @Maquina AND dtmDataInicio <= @Data AND dtmDataFim > @Data" &
                ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            ' SqlDbType.DateTime keeps the time, so the check is made at the moment [data] holds.
            cmd.Parameters.Add("@Data", SqlDbType.DateTime).Value = [data]
            ' On any failure the result stays False, the same as finding no overlapping order.
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' True when the machine has at least one order, fabrico or montagem, starting on or after the
    ''' given day; False on failure.
    ''' </summary>
    Public Shared Function ExistemOrdensAPartirDe(maquina As String, [data] As Date) As Boolean
        Dim retorno As Boolean = False
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()
        Try
            cn.Open()
            cmd.Connection = cn
            cmd.CommandText = "SELECT CASE WHEN EXISTS (" &
                "   SELECT TOP 1 intId   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strMaquina = @Maquina AND dtmDataInicio >= @Data" & vbNewLine &
                "UNION" & vbNewLine &
                "   SELECT TOP 1 intId   " &
                " FROM Mov_OrdensMontagem_Cab   " &
                " WHERE strMaquina = @Maquina AND dtmDataInicio >= @Data" &
                ") THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina
            ' SqlDbType.Date drops the time, so the comparison is against midnight of that day.
            ' For a data of 14:30, an order that started at 09:00 the same day still counts.
            cmd.Parameters.Add("@Data", SqlDbType.Date).Value = [data]
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function
    ''' <summary>
    ''' Delegates to the fabrico or montagem class according to the machine type code. Any other
    ''' code returns Nothing without a query.
    ''' </summary>
    Public Shared Function getProxima(maquina As String, tipo_maq As Integer, [data] As Date) As Class_SolretorOrdem
        Dim retorno As Class_SolretorOrdem = Nothing

        If tipo_maq = Tipos.FABRICO Then
            retorno = Class_SolretorOrdemFabrico.getProxima(maquina, [data])
        ElseIf tipo_maq = Tipos.MONTAGEM Then
            retorno = Class_SolretorOrdemMontagem.getProxima(maquina, [data])
        Else
            Return retorno
        End If

        Return retorno
    End Function
    ''' <summary>
    ''' Maps a hash to its document number. UNION ALL keeps rows from both tables and ExecuteScalar
    ''' returns the first one; with no match the result is Nothing.
    ''' </summary>
    Public Shared Function getNumero(hash As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim retorno As String = String.Empty
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT strNumero   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strHash = @Hash UNION ALL   " &
                " SELECT strNumero FROM Mov_OrdensMontagem_Cab " &
                "  WHERE strHash = @Hash "

            cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function
    ''' <summary>
    ''' Finds the hash from the document's key parts (company, type, year text and integer number)
    ''' in both header tables. The first row of the UNION ALL is returned, or Nothing when there is
    ''' no match.
    ''' </summary>
    Public Shared Function getHash(codEmp As String, tipoDoc As String, ano As String, numero_Int As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim retorno As String = String.Empty
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT strHash   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc " &
                "AND strAno = @Ano AND intNumero = @Numero UNION ALL   " &
                " SELECT strHash FROM Mov_OrdensMontagem_Cab " &
                "  WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc " &
                "AND strAno = @Ano AND intNumero = @Numero "

            cmd.Parameters.Add("@CodEmp", SqlDbType.VarChar).Value = codEmp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.VarChar).Value = tipoDoc
            cmd.Parameters.Add("@Ano", SqlDbType.VarChar).Value = ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = numero_Int
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Same lookup, but by the full document number text; GetNrArtigos relies on this overload.
    ''' </summary>
    Public Shared Function getHash(numero As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim retorno As String = String.Empty
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()

        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans

        Try
            cmd.CommandText = "SELECT strHash   " &
                " FROM Mov_OrdensFabrico_Cab   " &
                " WHERE strNumero = @Numero UNION ALL   " &
                " SELECT strHash FROM Mov_OrdensMontagem_Cab " &
                "  WHERE strNumero = @Numero "

            cmd.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = numero
            retorno = cmd.ExecuteScalar
        Catch ex As Exception

        Finally
            cn.Close()
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Obtêm todas as ordens planeadas como lista de Class_SolretorOrdemFabrico (Só dados que interessam)
    ''' Faz a união de ordens normais com interrupções de ordens de fabrico.
    ''' também faz a mesma para ordens de montagem. Não trás nas Interrupções horário de trabalho
    ''' Só traz ordens cuja hash está sem Mov_Ordens_Producao.dtm_FimProducao
    ''' </summary>
    ''' <param name="maquina">
    ''' Hash da máquina. (Se estiver vazio trás todas)
    ''' </param>
    Public Shared Function GetPlaneadas(Optional maquina As String = "") As List(Of Class_SolretorOrdem)
        Dim retorno As New List(Of Class_SolretorOrdem)
        Dim cn As New SqlConnection(conexao)
        Dim cmd As New SqlCommand()
        Dim reader As SqlDataReader

        Try
            cn.Open()
            cmd.Connection = cn
            ' Four branches are stacked with UNION ALL: fabrico headers, fabrico interruptions,
            ' montagem headers and montagem interruptions. Interruption rows keep their own hash
            ' and dates but take article, number and quantity from their parent header through
            ' subqueries on strHashOF or strHashOM. CONVERT style 120 writes the start year first,
            ' so the text still sorts in time order. The outer NOT IN drops rows whose Hash has a
            ' production record with an end.
            cmd.CommandText = "SELECT [Hash], strNumero, strCodArtigo, dtmDataInicio, dtmDataFim, CAST([fltQtd] AS DECIMAL(10,2)) AS [fltQtd] " &
                "FROM ( " &
                "SELECT strHash AS [Hash], strCodArtigo, " &
                    "CONVERT(VARCHAR(19), dtmDataInicio, 120) AS [dtmDataInicio], " &
                    "dtmDataFim, strNumero, intCiclos * intCavidades AS [fltQtd] " &
                    "FROM Mov_OrdensFabrico_Cab" &
                    If(Not String.IsNullOrWhiteSpace(maquina), " WHERE strMaquina = @Maquina ", " ") &
                    "UNION ALL " &
                    "SELECT strHash AS [Hash], " &
                    "(SELECT strCodArtigo FROM Mov_OrdensFabrico_Cab " &
                        "WHERE Mov_OrdensFabrico_Cab.strHash = strHashOF) AS [strCodArtigo], " &
                    "CONVERT(VARCHAR(19), dtmDataInicio, 120) AS [dtmDataInicio], " &
                    "dtmDataFim, " &
                    "(SELECT strNumero FROM Mov_OrdensFabrico_Cab " &
                        "WHERE Mov_OrdensFabrico_Cab.strHash = strHashOF) AS [strNumero], " &
                    "(SELECT intCiclos * intCavidades FROM Mov_OrdensFabrico_Cab " &
                        "WHERE Mov_OrdensFabrico_Cab.strHash = strHashOF) AS [fltQtd] " &
                    "FROM Mov_OrdensFabrico_Interrupcoes" &
                    If(Not String.IsNullOrWhiteSpace(maquina), " WHERE " &
                        "(SELECT strMaquina FROM Mov_OrdensFabrico_Cab " &
                        "WHERE Mov_OrdensFabrico_Cab.strHash = strHashOF) = @Maquina ", " ") &
                    "UNION ALL " &
                    "SELECT strHash AS [Hash], strCodArtigo, " &
                    "CONVERT(VARCHAR(19), dtmDataInicio, 120) AS [dtmDataInicio], " &
                    "dtmDataFim, strNumero, fltQtdProduzir AS [fltQtd] " &
                    "FROM Mov_OrdensMontagem_Cab" &
                    If(Not String.IsNullOrWhiteSpace(maquina), " WHERE strMaquina = @Maquina ", " ") &
                    "UNION ALL " &
                    "SELECT strHash AS [Hash], " &
                    "(SELECT strCodArtigo FROM Mov_OrdensMontagem_Cab " &
                        "WHERE Mov_OrdensMontagem_Cab.strHash = strHashOM) AS [strCodArtigo], " &
                    "CONVERT(VARCHAR(19), dtmDataInicio, 120) AS [dtmDataInicio], " &
                    "dtmDataFim, " &
                    "(SELECT strNumero FROM Mov_OrdensMontagem_Cab " &
                        "WHERE Mov_OrdensMontagem_Cab.strHash = strHashOM) AS [strNumero], " &
                    "(SELECT fltQtdProduzir FROM Mov_OrdensMontagem_Cab " &
                        "WHERE Mov_OrdensMontagem_Cab.strHash = strHashOM) AS [fltQtd] " &
                    "FROM Mov_OrdensMontagem_Interrupcoes" &
                    If(Not String.IsNullOrWhiteSpace(maquina), " WHERE " &
                        "(SELECT strMaquina FROM Mov_OrdensMontagem_Cab " &
                        "WHERE Mov_OrdensMontagem_Cab.strHash = strHashOM) = @Maquina ", " ") &
                ") Tbl_Planeadas " &
                "WHERE [Hash] NOT IN (SELECT strHashOrdem FROM Mov_Ordens_Producao WHERE dtmFimProducao IS NOT NULL) " &
                "ORDER BY dtmDataInicio ASC"

            ' Always added; when maquina is empty the text has no placeholder, so no machine
            ' filter applies.
            cmd.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = maquina

            reader = cmd.ExecuteReader
            While reader.Read()
                ' Every row, fabrico or montagem, becomes a Class_SolretorOrdemFabrico with only hash,
                ' number, dates, article and quantity set.
                Dim tmp As New Class_SolretorOrdemFabrico
                Try
                    tmp.Hash = reader("Hash")
                    tmp.Numero_Str = reader("strNumero")
                    ' The start arrives as text because of the CONVERT, and this assignment turns
                    ' it back into a DateTime.
                    If Not IsDBNull(reader("dtmDataInicio")) Then tmp.DataInicio = reader("dtmDataInicio")
                    If Not IsDBNull(reader("dtmDataFim")) Then tmp.DataFim = reader("dtmDataFim")
                    tmp.Artigo = reader("strCodArtigo")
                    ' Quantity was cast to DECIMAL(10,2) in the SQL, so it is already rounded to
                    ' two places.
                    tmp.Qtd = reader("fltQtd")
                    retorno.Add(tmp)
                Catch ex As Exception

                End Try
            End While
            reader.Close()
        Catch ex As Exception

        Finally
            cn.Close()
            reader = Nothing
            cmd = Nothing
            cn = Nothing
        End Try
        Return retorno
    End Function

    ''' <summary>
    ''' Procura nas ordens de fabrico e de montagem a data e o utilizador da última alteração ao planeamento.
    ''' Em caso de erro os valores recebidos ficam inalterados.
    ''' </summary>
    ''' <param name="data">Data da última alteração ao planeamento</param>
    ''' <param name="user">Nome do utilizador (Já convertido)</param>
    Public Shared Sub getUltimaAtualizacaoPlaneamento(ByRef data As Date, ByRef user As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing)
        Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
        Dim cmd As New SqlClient.SqlCommand()
        cn.Open()
        cmd.Connection = If(conn, cn)
        If trans IsNot Nothing Then cmd.Transaction = trans
        Dim Reader As SqlClient.SqlDataReader
        Try

            ' Puts the last-change columns of both tables together and keeps the newest. SQL
            ' Server sorts NULL as the lowest value, so with DESC a NULL comes first only when
            ' every row is NULL.
            cmd.CommandText = "SELECT TOP 1 [Data], [User] " &
                "FROM (  " &
                " SELECT dtmDataUltAltPlaneamento AS [Data], strUserUltAltPlaneamento AS [User] " &
                "   FROM Mov_OrdensFabrico_Cab UNION ALL " &
                   " SELECT dtmDataUltAltPlaneamento AS [Data], strUserUltAltPlaneamento AS [User] " &
                "   FROM Mov_OrdensMontagem_Cab) s ORDER BY Data DESC"
            Reader = cmd.ExecuteReader
            Reader.Read()
            Try
                ' The date is assigned before the user-name lookup, so if getNomeUser throws, data
                ' is already updated while user keeps the caller's value.
                data = Reader("Data")
                user = Class_SolretorPerfil.getNomeUser(Reader("User"), conn, trans)
            Catch ex As Exception

            End Try

            Reader.Close()
        Catch ex As Exception

        Finally
            cn.Close()
            Reader = Nothing
            cmd = Nothing
            cn = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns a table of the order's articles with produced and planned quantities, from the
    ''' fabrico and montagem production views, filtered by the full number. Only SqlException is
    ''' caught and shown in a message box, and the table is returned as filled so far; other
    ''' exceptions reach the caller.
    ''' </summary>
    Public Shared Function getViewArtigos(numero As String) As DataTable
        Dim retorno As New DataTable
        Dim codemp As String = ScrCharEmp
        ' numero needs at least 10 characters, and its last 5 must be numeric; otherwise these
        ' lines throw before the query runs.
        Dim tipodoc As String = Left(numero, numero.Length - 10)
        Dim ano As String = Left(Right(numero, 9), 4)
        Dim num As Integer = Right(numero, 5)
        Dim str_sql As String = "   SELECT strArtigo AS [col_codigo], " &
            "   COALESCE(strDescricaoArtigo, '') AS [col_descricao], " &
            "   CAST(COALESCE(QtdProduzida, 0) AS DECIMAL(10, 2)) AS [col_qtd_produzida], " &
            "   CAST(COALESCE(QtdPrevista, 0) AS DECIMAL(10, 2)) AS [col_qtd] " &
            "   FROM USR_SOLRETOR3_VIEW_OrdensFabrico_Producao  " &
            "   WHERE strNumero = @Numero" & vbNewLine &
            "UNION " & vbNewLine &
            "   SELECT strCodArtigo AS [col_codigo], " &
            "   COALESCE(strNomeArtigo, '') AS [col_descricao], " &
            "   CAST(COALESCE(QtdProduzida, 0) AS DECIMAL(10,2)) AS [col_qtd_produzida], " &
            "   CAST(COALESCE(QtdPrevista, 0) AS DECIMAL(10, 2)) AS [col_qtd] " &
            "   FROM USR_SOLRETOR3_VIEW_OrdensMontagem_Producao " &
            "   WHERE strNumero = @Numero"

        Try
            ' The adapter opens and closes its own connection from the connection string during
            ' Fill.
            Dim dataAdapter As New SqlDataAdapter(str_sql, conexao)
            dataAdapter.SelectCommand.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = numero
            ' The invariant culture keeps how the table formats and compares values independent of
            ' the machine's regional settings.
            retorno.Locale = System.Globalization.CultureInfo.InvariantCulture
            dataAdapter.Fill(retorno)
        Catch ex As SqlException
            MsgBox(ex.Message)
        End Try

        Return retorno
    End Function


    '***************************************Inner Class tipos compostos***************************************
    Public Class Linha
        ''' <summary>
        ''' The type, year, number and article together identify one article of one order;
        ''' GetListaEmbalamentos filters on them.
        ''' </summary>
        Public Property CodEmp As String = String.Empty
        Public Property TipoDoc As String = String.Empty
        Public Property Ano As String = String.Empty
        Public Property Numero As Integer = 0
        Public Property Artigo As String = String.Empty

        ''' <summary>
        ''' One packaging option for an order article, with its capacity and flags for labels and
        ''' logistics use.
        ''' </summary>
        Public Class Embalamento
            Public Property Id As Integer = 0
            Public Property Codigo As String = String.Empty
            Public Property HashOF As String = String.Empty
            Public Property TipoDoc As String = String.Empty
            Public Property Ano As String = String.Empty
            Public Property Numero As Integer = 0
            Public Property Artigo As String = String.Empty
            Public Property Capacidade As Decimal = 0.0
            Public Property Tipo As String = String.Empty
            Public Property Observacoes As String = String.Empty
            Public Property Etiquetas As Boolean = False
            Public Property Logistico As Boolean = False
            'Uso interno do administrador
            Public Property DataRegisto As Date
            'Utilizador que criou o registo
            Public Property UserRegisto As String = String.Empty
            'Data da última alteração
            Public Property DataAlteracao As Date? = Nothing
            'Utilizador que fez a ultima alteração
            Public Property UserAlteracao As String = String.Empty
            'Anula a entrada
            Public Property Eliminado As Boolean = False
            'Data de anulamento da entrada
            Public Property DataEliminado As Date? = Nothing
            'Utilizador que anulou a entrada
            Public Property UserEliminado As String = String.Empty

            ''' <summary>
            ''' Returns the capacity of the packaging flagged as logistic and not deleted for this
            ''' type, number and article. The fabrico table is matched on article code and the
            ''' montagem table on operation code. ExecuteScalar takes the first row; with no match
            ''' the Nothing it returns becomes 0.
            ''' </summary>
            Public Function GetCapacidadeLogistico(Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Decimal
                Dim retorno As Decimal = 0.0
                Dim cn As New SqlConnection(conexao)
                Dim cmd As New SqlCommand()

                cn.Open()
                cmd.Connection = If(conn, cn)
                If trans IsNot Nothing Then cmd.Transaction = trans

                Try
                    cmd.CommandText = "SELECT fltCapacidade   " &
                        " FROM Tbl_OrdensFabrico_Embalamento   " &
                        " WHERE strTipoDoc = @TipoDoc AND intNumero = @Numero AND strCodArtigo = @Artigo" &
                        " AND bitLogistico = 1 AND bitEliminado = 0" & vbNewLine &
                        "UNION " & vbNewLine &
                        "   (SELECT fltCapacidade   " &
                        " FROM Tbl_OrdensMontagem_Embalamento   " &
                        " WHERE strTipoDoc = @TipoDoc AND intNumero = @Numero AND strCodOperacao = @Artigo" &
                        " AND bitLogistico = 1 AND bitEliminado = 0)"

                    ' Reads the backing fields of this Embalamento, so TipoDoc, Numero and Artigo
                    ' must be set before the call.
                    cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                    cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                    cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo
                    retorno = cmd.ExecuteScalar

                Catch ex As Exception

                Finally
                    cn.Close()
                    cmd = Nothing
                    cn = Nothing
                End Try
                Return retorno
            End Function

        End Class


        ''' <summary>
        ''' Lists this line's non-deleted packagings from both tables, filtering by type, year,
        ''' number and article (operation code on the montagem side). UNION drops identical rows,
        ''' and a row with a NULL field is skipped.
        ''' </summary>
        Public Function GetListaEmbalamentos() As List(Of Embalamento)
            Dim retorno As New List(Of Embalamento)
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Dim reader As SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "     SELECT strCodEmb, fltCapacidade, strCodTipoEmb " &
                    "   FROM Tbl_OrdensFabrico_Embalamento " &
                    "   WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" &
                    " AND strCodArtigo = @Artigo AND bitEliminado = 0" & vbNewLine &
                    "UNION " & vbNewLine &
                    "   SELECT strCodEmb, fltCapacidade, strCodTipoEmb " &
                    "   FROM Tbl_OrdensMontagem_Embalamento " &
                    "   WHERE strTipoDoc = @TipoDoc AND strAno = @Ano AND intNumero = @Numero" &
                    " AND strCodOperacao = @Artigo AND bitEliminado = 0"

                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = _TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = _Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = _Numero
                cmd.Parameters.Add("@Artigo", SqlDbType.NVarChar).Value = _Artigo

                reader = cmd.ExecuteReader
                While reader.Read()
                    Dim tmp As New Embalamento
                    Try
                        tmp.Codigo = reader("strCodEmb")
                        tmp.Capacidade = reader("fltCapacidade")
                        tmp.Tipo = reader("strCodTipoEmb")
                        retorno.Add(tmp)
                    Catch ex As Exception

                    End Try
                End While
                reader.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function
    End Class

    ''' <summary>
    ''' An interruption of an order. HashOrdem links it to its parent and HashInterrupcao is its own
    ''' hash; Duracao is built from the stored tick count.
    ''' </summary>
    Public Class Interrupcao
        Public Property Id As Integer = 0
        Public Property HashOrdem As String = String.Empty
        ''' <summary>
        ''' Code of the interruption type; GetDescricao turns it into its text.
        ''' </summary>
        Public Property Interrupcao As Integer = 0
        Public Property DataInicio As DateTime
        Public Property DataFim As DateTime
        Public Property Obs As String = String.Empty
        Public Property HashInterrupcao As String = String.Empty
        Public Property Duracao As TimeSpan = TimeSpan.Zero
        Public Property DataRegisto As DateTime
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As DateTime
        Public Property UserAlteracao As String = String.Empty

        ''' <summary>
        ''' Reads the interruption whose Id is in Me.Id from either interruption table into a new
        ''' object. HashInterrupcao is not among the selected columns, so it stays empty here.
        ''' </summary>
        Public Function getDados() As Interrupcao
            Dim retorno As New Interrupcao
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Dim reader As SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intId, strHashOM AS [strHashOrdem], " &
                    "intInterrupcao, dtmDataInicio, dtmDataFim, strObs, intDuracaoTicks, " &
                    "dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao " &
                    "FROM Mov_OrdensMontagem_Interrupcoes WHERE intId = @ID UNION " &
                    "SELECT intId, strHashOF AS [strHashOrdem], " &
                    "intInterrupcao, dtmDataInicio, dtmDataFim, strObs, intDuracaoTicks, " &
                    "dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao " &
                    "FROM Mov_OrdensFabrico_Interrupcoes WHERE intId = @ID"
                cmd.Parameters.Add("@ID", SqlDbType.Int).Value = _Id
                reader = cmd.ExecuteReader
                reader.Read()
                Try
                    ' The core fields must be non-null; a failure here leaves the remaining fields
                    ' of the returned object at their defaults.
                    retorno.Id = reader("intId")
                    retorno.HashOrdem = reader("strHashOrdem")
                    retorno.Interrupcao = reader("intInterrupcao")
                    retorno.DataInicio = reader("dtmDataInicio")
                    retorno.DataFim = reader("dtmDataFim")
                    retorno.Obs = reader("strObs")
                    retorno.Duracao = New TimeSpan(reader("intDuracaoTicks"))
                    ' Audit fields sit in their own Try blocks, so a NULL there does not discard
                    ' the fields already read.
                    Try
                        retorno.DataRegisto = reader("dtmDataRegisto")
                        retorno.UserRegisto = reader("strUserRegisto")
                    Catch ex As Exception

                    End Try
                    Try
                        retorno.DataAlteracao = reader("dtmDataAlteracao")
                        retorno.UserAlteracao = reader("strUserAlteracao")
                    Catch ex As Exception

                    End Try

                Catch ex As Exception

                End Try
                reader.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Returns all interruptions of one order by its hash from both tables. The fabrico table
        ''' matches strHashOF and the montagem table strHashOM, and both columns are renamed
        ''' strHashOrdem.
        ''' </summary>
        Public Shared Function GetLista(hash_ordem As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As List(Of Interrupcao)
            Dim retorno As New List(Of Interrupcao)
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()

            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then cmd.Transaction = trans
            Dim reader As SqlDataReader

            Try
                cmd.CommandText = "SELECT intId, strHashOF AS [strHashOrdem], " &
                    "intInterrupcao, dtmDataInicio, dtmDataFim, strObs, intDuracaoTicks, " &
                    "dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao, strHash " &
                    "FROM Mov_OrdensFabrico_Interrupcoes WHERE strHashOF = @Hash UNION " &
                    "SELECT intId, strHashOM AS [strHashOrdem], " &
                    "intInterrupcao, dtmDataInicio, dtmDataFim, strObs, intDuracaoTicks, " &
                    "dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao, strHash " &
                    "FROM Mov_OrdensMontagem_Interrupcoes WHERE strHashOM = @Hash"
                cmd.Parameters.Add("@Hash", SqlDbType.VarChar).Value = hash_ordem
                reader = cmd.ExecuteReader
                While reader.Read
                    Dim tmp As New Interrupcao
                    ' A row that fails on a required field is not added; the loop continues with
                    ' the next row.
                    Try
                        tmp.Id = reader("intId")
                        tmp.HashInterrupcao = reader("strHash")
                        tmp.HashOrdem = reader("strHashOrdem")
                        tmp.Interrupcao = reader("intInterrupcao")
                        tmp.DataInicio = reader("dtmDataInicio")
                        tmp.DataFim = reader("dtmDataFim")
                        tmp.Obs = If(IsDBNull(reader("strObs")), "", reader("strObs"))
                        tmp.Duracao = New TimeSpan(reader("intDuracaoTicks"))
                        Try
                            tmp.DataRegisto = reader("dtmDataRegisto")
                            tmp.UserRegisto = reader("strUserRegisto")
                        Catch ex As Exception

                        End Try
                        Try
                            tmp.DataAlteracao = reader("dtmDataAlteracao")
                            tmp.UserAlteracao = reader("strUserAlteracao")
                        Catch ex As Exception

                        End Try
                        retorno.Add(tmp)
                    Catch ex As Exception

                    Finally
                        tmp = Nothing
                    End Try
                End While
                reader.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Returns the text for an interruption code from the types table. With no match the result
        ''' is Nothing; on a failure it stays String.Empty.
        ''' </summary>
        Public Shared Function GetDescricao(codigo_interrupcao As Integer) As String
            Dim retorno As String = String.Empty
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT Descricao FROM Mov_TiposInterrupcao WHERE Codigo = @Codigo"
                cmd.Parameters.Add("@Codigo", SqlDbType.Int).Value = codigo_interrupcao
                retorno = cmd.ExecuteScalar
            Catch ex As Exception

            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function
    End Class

    ''' <summary>
    ''' A machine booking that is not an order, read from Mov_Ordens_Outros, with its own hash,
    ''' times and description.
    ''' </summary>
    Public Class Outro
        Public Property Id As Integer = 0
        Public Property Hash As String = String.Empty
        Public Property Maquina As String = String.Empty
        Public Property DataInicio As DateTime
        Public Property DataFim As DateTime
        Public Property Duracao As TimeSpan = TimeSpan.Zero
        Public Property Descricao As String = String.Empty
        Public Property Comentario As String = String.Empty
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property DataAlteracao As DateTime
        Public Property UserAlteracao As String = String.Empty
        Public Property Anulado As Boolean = False
        Public Property DataAnulado As DateTime
        Public Property UserAnulado As String = String.Empty
        Public Property TimeStamp As Byte() = Nothing


        ''' <summary>
        ''' Returns the non-deleted bookings sorted by start. With an interval, only those
        ''' overlapping it are kept, and touching at an edge counts, as in the order list.
        ''' </summary>
        Public Shared Function GetLista(Optional intervalo As TimeInterval = Nothing) As List(Of Outro)
            Dim retorno As New List(Of Outro)
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Dim reader As SqlDataReader

            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intId, strHash, " &
                    "strMaquina, dtmDataInicio, dtmDataFim, strDescricao, strNotas, updateStamp, " &
                    "dtmDataRegisto, strUserRegisto, " &
                    "dtmDataAlteracao, strUserAlteracao " &
                    "FROM Mov_Ordens_Outros WHERE bitEliminado = 0 " &
                    If(intervalo IsNot Nothing, " AND (dtmDataInicio <= @IntervaloFim" &
                    " AND dtmDataFim >= @IntervaloInicio) ", "") &
                    "ORDER BY dtmDataInicio ASC"
                If intervalo IsNot Nothing Then
                    cmd.Parameters.Add("@IntervaloInicio", SqlDbType.DateTime).Value = intervalo.Start
                    cmd.Parameters.Add("@IntervaloFim", SqlDbType.DateTime).Value = intervalo.End
                End If
                reader = cmd.ExecuteReader
                While reader.Read
                    Dim tmp As New Outro
                    Try
                        ' Fields up to TimeStamp are required; a NULL in any of them, a machine
                        ' included, skips the whole row.
                        tmp.Id = reader("intId")
                        tmp.Hash = reader("strHash")
                        tmp.Maquina = reader("strMaquina")
                        tmp.DataInicio = reader("dtmDataInicio")
                        tmp.DataFim = reader("dtmDataFim")
                        ' Derived from the dates rather than read from a column; a booking from
                        ' 08:00 to 10:30 gets 2 h 30 min.
                        tmp.Duracao = (New TimeInterval(tmp.DataInicio, tmp.DataFim)).Duration
                        tmp.Descricao = reader("strDescricao")
                        tmp.Comentario = reader("strNotas")
                        tmp.TimeStamp = reader("updateStamp")
                        Try
                            tmp.DataRegisto = reader("dtmDataRegisto")
                            tmp.UserRegisto = reader("strUserRegisto")
                        Catch ex As Exception

                        End Try
                        Try
                            tmp.DataAlteracao = reader("dtmDataAlteracao")
                            tmp.UserAlteracao = reader("strUserAlteracao")
                        Catch ex As Exception

                        End Try
                        retorno.Add(tmp)
                    Catch ex As Exception

                    Finally
                        tmp = Nothing
                    End Try
                End While
                reader.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

    End Class

    ''' <summary>
    ''' One component consumption line, with its share and quantities.
    ''' </summary>
    Public Class Consumo
        Public Property Artigo As String = String.Empty
        Public Property Comp As String = String.Empty
        Public Property TipoComp As String = String.Empty
        Public Property Descricao As String = String.Empty
        Public Property Percentagem As Decimal = 0
        Public Property Qtd As Decimal = 0
        Public Property QtdTotal As Decimal = 0

        ''' <summary>
        ''' Returns the components consumed by an order from the fabrico and montagem consumption
        ''' views, keyed by company, type, year and number. Fabrico rows get an empty
        ''' generated-document column; montagem rows carry DocGerado. Only SqlException is caught
        ''' and shown; the local connection is closed in Finally either way.
        ''' </summary>
        Public Shared Function getViewConsumos(numero As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As DataTable
            Dim retorno As New DataTable
            ' The company comes from the global ScrCharEmp, not from the number.
            Dim codemp As String = ScrCharEmp
            ' The number is split by position from the right: the last 5 characters are the
            ' integer number, the 4 before them the year, and all but the last 10 the type, so one
            ' character between type and year is skipped. For OF/123400037, tipodoc is OF, ano is
            ' 1234 and num is 37.
            Dim tipodoc As String = Left(numero, numero.Length - 10)
            Dim ano As String = Left(Right(numero, 9), 4)
            Dim num As Integer = Right(numero, 5)
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            ' Opened outside the Try, so a failed open reaches the caller.
            cn.Open()
            cmd.Connection = If(conn, cn)
            If trans IsNot Nothing Then cmd.Transaction = trans
            cmd.CommandText = "SELECT CodComponente AS [col_consumos_artigo], " &
                "   COALESCE(DescComponente, '') AS [col_consumos_descricao], " &
                "   CAST(COALESCE(Qtd, 0) AS DECIMAL(10, 2)) AS [col_consumos_qtd], " &
                "   CAST(COALESCE(QtdParaProducao, 0) AS DECIMAL(10, 2)) AS [col_consumos_qtd_stock], " &
                "   '' AS [col_consumos_doc_gerado] " &
                "   FROM USR_SOLRETOR3_VIEW_Producao_ConsumosOF " &
                "   WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc" &
                " AND strAno = @Ano AND intNumero = @Numero" & vbNewLine &
                "UNION " & vbNewLine &
                "   SELECT CodComponente AS [col_consumos_artigo], " &
                "   COALESCE(DescComponente, '') AS [col_consumos_descricao], " &
                "   CAST(COALESCE(QtdTotal, 0) AS DECIMAL(10,2)) AS [col_consumos_qtd], " &
                "   CAST(COALESCE(QtdParaProducao, 0) AS DECIMAL(10, 2)) AS [col_consumos_qtd_stock], " &
                "   DocGerado AS [col_consumos_doc_gerado] " &
                "   FROM USR_SOLRETOR3_VIEW_Producao_ConsumosOM " &
                "   WHERE strCodEmp = @CodEmp AND strTipoDoc = @TipoDoc" &
                " AND strAno = @Ano AND intNumero = @Numero"
            cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = codemp
            cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = tipodoc
            cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ano
            cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = num

            Try
                ' The adapter uses the prepared command. If the connection is already open it
                ' stays open after Fill, and the local one is closed in Finally.
                Dim dataAdapter As New SqlDataAdapter(cmd)
                retorno.Locale = System.Globalization.CultureInfo.InvariantCulture
                dataAdapter.Fill(retorno)
            Catch ex As SqlException
                MsgBox(ex.Message)
            Finally
                cn.Close()
            End Try

            Return retorno
        End Function
    End Class

    ''' <summary>
    ''' The production record of one order, keyed by its hash, with setup and production start and
    ''' end times plus who registered and changed it. grava inserts or updates it and then reloads
    ''' it.
    ''' </summary>
    Public Class Producao
        Public Property Id As Integer = 0
        Public Property HashOrdem As String = String.Empty
        Public Property CodEmp As String = String.Empty
        Public Property TipoDoc As String = String.Empty
        Public Property Ano As String = String.Empty
        Public Property Numero As Integer = 0
        Public Property InicioSetup As Date? = Nothing
        Public Property FimSetup As Date? = Nothing
        Public Property InicioProducao As Date? = Nothing
        Public Property FimProducao As Date? = Nothing
        Public Property DataRegisto As Date
        Public Property UserRegisto As String = String.Empty
        Public Property SubUtilizadorRegisto As String = String.Empty

        Public Property DataAlteracao As Date
        Public Property UserAlteracao As String = String.Empty
        Public Property SubUtilizadorAlteracao As String = String.Empty

        ''' <summary>
        ''' Holds the reason for the last failure of grava and its helpers, and is empty after a
        ''' save that succeeds.
        ''' </summary>
        Public Property message As String = String.Empty
        ''' <summary>
        ''' Rows affected by the last insert or update; grava resets it to 0 before each save.
        ''' </summary>
        Private Property afected_rows As Integer = 0

        ''' <summary>
        ''' Contantes usadas com mensagens
        ''' </summary>
        Public Structure Mensagens
            ''' <summary>
            ''' Texts placed in message by validate_save, insert and update.
            ''' </summary>
            Public Shared msg_invalid_hash As String = "Hash não válida"
            Public Shared msg_invalid_subuser As String = "Sub-utilizador não especificado"
            Public Shared msg_save_success As String = "Produção gravada com sucesso."
            Public Shared msg_save_error As String = "Erro ao gravar produção."
            Public Shared msg_save_duplicated As String = "Já existe uma produção com a mesma hash."
        End Structure
        ''' <summary>
        ''' Builds a record for the hash and loads it. When no production row exists, the object
        ''' keeps only HashOrdem and default values.
        ''' </summary>
        Public Shared Function GetDados(hash As String) As Producao
            Dim retorno As New Producao
            retorno.HashOrdem = hash
            retorno.getData()
            Return retorno
        End Function

        ''' <summary>
        ''' True when a production row with this hash exists; False when none exists or the query
        ''' fails.
        ''' </summary>
        Public Shared Function Existe(hash As String) As Boolean
            Dim retorno As Boolean = False
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_Ordens_Producao WHERE strHashOrdem = @Hash) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
                retorno = cmd.ExecuteScalar
            Catch ex As Exception
                retorno = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Requires a hash and a sub-user for the operation being done: SubUtilizadorRegisto for a
        ''' new record, SubUtilizadorAlteracao for an update. On failure it sets message and returns
        ''' False.
        ''' </summary>
        Private Function validate_save(novo As Boolean) As Boolean
            If String.IsNullOrWhiteSpace(_HashOrdem) Then
                message = Mensagens.msg_invalid_hash
                Return False
            End If
            If novo Then
                If String.IsNullOrWhiteSpace(_SubUtilizadorRegisto) Then
                    message = Mensagens.msg_invalid_subuser
                    Return False
                End If
            Else
                If String.IsNullOrWhiteSpace(_SubUtilizadorAlteracao) Then
                    message = Mensagens.msg_invalid_subuser
                    Return False
                End If
            End If
            Return True
        End Function

        Public Function grava() As Boolean
            Dim retorno As Boolean = False
            afected_rows = 0
            message = String.Empty

            ' Nullable because isNew returns Nothing, with message set, when its query fails.
            Dim novo As Boolean? = isNew()

            ' OrElse stops at a non-empty message, so validate_save is never called with Nothing.
            ' Any message present here comes from isNew, because message was cleared just above.
            If Not String.IsNullOrEmpty(message) OrElse Not validate_save(novo) Then Return False

            ' novo is True or False at this point, since Nothing has already returned above.
            If novo Then
                retorno = insert()
            ElseIf Not novo Then
                retorno = update()
            End If

            If retorno Then
                If afected_rows > 0 Then 'Significa que houve alterações ao servidor
                End If
            End If

            ' Runs after success and failure alike. getData only overwrites fields when it finds a
            ' row, so after a failed insert the values set by the caller remain.
            getData() 'Para ter a certeza que os valores estão atualizados
            Return retorno
        End Function

        ''' <summary>
        ''' True when no production row has this hash, False when one exists, and Nothing (with
        ''' message set) when the query fails.
        ''' </summary>
        Private Function isNew() As Boolean?
            Dim retorno As Boolean? = True
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_Ordens_Producao WHERE strHashOrdem = @Hash) THEN CAST(0 AS BIT) ELSE CAST(1 AS BIT) END"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _HashOrdem
                retorno = cmd.ExecuteScalar
            Catch ex As Exception
                retorno = Nothing
                message = ex.Message
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        Private Function insert() As Boolean
            afected_rows = 0
            message = String.Empty
            Dim retorno As Boolean

            ' The order header is loaded with GetDados to copy its company, type, year and number.
            ' If the hash matches no order, these stay empty or 0 and the row is still inserted
            ' with them.
            Dim ordem As New Class_SolretorOrdem
            ordem.Hash = _HashOrdem
            ordem = ordem.GetDados

            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "INSERT INTO Mov_Ordens_Producao (strHashOrdem, strCodEmp, strTipoDoc, strAno, " &
                    "intNumero, dtmInicioSetup, dtmFimSetup, dtmInicioProducao, dtmFimProducao, dtmDataRegisto, " &
                    "strUserRegisto, strSubUserRegisto) VALUES(@Hash, @CodEmp, @TipoDoc, @Ano, @Numero, " &
                    "@InicioSetup, @FimSetup, @InicioProd, @FimProd, GETDATE(), @User, @SubUser)"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _HashOrdem
                cmd.Parameters.Add("@CodEmp", SqlDbType.NVarChar).Value = ordem.CodEmp
                cmd.Parameters.Add("@TipoDoc", SqlDbType.NVarChar).Value = ordem.TipoDoc
                cmd.Parameters.Add("@Ano", SqlDbType.NVarChar).Value = ordem.Ano
                cmd.Parameters.Add("@Numero", SqlDbType.Int).Value = ordem.Numero_Int
                ' Unset nullable times are written as DBNull, so those columns are NULL.
                cmd.Parameters.Add("@InicioSetup", SqlDbType.DateTime).Value = If(_InicioSetup.HasValue, _InicioSetup.Value, DBNull.Value)
                cmd.Parameters.Add("@FimSetup", SqlDbType.DateTime).Value = If(_FimSetup.HasValue, _FimSetup.Value, DBNull.Value)
                cmd.Parameters.Add("@InicioProd", SqlDbType.DateTime).Value = If(_InicioProducao.HasValue, _InicioProducao.Value, DBNull.Value)
                cmd.Parameters.Add("@FimProd", SqlDbType.DateTime).Value = If(_FimProducao.HasValue, _FimProducao.Value, DBNull.Value)
                ' The logged-in user comes from the global GlobalUtilizador, while the sub-user is
                ' the one validate_save required.
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                cmd.Parameters.Add("@SubUser", SqlDbType.NVarChar).Value = _SubUtilizadorRegisto
                afected_rows = cmd.ExecuteNonQuery
                retorno = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    ' Error 2627 is SQL Server's violation of a PRIMARY KEY or UNIQUE constraint,
                    ' so the message reports that a production with the same hash already exists.
                    If CType(ex, SqlException).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If
                retorno = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Overwrites all four times, writing NULL for any that are unset, and stamps the change
        ''' with the server's GETDATE. A hash with no row updates nothing and still returns True,
        ''' with afected_rows at 0.
        ''' </summary>
        Private Function update() As Boolean
            Dim retorno As Boolean = False
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "UPDATE Mov_Ordens_Producao SET " &
                    "dtmInicioSetup = @InicioSetup, " &
                    "dtmFimSetup = @FimSetup, " &
                    "dtmInicioProducao = @InicioProducao, " &
                    "dtmFimProducao = @FimProducao, " &
                    "dtmDataAlteracao = GETDATE(), " &
                    "strUserAlteracao = @User, " &
                    "strSubUserAlteracao = @SubUser " &
                    "WHERE strHashOrdem = @Hash"
                cmd.Parameters.Add("@InicioSetup", SqlDbType.DateTime).Value = If(_InicioSetup.HasValue, _InicioSetup.Value, DBNull.Value)
                cmd.Parameters.Add("@FimSetup", SqlDbType.DateTime).Value = If(_FimSetup.HasValue, _FimSetup.Value, DBNull.Value)
                cmd.Parameters.Add("@InicioProducao", SqlDbType.DateTime).Value = If(_InicioProducao.HasValue, _InicioProducao.Value, DBNull.Value)
                cmd.Parameters.Add("@FimProducao", SqlDbType.DateTime).Value = If(_FimProducao.HasValue, _FimProducao.Value, DBNull.Value)
                cmd.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
                cmd.Parameters.Add("@SubUser", SqlDbType.NVarChar).Value = _SubUtilizadorAlteracao
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = _HashOrdem
                afected_rows = cmd.ExecuteNonQuery
                retorno = True
            Catch ex As Exception
                message = Mensagens.msg_save_error & vbNewLine & "ERROR: " & ex.Message
                If TypeOf ex Is SqlException Then
                    If CType(ex, SqlException).Number = 2627 Then
                        message = Mensagens.msg_save_duplicated & "ERROR: " & ex.Message
                    End If
                End If
                retorno = False
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Reloads this record's backing fields from the row with this HashOrdem. A missing row
        ''' makes the first read throw, so every field stays as it was. Times and alteration data
        ''' are assigned only when non-null, so a NULL in the database leaves the property as it was
        ''' in memory.
        ''' </summary>
        Private Sub getData()
            Dim cn As New SqlClient.SqlConnection(Class_SolretorGlobais.conexao)
            Dim cmd As New SqlClient.SqlCommand()
            Dim Reader As SqlClient.SqlDataReader
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT intId, strHashOrdem, strCodEmp, strTipoDoc, strAno, intNumero, " &
                    "dtmInicioSetup, dtmFimSetup, dtmInicioProducao, dtmFimProducao, dtmDataRegisto, strUserRegisto, " &
                    "strSubUserRegisto, dtmDataAlteracao, strUserAlteracao, strSubUserAlteracao " &
                    "FROM Mov_Ordens_Producao " &
                    "WHERE strHashOrdem = @HashOrdem"
                cmd.Parameters.Add("@HashOrdem", SqlDbType.NVarChar).Value = Me._HashOrdem
                Reader = cmd.ExecuteReader
                Reader.Read()
                Try
                    _Id = Reader("intId")
                    _HashOrdem = Reader("strHashOrdem")
                    _CodEmp = Reader("strCodEmp")
                    _TipoDoc = Reader("strTipoDoc")
                    _Ano = Reader("strAno")
                    _Numero = Reader("intNumero")
                    If Not IsDBNull(Reader("dtmInicioSetup")) Then _InicioSetup = CType(Reader("dtmInicioSetup"), Date?)
                    If Not IsDBNull(Reader("dtmFimSetup")) Then _FimSetup = CType(Reader("dtmFimSetup"), Date?)
                    If Not IsDBNull(Reader("dtmInicioProducao")) Then _InicioProducao = CType(Reader("dtmInicioProducao"), Date?)
                    If Not IsDBNull(Reader("dtmFimProducao")) Then _FimProducao = CType(Reader("dtmFimProducao"), Date?)
                    _DataRegisto = Reader("dtmDataRegisto")
                    _UserRegisto = Reader("strUserRegisto")
                    _SubUtilizadorRegisto = Reader("strSubUserRegisto")
                    If Not IsDBNull(Reader("dtmDataAlteracao")) Then
                        _DataAlteracao = Reader("dtmDataAlteracao")
                        _UserAlteracao = Reader("strUserAlteracao")
                        _SubUtilizadorAlteracao = Reader("strSubUserAlteracao")
                    End If
                Catch ex As Exception

                End Try
                Reader.Close()
            Catch ex As Exception

            Finally
                cn.Close()
                Reader = Nothing
                cmd = Nothing
                cn = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' True when production started before the server's current time and has no end yet; False
        ''' otherwise or on failure.
        ''' </summary>
        Public Shared Function inProducao(hash As String) As Boolean
            Dim retorno As Boolean = False
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_Ordens_Producao WHERE strHashOrdem = @Hash AND dtmInicioProducao IS NOT NULL AND dtmInicioProducao < GETDATE() AND dtmFimProducao IS NULL) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
                retorno = cmd.ExecuteScalar
            Catch ex As Exception
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

        ''' <summary>
        ''' Same test as inProducao, applied to the setup times: setup has started before now and
        ''' has no end.
        ''' </summary>
        Public Shared Function inSetup(hash As String) As Boolean
            Dim retorno As Boolean = False
            Dim cn As New SqlConnection(conexao)
            Dim cmd As New SqlCommand()
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = "SELECT CASE WHEN EXISTS (SELECT TOP 1 * FROM Mov_Ordens_Producao WHERE strHashOrdem = @Hash AND dtmInicioSetup IS NOT NULL AND dtmInicioSetup < GETDATE() AND dtmFimSetup IS NULL) THEN CAST(1 AS BIT) ELSE CAST(0 AS BIT) END"
                cmd.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = hash
                retorno = cmd.ExecuteScalar
            Catch ex As Exception
            Finally
                cn.Close()
                cmd = Nothing
                cn = Nothing
            End Try
            Return retorno
        End Function

    End Class
End Class

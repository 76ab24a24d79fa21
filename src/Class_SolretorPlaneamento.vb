' Models one row of a versioned production plan and keeps snapshots of it in
' Tbl_Planeamento_Historico. It also supplies shared helpers that compute week boundaries and
' custom-draw a DevExpress SchedulerControl. To save, GetNovaVersao yields the next version number
' for a year and week; the caller stamps that number on the instances and hands them to
' GravarListaVersao, which inserts each one through GravarVersao inside a single transaction.
' GetLista reads a version back into new instances. The drawing and tooltip routines read
' appointment and resource custom fields such as bitOutro, strHash, fltOperadores and intTipo,
' share the pixel constants declared at the top, and set e.Handled so the scheduler's default
' painting is skipped.
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Management
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Native
Imports DevExpress.XtraTreeList.Nodes

''' <summary>
''' A data object for one planned order and also the home of the static scheduler helpers. No
''' instance state is shared with the shared methods except through the values passed to them.
''' </summary>
Public Class Class_SolretorPlaneamento

#Region "Campos"

    ''' <summary>
    ''' Horizontal gap in pixels between the order number, efficiency and rejection texts on the
    ''' third row of a resource header.
    ''' </summary>
    Private Const espessuraRet As Integer = 2
    Private Const horInnerSpacing As Integer = 5
    ''' <summary>
    ''' Vertical offset in pixels from the top of an appointment's content area to its second row,
    ''' where state icons, operator icons and the description are drawn.
    ''' </summary>
    Private Const alturaLinha As Integer = 20

#End Region

    ''' <summary>
    ''' Writes straight to the auto-property backing fields so that strings start empty rather than
    ''' Nothing and the nullable fields start without a value. DataInicio, DataFim and DataRegisto
    ''' keep the default Date.
    ''' </summary>
    Public Sub New()

        _Id = 0
        _Ano = 0
        _NrSemana = 0
        _Versao = 0
        _Numero = String.Empty
        _Hash = String.Empty
        _CodArtigo = String.Empty
        _CodMolde = String.Empty
        _Notas = String.Empty
        _NrArtigos = 0
        _Qtd = 0
        _Ciclos = 0
        _TempoCiclo = 0
        _Maquina = String.Empty
        _DataLimite = Nothing
        _TrabalhaFds = False
        _TrabalhaFerias = False
        _TrabalhaPontes = False
        _TrabalhaFeriados = False
        _DuracaoTicks = 0
        _Operadores = 0
        _QtdProduzida = 0
        _Cadencia = 0
        _CadenciaMinima = 0
        _Materia = String.Empty
        _Quebras = 0
        _Eficiencia = 0
        _Rejeicao = 0
        _Interrupcao = False
        _CodTipoInterrupcao = Nothing
        _DataInicioSetup = Nothing
        _DataFimSetup = Nothing
        _UserRegisto = String.Empty

    End Sub

#Region "Propriedades"

    Public Property Id As Integer

    Public Property Ano As Integer

    Public Property NrSemana As Integer

    ''' <summary>
    ''' Snapshot number within a year and week. GetLista filters on it and GetNovaVersao returns one
    ''' more than the highest stored value.
    ''' </summary>
    Public Property Versao As Integer

    Public Property Numero As String

    ''' <summary>
    ''' Stored as strHash. The tooltip uses the appointment's strHash to load the full order and to
    ''' match interruptions.
    ''' </summary>
    Public Property Hash As String

    Public Property CodArtigo As String

    Public Property CodMolde As String

    Public Property Notas As String

    Public Property NrArtigos As Integer

    Public Property Qtd As Decimal

    Public Property Ciclos As Integer

    Public Property TempoCiclo As Decimal

    Public Property Maquina As String

    Public Property DataInicio As Date

    Public Property DataFim As Date

    Public Property DataLimite As Date?

    Public Property TrabalhaFds As Boolean

    Public Property TrabalhaFerias As Boolean

    Public Property TrabalhaPontes As Boolean

    Public Property TrabalhaFeriados As Boolean

    ''' <summary>
    ''' Saved as a BigInt, so the full Long range round-trips.
    ''' </summary>
    Public Property DuracaoTicks As Long

    Public Property Operadores As Decimal

    Public Property QtdProduzida As Decimal

    Public Property Cadencia As Decimal

    Public Property CadenciaMinima As Decimal

    Public Property Materia As String

    Public Property Quebras As Integer

    ''' <summary>
    ''' Capped at 100 when written by GravarVersao; values below zero are stored unchanged.
    ''' </summary>
    Public Property Eficiencia As Decimal

    Public Property Rejeicao As Decimal

    Public Property Interrupcao As Boolean

    ''' <summary>
    ''' A null value is written as DBNull and read back as Nothing.
    ''' </summary>
    Public Property CodTipoInterrupcao As Integer?

    Public Property DataInicioSetup As Date?

    Public Property DataFimSetup As Date?

    Public Property DataRegisto As Date

    Public Property UserRegisto As String

#End Region

#Region "Métodos"

    ''' <summary>
    ''' Returns the rows of one version: versao = 0 selects the highest version, and semana = 0
    ''' means every week of Ano. Any exception is caught and the list built so far, which may be
    ''' empty, is returned, so callers cannot tell a failure from an empty result.
    ''' </summary>
    Public Shared Function GetLista(Ano As Integer, Optional semana As Integer = 0, Optional versao As Integer = 0) As List(Of Class_SolretorPlaneamento)

        Dim lista As New List(Of Class_SolretorPlaneamento)
        Dim ocn As New SqlConnection(conexao)
        Dim ocm As New SqlCommand
        Dim odr As SqlDataReader

        Try

            ocn.Open()

            ocm.Connection = ocn

            ' With semana = 12 and versao = 0 the filter becomes intVersao = (SELECT
            ' MAX(intVersao) ... WHERE intAno = @Ano AND intNrSemana = @Semana) AND intAno = @Ano
            ' AND intNrSemana = @Semana. With semana = 0 the maximum is taken over the whole year,
            ' so only rows carrying the year's top version come back.
            ocm.CommandText =
                "SELECT intId, intAno, intNrSemana, intVersao, strNumero, bitInterrupcao, strHash, strCodArtigo, " &
                        "strCodMolde, strNotas, intNrArtigos, fltQtd, fltQtdProduzida, intCiclos, fltTempoCiclo, strMaquina, " &
                        "dtmDataInicio, dtmDataFim, dtmDataLimite, bitTrabalhaFds, bitTrabalhaFerias, " &
                        "bitTrabalhaPontes, bitTrabalhaFeriados, intDuracaoTicks, fltOperadores, fltCadencia, " &
                        "fltCadenciaMinima, strMateria, intQuebras, fltEficiencia, fltRejeicao, intCodTipoInterrupcao, " &
                        "dtmInicioSetup, dtmFimSetup " &
                        "FROM Tbl_Planeamento_Historico " &
                        "WHERE intVersao = " & If(versao = 0, "(SELECT MAX(intVersao) FROM Tbl_Planeamento_Historico WHERE intAno = @Ano" & If(semana > 0, " AND intNrSemana = @Semana", "") & ")", versao) &   ' Se versao = 0 é selecionado a última versão.
                              " AND intAno = @Ano" &
                              If(semana > 0, " AND intNrSemana = @Semana", "")

            ocm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            ' Added on every call even when the text does not reference @Semana. Only the query
            ' text decides whether it filters.
            ocm.Parameters.Add("@Semana", SqlDbType.Int).Value = semana

            ' The reader holds the connection until it is closed. The Finally block closes the
            ' connection even if reading stops early.
            odr = ocm.ExecuteReader

            While odr.Read

                Dim nData As New Class_SolretorPlaneamento

                With nData
                    ' Relies on implicit late-bound conversions. A DBNull in a column without an
                    ' IsDBNull guard throws here and ends the loop through the Catch.
                    .Id = odr("intId")
                    .Ano = odr("intAno")
                    .NrSemana = odr("intNrSemana")
                    .Versao = odr("intVersao")
                    .Numero = odr("strNumero")
                    .Interrupcao = odr("bitInterrupcao")
                    ' If yields Nothing for a DBNull, and assigning that to the Integer? property
                    ' leaves it without a value.
                    .CodTipoInterrupcao = If(IsDBNull(odr("intCodTipoInterrupcao")), Nothing, odr("intCodTipoInterrupcao"))
                    .Hash = odr("strHash")
                    ' NULL text columns become empty strings, matching GravarVersao, which stores
                    ' blank codes as NULL.
                    .CodArtigo = If(IsDBNull(odr("strCodArtigo")), "", odr("strCodArtigo"))
                    .CodMolde = If(IsDBNull(odr("strCodMolde")), "", odr("strCodMolde"))
                    .Notas = If(IsDBNull(odr("strNotas")), "", odr("strNotas"))
                    .NrArtigos = odr("intNrArtigos")
                    .Qtd = odr("fltQtd")
                    .QtdProduzida = odr("fltQtdProduzida")
                    .Ciclos = odr("intCiclos")
                    .TempoCiclo = odr("fltTempoCiclo")
                    .Maquina = odr("strMaquina")
                    .DataInicio = odr("dtmDataInicio")
                    .DataFim = odr("dtmDataFim")
                    .DataLimite = If(IsDBNull(odr("dtmDataLimite")), Nothing, odr("dtmDataLimite"))
                    .TrabalhaFds = odr("bitTrabalhaFds")
                    .TrabalhaFerias = odr("bitTrabalhaFerias")
                    .TrabalhaPontes = odr("bitTrabalhaPontes")
                    .TrabalhaFeriados = odr("bitTrabalhaFeriados")
                    .DuracaoTicks = odr("intDuracaoTicks")
                    .Operadores = odr("fltOperadores")
                    .Cadencia = odr("fltCadencia")
                    .CadenciaMinima = odr("fltCadenciaMinima")
                    .Materia = odr("strMateria")
                    .Quebras = odr("intQuebras")
                    .Eficiencia = odr("fltEficiencia")
                    .Rejeicao = odr("fltRejeicao")
                    .DataInicioSetup = If(IsDBNull(odr("dtmInicioSetup")), Nothing, odr("dtmInicioSetup"))
                    .DataFimSetup = If(IsDBNull(odr("dtmFimSetup")), Nothing, odr("dtmFimSetup"))
                End With

                lista.Add(nData)

            End While
            ' Closed before the connection so pending rows are released.
            odr.Close()
        Catch ex As Exception
        Finally
            ocn.Close()
        End Try

        Return lista

    End Function

    ''' <summary>
    ''' Saves every item as history rows in one unit of work. With no conn, it opens its own
    ''' connection and transaction, commits only after all items succeed, and rolls back on the
    ''' first failure. With a conn, it uses the caller's connection and trans and leaves commit or
    ''' rollback to the caller. Returns False instead of throwing, and erro holds the message.
    ''' </summary>
    Public Shared Function GravarListaVersao(lista As List(Of Class_SolretorPlaneamento), Optional ByRef erro As String = "", Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim sucesso As Boolean = False
        Dim ocn As New SqlConnection(conexao)
        Dim ocm As New SqlCommand
        ocn.Open()
        ' A transaction is only created when this method owns the connection. Otherwise trn stays
        ' Nothing and the caller's trans is used below.
        Dim trn As SqlTransaction = If(conn Is Nothing, ocn.BeginTransaction, Nothing)

        ocm.Connection = If(conn Is Nothing, ocn, conn)
        ocm.Transaction = If(trans Is Nothing, trn, trans)

        Try

            For Each nData In lista
                ' GravarVersao fills erro before returning False. The throw reaches the Catch,
                ' which rolls back the owned transaction, so earlier inserts in the list are
                ' undone.
                If Not nData.GravarVersao(erro, ocm.Connection, ocm.Transaction) Then Throw New Exception("Erro ao gravar versão para histórico." & vbNewLine & erro)
            Next

            ' The identity check tells an owned connection from a borrowed one. Committing a
            ' borrowed transaction here would end the caller's unit of work early.
            If ocm.Connection Is ocn Then trn.Commit()
            sucesso = True

        Catch ex As Exception
            If ocm.Connection Is ocn Then trn.Rollback()
        Finally
            ' Only the locally opened connection is closed; a connection passed in stays open for
            ' the caller.
            ocn.Close()
        End Try

        Return sucesso

    End Function

    ''' <summary>
    ''' Finds the highest stored version for the year and week and returns it plus one. For stored
    ''' versions 1, 2 and 3 it returns 4. When none exist, ExecuteScalar returns Nothing, which
    ''' converts to 0, so the result is 1. Unlike the other data methods, errors are rethrown.
    ''' </summary>
    Public Shared Function GetNovaVersao(ano As Integer, semana As Integer, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Integer

        Dim versao As Integer = 0
        Dim ocn As New SqlConnection(conexao)
        Dim ocm As New SqlCommand
        ocn.Open()
        ocm.Connection = If(conn Is Nothing, ocn, conn)
        ' Needed when conn carries an open transaction. SqlClient requires a command on that
        ' connection to be enlisted in it.
        If trans IsNot Nothing Then ocm.Transaction = trans

        Try

            ocm.CommandText = "SELECT TOP 1 intVersao FROM Tbl_Planeamento_Historico WHERE intAno = @Ano AND intNrSemana = @Semana ORDER BY intVersao DESC"
            ocm.Parameters.Add("@Ano", SqlDbType.Int).Value = ano
            ocm.Parameters.Add("@Semana", SqlDbType.Int).Value = semana
            versao = ocm.ExecuteScalar

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        Finally
            ocn.Close()
        End Try

        Return versao + 1

    End Function

    ''' <summary>
    ''' Inserts this instance as one history row and returns True on success. On any exception it
    ''' returns False and puts the message in erro. The connection passed in is used and never
    ''' closed, which lets GravarListaVersao run many inserts on one transaction.
    ''' </summary>
    Private Function GravarVersao(ByRef erro As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As Boolean

        Dim sucesso As Boolean = False
        Dim ocn As New SqlConnection(conexao)
        Dim ocm As New SqlCommand
        ocn.Open()
        ocm.Connection = If(conn Is Nothing, ocn, conn)
        If trans IsNot Nothing Then ocm.Transaction = trans

        Try


            ' dtmDataRegisto is stamped by the server's GETDATE(), and the user comes from
            ' GlobalUtilizador rather than from DataRegisto or UserRegisto.
            ocm.CommandText = "INSERT INTO Tbl_Planeamento_Historico (intAno, intNrSemana, intVersao, strNumero, strHash, " &
                        "dtmDataRegisto, strUserRegisto, strCodArtigo, strCodMolde, intNrArtigos, fltQtd, fltQtdProduzida, " &
                        "intCiclos, fltTempoCiclo, strMaquina, dtmDataInicio, dtmDataFim, dtmDataLimite, bitTrabalhaFds, " &
                        "bitTrabalhaFerias, bitTrabalhaPontes, bitTrabalhaFeriados, intDuracaoTicks, fltOperadores, " &
                        "fltCadencia, fltCadenciaMinima, strMateria, intQuebras, fltEficiencia, fltRejeicao, bitInterrupcao, " &
                        "intCodTipoInterrupcao, dtmInicioSetup, dtmFimSetup) " &
                        "VALUES " &
                        "(@Ano, @Semana, @Versao, @Numero, @Hash, GETDATE(), @User, @CodArtigo, " &
                        "@CodMolde, @NumArtigos, @Qtd, @QtdProduzida, @Ciclos, @TempoCiclo, @Maquina, @DataInicio, " &
                        "@DataFim, @DataLimite, @TrabalhaFds, @TrabalhaFerias, @TrabalhaPontes, @TrabalhaFeriados, @DuracaoTicks, " &
                        "@Operadores, @Cadencia, @CadenciaMinima, @Materia, @Quebras, @Eficiencia, @Rejeicao, @Interrupcao, " &
                        "@CodTipoInterrupcao, @DataInicioSetup, @DataFimSetup)"

            ocm.Parameters.Add("@Ano", SqlDbType.Int).Value = Ano
            ocm.Parameters.Add("@Semana", SqlDbType.Int).Value = NrSemana
            ocm.Parameters.Add("@Versao", SqlDbType.Int).Value = Versao
            ocm.Parameters.Add("@Numero", SqlDbType.NVarChar).Value = Numero
            ocm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Hash
            ocm.Parameters.Add("@User", SqlDbType.NVarChar).Value = GlobalUtilizador
            ' Blank or whitespace-only codes are stored as NULL. GetLista turns them back into
            ' empty strings.
            ocm.Parameters.Add("@CodArtigo", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodArtigo), CodArtigo, DBNull.Value)
            ocm.Parameters.Add("@CodMolde", SqlDbType.NVarChar).Value = If(Not String.IsNullOrWhiteSpace(CodMolde), CodMolde, DBNull.Value)
            ocm.Parameters.Add("@NumArtigos", SqlDbType.Int).Value = NrArtigos
            ocm.Parameters.Add("@Qtd", SqlDbType.Decimal).Value = Qtd
            ocm.Parameters.Add("@QtdProduzida", SqlDbType.Decimal).Value = QtdProduzida
            ocm.Parameters.Add("@Ciclos", SqlDbType.Int).Value = Ciclos
            ocm.Parameters.Add("@TempoCiclo", SqlDbType.Decimal).Value = TempoCiclo
            ocm.Parameters.Add("@Maquina", SqlDbType.NVarChar).Value = Maquina
            ocm.Parameters.Add("@DataInicio", SqlDbType.DateTime).Value = DataInicio
            ocm.Parameters.Add("@DataFim", SqlDbType.DateTime).Value = DataFim
            ' If mixes a Date? with DBNull, so the result is an Object that carries either the
            ' date or DBNull.
            ocm.Parameters.Add("@DataLimite", SqlDbType.DateTime).Value = If(DataLimite.HasValue, DataLimite, DBNull.Value)
            ocm.Parameters.Add("@TrabalhaFds", SqlDbType.Bit).Value = TrabalhaFds
            ocm.Parameters.Add("@TrabalhaFerias", SqlDbType.Bit).Value = TrabalhaFerias
            ocm.Parameters.Add("@TrabalhaPontes", SqlDbType.Bit).Value = TrabalhaPontes
            ocm.Parameters.Add("@TrabalhaFeriados", SqlDbType.Bit).Value = TrabalhaFeriados
            ocm.Parameters.Add("@DuracaoTicks", SqlDbType.BigInt).Value = DuracaoTicks
            ocm.Parameters.Add("@Operadores", SqlDbType.Decimal).Value = Operadores
            ocm.Parameters.Add("@Cadencia", SqlDbType.Decimal).Value = Cadencia
            ocm.Parameters.Add("@CadenciaMinima", SqlDbType.Decimal).Value = CadenciaMinima
            ' A Nothing Materia is sent as an empty string.
            ocm.Parameters.Add("@Materia", SqlDbType.NVarChar).Value = If(Materia, "")
            ocm.Parameters.Add("@Quebras", SqlDbType.Int).Value = Quebras
            ' Example: an efficiency of 104.5 is stored as 100, while 87.25 is stored as is.
            ocm.Parameters.Add("@Eficiencia", SqlDbType.Decimal).Value = Math.Min(100, Eficiencia)
            ocm.Parameters.Add("@Rejeicao", SqlDbType.Decimal).Value = Math.Min(100, Rejeicao)
            ocm.Parameters.Add("@Interrupcao", SqlDbType.Bit).Value = Interrupcao
            ocm.Parameters.Add("@CodTipoInterrupcao", SqlDbType.Int).Value = If(CodTipoInterrupcao.HasValue, CodTipoInterrupcao, DBNull.Value)
            ocm.Parameters.Add("@DataInicioSetup", SqlDbType.DateTime).Value = If(DataInicioSetup.HasValue, DataInicioSetup, DBNull.Value)
            ocm.Parameters.Add("@DataFimSetup", SqlDbType.DateTime).Value = If(DataFimSetup.HasValue, DataFimSetup, DBNull.Value)

            ocm.ExecuteNonQuery()

            sucesso = True

        Catch ex As Exception
            erro = ex.Message
        Finally
            ' Only the locally opened connection is closed, even when the command ran on a
            ' connection passed in.
            ocn.Close()
        End Try

        Return sucesso

    End Function

    ''' <summary>
    ''' True when the appointment with this id is the parent of at least one dependency in the
    ''' scheduler's storage. The drawing code uses it to hide the interrupted icon on parent
    ''' entries.
    ''' </summary>
    Private Shared Function HasDependencias(scheduler As SchedulerControl, id As Object) As Boolean
        Return scheduler.DataStorage.AppointmentDependencies.Items.GetDependenciesByParentId(id).Count > 0
    End Function

    ''' <summary>
    ''' Moves scheduler.Start back to the start of its week and drops the time part. If that would
    ''' reach or pass LimitInterval.Start, the limit start is used instead.
    ''' </summary>
    Public Shared Function ObterPrimeiroDiaSemana(scheduler As SchedulerControl) As Date

        Dim primeiroDiaSemana As DayOfWeek = scheduler.FirstDayOfWeek
        Dim inicio As Date = scheduler.Start
        ' Days since the week's first day, kept in 0..6 by adding 7 before Mod. With Monday first,
        ' a Thursday gives (4 - 1 + 7) Mod 7 = 3 and a Sunday gives (0 - 1 + 7) Mod 7 = 6.
        Dim offset As Integer = (inicio.DayOfWeek - primeiroDiaSemana + 7) Mod 7

        If CDate(inicio.AddDays(-offset)) > scheduler.LimitInterval.Start Then
            inicio = inicio.AddDays(-offset)
        Else
            inicio = scheduler.LimitInterval.Start
        End If

        Return New Date(inicio.Year, inicio.Month, inicio.Day)

    End Function

    ''' <summary>
    ''' Computes offset = 7 - (day of week - first day). With Monday first and a Wednesday input,
    ''' offset = 7 - (3 - 1) = 5. If the input minus 5 days is at or before LimitInterval.Start, it
    ''' returns the limit start minus 5 days; otherwise the input is returned unchanged.
    ''' </summary>
    Public Shared Function ObterPrimeiroDia(scheduler As SchedulerControl, inicioScheduler As Date) As DateTime

        Dim primeiroDiaSemana As DayOfWeek = scheduler.FirstDayOfWeek
        Dim offset As Integer = 7 - (inicioScheduler.DayOfWeek - primeiroDiaSemana)

        If CDate(inicioScheduler.AddDays(-Math.Abs(offset))) <= scheduler.LimitInterval.Start Then
            inicioScheduler = scheduler.LimitInterval.Start.AddDays(-Math.Abs(offset))
        End If

        Return inicioScheduler

    End Function

    ''' <summary>
    ''' Treats the day before FirstDayOfWeek as the week's last day (Sunday when Monday is first).
    ''' With a Friday input, offset = 7 - (5 - 0) = 2. If the input plus 2 days reaches
    ''' LimitInterval.End, it returns the limit end plus 2 days; otherwise the input is returned
    ''' unchanged.
    ''' </summary>
    Public Shared Function ObterUltimoDia(scheduler As SchedulerControl, fimScheduler As DateTime) As DateTime

        Dim ultimoDiaSemana As DayOfWeek = CInt(scheduler.FirstDayOfWeek - 1)
        Dim offset As Integer = 7 - (fimScheduler.DayOfWeek - ultimoDiaSemana)

        If CDate(fimScheduler.AddDays(Math.Abs(offset))) >= scheduler.LimitInterval.End Then
            fimScheduler = scheduler.LimitInterval.End.AddDays(Math.Abs(offset))
        End If

        Return fimScheduler

    End Function

    ''' <summary>
    ''' Rewrites inicio to the start of its week and fim to exactly seven days later, then returns
    ''' the week number of inicio. Both dates are passed ByRef, so the caller's variables are
    ''' changed.
    ''' </summary>
    Public Shared Function GetNrSemana(scheduler As SchedulerControl, ByRef inicio As Date, ByRef fim As Date) As Integer

        Dim primeiroDiaSemana As DayOfWeek = scheduler.FirstDayOfWeek
        ' With Monday first, a Wednesday gives -(3 - 1) = -2, moving back two days.
        Dim offset As Integer = -(inicio.DayOfWeek - primeiroDiaSemana)     ' Dias desde o primeiro dia da semana até ao dia escolhido. 

        If inicio.DayOfWeek = DayOfWeek.Sunday Then offset = -6             ' Ao ser Domingo o offset = 1 (primeiroDiaSemana = 1 (Segunda))

        If CDate(inicio.AddDays(offset)) > scheduler.LimitInterval.Start Then
            ' The time is stripped so the week starts at midnight. In the limit branch the limit
            ' start keeps its own time.
            inicio = inicio.AddDays(offset)
            inicio = New Date(inicio.Year, inicio.Month, inicio.Day)

        Else
            ' Se o domingo for o primeiro dia e o limit Start for o domingo da semana não escolher o domingo anterior. Usar o limit Start.
            inicio = scheduler.LimitInterval.Start

        End If

        ' fim is an exclusive bound: midnight of the next week's first day, not the last day of
        ' this week.
        fim = inicio.AddDays(7)

        Dim nFormato = System.Globalization.DateTimeFormatInfo.CurrentInfo
        Dim cal = nFormato.Calendar

        ' Week 1 is the first week with at least four days in the new year, counted from the
        ' scheduler's first weekday, so the number follows the ISO rule when Monday is first.
        Return cal.GetWeekOfYear(inicio, Globalization.CalendarWeekRule.FirstFourDayWeek, scheduler.FirstDayOfWeek)

    End Function

    ''' <summary>
    ''' Returns strDescricao from Mov_Ordens_Outros for the given hash. When no row matches,
    ''' ExecuteScalar returns Nothing and so does this method. When the query fails, the empty
    ''' string set at the start is returned.
    ''' </summary>
    Public Shared Function GetDescricaoOutro(Hash As String, Optional conn As SqlConnection = Nothing, Optional trans As SqlTransaction = Nothing) As String
        Dim descricao As String = String.Empty

        Dim ocn As New SqlConnection(conexao)
        Dim ocm As New SqlCommand
        ocn.Open()
        ocm.Connection = If(conn Is Nothing, ocn, conn)
        If trans IsNot Nothing Then ocm.Transaction = trans

        Try

            ocm.CommandText = "SELECT strDescricao FROM Mov_Ordens_Outros WHERE strHash = @Hash"
            ocm.Parameters.Add("@Hash", SqlDbType.NVarChar).Value = Hash
            descricao = ocm.ExecuteScalar

        Catch ex As Exception
        Finally
            ocn.Close()
        End Try

        Return descricao
    End Function

    ''' <summary>
    ''' Paints an appointment's content in two rows. The header row holds an optional notes icon,
    ''' the article text on the left and the bold "(numero)" on the right. The second row holds a
    ''' state icon, the description and, on the right, operator icons. "Outro" entries get only the
    ''' notes icon, the resumo or interrupted icon and their Description text.
    ''' </summary>
    Public Shared Sub CustomDrawAppointment(scheduler As SchedulerControl, ByRef e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs, Optional listInterrupcoes As List(Of Appointment) = Nothing)

        Dim objInfoArgs As DevExpress.XtraScheduler.Drawing.AppointmentViewInfo = TryCast(e.ObjectInfo, DevExpress.XtraScheduler.Drawing.AppointmentViewInfo)

        Dim y As Integer = 0

        Dim isOutro As Boolean = CBool(objInfoArgs.Appointment.CustomFields("bitOutro"))
        ' Assembly-type resources are those whose intTipo is 1. The next check clears the flag
        ' when the document type is available for fabrication planning.
        Dim isMontagem As Boolean = (scheduler.DataStorage.Resources.GetResourceById(objInfoArgs.Appointment.ResourceId).CustomFields("intTipo") = 1)

        If isMontagem Then
            Dim tipoDoc As String = CType(objInfoArgs.Appointment.CustomFields("strTipoDoc"), String)
            If Class_SolretorTiposDocumento.IsDisponivelPlaneamentoFabrico(tipoDoc) Then isMontagem = False
        End If

        ' A value in dtInicioProducao means production has started; this selects the started icon
        ' when the order is not concluded.
        Dim isEmProducao As Boolean = (CType(objInfoArgs.Appointment.CustomFields("dtInicioProducao"), Date?)).HasValue
        Dim isConcluida As Boolean = IsOrdemConcluida(scheduler, objInfoArgs.Appointment, listInterrupcoes)
        Dim isInterrompido As Boolean = Not IsNothing(objInfoArgs.Appointment.CustomFields("intCodTipoInterrupcao"))
        Dim temDependencias As Boolean = HasDependencias(scheduler, objInfoArgs.Appointment.Id)
        ' An appointment with an intIdPai is treated as a summary child and gets the summary icon
        ' instead of the interrupted icon.
        Dim isResumo As Boolean = Not IsNothing(objInfoArgs.Appointment.CustomFields("intIdPai"))


        '------ Propriedades do Appointment ------------------------------------------------------------

        Dim idOF As Integer = CType(objInfoArgs.Appointment.CustomFields("intIdOF"), Integer)
        Dim numero As String = CType(objInfoArgs.Appointment.CustomFields("strNumero"), String)
        Dim codArtigo As String = CType(objInfoArgs.Appointment.CustomFields("strCodArtigo"), String)
        Dim numArtigos As Integer = CType(objInfoArgs.Appointment.CustomFields("intNrArtigos"), Integer)
        ' A single article shows its description. Otherwise the count is shown, for example 3 on
        ' an assembly entry gives "3 artigos" and elsewhere "3 operações".
        Dim textoArtigos As String = If(numArtigos = 1, Class_SolretorArtigo.GetDescricao(codArtigo, Nothing, Nothing), numArtigos & If(isMontagem, " artigos", " operações"))
        Dim notas As String = CType(objInfoArgs.Appointment.CustomFields("strNotas"), String)
        Dim temNotas As Boolean = Not String.IsNullOrWhiteSpace(notas)
        Dim dLimite As Date? = CType(objInfoArgs.Appointment.CustomFields("dLimite"), Date?)
        Dim codMolde As String = CType(objInfoArgs.Appointment.CustomFields("strCodMolde"), String)
        Dim operadores As Decimal = 0
        ' A missing or non-numeric value leaves 0, and then no operator icons are drawn.
        Try : operadores = CType(objInfoArgs.Appointment.CustomFields("fltOperadores"), Decimal) : Catch eX As Exception : End Try
        ' CType returns the list stored in the custom field itself, not a copy, so the Insert
        ' below changes that field. The Contains test keeps later redraws from adding the code
        ' twice.
        Dim lstArtigos As List(Of String) = If(CType(objInfoArgs.Appointment.CustomFields("lstArtigosDep"), List(Of String)), New List(Of String))


        '---- Propriedades do Rectângulo ----------------------------------------------------------------------------------

        Dim espessuraBorda As Integer = 5
        ' Insets 2 px on every side and also removes the border thickness from the width, keeping
        ' content clear of the right edge.
        Dim rectAppointment As Rectangle = New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2 + y, e.Bounds.Width - 4 - espessuraBorda, e.Bounds.Height - 4)

        ' Ajuste para agenda diária
        If scheduler.ActiveView Is scheduler.DayView Then
            ' The day view draws appointments 5 px lower and shorter.
            rectAppointment.Y += 5
            rectAppointment.Height -= 5
        End If


        ' Content area inside a 5 px margin; all later positions are measured from it.
        Dim rectBorder As Rectangle = New Rectangle(rectAppointment.X + espessuraBorda, rectAppointment.Y + espessuraBorda,
                                                    rectAppointment.Width - 2 * espessuraBorda, rectAppointment.Height - 2 * espessuraBorda)


        '------ Desenhar -------------------------------------------------------------------------------


        If temNotas Then e.Cache.Graphics.DrawIcon(
            IconNota2, New Rectangle(
                rectBorder.X, rectBorder.Y,
                IconNota2.Width, IconNota2.Height))

        If Not isOutro Then

            ' The header starts after the notes icon plus a 3 px gap when notes exist, sits 3 px
            ' above the content area and is one font line high.
            Dim rectCabecalho As Rectangle = New Rectangle(
                rectBorder.X + If(temNotas, IconNota2.Width + 3, 0), rectBorder.Y - 3,
                rectBorder.Width - If(temNotas, IconNota2.Width + 3, 0), objInfoArgs.Appearance.Font.Height)

            'Tamanho do Número da OF
            Dim font As New Font(objInfoArgs.Appearance.Font.FontFamily, objInfoArgs.Appearance.Font.Size, System.Drawing.FontStyle.Bold)
            Dim strNumero As String = "(" & numero & ")"
            ' Measured with the same bold font used to draw it, so the right-aligned block fits
            ' the text.
            Dim sz As SizeF = e.Graphics.MeasureString(strNumero, font, rectCabecalho.Width)
            Dim rOF As Rectangle = rectCabecalho
            ' Right-aligns the number. For a header at X 10 and 200 px wide with a 40 px number,
            ' the number box starts at X 170 and is 40 px wide.
            rOF.X = rOF.X + rectCabecalho.Width - sz.Width
            rOF.Width = sz.Width

            ' Desenhar Número da OF
            If rOF.Width <= rectBorder.Width Then e.Cache.DrawString(strNumero, font, objInfoArgs.Appearance.GetForeBrush(e.Cache), rOF, StringFormat.GenericDefault)
            ' The font is created per paint, so it is released right after use.
            font.Dispose()

            ' Reduzir a barra e desenhar o nome do produto
            rectCabecalho.Width = rectCabecalho.Width - rOF.Width
            ' The header was narrowed by the number's width first, so the article text stops where
            ' the number begins.
            e.Cache.DrawString(textoArtigos, objInfoArgs.Appearance.Font, objInfoArgs.Appearance.GetForeBrush(e.Cache), rectCabecalho, StringFormat.GenericDefault)

        End If

        ' The summary icon wins over the interrupted icon. A concluded summary child gets no
        ' summary icon, leaving the spot for the concluded icon drawn later.
        If isResumo Then

            If Not isConcluida Then e.Cache.Graphics.DrawIcon(IconResumo, New Rectangle(rectBorder.X, rectBorder.Y + alturaLinha, IconResumo.Width, IconResumo.Height))

        ElseIf isInterrompido And Not temDependencias Then

            e.Cache.Graphics.DrawIcon(IconInterrompido, New Rectangle(rectBorder.X, rectBorder.Y + alturaLinha, IconInterrompido.Width, IconInterrompido.Height))

        End If

        Dim descricao As String
        If Not lstArtigos.Contains(codArtigo) Then lstArtigos.Insert(0, codArtigo)   ' Se o dicionário de Produções não tem um Artigo contido no Resumo, então acresenta-se à lista. 
        ' For articles A1 and B2, mold M7, a limit date and 1.5 operators, the text is "A1 / B2
        ' (M7) || <limit as dd-MMM> || MO: " followed by 1.5 with two decimals in the current
        ' culture.
        descricao = String.Join(" / ", lstArtigos) & If(String.IsNullOrWhiteSpace(codMolde), "", " (" & codMolde & ")") & If(dLimite.HasValue, " || " & CType(dLimite.Value, Date).ToString("dd-MMM"), "") & " || MO: " & FormatNumber(operadores, 2)
        Dim strOutro As String = objInfoArgs.Appointment.Description
        ' "Outro" entries show the appointment's own Description in place of the article summary.
        Dim strClipped As String = If(isOutro, strOutro, descricao)
        Dim sizeOutro As SizeF
        Using fontOutro As New Font(objInfoArgs.Appearance.Font.FontFamily, objInfoArgs.Appearance.Font.Size, System.Drawing.FontStyle.Bold)
            sizeOutro = e.Graphics.MeasureString(strClipped, fontOutro)
        End Using

        ' Desenhar Imagem à direita: Iniciado / Concluido
        If Not isOutro Then

            ' Concluded takes priority over started, so at most one of these two icons is drawn.
            If isConcluida Then

                e.Cache.Graphics.DrawIcon(IconConcluido, New Rectangle(rectBorder.X, rectBorder.Y + alturaLinha, IconConcluido.Width, IconConcluido.Height))

            ElseIf isEmProducao Then

                e.Cache.Graphics.DrawIcon(IconIniciado, New Rectangle(rectBorder.X, rectBorder.Y + alturaLinha, IconIniciado.Width, IconIniciado.Height))

            End If

            ' One full-operator icon is added per whole operator, plus one icon for the remainder
            ' in quarter steps. For example, 2.6 gives two full icons and the 75% icon, 2.2 gives
            ' two full and the 25% icon, and 2.9 gives three full icons.
            If operadores > 0 Then

                Dim resultIcon As Icon = Nothing
                Dim lstIcons As New List(Of Icon)
                Dim other As Decimal
                Dim rOperadores As Rectangle

                ' The loop runs zero times when operadores is below 1, for example 0.5.
                For i As Decimal = 1 To Fix(operadores)
                    lstIcons.Add(My.Resources.operador100_16)
                Next

                other = operadores - Fix(operadores)
                If other > 0 AndAlso CDbl(other) <= 0.25 Then
                    lstIcons.Add(My.Resources.operador25_16)
                ElseIf CDbl(other) > 0.25 AndAlso CDbl(other) <= 0.5 Then
                    lstIcons.Add(My.Resources.operador50_16)
                ElseIf CDbl(other) > 0.5 AndAlso CDbl(other) <= 0.75 Then
                    lstIcons.Add(My.Resources.operador75_16)
                ElseIf CDbl(other) > 0.75 Then
                    lstIcons.Add(My.Resources.operador100_16)
                End If

                ' If merging fails, resultIcon stays Nothing and the two lines below draw nothing.
                Try : resultIcon = MergeIcons(lstIcons, 5) : Catch ex As Exception : End Try

                ' Right-aligned against the content area's right edge on the second row.
                If resultIcon IsNot Nothing Then rOperadores = New Rectangle(rectBorder.X + rectBorder.Width - resultIcon.Width, rectBorder.Y + alturaLinha, resultIcon.Width, resultIcon.Height)
                If resultIcon IsNot Nothing Then e.Cache.Graphics.DrawIcon(resultIcon, rOperadores)

            End If


        End If

        ' Desenhar Descrição
        If Not String.IsNullOrWhiteSpace(strClipped) Then

            Dim rectOutro As New Rectangle
            rectOutro.X = rectBorder.X
            rectOutro.Width = rectBorder.Width

            ' Shifts the description right past the state icon, using the same order of cases as
            ' the icon choice. The summary and started icons also get an extra 5 px gap.
            If isResumo Then

                rectOutro.X += IconResumo.Width + espessuraBorda
                rectOutro.Width -= IconResumo.Width + espessuraBorda

            ElseIf isInterrompido And Not temDependencias Then

                rectOutro.X += IconInterrompido.Width
                rectOutro.Width -= IconInterrompido.Width

            ElseIf isConcluida Then

                rectOutro.X += IconConcluido.Width
                rectOutro.Width -= IconConcluido.Width

            ElseIf isEmProducao Then

                rectOutro.X += IconIniciado.Width + espessuraBorda
                rectOutro.Width -= IconIniciado.Width + espessuraBorda

            End If

            ' Placed on the second row, alturaLinha pixels below the content top, and one font
            ' line high, so longer text is cut off rather than wrapped.
            rectOutro.Y = rectBorder.Y + alturaLinha
            rectOutro.Height = objInfoArgs.Appearance.Font.Height

            Using fontDescricao As New Font(objInfoArgs.Appearance.Font.FontFamily, objInfoArgs.Appearance.Font.Size, System.Drawing.FontStyle.Bold)
                e.Cache.DrawString(strClipped, fontDescricao, objInfoArgs.Appearance.GetForeBrush(e.Cache), rectOutro, StringFormat.GenericTypographic)
            End Using

        End If

        ' Tells the scheduler the content is already painted, so its default text is not drawn on
        ' top.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Paints an appointment's frame and fill. The fill turns to the planning-late color when
    ''' alerts are on and the entry starts after its planned start. The border color is chosen in
    ''' this order: "outro", then selected, then client-late. Passing Nothing as FiltroTipoDoc
    ''' disables dimming. Any other value, including the default empty string, dims each appointment
    ''' whose strTipoDoc differs from it.
    ''' </summary>
    Public Shared Sub CustomDrawAppointmentBackground(ByRef e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs, alertaAtrasos As Boolean, Optional FiltroTipoDoc As String = "")

        Dim objInfoArgs As DevExpress.XtraScheduler.Drawing.AppointmentViewInfo = TryCast(e.ObjectInfo, DevExpress.XtraScheduler.Drawing.AppointmentViewInfo)
        Dim isFrenteHoje As Boolean = If(objInfoArgs.Appointment.End > Date.Now, True, False)
        Dim isFiltrado As Boolean = If(Not objInfoArgs.Appointment.CustomFields("strTipoDoc") = FiltroTipoDoc AndAlso Not FiltroTipoDoc Is Nothing, True, False)

        ' The outline is 5 px narrower than the bounds, and the fill is inset a further 2 px on
        ' each side inside it.
        Dim rectSize = New Size(e.Bounds.Width - 5, e.Bounds.Height)
        Dim pointOriginal As Point = New Point(e.Bounds.X, e.Bounds.Y)
        Dim rectSizeInner = New Size(rectSize.Width - 4, rectSize.Height - 4)
        Dim pointInner = New Point(pointOriginal.X + 2, pointOriginal.Y + 2)
        Dim isSelected As Boolean = objInfoArgs.Selected
        Dim dataLimitePlaneamento As Date?
        Dim dataInicioPlaneada As Date
        Dim isClienteAtrasado As Boolean

        ' dLimite is converted to a string and parsed back. If it is missing or fails to parse,
        ' the value stays empty and the client-late border never applies.
        Try : dataLimitePlaneamento = Date.Parse(CType(objInfoArgs.Appointment.CustomFields("dLimite"), String)) : Catch ex As Exception : End Try
        dataInicioPlaneada = CType(objInfoArgs.Appointment.CustomFields("dtmInicioPlaneado"), Date)
        ' Client-late means the appointment ends after its limit date.
        isClienteAtrasado = If(dataLimitePlaneamento.HasValue AndAlso dataLimitePlaneamento.Value < objInfoArgs.Appointment.End, True, False)
        ' Planning-late means the appointment now starts later than dtmInicioPlaneado.
        Dim isPlaneamentoAtrasado As Boolean = If(objInfoArgs.Appointment.Start > dataInicioPlaneada, True, False)
        Dim isOutro As Boolean = Nothing
        ' A missing or non-boolean bitOutro counts as a normal order.
        Try : isOutro = CType(objInfoArgs.Appointment.CustomFields("bitOutro"), Boolean) : Catch ex As Exception : isOutro = False : End Try


        Dim backgroundColor As Color = CorOfFundo
        If alertaAtrasos AndAlso isPlaneamentoAtrasado Then backgroundColor = CorOfAtrasadaPlaneamentoFundo      ' Primeiro é testado o atraso do planeamento.
        Dim borderColor As Color = CorOfBorda
        If isOutro Then
            borderColor = CorOfOutroBorda
        ElseIf isSelected Then
            borderColor = CorOfSelecionadaBorda
        ElseIf alertaAtrasos AndAlso isClienteAtrasado Then
            borderColor = CorOfAtrasadaClienteBorda
        End If

        ' Tons distintos de desfoque de cores para os appointments que são filtrados
        If isFiltrado Then
            ' An alpha of 50 out of 255 leaves about a fifth of the opacity, fading entries
            ' outside the filter while keeping their hue.
            backgroundColor = Color.FromArgb(50, backgroundColor.R, backgroundColor.G, backgroundColor.B)
            borderColor = Color.FromArgb(50, borderColor.R, borderColor.G, borderColor.B)
        End If

        Dim rectOutline As Rectangle = New Rectangle(pointOriginal, rectSize)
        e.Cache.DrawRectangle(New Pen(borderColor, 2), rectOutline)
        Dim rectInner As Rectangle = New Rectangle(pointInner, rectSizeInner)
        e.Cache.FillRectangle(backgroundColor, rectInner)

        If isOutro Then
            e.Handled = True
        Else
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Paints a machine header. The background reflects the machine's state: one color when it has
    ''' no planning, and otherwise one color for cadence at or above the minimum with rejection at
    ''' or below the maximum and another for anything else. The bold code and the caption are
    ''' centered. When an order is being followed, a third row shows the order number, "E: x%" and
    ''' "R: y", each value in bold when it breaks its limit.
    ''' </summary>
    Public Shared Sub CustomDrawResourceHeader(ByRef e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs)

        Dim objInfoArgs As DevExpress.XtraScheduler.Drawing.ResourceHeader = TryCast(e.ObjectInfo, DevExpress.XtraScheduler.Drawing.ResourceHeader)
        Dim appearance As DevExpress.Utils.AppearanceObject = objInfoArgs.Appearance.HeaderCaption
        Dim labelEficiencia As String = "E: "
        Dim labelRejeicao As String = "R: "
        Dim labelRobot As String = "●"

        ' INTÓCOS DO RECURSO (VRECURSO)
        Dim strCodigo As String = CType(objInfoArgs.Resource.CustomFields("strCodigo"), String)
        Dim caption As String = objInfoArgs.Caption
        Dim bitTemPlaneamento As Boolean = CType(objInfoArgs.Resource.CustomFields("bitTemPlaneamento"), Boolean)
        Dim strNumero As String = CType(objInfoArgs.Resource.CustomFields("strNumeroOF"), String)


        ' OBTER VALORES DE EFICIÊNCIA / REJEIÇÃO DO RECURSO
        Dim fltCadencia As Decimal = CType(objInfoArgs.Resource.CustomFields("fltCadencia"), Decimal)
        Dim fltCadenciaMin As Decimal = CType(objInfoArgs.Resource.CustomFields("fltCadenciaMin"), Decimal)
        Dim fltRejeicaoMax As Decimal = CType(objInfoArgs.Resource.CustomFields("fltRejeicaoMax"), Decimal)
        Dim fltEficienciaReal As Decimal = CType(objInfoArgs.Resource.CustomFields("fltEficienciaReal"), Decimal)
        Dim fltRejeicaoReal As Decimal = CType(objInfoArgs.Resource.CustomFields("fltRejeicaoReal"), Decimal)

        ' ESTADOS / PROPRIEDADES DE DESENHO
        Dim isRobot As Boolean = CType(objInfoArgs.Resource.CustomFields("bitRobot"), Boolean)
        ' The third row is drawn only when strNumeroOF holds a value; the vertical centering below
        ' also depends on this flag.
        Dim isOrderToFollow = CType(objInfoArgs.Resource.CustomFields("strNumeroOF"), String) IsNot Nothing

        Dim backColor As Color = CorMaquinaTipo3

        If bitTemPlaneamento Then

            ' Se a Cadência e a Rejeição Real estão dentro dos limites, a cor do recuso é normal. Caso contrário é cor de cuidado (mais amarelado).
            ' O pressuposto - Ou seja, não encontrei em lado algum documentação - é que a Rejeição Real é a Taxa de Rejeição. 
            backColor = If(fltCadencia >= fltCadenciaMin AndAlso fltRejeicaoReal <= fltRejeicaoMax, CorMaquinaTipo1, CorMaquinaTipo2)

        End If

        e.Cache.FillRectangle(backColor, e.Bounds)
        Dim newBounds As Rectangle = Rectangle.Inflate(e.Bounds, -2, -2)
        ' The 2 px inset area is filled again with the same color and used as the drawing area for
        ' the text.
        e.Cache.FillRectangle(backColor, newBounds)

        ' The robot marker is drawn at the top-left of the inset area, before the text.
        If isRobot Then e.Graphics.DrawString(labelRobot, appearance.Font, appearance.GetForeBrush(e.Cache), newBounds)


        ' DESENHO DE TEXTO
        Dim font As New Font(appearance.Font, FontStyle.Bold)
        Dim szCodigo As SizeF = e.Graphics.MeasureString(strCodigo, font, newBounds.Width)
        font = appearance.Font
        Dim szCaption As SizeF = e.Graphics.MeasureString(caption, font, newBounds.Width)
        ' The text block is measured with a trailing line break when the third row exists, so its
        ' height makes room for that row when centering.
        Dim szTexto As SizeF = e.Graphics.MeasureString(strCodigo & vbNewLine & caption & If(isOrderToFollow, vbNewLine, ""), font, newBounds.Width)
        Dim szOf As SizeF = e.Graphics.MeasureString(strNumero, font, newBounds.Width)
        Dim szEficiencia As SizeF = e.Graphics.MeasureString(labelEficiencia & FormatNumber(fltEficienciaReal, 2) & "%", font, newBounds.Width)
        font = New Font(appearance.Font, FontStyle.Bold)
        Dim szRejeicao As SizeF = e.Graphics.MeasureString(labelRejeicao & FormatNumber(fltRejeicaoReal, 2), font, newBounds.Width)
        ' The third row's width is the three texts plus two espessuraRet gaps; it is used to
        ' center the row horizontally.
        Dim szDados As New SizeF(szOf.Width + espessuraRet + szEficiencia.Width + espessuraRet + szRejeicao.Width, Math.Max(szEficiencia.Height, szRejeicao.Height))

        font = New Font(appearance.Font, FontStyle.Bold)

        ' Centers the block vertically and lifts it 8 px when the order row is shown. For inset
        ' bounds at Y 0 and 100 px high with a 45 px block, the code's Y is 50 - 22.5 - 8 = 19.5.
        Dim pointCodigo As New PointF(newBounds.X + newBounds.Width / 2 - szCodigo.Width / 2, newBounds.Y + newBounds.Height / 2 - szTexto.Height / 2 - If(isOrderToFollow, 8, 0))
        e.Graphics.DrawString(strCodigo, font, appearance.GetForeBrush(e.Cache), pointCodigo)
        font = appearance.Font

        ' The caption goes directly under the code, using the code's measured height.
        Dim pointCaption As New PointF(newBounds.X + newBounds.Width / 2 - szCaption.Width / 2, pointCodigo.Y + szCodigo.Height)
        e.Graphics.DrawString(caption, font, appearance.GetForeBrush(e.Cache), pointCaption)

        If isOrderToFollow Then

            Dim pointOF As New PointF(newBounds.X + newBounds.Width / 2 - szDados.Width / 2, pointCaption.Y + szCaption.Height)
            e.Graphics.DrawString(strNumero, font, appearance.GetForeBrush(e.Cache), pointOF)

            Dim pointEficiencia As New PointF(pointOF.X + szOf.Width + espessuraRet, pointOF.Y)
            ' Efficiency is emphasised when the cadence is under its minimum; otherwise the
            ' regular font set after the code is used.
            If fltCadencia < fltCadenciaMin Then font = New Font(appearance.Font, FontStyle.Bold)
            e.Graphics.DrawString(labelEficiencia & FormatNumber(fltEficienciaReal, 2) & "%", font, appearance.GetForeBrush(e.Cache), pointEficiencia)

            Dim pointRejeicao As New PointF(pointEficiencia.X + szEficiencia.Width + espessuraRet, pointOF.Y)
            ' Rejection is bold only when it exceeds the machine's maximum.
            font = If(fltRejeicaoReal > fltRejeicaoMax, New Font(appearance.Font, FontStyle.Bold), appearance.Font)
            e.Graphics.DrawString(labelRejeicao & FormatNumber(fltRejeicaoReal, 2), font, appearance.GetForeBrush(e.Cache), pointRejeicao)

        End If

        e.Handled = True

    End Sub

    ''' <summary>
    ''' Paints a time cell's background. A selected cell is hatched. Otherwise an exception for the
    ''' cell's resource comes first, then the weekend color, then the normal color. A 1 px hour line
    ''' is drawn on the left. On days off, a gradient of the holiday, bridge or vacation color fades
    ''' in from the cell's edges.
    ''' </summary>
    Public Shared Sub CustomDrawTimeCell(scheduler As SchedulerControl, ByRef e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs, listExcecoes As Dictionary(Of String, List(Of Class_SolretorExcecao)), folgas As Folgas)

        Dim args = TryCast(e.ObjectInfo, DevExpress.XtraScheduler.Drawing.SchedulerViewCellBase)
        Dim fillCor As Color
        Dim gradientCor As Color

        If args IsNot Nothing Then

            If args.Selected Then

                fillCor = CorCelulaSelecionada
                Dim hb = New HatchBrush(HatchStyle.LightDownwardDiagonal, Color.LightYellow, fillCor)
                e.Cache.FillRectangle(hb, args.Bounds)

            Else

                ' Cells without a real resource skip the exception lookup, and so do resources
                ' with no entry in listExcecoes.
                If Not args.Resource.Id.Equals(DevExpress.XtraScheduler.EmptyResourceId.Id) AndAlso listExcecoes.ContainsKey(args.Resource.Id) AndAlso IsExcecao(listExcecoes(args.Resource.Id), args.Interval.Start) Then
                    fillCor = CorCelulaExcecao
                ElseIf IsFimSemana(args.Interval.Start) Then
                    fillCor = CorCelulaFimSemana
                Else
                    fillCor = CorCelula
                End If

                e.Cache.FillRectangle(fillCor, args.Bounds)

            End If

            ' Desenha a linha das horas
            e.Cache.FillRectangle(CorBordaCelula, New Rectangle(args.Bounds.X, args.Bounds.Y, 1, args.Bounds.Height))

            ' If the day matches none of the three lists, gradientCor stays Color.Empty, whose
            ' alpha is zero, so the gradients add nothing visible.
            If IsFolga(scheduler.WorkDays, args.Interval.Start) Then

                If IsFeriado(folgas.Feriados, args.Interval.Start) Then
                    gradientCor = CorCelulaFeriado
                ElseIf IsPonte(folgas.Pontes, args.Interval.Start) Then
                    gradientCor = CorCelulaPonte
                ElseIf IsFerias(folgas.Ferias, args.Interval.Start) Then
                    gradientCor = CorCelulaFerias
                End If

                If scheduler.ActiveViewType = SchedulerViewType.Day Then

                    Dim rectStart = args.Bounds
                    ' In the day view the outer quarters of the width get the gradients. For a
                    ' cell 80 px wide, the left band covers the first 20 px and the right band
                    ' starts 60 px in.
                    rectStart.Width = rectStart.Width / 4
                    Dim rectEnd = args.Bounds
                    rectEnd.X += args.Bounds.Width * 3 / 4
                    rectEnd.Width = rectEnd.Width / 4

                    e.Cache.Paint.FillGradientRectangle(e.Cache.Graphics, e.Cache.GetGradientBrush(rectStart, gradientCor, Color.Transparent, LinearGradientMode.Horizontal), rectStart)
                    e.Cache.Paint.FillGradientRectangle(e.Cache.Graphics, e.Cache.GetGradientBrush(rectEnd, Color.Transparent, gradientCor, LinearGradientMode.Horizontal), rectEnd)

                ElseIf scheduler.ActiveViewType = SchedulerViewType.Gantt Then

                    Dim rectStart = args.Bounds
                    ' In the Gantt view the same bands run along the top and bottom quarters of
                    ' the height instead.
                    rectStart.Height = rectStart.Height / 4
                    Dim rectEnd = args.Bounds
                    rectEnd.Y += args.Bounds.Height * 3 / 4
                    rectEnd.Height = rectEnd.Height / 4

                    e.Cache.Paint.FillGradientRectangle(e.Cache.Graphics, e.Cache.GetGradientBrush(rectStart, gradientCor, Color.Transparent, LinearGradientMode.Vertical), rectStart)
                    e.Cache.Paint.FillGradientRectangle(e.Cache.Graphics, e.Cache.GetGradientBrush(rectEnd, Color.Transparent, gradientCor, LinearGradientMode.Vertical), rectEnd)

                End If

            End If

        End If

        ' Marks the cell as painted so the default cell background is not drawn over it.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Supplies the tooltip for the point under the mouse. Over appointment content it builds an
    ''' HTML SuperToolTip with dates, products, order data, quantities, rates, shifts and setup
    ''' times, plus icons for state, operators and notes. Over a time cell or an all-day cell it
    ''' shows the holiday name when the day is off and the total operators of the appointments in
    ''' that interval. At any other spot e.Info is left unchanged.
    ''' </summary>
    Public Shared Sub ToolTipController1_GetActiveObjectInfo(scheduler As SchedulerControl, listInterrupcoes As List(Of Appointment), ByRef e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs)

        ' Tooltips from other controls that share this controller are ignored.
        If Not e.SelectedControl Is scheduler Then Exit Sub
        Dim info As DevExpress.Utils.ToolTipControlInfo = Nothing
        Dim hitInfo As DevExpress.XtraScheduler.Drawing.SchedulerHitInfo = scheduler.ActiveView.ViewInfo.CalcHitInfo(e.ControlMousePosition, False)
        If hitInfo.HitTest = DevExpress.XtraScheduler.Drawing.SchedulerHitTest.AppointmentContent Then

            Dim apt As Appointment = TryCast(hitInfo.ViewInfo, DevExpress.XtraScheduler.Drawing.AppointmentViewInfo).Appointment


            '------- Estados --------------------------------------------------------------------------

            Dim isOutro As Boolean = CBool(apt.CustomFields("bitOutro"))
            Dim isMontagem As Boolean = (scheduler.DataStorage.Resources.GetResourceById(apt.ResourceId).CustomFields("intTipo") = 1)

            If isMontagem Then
                Dim tipoDoc As String = CType(apt.CustomFields("strTipoDoc"), String)
                If Class_SolretorTiposDocumento.IsDisponivelPlaneamentoFabrico(tipoDoc) Then isMontagem = False
            End If

            Dim isEmProducao As Boolean = (CType(apt.CustomFields("dtInicioProducao"), Date?)).HasValue
            ' Here summary means the entry is a dependency parent or its hash appears in
            ' listInterrupcoes. This differs from the drawing code, which uses intIdPai for the
            ' summary icon.
            Dim isResumo As Boolean = scheduler.DataStorage.AppointmentDependencies.Items.GetDependenciesByParentId(apt.Id).Count > 0 OrElse listInterrupcoes.Exists(Function(x) x.CustomFields("strHash") = apt.CustomFields("strHash"))
            Dim isConcluida As Boolean = IsOrdemConcluida(scheduler, apt, listInterrupcoes)
            Dim isInterrompido As Boolean = Not IsNothing(apt.CustomFields("intCodTipoInterrupcao"))
            Dim temDependencias As Boolean = HasDependencias(scheduler, apt.Id)
            Dim isFilho As Boolean = Not IsNothing(apt.CustomFields("intIdPai"))
            Dim temNotas As Boolean = Not IsNothing(apt.CustomFields("strNotas")) And Not apt.CustomFields("strNotas") = ""


            '------- Dados ----------------------------------------------------------------------------

            Dim d As Date = apt.Start
            Dim k As Date = apt.End
            Dim codArtigo As String = CType(apt.CustomFields("strCodArtigo"), String)
            Dim artigo As String = Class_SolretorArtigo.GetDescricao(codArtigo, Nothing, Nothing)
            Dim qtd As Decimal = CType(apt.CustomFields("fltQtd"), Decimal)
            Dim qtdProduzida As Decimal = CType(apt.CustomFields("fltQtdProduzida"), Decimal)
            Dim qtdQuebras As Decimal = CType(apt.CustomFields("intQuebras"), Decimal)
            Dim dtInicioSetup As Date? = CType(apt.CustomFields("dtInicioSetup"), Date?)
            Dim dtFimSetup As Date? = CType(apt.CustomFields("dtFimSetup"), Date?)
            Dim operadores As Decimal = CType(apt.CustomFields("fltOperadores"), Decimal)
            Dim completo As Decimal = 0
            ' The completion percentage is produced divided by planned, times 100: for 150 of 600
            ' it gives 25. A zero planned quantity throws on Decimal division and leaves 0.
            Try : completo = (qtdProduzida / qtd) * 100 : Catch ex As Exception : End Try
            Dim cadencia As Decimal = CType(apt.CustomFields("fltCadencia"), Decimal)
            Dim eficiencia As Decimal = CType(apt.CustomFields("fltEficiencia"), Decimal)
            ' The full order is loaded by hash so its lines can be listed in the tooltip.
            Dim ordem As New Class_SolretorOrdem : ordem.Hash = CType(apt.CustomFields("strHash"), String) : ordem = ordem.GetDados(Nothing, Nothing)

            Dim artigos As Object
            ' An assembly resource whose document type is available for fabrication planning reads
            ' assembly lines. Other documents on that resource read fabrication lines, and every
            ' other resource type reads assembly lines.
            If scheduler.DataStorage.Resources.GetResourceById(apt.ResourceId).CustomFields("intTipo") = 1 Then
                Dim tipoDoc As String = CType(apt.CustomFields("strTipoDoc"), String)
                If Class_SolretorTiposDocumento.IsDisponivelPlaneamentoFabrico(tipoDoc) Then
                    artigos = Class_SolretorOrdemMontagem.Linha.GetLinhas(ordem.CodEmp, ordem.TipoDoc, ordem.Ano, ordem.Numero_Int, True, Nothing, Nothing)
                Else
                    artigos = Class_SolretorOrdemFabrico.Linha.GetLinhas(ordem.CodEmp, ordem.TipoDoc, ordem.Ano, ordem.Numero_Int, True)
                End If
            Else
                artigos = Class_SolretorOrdemMontagem.Linha.GetLinhas(ordem.CodEmp, ordem.TipoDoc, ordem.Ano, ordem.Numero_Int, True, Nothing, Nothing)
            End If

            Dim numero As String = CType(apt.CustomFields("strNumero"), String)
            Dim codMolde As String = CType(apt.CustomFields("strCodMolde"), String)
            Dim molde As String = Class_SolretorMolde.GetDescricao(codMolde, Nothing, Nothing)
            ' intDuracaoTicks is read late-bound through TotalHours and divided into 8-hour
            ' shifts; 20 hours gives 2.5 shifts.
            Dim numTurnos As Decimal = apt.CustomFields("intDuracaoTicks").TotalHours / 8
            Dim codTipoInterrupcao As Integer? = CType(apt.CustomFields("intCodTipoInterrupcao"), Integer?)


            Dim toolTipCtrlCtrlArgs = New DevExpress.Utils.SuperToolTipSetupArgs()
            toolTipCtrlCtrlArgs.Title.Font = scheduler.Font
            ' The tags are rendered as formatting because AllowHtmlText is switched on for the
            ' tooltip below.
            toolTipCtrlCtrlArgs.Contents.Text = toolTipCtrlCtrlArgs.Contents.Text &
                    "<b>Data de início: </b> " & d &
                    vbNewLine & "<b>Data de fim: </b> " & k & vbNewLine
            If Not isOutro Then
                toolTipCtrlCtrlArgs.Contents.Text = toolTipCtrlCtrlArgs.Contents.Text &
                    "<b>Produtos: </b> "
                ' Each line is read late-bound through its Artigo member, and its description is
                ' looked up one line at a time.
                For Each linha In artigos
                    toolTipCtrlCtrlArgs.Contents.Text = toolTipCtrlCtrlArgs.Contents.Text & vbNewLine & "- " & Class_SolretorArtigo.GetDescricao(linha.Artigo, Nothing, Nothing) & " <i>(" & linha.Artigo & ")</i>"
                Next
                toolTipCtrlCtrlArgs.Contents.Text = toolTipCtrlCtrlArgs.Contents.Text &
                    vbNewLine & "<b>" & If(isMontagem, "Ordem de Fabrico: ", "Ordem de Montagem: ") & "</b> " & numero & vbNewLine &
                    "<b>Quantidade:</b> " & FormatNumber(qtdProduzida, 0) & "/" & FormatNumber(qtd, 0) & vbNewLine &
                    "<b>Cadência:</b> " & FormatNumber(cadencia, 3) & " peças/h" & vbNewLine &
                    If(isMontagem, "<b>Molde: </b> " & If(String.IsNullOrWhiteSpace(molde), codMolde, molde) & vbNewLine, "") &
                    "<b>Quebras:</b> " & FormatNumber(qtdQuebras, 0) & vbNewLine &
                    "<b>Eficiência:</b> " & FormatNumber(eficiencia, 2) & "%" & vbNewLine &
                    "<b>Completo:</b> " & FormatNumber(completo, 2) & "%" & vbNewLine &
                    "<b>Operadores:</b> " & FormatNumber(operadores, 2) & vbNewLine &
                    "<b>Turnos: </b> " & FormatNumber(numTurnos, 2) & vbNewLine &
                    "<b>Início Setup:</b> " & CStr(If(dtInicioSetup, "Setup não iniciado.")) & vbNewLine &
                    "<b>Fim Setup:</b> " & CStr(If(dtFimSetup, "Setup não terminado.")) & vbNewLine
                ' The interruption reason is shown only for summary entries that carry an
                ' interruption code and have a non-empty description.
                If isResumo And codTipoInterrupcao.HasValue Then
                    Dim descricao As String = Class_SolretorOrdem.Interrupcao.GetDescricao(codTipoInterrupcao.Value)
                    If Not String.IsNullOrEmpty(descricao) Then toolTipCtrlCtrlArgs.Contents.Text = toolTipCtrlCtrlArgs.Contents.Text & vbNewLine & "<b>Motivo da interrupção: </b> " & descricao
                End If
                Dim icons As New List(Of Icon)
                If isConcluida Then
                    icons.Add(IconConcluido)
                ElseIf isEmProducao Then
                    icons.Add(IconIniciado)
                End If
                Dim other As Decimal
                ' Same quarter-step operator icons as the appointment drawing, placed after the
                ' concluded or started icon in the footer.
                For i As Decimal = 1 To Fix(operadores)
                    icons.Add(My.Resources.operador100_16)
                Next
                other = operadores - Fix(operadores)
                If other > 0 AndAlso CDbl(other) <= 0.25 Then
                    icons.Add(My.Resources.operador25_16)
                ElseIf CDbl(other) > 0.25 AndAlso CDbl(other) <= 0.5 Then
                    icons.Add(My.Resources.operador50_16)
                ElseIf CDbl(other) > 0.5 AndAlso CDbl(other) <= 0.75 Then
                    icons.Add(My.Resources.operador75_16)
                ElseIf CDbl(other) > 0.75 Then
                    icons.Add(My.Resources.operador100_16)
                End If
                ' A failed merge leaves the footer without an icon; the rest of the tooltip is
                ' still shown.
                Try : toolTipCtrlCtrlArgs.Footer.Icon = MergeIcons(icons, 5) : Catch ex As Exception : End Try
            End If

            Dim toolTipCtrl = New DevExpress.Utils.SuperToolTip()

            toolTipCtrl.Setup(toolTipCtrlCtrlArgs)
            toolTipCtrl.AllowHtmlText = DevExpress.Utils.DefaultBoolean.True

            If Not isOutro Then
                ' Child entries show the summary icon. Summary entries with no dependencies, which
                ' are the ones matched through listInterrupcoes, show the interrupted icon.
                If isFilho Then
                    Dim item As New DevExpress.Utils.ToolTipItem
                    item.Icon = IconResumo
                    item.ImageAlign = DevExpress.Utils.ToolTipImageAlignment.Right
                    toolTipCtrl.Items.Add(item)
                ElseIf isResumo And Not temDependencias Then
                    Dim item As New DevExpress.Utils.ToolTipItem
                    item.Icon = IconInterrompido
                    item.ImageAlign = DevExpress.Utils.ToolTipImageAlignment.Right
                    toolTipCtrl.Items.Add(item)
                End If
            End If
            If temNotas Then
                Dim item As New DevExpress.Utils.ToolTipItem
                item.Icon = IconNota
                item.ImageAlign = DevExpress.Utils.ToolTipImageAlignment.Left
                ' Notes are shown in upper case beside the notes icon, even on "outro" entries.
                item.Text = apt.CustomFields("strNotas").ToString.ToUpper
                toolTipCtrl.Items.Add(item)
            End If

            ' Keying the info to the appointment lets the controller keep one tooltip while the
            ' mouse moves within the same entry.
            info = New DevExpress.Utils.ToolTipControlInfo(apt, toolTipCtrlCtrlArgs.Contents.Text)
            info.SuperTip = toolTipCtrl


        ElseIf hitInfo.HitTest = DevExpress.XtraScheduler.Drawing.SchedulerHitTest.AllDayAreaTimeCell Then

            Dim interval As TimeInterval = hitInfo.ViewInfo.Interval
            Dim s As String = String.Empty

            Dim workTimeMO As Decimal = 0
            For Each apt As Appointment In scheduler.DataStorage.GetAppointments(interval)
                ' Adds up the fltOperadores of every appointment in the interval, across all
                ' resources, giving the labour needed in that slot.
                workTimeMO += apt.CustomFields("fltOperadores")
            Next

            ' The name is shown only when both the start and the last tick of the interval fall on
            ' days off. A start before HoraInicioTrabalho belongs to the previous working day, so
            ' the day before is looked up.
            If IsFolga(scheduler.WorkDays, interval.Start) AndAlso IsFolga(scheduler.WorkDays, interval.End.AddTicks(-1)) Then
                Dim dia As Date = interval.Start.Date
                If interval.Start.TimeOfDay < Class_SolretorConfiguracao.HoraInicioTrabalho Then dia = dia.AddDays(-1)
                s &= CType(FindHoliday(scheduler.WorkDays, dia), DevExpress.Schedule.KnownDateDay).DisplayName & vbNewLine & vbNewLine
            End If

            s &= "Mão de obra: " & FormatNumber(workTimeMO, 2) & " operador(es)."
            info = New DevExpress.Utils.ToolTipControlInfo(hitInfo.ViewInfo, s)


        ElseIf hitInfo.HitTest = DevExpress.XtraScheduler.Drawing.SchedulerHitTest.TimeCell Then

            Dim interval As TimeInterval = hitInfo.ViewInfo.Interval
            Dim s As String = String.Empty

            Dim workTimeMO As Decimal = 0
            For Each apt As Appointment In scheduler.DataStorage.GetAppointments(interval)
                workTimeMO += apt.CustomFields("fltOperadores")
            Next

            ' The day-off test uses the moment work starts on that day, not midnight.
            If IsFolga(scheduler.WorkDays, interval.Start.Add(Class_SolretorConfiguracao.HoraInicioTrabalho)) Then
                s &= CType(FindHoliday(scheduler.WorkDays, interval.Start), DevExpress.Schedule.KnownDateDay).DisplayName & vbNewLine & vbNewLine
            End If

            s &= "Mão de obra: " & FormatNumber(workTimeMO, 2) & " operador(es)."
            info = New DevExpress.Utils.ToolTipControlInfo(hitInfo.ViewInfo, s)

        End If

        ' When the hit matches none of the handled cases, e.Info keeps its previous value.
        If Not info Is Nothing Then e.Info = info

    End Sub

    ''' <summary>
    ''' In the Gantt view only, sizes the base time scale so that 21 slots (7 times 3) fill the
    ''' width left after the resource headers and the vertical scrollbar. For a 1200 px scheduler,
    ''' 100 px headers and a 17 px scrollbar, each slot is 1083 / 21, about 52 px.
    ''' </summary>
    Public Shared Sub SetTimeScaleWidth(ByRef scheduler As SchedulerControl)

        If Not scheduler.ActiveView Is scheduler.GanttView Then Exit Sub

        Dim ts As TimeScale
        ts = CType(scheduler.GanttView, TimelineView).GetBaseTimeScale
        Dim numResources As Integer = 7

        Try
            Dim baseTimeScale As Integer = 3             ' Troços de tempo para calcular a largura da coluna de tempo
            Dim resourceWidth As Integer = scheduler.OptionsView.ResourceHeaders.Height
            ts.Width = (scheduler.Width - resourceWidth - SystemInformation.VerticalScrollBarWidth) / (numResources * baseTimeScale)
        Catch ex As Exception
            ' Acho que está a dar erro porque o ActiveViewType = gantt e o scheduler.GanttView = nothing.
        End Try

    End Sub

#Region "Destinado ao Tooltip"

    ''' <summary>
    ''' Days off passed to CustomDrawTimeCell, where a date is checked against Feriados, then
    ''' Pontes, then Ferias, and the first match picks the gradient color.
    ''' </summary>
    Public Structure Folgas

        Public Feriados As List(Of Class_SolretorFolga)
        Public Pontes As List(Of Class_SolretorFolga)
        Public Ferias As List(Of Class_SolretorFolga)

    End Structure

    ''' <summary>
    ''' Wraps the scheduler's mouse service so the wheel moves between resources instead of
    ''' scrolling time. OnMouseWheel does not call the wrapped handler, so the default wheel
    ''' behaviour never runs.
    ''' </summary>
    Public Class CustomMouseHandler
        Inherits DevExpress.Services.MouseHandlerServiceWrapper

        Private nextResource As DevExpress.XtraScheduler.Commands.NavigateNextResourceCommand
        Private prevResource As DevExpress.XtraScheduler.Commands.NavigatePrevResourceCommand

        Public Sub New(ByVal control As DevExpress.XtraScheduler.SchedulerControl, ByVal service As DevExpress.Services.IMouseHandlerService)
            MyBase.New(service)
            ' The navigation commands are built once for the control and reused on every wheel
            ' event.
            nextResource = New DevExpress.XtraScheduler.Commands.NavigateNextResourceCommand(control)
            prevResource = New DevExpress.XtraScheduler.Commands.NavigatePrevResourceCommand(control)
        End Sub

        Public Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            ' A negative delta, wheel down, goes to the next resource and a positive one to the
            ' previous. CanExecute stops the move at the first or last resource.
            If e.Delta < 0 AndAlso nextResource.CanExecute Then nextResource.Execute()
            If e.Delta > 0 AndAlso prevResource.CanExecute Then prevResource.Execute()
        End Sub

    End Class

#End Region

#End Region

End Class

Imports DevExpress.Utils
Imports DevExpress.XtraScheduler
Imports System.Drawing
Imports DevExpress.Schedule
Imports DevExpress.XtraEditors
''' <summary>
''' Shared helpers that place appointments on a scheduler resource. Placing one can push later
''' appointments forward. Durations are stretched so that the minutes needing work fall only in
''' working time.
''' </summary>
Public Class Class_SolretorCommon

    ''' <summary>
    ''' String keys used to read the CustomFields items of appointments (Appointments) and resources
    ''' (Resources). Reads must use these exact strings.
    ''' </summary>
    Public Structure CustomFields
        Structure Appointments
            Const ID = "intId"
            Const ID_PAI = "intIdPai"
            Const COD_MOLDE = "strCodMolde"
            Const HASH_ORDEM = "strHash"
            Const ID_ORDEM = "intIdOF"
            Const NR_ORDEM = "strNumero"
            Const COD_ARTIGO = "strCodArtigo"
            Const NR_ARTIGOS = "intNrArtigos"
            Const CICLOS = "intCiclos"
            Const TEMPO_CICLO = "fltTempoCiclo"
            Const QTD = "fltQtd"
            Const QTD_PRODUZIDA = "fltQtdProduzida"
            Const ARTIGOS_DOCS_DEPENDENTES = "lstArtigosDep"
            Const CADENCIA = "fltCadencia"
            Const CADENCIA_MINIMA = "fltCadenciaMin"
            Const MATERIA = "strMateria"
            Const QUEBRAS = "intQuebras"
            Const EFICIENCIA = "fltEficiencia"
            Const REJEICAO = "fltRejeicao"
            Const OPERADORES = "fltOperadores"
            Const DATA_LIMITE = "dLimite"
            Const COD_TIPO_INTERRUP = "intCodTipoInterrupcao"
            Const NOTAS = "strNotas"
            Const TIPO_DOC = "strTipoDoc"

            'outros dados
            Const OUTRO = "bitOutro"
            ''' <summary>
            ''' The value under this key is read back as a TimeSpan: the working time the
            ''' appointment needs. When the item is Nothing, readers use a zero TimeSpan.
            ''' </summary>
            Const DURACAO = "intDuracaoTicks"
            Const DATA_INICIO_PLANEADO = "dtmInicioPlaneado"
            Const DATA_INICIO_SETUP = "dtInicioSetup"
            Const DATA_FIM_SETUP = "dtFimSetup"
            Const DATA_INICIO_PROD = "dtInicioProducao"
            Const DATA_FIM_PROD = "dtFimProducao"
            Const DATA_INICIO_LIB_MAQ = "dtInicioLibMaquina"
            ''' <summary>
            ''' These four flags are passed to GetDuracaoReal. Each one lets weekend, vacation,
            ''' bridge or holiday minutes count as working minutes for the appointment.
            ''' </summary>
            Const TRABALHA_FDS = "bitTrabalhaFds"
            Const TRABALHA_FERIAS = "bitTrabalhaFerias"
            Const TRABALHA_PONTES = "bitTrabalhaPontes"
            Const TRABALHA_FERIADOS = "bitTrabalhaFeriados"

        End Structure

        Structure Resources
            Const TIPO = "intTipo"
            Const ROBOT = "bitRobot"
            Const CODIGO = "strCodigo"
            Const NUMERO_OF = "strNumeroOF"
            Const EFICIENCIA = "fltEficienciaReal"
            Const CADENCIA = "fltCadencia"
            Const CADENCIA_MINIMA = "fltCadenciaMin"
            Const REJEICAO = "fltRejeicaoReal"
            Const REJEICAO_MAX = "fltRejeicaoMax"
            Const TEM_PLANEAMENTO = "bitTemPlaneamento"
        End Structure
    End Structure

    ''' <summary>
    ''' Milliseconds since 1970-01-01 UTC, converted from Double to Long by CType, which rounds. For
    ''' example, 1500.0 ms gives "1500".
    ''' </summary>
    Public Shared Function ObterTimestamp() As String
        Dim timestamp As Long = CType(DateTime.UtcNow.Subtract(New DateTime(1970, 1, 1)).TotalMilliseconds, Long)
        Return timestamp.ToString
    End Function

    ''' <summary>
    ''' True only when all of these hold: the appointment has already ended, the interruption list
    ''' is not Nothing, every appointment that depends on it has also ended, and its Id is not among
    ''' the interruptions. A Nothing list returns False before the dependencies are read.
    ''' </summary>
    Public Shared Function IsOrdemConcluida(scheduler As SchedulerControl, apt As Appointment, listInterrupcoes As List(Of Appointment)) As Boolean
        Dim mGer As AppointmentDependencyBaseCollection
        Dim appInicial As Appointment
        Dim dtmMaior As Date

        If apt.End > Date.Now Then Return False
        If listInterrupcoes Is Nothing Then Return False

        ' Gets the dependencies whose parent is this appointment. Each DependentId is then looked
        ' up, and any dependent still running makes the order count as not finished.
        mGer = scheduler.DataStorage.AppointmentDependencies.Items.GetDependenciesByParentId(CType(apt, IPersistentObject).Id)
        For Each dependencia In mGer
            appInicial = scheduler.DataStorage.Appointments.GetAppointmentById(dependencia.DependentId)
            dtmMaior = appInicial.End
            If dtmMaior > Date.Now Then Return False
        Next

        For Each inter In listInterrupcoes
            If CType(inter, IPersistentObject).Id.Equals(CType(apt, IPersistentObject).Id) Then Return False
        Next

        Return True
    End Function

    ''' <summary>
    ''' Windows call that releases the unmanaged icon handle created by Bitmap.GetHicon in
    ''' MergeIcons.
    ''' </summary>
    Private Declare Function DestroyIcon Lib "user32.dll" (hIcon As IntPtr) As Boolean

    ''' <summary>
    ''' Draws the icons left to right in list order, with padding only between them, on a bitmap as
    ''' tall as the tallest icon. For widths 16 and 24 with padding 2, the bitmap is 42 wide and the
    ''' second icon starts at x=18. An empty list gives a 0×0 size, which the Bitmap constructor
    ''' rejects.
    ''' </summary>
    Public Shared Function MergeIcons(iconsList As List(Of Icon), padding As Integer) As Icon
        Dim width = 0
        Dim height = 0
        For Each icone As Icon In iconsList
            ' The width > 0 test skips padding before the first icon. The offset > 0 test in the
            ' drawing loop mirrors it, so the drawn positions match the computed width.
            If width > 0 Then width += padding
            width += icone.Width
            If icone.Height > height Then height = icone.Height
        Next

        Dim mergedImage As Bitmap = New Bitmap(width, height)
        Dim g = Graphics.FromImage(mergedImage)
        Dim offset As Integer = 0
        For Each icone As Icon In iconsList
            If offset > 0 Then offset += padding
            Using bmpIcone As Bitmap = icone.ToBitmap()
                g.DrawImage(bmpIcone, New Point(offset, 0))
            End Using
            offset += icone.Width
        Next
        g.Save()
        g.Dispose()

        ' GetHicon creates an unmanaged handle that Icon.FromHandle does not take ownership of.
        ' The clone is a separate Icon, so the temporary icon and the handle can be released while
        ' the result stays usable.
        Dim hIcon As IntPtr = mergedImage.GetHicon()
        mergedImage.Dispose()
        Dim iconeTemp As Icon = Icon.FromHandle(hIcon)
        Dim resultado As Icon = CType(iconeTemp.Clone(), Icon)
        iconeTemp.Dispose()
        ' The handle is destroyed only on the Win32NT platform, where the user32 call exists.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then DestroyIcon(hIcon)
        Return resultado
    End Function

    ''' <summary>
    ''' Returns the earliest-starting appointment on the same resource among those the storage
    ''' returns from data up to the end of the scheduler's limit interval. The appointment itself
    ''' and the optional IdAptExcluido are left out. Returns Nothing when none remain.
    ''' </summary>
    Public Shared Function GetAppointmentSeguinte(scheduler As SchedulerControl, apt As Appointment, data As Date, Optional IdAptExcluido As Object = Nothing) As Appointment
        Dim appointments = scheduler.DataStorage.GetAppointments(data, scheduler.LimitInterval.End).FindAll(Function(x) x.ResourceId.Equals(apt.ResourceId) AndAlso Not CType(x, IPersistentObject).Id.Equals(CType(apt, IPersistentObject).Id) AndAlso Not CType(x, IPersistentObject).Id.Equals(IdAptExcluido))
        appointments.Sort(New AppointmentStartDateComparer())
        If appointments.Count > 0 Then Return appointments(0)
        Return Nothing
    End Function

    ''' <summary>
    ''' True when the interval holds at least one appointment on the resource other than the one
    ''' identified by IDinsercao.
    ''' </summary>
    Public Shared Function GeraConflito(scheduler As SchedulerControl, IDresource As Object, intervalo As TimeInterval, IDinsercao As Object) As Boolean
        Dim lista As New AppointmentBaseCollection
        GetConflitos(scheduler, intervalo, IDinsercao, IDresource, lista)
        Return lista.Count > 0
    End Function

    ''' <summary>
    ''' Appends every conflicting appointment to lstConflitos. primeiroConflito ends up as the
    ''' conflict with the earliest End, not the earliest Start. A non-Nothing value passed in also
    ''' takes part in that comparison.
    ''' </summary>
    Private Shared Sub GetConflitos(scheduler As SchedulerControl, intervalo As TimeInterval, IDinsercao As Object, IDresource As Object, ByRef lstConflitos As AppointmentBaseCollection, Optional ByRef primeiroConflito As Appointment = Nothing)
        Dim lstConf As AppointmentBaseCollection = scheduler.DataStorage.GetAppointments(intervalo)

        For Each app In lstConf.FindAll(Function(x) x.ResourceId.Equals(IDresource) AndAlso Not CType(x, IPersistentObject).Id.Equals(IDinsercao))
            If primeiroConflito Is Nothing Then primeiroConflito = app
            lstConflitos.Add(app)
            If app.End < primeiroConflito.End Then
                primeiroConflito = app
            End If
        Next
    End Sub

    ''' <summary>
    ''' Moves each appointment forward by duracao, in list order; callers sort the list by start.
    ''' Non-"outro" appointments get their duration recomputed at the new start. The loop stops at
    ''' the first shifted appointment that ends at or before the next one on its resource starts,
    ''' leaving later appointments where they are. If no next appointment is found, the loop carries
    ''' on through the list.
    ''' </summary>
    Private Shared Sub AdiantarAppointments(scheduler As SchedulerControl, listFeriados As List(Of Class_SolretorFolga), listPontes As List(Of Class_SolretorFolga), listFerias As List(Of Class_SolretorFolga), lstAppointments As AppointmentBaseCollection, duracao As TimeSpan, Optional IDappointment As Object = Nothing)
        Dim dWorkDays = scheduler.WorkDays
        For Each app In lstAppointments
            Dim trabalhaFDS As Boolean = CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FDS)
            Dim trabalhaFeriados As Boolean = CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FERIADOS)
            Dim trabalhaPontes As Boolean = CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_PONTES)
            Dim trabalhaFerias As Boolean = CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FERIAS)
            ' A missing stored duration becomes zero. GetDuracaoReal then returns zero and the
            ' appointment collapses to an instant.
            Dim intduracaoTicks As TimeSpan = If(CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.DURACAO) Is Nothing, New TimeSpan, CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.DURACAO))
            Dim isOutro As Boolean = CType(app, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.OUTRO)

            app.Start = app.Start.Add(duracao)

            ' "Outro" appointments keep their current length when shifted. Others are stretched
            ' again, because moving them can change which minutes are non-working.
            If Not isOutro Then app.Duration = GetDuracaoReal(listFeriados, listPontes, listFerias, app.Start, intduracaoTicks, trabalhaFDS, trabalhaPontes, trabalhaFeriados, trabalhaFerias, app.ResourceId)
            ' The next appointment is searched from the new end. The list is sorted, so the one
            ' found has not been shifted yet, and the comparison tells whether the push still has
            ' to go on.
            Dim aptSeg = GetAppointmentSeguinte(scheduler, app, app.End, IDappointment)
            If aptSeg IsNot Nothing Then
                If app.End <= aptSeg.Start Then
                    'sem conflito
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places AppointmentFinal on ResourceID. If it conflicts with others in intervalo, it is put
    ''' before the earliest-ending conflict, which pushes later appointments, or right after that
    ''' conflict. When all four editors are supplied, proposed times come from them and, in the
    ''' second case, are written back to them.
    ''' </summary>
    Public Shared Sub TrataAppointments(scheduler As SchedulerControl, ResourceID As Object, intervalo As TimeInterval, AppointmentInicial As Appointment, ByRef AppointmentFinal As Appointment, listFeriados As List(Of Class_SolretorFolga), listPontes As List(Of Class_SolretorFolga), listFerias As List(Of Class_SolretorFolga), Optional ByRef edtStartDate As DateEdit = Nothing, Optional ByRef edtStartTime As TimeEdit = Nothing, Optional ByRef edtEndDate As DateEdit = Nothing, Optional ByRef edtEndTime As TimeEdit = Nothing)
        Dim IDappointment As Object = CType(AppointmentFinal, IPersistentObject).Id
        Dim isOutro As Boolean = CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.OUTRO)
        Dim trabalhaFDS As Boolean = CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FDS)
        Dim trabalhaFeriados As Boolean = CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FERIADOS)
        Dim trabalhaPontes As Boolean = CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_PONTES)
        Dim trabalhaFerias As Boolean = CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.TRABALHA_FERIAS)
        Dim dataInicial As Date = AppointmentFinal.Start
        Dim dataFinal As Date = AppointmentFinal.End

        ' The editors' values replace the appointment's own start and end only when all four are
        ' present.
        If edtStartDate IsNot Nothing And edtStartTime IsNot Nothing And edtEndDate IsNot Nothing And edtEndTime IsNot Nothing Then
            dataInicial = Date.Parse(edtStartDate.DateTime).Add(edtStartTime.Time.TimeOfDay)
            dataFinal = Date.Parse(edtEndDate.DateTime).Add(edtEndTime.Time.TimeOfDay)
        End If

        Dim intduracaoTicks As TimeSpan = If(CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.DURACAO) Is Nothing, New TimeSpan, CType(AppointmentFinal, IPersistentObject).CustomFields.Item(Class_SolretorCommon.CustomFields.Appointments.DURACAO))
        ' "Outro" appointments, and appointments whose end is already past, keep the stored
        ' duration as is. Others are stretched over non-working time, starting from dataInicial.
        Dim duracao As TimeSpan = If(isOutro OrElse dataFinal < Date.Now, intduracaoTicks, GetDuracaoReal(listFeriados, listPontes, listFerias, dataInicial, intduracaoTicks, trabalhaFDS, trabalhaPontes, trabalhaFeriados, trabalhaFerias, ResourceID))
        Dim dataFim As Date = dataInicial.Add(duracao)

        'tratar conflito
        If GeraConflito(scheduler, ResourceID, intervalo, IDappointment) Then

            'mover appointments seguintes e colocar esta a seguir ao interromper
            Dim lstAppointmentPos As AppointmentBaseCollection = New AppointmentBaseCollection
            Dim primeiroConflito As Appointment = Nothing
            ' Collects the conflicts again, this time also keeping the earliest-ending one, which
            ' decides where the appointment goes.
            GetConflitos(scheduler, intervalo, IDappointment, ResourceID, lstAppointmentPos, primeiroConflito)

            ' A new start at or before the first conflict's start keeps the appointment in place.
            ' All later appointments are then pushed by the overlap.
            If dataInicial <= primeiroConflito.Start Then
                'meter o appointment antes
                Dim novoInterval As TimeInterval
                ' The overlap runs from the conflict's start to the new end. If that ordering is
                ' rejected, the bounds are swapped. For example, a conflict starting 10:00 and
                ' dataFim 12:00 shift later appointments by 2 h.
                Try
                    novoInterval = New TimeInterval(primeiroConflito.Start, dataFim)
                Catch ex As Exception
                    novoInterval = New TimeInterval(dataFim, primeiroConflito.Start)
                End Try

                ' Every appointment on that resource from dataInicial onward, except the one being
                ' placed, is pushed in start order. IDappointment is also passed, so the stop
                ' check in AdiantarAppointments ignores it.
                Dim lstApp2 As AppointmentBaseCollection = scheduler.DataStorage.GetAppointments(dataInicial, scheduler.LimitInterval.End).FindAll(Function(x) x.ResourceId.Equals(primeiroConflito.ResourceId) AndAlso Not CType(x, IPersistentObject).Id.Equals(IDappointment))
                lstApp2.Sort(New AppointmentStartDateComparer())

                AdiantarAppointments(scheduler, listFeriados, listPontes, listFerias, lstApp2, novoInterval.Duration, IDappointment)
                ' Only the duration changes here; the appointment keeps its own start.
                AppointmentFinal.Duration = duracao
            Else
                'meter a partir da data final
                If Not isOutro Then
                    ' The appointment will start at the conflict's end, so its working-time
                    ' stretch is recomputed from there.
                    duracao = GetDuracaoReal(listFeriados, listPontes, listFerias, primeiroConflito.End, intduracaoTicks, trabalhaFDS, trabalhaPontes, trabalhaFeriados, trabalhaFerias, ResourceID)
                End If

                'calcular duração até ao próximo
                Dim appointmentSeguinte = scheduler.DataStorage.GetAppointments(primeiroConflito.End, primeiroConflito.End.Add(duracao)).FindAll(Function(x) x.ResourceId.Equals(primeiroConflito.ResourceId) AndAlso Not CType(x, IPersistentObject).Id.Equals(IDappointment) AndAlso Not CType(x, IPersistentObject).Id.Equals(CType(primeiroConflito, IPersistentObject).Id))
                appointmentSeguinte.Sort(New AppointmentStartDateComparer())

                If appointmentSeguinte.Count > 0 Then
                    ' diff is the free gap between the conflict's end and the next start. Shifting
                    ' by duracao - diff makes the next appointment start exactly at the new end.
                    ' Example: the conflict ends 10:00, the next starts 10:30, duracao is 2 h; the
                    ' shift is 1 h 30, so the next appointment starts at 12:00.
                    Dim diff As TimeSpan = New TimeInterval(primeiroConflito.End, appointmentSeguinte.Item(0).Start).Duration
                    Dim lstApp2 As AppointmentBaseCollection = scheduler.DataStorage.GetAppointments(primeiroConflito.End, scheduler.LimitInterval.End).FindAll(Function(x) x.ResourceId.Equals(primeiroConflito.ResourceId) AndAlso Not CType(x, IPersistentObject).Id.Equals(IDappointment) AndAlso Not CType(x, IPersistentObject).Id.Equals(CType(primeiroConflito, IPersistentObject).Id))
                    lstApp2.Sort(New AppointmentStartDateComparer())

                    ' No IDappointment is passed, so the stop check in AdiantarAppointments can
                    ' treat the appointment being placed as the next one.
                    AdiantarAppointments(scheduler, listFeriados, listPontes, listFerias, lstApp2, duracao - diff)
                Else
                    'não há mais appointments a seguir
                End If
                ' When editors are supplied, the proposed slot goes only to them and
                ' AppointmentFinal is left unchanged. Otherwise the appointment itself is moved.
                If edtStartDate IsNot Nothing And edtStartTime IsNot Nothing And edtEndDate IsNot Nothing And edtEndTime IsNot Nothing Then
                    edtStartDate.DateTime = primeiroConflito.End.Date
                    edtStartTime.Time = primeiroConflito.End
                    edtEndDate.DateTime = primeiroConflito.End.Add(duracao).Date
                    edtEndTime.Time = primeiroConflito.End.Add(duracao)
                Else
                    AppointmentFinal.Start = primeiroConflito.End
                    ' Duration() takes the absolute value, so the duration set is never negative.
                    AppointmentFinal.Duration = duracao.Duration
                End If
            End If
        Else
            'não há problemas
            AppointmentFinal.Duration = duracao
        End If
    End Sub

    ''' <summary>
    ''' Walks one minute at a time from dataInicio. Each minute judged non-working adds one minute
    ''' to the target, so the result is the wall-clock length holding duracao of working minutes.
    ''' Example: 60 minutes needed, with 15 of the first 75 minutes outside every shift, gives 75
    ''' minutes. The loop runs once per minute of the result.
    ''' </summary>
    Public Shared Function GetDuracaoReal(listFeriados As List(Of Class_SolretorFolga), listPontes As List(Of Class_SolretorFolga), listFerias As List(Of Class_SolretorFolga), dataInicio As Date, duracao As TimeSpan, trabalharFinsSemana As Boolean,
                                           trabalharPontes As Boolean, trabalharFeriados As Boolean, trabalharFerias As Boolean, maquina As String) As TimeSpan
        Dim listaExcecao = Class_SolretorMaquina.getExcecoes(maquina)
        Dim listaHorarios = Class_SolretorMaquina.getHorarios(maquina)

        ' Sorted newest first, so Find returns the latest schedule starting on or before the
        ' current minute.
        listaHorarios.Sort(Function(x, y) y.DataInicio.CompareTo(x.DataInicio))

        Dim novaDuracao As TimeSpan = duracao
        Dim lastdia As Integer = 0
        Dim listaTurnos As List(Of Class_SolretorTurno) = Nothing
        Dim totalminutos As Double = TimeSpan.Zero.TotalMinutes
        While totalminutos < novaDuracao.TotalMinutes
            Dim dtAct As Date = dataInicio.AddMinutes(totalminutos)
            ' The loop advances one minute at a time, so a change in day-of-month is enough to
            ' spot a new day and reload that day's shifts. If no schedule applies, the previous
            ' shifts stay. With none ever loaded, every minute is in a shift.
            If dtAct.Day <> lastdia Then
                Dim lastHorario = listaHorarios.Find(Function(rs) rs.DataInicio <= dtAct)
                If lastHorario IsNot Nothing Then
                    listaTurnos = Class_SolretorHorario.getTurnos(lastHorario.Codigo)
                End If
                lastdia = dtAct.Day
            End If
            Dim isExcecaoAtEx As Boolean = IsExcecao(listaExcecao, dtAct)
            ' A minute counts only if each category it falls in is allowed by its flag or covered
            ' by a machine exception, and it also lies within a shift. Exceptions override
            ' weekends, holidays, bridges and vacations, but not the shift check.
            If Not ((trabalharFinsSemana OrElse Not IsFimSemana(dtAct) OrElse isExcecaoAtEx) AndAlso
                    (trabalharFeriados OrElse Not IsFeriado(listFeriados, dtAct) OrElse isExcecaoAtEx) AndAlso
                    (trabalharPontes OrElse Not IsPonte(listPontes, dtAct) OrElse isExcecaoAtEx) AndAlso
                    (trabalharFerias OrElse Not IsFerias(listFerias, dtAct) OrElse isExcecaoAtEx)) OrElse
                    Not ExisteTurno(listaTurnos, dtAct) Then
                novaDuracao = novaDuracao.Add(TimeSpan.FromMinutes(1))
            End If
            totalminutos = TimeSpan.FromMinutes(totalminutos).Add(TimeSpan.FromMinutes(1)).TotalMinutes
        End While

        Return novaDuracao
    End Function

    ''' <summary>
    ''' The weekend runs from Saturday at HoraInicioTrabalho until Monday at HoraInicioTrabalho.
    ''' Only the hour is compared, so minutes within the boundary hour do not matter.
    ''' </summary>
    Public Shared Function IsFimSemana(data As Date) As Boolean
        If (data.DayOfWeek = DayOfWeek.Saturday AndAlso TimeSpan.FromHours(data.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse data.DayOfWeek = DayOfWeek.Sunday OrElse (data.DayOfWeek = DayOfWeek.Monday AndAlso TimeSpan.FromHours(data.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho) Then Return True
        Return False
    End Function
    ''' <summary>
    ''' A holiday is treated as off time from its start hour until the start hour of the next day.
    ''' Any exception raised by the collection makes the result False.
    ''' </summary>
    Public Shared Function IsFolga(workdays As WorkDaysCollection, data As Date) As Boolean
        'se for dia de folga e for antes do fim-do-dia, ou for antes do fim-do-dia de um dia de folga
        Try
            If (workdays.IsHoliday(data.Date) AndAlso TimeSpan.FromHours(data.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse (workdays.IsHoliday(data.Date.AddDays(-1)) AndAlso TimeSpan.FromHours(data.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho) Then Return True
        Catch ex As Exception

        End Try
        Return False
    End Function
    ''' <summary>
    ''' A period covers its first date from the start hour onward, every date in between, and its
    ''' last date before the start hour. When DataInicio equals DataFim, the whole of that calendar
    ''' date matches.
    ''' </summary>
    Public Shared Function IsFeriado(listFeriados As List(Of Class_SolretorFolga), data As Date) As Boolean
        If listFeriados Is Nothing OrElse listFeriados.Count < 1 Then Return False
        Return listFeriados.Exists(Function(x) (data.Date = x.DataInicio AndAlso TimeSpan.FromHours(data.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse (data.Date = x.DataFim AndAlso TimeSpan.FromHours(data.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse (data.Date > x.DataInicio AndAlso data.Date < x.DataFim))
    End Function
    Public Shared Function IsPonte(listPontes As List(Of Class_SolretorFolga), data As Date) As Boolean
        If listPontes Is Nothing OrElse listPontes.Count < 1 Then Return False
        ' AndAlso binds tighter than OrElse, so this has the same three cases as IsFeriado.
        Return listPontes.Exists(Function(x) data.Date = x.DataInicio AndAlso TimeSpan.FromHours(data.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho OrElse data.Date = x.DataFim AndAlso TimeSpan.FromHours(data.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho OrElse data.Date > x.DataInicio AndAlso data.Date < x.DataFim)
    End Function
    Public Shared Function IsFerias(listFerias As List(Of Class_SolretorFolga), data As Date) As Boolean
        If listFerias Is Nothing OrElse listFerias.Count < 1 Then Return False
        Return listFerias.Exists(Function(x) data.Date = x.DataInicio AndAlso TimeSpan.FromHours(data.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho OrElse data.Date = x.DataFim AndAlso TimeSpan.FromHours(data.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho OrElse data.Date > x.DataInicio AndAlso data.Date < x.DataFim)
    End Function

    ''' <summary>
    ''' Returns the first Holiday in the collection whose date equals searchDate exactly, or
    ''' Nothing. Items that are not Holiday are skipped.
    ''' </summary>
    Public Shared Function FindHoliday(workdays As WorkDaysCollection, searchDate As Date) As Holiday
        For Each item In workdays
            Dim feriado As Holiday = TryCast(item, Holiday)
            If feriado IsNot Nothing Then
                If CType(feriado, KnownDateDay).Date = searchDate Then
                    Return feriado
                End If
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' No shifts means no restriction, so every minute is in a shift. Both bounds are inclusive,
    ''' and only the time of day of momento is used.
    ''' </summary>
    Private Shared Function ExisteTurno(listTurnos As List(Of Class_SolretorTurno), momento As Date) As Boolean
        If listTurnos Is Nothing OrElse listTurnos.Count < 1 Then Return True
        Return listTurnos.Exists(Function(x)
                                     Dim HoraInicio As Date = Date.Today.Add(x.Inicio)
                                     Dim HoraFim As Date = Date.Today.Add(x.Fim)
                                     Dim HoraAtu As Date = Date.Today.Add(momento.TimeOfDay)
                                     ' Overnight shifts are handled by moving the end, and
                                     ' early-morning times, to the next day. For a 22:00–06:00
                                     ' shift, 03:00 becomes 03:00 the next day, which falls
                                     ' between 22:00 and 06:00 the next day.
                                     If x.Fim < x.Inicio Then HoraFim = HoraFim.AddDays(1)
                                     If x.Fim < x.Inicio AndAlso HoraAtu < HoraInicio Then HoraAtu = HoraAtu.AddDays(1)
                                     Return HoraAtu >= HoraInicio AndAlso HoraAtu <= HoraFim
                                 End Function)
    End Function

    ''' <summary>
    ''' An exception covers its first date from the start hour, the dates in between, and its last
    ''' date through to the next day's start hour. Its last working day is therefore covered in
    ''' full.
    ''' </summary>
    Public Shared Function IsExcecao(listExcecoes As List(Of Class_SolretorExcecao), momento As Date) As Boolean
        If listExcecoes Is Nothing OrElse listExcecoes.Count < 1 Then Return False
        Return listExcecoes.Exists(Function(x)
                                       Dim HoraIniEx As Date = x.DataInicio.Date
                                       Dim HoraFimEx As Date = x.DataFim.Date
                                       Dim HoraAtu As Date = momento
                                       Return (HoraAtu.Date = HoraIniEx AndAlso TimeSpan.FromHours(momento.Hour) >= Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse
                                           (HoraAtu.Date = HoraFimEx.AddDays(1) AndAlso TimeSpan.FromHours(momento.Hour) < Class_SolretorConfiguracao.HoraInicioTrabalho) OrElse
                                           (HoraAtu.Date > HoraIniEx AndAlso HoraAtu.Date < HoraFimEx.AddDays(1))
                               End Function)
    End Function

End Class

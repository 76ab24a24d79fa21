' Stand-in for DevExpress.XtraScheduler's SchedulerControl, views, drawing and hit-test types, commands, print styles and DevExpress.Services' mouse handler: a plain scheduler that lists the appointments of the visible day, week or month, where a user moves between ranges and adds, edits and deletes appointments.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraScheduler.Drawing

Namespace DevExpress.Services
    Public Interface IMouseHandlerService
        Sub OnMouseDown(e As MouseEventArgs)
        Sub OnMouseUp(e As MouseEventArgs)
        Sub OnMouseMove(e As MouseEventArgs)
        Sub OnMouseWheel(e As MouseEventArgs)
    End Interface
    Partial Public Class MouseHandlerServiceWrapper
        Implements IMouseHandlerService
        Public Sub New(service As IMouseHandlerService)
            Me.Service = service
        End Sub
        Protected ReadOnly Property Service As IMouseHandlerService
        Public Overridable Sub OnMouseDown(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseDown
            If Service IsNot Nothing Then Service.OnMouseDown(e)
        End Sub
        Public Overridable Sub OnMouseUp(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseUp
            If Service IsNot Nothing Then Service.OnMouseUp(e)
        End Sub
        Public Overridable Sub OnMouseMove(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseMove
            If Service IsNot Nothing Then Service.OnMouseMove(e)
        End Sub
        Public Overridable Sub OnMouseWheel(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseWheel
            If Service IsNot Nothing Then Service.OnMouseWheel(e)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraScheduler.Drawing
    Public Enum SchedulerHitTest
        None
        AppointmentContent
        TimeCell
        AllDayAreaTimeCell
        ResourceHeader
    End Enum
    Partial Public Class SelectableIntervalViewInfo
        Public Property Bounds As Rectangle
        Public Property Interval As New TimeInterval
        Public Property Resource As New Resource(EmptyResourceId.Id, "")
        Public Property Selected As Boolean
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class
    Partial Public Class AppointmentViewInfo
        Inherits SelectableIntervalViewInfo
        Public Sub New(apt As Appointment)
            Appointment = apt
            Interval = New TimeInterval(apt.Start, apt.End)
        End Sub
        Public ReadOnly Property Appointment As Appointment
    End Class
    Partial Public Class SchedulerViewCellBase
        Inherits SelectableIntervalViewInfo
    End Class
    Partial Public Class ResourceHeader
        Inherits SelectableIntervalViewInfo
        Public Property Caption As String
        Public Shadows ReadOnly Property Appearance As New SchedulerAppearance
    End Class
    Partial Public Class SchedulerHitInfo
        Public Sub New(viewInfo As SelectableIntervalViewInfo, hitTest As SchedulerHitTest)
            Me.ViewInfo = viewInfo : Me.HitTest = hitTest
        End Sub
        Public ReadOnly Property ViewInfo As SelectableIntervalViewInfo
        Public ReadOnly Property HitTest As SchedulerHitTest
    End Class
    Partial Public Class SchedulerViewInfoBase
        Private ReadOnly view As SchedulerViewBase
        Friend Sub New(view As SchedulerViewBase)
            Me.view = view
        End Sub
        ' p is in the coordinates of the appointment list.
        Public Function CalcHitInfo(p As Point, layoutOnly As Boolean) As SchedulerHitInfo
            ' Only rows of the appointment list are hit-tested, so this stub reports either
            ' AppointmentContent or None and never TimeCell, AllDayAreaTimeCell or ResourceHeader,
            ' unlike DevExpress, which also reports the cells and headers of its drawn layout. The
            ' layoutOnly argument is ignored.
            Dim apt = view.Control.AppointmentAt(p)
            If apt Is Nothing Then Return New SchedulerHitInfo(Nothing, SchedulerHitTest.None)
            Return New SchedulerHitInfo(New AppointmentViewInfo(apt), SchedulerHitTest.AppointmentContent)
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraScheduler.Printing
    Partial Public Class SchedulerPrintStyle
        Public Property AppointmentFont As Font
        Public Property HeadingsFont As Font
    End Class
    Partial Public Class DailyPrintStyle
        Inherits SchedulerPrintStyle
    End Class
    Partial Public Class WeeklyPrintStyle
        Inherits SchedulerPrintStyle
    End Class
    Partial Public Class MonthlyPrintStyle
        Inherits SchedulerPrintStyle
    End Class
    Partial Public Class TriFoldPrintStyle
        Inherits SchedulerPrintStyle
    End Class
    Partial Public Class CalendarDetailsPrintStyle
        Inherits SchedulerPrintStyle
    End Class
    Partial Public Class MemoPrintStyle
        Inherits SchedulerPrintStyle
    End Class
End Namespace

Namespace DevExpress.XtraScheduler.Commands
    ' Moves the first shown resource one step.
    Partial Public Class NavigateNextResourceCommand
        Protected ReadOnly Control As SchedulerControl
        Protected Overridable ReadOnly Property Passo As Integer = 1
        Public Sub New(control As SchedulerControl)
            Me.Control = control
        End Sub
        Public Function CanExecute() As Boolean
            Dim i = Control.FirstVisibleResourceIndex + Passo
            Return i >= 0 AndAlso i < Control.DataStorage.Resources.Count
        End Function
        Public Sub Execute()
            If CanExecute() Then Control.FirstVisibleResourceIndex += Passo
        End Sub
    End Class
    Partial Public Class NavigatePrevResourceCommand
        Inherits NavigateNextResourceCommand
        Public Sub New(control As SchedulerControl)
            MyBase.New(control)
        End Sub
        Protected Overrides ReadOnly Property Passo As Integer = -1
    End Class
End Namespace

Namespace DevExpress.XtraScheduler
    Public Class SchedulerAppearance
        Public ReadOnly Property AdditionalHeaderCaption As New AppearanceObject
        Public ReadOnly Property AlternateAdditionalHeaderCaption As New AppearanceObject
        Public ReadOnly Property AlternateHeaderCaption As New AppearanceObject
        Public ReadOnly Property AlternateHeaderCaptionLine As New AppearanceObject
        Public ReadOnly Property Appointment As New AppearanceObject
        Public ReadOnly Property HeaderCaption As New AppearanceObject
        Public ReadOnly Property HeaderCaptionLine As New AppearanceObject
        Public ReadOnly Property NavigationButton As New AppearanceObject
        Public ReadOnly Property NavigationButtonDisabled As New AppearanceObject
        Public ReadOnly Property ResourceHeaderCaption As New AppearanceObject
        Public ReadOnly Property ResourceHeaderCaptionLine As New AppearanceObject
        Public ReadOnly Property Selection As New AppearanceObject
        Public ReadOnly Property AllDayArea As New AppearanceObject
        Public ReadOnly Property AllDayAreaSeparator As New AppearanceObject
        Public ReadOnly Property SelectedAllDayArea As New AppearanceObject
        Public ReadOnly Property TimeRuler As New AppearanceObject
        Public ReadOnly Property TimeRulerHourLine As New AppearanceObject
        Public ReadOnly Property TimeRulerLine As New AppearanceObject
        Public ReadOnly Property TimeRulerNowArea As New AppearanceObject
        Public ReadOnly Property TimeRulerNowLine As New AppearanceObject
        Public ReadOnly Property Dependency As New AppearanceObject
        Public ReadOnly Property SelectedDependency As New AppearanceObject
        Public ReadOnly Property CellHeaderCaption As New AppearanceObject
        Public ReadOnly Property CellHeaderCaptionLine As New AppearanceObject
        Public ReadOnly Property TodayCellHeaderCaption As New AppearanceObject
        Public ReadOnly Property TodayCellHeaderCaptionLine As New AppearanceObject
    End Class

    Partial Public Class TimeRuler
        Public Property Caption As String
        Public Property Visible As Boolean = True
    End Class
    Partial Public Class TimeScale
        Public Property Width As Integer = 50
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
    End Class

    Partial Public Class SchedulerViewBase
        Friend ReadOnly Control As SchedulerControl
        Friend Sub New(control As SchedulerControl, type As SchedulerViewType)
            Me.Control = control : Me.Type = type
            ViewInfo = New SchedulerViewInfoBase(Me)
        End Sub
        Public ReadOnly Property Type As SchedulerViewType
        Public ReadOnly Property ViewInfo As SchedulerViewInfoBase
        Public ReadOnly Property Appearance As New SchedulerAppearance
        Public Property Enabled As Boolean = True
        Public Property DisplayName As String
        Public ReadOnly Property TimeRulers As New List(Of TimeRuler)
        Public Property FirstVisibleResourceIndex As Integer
            Get
                Return Control.FirstVisibleResourceIndex
            End Get
            Set(v As Integer)
                Control.FirstVisibleResourceIndex = v
            End Set
        End Property
    End Class
    Partial Public Class TimelineView
        Inherits SchedulerViewBase
        Private ReadOnly escala As New TimeScale
        Friend Sub New(control As SchedulerControl, type As SchedulerViewType)
            MyBase.New(control, type)
        End Sub
        Public Function GetBaseTimeScale() As TimeScale
            Return escala
        End Function
    End Class
    Partial Public Class GanttView
        Inherits TimelineView
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.Gantt)
        End Sub
    End Class

    Partial Public Class SchedulerViewRepository
        Public Sub New(c As SchedulerControl)
            DayView = New SchedulerViewBase(c, SchedulerViewType.Day)
            WeekView = New SchedulerViewBase(c, SchedulerViewType.Week)
            WorkWeekView = New SchedulerViewBase(c, SchedulerViewType.WorkWeek)
            FullWeekView = New SchedulerViewBase(c, SchedulerViewType.FullWeek)
            MonthView = New SchedulerViewBase(c, SchedulerViewType.Month)
            TimelineView = New TimelineView(c, SchedulerViewType.Timeline)
            GanttView = New GanttView(c)
            AgendaView = New SchedulerViewBase(c, SchedulerViewType.Agenda)
            YearView = New SchedulerViewBase(c, SchedulerViewType.Year)
        End Sub
        Public ReadOnly Property DayView As SchedulerViewBase
        Public ReadOnly Property WeekView As SchedulerViewBase
        Public ReadOnly Property WorkWeekView As SchedulerViewBase
        Public ReadOnly Property FullWeekView As SchedulerViewBase
        Public ReadOnly Property MonthView As SchedulerViewBase
        Public ReadOnly Property TimelineView As TimelineView
        Public ReadOnly Property GanttView As GanttView
        Public ReadOnly Property AgendaView As SchedulerViewBase
        Public ReadOnly Property YearView As SchedulerViewBase
        Public Function Item(t As SchedulerViewType) As SchedulerViewBase
            Return {DayView, WeekView, MonthView, TimelineView, WorkWeekView, FullWeekView, GanttView, AgendaView, YearView}(t)
        End Function
    End Class

    Public Class ResourceHeaderOptions
        Public Property Height As Integer = 100
    End Class
    Public Class SchedulerOptionsView
        Public Property FirstDayOfWeek As FirstDayOfWeek
        Public ReadOnly Property ResourceHeaders As New ResourceHeaderOptions
    End Class
    Public Class SchedulerOptionsBehavior
        Public Property ShowRemindersForm As Boolean = True
    End Class
    Public Class SchedulerOptionsRangeControl
        Public Property AllowChangeActiveView As Boolean = True
    End Class

    Public Class CustomDrawObjectEventArgs
        Inherits EventArgs
        Public Sub New(info As Object, bounds As Rectangle, cache As DevExpress.Utils.Drawing.GraphicsCache)
            ObjectInfo = info : Me.Bounds = bounds : Me.Cache = cache
        End Sub
        Public ReadOnly Property ObjectInfo As Object
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public ReadOnly Property Graphics As Graphics
            Get
                Return Cache.Graphics
            End Get
        End Property
        Public Property Handled As Boolean
        ''' <summary>
        ''' This stub has an empty body, so calling it draws nothing, unlike DevExpress, where it
        ''' paints the element's default look before custom drawing continues.
        ''' </summary>
        Public Sub DrawDefault()
        End Sub
    End Class
    Public Delegate Sub CustomDrawObjectEventHandler(sender As Object, e As CustomDrawObjectEventArgs)

    Public Class AppointmentFormEventArgs
        Inherits EventArgs
        Public Sub New(apt As Appointment)
            Appointment = apt
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property Handled As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property DialogResult As DialogResult
    End Class
    Public Delegate Sub AppointmentFormEventHandler(sender As Object, e As AppointmentFormEventArgs)

    Public Enum SchedulerMenuItemId
        DefaultMenu
        AppointmentMenu
        NewAppointment
        OpenAppointment
        DeleteAppointment
    End Enum
    Partial Public Class SchedulerPopupMenu
        Inherits DevExpress.Utils.Menu.DXPopupMenu
        Public Property Id As SchedulerMenuItemId
    End Class
    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menu As SchedulerPopupMenu)
            Me.Menu = menu
        End Sub
        Public ReadOnly Property Menu As SchedulerPopupMenu
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    ' Lists the appointments of the visible range (a day, a week or a month) with their label colours;
    ' the bar above moves between ranges and adds, edits or deletes appointments, through a plain edit window.
    Partial Public Class SchedulerControl
        Inherits UserControl
        Implements ISupportInitialize
        Private ReadOnly lista As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False, .MultiSelect = False}
        Private ReadOnly barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .AutoSize = True, .WrapContents = False}
        Private ReadOnly intervalo As New Label With {.AutoSize = True, .Padding = New Padding(8, 6, 8, 0)}
        Private _storage As SchedulerStorage
        Private _start As Date = Date.Today
        Private _viewType As SchedulerViewType = SchedulerViewType.Day
        Private _tooltips As ToolTipController
        Private iniciando As Boolean
        Public Sub New()
            Views = New SchedulerViewRepository(Me)
            For Each c In {"Início", "Fim", "Assunto", "Etiqueta", "Local", "Recurso"}
                lista.Columns.Add(c, If(c = "Assunto", 260, 130))
            Next
            Dim botao = Function(t As String, a As Action)
                            Dim b As New Button With {.Text = t, .AutoSize = True}
                            AddHandler b.Click, Sub() a()
                            barra.Controls.Add(b)
                            Return b
                        End Function
            botao("<", Sub() Desloca(-1))
            botao("Hoje", Sub() Start = Date.Today)
            botao(">", Sub() Desloca(1))
            barra.Controls.Add(intervalo)
            botao("Novo", AddressOf NovaMarcacao)
            botao("Editar", Sub() EditaMarcacao(Selecionada))
            botao("Eliminar", Sub() EliminaMarcacao(Selecionada))
            Controls.Add(lista)
            Controls.Add(barra)
            AddHandler lista.DoubleClick, Sub() EditaMarcacao(Selecionada)
            AddHandler lista.KeyDown, Sub(s, e)
                                          If e.KeyCode = Keys.Delete Then EliminaMarcacao(Selecionada)
                                          If e.KeyCode = Keys.Enter Then EditaMarcacao(Selecionada)
                                      End Sub
            AddHandler lista.MouseUp, AddressOf MenuLista
            Preenche()
        End Sub

        Public ReadOnly Property Views As SchedulerViewRepository
        ''' <summary>
        ''' No appearance setting here, nor those of the views, changes how this stub shows
        ''' appointments, unlike DevExpress, where they set fonts and colours of the painted
        ''' elements.
        ''' </summary>
        Public ReadOnly Property Appearance As New SchedulerAppearance
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel(Me)
        Public ReadOnly Property OptionsView As New SchedulerOptionsView
        Public ReadOnly Property OptionsBehavior As New SchedulerOptionsBehavior
        Public ReadOnly Property OptionsRangeControl As New SchedulerOptionsRangeControl
        Public ReadOnly Property PrintStyles As New List(Of DevExpress.XtraScheduler.Printing.SchedulerPrintStyle)
        Public ReadOnly Property WorkDays As New WorkDaysCollection
        ''' <summary>
        ''' The stub stores this interval but never applies it, so navigation and new appointments
        ''' can go outside it, unlike DevExpress, where the control keeps the user within
        ''' LimitInterval.
        ''' </summary>
        Public Property LimitInterval As New TimeInterval(Date.MinValue, Date.MaxValue)
        Public Event EditAppointmentFormShowing As AppointmentFormEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        ''' <summary>
        ''' This stub never raises this event or the other three CustomDraw events below it, unlike
        ''' DevExpress, which raises them while painting appointments, resource headers and time
        ''' cells.
        ''' </summary>
        Public Event CustomDrawAppointment As CustomDrawObjectEventHandler
        Public Event CustomDrawAppointmentBackground As CustomDrawObjectEventHandler
        Public Event CustomDrawResourceHeader As CustomDrawObjectEventHandler
        Public Event CustomDrawTimeCell As CustomDrawObjectEventHandler
        Public Event VisibleIntervalChanged As EventHandler
        Public Event ActiveViewChanged As EventHandler
        Private _firstResource As Integer
        Public Property FirstVisibleResourceIndex As Integer
            Get
                Return _firstResource
            End Get
            Set(v As Integer)
                _firstResource = v : Preenche()
            End Set
        End Property

        Public Property DataStorage As SchedulerStorage
            Get
                Return _storage
            End Get
            Set(v As SchedulerStorage)
                If _storage IsNot Nothing Then RemoveHandler _storage.Mudou, AddressOf StorageMudou
                _storage = v
                If v IsNot Nothing Then AddHandler v.Mudou, AddressOf StorageMudou
                Preenche()
            End Set
        End Property
        Public Property Storage As SchedulerStorage
            Get
                Return DataStorage
            End Get
            Set(v As SchedulerStorage)
                DataStorage = v
            End Set
        End Property
        Public Property ToolTipController As ToolTipController
            Get
                Return _tooltips
            End Get
            Set(v As ToolTipController)
                _tooltips = v
                If v IsNot Nothing Then v.Attach(lista)
            End Set
        End Property
        Public Property Start As Date
            Get
                Return _start
            End Get
            Set(v As Date)
                _start = v.Date
                Preenche()
                RaiseEvent VisibleIntervalChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ActiveViewType As SchedulerViewType
            Get
                Return _viewType
            End Get
            Set(v As SchedulerViewType)
                _viewType = v
                Preenche()
                RaiseEvent ActiveViewChanged(Me, EventArgs.Empty)
            End Set
        End Property
        Public ReadOnly Property ActiveView As SchedulerViewBase
            Get
                Return Views.Item(_viewType)
            End Get
        End Property
        Public ReadOnly Property GanttView As GanttView
            Get
                Return Views.GanttView
            End Get
        End Property
        Public ReadOnly Property DayView As SchedulerViewBase
            Get
                Return Views.DayView
            End Get
        End Property
        Public ReadOnly Property MonthView As SchedulerViewBase
            Get
                Return Views.MonthView
            End Get
        End Property
        Public ReadOnly Property FirstDayOfWeek As DayOfWeek
            Get
                If OptionsView.FirstDayOfWeek = DevExpress.XtraScheduler.FirstDayOfWeek.SystemSettings Then Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
                Return CType(OptionsView.FirstDayOfWeek - 1, DayOfWeek)
            End Get
        End Property
        ' The range shown: the day, the week (from FirstDayOfWeek) or the month holding Start.
        Public ReadOnly Property VisibleInterval As TimeInterval
            Get
                Select Case _viewType
                    Case SchedulerViewType.Day
                        Return New TimeInterval(_start, _start.AddDays(1))
                    ' WorkWeek here spans all seven days from FirstDayOfWeek, and WorkDays is
                    ' ignored, unlike DevExpress, whose WorkWeekView shows only the days in
                    ' WorkDays.
                    Case SchedulerViewType.Week, SchedulerViewType.WorkWeek, SchedulerViewType.FullWeek, SchedulerViewType.Timeline, SchedulerViewType.Gantt
                        Dim i = _start.AddDays(-((7 + _start.DayOfWeek - FirstDayOfWeek) Mod 7))
                        Return New TimeInterval(i, i.AddDays(7))
                    Case SchedulerViewType.Year
                        Return New TimeInterval(New Date(_start.Year, 1, 1), New Date(_start.Year, 1, 1).AddYears(1))
                    Case Else
                        Dim i = New Date(_start.Year, _start.Month, 1)
                        Return New TimeInterval(i, i.AddMonths(1))
                End Select
            End Get
        End Property
        Private Sub Desloca(sentido As Integer)
            Select Case _viewType
                Case SchedulerViewType.Day
                    Start = _start.AddDays(sentido)
                Case SchedulerViewType.Month, SchedulerViewType.Agenda
                    Start = VisibleInterval.Start.AddMonths(sentido)
                Case SchedulerViewType.Year
                    Start = _start.AddYears(sentido)
                Case Else
                    Start = _start.AddDays(7 * sentido)
            End Select
        End Sub

        Private Sub StorageMudou(sender As Object, e As EventArgs)
            Preenche()
        End Sub
        Private Sub Preenche()
            If iniciando Then Return
            Dim vi = VisibleInterval
            intervalo.Text = vi.Start.ToShortDateString() & " - " & vi.End.AddDays(-1).ToShortDateString()
            Dim escolhida = Selecionada
            lista.BeginUpdate()
            lista.Items.Clear()
            If _storage IsNot Nothing Then
                Dim visiveis = _storage.GetAppointments(vi)
                If _storage.Resources.Count > 0 Then
                    Dim r = _storage.Resources.Skip(_firstResource).Select(Function(x) x.Id).ToList()
                    visiveis = visiveis.FindAll(Function(a) r.Any(Function(id) Object.Equals(id, a.ResourceId)))
                End If
                visiveis.Sort(New AppointmentStartDateComparer())
                For Each a In visiveis
                    Dim rotulo = _storage.Appointments.Labels.GetById(a.LabelKey)
                    Dim recurso = _storage.Resources.GetResourceById(a.ResourceId)
                    Dim it As New ListViewItem({a.Start.ToString("g"), a.End.ToString("g"), a.Subject & If(a.IsRecurring, " (↻)", ""),
                                                If(rotulo Is Nothing, "", rotulo.DisplayName), a.Location, recurso.Caption}) With {.Tag = a}
                    If rotulo IsNot Nothing Then it.BackColor = rotulo.GetColor()
                    lista.Items.Add(it)
                    If a Is escolhida Then it.Selected = True
                Next
            End If
            lista.EndUpdate()
        End Sub
        Private ReadOnly Property Selecionada As Appointment
            Get
                Return If(lista.SelectedItems.Count = 0, Nothing, CType(lista.SelectedItems(0).Tag, Appointment))
            End Get
        End Property
        Friend Function AppointmentAt(p As Point) As Appointment
            Dim it = lista.GetItemAt(p.X, p.Y)
            Return If(it Is Nothing, Nothing, CType(it.Tag, Appointment))
        End Function
        Public ReadOnly Property SelectedAppointments As AppointmentBaseCollection
            Get
                Dim r As New AppointmentBaseCollection
                If Selecionada IsNot Nothing Then r.Add(Selecionada)
                Return r
            End Get
        End Property

        Private Sub NovaMarcacao()
            If _storage Is Nothing Then Return
            Dim vi = VisibleInterval
            Dim dia = If(Date.Today >= vi.Start AndAlso Date.Today < vi.End, Date.Today, vi.Start)
            Dim a = _storage.CreateAppointment(AppointmentType.Normal)
            a.Start = dia : a.End = dia.AddDays(1) : a.AllDay = True
            If _storage.Resources.Count > _firstResource Then a.ResourceId = _storage.Resources(_firstResource).Id
            ShowEditAppointmentForm(a)
        End Sub
        Private Sub EditaMarcacao(a As Appointment)
            If a IsNot Nothing Then ShowEditAppointmentForm(a)
        End Sub
        Private Sub EliminaMarcacao(a As Appointment)
            If a Is Nothing OrElse _storage Is Nothing Then Return
            If MessageBox.Show(FindForm(), "Eliminar """ & a.Subject & """?", Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                _storage.Appointments.Remove(a)
            End If
        End Sub

        ' EditAppointmentFormShowing first; unless a handler shows its own form, a plain one edits a copy that is then added or applied.
        Public Sub ShowEditAppointmentForm(a As Appointment)
            Dim args As New AppointmentFormEventArgs(a)
            RaiseEvent EditAppointmentFormShowing(Me, args)
            If args.Handled Then Return
            Dim copia = a.Copy()
            If FormularioMarcacao(copia, args.ReadOnly) <> DialogResult.OK OrElse args.ReadOnly Then Return
            If _storage.Appointments.Contains(a) Then _storage.ApplyChanges(a, copia) Else _storage.Appointments.Add(copia)
        End Sub
        Private Function FormularioMarcacao(a As Appointment, soLeitura As Boolean) As DialogResult
            Using f As New Form With {.Text = If(String.IsNullOrEmpty(a.Subject), "Marcação", a.Subject), .FormBorderStyle = FormBorderStyle.FixedDialog,
                                      .StartPosition = FormStartPosition.CenterParent, .MinimizeBox = False, .MaximizeBox = False, .ClientSize = New Size(420, 290)}
                Dim t As New TableLayoutPanel With {.Dock = DockStyle.Fill, .ColumnCount = 2, .Padding = New Padding(8)}
                t.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 90))
                t.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
                Dim junta = Sub(legenda As String, c As Control)
                                c.Dock = DockStyle.Fill
                                c.Enabled = Not soLeitura
                                t.Controls.Add(New Label With {.Text = legenda, .AutoSize = True, .Anchor = AnchorStyles.Left})
                                t.Controls.Add(c)
                            End Sub
                Dim assunto As New TextBox With {.Text = a.Subject}
                Dim local As New TextBox With {.Text = a.Location}
                Dim formato = Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern & " HH:mm"
                Dim inicio As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = formato, .Value = Limita(a.Start)}
                Dim fim As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = formato, .Value = Limita(a.End)}
                Dim diaTodo As New CheckBox With {.Text = "Dia inteiro", .Checked = a.AllDay}
                Dim rotulo As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
                Dim rotulos = _storage.Appointments.Labels.ToList()
                For Each l In rotulos
                    rotulo.Items.Add(l.DisplayName)
                Next
                rotulo.SelectedIndex = rotulos.IndexOf(_storage.Appointments.Labels.GetById(a.LabelKey))
                Dim descricao As New TextBox With {.Text = a.Description, .Multiline = True, .Height = 60}
                junta("Assunto", assunto)
                junta("Local", local)
                junta("Início", inicio)
                junta("Fim", fim)
                junta("", diaTodo)
                junta("Etiqueta", rotulo)
                junta("Descrição", descricao)
                Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
                Dim cancelar As New Button With {.Text = "Cancelar", .DialogResult = DialogResult.Cancel}
                Dim botoes As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
                botoes.Controls.AddRange({cancelar, ok})
                f.Controls.Add(t)
                f.Controls.Add(botoes)
                f.AcceptButton = ok : f.CancelButton = cancelar
                AddHandler f.FormClosing, Sub(s, e)
                                              If f.DialogResult = DialogResult.OK AndAlso fim.Value < inicio.Value Then
                                                  MessageBox.Show(f, "O fim é anterior ao início.", f.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                                  e.Cancel = True
                                              End If
                                          End Sub
                Dim r = f.ShowDialog(FindForm())
                If r = DialogResult.OK Then
                    a.Subject = assunto.Text : a.Location = local.Text : a.Description = descricao.Text
                    a.Start = inicio.Value : a.End = fim.Value : a.AllDay = diaTodo.Checked
                    If rotulo.SelectedIndex >= 0 Then a.LabelKey = rotulos(rotulo.SelectedIndex).Id
                End If
                Return r
            End Using
        End Function
        Private Shared Function Limita(d As Date) As Date
            Return If(d < DateTimePicker.MinimumDateTime, DateTimePicker.MinimumDateTime, If(d > DateTimePicker.MaximumDateTime, DateTimePicker.MaximumDateTime, d))
        End Function

        Private Sub MenuLista(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim a = AppointmentAt(e.Location)
            If a IsNot Nothing Then lista.GetItemAt(e.X, e.Y).Selected = True
            Dim menu As New SchedulerPopupMenu With {.Id = If(a Is Nothing, SchedulerMenuItemId.DefaultMenu, SchedulerMenuItemId.AppointmentMenu)}
            If a Is Nothing Then
                menu.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Nova marcação", Sub() NovaMarcacao()))
            Else
                menu.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Abrir", Sub() EditaMarcacao(a)))
                menu.Items.Add(New DevExpress.Utils.Menu.DXMenuItem("Eliminar", Sub() EliminaMarcacao(a)))
            End If
            RaiseEvent PopupMenuShowing(Me, New PopupMenuShowingEventArgs(menu))
            If menu.Items.Count > 0 Then menu.ToContextMenuStrip().Show(lista, e.Location)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            iniciando = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            iniciando = False
            Preenche()
        End Sub
    End Class
End Namespace

' Stand-in for DevExpress.XtraScheduler's data side and DevExpress.Schedule: storage with appointments (start, end, subject, label, custom fields, resource), labels, resources, dependencies, work days and holidays, with the storage's appointment events.
Imports System.ComponentModel
Imports System.Collections.ObjectModel

Namespace DevExpress.Schedule
    Partial Public Class KnownDateDay
        Public Sub New()
        End Sub
        Public Sub New([date] As Date, displayName As String)
            Me.Date = [date] : Me.DisplayName = displayName
        End Sub
        Public Property [Date] As Date
        Public Property DisplayName As String
    End Class
End Namespace

Namespace DevExpress.XtraScheduler
    Public Enum AppointmentType
        Normal
        Pattern
        Occurrence
        ChangedOccurrence
        DeletedOccurrence
    End Enum
    Public Enum SchedulerViewType
        Day
        Week
        Month
        Timeline
        WorkWeek
        FullWeek
        Gantt
        Agenda
        Year
    End Enum
    Public Enum FirstDayOfWeek
        SystemSettings
        Sunday
        Monday
        Tuesday
        Wednesday
        Thursday
        Friday
        Saturday
    End Enum

    Partial Public Class TimeInterval
        Public Sub New()
        End Sub
        Public Sub New(start As Date, [end] As Date)
            Me.Start = start : Me.End = [end]
        End Sub
        Public Sub New(start As Date, duration As TimeSpan)
            Me.New(start, start.Add(duration))
        End Sub
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
            Set(v As TimeSpan)
                [End] = Start.Add(v)
            End Set
        End Property
        Public Function Contains(d As Date) As Boolean
            Return d >= Start AndAlso d < [End]
        End Function
        Public Function IntersectsWith(i As TimeInterval) As Boolean
            Return Start < i.End AndAlso i.Start < [End] OrElse (Start = i.Start)
        End Function
    End Class

    Partial Public Class CustomFieldCollection
        Private ReadOnly valores As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        ' A field never set reads as Nothing.
        Default Public Property Item(name As String) As Object
            Get
                Dim v As Object = Nothing
                valores.TryGetValue(name, v)
                Return v
            End Get
            Set(v As Object)
                valores(name) = v
            End Set
        End Property
        Public Sub Assign(o As CustomFieldCollection)
            valores.Clear()
            For Each kv In o.valores
                valores(kv.Key) = kv.Value
            Next
        End Sub
    End Class

    Public Interface IPersistentObject
        ReadOnly Property Id As Object
        ReadOnly Property CustomFields As CustomFieldCollection
    End Interface

    ' Keeps the pattern's XML as given.
    Partial Public Class RecurrenceInfo
        Private xml As String
        Public Sub FromXml(s As String)
            xml = s
        End Sub
        Public Function ToXml() As String
            Return xml
        End Function
        Friend ReadOnly Property Vazio As Boolean
            Get
                Return String.IsNullOrEmpty(xml)
            End Get
        End Property
    End Class

    Partial Public Class Appointment
        Implements IPersistentObject
        Public Sub New()
        End Sub
        Public Sub New(type As AppointmentType)
            Me.Type = type
        End Sub
        Private _id As Object
        Public ReadOnly Property Id As Object Implements IPersistentObject.Id
            Get
                Return _id
            End Get
        End Property
        Public Sub SetId(id As Object)
            _id = id
        End Sub
        Public ReadOnly Property CustomFields As New CustomFieldCollection Implements IPersistentObject.CustomFields
        Public ReadOnly Property RecurrenceInfo As New RecurrenceInfo
        Public Property Type As AppointmentType
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Subject As String = ""
        Public Property Location As String = ""
        Public Property Description As String = ""
        Public Property StatusKey As Object = 0
        Public Property LabelKey As Object = 0
        Public Property ResourceId As Object = EmptyResourceId.Id
        Public Property AllDay As Boolean
        Public Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
            Set(v As TimeSpan)
                [End] = Start.Add(v)
            End Set
        End Property
        Public ReadOnly Property IsRecurring As Boolean
            Get
                ' IsRecurring is true for a Pattern or for any appointment that holds recurrence
                ' XML, so an Occurrence or ChangedOccurrence with no XML reads as not recurring.
                ' In DevExpress, every type other than Normal counts as recurring.
                Return Type = AppointmentType.Pattern OrElse Not RecurrenceInfo.Vazio
            End Get
        End Property
        Public Function Copy() As Appointment
            Dim a = CType(MemberwiseClone(), Appointment)
            a._CustomFields = New CustomFieldCollection
            a._CustomFields.Assign(CustomFields)
            a._RecurrenceInfo = New RecurrenceInfo
            a._RecurrenceInfo.FromXml(RecurrenceInfo.ToXml())
            Return a
        End Function
        Public Sub Assign(a As Appointment)
            Start = a.Start : [End] = a.End : Subject = a.Subject : Location = a.Location : Description = a.Description
            StatusKey = a.StatusKey : LabelKey = a.LabelKey : ResourceId = a.ResourceId : AllDay = a.AllDay : Type = a.Type
            RecurrenceInfo.FromXml(a.RecurrenceInfo.ToXml())
            CustomFields.Assign(a.CustomFields)
        End Sub
    End Class

    Public Class AppointmentStartDateComparer
        Implements IComparer(Of Appointment)
        Public Function Compare(x As Appointment, y As Appointment) As Integer Implements IComparer(Of Appointment).Compare
            Return x.Start.CompareTo(y.Start)
        End Function
    End Class

    Partial Public Class AppointmentBaseCollection
        Inherits List(Of Appointment)
        Public Sub New()
        End Sub
        Public Sub New(itens As IEnumerable(Of Appointment))
            MyBase.New(itens)
        End Sub
        Public Shadows Function FindAll(condicao As Predicate(Of Appointment)) As AppointmentBaseCollection
            Return New AppointmentBaseCollection(MyBase.FindAll(condicao))
        End Function
    End Class

    Public Interface IAppointmentLabel
        ReadOnly Property Id As Object
        Property DisplayName As String
        Sub SetColor(c As Color)
        Function GetColor() As Color
    End Interface
    Partial Public Class AppointmentLabel
        Implements IAppointmentLabel
        Private cor As Color = Color.White
        Public Sub New(id As Object, displayName As String)
            Me.Id = id : Me.DisplayName = displayName
        End Sub
        Public ReadOnly Property Id As Object Implements IAppointmentLabel.Id
        Public Property DisplayName As String Implements IAppointmentLabel.DisplayName
        Public Sub SetColor(c As Color) Implements IAppointmentLabel.SetColor
            cor = c
        End Sub
        Public Function GetColor() As Color Implements IAppointmentLabel.GetColor
            Return cor
        End Function
    End Class
    Public Interface IAppointmentLabelStorage
        Inherits IList(Of IAppointmentLabel)
        Function CreateNewLabel(id As Object, displayName As String) As IAppointmentLabel
        Function GetById(id As Object) As IAppointmentLabel
    End Interface
    Partial Public Class AppointmentLabelStorage
        Inherits Collection(Of IAppointmentLabel)
        Implements IAppointmentLabelStorage
        Public Function CreateNewLabel(id As Object, displayName As String) As IAppointmentLabel Implements IAppointmentLabelStorage.CreateNewLabel
            Return New AppointmentLabel(id, displayName)
        End Function
        Public Function GetById(id As Object) As IAppointmentLabel Implements IAppointmentLabelStorage.GetById
            ' A label also matches when both Ids give the same ToString text, so the keys 1 and
            ' "1" find the same label.
            Return Me.FirstOrDefault(Function(l) Object.Equals(l.Id, id) OrElse (l.Id IsNot Nothing AndAlso id IsNot Nothing AndAlso l.Id.ToString() = id.ToString()))
        End Function
    End Class

    Partial Public Class AppointmentCustomFieldMapping
        Public Sub New(name As String, member As String)
            Me.Name = name : Me.Member = member
        End Sub
        Public Property Name As String
        Public Property Member As String
    End Class
    Partial Public Class AppointmentCustomFieldMappingCollection
        Inherits List(Of AppointmentCustomFieldMapping)
    End Class

    Public Class PersistentObjectCancelEventArgs
        Inherits CancelEventArgs
        Public Sub New(o As IPersistentObject)
            [Object] = o
        End Sub
        Public ReadOnly Property [Object] As IPersistentObject
    End Class
    Public Delegate Sub PersistentObjectCancelEventHandler(sender As Object, e As PersistentObjectCancelEventArgs)
    Public Class PersistentObjectsEventArgs
        Inherits EventArgs
        Public Sub New(objects As IList)
            Me.Objects = objects
        End Sub
        Public ReadOnly Property Objects As IList
    End Class
    Public Delegate Sub PersistentObjectsEventHandler(sender As Object, e As PersistentObjectsEventArgs)

    ' Adding and removing go through the storage so that its events fire; Clear (a reload) raises none.
    Partial Public Class AppointmentCollection
        Inherits AppointmentBaseCollection
        Private ReadOnly dono As SchedulerStorage
        Friend Sub New(dono As SchedulerStorage)
            Me.dono = dono
        End Sub
        Public ReadOnly Property Labels As IAppointmentLabelStorage = New AppointmentLabelStorage
        Public ReadOnly Property CustomFieldMappings As New AppointmentCustomFieldMappingCollection
        Public ReadOnly Property Items As AppointmentBaseCollection
            Get
                Return New AppointmentBaseCollection(Me)
            End Get
        End Property
        Public Shadows Function Add(apt As Appointment) As Integer
            If Not dono.Insere(apt) Then Return -1
            Return Count - 1
        End Function
        Friend Sub AddSemEventos(apt As Appointment)
            MyBase.Add(apt)
        End Sub
        Public Shadows Sub AddRange(apts As IEnumerable(Of Appointment))
            For Each a In apts.ToList()
                Add(a)
            Next
        End Sub
        Public Shadows Function Remove(apt As Appointment) As Boolean
            Return dono.Elimina(apt)
        End Function
        Friend Function RemoveSemEventos(apt As Appointment) As Boolean
            Return MyBase.Remove(apt)
        End Function
        Public Shadows Sub Clear()
            MyBase.Clear()
            dono.Notifica()
        End Sub
        Public Function GetAppointmentById(id As Object) As Appointment
            Return Find(Function(a) Object.Equals(a.Id, id))
        End Function
    End Class

    Partial Public Class Resource
        Implements IPersistentObject
        Public Sub New()
        End Sub
        Public Sub New(id As Object, caption As String)
            _id = id : Me.Caption = caption
        End Sub
        Private _id As Object
        Public ReadOnly Property Id As Object Implements IPersistentObject.Id
            Get
                Return _id
            End Get
        End Property
        Public Sub SetId(id As Object)
            _id = id
        End Sub
        Public Property Caption As String
        Public Property Color As Color
        Public Property Visible As Boolean = True
        Public ReadOnly Property CustomFields As New CustomFieldCollection Implements IPersistentObject.CustomFields
    End Class
    Public NotInheritable Class EmptyResourceId
        Public Shared ReadOnly Property Id As Object = New Object
        Private Sub New()
        End Sub
    End Class
    Partial Public Class ResourceStorage
        Inherits List(Of Resource)
        Public ReadOnly Property Items As List(Of Resource)
            Get
                Return Me
            End Get
        End Property
        Public Function GetResourceById(id As Object) As Resource
            Return If(Find(Function(r) Object.Equals(r.Id, id)), New Resource(EmptyResourceId.Id, ""))
        End Function
    End Class

    Partial Public Class AppointmentDependency
        Public Sub New(parentId As Object, dependentId As Object)
            Me.ParentId = parentId : Me.DependentId = dependentId
        End Sub
        Public Property ParentId As Object
        Public Property DependentId As Object
    End Class
    Partial Public Class AppointmentDependencyBaseCollection
        Inherits List(Of AppointmentDependency)
        Public Function GetDependenciesByParentId(id As Object) As AppointmentDependencyBaseCollection
            Dim r As New AppointmentDependencyBaseCollection
            r.AddRange(FindAll(Function(d) Object.Equals(d.ParentId, id)))
            Return r
        End Function
        Public Function GetDependenciesByDependentId(id As Object) As AppointmentDependencyBaseCollection
            Dim r As New AppointmentDependencyBaseCollection
            r.AddRange(FindAll(Function(d) Object.Equals(d.DependentId, id)))
            Return r
        End Function
    End Class
    Partial Public Class AppointmentDependencyStorage
        Public ReadOnly Property Items As New AppointmentDependencyBaseCollection
    End Class

    Partial Public Class Holiday
        Inherits DevExpress.Schedule.KnownDateDay
        Public Sub New()
        End Sub
        Public Sub New([date] As Date, displayName As String)
            MyBase.New([date], displayName)
        End Sub
    End Class
    Partial Public Class WorkDaysCollection
        Inherits List(Of Object)
        Public Function IsHoliday(d As Date) As Boolean
            Return Me.OfType(Of Holiday)().Any(Function(h) h.Date.Date = d.Date)
        End Function
        Public Function IsWorkDay(d As Date) As Boolean
            ' Saturday and Sunday are always non-work days here, and any entries other than
            ' Holiday items in this list are ignored. In DevExpress, the work days come from the
            ' week-day entries held in the collection.
            Return Not IsHoliday(d) AndAlso d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday
        End Function
    End Class

    Partial Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize
        Public Sub New()
            _appointments = New AppointmentCollection(Me)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub
        Private ReadOnly _appointments As AppointmentCollection
        Public ReadOnly Property Appointments As AppointmentCollection
            Get
                Return _appointments
            End Get
        End Property
        Public ReadOnly Property Resources As New ResourceStorage
        Public ReadOnly Property AppointmentDependencies As New AppointmentDependencyStorage
        ''' <summary>
        ''' EnableReminders and EnableTimeZones are only stored in this stub. No reminder alerts
        ''' fire and no time-zone conversion is done.
        ''' </summary>
        Public Property EnableReminders As Boolean = True
        Public Property EnableTimeZones As Boolean = True
        Public Event AppointmentInserting As PersistentObjectCancelEventHandler
        Public Event AppointmentsInserted As PersistentObjectsEventHandler
        Public Event AppointmentDeleting As PersistentObjectCancelEventHandler
        Public Event AppointmentsDeleted As PersistentObjectsEventHandler
        Public Event AppointmentChanging As PersistentObjectCancelEventHandler
        Public Event AppointmentsChanged As PersistentObjectsEventHandler
        ' Raised after any change, for the controls that show this storage.
        Friend Event Mudou As EventHandler
        Private atualizando As Integer

        Public Function CreateAppointment(type As AppointmentType) As Appointment
            Return New Appointment(type)
        End Function
        Friend Function Insere(apt As Appointment) As Boolean
            Dim a As New PersistentObjectCancelEventArgs(apt)
            RaiseEvent AppointmentInserting(Me, a)
            If a.Cancel Then Return False
            If apt.Id Is Nothing Then apt.SetId(Guid.NewGuid())
            _appointments.AddSemEventos(apt)
            RaiseEvent AppointmentsInserted(Me, New PersistentObjectsEventArgs(New List(Of Object) From {apt}))
            Notifica()
            Return True
        End Function
        Friend Function Elimina(apt As Appointment) As Boolean
            Dim a As New PersistentObjectCancelEventArgs(apt)
            RaiseEvent AppointmentDeleting(Me, a)
            If a.Cancel OrElse Not _appointments.RemoveSemEventos(apt) Then Return False
            RaiseEvent AppointmentsDeleted(Me, New PersistentObjectsEventArgs(New List(Of Object) From {apt}))
            Notifica()
            Return True
        End Function
        ' Puts the edited values into the stored appointment, raising AppointmentChanging and AppointmentsChanged.
        Public Function ApplyChanges(apt As Appointment, editada As Appointment) As Boolean
            Dim a As New PersistentObjectCancelEventArgs(apt)
            RaiseEvent AppointmentChanging(Me, a)
            If a.Cancel Then Return False
            apt.Assign(editada)
            RaiseEvent AppointmentsChanged(Me, New PersistentObjectsEventArgs(New List(Of Object) From {apt}))
            Notifica()
            Return True
        End Function
        Friend Sub Notifica()
            If atualizando = 0 Then RaiseEvent Mudou(Me, EventArgs.Empty)
        End Sub
        ' Appointments that overlap the interval; a recurring pattern counts from its start on.
        Public Function GetAppointments(intervalo As TimeInterval) As AppointmentBaseCollection
            ' A recurring pattern is returned once, as itself, for any interval that ends after
            ' its start. DevExpress instead expands the series into the occurrence appointments
            ' that fall inside the interval.
            Return _appointments.FindAll(Function(a) (a.Start < intervalo.End AndAlso a.End > intervalo.Start) OrElse a.Start = intervalo.Start OrElse (a.IsRecurring AndAlso a.Start < intervalo.End))
        End Function
        Public Function GetAppointments(start As Date, [end] As Date) As AppointmentBaseCollection
            Return GetAppointments(New TimeInterval(start, [end]))
        End Function
        Public Sub BeginUpdate()
            atualizando += 1
        End Sub
        Public Sub EndUpdate()
            atualizando = Math.Max(0, atualizando - 1)
            Notifica()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Partial Public Class SchedulerDataStorage
        Inherits SchedulerStorage
        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class
End Namespace

' Stand-in for DevExpress.XtraScheduler.Appointment and its parts (custom fields, resource ids, reminders), on plain .NET.
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    Public Enum AppointmentType
        Normal = 0
        Pattern = 1
        Occurrence = 2
        ChangedOccurrence = 3
        DeletedOccurrence = 4
    End Enum

    Public Interface IPersistentObject
        ReadOnly Property Id As Object
        Function GetSourceObject(storage As SchedulerStorage) As Object
    End Interface

    ' Values by custom-field name; a name never set reads as Nothing.
    Public Class CustomFieldCollection
        Implements IEnumerable
        Private ReadOnly m_Values As New Dictionary(Of String, Object)
        Friend Changed As Action(Of String)

        Default Public Property Item(name As String) As Object
            Get
                Dim v As Object = Nothing
                If name IsNot Nothing AndAlso m_Values.TryGetValue(name, v) Then Return v
                Return Nothing
            End Get
            Set(value As Object)
                m_Values(name) = value
                If Changed IsNot Nothing Then Changed(name)
            End Set
        End Property
        ' By position: the fields in the order of the storage's custom field mappings.
        Default Public Property Item(index As Integer) As Object
            Get
                Return m_Values.Values.ElementAt(index)
            End Get
            Set(value As Object)
                Me(m_Values.Keys.ElementAt(index)) = value
            End Set
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Values.Count
            End Get
        End Property
        Public ReadOnly Property Names As ICollection(Of String)
            Get
                Return m_Values.Keys
            End Get
        End Property
        Friend Sub SetSilently(name As String, value As Object)
            m_Values(name) = value
        End Sub
        Friend Function Snapshot() As Dictionary(Of String, Object)
            Return New Dictionary(Of String, Object)(m_Values)
        End Function
        Friend Sub Restore(values As Dictionary(Of String, Object))
            m_Values.Clear()
            For Each kv In values
                m_Values(kv.Key) = kv.Value
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Values.Values.GetEnumerator()
        End Function
    End Class

    ' Without a resource the collection holds the one ResourceEmpty.Id; a real id takes its place.
    Public Class ResourceIdCollection
        Inherits Collection(Of Object)
        Friend Changed As Action
        Public Sub New()
            MyBase.InsertItem(0, ResourceEmpty.Id)
        End Sub
        Private ReadOnly Property IsEmpty As Boolean
            Get
                Return Count = 1 AndAlso TypeOf Items(0) Is EmptyResourceId
            End Get
        End Property
        Protected Overrides Sub InsertItem(index As Integer, item As Object)
            If item Is Nothing OrElse TypeOf item Is EmptyResourceId OrElse Contains(item) Then Return
            If IsEmpty Then MyBase.ClearItems() : index = 0
            MyBase.InsertItem(index, item)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            If IsEmpty Then Return
            MyBase.RemoveItem(index)
            If Count = 0 Then MyBase.InsertItem(0, ResourceEmpty.Id)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub SetItem(index As Integer, item As Object)
            MyBase.SetItem(index, If(item, ResourceEmpty.Id))
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            Dim was = IsEmpty
            MyBase.ClearItems()
            MyBase.InsertItem(0, ResourceEmpty.Id)
            If Not was AndAlso Changed IsNot Nothing Then Changed()
        End Sub
        Public Overloads Function Contains(id As Object) As Boolean
            For Each o In Items
                If Object.Equals(o, id) Then Return True
            Next
            Return False
        End Function
        Public Sub AddRange(ids As IEnumerable)
            For Each o In ids
                Add(o)
            Next
        End Sub
        Friend Sub SetSilently(ids As IEnumerable(Of Object))
            Dim c = Changed
            Changed = Nothing
            Clear()
            For Each o In ids
                Add(o)
            Next
            Changed = c
        End Sub
    End Class

    Public Class AppointmentResourceIdCollection
        Inherits ResourceIdCollection
    End Class

    Public Class Reminder
        Friend Sub New(apt As Appointment)
            Appointment = apt
            TimeBeforeStart = TimeSpan.FromMinutes(15)
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property TimeBeforeStart As TimeSpan
        Public ReadOnly Property AlertTime As Date
            Get
                Return Appointment.Start - TimeBeforeStart
            End Get
        End Property
        Public Property Dismissed As Boolean
        ' The appointment loses its reminder: a change that its storage raises and writes back.
        Public Sub Dismiss()
            Dismissed = True
            Appointment.HasReminder = False
        End Sub
        ' The new alert time is a change of the appointment, raised and written back by its storage.
        Public Sub Snooze(span As TimeSpan)
            Appointment.BeginUpdate()
            TimeBeforeStart = Appointment.Start - (Date.Now + span)
            Appointment.EndUpdate()
        End Sub
    End Class

    Public Class ReminderCollection
        Inherits Collection(Of Reminder)
    End Class

    ''' <summary>
    ''' Appointments here are built directly and hold their own values and change tracking; in
    ''' DevExpress they are normally made by the storage and follow its mappings.
    ''' </summary>
    Public Class Appointment
        Implements IPersistentObject

        Friend Class State
            Public Start As Date
            Public [End] As Date
            Public AllDay As Boolean
            Public Subject, Description, Location As String
            Public LabelKey, StatusKey As Object
            Public ResourceIds As List(Of Object)
            Public Custom As Dictionary(Of String, Object)
            Public Recurrence As String
            Public Reminder As TimeSpan?
            Public Type As AppointmentType

            Public Function SameAs(o As State) As Boolean
                If Start <> o.Start OrElse [End] <> o.End OrElse AllDay <> o.AllDay Then Return False
                If Subject <> o.Subject OrElse Description <> o.Description OrElse Location <> o.Location Then Return False
                If Not Object.Equals(LabelKey, o.LabelKey) OrElse Not Object.Equals(StatusKey, o.StatusKey) Then Return False
                If Not ResourceIds.SequenceEqual(o.ResourceIds) Then Return False
                If Recurrence <> o.Recurrence OrElse Not Nullable.Equals(Reminder, o.Reminder) OrElse Type <> o.Type Then Return False
                If Custom.Count <> o.Custom.Count Then Return False
                For Each kv In Custom
                    Dim v As Object = Nothing
                    If Not o.Custom.TryGetValue(kv.Key, v) OrElse Not Object.Equals(kv.Value, v) Then Return False
                Next
                Return True
            End Function
        End Class

        Private m_Start As Date
        Private m_End As Date
        Private m_AllDay As Boolean
        Private m_Subject As String = ""
        Private m_Description As String = ""
        Private m_Location As String = ""
        Private m_LabelKey As Object = 0
        Private m_StatusKey As Object = 0
        Private m_Type As AppointmentType
        Private m_Recurrence As RecurrenceInfo
        Private ReadOnly m_ResourceIds As New AppointmentResourceIdCollection
        Private ReadOnly m_CustomFields As New CustomFieldCollection
        Private ReadOnly m_Reminders As New ReminderCollection
        Private m_UpdateLevel As Integer
        Private m_Snapshot As State

        Friend Storage As AppointmentStorage
        Friend IsCopy As Boolean
        Friend Source As Object
        Friend Pattern As Appointment
        Friend ExceptionList As New List(Of Appointment)
        Private m_RecurrenceIndex As Integer = -1

        Public Sub New()
            Me.New(AppointmentType.Normal)
        End Sub
        Public Sub New(type As AppointmentType)
            m_Type = type
            m_Start = Date.Today
            m_End = m_Start.AddMinutes(30)
            If type = AppointmentType.Pattern Then m_Recurrence = New RecurrenceInfo(Me)
            m_ResourceIds.Changed = Sub() Touch()
            m_CustomFields.Changed = AddressOf CustomFieldChanged
        End Sub
        Public Sub New(type As AppointmentType, start As Date, [end] As Date)
            Me.New(type)
            m_Start = start
            m_End = If([end] < start, start, [end])
            If m_Recurrence IsNot Nothing Then m_Recurrence.SetStart(start)
        End Sub

        Public ReadOnly Property Id As Object Implements IPersistentObject.Id
            Get
                ' Here the id is read from the custom field named "ID"; in DevExpress the id comes
                ' from the storage's Id mapping, not from a custom field.
                Return CustomFields("ID")
            End Get
        End Property

        Public Property Start As Date
            Get
                Return m_Start
            End Get
            Set(value As Date)
                Change(Sub()
                           Dim d = m_End - m_Start
                           m_Start = value
                           m_End = value + d
                       End Sub)
            End Set
        End Property
        Public Property [End] As Date
            Get
                Return m_End
            End Get
            Set(value As Date)
                Change(Sub() m_End = If(value < m_Start, m_Start, value))
            End Set
        End Property
        Public Property Duration As TimeSpan
            Get
                Return m_End - m_Start
            End Get
            Set(value As TimeSpan)
                Change(Sub() m_End = m_Start + If(value < TimeSpan.Zero, TimeSpan.Zero, value))
            End Set
        End Property
        Public Property AllDay As Boolean
            Get
                Return m_AllDay
            End Get
            Set(value As Boolean)
                Change(Sub()
                           m_AllDay = value
                           If value Then
                               Dim days = Math.Max(1, CInt(Math.Ceiling((m_End - m_Start.Date).TotalDays)))
                               m_Start = m_Start.Date
                               m_End = m_Start.AddDays(days)
                           End If
                       End Sub)
            End Set
        End Property
        Public Property Subject As String
            Get
                Return m_Subject
            End Get
            Set(value As String)
                Change(Sub() m_Subject = If(value, ""))
            End Set
        End Property
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                Change(Sub() m_Description = If(value, ""))
            End Set
        End Property
        Public Property Location As String
            Get
                Return m_Location
            End Get
            Set(value As String)
                Change(Sub() m_Location = If(value, ""))
            End Set
        End Property
        Public Property LabelKey As Object
            Get
                Return m_LabelKey
            End Get
            Set(value As Object)
                Change(Sub() m_LabelKey = If(value, CObj(0)))
            End Set
        End Property
        Public Property LabelId As Integer
            Get
                Return ToInt(m_LabelKey)
            End Get
            Set(value As Integer)
                LabelKey = value
            End Set
        End Property
        Public Property StatusKey As Object
            Get
                Return m_StatusKey
            End Get
            Set(value As Object)
                Change(Sub() m_StatusKey = If(value, CObj(0)))
            End Set
        End Property
        Public Property StatusId As Integer
            Get
                Return ToInt(m_StatusKey)
            End Get
            Set(value As Integer)
                StatusKey = value
            End Set
        End Property
        Private Shared Function ToInt(o As Object) As Integer
            If o Is Nothing OrElse TypeOf o Is DBNull Then Return 0
            Dim i As Integer
            If Integer.TryParse(o.ToString(), i) Then Return i
            Return 0
        End Function

        Public Property ResourceId As Object
            Get
                Return m_ResourceIds(0)
            End Get
            Set(value As Object)
                Change(Sub()
                           Dim c = m_ResourceIds.Changed
                           m_ResourceIds.Changed = Nothing
                           m_ResourceIds.Clear()
                           m_ResourceIds.Add(value)
                           m_ResourceIds.Changed = c
                       End Sub)
            End Set
        End Property
        Public ReadOnly Property ResourceIds As AppointmentResourceIdCollection
            Get
                Return m_ResourceIds
            End Get
        End Property
        Public ReadOnly Property CustomFields As CustomFieldCollection
            Get
                Return m_CustomFields
            End Get
        End Property

        Public ReadOnly Property Type As AppointmentType
            Get
                Return m_Type
            End Get
        End Property
        Public ReadOnly Property RecurrenceInfo As RecurrenceInfo
            Get
                If m_Type = AppointmentType.Pattern Then Return m_Recurrence
                If Pattern IsNot Nothing Then Return Pattern.RecurrenceInfo
                Return Nothing
            End Get
        End Property
        Public ReadOnly Property RecurrencePattern As Appointment
            Get
                Return Pattern
            End Get
        End Property
        Public ReadOnly Property RecurrenceIndex As Integer
            Get
                Return m_RecurrenceIndex
            End Get
        End Property
        Public ReadOnly Property IsRecurring As Boolean
            Get
                Return m_Type <> AppointmentType.Normal
            End Get
        End Property
        Public ReadOnly Property IsOccurrence As Boolean
            Get
                Return m_Type = AppointmentType.Occurrence
            End Get
        End Property
        Public ReadOnly Property IsException As Boolean
            Get
                Return m_Type = AppointmentType.ChangedOccurrence OrElse m_Type = AppointmentType.DeletedOccurrence
            End Get
        End Property
        Public ReadOnly Property IsBase As Boolean
            Get
                Return m_Type = AppointmentType.Normal OrElse m_Type = AppointmentType.Pattern
            End Get
        End Property
        Public ReadOnly Property HasExceptions As Boolean
            Get
                Return ExceptionList.Count > 0
            End Get
        End Property
        Public Function GetExceptions() As AppointmentBaseCollection
            Dim c As New AppointmentBaseCollection
            c.AddRange(ExceptionList)
            Return c
        End Function
        Public ReadOnly Property Interval As TimeInterval
            Get
                Return New TimeInterval(m_Start, m_End)
            End Get
        End Property
        Public ReadOnly Property LongerThanADay As Boolean
            Get
                Return Duration > TimeSpan.FromDays(1)
            End Get
        End Property
        Public ReadOnly Property SameDay As Boolean
            Get
                Return m_Start.Date = m_End.Date OrElse (m_End = m_End.Date AndAlso m_End.AddDays(-1).Date = m_Start.Date)
            End Get
        End Property
        Public ReadOnly Property IsDisposed As Boolean
            Get
                ' This stub always gives False; a DevExpress appointment reports True once it has
                ' been disposed.
                Return False
            End Get
        End Property

        Public Property HasReminder As Boolean
            Get
                Return m_Reminders.Count > 0
            End Get
            Set(value As Boolean)
                If value = HasReminder Then Return
                Change(Sub()
                           If value Then m_Reminders.Add(New Reminder(Me)) Else m_Reminders.Clear()
                       End Sub)
            End Set
        End Property
        Public ReadOnly Property Reminder As Reminder
            Get
                Return If(m_Reminders.Count > 0, m_Reminders(0), Nothing)
            End Get
        End Property
        Public ReadOnly Property Reminders As ReminderCollection
            Get
                Return m_Reminders
            End Get
        End Property
        Friend Sub SetReminder(timeBefore As TimeSpan?)
            m_Reminders.Clear()
            If timeBefore.HasValue Then m_Reminders.Add(New Reminder(Me) With {.TimeBeforeStart = timeBefore.Value})
        End Sub

        Public Function GetSourceObject(storage As SchedulerStorage) As Object Implements IPersistentObject.GetSourceObject
            ' The storage argument is ignored here and the stored Source object is returned as is;
            ' DevExpress looks the object up in that storage's data source.
            Return Source
        End Function
        ' The data-source object of the appointment; an occurrence reads that of its series.
        Public Function GetRow(storage As SchedulerStorage) As Object
            If Source Is Nothing AndAlso Pattern IsNot Nothing Then Return Pattern.Source
            Return Source
        End Function
        Public Function GetValue(storage As SchedulerStorage, columnName As String) As Object
            Return SourceAccess.GetValue(GetRow(storage), columnName)
        End Function

        ' The copy is a free appointment (no storage) with the same values; a pattern keeps its recurrence.
        Public Function Copy() As Appointment
            Dim a As New Internal.Implementations.AppointmentInstance(m_Type)
            a.ApplyState(GetState())
            a.Pattern = Pattern
            a.m_RecurrenceIndex = m_RecurrenceIndex
            a.IsCopy = True
            Return a
        End Function
        Public Function Clone() As Appointment
            Return Copy()
        End Function
        Public Sub Assign(other As Appointment)
            If other Is Nothing Then Return
            BeginUpdate()
            Dim s = other.GetState()
            s.Type = m_Type
            If m_Type <> AppointmentType.Pattern Then s.Recurrence = Nothing
            ApplyState(s)
            EndUpdate()
        End Sub

        Public Function GetOccurrence(index As Integer) As Appointment
            If m_Type <> AppointmentType.Pattern Then Return Nothing
            Return RecurrenceCalculator.CreateOccurrence(Me, index)
        End Function
        Public Function FindException(index As Integer) As Appointment
            Return ExceptionList.FirstOrDefault(Function(x) x.RecurrenceIndex = index)
        End Function
        Public Function CreateException(type As AppointmentType, index As Integer) As Appointment
            Dim occ = GetOccurrence(index)
            If occ Is Nothing Then Return Nothing
            occ.m_Type = type
            If Storage IsNot Nothing Then Storage.Add(occ)
            Return occ
        End Function
        Public Sub RestoreOccurrence()
            If IsException AndAlso Storage IsNot Nothing Then Storage.Remove(Me)
        End Sub
        Public Sub Delete()
            If Storage IsNot Nothing Then
                Storage.Remove(Me)
            ElseIf m_Type = AppointmentType.Occurrence AndAlso Pattern IsNot Nothing AndAlso Pattern.Storage IsNot Nothing Then
                Pattern.Storage.Remove(Me)
            End If
        End Sub

        Friend Sub SetOccurrence(pattern As Appointment, index As Integer, type As AppointmentType)
            Me.Pattern = pattern
            m_RecurrenceIndex = index
            m_Type = type
        End Sub
        Friend Sub SetPattern(info As RecurrenceInfo)
            m_Type = AppointmentType.Pattern
            m_Recurrence = info
            info.Owner = Me
        End Sub

        Public Sub BeginUpdate()
            If m_UpdateLevel = 0 Then m_Snapshot = GetState()
            m_UpdateLevel += 1
        End Sub
        Public Sub EndUpdate()
            If m_UpdateLevel = 0 Then Return
            m_UpdateLevel -= 1
            If m_UpdateLevel = 0 Then
                Dim old = m_Snapshot
                m_Snapshot = Nothing
                If Not old.SameAs(GetState()) Then Committed(old)
            End If
        End Sub
        Public Sub CancelUpdate()
            If m_UpdateLevel = 0 Then Return
            m_UpdateLevel = 0
            ApplyState(m_Snapshot)
            m_Snapshot = Nothing
        End Sub
        Public ReadOnly Property IsUpdateLocked As Boolean
            Get
                Return m_UpdateLevel > 0
            End Get
        End Property

        Private Sub Change(a As Action)
            BeginUpdate()
            a()
            EndUpdate()
        End Sub
        Friend Sub Touch()
            BeginUpdate()
            EndUpdate()
        End Sub
        Private Sub CustomFieldChanged(name As String)
            If m_UpdateLevel > 0 Then Return
            If Storage IsNot Nothing AndAlso Source IsNot Nothing Then Storage.WriteCustomField(Me, name)
        End Sub
        Private Sub Committed(old As State)
            If Storage IsNot Nothing Then
                Storage.CommitChange(Me, old)
            ElseIf Not IsCopy AndAlso m_Type = AppointmentType.Occurrence AndAlso Pattern IsNot Nothing AndAlso Pattern.Storage IsNot Nothing Then
                Pattern.Storage.CommitOccurrenceChange(Me, old)
            End If
        End Sub

        Friend Function GetState() As State
            Return New State With {.Start = m_Start, .End = m_End, .AllDay = m_AllDay, .Subject = m_Subject,
                .Description = m_Description, .Location = m_Location, .LabelKey = m_LabelKey, .StatusKey = m_StatusKey,
                .ResourceIds = m_ResourceIds.ToList(), .Custom = m_CustomFields.Snapshot(),
                .Recurrence = If(m_Type = AppointmentType.Pattern AndAlso m_Recurrence IsNot Nothing, m_Recurrence.ToXml(), Nothing),
                .Reminder = If(Reminder IsNot Nothing, Reminder.TimeBeforeStart, CType(Nothing, TimeSpan?)), .Type = m_Type}
        End Function
        Friend Sub ApplyState(s As State)
            m_Start = s.Start : m_End = s.End : m_AllDay = s.AllDay
            m_Subject = s.Subject : m_Description = s.Description : m_Location = s.Location
            m_LabelKey = s.LabelKey : m_StatusKey = s.StatusKey
            m_ResourceIds.SetSilently(s.ResourceIds)
            m_CustomFields.Restore(s.Custom)
            m_Type = s.Type
            If s.Recurrence IsNot Nothing Then
                If m_Recurrence Is Nothing Then m_Recurrence = New RecurrenceInfo(Me)
                m_Recurrence.ReadXml(s.Recurrence)
            ElseIf m_Type <> AppointmentType.Pattern Then
                m_Recurrence = Nothing
            End If
            SetReminder(s.Reminder)
        End Sub
        Friend Sub SetValuesSilently(start As Date, [end] As Date)
            m_Start = start
            m_End = [end]
        End Sub
        Friend Sub SetTypeSilently(t As AppointmentType)
            m_Type = t
            If t = AppointmentType.Pattern AndAlso m_Recurrence Is Nothing Then m_Recurrence = New RecurrenceInfo(Me)
        End Sub

        Public Overrides Function ToString() As String
            Return m_Subject
        End Function
    End Class

    Public Class AppointmentBaseCollection
        Inherits Collection(Of Appointment)

        Public Event CollectionChanged As DevExpress.Utils.CollectionChangedEventHandler(Of Appointment)

        Public Sub New()
        End Sub
        Public Sub AddRange(items As IEnumerable)
            For Each a As Appointment In items
                Add(a)
            Next
        End Sub
        Public Function Find(match As Predicate(Of Appointment)) As Appointment
            For Each a In Items
                If match(a) Then Return a
            Next
            Return Nothing
        End Function
        Public Function FindAll(match As Predicate(Of Appointment)) As AppointmentBaseCollection
            Dim c As New AppointmentBaseCollection
            For Each a In Items
                If match(a) Then c.Add(a)
            Next
            Return c
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As Appointment)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, New DevExpress.Utils.CollectionChangedEventArgs(Of Appointment)(DevExpress.Utils.CollectionChangedAction.Add, item))
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, New DevExpress.Utils.CollectionChangedEventArgs(Of Appointment)(DevExpress.Utils.CollectionChangedAction.Remove, item))
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, New DevExpress.Utils.CollectionChangedEventArgs(Of Appointment)(DevExpress.Utils.CollectionChangedAction.Clear, Nothing))
        End Sub
    End Class

    Public Class AppointmentCollection
        Inherits AppointmentBaseCollection
    End Class

End Namespace

Namespace DevExpress.XtraScheduler.Internal.Implementations
    Public Class AppointmentInstance
        Inherits DevExpress.XtraScheduler.Appointment
        Public Sub New(type As AppointmentType)
            MyBase.New(type)
        End Sub
        Public Sub New(type As AppointmentType, start As Date, [end] As Date)
            MyBase.New(type, start, [end])
        End Sub
    End Class
End Namespace

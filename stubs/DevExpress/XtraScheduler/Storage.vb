' Stand-in for DevExpress.XtraScheduler.SchedulerStorage with its appointment and resource storages: maps the data-source
' objects to appointments and resources (Mappings, CustomFieldMappings) and back, raises the storage events, expands recurrence.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Xml.Linq

Namespace DevExpress.XtraScheduler

    ''' <summary>
    ''' Maps rows of bound data sources to appointments and resources and writes changes back to
    ''' them. Mapping infos and custom-field collections hold member names and call the owning
    ''' storage's MarkDirty when edited. SourceAccess reads and writes those members through
    ''' TypeDescriptor and converts the values. Setting a DataSource or mapping calls
    ''' SchedulerStorage.NotifyChanged, which reloads both storages at once unless a BeginUpdate
    ''' batch is open; in that case it only records a pending change for EndUpdate. Adding, removing
    ''' or changing an appointment raises a cancelable event and then a done event. GetAppointments
    ''' expands recurrence patterns, and a timer raises reminder alerts.
    ''' </summary>
    Public Enum ColorSavingType
        OleColor = 0
        ArgbColor = 1
        Color = 2
    End Enum

    Public Class MappingInfoBase
        Friend Changed As Action
        Private ReadOnly m_Values As New Dictionary(Of String, String)
        Protected Function GetMember(name As String) As String
            Dim v As String = Nothing
            m_Values.TryGetValue(name, v)
            Return If(v, "")
        End Function
        Protected Sub SetMember(name As String, value As String)
            m_Values(name) = If(value, "")
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    Public Class AppointmentMappingInfo
        Inherits MappingInfoBase
        Public Property AppointmentId As String
            Get
                Return GetMember("AppointmentId")
            End Get
            Set(value As String)
                SetMember("AppointmentId", value)
            End Set
        End Property
        Public Property Start As String
            Get
                Return GetMember("Start")
            End Get
            Set(value As String)
                SetMember("Start", value)
            End Set
        End Property
        Public Property [End] As String
            Get
                Return GetMember("End")
            End Get
            Set(value As String)
                SetMember("End", value)
            End Set
        End Property
        Public Property AllDay As String
            Get
                Return GetMember("AllDay")
            End Get
            Set(value As String)
                SetMember("AllDay", value)
            End Set
        End Property
        Public Property Subject As String
            Get
                Return GetMember("Subject")
            End Get
            Set(value As String)
                SetMember("Subject", value)
            End Set
        End Property
        Public Property Description As String
            Get
                Return GetMember("Description")
            End Get
            Set(value As String)
                SetMember("Description", value)
            End Set
        End Property
        Public Property Location As String
            Get
                Return GetMember("Location")
            End Get
            Set(value As String)
                SetMember("Location", value)
            End Set
        End Property
        Public Property Label As String
            Get
                Return GetMember("Label")
            End Get
            Set(value As String)
                SetMember("Label", value)
            End Set
        End Property
        Public Property Status As String
            Get
                Return GetMember("Status")
            End Get
            Set(value As String)
                SetMember("Status", value)
            End Set
        End Property
        Public Property ResourceId As String
            Get
                Return GetMember("ResourceId")
            End Get
            Set(value As String)
                SetMember("ResourceId", value)
            End Set
        End Property
        Public Property RecurrenceInfo As String
            Get
                Return GetMember("RecurrenceInfo")
            End Get
            Set(value As String)
                SetMember("RecurrenceInfo", value)
            End Set
        End Property
        Public Property ReminderInfo As String
            Get
                Return GetMember("ReminderInfo")
            End Get
            Set(value As String)
                SetMember("ReminderInfo", value)
            End Set
        End Property
        Public Property Type As String
            Get
                Return GetMember("Type")
            End Get
            Set(value As String)
                SetMember("Type", value)
            End Set
        End Property
    End Class

    Public Class ResourceMappingInfo
        Inherits MappingInfoBase
        Public Property Id As String
            Get
                Return GetMember("Id")
            End Get
            Set(value As String)
                SetMember("Id", value)
            End Set
        End Property
        Public Property Caption As String
            Get
                Return GetMember("Caption")
            End Get
            Set(value As String)
                SetMember("Caption", value)
            End Set
        End Property
        Public Property Color As String
            Get
                Return GetMember("Color")
            End Get
            Set(value As String)
                SetMember("Color", value)
            End Set
        End Property
        Public Property Image As String
            Get
                Return GetMember("Image")
            End Get
            Set(value As String)
                SetMember("Image", value)
            End Set
        End Property
        Public Property ParentId As String
            Get
                Return GetMember("ParentId")
            End Get
            Set(value As String)
                SetMember("ParentId", value)
            End Set
        End Property
    End Class

    Public Class CustomFieldMappingBase
        Public Sub New(name As String, member As String)
            Me.Name = name
            Me.Member = member
        End Sub
        Public Property Name As String
        Public Property Member As String
    End Class

    Public Class AppointmentCustomFieldMapping
        Inherits CustomFieldMappingBase
        Public Sub New(name As String, member As String)
            MyBase.New(name, member)
        End Sub
    End Class

    Public Class ResourceCustomFieldMapping
        Inherits CustomFieldMappingBase
        Public Sub New(name As String, member As String)
            MyBase.New(name, member)
        End Sub
    End Class

    Public Class CustomFieldMappingCollectionBase(Of T As CustomFieldMappingBase)
        Inherits Collection(Of T)
        Friend Changed As Action
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each i In items
                Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            If Changed IsNot Nothing Then Changed()
        End Sub
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            If Changed IsNot Nothing Then Changed()
        End Sub
    End Class

    Public Class AppointmentCustomFieldMappingCollection
        Inherits CustomFieldMappingCollectionBase(Of AppointmentCustomFieldMapping)
    End Class

    Public Class ResourceCustomFieldMappingCollection
        Inherits CustomFieldMappingCollectionBase(Of ResourceCustomFieldMapping)
    End Class

    ' Reads and writes the members of data-source objects (entities, DataRowViews) by name.
    Friend Module SourceAccess
        Private Function Prop(item As Object, member As String) As PropertyDescriptor
            If item Is Nothing OrElse String.IsNullOrEmpty(member) Then Return Nothing
            Return TypeDescriptor.GetProperties(item).Find(member, True)
        End Function
        Public Function HasMember(item As Object, member As String) As Boolean
            Return Prop(item, member) IsNot Nothing
        End Function
        Public Function GetValue(item As Object, member As String) As Object
            Dim p = Prop(item, member)
            If p Is Nothing Then Return Nothing
            Dim v = p.GetValue(item)
            If TypeOf v Is DBNull Then Return Nothing
            Return v
        End Function
        Public Function MemberType(item As Object, member As String) As Type
            Dim p = Prop(item, member)
            Return If(p Is Nothing, Nothing, p.PropertyType)
        End Function
        Public Sub SetValue(item As Object, member As String, value As Object)
            Dim p = Prop(item, member)
            If p Is Nothing OrElse p.IsReadOnly Then Return
            Dim t = p.PropertyType
            Dim u = If(Nullable.GetUnderlyingType(t), t)
            Dim v As Object = value
            If TypeOf v Is EmptyResourceId Then v = Nothing
            If v Is Nothing Then
                If TypeOf item Is DataRowView Then
                    v = DBNull.Value
                ElseIf u IsNot t OrElse Not t.IsValueType Then
                    v = Nothing
                Else
                    v = Activator.CreateInstance(t)
                End If
            ElseIf Not u.IsInstanceOfType(v) Then
                Try
                    If u.IsEnum Then
                        v = [Enum].ToObject(u, Convert.ToInt32(v))
                    ElseIf u Is GetType(String) Then
                        v = v.ToString()
                    Else
                        v = Convert.ChangeType(v, u, Globalization.CultureInfo.InvariantCulture)
                    End If
                Catch ex As Exception
                    Return
                End Try
            End If
            If Object.Equals(p.GetValue(item), v) Then Return
            p.SetValue(item, v)
        End Sub
        Public Function GetList(dataSource As Object) As IList
            If dataSource Is Nothing Then Return Nothing
            Return TryCast(ListBindingHelper.GetList(dataSource), IList)
        End Function
        ' A new object in the data source: AddNew of a binding list, else a new item of the list's item type.
        Public Function CreateItem(dataSource As Object) As Object
            Dim list = GetList(dataSource)
            If list Is Nothing Then Return Nothing
            Dim bl = TryCast(list, IBindingList)
            If bl IsNot Nothing AndAlso bl.AllowNew Then
                Try
                    Return bl.AddNew()
                Catch ex As Exception
                End Try
            End If
            Dim t = ListBindingHelper.GetListItemType(dataSource)
            If t Is Nothing OrElse t Is GetType(Object) Then Return Nothing
            Dim item = Activator.CreateInstance(t)
            list.Add(item)
            Return item
        End Function
        Public Sub EndEdit(item As Object)
            Dim ed = TryCast(item, IEditableObject)
            If ed IsNot Nothing Then ed.EndEdit()
        End Sub
        Public Function ToDate(v As Object) As Date
            If v Is Nothing Then Return Date.MinValue
            If TypeOf v Is Date Then Return CDate(v)
            Dim d As Date
            If Date.TryParse(v.ToString(), d) Then Return d
            Return Date.MinValue
        End Function
        Public Function ToBool(v As Object) As Boolean
            If v Is Nothing Then Return False
            If TypeOf v Is Boolean Then Return CBool(v)
            Dim b As Boolean
            If Boolean.TryParse(v.ToString(), b) Then Return b
            Dim i As Integer
            Return Integer.TryParse(v.ToString(), i) AndAlso i <> 0
        End Function
        Public Function ToInt(v As Object, def As Integer) As Integer
            If v Is Nothing Then Return def
            Dim i As Integer
            If Integer.TryParse(v.ToString(), i) Then Return i
            Return def
        End Function
    End Module

    ' The base of the appointment and resource storages: the objects built from a data source.
    Public MustInherit Class PersistentObjectStorage(Of T)
        Public MustOverride Property DataSource As Object
    End Class

    Public Class AppointmentStorage
        Inherits PersistentObjectStorage(Of Appointment)
        Private ReadOnly m_Owner As SchedulerStorage
        Private m_DataSource As Object
        Private m_Dirty As Boolean
        Private ReadOnly m_Items As New AppointmentCollection
        Private ReadOnly m_Mappings As New AppointmentMappingInfo
        Private ReadOnly m_CustomFieldMappings As New AppointmentCustomFieldMappingCollection

        Friend Sub New(owner As SchedulerStorage)
            m_Owner = owner
            m_Mappings.Changed = AddressOf MarkDirty
            m_CustomFieldMappings.Changed = AddressOf MarkDirty
            Labels = New AppointmentLabelCollection()
            Statuses = New AppointmentStatusCollection()
        End Sub
        Private Sub MarkDirty()
            If m_DataSource IsNot Nothing Then m_Dirty = True
            m_Owner.NotifyChanged()
        End Sub

        Public ReadOnly Property Storage As SchedulerStorage
            Get
                Return m_Owner
            End Get
        End Property
        Public Overrides Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                m_Dirty = True
                If value Is Nothing Then
                    m_Items.Clear()
                    m_Dirty = False
                End If
                m_Owner.NotifyChanged()
            End Set
        End Property
        ''' <summary>
        ''' DataMember is stored but never read. GetList passes only DataSource to
        ''' ListBindingHelper.GetList. DevExpress uses DataMember to choose the list inside the data
        ''' source.
        ''' </summary>
        Public Property DataMember As String
        Public ReadOnly Property Mappings As AppointmentMappingInfo
            Get
                Return m_Mappings
            End Get
        End Property
        Public ReadOnly Property CustomFieldMappings As AppointmentCustomFieldMappingCollection
            Get
                Return m_CustomFieldMappings
            End Get
        End Property
        Public Property ResourceSharing As Boolean
        ''' <summary>
        ''' AutoReload is stored but never read. Items are reloaded only after DataSource, a mapping
        ''' or a custom-field mapping is set, not when rows change in the bound list. DevExpress
        ''' uses AutoReload to reload the storage after its data source is modified.
        ''' </summary>
        Public Property AutoReload As Boolean = True
        ''' <summary>
        ''' CommitIdToDataSource is never read, and WriteToSource writes nothing to the
        ''' Mappings.AppointmentId member. In DevExpress this setting decides whether the
        ''' appointment id is written to the data source.
        ''' </summary>
        Public Property CommitIdToDataSource As Boolean = True
        ''' <summary>
        ''' Filter is stored but never applied in this stub. Every loaded row becomes an item, and
        ''' only the FilterAppointment event hides appointments. DevExpress applies this filter
        ''' string to the appointments taken from the data source.
        ''' </summary>
        Public Property Filter As String
        Public ReadOnly Property Labels As AppointmentLabelCollection
        Public ReadOnly Property Statuses As AppointmentStatusCollection

        Public ReadOnly Property Items As AppointmentCollection
            Get
                EnsureLoaded()
                Return m_Items
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Appointment
            Get
                Return Items(index)
            End Get
        End Property
        Public Function Contains(apt As Appointment) As Boolean
            Return apt IsNot Nothing AndAlso apt.Storage Is Me
        End Function
        Public Function IsNewAppointment(apt As Appointment) As Boolean
            If apt Is Nothing Then Return True
            If apt.IsOccurrence AndAlso apt.RecurrencePattern IsNot Nothing Then Return Not Contains(apt.RecurrencePattern)
            Return Not Contains(apt)
        End Function
        Public Function GetAppointmentById(id As Object) As Appointment
            Return Items.FirstOrDefault(Function(a) Object.Equals(a.Id, id))
        End Function
        Public Function CreateAppointment(type As AppointmentType) As Appointment
            Return m_Owner.CreateAppointment(type)
        End Function

        Public Function Add(apt As Appointment) As Integer
            If apt Is Nothing OrElse apt.Storage Is Me Then Return -1
            EnsureLoaded()
            Dim e As New PersistentObjectCancelEventArgs(apt)
            m_Owner.RaiseAppointmentInserting(e)
            If e.Cancel Then Return -1
            Attach(apt)
            m_Owner.RaiseAppointmentsInserted(New PersistentObjectsEventArgs(New AppointmentBaseCollection From {apt}))
            m_Owner.NotifyChanged()
            Return m_Items.IndexOf(apt)
        End Function
        Public Sub AddRange(apts As IEnumerable)
            For Each a As Appointment In apts
                Add(a)
            Next
        End Sub
        Private Sub Attach(apt As Appointment)
            apt.IsCopy = False
            apt.Storage = Me
            m_Items.Add(apt)
            If apt.IsException AndAlso apt.RecurrencePattern IsNot Nothing Then apt.RecurrencePattern.ExceptionList.Add(apt)
            If m_DataSource IsNot Nothing Then
                apt.Source = CreateItem(m_DataSource)
                If apt.Source IsNot Nothing Then
                    WriteToSource(apt)
                    EndEdit(apt.Source)
                End If
            End If
        End Sub

        Public Sub Remove(apt As Appointment)
            If apt Is Nothing Then Return
            If apt.IsOccurrence Then
                ' Deleting an occurrence keeps the series and adds a deleted-occurrence exception.
                Dim pattern = apt.RecurrencePattern
                If pattern Is Nothing OrElse pattern.Storage IsNot Me Then Return
                Dim e As New PersistentObjectCancelEventArgs(apt)
                m_Owner.RaiseAppointmentDeleting(e)
                If e.Cancel Then Return
                apt.SetTypeSilently(AppointmentType.DeletedOccurrence)
                apt.CustomFields.SetSilently("ID", Nothing)
                Add(apt)
                Return
            End If
            If apt.Storage IsNot Me Then Return
            Dim ce As New PersistentObjectCancelEventArgs(apt)
            m_Owner.RaiseAppointmentDeleting(ce)
            If ce.Cancel Then Return
            Dim removed As New AppointmentBaseCollection From {apt}
            If apt.Type = AppointmentType.Pattern Then removed.AddRange(apt.ExceptionList.ToList())
            For Each a In removed
                Detach(a)
            Next
            m_Owner.RaiseAppointmentsDeleted(New PersistentObjectsEventArgs(removed))
            m_Owner.NotifyChanged()
        End Sub
        Private Sub Detach(apt As Appointment)
            m_Items.Remove(apt)
            If apt.RecurrencePattern IsNot Nothing Then apt.RecurrencePattern.ExceptionList.Remove(apt)
            Dim list = GetList(m_DataSource)
            If list IsNot Nothing AndAlso apt.Source IsNot Nothing Then
                Try
                    list.Remove(apt.Source)
                Catch ex As Exception
                End Try
            End If
            apt.Storage = Nothing
        End Sub

        Public Sub Clear()
            m_Items.Clear()
        End Sub

        Friend Sub CommitChange(apt As Appointment, old As Appointment.State)
            Dim e As New PersistentObjectCancelEventArgs(apt)
            ' Until the change is accepted, the storage answers for the appointment as it stood.
            m_Owner.m_Changing = apt
            m_Owner.m_ChangingFrom = old
            Try
                m_Owner.RaiseAppointmentChanging(e)
            Finally
                m_Owner.m_Changing = Nothing
            End Try
            If e.Cancel Then
                apt.ApplyState(old)
                m_Owner.NotifyChanged()
                Return
            End If
            If apt.Source IsNot Nothing Then
                WriteToSource(apt)
                EndEdit(apt.Source)
            End If
            m_Owner.RaiseAppointmentsChanged(New PersistentObjectsEventArgs(New AppointmentBaseCollection From {apt}))
            m_Owner.NotifyChanged()
        End Sub

        ' A changed occurrence becomes a changed-occurrence exception of its series.
        Friend Sub CommitOccurrenceChange(occ As Appointment, old As Appointment.State)
            occ.SetTypeSilently(AppointmentType.ChangedOccurrence)
            occ.CustomFields.SetSilently("ID", Nothing)
            ' While it is inserted, the storage no longer answers for the occurrence it replaces.
            m_Owner.m_Changing = occ
            Try
                Add(occ)
            Finally
                m_Owner.m_Changing = Nothing
            End Try
            If occ.Storage IsNot Me Then
                occ.ApplyState(old)
                occ.SetTypeSilently(AppointmentType.Occurrence)
            End If
        End Sub

        Friend Sub WriteCustomField(apt As Appointment, name As String)
            For Each m In m_CustomFieldMappings
                If m.Name = name Then SetValue(apt.Source, m.Member, apt.CustomFields(name))
            Next
        End Sub

        Friend Sub EnsureLoaded()
            If Not m_Dirty Then Return
            m_Dirty = False
            m_Items.Clear()
            Dim list = GetList(m_DataSource)
            If list Is Nothing Then Return
            Dim patterns As New Dictionary(Of String, Appointment)
            Dim exceptions As New List(Of KeyValuePair(Of Appointment, RecurrenceInfo))
            For Each obj In list
                If obj Is Nothing Then Continue For
                Dim apt = ReadFromSource(obj)
                apt.Storage = Me
                apt.Source = obj
                m_Items.Add(apt)
                If apt.Type = AppointmentType.Pattern Then
                    patterns(apt.RecurrenceInfo.Id.ToString()) = apt
                ElseIf apt.IsException Then
                    Dim info = RecurrenceInfo.FromXml(CStr(GetValue(obj, m_Mappings.RecurrenceInfo)))
                    If info IsNot Nothing Then exceptions.Add(New KeyValuePair(Of Appointment, RecurrenceInfo)(apt, info))
                End If
            Next
            For Each kv In exceptions
                Dim p As Appointment = Nothing
                If patterns.TryGetValue(kv.Value.Id.ToString(), p) Then
                    kv.Key.SetOccurrence(p, kv.Value.Index, kv.Key.Type)
                    p.ExceptionList.Add(kv.Key)
                End If
            Next
        End Sub

        Private Function ReadFromSource(obj As Object) As Appointment
            Dim m = m_Mappings
            Dim type = CType(ToInt(GetValue(obj, m.Type), 0), AppointmentType)
            Dim apt As New Internal.Implementations.AppointmentInstance(AppointmentType.Normal)
            Dim s = apt.GetState()
            s.Type = type
            s.Start = ToDate(GetValue(obj, m.Start))
            s.End = ToDate(GetValue(obj, m.End))
            If s.End < s.Start Then s.End = s.Start
            s.AllDay = ToBool(GetValue(obj, m.AllDay))
            s.Subject = If(CStr(GetValue(obj, m.Subject)), "")
            s.Description = If(CStr(GetValue(obj, m.Description)), "")
            s.Location = If(CStr(GetValue(obj, m.Location)), "")
            If HasMember(obj, m.Label) Then s.LabelKey = ToKey(GetValue(obj, m.Label))
            If HasMember(obj, m.Status) Then s.StatusKey = ToKey(GetValue(obj, m.Status))
            s.ResourceIds = New List(Of Object)
            If HasMember(obj, m.ResourceId) Then
                Dim rv = GetValue(obj, m.ResourceId)
                If rv IsNot Nothing Then
                    If TypeOf rv Is String Then
                        s.ResourceIds.AddRange(Xml.AppointmentResourceIdCollectionXmlPersistenceHelper.ParseIds(CStr(rv)))
                    Else
                        s.ResourceIds.Add(rv)
                    End If
                End If
            End If
            s.Custom = New Dictionary(Of String, Object)
            For Each cf In m_CustomFieldMappings
                s.Custom(cf.Name) = GetValue(obj, cf.Member)
            Next
            s.Recurrence = Nothing
            If type = AppointmentType.Pattern Then
                Dim xml = CStr(GetValue(obj, m.RecurrenceInfo))
                If RecurrenceInfo.FromXml(xml) IsNot Nothing Then
                    s.Recurrence = xml
                Else
                    s.Type = AppointmentType.Normal
                End If
            End If
            s.Reminder = ParseReminder(CStr(GetValue(obj, m.ReminderInfo)), s.Start)
            apt.ApplyState(s)
            Return apt
        End Function

        Private Shared Function ToKey(v As Object) As Object
            If v Is Nothing Then Return 0
            Dim i As Integer
            If Integer.TryParse(v.ToString(), i) Then Return i
            Return v
        End Function

        Friend Sub WriteToSource(apt As Appointment)
            Dim obj = apt.Source
            Dim m = m_Mappings
            SetValue(obj, m.Type, CInt(apt.Type))
            SetValue(obj, m.Start, apt.Start)
            SetValue(obj, m.End, apt.End)
            SetValue(obj, m.AllDay, apt.AllDay)
            SetValue(obj, m.Subject, apt.Subject)
            SetValue(obj, m.Description, apt.Description)
            SetValue(obj, m.Location, apt.Location)
            SetValue(obj, m.Label, apt.LabelKey)
            SetValue(obj, m.Status, apt.StatusKey)
            If HasMember(obj, m.ResourceId) Then
                If MemberType(obj, m.ResourceId) Is GetType(String) AndAlso (ResourceSharing OrElse Not TypeOf apt.ResourceId Is String) Then
                    Dim ids As New ResourceIdCollection
                    ids.AddRange(apt.ResourceIds)
                    SetValue(obj, m.ResourceId, If(TypeOf apt.ResourceId Is EmptyResourceId, Nothing, New Xml.AppointmentResourceIdCollectionXmlPersistenceHelper(ids).ToXml()))
                Else
                    SetValue(obj, m.ResourceId, apt.ResourceId)
                End If
            End If
            Dim info As RecurrenceInfo = Nothing
            If apt.Type = AppointmentType.Pattern Then
                info = apt.RecurrenceInfo
            ElseIf apt.IsException AndAlso apt.RecurrencePattern IsNot Nothing Then
                info = RecurrenceInfo.FromXml(apt.RecurrencePattern.RecurrenceInfo.ToXml())
                info.Index = apt.RecurrenceIndex
            End If
            If HasMember(obj, m.RecurrenceInfo) Then SetValue(obj, m.RecurrenceInfo, If(info Is Nothing, Nothing, info.ToXml()))
            If HasMember(obj, m.ReminderInfo) Then
                SetValue(obj, m.ReminderInfo, If(apt.Reminder Is Nothing, Nothing,
                    New XElement("Reminders", New XElement("Reminder", New XAttribute("TimeBeforeStart", apt.Reminder.TimeBeforeStart.ToString()))).ToString(SaveOptions.DisableFormatting)))
            End If
            For Each cf In m_CustomFieldMappings
                SetValue(obj, cf.Member, apt.CustomFields(cf.Name))
            Next
        End Sub

        Private Shared Function ParseReminder(xml As String, start As Date) As TimeSpan?
            If String.IsNullOrEmpty(xml) Then Return Nothing
            Try
                Dim r = XElement.Parse(xml).DescendantsAndSelf("Reminder").FirstOrDefault()
                If r Is Nothing Then Return Nothing
                Dim t As TimeSpan
                If r.Attribute("TimeBeforeStart") IsNot Nothing AndAlso TimeSpan.TryParse(CStr(r.Attribute("TimeBeforeStart")), t) Then Return t
                Dim d As Date
                If r.Attribute("AlertTime") IsNot Nothing AndAlso Date.TryParse(CStr(r.Attribute("AlertTime")), Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return start - d
            Catch ex As Exception
            End Try
            Return Nothing
        End Function
    End Class

    Public Class ResourceStorage
        Inherits PersistentObjectStorage(Of Resource)
        Private ReadOnly m_Owner As SchedulerStorage
        Private m_DataSource As Object
        Private m_Dirty As Boolean
        Private ReadOnly m_Items As New ResourceCollection
        Private ReadOnly m_Mappings As New ResourceMappingInfo
        Private ReadOnly m_CustomFieldMappings As New ResourceCustomFieldMappingCollection

        Friend Sub New(owner As SchedulerStorage)
            m_Owner = owner
            m_Mappings.Changed = AddressOf MarkDirty
            m_CustomFieldMappings.Changed = AddressOf MarkDirty
        End Sub
        Private Sub MarkDirty()
            If m_DataSource IsNot Nothing Then m_Dirty = True
            m_Owner.NotifyChanged()
        End Sub

        Public Overrides Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(value As Object)
                m_DataSource = value
                m_Dirty = True
                If value Is Nothing Then
                    m_Items.Clear()
                    m_Dirty = False
                End If
                m_Owner.NotifyChanged()
            End Set
        End Property
        Public Property DataMember As String
        Public ReadOnly Property Mappings As ResourceMappingInfo
            Get
                Return m_Mappings
            End Get
        End Property
        Public ReadOnly Property CustomFieldMappings As ResourceCustomFieldMappingCollection
            Get
                Return m_CustomFieldMappings
            End Get
        End Property
        Public Property ColorSaving As ColorSavingType = ColorSavingType.OleColor
        Public Property AutoReload As Boolean = True
        Public ReadOnly Property Items As ResourceCollection
            Get
                EnsureLoaded()
                Return m_Items
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return Items.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As Resource
            Get
                Return Items(index)
            End Get
        End Property
        Public Function GetResourceById(id As Object) As Resource
            Return Items.GetResourceById(id)
        End Function
        Public Function Contains(r As Resource) As Boolean
            Return Items.Contains(r)
        End Function
        ''' <summary>
        ''' Add and Remove change only the in-memory list; the bound data source is left untouched.
        ''' The next reload, after DataSource or a mapping is set again, drops these changes. In
        ''' DevExpress, adding or removing a resource in a bound storage also adds or removes the
        ''' record in the data source.
        ''' </summary>
        Public Function Add(r As Resource) As Integer
            Items.Add(r)
            m_Owner.NotifyChanged()
            Return m_Items.Count - 1
        End Function
        Public Sub Remove(r As Resource)
            Items.Remove(r)
            m_Owner.NotifyChanged()
        End Sub
        Public Sub Clear()
            m_Items.Clear()
            m_Owner.NotifyChanged()
        End Sub

        Friend Sub EnsureLoaded()
            If Not m_Dirty Then Return
            m_Dirty = False
            m_Items.Clear()
            Dim list = GetList(m_DataSource)
            If list Is Nothing Then Return
            For Each obj In list
                If obj Is Nothing Then Continue For
                Dim r As New Resource With {.Source = obj}
                r.Id = GetValue(obj, m_Mappings.Id)
                r.Caption = If(GetValue(obj, m_Mappings.Caption), "").ToString()
                r.Color = ToColor(GetValue(obj, m_Mappings.Color))
                r.Image = ToImage(GetValue(obj, m_Mappings.Image))
                r.ParentId = GetValue(obj, m_Mappings.ParentId)
                For Each cf In m_CustomFieldMappings
                    r.CustomFields.SetSilently(cf.Name, GetValue(obj, cf.Member))
                Next
                m_Items.Add(r)
            Next
        End Sub

        Private Function ToColor(v As Object) As Color
            If v Is Nothing Then Return Color.Empty
            If TypeOf v Is Color Then Return CType(v, Color)
            Dim i As Integer
            If Not Integer.TryParse(v.ToString(), i) Then Return Color.Empty
            If ColorSaving = ColorSavingType.OleColor Then Return ColorTranslator.FromOle(i)
            Return Color.FromArgb(i)
        End Function
        Private Shared Function ToImage(v As Object) As Image
            If v Is Nothing Then Return Nothing
            If TypeOf v Is Image Then Return CType(v, Image)
            Try
                Dim bytes As Byte() = TryCast(v, Byte())
                If bytes Is Nothing Then
                    Dim m = v.GetType().GetMethod("ToArray", Type.EmptyTypes)
                    If m IsNot Nothing Then bytes = TryCast(m.Invoke(v, Nothing), Byte())
                End If
                If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
                Return Image.FromStream(New IO.MemoryStream(bytes))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
    End Class

    <DesignerCategory("Component")>
    Public Class SchedulerStorage
        Inherits Component
        Implements ISupportInitialize

        Private m_UpdateLevel As Integer
        Private m_PendingChange As Boolean
        Private WithEvents m_ReminderTimer As Timer

        Public Sub New()
            Appointments = New AppointmentStorage(Me)
            Resources = New ResourceStorage(Me)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Appointments As AppointmentStorage
        Public ReadOnly Property Resources As ResourceStorage
        Private m_EnableReminders As Boolean = True
        Public Property EnableReminders As Boolean
            Get
                Return m_EnableReminders
            End Get
            Set(value As Boolean)
                m_EnableReminders = value
                If Not value AndAlso m_ReminderTimer IsNot Nothing Then m_ReminderTimer.Stop()
            End Set
        End Property
        Public Property RemindersCheckInterval As Integer = 15000
        Public Property TimeZoneId As String

        Public Event AppointmentInserting As PersistentObjectCancelEventHandler
        Public Event AppointmentsInserted As PersistentObjectsEventHandler
        Public Event AppointmentChanging As PersistentObjectCancelEventHandler
        Public Event AppointmentsChanged As PersistentObjectsEventHandler
        Public Event AppointmentDeleting As PersistentObjectCancelEventHandler
        Public Event AppointmentsDeleted As PersistentObjectsEventHandler
        Public Event FilterAppointment As PersistentObjectCancelEventHandler
        Public Event FilterResource As PersistentObjectCancelEventHandler
        Public Event ReminderAlert As ReminderEventHandler
        Friend Event DataChanged As EventHandler

        Friend Sub RaiseAppointmentInserting(e As PersistentObjectCancelEventArgs)
            RaiseEvent AppointmentInserting(Me, e)
        End Sub
        Friend Sub RaiseAppointmentsInserted(e As PersistentObjectsEventArgs)
            RaiseEvent AppointmentsInserted(Me, e)
        End Sub
        Friend m_Changing As Appointment
        Friend m_ChangingFrom As Appointment.State

        Friend Sub RaiseAppointmentChanging(e As PersistentObjectCancelEventArgs)
            RaiseEvent AppointmentChanging(Me, e)
        End Sub
        Friend Sub RaiseAppointmentsChanged(e As PersistentObjectsEventArgs)
            RaiseEvent AppointmentsChanged(Me, e)
        End Sub
        Friend Sub RaiseAppointmentDeleting(e As PersistentObjectCancelEventArgs)
            RaiseEvent AppointmentDeleting(Me, e)
        End Sub
        Friend Sub RaiseAppointmentsDeleted(e As PersistentObjectsEventArgs)
            RaiseEvent AppointmentsDeleted(Me, e)
        End Sub
        Friend Function IsAppointmentVisible(apt As Appointment) As Boolean
            Dim e As New PersistentObjectCancelEventArgs(apt)
            RaiseEvent FilterAppointment(Me, e)
            Return Not e.Cancel
        End Function
        Friend Function IsResourceVisible(r As Resource) As Boolean
            If Not r.Visible Then Return False
            Dim e As New PersistentObjectCancelEventArgs(r)
            RaiseEvent FilterResource(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub NotifyChanged()
            If m_UpdateLevel > 0 Then
                m_PendingChange = True
                Return
            End If
            ' The data sources are read when they or their mappings change (outside an update batch), as
            ' long as a query's connection is still open, not when the items are first wanted.
            Appointments.EnsureLoaded()
            Resources.EnsureLoaded()
            RaiseEvent DataChanged(Me, EventArgs.Empty)
            If m_EnableReminders AndAlso m_ReminderTimer Is Nothing AndAlso Not DesignMode Then
                m_ReminderTimer = New Timer With {.Interval = Math.Max(1000, RemindersCheckInterval)}
                m_ReminderTimer.Start()
            End If
        End Sub

        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub
        Public Sub EndUpdate()
            If m_UpdateLevel = 0 Then Return
            m_UpdateLevel -= 1
            If m_UpdateLevel = 0 AndAlso m_PendingChange Then
                m_PendingChange = False
                NotifyChanged()
            End If
        End Sub
        ''' <summary>
        ''' In this stub CancelUpdate is the same as EndUpdate. When the last level closes with a
        ''' change pending, it reloads and raises DataChanged. DevExpress's CancelUpdate unlocks the
        ''' object without forcing that update.
        ''' </summary>
        Public Sub CancelUpdate()
            EndUpdate()
        End Sub
        Public ReadOnly Property IsUpdateLocked As Boolean
            Get
                Return m_UpdateLevel > 0
            End Get
        End Property
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            BeginUpdate()
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            EndUpdate()
        End Sub

        ' Reads the data sources again.
        Public Sub RefreshData()
            If Appointments.DataSource IsNot Nothing Then Appointments.DataSource = Appointments.DataSource
            If Resources.DataSource IsNot Nothing Then Resources.DataSource = Resources.DataSource
        End Sub

        Public Function CreateAppointment(type As AppointmentType) As Appointment
            Return New Internal.Implementations.AppointmentInstance(type)
        End Function
        Public Function CreateAppointment(type As AppointmentType, start As Date, [end] As Date) As Appointment
            Return New Internal.Implementations.AppointmentInstance(type, start, [end])
        End Function
        Public Function CreateAppointment(type As AppointmentType, start As Date, duration As TimeSpan) As Appointment
            Return New Internal.Implementations.AppointmentInstance(type, start, start + duration)
        End Function
        Public Function CreateResource(id As Object) As Resource
            Return New Resource(id, "")
        End Function
        Public Function CreateResource(id As Object, caption As String) As Resource
            Return New Resource(id, caption)
        End Function

        Public Function GetAppointments(interval As TimeInterval, Optional useCache As Boolean = False) As AppointmentBaseCollection
            Return GetAppointments(New TimeIntervalCollection(interval), useCache)
        End Function
        Public Function GetAppointments(start As Date, [end] As Date, Optional useCache As Boolean = False) As AppointmentBaseCollection
            Return GetAppointments(New TimeInterval(start, [end]), useCache)
        End Function
        ' Normal appointments meeting the intervals, and the occurrences of recurring series in them, that
        ' FilterAppointment lets through (useCache only chooses whether a cache is used).
        Public Function GetAppointments(intervals As TimeIntervalCollection, Optional useCache As Boolean = False) As AppointmentBaseCollection
            Dim result As New AppointmentBaseCollection
            If intervals Is Nothing Then Return result
            Dim seen As New HashSet(Of String)
            Dim seenApt As New HashSet(Of Appointment)
            For Each interval In intervals
                For Each apt In Appointments.Items
                    Select Case apt.Type
                        Case AppointmentType.Normal
                            Dim stored = If(apt Is m_Changing, New TimeInterval(m_ChangingFrom.Start, m_ChangingFrom.End), New TimeInterval(apt.Start, apt.End))
                            If stored.IntersectsWith(interval) AndAlso seenApt.Add(apt) Then result.Add(apt)
                        Case AppointmentType.Pattern
                            For Each o In RecurrenceCalculator.Expand(apt, interval)
                                If o.IsException Then
                                    If seenApt.Add(o) Then result.Add(o)
                                ElseIf Not (m_Changing IsNot Nothing AndAlso m_Changing.RecurrencePattern Is apt AndAlso m_Changing.RecurrenceIndex = o.RecurrenceIndex) AndAlso seen.Add(apt.GetHashCode().ToString() & ":" & o.RecurrenceIndex) Then
                                    result.Add(o)
                                End If
                            Next
                        Case AppointmentType.ChangedOccurrence
                            If apt.RecurrencePattern Is Nothing AndAlso New TimeInterval(apt.Start, apt.End).IntersectsWith(interval) AndAlso seenApt.Add(apt) Then result.Add(apt)
                    End Select
                Next
            Next
            For i = result.Count - 1 To 0 Step -1
                If Not IsAppointmentVisible(result(i)) Then result.RemoveAt(i)
            Next
            Return result
        End Function

        ' Reminders: alerts of the appointments whose alert time has come.
        Private ReadOnly m_Alerted As New HashSet(Of String)
        Private Sub m_ReminderTimer_Tick(sender As Object, e As EventArgs) Handles m_ReminderTimer.Tick
            If Not m_EnableReminders Then Return
            Dim now = Date.Now
            Dim alerts As New ReminderAlertNotificationCollection
            For Each apt In GetAppointments(New TimeInterval(now.AddDays(-1), now.AddDays(14)), True)
                For Each r In apt.Reminders
                    ' A snoozed reminder alerts again at its new alert time.
                    Dim key = apt.GetHashCode().ToString() & r.AlertTime.Ticks.ToString()
                    If Not r.Dismissed AndAlso r.AlertTime <= now AndAlso apt.End > now AndAlso m_Alerted.Add(key) Then alerts.Add(New ReminderAlertNotification(r))
                Next
            Next
            If alerts.Count > 0 Then RaiseEvent ReminderAlert(Me, New ReminderEventArgs(alerts))
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_ReminderTimer IsNot Nothing Then m_ReminderTimer.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    Public Class ReminderAlertNotification
        Public Sub New(reminder As Reminder)
            Me.Reminder = reminder
        End Sub
        Public ReadOnly Property Reminder As Reminder
        Public ReadOnly Property ActualAppointment As Appointment
            Get
                Return Reminder.Appointment
            End Get
        End Property
        Public Property Handled As Boolean
        Public Property Ignore As Boolean
    End Class

    Public Class ReminderAlertNotificationCollection
        Inherits Collection(Of ReminderAlertNotification)
    End Class

    Public Class ReminderEventArgs
        Inherits EventArgs
        Public Sub New(alertNotifications As ReminderAlertNotificationCollection)
            Me.AlertNotifications = alertNotifications
        End Sub
        Public ReadOnly Property AlertNotifications As ReminderAlertNotificationCollection
    End Class
    Public Delegate Sub ReminderEventHandler(sender As Object, e As ReminderEventArgs)

End Namespace

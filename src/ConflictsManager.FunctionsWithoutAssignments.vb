' Finds, for each roster function that allows concurrent appointments, the parts of its upcoming
' worktime that no assignment covers, and reports them through an event. Two DevExpress scheduler
' storages are built over the same appointment table. One holds assignments (type 1) and the other
' holds worktime (type 3). For each function in turn, both storages are bound to a resource list
' holding just that function. The field vCurrentFunctioID must be set before the assignment
' storage is queried, because its FilterAppointment handler reads it to drop other functions'
' assignments.
Imports DevExpress.XtraScheduler
Imports Torritix.Data
Imports System.Linq
Imports System.Linq.Expressions
Imports System.Xml.Serialization

Partial Public Class ConflictsManager

#Region "Conflicts"
    Partial Public Class Conflict
        Private m_Type As ConflictType
        Private m_Description As String

        Private m_Data As Object

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns through the properties rather than the backing fields, so any setter logic also
        ''' runs on construction.
        ''' </summary>
        Public Sub New(ByVal pType As ConflictType, ByVal pDescription As String, ByVal pData As Object)
            Me.Type = pType
            Me.Description = pDescription
            Me.Data = pData
        End Sub

        Public Property Type() As ConflictType
            Get
                Return Me.m_Type
            End Get
            Set(ByVal Value As ConflictType)
                Me.m_Type = Value
            End Set
        End Property


    End Class
#End Region

    'Manageres si mangential detekton konfliktet qe sjane shpallur pushtetet per nje funksion ne nje nivel te caktuar
    Public Sub FindConflicts_FunctionsWithoutAssignmentsInWorktime()
        Dim assignmentStorage As New SchedulerStorage()
        Dim assignmentAptStorage As AppointmentStorage = assignmentStorage.Appointments
        Dim assignmentResStorage As ResourceStorage = assignmentStorage.Resources
        ' Resource sharing lets one appointment carry several function IDs in ResourceIds, which
        ' the Contains checks below rely on.
        assignmentAptStorage.ResourceSharing = True
        assignmentAptStorage.Mappings.End = "col_EndDate"
        assignmentAptStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        assignmentAptStorage.Mappings.ResourceId = "col_FunctionID"
        assignmentAptStorage.Mappings.Start = "col_StartDate"
        assignmentAptStorage.Mappings.Subject = "col_Subject"

        Dim worktimeStorage As New SchedulerStorage()
        ' The filter is attached to the assignment storage only, so worktime results are not
        ' narrowed by function; the worktime loop checks ResourceIds itself instead.
        AddHandler assignmentStorage.FilterAppointment, AddressOf FilterAppointmentByFunction
        Dim worktimeAptStorage As AppointmentStorage = worktimeStorage.Appointments
        Dim worktimeResStorage As ResourceStorage = worktimeStorage.Resources
        worktimeAptStorage.ResourceSharing = True
        worktimeAptStorage.Mappings.AllDay = "col_AllDay"
        worktimeAptStorage.Mappings.Description = "col_Description"
        worktimeAptStorage.Mappings.End = "col_EndDate"
        worktimeAptStorage.Mappings.Label = "col_Label"
        worktimeAptStorage.Mappings.Location = "col_Location"
        worktimeAptStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        worktimeAptStorage.Mappings.ReminderInfo = "col_ReminderInfo"
        worktimeAptStorage.Mappings.ResourceId = "col_FunctionID"
        worktimeAptStorage.Mappings.Start = "col_StartDate"
        worktimeAptStorage.Mappings.Status = "col_Status"
        worktimeAptStorage.Mappings.Subject = "col_Subject"
        worktimeAptStorage.Mappings.Type = "col_Type"
        worktimeResStorage.Mappings.Id = "col_ID"
        worktimeResStorage.Mappings.Caption = "FullName"

        Dim assignmentQuery As IQueryable(Of tbl_RosterAppointment)
        Dim worktimeQuery As IQueryable(Of tbl_RosterAppointment)

        Using dc As New TorriTixDataContext()
            Dim endDate As DateTime
            Dim assignmentCount As Integer
            Dim functionList As List(Of tbl_RosterFunction)
            Dim functionQuery As IQueryable(Of tbl_RosterFunction)
            Dim cc As Integer

            ' The rows are only read, so change tracking is switched off.
            dc.ObjectTrackingEnabled = False

            ' Keeps rows that start after today, series ending after today or with no end, and
            ' rows whose recurrence start equals their end; the storage expands series from
            ' col_RecurrenceInfo.
            assignmentQuery = From a In dc.tbl_RosterAppointments
                              Where a.col_AppointmentTypeID = 1 AndAlso (a.col_StartDate > Now.Date Or a.col_RecurrenceEnd > Now.Date Or a.col_RecurrenceEnd Is Nothing Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                              Select a
            assignmentAptStorage.DataSource = assignmentQuery

            worktimeQuery = From a In dc.tbl_RosterAppointments
                            Where a.col_AppointmentTypeID = 3 AndAlso (a.col_StartDate > Now.Date Or a.col_RecurrenceEnd > Now.Date Or a.col_RecurrenceEnd Is Nothing Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                            Select a
            worktimeAptStorage.DataSource = worktimeQuery

            ' Sets the scan horizon: the latest end of assignments starting after today, or six
            ' months from now when there are none (count 0).
            assignmentCount = (From a In dc.tbl_RosterAppointments
                               Where a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date
                               Select a.col_EndDate).Count()
            If assignmentCount = 0 Then
                endDate = Now.AddMonths(6)
            Else
                endDate = (From a In dc.tbl_RosterAppointments
                           Where a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date
                           Select a.col_EndDate).Max()
            End If

            functionList = New List(Of tbl_RosterFunction)
            ' Only functions with a concurrent-appointment value above zero are checked.
            functionQuery = From fnc In dc.tbl_RosterFunctions
                            Where Not fnc.col_ConcurrentAppointments Is Nothing AndAlso fnc.col_ConcurrentAppointments > 0
                            Select fnc

            For Each rosterFunction As tbl_RosterFunction In functionQuery
                vCurrentFunctioID = rosterFunction.col_ID
                ' The same list instance is cleared and refilled, so both storages see only the
                ' current function as their single resource.
                functionList.Clear()
                functionList.Add(rosterFunction)
                assignmentResStorage.DataSource = functionList
                worktimeResStorage.DataSource = functionList
                cc = 0

                ' Returns worktime occurrences from today up to the horizon, with recurring series
                ' expanded into single occurrences.
                Dim worktimeApts As AppointmentBaseCollection = worktimeStorage.GetAppointments(Now.Date, endDate, False)
                For Each worktimeApt As Appointment In worktimeApts
                    If worktimeApt.ResourceIds.Contains(rosterFunction.col_ID) = False Then Continue For

                    Dim worktimeInterval As New TimeInterval(worktimeApt.Start, worktimeApt.End)
                    Dim freeIntervals As New TimeIntervalCollection()
                    freeIntervals.Add(worktimeInterval)

                    ' Returns assignments overlapping this worktime; FilterAppointmentByFunction
                    ' removes those of other functions.
                    Dim assignmentApts As AppointmentBaseCollection = assignmentStorage.GetAppointments(worktimeInterval, False)
                    ' Subtracts each assignment from every remaining free piece. For example,
                    ' worktime 08:00–16:00 minus 10:00–12:00 leaves 08:00–10:00 and 12:00–16:00. A
                    ' further assignment from 15:55 to 16:00 then leaves 08:00–10:00 and
                    ' 12:00–15:55.
                    For Each assignmentApt As Appointment In assignmentApts
                        Dim assignmentInterval As New TimeInterval(assignmentApt.Start, assignmentApt.End)
                        Dim remainingIntervals As New TimeIntervalCollection()
                        For Each freeInterval As TimeInterval In freeIntervals
                            Dim difference As TimeIntervalCollection = freeInterval.Subtract(assignmentInterval)
                            ' A free piece that the assignment fully covers yields no remainder
                            ' and drops out.
                            If difference Is Nothing Or difference.Count = 0 Then Continue For
                            remainingIntervals.AddRange(difference)
                        Next
                        freeIntervals = remainingIntervals
                    Next

                    Dim conflictIntervals As New TimeIntervalCollection()
                    For Each freeInterval As TimeInterval In freeIntervals
                        ' Gaps shorter than ten minutes are ignored. In the example above, both
                        ' pieces (120 and 235 minutes) are kept, while a 5-minute gap would be
                        ' dropped.
                        If freeInterval.Duration.TotalMinutes >= 10 Then conflictIntervals.Add(freeInterval)
                    Next

                    If conflictIntervals.Count > 0 Then
                        ' Raised once per worktime occurrence, carrying all of its remaining gaps
                        ' together.
                        RaiseEvent Conflict_FunctionsWithoutAssignmentsInWorktime(conflictIntervals, rosterFunction)
                    End If
                    cc += 1
                Next
            Next
        End Using
        assignmentStorage.Dispose()
        worktimeStorage.Dispose()
    End Sub

    ''' <summary>
    ''' Cancelling excludes the appointment from the storage's results, so only appointments whose
    ''' resources include the current function ID survive.
    ''' </summary>
    Private Sub FilterAppointmentByFunction(sender As Object, e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs)
        Dim apt As Appointment = DirectCast(e.Object, Appointment)
        If (apt.ResourceIds.Contains(vCurrentFunctioID) = False) Then
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the function filter but keys on vCurrentEmployeeID, and writes each accepted
    ''' appointment's resource IDs to the console.
    ''' </summary>
    Private Sub FilterAppointmentByEmployee(sender As Object, e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs)
        Dim apt As Appointment = DirectCast(e.Object, Appointment)
        If (apt.ResourceIds.Contains(vCurrentEmployeeID) = False) Then
            e.Cancel = True
        Else
            Console.WriteLine("  -> -> EmpID:{0}, Res:{1}", vCurrentEmployeeID.ToString, DumpArrayToString(apt.ResourceIds.ToArray))
        End If
    End Sub

End Class

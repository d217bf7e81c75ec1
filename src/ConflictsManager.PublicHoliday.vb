' Finds employee, vehicle and function roster appointments that overlap the periods of appointment
' type 6, and reports each one through the Conflict_PublicHolidayHandler event. Four scheduler
' storages are set up with the same column mappings and filled from the roster appointments table,
' one storage per appointment type. The type 6 storage supplies the time spans to check, and the
' other three are queried for overlaps within each span. The search runs from today up to the
' latest end date of future type 1 appointments, or six months ahead if there are none.
Imports Torritix.Data
Imports Torritix.Common.DevTypes
Imports DevExpress.XtraScheduler

Partial Public Class ConflictsManager

#Region "Assignments on PublicHoliday"
    ''' <summary>
    ''' Reports an overlap once for each pair of type 6 span and overlapping appointment, so an item
    ''' that overlaps two spans raises the event twice.
    ''' </summary>
    Public Sub FindConflicts_AssignmentsOnPublicHoliday()
        '/* Get Employee assignments which fall on PublicHoliday */


        'Employees scheduler
        Dim profSchStgEmp As SchedulerStorage = New SchedulerStorage()
        ' Mapping col_RecurrenceInfo and col_Type lets the storage expand recurring series into
        ' occurrences when it is asked for a date range.
        With profSchStgEmp
            .Appointments.ResourceSharing = True
            .Appointments.Mappings.Description = "col_Description"
            .Appointments.Mappings.End = "col_EndDate"
            .Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            .Appointments.Mappings.ResourceId = "col_EmployeeID"
            .Appointments.Mappings.Start = "col_StartDate"
            .Appointments.Mappings.Subject = "col_Subject"
            .Appointments.Mappings.Type = "col_Type"
        End With

        'Assets scheduler
        Dim profSchStgAss As SchedulerStorage = New SchedulerStorage()
        With profSchStgAss
            .Appointments.ResourceSharing = True
            .Appointments.Mappings.Description = "col_Description"
            .Appointments.Mappings.End = "col_EndDate"
            .Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            .Appointments.Mappings.ResourceId = "col_EmployeeID"
            .Appointments.Mappings.Start = "col_StartDate"
            .Appointments.Mappings.Subject = "col_Subject"
            .Appointments.Mappings.Type = "col_Type"
        End With

        'Vehicles scheduler 
        Dim profSchStgVeh As SchedulerStorage = New SchedulerStorage()
        ' Unlike the other three storages, this one also maps col_ReminderInfo.
        With profSchStgVeh
            .Appointments.ResourceSharing = True
            .Appointments.Mappings.Description = "col_Description"
            .Appointments.Mappings.End = "col_EndDate"
            .Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            .Appointments.Mappings.ReminderInfo = "col_ReminderInfo"
            .Appointments.Mappings.ResourceId = "col_EmployeeID"
            .Appointments.Mappings.Start = "col_StartDate"
            .Appointments.Mappings.Subject = "col_Subject"
            .Appointments.Mappings.Type = "col_Type"
        End With

        'Functions scheduler
        Dim profSchStgFun As SchedulerStorage = New SchedulerStorage()
        ' Resources here are keyed by col_FunctionID, while the other storages use col_EmployeeID.
        With profSchStgFun
            .Appointments.ResourceSharing = True
            .Appointments.Mappings.Description = "col_Description"
            .Appointments.Mappings.End = "col_EndDate"
            .Appointments.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            .Appointments.Mappings.ResourceId = "col_FunctionID"
            .Appointments.Mappings.Start = "col_StartDate"
            .Appointments.Mappings.Subject = "col_Subject"
            .Appointments.Mappings.Type = "col_Type"
        End With

        ' The data sources below are queries over this context, so every storage lookup stays
        ' inside this Using block, where the context is still open.
        Using cntxNoTrack As New TorriTixDataContext
            ' The rows are only read, so change tracking is turned off.
            cntxNoTrack.ObjectTrackingEnabled = False

            ' A row is kept if it starts after today, if its recurrence ends after today, if its
            ' recurrence has no end, or if its recurrence start equals its recurrence end. A
            ' series that ended yesterday and started earlier is dropped.
            profSchStgEmp.Appointments.DataSource = From a
                                                    In cntxNoTrack.tbl_RosterAppointments
                                                    Where a.col_AppointmentTypeID = 1 AndAlso _
                                                    ((a.col_StartDate > Now.Date _
                                                       Or a.col_RecurrenceEnd > Now.Date) _
                                                       Or a.col_RecurrenceEnd Is Nothing _
                                                       Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                                                    Select a
            ' These type 6 rows supply the spans that the other three storages are checked
            ' against.
            profSchStgAss.Appointments.DataSource = From a
                                                    In cntxNoTrack.tbl_RosterAppointments
                                                    Where a.col_AppointmentTypeID = 6 AndAlso _
                                                    ((a.col_StartDate > Now.Date _
                                                       Or a.col_RecurrenceEnd > Now.Date) _
                                                       Or a.col_RecurrenceEnd Is Nothing _
                                                       Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                                                    Select a
            profSchStgVeh.Appointments.DataSource = From a
                                                    In cntxNoTrack.tbl_RosterAppointments
                                                    Where a.col_AppointmentTypeID = 4 AndAlso _
                                                    ((a.col_StartDate > Now.Date _
                                                       Or a.col_RecurrenceEnd > Now.Date) _
                                                       Or a.col_RecurrenceEnd Is Nothing _
                                                       Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                                                    Select a
            profSchStgFun.Appointments.DataSource = From a
                                                    In cntxNoTrack.tbl_RosterAppointments
                                                    Where a.col_AppointmentTypeID = 3 AndAlso _
                                                    ((a.col_StartDate > Now.Date _
                                                       Or a.col_RecurrenceEnd > Now.Date) _
                                                       Or a.col_RecurrenceEnd Is Nothing _
                                                       Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                                                    Select a

            Dim maxDate As DateTime
            ' The rows are counted first so that Max below only runs when at least one future type
            ' 1 row exists.
            Dim countPh As Integer = (From a
                                      In cntxNoTrack.tbl_RosterAppointments
                                      Where a.col_AppointmentTypeID = 1 AndAlso _
                                      (a.col_StartDate > Now.Date)
                                      Select a.col_EndDate).Count
            If countPh = 0 Then
                ' With no future type 1 rows, the range ends six months from the current time, for
                ' example today plus six months at the current hour.
                maxDate = Now.AddMonths(6)
            Else
                ' This is the latest end date among type 1 appointments that start after today,
                ' and it becomes the upper bound of the search.
                maxDate = (From a
                      In cntxNoTrack.tbl_RosterAppointments
                           Where a.col_AppointmentTypeID = 1 AndAlso _
                           (a.col_StartDate > Now.Date)
                           Select a.col_EndDate).Max
            End If

            ' Each type 6 appointment, including occurrences of recurring ones, that falls between
            ' today and maxDate is checked in turn.
            Dim apps As AppointmentBaseCollection = profSchStgAss.GetAppointments(Now.Date, maxDate, False)
            For Each ap As Appointment In apps
                ' Each lookup uses the exact start and end of the current span. For a 09:00 to
                ' 17:00 span, an employee appointment from 12:00 to 13:00 on the same day is
                ' returned.
                Dim apsEmp1 As AppointmentBaseCollection = profSchStgEmp.GetAppointments(ap.Start, ap.End, False)
                Dim apsFun1 As AppointmentBaseCollection = profSchStgFun.GetAppointments(ap.Start, ap.End, False)
                Dim apsVeh1 As AppointmentBaseCollection = profSchStgVeh.GetAppointments(ap.Start, ap.End, False)

                For Each item As Appointment In apsEmp1
                    ' Employee overlaps are reported with AppointmentTypes.ooo.
                    RaiseEvent Conflict_PublicHolidayHandler(item, AppointmentTypes.ooo)
                Next

                For Each item As Appointment In apsVeh1
                    ' Vehicle overlaps are reported with AppointmentTypes.Vehicle.
                    RaiseEvent Conflict_PublicHolidayHandler(item, AppointmentTypes.Vehicle)
                Next

                For Each item As Appointment In apsFun1
                    ' Function overlaps are reported with AppointmentTypes.Job, and this event is
                    ' raised once for each span the item overlaps.
                    RaiseEvent Conflict_PublicHolidayHandler(item, AppointmentTypes.Job)
                Next

            Next
        End Using
    End Sub

#End Region

End Class

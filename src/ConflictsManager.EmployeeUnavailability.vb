' Finds, for each employee whose col_ConcurrentAppointments is above zero, the parts of their type
' 4 appointments (treated as availability) that no type 1 roster appointment covers, and reports
' them through an event. Two in-memory scheduler storages are given identical column mappings, one
' bound to type 1 rows and one to type 4 rows, both limited to entries starting after today or
' still recurring. Employees are handled one at a time: each becomes the only resource of both
' storages, and each type 4 occurrence has every overlapping type 1 occurrence cut out of it. Gaps
' of ten minutes or more then raise Conflict_EmployeesWithoutAssignmentsInWorktime, and both
' storages are disposed once the data context has closed.
Option Explicit On

Imports DevExpress.Utils
Imports DevExpress.XtraScheduler

Imports pvDevExLib.Utility
Imports pvDevExLib.pvExtDev
Imports Torritix.Communication.Appointments
Imports Torritix.Communication.Appointments.Notifications
Imports Torritix.Data
Imports Torritix.Roster.Controls
Imports Torritix.Roster.Utility
Imports Torritix.Roster.View


Partial Public Class ConflictsManager

#Region "Employee Unavailability"

    ''' <summary>
    ''' Storage s holds the type 1 appointments that are subtracted, and s2 holds the type 4
    ''' appointments they are subtracted from; only s gets the FilterAppointment handler.
    ''' </summary>
    Sub FindConflicts_EmployeesWithoutAssignmentsInWorktime()
        Dim s As New SchedulerStorage
        AddHandler s.FilterAppointment, AddressOf FilterAppointmentByEmployee
        With s.Appointments
            ' With ResourceSharing on, one appointment can carry several resource IDs, so the
            ' membership test below checks the ResourceIds collection rather than a single value.
            .ResourceSharing = True
            With .Mappings
                ' Storage appointment properties are mapped onto tbl_RosterAppointment columns so
                ' that GetAppointments can expand recurrences straight from the LINQ rows.
                .AllDay = "col_AllDay"
                .Description = "col_Description"
                .End = NameOf(tbl_RosterAppointment.col_EndDate)
                .Label = "col_Label"
                .Location = "col_Location"
                .RecurrenceInfo = NameOf(tbl_RosterAppointment.col_RecurrenceInfo)
                .ReminderInfo = "col_ReminderInfo"
                .ResourceId = NameOf(tbl_RosterAppointment.col_EmployeeID)
                .Start = NameOf(tbl_RosterAppointment.col_StartDate)
                .Status = NameOf(tbl_RosterAppointment.col_Status)
                .Subject = "col_Subject"
                .Type = NameOf(tbl_RosterAppointment.col_Type)
            End With
            'Clear the default mapping
            .CustomFieldMappings.Clear()
            'Add custom field mappings
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", NameOf(tbl_RosterAppointment.col_ID)))
            ' The custom fields carry the row ID, appointment type and function along with each
            ' storage appointment.
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", NameOf(tbl_RosterAppointment.col_AppointmentTypeID)))
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", NameOf(tbl_RosterAppointment.col_FunctionID)))
        End With

        With s.Resources
            With .Mappings
                ' A resource's Id is the employee's col_ID, which lines up with the appointment
                ' ResourceId mapped to col_EmployeeID.
                .Id = NameOf(tbl_RosterEmployee.col_ID)
                .Caption = NameOf(tbl_RosterEmployee.FullName)
            End With
        End With
        AddHandler s.FilterAppointment, AddressOf FilterAppointmentByEmployee

        ' s2 repeats the mappings of s so that type 4 rows are read in exactly the same way as
        ' type 1 rows.
        Dim s2 As New SchedulerStorage
        With s2.Appointments
            .ResourceSharing = True
            With .Mappings
                .AllDay = "col_AllDay"
                .Description = "col_Description"
                .End = NameOf(tbl_RosterAppointment.col_EndDate)
                .Label = "col_Label"
                .Location = "col_Location"
                .RecurrenceInfo = NameOf(tbl_RosterAppointment.col_RecurrenceInfo)
                .ReminderInfo = "col_ReminderInfo"
                .ResourceId = NameOf(tbl_RosterAppointment.col_EmployeeID)
                .Start = NameOf(tbl_RosterAppointment.col_StartDate)
                .Status = NameOf(tbl_RosterAppointment.col_Status)
                .Subject = "col_Subject"
                .Type = NameOf(tbl_RosterAppointment.col_Type)
            End With
            'Clear the default mapping
            .CustomFieldMappings.Clear()
            'Add custom field mappings
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", NameOf(tbl_RosterAppointment.col_ID)))
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", NameOf(tbl_RosterAppointment.col_AppointmentTypeID)))
            .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", NameOf(tbl_RosterAppointment.col_FunctionID)))
        End With

        With s2.Resources
            With .Mappings
                .Id = NameOf(tbl_RosterEmployee.col_ID)
                .Caption = NameOf(tbl_RosterEmployee.FullName)
            End With
        End With

        ' maxDate is the upper bound of the search window that starts today.
        Dim maxDate As Date
        'Obtain employees
        Dim lEmployees As New List(Of tbl_RosterEmployee)
        Using dc As New TorriTixDataContext
            ' Tracking is turned off because the rows are only read and never written back.
            dc.ObjectTrackingEnabled = False
            ' Rows kept: start after today, recurrence end after today, recurrence end empty
            ' (open-ended), or recurrence start equal to recurrence end.
            Dim rosterApptsQuery = dc.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = 1 AndAlso
                                                                      (a.col_StartDate > Now.Date Or a.col_RecurrenceEnd > Now.Date Or
                                                                       a.col_RecurrenceEnd Is Nothing Or a.col_RecurrenceStart = a.col_RecurrenceEnd)).Select(Function(a) a)

            ' The count is taken first because Max over an empty set fails; with no future type 1
            ' rows, the window ends six months from now.
            Dim maxCount = dc.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date).Select(Function(a) a.col_EndDate).Count

            If maxCount = 0 Then
                maxDate = Now.AddMonths(6)
            Else
                ' Otherwise the window ends at the latest end date among future type 1
                ' appointments; for example, ends of 3 and 20 days ahead give a window of 20 days.
                maxDate = dc.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date).Select(Function(a) a.col_EndDate).Max
            End If
            s.Appointments.DataSource = rosterApptsQuery

            ' Type 4 rows use the same date filter as the type 1 rows above.
            With dc.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = 4 AndAlso
                                                     (a.col_StartDate > Now.Date Or a.col_RecurrenceEnd > Now.Date Or
                                                      a.col_RecurrenceEnd Is Nothing Or a.col_RecurrenceStart = a.col_RecurrenceEnd))
                s2.Appointments.DataSource = .Select(Function(a) a)
            End With


            ' Only employees with a positive col_ConcurrentAppointments value are checked.
            For Each e In dc.tbl_RosterEmployees.Where(Function(emp) emp.col_ConcurrentAppointments IsNot Nothing AndAlso emp.col_ConcurrentAppointments > 0).Select(Function(emp) emp)

                ' The shared field is set before either storage is queried for this employee.
                vCurrentEmployeeID = e.col_ID

                ' Reusing one list that holds just the current employee keeps both storages scoped
                ' to a single resource.
                lEmployees.Clear()
                lEmployees.Add(e)
                s.Resources.DataSource = lEmployees
                s2.Resources.DataSource = lEmployees

                Dim cc = 0

                Dim EmpAvailabilitiesFromRosterEmployee = s2.GetAppointments(Now.Date, maxDate, False)

                For Each a In EmpAvailabilitiesFromRosterEmployee
                    ' Occurrences that belong to other employees are skipped.
                    If Not a.ResourceIds.Contains(e.col_ID) Then Continue For
                    Dim apptEmpAvaily As New TimeInterval(a.Start, a.End)

                    Dim newAvailIntervals As New TimeIntervalCollection
                    newAvailIntervals.Add(apptEmpAvaily)

                    ' Only type 1 occurrences that overlap this availability interval are fetched.
                    Dim RosterAppointments = s.GetAppointments(apptEmpAvaily, False)

                    For Each RosterAppt In RosterAppointments
                        ' Each busy interval is cut from every remaining piece. For example,
                        ' 08:00–16:00 minus 09:00–12:00 leaves 08:00–09:00 and 12:00–16:00, and
                        ' then minus 13:00–16:00 leaves 08:00–09:00 and 12:00–13:00.
                        Dim apptRosterEmpAvailBusyInterval As New TimeInterval(RosterAppt.Start, RosterAppt.End)
                        Dim TruncatedAvailabilitiesIntervalsCollection As New TimeIntervalCollection
                        For Each AvailInterval In newAvailIntervals
                            Dim CutAvailIntervals = AvailInterval.Subtract(apptRosterEmpAvailBusyInterval)

                            ' An empty result means the busy interval covered this piece
                            ' completely, so the piece is dropped.
                            If CutAvailIntervals Is Nothing Or CutAvailIntervals.Count = 0 Then
                                'nothing to do.
                            Else
                                TruncatedAvailabilitiesIntervalsCollection.AddRange(CutAvailIntervals)
                            End If
                        Next
                        ' The pieces left after this cut become the input for the next busy
                        ' interval.
                        newAvailIntervals = TruncatedAvailabilitiesIntervalsCollection
                    Next

                    ' Despite its name, this collection keeps only the pieces lasting at least ten
                    ' minutes; shorter gaps are ignored.
                    Dim AvailIntervalsLessThan10Minutes As New TimeIntervalCollection
                    For Each ai In newAvailIntervals
                        If ai.Duration.TotalMinutes < 10 Then
                            'nothing to do.
                        Else
                            AvailIntervalsLessThan10Minutes.Add(ai)
                        End If
                    Next

                    ' At most one event is raised per availability occurrence, and it carries all
                    ' of that occurrence's uncovered pieces together with the employee.
                    If AvailIntervalsLessThan10Minutes.Count > 0 Then
                        RaiseEvent Conflict_EmployeesWithoutAssignmentsInWorktime(AvailIntervalsLessThan10Minutes, e)
                    End If
                    cc += 1
                Next
            Next
        End Using
        ' The storages are created outside the Using block, so they are disposed here, after the
        ' data context is released.
        s.Dispose()
        s2.Dispose()
    End Sub


#End Region
End Class

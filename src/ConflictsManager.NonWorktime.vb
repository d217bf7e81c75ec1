' Finds roster assignments that fall outside the work time they should lie in, and reports each
' one through conflict events. Four DevExpress scheduler storages are mapped onto the same roster
' appointment table. Each is bound to a LINQ to SQL query for one appointment type (1, 4, 3 or 6)
' that keeps rows starting after today or whose recurrence has not ended. Occurrences of type 1
' appointments are walked from today up to a computed horizon. For each one, the other three
' storages are asked for what overlaps its span, and every employee and function id it carries is
' checked against those overlaps. The storages, queries and lookup lists are local and share one
' data context, so all reading happens before the Using block disposes it.
Imports Torritix.App.pvGlobal
Imports Torritix.App.Data
Imports Torritix.Data
Imports Torritix.YellowPages
Imports System.ComponentModel
Imports Torritix.Communication.Reminders
Imports Torritix.Communication
Imports DevExpress.XtraScheduler

Partial Public Class ConflictsManager
    ''' <summary>
    ''' Builds and binds every storage, then raises Conflict_Employee_NonWorktimeAssignments or
    ''' Conflict_Function_NonWorktimeAssignments with the matching roster record and the occurrence
    ''' concerned; nothing is returned or written to the database.
    ''' </summary>
    Sub FindConflicts_NonWorktimeAssignments()
        'Begin: Assignment of Employees to Work times of Employees()
        Dim targetStorage_AssignmentOfEmployeesToWorkTimesOfEmployees As SchedulerStorage = New SchedulerStorage
        ' Storage for the assignments being checked; no ResourceId is mapped here, so the assigned
        ' employees and functions are reachable only through the EmployeeID and FunctionID custom
        ' fields.
        Dim targetDataSourceAppointmentsAssignmentOfEmployeesToWorkTimesOfEmployees As AppointmentStorage = targetStorage_AssignmentOfEmployeesToWorkTimesOfEmployees.Appointments
        Dim targetDataSourceResourcesAssignmentOfEmployeesToWorkTimesOfEmployees As ResourceStorage = targetStorage_AssignmentOfEmployeesToWorkTimesOfEmployees.Resources

        ' ResourceSharing is set on all four storages so that one appointment may refer to several
        ' resources at once.
        targetDataSourceAppointmentsAssignmentOfEmployeesToWorkTimesOfEmployees.ResourceSharing = True

        ' All four storages map the same column names because they all read tbl_RosterAppointment
        ' rows; the recurrence mapping is what lets a storage expand a series into dated
        ' occurrences when asked for a range.
        With targetDataSourceAppointmentsAssignmentOfEmployeesToWorkTimesOfEmployees.Mappings
            .AllDay = "col_AllDay"
            .Description = "col_Description"
            .End = "col_EndDate"
            .Label = "col_Label"
            .Location = "col_Location"
            .RecurrenceInfo = "col_RecurrenceInfo"
            .ReminderInfo = "col_ReminderInfo"
            .Start = "col_StartDate"
            .Status = "col_Status"
            .Subject = "col_Subject"
            .Type = "col_Type"
        End With

        With targetDataSourceAppointmentsAssignmentOfEmployeesToWorkTimesOfEmployees.CustomFieldMappings
            ' The list is cleared before adding so the storage holds exactly these custom fields;
            ' the loop below reads EmployeeID and FunctionID back by these names, so a key renamed
            ' here must be renamed there too.
            .Clear()
            .Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            .Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            .Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
            .Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
        End With
        'End: Assignment of Employees to Work times of Employees()




        'Begin: Work times of Employees()
        Dim targetStorage_WorkTimesOfEmployees As SchedulerStorage = New SchedulerStorage
        ' Storage of employee work times, the spans an assigned employee must fall within.
        Dim targetDataSourceAppointmentsWorkTimesOfEmployees As AppointmentStorage = targetStorage_WorkTimesOfEmployees.Appointments
        Dim targetDataSourceResourcesWorkTimesOfEmployees As ResourceStorage = targetStorage_WorkTimesOfEmployees.Resources

        targetDataSourceAppointmentsWorkTimesOfEmployees.ResourceSharing = True

        With targetDataSourceAppointmentsWorkTimesOfEmployees.Mappings
            .AllDay = "col_AllDay"
            .Description = "col_Description"
            .End = "col_EndDate"
            .Label = "col_Label"
            .Location = "col_Location"
            .RecurrenceInfo = "col_RecurrenceInfo"
            .ReminderInfo = "col_ReminderInfo"
            ' Here the employee id is the resource of each appointment, unlike in the assignment
            ' storage, where it is only a custom field.
            .ResourceId = "col_EmployeeID"
            .Start = "col_StartDate"
            .Status = "col_Status"
            .Subject = "col_Subject"
            .Type = "col_Type"
        End With

        With targetDataSourceAppointmentsWorkTimesOfEmployees.CustomFieldMappings
            .Clear()
            .Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            .Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            .Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))

        End With

        ' Resource rows come from queryEmployees below, with the employee row's col_ID as the id
        ' and FullName as the caption.
        With targetDataSourceResourcesWorkTimesOfEmployees.Mappings
            .Id = "col_ID"
            .Caption = "FullName"
        End With
        'End: Work times of Employees()


        'Begin: Assignment of Functions to Work times of Employees()
        Dim targetStorage_AssignmentOfFunctionsToWorkTimesOfEmployees As SchedulerStorage = New SchedulerStorage
        ' Storage of function assignments to employee work times, keyed by col_FunctionID; the
        ' function check in the loop looks for each assigned function among this storage's
        ' overlapping entries.
        Dim targetDataSourceAppointmentsAssignmentOfFunctionsToWorkTimesOfEmployees As AppointmentStorage = targetStorage_AssignmentOfFunctionsToWorkTimesOfEmployees.Appointments
        Dim targetDataSourceResourcesAssignmentOfFunctionsToWorkTimesOfEmployees As ResourceStorage = targetStorage_AssignmentOfFunctionsToWorkTimesOfEmployees.Resources

        targetDataSourceAppointmentsAssignmentOfFunctionsToWorkTimesOfEmployees.ResourceSharing = True

        With targetDataSourceAppointmentsAssignmentOfFunctionsToWorkTimesOfEmployees.Mappings
            .AllDay = "col_AllDay"
            .Description = "col_Description"
            .End = "col_EndDate"
            .Label = "col_Label"
            .Location = "col_Location"
            .RecurrenceInfo = "col_RecurrenceInfo"
            .ReminderInfo = "col_ReminderInfo"
            ' The function id is the resource here, which is what the per-function check in the
            ' loop matches on.
            .ResourceId = "col_FunctionID"
            .Start = "col_StartDate"
            .Status = "col_Status"
            .Subject = "col_Subject"
            .Type = "col_Type"
        End With

        With targetDataSourceAppointmentsAssignmentOfFunctionsToWorkTimesOfEmployees.CustomFieldMappings
            .Clear()
            .Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            .Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            .Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
        End With
        'End: Assignment of Functions to Work times of Employees()




        'Begin: Work times of Functions()
        Dim targetStorage_WorkTimesOfFunctions As SchedulerStorage = New SchedulerStorage
        ' Storage of function work times; it gets no resource storage, and the loop reads only how
        ' many of its entries overlap an assignment.
        Dim targetDataSourceAppointmentsWorkTimesOfFunctions As AppointmentStorage = targetStorage_WorkTimesOfFunctions.Appointments

        targetDataSourceAppointmentsWorkTimesOfFunctions.ResourceSharing = True

        With targetDataSourceAppointmentsWorkTimesOfFunctions.Mappings
            .AllDay = "col_AllDay"
            .Description = "col_Description"
            .End = "col_EndDate"
            .Label = "col_Label"
            .Location = "col_Location"
            .RecurrenceInfo = "col_RecurrenceInfo"
            .ReminderInfo = "col_ReminderInfo"
            .ResourceId = "col_FunctionID"
            .Start = "col_StartDate"
            .Status = "col_Status"
            .Subject = "col_Subject"
            .Type = "col_Type"
        End With


        With targetDataSourceAppointmentsWorkTimesOfFunctions.CustomFieldMappings
            .Clear()
            .Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            .Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            .Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
        End With

        'End: Work times of Functions()

        Using db As New TorriTixDataContext
            ' The rows are only read, never saved, so LINQ to SQL change tracking is switched off.
            db.ObjectTrackingEnabled = False

            ' Type 1 rows are the assignments. A row is kept if it starts after today, its
            ' recurrence ends after today, it has no recurrence end, or its recurrence start
            ' equals its end; all other rows are left out.
            Dim queryAssignmentOfEmployeesToWorkTimesOfEmployees As IQueryable(Of tbl_RosterAppointment) = From a In db.tbl_RosterAppointments
                                                                                                            Where a.col_AppointmentTypeID = 1 AndAlso
                                                                                                                  (
                                                                                                                      a.col_StartDate > Now.Date Or
                                                                                                                      a.col_RecurrenceEnd > Now.Date Or
                                                                                                                      a.col_RecurrenceEnd Is Nothing Or
                                                                                                                      a.col_RecurrenceStart = a.col_RecurrenceEnd
                                                                                                                  )
                                                                                                            Select a

            ' Holds a count, not a date: the number of type 1 rows that start after today, used
            ' only to decide whether the Max below has rows to work on.
            Dim dbMaxDateAssignmentOfEmployeesToWorkTimesOfEmployees As Integer = (From a In db.tbl_RosterAppointments
                                                                                   Where a.col_AppointmentTypeID = 1 AndAlso
                                                                                         a.col_StartDate > Now.Date).Select(Function(a As tbl_RosterAppointment) a.col_EndDate).Count
            Dim maxDateAssignmentOfEmployeesToWorkTimesOfEmployees As DateTime = Nothing

            ' With no such rows, the horizon is six months from the current moment, time of day
            ' included, because Now is used here rather than Now.Date.
            If dbMaxDateAssignmentOfEmployeesToWorkTimesOfEmployees = 0 Then
                maxDateAssignmentOfEmployeesToWorkTimesOfEmployees = Now.AddMonths(6)
            Else
                ' Assignments starting after today set the horizon, never nearer than the six
                ' months above, so the occurrences of an older series are checked as far.
                maxDateAssignmentOfEmployeesToWorkTimesOfEmployees = (From a In db.tbl_RosterAppointments
                                                                      Where a.col_AppointmentTypeID = 1 AndAlso
                                                                            a.col_StartDate > Now.Date).Select(Function(a As tbl_RosterAppointment) a.col_EndDate).Max
                ' For example, if the latest end among future assignments is three months ahead,
                ' it is raised to six months; one nine months ahead is kept as it is.
                If maxDateAssignmentOfEmployeesToWorkTimesOfEmployees < Now.AddMonths(6) Then maxDateAssignmentOfEmployeesToWorkTimesOfEmployees = Now.AddMonths(6)
            End If

            With targetDataSourceAppointmentsAssignmentOfEmployeesToWorkTimesOfEmployees
                ' The storage is bound to a deferred query over db, so it depends on the context
                ' staying open while appointments are read below.
                .DataSource = queryAssignmentOfEmployeesToWorkTimesOfEmployees
            End With


            ' Type 4 rows are employee work times, filtered by the same date conditions as the
            ' assignments so that open-ended series still take part.
            Dim queryWorkTimesOfEmployees As IQueryable(Of tbl_RosterAppointment) = From a In db.tbl_RosterAppointments
                                                                                    Where a.col_AppointmentTypeID = 4 AndAlso
                                                                                          (
                                                                                              a.col_StartDate > Now.Date Or
                                                                                              a.col_RecurrenceEnd > Now.Date Or
                                                                                              a.col_RecurrenceEnd Is Nothing Or
                                                                                              a.col_RecurrenceStart = a.col_RecurrenceEnd
                                                                                          )
                                                                                    Select a

            ' Type 3 rows are function assignments to employee work times, with the same date
            ' filter.
            Dim queryAssignmentOfFunctionsToWorkTimesOfEmployees As IQueryable(Of tbl_RosterAppointment) = From a In db.tbl_RosterAppointments
                                                                                                            Where a.col_AppointmentTypeID = 3 AndAlso
                                                                                                                  (
                                                                                                                      a.col_StartDate > Now.Date Or
                                                                                                                      a.col_RecurrenceEnd > Now.Date Or
                                                                                                                      a.col_RecurrenceEnd Is Nothing Or
                                                                                                                      a.col_RecurrenceStart = a.col_RecurrenceEnd
                                                                                                                  )
                                                                                                            Select a

            ' Type 6 rows are function work times, with the same date filter.
            Dim queryWorkTimesOfFunctions As IQueryable(Of tbl_RosterAppointment) = From a In db.tbl_RosterAppointments
                                                                                    Where a.col_AppointmentTypeID = 6 AndAlso
                                                                                          (
                                                                                              a.col_StartDate > Now.Date Or
                                                                                              a.col_RecurrenceEnd > Now.Date Or
                                                                                              a.col_RecurrenceEnd Is Nothing Or
                                                                                              a.col_RecurrenceStart = a.col_RecurrenceEnd
                                                                                          )
                                                                                    Select a

            With targetDataSourceAppointmentsWorkTimesOfEmployees
                .DataSource = queryWorkTimesOfEmployees
            End With

            With targetDataSourceAppointmentsAssignmentOfFunctionsToWorkTimesOfEmployees
                .DataSource = queryAssignmentOfFunctionsToWorkTimesOfEmployees
            End With

            With targetDataSourceAppointmentsWorkTimesOfFunctions
                .DataSource = queryWorkTimesOfFunctions
            End With

            ' Only employees with a positive col_ConcurrentAppointments become resources of the
            ' work-time storage; null and zero values are excluded.
            Dim queryEmployees As IQueryable(Of tbl_RosterEmployee) = From emp In db.tbl_RosterEmployees
                                                                      Where (Not emp.col_ConcurrentAppointments Is Nothing) AndAlso (emp.col_ConcurrentAppointments > 0)
                                                                      Select emp

            With targetDataSourceResourcesWorkTimesOfEmployees
                .DataSource = queryEmployees
            End With

            ' The function-assignment storage takes every function row as a resource.
            With targetDataSourceResourcesAssignmentOfFunctionsToWorkTimesOfEmployees
                .DataSource = db.tbl_RosterFunctions
            End With

            ' Both tables are loaded into memory once, so the per-id lookups that name a
            ' conflicting record do not each send a query.
            Dim functions As List(Of tbl_RosterFunction) = db.tbl_RosterFunctions.ToList
            Dim employees As List(Of tbl_RosterEmployee) = db.tbl_RosterEmployees.ToList

            Dim appts As AppointmentBaseCollection
            ' Occurrences are fetched from midnight today up to the horizon; a recurring
            ' assignment yields one entry per occurrence in that range, so each occurrence is
            ' checked on its own.
            appts = targetStorage_AssignmentOfEmployeesToWorkTimesOfEmployees.GetAppointments(Now.Date, maxDateAssignmentOfEmployeesToWorkTimesOfEmployees, False)
            For Each ap As Appointment In appts
                ' An exception while reading CustomFields skips the occurrence just as a missing
                ' collection does, so no conflict is raised for it.
                Try
                    If ap.CustomFields Is Nothing Then Continue For
                Catch ex As Exception
                    Continue For
                End Try

                ' Each lookup uses this occurrence's own start and end, so only entries
                ' overlapping that span are weighed against it.
                Dim apptsWorkTimesOfEmployees As AppointmentBaseCollection = targetStorage_WorkTimesOfEmployees.GetAppointments(ap.Start, ap.End, False)
                Dim apptsAssignmentOfFunctionsToWorkTimesOfEmployees As AppointmentBaseCollection = targetStorage_AssignmentOfFunctionsToWorkTimesOfEmployees.GetAppointments(ap.Start, ap.End, False)
                Dim apptsWorkTimesOfFunctions As AppointmentBaseCollection = targetStorage_WorkTimesOfFunctions.GetAppointments(ap.Start, ap.End, False)

                ' EmployeeID holds a serialized list of ids; every id not covered by an
                ' overlapping employee work time raises an employee conflict.
                For Each empresid As Integer In Utility.DeserializeResourceIds(Convert.ToString(ap.CustomFields("EmployeeID")))
                    If CheckIsResourceIDInWorkTime(empresid, apptsWorkTimesOfEmployees) = False Then
                        ' SingleOrDefault passes Nothing to handlers when no loaded employee has
                        ' the id, and throws if several do, so handlers must accept a null
                        ' employee.
                        RaiseEvent Conflict_Employee_NonWorktimeAssignments(employees.Where(Function(ap_emp) ap_emp.col_ID = empresid).SingleOrDefault, ap)
                    End If
                Next

                For Each funresid As Integer In Utility.DeserializeResourceIds(Convert.ToString(ap.CustomFields("FunctionID")))
                    ' Functions are checked against the overlapping function assignments to
                    ' employee work times, not against the function work times fetched above.
                    If CheckIsResourceIDInWorkTime(funresid, apptsAssignmentOfFunctionsToWorkTimesOfEmployees) = False Then
                        ' As with employees, the function passed to handlers is Nothing when no
                        ' loaded row has the id.
                        RaiseEvent Conflict_Function_NonWorktimeAssignments(functions.Where(Function(ap_fun) ap_fun.col_ID = funresid).SingleOrDefault, ap)
                    End If
                Next

                For Each funresid As Integer In Utility.DeserializeResourceIds(Convert.ToString(ap.CustomFields("FunctionID")))
                    If (apptsWorkTimesOfFunctions.Count > 0) Then
                        RaiseEvent Conflict_Function_NonWorktimeAssignments(functions.Where(Function(ap_fun) ap_fun.col_ID = funresid).SingleOrDefault, ap)
                    End If
                Next

            Next
        End Using
    End Sub
End Class

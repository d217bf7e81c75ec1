' Finds roster staffing conflicts by loading upcoming type-1 roster appointments into a private,
' in-memory DevExpress SchedulerStorage and checking them one function at a time. For each
' function, the storage's resource list is reduced to that single function, and vCurrentFunctioID
' is set before the storage is queried, while FilterAppointmentByFunction stays attached for the
' whole run. Each group of appointments overlapping an appointment's interval is reduced to its
' distinct employee ids. That count is compared with the function's maximum and its staffing
' requirement, and the Conflict_* events are raised for the caller.
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils
Imports Torritix.Data
Imports System.Linq

''' <summary>
''' Gestisce la ricerca dei conflitti nei turni
''' </summary>
Partial Public Class ConflictsManager



    Public Sub FindConflicts_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned()

        Dim dataStorage As New SchedulerStorage
        ' The handler is kept in a variable so the Finally block can detach the same delegate
        ' before the storage is disposed.
        Dim handler As PersistentObjectCancelEventHandler = New PersistentObjectCancelEventHandler(AddressOf FilterAppointmentByFunction)
        AddHandler dataStorage.FilterAppointment, handler
        Try


        dataStorage.BeginUpdate()
        Dim appointmentStorage As AppointmentStorage = dataStorage.Appointments
        Dim resourceStorage As ResourceStorage = dataStorage.Resources

        ' Resource sharing lets one appointment carry several resource ids in col_FunctionID
        ' instead of a single id.
        appointmentStorage.ResourceSharing = True

        appointmentStorage.Mappings.AllDay = "col_AllDay"
        appointmentStorage.Mappings.Description = "col_Description"
        appointmentStorage.Mappings.End = "col_EndDate"
        appointmentStorage.Mappings.Label = "col_Label"
        appointmentStorage.Mappings.Location = "col_Location"
        appointmentStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        appointmentStorage.Mappings.ReminderInfo = "col_ReminderInfo"
        appointmentStorage.Mappings.ResourceId = "col_FunctionID"
        appointmentStorage.Mappings.Start = "col_StartDate"
        appointmentStorage.Mappings.Status = "col_Status"
        appointmentStorage.Mappings.Subject = "col_Subject"
        appointmentStorage.Mappings.Type = "col_Type"

        appointmentStorage.CustomFieldMappings.Clear()
        appointmentStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
        appointmentStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
        appointmentStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))

        resourceStorage.Mappings.Id = "col_ID"
        resourceStorage.Mappings.Caption = "col_Name"
        resourceStorage.Mappings.Color = "col_Color"
        resourceStorage.ColorSaving = ColorSavingType.ArgbColor

        Using c As New TorriTixDataContext
            c.ObjectTrackingEnabled = False
            ' Keeps type-1 appointments that start after today, have a recurrence end after today
            ' or no recurrence end at all, or whose recurrence start equals its end.
            Dim appointments = (From a In c.tbl_RosterAppointments
                                Where a.col_AppointmentTypeID = 1 AndAlso (a.col_StartDate > Now.Date Or a.col_RecurrenceEnd > Now.Date Or a.col_RecurrenceEnd Is Nothing Or a.col_RecurrenceStart = a.col_RecurrenceEnd)
                                Select a)

            Dim minStartDate As DateTime
            ' Counting first avoids calling Max on an empty sequence.
            Dim numberOfAppointments As Integer = (From a In c.tbl_RosterAppointments
                                                   Where a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date
                                                   Select a.col_EndDate).Count

            ' The search window ends at the latest end date of future type-1 appointments, or six
            ' months from the current time when there are none.
            If numberOfAppointments = 0 Then
                minStartDate = Now.AddMonths(6)
            Else
                minStartDate = (From a In c.tbl_RosterAppointments
                                Where a.col_AppointmentTypeID = 1 AndAlso a.col_StartDate > Now.Date
                                Select a.col_EndDate).Max
            End If

            appointmentStorage.DataSource = appointments

            ' Data is committed only once the mappings and data source are complete.
            dataStorage.EndUpdate()


            Dim functions As New List(Of tbl_RosterFunction)

            For Each fun In c.tbl_RosterFunctions

                vCurrentFunctioID = fun.col_ID

                functions.Clear()
                functions.Add(fun)

                ' The list holds only the current function, so each pass sees a single resource.
                resourceStorage.DataSource = functions


                Dim appListForResource As New AppointmentBaseCollection
                Dim appListByResourcesAndOverlapDate = dataStorage.GetAppointments(Now.Date, minStartDate, False)

                For Each app In appListByResourcesAndOverlapDate

                    'If appointment is already added to appListForResource skip it
                    If appListForResource.Contains(app) Then
                        Continue For
                    End If


                    ' The group is every appointment overlapping this appointment's start-to-end
                    ' interval, not just the ones sharing its start.
                    Dim appListByOverlapDate = dataStorage.GetAppointments(app.Start, app.End, False)

                    Dim empsID As New List(Of Integer)

                    If appListByOverlapDate.Count = 0 Then Continue For


                    'Ricava la lista degli impiegati
                    For Each appointment As Appointment In appListByOverlapDate
                        If appointment.CustomFields.Item("EmployeeID") IsNot Nothing Then
                            ' EmployeeID holds a serialized id list, so one appointment can add
                            ' several ids and the same id can appear more than once.
                            empsID.AddRange(Utility.DeserializeResourceIds(appointment.CustomFields.Item("EmployeeID").ToString))
                        End If
                    Next

                    ' Example: employee ids {1,2}, {2} and {3} give 3 distinct employees, which
                    ' exceeds a maximum of 2 and falls short of a requirement of 4.
                    Dim numberOfEmpsAssignedToThisFunction = empsID.Distinct.Count

                    If numberOfEmpsAssignedToThisFunction > fun.col_MaxConcurrentEmployees Then
                        RaiseEvent Conflict_FunctionsWithMaxEmployeeExceeded(appListByOverlapDate, fun, empsID.Distinct.Count)
                        appListForResource.AddRange(appListByOverlapDate)
                    End If


                    numberOfEmpsAssignedToThisFunction = empsID.Distinct.Count

                    ' This check is independent of the maximum check, so one group can raise both
                    ' events.
                    If numberOfEmpsAssignedToThisFunction < fun.col_StaffingRequirement Then
                        RaiseEvent Conflict_FunctionsWithLessThanMinEmployeesAssigned(appListByOverlapDate, fun, empsID.Distinct.Count)
                        appListForResource.AddRange(appListByOverlapDate)
                    End If

                Next 'Next app in list of all appointment in the day

            Next 'next function

        End Using

        Finally
            ' Runs even when loading or querying throws.
            RemoveHandler dataStorage.FilterAppointment, handler
            dataStorage.Dispose()
        End Try

    End Sub


End Class

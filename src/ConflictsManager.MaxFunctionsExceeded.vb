' Finds roster employees who are booked on more overlapping appointments than their configured
' concurrent-function limit. It loads type 1 roster appointments into a private scheduler storage
' and expands them between today and a computed horizon date. For each appointment with an
' employee, it counts that employee's appointments overlapping the same span. When the count
' exceeds the limit, it raises the conflict event with the appointment, the employee and the
' count.
Imports System.Text
Imports DevExpress.XtraScheduler
Imports Torritix.Communication.Appointments
Imports Torritix.Data

Partial Class ConflictsManager

#Region "Employees With Max Functions Exceeded"

    ''' <summary>
    ''' Stops at the first appointment whose ResourceIds holds pID; an empty collection gives False.
    ''' </summary>
    Private Function CheckIsResourceIDInWorkTime(pID As Integer, pWorkTimeAppointments As AppointmentBaseCollection) As Boolean
        For Each lApp As Appointment In pWorkTimeAppointments
            If lApp.ResourceIds.Contains(pID) Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Finds the conflicts created when the number of the functions conducted by an employee exceeds the number prescribed 
    ''' by the configuration of the roster.
    ''' </summary>
    Public Sub FindConflicts_EmployeesWithMaxFunctionsExceeded()
        Dim lStorage As New SchedulerStorage

        ' Mappings and the data source are set before EndUpdate, so the storage only reads rows
        ' once both are in place.
        lStorage.BeginUpdate()

        Dim lApts As AppointmentStorage = lStorage.Appointments
        Dim lResources As ResourceStorage = lStorage.Resources

        ' With sharing on, an appointment can carry several resource ids through the
        ' col_EmployeeID mapping.
        lApts.ResourceSharing = True

        lApts.Mappings.AllDay = "col_AllDay"
        lApts.Mappings.Description = "col_Description"
        lApts.Mappings.End = "col_EndDate"
        lApts.Mappings.Label = "col_Label"
        lApts.Mappings.Location = "col_Location"
        lApts.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
        lApts.Mappings.ReminderInfo = "col_ReminderInfo"
        lApts.Mappings.ResourceId = "col_EmployeeID"
        lApts.Mappings.Start = "col_StartDate"
        lApts.Mappings.Status = "col_Status"
        lApts.Mappings.Subject = "col_Subject"
        lApts.Mappings.Type = "col_Type"

        ' Clearing first leaves exactly these three custom fields.
        lApts.CustomFieldMappings.Clear()
        lApts.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
        lApts.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
        lApts.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))

        Dim lAppointments As IQueryable(Of tbl_RosterAppointment)
        Dim lMaxDate As Date
        Dim lCount As Integer
        Dim lWorkTimeAppointments As AppointmentBaseCollection

        Using lDC As New TorriTixDataContext

            lDC.ObjectTrackingEnabled = False

            ' Maps each employee ID to its concurrent-function limit; Add throws on a duplicate
            ' ID.
            Dim lConcurentData As New Hashtable

            For Each lEmp As tbl_RosterEmployee In lDC.tbl_RosterEmployees
                lConcurentData.Add(lEmp.col_ID, lEmp.col_ConcurrentFunctions)
            Next

            ' Keeps type 1 rows that start after today, recur past today, recur without an end, or
            ' have equal recurrence start and end. The query is deferred until the storage reads
            ' it.
            lAppointments = From a In lDC.tbl_RosterAppointments
                          Where a.col_AppointmentTypeID = 1 AndAlso
                          (a.col_StartDate > Now.Date Or
                          a.col_RecurrenceEnd > Now.Date Or
                          a.col_RecurrenceEnd Is Nothing Or
                          a.col_RecurrenceStart = a.col_RecurrenceEnd)
                          Select a

            ' With no type 1 rows starting after today, the horizon is six months ahead; otherwise
            ' it is the latest end date among those rows.
            If (From a In lDC.tbl_RosterAppointments
                Where a.col_AppointmentTypeID = 1 AndAlso
                    a.col_StartDate > Now.Date
                    Select a.col_EndDate).Count = 0 Then

                lMaxDate = Now.AddMonths(6)
            Else
                lMaxDate = (From a In lDC.tbl_RosterAppointments
                            Where a.col_AppointmentTypeID = 1 AndAlso
                                a.col_StartDate > Now.Date
                            Select a.col_EndDate).Max
            End If


            DirectCast(lApts, PersistentObjectStorage(Of Appointment)).DataSource = lAppointments

            lStorage.EndUpdate()

            lWorkTimeAppointments = lStorage.GetAppointments(Now.Date, lMaxDate, False)

            For Each lApp As Appointment In lWorkTimeAppointments
                ' A shift without an employee has no limit to exceed.
                If Object.Equals(lApp.ResourceId, ResourceEmpty.Id) Then Continue For
                ' Reset for each appointment, so the count covers only overlaps with this one.
                lCount = 0
                ' This range includes the appointment itself, so the count is at least 1. For
                ' example, a limit of 1 plus one overlapping shift gives 2, which exceeds the
                ' limit. The same clash is then raised again from the other shift.
                Dim lResourceTempApp As AppointmentBaseCollection = lStorage.GetAppointments(lApp.Start, lApp.End, False)

                For Each lAppTemp As Appointment In lResourceTempApp
                    If Object.Equals(lAppTemp.ResourceId, lApp.ResourceId) Then
                        lCount += 1
                    End If
                Next

                ' An employee ID missing from the table yields Nothing, which CInt turns into a
                ' limit of 0.
                If lCount > CInt(lConcurentData.Item(lApp.ResourceId)) Then
                    RaiseEvent Conflict_EmployeesWithMaxFunctionsExceeded(lApp, lDC.RosterEmployeeRepository.Instance.GetEmployeeByID(CInt(lApp.ResourceId)), lCount)
                End If
            Next
        End Using
    End Sub
#End Region

    ''' <summary>
    ''' Each element's ToString is followed by a comma, so {1, 2} gives "1,2," and an empty array
    ''' gives an empty string.
    ''' </summary>
    Private Function DumpArrayToString(pArray() As Object) As String
        Dim lStringBuilder As New StringBuilder

        For Each lObj As Object In pArray
            lStringBuilder.Append(lObj.ToString)
            lStringBuilder.Append(",")
        Next

        Return lStringBuilder.ToString
    End Function

End Class

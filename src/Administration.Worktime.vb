' Handles the worktime and roster scheduler storages of the Administration form: it supplies
' per-resource working hours to the scheduler, filters appointments and resources, validates
' entries, and writes inserts, changes and deletions through AppointmentService. Worktime storages
' come in two forms, one keyed by function and one by employee. GroupBy picks which storage a
' query or lookup reads, while m_AppointmentType picks the storage handed to the save calls. Save
' and delete handlers set m_SuspendRefresh for the duration of the database work, clear it in
' Finally, then announce the change through InterScheduleCommunication. Deleting several selected
' appointments asks only once: ConfirmDelete sets m_DeleteAppointmentConfirmed, and the deleting
' handlers clear it.
Imports DevExpress.XtraScheduler
Imports Torritix.Common.Bll
Imports Torritix.Utility
Imports Torritix.Data
Imports Torritix.Common.DevTypes
Imports DevExpress.XtraEditors
Partial Public Class Administration
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm

    'Filter variables

    Private Sub RosterQueryWorkTime(ByVal sender As Object, ByVal e As QueryWorkTimeEventArgs)

        ' Supplies the working-hour intervals the scheduler uses for e.Resource in e.Interval.
        ' Appointments whose first resource id is a Resource object are gathered as default
        ' worktimes. Appointments assigned to e.Resource that lie wholly inside the interval are
        ' added straight to e.WorkTimes and suppress the defaults.
        Dim lApts As AppointmentBaseCollection = New AppointmentBaseCollection()

        Dim lWorktimesAppointments As AppointmentBaseCollection = New AppointmentBaseCollection()

        ' Set once any resource-specific worktime is added; the defaults below are then skipped
        ' for this resource, so the two sets are never merged.
        Dim WorkTimeOveriden As Boolean = False


        ' Checked before BeginUpdate, so leaving here needs no matching EndUpdate.
        If StorageFunctionsWorkTime.Appointments Is Nothing Then
            Exit Sub
        End If


        ' Paired with EndUpdate in Finally, which also runs for the early Exit Sub statements
        ' inside the Try.
        SchedulerControl1.BeginUpdate()


        Try
            If Not m_QueryWorktime Then Exit Sub

            If m_GroupBy = Enumerators.GroupByEnum.Function Then
                ' The query is widened by one day on each side. The resource-specific branch below
                ' still keeps only appointments inside e.Interval, so the widening affects the
                ' default appointments, which are collected without an interval check.
                lApts = StorageFunctionsWorkTime.GetAppointments(e.Interval.Start.AddDays(-1), e.Interval.End.AddDays(1), False)

            Else

                lApts = StorageEmployeesWorktime.GetAppointments(e.Interval.Start.AddDays(-1), e.Interval.End.AddDays(1), False)
            End If


            If lApts Is Nothing Then Exit Sub

            For Each lApt As Appointment In lApts

                ' A first resource id that is itself a Resource object marks a default worktime
                ' appointment; it is collected for every resource queried.
                If TypeOf lApt.ResourceIds(0) Is Resource Then
                    lWorktimesAppointments.Add(lApt)

                ElseIf lApt.ResourceIds.Contains(e.Resource.Id) And lApt.Start >= e.Interval.Start And lApt.End <= e.Interval.End Then

                    ' Only the time of day is kept, so the interval applies to the day axis
                    ' regardless of the appointment's date.
                    Dim lWorkTime As TimeOfDayInterval = New TimeOfDayInterval()
                    lWorkTime.Start = New TimeSpan(lApt.Start.Hour, lApt.Start.Minute, lApt.Start.Second)


                    ' When End does not lie after Start, the end becomes one hour after the start
                    ' hour, using End's minutes and seconds. Example: start and end both 09:15:00
                    ' give 09:15 to 10:15. A start hour of 23 yields a TimeSpan of one day plus
                    ' the minutes, i.e. past midnight.
                    If lApt.End > lApt.Start Then
                        lWorkTime.End = New TimeSpan(lApt.End.Hour, lApt.End.Minute, lApt.End.Second)
                    Else
                        lWorkTime.End = New TimeSpan(lApt.Start.Hour + 1, lApt.End.Minute, lApt.End.Second)
                    End If

                    e.WorkTimes.Add(lWorkTime)

                    WorkTimeOveriden = True

                End If

            Next

            ' Defaults are added only when the matching show-off check box is ticked and no
            ' resource-specific worktime was found; otherwise nothing is added beyond the loop's
            ' intervals.
            If m_GroupBy = Enumerators.GroupByEnum.Function Then

                If Not lWorktimesAppointments Is Nothing Then

                    If CheckEditShowFunctionsOff.Checked AndAlso Not WorkTimeOveriden Then

                        For Each lWorkTimeApt As Appointment In lWorktimesAppointments
                            ' Same time-of-day conversion and zero-length rule as in the loop
                            ' above.
                            Dim lWorkTime As TimeOfDayInterval = New TimeOfDayInterval()
                            lWorkTime.Start = New TimeSpan(lWorkTimeApt.Start.Hour, lWorkTimeApt.Start.Minute, lWorkTimeApt.Start.Second)

                            If lWorkTimeApt.End > lWorkTimeApt.Start Then
                                lWorkTime.End = New TimeSpan(lWorkTimeApt.End.Hour, lWorkTimeApt.End.Minute, lWorkTimeApt.End.Second)
                            Else
                                lWorkTime.End = New TimeSpan(lWorkTimeApt.Start.Hour + 1, lWorkTimeApt.End.Minute, lWorkTimeApt.End.Second)

                            End If
                            e.WorkTimes.Add(lWorkTime)
                        Next

                    End If

                End If
            Else
                ' Employee grouping mirrors the function branch, keyed on
                ' CheckEditShowEmployeesOff instead.
                If Not lWorktimesAppointments Is Nothing Then

                    If CheckEditShowEmployeesOff.Checked AndAlso Not WorkTimeOveriden Then

                        For Each lWorkTimeApt As Appointment In lWorktimesAppointments
                            Dim lWorkTime As TimeOfDayInterval = New TimeOfDayInterval()
                            lWorkTime.Start = New TimeSpan(lWorkTimeApt.Start.Hour, lWorkTimeApt.Start.Minute, lWorkTimeApt.Start.Second)

                            If lWorkTimeApt.End > lWorkTimeApt.Start Then
                                lWorkTime.End = New TimeSpan(lWorkTimeApt.End.Hour, lWorkTimeApt.End.Minute, lWorkTimeApt.End.Second)
                            Else
                                lWorkTime.End = New TimeSpan(lWorkTimeApt.Start.Hour + 1, lWorkTimeApt.End.Minute, lWorkTimeApt.End.Second)

                            End If
                            e.WorkTimes.Add(lWorkTime)
                        Next

                    End If

                End If
            End If
        Finally
            SchedulerControl1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the worktime appointment conflicts, after showing a message that names the
    ''' resource and the conflicting assignment, and False when it can be accepted. The resource is
    ''' looked up in the worktime storage matching GroupBy. lConflictingApt is passed in as Nothing
    ''' and read afterwards for the message, so the overlap check must set it whenever it reports an
    ''' overlap.
    ''' </summary>
    Private Function ValidateWorktimeAppointment(ByVal pApt As Appointment, Optional ByVal IsNewAppointment As Boolean = False) As Boolean
        Dim lInterval As New TimeInterval(pApt.Start, pApt.End)

        Dim lResource As Resource

        Dim lConflictingApt As Appointment = Nothing


        If GroupBy = Enumerators.GroupByEnum.Function Then
            lResource = StorageFunctionsWorkTime.Resources.GetResourceById(pApt.ResourceId)

        Else

            lResource = StorageEmployeesWorktime.Resources.GetResourceById(pApt.ResourceId)

        End If

        Dim hasOverlappingAppointments As Boolean = ResourceHasOverlappingWorktimeAssignments(lResource, lInterval, lConflictingApt)

        If hasOverlappingAppointments Then
            XtraMessageBox.Show(lResource.Caption + " has multiple worktime definitions:" + vbCrLf + _
            "Assignment @: " + lConflictingApt.Start.ToString() + " until " + lConflictingApt.End.ToString(), _
            "Assignment Conflict", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True

        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Persists new worktime appointments. For EmployeeWorktime the function storage is passed, and
    ''' for FunctionWorktime the employee storage. Any other m_AppointmentType saves nothing but
    ''' still refreshes the cache and raises the change notification.
    ''' </summary>
    Private Sub WorkTimeSchedulerStorage_AppointmentsInserted(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageEmployeesWorktime.AppointmentsInserted, StorageFunctionsWorkTime.AppointmentsInserted
        ' Set for the duration of the save; the Finally resets it whether or not the save threw.
        m_SuspendRefresh = True
        Try
            If m_AppointmentType = AppointmentTypes.EmployeeWorktime Then

                AppointmentService.InsertAppointments(e.Objects, GroupBy, StorageFunctionsWorkTime, Nothing)
            ElseIf m_AppointmentType = AppointmentTypes.FunctionWorktime Then

                AppointmentService.InsertAppointments(e.Objects, GroupBy, StorageEmployeesWorktime, Nothing)
            End If


            ' The shared appointment cache is refreshed only after a successful insert; on failure
            ' OpenWorkTime reloads the worktime view instead.
            DataCache.UpdateAppointmentsCache()
        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & _
            "The changes could not be saved." & vbCrLf & _
            "Please redo your changes and try again." & vbCrLf & _
            "Details: " + ex.Message, _
            "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            OpenWorkTime()

        Finally
            ' The Finally steps run on success and failure alike, so other schedules are notified
            ' even when the save threw.
            m_SuspendRefresh = False
            InterScheduleCommunication.RaiseWorktimeHasChanged()
            m_CustomDrawVisibleInteval = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Copies recurrence bounds to the database row. A pattern with no end date gets a fixed end
    ''' date, and a non-recurring appointment has both columns set to Nothing.
    ''' </summary>
    Private Sub SetRecurrenceProperties(ByVal apt As Appointment, ByVal dbApt As tbl_RosterAppointment)

        If Not apt.RecurrenceInfo Is Nothing Then
            dbApt.col_RecurrenceStart = apt.RecurrenceInfo.Start

            If apt.RecurrenceInfo.Range = RecurrenceRange.NoEndDate Then
                dbApt.col_RecurrenceEnd = #12/31/2078#
            Else
                dbApt.col_RecurrenceEnd = apt.RecurrenceInfo.End
            End If
        Else
            dbApt.col_RecurrenceStart = Nothing
            dbApt.col_RecurrenceEnd = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Builds a subject of the form 'FunctionName - EmployeeFullName' from the first id in each
    ''' serialized id list, looked up in m_FunctionList and m_EmployeeList. If either string is null
    ''' or empty, holds no ids, or its first id has no match, the result is an empty string.
    ''' Example: function ids [4,7] and employee ids [12] give function 4's name joined to employee
    ''' 12's full name.
    ''' </summary>
    Private Function SetAppointmentSubject(ByVal pFunctionIdXml As String, ByVal pEmployeeIdXml As String) As String
        Dim lresourceIDs As List(Of Integer)
        Dim lEmployee As tbl_RosterEmployee = Nothing
        Dim lFunction As tbl_RosterFunction = Nothing

        If Not String.IsNullOrEmpty(pFunctionIdXml) Then
            lresourceIDs = DeserializeResourceIds(pFunctionIdXml)

            If lresourceIDs.Any() Then
                lFunction = m_FunctionList.Where(Function(p) p.col_ID = lresourceIDs.First()).SingleOrDefault
            End If
        End If

        If Not String.IsNullOrEmpty(pEmployeeIdXml) Then
            lresourceIDs = DeserializeResourceIds(pEmployeeIdXml)

            If lresourceIDs.Any() Then
                lEmployee = m_EmployeeList.Where(Function(p) p.col_ID = lresourceIDs.First()).SingleOrDefault
            End If
        End If

        If Not lFunction Is Nothing AndAlso Not lEmployee Is Nothing Then
            Return lFunction.col_Name + " - " + (lEmployee.FullName)
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Mirrors the insert handler for edited appointments, using UpdateRosterAppointments with the
    ''' same cross-wise storage choice; the error message here omits the exception details.
    ''' </summary>
    Private Sub WorkTimeSchedulerStorage_AppointmentsChanged(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageEmployeesWorktime.AppointmentsChanged, StorageFunctionsWorkTime.AppointmentsChanged
        m_SuspendRefresh = True
        Try
            If m_AppointmentType = AppointmentTypes.EmployeeWorktime Then

                AppointmentService.UpdateRosterAppointments(e.Objects, GroupBy, StorageFunctionsWorkTime)
            ElseIf m_AppointmentType = AppointmentTypes.FunctionWorktime Then

                AppointmentService.UpdateRosterAppointments(e.Objects, GroupBy, StorageEmployeesWorktime)
            End If


            DataCache.UpdateAppointmentsCache()

        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & _
            "The changes could not be saved." & vbCrLf & _
            "Please redo your changes and try again.", _
            "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            OpenWorkTime()

        Finally
            m_SuspendRefresh = False
            InterScheduleCommunication.RaiseWorktimeHasChanged()
            m_CustomDrawVisibleInteval = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Returns False only when the user answers No, and No is the default button. After a Yes,
    ''' m_DeleteAppointmentConfirmed makes later calls return True without asking until a deleting
    ''' handler clears the flag. With no selected appointments it returns True without a prompt.
    ''' </summary>
    Private Function ConfirmDelete() As Boolean
        If SchedulerControl1.SelectedAppointments.Count > 1 And Not m_DeleteAppointmentConfirmed Then
            If XtraMessageBox.Show(My.Resources.Appointment_Delete, My.Resources._Delete, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Return False
            m_DeleteAppointmentConfirmed = True

        ElseIf SchedulerControl1.SelectedAppointments.Count = 1 And Not m_DeleteAppointmentConfirmed Then
            If XtraMessageBox.Show(My.Resources.Appointment_Delete, My.Resources._Delete, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Return False
            m_DeleteAppointmentConfirmed = True

        End If
        Return True
    End Function

    ''' <summary>
    ''' Deletes the database row behind a worktime appointment after confirmation; recurring
    ''' appointments skip the confirmation prompt.
    ''' </summary>
    Private Sub WorkTimeSchedulerStorage_AppointmentDeleting(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageEmployeesWorktime.AppointmentDeleting, StorageFunctionsWorkTime.AppointmentDeleting
        m_SuspendRefresh = True
        Try
            Dim lApt As Appointment = CType(e.Object, Appointment)

            Dim dbApt As tbl_RosterAppointment = Nothing

            If Not lApt.IsRecurring Then
                If Not ConfirmDelete() Then
                    e.Cancel = True
                    ' Exit Try still runs the Finally, so the refresh flag is reset and the change
                    ' notification is raised even for a cancelled delete.
                    Exit Try
                End If
            End If
            If m_AppointmentType = AppointmentTypes.EmployeeWorktime Then

                ' The source row is read from the storage chosen by m_AppointmentType; if none is
                ' found, nothing is deleted and no error is shown.
                dbApt = CType(lApt.GetSourceObject(StorageFunctionsWorkTime), tbl_RosterAppointment)

            ElseIf m_AppointmentType = AppointmentTypes.FunctionWorktime Then

                dbApt = CType(lApt.GetSourceObject(StorageEmployeesWorktime), tbl_RosterAppointment)
            End If


            If Not dbApt Is Nothing Then

                AppointmentService.DeleteAppointment(dbApt)
            End If

        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & _
            "The changes could not be saved." & vbCrLf & _
            "Please redo your changes and try again.", _
            "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            OpenWorkTime()

        Finally
            m_SuspendRefresh = False
            ' The confirmation flag is kept while more than one appointment is selected, so later
            ' deletions in the same batch are not prompted again. It is cleared once exactly one
            ' is selected.
            If SchedulerControl1.SelectedAppointments.Count - 1 = 0 Then m_DeleteAppointmentConfirmed = False
            InterScheduleCommunication.RaiseWorktimeHasChanged()
        End Try
    End Sub

    ''' <summary>
    ''' Hides appointments in the employee worktime storage. Appointments starting outside the
    ''' visible interval are left as they are. Inside it, those whose only resource is ResourceEmpty
    ''' are hidden, unless the page's show flag is set: off-duty employees on the roster page,
    ''' default worktimes on the worktime page. Nothing is filtered while m_SuspendLayout is set or
    ''' when another ribbon page is selected.
    ''' </summary>
    Private Sub StorageEmployeesWorktime_FilterAppointment(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageEmployeesWorktime.FilterAppointment
        If m_SuspendLayout Then Exit Sub

        Dim lApt As Appointment = CType(e.Object, Appointment)

        If lApt.Start < SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.Start OrElse lApt.Start > SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.End Then
            Return
        Else

            If RibbonControl1.SelectedPage.Name = RibbonPageRoster.Name Then

                If m_ShowOffDutyEmployees Then Return

                ' Is compares object identity, so this matches only when ResourceId is the very
                ' object held in ResourceEmpty.Id.
                If lApt.ResourceIds.Count = 1 AndAlso lApt.ResourceId Is ResourceEmpty.Id Then
                    e.Cancel = True

                End If
            ElseIf RibbonControl1.SelectedPage.Name = RibbonPageWorkTime.Name Then
                If m_ShowDefaultWorktimes Then Return

                If lApt.ResourceIds.Count = 1 AndAlso lApt.ResourceId Is ResourceEmpty.Id Then
                    e.Cancel = True

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as the employee appointment filter, except that the roster page checks
    ''' m_ShowOffDutyFunctions.
    ''' </summary>
    Private Sub StorageFunctionsWorkTime_FilterAppointment(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageFunctionsWorkTime.FilterAppointment
        If m_SuspendLayout Then Exit Sub

        Dim lApt As Appointment = CType(e.Object, Appointment)

        If lApt.Start < SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.Start OrElse lApt.Start > SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.End Then
            Return
        Else

            If RibbonControl1.SelectedPage.Name = RibbonPageRoster.Name Then

                If m_ShowOffDutyFunctions Then Return

                If lApt.ResourceIds.Count = 1 AndAlso lApt.ResourceId Is ResourceEmpty.Id Then
                    e.Cancel = True

                End If
            ElseIf RibbonControl1.SelectedPage.Name = RibbonPageWorkTime.Name Then
                If m_ShowDefaultWorktimes Then Exit Sub

                If lApt.ResourceIds.Count = 1 AndAlso lApt.ResourceId Is ResourceEmpty.Id Then
                    e.Cancel = True


                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' A non-empty department selection takes precedence over the selected clinic; with neither
    ''' set, e.Cancel is left untouched.
    ''' </summary>
    Private Sub StorageEmployeesWorktime_FilterResource(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageEmployeesWorktime.FilterResource
        If m_SuspendLayout Then Exit Sub

        Dim lResource As Resource = CType(e.Object, Resource)

        If Not m_SelectedDepartmentsIds Is Nothing AndAlso Not m_SelectedDepartmentsIds.Count = 0 Then
            e.Cancel = EmployeeIsNotInDepartmentsList(lResource, StorageEmployeesWorktime)
        ElseIf Not Me.RosterResourceFilter1.SelectedClinic Is Nothing Then
            e.Cancel = EmployeeeIsNotInSelectedClinic(lResource, StorageEmployeesWorktime)
        End If
    End Sub

    ''' <summary>
    ''' Function counterpart of the employee resource filter with the same precedence; the
    ''' department check takes no storage argument.
    ''' </summary>
    Private Sub StorageFunctionsWorkTime_FilterResource(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageFunctionsWorkTime.FilterResource
        If m_SuspendLayout Then Exit Sub

        Dim lResource As Resource = CType(e.Object, Resource)

        If Not m_SelectedDepartmentsIds Is Nothing AndAlso Not m_SelectedDepartmentsIds.Count = 0 Then
            e.Cancel = FunctionIsNotInDepartmentsList(lResource)
        ElseIf Not Me.RosterResourceFilter1.SelectedClinic Is Nothing Then
            e.Cancel = FunctionIsNotInSelectedClinic(lResource, StorageFunctionsWorkTime)
        End If
    End Sub


    ''' <summary>
    ''' Returns True when the roster entry is rejected, and False when it passes or pApt is already
    ''' disposed. The appointment's resource supplies one side of the pair, and the first id in a
    ''' serialized custom field supplies the other. Grouped by function, the resource is the
    ''' function and EmployeeID names the employee; otherwise the reverse applies, with FunctionID.
    ''' </summary>
    Private Function ValidateRosterAppointment(ByVal pApt As Appointment, Optional ByVal IsNewAppointment As Boolean = False, Optional ByVal pValidationFeedback As ValidationFeedback = Administration.ValidationFeedback.Feedback) As Boolean
        ' Nothing converts to False for a Boolean, so an early exit reports the entry as valid.
        ValidateRosterAppointment = Nothing

        'Exit if appointment has already been disposed
        If CheckIsDisposed(pApt) Then Exit Function

        Dim lEmployee As tbl_RosterEmployee
        Dim lFunction As tbl_RosterFunction

        Dim lInterval As TimeInterval

        If GroupBy = Enumerators.GroupByEnum.Function Then

            Dim lEmployeeIDs As List(Of Integer) = DeserializeResourceIds(CStr(pApt.CustomFields("EmployeeID")))

            Dim lEmployeeId As Integer = 0

            ' An empty id list leaves 0, which is treated the same as an explicit id of 0: the
            ' user is warned and the entry is rejected.
            If lEmployeeIDs.Count > 0 Then lEmployeeId = lEmployeeIDs(0)

            If lEmployeeId = 0 Then
                XtraMessageBox.Show(My.Resources.Employee_Select, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ValidateRosterAppointment = True
                Return ValidateRosterAppointment
            End If

            lEmployee = m_Context.RosterEmployeeRepository.Instance.GetEmployeeByID(lEmployeeId)

            lInterval = New TimeInterval(pApt.Start, pApt.End)

            ' The resource's source object in StorageRoster is cast straight to the function row.
            lFunction = CType(CType(StorageRoster.Resources.GetResourceById(pApt.ResourceId), IPersistentObject).GetSourceObject(StorageRoster), tbl_RosterFunction)

        Else

            Dim lFuncIDs As List(Of Integer) = DeserializeResourceIds(CStr(pApt.CustomFields("FunctionID")))

            Dim lFunctionId As Integer = 0

            If lFuncIDs.Count > 0 Then lFunctionId = lFuncIDs(0)

            If lFunctionId = 0 Then
                XtraMessageBox.Show(My.Resources.Function_Select, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

                ValidateRosterAppointment = True
                Return ValidateRosterAppointment

            End If

            lFunction = m_Context.RosterFunctionRepository.Instance.GetFunctionByID(lFunctionId)

            lInterval = New TimeInterval(pApt.Start, pApt.End)

            lEmployee = CType(CType(StorageRoster.Resources.GetResourceById(pApt.ResourceId), IPersistentObject).GetSourceObject(StorageRoster), tbl_RosterEmployee)

        End If

        'Execute validation
        ValidateRosterAppointment = RosterEntryValidationFailed(lEmployee, lFunction, lInterval, pValidationFeedback, IsNewAppointment)

    End Function

    ''' <summary>
    ''' Only the first object is inspected. When it is a deleted occurrence whose ID custom field
    ''' parses as an integer, the record with that ID is deleted. No custom fields, a null ID
    ''' (converted to an empty string) or a non-numeric ID skip the delete.
    ''' </summary>
    Private Sub StorageRoster_AppointmentsDeleted(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageRoster.AppointmentsDeleted
        'AppointmentsDeleted is firing after that the Storage_AppointmentsDeleting
        If e.Objects.Count() > 0 AndAlso CType(e.Objects(0), Appointment).Type = AppointmentType.DeletedOccurrence Then
            Dim pApt As Appointment = CType(e.Objects(0), Appointment)
            Dim strVal As String = ""
            Dim result As Boolean

            If pApt.CustomFields.Count() > 0 Then
                strVal = Convert.ToString(pApt.CustomFields("ID"))
                Dim intvalue As Integer = 0
                result = Int32.TryParse(strVal, intvalue)
            Else
                result = False
            End If

            If result Then
                AppointmentService.DeleteAppointment(CType(pApt.CustomFields("ID"), Integer))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the database row behind a roster appointment. The confirmation check runs before the
    ''' Try, so a cancel must reset m_SuspendRefresh and the cursor itself, because the Finally
    ''' below is not reached.
    ''' </summary>
    Private Sub StorageRoster_AppointmentDeleting(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageRoster.AppointmentDeleting

        m_SuspendRefresh = True

        SetCursor(True)

        Dim lApt As Appointment = CType(e.Object, Appointment)

        Dim dbApt As tbl_RosterAppointment = CType(lApt.GetSourceObject(StorageRoster), tbl_RosterAppointment)

        'Delete must be confirmed only once also for multiple selection of appointments
        If Not lApt.IsRecurring Then
            If Not ConfirmDelete() Then
                e.Cancel = True
                m_SuspendRefresh = False
                SetCursor(False)
                Exit Sub
            End If
        End If
        Try
            ' Only an appointment with IsBase set and a source row is deleted from the database
            ' here; deleted occurrences are handled in StorageRoster_AppointmentsDeleted.
            If lApt.IsBase AndAlso Not dbApt Is Nothing Then


                AppointmentService.DeleteAppointment(dbApt)

                ' Storages are remapped only when a row was actually deleted.
                MapStorages()

            End If

        Catch ex As Exception
            ' A failed delete clears the confirmation flag so the next delete asks again.
            m_DeleteAppointmentConfirmed = False
            XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)

            RefreshControls()
        Finally
            m_SuspendRefresh = False
            If SchedulerControl1.SelectedAppointments.Count - 1 = 0 Then m_DeleteAppointmentConfirmed = False
            ' Notification and cursor reset run after every delete, also when it failed.
            InterScheduleCommunication.RaiseRosterScheduleHasChanged()
            SetCursor(False)

        End Try
    End Sub
End Class

' Decides which appointments the scheduler storages show, hides the text of type-2 appointments
' that the current user does not own, resolves the roster function or employee behind an
' appointment, and runs access, concurrency and worktime checks on appointment changes. The client
' filter fills in missing resource assignments from the roster appointments in m_RosterAptColl. It
' maps employees to functions, or functions to employees, when a roster appointment's time span
' covers the appointment. GetFunction, GetEmployee and GetResponsibleEmployee share the cached
' m_HitResource field, and DoAccessValidationForAppointment reads it and uses it as the default
' for m_DropResource. While an appointment is filtered, the AppointmentsChanged handler is
' detached and the validation-ignore flag is raised, so the resource edits made here do not run
' that handler.
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Bll
Imports Torritix.Data
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.Utils
Imports Torritix.Roster.Enumerators

Partial Public Class Appointments
    Inherits Journal.BaseForm
    Implements IPVForm



    ''' <summary>
    ''' Decides for each appointment whether the client storage hides it (e.Cancel = True hides it).
    ''' Private appointments under employee grouping are hidden or shown by user permission.
    ''' Unassigned appointments get resource IDs copied from covering roster appointments, so they
    ''' appear in the grouped rows. The Catch is empty, so any exception keeps e.Cancel at whatever
    ''' value it had when the exception occurred.
    ''' </summary>
    Private Sub StorageClientAppointments_FilterAppointment(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs) Handles StorageClientAppointments.FilterAppointment

        ' Each of these three flags skips filtering entirely and leaves e.Cancel at the value it
        ' arrived with.
        If m_SuspendFiltering Then
            Return
        End If

        If m_IsClosing Then
            Return
        End If

        If m_WindowStateChanging Then
            Return
        End If

        ' Raised here and lowered in Finally, so the flag stays paired with the handler detach
        ' even when a Return exits from inside the Try.
        m_IgnoreValidationOnAppointmentChanges = True

        ' Detaching AppointmentsChanged stops the ResourceIds additions below from running that
        ' handler. Finally reattaches it on every exit path, including the early Returns.
        RemoveHandler StorageClientAppointments.AppointmentsChanged, AddressOf StorageClientAppointments_AppointmentsChanged

        Try

            Dim tmpAppointment = DirectCast(e.Object, Appointment)


            ' The AppointmentTypeID custom field is converted to the enum. A missing or
            ' non-numeric value throws and is swallowed by the empty Catch, so the appointment
            ' keeps its incoming Cancel state.
            Dim tmpType As AppointmentTypes = CInt(tmpAppointment.CustomFields.Item("AppointmentTypeID"))

            ' Only private appointments under employee grouping take this path, and here
            ' visibility rests purely on the permission check, skipping the resource derivation
            ' below.
            If tmpType = AppointmentTypes.Private And Me.GroupBy = Enumerators.GroupByEnum.Employee Then

                ' An unassigned private appointment skips this block and falls through to the
                ' Select below, where the Employee case may still derive its employees.
                If Not tmpAppointment.ResourceId Is Nothing AndAlso Not TypeOf tmpAppointment.ResourceId Is DevExpress.XtraScheduler.EmptyResourceId Then

                    If AppointmentValidation.UserIsNotPermittedToViewPrivateAppointmentsForEmployee(tmpAppointment.ResourceId, Torritix.Security.User.UserId) Then
                        e.Cancel = True
                    Else
                        e.Cancel = False
                    End If

                    ' A Return inside Try still runs Finally, so the handler and the flag are
                    ' restored.
                    Return

                End If

            End If

            ' Function grouping derives functions from employees, and employee grouping derives
            ' employees from functions. Any other GroupBy value leaves e.Cancel untouched.
            Select Case Me.GroupBy

                Case Enumerators.GroupByEnum.Function

                    ' Under function grouping, an assigned private appointment is always hidden.
                    If Not tmpAppointment.ResourceId Is Nothing AndAlso Not tmpAppointment.ResourceId Is DevExpress.XtraScheduler.ResourceEmpty.Id Then

                        If tmpType = AppointmentTypes.Private Then
                            e.Cancel = True
                            Return
                        End If

                    End If

                    'Variable for collecting all employees, works when grouping by function
                    Dim tmpEmployeeIDs As New List(Of Integer)
                    Dim tmpFunctionIDs As New List(Of Integer)

                    ' The EmployeeID custom field is turned into a list of integers by
                    ' Utility.DeserializeResourceIds, which replaces the empty list created above.
                    tmpEmployeeIDs = Utility.DeserializeResourceIds(tmpAppointment.CustomFields.Item("EmployeeID"))

                    ' Only unassigned appointments get function IDs derived. Assigned non-private
                    ' ones keep their incoming Cancel state.
                    If tmpAppointment.ResourceId Is DevExpress.XtraScheduler.ResourceEmpty.Id Then

                        ' An unassigned private appointment starts hidden and becomes visible once
                        ' a covering roster appointment is found. Non-private ones start visible.
                        e.Cancel = (tmpType = AppointmentTypes.Private)

                        ' Every roster appointment is compared with every employee ID, so the work
                        ' grows with both counts for each filtered appointment.
                        For Each tmpApp As Appointment In m_RosterAptColl
                            For Each EmployeeID As Integer In tmpEmployeeIDs
                                ' A roster appointment matches when its ResourceId equals one of
                                ' the employee IDs and its span fully covers this appointment.
                                ' Example: a roster appointment from 08:00 to 16:00 for employee 7
                                ' covers an appointment from 09:00 to 10:00 for employee 7, so its
                                ' function IDs are added. An appointment from 15:00 to 17:00 is
                                ' not covered. Equals on the boxed ResourceId matches only an
                                ' Integer of the same value.
                                If tmpApp.ResourceId.Equals(EmployeeID) AndAlso tmpApp.Start <= tmpAppointment.Start AndAlso tmpApp.End >= tmpAppointment.End Then
                                    e.Cancel = False
                                    tmpAppointment.BeginUpdate()

                                    tmpFunctionIDs = Utility.DeserializeResourceIds(tmpApp.CustomFields.Item("FunctionID"))

                                    ' While m_SuspendValidation is True,
                                    ' DoAccessValidationForAppointment returns False at once, so
                                    ' any call made while these IDs are added runs no checks.
                                    m_SuspendValidation = True

                                    ' Each matching roster appointment adds its own function IDs,
                                    ' so an employee covered by two roster appointments
                                    ' contributes both sets. Exceptions and occurrences take the
                                    ' IDs on their RecurrencePattern, while plain appointments
                                    ' take them on ResourceIds.
                                    For Each functionID As Integer In tmpFunctionIDs
                                        If tmpAppointment.IsException Then
                                            tmpAppointment.RecurrencePattern.ResourceIds.Add(functionID)
                                        ElseIf tmpAppointment.IsOccurrence Then
                                            If Not tmpAppointment.RecurrencePattern Is Nothing AndAlso Not tmpAppointment.RecurrencePattern.ResourceIds Is Nothing Then
                                                tmpAppointment.RecurrencePattern.ResourceIds.Add(functionID)
                                            End If
                                        Else
                                            tmpAppointment.ResourceIds.Add(functionID)
                                        End If
                                    Next

                                    m_SuspendValidation = False

                                    ' Closes the BeginUpdate block opened for this match, after
                                    ' validation suspension has been lifted.
                                    tmpAppointment.CancelUpdate()

                                End If

                            Next

                        Next

                    End If

                Case Enumerators.GroupByEnum.Employee

                    ' Under employee grouping, only unassigned appointments are processed.
                    ' Assigned appointments that reach this point are non-private and keep their
                    ' incoming Cancel state.
                    If tmpAppointment.ResourceId Is DevExpress.XtraScheduler.ResourceEmpty.Id Then

                        Dim tmpFunctionIDs As New List(Of Integer)
                        Dim tmpEmployeeIDs As New List(Of Integer)

                        ' The appointment's FunctionID custom field lists the functions whose
                        ' roster appointments can supply employees.
                        tmpFunctionIDs = Utility.DeserializeResourceIds(tmpAppointment.CustomFields.Item("FunctionID"))

                        For Each tmpApp As Appointment In m_RosterAptColl
                            For Each functionID As Integer In tmpFunctionIDs
                                ' Uses the same coverage rule as the function case but matches on
                                ' function IDs, and the matching roster appointment's EmployeeID
                                ' field supplies the IDs to add. e.Cancel is not changed in this
                                ' case, so visibility stays as it arrived.
                                If tmpApp.ResourceId.Equals(functionID) AndAlso tmpApp.Start <= tmpAppointment.Start AndAlso tmpApp.End >= tmpAppointment.End Then
                                    tmpEmployeeIDs = Utility.DeserializeResourceIds(tmpApp.CustomFields.Item("EmployeeID"))

                                    tmpAppointment.BeginUpdate()

                                    ' Each covering roster appointment's employees go onto the
                                    ' pattern for exceptions and guarded occurrences, or onto
                                    ' ResourceIds for plain appointments.
                                    For Each EmployeeID As Integer In tmpEmployeeIDs
                                        If tmpAppointment.IsException Then
                                            tmpAppointment.RecurrencePattern.ResourceIds.Add(EmployeeID)
                                        ElseIf tmpAppointment.IsOccurrence Then
                                            If Not tmpAppointment.RecurrencePattern Is Nothing AndAlso Not tmpAppointment.RecurrencePattern.ResourceIds Is Nothing Then
                                                tmpAppointment.RecurrencePattern.ResourceIds.Add(EmployeeID)
                                            End If
                                        Else
                                            tmpAppointment.ResourceIds.Add(EmployeeID)
                                        End If
                                    Next

                                    tmpAppointment.CancelUpdate()

                                End If
                            Next
                        Next

                    End If

            End Select

        Catch ex As Exception

        Finally
            AddHandler StorageClientAppointments.AppointmentsChanged, AddressOf StorageClientAppointments_AppointmentsChanged

            ' Cleared in Finally, so validation of appointment changes resumes once this
            ' appointment has been filtered.
            m_IgnoreValidationOnAppointmentChanges = False
        End Try

    End Sub

    ''' <summary>
    ''' Outside Day view, a roster appointment is hidden when FunctionIsNotInDepartmentsList returns
    ''' True for it. In Day view the empty case leaves e.Cancel untouched, so no department
    ''' filtering applies there.
    ''' </summary>
    Private Sub StorageRosterAppointmentsByEmployee_FilterAppointment(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageRosterAppointmentsByEmployee.FilterAppointment

        Select Case Me.SchedulerControl1.ActiveViewType

            Case SchedulerViewType.Day

            Case Else
                Dim tmpAppointment = DirectCast(e.Object, Appointment)
                e.Cancel = FunctionIsNotInDepartmentsList(tmpAppointment)

        End Select

    End Sub

    ''' <summary>
    ''' Follows the same view rule as the employee roster filter, but passes only the appointment's
    ''' ResourceId rather than the whole appointment.
    ''' </summary>
    Private Sub StorageRosterAppointmentsByFunction_FilterAppointment(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageRosterAppointmentsByFunction.FilterAppointment

        Select Case Me.SchedulerControl1.ActiveViewType

            Case SchedulerViewType.Day

            Case Else
                Dim tmpAppointment = DirectCast(e.Object, Appointment)
                e.Cancel = FunctionIsNotInDepartmentsList(tmpAppointment.ResourceId)

        End Select

    End Sub

    ''' <summary>
    ''' The display text starts as the subject. For appointments with type ID 2 that the current
    ''' user does not own, the text is replaced by the PrivateAppointment resource string and the
    ''' description is emptied. While the window state is changing nothing is set, and the
    ''' scheduler's default text stays.
    ''' </summary>
    Private Sub SchedulerControl1_InitAppointmentDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentDisplayTextEventArgs) Handles SchedulerControl1.InitAppointmentDisplayText

        If m_WindowStateChanging Then
            Return
        End If

        e.Text = e.Appointment.Subject

        Select Case Me.GroupBy

            Case Enumerators.GroupByEnum.Function
                ' Under function grouping, ownership is judged from the deserialized EmployeeID
                ' custom field rather than from ResourceIds.
                If CType(e.Appointment.CustomFields.Item("AppointmentTypeID"), Integer) = 2 Then
                    If Not AppointmentService.AppointmentBelongsToCurrentUser(Utility.DeserializeResourceIds(e.Appointment.CustomFields.Item("EmployeeID"))) Then
                        e.Text = My.Resources.Resources.PrivateAppointment
                        e.Description = ""
                    End If
                End If

            Case Enumerators.GroupByEnum.Employee
                If CType(e.Appointment.CustomFields.Item("AppointmentTypeID"), Integer) = 2 Then
                    ' Under employee grouping, the appointment's ResourceIds are passed directly
                    ' as the owner list.
                    If Not AppointmentService.AppointmentBelongsToCurrentUser(e.Appointment.ResourceIds) Then
                        e.Text = My.Resources.Resources.PrivateAppointment
                        e.Description = ""
                    End If
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Returns the roster function behind the hit resource, or Nothing. m_HitResource is resolved
    ''' only when it is Nothing or an empty placeholder. Once it is cached, pAppointment is ignored,
    ''' and later calls return the same function until the field changes. Any exception returns
    ''' Nothing.
    ''' </summary>
    Private Function GetFunction(pAppointment As Appointment) As tbl_RosterFunction

        Try
            If m_HitResource Is Nothing Then
                ' Resolution order: a source object that is itself a Resource is cached as it is;
                ' a tbl_RosterFunction source caches the storage Resource that wraps it; otherwise
                ' the view's selected resource is used. Each test repeats the GetResourceById
                ' lookup.
                If TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is Resource Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments)
                ElseIf TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is tbl_RosterFunction Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId)
                ElseIf TypeOf SchedulerControl1.ActiveView.SelectedResource Is Resource Then
                    m_HitResource = SchedulerControl1.ActiveView.SelectedResource
                End If
            ElseIf TypeOf m_HitResource Is DevExpress.XtraScheduler.ResourceEmpty Then
                m_HitResource = SchedulerControl1.ActiveView.SelectedResource
            End If

            If Not m_HitResource Is Nothing Then
                ' Only a tbl_RosterFunction source gives a result. An employee source, or any
                ' other source, returns Nothing.
                If TypeOf m_HitResource.GetSourceObject(StorageClientAppointments) Is tbl_RosterFunction Then

                    Dim tmpFunction = CType(m_HitResource.GetSourceObject(StorageClientAppointments), tbl_RosterFunction)
                    Return tmpFunction
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Mirrors GetFunction for tbl_RosterEmployee and shares the same m_HitResource cache. After
    ''' GetFunction has cached a function resource, this method returns Nothing until the cache
    ''' changes. Here an empty placeholder is detected by the type of its Id rather than the type of
    ''' the resource.
    ''' </summary>
    Private Function GetEmployee(pAppointment As Appointment) As tbl_RosterEmployee
        Try

            If m_HitResource Is Nothing Then
                If TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is Resource Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments)
                ElseIf TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is tbl_RosterEmployee Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId)
                ElseIf TypeOf SchedulerControl1.ActiveView.SelectedResource Is Resource Then
                    m_HitResource = SchedulerControl1.ActiveView.SelectedResource
                End If
            ElseIf TypeOf m_HitResource.Id Is DevExpress.XtraScheduler.EmptyResourceId Then
                m_HitResource = SchedulerControl1.ActiveView.SelectedResource
            End If

            If Not m_HitResource Is Nothing Then
                If TypeOf m_HitResource.GetSourceObject(StorageClientAppointments) Is tbl_RosterEmployee Then

                    Dim tmpEmployee = CType(m_HitResource.GetSourceObject(StorageClientAppointments), tbl_RosterEmployee)
                    Return tmpEmployee
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Picks the employee responsible for pAppointment from the hit resource. An employee resource
    ''' is returned directly when IsEmployeeResponsible accepts it; otherwise the user chooses from
    ''' m_EmployeeList. A function resource leads to the employees holding that function during the
    ''' appointment's span. Other sources and any exception return Nothing.
    ''' </summary>
    Private Function GetResponsibleEmployee(pAppointment As Appointment) As tbl_RosterEmployee
        Try
            If m_HitResource Is Nothing Then
                If TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is Resource Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments)
                ElseIf TypeOf StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId).GetSourceObject(StorageClientAppointments) Is tbl_RosterEmployee Then
                    m_HitResource = StorageClientAppointments.Resources.GetResourceById(pAppointment.ResourceId)
                ElseIf TypeOf SchedulerControl1.ActiveView.SelectedResource Is Resource Then
                    m_HitResource = SchedulerControl1.ActiveView.SelectedResource
                End If
            ElseIf TypeOf m_HitResource Is DevExpress.XtraScheduler.ResourceEmpty Then
                m_HitResource = SchedulerControl1.ActiveView.SelectedResource
            End If

            If Not m_HitResource Is Nothing Then

                If TypeOf m_HitResource.GetSourceObject(StorageClientAppointments) Is tbl_RosterEmployee Then

                    Dim tmpEmployee = CType(m_HitResource.GetSourceObject(StorageClientAppointments), tbl_RosterEmployee)

                    ' If the hit employee is not responsible, the dialog lists all of
                    ' m_EmployeeList. Whatever SelectedEmployee holds after the dialog closes is
                    ' returned.
                    If IsEmployeeResponsible(tmpEmployee) Then

                        Return tmpEmployee

                    Else

                        Dim tmpResponsibleEmployee As tbl_RosterEmployee = Nothing

                        Using tmpDialog = New SelectEmployeeDialog(m_EmployeeList)

                            tmpDialog.ShowDialog()

                            tmpResponsibleEmployee = tmpDialog.SelectedEmployee

                        End Using


                        Return tmpResponsibleEmployee

                    End If

                ElseIf TypeOf m_HitResource.GetSourceObject(StorageClientAppointments) Is tbl_RosterFunction Then

                    Dim tmpEmployeesWithFunction As List(Of tbl_RosterEmployee)
                    'Added method that filters the domain model array with the selected function
                    Dim tmpFunction = CType(m_HitResource.GetSourceObject(StorageClientAppointments), tbl_RosterFunction)

                    ' Employees are looked up through the roster-by-function storage for the span
                    ' from pAppointment.Start to pAppointment.End.
                    tmpEmployeesWithFunction = AppointmentService.GetEmployeesWithFunctionInInterval(StorageRosterAppointmentsByFunction,
                                                                                                     m_EmployeeList,
                                                                                                     tmpFunction,
                                                                                                     pAppointment.Start, pAppointment.End)


                    Dim tmpResponsibleEmployee As tbl_RosterEmployee = Nothing

                    ' Example: with three employees rostered on the function, the user picks one.
                    ' With exactly one, that employee is returned without a dialog. With none, the
                    ' dialog offers AppointmentService.GetResponsibleEmployees instead.
                    If tmpEmployeesWithFunction.Count > 1 Then

                        Using tmpDialog = New SelectEmployeeDialog(tmpEmployeesWithFunction)

                            tmpDialog.ShowDialog()

                            tmpResponsibleEmployee = tmpDialog.SelectedEmployee

                        End Using

                        Return tmpResponsibleEmployee


                    ElseIf tmpEmployeesWithFunction.Count = 1 Then

                        Return tmpEmployeesWithFunction.First

                    Else
                        Using tmpDialog = New SelectEmployeeDialog(AppointmentService.GetResponsibleEmployees)

                            tmpDialog.ShowDialog()

                            tmpResponsibleEmployee = tmpDialog.SelectedEmployee

                        End Using

                        Return tmpResponsibleEmployee
                    End If


                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing

        End Try
 
    End Function

    ''' <summary>
    ''' Runs the access, concurrency and worktime checks for pApt. Grouping selects the function or
    ''' employee variants of each helper. It returns True as soon as an access or concurrency helper
    ''' returns True, or when the employee worktime helper returns True; otherwise it ends with the
    ''' Boolean default False. The given resource comes from GetFunction or GetEmployee through
    ''' m_HitResource. The target is m_DropResource, which this method fills from m_HitResource when
    ''' it is Nothing and never clears.
    ''' </summary>
    Private Function DoAccessValidationForAppointment(ByVal pApt As Appointment,
                                                      ByVal pCRUDOperation As AppointmentValidation.CRUDSOperation,
                                                      Optional ByVal pGiveFeedback As AppointmentValidation.ValidationFeedback = AppointmentValidation.ValidationFeedback.Feedback) As Boolean

        ' Exit Function returns the Boolean default False, so no check runs while validation is
        ' suspended.
        If m_SuspendValidation Then
            Exit Function
        End If

        If GroupBy = Enumerators.GroupByEnum.Function Then

            Dim tmpGivenFunction As tbl_RosterFunction = GetFunction(pApt)
            Dim tmpNewFunction As tbl_RosterFunction = Nothing
            ' The same interval, from pApt.Start to pApt.End, is passed to every check below.
            Dim tmpInterval As New TimeInterval(pApt.Start, pApt.End)

            ' If no function was resolved and the hit resource is empty, the method returns False
            ' before any helper runs.
            If tmpGivenFunction Is Nothing And TypeOf m_HitResource.Id Is DevExpress.XtraScheduler.EmptyResourceId Then
                'Ignore
                Return False

            End If

            'Access validation
            If AppointmentValidation.FunctionAppointmentAccessValidationFailed(tmpGivenFunction,
                                                                               tmpInterval,
                                                                               StorageClientAppointments,
                                                                               StorageFunctionWorktime,
                                                                               StorageRosterAppointmentsByFunction,
                                                                               GroupBy,
                                                                               CheckEditPermitOffRosterAppointments.Checked, UserID, pCRUDOperation, pGiveFeedback) Then
                Return True
            End If


            'Concurrency violation validation
            If pCRUDOperation = AppointmentValidation.CRUDSOperation.Insert Then
                If AppointmentValidation.FunctionAppointmentHasConcurrencyViolation(tmpGivenFunction,
                                                                                    tmpInterval,
                                                                                    StorageClientAppointments,
                                                                                    StorageFunctionWorktime,
                                                                                    StorageRosterAppointmentsByFunction,
                                                                                    GroupBy,
                                                                                    CheckEditPermitOffRosterAppointments.Checked,
                                                                                     UserID, True, pGiveFeedback) Then
                    Return True
                End If
            ElseIf pCRUDOperation = AppointmentValidation.CRUDSOperation.Update Then

                ' When no drop target is set, the hit resource stands in for it, so an update
                ' without a drag checks the same resource as the given one.
                If m_DropResource Is Nothing Then
                    m_DropResource = m_HitResource
                End If

                tmpNewFunction = m_DropResource.GetSourceObject(StorageClientAppointments)

                If AppointmentValidation.FunctionAppointmentHasConcurrencyViolation(tmpNewFunction,
                                                                                    tmpInterval,
                                                                                    StorageClientAppointments,
                                                                                    StorageFunctionWorktime,
                                                                                    StorageRosterAppointmentsByFunction,
                                                                                    GroupBy,
                                                                                    CheckEditPermitOffRosterAppointments.Checked,
                                                                                     UserID, False, pGiveFeedback) Then
                    Return True
                End If

            End If

            'Access validation
            If m_AppDragedBetweenResources Then

                If m_DropResource Is Nothing Then
                    m_DropResource = m_HitResource
                End If

                tmpNewFunction = m_DropResource.GetSourceObject(StorageClientAppointments)

                If Not tmpGivenFunction Is tmpNewFunction Then
                    If AppointmentValidation.FunctionAppointmentAccessValidationFailed(tmpNewFunction,
                                                                                       tmpInterval,
                                                                                       StorageClientAppointments,
                                                                                       StorageFunctionWorktime,
                                                                                       StorageRosterAppointmentsByFunction,
                                                                                       GroupBy,
                                                                                       CheckEditPermitOffRosterAppointments.Checked, UserID, pCRUDOperation, pGiveFeedback) Then
                        Return True
                    End If
                End If
            End If

            'Worktime validation
            If tmpNewFunction Is Nothing Then
                m_DropResource = m_HitResource
            End If

            tmpNewFunction = m_DropResource.GetSourceObject(StorageClientAppointments)

            If Not AppointmentValidation.FunctionAppointmentWorktimeValidation(tmpNewFunction,
                                                                           tmpInterval,
                                                                           StorageClientAppointments,
                                                                           StorageFunctionWorktime,
                                                                           StorageRosterAppointmentsByFunction,
                                                                           GroupBy,
                                                                           CheckEditPermitOffRosterAppointments.Checked, UserID, pCRUDOperation, pGiveFeedback) Then
                Return False
            Else

            End If

        Else



            ' The employee branch keeps the same order of checks and also passes the type-2 flag
            ' and m_WorktimeAptColl to the employee helpers.
            Dim tmpGivenEmployee As tbl_RosterEmployee = GetEmployee(pApt)
            Dim tmpNewEmployee As tbl_RosterEmployee = Nothing

            ' tmpPrivat is True when the AppointmentTypeID custom field equals 2, and it is passed
            ' to every employee helper below.
            Dim tmpPrivat As Boolean = (CType(pApt.CustomFields.Item("AppointmentTypeID"), Integer) = 2)

            Dim tmpInterval As New TimeInterval(pApt.Start, pApt.End)

            ' Same early exit as in the function branch: if no employee was resolved and the hit
            ' resource is empty, the method returns False.
            If tmpGivenEmployee Is Nothing And TypeOf m_HitResource.Id Is DevExpress.XtraScheduler.EmptyResourceId Then
                'Ignore
                Return False
            End If

            ' The employee access helper also receives the appointment itself and takes the permit
            ' checkbox value as its last argument.
            If AppointmentValidation.EmployeeAppointmentAccessValidationFailed(pApt,
                                                                               tmpGivenEmployee,
                                                                               tmpInterval,
                                                                               tmpPrivat,
                                                                               StorageClientAppointments,
                                                                               StorageEmployeeWorktime,
                                                                               m_WorktimeAptColl,
                                                                               GroupBy,
                                                                               pCRUDOperation,
                                                                               UserID, pGiveFeedback, CheckEditPermitOffRosterAppointments.Checked) Then

                Return True
            End If


            ' As in the function branch, inserts pass the given employee and True, and updates
            ' pass the target employee from m_DropResource and False.
            If pCRUDOperation = AppointmentValidation.CRUDSOperation.Insert Then

                If AppointmentValidation.EmployeeAppointmentHasConcurrencyViolation(pApt,
                                                                                    tmpGivenEmployee,
                                                                                    tmpInterval,
                                                                                    tmpPrivat,
                                                                                    StorageClientAppointments,
                                                                                    StorageEmployeeWorktime,
                                                                                    m_WorktimeAptColl,
                                                                                    GroupBy,
                                                                                    True,
                                                                                    UserID, pGiveFeedback) Then
                    Return True
                End If

            ElseIf pCRUDOperation = AppointmentValidation.CRUDSOperation.Update Then

                If m_DropResource Is Nothing Then
                    m_DropResource = m_HitResource
                End If

                tmpNewEmployee = m_DropResource.GetSourceObject(StorageClientAppointments)

                If AppointmentValidation.EmployeeAppointmentHasConcurrencyViolation(pApt,
                                                                                    tmpNewEmployee,
                                                                                    tmpInterval,
                                                                                    tmpPrivat,
                                                                                    StorageClientAppointments,
                                                                                    StorageEmployeeWorktime,
                                                                                    m_WorktimeAptColl,
                                                                                    GroupBy,
                                                                                    False,
                                                                                    UserID, pGiveFeedback) Then
                    Return True
                End If

            End If

            ' On a drag, access is checked again on the target employee when it is a different
            ' object reference from the given one.
            If m_AppDragedBetweenResources Then

                If m_DropResource Is Nothing Then
                    m_DropResource = m_HitResource
                End If

                tmpNewEmployee = m_DropResource.GetSourceObject(StorageClientAppointments)

                If Not tmpGivenEmployee Is tmpNewEmployee Then
                    If AppointmentValidation.EmployeeAppointmentAccessValidationFailed(pApt,
                                                                                       tmpNewEmployee,
                                                                                       tmpInterval,
                                                                                       tmpPrivat,
                                                                                       StorageClientAppointments,
                                                                                       StorageEmployeeWorktime,
                                                                                       m_WorktimeAptColl,
                                                                                       GroupBy,
                                                                                       pCRUDOperation,
                                                                                       UserID, pGiveFeedback, CheckEditPermitOffRosterAppointments.Checked) Then
                        Return True
                    End If
                End If

            End If

            ' With no target employee set, m_DropResource falls back to m_HitResource before the
            ' worktime check.
            If tmpNewEmployee Is Nothing Then
                m_DropResource = m_HitResource
            End If

            tmpNewEmployee = m_DropResource.GetSourceObject(StorageClientAppointments)

            ' This worktime check reads StorageRosterAppointmentsByEmployee. A True result is
            ' returned as True, and a False result falls through to the default False.
            If AppointmentValidation.EmployeeAppointmentWorktimeValidation(tmpNewEmployee,
                                                                           tmpInterval,
                                                                           tmpPrivat,
                                                                           StorageClientAppointments,
                                                                           StorageEmployeeWorktime,
                                                                           StorageRosterAppointmentsByEmployee,
                                                                           GroupBy,
                                                                           CheckEditPermitOffRosterAppointments.Checked, pCRUDOperation, UserID, pGiveFeedback) Then


                Return True
            Else

            End If

        End If

    End Function


End Class

' Handles the roster side of the Administration form's scheduler. It validates roster entries
' against working time, private commitments and concurrency limits, and turns an employee or
' function dropped onto a scheduler cell into a roster appointment in StorageRoster. It reacts to
' clinic, department and grouping changes from RosterResourceFilter1, and it draws time cells.
' Each handler branches on the name of the selected ribbon page: the roster page remaps storages,
' and the work-time page swaps the scheduler between StorageEmployeesWorktime and
' StorageFunctionsWorkTime. Shared fields such as m_GroupBy, m_SelectedDepartmentsIds,
' m_UnSelectedResources and the drag fields carry state between these handlers. After most changes
' the resource list box is detached from SchedulerControl1 and then attached again.
Imports DevExpress.Utils
Imports DevExpress.Utils.TaskbarAssistant
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.iCalendar.Components
Imports Torritix.AppConfig
Imports Torritix.Common.Bll
Imports Torritix.Common.DevTypes
Imports Torritix.Communication.Reminders
Imports Torritix.Data.Dal
Imports Torritix.Economics
Imports Torritix.Journal
Imports Torritix.Reports
Imports Torritix.Utility

Partial Public Class Administration
    Inherits BaseForm

#Region "SchedulerControl1 CustomDrawTimeCell"

    ''' <summary>
    ''' Caches the visible intervals and the appointment collections that cover them in fields. The
    ''' two work-time collections are only reloaded when resource planning is on; otherwise those
    ''' fields keep whatever they held before, while the private collection is always reloaded.
    ''' </summary>
    Private Sub RefreshCustomDrawCollections()
        m_CustomDrawVisibleInteval = SchedulerControl1.ActiveView.GetVisibleIntervals()

        If AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then m_CustomDrawEmployeeWorktimeAppCollection = StorageEmployeesWorktime.GetAppointments(m_CustomDrawVisibleInteval, False)
        If AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then m_CustomDrawFunctionWorktimeAppCollection = StorageFunctionsWorkTime.GetAppointments(m_CustomDrawVisibleInteval, False)
        m_CustomDrawPrivateAppCollection = StoragePrivateApointments.GetAppointments(m_CustomDrawVisibleInteval, False)
    End Sub

    ''' <summary>
    ''' Returns True when the entry must be rejected. The checks run in a fixed order and the first
    ''' failure returns at once, so at most one message box appears. With Feedback the failing check
    ''' shows its message; with any other value the rejection is silent. pIsCreatingNewAppointment
    ''' is only passed on to the two concurrency checks.
    ''' </summary>
    Private Function RosterEntryValidationFailed(ByVal pEmployee As Data.tbl_RosterEmployee, ByVal pFunction As Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pValidationFeedback As ValidationFeedback, ByVal pIsCreatingNewAppointment As Boolean) As Boolean

        'With resource planning, the working time of employees and functions controls the roster bookings
        If AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then
            If EmployeeIsNotWorking(pEmployee, pInterval) Then
                If pValidationFeedback = ValidationFeedback.Feedback Then
                    XtraMessageBox.Show("Placing a roster entry during non-working hours for the employee is not permitted. " & Environment.NewLine & "Please drop the appointment in a green zone," & Environment.NewLine & "or check the working hours for the employee.", "Cannot create roster entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return True
            End If
            ' The function's working time is checked only after the employee's, and only when
            ' resource planning is on.
            If FunctionIsNotWorking(pFunction, pInterval) Then
                If pValidationFeedback = ValidationFeedback.Feedback Then
                    XtraMessageBox.Show("Placing a roster entry during non-working hours for the function is not permitted. " & Environment.NewLine & "Please drop the appointment inside the working time area for the function," & Environment.NewLine & "or check the working hours for the function.", "Cannot create roster entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return True
            End If
        End If
        'checks employee appointment conflict (cross-department conflict) regardless of the resource planning
        If EmployeeHasPrivateCommitments(pEmployee, pInterval) Then
            If pValidationFeedback = ValidationFeedback.Feedback Then
                XtraMessageBox.Show("The employee has private commitments during the selected time interval. " & Environment.NewLine & "A roster entry cannot be added in periods marked as private by the employee." & Environment.NewLine & "Notify the employee, or select a different period.", "Cannot create roster entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        End If
        ' The collection is handed to the check and then listed in the message, so whatever the
        ' check puts into it is what the user sees.
        Dim lConcurrentAppointments As New AppointmentBaseCollection
        If EmployeeHasConcurrencyViolation(pEmployee, pInterval, pIsCreatingNewAppointment, lConcurrentAppointments) Then
            If pValidationFeedback = ValidationFeedback.Feedback Then
                XtraMessageBox.Show("The number of function assignments exceeds the permitted limit for the employee: " & Environment.NewLine & BuildConflictAppointmentString(lConcurrentAppointments) & Environment.NewLine & "Change the employee's profile parameter for max. concurrent function assignments," & Environment.NewLine & "or find a different employee or interval for the assignment.", "Cannot create roster entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        End If
        ' The function limit is tested last, so an employee violation hides any function violation
        ' in the same interval.
        Dim lLimitAppointments = New AppointmentBaseCollection
        If FunctionHasConcurrencyViolation(pFunction, pInterval, pIsCreatingNewAppointment, lLimitAppointments) Then
            If pValidationFeedback = ValidationFeedback.Feedback Then
                XtraMessageBox.Show("The number of employees assigned to the function exceeds the permitted limit for the function. " & Environment.NewLine & BuildConflictAppointmentString(lLimitAppointments) & Environment.NewLine & "If this is not correct, you must" & Environment.NewLine & "change the function's parameter for max. employee assignments.", "Cannot create roster entry", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        End If

        ' Reaching this line means every enabled check passed.
        Return False
    End Function

    ''' <summary>
    ''' Builds one block per conflicting appointment from the resource caption and the time of day
    ''' of its start and end. For example, a single appointment from 08:00 to 12:00 for resource
    ''' "Reception" gives "Assignment @ " on its own line, then "08:00:00 until 12:00:00 for
    ''' Reception". An empty collection gives an empty string.
    ''' </summary>
    Private Function BuildConflictAppointmentString(ByVal pConflictAppointments As AppointmentBaseCollection) As String
        Dim lConflictStringBuilder As New Text.StringBuilder
        For Each lAppointment In pConflictAppointments
            With lConflictStringBuilder
                ' Each block after the first starts with AppendLine(""), which only ends the
                ' previous block's last line. The blocks are therefore separated by a single line
                ' break, not by a blank line.
                If .Length > 0 Then
                    .AppendLine("")
                End If
                .AppendLine("Assignment @ ")
                .Append(lAppointment.Start.TimeOfDay.ToString)
                .Append(" until ")
                .Append(lAppointment.End.TimeOfDay.ToString)
                ' When grouped by function the resource caption names a function, so "in" reads
                ' naturally; otherwise the resource is an employee and "for" is used.
                If GroupBy = Enumerators.GroupByEnum.Function Then
                    .Append(" in ")
                Else
                    .Append(" for ")
                End If
                .Append(StorageRoster.Resources.GetResourceById(lAppointment.ResourceId).Caption)
            End With
        Next
        Return lConflictStringBuilder.ToString()
    End Function

    ''' <summary>
    ''' Creates a roster entry when an employee is dropped on a cell. The cell's resource is read as
    ''' a tbl_RosterFunction, so this applies to the function-grouped view. It returns Nothing for a
    ''' drop outside a cell, for a failed validation and for any exception. The Finally block always
    ''' clears m_DraggedEmployee, so every drop ends the drag, whatever the outcome.
    ''' </summary>
    Private Function DoDropEmployee(ByVal pPoint As Point, ByVal pEmployee As Data.tbl_RosterEmployee) As Appointment
        Dim hitInfo As SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(pPoint, True)
        Try
            If hitInfo.HitTest = SchedulerHitTest.Cell Then

                Dim selection As SelectableIntervalViewInfo = hitInfo.ViewInfo
                Dim lResource As Data.tbl_RosterFunction = selection.Resource.GetSourceObject(StorageRoster)


                ' Validates with user feedback and as a new appointment before anything is
                ' created, so a rejected drop leaves StorageRoster unchanged.
                If RosterEntryValidationFailed(pEmployee, lResource, selection.Interval, ValidationFeedback.Feedback, True) Then
                    Return Nothing
                End If

                ' The new appointment takes the exact start and duration of the cell under the
                ' cursor and belongs to the cell's resource.
                Dim lAppointment As Appointment = StorageRoster.CreateAppointment(AppointmentType.Normal)
                lAppointment.Start = selection.Interval.Start
                lAppointment.Duration = selection.Interval.Duration
                lAppointment.ResourceId = hitInfo.ViewInfo.Resource.Id

                ' The employee is stored as a serialized id collection in the EmployeeID field,
                ' the same format read back by DeserializeResourceIds elsewhere. Here it always
                ' holds a single id.
                Dim lEmployeesIDs As New AppointmentResourceIdCollection
                lEmployeesIDs.Add(pEmployee.col_ID)
                lAppointment.CustomFields("EmployeeID") = SerializeScheduleResourceIds(lEmployeesIDs)
                ' The subject joins the function caption with the employee's full name. For
                ' example, caption "Reception" with first name "A" and last name "B" gives
                ' "Reception - A B".
                lAppointment.Subject = hitInfo.ViewInfo.Resource.Caption & " - " & pEmployee.col_FirstName & " " & pEmployee.col_LastName
                lAppointment.CustomFields("AppointmentTypeID") = AppointmentTypes.RosterEntry
                ' The appointment is added to StorageRoster here, before it is returned to the
                ' caller.
                StorageRoster.Appointments.Add(lAppointment)

                Return lAppointment
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            m_DraggedEmployee = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirror of DoDropEmployee for the employee-grouped view. The cell's resource is read as a
    ''' tbl_RosterEmployee, and the dropped function goes into the FunctionID field. The subject is
    ''' "function name - employee caption". The Finally block always clears m_DraggedFunction.
    ''' </summary>
    Private Function DoDropFunction(ByVal pPoint As Point, ByVal pFunction As Data.tbl_RosterFunction) As Appointment
        Dim hitInfo As SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(pPoint, True)
        Try

            If hitInfo.HitTest = SchedulerHitTest.Cell Then

                Dim lSelection As SelectableIntervalViewInfo = hitInfo.ViewInfo
                Dim lResource As Data.tbl_RosterEmployee = lSelection.Resource.GetSourceObject(StorageRoster)
                ' The employee and function arguments are swapped compared with DoDropEmployee,
                ' because here the cell supplies the employee.
                If RosterEntryValidationFailed(lResource, pFunction, lSelection.Interval, ValidationFeedback.Feedback, True) Then
                    Return Nothing
                End If
                Dim lAppointment As Appointment = StorageRoster.CreateAppointment(AppointmentType.Normal)
                lAppointment.Start = lSelection.Interval.Start
                lAppointment.Duration = lSelection.Interval.Duration
                lAppointment.ResourceId = hitInfo.ViewInfo.Resource.Id
                Dim lFunctionsIDs As New AppointmentResourceIdCollection
                lFunctionsIDs.Add(pFunction.col_ID)
                lAppointment.CustomFields("FunctionID") = SerializeScheduleResourceIds(lFunctionsIDs)
                lAppointment.Subject = pFunction.col_Name & " - " & hitInfo.ViewInfo.Resource.Caption
                lAppointment.CustomFields("AppointmentTypeID") = AppointmentTypes.RosterEntry
                StorageRoster.Appointments.Add(lAppointment)

                Return lAppointment
            Else
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        Finally
            m_DraggedFunction = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the employee id exists in m_EmployeeList and m_EmployeeFunctionList
    ''' has a row pairing it with the function. If the employee is not in the list, the result is
    ''' False even when such a row exists. LoadLookUpTables must have run first, since both lists
    ''' are created there.
    ''' </summary>
    Private Function IsBelongToFunction(ByVal pEmployeeID As Integer, ByVal pFunctionID As Integer) As Boolean
        For Each lEmployee In m_EmployeeList
            If lEmployee.col_ID = pEmployeeID Then
                For Each lEmployeeFunction In m_EmployeeFunctionList
                    If lEmployeeFunction.col_EmployeeID = pEmployeeID AndAlso lEmployeeFunction.col_FunctionID = pFunctionID Then
                        Return True
                    End If
                Next
                ' Stops after the first matching employee, because the function rows are matched
                ' by id and not by list entry.
                Exit For
            End If
        Next
        Return False
    End Function

#End Region

#Region "SchedulerControl1 RosterResourceFilter1"

    ''' <summary>
    ''' Stores the new clinic and copies the filter's department ids; when the filter has none, the
    ''' previous list is kept. The roster page remaps storages and the work-time page refreshes;
    ''' other pages only rebind the list box.
    ''' </summary>
    Private Sub RosterResourceFilter1_SelectedClinicHasChanged(SelectedClinic As Data.tbl_Clinic) Handles RosterResourceFilter1.SelectedClinicHasChanged
        m_SelectedClinic = SelectedClinic
        If RosterResourceFilter1.SelectedDepartmentIds IsNot Nothing Then
            m_SelectedDepartmentsIds = RosterResourceFilter1.SelectedDepartmentIds.ToList
        End If
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                MapStorages()
            Case RibbonPageWorkTime.Name
                RefreshControls()
        End Select
        ' Detaching and reattaching the scheduler makes the list box rebuild its items from the
        ' scheduler's current resources.
        ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
    End Sub

    ''' <summary>
    ''' A Nothing argument means no department is selected. The id list becomes empty and the list
    ''' box is unchecked, cleared and left detached. Otherwise the list box is rebound and every
    ''' item is checked.
    ''' </summary>
    Private Sub RosterResourceFilter1_SelectedDepartmentsHasChanged(ByVal DepartmentsIds As Integer()) Handles RosterResourceFilter1.SelectedDepartmentsHasChanged
        If DepartmentsIds IsNot Nothing Then
            m_SelectedDepartmentsIds = DepartmentsIds.ToList
        Else
            m_SelectedDepartmentsIds = New Generic.List(Of Integer)
            ResourcesCheckedListBoxControl1.UnCheckAll()
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        End If
        If DepartmentsIds Is Nothing Then
            ResourcesCheckedListBoxControl1.Items.Clear()
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        Else
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
            ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
            ResourcesCheckedListBoxControl1.CheckAll()
        End If
        ' m_SkipLoading lets a caller change departments without refreshing the scheduler.
        If Not m_SkipLoading Then
            RefreshControls()
        End If
    End Sub

    ''' <summary>
    ''' Switches between employee and function grouping. The Finally block always hides the
    ''' free-time search bar, resets the reloader with ReloadNone, reconfigures the view and
    ''' restores the cursor, even when an exception occurs.
    ''' </summary>
    Private Sub RosterResourceFilter1_SelectedResourceHasChanged(SelectedResource As Enumerators.GroupByEnum) Handles RosterResourceFilter1.SelectedResourceHasChanged

        SetCursor(True)
        Try

            ' A full reload is requested only when the grouping actually changes. m_GroupBy is
            ' updated afterwards, so the comparison uses the old value.
            If Not m_GroupBy.Equals(SelectedResource) Then
                MyReloader.ReloadAll()
                m_GroupBy = SelectedResource
            End If
            If RosterResourceFilter1.SelectedDepartmentIds IsNot Nothing Then
                m_SelectedDepartmentsIds = RosterResourceFilter1.SelectedDepartmentIds.ToList
            End If

            SetDefaultTimeVisibility()

            Select Case RibbonControl1.SelectedPage.Name
                Case RibbonPageRoster.Name
                    ' On the roster page, items unchecked before the switch are forgotten, because
                    ' the resource list changes with the grouping.
                    m_UnSelectedResources = New List(Of CheckedListBoxItem)
                    MapStorages()
                Case RibbonPageWorkTime.Name
                    ' On the work-time page the grouping picks the storage. Resource colour
                    ' schemas are cleared only for employee work time.
                    If SelectedResource = Enumerators.GroupByEnum.Employee Then
                        m_AppointmentType = AppointmentTypes.WorkTimeForEmployee
                        SchedulerControl1.BeginUpdate()
                        SchedulerControl1.Storage = StorageEmployeesWorktime
                        SchedulerControl1.ResourceColorSchemas.Clear()
                        SchedulerControl1.EndUpdate()
                    Else
                        m_AppointmentType = AppointmentTypes.WorkingTimeForFunction
                        SchedulerControl1.BeginUpdate()
                        SchedulerControl1.Storage = StorageFunctionsWorkTime
                        SchedulerControl1.EndUpdate()
                    End If
                    RefreshControls()
            End Select

            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
            ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1

        Finally
            HideFreeTimeSearchBar()
            MyReloader.ReloadNone()
            SchedulerActiveViewConfigure()
            SetCursor(False)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Binds the work-time storage that matches the filter's SelectedResource, which is read from
    ''' the filter and not from m_GroupBy. The storage swap is wrapped in BeginUpdate and EndUpdate.
    ''' It then refreshes the scheduler and navigator, rebinds the list box, configures the view and
    ''' scrolls to the earliest work time.
    ''' </summary>
    Public Sub RefreshControls()
        If RosterResourceFilter1.SelectedResource = Enumerators.GroupByEnum.Employee Then
            m_AppointmentType = AppointmentTypes.WorkTimeForEmployee
            SchedulerControl1.BeginUpdate()
            SchedulerControl1.Storage = StorageEmployeesWorktime
            SchedulerControl1.EndUpdate()
        Else
            m_AppointmentType = AppointmentTypes.WorkingTimeForFunction
            SchedulerControl1.BeginUpdate()
            SchedulerControl1.Storage = StorageFunctionsWorkTime
            SchedulerControl1.EndUpdate()
        End If
        RefreshScheduler()
        DateNavigator1.Refresh()
        ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
        SchedulerActiveViewConfigure()
        SetTopRowTimeToEarliestWorkTime()
    End Sub

    ''' <summary>
    ''' Scrolls the day and work-week views to the earliest start hour among the visible work-time
    ''' appointments of the current grouping. Minutes are dropped: appointments at 09:30 and 07:15
    ''' give hour 7, and TopRowTime becomes 420 minutes, which is 07:00.
    ''' </summary>
    Private Sub SetTopRowTimeToEarliestWorkTime()
        Dim TopRowHour As Integer = 23
        Dim lAppointments As AppointmentBaseCollection
        Dim lVisibleIntervals As TimeIntervalCollection = SchedulerControl1.ActiveView.GetVisibleIntervals()
        If m_GroupBy = Enumerators.GroupByEnum.Employee Then
            lAppointments = StorageEmployeesWorktime.GetAppointments(lVisibleIntervals, False)
            For Each lAppointment As Appointment In lAppointments
                If lAppointment.Start.Hour < TopRowHour Then TopRowHour = lAppointment.Start.Hour
            Next
        Else
            lAppointments = StorageFunctionsWorkTime.GetAppointments(lVisibleIntervals, False)
            For Each lAppointment As Appointment In lAppointments
                If lAppointment.Start.Hour < TopRowHour Then TopRowHour = lAppointment.Start.Hour
            Next
        End If
        ' With no appointments the hour defaults to 7. Because of the Count test, appointments
        ' that all start at 23 still give 23.
        If TopRowHour = 23 And lAppointments.Count = 0 Then TopRowHour = 7
        SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes(60 * TopRowHour)
        SchedulerControl1.WorkWeekView.TopRowTime = TimeSpan.FromMinutes(60 * TopRowHour)
    End Sub

    ''' <summary>
    ''' Replaces the employee, employee-function and function lists with fresh copies from
    ''' AppointmentService. IsBelongToFunction depends on the first two lists.
    ''' </summary>
    Private Sub LoadLookUpTables()
        m_EmployeeList = New List(Of Data.tbl_RosterEmployee)
        m_EmployeeList.AddRange(AppointmentService.GetActiveEmployeeQList())
        m_EmployeeFunctionList = New List(Of Data.tbl_RosterEmployeeFunction)
        m_EmployeeFunctionList.AddRange(AppointmentService.GetActiveEmployeeFunctionsReadOnly.ToList())
        m_FunctionList = New List(Of Data.tbl_RosterFunction)
        m_FunctionList.AddRange(AppointmentService.GetActiveFunctionsReadOnly())
    End Sub

#Region "ResourceList CheckListBox"

    ''' <summary>
    ''' Toggles the list: when more than one item is checked it unchecks all, otherwise (zero or one
    ''' checked) it checks all. m_SuspendLayout stops ItemCheck from reloading for every single
    ''' item. The Finally block then refreshes the scheduler once and ends the update.
    ''' </summary>
    Private Sub ResourcesCheckedListBoxControl1_DoubleClick(sender As Object, e As EventArgs) Handles ResourcesCheckedListBoxControl1.DoubleClick
        SetCursor(True)
        m_SuspendLayout = True
        SchedulerControl1.BeginUpdate()
        Try
            If ResourcesCheckedListBoxControl1.CheckedItems.Count > 1 Then
                ResourcesCheckedListBoxControl1.UnCheckAll()
            Else
                ResourcesCheckedListBoxControl1.CheckAll()
            End If
        Finally
            RefreshScheduler()
            SchedulerControl1.EndUpdate()
            m_SuspendLayout = False
            SetCursor(False)
        End Try
    End Sub

    Private Sub ResourcesCheckedListBoxControl1_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles ResourcesCheckedListBoxControl1.ItemCheck
        ' While resources are being loaded, check changes are ignored entirely, including the
        ' rebuild of m_UnSelectedResources.
        If m_SuspendResourcesLoading Then
            Exit Sub
        End If
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                ' On the roster page a check change reloads the other side: grouping by function
                ' reloads employees, and grouping by employee reloads functions.
                If Not m_SuspendLayout Then
                    If m_GroupBy = Enumerators.GroupByEnum.Function Then
                        LoadEmployees()
                    Else
                        LoadFunctions()
                    End If
                End If
        End Select

        SchedulerActiveViewConfigure()
        ' Rebuilds the list of unchecked items from the current check states on every change.
        m_UnSelectedResources = New List(Of CheckedListBoxItem)
        For Each Item As CheckedListBoxItem In ResourcesCheckedListBoxControl1.Items
            If Item.CheckState = CheckState.Unchecked Then
                m_UnSelectedResources.Add(Item)
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Sets Cursor.Current, so the wait cursor lasts until it is reset here or until the
    ''' application resets it.
    ''' </summary>
    Private Sub SetCursor(pWait As Boolean)
        If pWait Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

#Region "SchedulerControl1"

    Private Sub SchedulerControl1_VisibleIntervalChanged(sender As Object, e As EventArgs) Handles SchedulerControl1.VisibleIntervalChanged
        If Not m_SkipLoading Then
            ' A full reload is requested only when the cache range reports a change. This
            ' happens before MapStorages, so the roster maps freshly loaded data. The range is
            ' read from the navigator first, so it is the one now shown.
            GetVisibleInterval()
            ' The existing cache check only runs when loading is not skipped. When it is skipped,
            ' the roster page maps storages without re-reading the visible interval here.
            If AppointmentService.SetAppointmentCacheStart(m_VisibleTime.Start, m_VisibleTime.End) Then
                MyReloader.ReloadAll()
            End If
        End If

        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name

                MapStorages()

            ' On the work-time page the interval is re-read and the top row is scrolled to the
            ' earliest work time in the new range.
            Case RibbonPageWorkTime.Name

                GetVisibleInterval()
                SetTopRowTimeToEarliestWorkTime()

            ' The holidays page only needs the current interval.
            Case RibbonPagePublicHolidays.Name

                GetVisibleInterval()

        End Select

    End Sub

    Private Sub SchedulerControl1_ActiveViewChanged(sender As Object, e As EventArgs) Handles SchedulerControl1.ActiveViewChanged
        SchedulerActiveViewConfigure()
    End Sub

    ''' <summary>
    ''' These three handlers allow drag, edit and resize on every page without any check.
    ''' </summary>
    Private Sub SchedulerControl1_AllowAppointmentDrag(sender As Object, e As AppointmentOperationEventArgs) Handles SchedulerControl1.AllowAppointmentDrag
        e.Allow = True
    End Sub

    Private Sub SchedulerControl1_AllowAppointmentEdit(sender As Object, e As AppointmentOperationEventArgs) Handles SchedulerControl1.AllowAppointmentEdit
        e.Allow = True
    End Sub

    Private Sub SchedulerControl1_AllowAppointmentResize(sender As Object, e As AppointmentOperationEventArgs) Handles SchedulerControl1.AllowAppointmentResize
        e.Allow = True
    End Sub

    ''' <summary>
    ''' Only the roster page restricts moving to another resource. An appointment whose FunctionID
    ''' field lists more than one id cannot change resource, and a value that fails to parse blocks
    ''' the move as well. Other pages leave e.Allow unchanged.
    ''' </summary>
    Private Sub SchedulerControl1_AllowAppointmentDragBetweenResources(sender As Object, e As AppointmentOperationEventArgs) Handles SchedulerControl1.AllowAppointmentDragBetweenResources
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                Dim lAppointment As Appointment = e.Appointment
                Try
                    If lAppointment.CustomFields("FunctionID") IsNot Nothing Then
                        Dim lResources As List(Of Integer) = DeserializeResourceIds(lAppointment.CustomFields("FunctionID").ToString)
                        If lResources.Count > 1 Then
                            e.Allow = False
                        End If
                    End If
                Catch ex As Exception
                    e.Allow = False
                End Try
        End Select
    End Sub

    Private Sub SchedulerControl1_AppointmentDrop(sender As Object, e As AppointmentDragEventArgs) Handles SchedulerControl1.AppointmentDrop
        ' Refresh suspension ends with any drop. On the roster page the move is flagged in
        ' AppDragedOrMoved and all drag state is cleared, which also stops the drag-time work-time
        ' overlay in the cell drawing.
        m_SuspendRefresh = False
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                AppDragedOrMoved = True
                m_DraggedEmployee = Nothing
                m_DraggedFunction = Nothing
                m_DragOnResource = Nothing
                m_DragBox = Nothing
        End Select
    End Sub

    Private Sub SchedulerControl1_AppointmentResized(sender As Object, e As AppointmentResizeEventArgs) Handles SchedulerControl1.AppointmentResized
        ' Same reset as after a drop, so a resize also ends drag state and re-enables refresh.
        m_SuspendRefresh = False
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                AppDragedOrMoved = True
                m_DraggedEmployee = Nothing
                m_DraggedFunction = Nothing
                m_DragOnResource = Nothing
                m_DragBox = Nothing
        End Select
    End Sub

    Private Sub SchedulerControl1_CustomDrawTimeCell(sender As Object, e As CustomDrawObjectEventArgs) Handles SchedulerControl1.CustomDrawTimeCell
        ' Drawing is skipped while the form closes.
        If m_IsClosing Then
            Exit Sub
        End If
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                RosterCustomDrawTimeCell(e)
            ' The holidays and work-time pages both draw only the holiday layer.
            Case RibbonPagePublicHolidays.Name
                DrawCustomHolidayCell(e)
            Case RibbonPageWorkTime.Name
                DrawCustomHolidayCell(e)
        End Select
    End Sub

    ''' <summary>
    ''' Draws the holiday layer first, and only then checks the cell, so that layer is drawn even
    ''' for objects that are not time cells.
    ''' </summary>
    Private Sub RosterCustomDrawTimeCell(e As CustomDrawObjectEventArgs)
        Dim lCell As TimeCell = TryCast(e.ObjectInfo, TimeCell)
        DrawCustomHolidayCell(e)
        Dim lAppointments As AppointmentBaseCollection

        If lCell Is Nothing Then Exit Sub
        If StoragePrivateApointments.Appointments Is Nothing Then Exit Sub
        ' The empty resource is skipped, since CInt on its id below would not give a usable
        ' resource id.
        If TypeOf lCell.Resource.Id Is EmptyResourceId Then Exit Sub

        ' Private appointments are fetched again for each drawn cell, not taken from the cached
        ' collection.
        If m_GroupBy = Enumerators.GroupByEnum.Employee Then
            lAppointments = StoragePrivateApointments.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            For Each lAppointment As Appointment In lAppointments
                ' A cell is hatched only when one of the employee's private appointments covers it
                ' completely. For example, an appointment from 10:00 to 12:00 covers the cell
                ' 10:30 to 11:00, but not the cell 11:30 to 12:30.
                If (lAppointment.Start <= lCell.Interval.Start AndAlso Not (lAppointment.End < lCell.Interval.End)) And lAppointment.ResourceIds.Contains(CInt(lCell.Resource.Id)) Then
                    e.Graphics.FillRectangle(hatchBrushOccupied, e.Bounds)
                    Dim lTimeCell As TimeCell = TryCast(e.ObjectInfo, TimeCell)
                    lTimeCell.ToolTipText = "Private Appointment"
                    ' Handled stops the scheduler's default drawing, so the hatch stays visible.
                    e.Handled = True
                End If
            Next
            ' The other side's work time is overlaid only while m_DragBox is set. Drop and resize
            ' reset it to Nothing, which ends the overlay.
            If Not m_DragBox = Nothing Then PaintFunctionWorkTimeInEmployee(lCell, e)
        Else
            If Not m_DragBox = Nothing Then PaintEmployeeWorkTimeInFunction(lCell, e)
        End If
    End Sub

#End Region

End Class

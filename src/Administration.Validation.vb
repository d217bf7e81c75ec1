' Part of the Administration form holding the rules that decide whether an employee or a function
' can be scheduled for an interval, plus the EOC rates storage binding and a few toolbar handlers.
' The checks read several scheduler storages: roster, function work time, employee work time and
' private appointments. The grouping mode decides whether an appointment's resource IDs are
' functions or employees; in the roster the other side is kept as a serialized ID list in the
' "EmployeeID" or "FunctionID" custom field. Several checks also read form state set elsewhere:
' the employee–function link list, the dragged employee or function, the selected departments and
' the resource filter's clinic. The free-time search bar is built when its toolbar button is
' pressed down and torn down (disposed) when it is released or the bar closes itself.
Option Strict On

Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Native
Imports Torritix.Data
Imports System.Reflection
Imports System.Linq
Imports System.Data.Linq.SqlClient
Imports Torritix.Journal
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraNavBar.ViewInfo
Imports DevExpress.Utils.Drawing
Imports Torritix.Common.Bll

Partial Public Class Administration
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm

#Region "Private Fields"


#End Region


#Region "Private Methods"


    ''' <summary>
    ''' Configures and fills the EOC rates storage. Bracketing the mapping and data changes in
    ''' BeginUpdate/EndUpdate applies them as one update, and the Finally makes sure EndUpdate runs
    ''' even if loading the cached appointments throws.
    ''' </summary>
    Private Sub MapEOCRates()

        Me.StorageEOCRates.BeginUpdate()
        Try
            With Me.StorageEOCRates.Appointments
                Dim resources As ResourceStorage = Me.StorageEOCRates.Resources

                ' With resource sharing on, one appointment can be linked to several resources
                ' through its ResourceIds collection rather than a single ResourceId.
                .ResourceSharing = True

                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"

                'custome field mapping
                .CustomFieldMappings.Clear()
                ' "ID" and "AppointmentID" both read col_ID, so code asking for either custom
                ' field name gets the same value.
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("OneTimeChargePrice", "col_OneTimeChargePrice"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("PricePercentage", "col_PricePercentage"))

                'resource mappings
                resources.Mappings.Id = "col_ID"
                resources.Mappings.Caption = "col_Name"
                resources.Mappings.Color = "col_Color"

                'Get data
                m_EOCRatesAppointmentList = New DBAppointmentList()
                m_EOCRatesAppointmentList.AddRange(DataCache.GetEOCRateAppointments())

                'bind data sources
                resources.DataSource = m_FunctionList
                .DataSource = m_EOCRatesAppointmentList

            End With

        Finally
            Me.StorageEOCRates.EndUpdate()
        End Try

    End Sub

    ''Checks if a resource has time falling inside time of a resource already assigned to another appointment 
    Private Function ResourceHasOverlappingWorktimeAssignments(pResource As Resource,
                                                               pInterval As TimeInterval,
                                                               Optional ByRef pConflictAppointment As Appointment = Nothing) As Boolean

        ' Returns True when a work-time appointment of the resource fully covers the interval, and
        ' hands that appointment back through the ByRef parameter. Grouping picks the storage:
        ' function work time or employee work time. Example: work time 08:00–16:00 and interval
        ' 09:00–10:00 gives True; interval 15:00–17:00 gives False because it ends past 16:00.
        If GroupBy = Enumerators.GroupByEnum.Function Then

            For Each appointment As Appointment In StorageFunctionsWorkTime.GetAppointments(pInterval, False)

                If appointment.ResourceIds.Contains(pResource.Id) AndAlso appointment.Start <= pInterval.Start AndAlso appointment.End >= pInterval.End Then

                    pConflictAppointment = appointment
                    Return True

                End If

            Next

        Else

            For Each appointment As Appointment In StorageEmployeesWorktime.GetAppointments(pInterval, False)

                If appointment.ResourceIds.Contains(pResource.Id) AndAlso appointment.Start <= pInterval.Start AndAlso appointment.End >= pInterval.End Then

                    pConflictAppointment = appointment
                    Return True

                End If

            Next

        End If

        Return False

    End Function

    ''' <summary>
    ''' Counts roster appointments returned for the interval that involve the employee and compares
    ''' the count with the employee's limit. The conflicting appointments are passed back only when
    ''' the result is True.
    ''' </summary>
    Private Function EmployeeHasConcurrencyViolation(pEmployee As tbl_RosterEmployee,
                                                    pInterval As TimeInterval,
                                                    Optional pCreatingNewAppointment As Boolean = False,
                                                    Optional ByRef pConflictAppointments As AppointmentBaseCollection = Nothing) As Boolean

        ' A missing col_ConcurrentFunctions value leaves the limit at one appointment at a time.
        Dim maxConcurrentFucntions As Integer = 1
        Dim concurrentAppointments As New AppointmentBaseCollection

        If pEmployee.col_ConcurrentFunctions.HasValue Then
            maxConcurrentFucntions = pEmployee.col_ConcurrentFunctions.Value
        End If

        For Each appointment As Appointment In StorageRoster.GetAppointments(pInterval, False)

            ' Under function grouping the roster's resources are functions, so the employee is
            ' found in the serialized "EmployeeID" custom field instead of ResourceIds.
            If m_GroupBy = Enumerators.GroupByEnum.Function Then
                If Utility.DeserializeResourceIds(CStr(appointment.CustomFields.Item("EmployeeID"))).Contains(pEmployee.col_ID) Then
                    concurrentAppointments.Add(appointment)
                End If

            Else

                If appointment.ResourceIds.Contains(pEmployee.col_ID) Then
                    concurrentAppointments.Add(appointment)
                End If

            End If

        Next

        ' A new appointment is not yet in storage, so reaching the limit already means one more
        ' would exceed it. An edited appointment is already counted, so only exceeding the limit
        ' is a violation. Example with limit 2 and two matches: creating gives 2 >= 2, True;
        ' editing gives 2 > 2, False.
        If pCreatingNewAppointment Then
            If concurrentAppointments.Count >= maxConcurrentFucntions Then
                pConflictAppointments = concurrentAppointments
                Return True
            End If

        Else
            If concurrentAppointments.Count > maxConcurrentFucntions Then
                pConflictAppointments = concurrentAppointments
                Return True
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Any private appointment of the employee returned for the interval blocks it. Start and end
    ''' are not compared, so a partial overlap counts.
    ''' </summary>
    Private Function EmployeeHasPrivateCommitments(pEmployee As tbl_RosterEmployee, pInterval As TimeInterval) As Boolean

        For Each appointment As Appointment In StoragePrivateApointments.GetAppointments(pInterval, False)
            If appointment.ResourceIds.Contains(pEmployee.col_ID) Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' True when the employee has no work-time appointment anywhere in the active view's visible
    ''' range. It does not test a particular time slot.
    ''' </summary>
    Private Function EmployeeIsNotWorking(pEmployee As Resource) As Boolean

        For Each currEmpWorktimeAppointment As Appointment In StorageEmployeesWorktime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            If currEmpWorktimeAppointment.ResourceIds.Contains(pEmployee.Id) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Same check as the Resource overload, but takes the employee ID directly.
    ''' </summary>
    Private Function EmployeeIsNotWorking(pEmployeeID As Integer) As Boolean

        For Each currEmpWorktimeAppointment As Appointment In StorageEmployeesWorktime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            If currEmpWorktimeAppointment.ResourceIds.Contains(pEmployeeID) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Unlike the visible-range overloads, a single work-time appointment must cover the whole
    ''' interval. Example: shifts 08:00–12:00 and 12:00–16:00 with interval 10:00–14:00 give True,
    ''' because neither shift covers it alone.
    ''' </summary>
    Private Function EmployeeIsNotWorking(pEmployee As tbl_RosterEmployee, pInterval As TimeInterval) As Boolean

        For Each currEmpWorktimeAppointment As Appointment In StorageEmployeesWorktime.GetAppointments(pInterval, False)

            If currEmpWorktimeAppointment.ResourceIds.Contains(pEmployee.col_ID) And currEmpWorktimeAppointment.Start <= pInterval.Start And currEmpWorktimeAppointment.End >= pInterval.End Then
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' Lists the function IDs the employee holds and returns True when the currently dragged
    ''' function is not among them. With no dragged function the answer is False, so nothing is
    ''' blocked.
    ''' </summary>
    Private Function FunctionIsNotFilledByEmployee(pEmployee As Resource) As Boolean

        Dim filledFunctionIDs As IEnumerable(Of Integer) = (From emplFun As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
                                                           Where emplFun.col_EmployeeID = CInt(pEmployee.Id)
                                                           Select emplFun.col_FunctionID)

        If m_DraggedFunction IsNot Nothing Then
            Return Not filledFunctionIDs.Contains(m_DraggedFunction.col_ID)
        End If

        Return False

    End Function


    ''' <summary>
    ''' Lists the employees linked to the function and returns True when the dragged employee is not
    ''' one of them. With no dragged employee it returns False.
    ''' </summary>
    Private Function EmployeeDoesNotHoldTheFunction(pFunction As Resource) As Boolean

        Dim filledFunctionIDs As IEnumerable(Of Integer) = (From empFun As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
                                                           Where empFun.col_FunctionID = CInt(pFunction.Id)
                                                           Select empFun.col_EmployeeID)

        If m_DraggedEmployee IsNot Nothing Then
            Return Not filledFunctionIDs.Contains(m_DraggedEmployee.col_ID)
        End If

        Return False

    End Function

    ''' <summary>
    ''' True when the function has no work-time appointment in the active view's visible range.
    ''' </summary>
    Private Function FunctionIsNotWorking(pFunction As Resource) As Boolean


        ' With no appointment collection the function is treated as working (False), so this check
        ' does not block anything.
        If StorageFunctionsWorkTime.Appointments Is Nothing Then
            Return False

        End If

        For Each currFunctionWorktimeAppointment As Appointment In StorageFunctionsWorkTime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            If currFunctionWorktimeAppointment.ResourceIds.Contains(pFunction.Id) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' ID-based twin of the Resource overload, with the same visible-range rule and the same
    ''' handling of a missing collection.
    ''' </summary>
    Private Function FunctionIsNotWorking(pFunctionID As Integer) As Boolean


        If StorageFunctionsWorkTime.Appointments Is Nothing Then
            Return False

        End If

        For Each currFunctionWorktimeAppointment As Appointment In StorageFunctionsWorkTime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            If currFunctionWorktimeAppointment.ResourceIds.Contains(pFunctionID) Then
                Return False
            End If
        Next

        Return True

    End Function


    ''' <summary>
    ''' Requires one work-time appointment that covers the whole interval; overlapping only part of
    ''' it still counts as not working.
    ''' </summary>
    Private Function FunctionIsNotWorking(pFunction As tbl_RosterFunction, pInterval As TimeInterval) As Boolean

        If StorageFunctionsWorkTime.Appointments Is Nothing Then
            Return False

        End If

        For Each currFunctionWorktimeAppointment As Appointment In StorageFunctionsWorkTime.GetAppointments(pInterval, False)
            If currFunctionWorktimeAppointment.ResourceIds.Contains(pFunction.col_ID) Then
                If (currFunctionWorktimeAppointment.Start <= pInterval.Start AndAlso currFunctionWorktimeAppointment.End >= pInterval.End) Then
                    Return False
                End If
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Mirror of the employee concurrency check, counting roster appointments that involve the
    ''' function against its maximum number of concurrent employees.
    ''' </summary>
    Private Function FunctionHasConcurrencyViolation(pFunction As tbl_RosterFunction,
                                                pInterval As TimeInterval,
                                                Optional pIsCreatingNewAppointment As Boolean = False,
                                                Optional ByRef pConflictAppointments As AppointmentBaseCollection = Nothing) As Boolean

        Dim concurrentAppointments As New AppointmentBaseCollection
        ' Here a missing maximum means zero. Creating then always conflicts (count >= 0), and
        ' editing conflicts as soon as one appointment is found (count > 0).
        Dim maxConcurrentEmployees As Integer = 0

        If pFunction.col_MaxConcurrentEmployees.HasValue Then
            maxConcurrentEmployees = pFunction.col_MaxConcurrentEmployees.Value
        End If

        For Each appointment As Appointment In StorageRoster.GetAppointments(pInterval, False)

            ' Under function grouping the function is a direct resource; otherwise its ID is read
            ' from the serialized "FunctionID" custom field.
            If m_GroupBy = Enumerators.GroupByEnum.Function Then

                If appointment.ResourceIds.Contains(pFunction.col_ID) Then
                    concurrentAppointments.Add(appointment)
                End If

            Else

                If Utility.DeserializeResourceIds(CStr(appointment.CustomFields.Item("FunctionID"))).Contains(pFunction.col_ID) Then
                    concurrentAppointments.Add(appointment)
                End If

            End If

        Next

        If pIsCreatingNewAppointment Then

            If concurrentAppointments.Count >= maxConcurrentEmployees Then
                pConflictAppointments = concurrentAppointments
                Return True
            End If

        Else

            If concurrentAppointments.Count > maxConcurrentEmployees Then
                pConflictAppointments = concurrentAppointments
                Return True
            End If

        End If

        Return False

    End Function

    ''' <summary>
    ''' Pure membership test: True when the employee has no link to the function in the
    ''' employee–function list. It does not depend on any drag state.
    ''' </summary>
    Private Function EmployeeDoesNotFillTheFunction(pFunction As tbl_RosterFunction, pEmployee As tbl_RosterEmployee) As Boolean

        Dim filledWithEmployeesIDs As IEnumerable(Of Integer) = (From emplFun As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
                                                          Where emplFun.col_FunctionID = pFunction.col_ID
                                                          Select emplFun.col_EmployeeID)

        Return Not (filledWithEmployeesIDs.Contains(pEmployee.col_ID))

    End Function

    ''' <summary>
    ''' Drag-time version: True when the dragged employee is not linked to the function, False when
    ''' nothing is being dragged.
    ''' </summary>
    Private Function EmployeeDoesNotFillTheFunction(pFunction As Resource) As Boolean

        Dim filledWithEmployeesIDs As IEnumerable(Of Integer) = (From emplFun As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
                                                           Where emplFun.col_FunctionID = CInt(pFunction.Id)
                                                           Select emplFun.col_EmployeeID)

        If m_DraggedEmployee IsNot Nothing Then
            Return Not filledWithEmployeesIDs.Contains(m_DraggedEmployee.col_ID)
        End If

        Return False

    End Function

    ''' <summary>
    ''' Returns False only when the function's row in the function list has a department among the
    ''' selected ones. Functions without a department, or whose ID is not in the list, give True.
    ''' </summary>
    Private Function FunctionIsNotInDepartmentsList(pFunction As Resource) As Boolean

        For Each tblFunction As tbl_RosterFunction In m_FunctionList
            If tblFunction.col_ID = CInt(pFunction.Id) And (tblFunction.col_DepartmentID.HasValue AndAlso m_SelectedDepartmentsIds.Contains(tblFunction.col_DepartmentID.Value)) Then
                Return False
            End If
        Next

        Return True

    End Function

    ''' <summary>
    ''' Reads the function row behind the resource in the given storage. No department gives True.
    ''' No selected clinic gives False. Otherwise it is True when the function's department is not
    ''' one of the selected clinic's departments.
    ''' </summary>
    Private Function FunctionIsNotInSelectedClinic(pFunction As Resource, pStorage As SchedulerStorage) As Boolean

        Dim tblFunction As tbl_RosterFunction = DirectCast(pFunction.GetRow(pStorage), tbl_RosterFunction)

        If tblFunction.col_DepartmentID Is Nothing Then
            Return True
        ElseIf RosterResourceFilter1.SelectedClinic IsNot Nothing Then
            Dim sourceDepartmentList As IEnumerable(Of ShortDepartment) = (From dept As ShortDepartment
                                                                           In RosterResourceFilter1.Departments
                                                                           Where dept.col_ClinicID = RosterResourceFilter1.SelectedClinic.col_ID)

            Dim sourceDepartmentIDs() As Integer = (From dept As ShortDepartment In sourceDepartmentList
                                                    Select dept.col_ID).ToArray()

            Return Not sourceDepartmentIDs.Contains(tblFunction.col_DepartmentID.Value)
        Else

            Return False

        End If

    End Function


    ''' <summary>
    ''' Returns False when the matching employee shares at least one department with the selected
    ''' departments. Department IDs are fetched for every employee in the loop before the ID
    ''' comparison is made.
    ''' </summary>
    Private Function EmployeeIsNotInDepartmentsList(pEmployee As Resource, pStorage As SchedulerStorage) As Boolean

        For Each tblEmployee As tbl_RosterEmployee In m_EmployeeList

            Dim employeeDepartments As List(Of Integer) = AppointmentService.GetEmployeeDepartmentIds(tblEmployee)

            If tblEmployee.col_ID = CInt(pEmployee.Id) And m_SelectedDepartmentsIds.Intersect(employeeDepartments).Any Then
                Return False
            End If

        Next

        Return True

    End Function

    ''' <summary>
    ''' An employee with no departments, or any employee when no clinic is selected, gives True. The
    ''' function version returns False when no clinic is selected. Otherwise it is True when none of
    ''' the employee's departments belong to the selected clinic.
    ''' </summary>
    Private Function EmployeeeIsNotInSelectedClinic(pEmployee As Resource, pStorage As SchedulerStorage) As Boolean

        Dim tblEmployee As tbl_RosterEmployee = DirectCast(pEmployee.GetRow(pStorage), tbl_RosterEmployee)


        If (tblEmployee.tbl_RosterEmployeeDepartments.Count = 0) Then
            Return True
        ElseIf RosterResourceFilter1.SelectedClinic Is Nothing Then
            Return True
        Else

            Dim employeeDepts As List(Of Integer) = AppointmentService.GetEmployeeDepartmentIds(tblEmployee)
            Dim sourceDepartmentList As IEnumerable(Of ShortDepartment) = (From dept As ShortDepartment
                                                                               In RosterResourceFilter1.Departments
                                                                               Where dept.col_ClinicID = RosterResourceFilter1.SelectedClinic.col_ID)

            Dim sourceDepartmentIDs() As Integer = (From dept As ShortDepartment In sourceDepartmentList
                                                        Select dept.col_ID).ToArray()

            Return Not sourceDepartmentIDs.Intersect(employeeDepts).Any()
        End If

    End Function

    ''' <summary>
    ''' Reads the NavBarControl's non-public "viewInfo" field by reflection. If no such instance
    ''' field exists, GetField returns Nothing and the GetValue call throws.
    ''' </summary>
    Private Function GetViewInfo(ByVal navBar As NavBarControl) As NavBarViewInfo
        Dim prop As FieldInfo = GetType(NavBarControl).GetField("viewInfo", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return DirectCast(prop.GetValue(navBar), NavBarViewInfo)
    End Function

    ''' <summary>
    ''' Same reflection approach for the "groupPainter" field. The CType fails if that field holds a
    ''' painter of another type.
    ''' </summary>
    Private Function GetGroupPainter(ByVal navBar As NavBarControl) As ExplorerBarNavGroupPainter
        Dim prop As FieldInfo = GetType(NavBarControl).GetField("groupPainter", BindingFlags.NonPublic Or BindingFlags.Instance)
        Return CType(prop.GetValue(navBar), ExplorerBarNavGroupPainter)
    End Function

#End Region

#Region "Event Handlers"

    Private Sub BarButtonItemTestFreeTime_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

    End Sub

    ''' <summary>
    ''' The function list is refreshed after the modal dialog closes, whatever its result, and Using
    ''' disposes the form afterwards.
    ''' </summary>
    Private Sub BarButtonItemFunctionAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemFunctionAdd.ItemClick

        Using form As New FunctionForm()
            form.ShowDialog(Me)
            m_FunctionListUC.RefreshData()
        End Using

    End Sub

    ''' <summary>
    ''' Refreshes the employee list once the dialog closes, whatever its result.
    ''' </summary>
    Private Sub BarButtonItemEmployeeAdd_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEmployeeAdd.ItemClick

        Using form As New EmployeeForm()
            form.ShowDialog(Me)
            m_EmployeeListUC.RefreshData()
        End Using

    End Sub

    ''' <summary>
    ''' After the import dialog closes, the employee list is reloaded so any imported employees
    ''' appear.
    ''' </summary>
    Private Sub BarButtonItemEmployeeImport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemEmployeeImport.ItemClick
        Using form As New EmployeeImportFromUsers()
            form.ShowDialog(Me)
            m_EmployeeListUC.RefreshData()
        End Using
    End Sub

    ''' <summary>
    ''' The button acts as a toggle: its Down state after the click decides whether the bar is shown
    ''' or hidden.
    ''' </summary>
    Private Sub BarButtonItemFindFreeTime_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemFindFreeTime.ItemClick

        If CType(e.Item, DevExpress.XtraBars.BarButtonItem).Down Then
            ShowFreeTimeSearchBar()
        Else
            HideFreeTimeSearchBar()
        End If

    End Sub

    ''' <summary>
    ''' Builds a new calculator control on every call and adds it without clearing the panel first,
    ''' so it expects the panel to have been emptied by HideFreeTimeSearchBar. A height of 48 opens
    ''' the panel, which is collapsed at 0.
    ''' </summary>
    Private Sub ShowFreeTimeSearchBar()

        Dim freeTimeCalcControl As New RosterFreeTimeCalculatorUserControl
        Me.PanelTop.Controls.Add(freeTimeCalcControl)
        freeTimeCalcControl.Dock = DockStyle.Fill
        Me.PanelTop.Height = 48

        ' The close event is subscribed before the scheduler is attached, so the control can close
        ' itself through this form and reset the toggle button.
        AddHandler freeTimeCalcControl.RosterFreeTimeCalculator_Close, AddressOf FreeTimeSearchControl_Close

        freeTimeCalcControl.AttachSchedulerControl(Me.SchedulerControl1)

    End Sub

    ''' <summary>
    ''' Runs when the bar closes itself. Releasing the toggle keeps the button in step, so the next
    ''' click shows the bar again.
    ''' </summary>
    Private Sub FreeTimeSearchControl_Close()

        HideFreeTimeSearchBar()
        If Me.BarButtonItemFindFreeTime.Down Then
            Me.BarButtonItemFindFreeTime.Down = False
        End If

    End Sub

    Private Sub HideFreeTimeSearchBar()

        ' The controls are copied to an array first, because Clear empties the collection. Clear
        ' does not dispose removed controls, so they are disposed explicitly afterwards.
        Dim removedControls As Control() = PanelTop.Controls.Cast(Of Control)().ToArray()
        PanelTop.Controls.Clear()
        PanelTop.Height = 0
        For Each removedControl As Control In removedControls
            removedControl.Dispose()
        Next

    End Sub

#End Region

End Class

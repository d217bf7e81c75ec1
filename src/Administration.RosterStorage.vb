' Handles the roster scheduler's storage events and binds the form's scheduler storages to
' appointment lists loaded through AppointmentService. The Inserting and Changing events validate
' an appointment and may cancel it, and the Inserted and Changed events persist it, refresh
' DataCache and notify other schedules. While these handlers run, m_SuspendRefresh makes the SQL
' change notification handler set m_PendingUpdates instead of reloading underneath them. Each Map
' method rebuilds one storage only when its MyReloader flag is set, then clears that flag, so
' callers set flags before calling MapStorages. The filter and check-box handlers decide which
' employees or functions stay visible.
Imports Torritix.Common.DevTypes
Imports Torritix.WorkTime.Bll
Imports pvPrinting
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraBars
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Imports Torritix.YellowPages
Imports DevExpress.XtraRichEdit
Imports System.Drawing.Printing
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.Utils.Menu
Imports pvEnterKeyLib
Imports DevExpress.XtraWizard
Imports System.Data.Linq.SqlClient
Imports CommonRes = Torritix.Common.Resources.Resources
Imports Torritix.Data
Imports Torritix.Controls.AppObjectAttributes
Imports Torritix.Common.Bll.AppObjectsEnum
Imports Torritix.Common.Bll
Imports TorritixControls.RosterResourceCheckedListBox
Imports DevExpress.XtraExport.Helpers
Imports Torritix.Journal

Partial Public Class Administration
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm

#Region " RosterScheduler "
    ''' <summary>
    ''' Runs before an edited appointment is committed. Setting e.Cancel to True rejects the edit
    ''' and leaves the storage unchanged.
    ''' </summary>
    Private Sub StorageRoster_AppointmentChanging(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs) Handles StorageRoster.AppointmentChanging
        ' Blocks the SQL change notification handler from reloading storages while validation
        ' runs. Incoming changes are only marked in m_PendingUpdates.
        m_SuspendRefresh = True
        Try
            Dim apt As Appointment = CType(e.Object, Appointment)
            ' If an earlier step already flagged a conflict, the edit is rejected without
            ' validating again. The flag is then cleared so only this one change is cancelled.
            If Not m_AppointmentAlreadyHasConflict Then
                ' ValidateRosterAppointment returns True when the appointment must be rejected.
                ' The False argument marks this as a change rather than an insert, unlike the
                ' inserting handler.
                e.Cancel = ValidateRosterAppointment(apt, False, ValidationFeedback.Feedback)
            Else
                e.Cancel = True
                m_AppointmentAlreadyHasConflict = False
            End If
        Catch ex As Exception
            ' Any validation exception also cancels the change, so a failing validator can never
            ' let an unchecked edit through.
            XtraMessageBox.Show("An error occured during validation." & vbNewLine & "Please check the data in your roster entry and try again." & vbNewLine & "Nothing was saved.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Finally
            ' Cleared in Finally so notifications resume even when validation throws.
            m_SuspendRefresh = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs after changes are accepted by the storage, and saves them through AppointmentService.
    ''' There is no Catch, so a save exception propagates after the Finally block runs.
    ''' </summary>
    Private Sub StorageRoster_AppointmentsChanged(sender As Object, e As PersistentObjectsEventArgs) Handles StorageRoster.AppointmentsChanged
        m_SuspendRefresh = True
        Try
            ' GroupBy tells the service whether the storage's ResourceId currently holds a
            ' function or an employee id. The storage is bound differently in the two Map roster
            ' methods.
            AppointmentService.UpdateRosterAppointments(e.Objects, GroupBy, StorageRoster)

            DataCache.UpdateAppointmentsCache()
        Finally
            ' The drag/move marker is reset even when saving fails, so the next edit starts clean.
            AppDragedOrMoved = False
            m_SuspendRefresh = False
            ' Other schedules are told about the change even if the save threw.
            InterScheduleCommunication.RaiseRosterScheduleHasChanged()
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of the changing handler for new appointments. Validation runs with True for the
    ''' insert flag.
    ''' </summary>
    Private Sub StorageRoster_AppointmentInserting(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs) Handles StorageRoster.AppointmentInserting
        '----- Validate before saving

        m_SuspendRefresh = True
        Try
            Dim apt As Appointment = CType(e.Object, Appointment)
            ' A True result cancels the insert, so the appointment never reaches
            ' AppointmentsInserted.
            e.Cancel = ValidateRosterAppointment(apt, True, ValidationFeedback.Feedback)
        Catch ex As Exception
            XtraMessageBox.Show("An error occured during validation." & vbNewLine & "Please check the data in your roster entry and try again." & vbNewLine & "Nothing was saved.", "Validation Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.Cancel = True
        Finally
            m_SuspendRefresh = False
        End Try
    End Sub

    ''' <summary>
    ''' Persists newly inserted appointments. The Nothing argument is passed straight to
    ''' InsertAppointments.
    ''' </summary>
    Private Sub StorageRoster_AppointmentsInserted(sender As Object, e As PersistentObjectsEventArgs) Handles StorageRoster.AppointmentsInserted
        m_SuspendRefresh = True
        Try
            Dim appId As String = AppointmentService.InsertAppointments(e.Objects, GroupBy, StorageRoster, Nothing)
            DataCache.UpdateAppointmentsCache()
        Catch ex As Exception
            ' Shows the failure reason and then rebinds the storages. The scheduler then reflects
            ' whatever data can be reloaded rather than the unsaved appointment.
            XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Rebuilds only the storages whose MyReloader flags are set, since each Map method
            ' returns early otherwise.
            MapStorages()
        Finally
            m_SuspendRefresh = False
            ' Raised whether or not the insert succeeded.
            InterScheduleCommunication.RaiseRosterScheduleHasChanged()
        End Try
    End Sub

    ''' <summary>
    ''' Setting e.Cancel to True hides the resource from the scheduler. Each test below overwrites
    ''' e.Cancel, and the method returns as soon as one test hides the resource.
    ''' </summary>
    Private Sub StorageRoster_FilterResource(sender As Object, e As PersistentObjectCancelEventArgs) Handles StorageRoster.FilterResource
        Dim resource As Resource = CType(e.Object, Resource)
        ' No filtering happens until the employee worktime storage has an appointments collection,
        ' so every resource stays visible.
        If StorageEmployeesWorktime.Appointments Is Nothing Then
            Return
        End If
        ' Employee grouping and function grouping run parallel chains: first the drag-box test,
        ' then the off-duty test, then the department-or-clinic test.
        If m_GroupBy = Enumerators.GroupByEnum.Employee Then
            ' The drag-box test applies only while m_DragBox is not empty.
            If m_DragBox <> Rectangle.Empty Then
                e.Cancel = FunctionIsNotFilledByEmployee(resource)
                If e.Cancel Then
                    Return
                End If
            End If
            ' Off-duty employees are hidden only when the "show employees off" box is unchecked.
            If Not CheckEditShowEmployeesOff.Checked Then
                e.Cancel = EmployeeIsNotWorking(resource)
                If e.Cancel Then
                    Return
                End If
            End If

            ' A non-empty department selection takes priority over the clinic selection. For
            ' example, with two departments selected and a clinic also set, only the department
            ' test decides. The clinic test runs only when the department list is Nothing or
            ' empty.
            If Not m_SelectedDepartmentsIds Is Nothing AndAlso m_SelectedDepartmentsIds.Count <> 0 Then
                e.Cancel = EmployeeIsNotInDepartmentsList(resource, StorageRoster)
            ElseIf Not m_SelectedClinic Is Nothing Then
                e.Cancel = EmployeeeIsNotInSelectedClinic(resource, StorageRoster)
            End If
        Else
            ' Function grouping mirrors the employee chain, but uses the function-specific tests
            ' and the "show functions off" check box.
            If m_DragBox <> Rectangle.Empty Then
                e.Cancel = EmployeeDoesNotFillTheFunction(resource)
                If e.Cancel Then
                    Return
                End If
            End If
            If Not CheckEditShowFunctionsOff.Checked Then
                e.Cancel = FunctionIsNotWorking(resource)
                If e.Cancel Then
                    Return
                End If
            End If
            ' Same priority as above: departments first, and the clinic only when no departments
            ' are selected.
            If Not m_SelectedDepartmentsIds Is Nothing AndAlso m_SelectedDepartmentsIds.Count <> 0 Then
                e.Cancel = FunctionIsNotInDepartmentsList(resource)
            ElseIf Not m_SelectedClinic Is Nothing Then
                e.Cancel = FunctionIsNotInSelectedClinic(resource, StorageRoster)
            End If
        End If
    End Sub


    ''' <summary>
    ''' Only acts on the roster ribbon page, but the active view is reconfigured on every page.
    ''' </summary>
    Private Sub CheckEditShowEmployeesOff_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditShowEmployeesOff.CheckedChanged
        ResetNavigationButtons()
        Dim selectedPageName As String = RibbonControl1.SelectedPage.Name
        If selectedPageName = RibbonPageRoster.Name Then
            If CheckEditShowEmployeesOff.Checked Then
                m_ShowOffDutyEmployees = True
            Else
                m_ShowOffDutyEmployees = False
            End If
            ' Rebinding happens after the flag is stored, so the new visibility setting is used.
            MapStorages()
            ' Detaching and reattaching the scheduler rebinds the resource list to it after
            ' MapStorages has rebuilt the storages.
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
            ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
        End If
        SchedulerActiveViewConfigure()
    End Sub

    ''' <summary>
    ''' Function counterpart of the employee off-duty toggle, with the same page check and rebind
    ''' sequence.
    ''' </summary>
    Private Sub CheckEditShowFunctionsOff_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditShowFunctionsOff.CheckedChanged
        ResetNavigationButtons()
        Dim selectedPageName As String = RibbonControl1.SelectedPage.Name
        If selectedPageName = RibbonPageRoster.Name Then
            If CheckEditShowFunctionsOff.Checked Then
                m_ShowOffDutyFunctions = True
            Else
                m_ShowOffDutyFunctions = False
            End If
            MapStorages()
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
            ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
        End If
        SchedulerActiveViewConfigure()
    End Sub

    ''' <summary>
    ''' Only acts on the worktime ribbon page. RefreshControls runs on every page.
    ''' </summary>
    Private Sub CheckEditShowDefaultWorktimes_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditShowDefaultWorktimes.CheckedChanged
        Dim selectedPageName As String = RibbonControl1.SelectedPage.Name
        If selectedPageName = RibbonPageWorkTime.Name Then
            If CheckEditShowDefaultWorktimes.Checked Then
                m_ShowDefaultWorktimes = True
            Else
                m_ShowDefaultWorktimes = False
            End If
            ' The resource filter picks which worktime storage the scheduler shows, and
            ' m_AppointmentType is set to match it.
            Dim gr As Enumerators.GroupByEnum = RosterResourceFilter1.SelectedResource
            If gr = Enumerators.GroupByEnum.Employee Then
                m_AppointmentType = AppointmentTypes.EmployeeWorkTime
                ' The storage swap is wrapped in BeginUpdate/EndUpdate so the scheduler redraws
                ' once, after the new storage is attached.
                SchedulerControl1.BeginUpdate()
                SchedulerControl1.Storage = StorageEmployeesWorktime
                SchedulerControl1.EndUpdate()
            Else
                m_AppointmentType = AppointmentTypes.FunctionWorktime
                SchedulerControl1.BeginUpdate()
                SchedulerControl1.Storage = StorageFunctionsWorkTime
                SchedulerControl1.EndUpdate()
            End If
        End If
        RefreshControls()
    End Sub

#End Region

#Region " General Methods "
    ''' <summary>
    ''' Resets the roster labels before reapplying the custom ones. The redraw is skipped once the
    ''' scheduler is gone or disposed.
    ''' </summary>
    Private Sub HandleCustomLabelsChanged()
        AppointmentService.ResetRosterLabels()
        SetCustomLabels()
        If Not SchedulerControl1 Is Nothing AndAlso Not SchedulerControl1.IsDisposed Then
            RefreshScheduler()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to employee list changes by refreshing the cache and marking three storages for
    ''' rebuild. The scheduler checks guard against running after the form has closed.
    ''' </summary>
    Private Sub HandleEmployeeListHasChanged()

        DataCache.UpdateAppointmentsCache()
        If Not SchedulerControl1 Is Nothing AndAlso Not SchedulerControl1.IsDisposed Then
            ' The cached function worktime list and the custom-draw interval are cleared so they
            ' are rebuilt from fresh data.
            m_WorkTimeFunctionAppointmentList = Nothing
            m_CustomDrawVisibleInteval = Nothing
            ' These flags are what let the guarded Map methods reload. Without them MapStorages
            ' would keep the old bindings.
            MyReloader.ReloadFunctionAppointments = True
            MyReloader.ReloadEmployeeAppointments = True
            MyReloader.ReloadEmployeeWorktime = True
            MapStorages()

            RefreshScheduler()
        End If
    End Sub


    ''' <summary>
    ''' Function counterpart of HandleEmployeeListHasChanged. Here the employee worktime list is
    ''' cleared and function worktime is flagged for reload.
    ''' </summary>
    Private Sub HandleFunctionListHasChanged()
        DataCache.UpdateAppointmentsCache()
        If Not SchedulerControl1 Is Nothing AndAlso Not SchedulerControl1.IsDisposed Then
            m_WorkTimeEmployeeAppointmentList = Nothing
            m_CustomDrawVisibleInteval = Nothing
            MyReloader.ReloadFunctionAppointments = True
            MyReloader.ReloadEmployeeAppointments = True
            MyReloader.ReloadFunctionWorktime = True
            MapStorages()

            RefreshScheduler()
        End If
    End Sub
    ''' <summary>
    ''' Reacts to database change notifications. Changes that arrive while the form is busy are only
    ''' recorded in m_PendingUpdates. Changes that arrive while an edit form is open are ignored
    ''' without being recorded.
    ''' </summary>
    Private Sub SqlChangeNotificationService1_SubscriptionHasChanged() Handles SqlChangeNotificationService.SubscriptionHasChanged
        If m_SuspendRefresh Then
            m_PendingUpdates = True
            Return
        End If
        ' The scheduler itself can refuse data refreshes, for example during an in-place
        ' operation. The update is then deferred like a suspended one.
        If Not SchedulerControl1.Services.SchedulerState.IsDataRefreshAllowed Then
            m_PendingUpdates = True
            Return
        End If

        ' Application.OpenForms is looked up by form name. If any of the three appointment edit
        ' forms is open, the reload is skipped so its data is not replaced while it is being
        ' edited.
        If Not Application.OpenForms.Item((GetType(RosterAppointmentEditForm).Name)) Is Nothing Then
            Return
        End If
        If Not Application.OpenForms.Item((GetType(HolidayAppointmentEditForm).Name)) Is Nothing Then
            Return
        End If
        If Not Application.OpenForms.Item((GetType(WorktimeAppointmentEditForm).Name)) Is Nothing Then
            Return
        End If

        ' While an update is pending, this handler does not reload on its own.
        If m_PendingUpdates Then
            Return
        End If

        ' Reloading only happens for a visible form with a live handle, because the scheduler
        ' calls below need a created control.
        If Me.Visible AndAlso Not Me.IsDisposed AndAlso Me.IsHandleCreated Then
            SchedulerControl1.BeginUpdate()
            Try
                DataCache.UpdateAppointmentsCache()
                ' Everything is reloaded, and then the page-change handler is called directly with
                ' Nothing arguments to re-apply the current page's storage setup.
                MyReloader.ReloadAll()
                RibbonControl1_SelectedPageChanged(Nothing, Nothing)
                DateNavigator1.Refresh()
            Catch ex As ArgumentException
                ' Only ArgumentException is caught here. Other exceptions propagate after the
                ' Finally block.
                XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' EndUpdate is paired with the BeginUpdate above even when reloading fails, so the
                ' scheduler never stays frozen.
                SchedulerControl1.EndUpdate()
                Me.Cursor = Cursors.Default
                ReturnSelectionToPreviousState()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Posts the redraw to the scheduler's message queue with BeginInvoke, so it runs after the
    ''' current event handler returns instead of inside it.
    ''' </summary>
    Private Sub RefreshScheduler()
        SchedulerControl1.BeginInvoke(DirectCast(AddressOf AsyncRefresh, MethodInvoker))
    End Sub

    Private Sub AsyncRefresh()
        ' Skipped entirely when the scheduler disallows data refresh. This request is not retried.
        If SchedulerControl1.Services.SchedulerState.IsDataRefreshAllowed Then
            SchedulerControl1.BeginUpdate()
            ' Refresh invalidates and repaints, and Update forces any invalidated areas to paint
            ' immediately.
            SchedulerControl1.Refresh()
            SchedulerControl1.Update()
            SchedulerControl1.EndUpdate()
        End If
    End Sub
#End Region

#Region " Mappings "
    ''' <summary>
    ''' Binds StorageRoster with one resource per function. Appointments use col_FunctionID as
    ''' ResourceId and carry the employee id as a custom field.
    ''' </summary>
    Private Sub MapRosterAppointmentsByFunction()
        ' Does nothing unless the function-appointments reload flag was set. The flag is cleared
        ' in Finally even if loading throws.
        If Not MyReloader.ReloadFunctionAppointments Then
            Return
        End If
        StorageRoster.BeginUpdate()
        Try
            m_RosterAppointmentList = New DBAppointmentList
            m_RosterAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.RosterByFunction))

            ' The old data source is detached before mappings change, so the storage does not read
            ' the previous list through the new mappings.
            StorageRoster.Appointments.DataSource = Nothing
            ' The function list is loaded only once and reused afterwards. MapFunctionsWorkTime
            ' binds this same list, so it depends on this method having filled it.
            If m_FunctionList Is Nothing Then
                m_FunctionList = New List(Of tbl_RosterFunction)
                m_FunctionList.AddRange(AppointmentService.GetActiveFunctionsReadOnly())
            End If
            With StorageRoster.Appointments
                ' ResourceSharing lets one appointment belong to more than one resource.
                .ResourceSharing = True
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.Label = "col_Label"
                .Mappings.Location = "col_Location"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Status = "col_Status"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
                .CustomFieldMappings.Clear()
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("UserID", "col_UserID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("SmsSent", "col_SmsIsSent"))
            End With
            With StorageRoster.Resources
                .Mappings.Id = "col_ID"
                .Mappings.Caption = "col_Name"
                .Mappings.Color = "col_Color"
                .ColorSaving = ColorSavingType.Color
            End With
            ' The data sources are attached last, after all mappings are in place, inside the
            ' BeginUpdate/EndUpdate pair.
            StorageRoster.Appointments.DataSource = m_RosterAppointmentList
            StorageRoster.Resources.DataSource = m_FunctionList
        Finally
            StorageRoster.EndUpdate()
            MyReloader.ReloadFunctionAppointments = False
        End Try
    End Sub

    ''' <summary>
    ''' Employee view of the same roster appointments. It loads the same RosterByFunction type, but
    ''' maps col_EmployeeID to ResourceId and keeps the function id as a custom field.
    ''' </summary>
    Private Sub MapRosterAppointmentsByEmployee()
        If Not MyReloader.ReloadEmployeeAppointments Then
            Return
        End If
        StorageRoster.BeginUpdate()
        Try
            m_RosterAppointmentList = New DBAppointmentList
            m_RosterAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.RosterByFunction).ToArray)
            StorageRoster.Appointments.DataSource = Nothing
            ' The employee list is loaded once from the active employees and reused.
            ' MapEmployeesWorkTime binds the same list as its resources.
            If m_EmployeeList Is Nothing Then
                m_EmployeeList = New List(Of tbl_RosterEmployee)
                m_EmployeeList.AddRange(m_Context.RosterEmployeeRepository.Instance.GetActiveEmployeeQList.ToArray)
            End If
            With StorageRoster.Appointments
                .ResourceSharing = True
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.Label = "col_Label"
                .Mappings.Location = "col_Location"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.ResourceId = "col_EmployeeID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Status = "col_Status"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
                .CustomFieldMappings.Clear()
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("UserID", "col_UserID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("SmsSent", "col_SmsIsSent"))
            End With
            With StorageRoster.Resources
                .Mappings.Id = "col_ID"
                ' Employee resources show ShortName here, while the worktime storage shows
                ' FullName.
                .Mappings.Caption = "ShortName"
                .Mappings.Color = "col_Color"
                .ColorSaving = ColorSavingType.Color
            End With
            StorageRoster.Appointments.DataSource = m_RosterAppointmentList
            StorageRoster.Resources.DataSource = m_EmployeeList
        Finally
            StorageRoster.EndUpdate()
            MyReloader.ReloadEmployeeAppointments = False
        End Try
    End Sub

    ''' <summary>
    ''' Binds the function worktime storage to the functions list and to FunctionWorktime
    ''' appointments, guarded by the ReloadFunctionWorktime flag.
    ''' </summary>
    Private Sub MapFunctionsWorkTime()
        If Not MyReloader.ReloadFunctionWorktime Then
            Return
        End If
        StorageFunctionsWorkTime.BeginUpdate()
        Try
            With StorageFunctionsWorkTime.Appointments
                .ResourceSharing = True
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.Label = "col_Label"
                .Mappings.Location = "col_Location"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Status = "col_Status"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
                .CustomFieldMappings.Clear()
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            End With
            With StorageFunctionsWorkTime.Resources
                .Mappings.Id = "col_ID"
                .Mappings.Caption = "col_Name"
                .Mappings.Color = "col_Color"
                .ColorSaving = ColorSavingType.Color
            End With
            m_WorkTimeFunctionAppointmentList = New DBAppointmentList
            m_WorkTimeFunctionAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.FunctionWorktime))
            ' Resources are attached before appointments here, and m_FunctionList must already be
            ' loaded for any functions to appear.
            StorageFunctionsWorkTime.Resources.DataSource = m_FunctionList
            StorageFunctionsWorkTime.Appointments.DataSource = m_WorkTimeFunctionAppointmentList
        Finally
            StorageFunctionsWorkTime.EndUpdate()
            MyReloader.ReloadFunctionWorktime = False
        End Try
    End Sub

    ''' <summary>
    ''' Binds the employee worktime storage with employee resources and EmployeeWorkTime
    ''' appointments. Only Id, Caption and Image are mapped for these resources.
    ''' </summary>
    Private Sub MapEmployeesWorkTime()
        If Not MyReloader.ReloadEmployeeWorktime Then
            Return
        End If
        StorageEmployeesWorktime.BeginUpdate()
        Try
            With StorageEmployeesWorktime.Appointments
                .ResourceSharing = True
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.Label = "col_Label"
                .Mappings.Location = "col_Location"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.ResourceId = "col_EmployeeID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Status = "col_Status"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
                .CustomFieldMappings.Clear()
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            End With
            With StorageEmployeesWorktime.Resources
                '---- if i have to add more fields to the employee resource, here i need to add
                .Mappings.Id = "col_ID"
                .Mappings.Caption = "FullName"
                .Mappings.Image = "col_Image"
            End With
            ' A new list object is created on every reload, so storage rows never alias the
            ' previously bound list.
            m_WorkTimeEmployeeAppointmentList = New DBAppointmentList
            m_WorkTimeEmployeeAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.EmployeeWorkTime))
            StorageEmployeesWorktime.Resources.DataSource = m_EmployeeList
            StorageEmployeesWorktime.Appointments.DataSource = m_WorkTimeEmployeeAppointmentList
        Finally
            StorageEmployeesWorktime.EndUpdate()
            MyReloader.ReloadEmployeeWorktime = False
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other Map methods, this one has no reload flag and rebuilds the public holidays
    ''' list on every call. Only the appointments data source is assigned here.
    ''' </summary>
    Private Sub MapPublicHolidays()
        StoragePublicHolidays.BeginUpdate()
        Try
            With StoragePublicHolidays.Appointments
                .ResourceSharing = True
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Description = "col_Description"
                .Mappings.End = "col_EndDate"
                .Mappings.Label = "col_Label"
                .Mappings.Location = "col_Location"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Status = "col_Status"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
                .CustomFieldMappings.Clear()
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            End With
            With StoragePublicHolidays.Resources
                .Mappings.Id = "col_ID"
                .Mappings.Caption = "col_Name"
                .Mappings.Color = "col_Color"
            End With
            m_PublicHolidaysAppointmentList = New DBAppointmentList
            m_PublicHolidaysAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.PublicHolidays))
            StoragePublicHolidays.Appointments.DataSource = m_PublicHolidaysAppointmentList
        Finally
            StoragePublicHolidays.EndUpdate()
        End Try
    End Sub
#End Region

End Class

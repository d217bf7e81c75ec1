' Builds the DevExpress scheduler storages behind the appointments form and loads the public
' holidays. Each Map method first checks its own reload flag on MyReloader and returns at once
' when it is not set. Otherwise it creates a new SchedulerStorage, maps data columns onto
' appointment and resource fields, loads appointments of fixed types from AppointmentService,
' binds the lists and clears the flag. Only the two client-appointment methods attach their
' storage to SchedulerControl1. The function and employee resource lists are rebuilt here only by
' the two worktime methods, so those must run before the other maps for their resources to be
' present.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports Torritix.Common
Imports Torritix.Common.Bll
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Model
Imports Torritix.Controls
Imports Torritix.Controls.MultiColumnGridLookupEditBase
Imports Torritix.Data
Imports Torritix.Utility

Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm


    ''' <summary>
    ''' Loads client appointments and blocked time, grouped by function, into a new storage that
    ''' becomes the control's active storage; the resources come from whatever m_FunctionList
    ''' currently holds.
    ''' </summary>
    Private Sub MapCustomerAppointmentsByFunction()

        ' The flag makes repeated calls cheap: the storage is rebuilt only when something has
        ' asked for a reload.
        If Not MyReloader.ReloadFunctionAppointments Then Exit Sub

        ' A new storage on each reload means no mappings or records from the previous load remain;
        ' the field now points at the new instance.
        StorageClientAppointments = New DevExpress.XtraScheduler.SchedulerStorage()

        With StorageClientAppointments
            ' Storage updates are batched until the EndUpdate in Finally, so the scheduler
            ' refreshes once and the storage is not left in update mode if loading throws.
            .BeginUpdate()

            Try
                ' Control layout and updates stay suspended until the matching calls in Finally,
                ' which run on success and on failure.
                SchedulerControl1.SuspendLayout()
                SchedulerControl1.BeginUpdate()
                ' The form-level list is replaced, so other code reading m_AppointmentList sees
                ' the client appointments from this load.
                m_AppointmentList = New DBAppointmentList

                ' Only these two appointment types go into this view; the employee variant also
                ' includes rescheduled client appointments.
                Dim aptTypeList As New List(Of AppointmentTypes) From
                {
                    AppointmentTypes.Client_Appointments,
                    AppointmentTypes.Blocked_Time
                    }

                ' Data sources are detached before the mappings are set, so binding happens only
                ' after every field name is in place.
                .Appointments.DataSource = Nothing
                .Resources.DataSource = Nothing

                With .Appointments
                    ' With resource sharing on, one appointment can belong to more than one
                    ' resource, and the ResourceId mapping is read as a resource id collection.
                    .ResourceSharing = True

                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.Description = "col_Description"
                    .Mappings.End = "col_EndDate"
                    .Mappings.Label = "col_Label"
                    .Mappings.Location = "col_Location"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.ReminderInfo = "col_ReminderInfo"
                    ' Grouping by function: each appointment's col_FunctionID is matched against
                    ' col_ID of the function rows bound as resources.
                    .Mappings.ResourceId = "col_FunctionID"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Status = "col_Status"
                    .Mappings.Subject = "col_Subject"
                    .Mappings.Type = "col_Type"
                    .CustomFieldMappings.Clear()
                    ' Custom fields are read back by the first name given here, e.g. an
                    ' appointment's CustomFields("ID") returns its col_ID value.
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("CustomerID", "col_CustomerID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AnimalID", "col_AnimalID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("LinkedAppointments", "col_LinkedAppointments"))
                    ' The source property has no col_ prefix, unlike most mapped columns;
                    ' IsValidated and TaskID below follow the same pattern.
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("BelongsToOppositeGroup", "BelongsToOppositeGroup"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("UserID", "col_UserID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("SmsSent", "col_SmsIsSent"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("VisitEnded", "col_VisitEnded"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("IsValidated", "IsValidated"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("TaskID", "TaskID"))
                End With

                With .Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "col_Name"
                    .Mappings.Color = "col_Color"
                    ' Resource colours in col_Color are read as ARGB integers.
                    .ColorSaving = ColorSavingType.ArgbColor
                End With

                ' The service returns every appointment of the listed types, with no date range
                ' applied here.
                m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByTypes(aptTypeList))

                ' associate storage with its records
                StorageClientAppointments.Resources.DataSource = m_FunctionList
                ' Both data sources are bound inside the storage's BeginUpdate, so the scheduler
                ' loads them together when EndUpdate runs.
                StorageClientAppointments.Appointments.DataSource = m_AppointmentList

                ' The flag is cleared only after binding succeeds; if anything above throws, it
                ' stays set and the next call tries again.
                MyReloader.ReloadFunctionAppointments = False
                ' Attaching this storage replaces whichever storage the control was showing
                ' before.
                SchedulerControl1.Storage = StorageClientAppointments

                ' Runs against the storage that was just attached.
                SetCustomLabels()
            Finally
                .EndUpdate()
                SchedulerControl1.ResumeLayout()
                SchedulerControl1.EndUpdate()
                ' Set in Finally, so custom statuses are marked for reload even when the mapping
                ' failed.
                mReloadCustomStatuses = True
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Same as the function view, but appointments are grouped by employee; FunctionID turns into a
    ''' custom field, and the employee list supplies captions and images.
    ''' </summary>
    Private Sub MapCustomerAppointmentsByEmployee()

        If Not MyReloader.ReloadEmployeeAppointments Then Exit Sub

        StorageClientAppointments = New DevExpress.XtraScheduler.SchedulerStorage()

        With StorageClientAppointments
            .BeginUpdate()

            Try
                SchedulerControl1.SuspendLayout()
                SchedulerControl1.BeginUpdate()
                m_AppointmentList = New DBAppointmentList

                ' Adds rescheduled client appointments, which the function view leaves out.
                Dim aptTypeList As New List(Of AppointmentTypes) From
                {
                    AppointmentTypes.Client_Appointments,
                    AppointmentTypes.Rescheduled_Client_Appointments,
                    AppointmentTypes.Blocked_Time
                    }

                .Appointments.DataSource = Nothing
                .Resources.DataSource = Nothing

                With .Appointments
                    .ResourceSharing = True

                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.Description = "col_Description"
                    .Mappings.End = "col_EndDate"
                    .Mappings.Label = "col_Label"
                    .Mappings.Location = "col_Location"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.ReminderInfo = "col_ReminderInfo"
                    ' The resource key is now the employee, so col_EmployeeID decides which column
                    ' an appointment appears in.
                    .Mappings.ResourceId = "col_EmployeeID"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Status = "col_Status"
                    .Mappings.Subject = "col_Subject"
                    .Mappings.Type = "col_Type"
                    .CustomFieldMappings.Clear()
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                    ' Carried as a custom field so the function is still readable from the
                    ' appointment while the employee is the resource.
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("CustomerID", "col_CustomerID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AnimalID", "col_AnimalID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("LinkedAppointments", "col_LinkedAppointments"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("BelongsToOppositeGroup", "BelongsToOppositeGroup"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("UserID", "col_UserID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("SmsSent", "col_SmsIsSent"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("VisitEnded", "col_VisitEnded"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("IsValidated", "IsValidated"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("TaskID", "TaskID"))
                End With

                With StorageClientAppointments.Resources

                    .Mappings.Id = "col_ID"
                    ' Employee captions come from ShortName, a property without the col_ prefix.
                    .Mappings.Caption = "ShortName"
                    ' Employee resources show an image from col_Image; no colour mapping is set
                    ' for them.
                    .Mappings.Image = "col_Image"
                End With

                m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByTypes(aptTypeList))

                ' associate storage with its records
                StorageClientAppointments.Resources.DataSource = m_EmployeeList
                StorageClientAppointments.Appointments.DataSource = m_AppointmentList

                ' toggle the flag
                MyReloader.ReloadEmployeeAppointments = False
                ' Replaces the control's current storage with the employee-grouped one.
                SchedulerControl1.Storage = StorageClientAppointments

                SetCustomLabels()
            Finally
                .EndUpdate()
                SchedulerControl1.ResumeLayout()
                SchedulerControl1.EndUpdate()
                mReloadCustomStatuses = True
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Builds StorageFunctionWorktime from functional worktime appointments and rebuilds
    ''' m_FunctionList with the active functions, the list the function-based maps bind as
    ''' resources; the storage is not attached to the control here.
    ''' </summary>
    Private Sub MapWorktimeByFunction()

        If Not MyReloader.ReloadFunctionWorktime Then Exit Sub

        StorageFunctionWorktime = New DevExpress.XtraScheduler.SchedulerStorage()
        With StorageFunctionWorktime
            .BeginUpdate()

            Try
                SchedulerControl1.SuspendLayout()
                SchedulerControl1.BeginUpdate()
                ' This local list hides the form field of the same name, so the field keeps the
                ' client appointments loaded elsewhere.
                Dim m_AppointmentList = New DBAppointmentList
                ' Replacing the list means storages already bound to the old list keep the old
                ' function rows until they are remapped.
                m_FunctionList = New List(Of tbl_RosterFunction)

                With StorageFunctionWorktime.Appointments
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
                    ' Only two custom fields are mapped here; the other appointment values are not
                    ' exposed as custom fields in this storage.
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                End With

                With StorageFunctionWorktime.Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "col_Name"
                    .Mappings.Color = "col_Color"
                    .ColorSaving = ColorSavingType.ArgbColor
                End With

                ' Only the Functional_Worktime type is loaded into this storage.
                m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.Functional_Worktime))
                ' ToArray gives AddRange an array of the active functions.
                m_FunctionList.AddRange(AppointmentService.GetActiveFunctionsReadOnly.ToArray)

                ' Associate storage with its records
                StorageFunctionWorktime.Resources.DataSource = m_FunctionList
                StorageFunctionWorktime.Appointments.DataSource = m_AppointmentList

                MyReloader.ReloadFunctionWorktime = False

            Catch ex As Exception
                ' Rethrows with the original stack; the Finally block still ends the updates
                ' first.
                Throw

            Finally
                .EndUpdate()
                SchedulerControl1.ResumeLayout()
                SchedulerControl1.EndUpdate()
            End Try

        End With

    End Sub

    ''' <summary>
    ''' Employee counterpart of MapWorktimeByFunction: builds StorageEmployeeWorktime from Worktime
    ''' appointments and rebuilds m_EmployeeList, which the employee-based maps bind as resources.
    ''' </summary>
    Private Sub MapWorktimeByEmployee()

        If Not MyReloader.ReloadEmployeeWorktime Then Exit Sub

        StorageEmployeeWorktime = New DevExpress.XtraScheduler.SchedulerStorage()

        With StorageEmployeeWorktime
            .BeginUpdate()

            Try
                SchedulerControl1.SuspendLayout()
                SchedulerControl1.BeginUpdate()
                ' Local list; the form's m_AppointmentList field is left untouched.
                Dim m_AppointmentList = New DBAppointmentList
                ' The employee list gets a new instance, so storages bound earlier still point at
                ' the previous list.
                m_EmployeeList = New List(Of tbl_RosterEmployee)

                With StorageEmployeeWorktime.Appointments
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
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                End With

                With StorageEmployeeWorktime.Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "ShortName"
                End With

                ' Uses the Worktime type, whereas the function view loads Functional_Worktime.
                m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.Worktime))
                ' Fills the shared employee list with active employees only.
                m_EmployeeList.AddRange(AppointmentService.GetActiveEmployeeQList.ToArray)

                ' associate storage with its records
                StorageEmployeeWorktime.Resources.DataSource = m_EmployeeList
                StorageEmployeeWorktime.Appointments.DataSource = m_AppointmentList

                MyReloader.ReloadEmployeeWorktime = False

            Finally
                .EndUpdate()
                SchedulerControl1.ResumeLayout()
                SchedulerControl1.EndUpdate()
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Loads Function_Appointment records into the roster storage grouped by function, binding the
    ''' shared m_FunctionList as resources; the control is not switched to this storage here.
    ''' </summary>
    Private Sub MapRosterByFunction()

        If Not MyReloader.ReloadFunctionRosterAppointments Then Exit Sub

        ' Local list, separate from the form field of the same name.
        Dim m_AppointmentList As DBAppointmentList

        SchedulerControl1.SuspendLayout()
        SchedulerControl1.BeginUpdate()
        ' Created after the control is suspended, unlike the client maps, which create the storage
        ' first.
        StorageRosterAppointmentsByFunction = New DevExpress.XtraScheduler.SchedulerStorage()

        With StorageRosterAppointmentsByFunction
            .BeginUpdate()

            Try

                ' Hier op de appointments
                m_AppointmentList = New DBAppointmentList

                With .Appointments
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
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                End With

                ' Hier op de resources
                With .Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "col_Name"
                    .Mappings.Color = "col_Color"
                    .ColorSaving = ColorSavingType.ArgbColor
                End With

                ' Roster entries are the Function_Appointment type.
                m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.Function_Appointment))

                ' associate storage with its records
                .Resources.DataSource = m_FunctionList
                ' The storage's own EndUpdate in Finally loads both bindings together.
                .Appointments.DataSource = m_AppointmentList

                ' Reached only if loading and binding succeed, so a failure leaves the roster
                ' flagged for reload.
                MyReloader.ReloadFunctionRosterAppointments = False

            Finally
                .EndUpdate()
                SchedulerControl1.ResumeLayout()
                SchedulerControl1.EndUpdate()
            End Try
        End With

    End Sub

    ''' <summary>
    ''' Same Function_Appointment records as the function roster, grouped by col_EmployeeID and
    ''' bound to the shared m_EmployeeList.
    ''' </summary>
    Private Sub MapRosterByEmployee()

        If Not MyReloader.ReloadEmployeeRosterAppointments Then Exit Sub

        Dim m_AppointmentList As DBAppointmentList

        Try
            SchedulerControl1.SuspendLayout()
            SchedulerControl1.BeginUpdate()

            m_AppointmentList = New DBAppointmentList()

            ' Created inside the Try, so the Finally block's EndUpdate runs on this new instance.
            StorageRosterAppointmentsByEmployee = New DevExpress.XtraScheduler.SchedulerStorage()
            StorageRosterAppointmentsByEmployee.BeginUpdate()

            With StorageRosterAppointmentsByEmployee.Appointments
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
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            End With

            With StorageRosterAppointmentsByEmployee.Resources
                .Mappings.Id = "col_ID"
                ' Only id and caption are mapped for employees here; no colour or image.
                .Mappings.Caption = "ShortName"
            End With

            ' Loads the same appointment type as MapRosterByFunction; only the resource grouping
            ' differs.
            m_AppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.Function_Appointment))

            ' associate storage with its records
            StorageRosterAppointmentsByEmployee.Resources.DataSource = m_EmployeeList
            StorageRosterAppointmentsByEmployee.Appointments.DataSource = m_AppointmentList

            ' Cleared only after both data sources are bound.
            MyReloader.ReloadEmployeeRosterAppointments = False

        Finally
            StorageRosterAppointmentsByEmployee.EndUpdate()
            SchedulerControl1.ResumeLayout()
            SchedulerControl1.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the scheduler's work days from standard weekdays plus public holiday appointments,
    ''' and turns on holiday highlighting in the date navigator.
    ''' </summary>
    Private Sub MapPublicHolidays()

        If Not MyReloader.ReloadPublicHolidays Then Exit Sub

        ' A new cell style provider is attached to the date navigator on each reload.
        DateNavigatorSelectDates.CellStyleProvider = New CalendarCellStyleProvider(Me.DateNavigatorSelectDates)

        ' Kept in a form field, so the holiday appointments stay available after this method
        ' returns.
        m_PublicHolidaysAppointmentList = New DBAppointmentList
        m_PublicHolidaysAppointmentList.AddRange(AppointmentService.GetAppointmentsByType(AppointmentTypes.Public_Holidays))

        ' The handler is detached so it cannot run while the work days are cleared and rebuilt,
        ' and is attached again once the batch ends.
        RemoveHandler SchedulerControl1.VisibleIntervalChanged, AddressOf SchedulerControl1_VisibleIntervalChanged
        SchedulerControl1.BeginUpdate()
        ' Clearing first stops repeated reloads from adding the same holidays twice.
        SchedulerControl1.WorkDays.Clear()

        ' WeekDays.WorkDays covers Monday to Friday; each holiday is added on top as a dated
        ' exception.
        SchedulerControl1.WorkDays.Add(WeekDays.WorkDays)
        For Each aptPubHol In m_PublicHolidaysAppointmentList
            ' Each holiday takes its date from the appointment's start and its display name from
            ' the subject.
            SchedulerControl1.WorkDays.Add(New DevExpress.Schedule.Holiday(aptPubHol.col_StartDate, aptPubHol.col_Subject))
        Next
        SchedulerControl1.EndUpdate()
        AddHandler SchedulerControl1.VisibleIntervalChanged, AddressOf SchedulerControl1_VisibleIntervalChanged

        ' Highlighting uses the holiday entries just added to the scheduler's work days.
        DateNavigatorSelectDates.HighlightHolidays = True
    End Sub

    ''' <summary>
    ''' Handles the search handler's FillSubject event by setting the subject from the customer and
    ''' animal editors, e.g. customer text only gives the customer text, customer plus animal gives
    ''' GetSubjectDetails, and an animal with no customer gives an empty subject.
    ''' </summary>
    Private Sub FillSubject() Handles m_CustomerAndAnimalSearchHandler.FillSubject
        Try
            ' And is not short-circuiting, so both Text lengths are read in every branch test.
            If SearchableGridLookUpEditCustomer.Text.Length > 0 And PopupContainerEditAnimal.Text.Length = 0 Then
                TextEditSubject.Text = SearchableGridLookUpEditCustomer.Text
            ElseIf SearchableGridLookUpEditCustomer.Text.Length > 0 And PopupContainerEditAnimal.Text.Length > 0 Then
                TextEditSubject.Text = GetSubjectDetails()
            Else
                ' Reached when the customer text is empty, whatever the animal editor holds.
                TextEditSubject.Text = String.Empty
            End If

        Finally
            ' Workaround to avoid cursor of Subject after FillSubject
            MemoEditDescription.Focus()
        End Try
    End Sub

End Class

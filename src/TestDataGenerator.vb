' Windows Forms tool that fills the roster database with test appointments by copying existing
' ones across a chosen date range. Pressing Run picks one of the five appointment kinds handled in
' the Run handler. The matching Add method first binds the shared StorageTestData scheduler
' storage to that kind's rows and resources through a Map method, then GenerateData copies the
' loaded appointments day by day into the same storage. Each copy added to the storage raises
' AppointmentsInserted, which queues its underlying row, and GenerateData ends with one
' Accessor.SubmitChanges that writes them all. Every copy gets a marker text in its description,
' which Reset uses to delete the generated rows again.
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports TorriTix.Data
''' <summary>
''' All generation works on the single StorageTestData storage, so each run remaps it and replaces
''' the mappings and data sources left by the previous run.
''' </summary>
Public Class TestDataGenerator
    Private RosterFunctionEmployeeRelations As Dictionary(Of Integer, Integer)
    Private vContext As RosterDataContextHelper

#Region "Methods"

    ''' <summary>
    ''' Fills the type combo once when the form loads, so a kind can be chosen before Run is
    ''' pressed.
    ''' </summary>
    Private Sub TestDataGenerator_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitTypeCombo()
    End Sub

    Private Sub InitTypeCombo()
        Dim vAppontmentType As AppointmentTypes

        Try

            ' Each AppointmentTypes value becomes a combo item in enum order; the items are the
            ' enum values themselves, which the Run handler turns back into numbers with CInt.
            For Each vAppontmentType In [Enum].GetValues(GetType(AppointmentTypes))

                With CType(Me.ComboBoxEditTypeAppointments.Properties, DevExpress.XtraEditors.Repository.RepositoryItemComboBox)
                    .Items.Add(vAppontmentType)
                End With

            Next

        Catch ex As Exception
            Throw ex
        Finally

        End Try

    End Sub

    Private Sub SimpleButtonRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRun.Click
        ' Empties the storage before the chosen Map method rebinds it, so no appointments from a
        ' previous run remain in it.
        Me.StorageTestData.Appointments.Clear()
        ' The progress item is shown and Run and Reset are disabled for the length of the run; the
        ' Finally block below restores this state whether generation succeeds or throws.
        Me.LayoutControlItemProgress.ContentVisible = True
        Me.SimpleButtonRun.Enabled = False
        Me.SimpleButtonReset.Enabled = False
        Me.SimpleButtonCancel.Enabled = True
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The selected item is an AppointmentTypes value; CInt compares it with each enum
            ' member to pick the Add method for that kind.
            Select Case CInt(Me.ComboBoxEditTypeAppointments.SelectedItem)
                Case AppointmentTypes.Roster

                    Me.AddRosterAppointments()

                Case AppointmentTypes.EmployeeWorktime

                    Me.AddEmployeeWorktimeAppointments()

                Case AppointmentTypes.FunctionWorktime

                    Me.AddFunctionWorkTimeAppointments()

                Case AppointmentTypes.Customer

                    Me.AddCustomerAppointments()

                Case AppointmentTypes.Private

                    Me.AddPrivateAppointments()

            End Select
        Finally
            ' Runs even after an exception, so the form never stays with the wait cursor and
            ' disabled buttons; it also hides the saving label that GenerateData shows, while the
            ' exception itself still propagates.
            Me.Cursor = Cursors.Default
            Me.LayoutControlItemProgress.ContentVisible = False
            Me.LayoutControlItemSavingData.ContentVisible = False
            Me.SimpleButtonRun.Enabled = True
            Me.SimpleButtonReset.Enabled = True
            Me.SimpleButtonCancel.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Restores the idle button state: Run and Reset enabled, Cancel disabled.
    ''' </summary>
    Private Sub SimpleButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonCancel.Click
        Me.SimpleButtonRun.Enabled = True
        Me.SimpleButtonReset.Enabled = True
        Me.SimpleButtonCancel.Enabled = False
    End Sub
    Private Sub SimpleButtonReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonReset.Click
        ' No is the default button, so pressing Enter on the prompt deletes nothing.
        If XtraMessageBox.Show("Delete all test appointments?", "Delete Appointments", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' Matches every row whose description contains the marker text GenerateData appends to
        ' each copy, wherever in the description it appears; any other row holding the same text
        ' is deleted as well.
        Dim vSqlQuery As String = "DELETE dbo.tbl_RosterAppointments WHERE col_Description LIKE '%Tool Generated Test Data%'"
        ' ExecuteCommand returns the number of affected rows, which is shown as the count of
        ' deleted appointments.
        XtraMessageBox.Show(Accessor.Context(True).ExecuteCommand(vSqlQuery).ToString & " appointments has been deleted", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Raised by the storage after appointments are added to it, including each copy that
    ''' GenerateData adds.
    ''' </summary>
    Private Sub StorageTestData_AppointmentsInserted(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectsEventArgs) Handles StorageTestData.AppointmentsInserted
        Dim vAppointment As DevExpress.XtraScheduler.Appointment
        Dim vSourceAppointment As tbl_RosterAppointment
        Dim vLinkedAppointments As String

        For Each vAppointment In e.Objects
            vLinkedAppointments = String.Empty
            ' GetSourceObject returns the data object behind the appointment, a
            ' tbl_RosterAppointment from the DBAppointmentList bound by the Map methods; the cast
            ' fails if the storage is bound to another row type.
            vSourceAppointment = CType(vAppointment.GetSourceObject(Me.StorageTestData), tbl_RosterAppointment)
            ' Only queues the row; nothing reaches the database until GenerateData calls
            ' Accessor.SubmitChanges after all copies are added.
            Accessor.Appointments(True).InsertOnSubmit(vSourceAppointment)
            If vSourceAppointment.col_LinkedAppointments <> Nothing Then

            End If

        Next

    End Sub
    ''' <summary>
    ''' Copies every appointment currently in StorageTestData forward across the days from the From
    ''' date to the End date, then saves the copies in one submit. It relies on a Map method having
    ''' bound the storage first, since it reads the ID custom field and needs AppointmentsInserted
    ''' to reach tbl_RosterAppointment rows.
    ''' </summary>
    Private Sub GenerateData()
        Dim vCount As Integer
        Dim vStartDate, vStoreDate, vEndDate As Date
        Dim vCounter, vCounter2 As Integer
        Dim vAddedAppointments As Integer
        Dim vList As List(Of String)
        Dim vAppointment As Appointment


        vStartDate = Me.DateEditFromDate.DateTime.Date
        vEndDate = Me.DateEditEndDate.DateTime.Date
        vList = New List(Of String)
        vAddedAppointments = 0
        ' Whole days between the two dates, their time parts dropped above; this is the number of
        ' day offsets tried per source appointment. If the End date is not after the From date the
        ' inner loop never runs and nothing is added.
        vCount = (vEndDate.Subtract(vStartDate).Days)

        ' One progress step per source appointment and day offset, matching the increments in the
        ' nested loop, weekend offsets included.
        SetupProgresBar(vCount * Me.StorageTestData.Appointments.Items.Count)

        ' Walks the original items backwards from a count fixed when the loop starts; copies are
        ' appended after them, so no copy is itself copied again within this run.
        For vCounter = Me.StorageTestData.Appointments.Items.Count - 1 To 0 Step -1
            ' vCounter2 is the day offset, starting at 1 so the source day itself is never
            ' duplicated.
            For vCounter2 = 1 To vCount

                ' Incremented before the weekend test, so skipped days still advance the bar and
                ' it reaches its maximum.
                Me.ProgressBarControl.Increment(1)
                Me.ProgressBarControl.Refresh()
                If Me.CheckEditWorkdaysOnly.Checked Then
                    ' The weekday comes from the From date plus the offset, not from the
                    ' appointment's own start. Example: From date a Monday and End date the next
                    ' Monday give vCount 7; with Workdays only checked, offsets 5 and 6 fall on
                    ' Saturday and Sunday and are skipped, leaving offsets 1, 2, 3, 4 and 7, so
                    ' five copies per single appointment.
                    If vStartDate.AddDays(vCounter2).DayOfWeek = DayOfWeek.Saturday Or _
                        vStartDate.AddDays(vCounter2).DayOfWeek = DayOfWeek.Sunday Then
                        Continue For
                    End If
                End If

                vAppointment = Me.StorageTestData.CreateAppointment(AppointmentType.Normal)
                ' The appointment that gets added is a copy of the source item, so the stored
                ' source keeps its original dates.
                vAppointment = Me.StorageTestData.Appointments.Items(vCounter).Copy

                ' Single appointments are copied once per day offset; a recurring series is
                ' handled at most once in total, in the Else branch.
                If vAppointment.RecurrenceInfo Is Nothing Then
                    ' Shifting Start places the copy vCounter2 days after its source.
                    vAppointment.Start = vAppointment.Start.AddDays(vCounter2)
                    ' The marker is appended with no separator; it is the text Reset later
                    ' searches for.
                    vAppointment.Description += "Tool Generated Test Data"
                    Me.StorageTestData.Appointments.Add(vAppointment)
                    vAddedAppointments += 1
                Else
                    ' End of the source series; only a series ending on or before the End date is
                    ' continued.
                    vStoreDate = vAppointment.RecurrenceInfo.End

                    If vStoreDate <= vEndDate Then
                        ' The ID custom field, mapped by every Map method, keeps each series from
                        ' being continued more than once, even though this branch is reached on
                        ' every day offset.
                        If vList.Contains(vAppointment.CustomFields("ID").ToString) = False Then
                            vList.Add(vAppointment.CustomFields("ID").ToString)

                            ' The copy resumes the day after the old series ended and runs up to
                            ' the End date, so the two series together cover the range without
                            ' overlap. Example: a series ending on the 10th with the End date on
                            ' the 20th gets a copy running from the 11th to the 20th.
                            vAppointment.RecurrenceInfo.Start = vStoreDate.AddDays(1)
                            vAppointment.RecurrenceInfo.End = vEndDate
                            vAppointment.Description += "Tool Generated Test Data"

                            Me.StorageTestData.Appointments.Add(vAppointment)
                            ' A continued series counts as one added appointment, however many
                            ' occurrences it has.
                            vAddedAppointments += 1

                        End If


                    End If

                End If
            Next

        Next

        ' Loop done; the bar is cleared and the saving label shown while the queued rows are
        ' written.
        Me.ProgressBarControl.Reset()

        Me.LayoutControlItemSavingData.ContentVisible = True

        ' Repaints the form so the saving label is visible before SubmitChanges holds the UI
        ' thread.
        Me.Refresh()
        ' Writes all rows queued by AppointmentsInserted in one submit; if it throws, the Run
        ' handler's Finally still restores the form.
        Accessor.SubmitChanges()
        ' Reports the copies added to the storage in this run, one per copied single appointment
        ' and one per continued series.
        XtraMessageBox.Show(vAddedAppointments.ToString & " appointments has  been added", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    ''' <summary>
    ''' Roster run: binds the storage to roster appointments of the From date with functions as
    ''' resources, copies them, then raises RosterScheduleHasChanged through
    ''' InterScheduleCommunication.
    ''' </summary>
    Private Sub AddRosterAppointments()

        Me.MapRosterStorage()

        Me.GenerateData()

        InterScheduleCommunication.RaiseRosterScheduleHasChanged()

    End Sub
    ''' <summary>
    ''' Customer run: passes True, so customer appointments are always mapped by function before
    ''' copying.
    ''' </summary>
    Private Sub AddCustomerAppointments()

        Me.MapCustomerAppointmentsStorage(True)

        Me.GenerateData()


        InterScheduleCommunication.RaiseCustomerScheduleHasChanged()

    End Sub

    ''' <summary>
    ''' Private run: binds private appointments of the From date with employees as resources, then
    ''' copies them.
    ''' </summary>
    Private Sub AddPrivateAppointments()

        Me.MapPrivateAppointmentStorage()

        Me.GenerateData()


    End Sub

    ''' <summary>
    ''' Employee worktime run. The storage is mapped before the employee check, so when no employees
    ''' exist the storage is left bound but nothing is copied and no event is raised.
    ''' </summary>
    Private Sub AddEmployeeWorktimeAppointments()

        Me.MapEmployeeWorkTimeStorage()


        ' When the employee table is empty the run stops with a message before any copying.
        If Accessor.Employees(True).Count = 0 Then
            XtraMessageBox.Show("Add employees before trying to add employee worktimes.")
            Exit Sub
        End If

        Me.GenerateData()

        InterScheduleCommunication.RaiseWorktimeHasChanged()

    End Sub

    ''' <summary>
    ''' Function worktime run; as with employees, mapping happens first and the run stops with a
    ''' message when no functions exist.
    ''' </summary>
    Private Sub AddFunctionWorkTimeAppointments()

        Me.MapFunctionWorktimeStorage()

        If Accessor.Functions(True).Count = 0 Then
            XtraMessageBox.Show("Add functions before trying to add function worktimes.")
            Exit Sub
        End If

        Me.GenerateData()

        InterScheduleCommunication.RaiseWorktimeHasChanged()


    End Sub

    ''' <summary>
    ''' Builds two daily patterns for one resource: 08:00 for 4 hours and 12:30 for 3 hours 30
    ''' minutes, that is until 12:00 and 16:00, on workdays with no end date. The time of day is
    ''' formed by removing only the hour of the From date, so minutes carry over: a From time of
    ''' 09:15 gives 08:15 and 12:45.
    ''' </summary>
    Private Sub AddRecurrentWorktimes(ByVal pResourceId As Integer, ByVal pDescription As String, Optional ByVal pSubject As String = "Worktime")
        Dim vCount As Integer

        For vCount = 0 To 1
            ' CreateAppointment with AppointmentType.Pattern gives an appointment that carries a
            ' recurrence pattern, configured below.
            Dim apt2 As Appointment = Me.StorageTestData.CreateAppointment(AppointmentType.Pattern)

            With apt2
                ' BeginUpdate and EndUpdate batch the changes, so the appointment is updated once
                ' after Start, Duration and the recurrence are all set.
                .BeginUpdate()
                If vCount = 0 Then
                    .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(8)
                    .Duration = New TimeSpan(4, 0, 0)
                Else
                    .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(12).AddMinutes(30)
                    .Duration = New TimeSpan(3, 30, 0)
                End If
                .ResourceIds.Add(pResourceId)
                .AllDay = False
                .LabelId = 0
                .Subject = "Worktime"
                .Description = pDescription & " Testdata"

                With .RecurrenceInfo
                    .BeginUpdate()

                    .Type = RecurrenceType.Daily
                    ' The recurrence start and duration repeat the appointment's own values for
                    ' the same vCount branch, so pattern and occurrence times agree.
                    If vCount = 0 Then
                        .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(8)
                        .Duration = New TimeSpan(4, 0, 0)
                    Else
                        .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(12).AddMinutes(30)
                        .Duration = New TimeSpan(3, 30, 0)
                    End If
                    ' Periodicity must be set before WeekDays.
                    .Range = RecurrenceRange.NoEndDate
                    ' Every day, with WeekDays then limiting the occurrences to workdays.
                    .Periodicity = 1
                    .WeekDays = WeekDays.WorkDays
                    ' Setting WeekDays must be after Periodicity.
                    .EndUpdate()
                End With
                .EndUpdate()
            End With
        Next
    End Sub
    ''' <summary>
    ''' Builds the same two daily workday patterns as AddRecurrentWorktimes for one resource, with
    ''' identical times, subject and description.
    ''' </summary>
    Private Sub AddRecurrentRosterAppointments(ByVal pResourceId As Integer, ByVal pDescription As String, Optional ByVal pSubject As String = "Roster")
        Dim vCount As Integer

        For vCount = 0 To 1
            Dim apt2 As Appointment = Me.StorageTestData.CreateAppointment(AppointmentType.Pattern)

            With apt2
                .BeginUpdate()
                If vCount = 0 Then
                    .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(8)
                    .Duration = New TimeSpan(4, 0, 0)
                Else
                    .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(12).AddMinutes(30)
                    .Duration = New TimeSpan(3, 30, 0)
                End If
                .ResourceIds.Add(pResourceId)
                .AllDay = False
                .LabelId = 0
                .Subject = "Worktime"
                .Description = pDescription & " Testdata"

                With .RecurrenceInfo
                    .BeginUpdate()

                    .Type = RecurrenceType.Daily
                    If vCount = 0 Then
                        .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(8)
                        .Duration = New TimeSpan(4, 0, 0)
                    Else
                        .Start = Me.DateEditFromDate.DateTime.AddHours(-Me.DateEditFromDate.DateTime.Hour).AddHours(12).AddMinutes(30)
                        .Duration = New TimeSpan(3, 30, 0)
                    End If
                    ' Periodicity must be set before WeekDays.
                    .Range = RecurrenceRange.NoEndDate
                    .Periodicity = 1
                    .WeekDays = WeekDays.WorkDays
                    ' Setting WeekDays must be after Periodicity.
                    .EndUpdate()
                End With
                .EndUpdate()
            End With
        Next


    End Sub
    ''' <summary>
    ''' Position goes back to 0 before the maximum is set, so the bar starts empty on each run;
    ''' GenerateData passes day count times source appointment count.
    ''' </summary>
    Private Sub SetupProgresBar(ByVal pMaximum As Integer)
        With Me.ProgressBarControl
            .Position = 0
            .Properties.Maximum = pMaximum
        End With
    End Sub

    ''' <summary>
    ''' Binds StorageTestData to roster appointments from the From date up to the next day and to
    ''' all roster functions as resources. The bound appointments are the templates GenerateData
    ''' copies, so only that one day is multiplied across the range.
    ''' </summary>
    Private Sub MapRosterStorage()


        ' Update mode holds back storage notifications while mappings and data sources change; the
        ' Finally below ends it even if loading throws.
        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList
            Dim vAppointemntStorage As AppointmentStorage
            Dim vFunctionList As List(Of tbl_RosterFunction)
            Dim vResourceStorage As ResourceStorage


            Try
                vAppointments = New DBAppointmentList
                ' Range runs from the From date at midnight to the following midnight.
                vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.Roster, Me.DateEditFromDate.DateTime.Date, Me.DateEditFromDate.DateTime.Date.AddDays(1), True))

                vFunctionList = New List(Of tbl_RosterFunction)
                vFunctionList.AddRange(Accessor.Functions(True).ToArray)
                'load appointment storage
                vAppointemntStorage = Me.StorageTestData.Appointments
                vResourceStorage = Me.StorageTestData.Resources
                ' ResourceSharing lets one appointment hold several resource ids.
                vAppointemntStorage.ResourceSharing = True
                vAppointemntStorage.Mappings.AllDay = "col_AllDay"
                vAppointemntStorage.Mappings.Description = "col_Description"
                vAppointemntStorage.Mappings.End = "col_EndDate"
                vAppointemntStorage.Mappings.Label = "col_Label"
                vAppointemntStorage.Mappings.Location = "col_Location"
                vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
                ' Roster appointments sit under their function: the resource id comes from
                ' col_FunctionID and is matched to col_ID of the function list bound below.
                vAppointemntStorage.Mappings.ResourceId = "col_FunctionID"
                vAppointemntStorage.Mappings.Start = "col_StartDate"
                vAppointemntStorage.Mappings.Status = "col_Status"
                vAppointemntStorage.Mappings.Subject = "col_Subject"
                vAppointemntStorage.Mappings.Type = "col_Type"
                ' Mappings from a previous run of another kind are removed first, since the same
                ' storage is reused and a custom field may need a different column.
                vAppointemntStorage.CustomFieldMappings.Clear()
                ' ID must be mapped because GenerateData reads CustomFields("ID") for recurring
                ' appointments.
                Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))


                'map resources for rosterview
                With vResourceStorage.Mappings
                    .Id = "col_ID"
                    .Caption = "col_Name"
                    .Color = "col_Color"
                End With

                ' Function colours are stored in col_Color as ARGB integers.
                vResourceStorage.ColorSaving = DevExpress.XtraScheduler.ColorSavingType.ArgbColor

                ' Data sources are set after all mappings, so the storage loads the rows with the
                ' final column mapping.
                vResourceStorage.DataSource = vFunctionList
                vAppointemntStorage.DataSource = vAppointments

            Catch ex As Exception
                ' Loading errors are passed on to the caller, so AddRosterAppointments does not
                ' reach GenerateData.
                Throw

            End Try


        Finally
            Me.StorageTestData.EndUpdate()
        End Try


    End Sub

    ''' <summary>
    ''' Binds employee worktime appointments, loaded without a date range argument, and all
    ''' employees as resources; the resource id comes from col_EmployeeID, with the function kept as
    ''' a custom field.
    ''' </summary>
    Private Sub MapEmployeeWorkTimeStorage()

        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList

            Dim vEmployeeList As List(Of tbl_RosterEmployee)


            vAppointments = New DBAppointmentList
            ' No From date is passed here, unlike the roster mapping, so the templates are not
            ' limited to one day by this call.
            vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.EmployeeWorktime, True))

            vEmployeeList = New List(Of tbl_RosterEmployee)
            vEmployeeList.AddRange(Accessor.Employees(True).ToArray)
            'load appointment storage
            Dim vAppointemntStorage = Me.StorageTestData.Appointments
            Dim vResourceStorage = Me.StorageTestData.Resources
            vAppointemntStorage.ResourceSharing = True
            vAppointemntStorage.Mappings.AllDay = "col_AllDay"
            vAppointemntStorage.Mappings.Description = "col_Description"
            vAppointemntStorage.Mappings.End = "col_EndDate"
            vAppointemntStorage.Mappings.Label = "col_Label"
            vAppointemntStorage.Mappings.Location = "col_Location"
            vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
            vAppointemntStorage.Mappings.ResourceId = "col_EmployeeID"
            vAppointemntStorage.Mappings.Start = "col_StartDate"
            vAppointemntStorage.Mappings.Status = "col_Status"
            vAppointemntStorage.Mappings.Subject = "col_Subject"
            vAppointemntStorage.Mappings.Type = "col_Type"
            vAppointemntStorage.CustomFieldMappings.Clear()
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))

            'map resources for rosterview
            With vResourceStorage.Mappings
                .Id = "col_ID"
                ' The caption comes from ShortName, without the col_ prefix, and no colour mapping
                ' is set for employees.
                .Caption = "ShortName"

            End With

            vResourceStorage.DataSource = vEmployeeList
            vAppointemntStorage.DataSource = vAppointments

        Catch ex As Exception
            Throw
        Finally
            Me.StorageTestData.EndUpdate()
        End Try


    End Sub


    ''' <summary>
    ''' Same shape as MapRosterStorage but for function worktimes, loaded without a date range
    ''' argument and placed under functions through col_FunctionID, with the employee kept as a
    ''' custom field.
    ''' </summary>
    Private Sub MapFunctionWorktimeStorage()


        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList

            Dim vFunctionList As List(Of tbl_RosterFunction)

            vAppointments = New DBAppointmentList
            vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.FunctionWorktime, True))

            vFunctionList = New List(Of tbl_RosterFunction)
            vFunctionList.AddRange(Accessor.Functions(True).ToArray)

            'load appointment storage
            Dim vAppointemntStorage = Me.StorageTestData.Appointments
            Dim vResourceStorage = Me.StorageTestData.Resources
            vAppointemntStorage.ResourceSharing = True
            vAppointemntStorage.Mappings.AllDay = "col_AllDay"
            vAppointemntStorage.Mappings.Description = "col_Description"
            vAppointemntStorage.Mappings.End = "col_EndDate"
            vAppointemntStorage.Mappings.Label = "col_Label"
            vAppointemntStorage.Mappings.Location = "col_Location"
            vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
            vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
            vAppointemntStorage.Mappings.ResourceId = "col_FunctionID"
            vAppointemntStorage.Mappings.Start = "col_StartDate"
            vAppointemntStorage.Mappings.Status = "col_Status"
            vAppointemntStorage.Mappings.Subject = "col_Subject"
            vAppointemntStorage.Mappings.Type = "col_Type"
            vAppointemntStorage.CustomFieldMappings.Clear()
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
            Me.StorageTestData.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))

            'map resources for rosterview
            With vResourceStorage.Mappings
                .Id = "col_ID"
                .Caption = "col_Name"
                .Color = "col_Color"
            End With

            ' As in the roster mapping, function colours are read as ARGB integers.
            vResourceStorage.ColorSaving = DevExpress.XtraScheduler.ColorSavingType.ArgbColor
            vResourceStorage.DataSource = vFunctionList
            vAppointemntStorage.DataSource = vAppointments

        Catch ex As Exception
            Throw
        Finally
            Me.StorageTestData.EndUpdate()
        End Try

    End Sub
    ''' <summary>
    ''' Chooses between the by-function customer mapping and the by-employee private mapping; the
    ''' Customer run passes True.
    ''' </summary>
    Private Sub MapCustomerAppointmentsStorage(ByVal pByFunction As Boolean)

        If pByFunction Then
            Me.MapCustomerAppointmentsAndResourcesByFunction()
        Else
            Me.MapPrivateAppointmentsAndResourcesByEmployee()
        End If

    End Sub

    ''' <summary>
    ''' Binds private appointments of the From date only, with employees as resources through
    ''' col_EmployeeID.
    ''' </summary>
    Private Sub MapPrivateAppointmentStorage()

        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList

            Dim vEmployeeList As List(Of tbl_RosterEmployee)

            Dim vAppointemntStorage As AppointmentStorage
            Dim vResourceStorage As ResourceStorage

            Try
                vAppointments = New DBAppointmentList
                ' Same one-day window as the roster load: the From date up to the following
                ' midnight.
                vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.Private, Me.DateEditFromDate.DateTime.Date, Me.DateEditFromDate.DateTime.Date.AddDays(1), True))

                vEmployeeList = New List(Of tbl_RosterEmployee)
                vEmployeeList.AddRange(Accessor.Employees(True).ToArray)
                'load appointment storage
                vAppointemntStorage = Me.StorageTestData.Appointments
                vResourceStorage = Me.StorageTestData.Resources
                vAppointemntStorage.ResourceSharing = True
                vAppointemntStorage.Mappings.AllDay = "col_AllDay"
                vAppointemntStorage.Mappings.Description = "col_Description"
                vAppointemntStorage.Mappings.End = "col_EndDate"
                vAppointemntStorage.Mappings.Label = "col_Label"
                vAppointemntStorage.Mappings.Location = "col_Location"
                vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
                vAppointemntStorage.Mappings.ResourceId = "col_EmployeeID"
                vAppointemntStorage.Mappings.Start = "col_StartDate"
                vAppointemntStorage.Mappings.Status = "col_Status"
                vAppointemntStorage.Mappings.Subject = "col_Subject"
                vAppointemntStorage.Mappings.Type = "col_Type"
                vAppointemntStorage.CustomFieldMappings.Clear()
                ' The customer, animal and linked-appointment columns are mapped as custom fields,
                ' so copies made by GenerateData carry them over.
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("CustomerID", "col_CustomerID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AnimalID", "col_AnimalID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("LinkedAppointments", "col_LinkedAppointments"))

                'map resources for rosterview
                With vResourceStorage.Mappings
                    .Id = "col_ID"
                    .Caption = "ShortName"
                End With

                vAppointemntStorage.DataSource = vAppointments
                vResourceStorage.DataSource = vEmployeeList
            Catch ex As Exception
                Throw ex

            End Try


        Finally
            Me.StorageTestData.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Binds customer appointments of the From date with functions as resources through
    ''' col_FunctionID; the employee is kept as a custom field instead of the resource.
    ''' </summary>
    Private Sub MapCustomerAppointmentsAndResourcesByFunction()

        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList
            Dim vAppointemntStorage As AppointmentStorage
            Dim vFunctionList As List(Of tbl_RosterFunction)
            Dim vResourceStorage As ResourceStorage

            Try
                vAppointments = New DBAppointmentList
                ' Only customer appointments of the From date become templates for copying.
                vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.Customer, Me.DateEditFromDate.DateTime.Date, Me.DateEditFromDate.DateTime.Date.AddDays(1), True))

                vFunctionList = New List(Of tbl_RosterFunction)
                vFunctionList.AddRange(Accessor.Functions(True).ToArray)

                'load appointment storage
                vAppointemntStorage = Me.StorageTestData.Appointments
                vResourceStorage = Me.StorageTestData.Resources
                vAppointemntStorage.ResourceSharing = True
                vAppointemntStorage.Mappings.AllDay = "col_AllDay"
                vAppointemntStorage.Mappings.Description = "col_Description"
                vAppointemntStorage.Mappings.End = "col_EndDate"
                vAppointemntStorage.Mappings.Label = "col_Label"
                vAppointemntStorage.Mappings.Location = "col_Location"
                vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
                vAppointemntStorage.Mappings.ResourceId = "col_FunctionID"
                vAppointemntStorage.Mappings.Start = "col_StartDate"
                vAppointemntStorage.Mappings.Status = "col_Status"
                vAppointemntStorage.Mappings.Subject = "col_Subject"
                vAppointemntStorage.Mappings.Type = "col_Type"
                vAppointemntStorage.CustomFieldMappings.Clear()
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                ' EmployeeID is a custom field here because the resource slot is taken by the
                ' function.
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("CustomerID", "col_CustomerID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AnimalID", "col_AnimalID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("LinkedAppointments", "col_LinkedAppointments"))

                'map resources for rosterview
                With vResourceStorage.Mappings
                    .Id = "col_ID"
                    .Caption = "col_Name"
                    .Color = "col_Color"
                End With


                vResourceStorage.ColorSaving = DevExpress.XtraScheduler.ColorSavingType.ArgbColor

                vAppointemntStorage.DataSource = vAppointments
                vResourceStorage.DataSource = vFunctionList
            Catch ex As Exception
                Throw ex

            End Try


        Finally
            Me.StorageTestData.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Counterpart keyed by employee: private appointments of the From date under employees, with
    ''' the function as a custom field; reached only when MapCustomerAppointmentsStorage is given
    ''' False.
    ''' </summary>
    Private Sub MapPrivateAppointmentsAndResourcesByEmployee()

        Me.StorageTestData.BeginUpdate()
        Try


            Dim vAppointments As DBAppointmentList
            Dim vAppointemntStorage As AppointmentStorage
            Dim vEmployeeList As List(Of tbl_RosterEmployee)
            Dim vResourceStorage As ResourceStorage

            Try
                vAppointments = New DBAppointmentList
                ' Loads private appointments for the same one-day window as
                ' MapPrivateAppointmentStorage.
                vAppointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.Private, Me.DateEditFromDate.DateTime.Date, Me.DateEditFromDate.DateTime.Date.AddDays(1), True))

                vEmployeeList = New List(Of tbl_RosterEmployee)
                vEmployeeList.AddRange(Accessor.Employees(True).ToArray)
                'load appointment storage
                vAppointemntStorage = Me.StorageTestData.Appointments
                vResourceStorage = Me.StorageTestData.Resources
                vAppointemntStorage.ResourceSharing = True
                vAppointemntStorage.Mappings.AllDay = "col_AllDay"
                vAppointemntStorage.Mappings.Description = "col_Description"
                vAppointemntStorage.Mappings.End = "col_EndDate"
                vAppointemntStorage.Mappings.Label = "col_Label"
                vAppointemntStorage.Mappings.Location = "col_Location"
                vAppointemntStorage.Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                vAppointemntStorage.Mappings.ReminderInfo = "col_ReminderInfo"
                vAppointemntStorage.Mappings.ResourceId = "col_EmployeeID"
                vAppointemntStorage.Mappings.Start = "col_StartDate"
                vAppointemntStorage.Mappings.Status = "col_Status"
                vAppointemntStorage.Mappings.Subject = "col_Subject"
                vAppointemntStorage.Mappings.Type = "col_Type"
                vAppointemntStorage.CustomFieldMappings.Clear()
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("CustomerID", "col_col_CustomerID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AnimalID", "col_AnimalID"))
                vAppointemntStorage.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("LinkedAppointments", "col_LinkedAppointments"))


                'map resources for rosterview
                With vResourceStorage.Mappings
                    .Id = "col_ID"
                    .Caption = "ShortName"
                End With

                vAppointemntStorage.DataSource = vAppointments
                vResourceStorage.DataSource = vEmployeeList
            Catch ex As Exception
                Throw ex

            End Try


        Finally
            Me.StorageTestData.EndUpdate()
        End Try

    End Sub
#End Region

End Class

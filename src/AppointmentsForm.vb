' Supports a scheduler form for client appointments. It turns the chosen customer and checked
' animals into a subject line and builds tooltip text from appointment custom fields and service
' lookups. It finds stored appointments through predicate methods that read form fields
' (m_LinkedAppointmentIDs, m_FindAppointmentId, m_FindJournalId), so each search sets its field
' just before calling Find or FindAll. Default durations come from roster functions while
' m_SuspendFiltering is raised, and new appointments are built from the form's inputs and the
' clicked cell. Other methods work out the visible date window, switch the personal schedule mode
' (m_SuspendMapping blocks remapping), load the filter lists and save view settings once loading
' is complete.
Imports DevExpress.XtraScheduler
Imports Torritix.Data
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Factories

Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm

#Region " Form-level variables "

#End Region

#Region " Data Member "

#End Region


#Region " Appointment Subject "

    ''' <summary>
    ''' Builds the appointment subject from the customer lookup text and every checked
    ''' ListViewAnimals item whose Tag is a ShortAnimal, each written as "Name (Breed/Species), ".
    ''' </summary>
    Private Function GetSubjectDetails() As String
        Dim Details As String = String.Empty

        Dim CustomerName As String = String.Empty
        Dim Animals As String = String.Empty

        'get the Animal name(s)
        CustomerName = SearchableGridLookUpEditCustomer.Text

        For Each item As ListViewItem In ListViewAnimals.Items
            If item.Checked Then
                If TypeOf item.Tag Is ShortAnimal Then
                    If CType(item.Tag, ShortAnimal).col_Name IsNot Nothing Then Animals &= CType(item.Tag, ShortAnimal).col_Name
                    Animals &= " ("
                    If CType(item.Tag, ShortAnimal).Breed IsNot Nothing Then Animals &= CType(item.Tag, ShortAnimal).Breed
                    If CType(item.Tag, ShortAnimal).Species IsNot Nothing Then Animals &= "/" & CType(item.Tag, ShortAnimal).Species
                    Animals &= ")"
                    Animals &= ", "
                End If
            End If
        Next

        ' Drops the trailing comma and tidies brackets left by missing parts: "Rex (/Dog), "
        ' becomes "Rex (Dog)", "Rex (Lab), " becomes "Rex (Lab)", and "Rex (), " becomes "Rex".
        If Animals IsNot "" Then
            Animals = Animals.Remove(Animals.TrimEnd.Length - 1, 1).Replace("()", "").Replace("/)", ")").Replace("(/", "(").Trim
        Else
            ' Used when no checked ShortAnimal item added any text; the animal popup's own text
            ' stands in.
            Animals = PopupContainerEditAnimal.Text
        End If

        ' AnimalSubject puts animals first ("Rex (Dog) - Smith"), OwnerAnimalSubject gives the
        ' animal text alone, and any other setting puts the customer first ("Smith - Rex (Dog)").
        If AppConfig.Settings.Enterprise.AppointmentSubjectFormat = Enumerators.AppointmentSubjectFormatEnum.AnimalSubject Then
            Details = Animals & " - " & CustomerName
        ElseIf AppConfig.Settings.Enterprise.AppointmentSubjectFormat = Enumerators.AppointmentSubjectFormatEnum.OwnerAnimalSubject Then
            Details = Animals
        Else
            Details = CustomerName & " - " & Animals
        End If

        Return Details
    End Function

#End Region

#Region " Appointment ToolTip "

    ''' <summary>
    ''' Returns tooltip text for an appointment; it is empty when its custom fields are missing or
    ''' cannot be read.
    ''' </summary>
    Public Function GetCustomDescription(ByVal aptViewInfo As DevExpress.XtraScheduler.Drawing.AppointmentViewInfo) As String
        ' Any exception raised while reading CustomFields is treated like missing fields and
        ' yields an empty tooltip.
        Try
            If aptViewInfo.Appointment.CustomFields Is Nothing Then Return String.Empty
        Catch ex As Exception 'to handle a DevExpress error
            Return String.Empty
        End Try
        Dim details As String
        ' A tooltip text of "Warning" replaces all details with the missing-resource message.
        If aptViewInfo.ToolTipText = "Warning" Then
            details = My.Resources.ResourceMissing
        Else
            ' The ID custom field must convert to Integer. Each tooltip makes three service
            ' lookups, one for each user name.
            Dim Appointmentid As Integer = CInt(aptViewInfo.Appointment.CustomFields("ID"))
            Dim createdBy As String = AppointmentService.GetCreatedByUser(Appointmentid)
            Dim editedBy As String = AppointmentService.GetLastEditedByUser(Appointmentid)
            Dim registeredBy As String = AppointmentService.GetVisitRegisteredByUser(Appointmentid)
            ' The time and description lines are always shown; the created, edited and registered
            ' lines appear only when their lookup returned a non-empty name.
            details = My.Resources.AppointmentTime & ": " & aptViewInfo.Appointment.Start.ToShortTimeString & " - " & aptViewInfo.Appointment.End.ToShortTimeString & vbNewLine & _
                    My.Resources.Description & ": " & aptViewInfo.Appointment.Description & vbNewLine & _
                    If(String.IsNullOrEmpty(createdBy), String.Empty, My.Resources.CreatedBy & ": " & createdBy & vbNewLine) & _
                    If(String.IsNullOrEmpty(editedBy), String.Empty, My.Resources.EditedBy & ": " & editedBy & vbNewLine) & _
                    If(String.IsNullOrEmpty(registeredBy), String.Empty, My.Resources.VisitRegistered & ": " & registeredBy)
        End If

        Return details
    End Function

#End Region

#Region " Appointment Operations "

    ''' <summary>
    ''' Returns the stored appointments whose IDs are listed in this appointment's
    ''' LinkedAppointments field; a missing field is passed on as an empty string.
    ''' </summary>
    Private Function LinkedAppointments(ByVal pAppointment As Appointment) As AppointmentBaseCollection
        Dim linkedIDs As String = String.Empty
        If pAppointment.CustomFields("LinkedAppointments") IsNot Nothing Then
            linkedIDs = pAppointment.CustomFields("LinkedAppointments").ToString
        End If

        ' MatchIDs reads m_LinkedAppointmentIDs, so the list is set right before FindAll and
        ' cleared right after; MatchIDs is only meaningful inside this window.
        m_LinkedAppointmentIDs = Utility.DeserializeResourceIds(linkedIDs)
        Dim aptCol As AppointmentBaseCollection = SchedulerControl1.Storage.Appointments.Items.FindAll(AddressOf MatchIDs)
        m_LinkedAppointmentIDs = Nothing
        Return aptCol
    End Function

    ''' <summary>
    ''' Predicate for LinkedAppointments; every stored appointment's ID field must convert to
    ''' Integer or the search throws.
    ''' </summary>
    Private Function MatchIDs(ByVal pApt As Appointment) As Boolean
        If m_LinkedAppointmentIDs.Contains(CInt(pApt.CustomFields("ID"))) Then Return True
        Return False
    End Function

    Private Function MatchID(ByVal pApt As Appointment) As Boolean
        Return CInt(pApt.CustomFields("ID")) = m_FindAppointmentId
    End Function

    ''' <summary>
    ''' MatchID compares against m_FindAppointmentId, so the target ID is stored in that field
    ''' before Find runs the predicate over the stored items.
    ''' </summary>
    Private Function FindAppointmentByID(ByVal pId As Integer) As Appointment
        m_FindAppointmentId = pId
        Return SchedulerControl1.Storage.Appointments.Items.Find(AddressOf MatchID)
    End Function

    Private Function MatchJournalID(ByVal pApt As Appointment) As Boolean
        Return CInt(pApt.CustomFields("JournalID")) = m_FindJournalId
    End Function

    ''' <summary>
    ''' Same pattern as FindAppointmentByID, but it matches on the JournalID custom field through
    ''' m_FindJournalId.
    ''' </summary>
    Private Function FindAppointmentByJournalID(ByVal pJournalId As Integer) As Appointment
        m_FindJournalId = pJournalId
        Return SchedulerControl1.Storage.Appointments.Items.Find(AddressOf MatchJournalID)
    End Function

#End Region

#Region " Draw Rounded Rectangle "

    ''' <summary>
    ''' Fills the rounded outline from Utility.CreateRoundedRectPath as a region; the Using block
    ''' disposes the region once it has been painted.
    ''' </summary>
    Private Sub FillRoundedRect(ByVal pGr As Graphics, ByVal pBr As Brush, ByVal pR As Rectangle, ByVal pRoundRadius As Integer)
        Using rgn As New Region(Utility.CreateRoundedRectPath(pR, pRoundRadius))
            pGr.FillRegion(pBr, rgn)
        End Using
    End Sub

#End Region

#Region " Filtering-related Methods "

    ''' <summary>
    ''' Sets m_VisibleTime to the date navigator's shown range padded by five days on each side; a
    ''' navigator showing 1 Mar to 11 Apr gives 24 Feb to 16 Apr.
    ''' </summary>
    Private Sub GetVisibleInterval()
        Dim newPeriod As New TimeInterval
        ' Refreshed first so StartDate and EndDate reflect the navigator's current display.
        DateNavigatorSelectDates.Refresh()
        If m_VisibleTime Is Nothing Then m_VisibleTime = New TimeInterval

        Dim navigator As DevExpress.XtraScheduler.Native.IDateNavigatorControllerOwner = DateNavigatorSelectDates
        newPeriod.Start = navigator.StartDate.AddDays(-5)
        newPeriod.End = navigator.EndDate.AddDays(5)

        ' Or evaluates both comparisons; the interval is only reassigned when either padded bound
        ' has changed.
        If newPeriod.Start <> m_VisibleTime.Start Or newPeriod.End <> m_VisibleTime.End Then
            m_VisibleTime.Start = navigator.StartDate.AddDays(-5)
            m_VisibleTime.End = navigator.EndDate.AddDays(5)
        End If

        ' When the selection reaches or passes a padded edge, the window becomes the calendar
        ' month of the selection start: a selection starting 17 May gives 1 May to 1 Jun.
        If DateNavigatorSelectDates.SelectionStart <= m_VisibleTime.Start OrElse DateNavigatorSelectDates.SelectionEnd >= m_VisibleTime.End Then
            m_VisibleTime.Start = New Date(DateNavigatorSelectDates.SelectionStart.Year, DateNavigatorSelectDates.SelectionStart.Month, 1)
            m_VisibleTime.End = m_VisibleTime.Start.AddMonths(1)

            ' Outside the Month and Timeline views the navigator date is reset to the selection
            ' start, with m_SuspendMapping raised so MySchedule_On-style remapping, which checks
            ' that flag, is skipped during the change.
            If SchedulerControl1.ActiveViewType <> SchedulerViewType.Month AndAlso _
                SchedulerControl1.ActiveViewType <> SchedulerViewType.Timeline Then
                m_SuspendMapping = True
                DateNavigatorSelectDates.DateTime = DateNavigatorSelectDates.SelectionStart
                m_SuspendMapping = False
            End If
        End If

        ' Falls back to the current calendar month when either bound fails IsDateValid.
        If Not IsDateValid(m_VisibleTime) Then
            ' This interval covers the current month and, like the month interval above, ends
            ' on the 1st of the following month.
            m_VisibleTime.Start = New Date(Date.Now.Year, Date.Now.Month, 1)
            m_VisibleTime.End = m_VisibleTime.Start.AddMonths(1)
        End If

    End Sub

    ''' <summary>
    ''' Rejects an interval whose start or end date falls before 1 Jan 1753.
    ''' </summary>
    Private Function IsDateValid(ByVal pDate As TimeInterval) As Boolean
        If pDate.Start.Date < New Date(1753, 1, 1) Or _
            pDate.Start.Date > DateTime.MaxValue Then Return False

        If pDate.End.Date < New Date(1753, 1, 1) Or _
            pDate.End.Date > DateTime.MaxValue Then Return False
        Return True
    End Function

#End Region

#Region " Resource Modes "

    ''' <summary>
    ''' Toggles the personal schedule mode and swaps the button caption between the two labels.
    ''' </summary>
    Private Sub MySchedule_On()
        If m_MyScheduleOn Then
            m_MyScheduleOn = False
            BarButtonItemMySchedule.Caption = Torritix.Common.Resources.StringsRes.MySchedule
            LayoutControlItemShowClosedFunctions.Control.Enabled = True
            LayoutControlItemShowOffDuty.Control.Enabled = True
            LayoutControlItemPermitOffRoster.Control.Enabled = True
        Else
            ' Turning the mode on forces grouping by Employee and disables the closed-function,
            ' off-duty and off-roster options; turning it off enables them again.
            m_MyScheduleOn = True
            BarButtonItemMySchedule.Caption = Torritix.Common.Resources.StringsRes.CommonSchedule
            ComboBoxEditResource.SelectedItem = Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Employee)
            LayoutControlItemShowClosedFunctions.Control.Enabled = False
            LayoutControlItemShowOffDuty.Control.Enabled = False
            LayoutControlItemPermitOffRoster.Control.Enabled = False
        End If

        ' Remapping and refresh are skipped while m_SuspendMapping is set.
        If Not m_SuspendMapping Then
            MapAppointmentsAndResources()
            SchedulerControl1.Refresh()
        End If
    End Sub

#End Region

#Region " Calculating the Default Appointment Duration "

    ''' <summary>
    ''' Works out a default duration for a resource given by id. m_SuspendFiltering stays raised for
    ''' the whole call and is reset in Finally on every return or exception.
    ''' </summary>
    Private Function GetDefaultAppointmentDuration(ByVal pResource As Object, ByVal pIntervalStart As Date, ByVal pIntervalEnd As Date) As TimeSpan
        m_SuspendFiltering = True
        Try
            ' Only Integer resource ids are resolved; any other id gets 15 minutes.
            If TypeOf pResource Is Integer Then
                Dim FunctionId As Integer = -1
                ' When grouped by function the resource id is the function id itself; otherwise it
                ' is an employee, and that employee's roster appointments in the interval are
                ' scanned.
                If GroupBy = Enumerators.GroupByEnum.Function Then
                    FunctionId = CInt(pResource)
                Else
                    Dim aptCol As AppointmentBaseCollection = StorageRosterAppointmentsByEmployee.GetAppointments(pIntervalStart, pIntervalEnd, False)
                    For Each apt As DevExpress.XtraScheduler.Appointment In aptCol
                        If apt.ResourceId.Equals(CInt(pResource)) Then
                            ' Each matching roster entry with a non-empty FunctionID list
                            ' overwrites FunctionId with its first element, so the last such entry
                            ' wins: lists [3, 5] and then [8] give 8.
                            Dim fId As List(Of Integer) = Utility.DeserializeResourceIds(CStr(apt.CustomFields("FunctionID")))
                            If fId.Count > 0 Then FunctionId = fId(0)
                        End If
                    Next apt
                End If

                If FunctionId > 0 Then
                    ' A missing function or a null default duration throws, and the Catch turns
                    ' that into 15 minutes.
                    Return TimeSpan.FromMinutes(AppointmentService.GetFunctionByID(FunctionId).col_DefaultAppointmentDuration.Value)
                Else
                    'default value = 15 minutes
                    Return TimeSpan.FromMinutes(15)
                End If
            End If

            'default value = 15 minutes
            Return TimeSpan.FromMinutes(15)
        Catch ex As Exception
            'default value = 15 minutes
            Return TimeSpan.FromMinutes(15)
        Finally
            m_SuspendFiltering = False
        End Try
    End Function

    ''' <summary>
    ''' Same calculation as the interval overload, taking the resource and interval from a clicked
    ''' cell; an empty resource gets 15 minutes.
    ''' </summary>
    Private Function GetDefaultAppointmentDuration(ByVal pCell As DevExpress.XtraScheduler.Drawing.SelectableIntervalViewInfo) As TimeSpan
        m_SuspendFiltering = True
        Try
            If Not TypeOf pCell.Resource.Id Is DevExpress.XtraScheduler.ResourceEmpty Then
                Dim FunctionId As Integer = -1
                If GroupBy = Enumerators.GroupByEnum.Function Then
                    FunctionId = CInt(pCell.Resource.Id)
                Else
                    Dim aptCol As AppointmentBaseCollection = StorageRosterAppointmentsByEmployee.GetAppointments(pCell.Interval, False)
                    For Each apt As DevExpress.XtraScheduler.Appointment In aptCol
                        If apt.ResourceId.Equals(pCell.Resource.Id) Then
                            Dim fId As List(Of Integer) = Utility.DeserializeResourceIds(CStr(apt.CustomFields("FunctionID")))
                            If fId.Count > 0 Then FunctionId = fId(0)
                        End If
                    Next apt
                End If

                If FunctionId > 0 Then
                    Return TimeSpan.FromMinutes(AppointmentService.GetFunctionByID(FunctionId).col_DefaultAppointmentDuration.Value)
                Else
                    'default value = 15 minutes
                    Return TimeSpan.FromMinutes(15)
                End If
            End If

            'default value = 15 minutes
            Return TimeSpan.FromMinutes(15)
        Catch ex As Exception
            'default value = 15 minutes
            Return TimeSpan.FromMinutes(15)
        Finally
            m_SuspendFiltering = False
        End Try
    End Function

#End Region

#Region "Implements BaseForm.GetTaskTargetForm as IPVForm"

    ''' <summary>
    ''' Points task creation at a Roster record whose ID comes from GetID.
    ''' </summary>
    Public Overrides Function GetTaskTargetForm() As Journal.FormTypeInfo
        Dim result As Journal.FormTypeInfo = Journal.FormTypeInfo.From(Torritix.Interop.TaskRecordType.Roster, Nothing, Nothing)
        result.RecordID = CType(GetID(), Integer)
        Return result
    End Function

#End Region

#Region " Empty Original Drag Container Fields "

    ''' <summary>
    ''' Runs on the search handler's ClearControls event and resets every customer, animal, subject
    ''' and description input. It also clears the dragged appointment and the layout Tag that
    ''' CreateNewAppointment copies into TaskID.
    ''' </summary>
    Private Sub EmptyOriginalDragContainerFields() Handles m_CustomerAndAnimalSearchHandler.ClearControls
        ButtonEditPhone.Text = String.Empty
        ButtonEditPID.Text = String.Empty
        PopupContainerEditAnimal.EditValue = Nothing
        TextEditSubject.Text = String.Empty
        TextEditSubject.EditValue = Nothing
        MemoEditDescription.Text = String.Empty
        MemoEditDescription.EditValue = Nothing
        ListViewAnimals.Items.Clear()
        HideInfo()
        m_DraggedAppointment = Nothing
        ' The handler reference is checked before the customer id is reset to 0.
        If m_CustomerAndAnimalSearchHandler IsNot Nothing Then m_CustomerAndAnimalSearchHandler.CustomerID = 0
        SearchableGridLookUpEditCustomer.Properties.DataSource = Nothing
        SearchableGridLookUpEditCustomer.EditValue = Nothing
        SearchableGridLookUpEditCustomer.Text = String.Empty
        LayoutControlAppointment.Tag = Nothing
    End Sub

#End Region

#Region " Create New Apoointment "

    ''' <summary>
    ''' Builds an unsaved client appointment from the form's inputs, placed in the cell's resource
    ''' and starting at the cell's start time.
    ''' </summary>
    Private Function CreateNewAppointment(ByVal cell As DevExpress.XtraScheduler.Drawing.SelectableIntervalViewInfo, ByVal DefaultAppointmentDuration As TimeSpan) As DevExpress.XtraScheduler.Appointment
        Dim new_apt = StorageClientAppointments.CreateAppointment(DevExpress.XtraScheduler.AppointmentType.Normal)
        new_apt.StatusKey = Torritix.Common.DevTypes.AppointmentStatus.None
        new_apt.Subject = TextEditSubject.Text
        new_apt.Description = MemoEditDescription.Text
        new_apt.CustomFields("AppointmentTypeID") = AppointmentTypes.Client_Appointments
        If Me.LayoutControlAppointment.Tag IsNot Nothing Then new_apt.CustomFields("TaskID") = Me.LayoutControlAppointment.Tag
        ' Label, location and status carry over from a dragged appointment only while the subject
        ' text still equals the dragged subject; the location copied here is later replaced by the
        ' visit address.
        If m_DraggedAppointment IsNot Nothing AndAlso _
                m_DraggedAppointment.col_Subject = TextEditSubject.Text Then
            new_apt.LabelKey = m_DraggedAppointment.col_Label
            new_apt.Location = m_DraggedAppointment.col_Location
            new_apt.StatusKey = m_DraggedAppointment.col_Status
        End If

        ' SmsSent is only written for SMS subscribers; a customer value that does not parse as
        ' Integer, such as an empty one, stores False.
        If SubscribesToSMSService() Then
            Dim cusId As String = Convert.ToString(Me.SearchableGridLookUpEditCustomer.EditValue)
            Dim cusIntId As Integer = 0
            If Integer.TryParse(cusId, cusIntId) Then
                new_apt.CustomFields("SmsSent") = m_SmsHandler.CheckCustomerHasSmsNumber(CInt(Me.SearchableGridLookUpEditCustomer.EditValue), False, Nothing)
            Else
                new_apt.CustomFields("SmsSent") = False
            End If
        End If
        new_apt.Start = cell.Interval.Start
        ' The duration comes from the caller, so the end time is Start plus that span.
        new_apt.Duration = DefaultAppointmentDuration
        new_apt.CustomFields("CustomerID") = SearchableGridLookUpEditCustomer.EditValue
        ' The checked animals are stored as XML serialized from ListViewAnimals.
        new_apt.CustomFields("AnimalID") = Utility.AnimalXMLSerialize(ListViewAnimals)
        new_apt.ResourceIds.Add(cell.Resource.Id)
        ' The visit address is looked up from the cell's resource, the current grouping and the
        ' roster storage for the cell's interval.
        new_apt.Location = AppointmentService.GetVisitAddress(cell.Resource, GroupBy, StorageRosterAppointmentsByEmployee, cell.Interval.Start, cell.Interval.End)
        Return new_apt
    End Function

#End Region

#Region " Resources - Functions, Employees "

    ''' <summary>
    ''' Fills the grouping combo with exactly two entries, Function then Employee. MySchedule_On
    ''' selects the Employee entry through the same converter, so the text must stay consistent.
    ''' </summary>
    Private Sub LoadResourceOptions()
        'empty the combo box
        ComboBoxEditResource.Properties.Items.Clear()

        'add the options
        ComboBoxEditResource.Properties.Items.Add(Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Function))
        ComboBoxEditResource.Properties.Items.Add(Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Employee))
    End Sub

#End Region

#Region " Clinics "

    ''' <summary>
    ''' The clinic list is fetched once and cached in m_Clinics. The leading empty entry lets
    ''' LoadDepartments treat a non-clinic selection as showing all departments.
    ''' </summary>
    Private Sub LoadClinics()
        If m_Clinics Is Nothing Then m_Clinics = AppointmentService.GetClinicList()
        ComboBoxEditClinics.Properties.Items.Add(String.Empty)
        For Each Clinic As tbl_Clinic In m_Clinics
            ComboBoxEditClinics.Properties.Items.Add(Clinic)
        Next
    End Sub

#End Region

#Region " Departments "

    ''' <summary>
    ''' Binds the departments list to the cached departments, filtered to the selected clinic when
    ''' one is chosen.
    ''' </summary>
    Private Sub LoadDepartments()
        'clear the data bindings
        CheckedComboBoxEditDepartments.DataBindings.Clear()
        If m_Departments Is Nothing Then m_Departments = AppointmentService.GetDepartments()

        With CheckedComboBoxEditDepartments.Properties
            ' With a tbl_Clinic selected, only departments whose col_ClinicID equals that clinic's
            ' col_ID are listed; the empty entry lists them all.
            .DataSource = If(TypeOf ComboBoxEditClinics.SelectedItem Is tbl_Clinic, (From d In m_Departments Where d.col_ClinicID = CType(ComboBoxEditClinics.SelectedItem, tbl_Clinic).col_ID Select d).ToList(), m_Departments)
            .DisplayMember = "col_Name"
            .ValueMember = "col_ID"
        End With

        'Empty the choices
        CheckedComboBoxEditDepartments.SetEditValue(String.Empty)
    End Sub

#End Region

#Region " Set the state of a control "
    ''' <summary>
    ''' Writes nothing until m_LoadCompleted is set, so changes made while the form is still loading
    ''' are not stored.
    ''' </summary>
    Private Sub SaveControlState(ByVal pControl As Control, ByVal pProperty As String, ByVal pValue As String)
        If m_LoadCompleted Then Security.ControlState.SetControlProperty(pControl, pProperty, pValue)
    End Sub

#End Region

#Region " Save Image "

    ''' <summary>
    ''' Saves the day, full-week and work-week time scales as total minutes. A FieldAccessException
    ''' stops the rest of the saving without being reported.
    ''' </summary>
    Private Sub SaveControlState()
        Try
            'timescale
            SaveControlState(SchedulerControl1, "TimeScale", SchedulerControl1.DayView.TimeScale.TotalMinutes.ToString())
            SaveControlState(SchedulerControl1, "TimeScale_FullWeekView", SchedulerControl1.FullWeekView.TimeScale.TotalMinutes.ToString())
            SaveControlState(SchedulerControl1, "TimeScale_WorkWeekView", SchedulerControl1.WorkWeekView.TimeScale.TotalMinutes.ToString())

            ' Resources per page are saved only when not all resources are shown, and only for
            ' views with a positive count.
            If Not Me.BarCheckItemShowAllResources.Checked Then
                'employees or function groups per page
                If SchedulerControl1.DayView.ResourcesPerPage > 0 Then SaveControlState(SchedulerControl1, "DayView.ResourcesPerPage", SchedulerControl1.DayView.ResourcesPerPage.ToString)
                If SchedulerControl1.MonthView.ResourcesPerPage > 0 Then SaveControlState(SchedulerControl1, "MonthView.ResourcesPerPage", SchedulerControl1.MonthView.ResourcesPerPage.ToString)
                If SchedulerControl1.WeekView.ResourcesPerPage > 0 Then SaveControlState(SchedulerControl1, "WeekView.ResourcesPerPage", SchedulerControl1.WeekView.ResourcesPerPage.ToString)
                If SchedulerControl1.WorkWeekView.ResourcesPerPage > 0 Then SaveControlState(SchedulerControl1, "WorkWeekView.ResourcesPerPage", SchedulerControl1.WorkWeekView.ResourcesPerPage.ToString)
                If SchedulerControl1.FullWeekView.ResourcesPerPage > 0 Then SaveControlState(SchedulerControl1, "FullWeekView.ResourcesPerPage", SchedulerControl1.FullWeekView.ResourcesPerPage.ToString)
            End If
        Catch ex As FieldAccessException
        End Try
    End Sub

#End Region

End Class

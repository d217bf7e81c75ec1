' Drives the appointment scheduler form's reactions to the user and to outside data changes. It
' builds appointment tooltips, rebuilding the scheduler mapping when filter controls change, and
' persisting each filter with SaveControlState. It decides, for each change notification, whether
' to refresh now or only set m_PendingUpdates. Before each remap, handlers clear MyReloader with
' ReloadNone and then set only the reload flags they need, and they wrap the work in
' SchedulerControl1.BeginUpdate/EndUpdate. m_SuspendMapping, m_SuspendRefresh and m_SearchStarted
' are shared guards that stop handlers from acting during other work, and m_EmployeeID is the
' shared key that MatchEmployeeID reads during List.Find.
Imports System.Data.Linq
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports Torritix.Common.Bll
Imports Torritix.Common.StdLib
Imports Torritix.Communication.Appointments
Imports Torritix.Controls.Appointments
Imports Torritix.Data
Imports Torritix.Economics
Imports Torritix.Journal
Imports Torritix.SqlChangeNotificationServiceLib
Imports Torritix.Utility
Imports Torritix.YellowPages
Imports Torritix.Printing

Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm


#Region "Private Methods"

    ''' <summary>
    ''' Builds the super tip for the object under the mouse. A scheduler cell gets its time span,
    ''' and an appointment gets a header and description chosen by GroupBy and by whether it is
    ''' private. For any other object both texts stay empty, but the super tip is still cleared and
    ''' refilled with those empty strings.
    ''' </summary>
    Private Sub ToolTipController1_BeforeShow(sender As Object, e As DevExpress.Utils.ToolTipControllerShowEventArgs) Handles ToolTipController1.BeforeShow
        Dim headerText As String = String.Empty
        Dim descriptionText As String = String.Empty
        Dim controller As ToolTipController = DirectCast(sender, ToolTipController)
        If (TypeOf controller.ActiveObject Is SchedulerViewCellBase) Then
            Dim svci As SchedulerViewCellBase = TryCast(controller.ActiveObject, SchedulerViewCellBase)
            If svci IsNot Nothing Then
                ' ToShortTimeString follows the current culture, so a cell from 9:00 to 9:30 might
                ' read "9:00 AM - 9:30 AM" or "09:00 - 09:30".
                descriptionText = svci.Interval.Start.ToShortTimeString & " - " & svci.Interval.End.ToShortTimeString
            End If
        ElseIf TypeOf controller.ActiveObject Is AppointmentViewInfo Then
            Dim avi As AppointmentViewInfo = DirectCast(controller.ActiveObject, AppointmentViewInfo)
            If avi Is Nothing Then
                Return
            End If
            ' Reading CustomFields may throw. A Nothing collection or any exception ends the
            ' handler before e.SuperTip is touched, so the tooltip keeps whatever content it
            ' already had.
            Try
                If avi.Appointment.CustomFields Is Nothing Then Return
            Catch ex As Exception
                Return
            End Try
            ' The icon depends on an exact, case-sensitive match of ToolTipText against "Warning".
            ' Any other text, including an empty one, gets the information icon.
            If avi.ToolTipText = "Warning" Then
                e.IconType = ToolTipIconType.Exclamation
            Else
                e.IconType = ToolTipIconType.Information
            End If

            ' Only the Employee and Function groupings fill the texts. Any other GroupBy value
            ' leaves the header and description empty.
            Select Case GroupBy
                Case Enumerators.GroupByEnum.Employee
                    ' When grouped by employee, the appointment's own ResourceIds are its
                    ' employees. They are checked against the current user, and if the user is not
                    ' among them, the subject and description are hidden.
                    If CInt(avi.Appointment.CustomFields("AppointmentTypeID")) = 2 Then
                        ' private appointment
                        If Not AppointmentService.AppointmentBelongsToCurrentUser(avi.Appointment.ResourceIds) Then
                            ' For another user's private appointment, the header shows the label
                            ' name when the label exists, e.g. "Private Appointment (Holiday)".
                            ' The description lists only the employees' short names.
                            headerText = "Private Appointment"
                            If StorageClientAppointments.Appointments.Labels.GetById(avi.Appointment.LabelKey) IsNot Nothing Then
                                headerText = headerText & " (" & StorageClientAppointments.Appointments.Labels.GetById(avi.Appointment.LabelKey).DisplayName & ")"
                            End If
                            descriptionText = GetEmplyeeNamesForAppointment(avi.Appointment.ResourceIds)
                        Else
                            headerText = avi.Appointment.Subject
                            descriptionText = GetCustomDescription(avi)
                        End If
                    Else
                        headerText = avi.Appointment.Subject
                        descriptionText = GetCustomDescription(avi)
                    End If
                Case Enumerators.GroupByEnum.Function
                    ' When grouped by function, the scheduler resources are functions, so the
                    ' employees come from the serialized EmployeeID custom field instead of
                    ' ResourceIds.
                    Dim employeeIds As List(Of Integer) = Utility.DeserializeResourceIds(avi.Appointment.CustomFields("EmployeeID"))
                    If CInt(avi.Appointment.CustomFields("AppointmentTypeID")) = 2 Then
                        ' private appointment
                        If Not AppointmentService.AppointmentBelongsToCurrentUser(employeeIds) Then
                            headerText = "Private Appointment"
                            If StorageClientAppointments.Appointments.Labels.GetById(avi.Appointment.LabelKey) IsNot Nothing Then
                                headerText = headerText & " (" & StorageClientAppointments.Appointments.Labels.GetById(avi.Appointment.LabelKey).DisplayName & ")"
                            End If
                            descriptionText = GetEmployeeNamesForAppointment(employeeIds)
                        Else
                            headerText = avi.Appointment.Subject
                            descriptionText = GetCustomDescription(avi)
                        End If
                    Else
                        headerText = avi.Appointment.Subject
                        descriptionText = GetCustomDescription(avi)
                    End If
            End Select


        End If
        ' A Nothing SuperTip means the computed texts are discarded.
        If e.SuperTip IsNot Nothing Then
            e.SuperTip.Items.Clear()
            e.SuperTip.Items.AddTitle(headerText)
            e.SuperTip.Items.Add(descriptionText)
        End If
    End Sub

    ''' <summary>
    ''' Joins the ShortName of each id with ", ". For example, ids 3 and 7 with short names "AB" and
    ''' "CD" give "AB, CD", and an empty list gives "". It returns "" unless GroupBy is Function.
    ''' Any exception, such as an id missing from m_EmployeeList (Find returns Nothing), makes the
    ''' whole result "" rather than a partial list.
    ''' </summary>
    Private Function GetEmployeeNamesForAppointment(pEmployeeIds As List(Of Integer)) As String
        Try
            If GroupBy = Enumerators.GroupByEnum.Function Then
                Dim employeeNamesString As New System.Text.StringBuilder
                For loopCounter As Integer = 0 To pEmployeeIds.Count - 1
                    With employeeNamesString
                        If employeeNamesString.Length > 0 Then
                            .Append(","c)
                            .Append(" "c)
                        End If
                        ' m_EmployeeID is the key that MatchEmployeeID compares against, so it
                        ' must be set before each Find. Each iteration overwrites it.
                        m_EmployeeID = pEmployeeIds(loopCounter)
                        .Append(m_EmployeeList.Find(AddressOf MatchEmployeeID).ShortName)

                    End With
                Next
                Return employeeNamesString.ToString
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The same joining as GetEmployeeNamesForAppointment, but for the scheduler's ResourceIds
    ''' collection, whose items are converted with CInt. It returns "" unless GroupBy is Employee,
    ''' and also on any exception.
    ''' </summary>
    Private Function GetEmplyeeNamesForAppointment(pEmployeeIds As DevExpress.XtraScheduler.AppointmentResourceIdCollection) As String
        Try
            ' Names are built only when grouping by employee; any other grouping returns an empty
            ' string.
            If GroupBy = Enumerators.GroupByEnum.Employee Then
                Dim employeeNamesString As New System.Text.StringBuilder
                For loopCounter As Integer = 0 To pEmployeeIds.Count - 1
                    With employeeNamesString
                        If employeeNamesString.Length > 0 Then
                            .Append(","c)
                            .Append(" "c)
                        End If
                        m_EmployeeID = CInt(pEmployeeIds(loopCounter))
                        .Append(m_EmployeeList.Find(AddressOf MatchEmployeeID).ShortName)

                    End With
                Next
                Return employeeNamesString.ToString
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' The predicate for List.Find. It has no parameter for the wanted id and reads it from the
    ''' field m_EmployeeID.
    ''' </summary>
    Private Function MatchEmployeeID(pEmployee As tbl_RosterEmployee) As Boolean
        If pEmployee.col_ID = m_EmployeeID Then
            Return True
        Else
            Return False
        End If
    End Function

#Region " Checkboxes that determine which Rolodexitem to display "

    ''' <summary>
    ''' Persists the checkbox, then reloads only the function and employee roster appointments, plus
    ''' worktime when roster resource planning is enabled, and remaps. It does nothing while
    ''' m_SuspendMapping is set, so the state is not saved then either.
    ''' </summary>
    Private Sub CheckEditUseRosterResourcesOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckEditPermitOffRosterAppointments.CheckedChanged

        If m_SuspendMapping Then Return

        SaveControlState(Me.CheckEditPermitOffRosterAppointments, "Checked", Me.CheckEditPermitOffRosterAppointments.Checked.ToString)

        Me.Cursor = Cursors.WaitCursor
        ' EndUpdate sits in the Finally block, so the scheduler resumes painting and the cursor is
        ' restored even if mapping throws.
        SchedulerControl1.BeginUpdate()

        Try

            ' ReloadNone first clears every flag, so only the flags set below take effect in this
            ' remap.
            With MyReloader
                .ReloadNone()
                .ReloadFunctionRosterAppointments = True
                .ReloadEmployeeRosterAppointments = True
                If Torritix.AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then
                    .ReloadFunctionWorktime = True
                    .ReloadEmployeeWorktime = True
                End If
            End With
            MapAppointmentsAndResources()
        Finally
            SchedulerControl1.EndUpdate()
            ResourcesCheckedListBoxControl1.Update()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Remaps without touching MyReloader, so it reuses whatever reload flags an earlier handler
    ''' left set.
    ''' </summary>
    Private Sub CheckEditShowClosedFunctions_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckEditShowClosedFunctions.CheckedChanged

        If m_SuspendMapping Then Return

        SaveControlState(Me.CheckEditShowClosedFunctions, "Checked", Me.CheckEditShowClosedFunctions.Checked.ToString)
        Me.Cursor = Cursors.WaitCursor
        SchedulerControl1.BeginUpdate()

        Try

            MapAppointmentsAndResources()

            ' Setting the first item to Unchecked and then to Checked forces a check change on it
            ' even if it was already checked. It always ends Checked.
            If Me.ResourcesCheckedListBoxControl1.Items.Count > 0 Then
                Me.ResourcesCheckedListBoxControl1.Items(0).CheckState = CheckState.Unchecked
                Me.ResourcesCheckedListBoxControl1.Items(0).CheckState = CheckState.Checked
            End If

        Finally
            SchedulerControl1.EndUpdate()
            ResourcesCheckedListBoxControl1.Update()
            Me.Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' The reload flags are set before the Try block. Worktime is always reloaded, together with
    ''' either the employee or the function appointments depending on GroupBy. Once mapping
    ''' finishes, ReturnSelectionToPreviousState restores the selection.
    ''' </summary>
    Private Sub CheckEditShowPeopleNotAtWork_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckEditShowPeopleNotAtWork.CheckedChanged
        If m_SuspendMapping Then Return

        SaveControlState(Me.CheckEditShowPeopleNotAtWork, "Checked", Me.CheckEditShowPeopleNotAtWork.Checked.ToString)

        Me.Cursor = Cursors.WaitCursor
        SchedulerControl1.BeginUpdate()

        'redownload schedule data
        With MyReloader
            .ReloadNone()
            .ReloadFunctionWorktime = True
            .ReloadEmployeeWorktime = True
            If GroupBy = Enumerators.GroupByEnum.Employee Then
                .ReloadEmployeeAppointments = True
            Else
                .ReloadFunctionAppointments = True
            End If
        End With

        Try

            MapAppointmentsAndResources()
        Finally
            SchedulerControl1.EndUpdate()
            ResourcesCheckedListBoxControl1.Update()
            ReturnSelectionToPreviousState()
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ComboBoxEditClinics_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBoxEditClinics.SelectedIndexChanged

        ' Departments are reloaded on every clinic change, even while m_SuspendMapping is set.
        ' Only remapping, refresh and saving the control state are skipped then.
        LoadDepartments()
        If Not m_SuspendMapping Then
            SchedulerControl1.BeginUpdate()
            Try
                MapAppointmentsAndResources()
            Finally
                SchedulerControl1.EndUpdate()
            End Try
            SchedulerControl1.Refresh()
            RefreshResourcesListBox()
            SaveControlState(Me.ComboBoxEditClinics, "SelectedIndex", Me.ComboBoxEditClinics.SelectedIndex.ToString)
        End If
    End Sub

    Private Sub CheckedComboBoxEditDepartments_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckedComboBoxEditDepartments.EditValueChanged
        ' Work happens only when EditorHasChanged reports a change. With m_SuspendMapping set,
        ' BeginUpdate/EndUpdate and the cursor change still run, but nothing is remapped or saved.
        If EditorHasChanged(Me.CheckedComboBoxEditDepartments) Then
            Me.Cursor = Cursors.WaitCursor
            SchedulerControl1.BeginUpdate()
            Try
                If Not m_SuspendMapping Then
                    MapAppointmentsAndResources()
                    SchedulerControl1.Refresh()
                    RefreshResourcesListBox()
                    SaveControlState(Me.CheckedComboBoxEditDepartments, "EditValue", Me.CheckedComboBoxEditDepartments.EditValue.ToString)
                End If
            Finally
                SchedulerControl1.EndUpdate()
                Me.Cursor = Cursors.Default
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Detaching the scheduler and attaching it again makes the list rebuild its items from the
    ''' scheduler's current resources after a remap.
    ''' </summary>
    Private Sub RefreshResourcesListBox()
        ResourcesCheckedListBoxControl1.BeginUpdate()
        ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
        ResourcesCheckedListBoxControl1.EndUpdate()
        ResourcesCheckedListBoxControl1.Refresh()
        ResourcesCheckedListBoxControl1.Update()
    End Sub

    ''' <summary>
    ''' Double-click toggles the whole list. With more than one item checked, everything is
    ''' unchecked. With zero or one checked, everything is checked, so 1 of 5 checked becomes 5 of
    ''' 5.
    ''' </summary>
    Private Sub ResourcesCheckedListBoxControl1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResourcesCheckedListBoxControl1.DoubleClick
        If ResourcesCheckedListBoxControl1.SelectedItem Is Nothing Then
            Return
        End If
        Try
            SchedulerControl1.BeginUpdate()
            ResourcesCheckedListBoxControl1.BeginUpdate()
            Dim uncheckedCount As Int32 = 0

            If ResourcesCheckedListBoxControl1.CheckedItems.Count > 1 Then
                ResourcesCheckedListBoxControl1.UnCheckAll()
            Else
                ResourcesCheckedListBoxControl1.CheckAll()
            End If
        Finally
            ResourcesCheckedListBoxControl1.EndUpdate()
            SchedulerControl1.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds m_SelectedResources as a fresh snapshot of the checked items on every check change,
    ''' unless m_SuspendResourcesLoading is set.
    ''' </summary>
    Private Sub ResourcesCheckedListBoxControl1_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles ResourcesCheckedListBoxControl1.ItemCheck
        If m_SuspendResourcesLoading Then Return
        m_SelectedResources = New List(Of CheckedListBoxItem)
        For Each item As CheckedListBoxItem In Me.ResourcesCheckedListBoxControl1.Items
            If item.CheckState = CheckState.Checked Then
                m_SelectedResources.Add(item)
            End If
        Next
    End Sub

#End Region


#Region " Refresh handlers "

    ''' <summary>
    ''' Runs its gates in order. An inactive form, suspended refresh, a scheduler that disallows
    ''' data refresh, or an open CustomerAppointmentEditForm each defer the change by setting
    ''' m_PendingUpdates. A hidden, disposed or handle-less form returns without setting the flag,
    ''' so that change is not kept as pending.
    ''' </summary>
    Private Sub SubscriptionHasChanged() Handles SqlChangeNotificationService1.SubscriptionHasChanged


        If Not IsActive Then
            m_PendingUpdates = True
            Return
        End If
        If m_SuspendRefresh Then
            m_PendingUpdates = True
            Return
        End If

        If SchedulerControl1.Services.SchedulerState.IsDataRefreshAllowed = False Then
            m_PendingUpdates = True
            Return
        End If

        ' Application.OpenForms is looked up by the edit form's type name. While such a form is
        ' open, the refresh waits so the appointment being edited is not remapped underneath it.
        If Application.OpenForms(GetType(CustomerAppointmentEditForm).Name) IsNot Nothing Then
            m_PendingUpdates = True
            Return
        End If

        If Me.Visible = False Then
            Return
        End If

        If Me.IsDisposed Then
            Return
        End If

        If IsHandleCreated = False Then
            Return
        End If

        SchedulerControl1.BeginUpdate()

        Try

            ' A grouping that is neither Employee nor Function reloads both the employee and the
            ' function appointments.
            With MyReloader
                .ReloadNone()
                .ReloadEmployeeRosterAppointments = True
                .ReloadFunctionRosterAppointments = True
                .ReloadPublicHolidays = True
                If GroupBy = Enumerators.GroupByEnum.Employee Then
                    .ReloadEmployeeAppointments = True
                ElseIf GroupBy = Enumerators.GroupByEnum.Function Then
                    .ReloadFunctionAppointments = True
                Else
                    ' middle mode
                    .ReloadEmployeeAppointments = True
                    .ReloadFunctionAppointments = True
                End If
            End With

            ' The caches are updated before the clinic check, so they are refreshed even when the
            ' change is later ignored.
            DataCache.UpdateAppointmentsCache()
            DataCache.GetRosterAppointments()

            'this method is called even if reloading is suspended. therefore we must check if the changed appointments belong to 
            'the selected clinic.
            Dim clinicChanged As Boolean = ChangeBelongsToSelectedClinic()

            ' Only a change touching the selected clinic triggers a remap and a redraw of the
            ' list, scheduler and date navigator.
            If clinicChanged Then
                MapAppointmentsAndResources()
                RefreshResourcesListBox()
                SchedulerControl1.Refresh()
                DateNavigatorSelectDates.Refresh()
            Else
                'ignore subscription event
            End If
        Catch ex As ArgumentException 'try/catch needed during development when clicking shared with
            XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The pending flag is cleared even when the change is ignored as belonging to another
            ' clinic, or when an ArgumentException is shown.
            m_PendingUpdates = False
            SchedulerControl1.EndUpdate()
            Me.Cursor = Cursors.Default
            ' The previous selection is restored on every path, including ignored changes and
            ' caught errors.
            ReturnSelectionToPreviousState()
        End Try


    End Sub

    ''' <summary>
    ''' Returns True at the first signal whose first employee id lies in the selected clinic.
    ''' Signals that are Nothing or hold no ids return False right away. For example, signal A with
    ''' ids 4 and 9 from another clinic is skipped, and signal B with id 12 in the selected clinic
    ''' returns True. Because a Nothing signal returns False immediately, any later signals are
    ''' never checked.
    ''' </summary>
    Private Function ChangeBelongsToSelectedClinic() As Boolean
        Dim signals = AppointmentService.GetChangedAppointments
        If signals Is Nothing Then
            Return False
        End If
        For Each signal As String In signals
            If signal Is Nothing Then
                Return False
            Else
                Dim employeeIds As List(Of Integer) = Utility.DeserializeResourceIds(signal)
                If employeeIds Is Nothing = False AndAlso employeeIds.Any Then
                    Dim clinicHasChanged = Not (EmployeeeIsNotInSelectedClinic(employeeIds(0))) '<- Within a signal the employee Ids are either all from one clinic
                    'or all from the appointment person's. Therefore any individual ID will suffice in order to startup
                    If clinicHasChanged Then Return True
                End If
            End If

        Next
        Return False
    End Function
    ''' <summary>
    ''' Updates the cache and sets the roster, worktime and holiday reload flags, but does not
    ''' remap. The refresh is only marked pending, and only while the scheduler has an active view.
    ''' </summary>
    Private Sub HandleRosterScheduleHasChanged()
        DataCache.UpdateAppointmentsCache()
        With MyReloader
            .ReloadNone()
            .ReloadFunctionRosterAppointments = True
            .ReloadEmployeeRosterAppointments = True
            .ReloadFunctionWorktime = True
            .ReloadEmployeeWorktime = True
            .ReloadPublicHolidays = True
        End With
        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If

    End Sub

    ''' <summary>
    ''' Like the roster handler, but it flags only the worktime reloads before marking the refresh
    ''' pending.
    ''' </summary>
    Private Sub HandleWorkTimeHasChanged()
        DataCache.UpdateAppointmentsCache()
        With MyReloader
            .ReloadNone()
            .ReloadFunctionWorktime = True
            .ReloadEmployeeWorktime = True
        End With

        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If

    End Sub

    ''' <summary>
    ''' Flags only the public holiday reload and marks the refresh pending when a view exists.
    ''' </summary>
    Private Sub HandlePublicHolidayHasChanged()
        DataCache.UpdateAppointmentsCache()
        With MyReloader
            .ReloadNone()
            .ReloadPublicHolidays = True
        End With

        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If

    End Sub

    ''' <summary>
    ''' cae starts True and becomes False only when a view exists and a CustomerAppointmentEditForm
    ''' is open. With no active view, the refresh is still marked pending, unlike the other handlers
    ''' here.
    ''' </summary>
    Private Sub HandleExternalUpdatesToCustomerAndEmployeeSchedules()


        Dim cae As Boolean = True

        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable

            For Each form In Application.OpenForms
                If form.GetType.Equals(GetType(CustomerAppointmentEditForm)) Then
                    cae = False
                    Exit For
                End If
            Next
        End If
        If cae Then m_PendingUpdates = True
    End Sub

    ''' <summary>
    ''' Employee, function and label list changes set no reload flags. They only mark a pending
    ''' refresh when a view exists.
    ''' </summary>
    Private Sub HandleEmployeeListHasChanged()
        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If
    End Sub

    Private Sub HandleFunctionListHasChanged()
        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If
    End Sub

    Private Sub HandleCustomLabelsChanged()
        If SchedulerControl1.ActiveView Is Nothing = False Then ' I choose not to use the IsActive Property as it does not seem to be reliable
            m_PendingUpdates = True
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Resolves the current user's resource id from m_EmployeeList. Delegee ids are added only when
    ''' delegees are enabled in the roster settings, otherwise the list stays empty. All reload
    ''' flags are cleared before MySchedule_On, and then the scheduler and resource list are
    ''' redrawn.
    ''' </summary>
    Private Sub BarButtonItemMySchedule_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemMySchedule.ItemClick

        m_currentUserDelegeeIDs = New List(Of Integer)

        m_currentUserResourceID = Utility.GetCurrentUserResourceID(m_EmployeeList, UserID)
        If Torritix.AppConfig.Settings.Enterprise.IsUsingDelegeesInRoster = True Then
            m_currentUserDelegeeIDs = Utility.GetCurrentUserDelegeeesList(m_currentUserResourceID)
        End If
        With MyReloader
            .ReloadNone()
        End With
        MySchedule_On()

        SchedulerControl1.Refresh()

        RefreshResourcesListBox()
    End Sub

    Private Sub BarButtonItemDelegees_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDelegees.ItemClick
        Try
            'User Id
            Dim currentResourceID As Integer = Utility.GetCurrentUserResourceID(m_EmployeeList, Security.User.UserId)

            ' A resource id of 0 opens no dialog. Any exception raised while opening the dialog is
            ' shown in a plain message box.
            If currentResourceID = 0 Then
                Return
            End If
            Using frm As New Delegees(currentResourceID)
                frm.ShowDialog(Me)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BarButtonItemRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        ' An open CustomerAppointmentEditForm marks a refresh as pending, and the refresh below
        ' still runs if the other conditions allow it.
        For Each form In Application.OpenForms
            If form.GetType.Equals(GetType(CustomerAppointmentEditForm)) Then
                m_PendingUpdates = True
                Exit For
            End If
        Next

        ' Takes a snapshot of the checked items before refreshing, so the check states can be
        ' restored afterwards.
        Dim li As New List(Of CheckedListBoxItem)
        For Each item As CheckedListBoxItem In Me.ResourcesCheckedListBoxControl1.CheckedItems
            li.Add(item)
        Next

        ' This uses non-short-circuit And, so all three conditions are evaluated. If any of them
        ' blocks, the refresh is deferred through m_PendingUpdates.
        If SchedulerControl1.Services.SchedulerState.IsDataRefreshAllowed And Not m_SuspendRefresh And Not m_SuspendMapping Then
            RefreshControls()
        Else
            m_PendingUpdates = True
        End If

        ' Unchecks every item whose Value string was not checked before the refresh. For example,
        ' if A and B were checked and the refresh adds C as checked, C is unchecked. Items that
        ' were checked keep whatever state the refresh gave them.
        For index As Integer = Me.ResourcesCheckedListBoxControl1.Items.Count - 1 To 0 Step -1
            Dim val As String = Me.ResourcesCheckedListBoxControl1.Items.Item(index).Value.ToString
            Dim oldcount As Int32 = (From i In li Where i.Value.ToString = val).Count
            If oldcount = 0 Then
                Me.ResourcesCheckedListBoxControl1.Items.Item(index).CheckState = CheckState.Unchecked
            End If
        Next
    End Sub

#Region "Create appointments directly from yellow pages"


    ''' <summary>
    ''' m_SearchStarted stops a second search from starting while one is running, and m_IsClosing
    ''' blocks searches while the form closes. The Search button clears the customer, animal,
    ''' subject and description fields and then searches. Any other button empties the drag
    ''' container fields instead.
    ''' </summary>
    Private Sub ButtonEditPhone_Properties_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditPhone.ButtonClick

        If m_SearchStarted Or m_IsClosing Then Return
        m_SearchStarted = True

        Try
            If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Search Then
                ' Whitespace-only text is not empty here, so Trim can pass "" to the search.
                If ButtonEditPhone.Text <> String.Empty Then
                    Me.SearchableGridLookUpEditCustomer.Properties.DataSource = Nothing
                    ListViewAnimals.Items.Clear()
                    Me.PopupContainerEditAnimal.EditValue = Nothing
                    TextEditSubject.Text = String.Empty
                    MemoEditDescription.Text = String.Empty
                    SearchForCustomerByPhoneNumber(ButtonEditPhone.Text.Trim)
                End If
            Else
                EmptyOriginalDragContainerFields()
            End If
        Finally
            m_SearchStarted = False
        End Try


    End Sub

    ''' <summary>
    ''' Same search as the phone Search button, triggered on leaving the editor when it has text.
    ''' </summary>
    Private Sub ButtonEditPhone_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEditPhone.Leave

        If m_SearchStarted Or m_IsClosing Then Return
        m_SearchStarted = True

        Try

            If ButtonEditPhone.Text <> String.Empty Then
                Me.SearchableGridLookUpEditCustomer.Properties.DataSource = Nothing
                ListViewAnimals.Items.Clear()
                Me.PopupContainerEditAnimal.EditValue = Nothing
                TextEditSubject.Text = String.Empty
                MemoEditDescription.Text = String.Empty
                SearchForCustomerByPhoneNumber(ButtonEditPhone.Text.Trim)
            End If
        Finally
            m_SearchStarted = False
        End Try

    End Sub

    ''' <summary>
    ''' Unlike its Leave handler and the phone handlers, this button search does not clear the
    ''' customer, animal, subject or description fields before searching.
    ''' </summary>
    Private Sub ButtonEditPID_Properties_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles ButtonEditPID.ButtonClick

        If m_SearchStarted Or m_IsClosing Then Return
        m_SearchStarted = True

        Try
            If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Search Then
                If ButtonEditPID.Text <> String.Empty Then
                    SearchForCustomerByPID(ButtonEditPID.Text.Trim)
                End If
            Else
                EmptyOriginalDragContainerFields()
            End If
        Finally
            m_SearchStarted = False
        End Try


    End Sub

    Private Sub ButtonEditPID_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonEditPID.Leave

        If m_SearchStarted Or m_IsClosing Then Return
        m_SearchStarted = True

        Try

            ' On leave, the earlier customer, animal, subject and description fields are cleared
            ' before searching by the trimmed PID.
            If ButtonEditPID.Text <> String.Empty Then
                Me.SearchableGridLookUpEditCustomer.Properties.DataSource = Nothing
                ListViewAnimals.Items.Clear()
                Me.PopupContainerEditAnimal.EditValue = Nothing
                TextEditSubject.Text = String.Empty
                MemoEditDescription.Text = String.Empty
                SearchForCustomerByPID(ButtonEditPID.Text.Trim)
            End If
        Finally
            m_SearchStarted = False
        End Try


    End Sub

#End Region

    ''' <summary>
    ''' Sets the LabelKey of every selected appointment to col_LabelID.Value from the menu item's
    ''' Tag. If the Tag is missing or is not a tbl_RosterLabel, no appointment changes.
    ''' </summary>
    Private Sub ChangeAppointmentLabel(ByVal sender As Object, ByVal e As EventArgs)
        Dim ap As Appointment
        For i As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1
            ap = SchedulerControl1.SelectedAppointments(i)
            If ap IsNot Nothing Then
                If Nothing IsNot DirectCast(sender, DXMenuItem).Tag AndAlso TypeOf DirectCast(sender, DXMenuItem).Tag Is tbl_RosterLabel Then
                    ap.LabelKey = (DirectCast(DirectCast(sender, DXMenuItem).Tag, tbl_RosterLabel)).col_LabelID.Value
                End If
            End If
        Next
    End Sub

    Private Sub OpenJournal(ByVal sender As Object, ByVal e As EventArgs)
        ' The menu item's Tag must hold a tbl_AppointmentVisit, and its col_JournalID is passed to
        ' the overload.
        Dim appointmentvisit As tbl_AppointmentVisit = DirectCast(CType(sender, DXMenuItem).Tag, tbl_AppointmentVisit)
        OpenJournal(appointmentvisit.col_JournalID)
    End Sub

    ''' <summary>
    ''' Drawing is suspended around the open, and the record is opened only when IsEditValueValid
    ''' accepts the id.
    ''' </summary>
    Private Sub OpenJournal(pJournalId As Integer)
        Me.SuspendDrawing()
        If IsEditValueValid(pJournalId) Then Me.Main.OpenMedicalRecord(pJournalId)
        Me.ResumeDrawing()
    End Sub

    ''' <summary>
    ''' The Tag is read as BillInfo, and a Nothing Tag opens no bill.
    ''' </summary>
    Private Sub ViewBill(ByVal sender As Object, ByVal e As EventArgs)

        Dim menuItem As DXMenuItem = CType(sender, DXMenuItem)
        Dim billInfo As BillInfo = CType(menuItem.Tag, BillInfo)
        If billInfo IsNot Nothing Then
            Main.OpenBill(billInfo.ID)
        End If

    End Sub


    ''' <summary>
    ''' Reads CustomerID, the optional AnimalID XML list and ID from the appointment's custom
    ''' fields. The animal list stays empty when AnimalID is Nothing, and a visit is registered only
    ''' when the customer id is valid.
    ''' </summary>
    Private Sub RegisterVisit(pAppointment As Appointment)
        Dim customerId As Int32
        Dim searchStringsTemp As New List(Of Int32)

        Dim appointmentId As Int32 = 0

        'init values
        customerId = CType(pAppointment.CustomFields.Item("CustomerID"), Int32)
        If Not pAppointment.CustomFields.Item("AnimalID") Is Nothing Then
            searchStringsTemp = Utility.AnimalXMLDeserializeToList(pAppointment.CustomFields.Item("AnimalID").ToString) 'AnimalID
        End If
        appointmentId = CType(pAppointment.CustomFields.Item("ID"), Int32)

        If IsEditValueValid(customerId) Then
            Main.RegisterVisit(customerId, searchStringsTemp, pAppointment.Description, appointmentId)
        End If

    End Sub

#End Region

End Class

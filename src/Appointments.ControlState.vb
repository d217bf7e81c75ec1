' Restores the appointment scheduler's saved UI settings, reloads and re-maps its data, and keeps
' the user's resource checklist selection across reloads. It also filters employees and roster
' functions by the chosen departments and clinic, and finds customers by PID or phone number.
' RestoreControlState holds m_SuspendMapping True while stored values are applied.
' ReturnSelectionToPreviousState holds m_SuspendResourcesLoading True while it re-checks items
' from m_SelectedResources, and RefreshControls calls it last. The department and clinic checks
' share m_FunctionList, m_Departments and DepartmentFilterIds. The customer lookups share
' m_LookedUpPhoneNumber with the vCard handler.
Imports System.Runtime.CompilerServices
Imports Torritix.Common
Imports Torritix.Common.Bll.CustomerBll
Imports Torritix.Communication.Appointments
Imports Torritix.Data
Imports Torritix.Printing
Imports Torritix.Security
Imports Torritix.Utility
Imports Torritix.Utility.LanguageSelector
Imports Torritix.YellowPages
Imports pvBaseForm.GlobalVariables
Imports Torritix.Common.Bll
Imports Torritix.Common.Bll.AnimalBll
Imports Torritix.Common.Bll.UserBll
Imports Torritix.Economics
Imports Torritix.Journal
Imports Torritix.Common.Bll.StorageBll
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Storage


Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm


#Region " methods"

    ''' <summary>
    ''' Reads each saved property as a string from ControlState and applies it to its control. Most
    ''' keys are the control plus a property name; a few are keyed by a plain name string instead.
    ''' </summary>
    Private Sub RestoreControlState()

        ' The flag is reset in the Finally block, so it is cleared even when a stored value fails
        ' to convert. CBool or CInt on a non-numeric, non-boolean string throws, and that
        ' exception still propagates to the caller.
        m_SuspendMapping = True

        Try
            ' An empty stored value means nothing was saved, so the checkbox keeps its designer
            ' state. A stored "True" or "False" is converted by CBool.
            Dim CheckEditShowPeopleNotAtWorkChecked As String = ControlState.GetControlProperty(CheckEditShowPeopleNotAtWork, "Checked")
            If CheckEditShowPeopleNotAtWorkChecked <> String.Empty Then
                CheckEditShowPeopleNotAtWork.Checked = CBool(IIf(String.IsNullOrEmpty(CheckEditShowPeopleNotAtWorkChecked), False, CheckEditShowPeopleNotAtWorkChecked))
            End If

            Dim CheckEditShowClosedFunctionsChecked As String = ControlState.GetControlProperty(CheckEditShowClosedFunctions, "Checked")
            If CheckEditShowClosedFunctionsChecked <> String.Empty Then
                CheckEditShowClosedFunctions.Checked = CBool(IIf(String.IsNullOrEmpty(CheckEditShowClosedFunctionsChecked), False, CheckEditShowClosedFunctionsChecked))
            End If

            Dim CheckEditPermitOffRosterAppointmentsChecked As String = ControlState.GetControlProperty(CheckEditPermitOffRosterAppointments, "Checked")
            If CheckEditPermitOffRosterAppointmentsChecked <> String.Empty Then
                CheckEditPermitOffRosterAppointments.Checked = CBool(IIf(String.IsNullOrEmpty(CheckEditPermitOffRosterAppointmentsChecked), False, CheckEditPermitOffRosterAppointmentsChecked))
            End If

            ' The clinic is restored by list position, not by ID, so a changed clinic order
            ' selects a different clinic.
            Dim ComboBoxEditClinicsSelectedIndex As String = ControlState.GetControlProperty(ComboBoxEditClinics, "SelectedIndex")
            If ComboBoxEditClinicsSelectedIndex <> String.Empty Then
                ComboBoxEditClinics.SelectedIndex = CInt(ComboBoxEditClinicsSelectedIndex)
            End If

            Dim CheckedComboBoxEditDepartmentsEditValue As String = ControlState.GetControlProperty(CheckedComboBoxEditDepartments, "EditValue")
            If CheckedComboBoxEditDepartmentsEditValue <> String.Empty Then
                ' The saved EditValue is the comma-separated department list that
                ' DepartmentFilterIds later splits on commas.
                CheckedComboBoxEditDepartments.SetEditValue(CheckedComboBoxEditDepartmentsEditValue)
            End If

            Dim ComboBoxEditResourceSelectedIndex As String = ControlState.GetControlProperty(ComboBoxEditResource, "SelectedIndex")
            If ComboBoxEditResourceSelectedIndex <> String.Empty Then
                ComboBoxEditResource.SelectedIndex = CInt(ComboBoxEditResourceSelectedIndex)
            End If

            ' Time scales are stored as whole minutes; for example "15" gives 15-minute slots. A
            ' missing value gives 30 minutes, and the same rule applies to the full-week and
            ' work-week views below.
            Dim DayViewTimeScaleFromDb As String = ControlState.GetControlProperty(SchedulerControl1, "TimeScale")
            SchedulerControl1.DayView.TimeScale = TimeSpan.FromMinutes(CInt(IIf(String.IsNullOrEmpty(DayViewTimeScaleFromDb), 30, DayViewTimeScaleFromDb)))

            Dim FullWeekViewTimeScaleFromDb As String = ControlState.GetControlProperty(SchedulerControl1, "TimeScale_FullWeekView")
            SchedulerControl1.FullWeekView.TimeScale = TimeSpan.FromMinutes(CInt(IIf(String.IsNullOrEmpty(FullWeekViewTimeScaleFromDb), 30, FullWeekViewTimeScaleFromDb)))

            Dim WorkWeekViewTimeScaleFromDb As String = ControlState.GetControlProperty(SchedulerControl1, "TimeScale_WorkWeekView")
            SchedulerControl1.WorkWeekView.TimeScale = TimeSpan.FromMinutes(CInt(IIf(String.IsNullOrEmpty(WorkWeekViewTimeScaleFromDb), 30, WorkWeekViewTimeScaleFromDb)))

            ' This setting is looked up by the bar item's Name string rather than by the control
            ' itself.
            Dim BarCheckItemShowAllResourcesChecked As String = ControlState.GetControlProperty(BarCheckItemShowAllResources.Name, "Checked")
            If BarCheckItemShowAllResourcesChecked <> String.Empty Then
                ' The handler is detached while Checked is set, so restoring the value does not
                ' run BarCheckItemShowAllResources_CheckedChanged. It is re-attached straight
                ' after.
                RemoveHandler BarCheckItemShowAllResources.CheckedChanged, AddressOf BarCheckItemShowAllResources_CheckedChanged
                BarCheckItemShowAllResources.Checked = CBool(IIf(String.IsNullOrEmpty(BarCheckItemShowAllResourcesChecked), False, BarCheckItemShowAllResourcesChecked))
                AddHandler BarCheckItemShowAllResources.CheckedChanged, AddressOf BarCheckItemShowAllResources_CheckedChanged
            End If

            ' When all resources are shown, each view gets ResourcesPerPage 0, which the scheduler
            ' treats as no paging limit. Otherwise each view's stored count is used.
            If BarCheckItemShowAllResources.Checked Then
                SchedulerControl1.DayView.ResourcesPerPage = 0
                SchedulerControl1.MonthView.ResourcesPerPage = 0
                SchedulerControl1.WeekView.ResourcesPerPage = 0
                SchedulerControl1.WorkWeekView.ResourcesPerPage = 0
                SchedulerControl1.FullWeekView.ResourcesPerPage = 0
            Else
                ' The defaults when nothing is stored are 8 for the day view, 2 for the month view
                ' and 4 for the week, work-week and full-week views.
                Dim DayViewResourcesGridView As String = ControlState.GetControlProperty(SchedulerControl1, "DayView.ResourcesPerPage")
                SchedulerControl1.DayView.ResourcesPerPage = CInt(IIf(String.IsNullOrEmpty(DayViewResourcesGridView), 8, DayViewResourcesGridView))

                Dim MonthViewResourcesGridView As String = ControlState.GetControlProperty(SchedulerControl1, "MonthView.ResourcesPerPage")
                SchedulerControl1.MonthView.ResourcesPerPage = CInt(IIf(String.IsNullOrEmpty(MonthViewResourcesGridView), 2, MonthViewResourcesGridView))

                Dim WeekViewResourcesGridView As String = ControlState.GetControlProperty(SchedulerControl1, "WeekView.ResourcesPerPage")
                SchedulerControl1.WeekView.ResourcesPerPage = CInt(IIf(String.IsNullOrEmpty(WeekViewResourcesGridView), 4, WeekViewResourcesGridView))

                Dim WorkWeekViewResourcesGridView As String = ControlState.GetControlProperty(SchedulerControl1, "WorkWeekView.ResourcesPerPage")
                SchedulerControl1.WorkWeekView.ResourcesPerPage = CInt(IIf(String.IsNullOrEmpty(WorkWeekViewResourcesGridView), 4, WorkWeekViewResourcesGridView))

                Dim FullWeekViewResourcesGridView As String = ControlState.GetControlProperty(SchedulerControl1, "FullWeekView.ResourcesPerPage")
                SchedulerControl1.FullWeekView.ResourcesPerPage = CInt(IIf(String.IsNullOrEmpty(FullWeekViewResourcesGridView), 4, FullWeekViewResourcesGridView))
            End If

            ' This runs after the earlier SelectedIndex restore for the same combo, so this key's
            ' value is the one that remains. With no stored value the index becomes 1.
            Dim lcmb As String = ControlState.GetControlProperty(ComboBoxEditResource, "Appointments.View")
            ComboBoxEditResource.SelectedIndex = CInt(IIf(String.IsNullOrEmpty(lcmb), 1, lcmb))

            Dim SchedulerControl1ActiveViewType As String = ControlState.GetControlProperty(SchedulerControl1, "ActiveViewType")
            ' An empty value gives 0, the first SchedulerViewType member. Otherwise the stored
            ' string is converted to the enum.
            SchedulerControl1.ActiveViewType = CType(IIf(String.IsNullOrEmpty(SchedulerControl1ActiveViewType), 0, SchedulerControl1ActiveViewType), SchedulerViewType)

            Dim vis As String = ControlState.GetControlProperty("DateNavigationBar", "Visible")
            ' The navigation bar defaults to hidden when nothing is stored; only a stored "True"
            ' shows it.
            Dim DateNavigationBarVisible As Boolean = Not String.IsNullOrEmpty(vis) AndAlso CBool(vis)
            SchedulerControl1.DateNavigationBar.Visible = DateNavigationBarVisible
            RemoveHandler BarCheckItemDateNavigator.CheckedChanged, AddressOf BarCheckItemDateNavigator_CheckedChanged
            BarCheckItemDateNavigator.Checked = DateNavigationBarVisible
            AddHandler BarCheckItemDateNavigator.CheckedChanged, AddressOf BarCheckItemDateNavigator_CheckedChanged

            ' Unlike the navigation bar, day headers default to visible: only a stored "False"
            ' hides them.
            Dim dhd As String = ControlState.GetControlProperty(NameOf(DayView.ShowDayHeaders), "Visible")
            Dim ShowDayHeadersVisible As Boolean = String.IsNullOrEmpty(dhd) OrElse CBool(dhd)
            SchedulerControl1.DayView.ShowDayHeaders = ShowDayHeadersVisible
            RemoveHandler BarCheckItemDayHeader.CheckedChanged, AddressOf BarCheckItemDayHeader_CheckedChanged
            BarCheckItemDayHeader.Checked = ShowDayHeadersVisible
            AddHandler BarCheckItemDayHeader.CheckedChanged, AddressOf BarCheckItemDayHeader_CheckedChanged

            ' Without day headers the scheduler is forced to group by resource, and the group-by
            ' menu is disabled so the user cannot change that.
            If Not ShowDayHeadersVisible Then
                SchedulerControl1.GroupType = SchedulerGroupType.Resource
                BarSubItemGroupBy.Enabled = False
            End If
        Finally
            m_SuspendMapping = False
        End Try

    End Sub

    ''' <summary>
    ''' A disposed scheduler is skipped, so a late call after the form closes does nothing.
    ''' </summary>
    Private Sub RefreshControls()
        If SchedulerControl1.IsDisposed Then Return
        Cursor = Cursors.WaitCursor

        ' BeginUpdate batches the reload, the cache clear and the mapping steps into one scheduler
        ' redraw. The order is reload, then clear the appointments cache, then map appointments,
        ' resources and public holidays.
        SchedulerControl1.BeginUpdate()
        Try
            MyReloader.ReloadAll()
            DataCache.ClearAppointmentsCache()

            MapAppointmentsAndResources()
            MapPublicHolidays()
            RefreshResourcesListBox()

            SchedulerControl1.Refresh()
            DateNavigatorSelectDates.Refresh()
        Finally
            ' EndUpdate, the selection restore and the cursor reset all run in Finally, so they
            ' happen even if reloading or mapping throws.
            SchedulerControl1.EndUpdate()
            ReturnSelectionToPreviousState()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies the remembered checks to the resources checklist after its items were rebuilt.
    ''' Items are matched by the string form of their Value. For example, remembered values {3, 7}
    ''' with items 1, 3, 5, 7 leave 3 and 7 checked and 1 and 5 unchecked.
    ''' </summary>
    Public Sub ReturnSelectionToPreviousState()

        m_SuspendResourcesLoading = True
        Try
            ' With no remembered selection the list is left exactly as it was loaded, rather than
            ' being cleared.
            If m_SelectedResources IsNot Nothing AndAlso m_SelectedResources.Count <> 0 Then

                ResourcesCheckedListBoxControl1.BeginUpdate()
                For j = ResourcesCheckedListBoxControl1.Items.Count - 1 To 0 Step -1 'check previously checked items
                    Dim resource = ResourcesCheckedListBoxControl1.Items(j).Value.ToString
                    If m_SelectedResources.Where(Function(lItem) lItem.Value.ToString = resource).Count = 0 Then
                        ResourcesCheckedListBoxControl1.Items(j).CheckState = CheckState.Unchecked
                    Else
                        ResourcesCheckedListBoxControl1.Items(j).CheckState = CheckState.Checked
                    End If
                Next

                ResourcesCheckedListBoxControl1.EndUpdate()
            End If
        Finally
            m_SuspendResourcesLoading = False
        End Try
    End Sub

    ''' <summary>
    ''' Employee grouping shows the off-duty option and hides the closed-functions option. Every
    ''' other grouping does the reverse.
    ''' </summary>
    Private Sub ShowHideGroupBySpecificViewControls()
        If GroupBy = Enumerators.GroupByEnum.Employee Then
            LayoutControlItemShowOffDuty.Visibility = LayoutVisibility.Always
            LayoutControlItemShowClosedFunctions.Visibility = LayoutVisibility.Never
        Else
            LayoutControlItemShowOffDuty.Visibility = LayoutVisibility.Never
            LayoutControlItemShowClosedFunctions.Visibility = LayoutVisibility.Always
        End If
    End Sub

    ''' <summary>
    ''' Reports an edit only for the focused editor, and treats Nothing and an empty string as the
    ''' same value. For example, old Nothing to new "" is False, old "a" to new "b" is True, and any
    ''' change made while unfocused is False.
    ''' </summary>
    Private Function EditorHasChanged(ByVal pEditor As BaseEdit) As Boolean
        If pEditor.ContainsFocus Then
            If Object.Equals(pEditor.EditValue, pEditor.OldEditValue) Then
                Return False
            Else
                If pEditor.OldEditValue Is Nothing Then
                    If TypeOf pEditor.EditValue Is String AndAlso CStr(pEditor.EditValue) = String.Empty Then
                        Return False
                    End If
                Else
                    If pEditor.EditValue Is Nothing Then
                        If TypeOf pEditor.OldEditValue Is String AndAlso CStr(pEditor.OldEditValue) = String.Empty Then
                            Return False
                        End If
                    End If
                End If
            End If
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the first matching worktime appointment resolves to a roster function
    ''' whose department is outside DepartmentFilterIds. A matching appointment is one for this
    ''' employee whose start and end dates lie inside the selected range. A Nothing collection, or
    ''' no resolvable function, gives False, so the employee counts as in the list.
    ''' </summary>
    Private Function EmployeeIsNotInDepartmentsList(ByVal pEmployee As Resource, ByVal pWorktimeAptColl As AppointmentBaseCollection, ByVal pSelectedDateStart As Date, ByVal pSelectedDateEnd As Date) As Boolean

        If pWorktimeAptColl Is Nothing Then Return False

        For Each lWorktimeAppointment In pWorktimeAptColl
            ' The comparison uses the date part of Start and End only. The non-short-circuit And
            ' evaluates all three conditions.
            If lWorktimeAppointment.ResourceIds.Contains(pEmployee.Id) And lWorktimeAppointment.Start.Date >= pSelectedDateStart And lWorktimeAppointment.End.Date <= pSelectedDateEnd Then
                If lWorktimeAppointment.CustomFields("FunctionID") IsNot Nothing Then
                    Dim lWorktimeFunctionIds As Integer() = DeserializeResourceIds(lWorktimeAppointment.CustomFields("FunctionID").ToString).ToArray
                    If lWorktimeFunctionIds.Any Then
                        ' SingleOrDefault throws if the stored IDs match more than one function.
                        ' The loop returns on the first appointment that resolves to a function
                        ' and ignores later ones.
                        Dim lWorktimeFunction As tbl_RosterFunction = m_FunctionList.Where(Function(d) lWorktimeFunctionIds.Contains(d.col_ID)).SingleOrDefault
                        If lWorktimeFunction IsNot Nothing Then Return Not DepartmentFilterIds.Contains(If(lWorktimeFunction.col_DepartmentID, -1)) ' only one worktime appointment will contain function in this departments
                    End If
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Returns False when there is no FunctionID field, no IDs, or no matching function, because
    ''' the function then ends without a Return. A function with no department is mapped to -1,
    ''' which is outside the filter unless -1 is itself a filter ID.
    ''' </summary>
    Private Function FunctionIsNotInDepartmentsList(ByVal pAppointment As Appointment) As Boolean
        If pAppointment.CustomFields("FunctionID") IsNot Nothing Then

            Dim lAppointmentFunctionIds As Integer() = DeserializeResourceIds(pAppointment.CustomFields("FunctionID").ToString).ToArray
            If lAppointmentFunctionIds.Any Then
                Dim lFunction As tbl_RosterFunction = m_FunctionList.Where(Function(d) lAppointmentFunctionIds.Contains(d.col_ID)).SingleOrDefault
                If lFunction IsNot Nothing Then
                    Return Not DepartmentFilterIds.Contains(If(lFunction.col_DepartmentID, -1)) ' only one worktime appointment will contain function in this departments
                End If
            End If
        End If
    End Function


    ''' <summary>
    ''' Only a boxed Integer is looked up; any other type, including Nothing, returns False.
    ''' </summary>
    Private Function FunctionIsNotInDepartmentsList(ByVal pFunctionId As Object) As Boolean
        If TypeOf (pFunctionId) Is Integer Then

            Dim lAppointmentFunctionIds As Integer = CInt(pFunctionId)
            Dim lFunction As tbl_RosterFunction = m_FunctionList.Where(Function(d) d.col_ID = lAppointmentFunctionIds).SingleOrDefault
            If lFunction IsNot Nothing Then
                Return Not DepartmentFilterIds.Contains(If(lFunction.col_DepartmentID, -1)) ' only one worktime appointment will contain function in this departments
            End If
        End If
    End Function

    ''' <summary>
    ''' Resources whose row is not a roster employee return False. Otherwise the result is True when
    ''' none of the employee's departments belong to the selected clinic. For example, clinic
    ''' departments {4, 5} and employee departments {5, 9} overlap, so the result is False.
    ''' </summary>
    Private Function EmployeeeIsNotInSelectedClinic(ByVal pEmployee As Resource) As Boolean
        If Not TypeOf pEmployee.GetRow(StorageClientAppointments) Is tbl_RosterEmployee Then Return False
        Dim lEmployee As tbl_RosterEmployee = CType(pEmployee.GetRow(StorageClientAppointments), tbl_RosterEmployee)
        Dim lClinicDepartmentIds As Integer() = m_Departments.Where(Function(d) d.col_ClinicID = DirectCast(ComboBoxEditClinics.SelectedItem, tbl_Clinic).col_ID).Select(Function(d) d.col_ID).ToArray
        Dim lEmployeeDepartmentIds = AppointmentService.GetEmployeeDepartmentIds(lEmployee)

        Return Not lClinicDepartmentIds.Intersect(lEmployeeDepartmentIds).Any
    End Function
    ''' <summary>
    ''' Unlike the Resource overload, this version returns False when no clinic is selected, before
    ''' it reads the clinic ID.
    ''' </summary>
    Private Function EmployeeeIsNotInSelectedClinic(ByVal pEmployeeId As Integer) As Boolean
        If Not TypeOf ComboBoxEditClinics.SelectedItem Is tbl_Clinic Then Return False

        Dim lClinicDepartmentIds As Integer() = m_Departments.Where(Function(d) d.col_ClinicID = DirectCast(ComboBoxEditClinics.SelectedItem, tbl_Clinic).col_ID).Select(Function(d) d.col_ID).ToArray
        Dim lEmployeeDepartmentIds = AppointmentService.GetEmployeeDepartmentIds(pEmployeeId)

        Return Not lClinicDepartmentIds.Intersect(lEmployeeDepartmentIds).Any
    End Function


    ''' <summary>
    ''' A function row with no department always counts as outside the filter. A resource that is
    ''' not a roster function returns False.
    ''' </summary>
    Private Function FunctionIsNotInDepartmentsList(ByVal pFunction As Resource) As Boolean
        If Not TypeOf pFunction.GetRow(StorageClientAppointments) Is tbl_RosterFunction Then Return False
        With CType(pFunction.GetRow(StorageClientAppointments), tbl_RosterFunction)
            If Not .col_DepartmentID.HasValue Then Return True
            Return Not DepartmentFilterIds.Contains(.col_DepartmentID.Value)
        End With
    End Function

    ''' <summary>
    ''' As with the department check, a function without a department counts as outside the clinic.
    ''' A function with a department is outside when its department is not one of the selected
    ''' clinic's departments.
    ''' </summary>
    Private Function FunctionIsNotInSelectedClinic(ByVal pFunction As Resource) As Boolean
        If Not TypeOf pFunction.GetRow(StorageClientAppointments) Is tbl_RosterFunction Then Return False
        With CType(pFunction.GetRow(StorageClientAppointments), tbl_RosterFunction)
            If Not .col_DepartmentID.HasValue Then Return True
            Dim lClinicDepartmentIds As Integer() = m_Departments.Where(Function(d) d.col_ClinicID = DirectCast(ComboBoxEditClinics.SelectedItem, tbl_Clinic).col_ID).Select(Function(d) d.col_ID).ToArray
            Return Not lClinicDepartmentIds.Contains(.col_DepartmentID.Value)
        End With
    End Function


    ''' <summary>
    ''' An empty checked-combo text is treated as all departments, so every item's Value is
    ''' returned. Otherwise EditValue is split on commas; for example "3, 5" gives the tokens "3"
    ''' and " 5", which convert to 3 and 5.
    ''' </summary>
    Private ReadOnly Property DepartmentFilterIds As Integer()
        Get
            If String.IsNullOrEmpty(CheckedComboBoxEditDepartments.AsString) Then
                Dim lDepartmentFilterIds As New List(Of Integer) ' all departments are selected
                For Each item As CheckedListBoxItem In CheckedComboBoxEditDepartments.Properties.Items
                    lDepartmentFilterIds.Add(CInt(item.Value))
                Next
                Return lDepartmentFilterIds.ToArray
            End If
            Dim lDepartments = CheckedComboBoxEditDepartments.EditValue.ToString.Split(","c)
            Return Array.ConvertAll(lDepartments, AddressOf ConvertStringToInt)
        End Get
    End Property

    ''' <summary>
    ''' Converts one token from DepartmentFilterIds. The default integer parse style accepts
    ''' surrounding spaces, so " 5" becomes 5.
    ''' </summary>
    Private Function ConvertStringToInt(ByVal pString As String) As Integer
        Dim lID As Integer = -1
        Int32.TryParse(pString, lID)
        Return lID
    End Function



    ''' <summary>
    ''' A Nothing result starts the web lookup using the phone box text, not the PID. Several
    ''' matches open the chooser, and cancelling it loads nothing. One match loads that customer and
    ''' moves focus to the animal picker. An empty result does nothing.
    ''' </summary>
    Private Sub SearchForCustomerByPID(ByVal pPID As String)
        Using dc As New TorriTixDataContext
            ' The lookup is read-only, so change tracking is turned off for this context.
            dc.ObjectTrackingEnabled = False

            Dim lCustomers As IEnumerable(Of tbl_Customer) = dc.CustomerRepository.Instance.GetCustomersByPID(pPID)

            If lCustomers Is Nothing Then
                m_LookedUpPhoneNumber = ButtonEditPhone.Text.Trim
                SearchForCustomerOnTheWebAsync()

            ElseIf lCustomers.Count > 1 Then
                Dim lFoundCustomer As tbl_Customer = HandleDuplicateCustomersFound(lCustomers)
                If lFoundCustomer IsNot Nothing Then
                    m_CustomerAndAnimalSearchHandler.LoadCustomer(lFoundCustomer.col_ID)
                    PopupContainerEditAnimal.Focus()
                End If
            ElseIf lCustomers.Count = 1 Then
                m_CustomerAndAnimalSearchHandler.LoadCustomer(lCustomers(0).col_ID)
                PopupContainerEditAnimal.Focus()
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Branches exactly as the PID search does, but shows the wait cursor and restores it in
    ''' Finally even when the query throws.
    ''' </summary>
    Private Sub SearchForCustomerByPhoneNumber(ByVal pPhoneNo As String)
        Cursor = Cursors.WaitCursor
        Using dc As New TorriTixDataContext
            dc.ObjectTrackingEnabled = False

            Try
                Dim lCustomers As IEnumerable(Of tbl_Customer) = dc.CustomerRepository.Instance.GetCustomersByPhoneNumber(pPhoneNo)

                If lCustomers Is Nothing Then
                    m_LookedUpPhoneNumber = ButtonEditPhone.Text.Trim
                    SearchForCustomerOnTheWebAsync()

                ElseIf lCustomers.Count > 1 Then
                    Dim lFoundCustomer As tbl_Customer = HandleDuplicateCustomersFound(lCustomers)
                    If lFoundCustomer IsNot Nothing Then
                        m_CustomerAndAnimalSearchHandler.LoadCustomer(lFoundCustomer.col_ID)
                        PopupContainerEditAnimal.Focus()
                    End If
                ElseIf lCustomers.Count = 1 Then
                    m_CustomerAndAnimalSearchHandler.LoadCustomer(lCustomers(0).col_ID)
                    PopupContainerEditAnimal.Focus()
                End If
            Finally
                Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Shows the chooser modally with this form as owner. Only an OK result returns the selected
    ''' customer; any other result gives Nothing. The Using block disposes the dialog after the
    ''' selection has been read.
    ''' </summary>
    Private Function HandleDuplicateCustomersFound(ByVal pCustomers As IEnumerable(Of tbl_Customer)) As tbl_Customer
        Using lCustomerSelector As New DuplicateCustomersFoundInDbDialog(pCustomers)
            If lCustomerSelector.ShowDialog(Me) = DialogResult.OK Then
                Return lCustomerSelector.SelectedCustomer
            Else
                Return Nothing
            End If
        End Using
    End Function

    ''' <summary>
    ''' A Nothing m_vCard shows the not-found message for the looked-up number. Otherwise the number
    ''' is normalised first, then checked against the database for an alternate phone, then the
    ''' address, then the names. Each check decides whether the next one runs.
    ''' </summary>
    Private Sub HandleReturnedVCardFromYellowPageLookup()
        Dim lContinue As Boolean = True

        Dim lQueryString As String = Torritix.Common.Resources.StringsRes.ClickForInternetSearch

        If m_vCard IsNot Nothing Then
            m_LookedUpPhoneNumber = NumberHelper.CastPhoneNo(m_LookedUpPhoneNumber)

            lContinue = CheckVCardAlternatePhoneNumberMatchesInDb(m_LookedUpPhoneNumber)
            If lContinue Then

                lContinue = CheckVCardAddressMatchesInDb()
                If lContinue Then
                    lContinue = CheckVCardNamesForMatchesInDB()
                End If

                ' The found message is shown only when all three checks returned True. An earlier
                ' check returning False skips both the remaining checks and the message.
                If lContinue Then
                    ShowInfo(String.Format(Torritix.Common.Resources.StringsRes.YellowPageFoundMessage, m_LookedUpPhoneNumber, GetInternetSearchInfo() & " " & Torritix.Common.Resources.StringsRes.YellowPageClickToRegister))
                End If
            End If
        Else
            ShowInfo(String.Format(Torritix.Common.Resources.StringsRes.YellowPageNotFoundMessage, m_LookedUpPhoneNumber))
        End If
    End Sub

#End Region

End Class

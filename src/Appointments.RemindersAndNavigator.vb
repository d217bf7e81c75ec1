' Handles the appointment form's reminder popups, date-navigator selection, free-time search bar,
' docking and view-state persistence, redraw control during resizing, and cleanup on dispose. The
' reminder handler raises m_IgnoreValidationOnAppointmentChanges, and it is lowered either in that
' handler or when the custom reminders form closes. The navigator handler turns the user's date
' selection into mSelectedInterval for the active view type, then calls
' SetTopRowTimeToEarliestWorkTime. SchedulerControl1_CustomDrawTimeCell is detached while the form
' or scheduler is resizing or changing window state, and reattached when that ends. Docking and
' display toggles persist their state only once loading or mapping has finished, so restoring a
' layout does not save it again.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Globalization
Imports System.Threading
Imports DateUtils
Imports Torritix.Communication.Appointments
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Forms
Imports DevExpress.XtraScheduler.Localization
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports Torritix.YellowPages
Imports pvs = Torritix.Common.PublicObjects.Settings
Imports CommonRes
Imports Torritix.Security
Imports Torritix.Common.Bll
Imports Torritix.Communication.Reminders
Imports Torritix.Journal
Imports Torritix.Journal.BaseForm
Imports DevExpress.XtraScheduler.Drawing
Imports pvc = Torritix.Common
Imports Torritix.Utility
Imports DevExpress.XtraScheduler.Services
Imports DevExpress.XtraScheduler.Commands
Imports DevExpress.XtraScheduler.Services.Implementation
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports Torritix.Roster.Logic
Imports PVClientAppointments = Common.DataTypes.PVClientAppointments
Imports DevExpress.XtraLayout


Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm

#Region "Reminders"


#Region "RemindersFormShowing"

    ''' <summary>
    ''' Runs once per batch of due reminders and decides whether the batch is hidden or shown in
    ''' the custom reminders form in place of the built-in one. Appointment-change validation is
    ''' switched off here and switched back on when the batch is hidden or in
    ''' remindersForm_FormClosed.
    ''' </summary>
    Private Sub SchedulerControl1_RemindersFormShowing(sender As Object, e As RemindersFormEventArgs) Handles SchedulerControl1.RemindersFormShowing
        ' Set before the loop and left True while the custom form is open, so appointment changes
        ' made while reminders are handled skip validation.
        m_IgnoreValidationOnAppointmentChanges = True

        Dim showForm As Boolean

        ' A form is built for every batch, even one that ends up hidden; it is shown only when
        ' e.Handled is False after the loop.
        Dim customRemindersForm As New RemindersForm(CType(sender, SchedulerControl))

        Dim myAlertNotifications As ReminderEventArgs
        ' The notifications are wrapped now so the whole batch can be handed to the custom form
        ' after the loop decides to show it.
        myAlertNotifications = New ReminderEventArgs(e.AlertNotifications)

        ' Each shown form resets the validation flag when it closes; a hidden form is never shown,
        ' so this handler never runs for it.
        AddHandler CType(customRemindersForm, Form).FormClosed, AddressOf remindersForm_FormClosed

        ' Setting e.Handled to True suppresses the built-in reminders form, so showForm = True
        ' means hide. The first notification sets e.Handled and any later one to show clears it,
        ' so the batch is hidden only when every notification is.
        For Each p As ReminderAlertNotification In e.AlertNotifications

            ' The three reminder check items are kept mutually exclusive, so one branch applies
            ' per notification. The "All" item falls to the Else branch, where showForm is False,
            ' so every reminder counts as one to show.
            If BarCheckItemMyOwnAndMyDelegatorsReminders.Checked Then
                showForm = True

                'Get the loggedIn user's employee ID + employeeID of his Delegators
                Dim myEmployees As List(Of Integer)
                ' The employee list is fetched again for each notification, and the delegators'
                ' employee IDs are appended to the user's own.
                myEmployees = AppointmentService.GetEmployeesAssociatedWithUser(Nothing)
                myEmployees.AddRange(AppointmentService.GetDelegators)

                Dim listOfResourcesForAppointment As List(Of Object)

                'Get resources on appointment (employees)

                If GroupBy = Enumerators.GroupByEnum.Employee Then
                    ' When grouping by employee the appointment's resources are employees;
                    ' otherwise the employees come from the serialized "EmployeeID" custom field.
                    listOfResourcesForAppointment = p.Reminder.Appointment.ResourceIds.ToList
                Else
                    listOfResourcesForAppointment = Utility.DeserializeResourceIdsToObjects(p.Reminder.Appointment.CustomFields("EmployeeID"))
                End If

                'Check whether appointment resources (employees) are own and my employees...                 
                For Each myEmployeeID As Integer In myEmployees
                    'Check if one of appointments resources (employees) are part of my employee-list
                    If listOfResourcesForAppointment.Contains(myEmployeeID) Then
                        ' Contains on a List(Of Object) compares by Equals, so a match needs a
                        ' boxed Integer equal to myEmployeeID; a resource ID of another numeric
                        ' type does not match.
                        showForm = False
                        Exit For
                    End If
                Next

            ElseIf BarCheckItemShowMyOwnReminders.Checked Then
                ' Same test as the branch above, but against the user's own employees only,
                ' without delegators.
                showForm = True

                'Get the loggedIn user's employee ID
                Dim myEmployees As List(Of Integer)
                myEmployees = AppointmentService.GetEmployeesAssociatedWithUser(Nothing)

                Dim listOfResourcesForAppointment As List(Of Object)
                'Get resources on appointment (employees)

                If GroupBy = Enumerators.GroupByEnum.Employee Then
                    listOfResourcesForAppointment = p.Reminder.Appointment.ResourceIds.ToList
                Else
                    listOfResourcesForAppointment = Utility.DeserializeResourceIdsToObjects(p.Reminder.Appointment.CustomFields("EmployeeID"))
                End If

                'Check whether appointment resources (employees) are my own employees...                 
                For Each myEmployeeID As Integer In myEmployees
                    'Check if one of appointments resources (employees) are part of my employee-list
                    If listOfResourcesForAppointment.Contains(myEmployeeID) Then
                        showForm = False
                        Exit For
                    End If
                Next
            Else
                ' All-reminders mode: nothing is filtered, so this notification always forces the
                ' batch to be shown.
                showForm = False
            End If

            'Show ReminderForm?
            If p Is e.AlertNotifications(0) OrElse Not showForm Then e.Handled = showForm
        Next

        ' Example: for three notifications where only the second is for one of my employees, the
        ' first sets Handled True, the second sets it False, and the third leaves it False. The
        ' batch is then shown, with all three. A hidden batch never opens the custom form, so the
        ' flag is reset here.
        If e.Handled Then
            m_IgnoreValidationOnAppointmentChanges = False
        Else
            ' Every notification of the batch is passed, including those for employees outside the
            ' user's list.
            customRemindersForm.OnReminderAlert(myAlertNotifications)
            customRemindersForm.Show(Me)
            ' Left True after showing the custom form so the scheduler does not also open its
            ' built-in reminders form.
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Ends the validation pause that SchedulerControl1_RemindersFormShowing began for the batch
    ''' this form showed.
    ''' </summary>
    Private Sub remindersForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        m_IgnoreValidationOnAppointmentChanges = False
    End Sub

#End Region


  

#Region "ReminderSelection Handling"

    ''' <summary>
    ''' The three reminder check items act as a radio group. Checking one unchecks the other two,
    ''' and unchecking the only checked item checks it again, so one mode stays selected.
    ''' SetReminderPreference is called on every change with this item's key, including when the
    ''' item was unchecked.
    ''' </summary>
    Private Sub BarCheckItemMyOwnAndMyDelegatorsReminders_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemMyOwnAndMyDelegatorsReminders.CheckedChanged

        If BarCheckItemMyOwnAndMyDelegatorsReminders.Checked Then
            BarCheckItemShowAllReminders.Checked = False
            BarCheckItemShowMyOwnReminders.Checked = False
        ElseIf Not BarCheckItemShowAllReminders.Checked AndAlso Not BarCheckItemShowMyOwnReminders.Checked Then
            BarCheckItemMyOwnAndMyDelegatorsReminders.Checked = True
        End If

        SetReminderPreference("MyOwnAndMyDelegators")
    End Sub

    ''' <summary>
    ''' Same radio-group rule as the handler above, for the show-all mode.
    ''' </summary>
    Private Sub BarCheckItemShowAllReminders_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemShowAllReminders.CheckedChanged
        If BarCheckItemShowAllReminders.Checked Then
            BarCheckItemMyOwnAndMyDelegatorsReminders.Checked = False
            BarCheckItemShowMyOwnReminders.Checked = False
        ElseIf Not BarCheckItemMyOwnAndMyDelegatorsReminders.Checked AndAlso Not BarCheckItemShowMyOwnReminders.Checked Then
            BarCheckItemShowAllReminders.Checked = True
        End If

        SetReminderPreference("All")
    End Sub

    ''' <summary>
    ''' Same radio-group rule, for the own-reminders-only mode.
    ''' </summary>
    Private Sub BarCheckItemShowMyOwnReminders_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemShowMyOwnReminders.CheckedChanged
        If BarCheckItemShowMyOwnReminders.Checked Then
            BarCheckItemMyOwnAndMyDelegatorsReminders.Checked = False
            BarCheckItemShowAllReminders.Checked = False
        ElseIf Not BarCheckItemMyOwnAndMyDelegatorsReminders.Checked AndAlso Not BarCheckItemShowAllReminders.Checked Then
            BarCheckItemShowMyOwnReminders.Checked = True
        End If

        SetReminderPreference("MyOwn")
    End Sub

    Private Sub SetReminderPreference(pPreference As String)

    End Sub

#End Region

#End Region

#Region "Navigator"


    ''' <summary>
    ''' Turns the navigator selection into mSelectedInterval for the active view. An empty selection
    ''' is first replaced by a one-day range from DateTime to DateTime plus one day, so
    ''' SelectionStart and SelectionEnd always have a range to read.
    ''' </summary>
    Private Sub DateNavigatorSelectDates_EditValueChanged(sender As Object, e As EventArgs) Handles DateNavigatorSelectDates.EditValueChanged
        If DateNavigatorSelectDates.SelectedRanges.Count = 0 Then
            DateNavigatorSelectDates.SelectedRanges.Add(New DevExpress.XtraEditors.Controls.DateRange(DateNavigatorSelectDates.DateTime, DateNavigatorSelectDates.DateTime.AddDays(1)))
        End If

        Select Case SchedulerControl1.ActiveViewType
            Case SchedulerViewType.Day
                ' Day view keeps the selection as chosen, so a multi-day selection stays
                ' multi-day.
                mSelectedInterval.Start = DateNavigatorSelectDates.SelectionStart
                mSelectedInterval.[End] = DateNavigatorSelectDates.SelectionEnd
            ' Week views span seven days from the navigator's first day of the week; End is the day
            ' after the last shown day.
            Case SchedulerViewType.Week, SchedulerViewType.FullWeek
                mSelectedInterval.Start = DateNavigatorSelectDates.SelectionStart.StartOfWeek(DateNavigatorSelectDates.FirstDayOfWeek)
                mSelectedInterval.[End] = mSelectedInterval.Start.AddDays(7)
            Case SchedulerViewType.WorkWeek
                ' Five days from the navigator's first day of the week (Monday, as the designer sets it).
                mSelectedInterval.Start = DateNavigatorSelectDates.SelectionStart.StartOfWeek(DateNavigatorSelectDates.FirstDayOfWeek)
                ' Example: any day of a week with Monday as the first day gives Start on that
                ' Monday and End on the following Saturday, so Monday to Friday is covered.
                mSelectedInterval.[End] = mSelectedInterval.Start.AddDays(5)
            Case SchedulerViewType.Month
                ' As in the week cases, End is the day after the last day: the first of the next
                ' month. Timeline and other views leave mSelectedInterval unchanged.
                mSelectedInterval.Start = New DateTime(DateNavigatorSelectDates.SelectionStart.Year, DateNavigatorSelectDates.SelectionStart.Month, 1)
                mSelectedInterval.[End] = mSelectedInterval.Start.AddMonths(1)
        End Select

        ' Called for every view type, including those that left mSelectedInterval unchanged.
        SetTopRowTimeToEarliestWorkTime()

    End Sub

    ''' <summary>
    ''' Gets the mouse position from Control.MousePosition and converts it to navigator coordinates
    ''' instead of using e.X/e.Y. A new MouseEventArgs is then built for GetHitInfo.
    ''' </summary>
    Private Sub DateNavigatorSelectDates_MouseMove(sender As Object, e As MouseEventArgs) Handles DateNavigatorSelectDates.MouseMove
        Dim p As Point = DateNavigatorSelectDates.PointToClient(Control.MousePosition)
        Dim args As New MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta)
        Dim hitInfo As DevExpress.XtraEditors.Calendar.CalendarHitInfo = DateNavigatorSelectDates.GetHitInfo(args)
        ' HitObject is Nothing when the pointer is not over a calendar element, and then no hint
        ' is shown.
        If Not hitInfo.HitObject Is Nothing Then
            Dim ToolTipText As String = hitInfo.HitDate.ToString()
            Dim SuperTip As SuperToolTip = GetToolTipInfo(hitInfo)

            Dim toolTipInfo As New ToolTipControlInfo()
            toolTipInfo.ToolTipType = ToolTipType.SuperTip
            toolTipInfo.SuperTip = SuperTip
            toolTipInfo.ToolTipPosition = Control.MousePosition
            ' Delay in milliseconds before the hint appears.
            toolTipInfo.Interval = 500
            toolTipInfo.Object = ToolTipText
            ToolTipController1.ShowHint(toolTipInfo)
        End If
    End Sub

    Private Function GetToolTipInfo(ByVal pCalendarHitInfo As DevExpress.XtraEditors.Calendar.CalendarHitInfo) As SuperToolTip
        Dim toolTipInfo As New SuperToolTip

        Return toolTipInfo
    End Function

#End Region

    ''' <summary>
    ''' A single click and a double click both clear the fields that remember the original drag
    ''' container.
    ''' </summary>
    Private Sub LabelControlResetDragDropForm_Click(sender As Object, e As EventArgs) Handles LabelControlResetDragDropForm.Click
        EmptyOriginalDragContainerFields()

    End Sub

    Private Sub LabelControlResetDragDropForm_DoubleClick(sender As Object, e As EventArgs) Handles LabelControlResetDragDropForm.DoubleClick
        EmptyOriginalDragContainerFields()

    End Sub

    ''' <summary>
    ''' Dragging the editor header moves the whole appointment layout control as drag data, but only
    ''' once a subject has been entered. BeginInvoke runs DoDragDrop after the MouseDown handler has
    ''' returned, not inside it.
    ''' </summary>
    Private Sub SimpleLabelItemAppointmentEditorHeader_MouseDown(sender As Object, e As MouseEventArgs) Handles SimpleLabelItemAppointmentEditorHeader.MouseDown
        If TextEditSubject.Text <> String.Empty Then
            BeginInvoke(
            New Func(Of DragDropEffects)(
              Function()
                  Return LayoutControlAppointment.DoDragDrop(LayoutControlAppointment, DragDropEffects.Move)
              End Function)
          )
        End If
    End Sub

#Region "SchedulerControl_MouseDown"

    ''' <summary>
    ''' Records the resource selected at mouse down and clears m_DropResource, so a value left from
    ''' an earlier drag does not carry over.
    ''' </summary>
    Private Sub SchedulerControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles SchedulerControl1.MouseDown
        If CType(sender, SchedulerControl).ActiveView Is Nothing Then Exit Sub

        m_HitResource = SchedulerControl1.Services.Selection.SelectedResource
        m_DropResource = Nothing

    End Sub

#End Region

#Region "FreeTimeSearch"

    ''' <summary>
    ''' Inserts a new layout item above the scheduler that hosts a free-time calculator bound to
    ''' SchedulerControl1. The item is 4 pixels taller than the control, and its caption is hidden.
    ''' </summary>
    Private Sub ShowFreeTimeSearchBar()
        m_FreeTimeSearchLayoutControlItem = New LayoutControlItem()
        m_FreeTimeSearchLayoutControlItem = LayoutControlSchedule.Root.AddItem()
        m_FreeTimeSearchLayoutControlItem.Name = "ListLayoutItem"
        m_FreeTimeSearchLayoutControlItem.Move(LayoutControlItemScheduleCtrl, DevExpress.XtraLayout.Utils.InsertType.Top)

        m_FreeTimeSearchControl = New RosterFreeTimeCalculatorUserControl()
        m_FreeTimeSearchLayoutControlItem.Height = m_FreeTimeSearchControl.Height + 4
        m_FreeTimeSearchLayoutControlItem.Control = m_FreeTimeSearchControl
        m_FreeTimeSearchLayoutControlItem.TextVisible = False

        ' The calculator's close event tears the bar down through HideFreeTimeSearchBar.
        AddHandler m_FreeTimeSearchControl.RosterFreeTimeCalculator_Close, AddressOf FreeTimeSearchControl_Close
        m_FreeTimeSearchControl.AttachSchedulerControl(SchedulerControl1)
    End Sub

    Private Sub FreeTimeSearchControl_Close()
        HideFreeTimeSearchBar()
    End Sub

    ''' <summary>
    ''' The handler is removed before Dispose so the disposed control keeps no reference back to
    ''' this form. The field is then set to Nothing, so a second call skips this block.
    ''' </summary>
    Private Sub HideFreeTimeSearchBar()
        If m_FreeTimeSearchControl IsNot Nothing Then
            RemoveHandler m_FreeTimeSearchControl.RosterFreeTimeCalculator_Close, AddressOf FreeTimeSearchControl_Close
            m_FreeTimeSearchControl.Dispose()
            m_FreeTimeSearchControl = Nothing
        End If

        RemoveFreeTimeSearchContainer()
    End Sub

    ''' <summary>
    ''' The layout item is hidden and emptied before it is disposed, so the hosted control is not
    ''' disposed together with it.
    ''' </summary>
    Private Sub RemoveFreeTimeSearchContainer()
        If m_FreeTimeSearchLayoutControlItem IsNot Nothing Then
            m_FreeTimeSearchLayoutControlItem.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            m_FreeTimeSearchLayoutControlItem.Control = Nothing
            m_FreeTimeSearchLayoutControlItem.Dispose()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Hiding first means repeated clicks replace the bar instead of stacking a second one; on the
    ''' first click the hide step finds nothing to remove.
    ''' </summary>
    Private Sub BarButtonItemFindFreeTime_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemFindFreeTime.ItemClick
        HideFreeTimeSearchBar()
        ShowFreeTimeSearchBar()
    End Sub

    Private Sub BarButtonItemSearch_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemSearch.ItemClick
        Main.MainHandler.OpenSingleInstance(GetType(FormSearch), "", False, False, False)
    End Sub


#Region "SchedulerControl1_InplaceEditorShowing"

    ''' <summary>
    ''' Every in-place edit sets m_SuspendRefresh, and this handler does not clear it. An
    ''' appointment with no "ID" custom field is new, so it is typed as a roster appointment.
    ''' </summary>
    Private Sub SchedulerControl1_InplaceEditorShowing(sender As Object, e As InplaceEditorEventArgs) Handles SchedulerControl1.InplaceEditorShowing

        m_SuspendRefresh = True
        If e.Appointment.CustomFields.Item("ID") Is Nothing Then
            e.Appointment.CustomFields.Item("AppointmentTypeID") = Common.DevTypes.AppointmentTypes.RosterAppointment
        End If

    End Sub

#End Region

    ''' <summary>
    ''' The wait cursor covers the print options dialog, and Finally restores the default cursor
    ''' even if the dialog throws.
    ''' </summary>
    Private Sub BarButtonItemPrint_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemPrint.ItemClick
        If SchedulerControl1.IsPrintingAvailable = True Then
            Cursor = Cursors.WaitCursor
            Try
                SchedulerControl1.ShowPrintOptionsForm()
            Finally
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

#Region "SaveDockingPreferences"

    ''' <summary>
    ''' Skipped until loading has completed, so docking events raised while the saved layout is
    ''' restored do not write it back.
    ''' </summary>
    Private Sub SaveDockingPreferences()
        If m_LoadCompleted = False Then Exit Sub

        User.Layouts.SaveDockingPreferences(DockManager1, Me)
    End Sub


#End Region

    ''' <summary>
    ''' Each docking event saves the whole dock layout as it stands when the event fires. For
    ''' Expanding and Docking, that is before the change takes effect.
    ''' </summary>
    Private Sub DockManager1_Collapsing(sender As Object, e As DockPanelEventArgs) Handles DockManager1.Collapsing
        SaveDockingPreferences()
    End Sub
    Private Sub DockManager1_Expanding(sender As Object, e As DockPanelCancelEventArgs) Handles DockManager1.Expanding
        SaveDockingPreferences()
    End Sub

    Private Sub DockManager1_RegisterDockPanel(sender As Object, e As DockPanelEventArgs) Handles DockManager1.RegisterDockPanel
        SaveDockingPreferences()
    End Sub

    Private Sub DockManager1_Docking(sender As Object, e As DockingEventArgs) Handles DockManager1.Docking
        SaveDockingPreferences()
    End Sub

    Private Sub DockManager1_EndDocking(sender As Object, e As EndDockingEventArgs) Handles DockManager1.EndDocking
        SaveDockingPreferences()
    End Sub

    Private Sub DockManager1_EndSizing(sender As Object, e As EndSizingEventArgs) Handles DockManager1.EndSizing
        SaveDockingPreferences()
    End Sub

    ''' <summary>
    ''' Flags for which data sets to reload. ReloadAll and ReloadNone set all seven together. As a
    ''' Structure it is a value type, so each assigned copy has its own flags.
    ''' </summary>
    Private Structure Reloader
        Public ReloadFunctionRosterAppointments As Boolean
        Public ReloadFunctionAppointments As Boolean
        Public ReloadFunctionWorktime As Boolean
        Public ReloadEmployeeRosterAppointments As Boolean
        Public ReloadEmployeeAppointments As Boolean
        Public ReloadEmployeeWorktime As Boolean
        Public ReloadPublicHolidays As Boolean

        Public Sub ReloadAll()
            ReloadFunctionRosterAppointments = True
            ReloadFunctionAppointments = True
            ReloadFunctionWorktime = True
            ReloadEmployeeRosterAppointments = True
            ReloadEmployeeAppointments = True
            ReloadEmployeeWorktime = True
            ReloadPublicHolidays = True
        End Sub
        Public Sub ReloadNone()
            ReloadFunctionRosterAppointments = False
            ReloadFunctionAppointments = False
            ReloadFunctionWorktime = False
            ReloadEmployeeRosterAppointments = False
            ReloadEmployeeAppointments = False
            ReloadEmployeeWorktime = False
            ReloadPublicHolidays = False
        End Sub

        Event Reload()
    End Structure

    ''' <summary>
    ''' Hovering over the resource list shows a hint that a double-click shows or hides a resource;
    ''' leaving the list hides the hint.
    ''' </summary>
    Private Sub ResourcesCheckedListBoxControl1_MouseHover(sender As Object, e As EventArgs) Handles ResourcesCheckedListBoxControl1.MouseHover
        ToolTipController2.ShowHint(My.Resources.DoubleClickToShowHide, ToolTipLocation.BottomRight)
    End Sub

    Private Sub ResourcesCheckedListBoxControl1_MouseLeave(sender As Object, e As EventArgs) Handles ResourcesCheckedListBoxControl1.MouseLeave
        ToolTipController2.HideHint()
    End Sub

    ''' <summary>
    ''' The two group-by buttons act as a toggle pair: pressing one sets the grouping and releases
    ''' the other.
    ''' </summary>
    Private Sub BarButtonItemGroupByDate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemGroupByDate.ItemClick
        SchedulerControl1.GroupType = SchedulerGroupType.Date
        BarButtonItemGroupByResource.Down = False
    End Sub

    Private Sub BarButtonItemGroupByResource_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarButtonItemGroupByResource.ItemClick
        SchedulerControl1.GroupType = SchedulerGroupType.Resource
        BarButtonItemGroupByDate.Down = False
    End Sub

    ''' <summary>
    ''' Once the appointment panel is docked, dragging it cannot start docking; only a floating
    ''' appointment panel may be docked. If e.Panel or its Name is Nothing, the exception is caught
    ''' and the operation continues uncancelled.
    ''' </summary>
    Private Sub DockManager1_StartDocking(sender As Object, e As DockPanelCancelEventArgs) Handles DockManager1.StartDocking
        Try
            If e.Panel.Name.Equals(DockPanelAppointment.Name) = True Then
                If DockPanelAppointment.Dock <> DevExpress.XtraBars.Docking.DockingStyle.Float Then
                    e.Cancel = True
                End If
            End If
        Catch ex As NullReferenceException
        End Try
    End Sub

    ''' <summary>
    ''' Each view-switch button saves the active view as its integer enum value, as a string under
    ''' "ActiveViewType". The value saved is whatever ActiveViewType holds when the handler runs.
    ''' </summary>
    Private Sub SwitchToDayViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToDayViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

    Private Sub SwitchToWorkWeekViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToWorkWeekViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

    Private Sub SwitchToWeekViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToWeekViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

    Private Sub SwitchToMonthViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToMonthViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

    Private Sub SwitchToTimelineViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToTimelineViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

    Private Sub SwitchToFullWeekViewItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SwitchToFullWeekViewItem1.ItemClick
        SaveControlState(Me.SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString)
    End Sub

#Region "Disposing Ressources"


    ''' <summary>
    ''' Releases the brushes, the six appointment storages, the search and SMS handlers, and the
    ''' change-notification service. The appointment collections are set to Nothing so the form
    ''' stops referencing them.
    ''' </summary>
    Private Sub Appointments_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If hatchBrush IsNot Nothing Then hatchBrush.Dispose()
        If hatchBrushHoverHue IsNot Nothing Then hatchBrushHoverHue.Dispose()

        If StorageClientAppointments IsNot Nothing Then StorageClientAppointments.Dispose()
        If StorageEmployeeWorktime IsNot Nothing Then StorageEmployeeWorktime.Dispose()
        If StorageFunctionWorktime IsNot Nothing Then StorageFunctionWorktime.Dispose()
        If StoragePublicHolidays IsNot Nothing Then StoragePublicHolidays.Dispose()
        If StorageRosterAppointmentsByEmployee IsNot Nothing Then StorageRosterAppointmentsByEmployee.Dispose()
        If StorageRosterAppointmentsByFunction IsNot Nothing Then StorageRosterAppointmentsByFunction.Dispose()

        If m_CustomerAndAnimalSearchHandler IsNot Nothing Then m_CustomerAndAnimalSearchHandler.Dispose()

        If SqlChangeNotificationService1 IsNot Nothing Then SqlChangeNotificationService1.Dispose()

        m_InterScheduleCommunication = Nothing

        If m_SmsHandler IsNot Nothing Then m_SmsHandler.Dispose()

        m_AppointmentList = Nothing
        m_RosterAptColl = Nothing
        m_WorktimeAptColl = Nothing

    End Sub

#End Region

    ''' <summary>
    ''' Converts the mouse position to scheduler coordinates and hit-tests the active view.
    ''' FilterResourceHeader then decides what the hit means; ActiveView must not be Nothing here.
    ''' </summary>
    Private Sub SchedulerControl1_DoubleClick(sender As Object, e As EventArgs) Handles SchedulerControl1.DoubleClick
        Dim p As Point = SchedulerControl1.PointToClient(Control.MousePosition)
        Dim hitInfo As SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(p, True)

        FilterResourceHeader(hitInfo)
    End Sub

    ''' <summary>
    ''' Menu handler whose item Tag carries the hit info recorded when the menu was built; an item
    ''' without a Tag does nothing.
    ''' </summary>
    Private Sub FilterHeaderByResource(sender As Object, e As EventArgs)

        Dim m As DXMenuItem = CType(sender, DXMenuItem)

        If m.Tag IsNot Nothing Then
            Dim hitInfo As SchedulerHitInfo = CType(m.Tag, SchedulerHitInfo)

            FilterResourceHeader(hitInfo)

        End If
    End Sub

#Region "SchedulerControl Mousehandling, to redraw DayView"

    ''' <summary>
    ''' m_IsScrolling is True between scroll mouse down and mouse up. The Refresh on release redraws
    ''' the day view once scrolling stops.
    ''' </summary>
    Private Sub SchedulerControl1_ScrollMouseDown(sender As Object, e As MouseEventArgs)
        m_IsScrolling = True
    End Sub

    Private Sub SchedulerControl1_ScrollMouseUp(sender As Object, e As MouseEventArgs)
        m_IsScrolling = False

        SchedulerControl1.Refresh()
    End Sub

#End Region


#Region "SchedulerControl1_CustomDrawTimeCell (Sized changed, Form resize Handling)"

    ''' <summary>
    ''' Custom time-cell drawing is switched off for the whole resize drag and reattached when the
    ''' drag ends.
    ''' </summary>
    Private Sub Appointments_ResizeBegin(sender As Object, e As EventArgs) Handles Me.ResizeBegin
        RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
    End Sub

    Private Sub Appointments_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' RemoveHandler first, because removing a handler that is not attached does nothing; this
        ' ensures AddHandler leaves exactly one subscription, not two.
        RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
        AddHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
    End Sub
    ''' <summary>
    ''' Each scheduler resize detaches the drawing handler; the SizeChanged handler that follows
    ''' reattaches it.
    ''' </summary>
    Private Sub SchedulerControl1_Resize(sender As Object, e As EventArgs) Handles SchedulerControl1.Resize
        RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
    End Sub

    Private Sub SchedulerControl1_SizeChanged(sender As Object, e As EventArgs) Handles SchedulerControl1.SizeChanged
        ' Not reattached while the form is closing or mapping is suspended, which leaves cell
        ' drawing off in those states.
        If m_IsClosing = False AndAlso m_SuspendMapping = False Then
            RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
            AddHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
        End If
    End Sub

#End Region

#Region "WindowState handling"

    ''' <summary>
    ''' Pairs with the WindowsStateChanged handler below: drawing is suspended and cell drawing
    ''' detached until the new window state is in place.
    ''' </summary>
    Private Sub Appointments_WindowStateChanging(sender As Object, e As EventArgs) Handles Me.WindowStateChanging
        m_WindowStateChanging = True
        Me.SuspendDrawing()
        RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
    End Sub

    ''' <summary>
    ''' Remove-then-add again leaves a single subscription before drawing resumes.
    ''' </summary>
    Private Sub Appointments_WindowsStateChanged(sender As Object, e As BaseForm.WindowsStateChangedEventArgs) Handles Me.WindowsStateChanged
        RemoveHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell
        AddHandler SchedulerControl1.CustomDrawTimeCell, AddressOf SchedulerControl1_CustomDrawTimeCell

        m_WindowStateChanging = False
        Me.ResumeDrawing()

    End Sub

#End Region

    ''' <summary>
    ''' For UI cultures other than English, the day-view header shows the full weekday name, a
    ''' space, a two-digit day, a period and the full month name, all in the UI culture.
    ''' </summary>
    Private Sub SchedulerControl1_CustomDrawDayHeader(sender As Object, e As CustomDrawObjectEventArgs) Handles SchedulerControl1.CustomDrawDayHeader
        If SchedulerControl1.ActiveViewType = SchedulerViewType.Day Then
            If Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName <> "en" Then
                Dim dayHeaderInfo As DayHeader = CType(e.ObjectInfo, DayHeader)

                Dim dt As Date = dayHeaderInfo.Interval.Start.Date

                dayHeaderInfo.Caption = dt.ToString("dddd", Thread.CurrentThread.CurrentUICulture) & " " & dt.ToString("dd. MMMM", Thread.CurrentThread.CurrentUICulture)
            End If
        End If
    End Sub

    Private Sub DateNavigatorSelectDates_TodayClick(sender As Object, e As EventArgs) Handles DateNavigatorSelectDates.TodayClick
        DateNavigatorSelectDates.DateTime = Date.Now

    End Sub

    ''' <summary>
    ''' The bar's visibility follows the check item. Only while mapping is not suspended is it
    ''' persisted, as CInt of a Boolean: "-1" for visible and "0" for hidden.
    ''' </summary>
    Private Sub BarCheckItemDateNavigator_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemDateNavigator.CheckedChanged
        If BarCheckItemDateNavigator.Checked Then
            SchedulerControl1.DateNavigationBar.Visible = True
        Else
            SchedulerControl1.DateNavigationBar.Visible = False
        End If

        If m_SuspendMapping = False Then
            ControlState.SetControlProperty("DateNavigationBar", "Visible", CInt(SchedulerControl1.DateNavigationBar.Visible).ToString)
        End If


    End Sub

    ''' <summary>
    ''' Hiding day headers forces resource grouping and disables the group-by menu, since date
    ''' grouping needs the headers. The value is stored with the same "-1"/"0" encoding.
    ''' </summary>
    Private Sub BarCheckItemDayHeader_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemDayHeader.CheckedChanged
        If BarCheckItemDayHeader.Checked Then
            SchedulerControl1.DayView.ShowDayHeaders = True
            BarSubItemGroupBy.Enabled = True
        Else
            SchedulerControl1.DayView.ShowDayHeaders = False
            SchedulerControl1.GroupType = SchedulerGroupType.Resource
            BarSubItemGroupBy.Enabled = False
        End If

        If m_SuspendMapping = False Then
            ControlState.SetControlProperty("ShowDayHeaders", "Visible", CInt(SchedulerControl1.DayView.ShowDayHeaders).ToString)
        End If


    End Sub

    ''' <summary>
    ''' Stored with Boolean.ToString, so this value is "True" or "False", unlike the "-1"/"0"
    ''' encoding used above.
    ''' </summary>
    Private Sub BarCheckItemShowAllResources_CheckedChanged(sender As Object, e As ItemClickEventArgs) Handles BarCheckItemShowAllResources.CheckedChanged
        ControlState.SetControlProperty(BarCheckItemShowAllResources.Name, "Checked", BarCheckItemShowAllResources.Checked.ToString)
    End Sub

End Class

' Runs the roster administration form's life cycle around a scheduler control. Load creates the
' data context, reloads data sources, clears the appointments cache, configures the scheduler,
' restores saved view settings, registers change handlers and loads the roster module and conflict
' manager; LoadCompleted then starts a SQL change-notification subscription on
' tbl_RosterAppointments. Activated refreshes the cache and storages only while m_PendingUpdates
' is set. FormClosing undoes the Load-time wiring in the opposite direction: it cancels the
' subscription, saves view settings and removes handlers, and Disposed then frees the brushes and
' the context. Flags such as m_SkipLoading, m_SuspendResourcesLoading and m_IsClosing carry state
' between these steps.
Imports DevExpress.XtraScheduler
Imports Torritix.Common.Bll

Partial Class Administration
    Inherits Journal.BaseForm
    Implements IPVForm

    ''' <summary>
    ''' Rebuilds the resources list's check states from m_UnSelectedResources: an item is checked
    ''' unless its key is in that list. For example, with items A, B and C and a stored list holding
    ''' only B, A and C end up checked and B unchecked. The method then reloads the roster grouping
    ''' and reconfigures the active view.
    ''' </summary>
    Public Sub ReturnSelectionToPreviousState()

        ' The flag stays raised while check states are rewritten and is lowered in Finally, so it
        ' is reset even if the loop throws.
        Me.m_SuspendResourcesLoading = True

        Try

            ' A null or empty stored list leaves every item's current check state untouched,
            ' rather than checking all items.
            If Me.m_UnSelectedResources IsNot Nothing AndAlso Me.m_UnSelectedResources.Count <> 0 Then

                Me.ResourcesCheckedListBoxControl1.BeginUpdate()

                ' Walks the list from the last index down to zero; because only CheckState
                ' changes, the order does not affect the result.
                For i As Integer = Me.ResourcesCheckedListBoxControl1.Items.Count - 1 To 0 Step -1

                    Dim resourceKey = Me.ResourcesCheckedListBoxControl1.Items(i).Value.ToString

                    ' Keys are compared as strings: the list item's Value and the stored entries'
                    ' Value, both through ToString.
                    If Me.m_UnSelectedResources.Where(Function(p) p.Value.ToString = resourceKey).Count = 0 Then
                        ' Not found among the unselected entries, so the item counts as selected.
                        Me.ResourcesCheckedListBoxControl1.Items(i).CheckState = CheckState.Checked
                    Else
                        Me.ResourcesCheckedListBoxControl1.Items(i).CheckState = CheckState.Unchecked
                    End If

                Next

                Me.ResourcesCheckedListBoxControl1.EndUpdate()

            End If

        Finally

            ' The Finally block lowers the flag before the reload below, so the reload runs with
            ' loading no longer suspended, and it runs even when the loop failed.
            Me.m_SuspendResourcesLoading = False

            ' Only the Roster page triggers a reload; on every other page only the view
            ' configuration below runs.
            Select Case Me.RibbonControl1.SelectedPage.Name

                Case Me.RibbonPageRoster.Name

                    If Me.m_SuspendLayout = False Then
                        ' When grouping is by Function the employees are loaded, otherwise the
                        ' functions; nothing reloads while m_SuspendLayout is set.
                        If Me.m_GroupBy = Enumerators.GroupByEnum.Function Then
                            Me.LoadEmployees()
                        Else
                            Me.LoadFunctions()
                        End If
                    End If

            End Select


            ' Called whichever ribbon page is selected; any exception raised in its Try block is
            ' caught there, so nothing reaches this Finally.
            Me.SchedulerActiveViewConfigure()

        End Try


    End Sub

    ''' <summary>
    ''' Sets the same start and end time display on the Day, WorkWeek, Week and Month views, hides
    ''' the navigation buttons, adds a 20-minute time slot and resets the work days. Load calls it
    ''' once; TimeSlots.Add appends, so a second call would add the 20-minute slot again.
    ''' </summary>
    Private Sub SetSchedulerProperties()

        Me.SchedulerControl1.Views.DayView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.DayView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.DayView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text

        Me.SchedulerControl1.Views.WorkWeekView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.WorkWeekView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.WorkWeekView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text

        Me.SchedulerControl1.Views.WeekView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.WeekView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.WeekView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text

        Me.SchedulerControl1.Views.MonthView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.MonthView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Always
        Me.SchedulerControl1.Views.MonthView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text

        Me.SchedulerControl1.OptionsView.NavigationButtons.Visibility = DevExpress.XtraScheduler.NavigationButtonVisibility.Never
        ' The slot caption is built from the literal "20 " followed by the localized minutes
        ' string.
        Me.SchedulerControl1.DayView.TimeSlots.Add(New TimeSlot(New TimeSpan(0, 20, 0), "20 " & Torritix.Common.Resources.StringsRes.Minutes))
        Me.SchedulerControl1.WorkWeekView.TimeSlots.Add(New TimeSlot(New TimeSpan(0, 20, 0), "20 " & Torritix.Common.Resources.StringsRes.Minutes))

        ' The clear and add are wrapped in BeginUpdate/EndUpdate so the work-day change is applied
        ' once instead of after each step.
        Me.SchedulerControl1.WorkDays.BeginUpdate()
        Me.SchedulerControl1.WorkDays.Clear()

        'Workweek definition here

        Me.SchedulerControl1.WorkDays.Add(WeekDays.WorkDays)

        Me.SchedulerControl1.WorkDays.EndUpdate()

    End Sub



    ''' <summary>
    ''' Refreshes data only when updates are pending. The order is: update the cache, reload the
    ''' control sources, then remap the storages onto the refreshed data. The flag is cleared last,
    ''' so if any step throws it stays set and the refresh is retried on the next activation.
    ''' </summary>
    Private Sub Administration_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated

        If Me.m_PendingUpdates = True Then

            '_________________________________________
            '            Update the cache
            '_________________________________________

            Data.DataCache.UpdateAppointmentsCache()

            '_________________________________________
            '           Reload all controls 
            '_________________________________________

            MyReloader.ReloadAll()

            '___________________________________
            '    Refresh appointment storage
            '___________________________________

            Me.MapStorages()


            Me.m_PendingUpdates = False
        End If


    End Sub

    ''' <summary>
    ''' Each brush is disposed only when it was created. The context is disposed only when it exists
    ''' and is not already disposed, so a context disposed elsewhere is not disposed twice.
    ''' </summary>
    Private Sub Administration_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        If Me.hatchBrushPublicHoliday Is Nothing = False Then
            Me.hatchBrushPublicHoliday.Dispose()
        End If

        If Me.hatchBrushWorktime Is Nothing = False Then
            Me.hatchBrushWorktime.Dispose()
        End If

        If Me.hatchBrushVacant Is Nothing = False Then
            Me.hatchBrushVacant.Dispose()
        End If

        If Me.hatchBrushOccupied Is Nothing = False Then
            Me.hatchBrushOccupied.Dispose()
        End If

        If Me.m_Context Is Nothing = False AndAlso Me.m_Context.IsDisposed = False Then
            Me.m_Context.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' m_IsClosing is raised before anything else, and the form is hidden before the subscription
    ''' is cancelled and state is saved, so the user never sees the teardown.
    ''' </summary>
    Private Sub Administration_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        Me.m_IsClosing = True

        Me.Hide()

        ' Cancels the subscription created in LoadCompleted so no further change notifications
        ' arrive for this form.
        Me.SqlChangeNotificationService.CancelSubscription()

        Me.SaveControlState()


        '_______________________________________________________
        '   Unregister the eventhandlers from the ICommSystem
        '_______________________________________________________

        RemoveHandler InterScheduleCommunication.EmployeeListHasChangedHandler, AddressOf Me.HandleEmployeeListHasChanged
        ' Removes the three handlers added in Load; otherwise InterScheduleCommunication would
        ' keep a reference to the closed form and keep calling it.
        RemoveHandler InterScheduleCommunication.FunctionListHasChangedHandler, AddressOf Me.HandleFunctionListHasChanged
        RemoveHandler InterScheduleCommunication.CustomLabelsHaveChangedHandler, AddressOf Me.HandleCustomLabelsChanged


        ' Detaches the off-duty check edits so they no longer call back into the form once closing
        ' has begun.
        RemoveHandler Me.CheckEditShowFunctionsOff.CheckedChanged, AddressOf Me.CheckEditShowFunctionsOff_CheckedChanged
        RemoveHandler Me.CheckEditShowEmployeesOff.CheckedChanged, AddressOf Me.CheckEditShowEmployeesOff_CheckedChanged

    End Sub

    ''' <summary>
    ''' Stores the Day view time scale in whole minutes and the resources-per-page count of four
    ''' views as strings, under the same keys that RestoreControlState reads.
    ''' </summary>
    Private Sub SaveControlState()

        Torritix.Security.ControlState.SetControlProperty(Me.SchedulerControl1, "Roster.TimeScale", Me.SchedulerControl1.DayView.TimeScale.TotalMinutes.ToString)
        Torritix.Security.ControlState.SetControlProperty(Me.SchedulerControl1, "Roster.DayView.ResourcesPerPage", Me.SchedulerControl1.DayView.ResourcesPerPage.ToString)
        Torritix.Security.ControlState.SetControlProperty(Me.SchedulerControl1, "Roster.MonthView.ResourcesPerPage", Me.SchedulerControl1.MonthView.ResourcesPerPage.ToString)
        Torritix.Security.ControlState.SetControlProperty(Me.SchedulerControl1, "Roster.WeekView.ResourcesPerPage", Me.SchedulerControl1.WeekView.ResourcesPerPage.ToString)
        Torritix.Security.ControlState.SetControlProperty(Me.SchedulerControl1, "Roster.WorkWeekView.ResourcesPerPage", Me.SchedulerControl1.WorkWeekView.ResourcesPerPage.ToString)

    End Sub

    ''' <summary>
    ''' Reads each saved setting and falls back to a default when it is missing or empty: a
    ''' 30-minute time scale, 8 resources per page in the Day view, 2 in Month, and 4 in both Week
    ''' and WorkWeek, with view type 0. A non-numeric saved string makes CInt throw and stops the
    ''' rest of Load. For example, a saved "15" gives a 15-minute time scale.
    ''' </summary>
    Private Sub RestoreControlState()

        Dim fieldValue As String

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "Roster.TimeScale")
        ' IIf evaluates both branches, but both are plain values here, so the chosen one simply
        ' passes through CInt.
        Me.SchedulerControl1.DayView.TimeScale = TimeSpan.FromMinutes(CInt(IIf(String.IsNullOrEmpty(fieldValue), 30, fieldValue)))

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "Roster.DayView.ResourcesPerPage")
        Me.SchedulerControl1.DayView.ResourcesPerPage = If(String.IsNullOrEmpty(fieldValue), 8, CInt(fieldValue))

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "Roster.MonthView.ResourcesPerPage")
        Me.SchedulerControl1.MonthView.ResourcesPerPage = If(String.IsNullOrEmpty(fieldValue), 2, CInt(fieldValue))

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "Roster.WeekView.ResourcesPerPage")
        Me.SchedulerControl1.WeekView.ResourcesPerPage = If(String.IsNullOrEmpty(fieldValue), 4, CInt(fieldValue))

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "Roster.WorkWeekView.ResourcesPerPage")
        Me.SchedulerControl1.WorkWeekView.ResourcesPerPage = If(String.IsNullOrEmpty(fieldValue), 4, CInt(fieldValue))

        fieldValue = Torritix.Security.ControlState.GetControlProperty(Me.SchedulerControl1, "ActiveViewType")
        ' The stored integer, or 0 when none is stored, is cast directly to SchedulerViewType.
        Me.SchedulerControl1.ActiveViewType = CType(If(String.IsNullOrEmpty(fieldValue), 0, CInt(fieldValue)), SchedulerViewType)

    End Sub

    Private Sub SubscribeToChangeNotification()

        ' Creates the notification service for the roster appointments table; FormClosing cancels
        ' it through CancelSubscription.
        Me.SqlChangeNotificationService = New SQLChangeNotificationServiceLib.SQLChangeNotificationService("tbl_RosterAppointments", 0, 5000)

    End Sub

#Region "Services"

    ''' <summary>
    ''' The subscription starts only after loading has completed, not during Load, so no
    ''' notification can arrive while the form is still being built.
    ''' </summary>
    Private Sub Administration_LoadCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LoadCompleted

        Me.SubscribeToChangeNotification()

    End Sub

#End Region

    ''' <summary>
    ''' Order matters here. The context is created first and the sources are reloaded before the
    ''' scheduler is configured. The ribbon page is selected before SetCustomLabels and
    ''' SetDefaultTimeVisibility, which read it. Docking preferences are applied last, after the
    ''' module and conflict manager have set panel visibility.
    ''' </summary>
    Private Sub Administration_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        '________________________________________________________________________________________________________
        '    Instance the context object for the module
        Me.m_Context = New Data.TorriTixDataContext()

        '________________________________________________________________________________________________________
        '                 Map the sources for all the combos etc. to the right sources

        MyReloader.ReloadAll()

        ' Emptied after the sources are reloaded; the Activated handler refills it through
        ' UpdateAppointmentsCache when updates are pending.
        Data.DataCache.ClearAppointmentsCache()

        Me.SetSchedulerProperties()

        '________________________________________________________________________________________________________
        '   Restore the control state

        Me.RestoreControlState()


        '__________________________________________________________
        '   Register the eventhandlers into the ICommSystem
        '__________________________________________________________

        AddHandler InterScheduleCommunication.EmployeeListHasChangedHandler, AddressOf Me.HandleEmployeeListHasChanged
        ' The same three handlers are removed in FormClosing; each AddHandler here needs a
        ' matching RemoveHandler there.
        AddHandler InterScheduleCommunication.FunctionListHasChangedHandler, AddressOf Me.HandleFunctionListHasChanged
        AddHandler InterScheduleCommunication.CustomLabelsHaveChangedHandler, AddressOf Me.HandleCustomLabelsChanged

        '__________________________________________________________
        '   Resize the images to the preferred size
        '__________________________________________________________

        Me.AdjustTheSizeOfImagesShownWithinTheResourceHeader()

        '__________________________________________________________
        '   Register the custom handlers, additional validation etc
        '__________________________________________________________

        Me.InitiateCustomHandlersForValidation()

        '___________________________________________
        '   Init Mouse interception
        '___________________________________________
        Me.InitMouseHandlerService()

        ' The ribbon is expanded and the Roster page selected before the label and visibility
        ' setup, because SetDefaultTimeVisibility branches on the selected page.
        Me.RibbonControl1.Minimized = False

        Me.RibbonControl1.SelectedPage = Me.RibbonPageRoster

        Me.SetCustomLabels()

        Me.SetDefaultTimeVisibility()

        '___________________________________________
        '    Enabling form skins
        '___________________________________________ 

        DevExpress.Skins.SkinManager.EnableFormSkins()

        '___________________________________________
        '  Loading the roster administration module
        '___________________________________________

        Me.LoadRosterAdministrationModule()

        '___________________________________________
        '    load the Conflict Manager Object
        '___________________________________________

        Me.LoadConflictManager()

        Me.DockManager1.BeginUpdate()

        ' Loaded between BeginUpdate and EndUpdate so all panels are arranged in one pass. Because
        ' this runs after the module and conflict manager have set panel visibility, whatever it
        ' applies comes last.
        Torritix.Security.User.Layouts.LoadDockingPreferences(Me.DockManager1, Me)

        Me.DockManager1.EndUpdate()

        Me.Undockable = True
        Me.Main.SetMergeMenu(Torritix.Common.Bll.iMDIParent.MenuMergeStyleEnum.Journal)

        ' LoadRosterAdministrationModule leaves m_SkipLoading set to True, and it is lowered only
        ' here, once loading has finished.
        Me.m_SkipLoading = False
    End Sub

    ''' <summary>
    ''' m_SkipLoading is False while the storages are mapped and True for the view configuration and
    ''' top-row positioning that follow.
    ''' </summary>
    Private Sub LoadRosterAdministrationModule()

        Me.m_SkipLoading = False

        '       activate the  dock window
        Me.DockPanelLeft.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible

        Me.MapStorages()
        Me.m_SkipLoading = True
        Me.SchedulerActiveViewConfigure()

        Me.SetTopRowTimeToEarliestWorkTime()

    End Sub

    ''' <summary>
    ''' The search-delay timer and the list's scheduler link are enabled only when the enterprise
    ''' setting is on; the conflicts panel starts hidden either way.
    ''' </summary>
    Private Sub LoadConflictManager()

        If Torritix.AppConfig.Settings.Enterprise.IsUsingRosterConflictManager Then
            Me.TimerConflictsSearchDelay.Enabled = True
            Me.ConflictsListUserControl1.SchedulerControlLink = Me.SchedulerControl1
        End If

        Me.DockPanelConflicts.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden

    End Sub


    ''' <summary>
    ''' Rebuilds the label collections of the three storages identically: label 0 is the empty
    ''' label, followed by every cached roster label under its own ID. The method returns early only
    ''' when the roster storage has no appointment collection.
    ''' </summary>
    Private Sub SetCustomLabels()


        If Me.StorageRoster.Appointments Is Nothing Then Exit Sub

        Dim colorIndex As Integer



        Try

            ' All three collections are held in update mode during the rebuild, and each is
            ' released in Finally even if a label fails to add.
            Me.StorageRoster.Appointments.Labels.BeginUpdate()
            Me.StorageEmployeesWorktime.Appointments.Labels.BeginUpdate()
            Me.StorageFunctionsWorkTime.Appointments.Labels.BeginUpdate()
            Me.StorageRoster.Appointments.Labels.Clear()
            Me.StorageEmployeesWorktime.Appointments.Labels.Clear()
            Me.StorageFunctionsWorkTime.Appointments.Labels.Clear()

            Dim EmptyLabel = LabelHandler.CreateEmptyLabel()


            Me.StorageRoster.Appointments.Labels.Add(0, EmptyLabel.col_DisplayName, EmptyLabel.col_DisplayName, Color.FromArgb(EmptyLabel.col_Color.Value))
            Me.StorageEmployeesWorktime.Appointments.Labels.Add(0, EmptyLabel.col_DisplayName, EmptyLabel.col_DisplayName, Color.FromArgb(EmptyLabel.col_Color.Value))
            Me.StorageFunctionsWorkTime.Appointments.Labels.Add(0, EmptyLabel.col_DisplayName, EmptyLabel.col_DisplayName, Color.FromArgb(EmptyLabel.col_Color.Value))


            For Each sectionLabel In Data.DataCache.GetRosterLabels()

                ' A label without a stored colour keeps -1, and Color.FromArgb(-1) is opaque
                ' white, because all 32 bits are set.
                colorIndex = -1
                If sectionLabel.col_Color.HasValue AndAlso Integer.TryParse(sectionLabel.col_Color.ToString, 0) Then
                    colorIndex = sectionLabel.col_Color.Value
                End If

                Me.StorageRoster.Appointments.Labels.Add(sectionLabel.col_LabelID, sectionLabel.col_DisplayName, sectionLabel.col_DisplayName, Color.FromArgb(colorIndex))
                Me.StorageEmployeesWorktime.Appointments.Labels.Add(sectionLabel.col_LabelID, sectionLabel.col_DisplayName, sectionLabel.col_DisplayName, Color.FromArgb(colorIndex))
                Me.StorageFunctionsWorkTime.Appointments.Labels.Add(sectionLabel.col_LabelID, sectionLabel.col_DisplayName, sectionLabel.col_DisplayName, Color.FromArgb(colorIndex))
            Next


        Finally

            Me.StorageRoster.Appointments.Labels.EndUpdate()
            Me.StorageEmployeesWorktime.Appointments.Labels.EndUpdate()
            Me.StorageFunctionsWorkTime.Appointments.Labels.EndUpdate()

        End Try


    End Sub

    ''' <summary>
    ''' Shows the option toggles that fit the selected ribbon page. On the Roster page, grouping by
    ''' Employee shows the off-duty personnel toggle and any other grouping shows the off-duty
    ''' functions toggle. On the WorkTime page only the default worktime toggle is shown, and on
    ''' every other page all three are hidden.
    ''' </summary>
    Private Sub SetDefaultTimeVisibility()

        If Me.RibbonControl1.SelectedPage.Name = Me.RibbonPageRoster.Name Then

            Me.LayoutControlItemShowDefaultWorktime.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            ' Reads the GroupBy property, whereas ReturnSelectionToPreviousState reads the
            ' m_GroupBy field directly.
            If Me.GroupBy = Enumerators.GroupByEnum.Employee Then
                Me.LayoutControlItemShowOffDutyPersonell.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Me.LayoutControlItemShowOffDutyFunctions.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Else
                Me.LayoutControlItemShowOffDutyFunctions.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                Me.LayoutControlItemShowOffDutyPersonell.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

        ElseIf Me.RibbonControl1.SelectedPage.Name = Me.RibbonPageWorkTime.Name Then

            Me.LayoutControlItemShowOffDutyFunctions.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.LayoutControlItemShowOffDutyPersonell.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.LayoutControlItemShowDefaultWorktime.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always

        Else

            Me.LayoutControlItemShowOffDutyFunctions.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.LayoutControlItemShowOffDutyPersonell.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            Me.LayoutControlItemShowDefaultWorktime.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never

        End If

    End Sub

    ''' <summary>
    ''' Resource header images are zoomed to fit a 24 by 24 pixel box.
    ''' </summary>
    Private Sub AdjustTheSizeOfImagesShownWithinTheResourceHeader()

        Me.SchedulerControl1.OptionsView.ResourceHeaders.ImageSizeMode = HeaderImageSizeMode.ZoomImage
        Me.SchedulerControl1.OptionsView.ResourceHeaders.ImageSize = New Size(24, 24)

    End Sub

    ''' <summary>
    ''' Turns on copy, drag, create, edit, resize and cross-resource drag in the scheduler for every
    ''' appointment type.
    ''' </summary>
    Private Sub InitiateCustomHandlersForValidation()

        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCopy = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentDrag = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCreate = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCopy = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentEdit = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentResize = UsedAppointmentType.All
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentDragBetweenResources = UsedAppointmentType.All

    End Sub

    ''' <summary>
    ''' InitMouseHandlerService initializes the mouse handler service for the scheduler control.
    ''' This enables catching mouse activity within the control and enables marking cells arbitrarily.
    ''' </summary>
    Private Sub InitMouseHandlerService()

        ' Looks up the scheduler's current mouse handler and wraps it in
        ' CalendarMouseHandlerService. The old service is removed before the wrapper is added,
        ' because a service type can be registered only once. If no handler is registered, nothing
        ' is replaced.
        Dim mouselistener As DevExpress.Services.IMouseHandlerService = Me.SchedulerControl1.GetService(GetType(DevExpress.Services.IMouseHandlerService))
        If mouselistener IsNot Nothing Then
            Dim monthViewMouseService As New CalendarMouseHandlerService(Me.SchedulerControl1, mouselistener)
            Me.SchedulerControl1.RemoveService(GetType(DevExpress.Services.IMouseHandlerService))
            Me.SchedulerControl1.AddService(GetType(DevExpress.Services.IMouseHandlerService), monthViewMouseService)
        End If
    End Sub

    ''' <summary>
    ''' Hides the navigation buttons in five views, including Timeline, which SetSchedulerProperties
    ''' does not cover one view at a time.
    ''' </summary>
    Private Sub ResetNavigationButtons()

        Me.SchedulerControl1.Views(DevExpress.XtraScheduler.SchedulerViewType.Day).NavigationButtonVisibility = NavigationButtonVisibility.Never
        Me.SchedulerControl1.Views(DevExpress.XtraScheduler.SchedulerViewType.Month).NavigationButtonVisibility = NavigationButtonVisibility.Never
        Me.SchedulerControl1.Views(DevExpress.XtraScheduler.SchedulerViewType.WorkWeek).NavigationButtonVisibility = NavigationButtonVisibility.Never
        Me.SchedulerControl1.Views(DevExpress.XtraScheduler.SchedulerViewType.Week).NavigationButtonVisibility = NavigationButtonVisibility.Never
        Me.SchedulerControl1.Views(DevExpress.XtraScheduler.SchedulerViewType.Timeline).NavigationButtonVisibility = NavigationButtonVisibility.Never

    End Sub

    ''' <summary>
    ''' Called from ReturnSelectionToPreviousState and LoadRosterAdministrationModule; any exception
    ''' raised inside its Try block is caught and discarded, so callers never see it.
    ''' </summary>
    Private Sub SchedulerActiveViewConfigure()

        Try

        Catch ex As Exception
        End Try

    End Sub

#Region "Events ribbon page"

    ''' <summary>
    ''' Lays the scheduler columns out by date first, with resources grouped under each date.
    ''' </summary>
    Private Sub BarButtonItemGroupByDate_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGroupByDate.ItemClick
        Me.SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Date
    End Sub

    ''' <summary>
    ''' Lays the scheduler columns out by resource first, with dates grouped under each resource.
    ''' </summary>
    Private Sub BarButtonItemGroupByResource_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGroupByResource.ItemClick
        Me.SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
    End Sub

    Private Sub BarButtonItemTestdataGenerator_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemTestdataGenerator.ItemClick

        ' The Using block disposes the wizard after the modal dialog closes; both lists are
        ' refreshed only if it reports that data was imported.
        Using wizard As New ImportWizard

            wizard.ShowDialog(Me, False)

            If wizard.DataImported Then
                m_EmployeeListUC.RefreshData()
                m_FunctionListUC.RefreshData()
            End If

        End Using


    End Sub

#End Region

#Region "Event Parent Form"

    ''' <summary>
    ''' Flips each grid's group panel on its own, so two grids that start in different states stay
    ''' different after every click. A list control that has not been created is skipped.
    ''' </summary>
    Private Sub BarButtonItemListGroupPane_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemListGroupPane.ItemClick

        If Me.m_EmployeeListUC IsNot Nothing Then
            Me.m_EmployeeListUC.EmployeeGridView.OptionsView.BeginUpdate()
            If Me.m_EmployeeListUC.EmployeeGridView.OptionsView.ShowGroupPanel = True Then
                Me.m_EmployeeListUC.EmployeeGridView.OptionsView.ShowGroupPanel = False
            Else
                Me.m_EmployeeListUC.EmployeeGridView.OptionsView.ShowGroupPanel = True
            End If
            Me.m_EmployeeListUC.EmployeeGridView.OptionsView.EndUpdate()
        End If

        If Me.m_FunctionListUC IsNot Nothing Then
            Me.m_FunctionListUC.FunctionsView.OptionsView.BeginUpdate()
            If Me.m_FunctionListUC.FunctionsView.OptionsView.ShowGroupPanel = True Then
                Me.m_FunctionListUC.FunctionsView.OptionsView.ShowGroupPanel = False
            Else
                Me.m_FunctionListUC.FunctionsView.OptionsView.ShowGroupPanel = True
            End If
            Me.m_FunctionListUC.FunctionsView.OptionsView.EndUpdate()
        End If


    End Sub

#End Region


    ''' <summary>
    ''' Does nothing when printing is unavailable. The wait cursor is restored in Finally, even when
    ''' printing fails.
    ''' </summary>
    Private Sub BarButtonItemPrintScheduler_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPrintScheduler.ItemClick

        If Me.SchedulerControl1.IsPrintingAvailable = False Then Exit Sub

        Me.SetCursor(True)

        Try

            ' The Roster, WorkTime and EOCRates pages open the scheduler's print options form,
            ' while the Employees and Functions pages print their grid through a print job. Any
            ' other page prints nothing.
            Select Case Me.RibbonControl1.SelectedPage.Name

                Case Me.RibbonPageRoster.Name

                    Me.SchedulerControl1.ShowPrintOptionsForm()

                Case Me.RibbonPageWorkTime.Name

                    Me.SchedulerControl1.ShowPrintOptionsForm()

                Case Me.RibbonPageEmployees.Name

                    Dim printOptions As New Printing.PrintJob(Me.m_EmployeeListUC.GridControlEmployee, Me, "", Nothing, Nothing, True, 1, True)
                    printOptions.Print(1)

                Case Me.RibbonPageFunctions.Name

                    Dim printOptions As New Printing.PrintJob(Me.m_FunctionListUC.GridControlFunctions, Me, "", Nothing, Nothing, True, 1, True)
                    printOptions.Print(1)

                Case Me.RibbonPageEOCRates.Name

                    Me.SchedulerControl1.ShowPrintOptionsForm()

            End Select

        Finally

            Me.SetCursor(False)

        End Try

    End Sub

End Class

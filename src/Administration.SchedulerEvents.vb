' Handles events for the Administration form's scheduler, its conflicts list, its public-holiday
' storage and its date navigator. Dragging or resizing a roster appointment records the function
' or employee being moved and the resource under it, then redraws the scheduler. The conflicts
' list reports a conflict count, which shows or hides the conflicts dock panel, and it can switch
' the ribbon page and grouping. Public-holiday inserts, edits and deletes are saved through
' AppointmentService, and other schedules are then notified. The shared flag m_SuspendRefresh is
' set during drags and storage saves, and the conflict-search timer waits until it is clear. The
' context menu is rebuilt for each ribbon page, and holiday names appear in day headers and date
' tooltips.
Imports Torritix.Roster.Enumerators
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils.Drawing
Imports Torritix.Common.DevTypes
Imports DevExpress.XtraScheduler.Commands
Imports DevExpress.Utils.Frames
Imports Torritix.Common.Bll
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Calendar
Imports DevExpress.Utils.Menu
Imports Torritix.Data
Imports Torritix.Common.Resources
Imports Torritix.Utility

Partial Public Class Administration
    Inherits Journal.BaseForm
    Implements IPVForm

#Region "SchedulerControl1"

    ''' <summary>
    ''' On the roster page, stores the appointment's partner entity and its current resource so
    ''' custom drawing can show them during the resize. When the scheduler groups by employee, the
    ''' partner is the appointment's function; otherwise it is the appointment's employee.
    ''' </summary>
    Private Sub SchedulerControl1_AppointmentResizing(sender As Object, e As AppointmentResizeEventArgs) _
        Handles SchedulerControl1.AppointmentResizing
        Try
            ' A resized appointment with no resource IDs, or any failure while reading them,
            ' leaves the handler before m_SuspendRefresh or any drag state is changed.
            If e.EditedAppointment.ResourceIds Is Nothing Then
                Exit Sub
            End If

        Catch ex As Exception
            Exit Sub

        End Try
        ' This runs before the page check, so a resize on any page also holds off the
        ' conflict-search timer.
        m_SuspendRefresh = True
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                If GroupBy = GroupByEnum.Employee Then
                    Dim lFunctionID As Integer = 0
                    ' The custom field holds a serialized list of IDs, and only the first one is
                    ' looked up. An empty list keeps whatever m_DraggedFunction held from an
                    ' earlier drag.
                    Dim lResources As List(Of Integer) = Utility.DeserializeResourceIds(CType(CType(e.EditedAppointment, Appointment).CustomFields("FunctionID"), String))
                    If lResources.Count > 0 Then
                        lFunctionID = lResources(0)
                        m_DraggedFunction = AppointmentService.GetFunctionByID(lFunctionID)
                    End If
                Else
                    Dim lEmployeeID As Integer = 0
                    ' Same as the function case, but reads the EmployeeID field, because resources
                    ' are functions when the scheduler is not grouped by employee.
                    Dim lResources As List(Of Integer) = Utility.DeserializeResourceIds(CType(CType(e.EditedAppointment, Appointment).CustomFields("EmployeeID"), String))
                    If lResources.Count > 0 Then
                        lEmployeeID = lResources(0)

                        m_DraggedEmployee = AppointmentService.GetEmployeeByID(lEmployeeID)
                    End If
                End If

                ' Records the resource under the appointment, then resets m_DragBox to a rectangle
                ' at y 1 with width 0 and height 1 before the redraw.
                m_DragOnResource = StorageRoster.Resources.GetResourceById(e.EditedAppointment.ResourceId)
                m_DragBox = New System.Drawing.Rectangle(0, 1, 0, 1)

                RefreshScheduler()
                ' e.Handled is set only on the roster page. Resizes on other pages leave the event
                ' to the scheduler.
                e.Handled = True
        End Select

    End Sub


    ''' <summary>
    ''' Does the same work as the resize handler, with three differences: it rebuilds the
    ''' custom-draw collections first, it never sets e.Handled, and it does not check ResourceIds
    ''' before reading.
    ''' </summary>
    Private Sub SchedulerControl1_AppointmentDrag(sender As Object, e As AppointmentDragEventArgs) _
        Handles SchedulerControl1.AppointmentDrag
        m_SuspendRefresh = True
        ' Called before the page check, so the custom-draw collections are rebuilt during drags on
        ' every page.
        SetCustomDrawCollections()
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name

                If GroupBy = GroupByEnum.Employee Then
                    Dim lFunctionID As Integer = 0

                    Dim lResources As List(Of Integer) = Utility.DeserializeResourceIds(CType(CType(e.EditedAppointment, Appointment).CustomFields("FunctionID"), String))
                    If lResources.Count > 0 Then
                        lFunctionID = lResources(0)
                        m_DraggedFunction = AppointmentService.GetFunctionByID(lFunctionID)
                    End If
                Else
                    Dim lEmployeeID As Integer = 0

                    Dim lResources As List(Of Integer) = Utility.DeserializeResourceIds(CType(CType(e.EditedAppointment, Appointment).CustomFields("EmployeeID"), String))
                    If lResources.Count > 0 Then
                        lEmployeeID = lResources(0)

                        m_DraggedEmployee = AppointmentService.GetEmployeeByID(lEmployeeID)
                    End If
                End If
                ' The target resource comes from the edited copy of the appointment, so it follows
                ' the drag position.
                m_DragOnResource = StorageRoster.Resources.GetResourceById(e.EditedAppointment.ResourceId)
                m_DragBox = New System.Drawing.Rectangle(0, 1, 0, 1)

                RefreshScheduler()
        End Select

    End Sub


    ''' <summary>
    ''' Receives the count from the conflicts control. The count is stored first, because
    ''' TimerConflictsSearchDelay_Tick reads m_ConflictsCount. The dock panel is updated only when
    ''' the roster page is selected. A call from another thread re-enters this method through
    ''' Invoke, stores the count again and then takes the UI branch.
    ''' </summary>
    Private Sub ConflictsListUserControl1_ConflictFound(ByVal pConflictsCount As Integer) _
        Handles ConflictsListUserControl1.ConflictFound
        m_ConflictsCount = pConflictsCount
        If RibbonControl1.SelectedPage.Name = RibbonPageRoster.Name Then
            If InvokeRequired Then
                Try
                    ' Exceptions from the marshalled call are caught and dropped here, so the
                    ' calling thread never sees them.
                    Invoke(New ConflictsListUserControl1_ConflictFoundDelegate(AddressOf ConflictsListUserControl1_ConflictFound), New Object() {pConflictsCount})
                Catch ex As Exception

                End Try
            Else
                If Not IsDisposed OrElse Not DockPanelConflicts.IsDisposed Then
                    ' m_SkipLoading is true only while the panel's visibility and caption change,
                    ' and it is reset right after.
                    m_SkipLoading = True
                    ' Any conflicts put the panel into auto-hide as a tab, and zero hides it. With
                    ' 3 conflicts, for example, the caption becomes the resource text followed by
                    ' "(3)".
                    If pConflictsCount > 0 Then
                        DockPanelConflicts.Visibility = DockVisibility.AutoHide
                    Else
                        DockPanelConflicts.Visibility = DockVisibility.Hidden
                    End If
                    DockPanelConflicts.Text = StringsRes.AppointmentConflicts & "(" & pConflictsCount.ToString() & ")"
                    m_SkipLoading = False
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Opens the context of a conflict: the page is chosen from the appointment type, and both
    ''' worktime types map to the work-time page. Grouping is then switched by setting the filter
    ''' combo's index, so GroupByEnum values must match the combo's item positions.
    ''' </summary>
    Private Sub ConflictsListUserControl1_ChangeSchedulerControlGrouping(ByVal pGroupBy As GroupByEnum, ByVal pAppointmentType As AppointmentTypes) _
        Handles ConflictsListUserControl1.ChangeSchedulerControlGrouping
        Select Case pAppointmentType
            Case AppointmentTypes.Roster
                RibbonControl1.SelectedPage = RibbonPageRoster
            Case AppointmentTypes.DefaultWorktime
                RibbonControl1.SelectedPage = RibbonPageWorkTime
            Case AppointmentTypes.EmployeeWorktime
                RibbonControl1.SelectedPage = RibbonPageWorkTime
        End Select
        ' The page switch above still happens when the grouping already matches; only the combo
        ' change is skipped.
        If m_GroupBy.Equals(pGroupBy) Then
            Exit Sub
        End If
        ' The marshalled call repeats the page selection and the equality check before it sets the
        ' combo.
        If InvokeRequired Then
            Invoke(New ConflictsListUserControl1_ChangeSchedulerControlGroupingDelegate(AddressOf ConflictsListUserControl1_ChangeSchedulerControlGrouping), New Object() {pGroupBy, pAppointmentType})
        Else
            RosterResourceFilter1.ComboBoxEditResource.SelectedIndex = pGroupBy
        End If
    End Sub


    ''' <summary>
    ''' Runs the delayed conflict search. While m_SuspendRefresh is set, the tick returns without
    ''' disabling the timer, so it tries again on the next tick. Once the flag is clear, the timer
    ''' turns itself off, so each enabling gives one search.
    ''' </summary>
    Private Sub TimerConflictsSearchDelay_Tick(ByVal sender As Object, ByVal e As EventArgs) _
        Handles TimerConflictsSearchDelay.Tick
        Try
            If m_SuspendRefresh Then
                Exit Sub
            End If
            TimerConflictsSearchDelay.Enabled = False
            ConflictsListUserControl1.FindAllConflicts()
            ' If ConflictFound is raised during FindAllConflicts, the new count is already stored
            ' here, and any conflict makes the panel fully visible rather than auto-hidden.
            If m_ConflictsCount > 0 Then
                DockPanelConflicts.Visibility = DockVisibility.Visible
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Shapes the context menu for the current ribbon page. The Gantt-view switch is always
    ''' removed. On the work-time and roster pages, the appointment menu gets that page's labels
    ''' plus a Split command. On the work-time and holiday pages, the default menu drops some
    ''' new-item entries and renames others.
    ''' </summary>
    Private Sub SchedulerControl1_PreparePopupMenu(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PopupMenuShowingEventArgs) _
    Handles SchedulerControl1.PopupMenuShowing
        Dim menu As SchedulerPopupMenu = e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId))
        e.Menu.RemoveMenuItem(SchedulerMenuItemId.SwitchToGanttView)
        If RibbonControl1.SelectedPage.Name = RibbonPageWorkTime.Name Then
            If e.Menu.Id = SchedulerMenuItemId.AppointmentMenu Then
                ' The label submenu is emptied first, so only this page's labels appear and
                ' entries from earlier openings do not pile up.
                CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Clear()
                e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)).Caption = My.Resources.Resources.LabelMenuItem

                ' Add "Remove Label" menu item.
                Dim emptyLabel As tbl_RosterLabel = LabelHandler.CreateEmptyLabel()

                ' The first entry carries an empty label as its Tag. ChangeAppointmentLabel reads
                ' col_LabelID from whatever Tag the clicked item holds.
                Dim removeLabelItem As New DXMenuItem
                removeLabelItem.Image = LabelHandler.GetLabelImage(emptyLabel)
                removeLabelItem.Caption = My.Resources.Resources.RemoveLabel
                removeLabelItem.Tag = emptyLabel
                AddHandler removeLabelItem.Click, AddressOf ChangeAppointmentLabel
                CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Add(removeLabelItem)

                Dim labels As List(Of tbl_RosterLabel) = LabelHandler.GetCustomLabels(LabelType.EmployeeWorktime)
                For Each item As tbl_RosterLabel In labels
                    Dim labelItem As New DXMenuItem

                    ' A label with no ID gets the remove caption and no image, like the entry
                    ' above.
                    If item.col_LabelID.HasValue Then
                        labelItem.Caption = item.col_DisplayName
                        labelItem.Image = LabelHandler.GetLabelImage(item)
                    Else
                        labelItem.Caption = My.Resources.Resources.RemoveLabel
                    End If
                    labelItem.Tag = item

                    AddHandler labelItem.Click, AddressOf ChangeAppointmentLabel
                    CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Add(labelItem)
                Next item

                ' Add "Split..." menu item.
                Dim splitCommand As New SplitAppointmentOperationCommand(SchedulerControl1)
                ' The adapter turns the split command into a menu item. It is added to the
                ' top-level appointment menu, not the label submenu, and BeginGroup puts a
                ' separator before it.
                Dim splitItem As New SchedulerMenuItemCommandWinAdapter(splitCommand)
                Dim splitMenuItem As DXMenuItem = CType(splitItem.CreateMenuItem(DXMenuItemPriority.Normal), DXMenuItem)
                splitMenuItem.BeginGroup = True
                CType(e.Menu, DXSubMenuItem).Items.Add(splitMenuItem)


            ElseIf e.Menu.Id = SchedulerMenuItemId.DefaultMenu Then
                ' Work-time entries are never all-day or recurring events, so those items go. The
                ' appointment items keep their function under worktime captions.
                e.Menu.RemoveMenuItem(SchedulerMenuItemId.NewAllDayEvent)
                e.Menu.RemoveMenuItem(SchedulerMenuItemId.NewRecurringEvent)
                Dim mi As SchedulerMenuItem = e.Menu.GetMenuItemById(SchedulerMenuItemId.NewAppointment)
                If mi IsNot Nothing Then
                    CType(mi, DXMenuItem).Caption = StringsRes.AppointmentAddWorktime

                End If
                mi = e.Menu.GetMenuItemById(SchedulerMenuItemId.NewRecurringAppointment)
                If mi IsNot Nothing Then
                    CType(mi, DXMenuItem).Caption = StringsRes.AppointmentAddRecurringWorktime

                End If

                ' An extra entry that opens the default-worktime editor through
                ' DefaultWorktimeEditAppointmentFormShowing.
                Dim newDefaultWorktime As New SchedulerMenuItem
                newDefaultWorktime.Image = My.Resources.Resources.calendar_edit
                AddHandler newDefaultWorktime.Click, AddressOf DefaultWorktimeEditAppointmentFormShowing
                newDefaultWorktime.Caption = StringsRes.AppointmentAddDefaultWorktime
                newDefaultWorktime.BeginGroup = True
                CType(e.Menu, DXSubMenuItem).Items.Add(newDefaultWorktime)


            End If
        ElseIf e.Menu.Id = SchedulerMenuItemId.AppointmentMenu And RibbonControl1.SelectedPage.Name = RibbonPageRoster.Name Then
            ' Clear the "List Labels" menu.
            CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Clear()
            e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)).Caption = My.Resources.Resources.LabelMenuItem

            ' Same steps as the work-time branch, but with labels of the roster type.
            Dim labels As List(Of tbl_RosterLabel) = LabelHandler.GetCustomLabels(LabelType.Roster)

            ' Add "Remove Label" menu item.
            Dim emptyLabel As tbl_RosterLabel = LabelHandler.CreateEmptyLabel()

            Dim removeLabelItem As New DXMenuItem
            removeLabelItem.Image = LabelHandler.GetLabelImage(emptyLabel)
            removeLabelItem.Caption = My.Resources.Resources.RemoveLabel
            removeLabelItem.Tag = emptyLabel
            AddHandler removeLabelItem.Click, AddressOf ChangeAppointmentLabel
            CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Add(removeLabelItem)
            For Each item As tbl_RosterLabel In labels
                Dim labelItem As New DXMenuItem

                If item.col_LabelID.HasValue Then
                    labelItem.Caption = item.col_DisplayName
                    labelItem.Image = LabelHandler.GetLabelImage(item)
                Else
                    labelItem.Caption = My.Resources.Resources.RemoveLabel
                End If
                labelItem.Tag = item

                AddHandler labelItem.Click, AddressOf ChangeAppointmentLabel
                CType(e.Menu.GetPopupMenuById(CType(SchedulerMenuItemId.LabelSubMenu, SchedulerMenuItemId)), DXSubMenuItem).Items.Add(labelItem)
            Next item

            ' Add "Split..." menu item.
            Dim splitCommand As New SplitAppointmentOperationCommand(SchedulerControl1)
            Dim splitItem As New SchedulerMenuItemCommandWinAdapter(splitCommand)
            Dim splitMenuItem As DXMenuItem = CType(splitItem.CreateMenuItem(DXMenuItemPriority.Normal), DXMenuItem)
            splitMenuItem.BeginGroup = True
            CType(e.Menu, DXSubMenuItem).Items.Add(splitMenuItem)

        ElseIf RibbonControl1.SelectedPage.Name = RibbonPagePublicHolidays.Name Then
            ' Holidays carry no labels. On the default menu, only the plain new-appointment item
            ' is kept, renamed for adding a holiday.
            e.Menu.RemoveMenuItem(SchedulerMenuItemId.LabelSubMenu)
            If e.Menu.Id = SchedulerMenuItemId.DefaultMenu Then
                e.Menu.RemoveMenuItem(SchedulerMenuItemId.NewRecurringEvent)
                e.Menu.RemoveMenuItem(SchedulerMenuItemId.NewRecurringAppointment)
                e.Menu.RemoveMenuItem(SchedulerMenuItemId.NewAllDayEvent)

                Dim mi As SchedulerMenuItem = e.Menu.GetMenuItemById(SchedulerMenuItemId.NewAppointment)
                If Not mi Is Nothing Then
                    CType(mi, DXMenuItem).Caption = My.Resources.Resources.PublicHolidayAddAppointment
                End If

            End If


        End If
    End Sub
    ''' <summary>
    ''' Turns the RestoreOccurrence submenu into a Templates submenu. It clears it, then adds Save
    ''' and Overwrite entries and eight entries captioned "My template 0" to "My template 7". No
    ''' click handlers are attached to any of these entries.
    ''' </summary>
    Private Sub CreateTemplatesMenu(ByVal pMenu As SchedulerPopupMenu)
        ' Get a sub-menu to which the templates will be added
        Dim templatesMenu As SchedulerPopupMenu = pMenu.GetPopupMenuById(SchedulerMenuItemId.RestoreOccurrence)
        CType(templatesMenu, DXSubMenuItem).Items.Clear()
        templatesMenu.Caption = "Templates"
        templatesMenu.Image = My.Resources.Album_16x16
        templatesMenu.BeginGroup = True
        Dim templateSaveNew As New DXMenuItem
        templateSaveNew.Caption = "Save..."
        templateSaveNew.Image = My.Resources.save_16x16
        CType(templatesMenu, DXSubMenuItem).Items.Add(templateSaveNew)

        Dim templateItemOverwrite As New DXMenuItem
        templateItemOverwrite.Caption = "Overwrite existing..."
        templateItemOverwrite.Image = My.Resources.Edit_16x16
        templateItemOverwrite.BeginGroup = True
        CType(templatesMenu, DXSubMenuItem).Items.Add(templateItemOverwrite)

        For tmplItem As Integer = 0 To 7
            Dim templateItem As New DXMenuItem
            templateItem.Caption = "My template " + tmplItem.ToString()
            templateItem.Image = My.Resources.Album_16x16
            CType(templatesMenu, DXSubMenuItem).Items.Add(templateItem)
        Next
    End Sub
    Private Sub templates(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
    ''' <summary>
    ''' Gives every selected appointment the label key from the clicked item's Tag. The sender must
    ''' be a DXMenuItem whose Tag is a tbl_RosterLabel with a LabelID value.
    ''' </summary>
    Private Sub ChangeAppointmentLabel(ByVal sender As Object, ByVal e As EventArgs)
        ' Specify the label of the selected appointment.
        For count As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1
            Dim selAppt As Appointment = SchedulerControl1.SelectedAppointments(count)
            selAppt.LabelKey = CType(CType(sender, DXMenuItem).Tag, tbl_RosterLabel).col_LabelID.Value
        Next count

    End Sub

#End Region


#Region "Public Holidays"

    ''' <summary>
    ''' Saves new holidays and refreshes the appointment cache. m_SuspendRefresh holds off conflict
    ''' searching during the save. The Finally block resets that flag, tells other schedules about
    ''' the change and sets m_CustomDrawVisibleInteval to Nothing, whether or not the save worked.
    ''' </summary>
    Private Sub StoragePublicHolidays_AppointmentsInserted(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectsEventArgs) _
    Handles StoragePublicHolidays.AppointmentsInserted
        m_SuspendRefresh = True
        Try

            AppointmentService.InsertAppointments(e.Objects, GroupBy, StoragePublicHolidays, Nothing)
            DataCache.UpdateAppointmentsCache()
        Catch ex As Exception
            ' Any failure in saving or caching shows the same generic message; the exception text
            ' itself is not shown.
            XtraMessageBox.Show(StringsRes.ProblemSavingData, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_SuspendRefresh = False
            InterScheduleCommunication.RaiseHolidayHasChangedHandler()
            m_CustomDrawVisibleInteval = Nothing
        End Try

    End Sub

    Private Sub StoragePublicHolidays_AppointmentsChanged(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectsEventArgs) _
    Handles StoragePublicHolidays.AppointmentsChanged
        m_SuspendRefresh = True

        Try
            ' Holiday edits go through the roster update routine, with the current grouping.
            AppointmentService.UpdateRosterAppointments(e.Objects, GroupBy, StoragePublicHolidays)
            DataCache.UpdateAppointmentsCache()

        Catch ex As Exception
            XtraMessageBox.Show(StringsRes.ProblemSavingData, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_SuspendRefresh = False
            InterScheduleCommunication.RaiseHolidayHasChangedHandler()
            m_CustomDrawVisibleInteval = Nothing
        End Try


    End Sub

    ''' <summary>
    ''' Before the delete, the row is stamped with the current user and submitted through m_Context,
    ''' so the saved row carries that user ID. An appointment with no source object is skipped.
    ''' Unlike insert and change, this path does not touch m_CustomDrawVisibleInteval.
    ''' </summary>
    Private Sub StoragePublicHolidays_AppointmentDeleting(sender As Object, e As PersistentObjectCancelEventArgs) _
        Handles StoragePublicHolidays.AppointmentDeleting

        m_SuspendRefresh = True
        Try
            Dim lAppointment As DevExpress.XtraScheduler.Appointment = CType(e.Object, DevExpress.XtraScheduler.Appointment)

            Dim lDB_Appointment As tbl_RosterAppointment = CType(lAppointment.GetSourceObject(StoragePublicHolidays), tbl_RosterAppointment)
            If Not lDB_Appointment Is Nothing Then
                lDB_Appointment.col_UserID = UserID
                m_Context.SubmitChanges()
                AppointmentService.DeleteAppointment(lDB_Appointment)
            End If

        Catch ex As Exception
            XtraMessageBox.Show(StringsRes.ProblemSavingData, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_SuspendRefresh = False
            InterScheduleCommunication.RaiseHolidayHasChangedHandler()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces a day header's caption with the subject of a holiday on that date, followed by the
    ''' short date in brackets. Nothing is drawn this way while the form is closing.
    ''' </summary>
    Private Sub SchedulerControl1_CustomDrawDayHeader(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.CustomDrawObjectEventArgs) _
        Handles SchedulerControl1.CustomDrawDayHeader
        If m_IsClosing Then
            Exit Sub
        End If
        Dim header As DevExpress.XtraScheduler.Drawing.DayHeader = TryCast(e.ObjectInfo, DevExpress.XtraScheduler.Drawing.DayHeader)
        If header Is Nothing Then
            Return
        End If

        Try
            Dim appts As AppointmentBaseCollection = StoragePublicHolidays.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals, False)
            For Each item As Appointment In appts
                ' Each holiday in the visible intervals is compared by date, so if two fall on one
                ' day, the later one in the collection sets the caption.
                If header.Interval.Start.Date = item.Start.Date Then
                    header.Caption = String.Format("{0} ({1})", item.Subject, item.Start.Date.ToShortDateString)
                    ' Default drawing still runs and uses the changed caption. Errors while
                    ' drawing are ignored, so a header keeps its normal caption.
                    e.Handled = False
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub

    Private Sub DateNavigator1_CustomDrawDayNumberCell(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Calendar.CustomDrawDayNumberCellEventArgs) _
        Handles DateNavigator1.CustomDrawDayNumberCell
        If m_VisibleTime Is Nothing Then
            Exit Sub
        End If


        Try

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shows a tooltip of holiday names for the date under the mouse. The screen position is turned
    ''' into navigator coordinates before the hit test.
    ''' </summary>
    Private Sub DateNavigator1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles DateNavigator1.MouseMove
        Dim pt As Point = DateNavigator1.PointToClient(MousePosition)
        Dim ea As MouseEventArgs = New MouseEventArgs(e.Button, e.Clicks, pt.X, pt.Y, e.Delta)
        Dim hitInfo As CalendarHitInfo = DateNavigator1.GetHitInfo(ea)
        If hitInfo.HitObject IsNot Nothing Then
            Dim Obj As String = hitInfo.HitDate.ToString
            ' Set the SuperToolTip for the hovered date.
            Dim superTip As DevExpress.Utils.SuperToolTip = GetToolTipInfo(hitInfo)

            ' Set the ToolTipControlInfo for the hovered date.
            Dim args As ToolTipControlInfo = New ToolTipControlInfo()
            args.ToolTipType = ToolTipType.SuperTip
            args.SuperTip = superTip
            args.ToolTipPosition = MousePosition
            args.Interval = 500
            ' Each date string is its own tooltip object, so moving to another date brings up a
            ' new hint after the 500 ms delay.
            args.Object = Obj

            ToolTipController1.ShowHint(args)
        End If
    End Sub

    ''' <summary>
    ''' Builds the holiday tooltip for one hit date. It looks for holidays from that date to the
    ''' next day. A missing hit, or a date outside the SQL datetime range, returns an empty tooltip.
    ''' </summary>
    Private Function GetToolTipInfo(ByVal pCalendarHitInfo As CalendarHitInfo) As DevExpress.Utils.SuperToolTip
        Dim tooltip As DevExpress.Utils.SuperToolTip = New DevExpress.Utils.SuperToolTip()
        If Not IsNothing(pCalendarHitInfo) AndAlso pCalendarHitInfo.HitDate.IsValidSqlDateTime Then
            Dim Pholidays As AppointmentBaseCollection = StoragePublicHolidays.GetAppointments(pCalendarHitInfo.HitDate, pCalendarHitInfo.HitDate.AddDays(1), False)
            Dim titleItem As DevExpress.Utils.ToolTipTitleItem = New DevExpress.Utils.ToolTipTitleItem()
            Dim textItem1 As DevExpress.Utils.ToolTipItem = New DevExpress.Utils.ToolTipItem()
            ' Both items are added even when no holiday matches; the title is set only when at
            ' least one holiday is found.
            tooltip.Items.Add(titleItem)
            tooltip.Items.Add(textItem1)
            For Each items In Pholidays
                titleItem.Text = "Public Holiday"
                ' Two holidays on one date, for example, give two subjects on separate lines.
                textItem1.Text = If(String.IsNullOrEmpty(textItem1.Text), items.Subject, textItem1.Text + Environment.NewLine + items.Subject)
            Next
        End If
        Return tooltip

    End Function
#End Region

    ''' <summary>
    ''' While an item from the employee nav bar is dragged, a move shows a cursor built from the
    ''' control's image, and any other effect uses the default cursor. A new Cursor is made on each
    ''' feedback event.
    ''' </summary>
    Private Sub NavBarControlEmployees_GiveFeedback(sender As Object, e As GiveFeedbackEventArgs) Handles NavBarControlEmployees.GiveFeedback
        e.UseDefaultCursors = False
        If (e.Effect And DragDropEffects.Move) = DragDropEffects.Move Then
            Cursor.Current = New Cursor(GetControlImage(NavBarControlEmployees))
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

End Class

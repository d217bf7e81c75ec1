' Handles the scheduler's custom cell painting, drag-and-drop and appointment-editing events for
' the administration form. Cells inside a public holiday are hatched from the holiday storage.
' While an employee or a function is being dragged, time cells are hatched to show the dragged
' item's work time, private appointments and the target resource's work time. A drop on the roster
' page passes the dragged record to a drop routine and clears the drag field, and the paint
' routines stop once that field is Nothing. The edit-form event routes on the selected ribbon page
' to one handler per page, which shows a modal form, refreshes unless cancelled and disposes the
' form.
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Bll
Imports Torritix.Data
Imports Torritix.Journal

Partial Public Class Administration
    Inherits BaseForm
    Implements IPVForm

    ''' <summary>
    ''' Hatches a cell when its start date falls inside any public holiday visible in the active
    ''' view. The same date test is repeated for month, week and day cells, and only the cast type
    ''' differs. Setting e.Handled keeps the scheduler from drawing the cell itself, so cells
    ''' outside every holiday are still drawn normally.
    ''' </summary>
    Private Sub DrawCustomHolidayCell(ByVal e As CustomDrawObjectEventArgs)
        Dim lAppointments As AppointmentBaseCollection
        ' Holidays are fetched only for the intervals the active view shows, so nothing outside
        ' the visible range affects painting.
        lAppointments = StoragePublicHolidays.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals)
        If lAppointments.Count = 0 Then Exit Sub

        If SchedulerControl1.ActiveViewType = SchedulerViewType.Month Then
            Dim monthCell As MonthSingleWeekCell = TryCast(e.ObjectInfo, MonthSingleWeekCell)
            If lAppointments.Count > 0 Then
                For Each lAppointment In lAppointments
                    ' End is exclusive, so one day is taken off its date. A holiday running from
                    ' midnight of day D to midnight of D+1 gives an end date minus one of D, so
                    ' only cells starting on D match.
                    If monthCell.Interval.Start.Date <= lAppointment.End.Date.AddDays(-1) _
                        And monthCell.Interval.Start.Date >= lAppointment.Start.Date Then
                        e.Graphics.FillRectangle(hatchBrushPublicHoliday, e.Bounds)
                        e.Handled = True
                    End If
                Next
            End If

        ElseIf SchedulerControl1.ActiveViewType = SchedulerViewType.Week Then
            Dim dayCell As VerticalSingleWeekCell = TryCast(e.ObjectInfo, VerticalSingleWeekCell)
            If lAppointments.Count > 0 Then
                For Each lAppointment In lAppointments
                    If dayCell.Interval.Start.Date <= lAppointment.End.Date.AddDays(-1) _
                        And dayCell.Interval.Start.Date >= lAppointment.Start.Date Then
                        e.Graphics.FillRectangle(hatchBrushPublicHoliday, e.Bounds)
                        e.Handled = True
                    End If
                Next
            End If

        Else ' Day view
            If lAppointments.Count > 0 Then
                Dim dayCell As TimeCell = TryCast(e.ObjectInfo, TimeCell)
                For Each lAppointment In lAppointments
                    If dayCell.Interval.Start.Date <= lAppointment.End.Date.AddDays(-1) _
                        And dayCell.Interval.Start.Date >= lAppointment.Start.Date Then
                        e.Graphics.FillRectangle(hatchBrushPublicHoliday, e.Bounds)
                        e.Handled = True
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Used while an employee is dragged over function resources. The whole target cell is first
    ''' filled as occupied, and later fills paint over earlier ones, so the last matching layer
    ''' decides the cell's look. The order is: the dragged employee's work time shown as vacant,
    ''' then that employee's private appointments as occupied, then the cell resource's function
    ''' work time.
    ''' </summary>
    Private Sub PaintEmployeeWorkTimeInFunction(ByVal pTimeCell As TimeCell, ByVal e As CustomDrawObjectEventArgs)
        If m_DraggedEmployee Is Nothing Then Exit Sub
        ' Without roster resource planning no drag highlighting is drawn and the scheduler paints
        ' the cell normally.
        If Not AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then Exit Sub

        ' When the drag is over a specific resource, only that resource's cells are painted; with
        ' no drag target every resource is painted.
        If m_DragOnResource Is Nothing OrElse m_DragOnResource.Equals(pTimeCell.Resource) Then
            e.Graphics.FillRectangle(hatchBrushOccupied, e.Bounds)

            For Each lAppointment In m_CustomDrawEmployeeWorktimeAppCollection
                ' Appointments whose fields are gone or unreadable are skipped rather than tested.
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End _
                    And lAppointment.ResourceIds.Contains(m_DraggedEmployee.col_ID) Then
                    e.Graphics.FillRectangle(hatchBrushVacant, e.Bounds)
                End If
            Next

            Dim lAppointments As AppointmentBaseCollection
            lAppointments = StoragePrivateApointments.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals)

            For Each lAppointment In m_CustomDrawPrivateAppCollection
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End _
                And lAppointment.ResourceIds.Contains(m_DraggedEmployee.col_ID) Then
                    e.Graphics.FillRectangle(hatchBrushOccupied, e.Bounds)
                End If
            Next

            ' The function work time is matched against the resource of the cell being drawn, not
            ' against the dragged employee.
            Dim dayCell As TimeCell = TryCast(e.ObjectInfo, TimeCell)

            For Each lAppointment In m_CustomDrawFunctionWorktimeAppCollection
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End And lAppointment.ResourceIds.Contains(dayCell.Resource.Id) Then
                    e.Graphics.FillRectangle(hatchBrushWorktime, e.Bounds)
                End If
            Next
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the appointment's CustomFields or ResourceIds is Nothing, or when reading
    ''' them throws. Otherwise the function ends without a Return, so Visual Basic returns the
    ''' default False and the caller goes on to test the appointment.
    ''' </summary>
    Private Function CheckIsDisposed(vAppointment As Appointment) As Boolean
        Try
            If vAppointment.CustomFields Is Nothing Then
                Return True
            End If
            If vAppointment.ResourceIds Is Nothing Then
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Mirror of PaintEmployeeWorkTimeInFunction for a function dragged over employee resources.
    ''' The function's own work time is drawn as vacant, then the cell employee's private
    ''' appointments as occupied, then that employee's work time, each fill covering the previous
    ''' one.
    ''' </summary>
    Private Sub PaintFunctionWorkTimeInEmployee(ByVal pTimeCell As TimeCell, ByVal e As CustomDrawObjectEventArgs)
        If m_DraggedFunction Is Nothing Then Exit Sub
        If Not AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then Exit Sub

        If m_DragOnResource Is Nothing OrElse m_DragOnResource.Equals(pTimeCell.Resource) Then
            e.Graphics.FillRectangle(hatchBrushOccupied, e.Bounds)

            For Each lAppointment In m_CustomDrawFunctionWorktimeAppCollection
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End _
                    And lAppointment.ResourceIds.Contains(m_DraggedFunction.col_ID) Then
                    e.Graphics.FillRectangle(hatchBrushVacant, e.Bounds)
                End If
            Next

            Dim dayCell As TimeCell = TryCast(e.ObjectInfo, TimeCell)
            For Each lAppointment In m_CustomDrawPrivateAppCollection
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End _
                And lAppointment.ResourceIds.Contains(dayCell.Resource.Id) Then
                    e.Graphics.FillRectangle(hatchBrushOccupied, e.Bounds)
                End If
            Next

            For Each lAppointment In m_CustomDrawEmployeeWorktimeAppCollection
                If CheckIsDisposed(lAppointment) Then
                    ' do nothing
                ElseIf lAppointment.Start <= pTimeCell.Interval.Start AndAlso
                    lAppointment.End >= pTimeCell.Interval.End _
                    And lAppointment.ResourceIds.Contains(dayCell.Resource.Id) Then
                    e.Graphics.FillRectangle(hatchBrushWorktime, e.Bounds)
                End If
            Next

            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Drops are only handled on the roster page. The data object is checked for an employee record
    ''' first and then for a function record.
    ''' </summary>
    Private Sub SchedulerControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SchedulerControl1.DragDrop
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name

                Dim lAppointment As Appointment = Nothing

                If e.Data.GetDataPresent(GetType(tbl_RosterEmployee)) Then
                    Dim p As Point
                    ' e.X and e.Y are screen coordinates, so they are converted to scheduler
                    ' client coordinates before the drop routine looks up the target cell.
                    p = SchedulerControl1.PointToClient(New Point(e.X, e.Y))
                    lAppointment = DoDropEmployee(p, CType(e.Data.GetData(GetType(tbl_RosterEmployee)), tbl_RosterEmployee))
                    ' Clearing the dragged item makes both paint routines exit at once, so the
                    ' drag highlighting disappears on the next repaint.
                    m_DraggedEmployee = Nothing

                    ' The drop routine may return Nothing, and then no selection is made.
                    If lAppointment IsNot Nothing Then
                        SchedulerControl1.ActiveView.SelectAppointment(lAppointment)
                    End If

                ElseIf e.Data.GetDataPresent(GetType(tbl_RosterFunction)) Then
                    Dim p As Point
                    p = SchedulerControl1.PointToClient(New Point(e.X, e.Y))
                    lAppointment = DoDropFunction(p, CType(e.Data.GetData(GetType(tbl_RosterFunction)), tbl_RosterFunction))
                    m_DraggedFunction = Nothing

                    If lAppointment IsNot Nothing Then
                        SchedulerControl1.ActiveView.SelectAppointment(lAppointment)
                    End If
                End If
        End Select
    End Sub

    Private Sub SchedulerControl1_EditAppointmentFormShowing(ByVal sender As Object,
                                                            ByVal e As AppointmentFormEventArgs) _
                                                            Handles SchedulerControl1.EditAppointmentFormShowing
        'set check to not call method certain times
        m_SkipLoading = True
        ' The Finally block resets m_SkipLoading even when a check below leaves early with Exit
        ' Sub.
        Try
            'only show form if we are not adding appointments to holiday - holidays are not employee specific
            If RibbonControl1.SelectedPage.Name <> RibbonPagePublicHolidays.Name Then
                ' Holidays do not belong to an employee, so only the other pages require a real
                ' resource. Setting Handled suppresses the scheduler's built-in edit form.
                If TypeOf SchedulerControl1.SelectedResource Is ResourceEmpty Then
                    XtraMessageBox.Show("You can't create an appointment " & "- Please select resource first.", My.Application.Info.ProductName,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    e.Handled = True
                    Exit Sub
                End If
            End If

            Dim apt As Appointment = e.Appointment
            Dim aptForm As RosterAppointmentEditForm = Nothing

            ' An occurrence of a recurring series has its ID custom field cleared before any page
            ' handler sees it.
            If e.Appointment.IsOccurrence Then
                e.Appointment.CustomFields("ID") = Nothing
            End If

            ' Pages with no case here leave e.Handled unset, so the scheduler's default form is
            ' shown.
            Select Case RibbonControl1.SelectedPage.Name
                Case RibbonPageRoster.Name
                    RosterEditAppointmentFormShowing(e)

                Case RibbonPageWorkTime.Name
                    WorktimeEditAppointmentFormShowing(e)

                Case RibbonPagePublicHolidays.Name
                    PublicHolidayAppointmentFormShowing(e)

                Case RibbonPageEOCRates.Name
                    EOCRateAppointmentFormShowing(e)

            End Select

        Finally
            m_SkipLoading = False
        End Try
    End Sub

    Private Sub RosterEditAppointmentFormShowing(e As AppointmentFormEventArgs)
        Dim lApt As Appointment = e.Appointment
        Dim lAptForm As RosterAppointmentEditForm = Nothing
        Try
            SetCursor(True)

            'validate employee resources based on function and departments
            If m_GroupBy = Enumerators.GroupByEnum.Function Then
                If TypeOf lApt.ResourceId IsNot EmptyResourceId Then
                    If GetEmployeesByFunctionAndDepartmentList(CInt(lApt.ResourceId), m_SelectedDepartmentsIds).Count < 1 Then
                        XtraMessageBox.Show("You cannot create an appointment - there are no employees associated with the selected function.",
                                            "Roster", MessageBoxButtons.OK,
                                            MessageBoxIcon.Exclamation)
                        e.Handled = True
                        Exit Sub
                    End If
                End If
            Else
                ' In the other grouping the check is only that the resource list holds at least
                ' one entry.
                If ResourcesCheckedListBoxControl1.Items.Count < 1 Then
                    XtraMessageBox.Show("You can't create an appointment - there are no employees associated with the selected function.",
                                        "Roster", MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    e.Handled = True
                    Exit Sub
                End If
            End If


            'check whether this is a new appointment or reload of existing appointment
            IsNewAppointment = StorageRoster.Appointments.IsNewAppointment(lApt)

            'default appointment type
            If lApt.CustomFields("AppointmentTypeID") Is Nothing Then
                lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Roster
            End If

            lAptForm = New RosterAppointmentEditForm(SchedulerControl1, lApt, e.OpenRecurrenceForm)
            e.DialogResult = lAptForm.ShowDialog(Me, False)
            ' Any result other than Cancel is treated as a change and reloads the scheduler.
            If Not e.DialogResult = Windows.Forms.DialogResult.Cancel Then
                RefreshScheduler()
            End If

            e.Handled = True
        Finally
            SetCursor(False)
            ' The form is disposed in Finally so it is released on every path, including a failed
            ' ShowDialog.
            If lAptForm IsNot Nothing Then lAptForm.Dispose()
        End Try
    End Sub

    Private Sub WorktimeEditAppointmentFormShowing(e As AppointmentFormEventArgs)
        Dim lApt As Appointment = e.Appointment
        Dim lAptForm As WorktimeAppointmentEditForm = Nothing

        Try
            SetCursor(True)

            'check whether this is a new appointment or reload of existing appointment

            If GroupBy = Enumerators.GroupByEnum.Function Then
                IsNewAppointment = StorageFunctionsWorkTime.Appointments.IsNewAppointment(lApt)
            Else
                IsNewAppointment = StorageEmployeesWorktime.Appointments.IsNewAppointment(lApt)
            End If

            'default appointment type
            If GroupBy = Enumerators.GroupByEnum.Function Then
                ' The type is always overwritten here, so an appointment opened on this page is
                ' saved as work time for the current grouping.
                lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Functions_Worktime
            Else
                lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Employees_Worktime
            End If

            lAptForm = New WorktimeAppointmentEditForm(SchedulerControl1, lApt, e.OpenRecurrenceForm)
            e.DialogResult = lAptForm.ShowDialog(Me, False)
            If Not e.DialogResult = Windows.Forms.DialogResult.Cancel Then
                RefreshScheduler()
            End If

            e.Handled = True
        Finally
            SetCursor(False)
            If lAptForm IsNot Nothing Then lAptForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Shaped as a plain event handler rather than the scheduler's form event. It builds a new
    ''' normal appointment over the selected interval and always opens the form without the
    ''' recurrence editor. There is no DialogResult or Handled to report back, so only the local
    ''' result decides whether to refresh.
    ''' </summary>
    Private Sub DefaultWorktimeEditAppointmentFormShowing(sender As Object, e As EventArgs)
        Dim lApt As Appointment = SchedulerControl1.Storage.CreateAppointment(AppointmentType.Normal,
                                                                              SchedulerControl1.SelectedInterval.Start,
                                                                              SchedulerControl1.SelectedInterval.End)
        Dim lAptForm As WorktimeAppointmentEditForm = Nothing

        Try
            SetCursor(True)
            'check whether this is a new appointment or reload of existing appointment

            If GroupBy = Enumerators.GroupByEnum.Function Then
                IsNewAppointment = StorageFunctionsWorkTime.Appointments.IsNewAppointment(lApt)
            Else
                IsNewAppointment = StorageEmployeesWorktime.Appointments.IsNewAppointment(lApt)
            End If

            'default appointment type
            If GroupBy = Enumerators.GroupByEnum.Function Then
                lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Functions_Worktime
            Else
                lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Employees_Worktime
            End If

            lAptForm = New WorktimeAppointmentEditForm(SchedulerControl1, lApt, False)

            Dim lResult = lAptForm.ShowDialog(Me, False)
            If Not lResult = Windows.Forms.DialogResult.Cancel Then
                RefreshScheduler()
            End If
        Finally
            SetCursor(False)
            If lAptForm IsNot Nothing Then lAptForm.Dispose()
        End Try
    End Sub

    Private Sub PublicHolidayAppointmentFormShowing(e As AppointmentFormEventArgs)
        Dim lApt As Appointment = e.Appointment
        Dim lAptForm As HolidayAppointmentEditForm = Nothing

        Try
            SetCursor(True)
            'check whether this is a new appointment or reload of existing appointment
            IsNewAppointment = StoragePublicHolidays.Appointments.IsNewAppointment(lApt)

            'default appointment type
            lApt.CustomFields("AppointmentTypeID") = AppointmentTypes.Public_Holiday

            lAptForm = New HolidayAppointmentEditForm(SchedulerControl1, lApt, e.OpenRecurrenceForm)
            e.DialogResult = lAptForm.ShowDialog(Me, False)
            If Not e.DialogResult = Windows.Forms.DialogResult.Cancel Then
                RefreshScheduler()
            End If

            e.Handled = True
        Finally
            SetCursor(False)
            If lAptForm IsNot Nothing Then lAptForm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' No appointment type is set here, so the appointment keeps whatever type it already carries.
    ''' </summary>
    Private Sub EOCRateAppointmentFormShowing(e As AppointmentFormEventArgs)
        Dim lApt As Appointment = e.Appointment
        Dim lAptForm As EOCRateEditForm = Nothing

        Try
            SetCursor(True)

            'check whether this is a new appointment or reload of existing appointment
            IsNewAppointment = StorageEOCRates.Appointments.IsNewAppointment(lApt)

            lAptForm = New EOCRateEditForm(SchedulerControl1, lApt, e.OpenRecurrenceForm)
            e.DialogResult = lAptForm.ShowDialog(Me, False)
            If Not e.DialogResult = Windows.Forms.DialogResult.Cancel Then
                RefreshScheduler()
            End If

            e.Handled = True
        Finally
            SetCursor(False)
            If lAptForm IsNot Nothing Then lAptForm.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' The scheduler asks for work time per cell. This handler adds nothing unless roster resource
    ''' planning is on and the roster page is selected. In every other case the control keeps its
    ''' default work time.
    ''' </summary>
    Private Sub SchedulerControl1_QueryWorkTime(sender As Object, e As QueryWorkTimeEventArgs) Handles SchedulerControl1.QueryWorkTime
        If Not AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then
            Exit Sub
        End If

        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                RosterQueryWorkTime(sender, e)
                Exit Select
        End Select
    End Sub

End Class

' Handlers for the scheduler control on the appointments form, which paint work-time cells with
' the roster function or employee names on duty, report each resource's work hours and replace the
' default appointment editor with the form's own dialog. QueryWorkTime turns work-time
' appointments into per-day intervals, and CustomDrawTimeCell draws only on cells marked as work
' time. Both handlers, and the appointment colouring, stand down while the window state is
' changing, and the drawing and work-time handlers also stand down while the form is closing. The
' resource combo switches GroupBy between Function and Employee, which decides which storages
' these handlers read, and it reloads data unless the edit dialog has set m_SuspendMapping.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing
Imports System.Drawing.Text
Imports Torritix.Security
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Resources
Imports Torritix.Common.Bll
Imports Torritix.Utility
Imports Torritix.Roster.Enumerators

Partial Public Class Appointments
    Inherits Journal.BaseForm
    Implements IPVForm

#Region "Event handlers"
    ''' <summary>
    ''' Draws each time cell and keeps run state in m_cellFunctionName, m_functionRect and
    ''' m_MultiFunction across calls, so one label can span several adjacent cells that share the
    ''' same roster text.
    ''' </summary>
    Private Sub SchedulerControl1_CustomDrawTimeCell(ByVal sender As Object, ByVal e As CustomDrawObjectEventArgs) Handles SchedulerControl1.CustomDrawTimeCell

        ' While scrolling the handler returns without touching e, so the control's own drawing
        ' applies and the run state is left as it was.
        If m_IsScrolling Then
            Exit Sub
        End If

        ' Custom drawing needs the work-time collection, a form that isn't closing and a Day or
        ' WorkWeek view; in any other case, or while the window state changes, the cell is drawn
        ' by default.
        If Not (m_WorktimeAptColl IsNot Nothing AndAlso Not m_IsClosing AndAlso (SchedulerControl1.ActiveViewType = SchedulerViewType.Day OrElse SchedulerControl1.ActiveViewType = SchedulerViewType.WorkWeek)) OrElse IsChangingWindowState Then
            e.DrawDefault()
            e.Handled = False
        Else

            Dim cell = TryCast(e.ObjectInfo, TimeCell)
            If cell Is Nothing Then Exit Sub
            ' Cells outside work time, a non-TimeCell object and the empty resource are left to
            ' the control, and the run state is not updated for them.
            If Not cell.IsWorkTime Then
                Exit Sub
            End If
            'If this is the "No employees" option, don't draw highlight
            If TypeOf (cell.Resource.Id) Is EmptyResourceId Then Exit Sub

            If (TypeOf (e.ObjectInfo) Is TimeCell) Then
                ' The default background is drawn first so the highlight and label go on top; the
                ' tooltip is cleared because it is rebuilt from scratch on every paint.
                e.DrawDefault()
                cell.ToolTipText = String.Empty

                ' Counts the appointments that matched this cell; more than one sets
                ' m_MultiFunction, which later adds the multi-function icon to the label.
                Dim functionCounter = 0

                If GroupBy = GroupByEnum.Employee Then
                    If Not TypeOf (cell.Resource.Id) Is EmptyResourceId Then
                        'After selecting an employee from resource list we display all of his functions with their appointments. On mouse hover
                        Dim resourceApts = From apt As Appointment In m_RosterAptColl
                                              Where apt.Interval.OverlapsWith(cell.Interval)

                        ' Only appointments whose serialized EmployeeID list holds this cell's
                        ' employee count; their ResourceId is looked up in the by-function
                        ' storage, so the caption is a function name.
                        For Each item In resourceApts

                            ' Every ID in the serialized EmployeeID list is compared, so the
                            ' appointment counts for each of its employees.
                            If DeserializeResourceIds(CStr(item.CustomFields("EmployeeID"))).Contains(CInt(cell.Resource.Id)) Then
                                m_functionResource = StorageRosterAppointmentsByFunction.Resources.GetResourceById(item.ResourceId)
                                With cell.Appearance
                                    ' The first matching function sets the cell colour; a colour
                                    ' whose Name is "0" gets the grey 170,173,185, and every
                                    ' further match turns the cell Gainsboro.
                                    If functionCounter = 0 Then
                                        If m_functionResource.GetColor.Name <> "0" Then
                                            .BackColor = m_functionResource.GetColor
                                        Else
                                            .BackColor = Color.FromArgb(170, 173, 185)
                                        End If
                                    Else
                                        .BackColor = Color.Gainsboro
                                    End If
                                End With

                                If Not cell.ToolTipText.Equals(String.Empty) Then
                                    ' The separator test uses the size of the whole roster
                                    ' collection, not the number of matches for this cell.
                                    If m_RosterAptColl.Count > 1 Then cell.ToolTipText += ", "
                                End If

                                cell.ToolTipText += m_functionResource.Caption
                                functionCounter += 1
                            End If

                        Next
                    End If
                    ' A label is drawn only when a run of cells with the same text ends.
                    ' It is drawn over the whole run's bounds, while painting the first cell whose
                    ' text differs.
                    If Not m_cellFunctionName.Equals(cell.ToolTipText) Then
                        ' Example: three cells reading "Surgery" followed by an empty cell; when
                        ' the empty cell is painted, "Surgery" is drawn once over the union of the
                        ' three earlier bounds.
                        If m_cellFunctionName <> String.Empty Then
                            If m_functionRect <> Rectangle.Empty Then
                                'Draw the text in the Appearance.BackColor2
                                Dim angle As Integer = -90
                                ' A run shorter than 50 px is labelled horizontally; a taller one
                                ' gets text rotated by -90 degrees.
                                If m_functionRect.Height < 50 Then
                                    angle = 0
                                End If
                                Dim TextColor As Color
                                ' The text colour is inverted from the colour of the cell being
                                ' painted now, not from a cell in the finished run.
                                If angle = -90 Then
                                    TextColor = Invert(cell.Appearance.BackColor)
                                Else
                                    TextColor = Invert(cell.Appearance.BackColor2)
                                End If
                                ' Font, format and brush are created per label and disposed by the
                                ' Using blocks.
                                Using font As New Font("Arial", 10, GraphicsUnit.Pixel)
                                    Using format As New StringFormat(StringFormatFlags.DisplayFormatControl)
                                        format.Alignment = StringAlignment.Center
                                        Using brush As New SolidBrush(TextColor)
                                            cell.Appearance.DrawVString(e.Cache, m_cellFunctionName, font, brush, m_functionRect, format, angle)
                                        End Using
                                    End Using
                                End Using
                                ' The 16x16 icon sits at the run's top right, 2 px in from the
                                ' edge; for X=100 and Width=80 it is drawn at X=162.
                                If m_MultiFunction Then
                                    e.Cache.Paint.DrawImage(e.Graphics, My.Resources.multifunction, New Rectangle(m_functionRect.X + m_functionRect.Width - 18, m_functionRect.Y, 16, 16))
                                End If
                                ' Resetting here makes the next run start from the current cell's
                                ' bounds.
                                m_functionRect = Rectangle.Empty 'Reinit when done drawing
                                m_MultiFunction = False
                            End If
                        End If
                    End If
                    ' A non-empty text starts a run or extends the current one with
                    ' Rectangle.Union; an empty text ends it without drawing.
                    If cell.ToolTipText <> String.Empty Then
                        If m_functionRect = Rectangle.Empty Then
                            m_functionRect = cell.Bounds
                        Else
                            m_functionRect = Rectangle.Union(m_functionRect, cell.Bounds)
                        End If
                    Else
                        m_functionRect = Rectangle.Empty
                    End If
                    ' Stored for comparison with the next painted cell.
                    m_cellFunctionName = cell.ToolTipText

                    If functionCounter > 1 Then
                        m_MultiFunction = True
                    End If
                Else

                    ' Function grouping: every roster appointment overlapping the cell is counted,
                    ' with no employee filter and no colour change.
                    Dim resourceApts = From apt As Appointment In m_RosterAptColl
                                           Where apt.Interval.OverlapsWith(cell.Interval)

                    For Each item In resourceApts
                        ' Here ResourceId is looked up in the by-employee storage, so the tooltip
                        ' lists employee captions.
                        m_functionResource = StorageRosterAppointmentsByEmployee.Resources.GetResourceById(item.ResourceId)

                        If Not cell.ToolTipText.Equals(String.Empty) Then
                            If m_RosterAptColl.Count > 1 Then cell.ToolTipText += ", "
                        End If

                        cell.ToolTipText += m_functionResource.Caption
                        functionCounter += 1
                    Next
                    If Not m_cellFunctionName.Equals(cell.ToolTipText) Then
                        If m_cellFunctionName <> String.Empty Then
                            If m_functionRect <> Rectangle.Empty Then
                                'Draw the text in the Appearance.BackColor2
                                Dim angle As Integer = -90
                                If m_functionRect.Height < 50 Then
                                    angle = 0
                                End If
                                Dim TextColor As Color
                                If angle = -90 Then
                                    TextColor = Invert(cell.Appearance.BackColor)
                                Else
                                    TextColor = Invert(cell.Appearance.BackColor2)
                                End If
                                Using font As New Font("Arial", 10, GraphicsUnit.Pixel)
                                    Using format As New StringFormat(StringFormatFlags.DisplayFormatControl)
                                        format.Alignment = StringAlignment.Center
                                        ' The brush comes from the paint cache instead of being
                                        ' created here, so it is not disposed in this block.
                                        cell.Appearance.DrawVString(e.Cache, m_cellFunctionName, font, e.Cache.GetSolidBrush(TextColor), m_functionRect, format, angle)
                                    End Using
                                End Using
                                If m_MultiFunction Then
                                    e.Cache.Paint.DrawImage(e.Graphics, My.Resources.multifunction, New Rectangle(m_functionRect.X + m_functionRect.Width - 18, m_functionRect.Y, 16, 16))
                                End If
                                m_functionRect = Rectangle.Empty 'Reinit when done drawing
                                m_MultiFunction = False
                            End If
                        End If
                    End If
                    If cell.ToolTipText <> String.Empty Then
                        If m_functionRect = Rectangle.Empty Then
                            m_functionRect = cell.Bounds
                        Else
                            m_functionRect = Rectangle.Union(m_functionRect, cell.Bounds)
                        End If
                    Else
                        m_functionRect = Rectangle.Empty
                    End If
                    m_cellFunctionName = cell.ToolTipText

                    If functionCounter > 1 Then
                        m_MultiFunction = True
                    End If

                End If

                ' A cell matching the hovered cell by resource, start and end gets the hatch
                ' overlay, and e.Handled is set for it.
                If m_HoveredCell IsNot Nothing Then
                    If cell.Resource.Id.Equals(m_HoveredCell.Resource.Id) Then
                        If cell.Interval.Start = m_HoveredCell.Interval.Start Then
                            If cell.Interval.End = m_HoveredCell.Interval.End Then
                                e.Graphics.FillRectangle(hatchBrushHoverHue, e.Bounds)
                                e.Handled = True
                            End If
                        End If
                    End If
                End If

            End If

            ' The single space is assigned after m_cellFunctionName was stored, so run tracking
            ' still sees an empty text.
            If String.IsNullOrEmpty(cell.ToolTipText) Then cell.ToolTipText = " "

        End If

    End Sub

    ''' <summary>
    ''' Supplies the work hours for e.Resource within e.Interval from m_WorktimeAptColl, using the
    ''' shared no-resource intervals only when the resource has none of its own.
    ''' </summary>
    Private Sub SchedulerControl1_QueryWorkTime(ByVal sender As Object, ByVal e As QueryWorkTimeEventArgs) Handles SchedulerControl1.QueryWorkTime
        If m_WorktimeAptColl Is Nothing Then Exit Sub

        If m_IsClosing Then Exit Sub

        If m_WindowStateChanging Then
            Exit Sub
        End If

        Dim workTimeSet = False
        'intervals where we don't have events for any resource
        Dim btwvalsNoFunctions = New AppointmentBaseCollection
        ' Without a selection in the resource combo no work times are added.
        If ComboBoxEditResource.EditValue Is Nothing Then Exit Sub
        Try

            ' The worktime storage checked depends on the grouping; missing resources end the
            ' handler.
            If GroupBy = GroupByEnum.Function Then
                If StorageFunctionWorktime.Resources Is Nothing Then Exit Sub
            Else
                If StorageEmployeeWorktime.Resources Is Nothing Then Exit Sub
            End If

            For i = 0 To m_WorktimeAptColl.Count - 1
                If m_WorktimeAptColl(i).ResourceIds.Count = 1 Then
                    ' The test uses Is, so it matches only when ResourceId is the very
                    ' ResourceEmpty.Id instance; such single-resource appointments are set aside
                    ' for the fallback below.
                    If m_WorktimeAptColl(i).ResourceId Is ResourceEmpty.Id Then
                        btwvalsNoFunctions.Add(m_WorktimeAptColl(i)) 'add it to the collection
                        Continue For
                    End If
                End If

                ' An appointment counts only when it lies fully inside the queried interval and
                ' lists the resource.
                If m_WorktimeAptColl(i).Start >= e.Interval.Start AndAlso m_WorktimeAptColl(i).End <= e.Interval.End Then
                    If m_WorktimeAptColl(i).ResourceIds.Contains(e.Resource.Id) Then
                        Dim workTimeInterval = New TimeOfDayInterval
                        ' Only hours, minutes and seconds are kept, so the interval is a time of
                        ' day and fractions of a second are dropped.
                        workTimeInterval.Start = New TimeSpan(m_WorktimeAptColl(i).Start.Hour, m_WorktimeAptColl(i).Start.Minute, m_WorktimeAptColl(i).Start.Second)
                        ' An end at midnight is read as 24:00, so 22:00 to 00:00 of the next day
                        ' becomes 22:00 to 24:00 instead of an interval that ends before it
                        ' starts.
                        If New TimeSpan(m_WorktimeAptColl(i).End.Hour, m_WorktimeAptColl(i).End.Minute, m_WorktimeAptColl(i).End.Second).Ticks = 0 Then
                            workTimeInterval.End = New TimeSpan(24, 0, 0)
                        Else
                            workTimeInterval.End = New TimeSpan(m_WorktimeAptColl(i).End.Hour, m_WorktimeAptColl(i).End.Minute, m_WorktimeAptColl(i).End.Second)
                        End If
                        e.WorkTimes.Add(workTimeInterval)
                        workTimeSet = True
                    End If
                End If
            Next

            ' The set-aside no-resource intervals are added without checking them against
            ' e.Interval.
            If Not workTimeSet Then
                For i = 0 To btwvalsNoFunctions.Count - 1
                    Dim workTimeInterval = New TimeOfDayInterval
                    workTimeInterval.Start = New TimeSpan(btwvalsNoFunctions(i).Start.Hour, btwvalsNoFunctions(i).Start.Minute, btwvalsNoFunctions(i).Start.Second)
                    If New TimeSpan(btwvalsNoFunctions(i).End.Hour, btwvalsNoFunctions(i).End.Minute, btwvalsNoFunctions(i).End.Second).Ticks = 0 Then
                        workTimeInterval.End = New TimeSpan(24, 0, 0)
                    Else
                        workTimeInterval.End = New TimeSpan(btwvalsNoFunctions(i).End.Hour, btwvalsNoFunctions(i).End.Minute, btwvalsNoFunctions(i).End.Second)
                    End If
                    e.WorkTimes.Add(workTimeInterval)
                Next
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Shows CustomerAppointmentEditForm in place of the scheduler's own editor and then carries
    ''' out the medical-record action chosen in it.
    ''' </summary>
    Private Sub SchedulerControl1_EditAppointmentFormShowing(ByVal sender As Object, ByVal e As AppointmentFormEventArgs) Handles SchedulerControl1.EditAppointmentFormShowing

        ' While this is True, ComboBoxEditResource_EditValueChanged skips the reload and
        ' remapping.
        m_SuspendMapping = True

        ' The appointment's resource is kept both as the hit resource and as the drop resource.
        m_HitResource = StorageClientAppointments.Resources.GetResourceById(e.Appointment.ResourceId)

        m_DropResource = m_HitResource

        Dim apt = e.Appointment

        Dim isNewAppointment = False

        ' A new appointment gets the default duration computed from its resource, start and end.
        If StorageClientAppointments.Appointments.IsNewAppointment(apt) Then
            Dim newDuration = GetDefaultAppointmentDuration(apt.ResourceId, apt.Start, apt.End)
            apt.Duration = newDuration
        End If

        Dim AppointmentType = CType(apt.CustomFields("AppointmentTypeID"), AppointmentTypes)
        ' A private appointment on a real employee is refused if the user may not open it: a
        ' message is shown, e.Handled blocks the default editor and the handler returns before the
        ' dialog.
        If AppointmentType = AppointmentTypes.Private Then
            If Not TypeOf (apt.ResourceId) Is EmptyResourceId Then
                If AppointmentValidation.UserIsNotPermittedToOpenPrivateAppointmentsForEmployee(CInt(apt.ResourceId), User.UserId) Then
                    XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Change.ToLower, StringsRes.AppointmentValidationPrivateType, StringsRes.AppointmentValidationEmployee), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    e.Handled = True
                    Exit Sub
                End If
            End If
        End If

        ' The dialog is told the appointment is new only when it is both recurring and new.
        isNewAppointment = apt.IsRecurring AndAlso (StorageClientAppointments.Appointments.IsNewAppointment(apt))

        'EX2016030720
        If apt.IsOccurrence Then
            ' An occurrence reaches the dialog with its ID custom field set to Nothing.
            apt.CustomFields("ID") = Nothing
        End If


        Using dialog = New CustomerAppointmentEditForm(CType(sender, SchedulerControl), apt, isNewAppointment)

            dialog.EmployeeRosterAppointmentStorage = Me.StorageRosterAppointmentsByEmployee

            dialog.OnAppointmentInserted = Me.OnAppointmentInserted

            Try

                dialog.LookAndFeel.ParentLookAndFeel = SchedulerControl1.LookAndFeel

                dialog.StartPosition = FormStartPosition.CenterScreen

                ' The dialog's result is passed back through e.DialogResult, and e.Handled keeps
                ' the built-in form from opening.
                e.DialogResult = dialog.ShowDialog(Me)

                'prevent default dialogue from opening
                e.Handled = True

                ' The action is read after the dialog closes, so registration, history and journal
                ' windows open only once it is gone.
                Select Case dialog.MedicalRecordAction
                    Case MedicalRecordAction.RegisterVisit
                        RegisterVisit(apt)
                    Case MedicalRecordAction.QuickJournalRegistration
                        QuickJournalRegister(apt)
                    Case MedicalRecordAction.ShowHistory
                        ViewJournalHistory(dialog.AnimalId)
                    Case MedicalRecordAction.ShowMedicalRecord
                        OpenJournal(dialog.JournalId)
                End Select
            Finally
                ' The Finally block resets the drag fields and the mapping suspension even if the
                ' dialog or an action throws.
                EmptyOriginalDragContainerFields()
                m_SuspendMapping = False
                ' Updates that arrived during the dialog trigger a refresh through BeginInvoke, so
                ' the click runs after this handler returns; without a window handle the flag
                ' stays set.
                If m_PendingUpdates Then
                    If IsHandleCreated Then
                        Dim d = Sub()
                                    BarButtonItemRefresh.PerformClick()
                                End Sub
                        BeginInvoke(d)
                        m_PendingUpdates = False
                    End If
                End If
            End Try

        End Using

    End Sub

    ''' <summary>
    ''' Colours appointments of type 2 with an integer LabelKey of 0 PeachPuff; both groupings apply
    ''' the same rule.
    ''' </summary>
    Private Sub SchedulerControl1_AppointmentViewInfoCustomizing(sender As Object, e As AppointmentViewInfoCustomizingEventArgs) Handles SchedulerControl1.AppointmentViewInfoCustomizing

        If m_WindowStateChanging Then
            Exit Sub
        End If
        Try
            Select Case GroupBy
                Case GroupByEnum.Employee

                    ' CType on a Nothing custom field gives 0, so an appointment without an
                    ' AppointmentTypeID is not coloured.
                    If CType(e.ViewInfo.Appointment.CustomFields("AppointmentTypeID"), Integer) = 2 Then
                        If Not e.ViewInfo.Appointment.LabelKey Is Nothing Then
                            If TypeOf (e.ViewInfo.Appointment.LabelKey) Is Integer Then
                                If CType(e.ViewInfo.Appointment.LabelKey, Integer) = 0 Then
                                    e.ViewInfo.Appearance.BackColor = Color.PeachPuff
                                End If
                            End If
                        End If
                    End If

                Case GroupByEnum.Function
                    If CType(e.ViewInfo.Appointment.CustomFields("AppointmentTypeID"), Integer) = 2 Then
                        If Not e.ViewInfo.Appointment.LabelKey Is Nothing Then
                            If TypeOf (e.ViewInfo.Appointment.LabelKey) Is Integer Then
                                If CType(e.ViewInfo.Appointment.LabelKey, Integer) = 0 Then
                                    e.ViewInfo.Appearance.BackColor = Color.PeachPuff
                                End If
                            End If
                        End If
                    End If

            End Select
        Catch ex As ObjectDisposedException
            ' A disposed object during customizing is written to the console and the appointment
            ' keeps its appearance.
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every selection change drops the cached m_SelectedAppointments, so the cache never describes
    ''' an earlier selection.
    ''' </summary>
    Private Sub SchedulerControl1_SelectionChanged(sender As Object, e As EventArgs) Handles SchedulerControl1.SelectionChanged
        'clear cache
        m_SelectedAppointments = Nothing
    End Sub

    ''' <summary>
    ''' Switches grouping from the resource combo, reloads the matching data and saves the choice.
    ''' </summary>
    Private Sub ComboBoxEditResource_EditValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditResource.EditValueChanged
        Me.Cursor = Cursors.WaitCursor
        ' BeginUpdate is paired with the EndUpdate in the outer Finally, so the scheduler is never
        ' left locked when an error occurs.
        SchedulerControl1.BeginUpdate()
        Try
            Try
                If ComboBoxEditResource.EditValue IsNot Nothing Then
                    ' Index 0 means grouping by function and any other index by employee; a
                    ' Nothing value keeps the current GroupBy.
                    If ComboBoxEditResource.SelectedIndex = 0 Then
                        GroupBy = GroupByEnum.Function
                    Else
                        GroupBy = GroupByEnum.Employee
                    End If
                End If

                Me.ShowHideGroupBySpecificViewControls()

                ' Only the function grouping resets the My Schedule caption and enables the three
                ' option controls.
                If GroupBy = GroupByEnum.Function Then
                    BarButtonItemMySchedule.Caption = StringsRes.MySchedule
                    LayoutControlItemShowClosedFunctions.Control.Enabled = True
                    LayoutControlItemShowOffDuty.Control.Enabled = True
                    LayoutControlItemPermitOffRoster.Control.Enabled = True
                End If

                ' Skipped while the edit dialog is open, since that handler sets m_SuspendMapping.
                If Not m_SuspendMapping Then

                    With MyReloader
                        ' ReloadNone clears the flags first, so only the flags set below are
                        ' reloaded by MapAppointmentsAndResources.
                        .ReloadNone()

                        If GroupBy = GroupByEnum.Employee Then
                            'The reason for calling this here is that when you switch to employee groupBy, you have the option of 2 weeks view, which always starts from 1st day of month 
                            'and displays the whole following month. So we have to readjust the filter to show the whole month.
                            'Example:
                            ' You're on Day View and you see the 12th of the current month. You change group by to employee and can switch to 2 weeks view, which will start at the 1st of the month and will
                            'show the whole following month. So we have to readjust the filter to show the whole month.
                            .ReloadEmployeeAppointments = True
                        Else
                            .ReloadFunctionAppointments = True
                        End If

                        ' Both roster sets and both worktime sets are reloaded whatever the
                        ' grouping, so either view's cells and work hours stay current.
                        .ReloadFunctionRosterAppointments = True
                        .ReloadEmployeeRosterAppointments = True
                        .ReloadEmployeeWorktime = True
                        .ReloadFunctionWorktime = True
                        MapAppointmentsAndResources()
                        ' The selected index is saved as text under "Appointments.View" after
                        ' remapping succeeds.
                        Me.SaveControlState(ComboBoxEditResource, "Appointments.View", ComboBoxEditResource.SelectedIndex.ToString)
                    End With

                End If

            Catch ex As Exception
                XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            SchedulerControl1.EndUpdate()
            ResourcesCheckedListBoxControl1.Update()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region


End Class

' Handles the scheduler side of the administration form. Ribbon buttons switch the scheduler to a
' day view of 1, 5, 7 or 30 days, and the week variants first move Start back to the Monday of the
' selected week. MoveScheduleForward and MoveScheduleBackward page through time using the
' currently visible intervals. Every handler that changes the visible range clears
' m_CustomDrawVisibleInteval afterwards. The StorageEOCRates events persist inserted, changed and
' deleted appointments through AppointmentService, with m_SuspendRefresh held True for the
' duration; a failure shows a message and reloads the data through OpenEOCRates. Docking events
' save the panel layout, and a cached fading drag image is built from a control.
Imports System.Xml.Serialization
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.Internal.Implementations
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Common.Bll
Imports Torritix.Journal
Imports Torritix.Printing
Imports Torritix.Common.DevTypes
Imports Torritix.Data
Imports Torritix.Communication
Imports Torritix.Controls
Imports Torritix.Security
Imports Torritix.Utility
Imports Torritix.Economics

Partial Public Class Administration
    Inherits BaseForm
    Implements IPVForm

#Region "Declaraties"

#End Region

#Region "Effecten"

    ''' <summary>
    ''' Builds the drag image only once and caches its icon handle in vDragImage. Later calls return
    ''' that same handle, whatever control is passed. The control is rendered into two copies that
    ''' receive opposite horizontal alpha ramps. GetHicon creates an independent icon handle, so the
    ''' handle stays usable after all four GDI+ objects are disposed.
    ''' </summary>
    Private Function GetControlImage(vControl As Control) As IntPtr
        If vDragImage = IntPtr.Zero Then
            Dim vFirstImage As New Bitmap(vControl.Width, vControl.Height)
            vControl.DrawToBitmap(vFirstImage, New Rectangle(0, 0, vControl.Width, vControl.Height))
            Dim vSecondImage As Bitmap = CType(vFirstImage.Clone, Bitmap)
            Dim vAlphaImage As New Bitmap(vFirstImage.Width, vFirstImage.Height)
            Dim vGraphics As Graphics = Graphics.FromImage(vAlphaImage)
            Dim vAlpha As Integer
            For vCol As Integer = 0 To vFirstImage.Width - 1
                ' Alpha rises from left to right in proportion to the column, and integer division
                ' keeps it within 0..254. For example, with a width of 200, column 0 gives 0,
                ' column 100 gives 127 and column 199 gives 253.
                vAlpha = 255 * vCol \ vFirstImage.Width
                For vRow As Integer = 0 To vFirstImage.Height - 1
                    Dim vColor As Color = vFirstImage.GetPixel(vCol, vRow)
                    vColor = Color.FromArgb(vAlpha, CInt(vColor.R), CInt(vColor.G), CInt(vColor.B))
                    vFirstImage.SetPixel(vCol, vRow, vColor)
                    vColor = vSecondImage.GetPixel(vCol, vRow)
                    ' The second copy gets the complementary alpha, 255 - vAlpha. At column 100 of
                    ' a 200-pixel image, the first copy is 127 and the second is 128.
                    vColor = Color.FromArgb(255 - vAlpha, CInt(vColor.R), CInt(vColor.G), CInt(vColor.B))
                    vSecondImage.SetPixel(vCol, vRow, vColor)
                Next
            Next
            ' The fading-in copy is drawn first and the fading-out copy over it, both onto the
            ' transparent vAlphaImage, so each pixel is a blend of the two layers.
            vGraphics.DrawImage(vFirstImage, 0, 0)
            vGraphics.DrawImage(vSecondImage, 0, 0)
            vDragImage = vAlphaImage.GetHicon
            vGraphics.Dispose()
            vFirstImage.Dispose()
            vSecondImage.Dispose()
            vAlphaImage.Dispose()
        End If
        Return vDragImage
    End Function

#End Region

#Region "Items"

    ''' <summary>
    ''' Single-day view. Start is not moved, so the displayed day stays where the scheduler already
    ''' is.
    ''' </summary>
    Private Sub BarButtonItemDayView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDayView.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        SchedulerControl1.DayView.DayCount = 1
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemWorkWeekView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorkWeekView.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        ' DayOfWeek is 0 for Sunday, so the offset is the distance back to Monday. Wednesday gives
        ' 2, which moves Start back two days, and Monday gives 0. Sunday gives -1, which moves
        ' Start forward one day to the next Monday. The offset comes from the selected interval
        ' but is applied to Start.
        Dim vOffset As Integer = SchedulerControl1.DayView.SelectedInterval.Start.DayOfWeek - 1
        SchedulerControl1.Start = SchedulerControl1.Start.AddDays(-vOffset)
        SchedulerControl1.DayView.DayCount = 5
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemWeekView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWeekView.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        Dim vOffset As Integer = SchedulerControl1.DayView.SelectedInterval.Start.DayOfWeek - 1
        SchedulerControl1.Start = SchedulerControl1.Start.AddDays(-vOffset)
        SchedulerControl1.DayView.DayCount = 7
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    ''' <summary>
    ''' The month button is a 30-day day view rather than the scheduler's month view. Start is not
    ''' aligned to the first of the month.
    ''' </summary>
    Private Sub BarButtonItemMonthView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemMonthView.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        SchedulerControl1.DayView.DayCount = 30
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    ''' <summary>
    ''' This is the only button here that leaves the day view and switches to the timeline.
    ''' </summary>
    Private Sub BarButtonItemTimelineView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        SchedulerControl1.ActiveViewType = SchedulerViewType.Timeline
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemForward_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemForward.ItemClick
        MoveScheduleForward()
    End Sub

    Private Sub BarButtonItemBackWard_ItemClick_1(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemBackWard.ItemClick
        MoveScheduleBackward()
    End Sub

    ''' <summary>
    ''' The worktime buttons set the same view type, day count and week alignment as the matching
    ''' view buttons above.
    ''' </summary>
    Private Sub BarButtonItemWorktimeDay_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorktimeDay.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        SchedulerControl1.DayView.DayCount = 1
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemWorktimeWorkWeek_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorktimeWorkWeek.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        Dim vOffset As Integer = SchedulerControl1.DayView.SelectedInterval.Start.DayOfWeek - 1
        SchedulerControl1.Start = SchedulerControl1.Start.AddDays(-vOffset)
        SchedulerControl1.DayView.DayCount = 5
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemWorktimeWeek_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorktimeWeek.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        Dim vOffset As Integer = SchedulerControl1.DayView.SelectedInterval.Start.DayOfWeek - 1
        SchedulerControl1.Start = SchedulerControl1.Start.AddDays(-vOffset)
        SchedulerControl1.DayView.DayCount = 7
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemWorktimeMonth_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorktimeMonth.ItemClick
        SchedulerControl1.ActiveViewType = SchedulerViewType.Day
        SchedulerControl1.DayView.DayCount = 30
        m_CustomDrawVisibleInteval = Nothing
    End Sub

    Private Sub BarButtonItemMoveForward_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemMoveForward.ItemClick
        MoveScheduleForward()
    End Sub

    Private Sub BarButtonItemMoveBackward_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemMoveBackward.ItemClick
        MoveScheduleBackward()
    End Sub

    ' Verplaats de scheduler naar voor
    Private Sub MoveScheduleForward()

        Dim vStart As DateTime

        Dim vResourceIntervals As TimeIntervalCollection = SchedulerControl1.ActiveView.GetVisibleIntervals()
        If TypeOf vResourceIntervals Is DayIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), DayIntervalCollection).End
        ElseIf TypeOf vResourceIntervals Is WeekIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), WeekIntervalCollection).End
        ElseIf TypeOf vResourceIntervals Is TimeScaleIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), TimeScaleIntervalCollection).End
        End If

        ' Indien je één werkweek hebt uitgekozen, dan wil je naar volgende werkweek naar voor moeten rollen!
        If (SchedulerControl1.ActiveViewType = SchedulerViewType.Day AndAlso SchedulerControl1.DayView.DayCount = 5) OrElse SchedulerControl1.ActiveViewType = SchedulerViewType.WorkWeek Then
            ' A Monday–Friday range ends at Saturday 00:00, and adding two days lands on the
            ' following Monday. This keeps the next page a work week as well.
            SchedulerControl1.Start = vStart.AddDays(2)
        Else
            SchedulerControl1.Start = vStart
        End If

        m_CustomDrawVisibleInteval = Nothing
    End Sub

    ' Verplaats de scheduler naar achter
    Private Sub MoveScheduleBackward()
        Dim vStart As DateTime
        Dim vCount As Integer
        Dim vResourceIntervals As TimeIntervalCollection = SchedulerControl1.ActiveView.GetVisibleIntervals()
        If TypeOf vResourceIntervals Is DayIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), DayIntervalCollection).Start
            vCount = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), DayIntervalCollection).Count
        ElseIf TypeOf vResourceIntervals Is WeekIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), WeekIntervalCollection).Start
            vCount = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), WeekIntervalCollection).Count
        ElseIf TypeOf vResourceIntervals Is TimeScaleIntervalCollection Then
            vStart = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), TimeScaleIntervalCollection).Start
            vCount = DirectCast(SchedulerControl1.ActiveView.GetVisibleIntervals(), TimeScaleIntervalCollection).Count
        End If

        ' Indien je één werkweek hebt uitgekozen, dan wil je naar vorige werkweek naar achter moeten rollen!
        If SchedulerControl1.DayView.DayCount = 5 Then
            SchedulerControl1.Start = vStart.AddDays(-(vCount + 2))
        Else
            SchedulerControl1.Start = vStart.AddDays(-vCount)
        End If

        m_CustomDrawVisibleInteval = Nothing

    End Sub

#End Region

#Region "Rapporten"

    Private Sub BarButtonItemWorkAssignmentReport_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemWorkAssignmentReport.ItemClick
        ' The report form is modal and is disposed by Using as soon as the dialog closes.
        Using vReportForm As New EmployeesWorkAssignmentsReportForm
            vReportForm.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "Standaard Item Click Events"

    ''' <summary>
    ''' Applies the 5-day, Monday-aligned range without setting ActiveViewType. It therefore relies
    ''' on the view selector having already switched the view.
    ''' </summary>
    Private Sub ViewSelectorItemWorkWeek_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)

        Dim vOffset As Integer = SchedulerControl1.DayView.SelectedInterval.Start.DayOfWeek - 1
        SchedulerControl1.Start = SchedulerControl1.Start.AddDays(-vOffset)
        SchedulerControl1.DayView.DayCount = 5
        m_CustomDrawVisibleInteval = Nothing
    End Sub

#Region "Dockingvenstereffecten"

    ' Waneer venster wordt ingevouwen, sla de layout op
    Private Sub DockManager1_Collapsing(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelEventArgs) Handles DockManager1.Collapsing
        User.Layouts.SaveDockingPreferences(Me.DockManager1, Me)
    End Sub

    ' Nadat het venster expanded, sla de layout op!
    Private Sub DockManager1_Expanding(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.DockPanelCancelEventArgs) Handles DockManager1.Expanding
        User.Layouts.SaveDockingPreferences(Me.DockManager1, Me)
    End Sub

    ' Nadat je bent gestopt met docken van je venster
    Private Sub DockManager1_EndDocking(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.EndDockingEventArgs) Handles DockManager1.EndDocking
        User.Layouts.SaveDockingPreferences(Me.DockManager1, Me)
    End Sub

    ' Nadat je bent gestopt met resizen ook even opslaan!
    Private Sub DockManager1_EndSizing(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Docking.EndSizingEventArgs) Handles DockManager1.EndSizing
        User.Layouts.SaveDockingPreferences(Me.DockManager1, Me)
    End Sub

#End Region

#End Region

    Private Sub ToolTipController1_BeforeShow(sender As Object, e As DevExpress.Utils.ToolTipControllerShowEventArgs) Handles ToolTipController1.BeforeShow
        ' Only the resources checklist gets this hint text, and other controls keep whatever
        ' tooltip they already have.
        If TypeOf e.SelectedControl Is ResourcesCheckedListBoxControl Then
            e.ToolTip = My.Resources.DoubleClickToShowHide
        End If
    End Sub

    Private Sub DateNavigator1_TodayClick(sender As Object, e As EventArgs) Handles DateNavigator1.TodayClick
        ' Now includes the current time of day, not just the date.
        DateNavigator1.DateTime = Now
    End Sub

#Region "Switch View"

    Private Sub SwitchToDayViewItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SwitchToDayViewItem1.ItemClick
        ' Stores the active view type as its numeric enum value in text form, under the key
        ' "ActiveViewType". The stored value is whatever ActiveViewType holds when this handler
        ' runs.
        ControlState.SetControlProperty(SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString())
    End Sub

    Private Sub SwitchToWorkWeekViewItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SwitchToWorkWeekViewItem1.ItemClick
        ControlState.SetControlProperty(SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString())
    End Sub

    Private Sub SwitchToWeekViewItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SwitchToWeekViewItem1.ItemClick
        ControlState.SetControlProperty(SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString())
    End Sub

    Private Sub SwitchToMonthViewItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SwitchToMonthViewItem1.ItemClick
        ControlState.SetControlProperty(SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString())
    End Sub

    Private Sub SwitchToTimelineViewItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SwitchToTimelineViewItem1.ItemClick
        ControlState.SetControlProperty(SchedulerControl1, "ActiveViewType", CInt(SchedulerControl1.ActiveViewType).ToString())
    End Sub

#End Region

    Private Sub StorageEOCRates_AppointmentsDeleted(sender As Object, e As PersistentObjectsEventArgs) Handles StorageEOCRates.AppointmentsDeleted
        ' Acts only when the first deleted object is a deleted occurrence of a recurring series,
        ' and other objects in the batch are not examined. The object is cast to
        ' AppointmentInstance for the type check and then to Appointment.
        If e.Objects.Count > 0 AndAlso DirectCast(e.Objects(0), AppointmentInstance).Type = AppointmentType.DeletedOccurrence Then
            Dim vAppointment As Appointment = DirectCast(e.Objects(0), Appointment)
            Dim vAppID As Integer = Nothing
            ' The database row is removed by the numeric "ID" custom field. Appointments without
            ' custom fields, or whose ID does not parse as an integer, are skipped.
            If vAppointment.CustomFields.Count > 0 AndAlso Integer.TryParse(Convert.ToString(vAppointment.CustomFields("ID")), vAppID) Then
                AppointmentService.DeleteAppointment(CInt(vAppointment.CustomFields("ID")))
            End If
        End If
    End Sub

    Private Sub StorageEOCRates_AppointmentDeleting(sender As Object, e As PersistentObjectCancelEventArgs) Handles StorageEOCRates.AppointmentDeleting
        ' The flag stays True while the deletion is persisted, and Finally resets it on every
        ' path, including cancel and error.
        m_SuspendRefresh = True
        Try
            Dim vAppointment As Appointment = DirectCast(e.Object, Appointment)
            Dim vRosterAppointment As tbl_RosterAppointment = Nothing
            ' Only non-recurring appointments ask for confirmation here. Declining cancels the
            ' deletion, and the Return still passes through Finally.
            If Not vAppointment.IsRecurring Then
                If Not ConfirmDelete() Then
                    e.Cancel = True
                    Return
                End If
            End If
            vRosterAppointment = DirectCast(vAppointment.GetSourceObject(StorageEOCRates), tbl_RosterAppointment)
            ' The roster row is deleted only for a base appointment that has a
            ' tbl_RosterAppointment source object. Other appointments are removed from the
            ' scheduler only.
            If vAppointment.IsBase AndAlso vRosterAppointment IsNot Nothing Then
                AppointmentService.DeleteAppointment(vRosterAppointment)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & "The changes could not be saved." & vbCrLf & "Please redo your changes and try again.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After a failed save, reloading brings the scheduler back in line with the stored
            ' data.
            OpenEOCRates()
        Finally
            m_SuspendRefresh = False
            ' The condition holds only when exactly one appointment is selected. For example,
            ' while three are selected nothing happens here; with one selected, the confirmation
            ' flag is cleared and Main is told the rates changed.
            If SchedulerControl1.SelectedAppointments.Count - 1 = 0 Then
                m_DeleteAppointmentConfirmed = False
                Main.RaiseEOCRatesWereUpdated()
            End If
        End Try
    End Sub

    Private Sub StorageEOCRates_AppointmentsChanged(sender As Object, e As PersistentObjectsEventArgs) Handles StorageEOCRates.AppointmentsChanged
        m_SuspendRefresh = True
        Try
            ' Changed appointments are written back as roster appointments grouped by function,
            ' and then the shared appointment cache is refreshed.
            AppointmentService.UpdateRosterAppointments(e.Objects, Enumerators.GroupByEnum.[Function], StorageEOCRates)
            DataCache.UpdateAppointmentsCache()
        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & "The changes could not be saved." & vbCrLf & "Please redo your changes and try again.", "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            OpenEOCRates()
        Finally
            ' Runs in Finally, so listeners are notified even when the update failed and the data
            ' was reloaded.
            Main.RaiseEOCRatesWereUpdated()
            m_SuspendRefresh = False
            m_CustomDrawVisibleInteval = Nothing
        End Try
    End Sub

    Private Sub StorageEOCRates_AppointmentsInserted(sender As Object, e As PersistentObjectsEventArgs) Handles StorageEOCRates.AppointmentsInserted
        m_SuspendRefresh = True
        Try
            ' New appointments are inserted grouped by function, with Nothing as the final
            ' argument. On failure, the message also shows the exception text.
            AppointmentService.InsertAppointments(e.Objects, Enumerators.GroupByEnum.[Function], StorageEOCRates, Nothing)
            DataCache.UpdateAppointmentsCache()
        Catch ex As Exception
            XtraMessageBox.Show("A problem occured while saving youd data." & vbCrLf & "The changes could not be saved." & vbCrLf & "Please redo your changes and try again." & vbCrLf & "Details: " & ex.Message, "Data Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            OpenEOCRates()
        Finally
            Main.RaiseEOCRatesWereUpdated()
            ' Also in Finally, so the cached rates are reset after every insert attempt,
            ' successful or not.
            DataCache.ResetEOCRates()
            m_SuspendRefresh = False
            m_CustomDrawVisibleInteval = Nothing
        End Try
    End Sub

#Region "Custom Drag and Drop"

    Private Sub SchedulerControl1_DragEnter(sender As Object, e As DragEventArgs) Handles SchedulerControl1.DragEnter
        ' A move effect is allowed only while the roster ribbon page is selected. On any other
        ' page, e.Effect is left unchanged.
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                e.Effect = DragDropEffects.Move
        End Select
    End Sub

    Private Sub SchedulerControl1_DragOver(sender As Object, e As DragEventArgs) Handles SchedulerControl1.DragOver
        Select Case RibbonControl1.SelectedPage.Name
            Case RibbonPageRoster.Name
                ' Only reacts once m_DragBox is set and larger than one pixel in at least one
                ' dimension.
                If Not m_DragBox = Nothing AndAlso (m_DragBox.Height > 1 OrElse m_DragBox.Width > 1) Then
                    Dim vPoint As Point = MousePosition
                    ' MousePosition is in screen coordinates, so it is converted to client
                    ' coordinates before hit testing.
                    vPoint = SchedulerControl1.PointToClient(vPoint)
                    Dim vHitInfo As SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(vPoint, True)
                    ' The scheduler is repainted only while the pointer is over appointment
                    ' content.
                    If vHitInfo.HitTest = SchedulerHitTest.AppointmentContent Then
                        SchedulerControl1.Refresh()
                    End If
                End If
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' Holds one flag for each data set that may need reloading. Because this is a Structure,
    ''' calling ReloadAll or ReloadNone on a copy does not change the original variable.
    ''' </summary>
    Private Structure Reloader
        Public ReloadFunctionAppointments As Boolean
        Public ReloadEmployeeAppointments As Boolean
        Public ReloadFunctionWorktime As Boolean
        Public ReloadEmployeeWorktime As Boolean
        Public ReloadPublicHolidays As Boolean

        Public Event Reload()

        ''' <summary>
        ''' Sets all five flags together, and ReloadNone clears the same five.
        ''' </summary>
        Public Sub ReloadAll()
            ReloadFunctionAppointments = True
            ReloadEmployeeAppointments = True
            ReloadFunctionWorktime = True
            ReloadEmployeeWorktime = True
            ReloadPublicHolidays = True
        End Sub

        Public Sub ReloadNone()
            ReloadFunctionAppointments = False
            ReloadEmployeeAppointments = False
            ReloadFunctionWorktime = False
            ReloadEmployeeWorktime = False
            ReloadPublicHolidays = False
        End Sub
    End Structure

    ''' <summary>
    ''' Carries a grouping and an appointment type, matching the parameters of the grouping change
    ''' named in the delegate.
    ''' </summary>
    Private Delegate Sub ConflictsListUserControl1_ChangeSchedulerControlGroupingDelegate(pGroupBy As Enumerators.GroupByEnum, pAppointmentType As AppointmentTypes)

    ''' <summary>
    ''' Carries only the total number of conflicts found.
    ''' </summary>
    Private Delegate Sub ConflictsListUserControl1_ConflictFoundDelegate(pNumberOfTotalConflicts As Integer)

    ''' <summary>
    ''' Silent (0) and Feedback (1) separate validation that stays quiet from validation that
    ''' reports to the user.
    ''' </summary>
    Private Enum ValidationFeedback As Integer
        Silent = 0
        Feedback = 1
    End Enum

End Class

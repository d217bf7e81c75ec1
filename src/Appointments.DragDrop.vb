' Handles drag and drop on the appointment scheduler and the appointment entry panel, together
' with some setup, deferred navigation and the filter that decides which resources the scheduler
' shows. Dragging an existing appointment sets m_SuspendDragDrop and m_SuspendRefresh, and the
' drop clears them, so the form's generic DragDrop handler only creates appointments for drags
' that came from outside the scheduler. Drops of a task or other data on a scheduler cell build a
' new appointment, run access validation, and then either store it directly or open the edit form,
' depending on the enterprise setting. Drops on the layout panel fill the entry fields from a task
' or from a dragged appointment instead. External appointment requests that arrive before loading
' has finished are stored and replayed once m_LoadCompleted is set.
Imports Torritix.Communication.Appointments
Imports Torritix.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraScheduler
Imports System.Text
Imports System.IO
Imports System.Xml.Serialization
Imports System.Windows.Forms.ToolStripManager
Imports System.Data.SqlClient
Imports Torritix.Access
Imports CommonBll
Imports System.ComponentModel
Imports System.Drawing.Design
Imports DevExpress.XtraScheduler.Extensions
Imports CommonRes
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraEditors
Imports Torritix.Controls.MultiColumnGridLookupEditBase
Imports Torritix.Controls
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Services
Imports Torritix.Utility

Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm, CommonBll.IPVRProvider
#Region "Prifvate variables in scheduler"

#End Region

#Region "Handle Deferred Lookup function call"
    ''' <summary>
    ''' Navigates the scheduler once after loading: with no externally requested date it shows
    ''' today, and with one it opens the Day view at that date and time.
    ''' </summary>
    Private Sub HandleDeferredLookupCall()

        Try
            ' Setting Start to a new value presumably triggers its own reload, so
            ' ExecuteVisibleInterval is called explicitly only when Start is already today.
            If mDateSetByExternalCall Is Nothing Then
                If SchedulerControl1.Start <> Date.Today Then
                    SchedulerControl1.Start = Date.Today
                Else
                    ExecuteVisibleInterval()
                End If

            Else

                DateNavigatorSelectDates.DateTime = mDateSetByExternalCall.Value
                SchedulerControl1.GoToDate(mDateSetByExternalCall.Value)
                SchedulerControl1.ActiveViewType = SchedulerViewType.Day

                ' Scrolls so that one time slot before the requested time is the top row, which
                ' leaves the requested slot visible just below it; e.g. a 10:30 request with a
                ' 15-minute scale gives 10:15, so TopRowTime is 615 minutes.
                Dim offset As Integer = -SchedulerControl1.DayView.TimeScale.Minutes
                SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes(mDateSetByExternalCall.Value.AddMinutes(offset).Hour * 60 + mDateSetByExternalCall.Value.AddMinutes(offset).Minute).Duration()

            End If

        Finally
            ' The external date is consumed in every case, and both controls leave update mode
            ' even if navigation throws, so a caller that opened them with BeginUpdate always gets
            ' them closed again.
            mDateSetByExternalCall = Nothing
            SchedulerControl1.EndUpdate()
            DateNavigatorSelectDates.EndUpdate()
        End Try
    End Sub
#End Region

#Region "Init Lookups"

    ''' <summary>
    ''' The search handler takes ownership of the customer lookup, animal popup and its OK/Cancel
    ''' buttons; the popup container has to be added to the form's Controls for the popup edit to
    ''' show it.
    ''' </summary>
    Private Sub InitLookups()
        m_CustomerAndAnimalSearchHandler = New CustomerAndAnimalSearchHandler(SearchableGridLookUpEditCustomer, SearchableGridViewCustomers, PopupContainerEditAnimal, PopupContainerControlAnimal, ListViewAnimals, SimpleButtonPopupOK, SimpleButtonPopupCancel, Me)
        Me.Controls.Add(PopupContainerControlAnimal)
    End Sub
#End Region
#Region "Init MouseHandlerService"
    ''' <summary>
    ''' Replaces the scheduler's mouse handler with a CalendarMouseHandlerService that wraps the
    ''' original one, so unhandled input can still reach default behaviour.
    ''' </summary>
    Private Sub InitMouseHandlerService()
        Dim orgSchedulerMouseHandlerService As IMouseHandlerService = CType(SchedulerControl1.GetService(GetType(IMouseHandlerService)), IMouseHandlerService)
        If orgSchedulerMouseHandlerService IsNot Nothing Then
            Dim calendarMouseHandlerService As New CalendarMouseHandlerService(SchedulerControl1, orgSchedulerMouseHandlerService)
            ' The existing service is removed before the wrapper is registered under the same
            ' type, because a type can hold only one service.
            SchedulerControl1.RemoveService(GetType(IMouseHandlerService))
            SchedulerControl1.AddService(GetType(IMouseHandlerService), calendarMouseHandlerService)
        End If
    End Sub
#End Region


#Region "Init Controls"
    Private Sub InitControls()

        ' The flag is raised while the option, clinic and department lists load so that code
        ' checking m_SuspendMapping can skip work meant for user changes; the Finally clears it
        ' even when a load fails.
        m_SuspendMapping = True

        Try
            'ResourceOptions
            LoadResourceOptions()

            'Clinics
            LoadClinics()

            'Departments
            LoadDepartments()
        Finally
            m_SuspendMapping = False
        End Try
    End Sub
#End Region

#Region "SchedulerControl1 Adjust Drop"
    ''' <summary>
    ''' Fires while an existing appointment is dragged inside the scheduler; both flags stay set
    ''' until AppointmentDrop, blocking the external-drop path and refreshes during the move.
    ''' </summary>
    Private Sub SchedulerControl1_AppointmentDrag(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentDragEventArgs) Handles SchedulerControl1.AppointmentDrag
        m_SuspendDragDrop = True
        m_SuspendRefresh = True
        m_HitResource = StorageClientAppointments.Resources.GetResourceById(e.SourceAppointment.ResourceId)
        ' An appointment without a resource has an EmptyResourceId, so the resource under the
        ' cursor is used as the drag's source resource instead.
        If TypeOf e.SourceAppointment.ResourceId Is EmptyResourceId Then
            m_HitResource = StorageClientAppointments.Resources.GetResourceById(e.HitResource.Id)
        End If

    End Sub

    Private Sub SchedulerControl1_AppointmentDrop(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentDragEventArgs) Handles SchedulerControl1.AppointmentDrop
        m_SuspendDragDrop = False
        m_SuspendRefresh = False

        Try
            ' Records the target resource for later validation; failures are ignored so a drop is
            ' never interrupted by this lookup.
            If e.HitResource IsNot Nothing Then
                m_DropResource = StorageClientAppointments.Resources.GetResourceById(e.HitResource.Id)
            End If
        Catch ex As Exception

        End Try


    End Sub

#End Region
#Region "Schedule Control 1 adjust Resize"

    ''' <summary>
    ''' Suspends refreshes until AppointmentResized and stores the resource being resized on.
    ''' </summary>
    Private Sub SchedulerControl1_AppointmentResizing(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentResizeEventArgs) Handles SchedulerControl1.AppointmentResizing
        m_SuspendRefresh = True

        Try
            m_HitResource = StorageClientAppointments.Resources.GetResourceById(e.HitResource.Id)
            ' The "(Any)" resource is not a real person or function, so the view's selected
            ' resource is used in its place.
            If m_HitResource.Caption = "(Any)" Then
                m_HitResource = CType(sender, SchedulerControl).ActiveView.SelectedResource
            End If

        Catch ex As ObjectDisposedException
            ' App is shutting down
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SchedulerControl1_AppointmentResized(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.AppointmentResizeEventArgs) Handles SchedulerControl1.AppointmentResized
        m_SuspendRefresh = False
    End Sub

    ''' <summary>
    ''' Remembers the time cell under the mouse during a drag, or Nothing when the pointer is over
    ''' anything else such as headers or empty space.
    ''' </summary>
    Private Sub SchedulerControl1_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles SchedulerControl1.DragOver
        Dim hitPoint As System.Drawing.Point = SchedulerControl1.PointToClient(MousePosition)
        Dim hitInfo As DevExpress.XtraScheduler.Drawing.SchedulerHitInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(hitPoint, True)

        If hitInfo.HitTest = SchedulerHitTest.Cell Then
            m_HoveredCell = CType(hitInfo.ViewInfo, DevExpress.XtraScheduler.Drawing.TimeCell)
        Else
            m_HoveredCell = Nothing
        End If
    End Sub

    Private Sub SchedulerControl1_DragLeave(ByVal sender As Object, ByVal e As EventArgs) Handles SchedulerControl1.DragLeave
        m_HoveredCell = Nothing
        ' Invalidating forces a repaint now that no cell is hovered.
        SchedulerControl1.Invalidate()
    End Sub
#End Region

#Region "DoDropAppointment"
    ''' <summary>
    ''' Creates an appointment at the cell under the given client point; drops outside a time cell
    ''' are ignored.
    ''' </summary>
    Private Sub DoDropAppointment(ByVal point As System.Drawing.Point)

        Dim hitTestInfo As DevExpress.XtraScheduler.Drawing.SchedulerHitInfo
        hitTestInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(point, True)
        If hitTestInfo.HitTest = SchedulerHitTest.Cell Then

            Dim cell As Drawing.SelectableIntervalViewInfo = hitTestInfo.ViewInfo
            Dim DefaultAppointmentDuration As TimeSpan = GetDefaultAppointmentDuration(cell)
            Dim apt As Appointment = CreateNewAppointment(cell, DefaultAppointmentDuration)

            m_HitResource = StorageClientAppointments.Resources.GetResourceById(apt.ResourceId)
            m_DropResource = m_HitResource
            ' A True result from validation discards the new appointment; this path shows feedback
            ' to the user, while the task path runs silently.
            If DoAccessValidationForAppointment(apt, AppointmentValidation.CRUDSOperation.Insert, AppointmentValidation.ValidationFeedback.Feedback) Then
                apt = Nothing
            Else
                ' In silent mode the appointment is stored at once and the drag container fields
                ' are emptied; the insert callback only fires when the service reports a positive
                ' new ID.
                If AppConfig.Settings.Enterprise.CreateAppointmentSilently Then
                    StorageClientAppointments.Appointments.Add(apt)
                    EmptyOriginalDragContainerFields()
                    If AppointmentService.InsertedAppointmentID > 0 Then
                        If OnAppointmentInserted IsNot Nothing Then
                            OnAppointmentInserted.Invoke(AppointmentService.InsertedAppointmentID)
                        End If
                    End If
                Else
                    ' The appointment is marked valid before the edit form opens so the form can
                    ' save it without repeating the check.
                    AppointmentValidation.SetAppointmentIsValid(apt, True)
                    SchedulerControl1.ShowEditAppointmentForm(apt)
                End If
            End If

        End If
    End Sub
#End Region
#Region "DoDropAppointment with task"
    ''' <summary>
    ''' Builds an unsaved appointment from a task's MyClinicAppointment data, placed at the start of
    ''' the target cell on that cell's resource with the given duration.
    ''' </summary>
    Private Function CreateNewAppointment(ByVal cell As Drawing.SelectableIntervalViewInfo, ByVal DefaultAppointmentDuration As TimeSpan, ByVal pTask As tbl_Task) As Appointment
        'this is the name of the appointment when scheduled from taskpanel
        Dim custAnimalApt As Appointment = StorageClientAppointments.CreateAppointment(AppointmentType.Normal)
        custAnimalApt.StatusKey = Torritix.Common.DevTypes.AppointmentStatus.Free
        custAnimalApt.Description = pTask.MyClinicAppointment.Description
        custAnimalApt.CustomFields.Item("AppointmentTypeID") = AppointmentTypes.Custom
        ' The SMS flag is only set for SMS subscribers; a customer ID whose text does not parse as
        ' an Integer gets False without asking the SMS handler.
        If SubscribesToSMSService() Then
            Dim customerIdText As String = pTask.MyClinicAppointment.CustomerId.ToString
            Dim parsedCustomerId As Integer = 0
            If Integer.TryParse(customerIdText, parsedCustomerId) Then
                custAnimalApt.CustomFields.Item("SmsSent") = m_SmsHandler.CheckCustomerHasSmsNumber(pTask.MyClinicAppointment.CustomerId, False, Nothing)
            Else
                custAnimalApt.CustomFields.Item("SmsSent") = False
            End If
        End If
        custAnimalApt.Start = cell.Interval.Start
        custAnimalApt.Duration = DefaultAppointmentDuration
        custAnimalApt.CustomFields.Item("TaskID") = pTask.col_ID
        custAnimalApt.CustomFields.Item("CustomerID") = pTask.MyClinicAppointment.CustomerId
        ' Animal IDs are kept as XML text in the custom field; the layout panel drop reads it back
        ' with AnimalXMLDeserializeToList.
        custAnimalApt.CustomFields.Item("AnimalID") = Utility.AnimalXMLSerialize(pTask.MyClinicAppointment.AnimalId)
        custAnimalApt.ResourceIds.Add(cell.Resource.Id)
        Return custAnimalApt
    End Function


    ''' <summary>
    ''' Acts only when the data carries exactly one format and no internal appointment drag is in
    ''' progress; task data takes the task path and anything else goes to DoDropAppointment.
    ''' </summary>
    Private Sub SchedulerControl1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SchedulerControl1.DragDrop
        m_HoveredCell = Nothing
        Try
            Dim formats() As String
            formats = e.Data.GetFormats
            If formats.Count = 1 Then
                If m_SuspendDragDrop = False Then

                    ' DragEventArgs gives screen coordinates, so they are converted to scheduler
                    ' client coordinates before hit testing.
                    Dim hitPoint As System.Drawing.Point = SchedulerControl1.PointToClient(New Point(e.X, e.Y))

                    If TypeOf e.Data.GetData(GetType(Data.tbl_Task)) Is Torritix.Data.tbl_Task Then
                        Dim task As Data.tbl_Task = CType(e.Data.GetData(GetType(Data.tbl_Task)), Data.tbl_Task)
                        DoDropTask(hitPoint, task)
                    Else
                        DoDropAppointment(hitPoint)
                    End If
                End If
            End If
        Finally
            ' The cursor is reset in Finally so a failed drop does not leave a drag cursor behind.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as DoDropAppointment but uses the task's data, validates without feedback and
    ''' raises no insert callback.
    ''' </summary>
    Private Sub DoDropTask(ByVal point As System.Drawing.Point, ByVal pTask As Data.tbl_Task)
        Dim hitTestInfo As DevExpress.XtraScheduler.Drawing.SchedulerHitInfo
        hitTestInfo = SchedulerControl1.ActiveView.ViewInfo.CalcHitInfo(point, True)
        If hitTestInfo.HitTest = SchedulerHitTest.Cell Then

            Dim cell As Drawing.SelectableIntervalViewInfo = hitTestInfo.ViewInfo
            Dim DefaultAppointmentDuration As TimeSpan = GetDefaultAppointmentDuration(cell)
            Dim apt As Appointment = CreateNewAppointment(cell, DefaultAppointmentDuration, pTask)

            m_HitResource = StorageClientAppointments.Resources.GetResourceById(apt.ResourceId)
            m_DropResource = m_HitResource
            If DoAccessValidationForAppointment(apt, AppointmentValidation.CRUDSOperation.Insert, AppointmentValidation.ValidationFeedback.Silent) Then
                apt = Nothing
            Else
                If AppConfig.Settings.Enterprise.CreateAppointmentSilently Then
                    StorageClientAppointments.Appointments.Add(apt)
                    EmptyOriginalDragContainerFields()
                Else
                    AppointmentValidation.SetAppointmentIsValid(apt, True)
                    SchedulerControl1.ShowEditAppointmentForm(apt)
                End If
            End If

        End If

    End Sub
#End Region

#Region "Create Appointment Request"
    ''' <summary>
    ''' Fills the entry panel for an animal when the form is ready; before that, the IDs are stored
    ''' and replayed by DeferAppointmentRequest.
    ''' </summary>
    Public Sub CreateAppointmentRequest(ByVal pCustomerId As Integer, ByVal pAnimalId As Integer) Implements CommonBll.IPVRProvider.CreateAppointmentRequest

        ' Clears any previous insert callback so an earlier requester is not notified of this
        ' request's appointment.
        Me.OnAppointmentInserted = Nothing

        EmptyOriginalDragContainerFields()

        If m_LoadCompleted Then
            Me.SuspendDrawing()
            m_CustomerAndAnimalSearchHandler.LoadAnimal(pAnimalId)
            m_LookedUpPhoneNumber = Nothing

            MemoEditDescription.Focus()
            Me.ResumeDrawing()
        Else
            m_DeferredAppointmentRequestCustomerID = pCustomerId
            m_DeferredAppointmentRequestAnimalID = pAnimalId
            ' Lets pending messages run, which may let loading finish; the request is replayed
            ' right away only if m_LoadCompleted became True meanwhile.
            Application.DoEvents()

            If m_LoadCompleted Then
                If Me.InvokeRequired Then
                    ' Marshals the replay onto the UI thread when called from another thread.
                    Me.Invoke(New MethodInvoker(AddressOf DeferAppointmentRequest))
                Else
                    DeferAppointmentRequest()
                End If
            End If

        End If


    End Sub

    ''' <summary>
    ''' Replays a stored request only when both IDs are non-zero; the replay takes the loaded
    ''' branch, so the IDs are cleared afterwards and not replayed twice.
    ''' </summary>
    Private Sub DeferAppointmentRequest()
        If m_DeferredAppointmentRequestAnimalID <> 0 AndAlso m_DeferredAppointmentRequestCustomerID <> 0 Then
            CreateAppointmentRequest(m_DeferredAppointmentRequestCustomerID, m_DeferredAppointmentRequestAnimalID)
            m_DeferredAppointmentRequestAnimalID = 0
            m_DeferredAppointmentRequestCustomerID = 0
        End If
    End Sub


#End Region
#Region "Create appointment from task"
    ''' <summary>
    ''' Deserializes the task's col_MyClinic XML into a MyClinicAppointment, loads its customer and
    ''' animal when their IDs are positive, and writes a readable summary into the description memo.
    ''' </summary>
    Private Sub CreateAppointmentRequestFromTask(ByVal pTask As tbl_Task)
        Dim serializeMyClinic As XmlSerializer = New XmlSerializer(GetType(MyClinicAppointment))
        Dim memoryStreamMyClinic As MemoryStream = New MemoryStream(System.Text.Encoding.UTF32.GetBytes(pTask.col_MyClinic.ToString))
        Dim xmlMyClinic As MyClinicAppointment = CType(serializeMyClinic.Deserialize(memoryStreamMyClinic), MyClinicAppointment)
        If xmlMyClinic.CustomerId > 0 Then m_CustomerAndAnimalSearchHandler.LoadCustomer(xmlMyClinic.CustomerId)
        If xmlMyClinic.AnimalId > 0 Then m_CustomerAndAnimalSearchHandler.LoadAnimal(xmlMyClinic.AnimalId)


        ' The memo lists the description, the proposed date and time, and the optional date and
        ' time, each under a localized heading on its own indented line.
        Dim memoString As String = My.Resources.Description & ": " & System.Environment.NewLine & "   - " & xmlMyClinic.Description & System.Environment.NewLine & My.Resources.ProposedAppointmentTime & ": " & System.Environment.NewLine & "   - " & xmlMyClinic.StartDate.ToString & "  " & xmlMyClinic.StartTime & System.Environment.NewLine & My.Resources.OptionalAppointmentTime & ": " & System.Environment.NewLine & "   - " & xmlMyClinic.OptionalStartDate & "  " & xmlMyClinic.OptionalStartTime
        MemoEditDescription.Text = memoString

        ' The task ID is kept in the layout control's Tag for whatever later saves the
        ' appointment.
        LayoutControlAppointment.Tag = pTask.col_ID
    End Sub
#End Region

    ''' <summary>
    ''' Mirrors the SMS handler's time-reservation setting.
    ''' </summary>
    Private Function SubscribesToSMSService() As Boolean
        If m_SmsHandler.HandleSmsInTimeReservationForm Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Sub SchedulerControl1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles SchedulerControl1.DragEnter
        e.Effect = DragDropEffects.Move
        ' Each new drag entering the scheduler clears the suspend flag, so an earlier internal
        ' drag that never reached AppointmentDrop cannot block later external drops.
        m_SuspendDragDrop = False
    End Sub


    ''' <summary>
    ''' Fills the entry panel from the drop: task data fills the description from the task, and
    ''' appointment data dragged out of the scheduler moves its customer, animals, subject and
    ''' description into the panel.
    ''' </summary>
    Private Sub LayoutControlAppointment_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LayoutControlAppointment.DragDrop

        Dim formats() As String
        formats = e.Data.GetFormats
        If formats.Count = 1 Then
            Dim schedulerDragData As SchedulerDragData
            Dim animalIDs As List(Of Integer) = New List(Of Integer)
            Dim customerID As Integer = Nothing ' 0
            Dim _Task As New tbl_Task
            ' Without SchedulerDragData the data is treated as a task; a drop carrying neither is
            ' ignored.
            If e.Data.GetData(GetType(SchedulerDragData)) Is Nothing Then
                _Task = CType(e.Data.GetData(GetType(tbl_Task)), tbl_Task)
                If _Task Is Nothing Then Exit Sub
                CreateAppointmentRequestFromTask(_Task)
                Exit Sub
            Else
                schedulerDragData = TryCast(e.Data.GetData(GetType(SchedulerDragData)), SchedulerDragData)
                ' Any failure while reading the drag data ends the drop without changes.
                Try
                    If schedulerDragData Is Nothing Then Exit Sub
                    If schedulerDragData.PrimaryAppointment.CustomFields Is Nothing Then Exit Sub
                Catch ex As Exception
                    Exit Sub
                End Try

                If schedulerDragData.PrimaryAppointment.CustomFields.Item("AnimalID") IsNot Nothing Then
                    animalIDs = Utility.AnimalXMLDeserializeToList(schedulerDragData.PrimaryAppointment.CustomFields.Item("AnimalID").ToString)
                End If


                ' CustomerID is used only when it holds an Integer; otherwise it stays 0 and no
                ' customer is loaded.
                If TypeOf schedulerDragData.PrimaryAppointment.CustomFields.Item("CustomerID") Is Integer Then
                    customerID = CInt(schedulerDragData.PrimaryAppointment.CustomFields.Item("CustomerID"))
                End If
                If customerID > 0 Then m_CustomerAndAnimalSearchHandler.LoadCustomer(customerID)
                If animalIDs.Count > 0 Then m_CustomerAndAnimalSearchHandler.LoadAnimals(animalIDs)

                TextEditSubject.Text = schedulerDragData.PrimaryAppointment.Subject
                MemoEditDescription.Text = schedulerDragData.PrimaryAppointment.Description
                ' The source appointment is deleted after its data is copied, so the drop moves it
                ' into a new appointment group instead of duplicating it.
                m_DragToNewAppointmentGroup = True
                schedulerDragData.PrimaryAppointment.Delete()
            End If
        End If
        ' The stored drag image handle is cleared only on the appointment path; the task and
        ' early-exit paths return before this line.
        vDragImage = IntPtr.Zero
    End Sub

    Private Sub LayoutControlAppointment_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LayoutControlAppointment.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub LayoutControlAppointment_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles LayoutControlAppointment.DragOver
        e.Effect = DragDropEffects.Move
    End Sub

    Private Sub LayoutControlAppointment_GiveFeedback(ByVal sender As Object, ByVal e As System.Windows.Forms.GiveFeedbackEventArgs) Handles LayoutControlAppointment.GiveFeedback
        e.UseDefaultCursors = True
    End Sub
    ''' <summary>
    ''' Renders the control into a bitmap and blends two copies with opposite horizontal alpha ramps
    ''' into one image, returned as an icon handle for drag feedback and also stored in vDragImage.
    ''' </summary>
    Private Function GetControlImage(ByVal vControl As Control) As IntPtr
        '1. create a Bitmap image with the size of the source control
        Dim vRegularBitmap As Bitmap = New Bitmap(vControl.Width, vControl.Height)
        '2. draw the contents of the control into this Bitmap
        vControl.DrawToBitmap(vRegularBitmap, New Rectangle(0, 0, vControl.Width, vControl.Height))

        ' The clone receives the complementary alpha, 255 minus the ramp value, at every pixel.
        Dim vSemiTransparentBitmap As Bitmap = CType(vRegularBitmap.Clone, Bitmap)
        Dim vRenderImage As Bitmap = New Bitmap(vRegularBitmap.Width, vRegularBitmap.Height)

        Dim g As Graphics = Graphics.FromImage(vRenderImage)

        '3. and here is how we draw a half-transparent drag image
        Dim I As Integer, vCurrentAlpha As Integer, vCurrentColor As Color
        For I = 0 To vRegularBitmap.Width - 1
            ' Alpha rises linearly across the width with integer division; for a 200-pixel control
            ' column 0 gets 0, column 100 gets 127 and column 199 gets 253.
            vCurrentAlpha = (255 * I) \ vRegularBitmap.Width

            For z As Integer = 0 To vRegularBitmap.Height - 1
                vCurrentColor = vRegularBitmap.GetPixel(I, z)
                vCurrentColor = Color.FromArgb(vCurrentAlpha, vCurrentColor.R, vCurrentColor.G, vCurrentColor.B)
                vRegularBitmap.SetPixel(I, z, vCurrentColor)

                vCurrentColor = vSemiTransparentBitmap.GetPixel(I, z)
                vCurrentColor = Color.FromArgb(255 - vCurrentAlpha, vCurrentColor.R, vCurrentColor.G, vCurrentColor.B)
                vSemiTransparentBitmap.SetPixel(I, z, vCurrentColor)
            Next
        Next

        g.DrawImage(vRegularBitmap, 0, 0)
        g.DrawImage(vSemiTransparentBitmap, 0, 0)
        ' GetHicon creates an icon handle separate from the bitmap, so all bitmaps and the
        ' Graphics can be disposed after this call.
        vDragImage = vRenderImage.GetHicon()
        g.Dispose()
        vRegularBitmap.Dispose()
        vSemiTransparentBitmap.Dispose()
        vRenderImage.Dispose()
        '4. get the Bitmap to return an Icon handle (a pointer to the icon...that can be used in methods
        '   like DoDragDrop

        Return vDragImage
    End Function
#Region "Filterresource"
    ''' <summary>
    ''' Sets e.Cancel to True to hide a resource, grouping by employee or by function; each hiding
    ''' check exits at once, so later checks only run for resources still shown.
    ''' </summary>
    Private Sub StorageClientAppointments_FilterResource(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageClientAppointments.FilterResource
        ' Filtering is skipped while the form closes or changes window state.
        If m_IsClosing OrElse m_WindowStateChanging Then Exit Sub 'needed for the form to close 

        Dim actResource As Resource = CType(e.Object, Resource)

        If GroupBy = Enumerators.GroupByEnum.Employee Then

            ' My-schedule mode shows only the current user's own resource and the resources of
            ' employees listed as their delegees.
            If m_MyScheduleOn Then
                If m_currentUserDelegeeIDs.Contains(CInt(actResource.Id)) Or m_currentUserResourceID = CInt(actResource.Id) Then
                    e.Cancel = False
                Else
                    e.Cancel = True
                End If
            Else
                Dim vEmployee As tbl_RosterEmployee = (From a In m_EmployeeList Where a.Id = actResource.Id).FirstOrDefault
                If vEmployee IsNot Nothing Then
                    ' Only an explicit False in col_UseInAppointments hides the employee; Nothing
                    ' or True keeps it visible.
                    e.Cancel = CBool(IIf(vEmployee.col_UseInAppointments Is Nothing, False, Not vEmployee.col_UseInAppointments))
                    If e.Cancel = True Then Exit Sub
                End If

                If CheckEditShowPeopleNotAtWork.Checked = False Then
                    ' With the checkbox cleared, employees with no work time in the selected date
                    ' range, judged from m_WorktimeAptColl, are hidden.
                    e.Cancel = AppointmentValidation.EmployeeIsNotWorking(actResource, m_WorktimeAptColl, SchedulerControl1.SelectedInterval.Start.Date, SchedulerControl1.SelectedInterval.End.Date)
                    If e.Cancel = True Then Exit Sub
                End If

                ' A non-empty department selection takes precedence; the clinic filter applies
                ' only when no departments are chosen and a clinic is selected.
                If Not CheckedComboBoxEditDepartments.EditValue Is Nothing AndAlso Not CheckedComboBoxEditDepartments.EditValue.Equals(String.Empty) Then
                    e.Cancel = EmployeeIsNotInDepartmentsList(actResource, m_WorktimeAptColl, SchedulerControl1.SelectedInterval.Start.Date, SchedulerControl1.SelectedInterval.End.Date)
                ElseIf TypeOf ComboBoxEditClinics.EditValue Is tbl_Clinic Then
                    e.Cancel = EmployeeeIsNotInSelectedClinic(actResource)
                End If
            End If

        Else
            ' Function grouping repeats the employee rules, using the closed-functions checkbox
            ' and function-level department and clinic checks.
            Dim vFunction As tbl_RosterFunction = (From a In m_FunctionList Where a.Id = actResource.Id).FirstOrDefault
            If vFunction IsNot Nothing Then
                e.Cancel = CBool(IIf(vFunction.col_UseInAppointments Is Nothing, False, Not vFunction.col_UseInAppointments))
                If e.Cancel = True Then Exit Sub
            End If

            If CheckEditShowClosedFunctions.Checked = False Then
                e.Cancel = AppointmentValidation.FunctionIsNotWorking(actResource, m_WorktimeAptColl, SchedulerControl1.SelectedInterval.Start.Date, SchedulerControl1.SelectedInterval.End.Date)
                If e.Cancel = True Then Exit Sub
            End If

            If Not CheckedComboBoxEditDepartments.EditValue Is Nothing AndAlso Not CheckedComboBoxEditDepartments.EditValue.Equals(String.Empty) Then
                e.Cancel = FunctionIsNotInDepartmentsList(actResource)
            ElseIf TypeOf ComboBoxEditClinics.SelectedItem Is tbl_Clinic Then
                e.Cancel = FunctionIsNotInSelectedClinic(actResource)
            End If
        End If

    End Sub
#End Region

End Class

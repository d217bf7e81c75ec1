' Handles the scheduler storage events of the Appointments form: it validates appointment inserts,
' changes and deletions, writes them through AppointmentService, and keeps SMS messages in step
' with the roster rows. The changing, inserting and deleting handlers, the inserted handler and
' Reload raise m_SuspendRefresh while they run and clear it in a Finally block, so it is reset
' even on early exits and exceptions. Changed batches are deferred with BeginInvoke to Reload,
' while inserted batches are saved at once; both then refresh DataCache. Changes to the visible
' interval reload cached ranges and remap appointments to resources.
Imports System.Data.Linq
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports Torritix.Common.Bll.AppointmentCal.AppointmentCalendar
Imports Torritix.Common.Bll.Enumerators
Imports Torritix.Common.Resources
Imports Torritix.Common.DevTypes
Imports Torritix.Data
Imports Torritix.Economics
Imports Torritix.Communication.Appointments
Imports Torritix.Communication.Reminders
Imports Torritix.YellowPages
Imports Torritix.Utility

Partial Public Class Appointments
    Inherits Journal.BaseForm

    ''' <summary>
    ''' Cancels an edit that fails basic or access validation. Otherwise it marks the edit valid
    ''' and, when SMS is handled in this form, copies the edited values back to the source roster
    ''' row and sends or deletes SMS messages to match.
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentChanging(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PersistentObjectCancelEventArgs) Handles StorageClientAppointments.AppointmentChanging
        m_SuspendRefresh = True
        Try
            Dim apt As Appointment = e.Object
            ' Occurrences and exceptions of a recurring series leave here without validation. Or
            ' evaluates both sides, which is harmless for these two property reads.
            If apt.IsOccurrence Or apt.IsException Then
                Exit Sub
            End If

            ' Appointments not bound to a tbl_RosterAppointment row are accepted without
            ' validation.
            Dim srcAppointment As tbl_RosterAppointment = CType(apt.GetSourceObject(StorageClientAppointments), tbl_RosterAppointment)
            If srcAppointment Is Nothing Then
                Exit Sub
            End If

            ' With this flag set the change is accepted and marked valid, skipping validation,
            ' location and SMS handling.
            If m_IgnoreValidationOnAppointmentChanges Then
                AppointmentValidation.SetAppointmentIsValid(apt, True)
                Exit Sub
            End If


            ' The two resources are compared by reference. When a drag dropped the appointment on
            ' a different resource, its location becomes the drop resource's visit address for the
            ' appointment's span; an empty address keeps the old location.
            If m_HitResource IsNot m_DropResource Then
                Dim visitAddress As String = AppointmentService.GetVisitAddress(m_DropResource, GroupBy, StorageRosterAppointmentsByEmployee, apt.Start, apt.End)
                If Not String.IsNullOrEmpty(visitAddress) Then
                    apt.Location = visitAddress
                End If
            End If

            ' AndAlso binds tighter than OrElse, so this reads (Not ignore AndAlso basic failed)
            ' OrElse access failed. Access validation therefore runs whenever the first part is
            ' False, including when the ignore property is set. A cancelled event rejects the
            ' change in the storage.
            If Not IgnoreValidationOnAppointmentChanges AndAlso AppointmentValidation.BasicAppointmentValidationFailed(apt, AppointmentValidation.CRUDSOperation.Update, AppointmentValidation.ValidationFeedback.Feedback) OrElse DoAccessValidationForAppointment(apt, AppointmentValidation.CRUDSOperation.Update, AppointmentValidation.ValidationFeedback.Feedback) Then
                AppointmentValidation.SetAppointmentIsValid(apt, False)
                e.Cancel = True
            Else
                AppointmentValidation.SetAppointmentIsValid(apt, True)
                ' Without an SMS handler the change is accepted, but nothing is copied back to the
                ' source row here.
                If m_SmsHandler Is Nothing Then
                    Exit Sub
                End If
                If m_SmsHandler.HandleSmsInTimeReservationForm Then
                    If srcAppointment IsNot Nothing Then
                        ' valueChanged stays True unless start, customer, animal and SMS flag all
                        ' match the row, and then the label alone decides. Example: all match but
                        ' label 3 against stored 5 gives True; all five equal gives False and
                        ' nothing is written.
                        Dim valueChanged As Boolean = True
                        If apt.Start = srcAppointment.col_StartDate Then
                            ' A missing stored customer compares as 0, as a missing customer field
                            ' does, so assigning a customer counts as a change.
                            If Not (CInt(apt.CustomFields("CustomerID")) <> srcAppointment.col_CustomerID.GetValueOrDefault()) Then
                                If CStr(apt.CustomFields("AnimalID")) = srcAppointment.col_AnimalID Then
                                    If CBool(apt.CustomFields("SmsSent")) = srcAppointment.col_SmsIsSent Then
                                        valueChanged = (CInt(apt.LabelKey) <> srcAppointment.col_Label)
                                    End If
                                End If
                            End If
                        End If
                        ' The edited values are copied onto the source row before the SMS logic so
                        ' that the handler sees the new start, customer and flag.
                        If valueChanged Then
                            srcAppointment.col_StartDate = apt.Start
                            srcAppointment.col_CustomerID = CInt(apt.CustomFields("CustomerID"))
                            srcAppointment.col_AnimalID = CStr(apt.CustomFields("AnimalID"))
                            srcAppointment.col_SmsIsSent = CBool(apt.CustomFields("SmsSent"))

                            ' The label's SMS template text takes precedence. An empty result,
                            ' from a missing label or template, falls back to the clinic's default
                            ' appointment SMS content.
                            Dim smsText As String = GetCustomLabelText(CInt(apt.LabelKey)).ToString
                            If Not String.IsNullOrEmpty(smsText) Then
                                srcAppointment.col_SMSText = smsText
                            Else
                                srcAppointment.col_SMSText = AppConfig.Settings.Clinic.SmsContentAppointment
                            End If
                            ' When messages already exist, a set flag sends a Progress message and
                            ' a cleared flag deletes the pending ones. A failed delete is only
                            ' shown to the user, and the change is still accepted.
                            Dim existingSMS As List(Of SmsHandler.ExistingSmsMessage) = m_SmsHandler.GetExistingSmsMessagesForAppointment(srcAppointment)
                            If existingSMS IsNot Nothing AndAlso existingSMS.Count > 0 Then
                                If srcAppointment.col_SmsIsSent = True Then
                                    m_SmsHandler.SendSms(srcAppointment, SmsMessageType.Progress)
                                Else
                                    'Here we're certain there's already SMS's waiting to be sent, so we must just delete them
                                    Try
                                        m_SmsHandler.DeletePossibleSmsMessagesForAppointment(srcAppointment, True)
                                    Catch ex As InvalidOperationException
                                        XtraMessageBox.Show(ex.Message)
                                    End Try
                                End If
                            Else
                                ' With no stored messages, only a set flag triggers a send, and a
                                ' cleared flag needs no action.
                                If srcAppointment.col_SmsIsSent = True Then
                                    'Here we're certain there's no SMS in the database and that the appointment is supposed to be sent, so simulate sending
                                    m_SmsHandler.SendSms(srcAppointment, SmsMessageType.Progress)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Finally
            ' Runs on every path, including the early Exit Sub statements above.
            m_SuspendRefresh = False
        End Try
    End Sub

    ''' <summary>
    ''' Turns an SMS handler alert into a warning alert on the main form, with the text built as
    ''' "header: alert text" from the AlertInfo caption and text.
    ''' </summary>
    Private Sub SmsHandler_ShowAlertInfo(ByVal sender As Object, ByVal e As SmsHandler.SmsHandlerAlertEventArgs) Handles m_SmsHandler.ShowAlertInfo
        Dim adv As New DevExpress.XtraBars.Alerter.AlertInfo(StringsRes.SmsErrorAlertControlHeader, e.AlertText)
        adv.Image = e.Image
        If e.AlertClickAction IsNot Nothing Then
            adv.Tag = e.AlertClickAction
        End If
        Main.ShowAlert(adv.Caption & ": " & adv.Text, Common.Bll.iMDIParent.AlertTypeEnums.Warning, Nothing, 0, "")
    End Sub

    ''' <summary>
    ''' Runs the same validation pair as the change handler, for Insert, without any ignore flag.
    ''' Nothing is saved here; saving happens in AppointmentsInserted once the storage has accepted
    ''' the insert.
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentInserting(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageClientAppointments.AppointmentInserting
        m_SuspendRefresh = True
        Try
            Dim apt As Appointment = e.Object
            If AppointmentValidation.BasicAppointmentValidationFailed(apt, AppointmentValidation.CRUDSOperation.Insert, AppointmentValidation.ValidationFeedback.Feedback) OrElse _
                DoAccessValidationForAppointment(apt, AppointmentValidation.CRUDSOperation.Insert, AppointmentValidation.ValidationFeedback.Feedback) Then
                AppointmentValidation.SetAppointmentIsValid(apt, False)
                e.Cancel = True
            Else
                AppointmentValidation.SetAppointmentIsValid(apt, True)
            End If
        Finally
            m_SuspendRefresh = False
        End Try
    End Sub

    ''' <summary>
    ''' Only DeletedOccurrence instances, single occurrences removed from a series, lead to a
    ''' database delete, keyed by the numeric "ID" custom field. Example: ID "42" deletes record 42,
    ''' while "", "abc" or an appointment without custom fields is skipped.
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentsDeleted(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageClientAppointments.AppointmentsDeleted
        For Each deleted As Object In e.Objects
            ' Each object's type is inspected. DirectCast throws if it is not an
            ' AppointmentInstance.
            Dim type As AppointmentType = DirectCast(deleted, Internal.Implementations.AppointmentInstance).Type
            If type = AppointmentType.DeletedOccurrence Then
                Dim apt As Appointment = CType(deleted, Appointment)
                Dim canConvert As Boolean
                If apt.CustomFields.Count > 0 Then
                    Dim str As String = Convert.ToString(apt.CustomFields("ID"))
                    Dim intOut As Integer = 0
                    canConvert = Integer.TryParse(str, intOut)
                Else
                    canConvert = False
                End If
                If canConvert Then
                    AppointmentService.DeleteAppointment(CInt(apt.CustomFields("ID")))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A rejected or user-declined delete cancels the event and raises RaiseIsAppointmentDeleted so
    ''' other schedules are notified. Accepted deletes of base appointments are written to the
    ''' database here.
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentDeleting(ByVal sender As Object, ByVal e As PersistentObjectCancelEventArgs) Handles StorageClientAppointments.AppointmentDeleting
        m_SuspendRefresh = True
        Try
            Dim apt As Appointment = DirectCast(e.Object, Appointment)
            Dim rosterAppointment As tbl_RosterAppointment = CType(apt.GetSourceObject(StorageClientAppointments), tbl_RosterAppointment)
            ' Appointments without a source roster row are removed from the storage without
            ' validation or database work.
            If rosterAppointment Is Nothing Then Exit Sub
            If AppointmentValidation.BasicAppointmentValidationFailed(apt, AppointmentValidation.CRUDSOperation.Delete, AppointmentValidation.ValidationFeedback.Feedback) OrElse DoAccessValidationForAppointment(apt, AppointmentValidation.CRUDSOperation.Delete, AppointmentValidation.ValidationFeedback.Feedback) Then
                AppointmentValidation.SetAppointmentIsValid(apt, False)
                e.Cancel = True
                InterScheduleCommunication.RaiseIsAppointmentDeleted()
                Exit Sub
            End If

            AppointmentValidation.SetAppointmentIsValid(apt, True)
            ' Only base appointments trigger database work; occurrences pass through after being
            ' marked valid.
            If apt.IsBase Then
                If m_DragToNewAppointmentGroup Then
                    'This appointment is being deleted when dragged from one group to another
                    'Reinsert the appointment at a later point time
                    'We MUST delay the reinsert until this method has exit, since we can't change events during an event handler
                    If e.Cancel Then
                        EmptyOriginalDragContainerFields()
                    Else
                        ' The copy is taken before the row is saved and deleted, so that the later
                        ' reinsert still has its data. A failed delete or SMS cleanup is shown to
                        ' the user but does not cancel the storage delete.
                        m_DraggedAppointment = AppointmentService.CopyAppointment(apt, StorageClientAppointments)
                        AppointmentService.SaveAppointment(apt, StorageClientAppointments)

                        Try
                            AppointmentService.DeleteAppointment(apt, StorageClientAppointments)
                            AppointmentService.DeleteRelatedSMSMessages(apt, StorageClientAppointments, m_SmsHandler)
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message)
                        End Try

                    End If

                    ' Resetting the flag makes the next delete count as a GUI delete, which asks
                    ' for confirmation.
                    m_DragToNewAppointmentGroup = False
                Else
                    'This appointment is being deleted because it has been deleted from the GUI
                    If XtraMessageBox.Show(StringsRes.DeleteSelectedAppointment, StringsRes.DeleteAppointment, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                        e.Cancel = True
                        InterScheduleCommunication.RaiseIsAppointmentDeleted()
                        Exit Sub
                    End If

                    If Not e.Cancel Then
                        Try
                            ' SMS messages are removed before the row. An SMS failure is shown as
                            ' information and the row delete is still tried; a row failure is
                            ' shown as an error, and neither failure cancels the storage delete.
                            AppointmentService.DeleteRelatedSMSMessages(apt, StorageClientAppointments, m_SmsHandler)
                        Catch ex As InvalidOperationException
                            XtraMessageBox.Show(ex.Message, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End Try

                        Try
                            AppointmentService.DeleteAppointment(apt, StorageClientAppointments)
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End If
            End If
        Finally
            m_SuspendRefresh = False
        End Try

    End Sub
    ''' <summary>
    ''' BeginInvoke defers the save until after this storage event has returned, through the form's
    ''' message loop. The cast throws if e.Objects does not implement IList(Of Appointment).
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentsChanged(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageClientAppointments.AppointmentsChanged
        BeginInvoke(New ReloadDelegate(AddressOf Reload), CType(e.Objects, IList(Of Appointment)))
    End Sub

    ''' <summary>
    ''' Saves the changed appointments for the current grouping and refreshes the appointment cache
    ''' while drawing is suspended. Only InvalidOperationException is caught and shown. The
    ''' drag-between-resources flag is cleared on every path.
    ''' </summary>
    Private Sub Reload(ByVal pAppointments As IList(Of Appointment))
        m_SuspendRefresh = True
        Me.SuspendDrawing
        Try
            AppointmentService.UpdateAppointments(pAppointments, GroupBy, StorageClientAppointments)
            DataCache.UpdateAppointmentsCache()

        Catch ex As InvalidOperationException
            XtraMessageBox.Show(ex.Message, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_SuspendRefresh = False
            m_AppDragedBetweenResources = False
            Me.ResumeDrawing
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the new appointments together with their SMS handling. A non-empty result string is
    ''' shown as a warning, and InvalidOperationException is shown as a data error.
    ''' </summary>
    Private Sub StorageClientAppointments_AppointmentsInserted(ByVal sender As Object, ByVal e As PersistentObjectsEventArgs) Handles StorageClientAppointments.AppointmentsInserted
        m_SuspendRefresh = True
        Me.SuspendDrawing
        Try
            Dim sResult As String = AppointmentService.InsertAppointments(CType(e.Objects, IList(Of Appointment)), GroupBy, StorageClientAppointments, m_SmsHandler)
            DataCache.UpdateAppointmentsCache()

            If sResult <> String.Empty Then
                XtraMessageBox.Show(sResult, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As InvalidOperationException
            XtraMessageBox.Show(ex.Message, StringsRes.DataError, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            m_SuspendRefresh = False
            m_AppDragedBetweenResources = False
            Me.ResumeDrawing
        End Try
    End Sub

    ''' <summary>
    ''' If the customer of the new appointment has an SMS number, set the SmsIsSent field on the appointment
    ''' </summary>
    Private Sub SetIsSendSmsWhenDraggingNewAppointmentsIn(ByVal pAppointment As Appointment)
        ' The customer field may hold a boxed Integer? or Integer. Any other type, or Nothing,
        ' leaves newCustomer empty, and the SMS flag is then left unchanged.
        If m_SmsHandler.HandleSmsInTimeReservationForm Then
            Dim newCustomer As Integer? = Nothing
            If TypeOf pAppointment.CustomFields("col_CustomerID") Is Integer? Then
                newCustomer = CType(pAppointment.CustomFields("col_CustomerID"), Integer?)
            ElseIf TypeOf pAppointment.CustomFields("col_CustomerID") Is Integer Then
                newCustomer = CInt(pAppointment.CustomFields("col_CustomerID"))
            End If
            If newCustomer.HasValue Then
                pAppointment.CustomFields("col_SmsIsSent") = m_SmsHandler.CheckCustomerHasSmsNumber(newCustomer.Value, False, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each selection change replaces the stored selection with a new, empty collection, so earlier
    ''' contents are discarded.
    ''' </summary>
    Private Sub SelectedAppointmentChanged(ByVal sender As Object, ByVal e As CollectionChangedEventArgs(Of Appointment))
        m_SelectedAppointments = New AppointmentBaseCollection
    End Sub

    ''' <summary>
    ''' Records that a drag between resources has occurred. Reload and the inserted handler clear
    ''' this flag afterwards.
    ''' </summary>
    Private Sub SchedulerControl1_AllowAppointmentDragBetweenResources(sender As Object, e As AppointmentOperationEventArgs) Handles SchedulerControl1.AllowAppointmentDragBetweenResources
        m_AppDragedBetweenResources = True
    End Sub

    ''' <summary>
    ''' Interval changes are ignored while m_SuspendMapping is set.
    ''' </summary>
    Private Sub SchedulerControl1_VisibleIntervalChanged(sender As Object, e As System.EventArgs) Handles SchedulerControl1.VisibleIntervalChanged
        If Not m_SuspendMapping Then
            ExecuteVisibleInterval()
        End If
    End Sub

    ''' <summary>
    ''' The reload flags are set only when SetAppointmentCacheStart returns True. Roster
    ''' appointments and public holidays are always included, along with either employee or function
    ''' appointments and worktime, depending on GroupBy. Mapping, selection restore, the resource
    ''' list refresh and the top-row scroll always run.
    ''' </summary>
    Private Sub ExecuteVisibleInterval()
        Try
            GetVisibleInterval()

            If AppointmentService.SetAppointmentCacheStart(m_VisibleTime.Start, m_VisibleTime.End) Then
                With MyReloader
                    .ReloadNone()
                    .ReloadEmployeeRosterAppointments = True
                    .ReloadFunctionRosterAppointments = True
                    .ReloadPublicHolidays = True
                    If GroupBy = Enumerators.GroupByEnum.Employee Then
                        .ReloadEmployeeAppointments = True
                        .ReloadEmployeeWorktime = True
                    Else
                        .ReloadFunctionAppointments = True
                        .ReloadFunctionWorktime = True
                    End If
                End With
            End If
            MapAppointmentsAndResources()
            ReturnSelectionToPreviousState()
            RefreshResourcesListBox()
            SetTopRowTimeToEarliestWorkTime()
        Finally
            ' Refreshes the scheduler even when one of the steps above throws.
            SchedulerControl1.Refresh()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the label in a new data context, which the Using block disposes. It returns the
    ''' linked SMS template's text, or String.Empty when the label or its template is missing.
    ''' </summary>
    Private Function GetCustomLabelText(ByVal pLabelID As Integer) As String
        Using db As New TorriTixDataContext
            Dim lbl As tbl_RosterLabel = (From l In db.tbl_RosterLabels _
                                        Where l.col_LabelID = pLabelID).FirstOrDefault
            If lbl IsNot Nothing Then
                If lbl.tbl_SmsTemplate IsNot Nothing Then
                    Return lbl.tbl_SmsTemplate.col_MessageText
                End If
            End If
        End Using
        Return String.Empty
    End Function

End Class

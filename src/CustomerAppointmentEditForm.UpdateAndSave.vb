' Loads a scheduler appointment into this edit form and writes the edited values back through the
' form's controller. UpdateForm copies the controller's type, privacy, customer and animals,
' subject, status, label, dates, reminder, resources and SMS option into the editors while updates
' are suspended, then syncs the date and time editors once updates resume. SaveAppointment runs
' the other way: conflict check, input checks, copying editor values into the controller,
' appointment validation, then ApplyChanges. DropDownButtonLinkedAppointments_Click links the two
' paths by saving, swapping apt and controller for a copy and reloading the form. The apt,
' controller and control fields are shared by all of these and must be set before UpdateForm runs.
Option Explicit On
Imports DevExpress.XtraScheduler
Imports System.Linq
Imports Torritix.Common.Resources
Imports System.Collections.Generic
Imports Torritix.Utility
Imports Torritix.Data
Imports Torritix.Journal
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports Torritix.Common.Bll
Imports pvGenericDB

Partial Public Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' Fills every editor while SuspendUpdate is held, so UpdateIntervalControls, which returns
    ''' early while suspended, does nothing during the fill. The Finally resumes updates even if a
    ''' step throws, and UpdateIntervalControls then runs once to sync the date and time editors.
    ''' </summary>
    Private Sub UpdateForm()
        SuspendUpdate()
        Try
            ' A missing AppointmentTypeID field leaves free-text mode as it was. Type ID 7 turns
            ' the mode on and ticks its checkbox, and nothing in this method turns it back off.
            If apt.CustomFields.Item("AppointmentTypeID") IsNot Nothing Then
                If CType(apt.CustomFields.Item("AppointmentTypeID"), Integer) = 7 Then
                    m_IsFreeTextAppointment = True
                    CheckEditFreeTextAppointment.Checked = True
                End If
            End If

            If m_IsFreeTextAppointment Then
                SimpleButtonRecurrence.Visible = True
            Else
                SimpleButtonRecurrence.Visible = False
            End If


            CheckEditPrivate.Checked = controller.CustomIsPrivate
            ' And binds tighter than Or, so the private option is hidden for an existing
            ' appointment that is not private, or whenever CanMakeAppointmentPrivate returns
            ' False. It is never shown again here.
            If Not controller.CustomIsPrivate And Not controller.IsNewAppointment Or Not CanMakeAppointmentPrivate() Then
                LayoutControlItemPrivate.ContentVisible = False
            End If

            ' An existing appointment keeps its customer. The first Glyph and first Combo buttons
            ' are removed from the customer lookup, the first Glyph button from the animal popup,
            ' and the customer editor becomes read-only.
            If Not controller.IsNewAppointment Then
                Dim firstbutton As DevExpress.XtraEditors.Controls.EditorButton = SearchableLookUpEditCustomer.Properties.Buttons.Cast(Of DevExpress.XtraEditors.Controls.EditorButton).Where(Function(f) f.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph).FirstOrDefault()
                If firstbutton IsNot Nothing Then
                    SearchableLookUpEditCustomer.Properties.Buttons.RemoveAt(SearchableLookUpEditCustomer.Properties.Buttons.IndexOf(firstbutton))
                End If

                Dim secondbutton As DevExpress.XtraEditors.Controls.EditorButton = SearchableLookUpEditCustomer.Properties.Buttons.Cast(Of DevExpress.XtraEditors.Controls.EditorButton).Where(Function(f) f.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Combo).FirstOrDefault()
                If secondbutton IsNot Nothing Then
                    SearchableLookUpEditCustomer.Properties.Buttons.RemoveAt(SearchableLookUpEditCustomer.Properties.Buttons.IndexOf(secondbutton))
                End If

                Dim thirdbutton As DevExpress.XtraEditors.Controls.EditorButton = PopupContainerEditAnimal.Properties.Buttons.Cast(Of DevExpress.XtraEditors.Controls.EditorButton).Where(Function(f) f.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph).FirstOrDefault()
                If thirdbutton IsNot Nothing Then
                    PopupContainerEditAnimal.Properties.Buttons.RemoveAt(PopupContainerEditAnimal.Properties.Buttons.IndexOf(thirdbutton))
                End If

                SearchableLookUpEditCustomer.ReadOnly = True
                SearchableLookUpEditCustomer.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
            End If

            ' A new appointment has no stored record yet, so the created-by row is hidden and
            ' collapsed to zero height, and Delete is disabled.
            If controller.IsNewAppointment Then
                LayoutControlItemCreatedBy.ContentVisible = False
                LayoutControlItemCreatedBy.MinSize = New Size(LayoutControlItemCreatedBy.Width, 0)
                SimpleButtonDelete.Enabled = False
            Else
                Dim tempAppointmentID As Integer
                ' The created, last-edited and visit-registered texts are filled only when a user
                ' ID is set and the appointment ID has a value. Each text comes from a separate
                ' AppointmentService call.
                If controller.CustomUserID <> Nothing AndAlso
                    controller.CustomAppointmentID.HasValue AndAlso
                    Int32.TryParse(controller.CustomAppointmentID.ToString(), tempAppointmentID) Then
                    TextEditCreatedBy.Text = AppointmentService.GetCreatedByUser(controller.CustomAppointmentID.Value)
                    TextEditLastEditedBy.Text = AppointmentService.GetLastEditedByUser(controller.CustomAppointmentID.Value)
                    TextEditVisitRegistered.Text = AppointmentService.GetVisitRegisteredByUser(controller.CustomAppointmentID.Value)
                End If

            End If

            ' m_IsNew is False only for the duration of LoadCustomer. Afterwards it is True
            ' whatever its earlier value.
            If controller.CustomCustomerID <> Nothing Then
                m_CustomerAndAnimalSearchHandler.m_IsNew = False
                m_CustomerAndAnimalSearchHandler.LoadCustomer(controller.CustomCustomerID)
                m_CustomerAndAnimalSearchHandler.m_IsNew = True
            End If

            If controller.CustomCustomerID <> Nothing Then
                ' InitAnimalCombo must refill ListViewAnimals for this customer before items are
                ' checked. For example, stored IDs {3, 5} against listed animals 3, 4 and 5 check
                ' 3 and 5 and leave 4 unchecked.
                Dim checkedIDs As List(Of Integer) = Utility.AnimalXMLDeserializeToList(controller.CustomAnimalIDs)
                m_CustomerAndAnimalSearchHandler.CustomerID = controller.CustomCustomerID
                m_CustomerAndAnimalSearchHandler.InitAnimalCombo()
                For Each item As ListViewItem In ListViewAnimals.Items
                    If checkedIDs.Contains(CType(item.Tag, ShortAnimal).col_ID) Then
                        item.Checked = True
                    End If
                Next
            End If

            If m_CustomerAndAnimalSearchHandler IsNot Nothing Then
                m_CustomerAndAnimalSearchHandler.SetAnimalLookUpText()
            End If

            ' An empty subject is generated by FillSubject. A non-empty subject sets both the
            ' window title and the subject box.
            If String.IsNullOrEmpty(controller.Subject) Then
                FillSubject()
            Else
                SetFormTitle(controller.Subject)
                TextEditSubject.Text = controller.Subject
            End If

            MemoEditDescription.Text = controller.Description

            ' A new appointment starts with status ID 0. An existing one looks up its StatusKey in
            ' the storage's statuses.
            If controller.IsNewAppointment Then
                AppointmentStatusEdit1.Status = DirectCast(StorageAppointments.Statuses.GetById(0),
                                                           AppointmentStatus)
            Else
                AppointmentStatusEdit1.Status = DirectCast(StorageAppointments.Statuses.GetById(controller.StatusKey),
                                                           AppointmentStatus)
            End If

            ImageComboBoxEditLabels.EditValue = SetLabel(controller.LabelKey)
            ' Date and time are split across two editors. The date editors get the date at
            ' midnight, and each time editor gets the time of day on the minimum date, e.g. a
            ' 14:30 start puts 14:30 into TimeEditStart. SaveAppointment recombines the two
            ' halves.
            DateEditStartDate.DateTime = controller.DisplayStart.Date
            DateEditEnd.DateTime = controller.DisplayEnd.Date
            TimeEditStart.Time = New Date(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.Time = New Date(controller.DisplayEnd.TimeOfDay.Ticks)
            ' TimeSpan.MinValue means no reminder. Any other value sets HasReminder and loads the
            ' duration; otherwise the duration shows zero. The checkbox follows the same test.
            If controller.ReminderTimeBeforeStart <> TimeSpan.MinValue Then
                controller.HasReminder = True
                DurationEdit1.Duration = controller.ReminderTimeBeforeStart
            Else
                DurationEdit1.Duration = TimeSpan.Zero
            End If
            CheckEditReminder.Checked = controller.ReminderTimeBeforeStart <> TimeSpan.MinValue

            m_AppointmentID = controller.CustomAppointmentID

            AppointmentStatusEdit1.Storage = control.Storage
            AppointmentResourcesEdit1.SchedulerControl = control
            AppointmentResourcesEdit1.ResourceIds.Clear()
            AppointmentResourcesEdit1.ResourceIds.AddRange(controller.ResourceIds)
            BindLinkedAppointmentsToMenus(controller.CustomLinkedAppointments)
            ' SMS is offered only to SMS subscribers, and only for appointments that are neither
            ' private nor free-text. New appointments default to sending; existing ones show
            ' CustomSmsSent. The customer change handler is then invoked directly with no sender.
            If SubscribesToSMSService() AndAlso Not (controller.CustomIsPrivate) AndAlso Not (m_IsFreeTextAppointment) Then
                CheckEditSendSMS.Enabled = True
                CheckEditSendSMS.ToolTip = "Check to send SMS notification."
                Me.CheckIfAppointmentHasRelatedSmsMessages()
                If controller.IsNewAppointment Then
                    CheckEditSendSMS.Checked = True
                Else
                    CheckEditSendSMS.Checked = controller.CustomSmsSent
                End If
                SearchableLookUpEditCustomer_EditValueChanged(Nothing, Nothing)
            Else
                CheckEditSendSMS.Enabled = False
                CheckEditSendSMS.ToolTip = "You do not have a valid SMS subscription."
                CheckEditSendSMS.Checked = False
            End If

            If m_IsFreeTextAppointment Then
                SetFreeTextAppointmentProperties(False)
            End If
        Finally
            ResumeUpdate()
        End Try
        UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' Returns an empty string for a null department rather than failing.
    ''' </summary>
    Private Function GetDepartmentAddress(pDepartment As tbl_Department) As String
        If pDepartment IsNot Nothing Then
            Return pDepartment.GetActualVisitAddress()
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Compares each item's ToString with the address by exact, case-sensitive equality. An empty
    ''' item list gives False.
    ''' </summary>
    Private Function AddressExist(pAddress As String) As Boolean
        For Each item As Object In ComboBoxEditVisitAddress.Properties.Items
            If item.ToString() = pAddress Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Scans roster appointments for the controller's range. The first one that holds the employee
    ''' as a resource and whose span contains controller.Start, inclusive at both ends, supplies the
    ''' first ID from its first custom field. With no storage or no match, Nothing is returned,
    ''' which as an Integer is 0.
    ''' </summary>
    Private Function GetEmployeeFunctionId(pEmployeeId As Integer) As Integer
        If EmployeeRosterAppointmentStorage Is Nothing Then Return Nothing

        For Each app In EmployeeRosterAppointmentStorage.GetAppointments(controller.Start, controller.End, False)
            If app.ResourceIds.Contains(pEmployeeId) AndAlso
                    controller.Start >= app.Start AndAlso
                    controller.Start <= app.End Then
                Return Utility.DeserializeResourceIds(app.CustomFields(0))(0)
            End If
        Next

        Return (Nothing)
    End Function

    ''' <summary>
    ''' A non-Integer argument, including Nothing, returns Nothing. Otherwise the method returns the
    ''' label object of the first combo item whose col_LabelID equals the argument, so UpdateForm
    ''' can assign it as the combo's EditValue.
    ''' </summary>
    Private Function SetLabel(ByVal vLabelID As Object) As tbl_RosterLabel
        If Not (TypeOf (vLabelID) Is Integer) Then Return Nothing

        For Each lb As DevExpress.XtraEditors.Controls.ImageComboBoxItem In ImageComboBoxEditLabels.Properties.Items
            If CType(CType(lb, DevExpress.XtraEditors.Controls.ComboBoxItem).Value, tbl_RosterLabel).col_LabelID = CType(vLabelID, Integer) Then
                Return CType(CType(lb, DevExpress.XtraEditors.Controls.ComboBoxItem).Value, tbl_RosterLabel)
            End If
        Next

        Return Nothing
    End Function

    Private m_FormTitleBaseText As String

    Private Sub SetFormTitle(ByVal Title As String)
        If Not String.IsNullOrEmpty(Title) Then
            ' The caption before the first call is kept, so reloading through UpdateForm replaces
            ' the title, e.g. "B - Form".
            If m_FormTitleBaseText Is Nothing Then m_FormTitleBaseText = Text
            Text = String.Format("{0} - {1}", Title, m_FormTitleBaseText)
        End If
    End Sub

    ''' <summary>
    ''' The web service client is created only at run time, so opening the form in the designer does
    ''' not construct it.
    ''' </summary>
    Private Sub InitSmsService()
        If Not m_IsDesignMode Then
            m_SmsService = New Torritix.Journal.WebServiceClient.SendSms
        End If
    End Sub

    ''' <summary>
    ''' Returns at once while updates are suspended, so calls made during UpdateForm, and re-entrant
    ''' calls from editors changed inside this body, are no-ops. The reminder duration is refreshed
    ''' only when a reminder exists and the editor is not zero, so a zero duration stays as it is.
    ''' All-day appointments hide and disable both time editors.
    ''' </summary>
    Protected Overridable Sub UpdateIntervalControls()
        If IsUpdateSuspended Then
            Return
        End If

        SuspendUpdate()
        Try
            DateEditStartDate.EditValue = controller.DisplayStart.Date
            DateEditEnd.EditValue = controller.DisplayEnd.Date
            TimeEditStart.EditValue = New Date(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.EditValue = New Date(controller.DisplayEnd.TimeOfDay.Ticks)

            If controller.ReminderTimeBeforeStart <> TimeSpan.MinValue AndAlso DurationEdit1.Duration <> TimeSpan.Zero Then
                DurationEdit1.Duration = New TimeSpan(controller.ReminderTimeBeforeStart.Ticks)
            End If
            TimeEditStart.Visible = Not controller.AllDay
            TimeEditEndTime.Visible = Not controller.AllDay
            TimeEditStart.Enabled = Not controller.AllDay
            TimeEditEndTime.Enabled = Not controller.AllDay
        Finally
            ResumeUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Hands the status chosen in the status editor to the controller's UpdateAppointmentStatus.
    ''' </summary>
    Private Sub UpdateAppointmentStatus()
        Dim editValue As DevExpress.XtraScheduler.AppointmentStatus = AppointmentStatusEdit1.Status
        Dim statusKey As DevExpress.XtraScheduler.AppointmentStatus = controller.UpdateAppointmentStatus(editValue)
    End Sub

    ''' <summary>
    ''' Returns False before touching the controller when a conflict is unresolved or the input
    ''' checks fail. A later validation failure returns False after the editor values are copied in
    ''' but before ApplyChanges. After applying, occurrences return True, an IsValidated field
    ''' returns its own value, and an appointment without that field returns True.
    ''' </summary>
    Private Function SaveAppointment() As Boolean
        If Not controller.IsConflictResolved() Then
            Return False
        End If

        If Not AppointmentFormInputValidates() Then Return False


        controller.Subject = TextEditSubject.Text

        controller.Description = MemoEditDescription.Text
        controller.SetStatus(AppointmentStatusEdit1.Status)

        ' Relies on AppointmentFormInputValidates having rejected a missing SelectedItem.
        ' Otherwise the cast chain would fail here.
        controller.LabelKey = DirectCast(CType(ImageComboBoxEditLabels.SelectedItem, DevExpress.XtraEditors.Controls.ComboBoxItem).Value, tbl_RosterLabel).col_LabelID.Value

        ' Recombines the split editors. The date part of each date editor plus the time of day of
        ' its time editor, e.g. a date at midnight plus 14:30, gives 14:30 on that date.
        controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay

        ' Resources are replaced outright, not merged with the previous set.
        controller.ResourceIds.Clear()
        controller.ResourceIds.AddRange(AppointmentResourcesEdit1.ResourceIds)
        controller.Location = ComboBoxEditVisitAddress.Text

        ' A DBNull or Nothing animal value leaves CustomAnimalIDs as it was. Free-text
        ' appointments clear it; other appointments serialize the animals in ListViewAnimals.
        If Not IsDBNull(PopupContainerEditAnimal.EditValue) Then
            If PopupContainerEditAnimal.EditValue IsNot Nothing Then
                If m_IsFreeTextAppointment Then
                    controller.CustomAnimalIDs = String.Empty
                Else
                    controller.CustomAnimalIDs = Utility.AnimalXMLSerialize(ListViewAnimals)
                End If
            End If
        End If

        ' The customer is cleared for free-text appointments. Otherwise it is taken only when the
        ' edit value parses as an integer, so a non-numeric value keeps the previous customer.
        If Not IsDBNull(SearchableLookUpEditCustomer.EditValue) Then
            If SearchableLookUpEditCustomer.EditValue IsNot Nothing Then

                If m_IsFreeTextAppointment Then
                    controller.CustomCustomerID = Nothing

                Else
                    Dim tempCustomerID As Integer


                    If Int32.TryParse(SearchableLookUpEditCustomer.EditValue.ToString(), tempCustomerID) Then
                        controller.CustomCustomerID = SearchableLookUpEditCustomer.EditValue
                    End If
                End If


            End If
        End If

        controller.CustomSmsSent = CheckEditSendSMS.Checked

        SetAppointmentType()
        'Remove the recurrence pattern form the data, if appointment is not recurrent
        If Not m_IsFreeTextAppointment Then controller.RemoveRecurrence()

        ' Update is the default operation; Insert is used for an appointment that was never
        ' stored.
        Dim crudsop As AppointmentValidation.CRUDSOperation = AppointmentValidation.CRUDSOperation.Update
        If (controller.IsNewAppointment) Then crudsop = AppointmentValidation.CRUDSOperation.Insert

        ' The hosting form is cast to Appointments. Its IgnoreValidationOnAppointmentChanges flag
        ' skips appointment validation entirely, and free-text appointments skip it as well.
        If Not CType(control.FindForm(), Appointments).IgnoreValidationOnAppointmentChanges Then

            If Not m_IsFreeTextAppointment Then

                ' The edited copy is validated before ApplyChanges, so a failure leaves the stored
                ' appointment unchanged. With a registered visit the check is left to the storage's
                ' update check, which asks once.
                If Not AppointmentValidation.AppointmentHasRegisteredVisit(apt) AndAlso AppointmentValidation.BasicAppointmentValidationFailed(controller.EditedAppointmentCopy, crudsop,
                                                                          AppointmentValidation.ValidationFeedback.Feedback) Then
                    Return False
                End If

            End If

        End If

        ' Runs only after every check above has passed, so the stored appointment changes only on
        ' this path.
        controller.ApplyChanges()

        If apt.IsOccurrence Then
            Return True
        End If

        If apt.CustomFields.Item("IsValidated") IsNot Nothing Then
            Dim IsValidatedValue As Boolean = CType(apt.CustomFields.Item("IsValidated"), Boolean)
            If IsValidatedValue Then
                Return True
            End If

            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a message and focusing the
    ''' related editor where there is one. Start and End are read from the controller as they stand,
    ''' since SaveAppointment calls this before copying the date editors in. A null LabelKey or
    ''' StatusKey is set to 0 instead of failing.
    ''' </summary>
    Private Function AppointmentFormInputValidates() As Boolean
        If String.IsNullOrEmpty(TextEditSubject.Text) Then
            XtraMessageBox.Show(ErrorsRes.SubjectRequired, My.Application.Info.ProductName, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            TextEditSubject.Focus()
            Return False
        End If

        If controller.Start.IsValidSqlDateTime() = False Then
            XtraMessageBox.Show(ErrorsRes.WrongDateFormat, My.Application.Info.ProductName, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            DateEditStartDate.Focus()
            Return False
        End If

        If controller.[End].IsValidSqlDateTime() = False Then
            XtraMessageBox.Show(ErrorsRes.WrongDateFormat, My.Application.Info.ProductName, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            DateEditEnd.Focus()
            Return False
        End If

        If Not controller.AllDay Then
            controller.AllDay = False
        End If

        If controller.LabelKey Is Nothing Then
            controller.LabelKey = 0
        End If

        If controller.StatusKey Is Nothing Then
            controller.StatusKey = 0
        End If

        If controller.ResourceId Is Nothing Then
            XtraMessageBox.Show(My.Resources.Resources.ResourceMissing, My.Application.Info.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If controller.ResourceIds Is Nothing Then
            XtraMessageBox.Show(My.Resources.Resources.ResourceMissing, My.Application.Info.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If ImageComboBoxEditLabels.SelectedItem Is Nothing Then
            XtraMessageBox.Show(My.Resources.Resources.LabelMissing, My.Application.Info.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ImageComboBoxEditLabels.Focus()
            Return False
        End If

        Return True
    End Function

    Public Sub SetIsDeletedProperty()
        m_IsDeleted = False
    End Sub

    ''' <summary>
    ''' A later end date passes regardless of times. An earlier end date fails. On equal dates, the
    ''' start time must not be later, e.g. 15:00 to 14:00 is rejected while 14:00 to 14:00 passes.
    ''' </summary>
    Private Function ValidateData() As Boolean
        If (DateEditEnd.DateTime < DateEditStartDate.DateTime) Or
                (DateEditEnd.DateTime = DateEditStartDate.DateTime And TimeEditStart.Time > TimeEditEndTime.Time) Then
            XtraMessageBox.Show(My.Resources.Resources.Message_StartEndDate, LanguageLib.AppName, MessageBoxButtons.OK,
                                MessageBoxIcon.Exclamation)
            DateEditEnd.Focus()
            Return False
        End If

        Return True
    End Function


    Private Sub BindLinkedAppointmentsToMenus(ByVal pLinkedAppointments As String)
    End Sub

    Private Sub LinkedAppointmentBarItem_Click(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
    End Sub

    ''' <summary>
    ''' Scans every appointment in the storage and returns the first whose ID custom field,
    ''' converted with CInt, equals Id. With no match it returns Nothing.
    ''' </summary>
    Private Function FindAppointmentById(Id As Integer) As Appointment
        For Each app As Appointment In control.Storage.Appointments.Items
            If CInt(app.CustomFields.Item("ID")) = Id Then Return (app)
        Next

        Return (Nothing)
    End Function

    ''' <summary>
    ''' Hides both the info label and its close label, so neither is left on screen without the
    ''' other.
    ''' </summary>
    Private Sub SimpleLabelItemCloseInfo_Click(sender As Object,
                                               e As EventArgs)
        SimpleLabelItemInfo.Visibility = LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = LayoutVisibility.Never
    End Sub

    ''' <summary>
    ''' Saves first and returns with the form unchanged if saving fails. Otherwise a copy carrying
    ''' the linked-appointment list replaces apt, and a new controller is built over that copy
    ''' before UpdateForm runs, because UpdateForm reads everything from the controller.
    ''' </summary>
    Private Sub DropDownButtonLinkedAppointments_Click(sender As Object,
                                                       e As EventArgs)
        If Not SaveAppointment() Then Return

        Dim noapt As Appointment = apt.Copy()
        With noapt
            .CustomFields.Item("LinkedAppointments") = SetLinkedAppointments()
        End With


        apt = noapt

        controller = New MyAppointmentFormController(control, apt)
        control.ActiveView.SelectAppointment(apt)

        UpdateForm()
    End Sub
End Class

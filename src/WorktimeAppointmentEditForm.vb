' Edits one worktime appointment of a DevExpress scheduler in a modal dialog. The constructor
' wraps the appointment in a form controller, fills the label combo and copies the controller's
' values into the editors. The start and end editors write back to the controller as they change;
' subject, description, location, status, label and resources are copied only when OK passes
' validation. A suspend counter shared by every update path stops the form's own editor changes
' from re-entering the change handlers. An appointment whose only resource is ResourceEmpty is
' treated as the default worktime: it gets a default subject, its resource, status and label
' editors are locked, and the resource check is skipped.
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler
Imports Torritix.Common
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports DevExpress.Utils.Extensions
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Public Class WorktimeAppointmentEditForm

    ''' <summary>
    ''' Set once in the constructor from LicenseManager, true only while the form is hosted by the
    ''' designer.
    ''' </summary>
    Private m_IsDesignMode As Boolean = False
    Private control As SchedulerControl
    Private apt As Appointment
    ''' <summary>
    ''' Set by the caller to open the recurrence dialog as soon as the form is first activated;
    ''' cleared after its first use.
    ''' </summary>
    Private openRecurrenceForm As Boolean = False

    ''' <summary>
    ''' Nesting depth of SuspendUpdate calls. While it is above zero the change handlers and
    ''' UpdateIntervalControls do nothing.
    ''' </summary>
    Private suspendUpdateCount As Integer
    ' Nested classes
    Public Class MyAppointmentFormController
        Inherits AppointmentFormController

        ' Methods
        Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment)
            MyBase.New(control, apt)
        End Sub

        ''' <summary>
        ''' Returns True when the base controller reports a change; otherwise the function ends
        ''' without a Return and yields the Boolean default, False.
        ''' </summary>
        Public Overrides Function IsAppointmentChanged() As Boolean
            If MyBase.IsAppointmentChanged() Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Empty override, so nothing runs at this step when changes are applied.
        ''' </summary>
        Protected Overrides Sub ApplyCustomFieldsValues()
        End Sub

    End Class


    Private controller As MyAppointmentFormController
    Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment, ByVal openRecurrenceForm As Boolean)
        MyBase.New()
        Me.openRecurrenceForm = openRecurrenceForm
        ' The controller must exist before the next line, which reads its ResourceIds to decide
        ' whether this is the default worktime.
        controller = New MyAppointmentFormController(control, apt)
        Me.apt = apt
        Me.control = control
        m_DefaultWorktimeAppointment = ChechIsDefaultWorktimeAppointment()

        ' This call is required by the Windows Form Designer.
        SuspendUpdate()
        InitializeComponent()
        ' The counter is raised around InitializeComponent so that values set by the designer code
        ' do not fire the EditValueChanged handlers before the controller is wired in.
        m_IsDesignMode = (System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime)
        ResumeUpdate()

        ' Add any initialization after the InitializeComponent() call.
        CreateCustomLabels()
        ' Labels are created first so that SetLabel inside UpdateForm can find the appointment's
        ' label among the combo items.
        UpdateForm()
    End Sub

    Private Sub SimpleButtonRecurrence_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonRecurrence.Click
        OnRecurrenceButton()
    End Sub

    Private Sub OnRecurrenceButton()
        ShowRecurrenceForm()
    End Sub
    Private Sub ShowRecurrenceForm()
        If Not control.SupportsRecurrence Then
            Return
        End If
        ' The copy is kept so that, after the recurrence dialog, the form is refreshed only when
        ' the edited appointment actually changed.
        Dim editedAppointmentCopy As Appointment = controller.EditedAppointmentCopy
        Dim editedPattern As Appointment = controller.EditedPattern
        Dim tempAppointment As Appointment = controller.PrepareToRecurrenceEdit()
        Dim recurrenceForm As AppointmentRecurrenceForm = New AppointmentRecurrenceForm(tempAppointment, control.OptionsView.FirstDayOfWeek, controller)
        recurrenceForm.LookAndFeel.ParentLookAndFeel = Me.LookAndFeel.ParentLookAndFeel
        Dim result As DialogResult = recurrenceForm.ShowDialog(Me)
        recurrenceForm.Dispose()
        ' Abort from the recurrence dialog removes the recurrence and OK applies the edited
        ' pattern. Any other result leaves the controller as it was, but the interval editors are
        ' refreshed in every case.
        If result = DialogResult.Abort Then
            controller.RemoveRecurrence()
        ElseIf result = DialogResult.OK Then
            controller.ApplyRecurrence(tempAppointment)
            If Not controller.EditedAppointmentCopy.Equals(editedAppointmentCopy) Then
                UpdateForm()
            End If
        End If
        UpdateIntervalControls()
    End Sub

    Private Sub DateEditStartDate_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateEditStartDate.EditValueChanged
        If IsUpdateSuspended Then Return
        ' Joins the date part of the date editor with the time of day of the time editor. For
        ' example, 10 Mar and 09:30 give 10 Mar 09:30. The interval editors are then reloaded from
        ' the controller, which may have moved the end.
        controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        UpdateIntervalControls()
    End Sub

    Private Sub TimeEditStart_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeEditStart.EditValueChanged
        If IsUpdateSuspended Then Return
        controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        UpdateIntervalControls()
    End Sub

    Private Sub DateEditEnd_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateEditEnd.EditValueChanged
        If IsUpdateSuspended Then Return
        ' An end before the start is rejected by putting the controller's current end date back
        ' into the editor, so the controller never holds an inverted interval from this path.
        If IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            DateEditEnd.EditValue = controller.DisplayEnd.Date
        End If
    End Sub

    Private Sub TimeEditEndTime_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeEditEndTime.EditValueChanged
        If IsUpdateSuspended Then Return
        If IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            ' The time of day is wrapped in a Date built from its ticks, which is the form the
            ' TimeEdit expects here. For example, with start 10 Mar 09:00, entering 08:30 on the
            ' same day reverts the end time.
            TimeEditEndTime.EditValue = New Date(controller.DisplayEnd.TimeOfDay.Ticks)
        End If
    End Sub

    ''' <summary>
    ''' Compares the full start and end built from the four editors. Equal values count as valid, so
    ''' a zero-length interval is allowed.
    ''' </summary>
    Private Function IsIntervalValid() As Boolean
        Dim startDate As DateTime = DateEditStartDate.DateTime + TimeEditStart.Time.TimeOfDay
        Dim endDate As DateTime = DateEditEnd.DateTime + TimeEditEndTime.Time.TimeOfDay
        Return (endDate >= startDate)
    End Function

    Private Sub TextEditSubject_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextEditSubject.TextChanged
    End Sub

    Protected ReadOnly Property StorageAppointments() As AppointmentStorage
        Get
            Return control.Storage.Appointments
        End Get
    End Property

    ' Synchronization
    Protected Sub SuspendUpdate()
        ' Calls may nest; each SuspendUpdate needs a matching ResumeUpdate before the handlers
        ' become active again.
        suspendUpdateCount += 1
    End Sub

    Protected Sub ResumeUpdate()
        ' The counter never goes below zero, so an unmatched ResumeUpdate does nothing.
        If suspendUpdateCount > 0 Then
            suspendUpdateCount -= 1
        End If
    End Sub

    Protected ReadOnly Property IsUpdateSuspended() As Boolean
        Get
            Return suspendUpdateCount > 0
        End Get
    End Property

    ' Update form
    Private Sub UpdateForm()
        ' Suspended for the whole refresh so that setting each editor does not push half-updated
        ' values back into the controller.
        SuspendUpdate()
        Try
            SetFormTitle(controller.Subject)

            ' An empty subject is replaced by a resource text, chosen by whether this is the
            ' default worktime, so the field passes the required-subject check.
            If controller.Subject = String.Empty Then
                If m_DefaultWorktimeAppointment Then
                    TextEditSubject.Text = My.Resources.DefaultWorktime
                Else
                    TextEditSubject.Text = My.Resources.Worktime
                End If
            Else
                TextEditSubject.Text = controller.Subject
            End If

            MemoEditDescription.Text = controller.Description
            ' The status editor always starts at Busy, whatever status the appointment had.
            AppointmentStatusEdit1.Status = Me.StorageAppointments.Statuses.GetById(Torritix.Common.DevTypes.AppointmentStatus.Busy)

            ImageComboBoxEditLabels.EditValue = SetLabel(controller.LabelKey)
            DateEditStartDate.DateTime = controller.DisplayStart.Date
            DateEditEnd.DateTime = controller.DisplayEnd.Date
            TimeEditStart.Time = New Date(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.Time = New Date(controller.DisplayEnd.TimeOfDay.Ticks)
            TextEditLocation.Text = controller.Location
            AppointmentStatusEdit1.Storage = control.Storage
            AppointmentResourcesEdit1.SchedulerControl = control
            AppointmentResourcesEdit1.ResourceIds.Clear()
            AppointmentResourcesEdit1.ResourceIds.AddRange(controller.ResourceIds)


            ' For the default worktime the resource, status and label editors are disabled. They
            ' are never re-enabled, because the flag is fixed in the constructor.
            If m_DefaultWorktimeAppointment Then

                AppointmentResourcesEdit1.Enabled = False
                AppointmentStatusEdit1.Enabled = False
                ImageComboBoxEditLabels.Enabled = False

            End If

        Finally
            ResumeUpdate()
        End Try

        ' Called after ResumeUpdate because UpdateIntervalControls returns at once while updates
        ' are suspended.
        UpdateIntervalControls()

    End Sub

    ''' <summary>
    ''' Finds the combo item whose label has the given ID and returns that label object. It returns
    ''' Nothing when the key is not an Integer or when no item matches.
    ''' </summary>
    Private Function SetLabel(ByVal vLabelID As Object) As tbl_RosterLabel
        If Not TypeOf vLabelID Is Integer Then Return Nothing

        For Each imItem As ImageComboBoxItem In ImageComboBoxEditLabels.Properties.Items
            If DirectCast(imItem.Value, tbl_RosterLabel).col_LabelID = CInt(vLabelID) Then
                Return DirectCast(imItem.Value, tbl_RosterLabel)
            End If
        Next

        Return Nothing
    End Function


    Private m_BaseFormTitle As String = Nothing

    Private Sub SetFormTitle(ByVal Title As String)
        ' The designer title is captured on the first call so that repeated calls do not stack
        ' prefixes. For example, subject "Shift A" with base title "Appointment" gives "Shift A -
        ' Appointment". An empty subject leaves the title as it is.
        If m_BaseFormTitle Is Nothing Then m_BaseFormTitle = Me.Text
        If Not String.IsNullOrEmpty(Title) Then
            Me.Text = String.Format("{0} - {1}", Title, m_BaseFormTitle)
        End If
    End Sub

    ' Update interval controls
    Protected Overridable Sub UpdateIntervalControls()
        ' Skipped when a caller already holds the suspension, since that caller is expected to
        ' refresh the interval editors itself.
        If IsUpdateSuspended Then Return
        SuspendUpdate()
        Try
            DateEditStartDate.EditValue = controller.DisplayStart.Date
            DateEditEnd.EditValue = controller.DisplayEnd.Date
            TimeEditStart.EditValue = New Date(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.EditValue = New Date(controller.DisplayEnd.TimeOfDay.Ticks)
            ' For all-day appointments the time editors are hidden and disabled, and only the
            ' dates are shown.
            TimeEditStart.Visible = Not controller.AllDay
            TimeEditEndTime.Visible = Not controller.AllDay
            TimeEditStart.Enabled = Not controller.AllDay
            TimeEditEndTime.Enabled = Not controller.AllDay
        Finally
            ResumeUpdate()
        End Try
    End Sub

    ' Update appointment status
    Private Sub UpdateAppointmentStatus()
        Dim editValue As AppointmentStatus = AppointmentStatusEdit1.Status
        ' The controller may return a different status for the current one; the editor is written
        ' only when the two differ.
        Dim newEditValue As AppointmentStatus = controller.UpdateAppointmentStatus(editValue)
        If Not newEditValue.Equals(editValue) Then
            AppointmentStatusEdit1.Status = newEditValue
        End If
    End Sub


    ' OK Button click handler
    Private Sub SimpleButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonOk.Click
        If Not AppointmentFormInputValidates() Then Return
        ' The conflict check runs here before saving, and SaveAppointment repeats it, so a
        ' conflict stops the save on either path.
        If controller.IsConflictResolved() = False Then Return
        SaveAppointment()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub SaveAppointment()
        If controller.IsConflictResolved() = False Then
            Return
        End If

        ' Fields are copied in this order with ApplyChanges last, so the controller commits only
        ' after every editor value is in place; the start is set before the end.
        controller.Subject = TextEditSubject.Text
        controller.Description = MemoEditDescription.Text
        controller.Location = TextEditLocation.Text
        controller.SetStatus(AppointmentStatusEdit1.Status)
        ' Needs a selected item whose col_LabelID holds a value. CreateCustomLabels selects index
        ' 0. With no selected item the label key is left as it is.
        If ImageComboBoxEditLabels.SelectedItem IsNot Nothing Then
            controller.LabelKey = DirectCast(DirectCast(ImageComboBoxEditLabels.SelectedItem, ImageComboBoxItem).Value, tbl_RosterLabel).col_LabelID.Value
        End If
        controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay

        ' Resources are replaced wholesale rather than merged, so any removed in the editor are
        ' dropped.
        controller.ResourceIds.Clear()
        controller.ResourceIds.AddRange(AppointmentResourcesEdit1.ResourceIds)

        controller.ApplyChanges()
    End Sub

    Private Function AppointmentFormInputValidates() As Boolean
        If String.IsNullOrEmpty(TextEditSubject.Text) Then
            ' Verifica soggetto calendario
            XtraMessageBox.Show(ErrorsRes.SubjectRequired, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        ElseIf DateEditEnd.DateTime < DateEditStartDate.DateTime Or (DateEditEnd.DateTime = DateEditStartDate.DateTime And TimeEditStart.Time > TimeEditEndTime.Time) Then
            ' Verifica data inizio appuntamento
            XtraMessageBox.Show(My.Resources.Message_StartEndDate, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            DateEditEnd.Focus()
            Return False

        Else
            ' The default worktime skips the resource check, because its single resource is
            ' ResourceEmpty by definition.
            If Not m_DefaultWorktimeAppointment Then
                If AppointmentResourcesEdit1.ResourceIds.Count = 0 Then
                    XtraMessageBox.Show(My.Resources.ResourceMissing, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                ElseIf AppointmentResourcesEdit1.ResourceIds.Count = 1 AndAlso (TypeOf AppointmentResourcesEdit1.ResourceIds(0) Is ResourceEmpty) Then
                    XtraMessageBox.Show(My.Resources.ResourceMissing, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
            End If

            Return True
        End If
    End Function


    ' Cancel Button click handler
    Private Sub SimpleButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ' Delete Button click handler
    Private Sub SimpleButtonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonDelete.Click
        ' The controller performs the deletion; the form then closes without setting a
        ' DialogResult.
        controller.DeleteAppointment()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Linear scan of the storage by the "ID" custom field, returning the first match or Nothing.
    ''' CInt turns a missing ID into 0, so such appointments match an Id of 0.
    ''' </summary>
    Private Function FindAppointmentById(ByVal Id As Integer) As Appointment

        For Each itmApt As Appointment In control.Storage.Appointments.Items
            If CInt(itmApt.CustomFields("ID")) = Id Then
                Return itmApt
            End If
        Next

        Return Nothing
    End Function

    Private Sub SimpleLabelItemCloseInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleLabelItemCloseInfo.Click
        ' Hides both the info text and its close label together.
        SimpleLabelItemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Sub

    Private Sub CreateCustomLabels()

        Dim imageList As New ImageList

        Dim colCustLabels As List(Of tbl_RosterLabel) = LabelHandler.GetCustomLabels(Enumerators.LabelType.EmployeeWorktime)

        Dim emptyLabel As tbl_RosterLabel = LabelHandler.CreateEmptyLabel()
        ' The empty label goes first, with image index 0. Custom labels follow at iCnt + 1, so
        ' each item's image index matches its position in imageList.
        Dim cbiElemen As ImageComboBoxItem = New ImageComboBoxItem(emptyLabel.col_DisplayName, emptyLabel, 0)
        imageList.Images.Add(LabelHandler.GetLabelImage(emptyLabel))
        ImageComboBoxEditLabels.Properties.Items.Add(cbiElemen)

        For iCnt As Integer = 0 To colCustLabels.Count - 1
            Dim objLabel As tbl_RosterLabel = colCustLabels(iCnt)
            Dim cbi As ImageComboBoxItem = New ImageComboBoxItem(objLabel.col_DisplayName, objLabel, iCnt + 1)
            imageList.Images.Add(LabelHandler.GetLabelImage(objLabel))
            ImageComboBoxEditLabels.Properties.Items.Add(cbi)
        Next

        ImageComboBoxEditLabels.Properties.SmallImages = imageList
        ' The empty label is selected as the default; UpdateForm later replaces it with the
        ' appointment's own label when one matches.
        ImageComboBoxEditLabels.SelectedIndex = 0

    End Sub

    'variabile per memorizzare l'informazione su turno di defautl
    Private m_DefaultWorktimeAppointment As Boolean = False

    Private Function ChechIsDefaultWorktimeAppointment() As Boolean

        ' An appointment is treated as the default worktime exactly when its only resource is
        ' ResourceEmpty.
        If controller.ResourceIds.Count = 1 AndAlso (TypeOf controller.ResourceIds(0) Is ResourceEmpty) Then
            Return True
        End If

        Return False

    End Function

    Private Sub WorktimeAppointmentEditForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        TextEditLocation.Focus()
        If openRecurrenceForm Then
            ' The flag is cleared before the dialog opens, so the Activated event that follows
            ' when the recurrence dialog closes does not open it again.
            openRecurrenceForm = False
            OnRecurrenceButton()
            Return
        End If
    End Sub

    Private Sub TimeEditStart_Spin(sender As Object, e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles TimeEditStart.Spin
        Dim control As TimeEdit = DirectCast(sender, TimeEdit)
        Try
            If e.IsSpinUp Then
                ' Each spin step moves the time by 15 minutes, for example 09:50 up to 10:05.
                ' Setting Handled stops the editor's own spin step from also applying.
                control.Time = control.Time.AddMinutes(15)
            Else
                control.Time = control.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TimeEditEndTime_Spin(sender As Object, e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles TimeEditEndTime.Spin
        Dim control As TimeEdit = DirectCast(sender, TimeEdit)
        Try
            If e.IsSpinUp Then
                ' Same 15-minute step as the start time, applied to the end time.
                control.Time = control.Time.AddMinutes(15)
            Else
                control.Time = control.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub
End Class

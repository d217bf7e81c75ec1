' Connects the appointment edit form's editors to a scheduler appointment controller, which holds
' the edited values. The constructor builds the data context and controller and subscribes to
' deletion notices. It then initializes the designer controls while updates are suspended, and
' after that sets up the lookups, SMS, labels, form contents and permissions in that order. Date
' and time editors write start and end values into the controller unless updates are suspended,
' and an end that would come before the start is reverted. The recurrence dialog edits a prepared
' copy, and its result decides whether recurrence is applied, removed or left alone.
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Data.Helpers
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Journal
Imports Torritix.Data
Imports Torritix.Security
Imports DevExpress.XtraEditors

Partial Public Class CustomerAppointmentEditForm
    Inherits Journal.BaseForm

    Private m_CustomerService As New CustomerService()
    Private m_IsDesignMode As Boolean = False
    ''' <summary>
    ''' When set, the first Activated event opens the recurrence dialog once, so the form can open
    ''' straight into recurrence editing.
    ''' </summary>
    Private openRecurrenceForm As Boolean = False
    Private m_ShowMessageOnSendSmsChanged As Boolean = True

    Protected ReadOnly Property StorageAppointments As DevExpress.XtraScheduler.AppointmentStorage
        Get
            Return control.Storage.Appointments
        End Get
    End Property
    Protected ReadOnly Property IsUpdateSuspended As Boolean
        Get
            ' True while at least one SuspendUpdate call has not yet been matched by a
            ' ResumeUpdate.
            Return suspendUpdateCount > 0
        End Get
    End Property

    Private m_IsDeleted As Boolean = True
    Private m_DeletedLabels As New List(Of tbl_RosterLabel)
    Private m_IsFreeTextAppointment As Boolean = False
    Public MedicalRecordAction As Enumerators.MedicalRecordAction = Enumerators.MedicalRecordAction.NoAction
    ''' <summary>
    ''' Captured when the form object is created, so it is the context of the constructing thread,
    ''' and may be Nothing if that thread has none installed.
    ''' </summary>
    Private m_SynchronizationContext As System.Threading.SynchronizationContext = System.Threading.SynchronizationContext.Current
    Private m_labels As New List(Of tbl_RosterLabel)
    Private m_labelID As Integer = 0

    Public Property OnAppointmentInserted As Action(Of Integer)

    Public Sub New(control As DevExpress.XtraScheduler.SchedulerControl, apt As DevExpress.XtraScheduler.Appointment, openRecurrenceForm As Boolean)

        ' The controller and appointment are assigned before InitializeComponent, because editor
        ' change handlers read them.
        m_Context = New TorriTixDataContext()
        Me.openRecurrenceForm = openRecurrenceForm
        Me.controller = New MyAppointmentFormController(control, apt)
        Me.apt = apt
        Me.control = control
        AddHandler InterScheduleCommunication.IsAppointmentDeleted, AddressOf SetIsDeletedProperty

        ' Designer initialization can raise EditValueChanged on the date and time editors, and
        ' suspension stops those handlers from writing half-initialized values into the
        ' controller.
        SuspendUpdate()
        InitializeComponent()
        m_IsDesignMode = System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime
        ResumeUpdate()

        InitLookups()

        InitSmsService()
        InitSmsHandler()
        CreateCustomLabels()
        ' UpdateForm runs after the lookups and custom labels exist, so the editors it fills are
        ' already configured.
        UpdateForm()
        SetPermissions()
        HideInfoMessage()

    End Sub

    Private Sub InitLookups()
        m_CustomerAndAnimalSearchHandler = New CustomerAndAnimalSearchHandler(SearchableLookUpEditCustomer, SearchableGridViewCustomer, PopupContainerEditAnimal, PopupContainerControlAnimal, ListViewAnimals, SimpleButtonPopupOK, SimpleButtonPopupCancel, Me)
        AddHandler CustomerAndAnimalSearchHandler.FillSubject, AddressOf FillSubject

        ' Adds the animal popup container to this form's Controls so the form hosts it.
        Me.Controls.Add(PopupContainerControlAnimal)

    End Sub

    Private Sub InitSmsHandler()

        If Not m_IsDesignMode Then
        End If
    End Sub

    Private Sub DisableControls()
        ' For an occurrence of a recurring series, resources cannot be changed individually here.
        If apt.IsRecurring AndAlso apt.IsOccurrence Then
            AppointmentResourcesEdit1.Enabled = False
        End If
        ' The skin's translation of the system Control color gives these text boxes the look of
        ' read-only fields under the current skin.
        Dim skin As DevExpress.Skins.Skin = DevExpress.Skins.CommonSkins.GetSkin(TextEditCreatedBy.LookAndFeel)
        TextEditCreatedBy.Properties.Appearance.BackColor = skin.TranslateColor(System.Drawing.SystemColors.Control)
        TextEditLastEditedBy.Properties.Appearance.BackColor = skin.TranslateColor(System.Drawing.SystemColors.Control)
        TextEditVisitRegistered.Properties.Appearance.BackColor = skin.TranslateColor(System.Drawing.SystemColors.Control)

        CType(AppointmentStatusEdit1.Properties, DevExpress.XtraEditors.Repository.RepositoryItemButtonEdit).Buttons(0).Visible = False
    End Sub

    Private Sub MyAppointmentEditForm_Activated(sender As Object, e As EventArgs)
        If Me.openRecurrenceForm Then
            ' The flag is cleared before the dialog opens because Activated fires again when the
            ' modal dialog closes, and without this the dialog would reopen.
            Me.openRecurrenceForm = False
            OnRecurrenceButton()
        End If
    End Sub

    Private Sub SimpleButtonRecurrence_Click(sender As Object, e As EventArgs) Handles SimpleButtonRecurrence.Click
        OnRecurrenceButton()
        HideInfoMessage()
    End Sub
    Private Sub OnRecurrenceButton()
        ShowRecurrenceForm()
    End Sub
    Private Sub ShowRecurrenceForm()
        If Not control.SupportsRecurrence Then
            Return
        End If
        ' The snapshot is compared after the dialog, so the form is refreshed only when recurrence
        ' changed the appointment.
        Dim originalAppointment As DevExpress.XtraScheduler.Appointment = controller.EditedAppointmentCopy
        Dim originalPattern As DevExpress.XtraScheduler.Appointment = controller.EditedPattern
        ' The dialog works on this prepared appointment, not the live one, so Cancel leaves the
        ' controller untouched.
        Dim temp As DevExpress.XtraScheduler.Appointment = controller.PrepareToRecurrenceEdit()
        Dim form As New AppointmentRecurrenceForm(temp, control.OptionsView.FirstDayOfWeek, controller)
        form.LookAndFeel.ParentLookAndFeel = Me.LookAndFeel.ParentLookAndFeel
        Dim result As System.Windows.Forms.DialogResult = form.ShowDialog(Me)
        form.Dispose()
        ' Abort means the user removed recurrence, OK applies the edited pattern, and any other
        ' result changes nothing apart from refreshing the interval controls below.
        If result = Windows.Forms.DialogResult.Abort Then
            controller.RemoveRecurrence()
        ElseIf result = Windows.Forms.DialogResult.OK Then
            controller.ApplyRecurrence(temp)
            If Not controller.EditedAppointmentCopy.Equals(originalAppointment) Then
                UpdateForm()
            End If
        End If
        UpdateIntervalControls()
    End Sub
    Private Sub TimeEditStart_EditValueChanged(sender As Object, e As EventArgs) Handles TimeEditStart.EditValueChanged
        If Not IsUpdateSuspended Then
            ' The date part and the time of day are combined, so a date at midnight plus a time of
            ' 09:30 gives that day at 09:30.
            controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If
        UpdateIntervalControls()
    End Sub
    Private Sub DateEditStartDate_EditValueChanged(sender As Object, e As EventArgs) Handles DateEditStartDate.EditValueChanged
        If Not IsUpdateSuspended Then
            controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If
        UpdateIntervalControls()
    End Sub
    Private Sub DateEditEnd_EditValueChanged(sender As Object, e As EventArgs) Handles DateEditEnd.EditValueChanged
        If IsUpdateSuspended Then
            Return
        End If

        ' An end earlier than the start is not accepted, and the editor is reset to the
        ' controller's current end date instead.
        If Me.IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            DateEditEnd.EditValue = controller.DisplayEnd.Date
        End If
    End Sub
    Private Sub TimeEditEndTime_EditValueChanged(sender As Object, e As EventArgs) Handles TimeEditEndTime.EditValueChanged
        If IsUpdateSuspended Then
            Return
        End If

        If Me.IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            ' New Date(ticks) builds a value on the minimum date that carries only the time, so a
            ' controller end of 14:45 puts 14:45 back in the editor.
            TimeEditEndTime.EditValue = New Date(controller.DisplayEnd.TimeOfDay.Ticks)
        End If
    End Sub
    Private Function IsIntervalValid() As Boolean
        Dim displayStart As DateTime = Me.DateEditStartDate.DateTime + Me.TimeEditStart.Time.TimeOfDay
        Dim displayEnd As DateTime = Me.DateEditEnd.DateTime + Me.TimeEditEndTime.Time.TimeOfDay

        ' Equal start and end count as valid, so a zero-length appointment is allowed, whereas an
        ' end of 09:45 against a start of 10:00 on the same day is rejected.
        Return displayEnd >= displayStart
    End Function
    Private Sub TimeEditStart_Spin(sender As Object, e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles TimeEditStart.Spin
        Dim scheduleTimeEdit As DevExpress.XtraEditors.TimeEdit = DirectCast(sender, DevExpress.XtraEditors.TimeEdit)
        Try
            ' Replaces the default spin step with 15 minutes and does not round to the grid, so
            ' 09:50 spun up becomes 10:05. Handled stops the built-in spin from also applying.
            If e.IsSpinUp Then
                scheduleTimeEdit.Time = scheduleTimeEdit.Time.AddMinutes(15)
            Else
                scheduleTimeEdit.Time = scheduleTimeEdit.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception

        End Try

    End Sub
    Private Sub TimeEditEndTime_Spin(sender As Object, e As DevExpress.XtraEditors.Controls.SpinEventArgs) Handles TimeEditEndTime.Spin
        Dim scheduleTimeEdit As DevExpress.XtraEditors.TimeEdit = DirectCast(sender, DevExpress.XtraEditors.TimeEdit)

        Try
            If e.IsSpinUp Then
                scheduleTimeEdit.Time = scheduleTimeEdit.Time.AddMinutes(15)
            Else
                scheduleTimeEdit.Time = scheduleTimeEdit.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception

        End Try

    End Sub
    Private Sub TextEditSubject_TextChanged(sender As Object, e As EventArgs)
        SetFormTitle(TextEditSubject.Text)
    End Sub
    Private Sub CheckEditReminder_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditReminder.CheckedChanged
        If CheckEditReminder.Checked Then
            DurationEdit1.Enabled = True
            controller.HasReminder = True
        Else
            ' Setting the duration to zero raises DurationEdit1_EditValueChanged, which returns
            ' early on zero, so clearing the reminder does not switch it back on.
            DurationEdit1.Duration = TimeSpan.Zero
            DurationEdit1.Enabled = False
            controller.ReminderTimeBeforeStart = TimeSpan.Zero
            controller.HasReminder = False
        End If
    End Sub

    Private Sub DurationEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles DurationEdit1.EditValueChanged
        ' MinValue and zero are treated as no reminder, so only a positive duration marks the
        ' controller as having one.
        If DurationEdit1.Duration = TimeSpan.MinValue OrElse DurationEdit1.Duration = TimeSpan.Zero Then
            Return
        End If
        controller.HasReminder = True
        controller.ReminderTimeBeforeStart = New TimeSpan(DurationEdit1.Duration.Ticks)
    End Sub

    Protected Sub SuspendUpdate()
        suspendUpdateCount += 1
    End Sub
    Protected Sub ResumeUpdate()
        ' The guard stops the counter going below zero, so an extra Resume has no effect, while
        ' nested Suspend calls each need their own Resume.
        If suspendUpdateCount > 0 Then
            suspendUpdateCount -= 1
        End If
    End Sub
End Class

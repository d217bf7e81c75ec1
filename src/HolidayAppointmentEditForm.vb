' Edits a holiday as an all-day scheduler appointment, working through a controller that wraps the
' appointment. The constructor normalises the controller's range to whole days, and UpdateForm
' then loads the subject, description, status and dates into the editors. On OK, SaveAppointment
' writes the editors back to the controller, forces the appointment to all-day with no resources,
' and applies the changes. A suspension counter stops editor change events from writing back into
' the controller while the form is setting those editors itself. The recurrence dialog can be
' opened from a button, or once automatically on the first activation.
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports System.ComponentModel
Imports Torritix.Common
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources

Public Class HolidayAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

#Region "Fields"

    Private m_IsDesignMode As Boolean = False
    Dim control As SchedulerControl
    Dim apt As Appointment

    ''' <summary>
    ''' When True, the first Activated event opens the recurrence dialog and clears this flag.
    ''' </summary>
    Dim openRecurrenceForm As Boolean = False
    ''' <summary>
    ''' Nesting depth of SuspendUpdate calls. While it is above zero, the date editor handlers leave
    ''' the controller untouched.
    ''' </summary>
    Dim suspendUpdateCount As Integer

    ''' <summary>
    ''' Controller subclass whose custom-field step is overridden with an empty body. The change
    ''' check simply returns the base result.
    ''' </summary>
    Public Class MyAppointmentFormController
        Inherits AppointmentFormController
        Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment)
            MyBase.New(control, apt)
        End Sub


        Public Overrides Function IsAppointmentChanged() As Boolean
            If MyBase.IsAppointmentChanged Then
                Return True
            End If
            Return False
        End Function

        Protected Overrides Sub ApplyCustomFieldsValues()
        End Sub

    End Class


    Dim OriginalAppointment As Appointment



    Dim controller As MyAppointmentFormController

#End Region

#Region "Properties"
    ''' <summary>
    ''' Storage of the scheduler control. UpdateForm takes the status list from it.
    ''' </summary>
    Protected ReadOnly Property StorageAppointments() As AppointmentStorage
        Get
            Return control.Storage.Appointments
        End Get
    End Property
    Protected ReadOnly Property IsUpdateSuspended() As Boolean
        Get
            Return suspendUpdateCount > 0
        End Get
    End Property
#End Region
    ''' <summary>
    ''' The controller and fields are set before InitializeComponent, and updates stay suspended
    ''' around it. As a result, editor change events raised during designer setup leave the
    ''' controller unchanged.
    ''' </summary>
    Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment, ByVal openRecurrenceForm As Boolean)
        With Me
            .openRecurrenceForm = openRecurrenceForm
            Me.controller = New MyAppointmentFormController(control, apt)

            Me.apt = apt
            Me.control = control
            SuspendUpdate()
            InitializeComponent()

            m_IsDesignMode = LicenseManager.UsageMode = LicenseUsageMode.Designtime

            ResumeUpdate()
            ' Widens the range to whole days. For example, a start at 14:30 becomes 00:00 of that
            ' day, and an end at 09:00 becomes 23:59:59 of its day.
            Controller.DisplayStart = Controller.DisplayStart.Date + New TimeSpan(0, 0, 0)
            Controller.DisplayEnd = Controller.DisplayEnd.Date + New TimeSpan(23, 59, 59)

            ' Runs after ResumeUpdate because UpdateForm suspends and resumes on its own.
            UpdateForm()

        End With
    End Sub


    Private Sub SimpleButtonRecurrence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonRecurrence.Click
        OnRecurrenceButton()
    End Sub

    Private Sub OnRecurrenceButton()
        ShowRecurrenceForm()
    End Sub

    ''' <summary>
    ''' Does nothing if the control has no recurrence support. The edited copy is captured before
    ''' the dialog so it can be compared afterwards.
    ''' </summary>
    Private Sub ShowRecurrenceForm()
        If Not control.SupportsRecurrence Then
            Return
        End If

        Dim origin As Appointment = controller.EditedAppointmentCopy
        Dim pattern As Appointment = controller.EditedPattern

        Dim apt As Appointment = controller.PrepareToRecurrenceEdit()
        Dim form As New AppointmentRecurrenceForm(apt, control.OptionsView.FirstDayOfWeek, controller)

        form.LookAndFeel.ParentLookAndFeel = LookAndFeel.ParentLookAndFeel

        Dim result As DialogResult = form.ShowDialog(Me)
        ' The result is held in a local, so the dialog can be disposed before it is acted on.
        form.Dispose()

        ' Abort removes the recurrence. OK applies it and refreshes the form only when the edited
        ' copy differs from the snapshot. Any other result changes nothing.
        If result = System.Windows.Forms.DialogResult.Abort Then
            controller.RemoveRecurrence()
        ElseIf result = System.Windows.Forms.DialogResult.OK Then
            controller.ApplyRecurrence(apt)
            If controller.EditedAppointmentCopy.Equals(origin) = False Then
                UpdateForm()
            End If
        End If
    End Sub
    Private Sub TextEditSubject_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEditSubject.TextChanged

    End Sub

    ''' <summary>
    ''' Hides the info label and its close link together.
    ''' </summary>
    Private Sub SimpleLabelItemCloseInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleLabelItemCloseInfo.Click
        SimpleLabelItemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Sub

#Region "Date Time Editors"
    ''' <summary>
    ''' A user change sets the start to midnight of the chosen date. UpdateIntervalControls then
    ''' reloads both editors from the controller.
    ''' </summary>
    Private Sub DateEditStartDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateEditStartDate.EditValueChanged

        If Not IsUpdateSuspended Then
            Controller.DisplayStart = DateEditStartDate.DateTime.Date
        End If

        UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' Mirrors the start-date handler and uses only the date part of the start editor.
    ''' </summary>
    Private Sub TimeEditStart_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsUpdateSuspended Then
            Controller.DisplayStart = DateEditStartDate.DateTime.Date
        End If

        UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' The end is accepted only if it is not before the start; otherwise the editor reverts to the
    ''' controller's end date. Unlike the constructor, this sets the end to midnight of the chosen
    ''' day.
    ''' </summary>
    Private Sub DateEditEndDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DateEditEndDate.EditValueChanged
        If IsUpdateSuspended Then
            Return
        End If
        If IsIntervalValid() Then
            Controller.DisplayEnd = DateEditEndDate.DateTime.Date
        Else
            DateEditEndDate.EditValue = Controller.DisplayEnd.Date
        End If
    End Sub

    Private Sub TimeEditEnd_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If IsUpdateSuspended Then
            Return
        End If
        If IsIntervalValid() Then
            Controller.DisplayEnd = DateEditEndDate.DateTime.Date
        Else
        End If
    End Sub

    ''' <summary>
    ''' Equal values count as valid, so a start and end on the same day pass as a one-day holiday.
    ''' </summary>
    Private Function IsIntervalValid() As Boolean
        Dim startDateTime As DateTime = DateEditStartDate.DateTime
        Dim endDateTime As DateTime = DateEditEndDate.DateTime
        Return endDateTime >= startDateTime
    End Function

    ''' <summary>
    ''' Returns early while suspended. This matters because setting EditValue below fires the change
    ''' handlers again, and they would otherwise write back into the controller.
    ''' </summary>
    Protected Overridable Sub UpdateIntervalControls()
        If IsUpdateSuspended Then
            Return
        End If

        SuspendUpdate()
        Try
            DateEditStartDate.EditValue = Controller.DisplayStart.Date
            DateEditEndDate.EditValue = Controller.DisplayEnd.Date
        Finally
            ResumeUpdate()
        End Try
    End Sub

    Protected Sub SuspendUpdate()
        suspendUpdateCount += 1
    End Sub

    ''' <summary>
    ''' An unmatched call leaves the count at zero rather than making it negative.
    ''' </summary>
    Protected Sub ResumeUpdate()
        If suspendUpdateCount > 0 Then
            suspendUpdateCount -= 1
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Loads everything under suspension so the editor events it raises do not feed back. The date
    ''' editors receive date parts only.
    ''' </summary>
    Private Sub UpdateForm()
        SuspendUpdate()
        Try
            SetFormTitle(Controller.Subject)
            TextEditSubject.Text = Controller.Subject
            MemoEditDescription.Text = Controller.Description
            AppointmentStatusEdit1.Status = StorageAppointments.Statuses.GetById(3)
            DateEditStartDate.DateTime = Controller.DisplayStart.Date
            DateEditEndDate.DateTime = Controller.DisplayEnd.Date

            AppointmentStatusEdit1.Storage = control.Storage
        Finally
            ResumeUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' An empty title yields "Untitled - Appointment". In VB a Nothing string also compares equal
    ''' to String.Empty here.
    ''' </summary>
    Private Sub SetFormTitle(ByVal Title As String)
        Dim formatString As String = "{0} - {1}"
        Dim subject As String = "Untitled"
        Dim defaultCaption As String = "Appointment"
        If Title <> String.Empty Then
            subject = Title
        End If
        Text = String.Format(formatString, subject, defaultCaption)

    End Sub
    ''' <summary>
    ''' Assigns the status returned by the controller only when it differs from the current one.
    ''' </summary>
    Private Sub UpdateAppointmentStatus()
        Dim oldStatus As AppointmentStatus = AppointmentStatusEdit1.Status
        Dim newStatus As AppointmentStatus = controller.UpdateAppointmentStatus(oldStatus)
        If newStatus.Equals(oldStatus) = False Then
            AppointmentStatusEdit1.Status = newStatus
        End If
    End Sub


    ''' <summary>
    ''' Validation runs first, then the save. The conflict check is repeated so the dialog closes
    ''' with OK only once conflicts are resolved.
    ''' </summary>
    Private Sub SimpleButtonOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonOk.Click
        If Not AppointmentFormInputValidates() Then
            Return
        End If
        SaveAppointment()
        If Not controller.IsConflictResolved() Then
            Return
        End If
        DialogResult = DialogResult.OK
        Close()
    End Sub

#Region "SaverAppointment"
    Private Sub SaveAppointment()
        ' Applies nothing when conflicts are unresolved, and the OK handler then keeps the
        ' dialog open.
        controller.Subject = TextEditSubject.Text
        controller.Description = MemoEditDescription.Text
        controller.SetStatus(AppointmentStatusEdit1.Status)
        ' Every saved holiday is all-day, with start and end at midnight of the chosen dates.
        controller.AllDay = True

        controller.DisplayStart = DateEditStartDate.DateTime.Date
        controller.DisplayEnd = DateEditEndDate.DateTime.Date

        ' Clears the resource list, so the saved appointment is tied to no resource.
        controller.ResourceIds.Clear()

        If Not controller.IsConflictResolved() Then
            Return
        End If

        controller.ApplyChanges()

    End Sub

    Private Function ValidateData() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The subject check runs before the date order check. The first failure shows a message,
    ''' focuses the offending editor and stops.
    ''' </summary>
    Private Function AppointmentFormInputValidates() As Boolean
        If String.IsNullOrEmpty(TextEditSubject.Text) Then
            XtraMessageBox.Show(ErrorsRes.SubjectRequired, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextEditSubject.Focus()
            Return False
        ElseIf (DateEditEndDate.DateTime < DateEditStartDate.DateTime) Then
            XtraMessageBox.Show(My.Resources.Resources.Message_StartEndDate, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            DateEditEndDate.Focus()
            Return False
        End If

        Return True
    End Function


#End Region


    Private Sub SimpleButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonCancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Deletes immediately, with no confirmation, and closes with OK.
    ''' </summary>
    Private Sub SimpleButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonDelete.Click

        controller.DeleteAppointment()
        DialogResult = DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' Linear scan comparing each appointment's "ID" custom field. Returns Nothing when no
    ''' appointment matches.
    ''' </summary>
    Private Function FindAppointmentById(ByVal Id As Integer) As Appointment
        For Each candidate As Appointment In control.Storage.Appointments.Items
            If CType(candidate.CustomFields("ID"), Integer) = Id Then
                Return candidate
            End If
        Next

        Return Nothing
    End Function


    ''' <summary>
    ''' The flag is cleared before opening the dialog. Otherwise the Activated event raised when
    ''' that modal dialog closes would open it again.
    ''' </summary>
    Private Sub HolidayAppointmentEditForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If openRecurrenceForm Then
            openRecurrenceForm = False
            OnRecurrenceButton()
        End If
    End Sub

End Class

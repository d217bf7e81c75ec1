' Stand-in for the scheduler's forms and their controller: DevExpress.XtraScheduler.UI.AppointmentFormController (edits a copy and
' applies it through the storage), AppointmentRecurrenceForm, the default AppointmentForm, and DevExpress.XtraScheduler.Forms.RemindersForm.
Imports System.ComponentModel

Namespace DevExpress.XtraScheduler.UI

    Public Class AppointmentFormController
        Private ReadOnly m_Control As SchedulerControl
        Private ReadOnly m_Source As Appointment
        Private m_Copy As Appointment

        Public Sub New(control As SchedulerControl, apt As Appointment)
            m_Control = control
            m_Source = apt
            m_Copy = apt.Copy()
        End Sub

        Public ReadOnly Property Control As SchedulerControl
            Get
                Return m_Control
            End Get
        End Property
        Public ReadOnly Property Storage As SchedulerStorage
            Get
                Return If(m_Control IsNot Nothing, m_Control.Storage, Nothing)
            End Get
        End Property
        Public ReadOnly Property SourceAppointment As Appointment
            Get
                Return m_Source
            End Get
        End Property
        Public ReadOnly Property EditedAppointmentCopy As Appointment
            Get
                Return m_Copy
            End Get
        End Property
        Public ReadOnly Property EditedPattern As Appointment
            Get
                If m_Copy.Type = AppointmentType.Pattern Then Return m_Copy
                Return m_Source.RecurrencePattern
            End Get
        End Property
        Public ReadOnly Property IsNewAppointment As Boolean
            Get
                Return Storage Is Nothing OrElse Storage.Appointments.IsNewAppointment(m_Source)
            End Get
        End Property
        Public ReadOnly Property CanDeleteAppointment As Boolean
            Get
                Return Not IsNewAppointment
            End Get
        End Property
        ''' <summary>
        ''' This stub always gives True, whereas the DevExpress controller can give False and so
        ''' hide the recurrence button on the form.
        ''' </summary>
        Public ReadOnly Property ShouldShowRecurrenceButton As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property AppointmentType As AppointmentType
            Get
                Return m_Copy.Type
            End Get
        End Property

        Public Property Subject As String
            Get
                Return m_Copy.Subject
            End Get
            Set(value As String)
                m_Copy.Subject = value
            End Set
        End Property
        Public Property Description As String
            Get
                Return m_Copy.Description
            End Get
            Set(value As String)
                m_Copy.Description = value
            End Set
        End Property
        Public Property Location As String
            Get
                Return m_Copy.Location
            End Get
            Set(value As String)
                m_Copy.Location = value
            End Set
        End Property
        Public Property Start As Date
            Get
                Return m_Copy.Start
            End Get
            Set(value As Date)
                m_Copy.Start = value
            End Set
        End Property
        Public Property [End] As Date
            Get
                Return m_Copy.End
            End Get
            Set(value As Date)
                m_Copy.End = value
            End Set
        End Property
        Public Property DisplayStart As Date
            Get
                Return m_Copy.Start
            End Get
            Set(value As Date)
                Dim d = m_Copy.Duration
                m_Copy.SetValuesSilently(value, value + d)
            End Set
        End Property
        ' The end as shown: an all-day appointment shows its last day.
        Public Property DisplayEnd As Date
            Get
                Return If(m_Copy.AllDay, m_Copy.End.AddDays(-1), m_Copy.End)
            End Get
            Set(value As Date)
                If m_Copy.AllDay Then value = value.Date.AddDays(1)
                m_Copy.SetValuesSilently(m_Copy.Start, If(value < m_Copy.Start, m_Copy.Start, value))
            End Set
        End Property
        Public Property AllDay As Boolean
            Get
                Return m_Copy.AllDay
            End Get
            Set(value As Boolean)
                m_Copy.AllDay = value
            End Set
        End Property
        Public Property LabelKey As Object
            Get
                Return m_Copy.LabelKey
            End Get
            Set(value As Object)
                m_Copy.LabelKey = value
            End Set
        End Property
        Public Property LabelId As Integer
            Get
                Return m_Copy.LabelId
            End Get
            Set(value As Integer)
                m_Copy.LabelId = value
            End Set
        End Property
        Public Property StatusKey As Object
            Get
                Return m_Copy.StatusKey
            End Get
            Set(value As Object)
                m_Copy.StatusKey = value
            End Set
        End Property
        Public Property StatusId As Integer
            Get
                Return m_Copy.StatusId
            End Get
            Set(value As Integer)
                m_Copy.StatusId = value
            End Set
        End Property
        Public Property ResourceId As Object
            Get
                Return m_Copy.ResourceId
            End Get
            Set(value As Object)
                m_Copy.ResourceId = value
            End Set
        End Property
        Public ReadOnly Property ResourceIds As AppointmentResourceIdCollection
            Get
                Return m_Copy.ResourceIds
            End Get
        End Property
        Public Property HasReminder As Boolean
            Get
                Return m_Copy.HasReminder
            End Get
            Set(value As Boolean)
                m_Copy.HasReminder = value
            End Set
        End Property
        Public Property ReminderTimeBeforeStart As TimeSpan
            Get
                Return If(m_Copy.Reminder Is Nothing, TimeSpan.MinValue, m_Copy.Reminder.TimeBeforeStart)
            End Get
            Set(value As TimeSpan)
                If value = TimeSpan.MinValue Then
                    m_Copy.HasReminder = False
                Else
                    m_Copy.HasReminder = True
                    m_Copy.Reminder.TimeBeforeStart = value
                End If
            End Set
        End Property

        Public Sub SetStatus(status As IAppointmentStatus)
            If status IsNot Nothing Then m_Copy.StatusKey = status.Id
        End Sub
        ' A series takes its times from its recurrence, not from the form.
        Public ReadOnly Property IsDateTimeEditable As Boolean
            Get
                Return m_Copy.Type <> AppointmentType.Pattern
            End Get
        End Property
        Public Function UpdateAppointmentStatus(status As Object) As AppointmentStatus
            Dim s = TryCast(status, AppointmentStatus)
            If s Is Nothing AndAlso Storage IsNot Nothing Then s = Storage.Appointments.Statuses.GetById(If(status, m_Copy.StatusKey))
            If s IsNot Nothing Then m_Copy.StatusKey = s.Id
            Return s
        End Function
        ''' <summary>
        ''' Always True here, so no conflict check is made, whereas the DevExpress controller checks
        ''' the edited copy against other appointments when the scheduler does not allow conflicts.
        ''' </summary>
        Public Function IsConflictResolved() As Boolean
            Return True
        End Function

        Public Overridable Function IsAppointmentChanged() As Boolean
            If IsNewAppointment Then Return True
            Dim a = m_Source.GetState()
            Dim b = m_Copy.GetState()
            b.Custom = a.Custom
            Return Not a.SameAs(b)
        End Function
        Protected Overridable Sub ApplyCustomFieldsValues()
        End Sub

        Public Function PrepareToRecurrenceEdit() As Appointment
            Dim temp = m_Copy.Copy()
            If temp.Type <> AppointmentType.Pattern Then
                temp.SetTypeSilently(AppointmentType.Pattern)
                temp.RecurrenceInfo.SetStart(temp.Start)
            End If
            Return temp
        End Function
        Public Sub ApplyRecurrence(patternCopy As Appointment)
            If patternCopy Is Nothing OrElse patternCopy.RecurrenceInfo Is Nothing Then Return
            Dim s = m_Copy.GetState()
            s.Type = AppointmentType.Pattern
            s.Recurrence = patternCopy.RecurrenceInfo.ToXml()
            s.Start = patternCopy.Start
            s.End = patternCopy.End
            s.AllDay = patternCopy.AllDay
            m_Copy.ApplyState(s)
        End Sub
        Public Sub RemoveRecurrence()
            Dim s = m_Copy.GetState()
            s.Type = AppointmentType.Normal
            s.Recurrence = Nothing
            m_Copy.ApplyState(s)
        End Sub

        ' A new appointment goes into the storage (inserting events); an existing one takes the copy's values (changing events).
        Public Overridable Sub ApplyChanges()
            Dim target = m_Source
            Dim isNew = IsNewAppointment
            If isNew Then
                Dim s = m_Copy.GetState()
                s.Custom = target.GetState().Custom
                target.ApplyState(s)
                target.IsCopy = False
                ApplyCustomFieldsValues()
                If Storage IsNot Nothing Then Storage.Appointments.Add(target)
                Return
            End If
            target.BeginUpdate()
            Dim st = m_Copy.GetState()
            Dim custom = target.GetState().Custom
            st.Custom = custom
            If target.IsOccurrence OrElse target.IsException Then
                st.Type = target.Type
                st.Recurrence = Nothing
            End If
            target.ApplyState(st)
            ApplyCustomFieldsValues()
            target.EndUpdate()
            If m_Control IsNot Nothing Then m_Control.Refresh()
        End Sub
        Public Sub DeleteAppointment()
            If IsNewAppointment OrElse Storage Is Nothing Then Return
            Storage.Appointments.Remove(m_Source)
        End Sub
    End Class

    ' Edits the recurrence rule of a pattern: daily, weekly with week days, monthly, yearly; periodicity; end by count, date or none.
    Public Class AppointmentRecurrenceForm
        Inherits DevExpress.XtraEditors.XtraForm
        Private ReadOnly m_Pattern As Appointment
        Private ReadOnly m_Type As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        Private ReadOnly m_Every As New NumericUpDown With {.Minimum = 1, .Maximum = 999}
        Private ReadOnly m_Days As New CheckedListBox With {.CheckOnClick = True, .Height = 110}
        Private ReadOnly m_DayNumber As New NumericUpDown With {.Minimum = 1, .Maximum = 31}
        Private ReadOnly m_Month As New NumericUpDown With {.Minimum = 1, .Maximum = 12}
        Private ReadOnly m_Start As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
        Private ReadOnly m_NoEnd As New RadioButton With {.Text = "No end date", .AutoSize = True}
        Private ReadOnly m_EndAfter As New RadioButton With {.Text = "End after (occurrences)", .AutoSize = True}
        Private ReadOnly m_Count As New NumericUpDown With {.Minimum = 1, .Maximum = 9999}
        Private ReadOnly m_EndBy As New RadioButton With {.Text = "End by", .AutoSize = True}
        Private ReadOnly m_EndDate As New DateTimePicker With {.Format = DateTimePickerFormat.Short}
        Private ReadOnly m_DayValues As WeekDays() = {WeekDays.Monday, WeekDays.Tuesday, WeekDays.Wednesday, WeekDays.Thursday, WeekDays.Friday, WeekDays.Saturday, WeekDays.Sunday}

        Public Sub New(pattern As Appointment, firstDayOfWeek As FirstDayOfWeek)
            Me.New(pattern, firstDayOfWeek, Nothing)
        End Sub
        Public Sub New(pattern As Appointment, firstDayOfWeek As FirstDayOfWeek, controller As AppointmentFormController)
            m_Pattern = pattern
            Text = "Appointment Recurrence"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            MinimizeBox = False
            MaximizeBox = False
            ClientSize = New Size(420, 400)
            m_Type.Items.AddRange({"Daily", "Weekly", "Monthly", "Yearly"})
            For Each d In m_DayValues
                m_Days.Items.Add(d.ToString())
            Next
            Dim y = 12
            Dim row = Sub(caption As String, c As Control)
                          Controls.Add(New Label With {.Text = caption, .Location = New Point(12, y + 3), .AutoSize = True})
                          c.Location = New Point(160, y)
                          If c.Width < 120 Then c.Width = 120
                          Controls.Add(c)
                          y += c.Height + 8
                      End Sub
            row("Recurrence", m_Type)
            row("Every (periods)", m_Every)
            row("Week days", m_Days)
            row("Day of month", m_DayNumber)
            row("Month", m_Month)
            row("Start", m_Start)
            m_NoEnd.Location = New Point(12, y) : Controls.Add(m_NoEnd) : y += 26
            m_EndAfter.Location = New Point(12, y) : Controls.Add(m_EndAfter)
            m_Count.Location = New Point(200, y) : Controls.Add(m_Count) : y += 26
            m_EndBy.Location = New Point(12, y) : Controls.Add(m_EndBy)
            m_EndDate.Location = New Point(200, y) : Controls.Add(m_EndDate) : y += 34
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(12, y)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, y)}
            Dim remove As New Button With {.Text = "Remove Recurrence", .DialogResult = DialogResult.Abort, .Location = New Point(188, y), .Width = 140}
            Controls.AddRange({ok, cancel, remove})
            AcceptButton = ok
            CancelButton = cancel
            ClientSize = New Size(420, y + 40)
            AddHandler ok.Click, AddressOf Apply
            LoadValues()
        End Sub

        Private Sub LoadValues()
            Dim info = m_Pattern.RecurrenceInfo
            If info Is Nothing Then Return
            m_Type.SelectedIndex = Math.Min(3, CInt(info.Type))
            m_Every.Value = Math.Max(1, Math.Min(999, info.Periodicity))
            For i = 0 To m_DayValues.Length - 1
                m_Days.SetItemChecked(i, (info.WeekDays And m_DayValues(i)) <> 0)
            Next
            m_DayNumber.Value = Math.Max(1, Math.Min(31, info.DayNumber))
            m_Month.Value = Math.Max(1, Math.Min(12, info.Month))
            m_Start.Value = If(info.Start < m_Start.MinDate, Date.Today, info.Start.Date)
            m_Count.Value = Math.Max(1, Math.Min(9999, info.OccurrenceCount))
            m_EndDate.Value = If(info.End < m_Start.MinDate, Date.Today, info.End.Date)
            m_NoEnd.Checked = info.Range = RecurrenceRange.NoEndDate
            m_EndAfter.Checked = info.Range = RecurrenceRange.OccurrenceCount
            m_EndBy.Checked = info.Range = RecurrenceRange.EndByDate
        End Sub

        Private Sub Apply(sender As Object, e As EventArgs)
            Dim info = m_Pattern.RecurrenceInfo
            info.BeginUpdate()
            info.Type = CType(Math.Max(0, m_Type.SelectedIndex), RecurrenceType)
            info.Periodicity = CInt(m_Every.Value)
            Dim days As WeekDays = 0
            For i = 0 To m_DayValues.Length - 1
                If m_Days.GetItemChecked(i) Then days = days Or m_DayValues(i)
            Next
            If days = 0 Then days = RecurrenceInfo.DayToWeekDays(m_Start.Value.DayOfWeek)
            info.WeekDays = days
            info.DayNumber = CInt(m_DayNumber.Value)
            info.Month = CInt(m_Month.Value)
            info.Start = m_Start.Value.Date + m_Pattern.Start.TimeOfDay
            info.OccurrenceCount = CInt(m_Count.Value)
            info.End = m_EndDate.Value.Date
            info.Range = If(m_EndAfter.Checked, RecurrenceRange.OccurrenceCount, If(m_EndBy.Checked, RecurrenceRange.EndByDate, RecurrenceRange.NoEndDate))
            info.EndUpdate()
            m_Pattern.SetValuesSilently(info.Start, info.Start + m_Pattern.Duration)
        End Sub
    End Class

    ' The form shown when no handler of EditAppointmentFormShowing shows its own.
    Public Class AppointmentForm
        Inherits DevExpress.XtraEditors.XtraForm
        Private ReadOnly m_Controller As AppointmentFormController
        Private ReadOnly m_Subject As New TextBox With {.Width = 300}
        Private ReadOnly m_Location As New TextBox With {.Width = 300}
        Private ReadOnly m_Start As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "g", .Width = 200}
        Private ReadOnly m_End As New DateTimePicker With {.Format = DateTimePickerFormat.Custom, .CustomFormat = "g", .Width = 200}
        Private ReadOnly m_Description As New TextBox With {.Width = 300, .Height = 80, .Multiline = True}

        ''' <summary>
        ''' This form edits only subject, location, start, end and description, plus the recurrence
        ''' through its own dialog, whereas the DevExpress appointment form also edits the label,
        ''' the status, the reminder, all-day and the resource.
        ''' </summary>
        Public Sub New(control As SchedulerControl, apt As Appointment, openRecurrenceForm As Boolean)
            m_Controller = New AppointmentFormController(control, apt)
            Text = "Appointment"
            StartPosition = FormStartPosition.CenterParent
            FormBorderStyle = FormBorderStyle.FixedDialog
            Dim y = 12
            For Each kv In New List(Of KeyValuePair(Of String, Control)) From {
                    New KeyValuePair(Of String, Control)("Subject", m_Subject), New KeyValuePair(Of String, Control)("Location", m_Location),
                    New KeyValuePair(Of String, Control)("Start", m_Start), New KeyValuePair(Of String, Control)("End", m_End),
                    New KeyValuePair(Of String, Control)("Description", m_Description)}
                Controls.Add(New Label With {.Text = kv.Key, .Location = New Point(12, y + 3), .AutoSize = True})
                kv.Value.Location = New Point(100, y)
                Controls.Add(kv.Value)
                y += kv.Value.Height + 8
            Next
            Dim ok As New Button With {.Text = "OK", .Location = New Point(12, y)}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(100, y)}
            Dim recur As New Button With {.Text = "Recurrence", .Location = New Point(188, y)}
            Dim del As New Button With {.Text = "Delete", .Location = New Point(276, y), .Enabled = m_Controller.CanDeleteAppointment}
            Controls.AddRange({ok, cancel, recur, del})
            AcceptButton = ok
            CancelButton = cancel
            ClientSize = New Size(420, y + 40)
            m_Subject.Text = m_Controller.Subject
            m_Location.Text = m_Controller.Location
            m_Start.Value = m_Controller.Start
            m_End.Value = m_Controller.End
            m_Description.Text = m_Controller.Description
            AddHandler ok.Click, Sub()
                                     m_Controller.Subject = m_Subject.Text
                                     m_Controller.Location = m_Location.Text
                                     m_Controller.Description = m_Description.Text
                                     m_Controller.DisplayStart = m_Start.Value
                                     m_Controller.DisplayEnd = m_End.Value
                                     m_Controller.ApplyChanges()
                                     DialogResult = DialogResult.OK
                                 End Sub
            AddHandler del.Click, Sub()
                                      m_Controller.DeleteAppointment()
                                      DialogResult = DialogResult.Abort
                                  End Sub
            AddHandler recur.Click, Sub() EditRecurrence(control)
            If openRecurrenceForm Then AddHandler Shown, Sub() EditRecurrence(control)
        End Sub
        Private Sub EditRecurrence(control As SchedulerControl)
            Dim temp = m_Controller.PrepareToRecurrenceEdit()
            Using f As New AppointmentRecurrenceForm(temp, control.OptionsView.FirstDayOfWeek, m_Controller)
                Select Case f.ShowDialog(Me)
                    Case DialogResult.OK : m_Controller.ApplyRecurrence(temp)
                    Case DialogResult.Abort : m_Controller.RemoveRecurrence()
                End Select
            End Using
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraScheduler.Forms
    ' The reminders window: lists the alerts; Dismiss, Snooze and Open.
    Public Class RemindersForm
        Inherits DevExpress.XtraEditors.XtraForm
        Private ReadOnly m_Control As SchedulerControl
        Private ReadOnly m_List As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
        Private ReadOnly m_Alerts As New List(Of ReminderAlertNotification)

        ''' <summary>
        ''' Snooze here always waits five minutes and there is no Dismiss All button, whereas the
        ''' DevExpress reminders window lets the user pick the snooze time from a list and dismiss
        ''' every alert at once.
        ''' </summary>
        Public Sub New(control As SchedulerControl)
            m_Control = control
            Text = "Reminders"
            ClientSize = New Size(420, 240)
            StartPosition = FormStartPosition.CenterParent
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
            Dim dismiss As New Button With {.Text = "Dismiss"}
            Dim snooze As New Button With {.Text = "Snooze 5 min"}
            Dim open As New Button With {.Text = "Open Item"}
            buttons.Controls.AddRange({dismiss, snooze, open})
            Controls.Add(m_List)
            Controls.Add(buttons)
            AddHandler dismiss.Click, Sub() ForSelected(Sub(a) a.Reminder.Dismiss())
            AddHandler snooze.Click, Sub() ForSelected(Sub(a) a.Reminder.Snooze(TimeSpan.FromMinutes(5)))
            AddHandler open.Click, Sub()
                                       Dim i = m_List.SelectedIndex
                                       If i >= 0 AndAlso m_Control IsNot Nothing Then m_Control.ShowEditAppointmentForm(m_Alerts(i).ActualAppointment)
                                   End Sub
        End Sub
        Private Sub ForSelected(a As Action(Of ReminderAlertNotification))
            Dim i = m_List.SelectedIndex
            If i < 0 Then Return
            a(m_Alerts(i))
            m_Alerts.RemoveAt(i)
            m_List.Items.RemoveAt(i)
            If m_Alerts.Count = 0 Then Close()
        End Sub
        Public Sub OnReminderAlert(e As ReminderEventArgs)
            For Each n In e.AlertNotifications
                m_Alerts.Add(n)
                m_List.Items.Add(n.ActualAppointment.Start.ToString("g") & "  " & n.ActualAppointment.Subject)
            Next
            If m_List.Items.Count > 0 Then m_List.SelectedIndex = 0
        End Sub
    End Class
End Namespace

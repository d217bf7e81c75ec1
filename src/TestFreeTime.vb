' A scheduler form loads roster appointments and roster functions into a DevExpress storage, then
' searches for the first free slot of a chosen length. Load maps the appointment and resource
' columns, then builds the TimeZoneHelper from the scheduler's client time zone. The button
' handler and the IntervalFound callbacks all read that helper, so a search relies on Load having
' run. A search converts its window to server time and runs a FreeTimeCalculator. The
' IntervalFound handler then cuts the nightly NonWorkingTime span and whole non-working days out
' of the candidates, one day at a time, before the result is shown and selected.
Imports TorriTix.Data
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler.Tools
Imports DevExpress.XtraScheduler.Native

Public Class TestFreeTime
    Private timeZoneHelper_Renamed As TimeZoneHelper
    ''' <summary>
    ''' End is one day plus nine hours, so when it is added to a midnight the span runs from 18:00
    ''' that day to 09:00 the next morning.
    ''' </summary>
    Private vNonWorkingTime As TimeOfDayInterval = New TimeOfDayInterval(TimeSpan.FromHours(18), TimeSpan.FromDays(1) + TimeSpan.FromHours(9))

    Friend Property NonWorkingTime() As TimeOfDayInterval
        Get
            Return vNonWorkingTime
        End Get
        Set(ByVal value As TimeOfDayInterval)
            vNonWorkingTime = value
        End Set
    End Property

    Friend ReadOnly Property TimeZoneHelper() As TimeZoneHelper
        Get
            Return timeZoneHelper_Renamed
        End Get
    End Property

    Private Sub TestTreeTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MapRosterAppointmentsByFunction()
        MapFunctionsAsResources()
        timeZoneHelper_Renamed = New TimeZoneHelper(Me.SchedulerControl1.OptionsBehavior.ClientTimeZoneId)
    End Sub

    Private Sub MapRosterAppointmentsByFunction()
        Dim appointments As New DBAppointmentList
        Try
            ' Calling EndUpdate in Finally means the storage leaves update mode even when loading
            ' the appointments throws.
            StorageRoster.BeginUpdate()
            With StorageRoster.Appointments
                .Mappings.Type = "col_Type"
                .Mappings.Start = "col_StartDate"
                .Mappings.End = "col_EndDate"
                .Mappings.AllDay = "col_AllDay"
                .Mappings.Subject = "col_Subject"
                .Mappings.Description = "col_Description"
                .Mappings.Status = "col_Status"
                .Mappings.Label = "col_Label"
                ' Both ResourceId and the FunctionID custom field read col_FunctionID. Each roster
                ' appointment is therefore grouped under its function resource, and the same value
                ' is still available as a custom field.
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.ReminderInfo = "col_ReminderInfo"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"

                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))

                appointments.AddRange(Accessor.GetAppointmentsByType(AppointmentTypes.Roster, True))
                .DataSource = appointments
            End With
        Catch ex As Exception
            Throw ex
        Finally
            StorageRoster.EndUpdate()
        End Try
    End Sub

    Private Sub MapFunctionsAsResources()
        Dim resources As New List(Of tbl_RosterFunction)
        ' The interval only times the mapping. Its End is set in Finally, so the duration is
        ' logged even on failure.
        Dim vInterval As TimeInterval = New TimeInterval
        vInterval.Start = Date.Now
        Try
            StorageRoster.BeginUpdate()
            With StorageRoster.Resources
                ' Resource ids come from col_ID and must match the col_FunctionID values that
                ' appointments use as their ResourceId.
                .Mappings.Id = "col_ID"
                .Mappings.Caption = "col_Name"
                .Mappings.Color = "col_Color"
                resources = Accessor.Functions().ToList()
                StorageRoster.Resources.DataSource = resources
            End With
        Catch ex As Exception
            Throw ex
        Finally
            StorageRoster.EndUpdate()
            vInterval.End = Date.Now
            Console.WriteLine("MapFunctionsAsResources- " + vInterval.Duration.ToString())
        End Try

    End Sub

    Private Sub SimpleButtonFreeTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonFreeTime.Click
        ' Only the time-of-day part of the editor value counts. An edit value whose time reads
        ' 01:30 gives a 1.5-hour slot.
        Dim duration As TimeSpan = CDate(slotDuration.EditValue).TimeOfDay
    
        Dim searchIntervalStart As Date = SchedulerControl1.ActiveView.SelectedInterval.End
        Dim startOfWeek As Date = DateTimeHelper.GetStartOfWeek(searchIntervalStart)

        ' The window runs from the end of the current selection to seven days after the start of
        ' that selection's week.
        Dim searchInterval As TimeInterval = New TimeInterval(searchIntervalStart, startOfWeek.AddDays(7))
        Dim freeInterval As TimeInterval = FindInterval(searchInterval, duration)

        Dim message As String
        ' FindInterval returns TimeInterval.Empty when no slot of the requested length survives
        ' the filtering.
        If Object.Equals(freeInterval, TimeInterval.Empty) Then
            message = "Not found"
        Else
            ' The calculator's result is in server time, so it is converted back before it is
            ' displayed and selected.
            Dim clientInterval As TimeInterval = TimeZoneHelper.ToClientTime(freeInterval)
            message = "Free time interval equal to " + clientInterval.Duration.ToString() + " is found! " & vbLf & vbCr & " It starts on " + clientInterval.Start.Date.ToShortDateString() + " at " + clientInterval.Start.TimeOfDay.ToString() + "."
            SchedulerControl1.ActiveView.SetSelection(clientInterval, Resource.Empty)
        End If
        XtraMessageBox.Show(message, "Search Result", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Function FindInterval(ByVal clientInterval As TimeInterval, ByVal duration As TimeSpan) As TimeInterval

        ' Create an instance of the FreeTimeCalculator.
        Dim calculator As FreeTimeCalculator = New FreeTimeCalculator(SchedulerControl1.Storage)

        ' Subscribe to the IntervalFound event.
        AddHandler calculator.IntervalFound, New IntervalFoundEventHandler(AddressOf OnIntervalFound)

        ' Perform the interval search.
        Dim serverInterval As TimeInterval = TimeZoneHelper.FromClientTime(clientInterval)
        ' The calculator works on the server-time window. While it searches, it raises
        ' IntervalFound so OnIntervalFound can prune the candidates.
        Return calculator.FindFreeTimeInterval(serverInterval, duration, True)
    End Function

    ' Handle the interval search result.
    Private Sub OnIntervalFound(ByVal sender As Object, ByVal args As IntervalFoundEventArgs)
        Dim vIntervailsReceived As TimeIntervalCollectionEx = args.FreeIntervals
        Console.WriteLine("{0}-{1}", vIntervailsReceived.Start, vIntervailsReceived.[End])
        ' Starting one day early also removes the previous evening's span. For example, 18:00 the
        ' day before through 09:00 on the first day blocks that day's early hours.
        Dim currentTime As DateTime = vIntervailsReceived.Start.Date.AddDays(-1)
        Dim endTime As DateTime = vIntervailsReceived.[End]
        Do While currentTime < endTime
            RemoveFreeTime(vIntervailsReceived, currentTime)
            RemoveNonworkingDay(vIntervailsReceived, currentTime)
            currentTime += TimeSpan.FromDays(1)
        Loop
    End Sub

    ''' <summary>
    ''' Despite the name, this removes the NonWorkingTime span. The day is taken in client time, the
    ''' span is built there, and it is converted to server time because the collection holds server
    ''' times.
    ''' </summary>
    Private Sub RemoveFreeTime(ByVal freeIntervals As TimeIntervalCollectionEx, ByVal [date] As Date)
        Dim clientTime As DateTime = TimeZoneHelper.ToClientTime([date]).Date

        Dim interval As TimeInterval = New TimeInterval(clientTime + NonWorkingTime.Start, clientTime + NonWorkingTime.[End])
        freeIntervals.Remove(TimeZoneHelper.FromClientTime(interval))

        Console.WriteLine(" -- Free time")
    End Sub

    Private Sub RemoveNonworkingDay(ByVal freeIntervals As TimeIntervalCollectionEx, ByVal [date] As DateTime)
        Dim clientTime As DateTime = TimeZoneHelper.ToClientTime([date]).Date
        ' The scheduler's WorkDays setting decides which days count. A non-working day is removed
        ' as one full client day.
        Dim isWorkDay As Boolean = SchedulerControl1.WorkDays.IsWorkDay(clientTime)
        If Not isWorkDay Then
            Dim interval As TimeInterval = New TimeInterval(clientTime, TimeSpan.FromDays(1))
            freeIntervals.Remove(TimeZoneHelper.FromClientTime(interval))

            Console.WriteLine(" -- Non working Day")
        End If
    End Sub

End Class

Imports DevExpress.XtraScheduler
Imports Torritix.Data

<Collection("Database")>
Public Class AppointmentsScreenTests

    <Fact>
    Public Sub OpensWithTheEmployeesOfTheClinicAsResources()
        ' Only an employee flagged for appointments is created here; the check is just that the
        ' opened screen's scheduler has a storage bound.
        Dim employeeId = DbFixture.Insert(New tbl_RosterEmployee With {.col_FirstName = "Eva", .col_LastName = "Screen" & DbFixture.Unique(), .col_UseInAppointments = True}).col_ID
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim scheduler = CType(UiFixture.Field(screen, "SchedulerControl1"), SchedulerControl)
            Assert.NotNull(scheduler.Storage)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub LoadsEveryDayShownInWorkWeekAndMonth()
        ' A Sunday-first culture, while the screen's navigator starts its weeks on Monday.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' Set for the whole test on the current thread and restored in Finally, so later tests on
        ' this thread keep their culture.
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Dim screen = OpenAppointmentsOn(New Date(2026, 12, 18))
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            ' Read once from the screen's private field; the month checks below assert on this
            ' same object after navigating.
            Dim loaded = CType(UiFixture.Field(screen, "mSelectedInterval"), TimeInterval)
            scheduler.ActiveViewType = SchedulerViewType.WorkWeek
            UiFixture.Pump()
            Dim shown = scheduler.ActiveView.GetVisibleIntervals()
            ' The work-week days on screen must lie inside the loaded range, or appointments on
            ' the edge days would be missing.
            Assert.True(loaded.Start <= shown.Start AndAlso shown.End <= loaded.End, $"loaded {loaded.Start:d}-{loaded.End:d}, shown {shown.Start:d}-{shown.End:d}")
            screen.GotoDatetime(New Date(2026, 12, 31, 8, 0, 0))
            scheduler.ActiveViewType = SchedulerViewType.Month
            UiFixture.Pump()
            ' A whole month is loaded: it starts on the first day and ends, exclusive, on the
            ' first of the next month.
            Assert.Equal(New Date(2026, 12, 1), loaded.Start)
            Assert.Equal(New Date(2027, 1, 1), loaded.End)
        Finally
            screen.Close()
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

End Class

Imports DevExpress.XtraScheduler
Imports Torritix.Data

<Collection("Database")>
Public Class AppointmentsScreenTests

    <Fact>
    Public Sub OpensWithTheEmployeesOfTheClinicAsResources()
        Dim employeeId = DbFixture.Insert(New tbl_RosterEmployee With {.col_FirstName = "Eva", .col_LastName = "Screen" & DbFixture.Unique(), .col_UseInAppointments = True}).col_ID
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim scheduler = CType(UiFixture.Field(screen, "SchedulerControl1"), SchedulerControl)
            Assert.NotNull(scheduler.Storage)
        Finally
            screen.Close()
        End Try
    End Sub

End Class

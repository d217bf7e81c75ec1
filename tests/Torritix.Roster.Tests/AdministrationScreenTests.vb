Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The Administration screen (roster, work time, public holidays, EOC rates) opened as the program opens it,
' driven through its own handlers.
<Collection("Database")>
Public Class AdministrationScreenTests

    Private Shared ReadOnly Day As New Date(2033, 3, 7) ' a Monday

    Private Shared Sub SelectPage(ByVal pScreen As Administration, ByVal pPage As String)
        Dim ribbon = CType(UiFixture.Field(pScreen, "RibbonControl1"), DevExpress.XtraBars.Ribbon.RibbonControl)
        ribbon.SelectedPage = CType(UiFixture.Field(pScreen, pPage), DevExpress.XtraBars.Ribbon.RibbonPage)
        UiFixture.Pump(100)
    End Sub

    <Fact>
    Public Sub RibbonPagesSwapTheCentrePanelAndTheStorage()
        Dim screen = UiFixture.Open(Of Administration)()
        Try
            Dim scheduler = Sched(screen)
            Dim panel = CType(UiFixture.Field(screen, "PanelContainer"), Control)
            Assert.Same(Storage(screen, "StorageRoster"), scheduler.Storage)
            SelectPage(screen, "RibbonPageWorkTime")
            Assert.Same(Storage(screen, "StorageEmployeesWorktime"), scheduler.Storage)
            SelectPage(screen, "RibbonPageEmployees")
            Assert.Same(UiFixture.Field(screen, "m_EmployeeListUC"), panel.Controls(0))
            SelectPage(screen, "RibbonPagePublicHolidays")
            Assert.Same(Storage(screen, "StoragePublicHolidays"), scheduler.Storage)
            Assert.Same(scheduler, panel.Controls(0))
            SelectPage(screen, "RibbonPageEOCRates")
            Assert.Same(Storage(screen, "StorageEOCRates"), scheduler.Storage)
            SelectPage(screen, "RibbonPageRoster")
            Assert.Same(Storage(screen, "StorageRoster"), scheduler.Storage)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFunctionDroppedOnAnEmployeeCellBecomesARosterEntry()
        Dim s = Staff(Day)
        Dim screen = OpenOn(Day)
        Try
            Dim pt = CellPoint(Sched(screen), s.Emp.col_ID, Day.AddHours(10))
            Dim apt = CType(UiFixture.CallPrivate(screen, "DoDropFunction", pt, s.Fn), Appointment)
            Assert.NotNull(apt)
            Dim row = Assert.Single(RowsOf("E", s.Emp.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
            Assert.Equal(Ids(s.Fn.col_ID), row.col_FunctionID)
            Assert.Equal(Day.AddHours(10), row.col_StartDate)
        Finally
            screen.Close()
        End Try
    End Sub

End Class

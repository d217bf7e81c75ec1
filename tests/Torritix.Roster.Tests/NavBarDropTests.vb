Imports DevExpress.XtraNavBar
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' An employee dragged from the Administration screen's nav bar and dropped on a Roster cell, through the screen's handlers.
<Collection("Database")>
Public Class NavBarDropTests

    <Fact>
    Public Sub AnEmployeeDroppedFromTheNavBarOnAFunctionCellBecomesARosterEntry()
        Dim n = Unique()
        Dim day = New Date(2036, 3, 3).AddDays(7 * ((n \ 1000 * 7 + n Mod 1000) Mod 3000))
        Dim s = Staff(day)
        Dim screen = OpenAdministrationOn(day)
        Try
            ' grouped by function, the nav bar lists each function's employees
            UiFixture.CallPrivate(screen, "RosterResourceFilter1_SelectedResourceHasChanged", Enumerators.GroupByEnum.[Function])
            UiFixture.Pump()
            Dim navBar = CType(UiFixture.Field(screen, "NavBarControlEmployees"), NavBarControl)
            Dim employee = navBar.Groups.SelectMany(Function(g) g.ItemLinks).Select(Function(l) TryCast(l.Item.Tag, tbl_RosterEmployee)).
                First(Function(emp) emp IsNot Nothing AndAlso emp.col_ID = s.Emp.col_ID)
            Dim scheduler = UiFixture.Scheduler(screen)
            Dim pt = scheduler.PointToScreen(UiFixture.CellPoint(scheduler, s.Fn.col_ID, day.AddHours(10)))
            UiFixture.CallPrivate(screen, "SchedulerControl1_DragDrop", scheduler,
                                  New DragEventArgs(New DataObject(employee), 0, pt.X, pt.Y, DragDropEffects.All, DragDropEffects.Move))
            Dim row = Assert.Single(RowsOf("F", s.Fn.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
            Assert.Equal(ResourceIds(s.Emp.col_ID), row.col_EmployeeID)
            Assert.Equal(day.AddHours(10), row.col_StartDate)
        Finally
            screen.Close()
        End Try
    End Sub

End Class

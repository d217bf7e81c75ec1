Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The conflict checks of the Conflicts dock (ConflictsManager), run as ConflictsListUserControl.StartSearch runs them;
' each test looks only at the conflicts of its own staff.
<Collection("Database")>
Public Class ConflictsTests

    ''' <summary>
    ''' Returns a Monday, since the base date is a Monday and only whole weeks are added. The week
    ''' offset mixes the thousands and the remainder of Unique() and wraps at 2000 weeks. For
    ''' example, n = 12345 gives 12*7 + 345 = 429 weeks, so tests land in different weeks unless
    ''' their values collide.
    ''' </summary>
    Private Shared Function NewDay() As Date
        Dim n = Unique()
        Return New Date(2034, 1, 2).AddDays(7 * ((n \ 1000 * 7 + n Mod 1000) Mod 2000))
    End Function

    ''' <summary>
    ''' Stores a roster entry tying one employee to one function from pStart to pEnd, with both ids
    ''' wrapped by ResourceIds, and returns the new row's id.
    ''' </summary>
    Private Shared Function Entry(ByVal pEmp As Integer, ByVal pFn As Integer, ByVal pStart As Date, ByVal pEnd As Date) As Integer
        Return Appointment(AppointmentTypes.RosterEntry, pStart, Sub(a)
                                                                     a.col_EndDate = pEnd
                                                                     a.col_EmployeeID = ResourceIds(pEmp)
                                                                     a.col_FunctionID = ResourceIds(pFn)
                                                                 End Sub)
    End Function

    <Fact>
    Public Sub EmployeeConflicts_MaxFunctionsOutsideWorktimeAndGaps()
        Dim day = NewDay()
        Dim s = Staff(day, pMaxFunctions:=1)
        Using ctx As New TorriTixDataContext
            ' Submitted before the manager is created, so its checks see a limit of one concurrent
            ' appointment for this employee.
            ctx.tbl_RosterEmployees.Single(Function(e) e.col_ID = s.Emp.col_ID).col_ConcurrentAppointments = 1
            ctx.SubmitChanges()
        End Using
        Dim other = Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = 1, .col_MaxConcurrentEmployees = 5})
        ' 9–11 and 10–12 overlap from 10 to 11 on two functions, breaking the limit of one; 17–18
        ' lies after the worktime that the expected gaps below end at, 16:00.
        Entry(s.Emp.col_ID, s.Fn.col_ID, day.AddHours(9), day.AddHours(11))
        Entry(s.Emp.col_ID, other.col_ID, day.AddHours(10), day.AddHours(12))
        Entry(s.Emp.col_ID, s.Fn.col_ID, day.AddHours(17), day.AddHours(18))

        Dim manager As New ConflictsManager
        Dim maxExceeded As New List(Of Appointment), outside As New List(Of Appointment), gaps As New List(Of TimeInterval)
        ' Each handler keeps only this test's employee, because the checks cover all staff in the
        ' shared database.
        AddHandler manager.Conflict_EmployeesWithMaxFunctionsExceeded, Sub(a, e, n) If e IsNot Nothing AndAlso e.col_ID = s.Emp.col_ID Then maxExceeded.Add(a)
        AddHandler manager.Conflict_Employee_NonWorktimeAssignments, Sub(e, a) If e IsNot Nothing AndAlso e.col_ID = s.Emp.col_ID Then outside.Add(a)
        AddHandler manager.Conflict_EmployeesWithoutAssignmentsInWorktime, Sub(i, e) If e.col_ID = s.Emp.col_ID Then gaps.AddRange(i)
        manager.FindConflicts_NonWorktimeAssignments()
        manager.FindConflicts_EmployeesWithMaxFunctionsExceeded()
        manager.FindConflicts_EmployeesWithoutAssignmentsInWorktime()

        ' Both overlapping entries are reported; they are sorted by start because the event order
        ' is not asserted.
        Assert.Equal({day.AddHours(9), day.AddHours(10)}, maxExceeded.Select(Function(a) a.Start).OrderBy(Function(d) d))
        Assert.Equal(day.AddHours(17), Assert.Single(outside).Start)
        ' The uncovered worktime is 8–9 before the first entry and 12–16 after the merged 9–12
        ' block.
        Assert.Equal({day.AddHours(8), day.AddHours(12)}, gaps.Select(Function(g) g.Start))
        Assert.Equal({day.AddHours(9), day.AddHours(16)}, gaps.Select(Function(g) g.End))
    End Sub

    <Fact>
    Public Sub FunctionConflicts_StaffingLimitsWorktimeGapsAndPublicHolidays()
        Dim day = NewDay()
        Dim s = Staff(day, pMaxEmployees:=1)
        Using ctx As New TorriTixDataContext
            ' The function needs 3 employees but, from Staff, allows at most 1; the two
            ' overlapping entries below break both rules.
            Dim fn = ctx.tbl_RosterFunctions.Single(Function(f) f.col_ID = s.Fn.col_ID)
            fn.col_StaffingRequirement = 3
            fn.col_ConcurrentAppointments = 1
            ctx.SubmitChanges()
        End Using
        Dim emp2 = Insert(New tbl_RosterEmployee With {.col_FirstName = "Emp", .col_LastName = CStr(Unique()), .col_DepartmentID = 1, .col_ConcurrentFunctions = 5})
        Entry(s.Emp.col_ID, s.Fn.col_ID, day.AddHours(9), day.AddHours(11))
        Entry(emp2.col_ID, s.Fn.col_ID, day.AddHours(10), day.AddHours(12))
        ' NewDay returns a Monday, so six days on is that week's Sunday, which is covered by an
        ' all-day public holiday.
        Dim sunday = day.AddDays(6)
        Appointment(AppointmentTypes.PublicHolidays, sunday, Sub(a)
                                                                 a.col_AllDay = True
                                                                 a.col_EndDate = sunday.AddDays(1)
                                                             End Sub)
        Entry(s.Emp.col_ID, s.Fn.col_ID, sunday.AddHours(9), sunday.AddHours(10))

        Dim manager As New ConflictsManager
        Dim above As New List(Of Integer), below As New List(Of Integer), gaps As New List(Of TimeInterval), holiday As New List(Of Date)
        Dim mine = Function(f As tbl_RosterFunction) f IsNot Nothing AndAlso f.col_ID = s.Fn.col_ID
        AddHandler manager.Conflict_FunctionsWithMaxEmployeeExceeded, Sub(a, f, n) If mine(f) Then above.Add(n)
        AddHandler manager.Conflict_FunctionsWithLessThanMinEmployeesAssigned, Sub(a, f, n) If mine(f) Then below.Add(n)
        AddHandler manager.Conflict_FunctionsWithoutAssignmentsInWorktime, Sub(i, f) If mine(f) Then gaps.AddRange(i)
        ' This handler is not filtered by staff, hence Contains below rather than an exact list.
        AddHandler manager.Conflict_PublicHolidayHandler, Sub(a, t) holiday.Add(a.Start)
        manager.FindConflicts_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned()
        manager.FindConflicts_FunctionsWithoutAssignmentsInWorktime()
        manager.FindConflicts_AssignmentsOnPublicHoliday()

        ' Two employees share 10–11, one more than the function's maximum.
        Assert.Equal({2}, above)
        ' Both counts the test expects, 2 and 1, fall short of the requirement of 3.
        Assert.Equal({2, 1}, below)
        ' Gaps in the function's worktime start at 8, before the first entry, and at 12, after the
        ' last one.
        Assert.Equal({day.AddHours(8), day.AddHours(12)}, gaps.Select(Function(g) g.Start))
        Assert.Contains(sunday.AddHours(9), holiday)
    End Sub

    ' Grouped by function, the user double-clicks an "Employees with Max. Functions Exceeded" row of the Conflicts dock.
    <Fact>
    Public Sub DoubleClickOnAnEmployeeConflictRegroupsByEmployeeAndSelectsIt()
        Dim day = NewDay()
        Dim s = Staff(day, pMaxFunctions:=1)
        Dim other = Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = 1, .col_MaxConcurrentEmployees = 5})
        Entry(s.Emp.col_ID, s.Fn.col_ID, day.AddHours(9), day.AddHours(11))
        Entry(s.Emp.col_ID, other.col_ID, day.AddHours(10), day.AddHours(12))
        Dim screen = OpenAdministrationOn(day)
        Try
            ' This is the screen's resource filter combo; index 0 is the starting grouping, by
            ' function as the comment above says.
            Dim box = CType(UiFixture.Field(UiFixture.Field(screen, "RosterResourceFilter1"), "ComboBoxEditResource"), DevExpress.XtraEditors.ComboBoxEdit)
            box.SelectedIndex = 0
            Dim list = CType(UiFixture.Field(screen, "ConflictsListUserControl1"), ConflictsListUserControl)
            UiFixture.Pump()
            ' The conflict search runs on its own thread; the grid is read only once that thread
            ' exists and has finished.
            AppointmentsFixture.WaitFor(Function()
                                            Dim search = CType(UiFixture.Field(list, "m_SearchThread"), Threading.Thread)
                                            Return search IsNot Nothing AndAlso Not search.IsAlive
                                        End Function, 60)
            ' The dock is made visible so its grid lays out rows and cell rectangles can be
            ' measured.
            CType(UiFixture.Field(screen, "DockPanelConflicts"), DevExpress.XtraBars.Docking.DockPanel).Visibility = DevExpress.XtraBars.Docking.DockVisibility.Visible
            UiFixture.Pump()
            Dim view = CType(UiFixture.Field(list, "GridViewConflicts"), DevExpress.XtraGrid.Views.Grid.GridView)
            ' Rows of other conflict kinds give Nothing from the TryCast, which the search below
            ' skips.
            Dim data = Function(h As Integer) TryCast(view.GetRowCellValue(h, "Data"), ConflictsManager.ConflictData_EmployeesWithMaxFunctionsExceeded)
            Dim handle = Enumerable.Range(0, view.DataRowCount).First(Function(h) data(h) IsNot Nothing AndAlso data(h).RosterEmployee.col_ID = s.Emp.col_ID)
            Dim grid = CType(UiFixture.Field(view.GridControl, "Grid"), DataGridView)
            ' The row is scrolled into view because a cell that is not displayed has an empty
            ' display rectangle.
            grid.FirstDisplayedScrollingRowIndex = handle
            Dim cell = grid.GetCellDisplayRectangle(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index, handle, False)
            ' A point 2 pixels inside the first visible cell is mapped from the inner DataGridView
            ' to the screen and then to the grid control's client coordinates, the point passed to
            ' DoRowDoubleClick.
            UiFixture.CallPrivate(list, "DoRowDoubleClick", view, view.GridControl.PointToClient(grid.PointToScreen(New System.Drawing.Point(cell.X + 2, cell.Y + 2))))
            UiFixture.Pump()

            Dim scheduler = UiFixture.Scheduler(screen)
            ' The double-click switches the filter to index 1 and grouping to Employee, then
            ' selects this employee as resource and the conflict's interval.
            Assert.Equal(1, box.SelectedIndex)
            Assert.Equal(Enumerators.GroupByEnum.Employee, UiFixture.Field(screen, "m_GroupBy"))
            Assert.Equal(s.Emp.col_ID, CInt(scheduler.SelectedResource.Id))
            Assert.Equal(data(handle).Interval, scheduler.SelectedInterval)
        Finally
            screen.Close()
        End Try
    End Sub

End Class

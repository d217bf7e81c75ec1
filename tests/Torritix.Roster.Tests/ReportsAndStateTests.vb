Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The total-hours report of the WorkTime page and a screen's control state kept across a restart of the form.
<Collection("Database")>
Public Class ReportsAndStateTests

    <Fact>
    Public Sub TotalHoursAddUpEachKindOfAppointmentInTheRangeCountingEachOccurrenceOfASeries()
        Dim dept = Department()
        Dim fn = RosterFunction(dept.col_ID)
        ' Only this employee is in the department passed to the report; the outsider's entry is
        ' there to show that other employees are left out.
        Dim id = Employee(Sub(e) e.col_DepartmentID = dept.col_ID)
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = fn})
        Dim outsider = Employee()
        Dim day = New Date(2035, 3, 10, 9, 0, 0)
        Dim mine = Sub(a As tbl_RosterAppointment) a.col_EmployeeID = ResourceIds(id)
        ' This two-hour entry on the next day is the only one of its kind in the range, since the
        ' one ten days later falls outside it, which gives the 2.0 expected first.
        Appointment(CType(4, AppointmentTypes), day.AddDays(1), Sub(a)
                                                                      mine(a)
                                                                      a.col_EndDate = a.col_StartDate.AddHours(2)
                                                                  End Sub)
        Appointment(CType(4, AppointmentTypes), day.AddDays(10), mine)
        Appointment(CType(4, AppointmentTypes), day, Sub(a) a.col_EmployeeID = ResourceIds(outsider))
        ' The daily series runs from two days before for 10 occurrences, so only those at 9:00 on
        ' days 0, 1 and 2 lie before the range's end at midnight of day 3, giving the expected
        ' 3.0.
        Dim start = day.AddDays(-2)
        Dim rule As New RecurrenceInfo With {.Start = start, .Type = RecurrenceType.Daily, .Range = RecurrenceRange.OccurrenceCount, .OccurrenceCount = 10}
        Appointment(CType(1, AppointmentTypes), start, Sub(a)
                                                             mine(a)
                                                             a.col_Type = 1
                                                             a.col_RecurrenceStart = start
                                                             a.col_RecurrenceEnd = start.AddDays(10)
                                                             a.col_RecurrenceInfo = rule.ToXml()
                                                         End Sub)
        ' This 90-minute entry is booked on the function rather than on the employee, and the
        ' assertion expects it as 1.5 hours through the employee's link to fn.
        Appointment(CType(5, AppointmentTypes), day, Sub(a)
                                                           a.col_FunctionID = ResourceIds(fn)
                                                           a.col_EmployeeID = ResourceIds(fn)
                                                           a.col_EndDate = a.col_StartDate.AddMinutes(90)
                                                       End Sub)

        Dim rows = New EmployeesTotalHoursReport().GetEmployeeTotalHours(day.Date, day.Date.AddDays(3), New List(Of Integer) From {dept.col_ID})

        Dim row = rows.Single()
        Assert.Equal({2.0, 3.0, 0.0, 1.5}, {row.WorkTimeHours, row.RosterHours, row.PrivateHours, row.CustomerHours})
    End Sub

    <Fact>
    Public Sub TotalHoursLeaveOutADeletedCustomerAppointment()
        Dim dept = Department()
        Dim fn = RosterFunction(dept.col_ID)
        Dim id = Employee(Sub(e) e.col_DepartmentID = dept.col_ID)
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = fn})
        Dim day = New Date(2035, 4, 10, 9, 0, 0)
        Dim customer = Sub(a As tbl_RosterAppointment)
                           a.col_FunctionID = ResourceIds(fn)
                           a.col_EmployeeID = ResourceIds(fn)
                       End Sub
        Appointment(AppointmentTypes.Customer, day, customer)
        ' Booked like the first one but flagged deleted, so only the undeleted appointment is
        ' expected to count, as 1.0 hour.
        Appointment(AppointmentTypes.Customer, day.AddHours(2), Sub(a)
                                                                    customer(a)
                                                                    a.col_Deleted = True
                                                                End Sub)

        Dim rows = New EmployeesTotalHoursReport().GetEmployeeTotalHours(day.Date, day.Date.AddDays(1), New List(Of Integer) From {dept.col_ID})

        Assert.Equal(1.0, rows.Single().CustomerHours)
    End Sub

    <Fact>
    Public Sub AScreensCheckBoxIsAsTheUserLeftItWhenTheScreenOpensAgain()
        Dim screen = UiFixture.Open(Of Appointments)()
        Dim check = CType(UiFixture.Field(screen, "CheckEditShowPeopleNotAtWork"), CheckEdit)
        ' Inverting the current state means a change is seen whatever state was stored before the
        ' test ran.
        Dim wanted = Not check.Checked
        check.Checked = wanted
        UiFixture.Pump()
        screen.Close()
        ' Pumping after Close lets the closing handlers finish before the screen is opened again.
        UiFixture.Pump()

        Dim again = UiFixture.Open(Of Appointments)()
        Try
            Assert.Equal(wanted, CType(UiFixture.Field(again, "CheckEditShowPeopleNotAtWork"), CheckEdit).Checked)
        Finally
            again.Close()
        End Try
    End Sub

End Class

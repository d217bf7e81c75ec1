Imports System.Drawing
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' Arrange code of the Administration screen tests: staff with work time, dialogs answered as they open.
Module AdminFixture

    ''' <summary>A function and an employee of department 1 who fills it, both working 08:00-16:00 on pDay.</summary>
    Function Staff(ByVal pDay As Date, Optional ByVal pMaxEmployees As Integer = 5, Optional ByVal pMaxFunctions As Integer = 5) As (Fn As tbl_RosterFunction, Emp As tbl_RosterEmployee)
        Dim fn = Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = 1, .col_MaxConcurrentEmployees = pMaxEmployees})
        Dim emp = Insert(New tbl_RosterEmployee With {.col_FirstName = "Emp", .col_LastName = CStr(Unique()), .col_DepartmentID = 1, .col_ConcurrentFunctions = pMaxFunctions})
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = emp.col_ID, .col_FunctionID = fn.col_ID})
        Insert(New tbl_RosterEmployeeDepartment With {.col_EmployeeID = emp.col_ID, .col_DepartmentID = 1})
        Appointment(AppointmentTypes.EmployeeWorktime, pDay.AddHours(8), Sub(a)
                                                                            a.col_EndDate = pDay.AddHours(16)
                                                                            a.col_EmployeeID = ResourceIds(emp.col_ID)
                                                                        End Sub)
        Appointment(AppointmentTypes.FunctionWorktime, pDay.AddHours(8), Sub(a)
                                                                            a.col_EndDate = pDay.AddHours(16)
                                                                            a.col_FunctionID = ResourceIds(fn.col_ID)
                                                                        End Sub)
        Return (fn, emp)
    End Function

    ''' <summary>The rows of tbl_RosterAppointments whose employee or function field holds pId.</summary>
    Function RowsOf(ByVal pColumn As String, ByVal pId As Integer) As List(Of tbl_RosterAppointment)
        Dim tag = ResourceIds(pId)
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.ToList.Where(Function(a) Not a.col_Deleted AndAlso If(pColumn = "F", a.col_FunctionID, a.col_EmployeeID) = tag).ToList
        End Using
    End Function

    ''' <summary>The screen opened on pDay (day view, 07:00 at the top).</summary>
    Function OpenAdministrationOn(ByVal pDay As Date) As Administration
        Dim screen = UiFixture.Open(Of Administration)()
        Dim scheduler = UiFixture.Scheduler(screen)
        scheduler.Start = pDay
        scheduler.DayView.TopRowTime = TimeSpan.FromHours(7)
        UiFixture.Pump()
        Return screen
    End Function

    Function Storage(ByVal pScreen As Administration, ByVal pName As String) As SchedulerStorage
        Return CType(UiFixture.Field(pScreen, pName), SchedulerStorage)
    End Function

    ''' <summary>Runs pAct on the first form that pMatch accepts once it shows (a modal dialog), from the UI thread.</summary>
    Sub WhenShown(ByVal pMatch As Func(Of Form, Boolean), ByVal pAct As Action(Of Form))
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If f.Visible AndAlso pMatch(f) Then
                                       t.Stop()
                                       t.Dispose()
                                       pAct(f)
                                       Return
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

End Module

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
                                                                            a.col_EmployeeID = Ids(emp.col_ID)
                                                                        End Sub)
        Appointment(AppointmentTypes.FunctionWorktime, pDay.AddHours(8), Sub(a)
                                                                            a.col_EndDate = pDay.AddHours(16)
                                                                            a.col_FunctionID = Ids(fn.col_ID)
                                                                        End Sub)
        Return (fn, emp)
    End Function

    Function Ids(ByVal ParamArray pIds() As Integer) As String
        Dim c As New AppointmentResourceIdCollection
        For Each i In pIds
            c.Add(i)
        Next
        Return Utility.SerializeScheduleResourceIds(c)
    End Function

    ''' <summary>The rows of tbl_RosterAppointments whose employee or function field holds pId.</summary>
    Function RowsOf(ByVal pColumn As String, ByVal pId As Integer) As List(Of tbl_RosterAppointment)
        Dim tag = Ids(pId)
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.ToList.Where(Function(a) Not a.col_Deleted AndAlso If(pColumn = "F", a.col_FunctionID, a.col_EmployeeID) = tag).ToList
        End Using
    End Function

    ''' <summary>The screen opened on pDay (day view, 07:00 at the top).</summary>
    Function OpenOn(ByVal pDay As Date) As Administration
        Dim screen = UiFixture.Open(Of Administration)()
        Dim scheduler = Sched(screen)
        scheduler.Start = pDay
        scheduler.DayView.TopRowTime = TimeSpan.FromHours(7)
        UiFixture.Pump()
        Return screen
    End Function

    Function Sched(ByVal pScreen As Administration) As SchedulerControl
        Return CType(UiFixture.Field(pScreen, "SchedulerControl1"), SchedulerControl)
    End Function

    Function Storage(ByVal pScreen As Administration, ByVal pName As String) As SchedulerStorage
        Return CType(UiFixture.Field(pScreen, pName), SchedulerStorage)
    End Function

    ''' <summary>The middle of the time cell of pResourceID that starts at pStart, in scheduler coordinates.</summary>
    Function CellPoint(ByVal pScheduler As SchedulerControl, ByVal pResourceID As Integer, ByVal pStart As Date) As Point
        Dim layout = UiFixture.CallPrivate(pScheduler, "GetLayout")
        For Each c In layout.Cells
            If Not c.AllDay AndAlso c.Interval.Start = pStart AndAlso Object.Equals(c.Resource.Id, pResourceID) Then
                Dim b As Rectangle = c.Bounds
                Return New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2)
            End If
        Next
        Throw New InvalidOperationException("no cell of resource " & pResourceID & " at " & pStart.ToString)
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

    ''' <summary>Closes the next message box and gives back its texts (read after the act).</summary>
    Function AnswerMessageBox(Optional ByVal pAnswer As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        WhenShown(Function(f) f.GetType().Name.Contains("MessageBox"),
                  Sub(f)
                      texts.Add(f.Text)
                      For Each c As Control In f.Controls
                          texts.Add(c.Text)
                      Next
                      f.DialogResult = pAnswer
                  End Sub)
        Return texts
    End Function

End Module

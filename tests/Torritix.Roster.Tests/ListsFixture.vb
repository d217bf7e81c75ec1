Imports Torritix.Data

' The forms of the Administration screen's list pages, shown as their openers show them (owned by the main
' window), and their message boxes answered as a user would.
Module ListsFixture

    Function Shown(Of T As Form)(ByVal pForm As T) As T
        pForm.Show(UiFixture.MainWindow())
        UiFixture.Pump()
        Return pForm
    End Function

    ''' <summary>A user control placed on a form of its own, shown and loaded.</summary>
    Function Hosted(Of T As Control)(ByVal pControl As T) As T
        Dim host As New Form With {.Size = New Drawing.Size(900, 600)}
        pControl.Dock = DockStyle.Fill
        host.Controls.Add(pControl)
        Shown(host)
        Return pControl
    End Function

    ''' <summary>A string of the module's resources (My.Resources), as its forms show it.</summary>
    Function Res(ByVal pName As String) As String
        Return CStr(GetType(EmployeeForm).Assembly.GetType("Torritix.Roster.My.Resources.Resources").
                    GetProperty(pName, Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(Nothing))
    End Function

    Function Department() As tbl_Department
        Return Insert(New tbl_Department With {.col_Department = "Dept " & Unique(), .col_ClinicID = 1})
    End Function

    Function RosterFunction(ByVal pDepartmentID As Integer) As Integer
        Return Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = pDepartmentID, .col_StaffingRequirement = 1,
                                                   .col_MaxConcurrentEmployees = 1, .col_ConcurrentAppointments = 1, .col_DefaultAppointmentDuration = 15}).col_ID
    End Function

    Function Employee(Optional ByVal pSet As Action(Of tbl_RosterEmployee) = Nothing) As Integer
        Dim e As New tbl_RosterEmployee With {.col_FirstName = "Employee", .col_LastName = "L" & Unique(), .col_ConcurrentAppointments = 1, .col_ConcurrentFunctions = 1}
        If pSet IsNot Nothing Then pSet(e)
        Return Insert(e).col_ID
    End Function

End Module

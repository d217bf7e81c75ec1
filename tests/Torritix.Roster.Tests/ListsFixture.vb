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

    ''' <summary>Runs pAct and answers each message box it shows with pAnswer; gives the boxes' captions.</summary>
    Function Answering(ByVal pAnswer As DialogResult, ByVal pAct As Action) As List(Of String)
        Dim captions As New List(Of String)
        WhileModal(pAct, Function(f)
                             If Not f.GetType().Name.Contains("MessageBox") Then Return False
                             captions.Add(f.Text)
                             f.DialogResult = pAnswer
                             Return True
                         End Function)
        Return captions
    End Function

    ''' <summary>Runs pAct; each form it opens is handed once to pOnForm, which tells whether it took it.</summary>
    Sub WhileModal(ByVal pAct As Action, ByVal pOnForm As Func(Of Form, Boolean))
        Dim seen As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToList
                                           If f.Visible AndAlso Not seen.Contains(f) AndAlso pOnForm(f) Then seen.Add(f)
                                       Next
                                   End Sub
            timer.Start()
            pAct()
        End Using
    End Sub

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

    ''' <summary>The XML of resource ids that col_EmployeeID / col_FunctionID hold.</summary>
    Function Resources(ByVal ParamArray pIds() As Integer) As String
        Dim ids As New DevExpress.XtraScheduler.AppointmentResourceIdCollection
        For Each id In pIds
            ids.Add(id)
        Next
        Return Global.Torritix.Roster.Utility.SerializeScheduleResourceIds(ids)
    End Function

End Module

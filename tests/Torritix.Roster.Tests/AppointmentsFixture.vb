Imports System.Drawing
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' Arrangements of the Appointments screen's tests: an employee on the roster, the open screen showing one day
' and one employee, and modal dialogs answered as a user would.
Module AppointmentsFixture

    Function AdminId() As Integer
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_Users.First(Function(u) u.col_Name = "admin").col_ID
        End Using
    End Function

    ''' <summary>An employee shown in appointments (linked to the signed-in user when pLinked), on the roster pDay 08-16.</summary>
    Function RosteredEmployee(ByVal pDay As Date, Optional ByVal pLinked As Boolean = True) As Integer
        Dim id = DbFixture.Insert(New tbl_RosterEmployee With {.col_FirstName = "Ann", .col_LastName = "Apt" & DbFixture.Unique(),
                                  .col_UseInAppointments = True, .col_RefUserID = If(pLinked, AdminId(), CType(Nothing, Integer?))}).col_ID
        DbFixture.Appointment(AppointmentTypes.Roster, pDay.AddHours(8), Sub(a)
                                                                              a.col_EndDate = pDay.AddHours(16)
                                                                              a.col_EmployeeID = Ids(id)
                                                                          End Sub)
        Return id
    End Function

    ''' <summary>The resource ids column as the screen writes it.</summary>
    Function Ids(ByVal pId As Integer) As String
        Return "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & pId & """ /></ResourceIds>"
    End Function

    ''' <summary>A customer with a mobile number and one animal; gives (customer, animal).</summary>
    Function CustomerWithAnimal(Optional ByVal pMobile As String = Nothing) As Tuple(Of Integer, Integer)
        Dim customerId = DbFixture.Customer()
        If pMobile IsNot Nothing Then DbFixture.Insert(New tbl_ContactCustomer With {.col_CustomerID = customerId, .col_ContactTypeID = 2, .col_ContactValue = pMobile})
        Dim animalId = DbFixture.Insert(New tbl_Animal With {.col_Name = "Rex" & DbFixture.Unique(), .col_CustomerID = customerId, .col_AnimalStatusID = 1}).col_ID
        Return Tuple.Create(customerId, animalId)
    End Function

    Function Scheduler(ByVal pScreen As Appointments) As SchedulerControl
        Return CType(UiFixture.Field(pScreen, "SchedulerControl1"), SchedulerControl)
    End Function

    ''' <summary>The screen showing the day view of pDay with only employee pEmployeeId checked in the resource list.</summary>
    Function OpenOn(ByVal pDay As Date, ByVal pEmployeeId As Integer) As Appointments
        Dim screen = UiFixture.Open(Of Appointments)()
        screen.GotoDatetime(pDay.AddHours(8))
        UiFixture.Pump()
        Dim list As Object = UiFixture.Field(screen, "ResourcesCheckedListBoxControl1")
        list.UnCheckAll()
        For i = 0 To list.Items.Count - 1
            If list.Items.Item(i).Value.ToString = pEmployeeId.ToString Then list.SetItemCheckState(i, CheckState.Checked)
        Next
        UiFixture.Pump()
        Return screen
    End Function

    ''' <summary>A point (client coordinates of the scheduler) in the cell of pResourceId that starts at pStart.</summary>
    Function CellPoint(ByVal pScheduler As SchedulerControl, ByVal pResourceId As Integer, ByVal pStart As Date) As Point
        For y = 2 To pScheduler.Height - 2 Step 4
            For x = 2 To pScheduler.Width - 2 Step 8
                Dim hit = pScheduler.ActiveView.ViewInfo.CalcHitInfo(New Point(x, y), True)
                If hit.HitTest = DevExpress.XtraScheduler.Drawing.SchedulerHitTest.Cell AndAlso hit.ViewInfo.Interval.Start = pStart AndAlso
                    hit.ViewInfo.Resource.Id.ToString = pResourceId.ToString Then Return New Point(x, y)
            Next
        Next
        Throw New InvalidOperationException("No cell of resource " & pResourceId & " at " & pStart.ToString)
    End Function

    ''' <summary>The appointment of the screen's storage stored as row pId.</summary>
    Function Shown(ByVal pScreen As Appointments, ByVal pId As Integer) As Appointment
        Return Scheduler(pScreen).Storage.Appointments.Items.FirstOrDefault(Function(a) a.CustomFields("ID") IsNot Nothing AndAlso CInt(a.CustomFields("ID")) = pId)
    End Function

    Function Row(ByVal pId As Integer) As tbl_RosterAppointment
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = pId)
        End Using
    End Function

    ''' <summary>
    ''' Runs pAct; each modal dialog that opens meanwhile is handed to pOnDialog (when given) and then closed with
    ''' pAnswer. Gives the captions of the dialogs.
    ''' </summary>
    Function Answering(ByVal pAnswer As DialogResult, ByVal pAct As Action, Optional ByVal pOnDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim captions As New List(Of String)
        Dim known = Application.OpenForms.Cast(Of Form).ToList()
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToList()
                                           If f.Modal AndAlso Not known.Contains(f) AndAlso f.Visible Then
                                               known.Add(f)
                                               captions.Add(f.Text)
                                               If pOnDialog IsNot Nothing Then pOnDialog(f)
                                               f.DialogResult = pAnswer
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            pAct()
            UiFixture.Pump()
        End Using
        Return captions
    End Function

    ''' <summary>Pumps until pDone holds (at most pSeconds).</summary>
    Function WaitFor(ByVal pDone As Func(Of Boolean), Optional ByVal pSeconds As Integer = 10) As Boolean
        Dim until = Date.Now.AddSeconds(pSeconds)
        Do Until pDone()
            If Date.Now > until Then Return False
            UiFixture.Pump(50)
        Loop
        Return True
    End Function

End Module

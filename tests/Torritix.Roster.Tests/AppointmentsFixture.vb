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
                                  .col_UseInAppointments = True, .col_ConcurrentAppointments = 1, .col_RefUserID = If(pLinked, AdminId(), CType(Nothing, Integer?))}).col_ID
        DbFixture.Appointment(AppointmentTypes.Roster, pDay.AddHours(8), Sub(a)
                                                                              a.col_EndDate = pDay.AddHours(16)
                                                                              a.col_EmployeeID = ResourceIds(id)
                                                                          End Sub)
        Return id
    End Function

    ''' <summary>A customer with a mobile number and one animal; gives (customer, animal).</summary>
    Function CustomerWithAnimal(Optional ByVal pMobile As String = Nothing) As Tuple(Of Integer, Integer)
        Dim customerId = DbFixture.Customer()
        If pMobile IsNot Nothing Then DbFixture.Insert(New tbl_ContactCustomer With {.col_CustomerID = customerId, .col_ContactTypeID = 2, .col_ContactValue = pMobile})
        Dim animalId = DbFixture.Insert(New tbl_Animal With {.col_Name = "Rex" & DbFixture.Unique(), .col_CustomerID = customerId, .col_AnimalStatusID = 1}).col_ID
        Return Tuple.Create(customerId, animalId)
    End Function

    ''' <summary>A customer appointment "Check" of pEmp for a new customer and animal, from pStart (one hour, or to pEnd).</summary>
    Function CustomerAppointment(ByVal pEmp As Integer, ByVal pStart As Date, Optional ByVal pEnd As Date? = Nothing) As Integer
        Dim customer = CustomerWithAnimal()
        Return DbFixture.Appointment(AppointmentTypes.Client_Appointments, pStart, Sub(a)
                                                                                       a.col_EndDate = If(pEnd, pStart.AddHours(1))
                                                                                       a.col_EmployeeID = ResourceIds(pEmp)
                                                                                       a.col_Subject = "Check"
                                                                                       a.col_CustomerID = customer.Item1
                                                                                       a.col_AnimalID = Utility.AnimalXMLSerialize(customer.Item2)
                                                                                   End Sub)
    End Function

    ''' <summary>The screen showing the day view of pDay with all resources on one page.</summary>
    Function OpenAppointmentsOn(ByVal pDay As Date) As Appointments
        Dim screen = UiFixture.Open(Of Appointments)()
        screen.GotoDatetime(pDay.AddHours(8))
        UiFixture.Pump()
        UiFixture.Scheduler(screen).DayView.ResourcesPerPage = 0
        UiFixture.Pump()
        Return screen
    End Function

    ''' <summary>The appointment of the screen's storage stored as row pId.</summary>
    Function ShownAppointment(ByVal pScreen As Appointments, ByVal pId As Integer) As Appointment
        Return Scheduler(pScreen).Storage.Appointments.Items.FirstOrDefault(Function(a) a.CustomFields("ID") IsNot Nothing AndAlso CInt(a.CustomFields("ID")) = pId)
    End Function

    Function Row(ByVal pId As Integer) As tbl_RosterAppointment
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = pId)
        End Using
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

Imports System.Data.Linq

Namespace Torritix.Data

    ' The repositories of a data context (ctx.X.Instance). Each runs its queries on the context it came
    ' from, so the entities it returns are tracked there and its deferred queries run there.

    Public MustInherit Class ContextRepository
        Protected ReadOnly Context As TorriTixDataContext

        Protected Sub New(ByVal pContext As TorriTixDataContext)
            Context = pContext
        End Sub
    End Class

    Public Class RosterEmployeeRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        ''' <summary>The employee with this id; throws when there is none.</summary>
        Public Function GetEmployeeByID(ByVal pID As Integer) As tbl_RosterEmployee
            Return Context.tbl_RosterEmployees.Single(Function(e) e.col_ID = pID)
        End Function

        Public Function GetActiveEmployeeQList() As IQueryable(Of tbl_RosterEmployee)
            Return From e In Context.tbl_RosterEmployees Where e.col_Inactivated = False Order By e.col_FirstName Select e
        End Function

        ''' <summary>The delegations the employee gives.</summary>
        Public Function GetEmployeeDelegates(ByVal pEmployeeID As Integer) As IQueryable(Of tbl_RosterEmployeeDelegate)
            Return From d In Context.tbl_RosterEmployeeDelegates Where d.col_Delegator = pEmployeeID Select d
        End Function

        ''' <summary>The employees linked to the program user pUserID.</summary>
        Public Function GetEmployeesAssociatedWithUser(ByVal pUserID As Integer) As IQueryable(Of tbl_RosterEmployee)
            Return From e In Context.tbl_RosterEmployees Where e.col_RefUserID.HasValue AndAlso e.col_RefUserID.Value = pUserID Select e
        End Function

        Public Function GetEmployeesByDepartmentList(ByVal pDepartmentIDs As List(Of Integer)) As IEnumerable(Of tbl_RosterEmployee)
            Return From e In Context.tbl_RosterEmployees
                   Where e.col_DepartmentID.HasValue AndAlso pDepartmentIDs.Contains(e.col_DepartmentID.Value)
                   Order By e.col_FirstName
                   Select e
        End Function

        ''' <summary>The functions the employee holds.</summary>
        Public Function GetEmployeeFunctionsList(ByVal pEmployeeID As Integer) As IEnumerable(Of tbl_RosterFunction)
            Return From f In Context.tbl_RosterFunctions
                   From ef In f.tbl_RosterEmployeeFunctions
                   Where ef.col_EmployeeID = pEmployeeID
                   Select f
        End Function
    End Class

    Public Class RosterFunctionRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        ''' <summary>The function with this id, or Nothing.</summary>
        Public Function GetFunctionByID(ByVal pID As Integer) As tbl_RosterFunction
            Return Context.tbl_RosterFunctions.SingleOrDefault(Function(f) f.col_ID = pID)
        End Function

        Public Function GetActiveFunctionsReadOnly() As IQueryable(Of tbl_RosterFunction)
            Return From f In Context.tbl_RosterFunctions Where f.col_Inactivated = False Order By f.col_Name Select f
        End Function

        ''' <summary>The employees who hold the function.</summary>
        Public Function GetEmployeesByFunctionID(ByVal pFunctionID As Integer) As IQueryable(Of tbl_RosterEmployee)
            Return From e In Context.tbl_RosterEmployees
                   From ef In e.tbl_RosterEmployeeFunctions
                   Where ef.col_FunctionID = pFunctionID
                   Select e
        End Function

        Public Function GetFunctionDelegates(ByVal pFunctionID As Integer) As IQueryable(Of tbl_RosterFunctionDelegate)
            Return From d In Context.tbl_RosterFunctionDelegates Where d.col_FunctionID = pFunctionID Select d
        End Function

        ''' <summary>
        ''' The program's users with their department, to import as employees; users who have left
        ''' (col_EndDate set) only when pIncludeInactive.
        ''' </summary>
        Public Function GetUsersForImporting(ByVal pIncludeInactive As Boolean) As IEnumerable(Of usp_RosterGetUsersWithDepartmentsResult)
            Dim users = Context.usp_RosterGetUsersWithDepartments().ToList
            If pIncludeInactive Then Return users
            Return users.Where(Function(u) Not u.col_EndDate.HasValue).ToList
        End Function
    End Class

    Public Class CustomerRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        ''' <summary>
        ''' Customers whose personal number matches pPID (a Like pattern), spaces and dashes ignored on
        ''' both sides.
        ''' </summary>
        Public Function GetCustomersByPID(ByVal pPID As String) As IEnumerable(Of tbl_Customer)
            Dim pid = pPID.Replace(" ", "").Replace("-", "")
            Return (From c In Context.tbl_Customers
                    Where c.col_PersonalNumber.Replace(" ", "").Replace("-", "") Like pid
                    Select c).ToList
        End Function

        ''' <summary>
        ''' Customers with a contact value matching the phone number (a Like pattern; spaces, dashes
        ''' and the country codes +47 and +46 ignored on both sides), or Nothing when no contact matches.
        ''' </summary>
        Public Function GetCustomersByPhoneNumber(ByVal pPhoneNo As String) As IEnumerable(Of tbl_Customer)
            Dim phone = pPhoneNo.Replace(" ", "").Replace("-", "").Replace("+47", "").Replace("+46", "")
            Dim customerIds = (From c In Context.tbl_ContactCustomers
                               Where c.col_ContactValue.Replace(" ", "").Replace("-", "").Replace("+47", "").Replace("+46", "") Like phone
                               Select c.col_CustomerID).Distinct.ToList
            If customerIds.Count = 0 Then Return Nothing
            Return (From c In Context.tbl_Customers Where customerIds.Contains(c.col_ID) Select c).ToList
        End Function

        ''' <summary>Customers whose name or address contains the text.</summary>
        Public Function GetCustomersBySearchText(ByVal pSearchText As String) As IQueryable(Of tbl_Customer)
            Return From c In Context.tbl_Customers
                   Where c.col_Customer.Contains(pSearchText) OrElse c.col_Address.Contains(pSearchText)
                   Order By c.col_Customer
                   Select c
        End Function

        ''' <summary>The customer with this id, as a list of one (empty when there is none).</summary>
        Public Function GetCustomerByID(ByVal pCustomerID As Integer) As List(Of tbl_Customer)
            Return (From c In Context.tbl_Customers Where c.col_ID = pCustomerID Select c).ToList
        End Function

        ''' <summary>The owner of the animal, or Nothing for an unknown animal.</summary>
        Public Function GetCustomerByAnimalID(ByVal pAnimalID As Integer) As CustomerCompact
            Return (From a In Context.tbl_Animals
                    Join c In Context.tbl_Customers On a.col_CustomerID Equals c.col_ID
                    Where a.col_ID = pAnimalID
                    Select New CustomerCompact With {.col_ID = c.col_ID, .col_Customer = c.col_Customer, .col_Address = c.col_Address, .col_BirthDate = c.col_BirthDate}).SingleOrDefault
        End Function
    End Class

    Public Class AnimalRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        ''' <summary>The animal with this id, or Nothing.</summary>
        Public Function GetAnimal(ByVal pAnimalID As Integer) As tbl_Animal
            Return Context.tbl_Animals.SingleOrDefault(Function(a) a.col_ID = pAnimalID)
        End Function

        Public Function GetAnimalsLookupList(ByVal pCustomerID As Integer) As List(Of ShortAnimal)
            Return Context.GetAnimalsLookupList(pCustomerID)
        End Function

        Public Function GetAnimalsByName(ByVal pName As String) As List(Of ShortAnimal)
            Return Context.GetAnimalsByName(pName)
        End Function
    End Class

    Public Class ClinicRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        Public Function GetClinicList() As IQueryable(Of tbl_Clinic)
            Return From c In Context.tbl_Clinics Order By c.col_Clinic Select c
        End Function
    End Class

    Public Class CustomerContactLogRepository
        Inherits ContextRepository

        Public Sub New(ByVal pContext As TorriTixDataContext)
            MyBase.New(pContext)
        End Sub

        ''' <summary>The messages sent about the roster appointment.</summary>
        Public Function GetCustomerContactLogEntriesByRosterAppointmentID(ByVal pAppointmentID As Integer) As IQueryable(Of tbl_CustomerContactLog)
            Return From t In Context.tbl_CustomerContactLogs Where t.col_TimeReservationID = pAppointmentID Select t
        End Function
    End Class

End Namespace

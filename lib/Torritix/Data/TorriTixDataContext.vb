Imports System.Configuration
Imports System.Data.Common
Imports System.Data.Linq
Imports System.Data.Linq.Mapping
Imports System.Reflection

Namespace Torritix.Data

    ''' <summary>
    ''' The program's LINQ to SQL data context. Created without arguments, it connects through the
    ''' connection string named "TorriTix" in the configuration file and the ADO.NET provider that
    ''' entry names.
    ''' </summary>
    Partial Public Class TorriTixDataContext
        Inherits DataContext

        Public Const ConnectionStringName As String = "TorriTix"

        Private Shared ReadOnly s_Mapping As MappingSource = New AttributeMappingSource

        Public Enum AnimalStatusTypeEnum
            active = 1
            inactive = 2
            deceased = 3
        End Enum

        ' The connection the context made for itself; it is closed with the context.
        Private ReadOnly m_OwnConnection As DbConnection

        Public Sub New()
            Me.New(CreateConnection())
        End Sub

        Private Sub New(ByVal pConnection As DbConnection)
            MyBase.New(pConnection, s_Mapping)
            m_OwnConnection = pConnection
        End Sub

        Private Shared Function CreateConnection() As DbConnection
            Dim setting = ConfigurationManager.ConnectionStrings(ConnectionStringName)
            If setting Is Nothing Then
                Throw New ConfigurationErrorsException("The configuration file has no connection string named """ & ConnectionStringName & """.")
            End If
            Dim connection = DbProviderFactories.GetFactory(setting.ProviderName).CreateConnection()
            connection.ConnectionString = setting.ConnectionString
            Return connection
        End Function

        ''' <summary>True once the context has been disposed.</summary>
        Public ReadOnly Property IsDisposed As Boolean

        Protected Overrides Sub Dispose(disposing As Boolean)
            Dim wasDisposed = _IsDisposed
            _IsDisposed = True
            MyBase.Dispose(disposing)
            If disposing AndAlso Not wasDisposed Then m_OwnConnection.Dispose()
        End Sub

#Region "Tables"
        Public ReadOnly Property tbl_RosterAppointments As Table(Of tbl_RosterAppointment)
            Get
                Return GetTable(Of tbl_RosterAppointment)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterAppointmentsChangelogs As Table(Of tbl_RosterAppointmentsChangelog)
            Get
                Return GetTable(Of tbl_RosterAppointmentsChangelog)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterEmployees As Table(Of tbl_RosterEmployee)
            Get
                Return GetTable(Of tbl_RosterEmployee)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterFunctions As Table(Of tbl_RosterFunction)
            Get
                Return GetTable(Of tbl_RosterFunction)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterEmployeeFunctions As Table(Of tbl_RosterEmployeeFunction)
            Get
                Return GetTable(Of tbl_RosterEmployeeFunction)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterEmployeeDepartments As Table(Of tbl_RosterEmployeeDepartment)
            Get
                Return GetTable(Of tbl_RosterEmployeeDepartment)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterEmployeeDelegates As Table(Of tbl_RosterEmployeeDelegate)
            Get
                Return GetTable(Of tbl_RosterEmployeeDelegate)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterFunctionDelegates As Table(Of tbl_RosterFunctionDelegate)
            Get
                Return GetTable(Of tbl_RosterFunctionDelegate)()
            End Get
        End Property
        Public ReadOnly Property tbl_RosterLabels As Table(Of tbl_RosterLabel)
            Get
                Return GetTable(Of tbl_RosterLabel)()
            End Get
        End Property
        Public ReadOnly Property tbl_SmsTemplates As Table(Of tbl_SmsTemplate)
            Get
                Return GetTable(Of tbl_SmsTemplate)()
            End Get
        End Property
        Public ReadOnly Property tbl_Users As Table(Of tbl_User)
            Get
                Return GetTable(Of tbl_User)()
            End Get
        End Property
        Public ReadOnly Property tbl_Departments As Table(Of tbl_Department)
            Get
                Return GetTable(Of tbl_Department)()
            End Get
        End Property
        Public ReadOnly Property tbl_Clinics As Table(Of tbl_Clinic)
            Get
                Return GetTable(Of tbl_Clinic)()
            End Get
        End Property
        Public ReadOnly Property tbl_Conserns As Table(Of tbl_Consern)
            Get
                Return GetTable(Of tbl_Consern)()
            End Get
        End Property
        Public ReadOnly Property tbl_Customers As Table(Of tbl_Customer)
            Get
                Return GetTable(Of tbl_Customer)()
            End Get
        End Property
        Public ReadOnly Property tbl_ContactCustomers As Table(Of tbl_ContactCustomer)
            Get
                Return GetTable(Of tbl_ContactCustomer)()
            End Get
        End Property
        Public ReadOnly Property tbl_ContactTypes As Table(Of tbl_ContactType)
            Get
                Return GetTable(Of tbl_ContactType)()
            End Get
        End Property
        Public ReadOnly Property tbl_CustomerContactLogs As Table(Of tbl_CustomerContactLog)
            Get
                Return GetTable(Of tbl_CustomerContactLog)()
            End Get
        End Property
        Public ReadOnly Property tbl_Animals As Table(Of tbl_Animal)
            Get
                Return GetTable(Of tbl_Animal)()
            End Get
        End Property
        Public ReadOnly Property tbl_AnimalStatus As Table(Of tbl_AnimalStatus)
            Get
                Return GetTable(Of tbl_AnimalStatus)()
            End Get
        End Property
        Public ReadOnly Property tbl_AppointmentVisits As Table(Of tbl_AppointmentVisit)
            Get
                Return GetTable(Of tbl_AppointmentVisit)()
            End Get
        End Property
        Public ReadOnly Property tbl_Journals As Table(Of tbl_Journal)
            Get
                Return GetTable(Of tbl_Journal)()
            End Get
        End Property
        Public ReadOnly Property tbl_Referrals As Table(Of tbl_Referral)
            Get
                Return GetTable(Of tbl_Referral)()
            End Get
        End Property
        Public ReadOnly Property tbl_Reminders As Table(Of tbl_Reminder)
            Get
                Return GetTable(Of tbl_Reminder)()
            End Get
        End Property
        Public ReadOnly Property tbl_TimeReservations As Table(Of tbl_TimeReservation)
            Get
                Return GetTable(Of tbl_TimeReservation)()
            End Get
        End Property
#End Region

#Region "Stored procedures"
        <FunctionAttribute(Name:="dbo.usp_RosterGetUsersWithDepartments")>
        Public Function usp_RosterGetUsersWithDepartments() As ISingleResult(Of usp_RosterGetUsersWithDepartmentsResult)
            Dim result = ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo))
            Return CType(result.ReturnValue, ISingleResult(Of usp_RosterGetUsersWithDepartmentsResult))
        End Function

        <FunctionAttribute(Name:="dbo.usp_ActiveAnimalAndOwnerByName")>
        Public Function usp_ActiveAnimalAndOwnerByName(<Parameter(Name:="Name", DbType:="NVarChar(100)")> ByVal pName As String) As ISingleResult(Of usp_ActiveAnimalAndOwnerByNameResult)
            Dim result = ExecuteMethodCall(Me, CType(MethodInfo.GetCurrentMethod, MethodInfo), pName)
            Return CType(result.ReturnValue, ISingleResult(Of usp_ActiveAnimalAndOwnerByNameResult))
        End Function
#End Region

#Region "Animals"
        ''' <summary>The customer's active animals, by name.</summary>
        Public Function GetAnimalsLookupList(ByVal pCustomerID As Integer) As List(Of ShortAnimal)
            Return (From a In tbl_Animals
                    Where a.col_CustomerID = pCustomerID AndAlso a.tbl_AnimalStatus.col_StatusTypeEnumID = CInt(AnimalStatusTypeEnum.active)
                    Order By a.col_Name
                    Select New ShortAnimal With {.col_ID = a.col_ID, .col_Name = a.col_Name, .Breed = a.col_Breed, .Species = a.col_Species,
                                                 .AnimalRegistrationNo = a.col_RegistrationNo, .col_CustomerName = a.tbl_Customer.col_Customer}).ToList
        End Function

        ''' <summary>Active animals whose name starts with pName, with their owners, by name.</summary>
        Public Function GetAnimalsByName(ByVal pName As String) As List(Of ShortAnimal)
            Dim name = If(pName, "").Trim
            Return (From a In tbl_Animals
                    Where a.col_Name.StartsWith(name) AndAlso a.tbl_AnimalStatus.col_StatusTypeEnumID = CInt(AnimalStatusTypeEnum.active)
                    Order By a.col_Name, a.tbl_Customer.col_Customer
                    Select New ShortAnimal With {.col_ID = a.col_ID, .col_Name = a.col_Name, .Breed = a.col_Breed, .Species = a.col_Species,
                                                 .AnimalRegistrationNo = a.col_RegistrationNo, .col_CustomerName = a.tbl_Customer.col_Customer}).ToList
        End Function
#End Region

#Region "Repositories"
        Private _Repositories As New Dictionary(Of Type, Object)

        Private Function Repository(Of T)(ByVal pCreate As Func(Of T)) As RepositoryReference(Of T)
            SyncLock _Repositories
                Dim found As Object = Nothing
                If Not _Repositories.TryGetValue(GetType(T), found) Then
                    found = New RepositoryReference(Of T)(pCreate)
                    _Repositories(GetType(T)) = found
                End If
                Return CType(found, RepositoryReference(Of T))
            End SyncLock
        End Function

        Public ReadOnly Property RosterEmployeeRepository As RepositoryReference(Of RosterEmployeeRepository)
            Get
                Return Repository(Function() New RosterEmployeeRepository(Me))
            End Get
        End Property

        Public ReadOnly Property RosterFunctionRepository As RepositoryReference(Of RosterFunctionRepository)
            Get
                Return Repository(Function() New RosterFunctionRepository(Me))
            End Get
        End Property

        Public ReadOnly Property CustomerRepository As RepositoryReference(Of CustomerRepository)
            Get
                Return Repository(Function() New CustomerRepository(Me))
            End Get
        End Property

        Public ReadOnly Property AnimalRepository As RepositoryReference(Of AnimalRepository)
            Get
                Return Repository(Function() New AnimalRepository(Me))
            End Get
        End Property

        Public ReadOnly Property ClinicRepository As RepositoryReference(Of ClinicRepository)
            Get
                Return Repository(Function() New ClinicRepository(Me))
            End Get
        End Property

        Public ReadOnly Property CustomerContactLogRepository As RepositoryReference(Of CustomerContactLogRepository)
            Get
                Return Repository(Function() New CustomerContactLogRepository(Me))
            End Get
        End Property

        Public ReadOnly Property MedicalRecords As Global.Torritix.Data.MedicalRecords.MedicalRecordsAccess
            Get
                Return Repository(Function() New Global.Torritix.Data.MedicalRecords.MedicalRecordsAccess(Me)).Instance
            End Get
        End Property
#End Region

    End Class

    ''' <summary>A repository of one data context, created when first asked for.</summary>
    Public Class RepositoryReference(Of T)
        Private ReadOnly _Instance As Lazy(Of T)

        Friend Sub New(ByVal pCreate As Func(Of T))
            _Instance = New Lazy(Of T)(pCreate)
        End Sub

        Public ReadOnly Property Instance As T
            Get
                Return _Instance.Value
            End Get
        End Property
    End Class

    Public Class usp_RosterGetUsersWithDepartmentsResult
        <Column> Public Property col_ID As Integer
        <Column> Public Property col_Name As String
        <Column> Public Property col_FirstName As String
        <Column> Public Property col_LastName As String
        <Column> Public Property col_DepartmentID As Integer?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_EndDate As Date?
        ''' <summary>Ticked in the import list.</summary>
        Public Property ImportThisUser As Boolean
    End Class

    Public Class usp_ActiveAnimalAndOwnerByNameResult
        <Column> Public Property col_ID As Integer
        <Column> Public Property AnimalAndOwner As String
        <Column> Public Property PostalCode As String
        <Column> Public Property City As String
        <Column> Public Property Address As String
    End Class

End Namespace

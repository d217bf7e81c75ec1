Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Namespace Torritix.Data

    ' The roster's own tables (db/schema.sql). Entities are plain classes: LINQ to SQL keeps a snapshot
    ' of each loaded row and compares it on SubmitChanges. Associations follow the LINQ to SQL pattern:
    ' setting a reference sets the foreign key and adds the entity to the other side's set.

    <Table(Name:="tbl_RosterAppointments")>
    Partial Public Class tbl_RosterAppointment
        ''' <summary>
        ''' Created without add and remove callbacks. tbl_RosterAppointmentsChangelog has no
        ''' reference property back to the appointment, so only its col_AppointmentRowID ties a
        ''' changelog row to this one.
        ''' </summary>
        Private _Changelogs As New EntitySet(Of tbl_RosterAppointmentsChangelog)

        ''' <summary>
        ''' Generated by the database. AutoSync.OnInsert copies the new value back after
        ''' SubmitChanges inserts the row, so the property reads 0 on an appointment that has not
        ''' been inserted yet.
        ''' </summary>
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_AppointmentTypeID As Integer
        ''' <summary>
        ''' UpdateCheck.Never leaves this column out of the WHERE clause that LINQ to SQL builds for
        ''' optimistic concurrency on update and delete. A change another user made to it therefore
        ''' does not raise a ChangeConflictException. The other date columns, col_PricePercentage,
        ''' and the image and timestamp columns further down are mapped the same way.
        ''' </summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_StartDate As Date
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_EndDate As Date
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_RecurrenceStart As Date?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_RecurrenceEnd As Date?
        <Column> Public Property col_RecurrenceInfo As String
        <Column> Public Property col_ReminderInfo As String
        <Column> Public Property col_Subject As String
        <Column> Public Property col_Description As String
        <Column> Public Property col_Location As String
        <Column> Public Property col_Label As Integer
        <Column> Public Property col_Status As Integer
        <Column> Public Property col_Type As Integer
        <Column> Public Property col_AllDay As Boolean
        ''' <summary>
        ''' Text, not a number. SchedulerService matches an employee id against it first with a LIKE
        ''' on the quoted id and then through ResourceIdXml.Parse; col_FunctionID is read the same
        ''' way.
        ''' </summary>
        <Column> Public Property col_EmployeeID As String
        <Column> Public Property col_FunctionID As String
        <Column> Public Property col_ResourceID As String
        <Column> Public Property col_CustomerID As Integer?
        ''' <summary>
        ''' Holds the XML that AnimalIds in RosterAppointmentRepository reads: Animal elements under
        ''' one root, each with an AnimalID attribute, so one appointment can list several animals.
        ''' </summary>
        <Column> Public Property col_AnimalID As String
        <Column> Public Property col_UserID As Integer?
        <Column> Public Property col_CreatedByID As Integer?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Date As Date?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_LastUpdateDate As Date?
        ''' <summary>
        ''' Marks a deleted appointment that stays in the table. GetAppointmentsByTypes and
        ''' GetAppointmentsByTypeReadOnly drop rows with this set, and GetAppointmentsByCriteria
        ''' keeps them only when pIncludeInactive is True.
        ''' </summary>
        <Column> Public Property col_Deleted As Boolean
        <Column> Public Property col_LinkedAppointments As String
        <Column> Public Property col_SmsIsSent As Boolean
        <Column> Public Property col_SMSText As String
        <Column> Public Property col_VisitEnded As Boolean
        ''' <summary>
        ''' Holds the col_ID of a tbl_Price row, not an amount; GetEOCRates looks the price text up
        ''' by this value.
        ''' </summary>
        <Column> Public Property col_OneTimeChargePrice As Integer?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_PricePercentage As Decimal?

        ' Held in memory for the scheduler's custom fields; not stored. IsValidated stays Nothing
        ' (absent) until the screen validates the appointment.
        Public Property IsValidated As Boolean?
        ''' <summary>
        ''' Like IsValidated, these carry no Column attribute. Every appointment loaded from the
        ''' database starts with False and Nothing here, and SubmitChanges ignores them.
        ''' </summary>
        Public Property BelongsToOppositeGroup As Boolean
        Public Property TaskID As Integer?

        ''' <summary>
        ''' The parent side of the changelog link. There is no IsForeignKey, so the key lives on the
        ''' changelog as col_AppointmentRowID and is matched against this col_ID.
        ''' </summary>
        <Association(Name:="FK_Changelog_Appointment", Storage:="_Changelogs", ThisKey:="col_ID", OtherKey:="col_AppointmentRowID")>
        Public Property tbl_RosterAppointmentsChangelogs As EntitySet(Of tbl_RosterAppointmentsChangelog)
            Get
                Return _Changelogs
            End Get
            Set(value As EntitySet(Of tbl_RosterAppointmentsChangelog))
                ' Assign replaces the set's contents with the given entities rather than replacing
                ' the set object, so the storage field LINQ to SQL reads stays the same object.
                _Changelogs.Assign(value)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' One row per recorded change of an appointment: the appointment's row id and type, the user,
    ''' the time, and col_CRUDAction telling which kind of change it was.
    ''' </summary>
    <Table(Name:="tbl_RosterAppointmentsChangelogs")>
    Public Class tbl_RosterAppointmentsChangelog
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' Matched against tbl_RosterAppointment.col_ID by the FK_Changelog_Appointment
        ''' association.
        ''' </summary>
        <Column> Public Property col_AppointmentRowID As Integer
        <Column> Public Property col_AppointmentTypeID As Integer
        ''' <summary>Update = 0, Insert = 1, Delete = 2.</summary>
        <Column> Public Property col_CRUDAction As Integer
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Timestamp As Date
        <Column> Public Property col_UserID As Integer
    End Class

    <Table(Name:="tbl_RosterEmployees")>
    Partial Public Class tbl_RosterEmployee
        ''' <summary>
        ''' Storage fields of the associations below. The five sets are built in the constructor
        ''' with callbacks, while _User starts as an empty EntityRef.
        ''' </summary>
        Private _Functions As EntitySet(Of tbl_RosterEmployeeFunction)
        Private _Delegates As EntitySet(Of tbl_RosterEmployeeDelegate)
        Private _Delegates1 As EntitySet(Of tbl_RosterEmployeeDelegate)
        Private _Departments As EntitySet(Of tbl_RosterEmployeeDepartment)
        Private _FunctionDelegates As EntitySet(Of tbl_RosterFunctionDelegate)
        Private _User As EntityRef(Of tbl_User)
        Private _FirstName As String
        Private _LastName As String

        ''' <summary>
        ''' Each set gets an add callback and a remove callback that keep the child's reference
        ''' property in step with the set: adding a child points it at Me, and removing it sets the
        ''' reference to Nothing. The child's setter then calls Add on this set again. That nested
        ''' Add finds the child already present and does nothing, so the two sides settle after one
        ''' round.
        ''' </summary>
        Public Sub New()
            _Functions = New EntitySet(Of tbl_RosterEmployeeFunction)(Sub(x) x.tbl_RosterEmployee = Me, Sub(x) x.tbl_RosterEmployee = Nothing)
            _Delegates = New EntitySet(Of tbl_RosterEmployeeDelegate)(Sub(x) x.tbl_RosterEmployee = Me, Sub(x) x.tbl_RosterEmployee = Nothing)
            ' The delegee side. tbl_RosterEmployeeDelegate points at two employees, so this set
            ' drives tbl_RosterEmployee1 while _Delegates drives tbl_RosterEmployee. Swapping them
            ' would file a delegation under the wrong employee.
            _Delegates1 = New EntitySet(Of tbl_RosterEmployeeDelegate)(Sub(x) x.tbl_RosterEmployee1 = Me, Sub(x) x.tbl_RosterEmployee1 = Nothing)
            _Departments = New EntitySet(Of tbl_RosterEmployeeDepartment)(Sub(x) x.tbl_RosterEmployee = Me, Sub(x) x.tbl_RosterEmployee = Nothing)
            _FunctionDelegates = New EntitySet(Of tbl_RosterFunctionDelegate)(Sub(x) x.tbl_RosterEmployee = Me, Sub(x) x.tbl_RosterEmployee = Nothing)
        End Sub

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' No Storage is named, so LINQ to SQL also writes loaded values through this setter, and
        ''' ShortName is rebuilt on load as well as on every edit.
        ''' </summary>
        <Column> Public Property col_FirstName As String
            Get
                Return _FirstName
            End Get
            Set(value As String)
                _FirstName = value
                ' Both names feed the initials, so while only one is set the result has one
                ' letter. Setting the first name "ada" with no last name gives "A"; setting the
                ' last name "lind" afterwards gives "AL".
                ShortName = MakeShortName(_FirstName, _LastName)
            End Set
        End Property
        <Column> Public Property col_LastName As String
            Get
                Return _LastName
            End Get
            Set(value As String)
                _LastName = value
                ShortName = MakeShortName(_FirstName, _LastName)
            End Set
        End Property
        ''' <summary>
        ''' col_RefUserID, not col_UserID, is the key that the tbl_User association follows.
        ''' </summary>
        <Column> Public Property col_RefUserID As Integer?
        <Column> Public Property col_DepartmentID As Integer?
        <Column> Public Property col_Inactivated As Boolean
        <Column> Public Property col_ConcurrentAppointments As Integer?
        <Column> Public Property col_ConcurrentFunctions As Integer?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Image As Byte()
        <Column> Public Property col_UseInAppointments As Boolean?
        <Column> Public Property col_UserID As Integer?
        <Column> Public Property col_OldID As Integer?
        <Column> Public Property col_Color As Integer?

        ''' <summary>
        ''' The employee's initials (first letter of the first and of the last name), the caption of
        ''' staff columns. Kept as a column, filled from the names, so that queries can sort by it.
        ''' </summary>
        <Column> Public Property ShortName As String

        ''' <summary>
        ''' VB's &amp; treats Nothing as an empty text, and Trim drops the joining space when one
        ''' part is missing. First name "Ada" with no last name gives "Ada", and two missing names
        ''' give an empty text.
        ''' </summary>
        Public ReadOnly Property FullName As String
            Get
                Return (col_FirstName & " " & col_LastName).Trim
            End Get
        End Property

        ''' <summary>
        ''' Read-only alias of col_ID. It has no Column attribute, so a LINQ to SQL query cannot
        ''' translate it and must filter on col_ID instead.
        ''' </summary>
        Public ReadOnly Property Id As Integer
            Get
                Return col_ID
            End Get
        End Property

        ''' <summary>Set by the edit forms while the employee has unsaved changes.</summary>
        Public Property IsDirty As Boolean
        ''' <summary>Set in memory while the employee is a resource of the booking search.</summary>
        Public Property UsedAsBookingResource As Boolean

        ''' <summary>
        ''' BeginEdit and EndEdit only raise and clear IsDirty. No field values are saved or
        ''' restored, and LINQ to SQL's own change tracking does not depend on the flag.
        ''' </summary>
        Public Sub BeginEdit()
            IsDirty = True
        End Sub

        Public Sub EndEdit()
            IsDirty = False
        End Sub

        ''' <summary>
        ''' Makes the employee display as its full name wherever it is converted to text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return FullName
        End Function

        ''' <summary>
        ''' Builds the initials from the first non-blank character of each name, upper-cased. ("
        ''' ada ", " lind") gives "AL", (Nothing, "lind") gives "L", and two blank names give an
        ''' empty text.
        ''' </summary>
        Friend Shared Function MakeShortName(pFirstName As String, pLastName As String) As String
            Dim s As String = ""
            ' The IsNullOrWhiteSpace test guarantees at least one character after Trim, so
            ' Substring(0, 1) cannot throw. Trimming first keeps a leading space from becoming the
            ' initial.
            If Not String.IsNullOrWhiteSpace(pFirstName) Then s &= pFirstName.Trim.Substring(0, 1).ToUpper
            If Not String.IsNullOrWhiteSpace(pLastName) Then s &= pLastName.Trim.Substring(0, 1).ToUpper
            Return s
        End Function

        ''' <summary>
        ''' Parent side: the employee-function rows whose col_EmployeeID equals this col_ID.
        ''' tbl_RosterEmployeeFunction.tbl_RosterEmployee is the matching child side.
        ''' </summary>
        <Association(Name:="FK_EmployeeFunction_Employee", Storage:="_Functions", ThisKey:="col_ID", OtherKey:="col_EmployeeID")>
        Public Property tbl_RosterEmployeeFunctions As EntitySet(Of tbl_RosterEmployeeFunction)
            Get
                Return _Functions
            End Get
            Set(value As EntitySet(Of tbl_RosterEmployeeFunction))
                _Functions.Assign(value)
            End Set
        End Property

        ''' <summary>The delegations this employee gives (this employee is the delegator).</summary>
        <Association(Name:="FK_EmployeeDelegate_Delegator", Storage:="_Delegates", ThisKey:="col_ID", OtherKey:="col_Delegator")>
        Public Property tbl_RosterEmployeeDelegates As EntitySet(Of tbl_RosterEmployeeDelegate)
            Get
                Return _Delegates
            End Get
            Set(value As EntitySet(Of tbl_RosterEmployeeDelegate))
                _Delegates.Assign(value)
            End Set
        End Property

        ''' <summary>The delegations this employee receives (this employee is the delegee).</summary>
        <Association(Name:="FK_EmployeeDelegate_Delegee", Storage:="_Delegates1", ThisKey:="col_ID", OtherKey:="col_Delegee")>
        Public Property tbl_RosterEmployeeDelegates1 As EntitySet(Of tbl_RosterEmployeeDelegate)
            Get
                Return _Delegates1
            End Get
            Set(value As EntitySet(Of tbl_RosterEmployeeDelegate))
                _Delegates1.Assign(value)
            End Set
        End Property

        ''' <summary>
        ''' The departments the employee is linked to through tbl_RosterEmployeeDepartment rows,
        ''' separate from the single col_DepartmentID column above.
        ''' </summary>
        <Association(Name:="FK_EmployeeDepartment_Employee", Storage:="_Departments", ThisKey:="col_ID", OtherKey:="col_EmployeeID")>
        Public Property tbl_RosterEmployeeDepartments As EntitySet(Of tbl_RosterEmployeeDepartment)
            Get
                Return _Departments
            End Get
            Set(value As EntitySet(Of tbl_RosterEmployeeDepartment))
                _Departments.Assign(value)
            End Set
        End Property

        ''' <summary>
        ''' Function delegations in which this employee is the delegee, matched on
        ''' tbl_RosterFunctionDelegate.col_Delegee.
        ''' </summary>
        <Association(Name:="FK_FunctionDelegate_Delegee", Storage:="_FunctionDelegates", ThisKey:="col_ID", OtherKey:="col_Delegee")>
        Public Property tbl_RosterFunctionDelegates As EntitySet(Of tbl_RosterFunctionDelegate)
            Get
                Return _FunctionDelegates
            End Get
            Set(value As EntitySet(Of tbl_RosterFunctionDelegate))
                _FunctionDelegates.Assign(value)
            End Set
        End Property

        ''' <summary>
        ''' IsForeignKey marks this side as the one holding the key, so the setter writes
        ''' col_RefUserID together with the reference.
        ''' </summary>
        <Association(Name:="FK_Employee_User", Storage:="_User", ThisKey:="col_RefUserID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_User As tbl_User
            Get
                Return _User.Entity
            End Get
            Set(value As tbl_User)
                _User.Entity = value
                ' A bare Nothing here could take the type of the other branch and become 0. The
                ' cast keeps it a null Integer?, so clearing the user stores NULL in
                ' col_RefUserID.
                col_RefUserID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property
    End Class

    <Table(Name:="tbl_RosterFunctions")>
    Partial Public Class tbl_RosterFunction
        ''' <summary>
        ''' Storage for the associations below. Only the two sets get callbacks, built in the
        ''' constructor; the two EntityRefs start empty.
        ''' </summary>
        Private _Department As EntityRef(Of tbl_Department)
        Private _EmployeeFunctions As EntitySet(Of tbl_RosterEmployeeFunction)
        Private _FunctionDelegates As EntitySet(Of tbl_RosterFunctionDelegate)
        Private _User As EntityRef(Of tbl_User)

        ''' <summary>
        ''' Same callback pattern as the tbl_RosterEmployee constructor: adding a child to either
        ''' set points its tbl_RosterFunction at Me, and removing it sets that reference to Nothing.
        ''' </summary>
        Public Sub New()
            _EmployeeFunctions = New EntitySet(Of tbl_RosterEmployeeFunction)(Sub(x) x.tbl_RosterFunction = Me, Sub(x) x.tbl_RosterFunction = Nothing)
            _FunctionDelegates = New EntitySet(Of tbl_RosterFunctionDelegate)(Sub(x) x.tbl_RosterFunction = Me, Sub(x) x.tbl_RosterFunction = Nothing)
        End Sub

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Name As String
        <Column> Public Property col_Description As String
        <Column> Public Property col_Color As Integer?
        <Column> Public Property col_ConcurrentAppointments As Integer?
        ''' <summary>Minutes.</summary>
        <Column> Public Property col_DefaultAppointmentDuration As Integer?
        <Column> Public Property col_DepartmentID As Integer?
        <Column> Public Property col_Inactivated As Boolean
        <Column> Public Property col_MaxConcurrentEmployees As Integer?
        <Column> Public Property col_StaffingRequirement As Integer
        <Column> Public Property col_UseInAppointments As Boolean?
        ''' <summary>
        ''' col_ImportedUserID is the key that the tbl_User association below follows; col_UserID is
        ''' a separate column.
        ''' </summary>
        <Column> Public Property col_ImportedUserID As Integer?
        <Column> Public Property col_UserID As Integer?
        <Column> Public Property col_OldID As Integer?

        Public ReadOnly Property Id As Integer
            Get
                Return col_ID
            End Get
        End Property

        ''' <summary>
        ''' In-memory flag with no Column attribute. BeginEdit raises it and EndEdit clears it, with
        ''' no values saved or restored.
        ''' </summary>
        Public Property IsDirty As Boolean

        Public Sub BeginEdit()
            IsDirty = True
        End Sub

        Public Sub EndEdit()
            IsDirty = False
        End Sub

        ''' <summary>
        ''' Shows the function by its name; returns Nothing when col_Name is Nothing.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return col_Name
        End Function

        ''' <summary>
        ''' Only the reference and col_DepartmentID change here; this setter updates no collection
        ''' on tbl_Department.
        ''' </summary>
        <Association(Name:="FK_Function_Department", Storage:="_Department", ThisKey:="col_DepartmentID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Department As tbl_Department
            Get
                Return _Department.Entity
            End Get
            Set(value As tbl_Department)
                _Department.Entity = value
                ' The cast keeps a cleared department a null Integer?, so col_DepartmentID is
                ' stored as NULL.
                col_DepartmentID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property

        ''' <summary>
        ''' Parent side of the employee-function pairs, matched on their col_FunctionID.
        ''' </summary>
        <Association(Name:="FK_EmployeeFunction_Function", Storage:="_EmployeeFunctions", ThisKey:="col_ID", OtherKey:="col_FunctionID")>
        Public Property tbl_RosterEmployeeFunctions As EntitySet(Of tbl_RosterEmployeeFunction)
            Get
                Return _EmployeeFunctions
            End Get
            Set(value As EntitySet(Of tbl_RosterEmployeeFunction))
                _EmployeeFunctions.Assign(value)
            End Set
        End Property

        ''' <summary>
        ''' Delegations of this function to employees, matched on
        ''' tbl_RosterFunctionDelegate.col_FunctionID.
        ''' </summary>
        <Association(Name:="FK_FunctionDelegate_Function", Storage:="_FunctionDelegates", ThisKey:="col_ID", OtherKey:="col_FunctionID")>
        Public Property tbl_RosterFunctionDelegates As EntitySet(Of tbl_RosterFunctionDelegate)
            Get
                Return _FunctionDelegates
            End Get
            Set(value As EntitySet(Of tbl_RosterFunctionDelegate))
                _FunctionDelegates.Assign(value)
            End Set
        End Property

        ''' <summary>The user this function was imported from.</summary>
        <Association(Name:="FK_Function_User", Storage:="_User", ThisKey:="col_ImportedUserID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_User As tbl_User
            Get
                Return _User.Entity
            End Get
            Set(value As tbl_User)
                _User.Entity = value
                ' A cleared user gives a null col_ImportedUserID, as with the other optional keys.
                col_ImportedUserID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Join table between employees and functions. The two ids together form the key, so an
    ''' employee holds a given function at most once.
    ''' </summary>
    <Table(Name:="tbl_RosterEmployeeFunctions")>
    Public Class tbl_RosterEmployeeFunction
        Private _Employee As EntityRef(Of tbl_RosterEmployee)
        Private _Function As EntityRef(Of tbl_RosterFunction)

        <Column(IsPrimaryKey:=True)> Public Property col_EmployeeID As Integer
        <Column(IsPrimaryKey:=True)> Public Property col_FunctionID As Integer

        <Association(Name:="FK_EmployeeFunction_Employee", Storage:="_Employee", ThisKey:="col_EmployeeID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterEmployee As tbl_RosterEmployee
            Get
                Return _Employee.Entity
            End Get
            Set(value As tbl_RosterEmployee)
                ' Reading Entity here can trigger the deferred load of the current employee, so
                ' old is the employee actually linked and not only what was assigned in memory.
                Dim old = _Employee.Entity
                ' Nothing to do when the same employee is already loaded or assigned. This check
                ' also ends the round trip when the employee's add callback sets this property
                ' back to value.
                If old Is value AndAlso _Employee.HasLoadedOrAssignedValue Then Return
                ' Clearing the reference before Remove means the employee's remove callback, which
                ' sets this property to Nothing, finds it already Nothing and returns at once.
                _Employee.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterEmployeeFunctions.Remove(Me)
                _Employee.Entity = value
                ' Setting Nothing changes only the reference and the old employee's set;
                ' col_EmployeeID keeps its last value.
                If value IsNot Nothing Then
                    ' Add fires the employee's add callback, which sets this property to value
                    ' again and returns at the check above. The key is then copied from
                    ' value.col_ID as it stands now.
                    value.tbl_RosterEmployeeFunctions.Add(Me)
                    col_EmployeeID = value.col_ID
                End If
            End Set
        End Property

        <Association(Name:="FK_EmployeeFunction_Function", Storage:="_Function", ThisKey:="col_FunctionID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterFunction As tbl_RosterFunction
            Get
                Return _Function.Entity
            End Get
            Set(value As tbl_RosterFunction)
                ' Same steps as the employee setter above, against the function's
                ' tbl_RosterEmployeeFunctions set and col_FunctionID.
                Dim old = _Function.Entity
                If old Is value AndAlso _Function.HasLoadedOrAssignedValue Then Return
                _Function.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterEmployeeFunctions.Remove(Me)
                _Function.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterEmployeeFunctions.Add(Me)
                    col_FunctionID = value.col_ID
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Join table between employees and departments, keyed by the pair of ids.
    ''' </summary>
    <Table(Name:="tbl_RosterEmployeeDepartments")>
    Public Class tbl_RosterEmployeeDepartment
        Private _Employee As EntityRef(Of tbl_RosterEmployee)
        Private _Department As EntityRef(Of tbl_Department)

        <Column(IsPrimaryKey:=True)> Public Property col_EmployeeID As Integer
        <Column(IsPrimaryKey:=True)> Public Property col_DepartmentID As Integer
        <Column> Public Property col_UserID As Integer?

        <Association(Name:="FK_EmployeeDepartment_Employee", Storage:="_Employee", ThisKey:="col_EmployeeID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterEmployee As tbl_RosterEmployee
            Get
                Return _Employee.Entity
            End Get
            Set(value As tbl_RosterEmployee)
                ' Same steps as tbl_RosterEmployeeFunction.tbl_RosterEmployee, against the
                ' employee's tbl_RosterEmployeeDepartments set.
                Dim old = _Employee.Entity
                If old Is value AndAlso _Employee.HasLoadedOrAssignedValue Then Return
                _Employee.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterEmployeeDepartments.Remove(Me)
                _Employee.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterEmployeeDepartments.Add(Me)
                    col_EmployeeID = value.col_ID
                End If
            End Set
        End Property

        <Association(Name:="FK_EmployeeDepartment_Department", Storage:="_Department", ThisKey:="col_DepartmentID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Department As tbl_Department
            Get
                Return _Department.Entity
            End Get
            Set(value As tbl_Department)
                ' Unlike the employee side, this setter updates no collection on tbl_Department. A
                ' Nothing value clears only the reference, and col_DepartmentID keeps its value.
                _Department.Entity = value
                If value IsNot Nothing Then col_DepartmentID = value.col_ID
            End Set
        End Property
    End Class

    <Table(Name:="tbl_RosterEmployeeDelegates")>
    Public Class tbl_RosterEmployeeDelegate
        Private _Delegator As EntityRef(Of tbl_RosterEmployee)
        Private _Delegee As EntityRef(Of tbl_RosterEmployee)

        ''' <summary>
        ''' Keyed by its own generated id rather than by the delegator and delegee ids.
        ''' </summary>
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Delegator As Integer
        <Column> Public Property col_Delegee As Integer
        <Column> Public Property col_UserID As Integer?
        ''' <summary>
        ''' Permission flags the delegation carries. Private appointments have view, add, edit and
        ''' delete flags; customer appointments have only add, edit and delete.
        ''' </summary>
        <Column> Public Property col_CanViewPrivateAppointments As Boolean
        <Column> Public Property col_CanAddPrivateAppointments As Boolean
        <Column> Public Property col_CanEditPrivateAppointments As Boolean
        <Column> Public Property col_CanDeletePrivateAppointments As Boolean
        <Column> Public Property col_CanAddCustomerAppointments As Boolean
        <Column> Public Property col_CanEditCustomerAppointments As Boolean
        <Column> Public Property col_CanDeleteCustomerAppointments As Boolean

        ''' <summary>
        ''' In-memory flag with no Column attribute, so it is neither loaded nor saved.
        ''' </summary>
        Public Property IsDirty As Boolean

        ''' <summary>The delegator.</summary>
        <Association(Name:="FK_EmployeeDelegate_Delegator", Storage:="_Delegator", ThisKey:="col_Delegator", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterEmployee As tbl_RosterEmployee
            Get
                Return _Delegator.Entity
            End Get
            Set(value As tbl_RosterEmployee)
                ' Same steps as tbl_RosterEmployeeFunction.tbl_RosterEmployee, kept in the
                ' delegator's tbl_RosterEmployeeDelegates set and in col_Delegator.
                Dim old = _Delegator.Entity
                If old Is value AndAlso _Delegator.HasLoadedOrAssignedValue Then Return
                _Delegator.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterEmployeeDelegates.Remove(Me)
                _Delegator.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterEmployeeDelegates.Add(Me)
                    col_Delegator = value.col_ID
                End If
            End Set
        End Property

        ''' <summary>The delegee.</summary>
        <Association(Name:="FK_EmployeeDelegate_Delegee", Storage:="_Delegee", ThisKey:="col_Delegee", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterEmployee1 As tbl_RosterEmployee
            Get
                Return _Delegee.Entity
            End Get
            Set(value As tbl_RosterEmployee)
                ' Delegee side. It must use tbl_RosterEmployeeDelegates1, the set whose callbacks
                ' drive tbl_RosterEmployee1; otherwise the delegation would appear among the
                ' employee's given delegations.
                Dim old = _Delegee.Entity
                If old Is value AndAlso _Delegee.HasLoadedOrAssignedValue Then Return
                _Delegee.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterEmployeeDelegates1.Remove(Me)
                _Delegee.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterEmployeeDelegates1.Add(Me)
                    col_Delegee = value.col_ID
                End If
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Keyed by the function and delegee pair, so an employee has one delegation row per function.
    ''' Unlike tbl_RosterEmployeeDelegate, it carries only customer-appointment permissions.
    ''' </summary>
    <Table(Name:="tbl_RosterFunctionDelegates")>
    Public Class tbl_RosterFunctionDelegate
        Private _Delegee As EntityRef(Of tbl_RosterEmployee)
        Private _Function As EntityRef(Of tbl_RosterFunction)

        <Column(IsPrimaryKey:=True)> Public Property col_FunctionID As Integer
        <Column(IsPrimaryKey:=True)> Public Property col_Delegee As Integer
        <Column> Public Property col_UserID As Integer?
        <Column> Public Property col_CanAddCustomerAppointments As Boolean
        <Column> Public Property col_CanEditCustomerAppointments As Boolean
        <Column> Public Property col_CanDeleteCustomerAppointments As Boolean

        ''' <summary>The delegee.</summary>
        <Association(Name:="FK_FunctionDelegate_Delegee", Storage:="_Delegee", ThisKey:="col_Delegee", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterEmployee As tbl_RosterEmployee
            Get
                Return _Delegee.Entity
            End Get
            Set(value As tbl_RosterEmployee)
                ' Same steps as the other child setters, against the delegee's
                ' tbl_RosterFunctionDelegates set and col_Delegee.
                Dim old = _Delegee.Entity
                If old Is value AndAlso _Delegee.HasLoadedOrAssignedValue Then Return
                _Delegee.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterFunctionDelegates.Remove(Me)
                _Delegee.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterFunctionDelegates.Add(Me)
                    col_Delegee = value.col_ID
                End If
            End Set
        End Property

        <Association(Name:="FK_FunctionDelegate_Function", Storage:="_Function", ThisKey:="col_FunctionID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_RosterFunction As tbl_RosterFunction
            Get
                Return _Function.Entity
            End Get
            Set(value As tbl_RosterFunction)
                ' Same steps again, against the function's tbl_RosterFunctionDelegates set and
                ' col_FunctionID.
                Dim old = _Function.Entity
                If old Is value AndAlso _Function.HasLoadedOrAssignedValue Then Return
                _Function.Entity = Nothing
                If old IsNot Nothing Then old.tbl_RosterFunctionDelegates.Remove(Me)
                _Function.Entity = value
                If value IsNot Nothing Then
                    value.tbl_RosterFunctionDelegates.Add(Me)
                    col_FunctionID = value.col_ID
                End If
            End Set
        End Property
    End Class

    <Table(Name:="tbl_RosterLabels")>
    Public Class tbl_RosterLabel
        Private _SmsTemplate As EntityRef(Of tbl_SmsTemplate)

        ''' <summary>
        ''' The row key. getByRosterLabelId finds labels by col_LabelID instead, so the two numbers
        ''' are independent.
        ''' </summary>
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>The label's number in the scheduler; assigned by the code.</summary>
        <Column> Public Property col_LabelID As Integer?
        <Column> Public Property col_DisplayName As String
        ''' <summary>ARGB; -1 marks the empty label.</summary>
        <Column> Public Property col_Color As Integer?
        ''' <summary>The appointment type the label belongs to; 0 or Nothing = all types.</summary>
        <Column> Public Property col_AppointmentTypeID As Integer?
        <Column> Public Property col_Predefined As Boolean
        <Column> Public Property col_Deleted As Boolean?
        ''' <summary>
        ''' The key that the tbl_SmsTemplate association follows; getByRosterLabelId skips labels
        ''' where it is NULL.
        ''' </summary>
        <Column> Public Property col_SmsTemplateID As Integer?

        <Association(Name:="FK_Label_SmsTemplate", Storage:="_SmsTemplate", ThisKey:="col_SmsTemplateID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_SmsTemplate As tbl_SmsTemplate
            Get
                Return _SmsTemplate.Entity
            End Get
            Set(value As tbl_SmsTemplate)
                _SmsTemplate.Entity = value
                ' A cleared template stores NULL through the cast to Integer?.
                col_SmsTemplateID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return col_DisplayName
        End Function
    End Class

    ''' <summary>
    ''' One SMS text per row, referenced by labels through col_SmsTemplateID.
    ''' </summary>
    <Table(Name:="tbl_SmsTemplates")>
    Public Class tbl_SmsTemplate
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_MessageText As String

        Public Overrides Function ToString() As String
            Return col_MessageText
        End Function
    End Class

    ''' <summary>Settings of the roster, one row a setting.</summary>
    <Table(Name:="tbl_RosterConfiguration")>
    Public Class tbl_RosterConfiguration
        ''' <summary>
        ''' col_Name identifies the setting and col_Value holds it as text, so a setting of any
        ''' other kind must be converted by whoever reads it. The key is the generated col_ID.
        ''' </summary>
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Name As String
        <Column> Public Property col_Value As String
    End Class

End Namespace

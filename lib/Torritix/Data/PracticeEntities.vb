Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Namespace Torritix.Data

    ' The practice program's tables that the roster reads and writes (db/schema.sql): users, the
    ' company (consern), clinics and departments, customers and their contacts, animals, medical
    ' records (journals), visits, referrals, reminders and the older time reservations.

    <Table(Name:="tbl_Users")>
    Public Class tbl_User
        ''' <summary>
        ''' Backing store named by the association's Storage, so LINQ to SQL fills and tracks this
        ''' set directly. It is built without add or remove callbacks, so adding a
        ''' tbl_UserAccountClient here sets nothing on the child, which links back only through its
        ''' plain col_UserID key.
        ''' </summary>
        Private _AccountClients As New EntitySet(Of tbl_UserAccountClient)

        ''' <summary>
        ''' The database generates the key, and AutoSync.OnInsert reads it back into this property
        ''' when SubmitChanges inserts the row. Before the insert it is 0; afterwards callers such
        ''' as CreateNewMedicalRecord can return the entity with its real id. The col_ID columns of
        ''' the other tables below work the same way.
        ''' </summary>
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Name As String
        ''' <summary>The day the user stopped working; Nothing while active.</summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_EndDate As Date?
        ''' <summary>1 when the user is a responsible person (a veterinarian), else 0.</summary>
        <Column> Public Property col_IsResponsiblePersonal As Integer

        ''' <summary>The departments the user works in.</summary>
        <Association(Name:="FK_UserAccountClient_User", Storage:="_AccountClients", ThisKey:="col_ID", OtherKey:="col_UserID")>
        Public Property tbl_UserAccountClients As EntitySet(Of tbl_UserAccountClient)
            Get
                ' Always the same instance, created with the object, so callers may keep it and
                ' never get Nothing.
                Return _AccountClients
            End Get
            Set(value As EntitySet(Of tbl_UserAccountClient))
                ' Assign copies the given entities into the existing set instead of replacing the
                ' instance. This keeps the set that LINQ to SQL tracks, and any reference the
                ' getter already handed out, valid.
                _AccountClients.Assign(value)
            End Set
        End Property

        ''' <summary>
        ''' Gives the user's name wherever the object is turned into text; Nothing when col_Name is
        ''' null.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return col_Name
        End Function
    End Class

    <Table(Name:="tbl_UserAccountClients")>
    Public Class tbl_UserAccountClient
        ''' <summary>
        ''' EntityRef is a structure whose Entity stays Nothing until the department is loaded or
        ''' assigned. With the context's deferred loading, the first read of tbl_Department fetches
        ''' it by col_DepartmentID.
        ''' </summary>
        Private _Department As EntityRef(Of tbl_Department)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_UserID As Integer
        <Column> Public Property col_DepartmentID As Integer

        ''' <summary>
        ''' IsForeignKey marks this side as the one holding the key: col_DepartmentID points at
        ''' tbl_Departments.col_ID.
        ''' </summary>
        <Association(Name:="FK_UserAccountClient_Department", Storage:="_Department", ThisKey:="col_DepartmentID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Department As tbl_Department
            Get
                Return _Department.Entity
            End Get
            Set(value As tbl_Department)
                ' The reference is set first and the id copied after, so both agree for a saved
                ' department: assigning one with col_ID 7 leaves col_DepartmentID at 7.
                _Department.Entity = value
                ' Assigning Nothing clears only the reference, and the non-nullable
                ' col_DepartmentID keeps its old value. A department not yet inserted still has
                ' col_ID 0, so 0 is what gets copied at that moment.
                If value IsNot Nothing Then col_DepartmentID = value.col_ID
            End Set
        End Property
    End Class

    ''' <summary>The company that owns the clinics.</summary>
    <Table(Name:="tbl_Conserns")>
    Public Class tbl_Consern
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Consern As String

        Public Overrides Function ToString() As String
            Return col_Consern
        End Function
    End Class

    <Table(Name:="tbl_Clinics")>
    Public Class tbl_Clinic
        ''' <summary>
        ''' Backing store of the clinic's company, loaded by col_ConsernID.
        ''' </summary>
        Private _Consern As EntityRef(Of tbl_Consern)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Clinic As String
        <Column> Public Property col_ConsernID As Integer
        <Column> Public Property col_VisitAddress As String

        <Association(Name:="FK_Clinic_Consern", Storage:="_Consern", ThisKey:="col_ConsernID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Consern As tbl_Consern
            Get
                Return _Consern.Entity
            End Get
            Set(value As tbl_Consern)
                _Consern.Entity = value
                ' Same pattern as the department reference above: the key follows a non-Nothing
                ' company, and Nothing leaves col_ConsernID as it was.
                If value IsNot Nothing Then col_ConsernID = value.col_ID
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return col_Clinic
        End Function
    End Class

    <Table(Name:="tbl_Departments")>
    Public Class tbl_Department
        ''' <summary>
        ''' Loaded by col_ClinicID. GetActualVisitAddress reads through it, so calling that method
        ''' can fetch the clinic from the database.
        ''' </summary>
        Private _Clinic As EntityRef(Of tbl_Clinic)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Department As String
        <Column> Public Property col_ClinicID As Integer
        <Column> Public Property col_VisitAddress As String

        <Association(Name:="FK_Department_Clinic", Storage:="_Clinic", ThisKey:="col_ClinicID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Clinic As tbl_Clinic
            Get
                Return _Clinic.Entity
            End Get
            Set(value As tbl_Clinic)
                _Clinic.Entity = value
                ' As with the other non-nullable keys, a Nothing clinic leaves col_ClinicID
                ' untouched.
                If value IsNot Nothing Then col_ClinicID = value.col_ID
            End Set
        End Property

        ''' <summary>
        ''' Where customers come for a visit: the department's visit address, or its clinic's when the
        ''' department has none.
        ''' </summary>
        Public Function GetActualVisitAddress() As String
            ' Whitespace counts as no address, so a department address of only spaces falls
            ' through to the clinic's.
            If Not String.IsNullOrWhiteSpace(col_VisitAddress) Then Return col_VisitAddress
            ' A missing clinic and a blank clinic address both lead to the empty result. Example:
            ' a blank department address and a clinic address "A" give "A".
            If tbl_Clinic IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(tbl_Clinic.col_VisitAddress) Then Return tbl_Clinic.col_VisitAddress
            ' Never Nothing, so callers can show or compare the result without a null check.
            Return String.Empty
        End Function

        Public Overrides Function ToString() As String
            Return col_Department
        End Function
    End Class

    <Table(Name:="tbl_ZipCodes")>
    Public Class tbl_ZipCode
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_ZipCode As String
        <Column> Public Property col_ZipCodeCity As String
    End Class

    <Table(Name:="tbl_Customers")>
    Public Class tbl_Customer
        ''' <summary>
        ''' Loaded by the nullable col_ZipCodeID; stays Nothing for a customer without a zip code.
        ''' </summary>
        Private _ZipCode As EntityRef(Of tbl_ZipCode)
        ''' <summary>
        ''' Backs PreferredVeterinarian, loaded by col_StdUserID.
        ''' </summary>
        Private _PreferredVeterinarian As EntityRef(Of tbl_User)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>The customer's display name.</summary>
        <Column> Public Property col_Customer As String
        <Column> Public Property col_FirstName As String
        <Column> Public Property col_LastName As String
        <Column> Public Property col_Address As String
        <Column> Public Property col_VisitAddress As String
        <Column> Public Property col_ZipCodeID As Integer?
        <Column> Public Property col_PersonalNumber As String
        ''' <summary>
        ''' UpdateCheck.Never leaves this column out of LINQ to SQL's optimistic concurrency check.
        ''' An update of the customer is therefore not rejected when only this value changed in the
        ''' database in the meantime.
        ''' </summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_BirthDate As Date?
        ''' <summary>1 when the customer was referred to the practice by another one.</summary>
        <Column> Public Property col_IsReferred As Integer
        ''' <summary>The customer's preferred veterinarian (a user).</summary>
        <Column> Public Property col_StdUserID As Integer?
        ''' <summary>The customer's overdue bills in total; kept by the billing of the practice program.</summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property AmountOverdue As Decimal

        Public ReadOnly Property HasPreferredVeterinarian As Boolean
            Get
                ' True as soon as the key is set. It loads no user, so it does not show that the
                ' user exists or has no col_EndDate.
                Return col_StdUserID.HasValue
            End Get
        End Property

        <Association(Name:="FK_Customer_ZipCode", Storage:="_ZipCode", ThisKey:="col_ZipCodeID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_ZipCode As tbl_ZipCode
            Get
                Return _ZipCode.Entity
            End Get
            Set(value As tbl_ZipCode)
                _ZipCode.Entity = value
                ' CType(Nothing, Integer?) keeps the result of If nullable. With a bare Nothing
                ' the result type would be Integer, and clearing the zip code would store 0
                ' instead of a null key. So assigning Nothing here clears col_ZipCodeID, unlike
                ' the non-nullable keys.
                col_ZipCodeID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property

        ''' <summary>
        ''' Maps col_StdUserID to tbl_Users.col_ID under the FK_Customer_User association.
        ''' </summary>
        <Association(Name:="FK_Customer_User", Storage:="_PreferredVeterinarian", ThisKey:="col_StdUserID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property PreferredVeterinarian As tbl_User
            Get
                Return _PreferredVeterinarian.Entity
            End Get
            Set(value As tbl_User)
                _PreferredVeterinarian.Entity = value
                ' As with the zip code, Nothing clears col_StdUserID, after which
                ' HasPreferredVeterinarian is False.
                col_StdUserID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return col_Customer
        End Function
    End Class

    <Table(Name:="tbl_ContactTypes")>
    Public Class tbl_ContactType
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_ContactType As String
        ''' <summary>The program's number for this kind of contact (phone, mobile, e-mail ...).</summary>
        <Column> Public Property col_ContactTypeEnumID As Integer
    End Class

    <Table(Name:="tbl_ContactCustomers")>
    Public Class tbl_ContactCustomer
        ''' <summary>
        ''' Both references follow non-nullable keys, so assigning Nothing to either leaves its key
        ''' unchanged.
        ''' </summary>
        Private _Customer As EntityRef(Of tbl_Customer)
        Private _ContactType As EntityRef(Of tbl_ContactType)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_CustomerID As Integer
        <Column> Public Property col_ContactTypeID As Integer
        ''' <summary>
        ''' Stored as entered. GetCustomersByPhoneNumber strips spaces, dashes, "+47" and "+46" from
        ''' this column inside the query before matching, so stored formatting may differ between
        ''' rows.
        ''' </summary>
        <Column> Public Property col_ContactValue As String
        <Column> Public Property col_Comment As String

        <Association(Name:="FK_ContactCustomer_Customer", Storage:="_Customer", ThisKey:="col_CustomerID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Customer As tbl_Customer
            Get
                Return _Customer.Entity
            End Get
            Set(value As tbl_Customer)
                _Customer.Entity = value
                If value IsNot Nothing Then col_CustomerID = value.col_ID
            End Set
        End Property

        <Association(Name:="FK_ContactCustomer_ContactType", Storage:="_ContactType", ThisKey:="col_ContactTypeID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_ContactType As tbl_ContactType
            Get
                Return _ContactType.Entity
            End Get
            Set(value As tbl_ContactType)
                _ContactType.Entity = value
                If value IsNot Nothing Then col_ContactTypeID = value.col_ID
            End Set
        End Property
    End Class

    ''' <summary>Messages sent to customers (SMS); col_TimeReservationID holds the roster appointment's id.</summary>
    <Table(Name:="tbl_CustomerContactLogs")>
    Public Class tbl_CustomerContactLog
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' Every column but the key is nullable, so an entry can exist without a customer, user or
        ''' appointment.
        ''' </summary>
        <Column> Public Property col_CustomerID As Integer?
        <Column> Public Property col_UserID As Integer?
        <Column> Public Property col_ContactValue As String
        <Column> Public Property col_MessageGuid As String
        ''' <summary>
        ''' GetCustomerContactLogEntriesByRosterAppointmentID filters on this column; a row with
        ''' Nothing here matches no appointment id.
        ''' </summary>
        <Column> Public Property col_TimeReservationID As Integer?
    End Class

    <Table(Name:="tbl_AnimalStatus")>
    Public Class tbl_AnimalStatus
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' CreateNewMedicalRecord refuses an animal only when its status has a col_StatusTypeEnumID
        ''' other than active. With no status, or a null type id, VB's nullable comparison yields
        ''' Nothing, which If treats as False, so the record is opened.
        ''' </summary>
        <Column> Public Property col_AnimalStatus As String
        ''' <summary>TorriTixDataContext.AnimalStatusTypeEnum.</summary>
        <Column> Public Property col_StatusTypeEnumID As Integer?
    End Class

    <Table(Name:="tbl_Animals")>
    Public Class tbl_Animal
        Private _Customer As EntityRef(Of tbl_Customer)
        Private _Status As EntityRef(Of tbl_AnimalStatus)
        ''' <summary>
        ''' Created in New with callbacks that keep each journal's tbl_Animal pointing back at this
        ''' animal.
        ''' </summary>
        Private _Journals As EntitySet(Of tbl_Journal)

        Public Sub New()
            ' Adding a journal to tbl_Journals runs the first lambda, which sets the journal's
            ' tbl_Animal to this animal and so its col_AnimalID. Removing one runs the second,
            ' which clears the journal's reference while its col_AnimalID keeps the old id.
            _Journals = New EntitySet(Of tbl_Journal)(Sub(x) x.tbl_Animal = Me, Sub(x) x.tbl_Animal = Nothing)
        End Sub

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_Name As String
        <Column> Public Property col_CustomerID As Integer
        ''' <summary>
        ''' Nullable, so the animal may have no status; the setter below clears the key when Nothing
        ''' is assigned.
        ''' </summary>
        <Column> Public Property col_AnimalStatusID As Integer?
        <Column> Public Property col_Species As String
        <Column> Public Property col_Breed As String
        <Column> Public Property col_RegistrationNo As String
        <Column> Public Property col_UserID As Integer?

        <Association(Name:="FK_Animal_Customer", Storage:="_Customer", ThisKey:="col_CustomerID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Customer As tbl_Customer
            Get
                Return _Customer.Entity
            End Get
            Set(value As tbl_Customer)
                _Customer.Entity = value
                If value IsNot Nothing Then col_CustomerID = value.col_ID
            End Set
        End Property

        <Association(Name:="FK_Animal_AnimalStatus", Storage:="_Status", ThisKey:="col_AnimalStatusID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_AnimalStatus As tbl_AnimalStatus
            Get
                Return _Status.Entity
            End Get
            Set(value As tbl_AnimalStatus)
                _Status.Entity = value
                col_AnimalStatusID = If(value Is Nothing, CType(Nothing, Integer?), value.col_ID)
            End Set
        End Property

        ''' <summary>
        ''' Shares the name FK_Journal_Animal with the reference on tbl_Journal, which pairs the two
        ''' ends of one relationship. ThisKey col_ID matches each journal's col_AnimalID.
        ''' </summary>
        <Association(Name:="FK_Journal_Animal", Storage:="_Journals", ThisKey:="col_ID", OtherKey:="col_AnimalID")>
        Public Property tbl_Journals As EntitySet(Of tbl_Journal)
            Get
                Return _Journals
            End Get
            Set(value As EntitySet(Of tbl_Journal))
                _Journals.Assign(value)
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return col_Name
        End Function
    End Class

    ''' <summary>A medical record of an animal.</summary>
    <Table(Name:="tbl_Journals")>
    Public Class tbl_Journal
        Private _Animal As EntityRef(Of tbl_Animal)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' GetJournalIdUnderWhichTheAnimalIsHospitalized and CloseOpenRecords select by this key
        ''' together with the two flags below. When several open hospitalized records match, the
        ''' newest by col_Date is returned.
        ''' </summary>
        <Column> Public Property col_AnimalID As Integer
        <Column> Public Property col_DepartmentID As Integer?
        ''' <summary>
        ''' Nullable and excluded from the concurrency check, although CreateNewMedicalRecord always
        ''' fills it from pRegistrationDate.
        ''' </summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Date As Date?
        <Column> Public Property col_ResponsibleUserID As Integer?
        ''' <summary>Closed records are no longer open for new entries.</summary>
        <Column> Public Property col_IsClosed As Boolean
        ''' <summary>Set while the animal is hospitalized under this record.</summary>
        <Column> Public Property col_IsHospitalized As Boolean

        ''' <summary>The record's number as shown to the user.</summary>
        Public ReadOnly Property JournalNumber As String
            Get
                ' The custom format "000000" pads to at least six digits: col_ID 42 shows as
                ' "000042", while 1234567 keeps all seven. Before the insert col_ID is 0 and the
                ' number reads "000000".
                Return col_ID.ToString("000000")
            End Get
        End Property

        <Association(Name:="FK_Journal_Animal", Storage:="_Animal", ThisKey:="col_AnimalID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Animal As tbl_Animal
            Get
                Return _Animal.Entity
            End Get
            Set(value As tbl_Animal)
                ' Kept so the journal can be taken out of the previous animal's set.
                Dim old = _Animal.Entity
                ' Stops re-entry. value.tbl_Journals.Add(Me) below runs the set's callback, which
                ' assigns this property again with the same animal, and that nested call ends here
                ' instead of looping.
                If old Is value AndAlso _Animal.HasLoadedOrAssignedValue Then Return
                ' Cleared before Remove because Remove runs the old set's callback, which assigns
                ' Nothing here; with the reference already Nothing, that call also ends at the
                ' check above. Moving from animal A to B: reference Nothing, A's set drops the
                ' journal, reference B, B's set gains it, col_AnimalID becomes B.col_ID.
                _Animal.Entity = Nothing
                If old IsNot Nothing Then old.tbl_Journals.Remove(Me)
                _Animal.Entity = value
                If value IsNot Nothing Then
                    value.tbl_Journals.Add(Me)
                    ' Assigning Nothing clears only the reference; the non-nullable col_AnimalID
                    ' keeps the last animal's id.
                    col_AnimalID = value.col_ID
                End If
            End Set
        End Property
    End Class

    ''' <summary>The bills of the practice program, as far as a medical record links to them.</summary>
    <Table(Name:="tbl_Bills")>
    Public Class tbl_Bill
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' Nullable, so a bill need not belong to a record. GetRelatedBills matches this column
        ''' against a journal id and orders the bills by col_ID.
        ''' </summary>
        <Column> Public Property col_JournalID As Integer?
        <Column> Public Property col_BillNumberDisplayed As String
    End Class

    ''' <summary>An animal's visit booked through a customer appointment.</summary>
    <Table(Name:="tbl_AppointmentVisits")>
    Public Class tbl_AppointmentVisit
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_AppointmentID As Integer
        <Column> Public Property col_AnimalID As Integer
        ''' <summary>
        ''' Nullable, so a visit can exist without a medical record.
        ''' </summary>
        <Column> Public Property col_JournalID As Integer?
        <Column> Public Property col_UserID As Integer?
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_RDate As Date?
    End Class

    <Table(Name:="tbl_Referrals")>
    Public Class tbl_Referral
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_AnimalID As Integer
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Answered As Date?
        ''' <summary>
        ''' Nullable, so a referral can exist without a medical record.
        ''' </summary>
        <Column> Public Property col_JournalID As Integer?
    End Class

    <Table(Name:="tbl_ReminderTypes")>
    Public Class tbl_ReminderType
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_MeetingDays As Integer
        <Column> Public Property col_BookingIntervalDaysAhead As Integer
        ''' <summary>
        ''' Nullable, so a reminder type can exist without a roster label.
        ''' </summary>
        <Column> Public Property col_RosterLabelID As Integer?
        <Column> Public Property col_UseAutobooking As Boolean
        ''' <summary>Comma-separated roster function ids.</summary>
        <Column> Public Property col_ResponsibleFunctions As String
    End Class

    <Table(Name:="tbl_Reminders")>
    Public Class tbl_Reminder
        Private _ReminderType As EntityRef(Of tbl_ReminderType)
        ''' <summary>
        ''' col_JournalID is a non-nullable Integer here, so assigning Nothing to tbl_Journal leaves
        ''' that key unchanged.
        ''' </summary>
        Private _Journal As EntityRef(Of tbl_Journal)

        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        <Column> Public Property col_DepartmentID As Integer
        <Column> Public Property col_ReminderTypeID As Integer
        <Column> Public Property col_JournalID As Integer

        <Association(Name:="FK_Reminder_ReminderType", Storage:="_ReminderType", ThisKey:="col_ReminderTypeID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_ReminderType As tbl_ReminderType
            Get
                Return _ReminderType.Entity
            End Get
            Set(value As tbl_ReminderType)
                _ReminderType.Entity = value
                If value IsNot Nothing Then col_ReminderTypeID = value.col_ID
            End Set
        End Property

        <Association(Name:="FK_Reminder_Journal", Storage:="_Journal", ThisKey:="col_JournalID", OtherKey:="col_ID", IsForeignKey:=True)>
        Public Property tbl_Journal As tbl_Journal
            Get
                Return _Journal.Entity
            End Get
            Set(value As tbl_Journal)
                _Journal.Entity = value
                ' A journal not yet inserted still has col_ID 0, so the key copied at that moment
                ' is 0.
                If value IsNot Nothing Then col_JournalID = value.col_ID
            End Set
        End Property
    End Class

    ''' <summary>The practice program's older appointment book, read by the roster's import.</summary>
    <Table(Name:="tbl_TimeReservations")>
    Public Class tbl_TimeReservation
        <Column(IsPrimaryKey:=True, IsDbGenerated:=True, AutoSync:=AutoSync.OnInsert)> Public Property col_ID As Integer
        ''' <summary>
        ''' Non-nullable and excluded from the concurrency check, so an update of a reservation is
        ''' not rejected when its stored times changed meanwhile.
        ''' </summary>
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_Start As Date
        <Column(UpdateCheck:=UpdateCheck.Never)> Public Property col_End As Date
        <Column> Public Property col_Subject As String
        <Column> Public Property col_Description As String
        <Column> Public Property col_TimeReservationUserID As Integer?
        ''' <summary>
        ''' Boolean? has three states. In a query, a filter for False becomes an SQL comparison that
        ''' does not match rows where this flag is null.
        ''' </summary>
        <Column> Public Property col_IsImportedToRoster As Boolean?
        <Column> Public Property col_IsSendSms As Boolean?
        ''' <summary>
        ''' Nullable links, so a reservation may name no animal, customer or user.
        ''' </summary>
        <Column> Public Property col_AnimalID As Integer?
        <Column> Public Property col_CustomerID As Integer?
        <Column> Public Property col_UserID As Integer?
    End Class

End Namespace

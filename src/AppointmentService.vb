' Provides the roster and appointment operations behind a DevExpress scheduler. One group of calls
' makes read-only lookups of employees, functions, departments, users and bills. The other group
' saves, inserts, updates and deletes tbl_RosterAppointment rows from scheduler Appointment
' objects. Reads come either from DataCache or from a TorriTixDataContext opened and disposed
' inside each call; several write paths then refresh the appointment cache. A scheduler
' appointment is resolved to its source row with GetSourceObject, and its resource ids are
' serialized to XML into col_EmployeeID or col_FunctionID depending on the view's grouping.
' MovePropertiesFromInstanceAppointmentToOriginalAppointment then copies that row onto the row the
' context tracks. State shared across calls lives in module fields: one SMS template service, a
' scheduler storage rebuilt for the responsible-person lookup, and the id of the last inserted
' appointment.
Imports Torritix.AppConfig
Imports Torritix.Common
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports Torritix.Security
Imports Torritix.Utility
Imports System.Data.Linq.SqlClient
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Xml
Imports DevExpress.Utils

Public Module AppointmentService

#Region "Module Variables"
    ''' <summary>
    ''' One template service instance lives as long as the module and is reused by
    ''' UpdateAppointments and InsertAppointments to look up the SMS text tied to a roster label.
    ''' </summary>
    Private mSMSTemplateService As Torritix.Data.SMSTemplateService = New Torritix.Data.SMSTemplateService
#End Region

#Region "New Client"
    ''' <summary>
    ''' Creates a medical record for the animal through the MedicalRecord helper and returns the new
    ''' row's col_ID; the clinic setting CloseOldRecordsOnNew is passed inverted as the third
    ''' argument, while the second and fourth arguments are fixed.
    ''' </summary>
    Public Function RegisterNewMedicalRecord(ByVal pAnimalId As Int32, _
                                             ByVal pResponsibleUserId As Int32, _
                                             ByVal pRegistrationDate As Date) As Int32

        Using context As New TorriTixDataContext
            Return context.MedicalRecords.MedicalRecord.CreateNewMedicalRecord(pAnimalId,
                                                        Nothing,
                                                        Not Settings.Clinic.CloseOldRecordsOnNew,
                                                        False,
                                                        pResponsibleUserId,
                                                        pRegistrationDate).col_ID
        End Using

    End Function

#End Region

    ''' <summary>
    ''' Shared between MapRosterByFunction, which replaces it with a freshly filled storage, and the
    ''' date-range overload of GetResponsiblePerson, which disposes it in its Finally block; after
    ''' that call the field still refers to the disposed storage until the next rebuild.
    ''' </summary>
    Private StorageRosterAppointmentsByFunction As SchedulerStorage
    Public Function GetActiveFunctionsReadOnly() As List(Of tbl_RosterFunction)
        Using context As New TorriTixDataContext
            ' Turning tracking off before the first query makes the context read-only; in LINQ to
            ' SQL this also turns deferred loading off, so navigation properties on the returned
            ' entities are not loaded on demand.
            context.ObjectTrackingEnabled = False
            ' ToList materialises the result before the Using block disposes the context at its
            ' end.
            Return context.RosterFunctionRepository.Instance.GetActiveFunctionsReadOnly.ToList
        End Using
    End Function

    ''' <summary>
    ''' Filters the cached appointments by type and orders them by col_ID; an empty type list gives
    ''' an empty result. Example: types {RosterAppointment} keep only rows whose
    ''' col_AppointmentTypeID casts to that enum member.
    ''' </summary>
    Public Function GetAppointmentsByTypes(ByVal pTypes As List(Of DevTypes.AppointmentTypes)) As List(Of tbl_RosterAppointment)
        Return (From a In DataCache.GetRosterAppointments Where pTypes.Contains(CType(a.col_AppointmentTypeID, DevTypes.AppointmentTypes)) Order By a.col_ID Select a).ToList
    End Function

    Public Function GetAppointmentsByType(ByVal pAppointmentType As DevTypes.AppointmentTypes) As List(Of tbl_RosterAppointment)
        ' Unlike GetAppointmentsByTypes, no ordering is applied, so rows come back in cache order.
        Return (From a In DataCache.GetRosterAppointments Where a.col_AppointmentTypeID = CInt(pAppointmentType) Select a).ToList
    End Function

    Public Function GetActiveEmployeeQList() As List(Of tbl_RosterEmployee)
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return context.RosterEmployeeRepository.Instance.GetActiveEmployeeQList.ToList
        End Using
    End Function


    ''' <summary>
    ''' Returns employee-function links only for employees whose col_Inactivated flag is False; the
    ''' filter goes through the navigation property, which LINQ to SQL turns into a join inside the
    ''' single query.
    ''' </summary>
    Public Function GetActiveEmployeeFunctionsReadOnly() As List(Of tbl_RosterEmployeeFunction)
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return (From f In context.tbl_RosterEmployeeFunctions
                   Where f.tbl_RosterEmployee.col_Inactivated = False).ToList
        End Using
    End Function

    ''' <summary>
    ''' Builds a "name (date)" label from the cached appointment and user lists. Example: an
    ''' appointment with col_CreatedByID 5 whose user is named N gives "N (" plus col_Date.ToString
    ''' plus ")". A missing appointment, a null creator id or an unknown user gives an empty string,
    ''' because FirstOrDefault then yields Nothing and VB compares Nothing as equal to "".
    ''' </summary>
    Public Function GetCreatedByUser(ByVal pRowId As Integer) As String

        Dim vCreatedByID As Integer?
        Dim vCreatedByDate As String = String.Empty

        Dim vAppointment As tbl_RosterAppointment = (From a In DataCache.GetRosterAppointments Where a.col_ID = pRowId).FirstOrDefault
        If vAppointment IsNot Nothing Then
            vCreatedByID = vAppointment.col_CreatedByID
            vCreatedByDate = vAppointment.col_Date.ToString
        End If

        Dim vUserName As String = ""

        If vCreatedByID.HasValue Then
            vUserName = (From u In DataCache.GetUsers Where u.col_ID = vCreatedByID Select u.col_Name).FirstOrDefault
        End If

        ' The date suffix is added only when a name was found, so a bare "(date)" is never
        ' returned.
        Return vUserName & If(vUserName = "", String.Empty, " (" & vCreatedByDate & ")")


    End Function

    ''' <summary>
    ''' Same shape as GetCreatedByUser, but reads col_UserID and col_LastUpdateDate, so it reports
    ''' the last editor and the time of the last update instead of the creator.
    ''' </summary>
    Public Function GetLastEditedByUser(ByVal pRowId As Integer) As String

        Dim vUpdatedByID As Integer?
        Dim vUpdatedByDate As String = String.Empty

        Dim vAppointment As tbl_RosterAppointment = (From a In DataCache.GetRosterAppointments Where a.col_ID = pRowId).FirstOrDefault
        If vAppointment IsNot Nothing Then
            vUpdatedByID = vAppointment.col_UserID
            vUpdatedByDate = vAppointment.col_LastUpdateDate.ToString
        End If

        Dim vUserName As String = ""

        If vUpdatedByID.HasValue Then
            vUserName = (From u In DataCache.GetUsers Where u.col_ID = vUpdatedByID.Value Select u.col_Name).FirstOrDefault
        End If

        Return vUserName & If(vUserName = "", String.Empty, " (" & vUpdatedByDate & ")")


    End Function

    ''' <summary>
    ''' Takes the first visit row tied to the appointment and returns its registering user as "name
    ''' (col_RDate)", or an empty string when there is no visit, no user id or no matching cached
    ''' user.
    ''' </summary>
    Public Function GetVisitRegisteredByUser(ByVal pRowId As Integer) As String


        Dim vRegisteredTitle As String
        Dim vRegisteredByID As Integer?
        Dim vRegisteredByVisit As String = ""
        Dim vVisitDate As String = String.Empty


        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Dim vAppointmentVisit As tbl_AppointmentVisit = context.tbl_AppointmentVisits.FirstOrDefault(Function(v) v.col_AppointmentID = pRowId)

            If vAppointmentVisit IsNot Nothing Then
                vRegisteredByID = vAppointmentVisit.col_UserID
                vVisitDate = vAppointmentVisit.col_RDate.ToString
            End If

            ' With a nullable Integer the comparison yields Nothing when no visit was found, and
            ' If treats that as False; ids of zero or below are skipped as well.
            If vRegisteredByID > 0 Then
                vRegisteredByVisit = (From u In DataCache.GetUsers Where u.col_ID = vRegisteredByID Select u.col_Name).FirstOrDefault
            End If

        End Using


        vRegisteredTitle = vRegisteredByVisit & If(vRegisteredByVisit = "", String.Empty, " (" & vVisitDate & ")")

        Return vRegisteredTitle

    End Function



    Public Function GetFunctionByID(ByVal pID As Integer) As tbl_RosterFunction

        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            ' SingleOrDefault returns Nothing when no function has this id and throws if more than
            ' one does.
            Dim vFunction As tbl_RosterFunction = (From f In context.tbl_RosterFunctions Where f.col_ID = pID Select f).SingleOrDefault

            Return vFunction

        End Using

    End Function

    ''' <summary>
    ''' Collects employees linked to a user account whose user row has col_IsResponsiblePersonal
    ''' equal to 1. Tracking stays on here, and the Any check runs one extra database query per
    ''' linked employee.
    ''' </summary>
    Public Function GetResponsibleEmployees() As List(Of tbl_RosterEmployee)
        Dim vEmployees As New List(Of tbl_RosterEmployee)
        Dim vResponsibleUsers As List(Of tbl_RosterEmployee)
        Using context As New TorriTixDataContext
            vResponsibleUsers = (From e In context.tbl_RosterEmployees Where e.col_RefUserID.HasValue).ToList
            For Each vEmployee In vResponsibleUsers
                ' Repeats the HasValue filter of the query above, so the .Value read below cannot
                ' fail.
                If vEmployee.col_RefUserID.HasValue Then
                    If context.tbl_Users.Any(Function(u) u.col_ID = vEmployee.col_RefUserID.Value AndAlso u.col_IsResponsiblePersonal = 1) Then
                        vEmployees.Add(vEmployee)
                    End If
                End If
            Next
            Return vEmployees
        End Using
    End Function

    ''' <summary>
    ''' Considers only the first employee id in the list: it maps that employee to its linked user
    ''' and returns the user id when the cached user is marked responsible. In each other case,
    ''' including an empty list, the function ends without Return and yields 0, the Integer default.
    ''' </summary>
    Public Function GetResponsiblePerson(ByVal pEmployeeIds As List(Of Integer)) As Integer

        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            If pEmployeeIds.Any Then
                Dim vUserId As Integer? = (From f In context.tbl_RosterEmployees Where f.col_ID = pEmployeeIds(0)).Select(Function(a) a.col_RefUserID).FirstOrDefault
                If vUserId.HasValue Then
                    Dim user As tbl_User = DataCache.GetUsers.FirstOrDefault(Function(f) f.col_ID = vUserId)
                    If user IsNot Nothing Then
                        If user.col_IsResponsiblePersonal Then
                            Return user.col_ID
                        End If
                    End If
                End If
            End If
        End Using
    End Function

    ''' <summary>
    ''' Looks for a responsible user on the roster for the first function id. It loads the employees
    ''' assigned to that function and rebuilds the shared storage with MapRosterByFunction. It then
    ''' keeps the employees whose roster appointment for the function covers the whole interval, and
    ''' returns the linked user id of the first one if that user is marked responsible. As in the
    ''' other overload, any miss yields 0.
    ''' </summary>
    Public Function GetResponsiblePerson(ByVal pFunctionIds As List(Of Integer), _
                                         ByVal pStartDate As Date, _
                                         ByVal pEndDate As Date) As Integer

        Try
            Using context As New TorriTixDataContext
                context.ObjectTrackingEnabled = False
                If pFunctionIds.Any Then
                    Dim EmployeeList As List(Of tbl_RosterEmployee) = (From f In context.tbl_RosterEmployeeFunctions Where f.col_FunctionID = pFunctionIds(0) Select f.tbl_RosterEmployee).ToList
                    Dim Function_ As tbl_RosterFunction = (From f In context.tbl_RosterFunctions Where f.col_ID = pFunctionIds(0)).FirstOrDefault
                    ' Must run before GetEmployeesWithFunctionInInterval, because that call reads
                    ' the storage this fills.
                    MapRosterByFunction()
                    Dim vEmployees As List(Of tbl_RosterEmployee) = GetEmployeesWithFunctionInInterval(StorageRosterAppointmentsByFunction, EmployeeList, Function_, pStartDate, pEndDate)
                    If vEmployees.Any Then
                        ' Re-reads the employee by id only to get col_RefUserID; vEmployees(0) is
                        ' the first match in the order of EmployeeList.
                        Dim vUserId As Integer? = (From f In context.tbl_RosterEmployees Where f.col_ID = vEmployees(0).col_ID).Select(Function(a) a.col_RefUserID).FirstOrDefault
                        If vUserId.HasValue Then
                            Dim user As tbl_User = DataCache.GetUsers.FirstOrDefault(Function(f) f.col_ID = vUserId)
                            If user IsNot Nothing Then
                                If user.col_IsResponsiblePersonal Then
                                    Return user.col_ID
                                End If
                            End If
                        End If
                    End If
                End If
            End Using
        Finally
            ' The Finally block disposes the storage on each exit, including the early Return and
            ' any exception; the Nothing check covers the case where the field has never been
            ' filled.
            If StorageRosterAppointmentsByFunction IsNot Nothing Then
                StorageRosterAppointmentsByFunction.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Fills the shared storage with roster appointments grouped by function: the appointment
    ''' mappings point at tbl_RosterAppointment columns, col_FunctionID serves as the resource id,
    ''' and active functions become the resources. BeginUpdate and EndUpdate wrap the whole setup so
    ''' mappings and data sources are applied as one batch, and EndUpdate runs from Finally even if
    ''' loading fails.
    ''' </summary>
    Private Sub MapRosterByFunction()

        StorageRosterAppointmentsByFunction = New SchedulerStorage

        'Start updating the batch of appointments.
        StorageRosterAppointmentsByFunction.BeginUpdate()

        Try
            Dim CellAppointments As New DBAppointmentList()

            Dim appointmentStorage As AppointmentStorage = StorageRosterAppointmentsByFunction.Appointments
            Dim resourceStorage As ResourceStorage = StorageRosterAppointmentsByFunction.Resources

            ' Resource sharing lets one appointment carry several resource ids, matching
            ' col_FunctionID holding a serialized id list rather than a single id.
            appointmentStorage.ResourceSharing = True


#Region "Appointment Mapping"

            With appointmentStorage
                .Mappings.End = "col_EndDate"
                .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                .Mappings.ResourceId = "col_FunctionID"
                .Mappings.Start = "col_StartDate"
                .Mappings.Subject = "col_Subject"
                .Mappings.Type = "col_Type"
            End With

            ' These custom fields carry the serialized employee ids and the type id on each
            ' appointment; GetEmployeesWithFunctionInInterval reads EmployeeID back from them.
            StorageRosterAppointmentsByFunction.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
            StorageRosterAppointmentsByFunction.Appointments.CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
            ' Only appointments of type RosterAppointment from the cache are loaded, so other
            ' appointment types never count as a roster entry here.
            CellAppointments.AddRange(AppointmentService.GetAppointmentsByType(DevTypes.AppointmentTypes.RosterAppointment))

#End Region

#Region "Function Mapping"

            resourceStorage.DataSource = GetActiveFunctionsReadOnly()

#End Region
            ' The data source is assigned after the mappings are in place, still inside the update
            ' batch.
            appointmentStorage.DataSource = CellAppointments
        Finally
            'End of the batch update
            StorageRosterAppointmentsByFunction.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the employees from pEmployeeList who are rostered on the given function for the
    ''' entire interval, per the storage, and whose linked user is marked responsible.
    ''' GetAppointments expands recurring series into occurrences within the range, so each
    ''' occurrence is checked on its own. The result keeps the order of pEmployeeList and lists each
    ''' employee at most once, even when several appointments name the same id.
    ''' </summary>
    Public Function GetEmployeesWithFunctionInInterval(ByVal pStorage As SchedulerStorage, _
                                                       ByVal pEmployeeList As List(Of tbl_RosterEmployee), _
                                                       ByVal vFunction As tbl_RosterFunction, _
                                                       ByVal pStart As Date, _
                                                       ByVal pEnd As Date) As List(Of tbl_RosterEmployee)


        Dim vEmployeeIDList As New List(Of Integer)
        For Each vApointment As Appointment In pStorage.GetAppointments(pStart, pEnd)
            If vApointment.ResourceIds IsNot Nothing Then
                If vApointment.ResourceIds.Any AndAlso vFunction IsNot Nothing Then
                    If vApointment.ResourceIds.Contains(vFunction.col_ID) Then
                        ' The appointment must cover the whole interval, not just overlap it.
                        ' Example: a shift from 08:00 to 16:00 matches a request for 09:00–10:00,
                        ' while a request for 15:30–16:30 is skipped because the shift ends first.
                        If vApointment.Start <= pStart AndAlso vApointment.End >= pEnd Then
                            ' The EmployeeID custom field holds the id list stored in
                            ' col_EmployeeID; DeserializeResourceIds turns it into integers, and
                            ' ids repeated across appointments do no harm because the filter below
                            ' uses Contains.
                            vEmployeeIDList.AddRange(DeserializeResourceIds(vApointment.CustomFields("EmployeeID")))
                        End If
                    End If
                End If
            End If
        Next


        Dim vList As List(Of tbl_RosterEmployee) = (From e In pEmployeeList Where vEmployeeIDList.Contains(e.col_ID)).ToList
        'Users

        Dim vUserEmp As New List(Of tbl_RosterEmployee)

        For Each vEmployee In vList
            If vEmployee.col_RefUserID.HasValue Then
                ' An employee without a linked user, or whose cached user is not flagged with 1,
                ' is dropped.
                Dim vUser As tbl_User = (From u In DataCache.GetUsers Where u.col_ID = vEmployee.col_RefUserID.Value AndAlso u.col_IsResponsiblePersonal = 1).FirstOrDefault
                If vUser IsNot Nothing Then
                    vUserEmp.Add(vEmployee)
                End If
            End If
        Next
        Return vUserEmp
    End Function

    Public Function GetEmployeeByID(ByVal pID As Integer) As tbl_RosterEmployee

        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            ' Returns Nothing when no employee has this id; more than one match would throw from
            ' SingleOrDefault.
            Dim vEmployee As tbl_RosterEmployee = (From f In context.tbl_RosterEmployees Where f.col_ID = pID Select f).SingleOrDefault

            Return vEmployee

        End Using

    End Function

    ''' <summary>
    ''' Returns whatever list DataCache.GetClinics returns; no copy is made here.
    ''' </summary>
    Public Function GetClinicList() As List(Of tbl_Clinic)
        Return DataCache.GetClinics
    End Function

    ''' <summary>
    ''' Sorts the cached departments by name before projecting each into a ShortDepartment with its
    ''' id, name and clinic id, so the result is in name order.
    ''' </summary>
    Public Function GetDepartments() As List(Of ShortDepartment)

        Dim departments = From d In Torritix.Data.DataCache.GetDepartments() Order By d.col_Department
        Return departments.Select(Function(d) New Torritix.Data.ShortDepartment() With {.col_ID = d.col_ID, .col_Name = d.col_Department, .col_ClinicID = d.col_ClinicID}).ToList

    End Function

    ''' <summary>
    ''' True when any of the resource ids is an employee whose linked user is the current user. Any
    ''' exception is caught and reported as False, so callers cannot tell a failed query from a
    ''' negative answer.
    ''' </summary>
    Public Function AppointmentBelongsToCurrentUser(ByVal pResourceIDs As List(Of Integer)) As Boolean
        Try
            Using context As New TorriTixDataContext
                context.ObjectTrackingEnabled = False
                Return (From w In context.tbl_RosterEmployees Where pResourceIDs.Contains(w.col_ID) Select w.col_RefUserID).Contains(Security.User.UserId)
            End Using
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same check for a scheduler resource id collection, which is used directly inside the LINQ to
    ''' SQL query; a failure there also yields False.
    ''' </summary>
    Public Function AppointmentBelongsToCurrentUser(ByVal pResourceIDs As AppointmentResourceIdCollection) As Boolean
        Try
            Using context As New TorriTixDataContext
                context.ObjectTrackingEnabled = False
                Return (From w In context.tbl_RosterEmployees Where pResourceIDs.Contains(w.col_ID) Select w.col_RefUserID).Contains(Security.User.UserId)
            End Using
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns the id of the current user's active employee, or 0 when there is none;
    ''' SingleOrDefault throws if two active employees share the user, and nothing here catches
    ''' that.
    ''' </summary>
    Public Function GetEmployeeIDFromCurrentUserID() As Integer
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return (From e In context.tbl_RosterEmployees Where e.col_RefUserID = User.UserId And e.col_Inactivated = False Select e.col_ID).SingleOrDefault
        End Using
    End Function

    ''' <summary>
    ''' Finds the delegation row in which the given employee delegated to the current user's
    ''' employee, or Nothing when none exists; when the current user has no active employee the
    ''' delegee id used is 0.
    ''' </summary>
    Public Function GetCurrentUserDelegeeForEmployee(ByVal pEmployeeeID As Integer) As tbl_RosterEmployeeDelegate
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return (From d In context.tbl_RosterEmployeeDelegates Where d.col_Delegator = pEmployeeeID And d.col_Delegee = GetEmployeeIDFromCurrentUserID()).SingleOrDefault
        End Using
    End Function

    ''' <summary>
    ''' Reads department ids from the cached employee-department links; an employee with no links
    ''' yields an empty list. The two overloads differ only in taking the entity or its id.
    ''' </summary>
    Public Function GetEmployeeDepartmentIds(ByVal pEmployee As tbl_RosterEmployee) As List(Of Integer)
        Return (From k In DataCache.GetRosterEmployeeDepartments Where k.col_EmployeeID = pEmployee.col_ID Select k.col_DepartmentID).ToList
    End Function

    Public Function GetEmployeeDepartmentIds(ByVal pEmployeeId As Integer) As List(Of Integer)
        Return (From k In DataCache.GetRosterEmployeeDepartments Where k.col_EmployeeID = pEmployeeId Select k.col_DepartmentID).ToList
    End Function


    Public Function GetChangedAppointments() As IEnumerable(Of String)
        Return DataCache.GetChangedAppointments
    End Function

    Public Function GetLabels() As List(Of tbl_RosterLabel)
        Return DataCache.GetRosterLabels
    End Function

    ''' <summary>
    ''' Uses the animal repository with tracking off, so the returned animal is read-only with
    ''' respect to this context.
    ''' </summary>
    Public Function GetAnimal(ByVal pAnimaliID As Integer) As tbl_Animal

        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return context.AnimalRepository.Instance.GetAnimal(pAnimaliID)

        End Using

    End Function

    ''' <summary>
    ''' Reduces the related bills of a journal to id and displayed bill number; ToList runs the
    ''' query before the context closes.
    ''' </summary>
    Public Function GetRelatedBills(ByVal pJournalId As Integer) As List(Of BillInfo)
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return (From b In context.MedicalRecords.MedicalRecord.GetRelatedBills(pJournalId) Select New BillInfo With {.ID = b.col_ID, .BillNo = b.col_BillNumberDisplayed}).ToList
        End Using
    End Function

    ''' <summary>
    ''' Unlike GetRelatedBills, tracking is left on here.
    ''' </summary>
    Public Function GetRelatedBillIds(ByVal pJournalId As Integer) As List(Of Int32)
        Using context As New TorriTixDataContext
            Return context.MedicalRecords.MedicalRecord.GetRelatedBillIds(pJournalId)
        End Using
    End Function

    ''' <summary>
    ''' Returns the ids of employees who have delegated to any employee linked to the current user;
    ''' an id appears once per matching delegation row, so duplicates are possible.
    ''' </summary>
    Public Function GetDelegators() As List(Of Integer)

        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Dim vEmployees As List(Of Integer) = GetEmployeesAssociatedWithUser(context)
            Return (From d In context.tbl_RosterEmployeeDelegates Where vEmployees.Contains(d.col_Delegee)).Select(Function(d) d.col_Delegator).ToList
        End Using

    End Function

    ''' <summary>
    ''' Looks up the employees tied to the current user through the roster employee repository and
    ''' returns their ids, using a context created inside this method.
    ''' </summary>
    Public Function GetEmployeesAssociatedWithUser(Optional pContext As TorriTixDataContext = Nothing) As List(Of Integer)
        Using context As New TorriTixDataContext
            context.ObjectTrackingEnabled = False
            Return context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(User.UserId).Select(Function(f) f.col_ID).ToList()
        End Using
    End Function

    ''' <summary>
    ''' Clears the cached labels and calls GetRosterLabels right away, discarding its result, so the
    ''' cache is refilled here rather than on the next read.
    ''' </summary>
    Public Sub ResetRosterLabels()
        DataCache.ResetRosterLabels()
        DataCache.GetRosterLabels()
    End Sub

    ''' <summary>
    ''' Forwards the date window for the appointment cache to DataCache and returns its result
    ''' unchanged.
    ''' </summary>
    Public Function SetAppointmentCacheStart(ByVal pDateStart As Date, ByVal pDateEnd As Date) As Boolean
        Return DataCache.SetAppointmentCacheStart(pDateStart, pDateEnd)
    End Function



    ''' <summary>
    ''' Saves one scheduler appointment as an insert or an update. It finds the row by the source
    ''' object's col_ID; when none exists it creates and queues a new row, so a new appointment with
    ''' id 0 becomes an insert. It then copies the mapped columns over, submits, and refreshes the
    ''' appointment cache so later cache reads include the change.
    ''' </summary>
    Public Sub SaveAppointment(ByVal vAppointment As Appointment, ByVal schedulerStorage As SchedulerStorage)

        Dim vAPT As tbl_RosterAppointment = vAppointment.GetSourceObject(schedulerStorage)

        Using context As New TorriTixDataContext

            Dim vAPTDB As tbl_RosterAppointment = (From a In context.tbl_RosterAppointments Where a.col_ID = vAPT.col_ID).FirstOrDefault

            If vAPTDB Is Nothing Then
                'insert
                vAPTDB = New tbl_RosterAppointment
                context.tbl_RosterAppointments.InsertOnSubmit(vAPTDB)
            End If

            ' Copying onto vAPTDB keeps the write on the row this context tracks; col_ID is not
            ' among the copied columns, so an existing row keeps its key.
            MovePropertiesFromInstanceAppointmentToOriginalAppointment(vAPT, vAPTDB)

            context.SubmitChanges()

        End Using

        DataCache.UpdateAppointmentsCache()

    End Sub

    Public Sub SaveAppointments(ByVal iList As IList)

    End Sub

    ''' <summary>
    ''' Soft-deletes the row behind a scheduler appointment by setting col_Deleted instead of
    ''' removing it; the cache is refreshed only when a row was found, and an appointment with no
    ''' source object is ignored.
    ''' </summary>
    Public Sub DeleteAppointment(ByVal vAppointment As Appointment, ByVal schedulerStorage As SchedulerStorage)
        Dim vAPT As tbl_RosterAppointment = vAppointment.GetSourceObject(schedulerStorage)
        If vAPT Is Nothing Then
            Exit Sub
        End If

        Using context As New TorriTixDataContext

            'delete
            Dim vAPTDB As tbl_RosterAppointment = (From a In context.tbl_RosterAppointments Where a.col_ID = vAPT.col_ID).SingleOrDefault
            If vAPTDB IsNot Nothing Then
                vAPTDB.col_Deleted = True
                ' Clearing col_RecurrenceInfo drops the series pattern along with setting the
                ' flag, so the row no longer describes a recurring series.
                vAPTDB.col_RecurrenceInfo = String.Empty
                context.SubmitChanges()
                DataCache.UpdateAppointmentsCache()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Unlike the scheduler overload, this one removes the row physically with DeleteOnSubmit;
    ''' nothing happens when no row with that id exists.
    ''' </summary>
    Public Sub DeleteAppointment(ByVal vAppointment As tbl_RosterAppointment)

        Using context As New TorriTixDataContext

            'delete
            Dim vAPTDB As tbl_RosterAppointment = (From a In context.tbl_RosterAppointments Where a.col_ID = vAppointment.col_ID).SingleOrDefault
            If vAPTDB IsNot Nothing Then
                context.tbl_RosterAppointments.DeleteOnSubmit(vAPTDB)
                context.SubmitChanges()
                DataCache.UpdateAppointmentsCache()

            End If

        End Using

    End Sub

    ''' <summary>
    ''' Hard delete by id, with the same behaviour as the entity overload, which uses only the
    ''' entity's col_ID.
    ''' </summary>
    Public Sub DeleteAppointment(ByVal vAppointmentId As Integer)

        Using context As New TorriTixDataContext

            'delete
            Dim vAPTDB As tbl_RosterAppointment = (From a In context.tbl_RosterAppointments Where a.col_ID = vAppointmentId).SingleOrDefault
            If vAPTDB IsNot Nothing Then
                context.tbl_RosterAppointments.DeleteOnSubmit(vAPTDB)
                context.SubmitChanges()
                DataCache.UpdateAppointmentsCache()
            End If

        End Using


    End Sub

    ''' <summary>
    ''' Soft-deletes by id and then removes the appointment's SMS messages through a handler bound
    ''' to the caller's synchronization context. Problems come back as text rather than exceptions:
    ''' a not-found message from StringsRes, an exception's message, or an empty string on success.
    ''' </summary>
    Public Function DeleteAppointment(ByVal vAppointmentId As Integer, ByVal pSynchronizationContext As Threading.SynchronizationContext) As String

        Try
            Using context As New TorriTixDataContext

                'delete
                Dim vAPTDB As tbl_RosterAppointment = (From a In context.tbl_RosterAppointments Where a.col_ID = vAppointmentId).SingleOrDefault

                If vAPTDB Is Nothing Then
                    Return StringsRes.AppointmentCannotBeFound
                Else
                    vAPTDB.col_Deleted = True
                    ' The flag is submitted before SMS cleanup, so the row stays deleted even if
                    ' removing its messages throws; the exception's message is then returned and
                    ' the cache refresh below is skipped.
                    context.SubmitChanges()

                    'delete related SMS messages
                    Dim vSmsHandler As New Communication.Appointments.SmsHandler(pSynchronizationContext)
                    DeleteRelatedSMSMessages(vAPTDB, vSmsHandler)
                End If

            End Using

            ' Reached only on the success path; the not-found Return leaves the Using block before
            ' this line.
            DataCache.UpdateAppointmentsCache()

            Return String.Empty
        Catch ex As Exception
            Return ex.Message.ToString
        End Try


    End Function


    ''' <summary>
    ''' Resolves the scheduler appointment to its source row and returns an unsaved copy of it.
    ''' </summary>
    Public Function CopyAppointment(ByVal pAppointment As Appointment, ByVal pSchedulerStorage As SchedulerStorage) As tbl_RosterAppointment

        Dim vApt As tbl_RosterAppointment = pAppointment.GetSourceObject(pSchedulerStorage)
        Return CopyAppointment(vApt)

    End Function

    ''' <summary>
    ''' Copies the descriptive and assignment columns into a new, unattached row. Start and end
    ''' dates, recurrence columns, the all-day flag, SMS flags, prices and col_ID are not copied, so
    ''' those keep their defaults until the caller sets them.
    ''' </summary>
    Private Function CopyAppointment(ByVal pApt As tbl_RosterAppointment) As tbl_RosterAppointment

        Dim vDBApt As New tbl_RosterAppointment

        With vDBApt
            .col_AnimalID = pApt.col_AnimalID
            .col_AppointmentTypeID = pApt.col_AppointmentTypeID
            .col_CustomerID = pApt.col_CustomerID
            .col_Description = pApt.col_Description
            .col_EmployeeID = pApt.col_EmployeeID
            .col_FunctionID = pApt.col_FunctionID
            .col_Label = pApt.col_Label
            .col_LinkedAppointments = pApt.col_LinkedAppointments
            .col_Location = pApt.col_Location
            .col_ReminderInfo = pApt.col_ReminderInfo
            .col_ResourceID = pApt.col_ResourceID
            .col_Status = pApt.col_Status
            .col_Subject = pApt.col_Subject
            .col_Type = pApt.col_Type
            .col_UserID = pApt.col_UserID
        End With

        Return vDBApt

    End Function

    ''' <summary>
    ''' Copies the recurrence window from the scheduler appointment into the row. A series with no
    ''' end date is stored with the fixed end date below, so col_RecurrenceEnd is filled for any
    ''' appointment with recurrence info; a non-recurring appointment gets both columns cleared.
    ''' </summary>
    Public Sub SetRecurrenceProperties(ByVal apt As Appointment, ByVal dbApt As tbl_RosterAppointment)

        If apt.RecurrenceInfo IsNot Nothing Then
            dbApt.col_RecurrenceStart = apt.RecurrenceInfo.Start
            If apt.RecurrenceInfo.Range = RecurrenceRange.NoEndDate Then
                dbApt.col_RecurrenceEnd = New Date(2078, 12, 31)
            Else
                dbApt.col_RecurrenceEnd = apt.RecurrenceInfo.End

            End If
        Else
            dbApt.col_RecurrenceStart = Nothing
            dbApt.col_RecurrenceEnd = Nothing
        End If

    End Sub

    ''' <summary>
    ''' Copies the editable columns from the instance row onto the target row so a tracking context
    ''' records them as changes. col_ID, col_SMSText and any column not listed stay untouched, which
    ''' lets UpdateAppointments set the SMS text on the target row before this call without it being
    ''' overwritten.
    ''' </summary>
    Public Sub MovePropertiesFromInstanceAppointmentToOriginalAppointment(ByVal dbApt As tbl_RosterAppointment, ByVal dbAptOriginal As tbl_RosterAppointment)

        With dbAptOriginal

            .col_AllDay = dbApt.col_AllDay
            .col_AnimalID = dbApt.col_AnimalID
            .col_AppointmentTypeID = dbApt.col_AppointmentTypeID
            .col_CustomerID = dbApt.col_CustomerID
            .col_Description = dbApt.col_Description
            .col_EmployeeID = dbApt.col_EmployeeID
            .col_EndDate = dbApt.col_EndDate
            .col_FunctionID = dbApt.col_FunctionID
            .col_Label = dbApt.col_Label
            .col_LinkedAppointments = dbApt.col_LinkedAppointments
            .col_Location = dbApt.col_Location
            .col_RecurrenceEnd = dbApt.col_RecurrenceEnd
            .col_RecurrenceInfo = dbApt.col_RecurrenceInfo
            .col_RecurrenceStart = dbApt.col_RecurrenceStart
            .col_ReminderInfo = dbApt.col_ReminderInfo
            .col_ResourceID = dbApt.col_ResourceID
            .col_SmsIsSent = dbApt.col_SmsIsSent
            .col_StartDate = dbApt.col_StartDate


            .col_Status = dbApt.col_Status
            .col_Subject = dbApt.col_Subject
            .col_Type = dbApt.col_Type
            .col_UserID = dbApt.col_UserID
            .col_VisitEnded = dbApt.col_VisitEnded
            .col_OneTimeChargePrice = dbApt.col_OneTimeChargePrice
            .col_PricePercentage = dbApt.col_PricePercentage
        End With

    End Sub

    ''' <summary>
    ''' Deletes SMS messages for the row behind a scheduler appointment, passing True as the
    ''' handler's flag; rows with col_ID 0 have never been saved and are skipped.
    ''' </summary>
    Public Sub DeleteRelatedSMSMessages(ByVal pAppointment As Appointment, ByVal pSchedulerStorage As SchedulerStorage, ByVal pSmsHandler As Communication.Appointments.SmsHandler)

        Dim vApt As tbl_RosterAppointment = pAppointment.GetSourceObject(pSchedulerStorage)

        If vApt IsNot Nothing Then
            If vApt.col_ID <> 0 Then
                pSmsHandler.DeletePossibleSmsMessagesForAppointment(vApt, True)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Entity overload of the same cleanup; it passes False where the scheduler overload passes
    ''' True.
    ''' </summary>
    Public Sub DeleteRelatedSMSMessages(ByVal pAppointment As tbl_RosterAppointment, ByVal pSmsHandler As Communication.Appointments.SmsHandler)
        If pAppointment IsNot Nothing Then
            If pAppointment.col_ID <> 0 Then
                pSmsHandler.DeletePossibleSmsMessagesForAppointment(pAppointment, False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a batch of edited scheduler appointments back to their rows in one context, with a
    ''' single SubmitChanges after the loop so all updates reach the database together. The view
    ''' decides which column receives the serialized resource ids: Employee view writes
    ''' col_EmployeeID, other views col_FunctionID.
    ''' </summary>
    Public Sub UpdateAppointments(ByVal pAppointmentsChanged As IList(Of Appointment), _
                                  ByVal pCurrentView As Enumerators.GroupByEnum, _
                                  ByVal pSchedulerStorage As SchedulerStorage)

        Dim vDBApt As tbl_RosterAppointment
        Dim vApt As tbl_RosterAppointment

        Using context As New TorriTixDataContext
            Try

                ' A disposed appointment is skipped. One without a source object ends the whole
                ' call at once, and changes collected for earlier items are then never submitted.
                For Each vAppointment As Appointment In pAppointmentsChanged 'apps

                    If vAppointment.IsDisposed Then 'deleted recurring appointment
                        Continue For
                    End If
                    'The appointment originally set as a source of the specified appointment.
                    vApt = vAppointment.GetSourceObject(pSchedulerStorage)

                    If vApt Is Nothing Then
                        Exit Sub
                    End If

                    ' In Employee view an appointment that already has a function value loses its
                    ' employee assignment, and in Function view one with an employee value loses
                    ' its function; errors while clearing are swallowed so the update goes on.
                    If pCurrentView = Enumerators.GroupByEnum.Employee AndAlso vAppointment.GetValue(pSchedulerStorage, "col_FunctionID") IsNot Nothing Then

                        Try
                            vApt.col_EmployeeID = Nothing
                            vAppointment.CustomFields("EmployeeID") = Nothing
                        Catch ex As Exception
                        End Try
                    ElseIf pCurrentView = Enumerators.GroupByEnum.Function AndAlso vAppointment.GetValue(pSchedulerStorage, "col_EmployeeID") IsNot Nothing Then

                        Try
                            vApt.col_FunctionID = Nothing
                            vAppointment.CustomFields("FunctionID") = Nothing
                        Catch ex As Exception
                        End Try
                    Else
                        Dim vResourceIDs As String = String.Empty
                        ' When the appointment has no resource, vResourceIDs stays empty and the
                        ' view's column is overwritten with an empty string.
                        If Not vAppointment.ResourceId Is ResourceEmpty.Id Then
                            'the first item is written as string to the column
                            'because only one string can be saved in this column
                            Dim resourceIds As AppointmentResourceIdCollection = vAppointment.ResourceIds
                            Dim serializer As AppointmentResourceIdCollectionXmlPersistenceHelper = New AppointmentResourceIdCollectionXmlPersistenceHelper(CType(resourceIds, ResourceIdCollection))
                            ' The whole id collection is stored as XML in a single string column.
                            vResourceIDs = serializer.ToXml
                        End If

                        If pCurrentView = Enumerators.GroupByEnum.Employee Then
                            vApt.col_EmployeeID = vResourceIDs
                        Else
                            vApt.col_FunctionID = vResourceIDs
                        End If


                        ' The type id is taken only in this branch, so the two clearing branches
                        ' above keep the row's existing type.
                        vApt.col_AppointmentTypeID = vAppointment.CustomFields("AppointmentTypeID")

                    End If


                    ' Recurrence columns are refreshed for every appointment that got this far,
                    ' whichever branch ran.
                    SetRecurrenceProperties(vAppointment, vApt)


                    'update trough examination
                    vDBApt = (From a In context.tbl_RosterAppointments Where a.col_ID = vApt.col_ID).SingleOrDefault
                    If vDBApt IsNot Nothing Then

                        ' A positive label selects that label's SMS template, and an empty
                        ' template falls back to the clinic's default appointment SMS text. The
                        ' text is set directly on the tracked row because the property copy that
                        ' follows leaves col_SMSText alone.
                        If vApt.col_Label > 0 Then
                            vDBApt.col_SMSText = mSMSTemplateService.SMSRepository.getByRosterLabelId(vApt.col_Label).ToString
                            If String.IsNullOrEmpty(vDBApt.col_SMSText) Then vDBApt.col_SMSText = Settings.Clinic.SmsContentAppointment
                        End If

                        MovePropertiesFromInstanceAppointmentToOriginalAppointment(vApt, vDBApt)
                    End If
                Next

                context.SubmitChanges()
            Catch ex As Exception
                ' The bare Throw rethrows unchanged; the Using block still disposes the context.
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Variant of UpdateAppointments that fills both resource columns on each appointment: the
    ''' view's column gets the serialized resource ids and the other column is copied from the
    ''' matching custom field. It does not touch the SMS text, and all changes are submitted once
    ''' after the loop.
    ''' </summary>
    Public Sub UpdateRosterAppointments(ByVal pAppointmentsChanged As IList(Of Appointment), _
                                         ByVal pCurrentView As Enumerators.GroupByEnum, _
                                         ByVal pSchedulerStorage As SchedulerStorage)
        Dim vDBApt As tbl_RosterAppointment
        Dim vApt As tbl_RosterAppointment
        Using context As New TorriTixDataContext
            Try

                For Each vAppointment As Appointment In pAppointmentsChanged 'apps
                    vApt = vAppointment.GetSourceObject(pSchedulerStorage)

                    Dim vResourceIDs As String = String.Empty
                    If Not vAppointment.ResourceId Is ResourceEmpty.Id Then
                        'the first item is written as string to the column
                        'because only one string can be saved in this column
                        Dim resourceIds As AppointmentResourceIdCollection = vAppointment.ResourceIds
                        Dim serializer As AppointmentResourceIdCollectionXmlPersistenceHelper = New AppointmentResourceIdCollectionXmlPersistenceHelper(CType(resourceIds, ResourceIdCollection))
                        vResourceIDs = serializer.ToXml
                    End If

                    ' Example: in Function view with resource ids {3, 7}, col_FunctionID gets the
                    ' XML for both ids and col_EmployeeID takes whatever the EmployeeID custom
                    ' field holds.
                    If pCurrentView = Enumerators.GroupByEnum.Function Then
                        vApt.col_FunctionID = vResourceIDs
                        vApt.col_EmployeeID = vAppointment.CustomFields("EmployeeID")
                    Else
                        vApt.col_FunctionID = vAppointment.CustomFields("FunctionID")
                        vApt.col_EmployeeID = vResourceIDs
                    End If

                    SetRecurrenceProperties(vAppointment, vApt)


                    'update trough examination
                    vDBApt = (From a In context.tbl_RosterAppointments Where a.col_ID = vApt.col_ID).SingleOrDefault
                    If vDBApt IsNot Nothing Then
                        MovePropertiesFromInstanceAppointmentToOriginalAppointment(vApt, vDBApt)
                    End If
                Next

                context.SubmitChanges()
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Holds the col_ID of the last row inserted by InsertAppointments; it is reset to 0 at the
    ''' start of each call, so it stays 0 when nothing is inserted.
    ''' </summary>
    Public Property InsertedAppointmentID As Integer

    ''' <summary>
    ''' Inserts new scheduler appointments as rows and writes each generated id back into the
    ''' scheduler appointment's custom fields. For time reservations it sends a reminder SMS when
    ''' the handler allows it. InvalidOperationException from that step is collected into the
    ''' returned message, while any other exception is rethrown.
    ''' </summary>
    Public Function InsertAppointments(ByVal pAddedAppointments As IList(Of Appointment), _
                                       ByVal pCurrentView As Enumerators.GroupByEnum, _
                                       ByVal pSchedulerStorage As SchedulerStorage,
                                       ByVal pSmsHandler As Communication.Appointments.SmsHandler) As String
        Dim vMessage As String = String.Empty
        InsertedAppointmentID = 0

        Using context As New TorriTixDataContext


            Try
                For Each vAppointment As Appointment In pAddedAppointments
                    Dim vApt As tbl_RosterAppointment = vAppointment.GetSourceObject(pSchedulerStorage)

                    If vApt Is Nothing Then
                        ' Returns the messages collected so far; appointments after this one are
                        ' not inserted.
                        Return vMessage
                    End If

                    Dim vResourceIDs As String = String.Empty
                    If Not vAppointment.ResourceId Is ResourceEmpty.Id Then
                        'the first item is written as string to the column
                        'because only one string can be saved in this column
                        Dim resourceIds As AppointmentResourceIdCollection = vAppointment.ResourceIds
                        Dim serializer As AppointmentResourceIdCollectionXmlPersistenceHelper = New AppointmentResourceIdCollectionXmlPersistenceHelper(CType(resourceIds, ResourceIdCollection))
                        vResourceIDs = serializer.ToXml
                    End If

                    If pCurrentView = Enumerators.GroupByEnum.Employee Then
                        vApt.col_EmployeeID = vResourceIDs
                    Else
                        vApt.col_FunctionID = vResourceIDs
                    End If

                    ' New rows start with status 0 whatever the scheduler object held.
                    vApt.col_Status = 0 'in progress
                    vApt.col_AppointmentTypeID = vAppointment.CustomFields("AppointmentTypeID")


                    SetRecurrenceProperties(vAppointment, vApt)


                    'insert trough examination
                    Dim vDBApt As New tbl_RosterAppointment

                    ' A fresh row is filled by copy rather than inserting the source object, so
                    ' the scheduler's own object is not attached to this context.
                    MovePropertiesFromInstanceAppointmentToOriginalAppointment(vApt, vDBApt)

                    context.tbl_RosterAppointments.InsertOnSubmit(vDBApt)
                    ' This submits per appointment, not once per batch. Each new row gets its
                    ' col_ID before the task update and custom fields below use it, and rows
                    ' already inserted stay saved if a later appointment throws.
                    context.SubmitChanges()
                    InsertedAppointmentID = vDBApt.col_ID

                    ' UpdateTask receives the row after it has been saved, so the new col_ID is
                    ' available to it.
                    If vAppointment.CustomFields("TaskID") IsNot Nothing Then
                        UpdateTask(vAppointment.CustomFields("TaskID"), vDBApt, pSmsHandler)
                    End If

                    ' Writing the new id back lets the scheduler object match its database row on
                    ' later saves; AppointmentID is updated only when that field already holds a
                    ' value.
                    vAppointment.CustomFields("ID") = vDBApt.col_ID
                    If vAppointment.CustomFields("AppointmentID") IsNot Nothing Then
                        vAppointment.CustomFields("AppointmentID") = vDBApt.col_ID
                    End If
                    vAppointment.CustomFields("UserID") = User.UserId

                    ' The label's SMS text is set on the already inserted row and needs its own
                    ' SubmitChanges; unlabelled rows skip this second round trip.
                    If vDBApt.col_Label > 0 Then
                        vDBApt.col_SMSText = mSMSTemplateService.SMSRepository.getByRosterLabelId(vDBApt.col_Label).ToString
                        If String.IsNullOrEmpty(vDBApt.col_SMSText) Then
                            vDBApt.col_SMSText = Settings.Clinic.SmsContentAppointment
                        End If
                        context.SubmitChanges()
                    End If

                    Try
                        ' Only time reservations trigger an immediate reminder, and only when the
                        ' source row has col_SmsIsSent set and the handler reports that this form
                        ' handles SMS.
                        If vDBApt.col_AppointmentTypeID = DevTypes.AppointmentTypes.RosterTimeReservation Then
                            If pSmsHandler IsNot Nothing Then
                                If vApt.col_SmsIsSent AndAlso pSmsHandler.HandleSmsInTimeReservationForm Then
                                    pSmsHandler.SendSms(vDBApt, DevTypes.SmsMessageType.Reminder)
                                End If
                            End If
                        End If

                    Catch ex As InvalidOperationException
                        ' Each distinct message is kept once, joined by new lines. Example:
                        ' failures with "A", then "A", then "B" yield "A", a new line, then "B".
                        If vMessage <> String.Empty Then
                            If vMessage.IndexOf(ex.Message) <= -1 Then
                                vMessage &= vbNewLine
                                vMessage &= ex.Message
                            End If
                        Else
                            vMessage &= ex.Message
                        End If
                    End Try

                Next
                Return vMessage
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Get visit address based on the selected function and assigned employee
    ''' </summary>
    ''' <param name="pResource">User can set the employee or function who or which will visit the customer at home</param>
    ''' <param name="pGroupBy">If the user is searching for an available employee for an appointment planned with function, this parameter has to be set to Enumerators.GroupByEnum.Function.
    ''' Otherwise it has to be set to Enumerators.GroupByEnum.Employee </param>
    ''' <param name="pEmployeeRosterAppointmentStorage">This SchedulerStorage is needed to filter out the visit address within its appointments</param>
    ''' <param name="pStart">Time interval start</param>
    ''' <param name="pEnd">Time interval end</param>
    ''' <returns>
    ''' The system first searches that at which address will the function have a visit in the given time interval. If the function doesn't have an address,
    ''' this function tries to find any address at which the employee which is selected by the user has a visit at the given time interval.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetVisitAddress(ByVal pResource As Resource, _
                                    ByVal pGroupBy As Enumerators.GroupByEnum, _
                                    ByVal pEmployeeRosterAppointmentStorage As SchedulerStorage, _
                                    ByVal pStart As Date, _
                                    ByVal pEnd As Date) As String
        'Employee function mapping
        If pResource IsNot Nothing AndAlso pResource.Id IsNot Nothing AndAlso Not TypeOf pResource.Id Is EmptyResourceId Then
            ' The resource id object is converted to a string implicitly; a non-numeric id ends
            ' the lookup with an empty string.
            Dim vResourceIdString As String = pResource.Id

            Dim vResourceId As Integer = 0
            If Not Integer.TryParse(vResourceIdString, vResourceId) Then
                Return String.Empty
            End If

            ' In Employee grouping this value is the employee id. The loop below replaces it with
            ' a function id when a matching roster appointment is found; otherwise the function
            ' lookup uses the resource id unchanged.
            Dim vSelectedFunctionId As Integer = pResource.Id
            Dim vSelectedEmployeeId As Integer
            Dim vSelectedEmployee As tbl_RosterEmployee
            Dim vSelectedFunction As tbl_RosterFunction
            Dim vSelectedDepartment As tbl_Department
            Dim vAddressWhereFunctionIsLocated As String = String.Empty
            Try
                Using context As New TorriTixDataContext
                    ' In Function grouping the selected resource is the function itself, and its
                    ' department's visit address is returned when one is set.
                    If pGroupBy = Enumerators.GroupByEnum.Function Then
                        vSelectedFunction = context.tbl_RosterFunctions.SingleOrDefault(Function(f) f.col_ID = vSelectedFunctionId)
                        If vSelectedFunction IsNot Nothing AndAlso vSelectedFunction.col_DepartmentID IsNot Nothing Then
                            vAddressWhereFunctionIsLocated = vSelectedFunction.tbl_Department.GetActualVisitAddress
                            If Not String.IsNullOrEmpty(vAddressWhereFunctionIsLocated) Then
                                Return vAddressWhereFunctionIsLocated
                            End If
                        End If
                    Else
                        'The user is searching for an available employee
                        '1st: we try to find out where the function has an appointment in the given time interval 
                        '2nd: we try to find out where any of the reserved employee has an appointment in the given time interval 
                        'Function mapping
                        vSelectedEmployee = context.tbl_RosterEmployees.SingleOrDefault(Function(e) e.col_ID = vSelectedFunctionId)
                        ' The resource id is looked up as an employee here; without a match the
                        ' method falls through to the empty result.
                        If vSelectedEmployee IsNot Nothing Then
                            Dim vSelectedFunctionIds As List(Of Integer)
                            Using vStorageEmployeeMapping = New SchedulerStorage
                                Using vStorageFunctionMapping = New SchedulerStorage
                                    'populate function mapping
                                    vSelectedFunctionIds = New List(Of Integer) From {vSelectedEmployee.col_ID}
                                    Dim vAppointmentsFromCurrentView As IEnumerable(Of Appointment) = pEmployeeRosterAppointmentStorage.GetAppointments(pStart, pEnd)
                                    For Each vAppointment In vAppointmentsFromCurrentView
                                        ' The interval start must lie at or after the appointment
                                        ' start and no later than its end. For an 08:00–12:00
                                        ' shift, starts of 08:00, 08:15 and 12:00 all match.
                                        ' When several appointments match, the last one in the
                                        ' loop sets the function id.
                                        If (vAppointment.ResourceIds.Contains(vSelectedEmployee.col_ID) AndAlso pStart >= vAppointment.Start AndAlso pStart <= vAppointment.End) Then
                                            ' Reads the first custom field by position, not by
                                            ' name, and takes the first id of its deserialized
                                            ' list as the function; an empty list throws here, and
                                            ' the Catch turns that into an empty result.
                                            Dim vSelectedFunctionIDsInList As List(Of Integer) = DeserializeResourceIds(vAppointment.CustomFields(0))
                                            vSelectedFunctionId = vSelectedFunctionIDsInList(0)
                                        End If
                                    Next
                                    ' Tracking is on in this context, so the tbl_Department
                                    ' navigation used below can load on demand.
                                    vSelectedFunction = context.tbl_RosterFunctions.SingleOrDefault(Function(f) f.col_ID = vSelectedFunctionId)
                                    If vSelectedFunction IsNot Nothing Then
                                        If vSelectedFunction.col_DepartmentID IsNot Nothing Then
                                            vSelectedDepartment = context.tbl_Departments.SingleOrDefault(Function(d) d.col_ID = vSelectedFunction.col_DepartmentID)
                                            vAddressWhereFunctionIsLocated = vSelectedFunction.tbl_Department.GetActualVisitAddress
                                            If Not String.IsNullOrEmpty(vAddressWhereFunctionIsLocated) Then
                                                Return vAddressWhereFunctionIsLocated
                                            End If
                                        End If
                                        ' Fallback when the function's department has no address:
                                        ' the first of the employee's departments with a non-empty
                                        ' visit address is returned. This runs only when a
                                        ' function row was found.
                                        For Each vDepartmentAssociatedWithSelectedEmployee As tbl_RosterEmployeeDepartment In vSelectedEmployee.tbl_RosterEmployeeDepartments
                                            vAddressWhereFunctionIsLocated = vDepartmentAssociatedWithSelectedEmployee.tbl_Department.GetActualVisitAddress()
                                            If Not String.IsNullOrEmpty(vAddressWhereFunctionIsLocated) Then
                                                Return vAddressWhereFunctionIsLocated
                                            End If
                                        Next
                                    End If
                                End Using
                            End Using
                        End If
                    End If
                End Using
                Return String.Empty
            Catch ex As Exception
                ' Any failure during the lookup is reported as no address rather than passed to
                ' the caller.
                Return String.Empty
            End Try

        End If
        Return String.Empty
    End Function

    Public Sub UpdateTask(pTaskId As Object, pAppointment As tbl_RosterAppointment, pSmsHandler As Communication.Appointments.SmsHandler)

    End Sub
End Module

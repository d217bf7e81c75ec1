' Wraps LINQ to SQL access to the roster tables in one static class whose members build queries,
' fetch single rows or expose whole tables. Most members get a RosterDataContextHelper through
' Context. With pUseSharedContext True they reuse the one context held in m_Context, which is
' created on first use; with False they get a new context that nothing here keeps. Members with a
' pContext parameter run on a context the caller supplies, and the check and recurrence methods
' open their own. SubmitChanges, Refresh and the Discard methods act on m_Context alone, so they
' save or revert only entities loaded or attached through the shared context. Most queries are
' deferred and reach the database when enumerated, on the context they were built from.
Option Explicit On

Imports TorriTix.Data
Imports System.Data.Linq
Imports System.Linq.Expressions
Imports System.Data.Linq.SqlClient
Imports System.ServiceModel

''' <summary>
''' Every member is Shared, so all callers in the process see the same m_Context. A change pending
''' there from one caller is pending for every other caller until SubmitChanges, Refresh or a
''' discard.
''' </summary>
Public Class Accessor
    ''' <summary>
    ''' The context to work with.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared m_Context As RosterDataContextHelper = Nothing

#Region ":: Counters"
    Private Shared count As Integer

#End Region

#Region ":: Context & Pre-defined requests"

    ''' <summary>
    ''' Return a shared context OR creates new one.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Property Context(Optional ByVal pUseSharedContext As Boolean = True) As RosterDataContextHelper
        Get
            ' With False a new context is returned on every read and is never stored. Its entities
            ' are tracked by it alone, so edits to them must be saved on that context, because
            ' SubmitChanges here never sees them.
            If Not pUseSharedContext Then
                Return New RosterDataContextHelper()
            End If
            ' The first shared read builds the context, and later reads return the same instance
            ' until Refresh or the setter replaces it.
            If m_Context Is Nothing Then
                m_Context = New RosterDataContextHelper()
            End If
            Return m_Context
        End Get
        Set(ByVal value As RosterDataContextHelper)
            ' Replacing the shared context leaves everything loaded through the old one outside
            ' Submit and Discard here. Setting Nothing makes the next shared read create a fresh
            ' context.
            m_Context = value
        End Set
    End Property

    Public Shared Sub Refresh(Optional ByVal mode As RefreshMode = RefreshMode.OverwriteCurrentValues, Optional ByVal Entity As Object = Nothing)
        ' With an entity, only that object is reloaded in the existing context using mode, which
        ' by default overwrites local edits with database values; this branch reads m_Context
        ' directly, so the shared context must already exist. Without an entity the context is
        ' replaced instead: all pending inserts, updates and deletes are dropped, mode is not
        ' used, and entities handed out earlier stay tied to the old instance.
        If Entity IsNot Nothing Then
            m_Context.Refresh(mode, Entity)
        Else
            'We dont have shared tbl_Department anymore, so it is enough to refresh entire context
            m_Context = New RosterDataContextHelper
        End If
    End Sub

    ''' <summary>
    ''' Saves the pending inserts, updates and deletes of the shared context only, and any exception
    ''' from the save reaches the caller.
    ''' </summary>
    Public Shared Sub SubmitChanges()
        Try
            m_Context.SubmitChanges()
        Catch ex As NotSupportedException
            Throw ex
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reverts all changes to the state when the SubmitChanges was called last time.
    ''' </summary>
    ''' <remarks>Designed to be used together with bound controls, as databinding has a drawback that It binds to bound class, and readonly properties, that are already bound, can not be
    ''' updated when they should simply becouse they are already bound.</remarks>
    Public Shared Sub DiscardAllChanges()
        ' Pending inserts and deletes are undone before updates are reverted. Each step reads
        ' m_Context directly and takes its own change set, so the shared context must already
        ' exist.
        DiscardInsertsAndDeletes()
        DiscardUpdates()
    End Sub

    Public Shared Sub DiscardUpdates()
        Try
            ' GetChangeSet builds its lists at the call, so the Refresh calls below do not alter
            ' the collection being walked.
            Dim chset = m_Context.GetChangeSet
            ' Records the tables already reloaded, so each table is refreshed once however many of
            ' its rows changed. For example, three edited appointments and one edited employee
            ' give two refreshes.
            Dim lst As New List(Of ITable)
            For Each obj In chset.Updates
                ' GetTable is looked up by the entity's runtime type, so each updated object maps
                ' to the table it belongs to.
                Dim tbl = m_Context.GetTable(obj.GetType)
                If lst.Contains(tbl) = False Then
                    lst.Add(tbl)
                    ' Passing the ITable selects the IEnumerable overload of Refresh, so every row
                    ' the table yields is read from the database and reloaded with database
                    ' values. This discards edits on every tracked row of that table, not only the
                    ' changed ones.
                    m_Context.Refresh(RefreshMode.OverwriteCurrentValues, tbl)
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Public Shared Sub DiscardInsertsAndDeletes()
        Try
            ' The change set is a snapshot, so queuing the opposite operations below does not
            ' change the collections being iterated.
            Dim chset = m_Context.GetChangeSet
            For Each obj In chset.Inserts
                ' DeleteOnSubmit on an object that is still a pending insert takes it back out of
                ' the inserts; no database row is deleted.
                m_Context.GetTable(obj.GetType).DeleteOnSubmit(obj)
            Next

            For Each obj In chset.Deletes
                ' InsertOnSubmit on an object marked for deletion returns it to ordinary tracking
                ' rather than queuing a second row.
                m_Context.GetTable(obj.GetType).InsertOnSubmit(obj)
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads a type of permission based on current user role.
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub SetQueryNotificationPermissionForUser(ByVal pPermission As RosterDataContextHelper.ChangeNotificationPermission)
        ' Goes through Context, so the shared context is created if needed, and the permission is
        ' applied before any listener is stopped.
        Accessor.Context.SetChangeNotificationPermissionForUser(pPermission)
        ' On REVOKE, SqlDependency listening stops for the shared context's connection string.
        ' Other permission values leave a running listener as it is.
        If pPermission = RosterDataContextHelper.ChangeNotificationPermission.REVOKE Then
            System.Data.SqlClient.SqlDependency.Stop(Context.Connection.ConnectionString)
        End If
    End Sub

#End Region

#Region ":: tbl_Appointment"
    Public Shared Function GetAppointmentById(ByVal pId As Int32, Optional ByVal pUseSharedContext As Boolean = True) As tbl_RosterAppointment
        Dim db = Context(pUseSharedContext)
        ' SingleOrDefault runs the query at once, unlike most methods here. It returns Nothing
        ' when no row has pId and throws if more than one does.
        Dim q = From a In db.tbl_RosterAppointments Where a.col_ID = pId Select a
        Return q.SingleOrDefault()
    End Function

    Public Shared Function LinkedAppointments(ByVal pAppointment As tbl_RosterAppointment, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterAppointment)
        Dim db = Context(pUseSharedContext)
        Return db.LinkedAppointments(pAppointment)
    End Function

    Public Shared Function GetAppointmentsByType(ByVal pAppointmentType As AppointmentTypes, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterAppointment)
        Dim db = Context(pUseSharedContext)
        Return db.GetAppointmentsByType(pAppointmentType)
    End Function

    ''' <summary>
    ''' Uses another external shared context and can do read-only queries, 
    ''' As the context is different than the shared one. As this context is already used.
    ''' </summary>
    ''' <param name="pContext"></param>
    ''' <returns>Returns appointments queryable. </returns>
    ''' <remarks>To be used with linq statements when appointment Include() is needed. Results is passed for secondary querying using Take, Skip methods. 
    ''' Use this one when creating read only heavy loaded reports. </remarks>
    Public Shared Function GetAppointmentsByTypeReadOnly(ByVal pAppointmentType As AppointmentTypes, ByVal pContext As RosterDataContextHelper) As IQueryable(Of tbl_RosterAppointment)
        ' Runs on the caller's context, not m_Context. The returned query works only while
        ' pContext is alive, and the entities it yields are outside SubmitChanges and the discard
        ' methods here.
        Dim db = pContext.GetAppointmentsByTypeReadOnly(pAppointmentType)
        Return db
    End Function

    Public Shared Function GetAppointmentsByTypes(ByVal pTypes As List(Of AppointmentTypes), ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterAppointment)
        Dim db = Context(pUseSharedContext)
        Return db.GetAppointmentsByTypes(pTypes, pFromDate, pToDate)
    End Function

    Public Shared Function GetAppointmentsByTypesReadOnly(ByVal pTypes As List(Of AppointmentTypes), ByVal pFromDate As Date, ByVal pToDate As Date, ByVal pContext As RosterDataContextHelper) As IQueryable(Of tbl_RosterAppointment)
        Dim db = pContext
        Return db.GetAppointmentsByTypes(pTypes, pFromDate, pToDate)
    End Function

    ''' <summary>
    ''' Passes only the types, so any date limit is left to the context's own overload of
    ''' GetAppointmentsByTypes.
    ''' </summary>
    Public Shared Function GetAppointmentsByTypesReadOnly(ByVal pTypes As List(Of AppointmentTypes), ByVal pContext As RosterDataContextHelper) As IQueryable(Of tbl_RosterAppointment)
        Dim db = pContext
        Return db.GetAppointmentsByTypes(pTypes)
    End Function

    ''' <summary>
    ''' </summary>
    ''' <param name="pAppointmentType"></param>
    ''' <param name="pFromDate"></param>
    ''' <param name="pToDate"></param>
    ''' <returns></returns>
    ''' <remarks>Not optimized.</remarks>
    Public Shared Function GetAppointmentsByType(ByVal pAppointmentType As AppointmentTypes, ByVal pFromDate As Date, ByVal pToDate As Date, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterAppointment)
        Dim db = Context(pUseSharedContext)
        Return db.GetAppointmentsByType(pAppointmentType, pFromDate, pToDate)
    End Function

    ''' <summary>
    ''' Exposes the whole table. With False the Table belongs to a new context, so InsertOnSubmit on
    ''' it is saved only by SubmitChanges on that table's Context.
    ''' </summary>
    Public Shared ReadOnly Property Appointments(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterAppointment)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterAppointment)()
        End Get
    End Property

    Public Shared Function GetLinkedAppointments(ByVal pLinkedAppointmentsXml As String, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterAppointment)
        Dim db = Context(pUseSharedContext)
        ' The stored id text is deserialized into a collection of ids, and its Contains becomes a
        ' SQL IN over col_ID. The list is built now, but the database is read only when the result
        ' is enumerated.
        Dim pLinkedAppointmentsList = Utility.DeserializeResourceIds(pLinkedAppointmentsXml)

        Return From a In db.tbl_RosterAppointments() Where pLinkedAppointmentsList.Contains(a.col_ID) Select a
    End Function

    Public Shared Function GetAssociatedEmployeeResources(ByVal pAssociatedEmployeesXml As String, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        ' Same pattern as GetLinkedAppointments, applied to employee ids in tbl_RosterEmployees.
        Dim pAssociatedEmployeesList = Utility.DeserializeResourceIds(pAssociatedEmployeesXml)

        Return From e In db.tbl_RosterEmployees() Where pAssociatedEmployeesList.Contains(e.col_ID) Select e
    End Function

    Public Shared Function GetAssociatedFunctionResources(ByVal pAssociatedFunctionsXml As String, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterFunction)
        Dim db = Context(pUseSharedContext)
        ' Same pattern again, applied to function ids in tbl_RosterFunctions.
        Dim pAssociatedFunctionsList = Utility.DeserializeResourceIds(pAssociatedFunctionsXml)
        Return From f In db.tbl_RosterFunctions() Where pAssociatedFunctionsList.Contains(f.col_ID) Select f
    End Function

    ''' <summary>
    ''' Returns original recurrence info for pAppointmentID.
    ''' </summary>
    ''' <param name="pAppointmentID"></param>
    ''' <returns></returns>
    ''' <remarks>Uses a separate datacontext for querry.</remarks>
    Public Shared Function GetOriginalRecurrenceInfo(ByVal pAppointmentID As Integer) As String
        ' Reads through a context of its own, so edits pending in the shared context do not affect
        ' the recurrence text returned.
        Dim db As New RosterDataContextHelper
        Dim pRecurrenceInfo As String = db.GetOriginalRecurrenceInfo(pAppointmentID)
        Return pRecurrenceInfo
    End Function

    ''' <summary>
    ''' For feature ORDE-621 - Search Appointments
    ''' </summary>
    ''' <param name="pCustomerID"></param>
    ''' <param name="pCustomer"></param>
    ''' <param name="pUserID"></param>
    ''' <param name="pUser"></param>
    ''' <param name="pAnimalID"></param>
    ''' <param name="pAnimal"></param>
    ''' <param name="pLabelId"></param>
    ''' <param name="pLabel"></param>
    ''' <param name="pSubject"></param>
    ''' <param name="pDateComparation"></param>
    ''' <param name="pDate1"></param>
    ''' <param name="pDate2"></param>
    ''' <param name="pTimeComparation"></param>
    ''' <param name="pTime1"></param>
    ''' <param name="pTime2"></param>
    ''' <param name="pDescription"></param>
    ''' <param name="pResourceID"></param>
    ''' <param name="pResource"></param>
    ''' <param name="pIncludeInactiveAppointments"></param>
    ''' <param name="pSearchByFunction"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetAppointmentsByCriteria(ByVal pCustomerID As Object, _
                                                     ByVal pUserID As Object, _
                                                     ByVal pAnimalID As Object, _
                                                     ByVal pLabelId As Integer?, _
                                                     ByVal pSubject As Object, _
                                                     ByVal pDateComparation As Object, _
                                                     ByVal pDate1 As Object, _
                                                     ByVal pDate2 As Object, _
                                                     ByVal pTimeComparation As Object, _
                                                     ByVal pTime1 As Object, _
                                                     ByVal pTime2 As Object, _
                                                     ByVal pDescription As Object, _
                                                     ByVal pResourceID As Object, _
                                                     ByVal pCustomer As String, _
                                                     ByVal pUser As String, _
                                                     ByVal pAnimal As String, _
                                                     ByVal pLabel As String, _
                                                     ByVal pResource As String, _
                                                     ByVal pIncludeInactiveAppointments As Boolean, _
                                                     ByRef pSearchByFunction As Boolean) As List(Of tbl_RosterAppointment)

        ' Always uses the shared context, with no option for a private one. pSearchByFunction is
        ' ByRef and is passed straight on, so if the context's method also takes it ByRef, the
        ' value it sets flows back to the caller.
        Dim db = Context(True)
        Return db.GetAppointmentsByCriteria(pCustomerID, _
                                            pUserID, _
                                            pAnimalID, _
                                            pLabelId, _
                                            pSubject, _
                                            pDateComparation, _
                                            pDate1, _
                                            pDate2, _
                                            pTimeComparation, _
                                            pTime1, _
                                            pTime2, _
                                            pDescription, _
                                            pResourceID, _
                                            pCustomer, _
                                            pUser, _
                                            pAnimal, _
                                            pLabel, _
                                            pResource, _
                                            pIncludeInactiveAppointments, _
                                            pSearchByFunction)
    End Function

#End Region

#Region ":: tbl_AppointmentsChangelog"
    ''' <summary>
    ''' Optimized single appointment log entries query(if not use shared context).
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property LogEntries(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterAppointmentsChangelog)
        Get
            ' With False the table belongs to a new context that holds only log entries, so
            ' nothing cached in the shared context is involved.
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterAppointmentsChangelog)()
        End Get
    End Property

    Public Shared Function InsertChangeLogEntry(ByVal pAffectedRowID As Integer, ByVal pCRUDType As CRUDType, ByVal pUserID As Integer, ByVal pAppointmentType As AppointmentTypes, Optional ByVal pUseSharedContext As Boolean = True) As tbl_RosterAppointmentsChangelog
        Try
            ' Only builds the entity, with col_Timestamp set to local Now. It is added to no
            ' context, so the caller must InsertOnSubmit it, for example on LogEntries, and then
            ' submit. An exception while building returns Nothing, which callers have to check.
            Dim db As New tbl_RosterAppointmentsChangelog With {.col_AppointmentRowID = pAffectedRowID, .col_AppointmentTypeID = pAppointmentType, .col_CRUDAction = pCRUDType, .col_Timestamp = Now, .col_UserID = pUserID}
            Return db
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Values are implicit: Update 0, Insert 1, Delete 2. They are written to col_CRUDAction, so
    ''' reordering or inserting members would change the meaning of rows already stored.
    ''' </summary>
    Public Enum CRUDType
        Update = 0
        Insert
        Delete
    End Enum
#End Region

#Region ":: tbl_Function"
    Public Shared ReadOnly Property Functions(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterFunction)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterFunction)()
        End Get
    End Property

    Public Shared ReadOnly Property FunctionDelegees(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterFunctionDelegate)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterFunctionDelegate)()
        End Get
    End Property

    ''' <summary>
    ''' The query belongs to pContext and runs when enumerated, so that context must stay alive
    ''' until then.
    ''' </summary>
    Public Shared Function GetFunctionsReadOnly(ByVal pContext As RosterDataContextHelper, Optional ByVal pReusedContext As Boolean = False) As IQueryable(Of tbl_RosterFunction)
        Dim db = pContext
        Return db.GetFunctionsList
    End Function

    Public Shared Function GetActiveFunctionsReadOnly(ByVal pContext As RosterDataContextHelper, Optional ByVal pReusedContext As Boolean = False) As IQueryable(Of tbl_RosterFunction)
        Dim db = pContext
        Return db.GetActiveFunctionsReadOnly
    End Function

    Public Shared Function GetFunctionByID(ByVal pID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As tbl_RosterFunction
        Dim db = Context(pUseSharedContext)
        Return db.GetFunctionByID(pID)
    End Function

    Public Shared Function GetFunctionsByDepartmentList(Optional ByVal pDepartmentIDs As List(Of Integer) = Nothing, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterFunction)
        Dim db = Context(pUseSharedContext)
        ' A list filters by col_DepartmentID through SQL IN with no ordering, and an empty list
        ' matches nothing. Nothing instead returns every function, sorted by col_Name.
        If pDepartmentIDs IsNot Nothing Then
            Return From d In db.tbl_RosterFunctions() Where pDepartmentIDs.Contains(d.col_DepartmentID) Select d
        Else
            Return From f In db.tbl_RosterFunctions Order By f.col_Name Select f
        End If
    End Function
    Public Shared Function GetFunctionDelegates(ByVal pFunctionID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterFunctionDelegate)
        Dim db = Context(pUseSharedContext)
        Return db.GetFunctionDelegates(pFunctionID)
    End Function

    ''' <summary>
    ''' Scans the col_FunctionID text of every appointment on the client, because the ids are stored
    ''' serialized and must be deserialized to match. Returns True at the first hit, so stored ids 3
    ''' and 7 with pFunctionID 7 give True; it returns False only after every row.
    ''' </summary>
    Public Shared Function CheckIfFunctionHasAppointments(ByVal pFunctionID As Integer) As Boolean
        'Use a separate connection in order to avoid locking the shared context.
        Using db As New RosterDataContextHelper
            ' No entities are tracked during this read-only scan. LINQ to SQL accepts this setting
            ' only before the context runs its first query, and Using disposes the context even on
            ' the early Return.
            db.ObjectTrackingEnabled = False
            Dim q = From a In db.tbl_RosterAppointments Select a.col_FunctionID
            For Each s In q
                If Utility.DeserializeResourceIds(s).Contains(pFunctionID) Then Return True
            Next
        End Using

        Return False
    End Function

#End Region

#Region ":: tbl_Employee"
    Public Shared ReadOnly Property Employees(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterEmployee)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterEmployee)()
        End Get
    End Property

    Public Shared ReadOnly Property EmployeesDelegates(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterEmployeeDelegate)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterEmployeeDelegate)()
        End Get
    End Property

    Public Shared Function GetEmployeesReadOnly(Optional ByVal pReusedContext As Boolean = False) As IQueryable(Of tbl_RosterEmployee)
        ' pReusedContext is passed as the shared flag. The default False gives a new context on
        ' each call, and True uses m_Context.
        Dim db = Context(pReusedContext)
        Return db.GetEmployeeQList
    End Function

    Public Shared Function GetActiveEmployeesReadOnly(ByVal pContext As RosterDataContextHelper, Optional ByVal pReusedContext As Boolean = False) As IQueryable(Of tbl_RosterEmployee)
        ' Runs on the caller's context, so results stay tied to pContext rather than to the shared
        ' one.
        Dim db = pContext
        Return db.GetActiveEmployeeQList
    End Function


    Public Shared ReadOnly Property EmployeeFunctions(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterEmployeeFunction)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterEmployeeFunction)()
        End Get
    End Property

    ''' <summary>
    ''' Like the other ReadOnly methods, this relies on pContext and never touches m_Context.
    ''' </summary>
    Public Shared Function GetActiveEmployeeFunctionsReadOnly(ByVal pContext As RosterDataContextHelper) As IQueryable(Of tbl_RosterEmployeeFunction)
        Dim db = pContext
        Return db.GetActiveEmployeeFunctionsReadOnly
    End Function

    Public Shared Function GetEmployeeByID(ByVal pID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As tbl_RosterEmployee
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeeByID(pID)
    End Function

    Public Shared Function GetEmployeeFunctionsList(ByVal pEmployeeID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterFunction)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeeFunctionsList(pEmployeeID)
    End Function

    Public Shared Function GetEmployeesByFunctionID(ByVal pFunctionID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeesByFunctionID(pFunctionID)
    End Function

    Public Shared Function IsBelongToFunction(ByVal pEmployeeID As Integer, ByVal pFunctionID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As Boolean
        Dim db = Context(pUseSharedContext)
        Return db.IsBelongToFunction(pEmployeeID, pFunctionID)
    End Function

    Public Shared Function GetEmployeesByDepartmentList(ByVal pDepartmentList As List(Of Integer), Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeesByDepartmentList(pDepartmentList)
    End Function

    Public Shared Function GetEmployeesByFunctionAndDepartmentList(ByVal pFunctionID As Integer, ByVal pDepartmentList As List(Of Integer), Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeesByFunctionAndDepartmentList(pFunctionID, pDepartmentList)
    End Function

    Public Shared Function GetEmployeesByFunctionListAndDepartmentList(ByVal pFunctionList As List(Of Integer), ByVal pDepartmentList As List(Of Integer), Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeesByFunctionListAndDepartmentList(pFunctionList, pDepartmentList)
    End Function

    ''' <summary>
    ''' Uses the same client-side scan as CheckIfFunctionHasAppointments, over col_EmployeeID. It
    ''' returns True at the first appointment whose stored list holds pEmployeeID.
    ''' </summary>
    Public Shared Function CheckIfEmployeeHasAppointments(ByVal pEmployeeID As Integer) As Boolean
        'Use a separate connection in order to avoid locking the shared context.
        Using db As New RosterDataContextHelper
            db.ObjectTrackingEnabled = False
            Dim q = From a In db.tbl_RosterAppointments Select a.col_EmployeeID
            For Each s In q
                If Utility.DeserializeResourceIds(s).Contains(pEmployeeID) Then Return True
            Next
        End Using

        Return False
    End Function


    Public Shared Function GetEmployeeDelegates(ByVal pEmployeeID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_RosterEmployeeDelegate)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeeDelegates(pEmployeeID)
    End Function

    Public Shared Function GetEmployeesAssociatedWithUser(ByVal pUserID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of TorriTix.Data.tbl_RosterEmployee)
        Dim db = Context(pUseSharedContext)
        Return db.GetEmployeesAssociatedWithUser(pUserID)
    End Function

#End Region

#Region ":: tbl_User"
    ''' <summary>
    ''' With False the table comes from a new context, so user rows read here are not cached in
    ''' m_Context.
    ''' </summary>
    Public Shared ReadOnly Property Users(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_User)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of TorriTix.Data.tbl_User)()
        End Get
    End Property

    Public Shared Function GetUsersForImporting(Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.usp_RosterGetUsersWithDepartmentsResult)
        ' Calls the context's method for usp_RosterGetUsersWithDepartments and returns its result
        ' unchanged.
        Dim db = Context(pUseSharedContext)
        Return db.usp_RosterGetUsersWithDepartments()
    End Function

    Public Shared Function GetCreatedByUser(ByVal pUserID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As String
        Dim db = Context(pUseSharedContext)
        Return db.GetCreatedByUser(pUserID)
    End Function
#End Region

#Region ":: tbl_Label"
    Public Shared ReadOnly Property Labels(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterLabel)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_RosterLabel)()
        End Get
    End Property
#End Region

#Region ":: tbl_Patient"
    Public Shared ReadOnly Property Animals(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_Animal)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_Animal)()
        End Get
    End Property

    Public Shared Function GetCustomersAnimals(ByVal pCustomerID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_Animal)
        Dim db = Context(pUseSharedContext)
        ' Filtered in SQL by customer and sorted by col_Name. AsEnumerable keeps the query
        ' deferred, but any further LINQ on the result runs in memory rather than in SQL.
        Dim q = From a In db.tbl_Animals Where a.col_CustomerID = pCustomerID Select a Order By a.col_Name
        Return q.AsEnumerable
    End Function

    Public Shared Function GetAnimal(ByVal pAnimalID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As tbl_Animal
        Dim db = Context(pUseSharedContext)
        ' SingleOrDefault runs at once, returning Nothing when no animal has the id and throwing
        ' if several do.
        Dim q = From a In db.tbl_Animals Where a.col_ID = pAnimalID Select a
        Return q.SingleOrDefault
    End Function

    Public Shared Function GetCustomerAnimals(ByVal pCustomerID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As List(Of ShortAnimal)

        Dim db = Context(pUseSharedContext)
        ' Unlike GetCustomersAnimals, this returns ShortAnimal lookup items built by the context,
        ' not tracked tbl_Animal entities.
        Return db.GetAnimalsLookupList(pCustomerID)

    End Function

    Public Shared Function GetAnimalByName(ByVal pAnimalName As String, Optional ByVal pUseSharedContext As Boolean = True) As List(Of ShortAnimal)
        Dim db = Context(pUseSharedContext)
        Return db.GetAnimalsByName(pAnimalName)
    End Function

#End Region

#Region ":: tbl_Customer:"
    ''' <summary>
    ''' Gets customers, ordered by Customer
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetCustomers(Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of tbl_Customer)
        Dim db = Context(pUseSharedContext)
        ' The identity Select leaves rows unchanged. The ordering by col_Customer is done in SQL
        ' when the result is enumerated.
        Dim q = db.tbl_Customers.Select(Function(c) c).OrderBy(Function(c) c.col_Customer)
        Return q
    End Function

    Public Shared Function GetCustomersByPhoneNumber(ByVal pPhoneNo As String, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_Customer)
        Dim db = Context(pUseSharedContext)
        Return db.GetCustomersByPhoneNumber(pPhoneNo)
    End Function

    Public Shared Function GetCustomersByPID(ByVal pPID As String, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_Customer)
        Dim db = Context(pUseSharedContext)
        ' AsEnumerable makes any later LINQ on the result run in memory.
        Return db.GetCustomersByPID(pPID).AsEnumerable
    End Function

    Public Shared Function GetCustomerByID(ByVal pCustomerID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_Customer)
        Dim db = Context(pUseSharedContext)
        Return db.GetCustomerByID(pCustomerID)
    End Function

    Public Shared Function GetCustomerContactLogEntriesByRosterAppointmentID(ByVal pAppointmentID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As IEnumerable(Of TorriTix.Data.tbl_CustomerContactLog)
        Dim db = Context(pUseSharedContext)
        Return db.GetCustomerContactLogEntriesByRosterAppointmentID(pAppointmentID).AsEnumerable
    End Function
    Public Shared Function GetCustomerByAnimalID(ByVal pAnimalID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As TorriTix.Data.tbl_Customer
        Dim db = Context(pUseSharedContext)
        Return db.GetCustomerByAnimalID(pAnimalID)
    End Function

    Public Shared Function GetCustomerBySearchText(ByVal pSearchText As String, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_Customer)
        Dim db = Context(pUseSharedContext)
        Return db.GetCustomersBySearchText(pSearchText)
    End Function

#End Region

#Region ":: tbl_Department"
    Public Shared ReadOnly Property Departments(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_Department)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_Department)()
        End Get
    End Property

    Public Shared Function GetDepartmentsByClinic(ByVal pClinic As Object, Optional ByVal pUseSharedContext As Boolean = True) As IQueryable(Of tbl_Department)
        Dim db = Context(pUseSharedContext)
        Return db.GetDepartmentsByClinic(pClinic)
    End Function

    ''' <summary>
    ''' Fast access, no entities. So the data is returned directly from SQL server.
    ''' </summary>
    ''' <param name="pClinic"></param>
    ''' <param name="pUseSharedContext"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDepartmentIdsInClinic(ByVal pClinic As Object, Optional ByVal pUseSharedContext As Boolean = True) As Integer()
        Dim db = Context(pUseSharedContext)
        ' ToArray runs the query immediately, so the ids are plain integers that do not depend on
        ' the context afterwards.
        Return db.GetDepartmentIdsInClinic(pClinic).ToArray
    End Function

#End Region

#Region ":: tbl_Consern"
    Public Shared ReadOnly Property Consern(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_Consern)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of tbl_Consern)()
        End Get
    End Property
#End Region

#Region ":: tbl_Clinic"
    Public Shared Function GetClinicList() As List(Of tbl_Clinic)

        Dim db = Context(False)                      'Tvinga detta att använda andra kontext, så att det inte rör ändringar i övriga kontexter.
        ' ToList runs the query now on the new context. The returned clinics are not tracked by
        ' m_Context, so edits to them are never saved by SubmitChanges here.
        Return db.GetClinicList.ToList

    End Function

#End Region

#Region ":: tbl_Configuration"
    Public Shared ReadOnly Property ConfigurationSettings(Optional ByVal pUseSharedContext As Boolean = True) As Table(Of tbl_RosterConfiguration)
        Get
            Dim db = Context(pUseSharedContext)
            Return db.GetTable(Of TorriTix.Data.tbl_RosterConfiguration)()
        End Get
    End Property
#End Region

#Region ":: tbl_AppointmentVisit"
    Public Shared Function GetJournalIDByVisit(ByVal pAppointmentID As Integer, ByVal pAnimalID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As Integer?
        Dim db = Context(pUseSharedContext)
        ' Both conditions are translated into the SQL WHERE clause, so a visit must match both the
        ' animal and the appointment.
        Dim q = From a In db.tbl_AppointmentVisits Where a.col_AnimalID = pAnimalID And a.col_AppointmentID = pAppointmentID Select a

        ' FirstOrDefault takes one row when several visits match the pair. It gives Nothing when
        ' none match, which the function returns as an Integer? without a value.
        Dim retVal As tbl_AppointmentVisit = q.FirstOrDefault
        If retVal IsNot Nothing Then
            Return retVal.col_JournalID
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetAppointmentVisitCount(ByVal pAppointmentID As Integer, Optional ByVal pUseSharedContext As Boolean = True) As Integer?
        Dim db = Context(pUseSharedContext)
        Dim q = From a In db.tbl_AppointmentVisits Where a.col_AppointmentID = pAppointmentID Select a
        ' Count runs as a SQL COUNT, so no entities are loaded. The result is 0 when no visit
        ' matches and is never Nothing, despite the nullable return type.
        Return q.Count

    End Function

#End Region

End Class

Imports System.Threading
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The tests of the database run one after another (<Collection("Database")>): Mono's DbProviderFactories.GetFactory
' can fail when first called on several threads at once.
' Inserts the rows a test arranges, in the test database (App.config). Tests share the database within a
' run, so each makes its own names and numbers (Unique) and looks only at the ids of its own rows (Mine).
Module DbFixture

    Private s_Counter As Integer = New Random().Next(1000, 900000) * 1000

    ''' <summary>A number no other test of this run uses.</summary>
    Function Unique() As Integer
        Return Interlocked.Increment(s_Counter)
    End Function

    Function Insert(Of T As Class)(ByVal pRow As T) As T
        Using ctx As New TorriTixDataContext
            ctx.GetTable(Of T)().InsertOnSubmit(pRow)
            ctx.SubmitChanges()
        End Using
        Return pRow
    End Function

    ''' <summary>An hour-long appointment, changed by pSet before it is stored; gives its id.</summary>
    Function Appointment(ByVal pType As AppointmentTypes, ByVal pStart As Date, Optional ByVal pSet As Action(Of tbl_RosterAppointment) = Nothing) As Integer
        Dim a As New tbl_RosterAppointment With {.col_AppointmentTypeID = pType, .col_StartDate = pStart, .col_EndDate = pStart.AddHours(1)}
        If pSet IsNot Nothing Then pSet(a)
        Return Insert(a).col_ID
    End Function

    ''' <summary>A recurring series (a pattern) from pStart to pEnd (Nothing: no end).</summary>
    Function Series(ByVal pType As AppointmentTypes, ByVal pStart As Date, ByVal pEnd As Date?) As Integer
        Return Appointment(pType, pStart, Sub(a)
                                              a.col_Type = 1
                                              a.col_RecurrenceStart = pStart
                                              a.col_RecurrenceEnd = pEnd
                                          End Sub)
    End Function

    Function Customer(Optional ByVal pPersonalNumber As String = Nothing, Optional ByVal pIsReferred As Integer = 0) As Integer
        Return Insert(New tbl_Customer With {.col_Customer = "Customer " & Unique(), .col_PersonalNumber = pPersonalNumber,
                                             .col_IsReferred = pIsReferred}).col_ID
    End Function

    Sub Phone(ByVal pCustomerID As Integer, ByVal pNumber As String)
        Insert(New tbl_ContactCustomer With {.col_CustomerID = pCustomerID, .col_ContactTypeID = 1, .col_ContactValue = pNumber})
    End Sub

    ''' <summary>The ids of pRows that are among pIds, in the order of pRows.</summary>
    Function Mine(ByVal pRows As IEnumerable(Of tbl_RosterAppointment), ByVal ParamArray pIds() As Integer) As Integer()
        Return pRows.Select(Function(a) a.col_ID).Where(Function(id) pIds.Contains(id)).ToArray
    End Function

    ''' <summary>The resource-id list of col_EmployeeID / col_FunctionID, as the program's own Utility writes it.</summary>
    Function ResourceIds(ByVal ParamArray pIds() As Integer) As String
        Dim ids As New DevExpress.XtraScheduler.AppointmentResourceIdCollection
        For Each id In pIds
            ids.Add(id)
        Next
        Return Global.Torritix.Roster.Utility.SerializeScheduleResourceIds(ids)
    End Function

End Module

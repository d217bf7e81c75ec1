Imports System.Data.Linq
Imports Torritix.Common.DevTypes

Namespace Torritix.Data

    ''' <summary>Numbers of col_AppointmentTypeID the data layer itself needs.</summary>
    Friend Module AppointmentTypeIds
        ''' <summary>
        ''' These must equal the col_AppointmentTypeID values stored for customer appointments and
        ''' EOC rates. GetAppointmentsByCriteria and GetEOCRates filter on them.
        ''' </summary>
        Public Const Customer As Integer = 5
        Public Const EOCRate As Integer = 8
    End Module

    ''' <summary>
    ''' Has a private constructor and one shared method: GetSchedulerService hands out
    ''' SchedulerService.Instance, so every caller shares the same service.
    ''' </summary>
    Public NotInheritable Class ServiceFactory
        Private Sub New()
        End Sub

        Public Shared Function GetSchedulerService() As SchedulerService
            Return SchedulerService.Instance
        End Function
    End Class

    ''' <summary>
    ''' Read-only queries over roster appointments. Each call uses its own data context without
    ''' change tracking, so the entities it returns are detached.
    ''' </summary>
    Public Class SchedulerService
        ''' <summary>
        ''' A shared initialiser, so the single instance is created once, when SchedulerService is
        ''' first used, and Instance returns it every time.
        ''' </summary>
        Private Shared ReadOnly s_Instance As New SchedulerService

        Public Shared ReadOnly Property Instance As SchedulerService
            Get
                Return s_Instance
            End Get
        End Property

        ''' <summary>
        ''' One repository is created with the service and, through Instance, shared by all callers.
        ''' RosterAppointmentRepository holds no fields, so nothing carries over between calls.
        ''' </summary>
        Public ReadOnly Property RosterAppointmentRepository As New RosterAppointmentRepository

        ''' <summary>
        ''' With ObjectTrackingEnabled off, LINQ to SQL keeps no snapshots, cannot SubmitChanges and
        ''' does no deferred loading. Returned entities carry only their own columns unless a query
        ''' joins what it needs.
        ''' </summary>
        Friend Shared Function ReadOnlyContext() As TorriTixDataContext
            Return New TorriTixDataContext With {.ObjectTrackingEnabled = False}
        End Function

        ''' <summary>The EOC rates, by name, with the name of the one-time price each charges.</summary>
        Public Function GetEOCRates() As List(Of EOCRate)
            Using ctx = ReadOnlyContext()
                Dim rates = (From a In ctx.tbl_RosterAppointments
                             Where a.col_AppointmentTypeID = AppointmentTypeIds.EOCRate
                             Order By a.col_Subject, a.col_ID
                             Select New EOCRate With {.Name = a.col_Subject, .AppointmentId = a.col_ID,
                                                      .OneTimeChargePrice = a.col_OneTimeChargePrice, .PricePercentage = a.col_PricePercentage}).ToList
                ' OneTimeChargePrice holds a tbl_Price id. The distinct ids are collected so the
                ' price texts come back in one query instead of one per rate.
                Dim priceIds = rates.Where(Function(r) r.OneTimeChargePrice.HasValue).Select(Function(r) r.OneTimeChargePrice.Value).Distinct.ToList
                ' With no ids the lookup is skipped: no query is sent, and every
                ' OneTimeChargePriceName stays unset.
                If priceIds.Count > 0 Then
                    Dim names = ctx.GetTable(Of tbl_Price)().Where(Function(p) priceIds.Contains(p.col_ID)).ToDictionary(Function(p) p.col_ID, Function(p) p.col_PriceText)
                    For Each vRate In rates.Where(Function(r) r.OneTimeChargePrice.HasValue)
                        Dim name As String = Nothing
                        ' A rate whose price id has no tbl_Price row keeps OneTimeChargePriceName
                        ' unset rather than failing.
                        If names.TryGetValue(vRate.OneTimeChargePrice.Value, name) Then vRate.OneTimeChargePriceName = name
                    Next
                End If
                Return rates
            End Using
        End Function

        ''' <summary>True when any roster appointment has the employee among its resources.</summary>
        Public Function CheckIfEmployeeHasAppointments(ByVal pEmployeeID As Integer) As Boolean
            Return AnyAppointmentWithResource(pEmployeeID, Function(a) a.col_EmployeeID)
        End Function

        ''' <summary>True when any roster appointment has the function among its resources.</summary>
        Public Function CheckIfFunctionHasAppointments(ByVal pFunctionID As Integer) As Boolean
            Return AnyAppointmentWithResource(pFunctionID, Function(a) a.col_FunctionID)
        End Function

        ''' <summary>
        ''' Shared by the employee and function checks. pColumn picks which XML column is read once
        ''' the candidate rows are in memory.
        ''' </summary>
        Private Function AnyAppointmentWithResource(ByVal pResourceID As Integer, ByVal pColumn As Func(Of tbl_RosterAppointment, String)) As Boolean
            ' The ids sit in XML, so SQL narrows the rows by the id's text and the XML is read here.
            Dim pattern = "%""" & pResourceID & """%"
            ' With id 5 the pattern is %"5"%. The quote on each side keeps rows whose text only
            ' holds "15" or "50" out of the candidates, and rows with both columns NULL never
            ' match the LIKE.
            Using ctx = ReadOnlyContext()
                Dim candidates = (From a In ctx.tbl_RosterAppointments
                                  Where System.Data.Linq.SqlClient.SqlMethods.Like(a.col_EmployeeID, pattern) OrElse System.Data.Linq.SqlClient.SqlMethods.Like(a.col_FunctionID, pattern)
                                  Select a).ToList
                ' The LIKE runs on both columns, so a candidate may hold the id only in the other
                ' column. Parsing pColumn's XML here drops those rows, and Any returns True at the
                ' first real match.
                Return candidates.Any(Function(a) ResourceIdXml.Parse(pColumn(a)).Contains(pResourceID))
            End Using
        End Function

        ''' <summary>
        ''' Each enum value is compared as its integer with col_AppointmentTypeID. Deleted rows are
        ''' dropped and the rest are ordered by col_ID; an empty pTypes gives an empty list.
        ''' </summary>
        Public Function GetAppointmentsByTypes(ByVal pTypes As List(Of AppointmentTypes)) As List(Of tbl_RosterAppointment)
            Dim ids = pTypes.Select(Function(t) CInt(t)).ToList
            Using ctx = ReadOnlyContext()
                Return (From a In ctx.tbl_RosterAppointments Where ids.Contains(a.col_AppointmentTypeID) AndAlso Not a.col_Deleted Order By a.col_ID Select a).ToList
            End Using
        End Function

        ''' <summary>
        ''' Single-type form of GetAppointmentsByTypes, with the same filtering and order.
        ''' </summary>
        Public Function GetAppointmentsByTypeReadOnly(ByVal pType As AppointmentTypes) As List(Of tbl_RosterAppointment)
            Dim id = CInt(pType)
            Using ctx = ReadOnlyContext()
                Return (From a In ctx.tbl_RosterAppointments Where a.col_AppointmentTypeID = id AndAlso Not a.col_Deleted Order By a.col_ID Select a).ToList
            End Using
        End Function

        ''' <summary>The medical record of the animal's visit booked by the appointment, or Nothing.</summary>
        Public Function GetJournalIDByVisit(ByVal pAppointmentID As Integer, ByVal pAnimalID As Integer) As Integer?
            Using ctx = ReadOnlyContext()
                ' FirstOrDefault gives Nothing when no visit row matches the appointment and
                ' animal, and the If then avoids reading col_JournalID from it.
                Dim visit = ctx.tbl_AppointmentVisits.FirstOrDefault(Function(v) v.col_AppointmentID = pAppointmentID AndAlso v.col_AnimalID = pAnimalID)
                Return If(visit Is Nothing, Nothing, visit.col_JournalID)
            End Using
        End Function
    End Class

    ''' <summary>How a date or a time of day is compared in a search.</summary>
    Public Enum DateCriteriaType
        None = 0
        Today = 1
        Equal = 2
        Before = 3
        After = 4
        Between = 5
    End Enum

    ''' <summary>A date (or time-of-day) criterion of the appointment search.</summary>
    Public Class DateCriteria
        ''' <summary>
        ''' pType arrives as an Integer and is cast without a range check. A number outside
        ''' DateCriteriaType is kept, and the filters, matching no Case, leave the query unchanged.
        ''' </summary>
        Public Sub New(ByVal pType As Integer, ByVal pValue1 As Date?, ByVal pValue2 As Date?)
            Type = CType(pType, DateCriteriaType)
            Value1 = pValue1
            Value2 = pValue2
        End Sub

        Public ReadOnly Property Type As DateCriteriaType
        Public ReadOnly Property Value1 As Date?
        Public ReadOnly Property Value2 As Date?
    End Class

    Public Class RosterAppointmentRepository

        ''' <summary>
        ''' Customer appointments matching every criterion given, newest first. A 0, an empty text or a
        ''' criterion of type None leaves that criterion out. pResourceID is a function when
        ''' pSearchByFunction, else an employee; deleted appointments only when pIncludeInactive.
        ''' </summary>
        Public Function GetAppointmentsByCriteria(ByVal pCustomerID As Integer, ByVal pUserID As Integer, ByVal pAnimalID As Integer, ByVal pLabelID As Integer,
                                                  ByVal pResourceID As Integer, ByVal pSubject As String, ByVal pDescription As String,
                                                  ByVal pDateFilter As DateCriteria, ByVal pTimeFilter As DateCriteria,
                                                  ByVal pIncludeInactive As Boolean, ByVal pSearchByFunction As Boolean) As List(Of tbl_RosterAppointment)
            Using ctx = SchedulerService.ReadOnlyContext()
                ' Each Where below adds one condition to the same SQL query; nothing runs until
                ' ToList.
                Dim q = ctx.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = AppointmentTypeIds.Customer)
                If Not pIncludeInactive Then q = q.Where(Function(a) Not a.col_Deleted)
                ' col_CustomerID is nullable, so once a customer is given, rows without a customer
                ' never match.
                If pCustomerID > 0 Then q = q.Where(Function(a) a.col_CustomerID = pCustomerID)
                If pUserID > 0 Then q = q.Where(Function(a) a.col_UserID = pUserID)
                If pLabelID > 0 Then q = q.Where(Function(a) a.col_Label = pLabelID)
                ' Contains becomes a SQL LIKE with the text between wildcards, so it matches
                ' anywhere in the subject; a NULL subject never matches.
                If Not String.IsNullOrEmpty(pSubject) Then q = q.Where(Function(a) a.col_Subject.Contains(pSubject))
                If Not String.IsNullOrEmpty(pDescription) Then q = q.Where(Function(a) a.col_Description.Contains(pDescription))
                q = FilterByDate(q, pDateFilter)
                q = FilterByTime(q, pTimeFilter)

                ' Newest start comes first. The XML filters below run on this list in memory, and
                ' Where keeps its order.
                Dim result = q.OrderByDescending(Function(a) a.col_StartDate).ToList
                ' Animals and resources sit in XML columns and are matched here.
                If pAnimalID > 0 Then
                    result = result.Where(Function(a) AnimalIds(a.col_AnimalID).Contains(pAnimalID)).ToList
                End If
                If pResourceID > 0 Then
                    ' Unlike AnyAppointmentWithResource, no LIKE narrows the rows first, so every
                    ' row left by the SQL filters has its XML parsed.
                    result = result.Where(Function(a) ResourceIdXml.Parse(If(pSearchByFunction, a.col_FunctionID, a.col_EmployeeID)).Contains(pResourceID)).ToList
                End If
                Return result
            End Using
        End Function

        ''' <summary>
        ''' Turns the criterion into a range on col_StartDate, with dates cut to midnight. Equal
        ''' with a Value1 at 14:30 on day D keeps starts from D 00:00 up to but not including D+1
        ''' 00:00. Before keeps starts before D 00:00, and After keeps starts from D+1 00:00.
        ''' Between runs from Value1's midnight to the midnight after Value2, with both days
        ''' included. Today ignores Value1 and uses the current day.
        ''' </summary>
        Private Shared Function FilterByDate(ByVal q As IQueryable(Of tbl_RosterAppointment), ByVal pFilter As DateCriteria) As IQueryable(Of tbl_RosterAppointment)
            If pFilter Is Nothing Then Return q
            ' GetValueOrDefault keeps a missing value from throwing here. The HasValue tests in
            ' each Case then return the query unfiltered instead.
            Dim first = If(pFilter.Type = DateCriteriaType.Today, Date.Today, pFilter.Value1.GetValueOrDefault.Date)
            Dim last = If(pFilter.Type = DateCriteriaType.Between, pFilter.Value2.GetValueOrDefault.Date, first)
            Select Case pFilter.Type
                Case DateCriteriaType.Today, DateCriteriaType.Equal
                    If pFilter.Type = DateCriteriaType.Equal AndAlso Not pFilter.Value1.HasValue Then Return q
                    Dim dayAfter = first.AddDays(1)
                    Return q.Where(Function(a) a.col_StartDate >= first AndAlso a.col_StartDate < dayAfter)
                Case DateCriteriaType.Before
                    If Not pFilter.Value1.HasValue Then Return q
                    Return q.Where(Function(a) a.col_StartDate < first)
                Case DateCriteriaType.After
                    If Not pFilter.Value1.HasValue Then Return q
                    Dim dayAfter = first.AddDays(1)
                    Return q.Where(Function(a) a.col_StartDate >= dayAfter)
                Case DateCriteriaType.Between
                    If Not pFilter.Value1.HasValue OrElse Not pFilter.Value2.HasValue Then Return q
                    Dim dayAfter = last.AddDays(1)
                    Return q.Where(Function(a) a.col_StartDate >= first AndAlso a.col_StartDate < dayAfter)
            End Select
            ' Reached for None and for any number outside the enum: no date condition is added.
            Return q
        End Function

        ''' <summary>
        ''' Compares only the time of day of col_StartDate, whatever the date. Today acts like Equal
        ''' here and, unlike in FilterByDate, still needs Value1. Equal matches exact times, so
        ''' 14:30:00 does not match a start at 14:30:05.
        ''' </summary>
        Private Shared Function FilterByTime(ByVal q As IQueryable(Of tbl_RosterAppointment), ByVal pFilter As DateCriteria) As IQueryable(Of tbl_RosterAppointment)
            If pFilter Is Nothing OrElse Not pFilter.Value1.HasValue Then Return q
            Dim time1 = pFilter.Value1.Value.TimeOfDay
            Select Case pFilter.Type
                Case DateCriteriaType.Equal, DateCriteriaType.Today
                    Return q.Where(Function(a) a.col_StartDate.TimeOfDay = time1)
                Case DateCriteriaType.Before
                    Return q.Where(Function(a) a.col_StartDate.TimeOfDay < time1)
                Case DateCriteriaType.After
                    Return q.Where(Function(a) a.col_StartDate.TimeOfDay > time1)
                Case DateCriteriaType.Between
                    If Not pFilter.Value2.HasValue Then Return q
                    Dim time2 = pFilter.Value2.Value.TimeOfDay
                    ' Both ends are included. A range written across midnight, such as 22:00 to
                    ' 06:00, has a start later than its end and matches no row.
                    Return q.Where(Function(a) a.col_StartDate.TimeOfDay >= time1 AndAlso a.col_StartDate.TimeOfDay <= time2)
            End Select
            Return q
        End Function

        ''' <summary>The ids of "&lt;Animals&gt;&lt;Animal AnimalID=../&gt;&lt;/Animals&gt;".</summary>
        Private Shared Function AnimalIds(ByVal pXml As String) As List(Of Integer)
            ' Returns an empty list for blank text, or for text that is not well-formed XML, since
            ' XElement.Parse throws before any id is added. Animal elements whose AnimalID is
            ' missing or not an integer are skipped. Only direct children of the root count, and
            ' the root's own name is not checked.
            Dim ids As New List(Of Integer)
            If String.IsNullOrWhiteSpace(pXml) Then Return ids
            Try
                For Each element In Xml.Linq.XElement.Parse(pXml).Elements("Animal")
                    Dim value As Integer
                    If Integer.TryParse(CStr(element.Attribute("AnimalID")), value) Then ids.Add(value)
                Next
            Catch ex As Xml.XmlException
            End Try
            Return ids
        End Function
    End Class

    ''' <summary>The SMS texts of roster labels.</summary>
    Public Class SMSTemplateService
        ''' <summary>
        ''' One repository is created with each SMSTemplateService.
        ''' </summary>
        Public ReadOnly Property SMSRepository As New SMSTemplateRepository
    End Class

    Public Class SMSTemplateRepository
        ''' <summary>The SMS text of the label's template (the label by its scheduler number), or an empty text.</summary>
        Public Function getByRosterLabelId(ByVal pLabelId As Integer) As String
            ' Deferred loading is off in this context, so tbl_SmsTemplate is reached inside the
            ' query, where LINQ to SQL turns it into a join and returns only the message text.
            Using ctx = SchedulerService.ReadOnlyContext()
                Dim text = (From l In ctx.tbl_RosterLabels
                            Where l.col_LabelID = pLabelId AndAlso l.col_SmsTemplateID.HasValue
                            Select l.tbl_SmsTemplate.col_MessageText).FirstOrDefault
                ' FirstOrDefault gives Nothing when no label with that number has a template, or
                ' when the template's text is NULL; both cases become an empty text.
                Return If(text, String.Empty)
            End Using
        End Function
    End Class

End Namespace

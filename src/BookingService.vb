' Finds and books an appointment slot for a reminder by searching in-memory DevExpress scheduler
' storages built from customer, roster and holiday appointments. BookReminderAppointment and
' PreviewReminderBooking both call PrepareSearch first, which sets the date window and reloads the
' storages whenever the session id changes. SearchForAvailableSpaceForReminder then walks that
' window one day at a time, skipping holidays, and tries the preferred veterinarian before the
' least-loaded rostered employees of the reminder's responsible functions. FindFreeTime asks
' FreeTimeCalculator for a slot, and its IntervalFound handler trims out past, reserved and
' off-roster time. Each future slot found is added to ReservedIntervals, so later calls in the
' same session skip it, because all search state lives in fields shared by these methods.
Imports pvBaseForm
Imports CommonBll
Imports DevExpress.XtraScheduler
Imports Torritix.Data
Imports DevExpress.XtraScheduler.Tools
Imports Torritix.Common
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources
Imports Torritix.Communication.Reminders
Imports Torritix.AppConfig
Imports Torritix.Security

''' <summary>
''' Holds per-session search state in fields, so results depend on the order of calls: PrepareSearch
''' must run before any search, and FindFreeTime must run before BookingResource is read.
''' </summary>
Public Class BookingService

#Region " Private declarations"

    ''' <summary>
    ''' Customer, reminder and surgery appointments with roster employees as resources;
    ''' FreeTimeCalculator searches this storage, and RemoveNonPreferredTime adds blocking entries
    ''' to it.
    ''' </summary>
    Private CustomerAppointmentsStorageByEmployee As SchedulerStorage
    Private CustomerAppointmentsStorageByFunction As SchedulerStorage
    ''' <summary>
    ''' Roster shifts per employee, used to decide who works on a day, whether a slot falls inside a
    ''' shift, and which function's default duration applies.
    ''' </summary>
    Private RosterAppointmentsStorageByEmployee As SchedulerStorage
    ''' <summary>
    ''' Holiday appointments only, with no resources; a search day that overlaps any entry here is
    ''' skipped.
    ''' </summary>
    Private HolidaysStorage As SchedulerStorage

    Private AppointmentDuration As TimeSpan
    Private BookingResource As Resource
    Private PreferredDate As Date
    Private SearchInInterval As TimeInterval
    ''' <summary>
    ''' When set, FilterAppointmentByEmployee keeps only roster appointments of this one function;
    ''' SearchForAvailableSpaceForReminder clears it so the whole ResponsibleFunctionIds list
    ''' applies instead.
    ''' </summary>
    Private SearchInFunction As Integer?
    Private SearchDirectionForward As Boolean
    ''' <summary>
    ''' Session whose storages and reservations are loaded; a different id passed to PrepareSearch
    ''' forces a reload and clears ReservedIntervals.
    ''' </summary>
    Private ReservationSessionId As Guid
    ''' <summary>
    ''' Slots already handed out in this session, keyed by roster employee id;
    ''' RemoveReservedIntervals strips them so repeated previews or bookings in one session return
    ''' different slots.
    ''' </summary>
    Private ReservedIntervals As New List(Of KeyValuePair(Of Integer, TimeInterval))
    ''' <summary>
    ''' Created lazily on the first booking with the caller's synchronization context, then reused
    ''' for later calls on this instance.
    ''' </summary>
    Private ReminderSmsHandler As Communication.Reminders.ReminderSmsHandler

    ''' <summary>
    ''' Long-lived context used only to load reminders; CreateAppointment and the other lookups open
    ''' their own short-lived contexts.
    ''' </summary>
    Private vContext As New TorriTixDataContext
    Private Employees As List(Of tbl_RosterEmployee)
    Private Functions As List(Of tbl_RosterFunction)
    ''' <summary>
    ''' Function ids allowed to take the reminder, rebuilt by PrepareSearch and filtered by
    ''' SearchForAvailableSpaceForReminder; the roster filter handler also reads it.
    ''' </summary>
    Private ResponsibleFunctionIds As New List(Of Integer)
#End Region

    ''' <summary>
    ''' Employees and Functions must be loaded before the storages are built, because the storages
    ''' bind them as their resource data sources.
    ''' </summary>
    Private Sub MapAppointmentStorages()
        Employees = AppointmentService.GetActiveEmployeeQList
        Functions = AppointmentService.GetActiveFunctionsReadOnly
        MapAppointmentsAndResourcesByEmployee()
        MapRosterAppointmentsAndResourcesByEmployee()
        MapPublicHolidays()
    End Sub


    ''' <summary>
    ''' Returns details holding the new appointment id, its start, the assigned user id and a
    ''' message; -1 values mean the search window is empty, while Nothing values come with an error
    ''' text. A search that finds a slot but fails to insert it or send its SMS yields the generic
    ''' failure message.
    ''' </summary>
    Public Function BookReminderAppointment(pReminderId As Integer, pPreferredDate As Date, pSessionId As Guid, pSubject As String, pDescription As String, pSynchronizationContext As System.Threading.SynchronizationContext, Optional pSearchForward As Boolean = True, Optional pPreferredVetId? As Integer = Nothing) As BookedAppointmentReminderDetails
        Dim vAppointmentId As Integer
        Try
            Dim vReminder = vContext.tbl_Reminders.Where(Function(f) f.col_ID = pReminderId).FirstOrDefault
            If vReminder Is Nothing Then Return New BookedAppointmentReminderDetails(Nothing, Nothing, Nothing, StringsRes.ReminderDoesNotExist)
            ' The SMS handler is needed by CreateAppointment, so it must exist before the booking
            ' step.
            If ReminderSmsHandler Is Nothing Then ReminderSmsHandler = New Communication.Reminders.ReminderSmsHandler(pSynchronizationContext)
            ' Meeting days and days-ahead come from the reminder type and set the length of a
            ' forward window; see PrepareSearch.
            PrepareSearch(pPreferredDate, vReminder.tbl_ReminderType.col_MeetingDays, pSessionId, pSearchForward, vReminder.tbl_ReminderType.col_BookingIntervalDaysAhead)
            ' PrepareSearch leaves SearchInInterval as Nothing when the computed start falls after
            ' the end, e.g. when the days allowed ahead end before the earliest bookable day.
            If SearchInInterval Is Nothing Then
                Return New BookedAppointmentReminderDetails(-1, Nothing, -1, StringsRes.ReminderDaysArePassed)
            End If

            ' Besides returning the slot, this call leaves BookingResource pointing at the
            ' employee whose FindFreeTime produced it, which the next lines use as the
            ' appointment's employee.
            Dim vInterval = SearchForAvailableSpaceForReminder(vReminder, pPreferredVetId)
            Dim vAnimal = vReminder.tbl_Journal.tbl_Animal
            Dim vLabel = vReminder.tbl_ReminderType.col_RosterLabelID
            ' A start of Date.MinValue marks an interval in which FreeTimeCalculator found
            ' nothing, so no appointment is created and vAppointmentId stays 0.
            If vInterval IsNot Nothing AndAlso Not vInterval.Start = Date.MinValue Then vAppointmentId = CreateAppointment(vAnimal.col_ID, vAnimal.col_CustomerID, vInterval.Start, vInterval.End, pSubject, pDescription, BookingResource.Id, vLabel)
            ' CreateAppointment returns 0 on any failure, including a failed SMS send, which rolls
            ' the insert back.
            If vAppointmentId > 0 And vInterval IsNot Nothing Then
                Return New BookedAppointmentReminderDetails(vAppointmentId, vInterval.Start, GetAssignedVetId(BookingResource), "")
            Else
                Return New BookedAppointmentReminderDetails(Nothing, Nothing, Nothing, "Error creating appointment or sending appointment SMS failed.")
            End If
        Catch ex As Exception
            Return New BookedAppointmentReminderDetails(Nothing, Nothing, Nothing, ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Runs the same search as BookReminderAppointment but books nothing; the slot it finds is
    ''' still added to ReservedIntervals, so the next preview in the same session returns a
    ''' different slot.
    ''' </summary>
    Public Function PreviewReminderBooking(pReminderId As Integer, pPreferredDate As Date, pSessionId As Guid, Optional pSearchForward As Boolean = True, Optional pPreferredVetId? As Integer = Nothing) As BookedAppointmentReminderDetails
        Try
            Dim vReminder = vContext.tbl_Reminders.Where(Function(f) f.col_ID = pReminderId).FirstOrDefault
            PrepareSearch(pPreferredDate, vReminder.tbl_ReminderType.col_MeetingDays, pSessionId, pSearchForward, vReminder.tbl_ReminderType.col_BookingIntervalDaysAhead)
            If SearchInInterval Is Nothing Then
                Return New BookedAppointmentReminderDetails(-1, Nothing, -1, StringsRes.ReminderDaysArePassed)
            End If

            Dim vInterval = SearchForAvailableSpaceForReminder(vReminder, pPreferredVetId)
            ' Returns -1 as the appointment id to signal a found but unbooked slot.
            If vInterval IsNot Nothing AndAlso Not vInterval.Start = Date.MinValue Then
                Return New BookedAppointmentReminderDetails(-1, vInterval.Start, GetAssignedVetId(BookingResource), "")
            End If
            Return New BookedAppointmentReminderDetails(Nothing, Nothing, Nothing, StringsRes.NoAvailableVeterinarian)
        Catch ex As Exception
            Return New BookedAppointmentReminderDetails(Nothing, Nothing, Nothing, ex.Message.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Integer.TryParse writes 0 into its result when parsing fails, so a non-numeric piece of the
    ''' list comes back as 0.
    ''' </summary>
    Private Function ConvertStringToInt(pString As String) As Integer
        Dim vInteger As Integer = -1
        Integer.TryParse(pString, vInteger)
        Return vInteger
    End Function


    ''' <summary>
    ''' Returns the first usable slot found, the empty interval when no responsible function belongs
    ''' to the reminder's department, or the last attempt when the window runs out.
    ''' </summary>
    Private Function SearchForAvailableSpaceForReminder(pReminder As tbl_Reminder, Optional pPreferredVetId? As Integer = Nothing) As TimeInterval
        Dim vReminderType = pReminder.tbl_ReminderType
        ' Only reminder types with autobooking supply responsible functions; otherwise the list
        ' stays empty from PrepareSearch and the method returns the empty interval below.
        If vReminderType.col_UseAutobooking Then
            If vReminderType.col_ResponsibleFunctions <> "" Then
                Dim vResult = vReminderType.col_ResponsibleFunctions.Split(","c)
                ResponsibleFunctionIds = Array.ConvertAll(vResult, New Converter(Of String, Integer)(AddressOf ConvertStringToInt)).ToList
            End If
        End If
        ' Ids of the functions that belong to the reminder's department; functions without a
        ' department never match.
        Dim vFunctionIds = Functions.Where(Function(f) f.col_DepartmentID.HasValue AndAlso f.col_DepartmentID.Value = pReminder.col_DepartmentID).Select(Function(f) f.col_ID).ToList
        ' Keeps only the responsible functions of this department, e.g. a configured list "3,5,9"
        ' with department functions {5,9,12} leaves {5,9}.
        ResponsibleFunctionIds = ResponsibleFunctionIds.Intersect(vFunctionIds).ToList
        If ResponsibleFunctionIds Is Nothing OrElse Not ResponsibleFunctionIds.Any Then
            Return TimeInterval.Empty
        End If
        ' Cleared so that FilterAppointmentByEmployee uses the full ResponsibleFunctionIds list
        ' during this search.
        SearchInFunction = Nothing
        Dim vFound As TimeInterval = Nothing
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        ' A backward search starts on the last day of the window.
        Dim vSearchDate = If(SearchDirectionForward, SearchInInterval.Start, SearchInInterval.End.AddDays(-1))
        ' An explicit id takes priority; otherwise the customer's preferred veterinarian is used
        ' only if they are still an active booking-resource employee.
        Dim vPreferredVeterinarian As tbl_User
        If pPreferredVetId.HasValue Then
            vPreferredVeterinarian = DataCache.GetUsers.Where(Function(f) f.col_ID = pPreferredVetId.Value).FirstOrDefault
        Else
            vPreferredVeterinarian = GetPreferredVeterinarian(pReminder.tbl_Journal.tbl_Animal.col_CustomerID)
        End If
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Do While (vFound Is Nothing OrElse vFound.Start = Date.MinValue) And SearchInInterval.Contains(vSearchDate)
            ' The loop continues while no slot with a real start has been found and the search
            ' date stays inside the window, moving one day per pass in the search direction.
            Dim vDateIsHoliday = HolidaysStorage.GetAppointments(vSearchDate, vSearchDate, False).Any
            If vDateIsHoliday Then
                GoTo SkipSearchDate
            End If
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            If vPreferredVeterinarian IsNot Nothing Then
                ' Maps the user id to its roster employee id, since the storages key their
                ' resources by roster employee.
                Dim vPreferredVeterinarianId = TranslateToAppointmentResource(vPreferredVeterinarian.col_ID).col_ID
                vFound = FindFreeTime(vPreferredVeterinarianId, vSearchDate)
                ' A preferred veterinarian's slot is accepted at once if it is not in the past;
                ' otherwise the load-balanced employees below are tried for the same day.
                If Not vFound Is Nothing AndAlso Not vFound.Start < Date.Now Then Return vFound
            End If

            ' From midnight to the next midnight of the search day, used for both the roster and
            ' the load queries.
            Dim vSearchInterval As New TimeInterval(vSearchDate.Subtract(vSearchDate.TimeOfDay), vSearchDate.Subtract(vSearchDate.TimeOfDay).AddHours(24))
            ' Employees with a roster shift on this day whose first function id is one of the
            ' responsible functions; Distinct keeps one entry per employee even with several
            ' shifts.
            Dim vEmployeeIdsActuallyWorkingForFunctions = (From f In RosterAppointmentsStorageByEmployee.GetAppointments(vSearchInterval, False)
                                                           Where ResponsibleFunctionIds.Contains(Utility.DeserializeResourceIds(f.CustomFields.Item("FunctionID"))(0))
                                                           Select CInt(f.ResourceId)).Distinct.ToList
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim vEmployeeIdsWithAppointments = From f In CustomerAppointmentsStorageByEmployee.GetAppointments(vSearchInterval, False)
                                               Where Not TypeOf f.ResourceId Is EmptyResourceId
                                               Select CInt(f.ResourceId)
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            ' Returns a list with the id of employees having lowest total no of appointments '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim vEmployeeIdsOrderedByLoad = From vEmployeeId In vEmployeeIdsActuallyWorkingForFunctions Group Join vLoad In vEmployeeIdsWithAppointments On vEmployeeId Equals vLoad Into Group Order By Group.Count

            ' The group join gives every working employee a Group of that day's appointments, and
            ' Group.Count orders them ascending, e.g. employee 7 with none comes before employee 3
            ' with two.
            For Each e In vEmployeeIdsOrderedByLoad
                ' The roster may hold shifts for employees who are inactivated or excluded from
                ' appointments; those are passed over.
                If Not IsEmployeeActive(e.vEmployeeId) Then Continue For

                ' Blocks the hours outside the clinic's preferred time of day for this employee
                ' before their free time is calculated.
                RemoveNonPreferredTime(e.vEmployeeId, vSearchDate.Date)

                ' Skips employees once a future slot is held, and retries when the previous result
                ' lies in the past or was empty.
                If vFound Is Nothing OrElse vFound.Start < Date.Now Then
                    vFound = FindFreeTime(e.vEmployeeId, vSearchDate)
                    ' Stops at the first employee with any free slot; employees with a higher load
                    ' are not tried that day.
                    If Not vFound.Start = Date.MinValue Then Exit For
                End If
            Next
' Holiday days jump straight here, so only the date moves forward or back.
SkipSearchDate:
            If SearchDirectionForward Then
                vSearchDate = vSearchDate.AddDays(1)
            Else
                vSearchDate = vSearchDate.AddDays(-1)
            End If
        Loop
        ' When the window is exhausted this is Nothing, an empty interval, or the last result,
        ' which callers tell apart by checking for Nothing and Date.MinValue.
        Return vFound
    End Function


#Region "FindFreeTime"

    ''' <summary>
    ''' Resets the per-call state and builds SearchInInterval; storages are rebuilt only on a new
    ''' session, so reservations and blocking entries persist across calls with the same session id.
    ''' </summary>
    Private Sub PrepareSearch(pPreferredDate As Date, pMeetingInterval As Integer, pSessionId As Guid, pSearchForward As Boolean, pDaysAhead As Integer)
        PreferredDate = pPreferredDate
        BookingResource = Nothing
        AppointmentDuration = New TimeSpan
        SearchInInterval = Nothing
        ResponsibleFunctionIds = New List(Of Integer)

        ' Guid.Empty is the field's initial value, so the first call on an instance always loads
        ' the storages.
        If ReservationSessionId = Guid.Empty OrElse Not ReservationSessionId = pSessionId Then
            MapAppointmentStorages()
            ReservationSessionId = pSessionId
            ReservedIntervals.Clear()
        End If

        SearchDirectionForward = pSearchForward
        Dim vStart As Date
        Dim vEnd As Date

        ' Forward example: preferred date today, meeting days 5, days ahead 10 gives a window from
        ' today plus 2 days to the preferred moment plus 15 days.
        If pSearchForward Then
            vStart = pPreferredDate.Date
            ' Forward searches never start earlier than the day after tomorrow, even when an
            ' earlier preferred date is passed.
            If vStart < Date.Now.Date.AddDays(2) Then vStart = Date.Now.Date.AddDays(2)
            ' The end keeps the preferred date's time of day, because it adds days to
            ' pPreferredDate rather than to its midnight.
            vEnd = pPreferredDate.AddDays(pMeetingInterval + pDaysAhead)
        Else
            ' A backward search covers the preferred day and the 20 days before it.
            vStart = pPreferredDate.Subtract(pPreferredDate.TimeOfDay).AddHours(24).AddDays(-21)
            vEnd = pPreferredDate.Subtract(pPreferredDate.TimeOfDay).AddHours(24)
        End If

        ' Leaves SearchInInterval as Nothing, which both public entry points turn into the
        ' ReminderDaysArePassed result.
        If vStart > vEnd Then Exit Sub
        SearchInInterval = New TimeInterval(vStart, vEnd)
    End Sub

    ''' <summary>
    ''' Sets BookingResource as a side effect, and returns an interval whose end is stretched to the
    ''' function's default duration when its start lies in the future.
    ''' </summary>
    Private Function FindFreeTime(pEmployeeId As Integer, pAppointmentDate As Date) As TimeInterval
        BookingResource = CustomerAppointmentsStorageByEmployee.Resources.GetResourceById(pEmployeeId)

        ' GetResourceById gives a resource with an EmptyResourceId when the id is not among the
        ' storage's employees.
        If TypeOf BookingResource.Id Is EmptyResourceId Then
            Return TimeInterval.Empty
        Else
            ' Covers the whole calendar day of pAppointmentDate, regardless of its time of day.
            Dim vAppointmentInterval As New TimeInterval(pAppointmentDate.Subtract(pAppointmentDate.TimeOfDay), pAppointmentDate.Subtract(pAppointmentDate.TimeOfDay).AddHours(24))
            Dim vClientDateTimeZoneHelper As New TimeZoneHelper(TimeZoneInfo.Local.Id)

            ' Converts the local day into the storage's time representation before the calculator
            ' sees it.
            Dim vInterval = vClientDateTimeZoneHelper.FromClientTime(vAppointmentInterval)
            ' The search step and minimum slot length; OnIntervalFound also walks the free time in
            ' steps of this size.
            AppointmentDuration = TimeSpan.FromMinutes(15)
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Dim finder As New FreeTimeCalculator(CustomerAppointmentsStorageByEmployee)
            Try
                ' The handler reads BookingResource and AppointmentDuration, so both must be set
                ' before the search starts.
                AddHandler finder.IntervalFound, AddressOf OnIntervalFound
                ' The last argument makes the calculator return the earliest slot when searching
                ' forward and the latest when searching backward.
                Dim vFreeTimeIntervals = finder.FindFreeTimeInterval(vInterval, BookingResource, AppointmentDuration, SearchDirectionForward)
                ' Only a future slot gets its real length and a reservation; a past or empty
                ' result is returned unchanged.
                If vFreeTimeIntervals.Start > Date.Now Then
                    Dim vAppointmentLength = GetDefaultAppointmentDuration(BookingResource.Id, vFreeTimeIntervals.Start, vFreeTimeIntervals.End)
                    vFreeTimeIntervals.End = vFreeTimeIntervals.Start.AddMinutes(vAppointmentLength.TotalMinutes)
                    ' Reserving here means RemoveReservedIntervals hides this slot from later
                    ' searches in the same session, even if it is never booked.
                    ReservedIntervals.Add(New KeyValuePair(Of Integer, TimeInterval)(BookingResource.Id, vFreeTimeIntervals))
                End If
                Return vFreeTimeIntervals
            Finally
                ' Detached in Finally so the handler is released even when the calculator throws.
                RemoveHandler finder.IntervalFound, AddressOf OnIntervalFound
            End Try
        End If
    End Function

    ''' <summary>
    ''' Trims the calculator's free intervals in place: reserved slots first, then in 15-minute
    ''' steps from the earliest start every past slot and every slot outside a roster shift.
    ''' Example: free time 08:00 to 09:00, now 08:20 and a shift from 08:30 leave only 08:30 to
    ''' 09:00.
    ''' </summary>
    Private Sub OnIntervalFound(sender As Object, e As IntervalFoundEventArgs)
        Dim freeIntervals As TimeIntervalCollectionEx = e.FreeIntervals
        If Not freeIntervals.Any Then Return
        ' Runs before the step loop, so the loop's bounds already reflect removed reservations.
        RemoveReservedIntervals(freeIntervals)

        Dim currentTime As Date = freeIntervals.Start
        Dim endOfInterval As Date = freeIntervals.[End]

        ' The bounds are read once, so removals inside the loop do not shorten the walk.
        While currentTime < endOfInterval
            ' Past slots are removed without checking the roster; later slots go through
            ' RemoveFreeTime.
            If currentTime < Date.Now Then
                RemovePassedIntervals(freeIntervals, currentTime)
                currentTime += AppointmentDuration
                Continue While
            End If
            ' Removes the slot only when no roster shift of the booking employee overlaps it.
            RemoveFreeTime(freeIntervals, currentTime)
            currentTime += AppointmentDuration
        End While
    End Sub

    ''' <summary>
    ''' Replaces the collection's contents with the spans of the booking employee's roster
    ''' appointments that overlap it.
    ''' </summary>
    Private Sub AddWorkTime(ByRef pFreeIntervals As TimeIntervalCollectionEx)
        'Work time intervals contained in events'
        Dim vTimeIntervals = (From f In RosterAppointmentsStorageByEmployee.GetAppointments(pFreeIntervals, False)
                              Where f.ResourceIds.Contains(BookingResource.Id)).ToList
        'Clear free intervals, to working time'
        pFreeIntervals.Clear()
        ' Each shift is added with its full start and end, even where it extends beyond the
        ' original collection.
        For Each e In vTimeIntervals
            pFreeIntervals.Add(New TimeInterval(e.Start, e.End))
        Next
    End Sub


    ''' <summary>
    ''' Removes one AppointmentDuration-long slot starting at date1 when that start is already past.
    ''' </summary>
    Private Sub RemovePassedIntervals(freeIntervals As TimeIntervalCollectionEx, date1 As Date)
        Dim interval As New TimeInterval(date1, AppointmentDuration)
        If interval.Start < Date.Now Then
            freeIntervals.Remove(interval)

        End If
    End Sub

    ''' <summary>
    ''' Only reservations keyed by the current booking employee are removed; slots held for other
    ''' employees stay free for this one.
    ''' </summary>
    Private Sub RemoveReservedIntervals(freeIntervals As TimeIntervalCollectionEx)
        If ReservedIntervals.Any Then
            For Each vRes As KeyValuePair(Of Integer, TimeInterval) In ReservedIntervals
                If vRes.Key = CInt(BookingResource.Id) Then
                    freeIntervals.Remove(vRes.Value)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Removes the AppointmentDuration-long slot at date1 when EmployeeIsNotWorking finds no shift
    ''' for it.
    ''' </summary>
    Private Sub RemoveFreeTime(freeIntervals As TimeIntervalCollectionEx, date1 As Date)
        Dim interval As New TimeInterval(date1, AppointmentDuration)
        If EmployeeIsNotWorking(interval) Then
            freeIntervals.Remove(interval)
        End If
    End Sub


    ''' <summary>
    ''' Adds blocking entries for the hours outside the configured preference, leaving free only
    ''' 07:00 to 10:00 for EarlyNoon, 10:00 to 14:00 for Noon, 14:00 to 22:00 for LateNoon, and
    ''' 22:00 of the previous day to 07:00 for Night; other settings add nothing.
    ''' </summary>
    Private Sub RemoveNonPreferredTime(pEmployeeId As Integer, pDate As Date)
        Select Case AppConfig.Settings.Clinic.ReminderAppointmentBookingTimePreference
            Case AppConfig.Enums.ReminderAppointmentBookingTimePreference.EarlyNoon
                Dim vInterval As TimeOfDayInterval
                Dim vTimeInterval As TimeInterval
                ' Blocks midnight to 07:00; the second entry below blocks 10:00 to the next
                ' midnight.
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(0), TimeSpan.FromHours(7))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(10), TimeSpan.FromHours(24))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
            Case AppConfig.Enums.ReminderAppointmentBookingTimePreference.Noon
                Dim vInterval As TimeOfDayInterval
                Dim vTimeInterval As TimeInterval
                ' Blocks midnight to 10:00, and then 14:00 to midnight.
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(0), TimeSpan.FromHours(10))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(14), TimeSpan.FromHours(24))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
            Case AppConfig.Enums.ReminderAppointmentBookingTimePreference.LateNoon
                Dim vInterval As TimeOfDayInterval
                Dim vTimeInterval As TimeInterval
                ' Blocks midnight to 14:00, and then 22:00 to midnight.
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(0), TimeSpan.FromHours(14))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(22), TimeSpan.FromHours(24))
                vTimeInterval = New TimeInterval(pDate + vInterval.Start, pDate + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
            Case AppConfig.Enums.ReminderAppointmentBookingTimePreference.Night
                Dim vInterval As TimeOfDayInterval
                Dim vTimeInterval As TimeInterval
                ' One span from 22:00 on the previous day to 07:00 on pDate, i.e. 22 hours plus 9,
                ' counted from the previous day's midnight.
                vInterval = New TimeOfDayInterval(TimeSpan.FromHours(22), TimeSpan.FromDays(1) + TimeSpan.FromHours(7))
                vTimeInterval = New TimeInterval(pDate.AddDays(-1) + vInterval.Start, pDate.AddDays(-1) + vInterval.End)
                AddAppointmentToSchedulerStorage(vTimeInterval, pEmployeeId)
        End Select
    End Sub

#End Region

    ''' <summary>
    ''' True when no roster appointment overlapping the interval lists BookingResource among its
    ''' resources; the storage's filter handler also applies to the roster appointments it returns.
    ''' </summary>
    Private Function EmployeeIsNotWorking(pInterval As TimeInterval) As Boolean
        For Each vAppointment As Appointment In RosterAppointmentsStorageByEmployee.GetAppointments(pInterval, False)
            If vAppointment.ResourceIds.Contains(BookingResource.Id) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Loads the customer in a short-lived context and returns Nothing for an unknown customer, or
    ''' when the stored user is not an employee used as a booking resource.
    ''' </summary>
    Private Function GetPreferredVeterinarian(pCustomerId As Integer) As tbl_User
        Dim vCustomer As tbl_Customer
        Using c As New TorriTixDataContext
            vCustomer = c.tbl_Customers.Where(Function(f) f.col_ID = pCustomerId).FirstOrDefault
            If vCustomer Is Nothing Then Return Nothing
        End Using

        ' The activity check matches Employees against col_StdUserID, not against the returned
        ' PreferredVeterinarian object.
        If vCustomer.HasPreferredVeterinarian Then
            Dim vIsActiveVet = Employees.Where(Function(f) f.col_RefUserID.HasValue AndAlso f.col_RefUserID.Value = vCustomer.col_StdUserID.Value AndAlso f.UsedAsBookingResource).Any
            If vIsActiveVet Then Return vCustomer.PreferredVeterinarian
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Maps a user id to the scheduler resource of that user's roster employee.
    ''' </summary>
    Private Function GetBookingResource(pUserId As Integer) As Resource
        Dim vEmployee = TranslateToAppointmentResource(pUserId)
        Dim resource = CustomerAppointmentsStorageByEmployee.Resources.GetResourceById(vEmployee.col_ID)
        Return resource
    End Function

    ''' <summary>
    ''' Maps a roster employee resource back to its user id, or -1 when no linked user exists.
    ''' </summary>
    Private Function GetAssignedVetId(pResource As Resource) As Integer
        Dim vEmployee = Employees.Where(Function(f) f.col_ID = CInt(pResource.Id)).FirstOrDefault
        If vEmployee IsNot Nothing AndAlso vEmployee.col_RefUserID.HasValue Then Return vEmployee.col_RefUserID.Value
        Return -1
    End Function

#Region "Translate User Ids to Appointment Resource"
    ''' <summary>
    ''' Returns Nothing when no employee links to the user id.
    ''' </summary>
    Private Function TranslateToAppointmentResource(pUserId As Integer) As tbl_RosterEmployee
        Return Employees.FirstOrDefault(Function(f) f.col_RefUserID.HasValue AndAlso f.col_RefUserID.Value = pUserId)
    End Function

    ''' <summary>
    ''' Returns roster employee ids for the given user ids; users without an employee are dropped.
    ''' </summary>
    Private Function TranslateToAppointmentResources(pUserIds As List(Of Integer)) As List(Of Integer)
        Return (From f In Employees Where f.col_RefUserID.HasValue AndAlso pUserIds.Contains(f.col_RefUserID.Value) Select f.col_ID).ToList
    End Function

#End Region

#Region "DurationManagement"


#Region "Filter"

    ''' <summary>
    ''' Reads roster shifts overlapping the slot for the given employee; the last matching shift
    ''' with a function id wins, e.g. a shift of a function whose default is 30 minutes stretches a
    ''' 09:00 slot to 09:30, while no shift keeps 15 minutes.
    ''' </summary>
    Private Function GetDefaultAppointmentDuration(pResource As Object, pIntervalStart As Date, pIntervalEnd As Date) As TimeSpan
        Dim vFunctionId As Integer = -1
        Dim vAppointments = RosterAppointmentsStorageByEmployee.GetAppointments(pIntervalStart, pIntervalEnd, False)
        For Each vAppointment As Appointment In vAppointments
            ' ResourceId is compared as a boxed Integer, so pResource must hold an Integer id.
            If vAppointment.ResourceId.Equals(CInt(pResource)) Then
                Dim res = Utility.DeserializeResourceIds(vAppointment.CustomFields.Item("FunctionID"))
                If res.Count > 0 Then vFunctionId = res(0)
            End If
        Next
        ' Function ids are compared against positive values only, so 0 or -1 fall back to 15
        ' minutes.
        If vFunctionId > 0 Then
            Return TimeSpan.FromMinutes(Functions.Where(Function(f) f.col_ID = vFunctionId).FirstOrDefault.col_DefaultAppointmentDuration.Value)
        Else
            Return TimeSpan.FromMinutes(15)
        End If
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Cancels every appointment that does not list the current booking employee, so it needs
    ''' BookingResource set before it runs.
    ''' </summary>
    Private Sub FilterAppointmentByFunction(sender As Object, e As PersistentObjectCancelEventArgs)
        Dim a As Appointment = CType(e.Object, Appointment)
        If Not a.ResourceIds.Contains(CInt(BookingResource.Id)) Then
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Handler for the roster storage's FilterAppointment event: a shift passes when its function
    ''' ids contain SearchInFunction or, with that unset, share any id with ResponsibleFunctionIds.
    ''' </summary>
    Private Sub FilterAppointmentByEmployee(sender As Object, e As PersistentObjectCancelEventArgs)
        Dim vAppointment As Appointment = CType(e.Object, Appointment)
        Dim vFunctionIds = Utility.DeserializeResourceIds(vAppointment.CustomFields.Item("FunctionID"))
        ' With SearchInFunction set, only that one function counts.
        If SearchInFunction.HasValue Then
            If Not vFunctionIds.Contains(SearchInFunction.Value) Then
                e.Cancel = True
            End If
        Else
            ' An empty ResponsibleFunctionIds cancels every roster appointment.
            If Not ResponsibleFunctionIds.Intersect(vFunctionIds).Any Then
                e.Cancel = True
            End If
        End If
    End Sub

#Region " DataSourcing"

    'Storage for calculating free time by employee'
    Private Sub MapAppointmentsAndResourcesByEmployee()
        ' A fresh storage is built on each reload, so blocking entries from RemoveNonPreferredTime
        ' vanish with the old one.
        CustomerAppointmentsStorageByEmployee = New SchedulerStorage
        With CustomerAppointmentsStorageByEmployee
            ' Paired with EndUpdate in Finally so the storage leaves update mode even if loading
            ' the data throws.
            .BeginUpdate()
            Try


                Dim vAppointmentTypeIds As New List(Of DevTypes.AppointmentTypes)
                vAppointmentTypeIds.Add(AppointmentTypes.Reminder)
                vAppointmentTypeIds.Add(AppointmentTypes.Customer)
                vAppointmentTypeIds.Add(AppointmentTypes.Surgery)
                '
                ' Unbind resources and datasource'
                '
                .Appointments.DataSource = Nothing
                .Resources.DataSource = Nothing
                With .Appointments
                    ' Resource sharing lets col_EmployeeID hold a serialized list of several
                    ' resource ids, read through ResourceIds.
                    .ResourceSharing = True
                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.Description = "col_Description"
                    .Mappings.End = "col_EndDate"
                    .Mappings.Label = "col_Label"
                    .Mappings.Location = "col_Location"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.ReminderInfo = "col_ReminderInfo"
                    ' Resource ids come from col_EmployeeID and match the col_ID of Employees
                    ' bound below.
                    .Mappings.ResourceId = "col_EmployeeID"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Status = "col_Status"
                    .Mappings.Subject = "col_Subject"
                    .Mappings.Type = "col_Type"
                    .CustomFieldMappings.Clear()
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                End With

                With .Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "ShortName"
                    .Mappings.Image = "col_Image"
                End With

                ' Bind resources
                .Resources.DataSource = Employees
                ' Only reminder, customer and surgery appointments count as busy time for the
                ' free-time search and the load ordering.
                .Appointments.DataSource = AppointmentService.GetAppointmentsByTypes(vAppointmentTypeIds)
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub


    Private Sub MapAppointmentsAndResourcesByFunction()
        ' Same mappings as the employee storage, but the resources are Functions while appointment
        ' resource ids still come from col_EmployeeID.
        CustomerAppointmentsStorageByFunction = New SchedulerStorage
        With CustomerAppointmentsStorageByFunction
            .BeginUpdate()
            Try


                Dim vAppointmentTypeIds As New List(Of DevTypes.AppointmentTypes)
                vAppointmentTypeIds.Add(AppointmentTypes.Reminder)
                vAppointmentTypeIds.Add(AppointmentTypes.Customer)
                vAppointmentTypeIds.Add(AppointmentTypes.Surgery)
                '
                ' Unbind resources and datasource                    '
                .Appointments.DataSource = Nothing
                .Resources.DataSource = Nothing

                With .Appointments
                    .ResourceSharing = True
                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.Description = "col_Description"
                    .Mappings.End = "col_EndDate"
                    .Mappings.Label = "col_Label"
                    .Mappings.Location = "col_Location"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.ReminderInfo = "col_ReminderInfo"
                    .Mappings.ResourceId = "col_EmployeeID"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Status = "col_Status"
                    .Mappings.Subject = "col_Subject"
                    .Mappings.Type = "col_Type"
                    .CustomFieldMappings.Clear()
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("EmployeeID", "col_EmployeeID"))
                End With

                With .Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "ShortName"
                    .Mappings.Image = "col_Image"
                End With

                ' Bind resources
                .Resources.DataSource = Functions
                .Appointments.DataSource = AppointmentService.GetAppointmentsByTypes(vAppointmentTypeIds)
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Holds only roster shifts, with the FunctionID custom field used for function filtering and
    ''' durations.
    ''' </summary>
    Private Sub MapRosterAppointmentsAndResourcesByEmployee()
        RosterAppointmentsStorageByEmployee = New SchedulerStorage
        With RosterAppointmentsStorageByEmployee
            .BeginUpdate()
            Try


                ' Attached before binding, so FilterAppointmentByEmployee decides which shifts the
                ' storage returns.
                AddHandler .FilterAppointment, AddressOf FilterAppointmentByEmployee

                With .Appointments
                    .ResourceSharing = True
                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.Description = "col_Description"
                    .Mappings.End = "col_EndDate"
                    .Mappings.Label = "col_Label"
                    .Mappings.Location = "col_Location"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.ReminderInfo = "col_ReminderInfo"
                    .Mappings.ResourceId = "col_EmployeeID"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Status = "col_Status"
                    .Mappings.Subject = "col_Subject"
                    .Mappings.Type = "col_Type"
                    ' The only custom field mapped here, which is why GetEmployeeFunctionId can
                    ' read it at index 0.
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("FunctionID", "col_FunctionID"))
                End With
                With .Resources
                    .Mappings.Id = "col_ID"
                    .Mappings.Caption = "ShortName"
                End With

                ' Bind resources
                .Resources.DataSource = Employees
                ' Roster-type appointments only; customer bookings live in the other storage.
                Dim vAppointments = AppointmentService.GetAppointmentsByType(AppointmentTypes.Roster)
                .Appointments.DataSource = vAppointments
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Only times and type are mapped; nothing here reads the ID and AppointmentTypeID fields.
    ''' </summary>
    Private Sub MapPublicHolidays()
        HolidaysStorage = New SchedulerStorage

        With HolidaysStorage
            .BeginUpdate()
            Try


                With .Appointments
                    .ResourceSharing = True
                    .Mappings.AllDay = "col_AllDay"
                    .Mappings.End = "col_EndDate"
                    .Mappings.RecurrenceInfo = "col_RecurrenceInfo"
                    .Mappings.Start = "col_StartDate"
                    .Mappings.Type = "col_Type"

                    .CustomFieldMappings.Clear()
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("ID", "col_ID"))
                    .CustomFieldMappings.Add(New AppointmentCustomFieldMapping("AppointmentTypeID", "col_AppointmentTypeID"))
                End With

                ' Any holiday appointment overlapping a search day makes
                ' SearchForAvailableSpaceForReminder skip that day.
                Dim vAppointments = AppointmentService.GetAppointmentsByType(AppointmentTypes.Holiday)
                .Appointments.DataSource = vAppointments
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub


    ''' <summary>
    ''' Inserts the reminder appointment and, when the customer has an SMS number, sends the SMS and
    ''' marks it sent, all in one transaction; returns the new col_ID, or 0 after any failure.
    ''' </summary>
    Private Function CreateAppointment(pAnimalId As Integer, pCustomerId As Integer, pStartdate As Date, pEnddate As Date, pSubject As String, pDescription As String, pEmployeeId As Integer, pReminderLabel? As Integer) As Integer
        Dim vAppointment As New tbl_RosterAppointment

        Try
            With vAppointment
                .col_AnimalID = Utility.AnimalXMLSerialize(pAnimalId)
                .col_CustomerID = pCustomerId
                .col_StartDate = pStartdate
                .col_EndDate = pEnddate
                .col_Subject = pSubject
                .col_Description = pDescription
                .col_AppointmentTypeID = AppointmentTypes.Reminder
                .col_Status = 0
                .col_Type = 0
                .col_AllDay = False
                .col_SmsIsSent = False
                .col_UserID = User.UserId ' Created by '
                ' Stored as the same resource-id XML the storages read from col_EmployeeID,
                ' holding one Int32 id.
                .col_EmployeeID = "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & pEmployeeId & """ /></ResourceIds>"
                .col_FunctionID = Nothing
                ' Computed before the insert so the SMS built from this row can include the
                ' location.
                .col_Location = SetVisitAddress(pEmployeeId)
                If pReminderLabel.HasValue Then .col_Label = pReminderLabel.Value
            End With

            ' A separate context keeps this transaction apart from vContext.
            Using vDb As New TorriTixDataContext
                Try
                    If vDb.Connection.State = System.Data.ConnectionState.Closed Then vDb.Connection.Open()
                    ' Opening the connection explicitly lets both SubmitChanges calls share this
                    ' transaction.
                    vDb.Transaction = vDb.Connection.BeginTransaction()
                    vDb.tbl_RosterAppointments.InsertOnSubmit(vAppointment)
                    vDb.SubmitChanges()
                    ' Customers without an SMS number get the appointment committed with
                    ' col_SmsIsSent left False.
                    If ReminderSmsHandler.CheckCustomerHasSmsNumber(pCustomerId, False) Then
                        If vAppointment.col_Label > 0 Then
                            ' The label's SMS template, if any, supplies the message text before
                            ' sending; without a label or template, col_SMSText stays unset.
                            Dim vSmsTemplateId = vDb.tbl_RosterLabels.Where(Function(f) f.col_LabelID.HasValue AndAlso f.col_LabelID.Value = vAppointment.col_Label).Select(Function(f) f.col_SmsTemplateID).FirstOrDefault
                            If vSmsTemplateId.HasValue Then
                                vAppointment.col_SMSText = vDb.tbl_SmsTemplates.Where(Function(f) f.col_ID = vSmsTemplateId.Value).FirstOrDefault.col_MessageText
                            End If
                        End If
                        ' Sending happens before commit, so a failure here rolls back the insert
                        ' and the caller receives 0.
                        ReminderSmsHandler.SendSms(vAppointment)
                        vAppointment.col_SmsIsSent = True
                        vDb.SubmitChanges()
                    End If
                    ' Reached only when the insert and, where needed, the SMS update succeeded.
                    vDb.Transaction.Commit()
                    Return vAppointment.col_ID
                Catch ex As Exception
                    ' Any error after the transaction starts undoes the insert.
                    vDb.Transaction.Rollback()
                    Return 0
                End Try
            End Using
        Catch ex As Exception
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Prefers the address of the department behind the employee's rostered function; otherwise
    ''' falls back to the employee's own departments, and returns an empty string on errors or an
    ''' unknown employee.
    ''' </summary>
    Private Function SetVisitAddress(pEmployeeId As Integer) As String
        Try
            Dim vFunction As tbl_RosterFunction

            Dim vVisitAddress As String = String.Empty
            '
            ' Find employee'
            Using vDb As New TorriTixDataContext
                Dim vRosterEmployee = vDb.tbl_RosterEmployees.Where(Function(e) e.col_ID = pEmployeeId).SingleOrDefault
                If vRosterEmployee Is Nothing Then Return ""
                ' Depends on SearchInInterval and the roster storage, so it reflects the function
                ' of a shift inside the current search window.
                Dim vFunctionId = GetEmployeeFunctionId(vRosterEmployee.col_ID)
                vFunction = vDb.tbl_RosterFunctions.Where(Function(e) e.col_ID = vFunctionId).SingleOrDefault
                ' A function without a department, or a department without an address, falls
                ' through to the employee's department list.
                If vFunction IsNot Nothing AndAlso vFunction.col_DepartmentID.HasValue Then
                    Dim vDep = vDb.tbl_Departments.Where(Function(d) d.col_ID = CInt(vFunction.col_DepartmentID)).SingleOrDefault
                    vVisitAddress = GetDepartmentAddress(vDep)
                    If Not String.IsNullOrEmpty(vVisitAddress) Then Return vVisitAddress
                End If
                ' Each pass overwrites vVisitAddress, so the last department in the collection
                ' decides the result, even when its address is empty.
                For Each vDepartment In vRosterEmployee.tbl_RosterEmployeeDepartments
                    Dim vDep = vDb.tbl_Departments.Where(Function(d) d.col_ID = vDepartment.col_DepartmentID).SingleOrDefault
                    vVisitAddress = GetDepartmentAddress(vDep)
                Next
            End Using
            Return vVisitAddress
        Catch ex As Exception
            Return String.Empty
        End Try

    End Function

    ''' <summary>
    ''' Returns the first function id of the first roster shift in the search window that lists the
    ''' employee, or 0 when there is no storage or no such shift.
    ''' </summary>
    Private Function GetEmployeeFunctionId(pEmployeeId As Integer) As Integer
        ' Nothing converts to 0 for an Integer result.
        If RosterAppointmentsStorageByEmployee Is Nothing Then Return Nothing
        For Each vAppointment In RosterAppointmentsStorageByEmployee.GetAppointments(SearchInInterval, False)
            If vAppointment.ResourceIds.Contains(pEmployeeId) Then
                ' Index 0 is the FunctionID custom field, the only one mapped on the roster
                ' storage.
                Dim res = Utility.DeserializeResourceIds(vAppointment.CustomFields.Item(0))
                Return res(0)
            End If
        Next
    End Function

    ''' <summary>
    ''' A missing department yields an empty string rather than an error.
    ''' </summary>
    Private Function GetDepartmentAddress(pDepartment As tbl_Department) As String
        If pDepartment IsNot Nothing Then
            Return pDepartment.GetActualVisitAddress
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Adds an in-memory appointment for one employee to the storage FreeTimeCalculator searches;
    ''' nothing in this class saves it.
    ''' </summary>
    Private Sub AddAppointmentToSchedulerStorage(vAppointmentDate As TimeInterval, pEmployeeId As Integer)
        Dim appt As Appointment
        appt = CustomerAppointmentsStorageByEmployee.CreateAppointment(AppointmentType.Normal)
        ' Status and type are set on the in-memory entry only and describe this blocking
        ' appointment, not a booked one.
        appt.StatusKey = Torritix.Common.DevTypes.AppointmentStatus.Free
        appt.CustomFields("AppointmentTypeID") = AppointmentTypes.Reminder
        appt.Start = vAppointmentDate.Start
        appt.End = vAppointmentDate.End
        appt.ResourceIds.Add(pEmployeeId)
        ' The entry remains until MapAppointmentStorages replaces the storage on a new session.
        CustomerAppointmentsStorageByEmployee.Appointments.Add(appt)
    End Sub


#End Region

    ''' <summary>
    ''' True only for an employee in the loaded list that is not inactivated and has
    ''' UseInAppointments set to True; a null flag counts as inactive.
    ''' </summary>
    Public Function IsEmployeeActive(pEmployeeId As Integer) As Boolean
        Dim vEmployee = Employees.Where(Function(f) f.col_ID = pEmployeeId AndAlso Not f.col_Inactivated AndAlso f.col_UseInAppointments.HasValue AndAlso f.col_UseInAppointments.Value).FirstOrDefault
        If vEmployee IsNot Nothing Then Return True
        Return False
    End Function

    ''' <summary>
    ''' Applies the same filter as IsEmployeeActive and returns the employee, or Nothing when it
    ''' fails.
    ''' </summary>
    Public Function GetEmployee(pEmployeeId As Integer) As tbl_RosterEmployee
        Dim vEmployee = Employees.Where(Function(f) f.col_ID = pEmployeeId AndAlso Not f.col_Inactivated AndAlso f.col_UseInAppointments.HasValue AndAlso f.col_UseInAppointments.Value).FirstOrDefault
        Return vEmployee
    End Function

End Class

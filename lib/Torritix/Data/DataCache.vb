Imports System.Data.Linq

Namespace Torritix.Data

    ''' <summary>
    ''' Lists read often and changed seldom, kept for the whole program. Each list is read on first use
    ''' without change tracking (its entities belong to no context) and kept until it is reset.
    ''' The roster appointments are kept for a window of dates around what the calendar shows.
    ''' </summary>
    Public NotInheritable Class DataCache
        Private Sub New()
        End Sub

        Private Shared ReadOnly s_Lock As New Object
        Private Shared s_Users As List(Of tbl_User)
        Private Shared s_Clinics As List(Of tbl_Clinic)
        Private Shared s_Departments As List(Of tbl_Department)
        Private Shared s_EmployeeDepartments As List(Of tbl_RosterEmployeeDepartment)
        Private Shared s_Labels As List(Of tbl_RosterLabel)
        Private Shared s_EOCRateAppointments As List(Of tbl_RosterAppointment)
        Private Shared s_JournalPrices As List(Of tbl_Price)
        Private Shared s_Appointments As List(Of tbl_RosterAppointment)
        Private Shared s_ChangedAppointments As New List(Of String)
        ' The window of start dates the appointment cache holds; Nothing = all appointments.
        Private Shared s_WindowStart As Date?
        Private Shared s_WindowEnd As Date?

        ''' <summary>Days kept on either side of the interval the calendar shows.</summary>
        Private Const WindowMarginDays As Integer = 7

        Private Shared Function Load(Of T)(ByRef pList As List(Of T), ByVal pRead As Func(Of TorriTixDataContext, IEnumerable(Of T)), Optional ByVal pOptions As DataLoadOptions = Nothing) As List(Of T)
            SyncLock s_Lock
                If pList Is Nothing Then
                    Using ctx As New TorriTixDataContext With {.ObjectTrackingEnabled = False}
                        If pOptions IsNot Nothing Then ctx.LoadOptions = pOptions
                        pList = pRead(ctx).ToList
                    End Using
                End If
                Return pList
            End SyncLock
        End Function

        Public Shared Function GetUsers() As List(Of tbl_User)
            Return Load(s_Users, Function(ctx) ctx.tbl_Users.OrderBy(Function(u) u.col_Name))
        End Function

        Public Shared Function GetClinics() As List(Of tbl_Clinic)
            Dim options As New DataLoadOptions
            options.LoadWith(Of tbl_Clinic)(Function(c) c.tbl_Consern)
            Return Load(s_Clinics, Function(ctx) ctx.tbl_Clinics.OrderBy(Function(c) c.col_Clinic), options)
        End Function

        Public Shared Function GetDepartments() As List(Of tbl_Department)
            Dim options As New DataLoadOptions
            options.LoadWith(Of tbl_Department)(Function(d) d.tbl_Clinic)
            Return Load(s_Departments, Function(ctx) ctx.tbl_Departments.OrderBy(Function(d) d.col_Department), options)
        End Function

        Public Shared Function GetRosterEmployeeDepartments() As List(Of tbl_RosterEmployeeDepartment)
            Return Load(s_EmployeeDepartments, Function(ctx) ctx.tbl_RosterEmployeeDepartments)
        End Function

        Public Shared Function GetRosterLabels() As List(Of tbl_RosterLabel)
            Return Load(s_Labels, Function(ctx) ctx.tbl_RosterLabels.OrderBy(Function(l) l.col_LabelID))
        End Function

        Public Shared Sub ResetRosterLabels()
            SyncLock s_Lock
                s_Labels = Nothing
            End SyncLock
        End Sub

        ''' <summary>The EOC rates (roster appointments of type 8).</summary>
        Public Shared Function GetEOCRateAppointments() As List(Of tbl_RosterAppointment)
            Return Load(s_EOCRateAppointments, Function(ctx) ctx.tbl_RosterAppointments.Where(Function(a) a.col_AppointmentTypeID = AppointmentTypeIds.EOCRate).OrderBy(Function(a) a.col_ID))
        End Function

        Public Shared Sub ResetEOCRates()
            SyncLock s_Lock
                s_EOCRateAppointments = Nothing
            End SyncLock
        End Sub

        ''' <summary>The price list that EOC rates charge from.</summary>
        Public Shared Function GetJournalPrices() As List(Of tbl_Price)
            Return Load(s_JournalPrices, Function(ctx) ctx.GetTable(Of tbl_Price)().OrderBy(Function(p) p.col_PriceText))
        End Function

#Region "Roster appointments"
        ''' <summary>
        ''' The roster appointments of every type that start in the cached window, with the recurring
        ''' series that reach into it (all appointments while no window is set); deleted ones are left out.
        ''' </summary>
        Public Shared Function GetRosterAppointments() As List(Of tbl_RosterAppointment)
            SyncLock s_Lock
                If s_Appointments Is Nothing Then s_Appointments = ReadAppointments()
                Return s_Appointments
            End SyncLock
        End Function

        Private Shared Function ReadAppointments() As List(Of tbl_RosterAppointment)
            Using ctx As New TorriTixDataContext With {.ObjectTrackingEnabled = False}
                If Not s_WindowStart.HasValue Then Return ctx.tbl_RosterAppointments.Where(Function(a) Not a.col_Deleted).OrderBy(Function(a) a.col_ID).ToList
                Dim first = s_WindowStart.Value
                Dim last = s_WindowEnd.Value
                Return (From a In ctx.tbl_RosterAppointments
                        Where Not a.col_Deleted AndAlso
                              ((a.col_StartDate >= first AndAlso a.col_StartDate <= last) OrElse
                               (a.col_RecurrenceStart.HasValue AndAlso a.col_RecurrenceStart.Value <= last AndAlso
                                (Not a.col_RecurrenceEnd.HasValue OrElse a.col_RecurrenceEnd.Value >= first)))
                        Order By a.col_ID
                        Select a).ToList
            End Using
        End Function

        ''' <summary>
        ''' Makes the cache hold the interval pStart-pEnd. True when the cached window did not hold it:
        ''' the cache was then emptied and the caller must reload its appointments.
        ''' </summary>
        Public Shared Function SetAppointmentCacheStart(ByVal pStart As Date, ByVal pEnd As Date) As Boolean
            SyncLock s_Lock
                If s_WindowStart.HasValue AndAlso s_WindowStart.Value <= pStart AndAlso s_WindowEnd.Value >= pEnd Then Return False
                s_WindowStart = pStart.Date.AddDays(-WindowMarginDays)
                s_WindowEnd = pEnd.Date.AddDays(WindowMarginDays + 1)
                s_Appointments = Nothing
                Return True
            End SyncLock
        End Function

        ''' <summary>
        ''' Reads the cached window (and, on next use, the employees' departments) again and notes the appointments that were added, changed or removed
        ''' since the last read (see GetChangedAppointments).
        ''' </summary>
        Public Shared Sub UpdateAppointmentsCache()
            SyncLock s_Lock
                s_EmployeeDepartments = Nothing
                Dim fresh = ReadAppointments()
                s_ChangedAppointments = New List(Of String)
                If s_Appointments IsNot Nothing Then
                    Dim old = s_Appointments.ToDictionary(Function(a) a.col_ID)
                    For Each a In fresh
                        Dim previous As tbl_RosterAppointment = Nothing
                        If Not old.TryGetValue(a.col_ID, previous) Then
                            s_ChangedAppointments.Add(a.col_EmployeeID)
                        Else
                            old.Remove(a.col_ID)
                            If Signature(previous) <> Signature(a) Then
                                s_ChangedAppointments.Add(previous.col_EmployeeID)
                                If previous.col_EmployeeID <> a.col_EmployeeID Then s_ChangedAppointments.Add(a.col_EmployeeID)
                            End If
                        End If
                    Next
                    s_ChangedAppointments.AddRange(old.Values.Select(Function(a) a.col_EmployeeID))
                End If
                s_Appointments = fresh
            End SyncLock
        End Sub

        Private Shared Function Signature(ByVal a As tbl_RosterAppointment) As String
            Return String.Join(ChrW(31), a.col_AppointmentTypeID, a.col_StartDate.Ticks, a.col_EndDate.Ticks, a.col_RecurrenceInfo, a.col_Subject,
                               a.col_Description, a.col_Location, a.col_Label, a.col_Status, a.col_EmployeeID, a.col_FunctionID, a.col_CustomerID,
                               a.col_AnimalID, a.col_Deleted, a.col_SmsIsSent, a.col_VisitEnded, a.col_LastUpdateDate, a.col_LinkedAppointments)
        End Function

        ''' <summary>
        ''' The employee-id lists (col_EmployeeID XML) of the appointments the last UpdateAppointmentsCache
        ''' found added, changed or removed.
        ''' </summary>
        Public Shared Function GetChangedAppointments() As IEnumerable(Of String)
            SyncLock s_Lock
                Return s_ChangedAppointments.ToList
            End SyncLock
        End Function

        ''' <summary>Empties the appointment cache and the employees' departments; the next read loads them again.</summary>
        Public Shared Sub ClearAppointmentsCache()
            SyncLock s_Lock
                s_Appointments = Nothing
                s_EmployeeDepartments = Nothing
                s_ChangedAppointments = New List(Of String)
            End SyncLock
        End Sub
#End Region

    End Class

End Namespace

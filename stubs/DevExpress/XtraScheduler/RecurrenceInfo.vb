' Stand-in for DevExpress.XtraScheduler.RecurrenceInfo: the rule of a recurring series, kept as plain XML, and its occurrences.
Imports System.Globalization
Imports System.Xml.Linq

Namespace DevExpress.XtraScheduler

    Public Enum RecurrenceType
        Daily = 0
        Weekly = 1
        Monthly = 2
        Yearly = 3
        Minutely = 4
        Hourly = 5
    End Enum

    Public Enum RecurrenceRange
        NoEndDate = 0
        OccurrenceCount = 1
        EndByDate = 2
    End Enum

    <Flags>
    Public Enum WeekDays
        Sunday = 1
        Monday = 2
        Tuesday = 4
        Wednesday = 8
        Thursday = 16
        Friday = 32
        Saturday = 64
        WeekendDays = 65
        WorkDays = 62
        EveryDay = 127
    End Enum

    Public Enum WeekOfMonth
        None = 0
        First = 1
        Second = 2
        Third = 3
        Fourth = 4
        Last = 5
    End Enum

    Public Enum FirstDayOfWeek
        System = 0
        Sunday = 1
        Monday = 2
        Tuesday = 3
        Wednesday = 4
        Thursday = 5
        Friday = 6
        Saturday = 7
    End Enum

    Public Class RecurrenceInfo
        Implements IPersistentObject

        Private m_Id As Object = Guid.NewGuid()
        Private m_Start As Date = Date.Today
        Private m_End As Date = Date.Today
        Private m_Range As RecurrenceRange = RecurrenceRange.NoEndDate
        Private m_Type As RecurrenceType = RecurrenceType.Daily
        Private m_Periodicity As Integer = 1
        Private m_Count As Integer = 10
        Private m_WeekDays As WeekDays = WeekDays.Monday
        Private m_DayNumber As Integer = 1
        Private m_Month As Integer = 1
        Private m_WeekOfMonth As WeekOfMonth = WeekOfMonth.None
        Private m_Duration As TimeSpan = TimeSpan.FromMinutes(30)
        Friend Owner As Appointment
        Friend Index As Integer = -1

        Public Sub New()
        End Sub
        Friend Sub New(owner As Appointment)
            Me.Owner = owner
            If owner IsNot Nothing Then SetStart(owner.Start)
        End Sub
        Friend Sub SetStart(d As Date)
            m_Start = d
            m_End = d
            m_DayNumber = d.Day
            m_Month = d.Month
            m_WeekDays = DayToWeekDays(d.DayOfWeek)
        End Sub

        Private Sub Change(a As Action)
            If Owner IsNot Nothing Then Owner.BeginUpdate()
            a()
            If Owner IsNot Nothing Then Owner.EndUpdate()
        End Sub

        Public ReadOnly Property Id As Object Implements IPersistentObject.Id
            Get
                Return m_Id
            End Get
        End Property
        Public Function GetSourceObject(storage As SchedulerStorage) As Object Implements IPersistentObject.GetSourceObject
            Return Nothing
        End Function

        Public Property Start As Date
            Get
                Return m_Start
            End Get
            Set(value As Date)
                Change(Sub() m_Start = value)
            End Set
        End Property
        ' A series that ends after N occurrences ends with the end of its last one.
        Public Property [End] As Date
            Get
                If m_Range <> RecurrenceRange.OccurrenceCount Then Return m_End
                Dim first = If(Owner IsNot Nothing, Owner.Start, m_Start)
                Dim starts = OccurrenceStarts(first, Date.MaxValue.AddYears(-1)).ToList()
                If starts.Count = 0 Then Return m_End
                Return starts.Last().Value + If(Owner IsNot Nothing, Owner.Duration, m_Duration)
            End Get
            Set(value As Date)
                Change(Sub() m_End = value)
            End Set
        End Property
        Public Property Duration As TimeSpan
            Get
                Return m_Duration
            End Get
            Set(value As TimeSpan)
                m_Duration = value
            End Set
        End Property
        Public Property Range As RecurrenceRange
            Get
                Return m_Range
            End Get
            Set(value As RecurrenceRange)
                Change(Sub() m_Range = value)
            End Set
        End Property
        Public Property Type As RecurrenceType
            Get
                Return m_Type
            End Get
            Set(value As RecurrenceType)
                Change(Sub() m_Type = value)
            End Set
        End Property
        Public Property Periodicity As Integer
            Get
                Return m_Periodicity
            End Get
            Set(value As Integer)
                Change(Sub() m_Periodicity = Math.Max(1, value))
            End Set
        End Property
        Public Property OccurrenceCount As Integer
            Get
                Return m_Count
            End Get
            Set(value As Integer)
                Change(Sub() m_Count = Math.Max(1, value))
            End Set
        End Property
        Public Property WeekDays As WeekDays
            Get
                Return m_WeekDays
            End Get
            Set(value As WeekDays)
                Change(Sub() m_WeekDays = value)
            End Set
        End Property
        Public Property DayNumber As Integer
            Get
                Return m_DayNumber
            End Get
            Set(value As Integer)
                Change(Sub() m_DayNumber = Math.Min(31, Math.Max(1, value)))
            End Set
        End Property
        Public Property Month As Integer
            Get
                Return m_Month
            End Get
            Set(value As Integer)
                Change(Sub() m_Month = Math.Min(12, Math.Max(1, value)))
            End Set
        End Property
        Public Property WeekOfMonth As WeekOfMonth
            Get
                Return m_WeekOfMonth
            End Get
            Set(value As WeekOfMonth)
                Change(Sub() m_WeekOfMonth = value)
            End Set
        End Property
        Public Property AllDay As Boolean

        Public Sub BeginUpdate()
            If Owner IsNot Nothing Then Owner.BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            If Owner IsNot Nothing Then Owner.EndUpdate()
        End Sub
        Public Sub CancelUpdate()
            If Owner IsNot Nothing Then Owner.CancelUpdate()
        End Sub

        Public Sub Assign(src As RecurrenceInfo)
            If src Is Nothing Then Return
            Change(Sub() ReadXml(src.ToXml()))
        End Sub
        Public Sub Reset(type As RecurrenceType)
            Change(Sub()
                       m_Type = type
                       m_Periodicity = 1
                       m_Range = RecurrenceRange.NoEndDate
                       m_WeekOfMonth = WeekOfMonth.None
                   End Sub)
        End Sub

        Public Shared Function DayToWeekDays(d As DayOfWeek) As WeekDays
            Return CType(1 << CInt(d), WeekDays)
        End Function

        ' Plain XML: <RecurrenceInfo Id=".." Start=".." .../>; exceptions also carry Index.
        Private Const DateFormat As String = "yyyy-MM-ddTHH:mm:ss"
        Public Function ToXml() As String
            Dim x As New XElement("RecurrenceInfo",
                New XAttribute("Id", m_Id.ToString()),
                New XAttribute("Start", m_Start.ToString(DateFormat, CultureInfo.InvariantCulture)),
                New XAttribute("End", m_End.ToString(DateFormat, CultureInfo.InvariantCulture)),
                New XAttribute("Range", CInt(m_Range)),
                New XAttribute("Type", CInt(m_Type)),
                New XAttribute("Periodicity", m_Periodicity),
                New XAttribute("OccurrenceCount", m_Count),
                New XAttribute("WeekDays", CInt(m_WeekDays)),
                New XAttribute("DayNumber", m_DayNumber),
                New XAttribute("Month", m_Month),
                New XAttribute("WeekOfMonth", CInt(m_WeekOfMonth)))
            If Index >= 0 Then x.Add(New XAttribute("Index", Index))
            Return x.ToString(SaveOptions.DisableFormatting)
        End Function
        Public Overrides Function ToString() As String
            Return ToXml()
        End Function

        Friend Sub ReadXml(xml As String)
            Dim x = XElement.Parse(xml)
            Dim a = Function(n As String) CStr(x.Attribute(n))
            Dim i = Function(n As String, d As Integer) As Integer
                        Dim v As Integer
                        If a(n) IsNot Nothing AndAlso Integer.TryParse(a(n), v) Then Return v
                        Return d
                    End Function
            Dim g As Guid
            If a("Id") IsNot Nothing Then m_Id = If(Guid.TryParse(a("Id"), g), CObj(g), a("Id"))
            m_Start = ParseDate(a("Start"), m_Start)
            m_End = ParseDate(a("End"), m_End)
            m_Range = CType(i("Range", CInt(m_Range)), RecurrenceRange)
            m_Type = CType(i("Type", CInt(m_Type)), RecurrenceType)
            m_Periodicity = Math.Max(1, i("Periodicity", m_Periodicity))
            m_Count = Math.Max(1, i("OccurrenceCount", m_Count))
            m_WeekDays = CType(i("WeekDays", CInt(m_WeekDays)), WeekDays)
            m_DayNumber = i("DayNumber", m_DayNumber)
            m_Month = i("Month", m_Month)
            m_WeekOfMonth = CType(i("WeekOfMonth", CInt(m_WeekOfMonth)), WeekOfMonth)
            Index = i("Index", -1)
        End Sub
        Private Shared Function ParseDate(s As String, d As Date) As Date
            If s Is Nothing Then Return d
            Dim r As Date
            If Date.TryParseExact(s, DateFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, r) Then Return r
            If Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.None, r) Then Return r
            Return d
        End Function
        Public Shared Function FromXml(xml As String) As RecurrenceInfo
            If String.IsNullOrEmpty(xml) Then Return Nothing
            Dim r As New RecurrenceInfo()
            Try
                r.ReadXml(xml)
            Catch ex As Exception
                Return Nothing
            End Try
            Return r
        End Function

        ' Start times of the occurrences (by index) until the limit; a rule without end stops at the limit.
        Friend Iterator Function OccurrenceStarts(patternStart As Date, limit As Date) As IEnumerable(Of KeyValuePair(Of Integer, Date))
            Dim tod = patternStart.TimeOfDay
            Dim index = 0
            Dim firstDay = m_Start.Date
            If patternStart.Date > firstDay Then firstDay = patternStart.Date
            For Each day In CandidateDays(firstDay)
                Dim s = day + tod
                If m_Range = RecurrenceRange.OccurrenceCount AndAlso index >= m_Count Then Exit For
                If m_Range = RecurrenceRange.EndByDate AndAlso day > m_End.Date Then Exit For
                If s > limit Then Exit For
                Yield New KeyValuePair(Of Integer, Date)(index, s)
                index += 1
            Next
        End Function

        Private Iterator Function CandidateDays(first As Date) As IEnumerable(Of Date)
            Dim p = Math.Max(1, m_Periodicity)
            Select Case m_Type
                ' Hourly and minutely rules take daily steps in this stub, giving one occurrence
                ' on each candidate day at the pattern's time of day. DevExpress instead repeats
                ' them every Periodicity hours or minutes within the day.
                Case RecurrenceType.Daily, RecurrenceType.Hourly, RecurrenceType.Minutely
                    Dim d = first
                    If m_WeekDays = WeekDays.WorkDays Then
                        While d < Date.MaxValue.AddDays(-1)
                            If d.DayOfWeek <> DayOfWeek.Saturday AndAlso d.DayOfWeek <> DayOfWeek.Sunday Then Yield d
                            d = d.AddDays(1)
                        End While
                    Else
                        While d < Date.MaxValue.AddDays(-p)
                            Yield d
                            d = d.AddDays(p)
                        End While
                    End If
                Case RecurrenceType.Weekly
                    Dim days = If(m_WeekDays = 0, DayToWeekDays(first.DayOfWeek), m_WeekDays)
                    Dim weekStart = first.AddDays(-((CInt(first.DayOfWeek) + 6) Mod 7))
                    While weekStart < Date.MaxValue.AddDays(-7 * p)
                        For k = 0 To 6
                            Dim d = weekStart.AddDays(k)
                            If d >= first AndAlso (days And DayToWeekDays(d.DayOfWeek)) <> 0 Then Yield d
                        Next
                        weekStart = weekStart.AddDays(7 * p)
                    End While
                Case RecurrenceType.Monthly
                    Dim m = New Date(first.Year, first.Month, 1)
                    While m.Year < 9998
                        Dim d = DayInMonth(m.Year, m.Month)
                        If d >= first Then Yield d
                        m = m.AddMonths(p)
                    End While
                Case RecurrenceType.Yearly
                    Dim y = first.Year
                    While y < 9998
                        Dim d = DayInMonth(y, m_Month)
                        If d >= first Then Yield d
                        y += p
                    End While
            End Select
        End Function

        Private Function DayInMonth(year As Integer, month As Integer) As Date
            Dim last = Date.DaysInMonth(year, month)
            If m_WeekOfMonth = WeekOfMonth.None Then Return New Date(year, month, Math.Min(m_DayNumber, last))
            Dim matches As New List(Of Date)
            For k = 1 To last
                Dim d = New Date(year, month, k)
                If (m_WeekDays And DayToWeekDays(d.DayOfWeek)) <> 0 Then matches.Add(d)
            Next
            If matches.Count = 0 Then Return New Date(year, month, 1)
            If m_WeekOfMonth = WeekOfMonth.Last Then Return matches(matches.Count - 1)
            Return matches(Math.Min(matches.Count, CInt(m_WeekOfMonth)) - 1)
        End Function
    End Class

    Friend Module RecurrenceCalculator
        Public Function CreateOccurrence(pattern As Appointment, index As Integer) As Appointment
            Dim info = pattern.RecurrenceInfo
            If info Is Nothing Then Return Nothing
            For Each kv In info.OccurrenceStarts(pattern.Start, Date.MaxValue.AddYears(-1))
                If kv.Key = index Then Return MakeOccurrence(pattern, index, kv.Value)
                If kv.Key > index Then Exit For
            Next
            Return Nothing
        End Function

        Public Function MakeOccurrence(pattern As Appointment, index As Integer, start As Date) As Appointment
            Dim s = pattern.GetState()
            s.Type = AppointmentType.Occurrence
            s.Recurrence = Nothing
            Dim d = s.End - s.Start
            s.Start = start
            s.End = start + d
            Dim occ As New Internal.Implementations.AppointmentInstance(AppointmentType.Occurrence)
            occ.ApplyState(s)
            occ.SetOccurrence(pattern, index, AppointmentType.Occurrence)
            Return occ
        End Function

        ' Occurrences and changed exceptions of the pattern that meet the interval.
        Public Function Expand(pattern As Appointment, interval As TimeInterval) As List(Of Appointment)
            Dim result As New List(Of Appointment)
            Dim info = pattern.RecurrenceInfo
            If info Is Nothing Then Return result
            Dim duration = pattern.Duration
            For Each kv In info.OccurrenceStarts(pattern.Start, interval.End)
                If kv.Value + duration < interval.Start Then Continue For
                Dim ex = pattern.FindException(kv.Key)
                If ex IsNot Nothing Then Continue For
                Dim occ = New TimeInterval(kv.Value, kv.Value + duration)
                If occ.IntersectsWith(interval) Then result.Add(MakeOccurrence(pattern, kv.Key, kv.Value))
            Next
            For Each ex In pattern.ExceptionList
                If ex.Type = AppointmentType.ChangedOccurrence AndAlso New TimeInterval(ex.Start, ex.End).IntersectsWith(interval) Then result.Add(ex)
            Next
            Return result
        End Function
    End Module

End Namespace

' Stand-in for DevExpress.XtraScheduler time intervals (TimeInterval, TimeIntervalCollection(Ex), TimeOfDayInterval, WorkTimeInterval).
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    Public Class TimeInterval
        Private m_Start As Date
        Private m_End As Date

        Public Sub New()
            Me.New(Date.Today, Date.Today.AddDays(1))
        End Sub
        Public Sub New(start As Date, [end] As Date)
            m_Start = start
            m_End = If([end] < start, start, [end])
        End Sub
        Public Sub New(start As Date, duration As TimeSpan)
            Me.New(start, start + duration)
        End Sub

        Public Shared ReadOnly Property Empty As TimeInterval
            Get
                Return New TimeInterval(Date.MinValue, Date.MinValue)
            End Get
        End Property

        Public Property Start As Date
            Get
                Return m_Start
            End Get
            Set(value As Date)
                Dim d = Duration
                m_Start = value
                m_End = value + d
            End Set
        End Property
        Public Property [End] As Date
            Get
                Return m_End
            End Get
            Set(value As Date)
                m_End = If(value < m_Start, m_Start, value)
            End Set
        End Property
        Public Property Duration As TimeSpan
            Get
                Return m_End - m_Start
            End Get
            Set(value As TimeSpan)
                m_End = m_Start + value
            End Set
        End Property
        Public ReadOnly Property AllDay As Boolean
            Get
                Return m_Start.TimeOfDay = TimeSpan.Zero AndAlso m_End.TimeOfDay = TimeSpan.Zero AndAlso m_End > m_Start
            End Get
        End Property

        Public Function Contains(d As Date) As Boolean
            Return d >= m_Start AndAlso d < m_End
        End Function
        Public Function Contains(other As TimeInterval) As Boolean
            Return other IsNot Nothing AndAlso other.Start >= m_Start AndAlso other.End <= m_End
        End Function
        Public Function IntersectsWith(other As TimeInterval) As Boolean
            If other Is Nothing Then Return False
            If other.Duration = TimeSpan.Zero Then Return other.Start >= m_Start AndAlso other.Start <= m_End
            If Duration = TimeSpan.Zero Then Return m_Start >= other.Start AndAlso m_Start <= other.End
            Return other.Start < m_End AndAlso other.End > m_Start
        End Function
        Public Function OverlapsWith(other As TimeInterval) As Boolean
            Return IntersectsWithExcludingBounds(other)
        End Function
        Public Function IntersectsWithExcludingBounds(other As TimeInterval) As Boolean
            Return other IsNot Nothing AndAlso other.Start < m_End AndAlso other.End > m_Start
        End Function
        Public Shared Function Intersect(a As TimeInterval, b As TimeInterval) As TimeInterval
            If a Is Nothing OrElse b Is Nothing OrElse Not a.IntersectsWith(b) Then Return Empty
            Return New TimeInterval(If(a.Start > b.Start, a.Start, b.Start), If(a.End < b.End, a.End, b.End))
        End Function
        Public Function Intersect(other As TimeInterval) As TimeInterval
            Return Intersect(Me, other)
        End Function
        Public Shared Function Union(a As TimeInterval, b As TimeInterval) As TimeInterval
            Return New TimeInterval(If(a.Start < b.Start, a.Start, b.Start), If(a.End > b.End, a.End, b.End))
        End Function
        ' The parts of this interval that other does not cover (none, one or two).
        Public Function Subtract(other As TimeInterval) As TimeIntervalCollection
            Dim c As New TimeIntervalCollection
            If other Is Nothing OrElse Not IntersectsWithExcludingBounds(other) Then
                c.Add(Clone())
                Return c
            End If
            If other.Start > m_Start Then c.Add(New TimeInterval(m_Start, other.Start))
            If other.End < m_End Then c.Add(New TimeInterval(other.End, m_End))
            Return c
        End Function
        Public Function Clone() As TimeInterval
            Return New TimeInterval(m_Start, m_End)
        End Function
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim o = TryCast(obj, TimeInterval)
            Return o IsNot Nothing AndAlso o.Start = m_Start AndAlso o.End = m_End
        End Function
        Public Overrides Function GetHashCode() As Integer
            Return m_Start.GetHashCode() Xor m_End.GetHashCode()
        End Function
        Public Overrides Function ToString() As String
            Return m_Start.ToString() & " - " & m_End.ToString()
        End Function
    End Class

    Public Class TimeIntervalCollection
        Inherits Collection(Of TimeInterval)

        Public Sub New()
        End Sub
        Public Sub New(interval As TimeInterval)
            Add(interval)
        End Sub

        Public Overridable ReadOnly Property Start As Date
            Get
                If Count = 0 Then Return Date.MinValue
                Return Me.Min(Function(i) i.Start)
            End Get
        End Property
        Public Overridable ReadOnly Property [End] As Date
            Get
                If Count = 0 Then Return Date.MinValue
                Return Me.Max(Function(i) i.End)
            End Get
        End Property
        Public ReadOnly Property Interval As TimeInterval
            Get
                Return New TimeInterval(Start, [End])
            End Get
        End Property
        Public ReadOnly Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
        End Property
        Public Sub AddRange(items As IEnumerable(Of TimeInterval))
            For Each i In items
                Add(i)
            Next
        End Sub
        Public Sub SetContent(interval As TimeInterval)
            Clear()
            Add(interval)
        End Sub
        Public Overloads Function Contains(d As Date) As Boolean
            Return Me.Any(Function(i) i.Contains(d))
        End Function
        Public Overloads Function Contains(interval As TimeInterval) As Boolean
            Return Me.Any(Function(i) i.Contains(interval))
        End Function
        Public Function IntersectsWith(interval As TimeInterval) As Boolean
            Return Me.Any(Function(i) i.IntersectsWith(interval))
        End Function
    End Class

    ' The visible intervals of a day view (one a day), of a week or month view, and of a timeline view.
    Public Class DayIntervalCollection
        Inherits TimeIntervalCollection
    End Class
    Public Class WeekIntervalCollection
        Inherits TimeIntervalCollection
    End Class
    Public Class TimeScaleIntervalCollection
        Inherits TimeIntervalCollection
    End Class

    ' Merges touching or overlapping intervals as they are added.
    Public Class TimeIntervalCollectionEx
        Inherits TimeIntervalCollection

        Protected Overrides Sub InsertItem(index As Integer, item As TimeInterval)
            If item Is Nothing Then Return
            Dim merged = item.Clone()
            For i = Count - 1 To 0 Step -1
                Dim it = Me(i)
                If it.Start <= merged.End AndAlso it.End >= merged.Start Then
                    merged = TimeInterval.Union(merged, it)
                    RemoveAt(i)
                End If
            Next
            Dim pos = 0
            While pos < Count AndAlso Me(pos).Start < merged.Start
                pos += 1
            End While
            MyBase.InsertItem(pos, merged)
        End Sub
        ' Cuts the interval out of the intervals (splitting one where it falls inside).
        Public Shadows Function Remove(interval As TimeInterval) As Boolean
            If interval Is Nothing Then Return False
            Dim changed = False
            For i = Count - 1 To 0 Step -1
                Dim it = Me(i)
                If Not it.IntersectsWithExcludingBounds(interval) Then Continue For
                RemoveAt(i)
                For Each part In it.Subtract(interval)
                    Add(part)
                Next
                changed = True
            Next
            Return changed
        End Function
    End Class

    Public Class TimeOfDayInterval
        Public Sub New()
            Me.New(TimeSpan.Zero, TimeSpan.FromDays(1))
        End Sub
        Public Sub New(start As TimeSpan, [end] As TimeSpan)
            Me.Start = start
            Me.End = [end]
        End Sub
        Public Property Start As TimeSpan
        Public Property [End] As TimeSpan
        Public ReadOnly Property Duration As TimeSpan
            Get
                Return [End] - Start
            End Get
        End Property
        Public Function Contains(t As TimeSpan) As Boolean
            Return t >= Start AndAlso t <= [End]
        End Function
        Public Function Contains(other As TimeOfDayInterval) As Boolean
            Return other.Start >= Start AndAlso other.End <= [End]
        End Function
        Public Function IntersectsWith(other As TimeOfDayInterval) As Boolean
            Return other.Start < [End] AndAlso other.End > Start
        End Function
        Public Function Clone() As TimeOfDayInterval
            Return New TimeOfDayInterval(Start, [End])
        End Function
        Public Overrides Function ToString() As String
            Return Start.ToString() & " - " & [End].ToString()
        End Function
    End Class

    Public Class WorkTimeInterval
        Inherits TimeOfDayInterval
        Public Sub New()
            MyBase.New(TimeSpan.FromHours(9), TimeSpan.FromHours(18))
        End Sub
        Public Sub New(start As TimeSpan, [end] As TimeSpan)
            MyBase.New(start, [end])
        End Sub
    End Class

End Namespace

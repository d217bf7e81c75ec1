' Stand-in for DevExpress.XtraScheduler.Tools (FreeTimeCalculator) and DevExpress.XtraScheduler.TimeZoneHelper.
Namespace DevExpress.XtraScheduler

    ' Converts between the time zone of the client and that of this machine, in which the storage keeps its times.
    Public Class TimeZoneHelper
        Private ReadOnly m_Client As TimeZoneInfo

        Public Sub New(clientTimeZoneId As String)
            m_Client = TimeZoneInfo.Local
            If Not String.IsNullOrEmpty(clientTimeZoneId) Then
                Try
                    m_Client = TimeZoneInfo.FindSystemTimeZoneById(clientTimeZoneId)
                Catch ex As Exception
                End Try
            End If
        End Sub

        Public Function ToClientTime(d As Date) As Date
            If m_Client Is TimeZoneInfo.Local OrElse d = Date.MinValue OrElse d = Date.MaxValue Then Return d
            Return TimeZoneInfo.ConvertTime(Date.SpecifyKind(d, DateTimeKind.Unspecified), TimeZoneInfo.Local, m_Client)
        End Function
        Public Function FromClientTime(d As Date) As Date
            If m_Client Is TimeZoneInfo.Local OrElse d = Date.MinValue OrElse d = Date.MaxValue Then Return d
            Return TimeZoneInfo.ConvertTime(Date.SpecifyKind(d, DateTimeKind.Unspecified), m_Client, TimeZoneInfo.Local)
        End Function
        Public Function ToClientTime(interval As TimeInterval) As TimeInterval
            Return New TimeInterval(ToClientTime(interval.Start), ToClientTime(interval.End))
        End Function
        Public Function FromClientTime(interval As TimeInterval) As TimeInterval
            Return New TimeInterval(FromClientTime(interval.Start), FromClientTime(interval.End))
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraScheduler.Tools

    Public Class IntervalFoundEventArgs
        Inherits EventArgs
        Public Sub New(freeIntervals As TimeIntervalCollectionEx)
            Me.FreeIntervals = freeIntervals
        End Sub
        ' The free parts of the searched interval; handlers may remove time from them.
        Public ReadOnly Property FreeIntervals As TimeIntervalCollectionEx
    End Class
    Public Delegate Sub IntervalFoundEventHandler(sender As Object, e As IntervalFoundEventArgs)

    ' Finds the first (or last) free interval of a length in an interval: the interval less the storage's appointments
    ' (of one resource, if given) and less whatever the IntervalFound handlers remove.
    Public Class FreeTimeCalculator
        Private ReadOnly m_Storage As SchedulerStorage

        Public Sub New(storage As SchedulerStorage)
            m_Storage = storage
        End Sub

        Public Event IntervalFound As IntervalFoundEventHandler

        Public Function FindFreeTimeInterval(interval As TimeInterval, duration As TimeSpan, forward As Boolean) As TimeInterval
            Return Find(interval, Nothing, duration, forward)
        End Function
        Public Function FindFreeTimeInterval(interval As TimeInterval, resource As Resource, duration As TimeSpan, forward As Boolean) As TimeInterval
            Return Find(interval, resource, duration, forward)
        End Function

        Private Function Find(interval As TimeInterval, resource As Resource, duration As TimeSpan, forward As Boolean) As TimeInterval
            If interval Is Nothing Then Return TimeInterval.Empty
            Dim free As New TimeIntervalCollectionEx
            free.Add(interval.Clone())
            If m_Storage IsNot Nothing Then
                For Each a As Appointment In m_Storage.GetAppointments(interval, False)
                    If resource IsNot Nothing AndAlso Not TypeOf resource Is ResourceEmpty AndAlso
                        Not (a.ResourceIds.Contains(resource.Id) OrElse Object.Equals(a.ResourceId, resource.Id)) Then Continue For
                    free.Remove(New TimeInterval(a.Start, a.End))
                Next
            End If
            RaiseEvent IntervalFound(Me, New IntervalFoundEventArgs(free))
            Dim fits = free.Where(Function(i) i.Duration >= duration).ToList()
            If fits.Count = 0 Then Return TimeInterval.Empty
            If forward Then Return New TimeInterval(fits.First().Start, duration)
            Dim last = fits.Last()
            Return New TimeInterval(last.End - duration, duration)
        End Function
    End Class

End Namespace

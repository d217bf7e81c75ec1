' Zooms the time scale of the scheduler's Day and Work Week views on Ctrl plus mouse wheel, and
' passes other wheel events to the wrapped handler. OnMouseWheel checks for Ctrl and the active
' view, then a zoom routine sets that view's TimeScale to a neighbouring value from its TimeSlots.
Imports DevExpress.XtraScheduler
Imports System.ComponentModel.Design
Imports DevExpress.Services
Imports System.Windows.Forms

Public Class CalendarMouseHandlerService
    Inherits MouseHandlerServiceWrapper
    ''' <summary>
    ''' Cast to SchedulerControl on every wheel event, so it must be the scheduler itself.
    ''' </summary>
    Private provider As IServiceProvider

    Public Sub New(ByVal provider As IServiceProvider, ByVal service As IMouseHandlerService)
        MyBase.New(service)
        Me.provider = provider
    End Sub

    Public Overrides Sub OnMouseWheel(ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' With Ctrl held in any view other than Day or Work Week, neither a zoom nor the base
            ' handler runs.
            If (Control.ModifierKeys And Keys.Control) > 0 Then
                Select Case (CType(provider, SchedulerControl).ActiveViewType)
                    Case SchedulerViewType.Day
                        ZoomDayView(e)
                    Case SchedulerViewType.WorkWeek
                        ZoomWorkWeekView(e)

                End Select

            Else
                MyBase.OnMouseWheel(e)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A negative delta picks the first slot in list order that is below the current scale, and a
    ''' positive delta picks the last slot that is above it. With slots 60, 30 and 15 minutes and a
    ''' 30-minute scale, wheel down gives 15 and wheel up gives 60. If no slot qualifies, the scale
    ''' is left unchanged.
    ''' </summary>
    Private Sub ZoomDayView(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim view As DayView = (CType(provider, SchedulerControl)).DayView
        Dim numTimeScales As Integer = view.TimeSlots.Count
        If e.Delta < 0 Then
            For i As Integer = 0 To numTimeScales - 1
                If view.TimeSlots.Item(i).Value < view.TimeScale Then
                    view.TimeScale = view.TimeSlots.Item(i).Value
                    Exit For
                End If
            Next i
        Else
            For i As Integer = numTimeScales - 1 To 0 Step -1
                If view.TimeSlots.Item(i).Value > view.TimeScale Then
                    view.TimeScale = view.TimeSlots.Item(i).Value
                    Exit For
                End If
            Next i

        End If
    End Sub

    ''' <summary>
    ''' Uses the same stepping rule as ZoomDayView, applied to the Work Week view's own slots and
    ''' scale.
    ''' </summary>
    Private Sub ZoomWorkWeekView(ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim view As WorkWeekView = (CType(provider, SchedulerControl)).WorkWeekView
        Dim numTimeScales As Integer = view.TimeSlots.Count
        If e.Delta < 0 Then
            For i As Integer = 0 To numTimeScales - 1
                If view.TimeSlots.Item(i).Value < view.TimeScale Then
                    view.TimeScale = view.TimeSlots.Item(i).Value
                    Exit For
                End If
            Next i
        Else
            For i As Integer = numTimeScales - 1 To 0 Step -1
                If view.TimeSlots.Item(i).Value > view.TimeScale Then
                    view.TimeScale = view.TimeSlots.Item(i).Value
                    Exit For
                End If
            Next i

        End If
    End Sub
End Class

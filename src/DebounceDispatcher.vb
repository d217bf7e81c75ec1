' Delays an action until calls stop arriving: each Debounce call stops and discards any pending
' timer and starts a fresh one, so only the last call within the interval runs its action, once,
' on the given or current dispatcher.
Imports System.Windows.Threading

Public Class DebounceDispatcher

        Private timer As DispatcherTimer
        Private Property timerStarted As Date = Date.UtcNow.AddYears(-1)

        Sub Debounce(
        interval As Integer,
            action As Action(Of Object),
            Optional param As Object = Nothing,
            Optional priority As DispatcherPriority = DispatcherPriority.ApplicationIdle,
            Optional disp As Dispatcher = Nothing)

            timer?.Stop()
            timer = Nothing
            If disp Is Nothing Then disp = Dispatcher.CurrentDispatcher

            ' debounce time expired so run action
            timer = New DispatcherTimer(
                    TimeSpan.FromMilliseconds(interval), priority,
                            Sub(s, e)
                                If timer Is Nothing Then Return
                                timer?.Stop()
                                ' Clearing the field before invoking lets the action call Debounce
                                ' again without its new timer being stopped.
                                timer = Nothing
                                action.Invoke(param)
                            End Sub, disp)
            timer.Start()
        End Sub
    End Class

Namespace Torritix.Common

    ''' <summary>Writes errors to the program's log (Torritix\Logs\errors.log in the user's application data).</summary>
    Public NotInheritable Class ExceptionHandler
        Private Sub New()
        End Sub

        Private Shared ReadOnly s_Lock As New Object

        Public Shared Sub LogError(pException As Exception)
            If pException Is Nothing Then Return
            Dim text As String = String.Format(Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss} {1}{2}{2}", Date.Now, pException, Environment.NewLine)
            Trace.TraceError(pException.ToString())
            Try
                Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Torritix", "Logs")
                IO.Directory.CreateDirectory(folder)
                SyncLock s_Lock
                    IO.File.AppendAllText(IO.Path.Combine(folder, "errors.log"), text)
                End SyncLock
            Catch ex As IO.IOException
                ' The error stays in the trace when the log cannot be written.
            Catch ex As UnauthorizedAccessException
            End Try
        End Sub
    End Class

End Namespace

Namespace Torritix.Common.Bll

    ''' <summary>Messages between the program's modules.</summary>
    Public NotInheritable Class InterModuleMessaging
        Private Sub New()
        End Sub

        ''' <summary>Raised when another module changed the status of an appointment (e.g. registered its visit).</summary>
        Public Shared Event OnAppointmentStatusHasBeenUpdated()

        Public Shared Sub RaiseAppointmentStatusHasBeenUpdated()
            RaiseEvent OnAppointmentStatusHasBeenUpdated()
        End Sub
    End Class

End Namespace

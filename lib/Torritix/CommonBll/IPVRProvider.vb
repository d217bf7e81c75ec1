Namespace CommonBll

    ''' <summary>A screen that can take a request for a customer appointment from the rest of the program.</summary>
    Public Interface IPVRProvider
        Sub CreateAppointmentRequest(pCustomerId As Integer, pAnimalId As Integer)
    End Interface

End Namespace

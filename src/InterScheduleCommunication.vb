''' <summary>
''' Class to send messages between different schedulers
''' </summary>
Public Class InterScheduleCommunication

    ''' <summary>
    ''' These are shared events, so any scheduler can subscribe without a reference to the others,
    ''' and each subscriber stays referenced until its handler is removed.
    ''' </summary>
    Public Shared Event WorkTimeScheduleHasChanged As WorkTimeScheduleHasChangedHandler
    Public Shared Event RosterScheduleHasChanged As RosterScheduleHasChangedHandler
    Public Shared Event CustomerScheduleHasChanged As CustomerScheduleHasChangedHandler
    Public Shared Event EmployeeListHasChangedHandler As EmployeeListHasChangedHandler
    Public Shared Event FunctionListHasChangedHandler As FunctionListHasChangedHandler
    ''' <summary>
    ''' Uses the function-list delegate type, so subscribers follow that signature.
    ''' </summary>
    Public Shared Event CustomLabelsHaveChangedHandler As FunctionListHasChangedHandler
    Public Shared Event PublicHolidayHasChangedHandler As PublicHolidayHasChangedHandler
    Public Shared Event IsAppointmentDeleted As IsAppointmentDeletedHandler


    ''' <summary>
    ''' Each Raise method fires its event with no arguments, so subscribers must reload what they
    ''' need; with no subscribers RaiseEvent does nothing.
    ''' </summary>
    Public Shared Sub RaiseWorktimeHasChanged()
        RaiseEvent WorkTimeScheduleHasChanged()
    End Sub

    Public Shared Sub RaiseRosterScheduleHasChanged()
        RaiseEvent RosterScheduleHasChanged()
    End Sub

    Public Shared Sub RaiseCustomerScheduleHasChanged()
        RaiseEvent CustomerScheduleHasChanged()
    End Sub

    Public Shared Sub RaiseEmployeeListHasChanged()
        RaiseEvent EmployeeListHasChangedHandler()
    End Sub

    Public Shared Sub RaiseFunctionListHasChanged()
        RaiseEvent FunctionListHasChangedHandler()
    End Sub

    Public Shared Sub RaiseCustomLabelsHaveChanged()
        RaiseEvent CustomLabelsHaveChangedHandler()

    End Sub

    ''' <summary>
    ''' Announces a deletion without saying which appointment was removed.
    ''' </summary>
    Public Shared Sub RaiseIsAppointmentDeleted()
        RaiseEvent IsAppointmentDeleted()
    End Sub

    Public Shared Sub RaiseHolidayHasChangedHandler()
        RaiseEvent PublicHolidayHasChangedHandler()
    End Sub

End Class

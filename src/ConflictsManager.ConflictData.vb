' Defines the data model for scheduling conflicts. It provides a display label for each conflict
' type, a free-text Description, and an untyped Data payload on the Conflict class. Small payload
' classes each pair a time interval or scheduler appointment with a roster function or roster
' employee. The file also declares the ConflictType enum, the delegate signatures for each kind of
' conflict notification, and the ScheduleView enum.
Imports Torritix.Common.DevConstants
Imports Torritix.Common.DevTypes
Imports DevExpress.XtraScheduler
Imports Torritix.Data
Imports Torritix.Common

Partial Public Class ConflictsManager
#Region "Conflicts"
    Partial Public Class Conflict

        ''' <summary>
        ''' Derives a label from Type through a Select Case. Both non-worktime kinds share one
        ''' label, so the text alone cannot tell them apart.
        ''' </summary>
        Public ReadOnly Property TypeDescription As String
            Get
                Select Case (Type)
                    Case ConflictType.EmployeeNonWorktimeAssignments,
                        ConflictType.FunctionNonWorktimeAssignments
                        Return "Non-worktime Assignments"
                    Case ConflictType.FunctionsWithMaxEmployeeExceeded
                        Return "Functions with Max. Employee Exceeded"
                    Case ConflictType.FunctionsWithLessThanMinEmployeesAssigned
                        Return "Functions with less than Min. Employees Assigned"
                    Case ConflictType.EmployeesWithMaxFunctionsExceeded
                        Return "Employees with Max. Functions Exceeded"
                    Case ConflictType.EmployeesWithoutAssignmentsInWorktime
                        Return "Employees without assignments in worktime"
                    Case ConflictType.AssignmentsOnPublicHoliday
                        Return "Assignments on public holiday"
                    Case ConflictType.FunctionsWithoutAssignmentsInWorktime
                        Return "Functions without assignments in worktime"
                    ' All eight ConflictType members are handled above, so only a value outside
                    ' the enum, such as an integer cast to ConflictType, reaches this branch and
                    ' returns "Unknown".
                    Case Else
                        Return "Unknown"
                End Select
            End Get
        End Property

        ''' <summary>
        ''' The value is stored and returned unchanged, with no validation, so Nothing or an empty
        ''' string is accepted.
        ''' </summary>
        Public Property Description As String
            Get
                Return m_Description
            End Get
            Set(value As String)
                m_Description = value
            End Set
        End Property

        'Konflikt kan niesè Ïubovo¾ný údajový objekt
        Public Property Data As Object
            Get
                Return m_Data
            End Get
            Set(value As Object)
                ' No type check is made here. Any object can be stored, so a reader must cast to
                ' the payload class it expects.
                m_Data = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The same payload shape serves both the max-exceeded and the min-not-reached function
    ''' conflicts. The parameterless constructor leaves both properties as Nothing.
    ''' </summary>
    Public Class ConflictData_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned
        Public Sub New()
        End Sub
        Public Sub New(pInterval As TimeInterval, pFunction As tbl_RosterFunction)
            Me.Interval = pInterval
            Me.RosterFunction = pFunction
        End Sub

        Public Property Interval As TimeInterval
        Public Property RosterFunction As tbl_RosterFunction
    End Class
    ''' <summary>
    ''' Its shape matches the next class. Separate types still let a TypeOf check on Data tell the
    ''' two employee conflicts apart.
    ''' </summary>
    Public Class ConflictData_EmployeesWithMaxFunctionsExceeded
        Public Sub New()
        End Sub
        Public Sub New(pInterval As TimeInterval, pEmployee As tbl_RosterEmployee)
            Me.Interval = pInterval
            Me.RosterEmployee = pEmployee
        End Sub

        Public Property Interval As TimeInterval
        Public Property RosterEmployee As tbl_RosterEmployee
    End Class
    Public Class ConflictData_EmployeesWithoutAssignmentsInWorktime
        Public Sub New()
        End Sub
        Public Sub New(pInterval As TimeInterval, pEmployee As tbl_RosterEmployee)
            Me.Interval = pInterval
            Me.RosterEmployee = pEmployee
        End Sub

        Public Property Interval As TimeInterval
        Public Property RosterEmployee As tbl_RosterEmployee

    End Class
    ''' <summary>
    ''' Holds the offending appointment itself rather than a time interval, because the conflict
    ''' concerns one specific assignment.
    ''' </summary>
    Public Class ConflictData_EmployeesNonWorktimeAssignments
        Public Sub New()
        End Sub
        Public Sub New(pAppointment As Appointment, pEmployee As tbl_RosterEmployee)
            Me.Appointment = pAppointment
            Me.RosterEmployee = pEmployee
        End Sub

        Public Property Appointment As Appointment
        Public Property RosterEmployee As tbl_RosterEmployee
    End Class
    Public Class ConflictData_FunctionNonWorktimeAssignments
        Public Sub New()
        End Sub
        Public Sub New(pAppointment As Appointment, pFunction As tbl_RosterFunction)
            Me.Appointment = pAppointment
            Me.RosterFunction = pFunction
        End Sub

        Public Property Appointment As Appointment
        Public Property RosterFunction As tbl_RosterFunction
    End Class
    ''' <summary>
    ''' Unlike the earlier payload classes, this one has no parameterless constructor, so both
    ''' values must be supplied when it is created.
    ''' </summary>
    Public Class ConflictData_PublicHolidayAssignments
        Public Sub New(pAppointment As Appointment, pAppointmentType As AppointmentTypes)
            Me.Appointment = pAppointment
            Me.AppointmentType = pAppointmentType
        End Sub

        Public Property AppointmentType As AppointmentTypes
        Public Property Appointment As Appointment
    End Class
    ''' <summary>
    ''' Also lacks a parameterless constructor. The Interval is expected to be a worktime span for
    ''' the function with no assignment.
    ''' </summary>
    Public Class ConflictData_FunctionsWithoutAssignmentsInWorktime
        Public Sub New(pInterval As TimeInterval, pFunction As tbl_RosterFunction)
            Me.Interval = pInterval
            Me.RosterFunction = pFunction
        End Sub

        Public Property Interval As TimeInterval
        Public Property RosterFunction As tbl_RosterFunction
    End Class

    ''' <summary>
    ''' Members have implicit values 0 to 7 in declaration order, for example
    ''' AssignmentsOnPublicHoliday = 6. Reordering or inserting members changes the integer of every
    ''' later one.
    ''' </summary>
    Public Enum ConflictType
        EmployeeNonWorktimeAssignments
        FunctionNonWorktimeAssignments
        FunctionsWithMaxEmployeeExceeded
        FunctionsWithLessThanMinEmployeesAssigned
        EmployeesWithMaxFunctionsExceeded
        EmployeesWithoutAssignmentsInWorktime
        AssignmentsOnPublicHoliday
        FunctionsWithoutAssignmentsInWorktime
    End Enum
#End Region

#Region "Events"

    ''' <summary>
    ''' This handler and the max-exceeded handler share the same signature. They receive the
    ''' overlapping appointments, the function, and the count of employees assigned at the same
    ''' time.
    ''' </summary>
    Public Delegate Sub Conflict_FunctionsWithLessThanMinEmployeesAssignedHandler(pSimultaneousAppointments As AppointmentBaseCollection, pFunction As tbl_RosterFunction, pNumberOfSimultaneousEmployees As Integer)
    Public Delegate Sub Conflict_FunctionsWithMaxEmployeeExceededHandler(pSimultaneousAppointments As AppointmentBaseCollection, pFunction As tbl_RosterFunction, pNumberOfSimultaneousEmployees As Integer)
    ''' <summary>
    ''' Reports a single appointment together with the number of functions the employee holds at the
    ''' same time.
    ''' </summary>
    Public Delegate Sub Conflict_EmployeesWithMaxFunctionsExceededHandler(pAppointment As Appointment, pEmployee As tbl_RosterEmployee, pNumberOfSimultaneousFunction As Integer)
    ''' <summary>
    ''' Receives the collection of worktime intervals in which the employee has no assignment,
    ''' rather than a single interval.
    ''' </summary>
    Public Delegate Sub Conflict_EmployeesWithoutAssignmentsInWorktimeHandler(pFreeIntervals As TimeIntervalCollection, pEmployee As tbl_RosterEmployee)
    Public Delegate Sub Conflict_Employee_NonWorktimeAssignmentsHandler(pEmployee As tbl_RosterEmployee, pAppointment As Appointment)
    Public Delegate Sub Conflict_Function_NonWorktimeAssignmentsHandler(pFunction As tbl_RosterFunction, pAppointment As Appointment)
    ''' <summary>
    ''' Carries an AppointmentTypes value so the handler knows which kind of appointment falls on
    ''' the holiday.
    ''' </summary>
    Public Delegate Sub Conflict_AssignmentsOnPublicHolidayHandler(pAppointment As Appointment, pAppointmentType As AppointmentTypes)
    Public Delegate Sub Conflict_FunctionsWithoutAssignmentsInWorktimeHandler(pFreeIntervals As TimeIntervalCollection, pFunction As tbl_RosterFunction)

#End Region

End Class

Partial Public Class ConflictsManager
#Region "Enums"
    ''' <summary>
    ''' Roster has the value 0 and Worktime has the value 1, following the implicit numbering of
    ''' members in declaration order.
    ''' </summary>
    Public Enum ScheduleView
        Roster
        Worktime
    End Enum
#End Region
End Class

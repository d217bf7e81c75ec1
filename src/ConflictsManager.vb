' Declares one part of the partial class ConflictsManager: public events for several kinds of
' assignment conflict, and two integer fields for a current function ID and a current employee ID.
Imports Torritix.Economics
Imports pvRoster


Partial Public Class ConflictsManager

    ''' <summary>
    ''' Each event's parameters come from its delegate type; listeners attach with AddHandler, or
    ''' through a WithEvents variable and Handles.
    ''' </summary>
    Public Event Conflict_Function_NonWorktimeAssignments As Conflict_Function_NonWorktimeAssignmentsHandler
    Public Event Conflict_Employee_NonWorktimeAssignments As Conflict_Employee_NonWorktimeAssignmentsHandler
    Public Event Conflict_FunctionsWithMaxEmployeeExceeded As Conflict_FunctionsWithMaxEmployeeExceededHandler
    Public Event Conflict_FunctionsWithLessThanMinEmployeesAssigned As Conflict_FunctionsWithLessThanMinEmployeesAssignedHandler
    Public Event Conflict_EmployeesWithMaxFunctionsExceeded As Conflict_EmployeesWithMaxFunctionsExceededHandler

    Public Event Conflict_EmployeesWithoutAssignmentsInWorktime As Conflict_EmployeesWithoutAssignmentsInWorktimeHandler
    Public Event Conflict_PublicHolidayHandler As Conflict_AssignmentsOnPublicHolidayHandler
    Public Event Conflict_FunctionsWithoutAssignmentsInWorktime As Conflict_FunctionsWithoutAssignmentsInWorktimeHandler

    ''' <summary>
    ''' Both fields are zero until something assigns them.
    ''' </summary>
    Private vCurrentFunctioID As Integer
    Private vCurrentEmployeeID As Integer

End Class

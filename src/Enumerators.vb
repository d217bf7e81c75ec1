''' <summary>
''' Holds the enumerations shared by the scheduler code and turns a grouping choice into a resource
''' caption for display.
''' </summary>
Public Class Enumerators

    Public Enum GroupByEnum
        Employee = 1
        [Function] = 0
        NotSet = 2
    End Enum

    Public Enum Label
        EmptyLabel = 0
    End Enum

    Public Enum MedicalRecordAction
        NoAction = 0
        RegisterVisit = 1
        ShowMedicalRecord = 2
        ShowHistory = 3
        QuickJournalRegistration = 4
    End Enum

    Public Enum AppointmentSubjectFormatEnum
        CustomerAnimalSubject = 0
        AnimalSubject = 501
        OwnerAnimalSubject = 502
    End Enum

    Public Enum LabelType
        VisitRegistered = -1
        VisitEnded = -2
        ''' <summary>
        ''' LabelHandler.GetCustomLabels also returns labels stored with type 0 for every requested
        ''' type.
        ''' </summary>
        All = 0
        Roster = 1
        EmployeeWorktime = 4
        Customer = 5
    End Enum

    Public Shared Function GroupByEnumConverter(pGroupBy As GroupByEnum) As String
        Select Case pGroupBy
            Case GroupByEnum.Employee
                Return My.Resources.Resources.Employees
            Case GroupByEnum.[Function]
                Return My.Resources.Resources.Functions
        End Select
        ' NotSet, or any other unmatched value, falls through to the Functions caption just as
        ' Function does.
        Return My.Resources.Resources.Functions
    End Function

End Class

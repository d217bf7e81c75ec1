''' <summary>
''' Holds an employee string, a function string and a worked-hours Double as plain settable
''' properties.
''' </summary>
Public Class EmployeeWitTotalHours

#Region "Properties"


    Property Employee As String

    Property WorkTimeHours As Double

    Property EmpFunction As String

#End Region

End Class

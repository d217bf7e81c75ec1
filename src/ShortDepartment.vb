' Holds a department's ID, name and clinic ID; its text form is the name alone.
Namespace Global.Torritix.Data
Public Class ShortDepartment
    Public Property col_ID As Integer
    Public Property col_Name As String
    Public Property col_ClinicID As Integer

    Public Overrides Function ToString() As String
        Return col_Name
    End Function
End Class
End Namespace

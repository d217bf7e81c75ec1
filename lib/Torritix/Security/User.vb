Namespace Torritix.Security

    ''' <summary>
    ''' The signed-in user of the program. The start signs the user in; the screens read who it is
    ''' and keep the user's own layouts and control states (see Layouts, ControlState).
    ''' </summary>
    Public NotInheritable Class User
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property UserId As Integer
        Public Shared ReadOnly Property DepartmentId As Integer
        Public Shared ReadOnly Property Name As String = String.Empty

        Public Shared ReadOnly Property Layouts As New UserLayouts

        ''' <summary>Makes the given user the signed-in user; the per-user states are read again.</summary>
        Public Shared Sub SignIn(pUserId As Integer, pDepartmentId As Integer, pName As String)
            _UserId = pUserId
            _DepartmentId = pDepartmentId
            _Name = If(pName, String.Empty)
            ControlState.Reload()
        End Sub

        ''' <summary>The folder that holds the files of the signed-in user, under the user's application data.</summary>
        Friend Shared Function GetUserFolder() As String
            Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Torritix", "Users", UserId.ToString(Globalization.CultureInfo.InvariantCulture))
            IO.Directory.CreateDirectory(folder)
            Return folder
        End Function
    End Class

End Namespace

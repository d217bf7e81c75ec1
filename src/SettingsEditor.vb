''' <summary>
''' The shared Edit writes a string value into My.Settings under the given setting name.
''' </summary>
Public Class SettingsEditor
    Public Sub New()

    End Sub
    Public Shared Sub Edit(ByVal pName As String, ByVal pValue As String)
        My.Settings(pName) = pValue
    End Sub

End Class

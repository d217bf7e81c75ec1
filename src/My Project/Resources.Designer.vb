Namespace My.Resources

    ''' <summary>The project's strings and images, read from My Project\Resources.resx.</summary>
    <Global.Microsoft.VisualBasic.HideModuleName()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If resourceMan Is Nothing Then
                    resourceMan = New Global.System.Resources.ResourceManager("Torritix.Roster.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property Employees() As String
            Get
                Return ResourceManager.GetString("Employees", Culture)
            End Get
        End Property

        Friend ReadOnly Property Functions() As String
            Get
                Return ResourceManager.GetString("Functions", Culture)
            End Get
        End Property
    End Module
End Namespace

Namespace Torritix.Common

    Public NotInheritable Class Helpers
        Private Sub New()
        End Sub

        ''' <summary>Disposes each of the objects that is not Nothing.</summary>
        Public Shared Sub Dispose(ParamArray pObjects() As IDisposable)
            If pObjects Is Nothing Then Return
            For Each item In pObjects
                If item IsNot Nothing Then item.Dispose()
            Next
        End Sub
    End Class

End Namespace

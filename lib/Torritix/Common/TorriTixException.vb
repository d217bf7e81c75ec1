Namespace Torritix.Common

    ''' <summary>An error of the program whose message is meant for the user.</summary>
    Public Class TorriTixException
        Inherits ApplicationException

        Public Sub New(pMessage As String)
            MyBase.New(pMessage)
        End Sub

        Public Sub New(pMessage As String, pInnerException As Exception)
            MyBase.New(pMessage, pInnerException)
        End Sub
    End Class

End Namespace

Namespace Torritix.Common.Bll.Exceptions

    ''' <summary>The user given as responsible for a medical record may not be responsible for one.</summary>
    Public Class NotResponsibleUserException
        Inherits ApplicationException

        Public Sub New(pMessage As String)
            MyBase.New(pMessage)
        End Sub
    End Class

End Namespace

Namespace Torritix.Common.Bll.Exceptions

    ''' <summary>A new medical record cannot be opened for an animal that is not active.</summary>
    Public Class AnimalIsInactiveException
        Inherits ApplicationException

        Public Sub New(pAnimalName As String)
            MyBase.New(String.Format("{0} is not active.", pAnimalName))
        End Sub
    End Class

    ''' <summary>A new medical record cannot be opened while the animal has open records.</summary>
    Public Class AnimalHasOpenRecordsException
        Inherits ApplicationException

        Public Sub New(pAnimalName As String)
            MyBase.New(String.Format("{0} has open medical records.", pAnimalName))
        End Sub
    End Class

End Namespace

Imports Torritix.Journal.WebServiceClient

Namespace Torritix.Communication

    ''' <summary>What the program's SMS form opens with: the numbers to choose from and a text.</summary>
    Public Class SendSmsFormParameter
        ''' <param name="pSelectAll">True to start with every number chosen.</param>
        Public Sub New(ByVal pMobileInfos As List(Of MobileInfo), ByVal pSelectAll As Boolean)
            MobileInfos = pMobileInfos
            SelectAll = pSelectAll
        End Sub
        Public ReadOnly Property MobileInfos As List(Of MobileInfo)
        Public ReadOnly Property SelectAll As Boolean
        Public Property OpenedFrom As Global.Torritix.Common.DevTypes.TorriTixForm
        Public Property Message As String
    End Class

    ''' <summary>What the program's form for a failed SMS shows: the gateway's answer.</summary>
    Public Class SendSmsResultFormParameter
        Public Sub New(ByVal pResult As SendSmsResult)
            Result = pResult
        End Sub
        Public ReadOnly Property Result As SendSmsResult
    End Class

End Namespace

Namespace Torritix.Journal.WebServiceClient.SmsService_v1_1

    ''' <summary>An SMS as the SMS gateway keeps it. Id and Version are given by the gateway; 0 marks a new message.</summary>
    Public Class Message
        Public Property Id As Integer
        Public Property Version As Integer
        Public Property Guid As Guid
        Public Property Recipient As String
        Public Property RecipientName As String
        Public Property MessageMember As String
        Public Property MessageType As String
        Public Property DeliverAt As Date
        Public Property LastDeliverAt As Date

        Public Function Clone() As Message
            Return DirectCast(MemberwiseClone(), Message)
        End Function
    End Class

    ''' <summary>
    ''' The SMS gateway's service contract. SendSms creates a message (Id 0) or replaces the stored
    ''' one of the same Guid when the Version matches.
    ''' </summary>
    Public Interface ISmsService
        Function SendSms(ByVal pMessage As Message) As SendSmsResult
        Function GetSmsByGuid(ByVal pMessageGuid As Guid) As GetSmsResult
        Function DeleteSms(ByVal pMessageGuid As Guid) As DeleteSmsResult
    End Interface

End Namespace

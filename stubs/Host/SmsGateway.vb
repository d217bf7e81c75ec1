' Stand-in for the SMS gateway (the web service behind Torritix.Journal.WebServiceClient.SendSms):
' keeps every message it is sent, in memory, under the id it gives it, so that it can be read back,
' replaced and deleted.
Imports Torritix.Journal.WebServiceClient
Imports Torritix.Journal.WebServiceClient.SmsService_v1_1

Namespace Torritix.Host

    Public Class SmsGateway
        Implements ISmsService

        Public Shared ReadOnly Property Instance As New SmsGateway

        Private ReadOnly m_Messages As New Dictionary(Of Guid, Message)
        Private m_LastId As Integer

        ''' <summary>Copies of the messages the gateway holds.</summary>
        Public ReadOnly Property Messages As List(Of Message)
            Get
                SyncLock m_Messages
                    Return m_Messages.Values.Select(Function(m) m.Clone()).ToList()
                End SyncLock
            End Get
        End Property

        ''' <summary>Id 0 creates the message; else it replaces the stored one when its Version is the stored one's.</summary>
        Public Function SendSms(ByVal pMessage As Message) As SendSmsResult Implements ISmsService.SendSms
            Dim result As New SendSmsResult With {.MessageGuid = pMessage.Guid, .SmsMessage = pMessage}
            SyncLock m_Messages
                Dim stored As Message = Nothing
                If String.IsNullOrWhiteSpace(pMessage.Recipient) OrElse String.IsNullOrWhiteSpace(pMessage.MessageMember) Then
                    result.FailureCode = CrudSmsMessageFailureCodes.InvalidMessage
                ElseIf pMessage.Id = 0 Then
                    m_LastId += 1
                    stored = pMessage.Clone()
                    stored.Id = m_LastId
                    stored.Version = 1
                ElseIf Not m_Messages.TryGetValue(pMessage.Guid, stored) Then
                    result.FailureCode = CrudSmsMessageFailureCodes.SmsMessageNotExist
                ElseIf stored.Version <> pMessage.Version Then
                    result.FailureCode = CrudSmsMessageFailureCodes.ConcurrencyException
                    result.SmsMessage = stored.Clone()
                    stored = Nothing
                Else
                    stored = pMessage.Clone()
                    stored.Version += 1
                End If
                If stored IsNot Nothing Then
                    m_Messages(stored.Guid) = stored
                    result.Success = True
                    result.SmsMessage = stored.Clone()
                End If
            End SyncLock
            Return result
        End Function

        Public Function GetSmsByGuid(ByVal pMessageGuid As Guid) As GetSmsResult Implements ISmsService.GetSmsByGuid
            SyncLock m_Messages
                Dim stored As Message = Nothing
                If m_Messages.TryGetValue(pMessageGuid, stored) Then Return New GetSmsResult With {.Success = True, .SmsMessage = stored.Clone()}
            End SyncLock
            Return New GetSmsResult With {.FailureCode = CrudSmsMessageFailureCodes.SmsMessageNotExist}
        End Function

        Public Function DeleteSms(ByVal pMessageGuid As Guid) As DeleteSmsResult Implements ISmsService.DeleteSms
            SyncLock m_Messages
                Dim removed = m_Messages.Remove(pMessageGuid)
                Return New DeleteSmsResult With {.Success = removed, .MessageGuid = pMessageGuid,
                    .FailureCode = If(removed, CType(Nothing, CrudSmsMessageFailureCodes?), CrudSmsMessageFailureCodes.SmsMessageNotExist)}
            End SyncLock
        End Function

    End Class

End Namespace

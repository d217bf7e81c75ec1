Imports System.ComponentModel
Imports Torritix.Journal.WebServiceClient.SmsService_v1_1

Namespace Torritix.Journal.WebServiceClient

    Public Enum CrudSmsMessageFailureCodes
        ''' <summary>The message was changed by another client since it was read.</summary>
        ConcurrencyException
        SmsMessageNotExist
        ''' <summary>The message has no recipient or no text.</summary>
        InvalidMessage
    End Enum

    ''' <summary>The part of the program a client sends for.</summary>
    Public Enum SmsServiceClientUsedFor
        Kalendar
        Reminder
    End Enum

    ''' <summary>The form a delete was asked from.</summary>
    Public Enum ContactFrom
        KaledarForm
    End Enum

    Public Class SendSmsResult
        Public Property Success As Boolean
        Public Property FailureCode As CrudSmsMessageFailureCodes?
        Public Property MessageGuid As Guid
        ''' <summary>The message as the gateway holds it (after a failure, its current copy when it has one).</summary>
        Public Property SmsMessage As Message
    End Class

    Public Class GetSmsResult
        Public Property Success As Boolean
        Public Property FailureCode As CrudSmsMessageFailureCodes?
        Public Property SmsMessage As Message
    End Class

    Public Class DeleteSmsResult
        Public Property Success As Boolean
        Public Property FailureCode As CrudSmsMessageFailureCodes?
        Public Property MessageGuid As Guid
    End Class

    Public Class SendSmsCompletedEventArgs : Inherits AsyncCompletedEventArgs
        Public Sub New(ByVal pResult As SendSmsResult, ByVal pError As Exception)
            MyBase.New(pError, False, Nothing)
            SendSmsResult = pResult
        End Sub
        Public ReadOnly Property SendSmsResult As SendSmsResult
    End Class

    Public Class GetSmsByGuidCompletedEventArgs : Inherits AsyncCompletedEventArgs
        Public Sub New(ByVal pResult As GetSmsResult, ByVal pError As Exception)
            MyBase.New(pError, False, Nothing)
            GetSmsResult = pResult
        End Sub
        Public ReadOnly Property GetSmsResult As GetSmsResult
    End Class

    Public Class DeleteSmsCompletedEventArgs : Inherits AsyncCompletedEventArgs
        Public Sub New(ByVal pResult As DeleteSmsResult, ByVal pError As Exception)
            MyBase.New(pError, False, Nothing)
            DeleteSmsResult = pResult
        End Sub
        Public ReadOnly Property DeleteSmsResult As DeleteSmsResult
    End Class

    ''' <summary>Raised once the contact log row of a newly sent message is written.</summary>
    Public Class CreateContactLogSmsCompletedEventArgs : Inherits AsyncCompletedEventArgs
        Public Sub New(ByVal pMessageGuid As Guid, ByVal pError As Exception)
            MyBase.New(pError, False, Nothing)
            MessageGuid = pMessageGuid
        End Sub
        Public ReadOnly Property MessageGuid As Guid
    End Class

End Namespace

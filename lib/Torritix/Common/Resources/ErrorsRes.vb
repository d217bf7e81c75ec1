Namespace Torritix.Common.Resources

    ''' <summary>The program's error texts (in English); LanguageLib.GetErrorResText reads them by ErrorsResKeys.</summary>
    Public NotInheritable Class ErrorsRes
        ''' <summary>
        ''' Only shared texts, so the class is never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' {0} is the field name and {1} the lower bound, filled in by String.Format at the caller.
        ''' </summary>
        Public Shared ReadOnly Property GreaterOrEqual As String = "{0} must be greater than or equal to {1}."
        Public Shared ReadOnly Property SendExceptionToTorriTix As String = "Do you want to send the error report to Torritix?"
        Public Shared ReadOnly Property SubjectRequired As String = "The subject is required."
        Public Shared ReadOnly Property ValueRequired As String = "A value is required."
        ''' <summary>
        ''' {0} is the field name and {1} the maximum number of characters.
        ''' </summary>
        Public Shared ReadOnly Property ValueTooLongWithFieldNameAndMaxLengthParameters As String = "{0} is too long: at most {1} characters."
        Public Shared ReadOnly Property WrongDateFormat As String = "The date is not in a valid format."
        ''' <summary>
        ''' LanguageLib.ReadText finds a text with GetProperty using the ErrorsResKeys name. The SMS
        ''' properties from here down must keep exactly those names; a renamed one makes
        ''' GetErrorResText return the bare key name. The {0} here is filled in by the caller.
        ''' </summary>
        Public Shared ReadOnly Property SmsErrorCheckSettingsForSmsServer As String = "The SMS server could not be reached. Check the SMS settings. ({0})"
        Public Shared ReadOnly Property SmsErrorOccuredWhenDeletingSmsOnServer As String = "An error occurred when the SMS was deleted on the server."
        Public Shared ReadOnly Property SmsErrorRetrievedMessageFromServerDoNotMatch As String = "The message read from the server does not match."
        ''' <summary>
        ''' {0} takes the server's own text for the failure.
        ''' </summary>
        Public Shared ReadOnly Property SmsErrorXMarkedMessage As String = "The server marked the message as failed. {0}"
        Public Shared ReadOnly Property SmsErrorXOccuredWhenDeletingSmsOn As String = "An error occurred when the SMS was deleted on the server: {0}"
        Public Shared ReadOnly Property SmsError_SmsMessageDoNotExistOnServer As String = "The SMS message does not exist on the server."
    End Class

End Namespace

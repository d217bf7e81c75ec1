Namespace Torritix.Common.Bll

    ''' <summary>The keys of the error texts that are read by key (LanguageLib.GetErrorResText).</summary>
    Public Enum ErrorsResKeys
        SmsErrorCheckSettingsForSmsServer
        SmsErrorOccuredWhenDeletingSmsOnServer
        SmsErrorRetrievedMessageFromServerDoNotMatch
        SmsErrorXMarkedMessage
        SmsErrorXOccuredWhenDeletingSmsOn
        SmsError_SmsMessageDoNotExistOnServer
    End Enum

    ''' <summary>Texts of the program in the user's language.</summary>
    Public NotInheritable Class LanguageLib
        Private Sub New()
        End Sub

        ''' <summary>The program's name, the caption of its message boxes.</summary>
        Public Shared ReadOnly Property AppName As String = "Torritix"

        ''' <summary>The error text of the key (Resources.ErrorsRes).</summary>
        Public Shared Function GetErrorResText(pKey As ErrorsResKeys) As String
            Dim prop = GetType(Torritix.Common.Resources.ErrorsRes).GetProperty(pKey.ToString())
            Return If(prop Is Nothing, pKey.ToString(), CStr(prop.GetValue(Nothing, Nothing)))
        End Function
    End Class

End Namespace

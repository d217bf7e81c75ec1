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

    ''' <summary>The keys of the glossary words that are read by key (LanguageLib.GetGlossaryResText).</summary>
    Public Enum GlossaryResKeys
        Animals
        Customers
        Description
        ResourceLabel
        Subject
        User
    End Enum

    ''' <summary>Texts of the program in the user's language.</summary>
    Public NotInheritable Class LanguageLib
        Private Sub New()
        End Sub

        ''' <summary>The program's name, the caption of its message boxes.</summary>
        Public Shared ReadOnly Property AppName As String = "Torritix"

        ''' <summary>The error text of the key (Resources.ErrorsRes).</summary>
        Public Shared Function GetErrorResText(pKey As ErrorsResKeys) As String
            Return ReadText(GetType(Torritix.Common.Resources.ErrorsRes), pKey.ToString())
        End Function

        ''' <summary>The glossary word of the key (Resources.GlossaryRes).</summary>
        Public Shared Function GetGlossaryResText(pKey As GlossaryResKeys) As String
            Return ReadText(GetType(Torritix.Common.Resources.GlossaryRes), pKey.ToString())
        End Function

        Private Shared Function ReadText(pResources As Type, pKey As String) As String
            Dim prop = pResources.GetProperty(pKey)
            Return If(prop Is Nothing, pKey, CStr(prop.GetValue(Nothing, Nothing)))
        End Function
    End Class

End Namespace

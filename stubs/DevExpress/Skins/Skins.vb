' Stand-in for DevExpress.Skins (DevExpress WinForms): skins are not drawn, so a skin gives back the system colours it is asked for.
Namespace DevExpress.Skins

    Public Class Skin
        Public Function TranslateColor(color As Color) As Color
            Return color
        End Function
    End Class

    Public NotInheritable Class CommonSkins
        Public Shared Function GetSkin(provider As LookAndFeel.UserLookAndFeel) As Skin
            Return New Skin()
        End Function
    End Class

    Public NotInheritable Class SkinManager
        Public Shared Sub EnableFormSkins()
        End Sub
    End Class

End Namespace

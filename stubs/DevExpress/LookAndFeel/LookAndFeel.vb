' Stand-in for DevExpress.LookAndFeel (DevExpress WinForms): the look-and-feel settings that controls carry; the stand-in draws one plain style.
Namespace DevExpress.LookAndFeel

    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        WindowsXP
        Skin
    End Enum

    Public Class UserLookAndFeel
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property SkinName As String = "DevExpress Style"
        Public Property ParentLookAndFeel As UserLookAndFeel

        Public Sub SetSkinStyle(skinName As String)
            Me.SkinName = skinName
            Style = LookAndFeelStyle.Skin
            UseDefaultLookAndFeel = False
        End Sub
    End Class

End Namespace

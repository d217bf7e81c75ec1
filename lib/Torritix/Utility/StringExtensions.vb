Imports System.Runtime.CompilerServices

Namespace Torritix.Utility

    Public Module StringExtensions

        ''' <summary>The text with its first letter in upper case.</summary>
        <Extension>
        Public Function Capitalize(pText As String) As String
            If String.IsNullOrEmpty(pText) Then Return pText
            Return Char.ToUpper(pText(0)) & pText.Substring(1)
        End Function

    End Module

End Namespace

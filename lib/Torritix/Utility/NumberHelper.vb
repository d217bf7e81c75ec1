Namespace Torritix.Utility

    Public NotInheritable Class NumberHelper
        Private Sub New()
        End Sub

        ''' <summary>The phone number as it is stored and compared: its digits, with a leading + kept.</summary>
        Public Shared Function CastPhoneNo(pPhoneNo As String) As String
            If String.IsNullOrEmpty(pPhoneNo) Then Return String.Empty
            Dim text As String = pPhoneNo.Trim()
            Dim digits As New String(text.Where(Function(c) Char.IsDigit(c)).ToArray())
            Return If(text.StartsWith("+"), "+" & digits, digits)
        End Function
    End Class

End Namespace

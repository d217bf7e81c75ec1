Namespace Torritix

    Public NotInheritable Class DateTimeHelper
        Private Sub New()
        End Sub

        ''' <summary>The first day (at midnight) of the week of pDate, in the user's culture.</summary>
        Public Shared Function GetStartOfWeek(pDate As Date) As Date
            Return DateUtils.StartOfWeek(pDate, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek)
        End Function
    End Class

End Namespace

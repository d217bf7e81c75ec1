Imports System.Runtime.CompilerServices

Namespace DateUtils

    Public Module DateExtensions

        ''' <summary>The first day (at midnight) of the week of pDate, the week starting on pFirstDay.</summary>
        <Extension>
        Public Function StartOfWeek(pDate As Date, pFirstDay As DayOfWeek) As Date
            Dim diff As Integer = (7 + (pDate.DayOfWeek - pFirstDay)) Mod 7
            Return pDate.Date.AddDays(-diff)
        End Function

    End Module

End Namespace

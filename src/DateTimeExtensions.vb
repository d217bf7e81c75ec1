Public Class DateTimeExtensions
    ''' <summary>
    ''' Връща диапазона от дати за седмицата, в която попада параметърът дата
    ''' </summary>
    ''' <param name="dateToCheck">Дата, за която трябва да бъде намерена седмицата</param>
    Public Shared Function GetWeekRange(ByVal dateToCheck As DateTime) As DateTime()

        Dim result(1) As DateTime

        Dim dayNumInWeek As Integer = dateToCheck.DayOfWeek - 1
        ' Sunday is 0 in DayOfWeek, so it becomes 6 and joins the preceding Monday's week.
        If dayNumInWeek < 0 Then dayNumInWeek += 7

        result(0) = dateToCheck.AddDays(-1 * dayNumInWeek).Date
        ' The end is the following Monday at midnight.
        result(1) = result(0).AddDays(7)

        Return result
    End Function
End Class

Imports Torritix.Common.DevTypes
Imports Torritix.Data

' RosterDataContextHelper and the roster repositories of the data context, against the test database.
<Collection("Database")>
Public Class RosterDataTests

    ''' <summary>
    ''' The range runs from midnight on the first of the month to 23:00 on the last day.
    ''' </summary>
    Private Shared ReadOnly RangeStart As New Date(2031, 5, 1)
    Private Shared ReadOnly RangeEnd As New Date(2031, 5, 31, 23, 0, 0)

    Private Shared Function InRange(ByVal pType As AppointmentTypes, ByVal ParamArray pIds() As Integer) As Integer()
        Using ctx As New RosterDataContextHelper
            ' The results go through Mine together with the ids the test created, and the
            ' assertions compare only against those ids.
            Return Mine(ctx.GetAppointmentsByType(pType, RangeStart, RangeEnd).ToList, pIds)
        End Using
    End Function

    <Fact>
    Public Sub AppointmentsOfATypeInARangeIncludeASeriesThatStartedEarlier()
        Dim one = Appointment(AppointmentTypes.Roster, RangeStart.AddDays(9))
        ' A series that began a year earlier and has no end date still counts as in range.
        Dim pattern = Series(AppointmentTypes.Roster, RangeStart.AddYears(-1), Nothing)

        Assert.Equal({one, pattern}.OrderBy(Function(i) i), InRange(AppointmentTypes.Roster, one, pattern).OrderBy(Function(i) i))
    End Sub

    <Fact>
    Public Sub AppointmentsOutsideTheRangeOrOfAnotherTypeAreLeftOut()
        ' One entry two hours after the end, one a minute before the start, one of another type, a
        ' series that ended the day before the start and a series that starts after the end.
        Dim after = Appointment(AppointmentTypes.Roster, RangeEnd.AddHours(2))
        Dim before = Appointment(AppointmentTypes.Roster, RangeStart.AddMinutes(-1))
        Dim otherType = Appointment(AppointmentTypes.Blocked_Time, RangeStart.AddDays(9))
        Dim endedSeries = Series(AppointmentTypes.Roster, RangeStart.AddYears(-1), RangeStart.AddDays(-1))
        Dim laterSeries = Series(AppointmentTypes.Roster, RangeEnd.AddDays(1), Nothing)

        Assert.Empty(InRange(AppointmentTypes.Roster, after, before, otherType, endedSeries, laterSeries))
    End Sub

    <Fact>
    Public Sub TheRangeIncludesItsBounds()
        Dim first = Appointment(AppointmentTypes.Holiday, RangeStart)
        Dim last = Appointment(AppointmentTypes.Holiday, RangeEnd)
        ' A series that ends exactly at RangeStart is included, as are entries exactly on either
        ' bound, so all three come back.
        Dim seriesEndingOnFirstDay = Series(AppointmentTypes.Holiday, RangeStart.AddMonths(-2), RangeStart)

        Assert.Equal(3, InRange(AppointmentTypes.Holiday, first, last, seriesEndingOnFirstDay).Length)
    End Sub

    <Fact>
    Public Sub AppointmentsOfSeveralTypesInARangeComeInIdOrder()
        Dim customer = Appointment(AppointmentTypes.Customer, RangeStart.AddDays(20))
        Dim roster = Appointment(AppointmentTypes.Roster, RangeStart.AddDays(3))
        Dim pattern = Series(AppointmentTypes.Roster, RangeStart.AddMonths(-3), RangeEnd)
        Dim otherType = Appointment(AppointmentTypes.Blocked_Time, RangeStart.AddDays(3))
        Dim outside = Appointment(AppointmentTypes.Customer, RangeEnd.AddDays(3))

        Using ctx As New RosterDataContextHelper
            Dim types As New List(Of AppointmentTypes) From {AppointmentTypes.Roster, AppointmentTypes.Customer}
            ' The Customer entry was created first, so it comes first even though its date is the
            ' latest, which shows that the order is by id and not by date or by type.
            Assert.Equal({customer, roster, pattern}, Mine(ctx.GetAppointmentsByTypes(types, RangeStart, RangeEnd).ToList, customer, roster, pattern, otherType, outside))
        End Using
    End Sub

    <Fact>
    Public Sub SchedulerServiceGivesEveryAppointmentOfTheTypesWhateverTheDate()
        Dim worktime = Appointment(AppointmentTypes.EmployeeWorktime, New Date(2019, 1, 7, 8, 0, 0))
        Dim functionWorktime = Appointment(AppointmentTypes.FunctionWorktime, New Date(2040, 1, 7, 8, 0, 0))
        Dim otherType = Appointment(AppointmentTypes.Roster, New Date(2030, 1, 7, 8, 0, 0))

        Dim types As New List(Of AppointmentTypes) From {AppointmentTypes.FunctionWorktime, AppointmentTypes.EmployeeWorktime}
        ' The dates lie years apart and are still returned, in creation order, although the type
        ' list names FunctionWorktime first.
        Assert.Equal({worktime, functionWorktime}, Mine(SchedulerService.Instance.GetAppointmentsByTypes(types), worktime, functionWorktime, otherType))
    End Sub

    <Fact>
    Public Sub EmployeesOfAFunctionAreThoseLinkedToIt()
        Dim f1 = Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique()}).col_ID
        Dim f2 = Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique()}).col_ID
        ' These calls reach this class's Employee, which takes function ids, and not the module's
        ' Employee of the same name.
        Dim onlyF1 = Employee(f1)
        Dim both = Employee(f1, f2)
        Dim onlyF2 = Employee(f2)

        Using ctx As New TorriTixDataContext
            ' The ids are sorted before the comparison, so the repository's own order is not part
            ' of what the test checks.
            Dim ids = ctx.RosterFunctionRepository.Instance.GetEmployeesByFunctionID(f1).Select(Function(e) e.col_ID).ToList
            Assert.Equal({onlyF1, both}, ids.OrderBy(Function(i) i))
        End Using
        Using ctx As New RosterDataContextHelper
            Assert.True(ctx.IsBelongToFunction(both, f2))
            Assert.False(ctx.IsBelongToFunction(onlyF1, f2))
        End Using
    End Sub

    Private Shared Function Employee(ByVal ParamArray pFunctionIDs() As Integer) As Integer
        Dim id = Insert(New tbl_RosterEmployee With {.col_FirstName = "Employee", .col_LastName = CStr(Unique())}).col_ID
        ' One link row per function id; with no ids given, the employee belongs to no function.
        For Each vFunctionID In pFunctionIDs
            Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = vFunctionID})
        Next
        Return id
    End Function

    <Fact>
    Public Sub ALabelIsUsedOnceAnAppointmentCarriesIt()
        Dim used = Unique()
        Dim unused = Unique()
        ' Only the first unique value is stored as an appointment's label; the second is never
        ' written.
        Appointment(AppointmentTypes.Customer, New Date(2031, 7, 1, 9, 0, 0), Sub(a) a.col_Label = used)

        Using ctx As New RosterDataContextHelper
            Assert.True(ctx.IsLabelUsed(used))
            Assert.False(ctx.IsLabelUsed(unused))
        End Using
    End Sub

End Class

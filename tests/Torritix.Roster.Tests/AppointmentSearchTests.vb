Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The appointment search of FormSearch: SchedulerService's RosterAppointmentRepository.GetAppointmentsByCriteria.
' Every test gives its rows a subject of its own and searches by it.
<Collection("Database")>
Public Class AppointmentSearchTests

    ''' <summary>
    ''' Stands for no date or time criterion. Optional parameters of a class type can only default
    ''' to Nothing, so Search replaces a Nothing with this value.
    ''' </summary>
    Private Shared ReadOnly NoDate As New DateCriteria(DateCriteriaType.None, Nothing, Nothing)

    ''' <summary>
    ''' Calls the repository with every criterion, using 0 or an empty string for those not given.
    ''' It returns only the ids, in the repository's order, so one Assert.Equal checks both the rows
    ''' found and their order.
    ''' </summary>
    Private Shared Function Search(ByVal pSubject As String, Optional ByVal pCustomerID As Integer = 0, Optional ByVal pUserID As Integer = 0,
                                   Optional ByVal pAnimalID As Integer = 0, Optional ByVal pLabelID As Integer = 0,
                                   Optional ByVal pResourceID As Integer = 0, Optional ByVal pDescription As String = "",
                                   Optional ByVal pDate As DateCriteria = Nothing, Optional ByVal pTime As DateCriteria = Nothing,
                                   Optional ByVal pIncludeInactive As Boolean = False, Optional ByVal pSearchByFunction As Boolean = False) As Integer()
        Dim repository = ServiceFactory.GetSchedulerService().RosterAppointmentRepository
        Return repository.GetAppointmentsByCriteria(pCustomerID, pUserID, pAnimalID, pLabelID, pResourceID, pSubject, pDescription,
                                                     If(pDate, NoDate), If(pTime, NoDate), pIncludeInactive, pSearchByFunction).
                          Select(Function(a) a.col_ID).ToArray
    End Function

    ''' <summary>
    ''' Adds a Customer appointment whose subject is "Visit " followed by pSubject, then applies
    ''' each setter in turn, so a later setter overrides an earlier one. Searches for pSubject still
    ''' find these rows, so the subject criterion does not need the whole subject to match.
    ''' </summary>
    Private Shared Function Visit(ByVal pSubject As String, ByVal pStart As Date, ByVal ParamArray pSet() As Action(Of tbl_RosterAppointment)) As Integer
        Return Appointment(AppointmentTypes.Customer, pStart, Sub(a)
                                                                  a.col_Subject = "Visit " & pSubject
                                                                  For Each vSet In pSet
                                                                      vSet(a)
                                                                  Next
                                                              End Sub)
    End Function

    <Fact>
    Public Sub CustomerAppointmentsWithTheSubjectComeNewestFirst()
        Dim subject = "search" & Unique()
        Dim older = Visit(subject, New Date(2031, 3, 1, 10, 0, 0))
        Dim newer = Visit(subject, New Date(2031, 3, 5, 10, 0, 0))
        ' This Roster-type row has exactly the searched subject, yet it must not be returned.
        Appointment(AppointmentTypes.Roster, New Date(2031, 3, 3, 10, 0, 0), Sub(a) a.col_Subject = subject)

        ' The 5 March visit comes before the 1 March one, so results are ordered by start, newest
        ' first.
        Assert.Equal({newer, older}, Search(subject))
    End Sub

    <Fact>
    Public Sub DeletedAppointmentsOnlyWhenInactiveOnesAreIncluded()
        Dim subject = "search" & Unique()
        Dim deleted = Visit(subject, New Date(2031, 3, 1, 10, 0, 0), Sub(a) a.col_Deleted = True)

        ' Without pIncludeInactive the row with col_Deleted set is left out; with it, the row is
        ' found.
        Assert.Empty(Search(subject))
        Assert.Equal({deleted}, Search(subject, pIncludeInactive:=True))
    End Sub

    <Fact>
    Public Sub CustomerUserLabelAndDescriptionMustAllMatch()
        Dim subject = "search" & Unique()
        Dim customer = DbFixture.Customer()
        Dim label = Unique()
        Dim start As New Date(2031, 3, 1, 10, 0, 0)
        Dim all As Action(Of tbl_RosterAppointment) = Sub(a)
                                                          a.col_CustomerID = customer
                                                          a.col_UserID = 1
                                                          a.col_Label = label
                                                          a.col_Description = "Vaccination and check"
                                                      End Sub
        ' Each further row takes all four settings and then spoils one of them, so each criterion
        ' is shown to exclude rows on its own. Only the row that matches all four is returned.
        Dim match = Visit(subject, start, all)
        Visit(subject, start, all, Sub(a) a.col_CustomerID = Nothing)
        Visit(subject, start, all, Sub(a) a.col_UserID = Nothing)
        Visit(subject, start, all, Sub(a) a.col_Label = 0)
        Visit(subject, start, all, Sub(a) a.col_Description = "Check")

        ' The description criterion "Vaccination" is found within "Vaccination and check", whereas
        ' "Check" does not match it.
        Assert.Equal({match}, Search(subject, pCustomerID:=customer, pUserID:=1, pLabelID:=label, pDescription:="Vaccination"))
    End Sub

    <Fact>
    Public Sub AnimalAndResourceAreMatchedInTheirXmlLists()
        Dim subject = "search" & Unique()
        Dim start As New Date(2031, 3, 1, 10, 0, 0)
        ' Ids no row of the database has, so that no other test's employee or function is touched.
        Dim a1 = Unique(), a2 = Unique(), a3 = Unique(), r1 = Unique(), r2 = Unique(), r3 = Unique()
        Dim first = Visit(subject, start, Sub(a)
                                              a.col_AnimalID = "<Animals><Animal AnimalID=""" & a1 & """/><Animal AnimalID=""" & a2 & """/></Animals>"
                                              a.col_EmployeeID = "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & r1 & """/></ResourceIds>"
                                              a.col_FunctionID = "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & r2 & """/></ResourceIds>"
                                          End Sub)
        Dim second = Visit(subject, start, Sub(a)
                                               a.col_AnimalID = "<Animals><Animal AnimalID=""" & a3 & """/></Animals>"
                                               a.col_EmployeeID = "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & r3 & """/></ResourceIds>"
                                               a.col_FunctionID = "<ResourceIds><ResourceId Type=""System.Int32"" Value=""" & r1 & """/></ResourceIds>"
                                           End Sub)

        ' a2 is the second animal in the first row's list and still matches.
        Assert.Equal({first}, Search(subject, pAnimalID:=a2))
        ' r1 is the first row's employee and the second row's function; by default only the
        ' employee list is searched.
        Assert.Equal({first}, Search(subject, pResourceID:=r1))
        ' With pSearchByFunction the function list is searched instead, so r1 now finds the second
        ' row.
        Assert.Equal({second}, Search(subject, pResourceID:=r1, pSearchByFunction:=True))
    End Sub

    <Fact>
    Public Sub DateCriteriaCompareTheDayOfTheStart()
        Dim subject = "search" & Unique()
        Dim day10 = Visit(subject, New Date(2031, 6, 10, 9, 0, 0))
        Dim day11 = Visit(subject, New Date(2031, 6, 11, 23, 30, 0))
        Dim day12 = Visit(subject, New Date(2031, 6, 12, 0, 0, 0))
        Dim eleventh As Date? = New Date(2031, 6, 11, 15, 0, 0)

        ' The criterion's time of 15:00 is ignored. 23:30 on the 11th still counts as the 11th,
        ' while neither midnight of the 12th nor 9:00 of the 10th does.
        Assert.Equal({day11}, Search(subject, pDate:=New DateCriteria(DateCriteriaType.Equal, eleventh, Nothing)))
        Assert.Equal({day10}, Search(subject, pDate:=New DateCriteria(DateCriteriaType.Before, eleventh, Nothing)))
        Assert.Equal({day12}, Search(subject, pDate:=New DateCriteria(DateCriteriaType.After, eleventh, Nothing)))
        ' Between runs from the 10th to the 11th, both days included. So the 23:30 row on the 11th
        ' is inside even though the upper bound is 15:00.
        Assert.Equal({day11, day10}, Search(subject, pDate:=New DateCriteria(DateCriteriaType.Between, New Date(2031, 6, 10), eleventh)))
        ' An Equal criterion with no date filters nothing; all three rows come back newest first.
        Assert.Equal({day12, day11, day10}, Search(subject, pDate:=New DateCriteria(DateCriteriaType.Equal, Nothing, Nothing)))
    End Sub

    <Fact>
    Public Sub TimeCriteriaCompareTheTimeOfDayOfTheStart()
        Dim subject = "search" & Unique()
        Dim morning = Visit(subject, New Date(2031, 6, 10, 9, 0, 0))
        Dim afternoon = Visit(subject, New Date(2031, 6, 3, 15, 0, 0))
        ' Only the time of day counts, so the criteria use 1 January 2000 while the rows lie in
        ' June 2031.
        Dim noon As Date? = New Date(2000, 1, 1, 12, 0, 0)

        Assert.Equal({afternoon}, Search(subject, pTime:=New DateCriteria(DateCriteriaType.After, noon, Nothing)))
        ' Between 8:00 and 9:00 includes the 9:00 start, so the upper bound is inclusive.
        Assert.Equal({morning}, Search(subject, pTime:=New DateCriteria(DateCriteriaType.Between, New Date(2000, 1, 1, 8, 0, 0), New Date(2000, 1, 1, 9, 0, 0))))
        ' Equal at 15:00 finds the afternoon row although it is on 3 June, a week before the
        ' morning one.
        Assert.Equal({afternoon}, Search(subject, pTime:=New DateCriteria(DateCriteriaType.Equal, New Date(2000, 1, 1, 15, 0, 0), Nothing)))
    End Sub

End Class

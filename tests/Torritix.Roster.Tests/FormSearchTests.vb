Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' FormSearch, opened as the program opens it: criteria typed into its editors, its bar items clicked, its grid read.
<Collection("Database")>
Public Class FormSearchTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own freshly opened
    ''' FormSearch, and Dispose closes it.
    ''' </summary>
    Private ReadOnly search As FormSearch = UiFixture.Open(Of FormSearch)()

    Public Sub Dispose() Implements IDisposable.Dispose
        search.Close()
    End Sub

    Private Function Control(ByVal pName As String) As Object
        Return UiFixture.Field(search, pName)
    End Function

    ''' <summary>Clicks Search; gives the ids in the grid that are among pIds.</summary>
    Private Function Found(ByVal ParamArray pIds() As Integer) As Integer()
        ' Found clicks Search and checks that the view shows every row of the data source. Other
        ' tests share the database, so Mine then keeps only the given ids.
        Control("SearchBarButtonItem").PerformClick()
        Assert.Equal(CType(Control("GridControlSearchResults").DataSource, IList).Count, Control("GridViewSearchList").RowCount)
        Return Mine(CType(Control("GridControlSearchResults").DataSource, IEnumerable).Cast(Of tbl_RosterAppointment), pIds)
    End Function

    ''' <summary>
    ''' pSet runs after the subject is set, so it adds customer, animal or employee fields to a
    ''' customer appointment.
    ''' </summary>
    Private Shared Function Visit(ByVal pSubject As String, ByVal pStart As Date, ByVal pSet As Action(Of tbl_RosterAppointment)) As Integer
        Return Appointment(AppointmentTypes.Customer, pStart, Sub(a)
                                                                  a.col_Subject = pSubject
                                                                  pSet(a)
                                                              End Sub)
    End Function

    <Fact>
    Public Sub SearchBySubjectAndEmployeeFillsTheGridAndResetEmptiesIt()
        Dim subject = "find" & Unique()
        Dim employee = Insert(New tbl_RosterEmployee With {.col_FirstName = "Sam", .col_LastName = "Search" & Unique()}).col_ID
        Dim start = Date.Today.AddDays(3).AddHours(10)
        Dim his = Visit(subject, start, Sub(a) a.col_EmployeeID = ResourceIds(employee))
        ' The same subject on another employee's id, so subject alone finds both rows and the
        ' employee criterion must drop this one.
        Dim other = Visit(subject, start, Sub(a) a.col_EmployeeID = ResourceIds(employee + 1))

        Control("SubjectTextEdit").EditValue = subject
        ' The grid's order is not pinned, so both sides are sorted before they are compared.
        Assert.Equal({his, other}.OrderBy(Function(i) i), Found(his, other).OrderBy(Function(i) i))
        Control("RadioButtonEmployeeResource").Checked = True
        Control("LookUpEditEmployee").EditValue = employee
        Assert.Equal({his}, Found(his, other))

        Control("ResetBarButtonItem").PerformClick()
        ' Reset must empty the grid and clear the subject editor.
        Assert.Null(Control("GridControlSearchResults").DataSource)
        Assert.True(String.IsNullOrEmpty(Control("SubjectTextEdit").Text))
    End Sub

    <Fact>
    Public Sub BetweenPickedInTheListEnablesTheSecondDateAndTime()
        For Each pair In {({"ComparationDateLookUpEdit", "Date2DateEdit"}), ({"ComparationTimeLookUpEdit", "Time2TimeEdit"})}
            Control(pair(0)).EditValue = DateCriteriaType.Between
            ' The editor's name is the assertion message, so a failure shows which of the two
            ' pairs failed.
            Assert.True(Control(pair(1)).Enabled, pair(1))
        Next
    End Sub

    <Fact>
    Public Sub AnAnimalTypedAndPickedLimitsTheSearchToItAndItsOwner()
        Dim subject = "find" & Unique()
        Dim name = "Zq" & Unique()
        Dim customer = DbFixture.Customer()
        Dim animal = Insert(New tbl_Animal With {.col_Name = name, .col_CustomerID = customer, .col_AnimalStatusID = 1}).col_ID
        Dim start = Date.Today.AddDays(3).AddHours(11)
        Dim its = Visit(subject, start, Sub(a)
                                            a.col_CustomerID = customer
                                            ' col_AnimalID holds an XML list of animal ids, so
                                            ' this appointment names the one new animal.
                                            a.col_AnimalID = "<Animals><Animal AnimalID=""" & animal & """/></Animals>"
                                        End Sub)
        Dim other = Visit(subject, start, Sub(a) a.col_CustomerID = DbFixture.Customer())

        Dim lookup = Control("SearchableGridLookUpEditAnimalAndOwner")
        Dim box = CType(UiFixture.Field(lookup, "Box"), TextBox)
        ' A number that is no animal's id, typed over a letter, finds nothing and is cleared again.
        box.Text = "x"
        box.Text = CStr(Integer.MaxValue)
        box.Text = ""
        ' The name is typed one letter at a time, as a user would type it. The "Zq" prefix plus a
        ' unique number narrows the offered rows to this animal alone.
        For i = 1 To name.Length
            box.Text = name.Substring(0, i)
        Next
        Dim offered = CType(lookup.Properties.DataSource, BindingSource).List.Cast(Of Object).ToList
        ' The offered rows are read by late binding on col_ID, since only their property is relied
        ' on.
        Assert.Equal({animal}, offered.Select(Function(r) CInt(CallByName(r, "col_ID", CallType.Get))))
        lookup.EditValue = animal
        Control("SubjectTextEdit").EditValue = subject

        Assert.Equal({its}, Found(its, other))
    End Sub

    <Fact>
    Public Sub DoubleClickingAResultOpensTheAppointmentsScreenAtItsDayAndTheEditor()
        Dim ui As New EditFormFixture
        Try
            Dim subject = "find" & Unique()
            Dim customer = DbFixture.Customer()
            Dim animal = Insert(New tbl_Animal With {.col_Name = "Rex", .col_CustomerID = customer, .col_AnimalStatusID = 1}).col_ID
            Dim start = Date.Today.AddDays(2).AddHours(14)
            Dim id = Visit(subject, start, Sub(a)
                                               a.col_CustomerID = customer
                                               a.col_AnimalID = "<Animals><Animal AnimalID=""" & animal & """/></Animals>"
                                               ' The row is on the fixture's employee, so the
                                               ' Appointments screen that the double-click opens
                                               ' can show and select it.
                                               a.col_EmployeeID = ResourceIds(ui.EmployeeID)
                                           End Sub)
            Control("SubjectTextEdit").EditValue = subject
            Assert.Equal({id}, Found(id))
            Dim shown As String = Nothing
            Dim screen As Appointments = Nothing

            ' WhileModal runs the private double-click handler with the grid view as sender. Once
            ' the editor shows, it records the subject, finds the second Appointments screen and
            ' cancels.
            ui.WhileModal(Sub() UiFixture.CallPrivate(search, "m_XtraHelp_DoubleClick", Control("GridViewSearchList"), 0, Nothing),
                          Sub(f)
                              shown = f.TextEditSubject.Text
                              ' The double-click opens another Appointments screen, and the
                              ' fixture's own screen is skipped to reach it.
                              screen = Application.OpenForms.OfType(Of Appointments).First(Function(a) a IsNot ui.Screen)
                              f.SimpleButtonCancel.PerformClick()
                          End Sub)

            Assert.Equal(subject, shown)
            Dim scheduler = CType(UiFixture.Field(screen, "SchedulerControl1"), SchedulerControl)
            Dim visible = scheduler.ActiveView.GetVisibleIntervals()
            ' The new screen must be at the appointment's day, with that appointment as its only
            ' selection.
            Assert.InRange(start, visible.Start, visible.End)
            Assert.Equal(id, CInt(scheduler.SelectedAppointments.Single().CustomFields("ID")))
            screen.Close()
        Finally
            ' Closes the fixture's screen even when an assertion fails.
            ui.Close()
        End Try
    End Sub

End Class

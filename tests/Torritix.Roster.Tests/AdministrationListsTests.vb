Imports DevExpress.XtraEditors
Imports System.Drawing
Imports DevExpress.XtraGrid.Views.Grid
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The Administration screen's list pages (employees, labels), the import from users and the import wizard,
' created as the screen creates them and driven through their own handlers.
<Collection("Database")>
Public Class AdministrationListsTests

    ''' <summary>
    ''' Creates a user for the import tests and returns its ID. When pDepartmentID has a value, a
    ''' tbl_UserAccountClient row ties the user to that department; without it the user has no
    ''' department row. First and last name are then written in a separate UPDATE after the insert,
    ''' so the row holds them as separate columns alongside the combined col_Name.
    ''' </summary>
    Private Shared Function User(ByVal pFirstName As String, ByVal pLastName As String, Optional ByVal pDepartmentID As Integer? = Nothing) As Integer
        Dim u = Insert(New tbl_User With {.col_Name = pFirstName & " " & pLastName})
        If pDepartmentID.HasValue Then Insert(New tbl_UserAccountClient With {.col_UserID = u.col_ID, .col_DepartmentID = pDepartmentID.Value})
        Using ctx As New TorriTixDataContext
            ' ExecuteCommand sends the {0}, {1} and {2} placeholders as command parameters, so the
            ' names are never spliced into the SQL text.
            ctx.ExecuteCommand("UPDATE tbl_Users SET col_FirstName = {0}, col_LastName = {1} WHERE col_ID = {2}", pFirstName, pLastName, u.col_ID)
        End Using
        Return u.col_ID
    End Function

    ''' <summary>
    ''' Simulates a real double-click. The test finds the seeded employee's row, scrolls it into
    ''' view, computes a point inside its first visible cell and hands that point to the list's own
    ''' handler. It then checks both the form that opens and the list after saving.
    ''' </summary>
    <Fact>
    Public Sub DoubleClickOnAnEmployeeRowOpensThatEmployeeAndTheListShowsWhatItSaved()
        Dim id = Employee(Sub(e) e.col_FirstName = "A" & Unique())
        Dim list = Hosted(New EmployeeListUserControl())
        list.RefreshData()
        UiFixture.Pump()
        Dim view = CType(UiFixture.Field(list, "EmployeeGridView"), GridView)
        ' Single fails the test if RefreshData did not load the employee, or loaded it twice.
        Dim handle = Enumerable.Range(0, view.DataRowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "col_ID")) = id)
        Dim grid = CType(UiFixture.Field(view.GridControl, "Grid"), DataGridView)
        ' GetCellDisplayRectangle returns an empty rectangle for a row that is not on screen, so
        ' the row is scrolled to the top first.
        grid.FirstDisplayedScrollingRowIndex = handle
        Dim cell = grid.GetCellDisplayRectangle(grid.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index, handle, False)
        ' The point is 2 pixels inside the cell's corner. It is converted from the inner grid's
        ' client coordinates through screen coordinates into the GridControl's client coordinates,
        ' which is the point passed to DoRowDoubleClick.
        Dim pt = view.GridControl.PointToClient(grid.PointToScreen(New Point(cell.X + 2, cell.Y + 2)))

        Dim opened As String = Nothing
        ' The callback returns False for any form other than EmployeeForm. It reads the first name
        ' the form opened with, changes the last name and saves through the form's own button
        ' handler.
        WhileModal(Sub() UiFixture.CallPrivate(list, "DoRowDoubleClick", view, pt),
                   Function(f)
                       If Not TypeOf f Is EmployeeForm Then Return False
                       opened = CType(UiFixture.Field(f, "TextEditEmployeeFirstName"), Control).Text
                       CType(UiFixture.Field(f, "TextEditEmployeeLastName"), Control).Text = "Saved" & id
                       UiFixture.CallPrivate(f, "SaveEmployeeBarButtonItem_ItemClick", Nothing, Nothing)
                       Return True
                   End Function)
        ' The same row handle must now show the saved last name, so the list refreshed after the
        ' form closed.
        Assert.Equal("Saved" & id, view.GetRowCellValue(handle, "col_LastName"))
        list.FindForm().Dispose()

        Using ctx As New TorriTixDataContext
            ' The opened form showed this employee's first name, so the double-click reached the
            ' intended row.
            Assert.Equal(ctx.tbl_RosterEmployees.Single(Function(e) e.col_ID = id).col_FirstName, opened)
        End Using
    End Sub

    ''' <summary>
    ''' One label is referenced by an appointment and one is not. Deleting the used one must only
    ''' warn. Deleting the unused one must ask once and, when answered Yes, set col_Deleted.
    ''' </summary>
    <Fact>
    Public Sub DeletingAnUnusedLabelMarksItDeletedAndALabelInUseIsKept()
        ' The same number is both the label's col_LabelID and the appointment's col_Label, so the
        ' reference goes by label ID, not by row ID.
        Dim usedID = Unique()
        Dim used = "Used " & usedID
        Dim unused = "Unused " & Unique()
        Insert(New tbl_RosterLabel With {.col_DisplayName = used, .col_LabelID = usedID, .col_Predefined = False, .col_Deleted = False, .col_AppointmentTypeID = 0, .col_Color = -1})
        Insert(New tbl_RosterLabel With {.col_DisplayName = unused, .col_LabelID = Unique(), .col_Predefined = False, .col_Deleted = False, .col_AppointmentTypeID = 0, .col_Color = -1})
        Appointment(AppointmentTypes.Customer, New Date(2032, 4, 1, 9, 0, 0), Sub(a) a.col_Label = usedID)
        Dim labels = Hosted(New LabelsUserControl())
        Dim view = CType(UiFixture.Field(labels, "GridViewLabels"), GridView)
        ' Single throws unless exactly one grid row carries the display name, so the Unique
        ' suffixes keep other tests' labels out of the match.
        Dim focus = Sub(name As String) view.FocusedRowHandle = Enumerable.Range(0, view.DataRowCount).Single(Function(h) CStr(view.GetRowCellValue(h, "col_DisplayName")) = name)

        focus(used)
        ' Answering returns the texts of the dialogs shown during the call. Exactly one is
        ' expected, the warning, answered OK.
        Assert.Equal({Res("WarningMessage")}, UiFixture.Answering(DialogResult.OK, Sub() UiFixture.CallPrivate(labels, "DeleteLabel")))
        focus(unused)
        ' Exactly one dialog, the confirmation, answered Yes.
        Assert.Single(UiFixture.Answering(DialogResult.Yes, Sub() UiFixture.CallPrivate(labels, "DeleteLabel")))
        labels.FindForm().Dispose()
        Using ctx As New TorriTixDataContext
            Assert.Equal(False, ctx.tbl_RosterLabels.Single(Function(l) l.col_DisplayName = used).col_Deleted)
            Assert.Equal(True, ctx.tbl_RosterLabels.Single(Function(l) l.col_DisplayName = unused).col_Deleted)
        End Using
    End Sub

    ''' <summary>
    ''' Two users share a department, but only one is marked for import. Only that one may become an
    ''' employee, linked to the department.
    ''' </summary>
    <Fact>
    Public Sub SelectedUsersAreImportedAsEmployeesOfTheirDepartment()
        Dim dept = Department()
        Dim chosen = User("Ida", "Chosen" & Unique(), dept.col_ID)
        Dim notChosen = User("Ove", "Left" & Unique(), dept.col_ID)
        Dim form = ListsFixture.Shown(New EmployeeImportFromUsers())
        Dim view = CType(UiFixture.Field(form, "GridView1"), GridView)
        Dim row = Enumerable.Range(0, view.DataRowCount).Select(Function(h) CType(view.GetRow(h), usp_RosterGetUsersWithDepartmentsResult)).Single(Function(u) u.col_ID = chosen)
        ' The flag is set on the row object bound to the grid, not through a grid cell.
        row.ImportThisUser = True
        ' The other user must be listed, so its absence afterwards comes from not being selected
        ' rather than from being filtered out.
        Assert.Contains(Enumerable.Range(0, view.DataRowCount), Function(h) CType(view.GetRow(h), usp_RosterGetUsersWithDepartmentsResult).col_ID = notChosen)

        UiFixture.CallPrivate(form, "BarButtonItemimportSelected_ItemClick", Nothing, Nothing)

        Using ctx As New TorriTixDataContext
            Dim imported = ctx.tbl_RosterEmployees.Single(Function(e) e.col_RefUserID = chosen)
            ' CStr turns the Booleans into "False" and "True". The imported employee is active and
            ' usable in appointments.
            Assert.Equal({"Ida", "False", "True"}, {imported.col_FirstName, CStr(imported.col_Inactivated), CStr(imported.col_UseInAppointments)})
            Assert.Equal({dept.col_ID}, imported.tbl_RosterEmployeeDepartments.Select(Function(d) d.col_DepartmentID).ToArray)
            Assert.False(ctx.tbl_RosterEmployees.Any(Function(e) e.col_RefUserID = notChosen))
        End Using
    End Sub

    ''' <summary>
    ''' Walks the wizard by setting SelectedPageIndex: page 1 selects users as employee or function,
    ''' page 2 sets the start date, page 3 reviews and page 4 imports.
    ''' </summary>
    <Fact>
    Public Sub TheWizardImportsUsersAndCopiesTimeReservationsFromTheDate()
        Dim dept = Department()
        Dim asEmployee = User("Anna Maria", "Berg" & Unique(), dept.col_ID)
        Dim asFunction = User("Surgery", "Room" & Unique(), dept.col_ID)
        Dim oldUser = Unique()
        ' col_OldID ties this employee to the reservations whose col_TimeReservationUserID is
        ' oldUser.
        Dim employeeID = ListsFixture.Employee(Sub(e) e.col_OldID = oldUser)
        Dim subject = "Reservation " & Unique()
        Dim from = New Date(2034, 1, 1)
        ' Only this reservation, three days after the date and carrying the user, is expected to
        ' become an appointment.
        Dim copied = Insert(New tbl_TimeReservation With {.col_Start = from.AddDays(3).AddHours(9), .col_End = from.AddDays(3).AddHours(10), .col_Subject = subject, .col_TimeReservationUserID = oldUser})
        ' Ends exactly at the start date and starts an hour before it, so it is expected to stay
        ' behind.
        Dim before = Insert(New tbl_TimeReservation With {.col_Start = from.AddHours(-1), .col_End = from, .col_Subject = subject, .col_TimeReservationUserID = oldUser})
        ' Has no reservation user, so no employee can be found for it.
        Dim noUser = Insert(New tbl_TimeReservation With {.col_Start = from.AddDays(4), .col_End = from.AddDays(4).AddHours(1), .col_Subject = subject})

        Dim wizard = ListsFixture.Shown(New ImportWizard())
        Dim control = CType(UiFixture.Field(wizard, "WizardControl1"), DevExpress.XtraWizard.WizardControl)
        control.SelectedPageIndex = 1
        Dim view = CType(UiFixture.Field(wizard, "GridViewUserSelect"), GridView)
        Dim handleOf = Function(id As Integer) Enumerable.Range(0, view.DataRowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "UserID")) = id)
        view.SetRowCellValue(handleOf(asEmployee), "IsEmployee", True)
        view.SetRowCellValue(handleOf(asFunction), "IsFunction", True)
        control.SelectedPageIndex = 2
        CType(UiFixture.Field(wizard, "DateEditImportDataFrom"), DevExpress.XtraEditors.DateEdit).DateTime = from
        control.SelectedPageIndex = 3
        control.SelectedPageIndex = 4
        ' Pump lets queued UI work from the page change finish before DataImported is read.
        UiFixture.Pump()
        Assert.True(wizard.DataImported)
        wizard.Dispose()

        Using ctx As New TorriTixDataContext
            Dim e = ctx.tbl_RosterEmployees.Single(Function(r) r.col_RefUserID = asEmployee)
            Assert.Equal("Anna Maria", e.col_FirstName)
            Assert.Equal({dept.col_ID}, e.tbl_RosterEmployeeDepartments.Select(Function(d) d.col_DepartmentID).ToArray)
            Dim f = ctx.tbl_RosterFunctions.Single(Function(r) r.col_ImportedUserID = asFunction)
            Assert.Equal(dept.col_ID, f.col_DepartmentID)
            ' A user marked as a function becomes a function row and no employee row.
            Assert.False(ctx.tbl_RosterEmployees.Any(Function(r) r.col_RefUserID = asFunction))

            Dim appointments = ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = subject).ToList
            Assert.Equal({from.AddDays(3).AddHours(9)}, appointments.Select(Function(a) a.col_StartDate).ToArray)
            ' The appointment stores the employee in the ResourceIds form of its ID.
            Assert.Equal(ResourceIds(employeeID), appointments.Single.col_EmployeeID)
            ' GetValueOrDefault reads a null import flag as False, so untouched reservations
            ' compare as False.
            Dim flags = ctx.tbl_TimeReservations.Where(Function(t) t.col_Subject = subject).ToDictionary(Function(t) t.col_ID, Function(t) t.col_IsImportedToRoster.GetValueOrDefault)
            Assert.Equal({True, False, False}, {flags(copied.col_ID), flags(before.col_ID), flags(noUser.col_ID)})
        End Using
    End Sub

    ''' <summary>
    ''' With two users as employees, one as a function and three reservations from the date, the
    ''' review text on page 3 must report those counts. Finally disposes the wizard even when the
    ''' assertion fails.
    ''' </summary>
    <Fact>
    Public Sub TheImportWizardsReviewHoldsTheCounts()
        Dim dept = ListsFixture.Department()
        Dim users = {"Ada", "Bo", "Cy"}.Select(Function(n)
                                                  Dim u = Insert(New tbl_User With {.col_Name = n & " Import" & Unique()})
                                                  Insert(New tbl_UserAccountClient With {.col_UserID = u.col_ID, .col_DepartmentID = dept.col_ID})
                                                  Return u.col_ID
                                              End Function).ToArray
        Dim oldUser = Unique()
        ListsFixture.Employee(Sub(e) e.col_OldID = oldUser)
        Dim from = New Date(2040, 1, 1)
        ' Days 1 to 3 at 09:00 all fall after the date, so all three are counted as appointments
        ' to import.
        For d = 1 To 3
            Insert(New tbl_TimeReservation With {.col_Start = from.AddDays(d).AddHours(9), .col_End = from.AddDays(d).AddHours(10), .col_TimeReservationUserID = oldUser})
        Next

        Dim wizard = ListsFixture.Shown(New ImportWizard())
        Try
            Dim control = CType(UiFixture.Field(wizard, "WizardControl1"), DevExpress.XtraWizard.WizardControl)
            control.SelectedPageIndex = 1
            Dim view = CType(UiFixture.Field(wizard, "GridViewUserSelect"), DevExpress.XtraGrid.Views.Grid.GridView)
            Dim handleOf = Function(id As Integer) Enumerable.Range(0, view.DataRowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "UserID")) = id)
            view.SetRowCellValue(handleOf(users(0)), "IsEmployee", True)
            view.SetRowCellValue(handleOf(users(1)), "IsEmployee", True)
            view.SetRowCellValue(handleOf(users(2)), "IsFunction", True)
            control.SelectedPageIndex = 2
            CType(UiFixture.Field(wizard, "DateEditImportDataFrom"), DateEdit).DateTime = from
            control.SelectedPageIndex = 3
            ' Lines are joined with vbLf, and the date uses ToShortDateString, so the expected
            ' text follows the current culture.
            Assert.Equal("Functions to import: 1. Employees to import: 2. Their appointments are imported from " & from.ToShortDateString & "." & vbLf &
                         "Functions with a department: 1. Employees with a department: 2." & vbLf & "Appointments to import: 3.",
                         CType(UiFixture.Field(wizard, "LabelControlReview"), LabelControl).Text)
        Finally
            wizard.Dispose()
        End Try
    End Sub

End Class

Imports System.Drawing
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The Settings page's labels grid (a label typed into its new item row) and the Roster page's work assignment report.
<Collection("Database")>
Public Class LabelsAndWorkAssignmentTests

    ''' <summary>The labels control as the Settings page places it, with one label of its own to move to.</summary>
    Private Shared Function LabelsGrid(ByRef pView As GridView) As DataGridView
        ' Adds a label that is not predefined and not deleted, with a fresh id, so the grid holds
        ' an existing row that focus can be moved to from the new item row.
        Insert(New tbl_RosterLabel With {.col_DisplayName = "Other " & Unique(), .col_LabelID = Unique(), .col_Predefined = False, .col_Deleted = False, .col_AppointmentTypeID = 0, .col_Color = -1})
        ' The GridView comes back through pView so that tests can read column errors and set cell
        ' values on it, while the DataGridView the user clicks is taken from the grid control's
        ' own "Grid" field.
        pView = CType(UiFixture.Field(Hosted(New LabelsUserControl()), "GridViewLabels"), GridView)
        Return CType(UiFixture.Field(pView.GridControl, "Grid"), DataGridView)
    End Function

    ''' <summary>The user clicks a cell (pRow -1: the new item row), and types pText into it if given.</summary>
    Private Shared Sub Cell(ByVal pGrid As DataGridView, ByVal pRow As Integer, ByVal pField As String, Optional ByVal pText As String = Nothing)
        ' Each DataGridView column carries its GridColumn in Tag, and the column is found by that
        ' column's FieldName; Single throws when no column, or more than one, has the field.
        Dim col = pGrid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) CType(c.Tag, GridColumn).FieldName = pField).Index
        ' Setting CurrentCell moves the focus, so it also leaves the row focused before, and that
        ' is what makes the grid validate and save that row.
        pGrid.CurrentCell = pGrid.Rows(If(pRow < 0, pGrid.NewRowIndex, pRow)).Cells(col)
        UiFixture.Pump(50)
        If pText Is Nothing Then Return
        ' BeginEdit(True) selects the whole cell content, so the text set on the editing control
        ' replaces it; the value only reaches the row once the cell is left.
        pGrid.BeginEdit(True)
        pGrid.EditingControl.Text = pText
    End Sub

    <Fact>
    Public Sub ALabelTypedIntoTheNewRowIsSavedWithItsNameAndColourWhenTheRowIsLeft()
        Dim view As GridView = Nothing
        Dim grid = LabelsGrid(view)
        Dim name = "New label " & Unique()
        ' This leaves a gap in the ids: with 5 labels the gap label gets id 7 and the count
        ' becomes 6, so an id taken as count + 1 would be 7 again and the check below would find
        ' two rows.
        Using ctx As New TorriTixDataContext
            ' A gap in the label ids: the next free id is above the number of labels.
            DbFixture.Insert(New tbl_RosterLabel With {.col_LabelID = ctx.tbl_RosterLabels.Count() + 2, .col_DisplayName = "Gap " & Unique(), .col_Deleted = False})
        End Using

        Cell(grid, -1, "col_DisplayName", name)
        ' Stays on the new row (CurrentCell.RowIndex is now that row), so the row is not yet left
        ' and stays unsaved.
        Cell(grid, grid.CurrentCell.RowIndex, "col_Color")
        ' The pick is posted on the view, since the colour editor is not driven through the
        ' DataGridView.
        view.SetFocusedRowCellValue("col_Color", Color.Red.ToArgb) ' the colour editor posts its pick
        ' Moving to row 0 leaves the new row, which is the point at which the test expects the
        ' label to be saved.
        Cell(grid, 0, "col_DisplayName")
        grid.FindForm().Dispose()

        Using ctx As New TorriTixDataContext
            Dim saved = ctx.tbl_RosterLabels.Single(Function(l) l.col_DisplayName = name)
            ' Colour is the value posted above, while the appointment type 0 and the false Deleted
            ' and Predefined flags were never typed, so they come from the grid's defaults for a
            ' new row.
            Assert.Equal({Color.Red.ToArgb, 0}, {saved.col_Color.Value, saved.col_AppointmentTypeID.Value})
            Assert.Equal({False, False}, {saved.col_Deleted.Value, saved.col_Predefined})
            Assert.NotNull(saved.col_LabelID)
            Assert.Equal(1, ctx.tbl_RosterLabels.Count(Function(l) l.col_LabelID = saved.col_LabelID))
        End Using
    End Sub

    <Fact>
    Public Sub ALabelNameMustBeGivenAndAtMost50CharactersOrTheRowKeepsTheFocusUnsaved()
        Dim view As GridView = Nothing
        Dim grid = LabelsGrid(view)
        ' The unique prefix is padded with x and cut back, so the name is exactly 50 characters
        ' long and belongs to this run only.
        Dim fifty = (Unique() & New String("x"c, 50)).Substring(0, 50)
        ' Types pText into a row, then tries to leave it for row 0, and reports the name column's
        ' error, the DataGridView's current row and the view's focused row, so a refusal shows as
        ' all three staying put.
        Dim refusal = Function(pRow As Integer, pText As String) As String()
                          Cell(grid, pRow, "col_DisplayName", pText)
                          Cell(grid, 0, "col_DisplayName")
                          Return {view.GetColumnError(view.Columns("col_DisplayName")), CStr(grid.CurrentCell.RowIndex), CStr(view.FocusedRowHandle)}
                      End Function

        Dim tooLong = refusal(-1, fifty & "y")
        ' After the 51-character attempt the new row is the last data row, and both the grid and
        ' the view are expected to stay on it.
        Dim row = CStr(view.DataRowCount - 1)
        Assert.Equal({Res("DisplayNameLenght"), row, row}, tooLong)
        Assert.Equal({Res("DisplayNameMissing"), row, row}, refusal(CInt(row), ""))
        ' A name of exactly 50 characters is accepted, so leaving the row now works and the
        ' current row becomes 0.
        Assert.Equal("0", refusal(CInt(row), fifty)(1))
        grid.FindForm().Dispose()

        Using ctx As New TorriTixDataContext
            ' StartsWith also catches a saved 51-character name, so the single expected element
            ' shows that only the 50-character version was stored.
            Assert.Equal({fifty}, ctx.tbl_RosterLabels.Where(Function(l) l.col_DisplayName.StartsWith(fifty)).Select(Function(l) l.col_DisplayName).ToArray)
        End Using
    End Sub

    ''' <summary>A roster entry of an employee in the given functions, from pStart for pHours.</summary>
    Private Shared Function Entry(ByVal pEmployee As Integer, ByVal pFunctions As Integer(), ByVal pStart As Date, ByVal pHours As Double, Optional ByVal pSet As Action(Of tbl_RosterAppointment) = Nothing) As Integer
        ' The end is the start plus pHours (9:00 with 3.5 gives 12:30); pSet runs last, so a
        ' caller can overwrite any field set here.
        Return Appointment(AppointmentTypes.Roster, pStart, Sub(a)
                                                                a.col_EmployeeID = ResourceIds(pEmployee)
                                                                a.col_FunctionID = ResourceIds(pFunctions)
                                                                a.col_EndDate = pStart.AddHours(pHours)
                                                                If pSet IsNot Nothing Then pSet(a)
                                                            End Sub)
    End Function

    <Fact>
    Public Sub TheWorkAssignmentReportShowsTheRosterHoursOfTheChosenClinicsEmployeesPerFunction()
        ' Consern, clinic, department and function are chained, so that choosing the consern in
        ' the report form reaches this employee through the employee's function link.
        Dim consern = Insert(New tbl_Consern With {.col_Consern = "Consern " & Unique()})
        Dim clinic = Insert(New tbl_Clinic With {.col_Clinic = "Clinic " & Unique(), .col_ConsernID = consern.col_ID})
        Dim dept = Insert(New tbl_Department With {.col_Department = "Dept " & Unique(), .col_ClinicID = clinic.col_ID})
        Dim fn = RosterFunction(dept.col_ID)
        Dim id = Employee()
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = fn})
        Dim day = New Date(Today.Year, Today.Month, 10, 9, 0, 0)
        ' The two entries, of 3.5 and 1 hours, fall on the 10th and 11th of the current month, so
        ' the report is expected to show 4.5 in the function's column.
        Entry(id, {fn}, day, 3.5)
        Entry(id, {fn}, day.AddDays(1), 1)
        Dim fnName As String, fullName As String
        Using ctx As New TorriTixDataContext
            ' The grid's row shows the employee's FullName and its columns are named after the
            ' functions, so both names are read from the database for the lookups below.
            fnName = ctx.tbl_RosterFunctions.Single(Function(f) f.col_ID = fn).col_Name
            fullName = ctx.tbl_RosterEmployees.Single(Function(e) e.col_ID = id).FullName
        End Using

        Dim admin = UiFixture.Open(Of Administration)()
        Dim shown As Object() = Nothing
        ' The click handler is called directly with no sender or arguments, while WhileModal's
        ' timer hands over each form that appears.
        WhileModal(Sub() UiFixture.CallPrivate(admin, "BarButtonItemWorkAssignmentReport_ItemClick", Nothing, Nothing),
                   Function(f)
                       ' Returning False leaves any other form open and unmarked, so a later tick
                       ' can still offer it.
                       If Not TypeOf f Is EmployeesWorkAssignmentsReportForm Then Return False
                       Dim clinics = CType(UiFixture.Field(f, "ComboBoxEditClinics"), ComboBoxEdit)
                       ' The item is matched by id rather than by reference, since the combo box
                       ' holds its own loaded tbl_Consern objects.
                       clinics.EditValue = clinics.Properties.Items.OfType(Of tbl_Consern).Single(Function(c) c.col_ID = consern.col_ID)
                       Dim view = CType(UiFixture.Field(f, "GridViewEmployees"), GridView)
                       ' The values are read before the form is closed, while the view is still
                       ' bound.
                       shown = {view.DataRowCount, view.GetRowCellValue(0, "FullName"), view.GetRowCellValue(0, fnName)}
                       f.Close()
                       Return True
                   End Function)
        admin.Dispose()

        Assert.Equal({1, fullName, 4.5D}, shown)
    End Sub

    <Fact>
    Public Sub AssignedHoursCountEachOccurrenceOfASeriesAndAnEntryInTwoFunctionsForBothOnItsDay()
        ' The employee has 3.5 hours in f1 on the first day and a 2-hour entry in both f1 and f2
        ' on the next day; the other employee's 8 hours are outside the employee list the report
        ' is given.
        Dim dept = Department()
        Dim f1 = RosterFunction(dept.col_ID)
        Dim f2 = RosterFunction(dept.col_ID)
        Dim id = Employee()
        Dim day = New Date(2036, 5, 12, 9, 0, 0)
        Entry(id, {f1}, day, 3.5)
        Entry(id, {f1, f2}, day.AddDays(1).AddHours(4), 2)
        Entry(Employee(), {f1}, day, 8)
        ' The series starts the day before at 8:00 and has 3 daily one-hour occurrences, so only
        ' those on the first and second report days fall in the range.
        Dim start = day.AddDays(-1).AddHours(-1)
        Dim rule As New RecurrenceInfo With {.Start = start, .Type = RecurrenceType.Daily, .Range = RecurrenceRange.OccurrenceCount, .OccurrenceCount = 3}
        Entry(id, {f2}, start, 1, Sub(a)
                                       a.col_Type = 1
                                       a.col_RecurrenceStart = start
                                       a.col_RecurrenceEnd = start.AddDays(3)
                                       a.col_RecurrenceInfo = rule.ToXml()
                                   End Sub)
        Dim data As DataSet
        Using ctx As New TorriTixDataContext
            ' The report covers three days, starting on the first day, with functions ordered by
            ' id, so f1 is row 0 and f2 is row 1.
            Dim report As New EmployeesWorkAssignmentsReport(day.Date, day.Date.AddDays(2), ctx.tbl_RosterEmployees.Where(Function(e) e.col_ID = id).ToList,
                                                             ctx.tbl_RosterFunctions.Where(Function(f) f.col_ID = f1 OrElse f.col_ID = f2).OrderBy(Function(f) f.col_ID).ToList)
            data = report.GetEmployeeWorkAssignment(False)
        End Using

        ' Day columns are keyed by each date's short date string, in the order of the days.
        Dim days = Enumerable.Range(0, 3).Select(Function(d) day.Date.AddDays(d).ToShortDateString).ToList
        ' Takes the three day columns in order, then SUM where the table has it; the Employees
        ' table is read without it.
        Dim hours = Function(r As DataRow) days.Select(Function(d) r(d)).Concat(If(r.Table.Columns.Contains("SUM"), {r("SUM")}, {})).ToArray
        Dim rows = data.Tables("Functions").Rows.Cast(Of DataRow).ToList
        ' f1 has 3.5 on the first day, 2 on the second and no value (DBNull, not 0) on the third,
        ' for a SUM of 5.5; f2 has the occurrence's 1, then 2 + 1 = 3, for a SUM of 4.
        Assert.Equal({3.5D, 2D, DBNull.Value, 5.5D}, hours(rows(0)))
        Assert.Equal({1D, 3D, DBNull.Value, 4D}, hours(rows(1)))
        ' The employee's second day is 5, not 3, because the two-function entry counts once for
        ' each function: 2 + 2 + 1.
        Assert.Equal({4.5D, 5D, DBNull.Value}, hours(data.Tables("Employees").Rows(0)))
    End Sub

End Class

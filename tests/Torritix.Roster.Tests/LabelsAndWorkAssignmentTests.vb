Imports System.Drawing
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Torritix.Data

' The Settings page's labels grid (a label typed into its new item row) and the Roster page's work assignment report.
<Collection("Database")>
Public Class LabelsAndWorkAssignmentTests

    ''' <summary>The labels control as the Settings page places it, with one label of its own to move to.</summary>
    Private Shared Function LabelsGrid(ByRef pView As GridView) As DataGridView
        Insert(New tbl_RosterLabel With {.col_DisplayName = "Other " & Unique(), .col_LabelID = Unique(), .col_Predefined = False, .col_Deleted = False, .col_AppointmentTypeID = 0, .col_Color = -1})
        pView = CType(UiFixture.Field(Hosted(New LabelsUserControl()), "GridViewLabels"), GridView)
        Return CType(UiFixture.Field(pView.GridControl, "Grid"), DataGridView)
    End Function

    ''' <summary>The user clicks a cell (pRow -1: the new item row), and types pText into it if given.</summary>
    Private Shared Sub Cell(ByVal pGrid As DataGridView, ByVal pRow As Integer, ByVal pField As String, Optional ByVal pText As String = Nothing)
        Dim col = pGrid.Columns.Cast(Of DataGridViewColumn).Single(Function(c) CType(c.Tag, GridColumn).FieldName = pField).Index
        pGrid.CurrentCell = pGrid.Rows(If(pRow < 0, pGrid.NewRowIndex, pRow)).Cells(col)
        UiFixture.Pump(50)
        If pText Is Nothing Then Return
        pGrid.BeginEdit(True)
        pGrid.EditingControl.Text = pText
    End Sub

    <Fact>
    Public Sub ALabelTypedIntoTheNewRowIsSavedWithItsNameAndColourWhenTheRowIsLeft()
        Dim view As GridView = Nothing
        Dim grid = LabelsGrid(view)
        Dim name = "New label " & Unique()

        Cell(grid, -1, "col_DisplayName", name)
        Cell(grid, grid.CurrentCell.RowIndex, "col_Color")
        view.SetFocusedRowCellValue("col_Color", Color.Red.ToArgb)
        Cell(grid, 0, "col_DisplayName")
        grid.FindForm().Dispose()

        Using ctx As New TorriTixDataContext
            Dim saved = ctx.tbl_RosterLabels.Single(Function(l) l.col_DisplayName = name)
            Assert.Equal({Color.Red.ToArgb, 0}, {saved.col_Color.Value, saved.col_AppointmentTypeID.Value})
            Assert.Equal({False, False}, {saved.col_Deleted.Value, saved.col_Predefined})
            Assert.NotNull(saved.col_LabelID)
        End Using
    End Sub

    <Fact>
    Public Sub ALabelNameMustBeGivenAndAtMost50CharactersOrTheRowKeepsTheFocusUnsaved()
        Dim view As GridView = Nothing
        Dim grid = LabelsGrid(view)
        Dim fifty = (Unique() & New String("x"c, 50)).Substring(0, 50)
        Dim refusal = Function(pRow As Integer, pText As String) As String()
                          Cell(grid, pRow, "col_DisplayName", pText)
                          Cell(grid, 0, "col_DisplayName")
                          Return {view.GetColumnError(view.Columns("col_DisplayName")), CStr(grid.CurrentCell.RowIndex), CStr(view.FocusedRowHandle)}
                      End Function

        Dim tooLong = refusal(-1, fifty & "y")
        Dim row = CStr(view.DataRowCount - 1)
        Assert.Equal({Res("DisplayNameLenght"), row, row}, tooLong)
        Assert.Equal({Res("DisplayNameMissing"), row, row}, refusal(CInt(row), ""))
        Assert.Equal("0", refusal(CInt(row), fifty)(1))
        grid.FindForm().Dispose()

        Using ctx As New TorriTixDataContext
            Assert.Equal({fifty}, ctx.tbl_RosterLabels.Where(Function(l) l.col_DisplayName.StartsWith(fifty)).Select(Function(l) l.col_DisplayName).ToArray)
        End Using
    End Sub

End Class

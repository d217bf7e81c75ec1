' Lists the roster functions in a grid, with department and employee lookup columns, and shades
' inactivated rows. A double-click on a row opens that function's edit form as a dialog. When the
' form closes, the grid is reloaded from a fresh data context with the focused position kept. The
' control disposes of the context it holds when it is disposed.
Imports Torritix.Data
Public Class FunctionsListUserControl

    Private mContext As New TorriTixDataContext

    Private Sub LoadFunctions()
        ' Sorting on col_Inactivated first puts active rows (False) before inactivated ones, and
        ' each group is ordered by name.
        GridControlFunctions.DataSource = mContext.tbl_RosterFunctions.OrderBy(Function(f) f.col_Inactivated).ThenBy(Function(f) f.col_Name)
        RepositoryItemLookUpEditDepartment.DataSource = mContext.tbl_Departments.OrderBy(Function(f) f.col_Department)
        RepositoryItemLookUpEditDepartment.DisplayMember = "col_Department"
        RepositoryItemLookUpEditDepartment.ValueMember = "col_ID"
        RepositoryItemLookUpEditEmployees.DataSource = mContext.tbl_RosterEmployees
        RepositoryItemLookUpEditDelegate.DataSource = mContext.tbl_RosterEmployees
        RepositoryItemLookUpEditDelegate.DisplayMember = "FullName"

    End Sub

    Public Sub RefreshData()
        ' This is a position handle, not a record key, so after a reload the focus lands on the
        ' same position even if the rows there have changed.
        Dim row As Integer = FunctionsView.FocusedRowHandle
        ' A new context reads the rows again, so what the edit form saved is shown.
        mContext = New TorriTixDataContext()
        LoadFunctions()
        FunctionsView.FocusedRowHandle = row
    End Sub

#Region "Grid"

    Private Sub FunctionsView_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles FunctionsView.DoubleClick
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        Dim pt As Point = view.GridControl.PointToClient(Control.MousePosition)
        DoRowDoubleClick(view, pt)
    End Sub

    Private Sub DoRowDoubleClick(ByVal view As DevExpress.XtraGrid.Views.Grid.GridView, ByVal pt As Point)
        Dim info As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = view.CalcHitInfo(pt)
        ' Clicks on headers, empty space or other non-row areas fail this test, so nothing opens.
        If info.InRow OrElse info.InRowCell Then
            Dim functionID As Integer = CInt(view.GetRowCellValue(info.RowHandle, "col_ID"))
            Using form As New FunctionForm(functionID)
                form.ShowDialog(Me.FindForm())
                ' This runs however the dialog was closed.
                RefreshData()
            End Using
        End If
    End Sub

    Private Sub FunctionsView_RowStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles FunctionsView.RowStyle
        Dim View As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Negative handles belong to group or special rows, which have no tbl_RosterFunction
        ' behind them.
        If e.RowHandle < 0 Then Return
        Dim row As tbl_RosterFunction = CType(View.GetRow(e.RowHandle), tbl_RosterFunction)

        If row.col_Inactivated = True Then
            e.Appearance.BackColor = System.Drawing.Color.Silver
            e.Appearance.BackColor2 = System.Drawing.Color.White
        End If

    End Sub

#End Region

    Private Sub FunctionsListUserControl_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        If mContext IsNot Nothing Then
            mContext.Dispose()
        End If
    End Sub

End Class

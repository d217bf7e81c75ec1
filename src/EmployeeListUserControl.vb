' Lists roster employees in a DevExpress grid, with lookup editors that turn stored IDs into
' function, user, department and employee names, all fed by one data context. Double-clicking a
' row opens an EmployeeForm for that employee as a modal dialog. When the dialog closes,
' RefreshData builds a new context and rebinds the grid and lookups. Inactivated employees are
' drawn in a silver shade, and the current context is disposed with the control.
Imports DevExpress.Utils
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Torritix.Data
Imports Torritix.YellowPages
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Public Class EmployeeListUserControl

    ''' <summary>
    ''' One context feeds the grid and every lookup; RefreshData replaces it and the Disposed
    ''' handler disposes whichever one is current.
    ''' </summary>
    Private mContext As TorriTixDataContext = New TorriTixDataContext()

    Private Sub LoadEmployees()
        ' Ordering by the Boolean col_Inactivated puts False before True, so active employees come
        ' first, each group sorted by first name.
        GridControlEmployee.DataSource = mContext.tbl_RosterEmployees. _
                   OrderBy(Function(f) f.col_Inactivated). _
                   ThenBy(Function(f) f.col_FirstName)

        FunctionRepositoryItemGridLookUpEdit.DataSource = mContext.tbl_RosterFunctions.OrderBy(Function(f) f.col_Name)
        FunctionRepositoryItemGridLookUpEdit.DisplayMember = "col_Name"
        ' The grid cell holds the function's col_ID, and the editor shows the matching col_Name.
        FunctionRepositoryItemGridLookUpEdit.ValueMember = "col_ID"

        RepositoryItemLookUpEditRefUserID.DataSource = mContext.tbl_Users.OrderBy(Function(f) f.col_Name)
        RepositoryItemLookUpEditRefUserID.DisplayMember = "col_Name"
        RepositoryItemLookUpEditRefUserID.ValueMember = "col_ID"

        RepositoryItemLookUpEditDepartments.DataSource = mContext.tbl_Departments
        RepositoryItemLookUpEditDepartmentID.DataSource = mContext.tbl_Departments. _
            OrderBy(Function(e) e.col_Department)
        RepositoryItemLookUpEditDepartmentID.DisplayMember = "col_Department"

        RepositoryItemLookUpEditDelegees.DataSource = mContext.tbl_RosterEmployees
        RepositoryItemLookUpEditDelegees.DisplayMember = "FullName"
    End Sub

    Public Sub RefreshData()
        ' Only the row position is kept, not the employee: if an employee is inactivated and sorts
        ' to the end, focus lands on whoever now holds that position.
        Dim focusedRowHandle As Integer = EmployeeGridView.FocusedRowHandle
        ' A new context reads the rows again, so what the edit form saved is shown.
        mContext = New TorriTixDataContext()
        LoadEmployees()
        EmployeeGridView.FocusedRowHandle = focusedRowHandle
    End Sub


    Private Sub EmployeeGridView_DoubleClick(sender As Object, e As EventArgs) Handles EmployeeGridView.DoubleClick
        Dim view As GridView = sender
        Dim pt As Point = view.GridControl.PointToClient(Control.MousePosition)
        DoRowDoubleClick(view, pt)
    End Sub

    Private Sub DoRowDoubleClick(ByVal view As GridView, ByVal pt As Point)
        Dim info As GridHitInfo = view.CalcHitInfo(pt)
        ' Clicks outside a row, such as on a column header or empty space, open nothing.
        If info.InRow OrElse info.InRowCell Then
            Dim col_ID As Integer = view.GetRowCellValue(info.RowHandle, "col_ID")
            Using frm As New EmployeeForm(col_ID)
                frm.ShowDialog(Me.FindForm)
                ' The grid is reloaded after the dialog closes, whatever result it returned.
                RefreshData()
            End Using
        End If
    End Sub


    Private Sub EmployeeGridView_RowStyle(sender As Object, e As RowStyleEventArgs) Handles EmployeeGridView.RowStyle
        Dim gridView As DevExpress.XtraGrid.Views.Grid.GridView = sender

        ' Negative handles mark rows with no employee object behind them, so GetRow is only called
        ' for data rows.
        If e.RowHandle >= 0 Then
            Dim emp As tbl_RosterEmployee = gridView.GetRow(e.RowHandle)
            If emp.col_Inactivated Then
                e.Appearance.BackColor = Color.Silver
                e.Appearance.BackColor2 = Color.White
            End If

        End If


    End Sub

    Private Sub EmployeeListUserControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If mContext IsNot Nothing Then mContext.Dispose()

    End Sub
End Class

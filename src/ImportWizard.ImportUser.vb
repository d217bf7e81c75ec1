' Code-behind for a grid where the user picks which imported users become employees or functions,
' each a row bound to an ImportUser. Checkbox and button handlers rewrite the IsEmployee and
' IsFunction flags and the limit cells. The drawing and editor handlers read those flags to grey
' out and lock the limit columns that do not apply. The Department column is unbound and routed
' through the row object's Departments property, and disposing the form also releases m_Context.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports Torritix.Math.SimpleMath
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler.Native
Imports Torritix.Data
Imports System.Data.Linq.SqlClient
Imports System.Data.Linq

Partial Public Class ImportWizard
  Inherits Torritix.Journal.BaseForm

#Region "Fields"

  'Required by the Windows Form Designer

#End Region

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    ' m_Context is released only on the managed path and only when a component list exists,
    ' because its disposal sits inside the same check as components.
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
      If m_Context IsNot Nothing Then m_Context.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

#Region "Event Handling"

  ''' <summary>
  ''' Row model for the selection grid; the grid columns are bound by these property names.
  ''' </summary>
  Private Class ImportUser

    Public Sub New()

      ' Departments starts empty rather than Nothing, so the unbound Department column reads a
      ' string for rows that were never edited.
      Departments = String.Empty

    End Sub

    Public Property UserID As Integer
    Public Property UserName As String
    Public Property FirstName As String
    Public Property LastName As String
    Public Property IsFunction As Boolean
    Public Property IsEmployee As Boolean
    Public Property IsActive As Boolean
    Public Property FunctionMinStaffing As Integer
    Public Property FunctionMaxStaffing As Integer
    Public Property FunctionMaxConcurrentApp As Integer
    Public Property EmployeeMaxConcurrentFnc As Integer
    Public Property EmployeeMaxConcurrentApp As Integer
    Public Property Departments As String

    Public Property Functions As List(Of tbl_RosterEmployeeFunction)

  End Class

  Private Sub RepositoryItemCheckEditIsFunction_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEditIsFunction.CheckedChanged

    Dim cb As CheckEdit = CType(sender, CheckEdit)
    ' Posting the editor first pushes the new IsFunction value into the row before the other cells
    ' of the same row are rewritten.
    GridViewUserSelect.PostEditor()

    ' Turning a row into a function clears its employee flag and employee limits, and seeds every
    ' function limit with 1. Clearing the box only resets the employee limits to 1 and leaves
    ' IsEmployee and the function values as they were.
    If cb.Checked = True Then

      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("IsEmployee"), 0)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentApp"), Nothing)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentFnc"), Nothing)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMinStaffing"), 1)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxStaffing"), 1)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxConcurrentApp"), 1)

    Else

      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentApp"), 1)
      GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentFnc"), 1)

    End If

  End Sub

  Private Sub GridViewUserSelect_CustomDrawCell(sender As Object, e As RowCellCustomDrawEventArgs) Handles GridViewUserSelect.CustomDrawCell

    Dim v As GridView = CType(sender, GridView)
    ' IsEmployee is tested first, so a row with both flags set greys only the function columns.
    If CBool(v.GetRowCellValue(e.RowHandle, v.Columns("IsEmployee"))) Then

      If e.Column.Name = GridViewUserSelect.Columns("FunctionMinStaffing").Name Or
         e.Column.Name = GridViewUserSelect.Columns("FunctionMaxStaffing").Name Or
         e.Column.Name = GridViewUserSelect.Columns("FunctionMaxConcurrentApp").Name Then
        e.Appearance.BackColor = Color.Gray
        e.Appearance.BackColor2 = Color.Gray
      End If

    ElseIf CBool(v.GetRowCellValue(e.RowHandle, v.Columns("IsFunction"))) Then

      If e.Column.Name = GridViewUserSelect.Columns("EmployeeMaxConcurrentApp").Name Or
         e.Column.Name = GridViewUserSelect.Columns("EmployeeMaxConcurrentFnc").Name Then
        e.Appearance.BackColor = Color.Gray
        e.Appearance.BackColor2 = Color.Gray
      End If

    End If

  End Sub

  Private Sub GridViewUserSelect_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridViewUserSelect.ShowingEditor

    Dim v As GridView = CType(sender, GridView)

    ' Locking follows each column's own flag, not the flag used for greying. A row with neither
    ' flag is greyed nowhere but blocks editing in all five limit columns.
    If v.FocusedColumn.Name = GridColumnFunctionMinStaffing.Name Or
      v.FocusedColumn.Name = GridColumnFunctionMaxStaffing.Name Or
      v.FocusedColumn.Name = GridColumFunctionMaxConcurrentFunctions.Name Then

      If v.GetRowCellValue(v.FocusedRowHandle, "IsFunction").Equals(False) Then

        e.Cancel = True

      End If

    End If

    If v.FocusedColumn.Name = GridColumnEmployeeMaxConcurrentAppointments.Name Or
      v.FocusedColumn.Name = GridColumnEmployeeMaxConcurrentFunctions.Name Then

      If v.GetRowCellValue(v.FocusedRowHandle, "IsEmployee").Equals(False) Then

        e.Cancel = True

      End If

    End If

  End Sub

  Private Sub CheckBoxShowInactive_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxShowInactive.CheckedChanged

    If CheckBoxShowInactive.Checked = True Then

      BindSelectEmployeesGrid(True)

    Else

      BindSelectEmployeesGrid(False)

    End If

    ' The select-all handler ignores its arguments, so calling it after rebinding reapplies the
    ' current select-all state to the freshly loaded rows.
    CheckBoxSelectAll_CheckedChanged(Nothing, Nothing)

  End Sub

  Private Sub GridViewUserSelect_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridViewUserSelect.RowStyle

    Dim v As GridView = CType(sender, GridView)

    ' Negative handles are not data rows and have no ImportUser behind them, so they are skipped.
    If e.RowHandle >= 0 Then

      Dim User As ImportUser = CType(v.GetRow(e.RowHandle), ImportUser)

      If User.IsActive = False Then
        ' Inactive users get a silver-to-white gradient, which sets them apart when inactive rows
        ' are shown.
        e.Appearance.BackColor = Color.Silver
        e.Appearance.BackColor2 = Color.White
      End If

    End If

  End Sub

  Private Sub CheckBoxSelectAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSelectAll.CheckedChanged

    ' Checking marks every data row as an employee except rows already flagged as functions.
    ' Unchecking clears IsEmployee on all rows and leaves IsFunction untouched.
    If CheckBoxSelectAll.Checked = True Then

      Dim count As Integer = GridViewUserSelect.DataRowCount
      For x As Integer = 0 To count - 1 Step +1

        If Not CBool(GridViewUserSelect.GetRowCellValue(x, GridViewUserSelect.Columns("IsFunction"))) Then
          GridViewUserSelect.SetRowCellValue(x, GridViewUserSelect.Columns("IsEmployee"), 1)
        End If

      Next

    Else

      Dim count As Integer = GridViewUserSelect.DataRowCount
      For x As Integer = 0 To count - 1 Step +1

        GridViewUserSelect.SetRowCellValue(x, GridViewUserSelect.Columns("IsEmployee"), 0)

      Next

    End If

  End Sub

  Private Sub ButtonresetSelection_Click(sender As Object, e As EventArgs) Handles ButtonresetSelection.Click

    m_tempList = Nothing

    ' Unchecking select-all fires its handler when the state actually changes, and the loop below
    ' then clears both flags on every row anyway.
    CheckBoxSelectAll.CheckState = CheckState.Unchecked

    Dim count As Integer = GridViewUserSelect.DataRowCount
    For x As Integer = 0 To count - 1 Step +1

      GridViewUserSelect.SetRowCellValue(x, GridViewUserSelect.Columns("IsEmployee"), 0)
      GridViewUserSelect.SetRowCellValue(x, GridViewUserSelect.Columns("IsFunction"), 0)

    Next

  End Sub

  Private Sub GridViewUserSelect_CustomUnboundColumnData(sender As Object, e As CustomColumnDataEventArgs) Handles GridViewUserSelect.CustomUnboundColumnData

    ' The Department column has no bound field, so the grid reads and writes its value through
    ' this event.
    If e.Column Is GridViewUserSelect.Columns("GridColumnDepartment") Then

      If Not e.IsSetData Then

        e.Value = CType(e.Row, ImportUser).Departments

      ElseIf e.IsSetData Then

        ' A null or empty edit is ignored, so a department already entered cannot be cleared from
        ' the grid.
        If Not String.IsNullOrEmpty(e.Value.ToString) Then
          CType(e.Row, ImportUser).Departments = e.Value.ToString
        End If

      End If

    End If

  End Sub

  Private Sub GridViewUserSelect_CellValueChanging(sender As Object, e As CellValueChangedEventArgs) Handles GridViewUserSelect.CellValueChanging

  End Sub

  Private Sub GridViewUserSelect_CellValueChanged(sender As Object, e As CellValueChangedEventArgs) Handles GridViewUserSelect.CellValueChanged

  End Sub

#End Region

End Class

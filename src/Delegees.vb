' Maintains which other employees act as delegees for one employee, with each delegee's
' appointment permissions edited in a grid. One data context is created with the form, holds every
' pending insert, edit and delete, and is disposed with the form. Grid edits and row deletions
' stay queued until Save or the closing prompt submits them, while Add All and Clear All submit at
' once. After each submit the list is reloaded so the grid, the lookup choices and the Clear All
' button match the database.
Imports System.Data.Linq.SqlClient
Imports DevExpress.XtraEditors
Imports Torritix.Data
Imports Torritix.Security


Public Class Delegees

    Private m_EmployeeID As Integer
    Private m_Employee As tbl_RosterEmployee
    ''' <summary>
    ''' Shared by every handler; entities loaded through it are tracked, so changes made in the grid
    ''' become part of its change set.
    ''' </summary>
    Private m_Context As New TorriTixDataContext()


    Public Sub New(ByVal pEmployeeID As Integer)
        InitializeComponent()
        ' Loading the employee through the same context lets new delegate rows link to a tracked
        ' entity.
        m_Employee = m_Context.RosterEmployeeRepository.Instance.GetEmployeeByID(pEmployeeID)
        PopulateDelegatesList()


    End Sub
    ''' <summary>
    ''' Rebinds the grid to the employee's delegate rows and refills the delegee lookup; called
    ''' after each submit so new keys and removed rows show.
    ''' </summary>
    Private Sub PopulateDelegatesList()

        Dim l_tbl_EmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(m_Employee.col_ID)
        GridControlDelegates.DataSource = l_tbl_EmployeeDelegates

        ' ToArray runs the query now, giving a fixed list of active employees other than the one
        ' being edited, ordered by first name.
        RepositoryItemLookUpEditDelegee.DataSource = (From f In m_Context.tbl_RosterEmployees
                                                            Where f.col_ID <> m_Employee.col_ID And f.col_Inactivated = False
                                                            Order By f.col_FirstName).ToArray
        RepositoryItemLookUpEditDepartment.DisplayMember = "FullName"

        ' Count sends its own query to the database; Clear All is disabled when the employee has
        ' no delegate rows.
        If l_tbl_EmployeeDelegates.Count = 0 Then
            BarButtonItemClearAllDelegees.Enabled = False
        Else
            BarButtonItemClearAllDelegees.Enabled = True
        End If
    End Sub

    Private Sub BarButtonItemSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        ' Pushes any value still in an open cell editor into the bound entity; without these two
        ' calls the last edit would be left out of SubmitChanges.
        GridViewDelegates.CloseEditor()
        GridViewDelegates.UpdateCurrentRow()
        m_Context.SubmitChanges()
        PopulateDelegatesList()
    End Sub


    Private Sub Delegees_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If (Not m_Context Is Nothing) AndAlso (Not m_Context.IsDisposed) Then
            m_Context.Dispose()
        End If
    End Sub

    Private Sub Delegees_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GridViewDelegates.CloseEditor()
        ' Validate commits the focused control's value before the change set and rows are
        ' inspected.
        Validate()
        ' Deleted rows are no longer in the grid, so queued deletions are checked first.
        If m_Context.GetChangeSet().Deletes.Count > 0 Then
            Select Case XtraMessageBox.Show("Would you like to save your changes?", "Data changed", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    m_Context.SubmitChanges()
                    Return

                Case Windows.Forms.DialogResult.Cancel
                    e.Cancel = True
                    Return

                Case Else
                    Return

            End Select
        End If
        ' Each row is then checked; a row counts as unsaved when it is flagged dirty or its ID is
        ' still zero, as for a row added but never submitted.
        For i As Integer = 0 To (GridViewDelegates.RowCount - 1)
            Dim l_Delegee As tbl_RosterEmployeeDelegate = GridViewDelegates.GetRow(i)


            If Not l_Delegee Is Nothing Then
                If l_Delegee.IsDirty OrElse l_Delegee.col_ID = 0 Then
                    Select Case XtraMessageBox.Show("Would you like to save your changes?", "Data changed", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                        Case Windows.Forms.DialogResult.Yes
                            m_Context.SubmitChanges()
                            Exit For

                        Case Windows.Forms.DialogResult.Cancel
                            e.Cancel = True
                            Exit For

                        ' Choosing No leaves the form free to close, and the loop continues with
                        ' the next row.
                        Case Else

                    End Select
                End If
            End If
        Next
    End Sub

    Private Sub BarButtonItemDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDelete.ItemClick
        DeleteSelectedRow()
    End Sub

    Private Sub DeleteSelectedRow()
        ' BeginSort holds re-sorting while rows are removed, and EndSort in Finally restores it
        ' even if a delete throws.
        GridViewDelegates.BeginSort()
        Try
            Dim nSelectedRowIndex As Integer
            Dim l_SelectedRows As Integer() = GridViewDelegates.GetSelectedRows()
            ' Handles are sorted and walked from highest to lowest so that removing one row does
            ' not shift the handles still to be processed; with handles 4 and 1 selected, row 4
            ' goes first and handle 1 still points at the same row.
            Array.Sort(l_SelectedRows)
            For nSelectedRowIndex = l_SelectedRows.Length - 1 To 0 Step -1
                Dim l_Delegee As tbl_RosterEmployeeDelegate = GridViewDelegates.GetRow(l_SelectedRows(nSelectedRowIndex))
                ' The entity is queued for deletion and removed from the grid; nothing reaches the
                ' database until a submit.
                m_Context.tbl_RosterEmployeeDelegates.DeleteOnSubmit(l_Delegee)
                GridViewDelegates.DeleteRow(l_SelectedRows(nSelectedRowIndex))
            Next
        Catch ex As Exception
            ' A failure is shown to the user; rows removed before it stay queued for deletion.
            XtraMessageBox.Show(ex.Message, "Delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            GridViewDelegates.EndSort()
        End Try
    End Sub

    Private Sub GridViewDelegates_InitNewRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles GridViewDelegates.InitNewRow
        Dim gridview As DevExpress.XtraGrid.Views.Base.ColumnView = CType(sender, DevExpress.XtraGrid.Views.Base.ColumnView)
        ' A new grid row gets the edited employee in its first column, which ties the delegate to
        ' this employee from the start.
        gridview.SetRowCellValue(e.RowHandle, gridview.Columns(0), m_Employee)
    End Sub

    Private Sub GridControlDelegates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridControlDelegates.KeyDown
        If (e.KeyCode = Keys.Delete) Then
            DeleteSelectedRow()
        End If
    End Sub

    ''' <summary>
    ''' For the delegee column only, replaces this editor's lookup list with the one built by
    ''' Utility.FilterEmployeeDelegees from the grid and the employee.
    ''' </summary>
    Private Sub GridViewDelegates_ShownEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridViewDelegates.ShownEditor
        Dim lst_Delegees As New List(Of tbl_RosterEmployee)
        Dim grid As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        If TypeOf grid.ActiveEditor Is DevExpress.XtraEditors.LookUpEdit Then
            Dim luEdit As DevExpress.XtraEditors.LookUpEdit = CType(grid.ActiveEditor, DevExpress.XtraEditors.LookUpEdit)
            If grid.FocusedColumn.FieldName = "tbl_RosterEmployee1" Then


                If TypeOf grid.ActiveEditor Is DevExpress.XtraEditors.LookUpEdit Then
                    lst_Delegees = Utility.FilterEmployeeDelegees(grid, m_Employee)
                    luEdit.Properties.DataSource = lst_Delegees
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a delegate row for each active employee other than this one who is not yet a delegee,
    ''' then submits immediately; if C, D and E are active and D is already a delegee, rows are
    ''' added for C and E only.
    ''' </summary>
    Private Sub BarButtonItemAddAllDelegees_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAddAllDelegees.ItemClick
        Dim l_tbl_EmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(m_Employee.col_ID)
        Dim l_AllEmployees = (From f In m_Context.tbl_RosterEmployees
                                 Where f.col_ID <> m_Employee.col_ID _
                                     And f.col_Inactivated = False
                                 Order By f.col_FirstName)
        For Each l_Employee As tbl_RosterEmployee In l_AllEmployees
            If Not (From f In l_tbl_EmployeeDelegates
                       Select f.col_Delegee).ToList.Contains(l_Employee.col_ID) Then
                Dim l_EmployeeDelegate As New tbl_RosterEmployeeDelegate
                l_EmployeeDelegate.col_Delegator = m_Employee.col_ID
                l_EmployeeDelegate.col_Delegee = l_Employee.col_ID
                l_EmployeeDelegate.col_UserID = User.UserId
                ' New delegees may add, edit and delete customer appointments and view private
                ' ones, but may not add, edit or delete private appointments.
                l_EmployeeDelegate.col_CanAddCustomerAppointments = True
                l_EmployeeDelegate.col_CanDeleteCustomerAppointments = True
                l_EmployeeDelegate.col_CanEditCustomerAppointments = True
                l_EmployeeDelegate.col_CanDeletePrivateAppointments = False
                l_EmployeeDelegate.col_CanAddPrivateAppointments = False
                l_EmployeeDelegate.col_CanEditPrivateAppointments = False
                l_EmployeeDelegate.col_CanViewPrivateAppointments = True

                m_Context.tbl_RosterEmployeeDelegates.InsertOnSubmit(l_EmployeeDelegate)
                ' Adding to the employee's collection as well keeps the loaded association in step
                ' with the queued insert.
                m_Employee.tbl_RosterEmployeeDelegates.Add(l_EmployeeDelegate)
            End If
        Next

        m_Context.SubmitChanges()
        PopulateDelegatesList()

    End Sub


    Private Sub BarButtonItemClearAllDelegees_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClearAllDelegees.ItemClick
        ' Deletes every delegate row of this employee and submits at once without a prompt; other
        ' pending grid changes are submitted with it.
        For Each l_EmployeeDelegate As tbl_RosterEmployeeDelegate In m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(m_Employee.col_ID)
            m_Context.tbl_RosterEmployeeDelegates.DeleteOnSubmit(l_EmployeeDelegate)
        Next

        m_Context.SubmitChanges()
        PopulateDelegatesList()
    End Sub

End Class

' Lets the user tick existing users in a grid, give each a department and turn the ticked ones
' into roster employees. The form load opens one data context, reads the users into a single list
' and binds departments for the lookup column. The grid shows either that whole list or only users
' without an end date, and the select buttons, the checkbox and the import all act on the same
' list objects. Grid events check that ticked rows have a department. Importing inserts one
' employee per valid ticked user, submits once, signals that the employee list changed and closes
' the form.
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports Torritix.Security

Public Class EmployeeImportFromUsers

#Region "Fields"
    ''' <summary>
    ''' Every view and action works on these same objects, so a tick made in the filtered view is
    ''' kept when inactive users are shown again.
    ''' </summary>
    Private m_UserListForImporting As List(Of usp_RosterGetUsersWithDepartmentsResult)
    ''' <summary>
    ''' Created in Load and disposed in the Disposed handler; the user query, the department lookup
    ''' and the inserts all use this one context.
    ''' </summary>
    Private m_Context As TorriTixDataContext
#End Region

#Region "Private subs"
    Private Sub GetUsers(pShowInactive As Boolean)
        ' The query always asks for all users, inactive included, and the parameter only filters
        ' in memory. Each call builds a new list, so ticks and departments set before a call are
        ' not kept; a toggle only rebinds the existing list.
        m_UserListForImporting = (From u In m_Context.RosterFunctionRepository.Instance.GetUsersForImporting(True)
                    Order By u.col_Name
                    Select u).ToList()
        If pShowInactive Then
            GridControlImportUsers.DataSource = m_UserListForImporting

        Else

            GridControlImportUsers.DataSource = From u In m_UserListForImporting
                                                Where u.col_EndDate Is Nothing

        End If

    End Sub

#End Region

#Region "Overrides"
    Private Sub EmployeeImportFromUsers_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The check lets a context that is missing or already disposed pass without a second
        ' Dispose.
        If m_Context IsNot Nothing AndAlso Not m_Context.IsDisposed Then
            m_Context.Dispose()
        End If
    End Sub
#End Region


#Region "Private subs"
    Private Sub EmployeeImportFromUsers_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_Context = New TorriTixDataContext
        Me.GetUsers(False)
        ' The lookup is bound straight to the context's table, so the context has to stay open
        ' while the form is shown.
        Me.RepositoryItemLookUpEditDepartment.DataSource = Me.m_Context.tbl_Departments
        Me.RepositoryItemLookUpEditDepartment.ValueMember = "col_ID"
        Me.RepositoryItemLookUpEditDepartment.DisplayMember = "col_Department"

    End Sub

    Private Sub ImportSelectedUsers()

        Dim newEmployeeToInsert As tbl_RosterEmployee
        Dim deptRecord As tbl_RosterEmployeeDepartment

        Try
            Me.Cursor = Cursors.WaitCursor
            'this will import new employees from users
            'cycle to the list of users already selected or those who have to be imported.
            For Each userToImport In From u In m_UserListForImporting
                                                Where u.ImportThisUser = True
                                                Select u


                ' if user is missing department is mandatory
                If Not userToImport.col_DepartmentID.HasValue Then Continue For
                newEmployeeToInsert = New tbl_RosterEmployee
                newEmployeeToInsert.col_FirstName = userToImport.col_FirstName.Trim
                newEmployeeToInsert.col_LastName = userToImport.col_LastName.Trim
                newEmployeeToInsert.col_UseInAppointments = True
                'if user us Inactivated set as inactive
                If userToImport.col_EndDate Is Nothing Then
                    newEmployeeToInsert.col_Inactivated = False
                Else
                    newEmployeeToInsert.col_Inactivated = True
                End If


                deptRecord = New tbl_RosterEmployeeDepartment
                If userToImport.col_DepartmentID.HasValue Then deptRecord.col_DepartmentID = userToImport.col_DepartmentID.Value
                deptRecord.col_EmployeeID = newEmployeeToInsert.col_ID
                deptRecord.col_UserID = User.UserId
                ' The department link is attached to the new employee, so inserting the employee
                ' also inserts the link.
                newEmployeeToInsert.tbl_RosterEmployeeDepartments.Add(deptRecord)

                With newEmployeeToInsert
                    ' New employees start with one concurrent appointment and one concurrent
                    ' function.
                    .col_ConcurrentAppointments = 1
                    .col_ConcurrentFunctions = 1
                    'set temporary user id to use in function remove employee
                    .col_RefUserID = userToImport.col_ID

                End With

                'insert record to employess
                m_Context.tbl_RosterEmployees.InsertOnSubmit(newEmployeeToInsert)

            Next

            ' One submit covers every insert from the loop. If nothing was ticked there is nothing
            ' to insert.
            m_Context.SubmitChanges()
        Finally
            ' Only the cursor is restored here. An error from SubmitChanges still reaches the
            ' caller.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemimportSelected_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemimportSelected.ItemClick

        ' If the import throws, the change notice and Close are not reached and the form stays
        ' open.
        ImportSelectedUsers()
        InterScheduleCommunication.RaiseEmployeeListHasChanged()
        Me.Close()

    End Sub

    Private Sub RefreshGrid()

        ' Same filter as in GetUsers, but it rebinds the list already loaded and does not query
        ' again.
        If CheckBoxShowInactive.Checked Then
            GridControlImportUsers.DataSource = m_UserListForImporting

        Else

            GridControlImportUsers.DataSource = From u In m_UserListForImporting
                                                Where u.col_EndDate Is Nothing

        End If

    End Sub
#End Region

#Region "Bar subs"
    Private Sub BarButtonItemSelectAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSelectAll.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Loops over the full list, not the grid's view, so inactive users are ticked too
            ' while hidden. Any hidden ticked user who has a department is imported.
            For Each user In Me.m_UserListForImporting
                user.ImportThisUser = True
            Next

            RefreshGrid()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemDeselectAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDeselectAll.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor


            For Each user In Me.m_UserListForImporting
                user.ImportThisUser = False
            Next

            RefreshGrid()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BarButtonItemInvertSelection_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemInvertSelection.ItemClick
        Try
            Me.Cursor = Cursors.WaitCursor


            ' Inverting flips hidden rows as well. For example, one visible ticked user and one
            ' hidden unticked user become unticked and ticked.
            For Each user In Me.m_UserListForImporting
                'toogle user vaule
                user.ImportThisUser = Not user.ImportThisUser
            Next

            RefreshGrid()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    Private Sub CheckBoxShowInactive_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxShowInactive.CheckedChanged
        RefreshGrid()
    End Sub


    Private Sub GridView1_RowStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowStyleEventArgs) Handles GridView1.RowStyle
        Dim view As DevExpress.XtraGrid.Views.Grid.GridView
        view = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
        ' Only non-negative row handles are read as user rows here.
        If e.RowHandle < 0 Then Return
        ' Users with an end date get a silver-to-white background.
        If CType(view.GetRow(e.RowHandle), usp_RosterGetUsersWithDepartmentsResult).col_EndDate.HasValue Then
            e.Appearance.BackColor = Color.Silver
            e.Appearance.BackColor2 = Color.White
        End If
    End Sub

    Private Sub RepositoryItemCheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles RepositoryItemCheckEdit1.CheckedChanged
        Dim editor As DevExpress.XtraEditors.CheckEdit = CType(sender, DevExpress.XtraEditors.CheckEdit)

        Dim col As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns("col_DepartmentID")
        ' Posting commits the tick to the row object before the focused row is read below.
        GridView1.PostEditor()

        If editor.Checked Then

            ' A department of 0 counts as missing, the same as no department.
            If CType(GridView1.GetFocusedRow, usp_RosterGetUsersWithDepartmentsResult).col_DepartmentID = 0 OrElse CType(GridView1.GetFocusedRow, usp_RosterGetUsersWithDepartmentsResult).col_DepartmentID Is Nothing Then
                GridView1.SetColumnError(col, ErrorsRes.ValueRequired)
            End If

        Else

            ' Unticking clears every column error on the view, not only the error for this row.
            GridView1.ClearColumnErrors()

        End If


    End Sub

    Private Sub GridView1_ValidateRow(sender As Object, e As DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs) Handles GridView1.ValidateRow

        Dim col As DevExpress.XtraGrid.Columns.GridColumn = GridView1.Columns("col_DepartmentID")
        Dim user = DirectCast(e.Row, usp_RosterGetUsersWithDepartmentsResult)
        ' Example: a user who is ticked and has no department gives True, so the row is rejected.
        ' An unticked user always passes because of the line below.
        Dim importStatus As Boolean? = user.col_DepartmentID = 0 OrElse user.col_DepartmentID Is Nothing
        importStatus = If(user.ImportThisUser, importStatus, False)


        If importStatus Then
            e.Valid = False
            GridView1.SetColumnError(col, ErrorsRes.ValueRequired)

        End If

    End Sub

    Private Sub EmployeeImportFromUsers_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        GridView1.ClearColumnErrors()
        ' The column errors are cleared and this handler leaves the close uncancelled.
        e.Cancel = False
    End Sub


    Private Sub GridView1_InvalidRowException(sender As Object, e As DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventArgs) Handles GridView1.InvalidRowException
        ' NoAction keeps the grid from showing its own error prompt for a rejected row, so the
        ' user sees only the column error marker.
        e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction
    End Sub

    
End Class

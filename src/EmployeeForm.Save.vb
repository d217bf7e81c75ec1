' Edits, saves and deletes one roster employee through a shared LINQ to SQL context (m_Context)
' and the entity m_Employee. Saving runs from the Save button: it validates, then Save copies
' control values into the entity (UpdateEntity), drops delegate rows with no delegee (CheckData),
' submits, ends the edit and notifies other schedules. The flags IsNew, vListHasChanged and
' m_Dirty are shared with the event handlers: IsNew decides whether the employee is inserted, and
' vListHasChanged decides whether function links are rebuilt. Deleting queues all child rows
' before the employee and submits them in one call. Loaded pictures are scaled down and stored as
' JPEG bytes.
Imports Torritix.Data
Imports System.Data.Linq
Imports Torritix.Controls
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Reflection
Imports System.Data.Linq.Mapping

Partial Public Class EmployeeForm
    Inherits Torritix.Journal.BaseForm



    ''' <summary>
    ''' Replaces the edited entity with a blank one and sets IsNew, so the next UpdateEntity queues
    ''' an insert. Old validation marks are cleared before the controls are refilled.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles NewEmployeeBarButtonItem.ItemClick
        m_Employee = New tbl_RosterEmployee
        IsNew = True

        ResetErors()
        PopulateControls()

    End Sub
    Private Sub ResetErors()

        ' Reads the provider's non-public field by its name. If that field is not found, GetField
        ' returns Nothing and the next line throws.
        Dim vFieldInfo As FieldInfo = GetType(DXErrorProvider.DXValidationProvider).GetField("errorProvider", BindingFlags.Instance Or BindingFlags.NonPublic)
        Dim vErrorProvider As DXErrorProvider.DXErrorProvider = DirectCast(vFieldInfo.GetValue(DxValidationProvider1), DXErrorProvider.DXErrorProvider)


        ' Clears the error mark on each control that the last Validate call found invalid.
        For Each Ctrl As Control In DxValidationProvider1.GetInvalidControls
            vErrorProvider.SetError(Ctrl, Nothing)
        Next

    End Sub
    Private Sub SaveEmployeeBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveEmployeeBarButtonItem.ItemClick
        ' Commits any open grid cell edit first, so the delegate value reaches its row before
        ' validation and save.
        GridViewDelegates.CloseEditor()
        DxValidationProvider1.Validate()

        ' Any invalid control stops the save and leaves the form open.
        If DxValidationProvider1.GetInvalidControls.Count <> 0 Then Exit Sub

        Save()
        ' IsSaved is True only while Me.Close runs, so code that runs during closing can tell a
        ' save-and-close from other closes.
        IsSaved = True
        Me.Close()
        IsSaved = False

    End Sub

    ''' <summary>
    ''' The order matters: entity values are set and empty delegates removed before SubmitChanges.
    ''' If SubmitChanges throws, EndEdit and the notification are skipped and the exception reaches
    ''' the caller. A failed notification is swallowed, because the data is already committed.
    ''' </summary>
    Private Sub Save()

        UpdateEntity()

        CheckData()

        m_Context.SubmitChanges()

        m_Employee.EndEdit()

        Try
            InterScheduleCommunication.RaiseEmployeeListHasChanged()
        Catch ex As Exception

        End Try

    End Sub
    Private Sub CheckData()
        ' Walks backwards because Remove shifts later indexes. Example: with 3 rows where rows 1
        ' and 2 have delegee 0, i=2 and then i=1 are removed, and row 0 keeps its index.
        For i As Integer = m_Employee.tbl_RosterEmployeeDelegates.Count - 1 To 0 Step -1

            Dim EmpDel As tbl_RosterEmployeeDelegate = m_Employee.tbl_RosterEmployeeDelegates.Item(i)

            If EmpDel.col_Delegee = 0 Then

                ' DeleteOnSubmit can throw for a row the context never tracked, such as one added
                ' in the grid and never saved. That error is ignored, and the row is still taken
                ' out of the collection.
                Try
                    m_Context.tbl_RosterEmployeeDelegates.DeleteOnSubmit(EmpDel)

                Catch ex As Exception

                End Try
                m_Employee.tbl_RosterEmployeeDelegates.Remove(EmpDel)

            End If

        Next
    End Sub

    Private Sub UpdateEntity()

        ' Opens an edit on the entity; Save closes it with EndEdit after a successful submit.
        m_Employee.BeginEdit()

        If m_Employee.col_FirstName <> TextEditEmployeeFirstName.Text Then m_Employee.col_FirstName = TextEditEmployeeFirstName.Text
        If m_Employee.col_LastName <> TextEditEmployeeLastName.Text Then m_Employee.col_LastName = TextEditEmployeeLastName.Text

        If m_Employee.col_Inactivated <> CheckEditInactivated.Checked Then m_Employee.col_Inactivated = CheckEditInactivated.Checked

        m_Employee.col_UseInAppointments = CheckEditUseInAppointments.Checked

        ' The user is looked up twice. SingleOrDefault gives Nothing when no user matches, which
        ' clears the link, and it throws if more than one matches. CInt turns an EditValue of
        ' Nothing into 0. The reference comparison works because the context returns the instance
        ' it already tracks for the same key.
        If m_Employee.tbl_User IsNot (m_Context.tbl_Users.SingleOrDefault(Function(p) p.col_ID = CInt(LookUpEditClinicUser.EditValue))) Then
            m_Employee.tbl_User = (m_Context.tbl_Users.SingleOrDefault(Function(p) p.col_ID = CInt(LookUpEditClinicUser.EditValue)))
        End If


        ' Text that is not numeric leaves the stored value as it is. For example, "3" with a
        ' stored 2 writes 3, and "abc" keeps 2. IsNumeric accepts "2.6", which CInt rounds to 3.
        If IsNumeric(TextEditMaxConcurrentFunctions.Text) AndAlso _
           m_Employee.col_ConcurrentFunctions.Equals(CInt(TextEditMaxConcurrentFunctions.Text)) = False Then

            m_Employee.col_ConcurrentFunctions = CInt(TextEditMaxConcurrentFunctions.Text)
        End If

        If IsNumeric(TextEditMaxConcurrentApts.Text) AndAlso _
               m_Employee.col_ConcurrentAppointments.Equals(CInt(TextEditMaxConcurrentApts.Text)) = False Then

            m_Employee.col_ConcurrentAppointments = CInt(TextEditMaxConcurrentApts.Text)
        End If


        ' Uses And, not AndAlso, so both sides are evaluated. The stored byte array rarely is the
        ' same object as the editor's EditValue, so a present picture is normally re-encoded on
        ' every save.
        If m_Employee.col_Image IsNot PictureEditEmployeePicture.EditValue And _
            PictureEditEmployeePicture.Image IsNot Nothing Then

            m_Employee.col_Image = imageToByteArray(PictureEditEmployeePicture.Image)
        End If


        ' The first checked function that is not yet linked is enough to mark the list as changed,
        ' so the loop stops there. When every checked function is linked, fewer checks than links
        ' means a linked function was unchecked, which changes the list too.
        For Each item As ListViewItem In ListViewEmployeesFunctions.CheckedItems
            Dim vF As tbl_RosterFunction = CType(item.Tag, tbl_RosterFunction)

            ' Matches by object reference, so the Tag must hold the same tbl_RosterFunction
            ' instance that the link rows refer to.
            If m_Employee.tbl_RosterEmployeeFunctions.Where(Function(vEf) vEf.tbl_RosterFunction Is vF).Select(Function(vEf) vEf).Count = 0 Then
                vListHasChanged = True
                m_Employee.IsDirty = True
                Exit For
            End If
        Next
        ' Example: 3 functions are linked and 2 are checked, both already linked. The loop above
        ' finds nothing, but 2 <> 3 marks the list as changed.
        If ListViewEmployeesFunctions.CheckedItems.Count <> m_Employee.tbl_RosterEmployeeFunctions.Count Then
            vListHasChanged = True
            m_Employee.IsDirty = True
        End If

        ' Department links are always rebuilt. Every existing row is queued for deletion and one
        ' new row is inserted per checked value, even when nothing changed.
        m_Context.tbl_RosterEmployeeDepartments.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeDepartments)


        For Each checkedItem In CheckedComboBoxEditDepartments.Properties.GetItems().GetCheckedValues()
            Dim EmpDep As New tbl_RosterEmployeeDepartment
            EmpDep.tbl_RosterEmployee = m_Employee
            EmpDep.tbl_Department = CType(checkedItem, tbl_Department)
            ' Stamps each new department row with the current user.
            EmpDep.col_UserID = Security.User.UserId
            m_Context.tbl_RosterEmployeeDepartments.InsertOnSubmit(EmpDep)
        Next

        ' Function links are rebuilt only when flagged. The flag may also have been set earlier by
        ' the department handler, and it is not reset here.
        If vListHasChanged Then

            m_Context.tbl_RosterEmployeeFunctions.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeFunctions)

            For Each item As ListViewItem In ListViewEmployeesFunctions.CheckedItems
                Dim RosterEmployeeFunction As New tbl_RosterEmployeeFunction
                RosterEmployeeFunction.tbl_RosterEmployee = m_Employee
                RosterEmployeeFunction.tbl_RosterFunction = CType(item.Tag, tbl_RosterFunction)
                m_Context.tbl_RosterEmployeeFunctions.InsertOnSubmit(RosterEmployeeFunction)

            Next
        End If


        ' The insert is queued after the child rows point at the entity. IsNew is then cleared so
        ' a later save of the same entity does not insert it again.
        If IsNew Then
            m_Context.tbl_RosterEmployees.InsertOnSubmit(m_Employee)
            IsNew = False
        End If


    End Sub

    ''' <summary>
    ''' Always encodes as JPEG, so any transparency in the picture is lost. The array is the
    ''' stream's content at the time of the call.
    ''' </summary>
    Public Function imageToByteArray(ByVal imageIn As Image) As Byte()
        Dim ms As MemoryStream = New MemoryStream()
        imageIn.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
        Return ms.ToArray()
    End Function

    Private Sub DeleteBarButtonItem_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles DeleteBarButtonItem.ItemClick
        Try
            ' An ID of 0 means the employee was never saved, so there is nothing to delete.
            If m_Employee.col_ID = 0 Then Return

            ' Deletion is refused while the employee has appointments; the form stays open.
            If Data.SchedulerService.Instance.CheckIfEmployeeHasAppointments(m_Employee.col_ID) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Employee_DeleteWithExistingAppointment_Part1 & ControlChars.NewLine & _
                                                           My.Resources.Employee_DeleteWithExistingAppointment_Part2, _
                                                           My.Resources.DeleteNotPermitted, MessageBoxButtons.OK, MessageBoxIcon.Error)

                Return
            End If

            If DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Employee_Delete, My.Resources._Delete, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then

                ' Rows from all five child collections are queued before the employee itself, and
                ' SubmitChanges then sends everything in one call.
                m_Context.tbl_RosterEmployeeFunctions.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeFunctions)
                m_Context.tbl_RosterEmployeeDelegates.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeDelegates1)
                m_Context.tbl_RosterEmployeeDelegates.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeDelegates)
                m_Context.tbl_RosterFunctionDelegates.DeleteAllOnSubmit(m_Employee.tbl_RosterFunctionDelegates)
                m_Context.tbl_RosterEmployeeDepartments.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeDepartments)

                m_Context.tbl_RosterEmployees.DeleteOnSubmit(m_Employee)

                m_Context.SubmitChanges()

                Try
                    InterScheduleCommunication.RaiseEmployeeListHasChanged()
                Catch ex As Exception

                End Try

                IsDeleted = True
                Me.Close()

            End If

        Catch ex As Exception
            ' Any failure, including one from SubmitChanges, is shown to the user, and the form
            ' stays open.
            DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Employee_DeleteFailed & ControlChars.NewLine & ex.Message, My.Resources.DeleteFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub


    Private Sub ListViewEmployeesFunctions_Enter(ByVal sender As Object, ByVal e As EventArgs)
        ' Highlights the function list while it has focus; the Leave handler restores white.
        ListViewEmployeesFunctions.BackColor = Color.Yellow


    End Sub

    Private Sub ListViewEmployeesFunctions_Leave(ByVal sender As Object, ByVal e As EventArgs)

        ListViewEmployeesFunctions.BackColor = Color.White


    End Sub


    Private Sub DeleteSelectedRow()
        ' BeginSort holds off re-sorting until EndSort, so the selected row handles stay the same
        ' while rows are deleted.
        GridViewDelegates.BeginSort()
        Try

            Dim vSelectedRows As Integer() = GridViewDelegates.GetSelectedRows()
            ' Handles are sorted and deleted from the highest down, so each deletion cannot shift
            ' a handle still to be used. Example: {4,1,2} becomes {1,2,4}, and rows are deleted as
            ' 4, 2, 1.
            Array.Sort(vSelectedRows)
            For i As Integer = vSelectedRows.Length - 1 To 0 Step -1
                Dim vDelegee As tbl_RosterEmployeeDelegate = CType(GridViewDelegates.GetRow(vSelectedRows(i)), tbl_RosterEmployeeDelegate)

                m_Context.tbl_RosterEmployeeDelegates.DeleteOnSubmit(vDelegee)

                GridViewDelegates.DeleteRow(vSelectedRows(i))
            Next
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Delete", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs in Finally so sorting resumes even after an error.
            GridViewDelegates.EndSort()

        End Try
    End Sub


    Private Sub CheckedComboBoxEditDepartments_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' A department change refills the function list and forces the function links to be
        ' rebuilt on the next save.
        vListHasChanged = True

        PopulateFunctionsList()

        m_Dirty = True

    End Sub


    Private Sub GridControlDelegates_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GridControlDelegates.KeyUp


        If e.KeyCode = Keys.Delete Then
            ' The Delete key removes the selected delegate rows and queues them for deletion in
            ' the context.
            DeleteSelectedRow()
            m_Dirty = True
        End If

    End Sub

    Private Sub GridViewDelegates_InitNewRow(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles GridViewDelegates.InitNewRow

        Dim vView As ColumnView = CType(sender, ColumnView)
        ' Puts this employee in the first column of each new delegate row, which ties the row to
        ' this employee.
        vView.SetRowCellValue(e.RowHandle, vView.Columns.Item(0), m_Employee)
    End Sub

    Private Sub GridViewDelegates_InvalidRowException(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventArgs) Handles GridViewDelegates.InvalidRowException
        ' Ignore keeps the grid from showing its own error message for a rejected row.
        e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.Ignore
    End Sub

    Private Sub GridViewDelegates_ShownEditor(ByVal sender As Object, ByVal e As EventArgs) Handles GridViewDelegates.ShownEditor
        Dim vDelegeeList As New List(Of tbl_RosterEmployee)
        If TypeOf GridViewDelegates.ActiveEditor Is LookUpEdit Then

            Dim vLgdItemLookUpEdit As LookUpEdit = CType(GridViewDelegates.ActiveEditor, LookUpEdit)

            ' Each time a lookup editor opens, its list is rebuilt by
            ' Utility.FilterEmployeeDelegees from the grid and this employee. Only the FullName
            ' column is shown.
            vDelegeeList = Utility.FilterEmployeeDelegees(GridViewDelegates, m_Employee)

            vLgdItemLookUpEdit.Properties.DataSource = vDelegeeList
            vLgdItemLookUpEdit.Properties.Columns.Clear()
            vLgdItemLookUpEdit.Properties.Columns.Add(New LookUpColumnInfo("FullName", My.Resources.Delegee))

        End If

        ' Marks the form dirty whenever any cell editor opens, even if nothing is then changed.
        m_Dirty = True

    End Sub

    Private Sub PictureEditEmployeePicture_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles PictureEditEmployeePicture.DoubleClick

        PictureEditEmployeePicture.LoadImage()

        If PictureEditEmployeePicture.Image IsNot Nothing Then
            ' Height is checked first: a height over 100 scales to height 100, for example 150x300
            ' becomes 50x100. Otherwise a width over 80 scales to width 80, for example 120x90
            ' becomes 80x60.
            If PictureEditEmployeePicture.Image.Height > 100 Then
                PictureEditEmployeePicture.Image = ScaleImage(CSng(100 / PictureEditEmployeePicture.Image.Height), PictureEditEmployeePicture.Image)
            Else
                If PictureEditEmployeePicture.Image.Width > 80 Then
                    PictureEditEmployeePicture.Image = ScaleImage(CSng(80 / PictureEditEmployeePicture.Image.Width), PictureEditEmployeePicture.Image)
                End If
            End If

            BarButtonItemDeleteImage.Enabled = True

        End If
        m_Dirty = True
    End Sub


    Private Sub LookUpEditClinicUser_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LookUpEditClinicUser.EditValueChanged

        ' Finds the selected user row by its display text and does nothing when no row matches.
        If LookUpEditClinicUser.Properties.GetDataSourceRowByDisplayValue(LookUpEditClinicUser.Text) Is Nothing Then Return

        Dim vObj As Object = LookUpEditClinicUser.Properties.GetDataSourceRowByDisplayValue(LookUpEditClinicUser.Text)

        If TypeOf vObj Is tbl_User Then

            TextEditEmployeeFirstName.Text = GetFirstName(CType(vObj, tbl_User).col_Name)
            TextEditEmployeeLastName.Text = GetLastName(CType(vObj, tbl_User).col_Name)

            If CType(vObj, tbl_User).tbl_UserAccountClients.Any Then
                For Each uc As tbl_UserAccountClient In CType(vObj, tbl_User).tbl_UserAccountClients
                    ' Appends each department to the current edit value with a ";" separator,
                    ' starting from whatever value the control already holds.
                    CheckedComboBoxEditDepartments.SetEditValue(CheckedComboBoxEditDepartments.EditValue.ToString() + ";" + uc.tbl_Department.ToString())
                Next
            Else
                ' A user with no account clients clears all departments.
                CheckedComboBoxEditDepartments.SetEditValue("")

            End If

        End If

        m_Dirty = True


    End Sub

    Private Function GetFirstName(ByVal pName As String) As String
        If pName = String.Empty Then Return pName
        ' Splits on single spaces, so two spaces in a row give an empty part. With three or more
        ' parts, the first two form the first name: "Ann Marie Lee" gives "Ann Marie". With one or
        ' two parts, only the first is used.
        Dim vS As String() = pName.Trim().Split(" "c)
        If vS.Length >= 3 Then
            Return vS(0) & " " & vS(1)
        Else
            Return vS(0)
        End If
    End Function

    Private Function GetLastName(ByVal pName As String) As String
        If pName = String.Empty Then Return pName

        Dim sname As String = String.Empty
        Dim m As Integer
        Dim vS As String() = pName.Trim().Split(" "c)
        ' Complements GetFirstName: the last name starts at part 2 when there are three or more
        ' parts, otherwise at part 1. "Ann Lee" gives "Lee". A single word gives an empty string,
        ' because the loop runs from 1 to 0.
        If vS.Length >= 3 Then
            m = 2
        Else
            m = 1
        End If

        For i As Integer = m To vS.Length - 1
            If sname.Length > 0 Then sname += " "
            sname += vS(i)
        Next
        Return sname


    End Function

    Private Sub BarButtonItemAddImage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        ' Same loading and scaling as the double-click handler on the picture.
        PictureEditEmployeePicture.LoadImage()

        If PictureEditEmployeePicture.Image IsNot Nothing Then

            If PictureEditEmployeePicture.Image.Height > 100 Then
                PictureEditEmployeePicture.Image = ScaleImage(CSng(100 / PictureEditEmployeePicture.Image.Height), PictureEditEmployeePicture.Image)
            Else
                If PictureEditEmployeePicture.Image.Width > 80 Then
                    PictureEditEmployeePicture.Image = ScaleImage(CSng(80 / PictureEditEmployeePicture.Image.Width), PictureEditEmployeePicture.Image)
                End If
            End If

            BarButtonItemDeleteImage.Enabled = True

        End If

        m_Dirty = True
    End Sub


    Private Sub BarButtonItemDeleteImage_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)
        PictureEditEmployeePicture.Image = Nothing
        ' The entity's image is cleared here as well, because UpdateEntity copies the picture only
        ' when one is present and so would never clear it.
        m_Employee.col_Image = Nothing
        m_Dirty = True
    End Sub


    Private Sub BarButtonItemAddAllDelegees_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs)

        GridViewDelegates.CloseEditor()

        DxValidationProvider1.Validate()

        ' Uses the same validation gate as the Save button.
        If DxValidationProvider1.GetInvalidControls.Count <> 0 Then Exit Sub

        ' An unsaved employee is saved first, so it has a real ID before any delegate rows refer
        ' to it.
        If m_Employee.col_ID = 0 Then Save()

        Dim vExistentDelegeeList As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(m_Employee.col_ID)

        ' Candidates are every other active employee, ordered by first name.
        Dim vList As IOrderedQueryable(Of tbl_RosterEmployee) = From f In m_Context.tbl_RosterEmployees _
                                     Where f.col_ID <> m_Employee.col_ID And f.col_Inactivated = False Order By f.col_FirstName

        For Each vEmp In vList
            ' Skips employees that are already delegees, so repeated clicks add no duplicates.
            If Not vExistentDelegeeList.Select(Function(f) f.col_Delegee).ToList.Contains(vEmp.col_ID) Then

                Dim EmpDel As New tbl_RosterEmployeeDelegate
                EmpDel.col_Delegator = m_Employee.col_ID
                EmpDel.col_Delegee = vEmp.col_ID
                EmpDel.col_UserID = Security.User.UserId

                'assign default permissions
                EmpDel.col_CanAddCustomerAppointments = True
                EmpDel.col_CanDeleteCustomerAppointments = True
                EmpDel.col_CanEditCustomerAppointments = True
                EmpDel.col_CanDeletePrivateAppointments = False
                EmpDel.col_CanAddPrivateAppointments = False
                EmpDel.col_CanEditPrivateAppointments = False
                EmpDel.col_CanViewPrivateAppointments = True

                m_Context.tbl_RosterEmployeeDelegates.InsertOnSubmit(EmpDel)
                m_Employee.tbl_RosterEmployeeDelegates.Add(EmpDel)
                ' Each new row is also added to the employee's collection and to vTempDelegeeList.
                vTempDelegeeList.Add(EmpDel)
            End If
        Next


        ' Commits straight away, apart from the Save button, so the added delegates stay stored
        ' even if the form is later closed without saving.
        m_Context.SubmitChanges()

        PopulateDelegatesList()

        m_Dirty = True


    End Sub

End Class

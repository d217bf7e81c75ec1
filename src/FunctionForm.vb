' A form for creating, editing and deleting one roster function and its list of delegees. It holds
' a single data context, and every entity the form loads, inserts or deletes goes through it. Load
' fills the editors and the delegee grid from the function. Save validates the input, drops empty
' delegee rows, copies the editor values back to the entity and submits, then tells other schedule
' views that the function list changed. The flags IsNew, IsDeleted, IsSaved and m_Dirty decide
' whether closing the form asks to save unsaved changes.
Imports CommonJournalBll
Imports Torritix.Journal
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports Torritix.Common.Resources
Imports Torritix.Data
Public Class FunctionForm

    ''' <summary>
    ''' The function being edited: loaded by ID in one constructor, created fresh in the other and
    ''' by the New button.
    ''' </summary>
    Private m_Function As tbl_RosterFunction
    ''' <summary>
    ''' True until the entity has been queued for insert in UpdateEntity; while it is True, closing
    ''' the form never prompts to save.
    ''' </summary>
    Private IsNew As Boolean
    ''' <summary>
    ''' Set after a successful delete so that FormClosing does not offer to save an entity that no
    ''' longer exists.
    ''' </summary>
    Private IsDeleted As Boolean = False
    ''' <summary>
    ''' Set only while the Save button closes the form, so FormClosing does not ask a second time.
    ''' </summary>
    Private IsSaved As Boolean = False
    ''' <summary>
    ''' Set by the editor change handlers and the grid actions; FormClosing offers to save only when
    ''' this is True.
    ''' </summary>
    Private m_Dirty As Boolean = False
    Private vTempDelegeeList As New List(Of tbl_RosterFunctionDelegate)
    ''' <summary>
    ''' One context per form, so entities read here can be changed and submitted without attaching
    ''' them to another context.
    ''' </summary>
    Private m_Context As TorriTixDataContext


    Public Sub New(ByVal pFunctionID As Integer)

        Me.InitializeComponent()
        Me.m_Context = New TorriTixDataContext

        ' SingleOrDefault leaves m_Function as Nothing when no row has this ID, and
        ' PopulateControls would then fail on its first field.
        m_Function = (From f In Me.m_Context.tbl_RosterFunctions.Where(Function(f) f.col_ID = pFunctionID)).SingleOrDefault
        IsNew = False

    End Sub

    Public Sub New()
        Me.InitializeComponent()

        Me.m_Context = New TorriTixDataContext
        m_Function = New tbl_RosterFunction
        IsNew = True

    End Sub

    ''' <summary>
    ''' Copies the entity's fields into the editors, then loads the department list and the delegee
    ''' grid; this runs on Load and again when the New button replaces the entity.
    ''' </summary>
    Private Sub PopulateControls()

        'Basic data
        Dim vDepartmentList As IOrderedQueryable(Of tbl_Department) = (From f In m_Context.tbl_Departments Order By f.col_Department)

        Me.TextEditFunctionName.Text = m_Function.col_Name
        Me.TextEditFunctionDescription.Text = m_Function.col_Description
        Me.TextEditAllowConcurrentEmployees.EditValue = m_Function.col_StaffingRequirement
        Me.TextEditMaxApts.EditValue = m_Function.col_ConcurrentAppointments
        Me.TextEditMaxStaffing.EditValue = m_Function.col_MaxConcurrentEmployees
        Me.CheckEditInactivated.Checked = m_Function.col_Inactivated
        ' A stored null for UseInAppointments is shown as checked, and UpdateEntity later writes
        ' the checkbox value back as a real True or False.
        Me.CheckEditUseInAppointments.Checked = IIf(Not m_Function.col_UseInAppointments.HasValue, True, m_Function.col_UseInAppointments)
        If m_Function.col_DefaultAppointmentDuration.HasValue Then
            Me.TextEditDefAppDuration.Text = m_Function.col_DefaultAppointmentDuration.ToString
        End If

        Me.LookUpEditDepartment.Properties.DataSource = vDepartmentList
        Me.LookUpEditDepartment.Properties.DisplayMember = "col_Department"
        ' The lookup's EditValue holds the department entity itself, not a key, which is why
        ' UpdateEntity can assign EditValue straight to tbl_Department.
        Me.LookUpEditDepartment.EditValue = m_Function.tbl_Department
        ' A new function is given the department automatically only when exactly one department
        ' exists; with two or more, the user must choose one, because ValidateControls requires
        ' it.
        If IsNew AndAlso vDepartmentList.Count = 1 Then
            Me.LookUpEditDepartment.EditValue = vDepartmentList.FirstOrDefault
        End If

        If m_Function.col_Color.HasValue Then
            Me.ColorEditFunctionColor.Color = System.Drawing.Color.FromArgb(m_Function.col_Color.Value)
        Else
            ' A function with no stored color shows the empty Color, whose ToArgb is 0, so saving
            ' it stores 0.
            Me.ColorEditFunctionColor.Color = New System.Drawing.Color
        End If

        'Delegate grid data
        Me.GridControlDelegates.DataSource = m_Function.tbl_RosterFunctionDelegates
        ' This replaces the DataSource set just above with a database query, so the grid shows
        ' only delegates already stored for this function ID.
        PopulateDelegatesList()

    End Sub


    ''' <summary>
    ''' Binds the delegee grid to the delegates stored for the current function ID and fills the
    ''' employee lookup with active employees sorted by first name.
    ''' </summary>
    Private Sub PopulateDelegatesList()

        Dim vFunctionDelegatesList As IQueryable(Of tbl_RosterFunctionDelegate) = (From f In Me.m_Context.tbl_RosterFunctionDelegates Where f.col_FunctionID = m_Function.col_ID)
        Me.GridControlDelegates.DataSource = vFunctionDelegatesList

        Me.RepositoryItemLookUpEditDelegee.DataSource = (From e In m_Context.tbl_RosterEmployees Where e.col_Inactivated = False Order By e.col_FirstName).ToArray
        Me.RepositoryItemLookUpEditDepartment.DisplayMember = "FullName"

        Me.GridControlDelegates.ForceInitialize()

        ' Any runs the query against the database, so Clear is enabled only when saved delegates
        ' exist, not when rows are merely pending.
        If vFunctionDelegatesList.Any Then
            Me.BarButtonItemClearDelegees.Enabled = True
        Else
            Me.BarButtonItemClearDelegees.Enabled = False
        End If

    End Sub

    Private Sub FunctionForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Skips the save prompt for a form that is already hidden, a function never saved, a
        ' deleted function, or a close started by the Save button.
        If Not Me.Visible Then Exit Sub
        If IsNew Then Exit Sub
        If IsDeleted Then Exit Sub
        If IsSaved Then Exit Sub
        ' Commits any cell still being edited, so its value counts before validation and saving.
        GridViewDelegates.CloseEditor()
        ' If validation fails, the form closes without a prompt and unsaved changes are lost.
        If Not Me.ValidateControls Then Exit Sub
        If m_Dirty Then
            If ShowSaveWarning() Then Save()
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the user answers Yes to the save-changes question.
    ''' </summary>
    Private Function ShowSaveWarning() As Boolean

        Dim vAnswer As DialogResult = XtraMessageBox.Show(My.Resources.SaveChanges, My.Resources.DataChanged, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        Select Case vAnswer
            Case DialogResult.Yes
                Return True
            Case DialogResult.No
                Return False
        End Select

    End Function

    Private Sub FunctionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not Torritix.AppConfig.Settings.Enterprise.IsUsingDelegeesInRoster Then
            Me.GridControlDelegates.Enabled = False
            Me.BarSubItemDelegees.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        PopulateControls()
        ' Filling the editors raises their change handlers, so the flag is cleared after
        ' PopulateControls to start with a clean state.
        m_Dirty = False

    End Sub

    Private Sub SaveBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemSave.ItemClick
        If Not Me.ValidateControls Then Exit Sub
        Save()
        ' IsSaved is True only while Close runs, so FormClosing skips its prompt; it is cleared
        ' afterwards so a later close is handled normally if the form remains open.
        IsSaved = True
        Me.Close()
        IsSaved = False
    End Sub

    ''' <summary>
    ''' Order matters: close the grid editor so the pending cell value reaches its row, drop empty
    ''' delegee rows, copy the editor values to the entity, then submit everything in one
    ''' SubmitChanges.
    ''' </summary>
    Private Function Save() As Boolean

        Me.GridViewDelegates.CloseEditor()
        CheckData()
        UpdateEntity()
        m_Context.SubmitChanges()
        Me.m_Function.EndEdit()
        Try
            ' The change notification is best effort; any exception from it is swallowed, so a
            ' failed notification never undoes or reports the save that just succeeded.
            InterScheduleCommunication.RaiseFunctionListHasChanged()
        Catch ex As Exception
            'Nothing
        End Try

    End Function

    ''' <summary>
    ''' Removes delegate rows that have no delegee chosen (col_Delegee = 0), such as a blank new
    ''' grid row.
    ''' </summary>
    Private Sub CheckData()

        'Check for empty delegee lines
        For i As Integer = m_Function.tbl_RosterFunctionDelegates.Count - 1 To 0 Step -1
            ' The loop runs from the last index down, so a removal does not shift the items still
            ' to be checked; for a list of 3 with index 1 empty, index 2 is checked, then 1 is
            ' removed, then 0 is checked.
            Dim vdelegate As tbl_RosterFunctionDelegate = m_Function.tbl_RosterFunctionDelegates(i)
            If vdelegate.col_Delegee = 0 Then m_Function.tbl_RosterFunctionDelegates.Remove(vdelegate)
        Next

    End Sub

    ''' <summary>
    ''' Writes the editor values into the entity; each field is assigned only when it differs, and
    ''' numeric fields with empty text keep their stored value.
    ''' </summary>
    Private Sub UpdateEntity()

        ' Auf Wunsch wird beim Namen keine Trim Anweisung verwendet,
        ' so kann ein Leerstring eingegeben werden.
        m_Function.BeginEdit()
        If m_Function.col_Name <> TextEditFunctionName.Text Then m_Function.col_Name = TextEditFunctionName.Text
        If m_Function.col_Description <> Me.TextEditFunctionDescription.Text Then m_Function.col_Description = TextEditFunctionDescription.Text
        ' The color is stored as a signed ARGB integer, and the nullable value is compared with
        ' the editor color's ToArgb before it is replaced.
        If m_Function.col_Color.Equals(Me.ColorEditFunctionColor.Color.ToArgb) = False Then m_Function.col_Color = Me.ColorEditFunctionColor.Color.ToArgb
        If m_Function.col_Inactivated <> Me.CheckEditInactivated.Checked Then m_Function.col_Inactivated = Me.CheckEditInactivated.Checked
        m_Function.col_UseInAppointments = Me.CheckEditUseInAppointments.Checked

        If TextEditAllowConcurrentEmployees.Text <> "" Then
            ' Integer.Parse throws on non-numeric text, so these editors must hold whole numbers
            ' by the time Save runs.
            If m_Function.col_StaffingRequirement.Equals(Integer.Parse(TextEditAllowConcurrentEmployees.Text)) = False Then m_Function.col_StaffingRequirement = Integer.Parse(TextEditAllowConcurrentEmployees.Text)
        End If
        If TextEditMaxStaffing.Text <> String.Empty Then
            If m_Function.col_MaxConcurrentEmployees.Equals(Integer.Parse(TextEditMaxStaffing.Text)) = False Then m_Function.col_MaxConcurrentEmployees = Integer.Parse(TextEditMaxStaffing.Text)
        End If
        If TextEditMaxApts.Text <> "" Then
            If m_Function.col_ConcurrentAppointments.Equals(Integer.Parse(TextEditMaxApts.Text)) = False Then m_Function.col_ConcurrentAppointments = Integer.Parse(TextEditMaxApts.Text)
        End If
        If TextEditDefAppDuration.Text.Trim <> "" Then
            If Not m_Function.col_DefaultAppointmentDuration.Equals(Integer.Parse(TextEditDefAppDuration.Text)) Then m_Function.col_DefaultAppointmentDuration = Integer.Parse(TextEditDefAppDuration.Text)
        End If
        ' The department is written when none is set yet or when the selected department entity
        ' differs from the current one.
        If m_Function.tbl_Department Is Nothing OrElse Not m_Function.tbl_Department.Equals(LookUpEditDepartment.EditValue) Then
            m_Function.tbl_Department = LookUpEditDepartment.EditValue
        End If
        If IsNumeric(TextEditDefAppDuration.Text) AndAlso m_Function.col_DefaultAppointmentDuration.Equals(CInt(TextEditDefAppDuration.Text)) = False Then m_Function.col_DefaultAppointmentDuration = CInt(TextEditDefAppDuration.Text)
        ' A new function is queued for insert exactly once; clearing IsNew makes later saves on
        ' this form update the same row.
        If IsNew Then
            m_Context.tbl_RosterFunctions.InsertOnSubmit(m_Function)
            IsNew = False
        End If

    End Sub

    ''' <summary>
    ''' Starts a blank function in the same context; the previous function's unsubmitted changes
    ''' stay pending in the context.
    ''' </summary>
    Private Sub NewBarButtonItem_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemNew.ItemClick
        m_Function = New tbl_RosterFunction
        IsNew = True
        PopulateControls()

    End Sub

    Private Sub TextEditAllowConcurrentEmployees_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Keeps the maximum staffing at or above the required staffing: with 4 required and a
        ' maximum of 2, the maximum becomes 4; with an empty maximum, it takes the required value.
        If TextEditAllowConcurrentEmployees.Text <> String.Empty And TextEditMaxStaffing.Text <> String.Empty Then
            If Integer.Parse(TextEditMaxStaffing.Text) < Integer.Parse(TextEditAllowConcurrentEmployees.Text) Then
                TextEditMaxStaffing.Text = TextEditAllowConcurrentEmployees.Text
            End If
        ElseIf TextEditAllowConcurrentEmployees.Text <> String.Empty And TextEditMaxStaffing.Text = String.Empty Then
            TextEditMaxStaffing.Text = TextEditAllowConcurrentEmployees.Text
        End If
        m_Dirty = True
    End Sub

    Private Sub GridViewDelegates_InitNewRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs)
        Dim view As ColumnView = DirectCast(sender, ColumnView)
        ' The first grid column is set to the current function so a new delegate row belongs to
        ' it.
        view.SetRowCellValue(e.RowHandle, view.Columns(0), m_Function)
    End Sub

    Private Sub DeleteSelectedRow()
        Dim RowIndex As Integer
        ' BeginSort and EndSort wrap the deletions so the grid does not re-sort after each row.
        GridViewDelegates.BeginSort()
        Try
            Dim vSelectedRows As Integer() = GridViewDelegates.GetSelectedRows()
            ' Handles are sorted and deleted from highest to lowest, so removing one row does not
            ' move the rows still to be deleted.
            Array.Sort(vSelectedRows)
            For RowIndex = vSelectedRows.Length - 1 To 0 Step -1
                Dim vFunctionDelegate As tbl_RosterFunctionDelegate = DirectCast(GridViewDelegates.GetRow(vSelectedRows(RowIndex)), tbl_RosterFunctionDelegate)
                ' The delegate is only marked here; the database row is removed at the next
                ' SubmitChanges.
                m_Context.tbl_RosterFunctionDelegates.DeleteOnSubmit(vFunctionDelegate)
                GridViewDelegates.DeleteRow(vSelectedRows(RowIndex))
            Next
        Finally
            GridViewDelegates.EndSort()
            m_Dirty = True
        End Try

    End Sub

    Private Sub TextEditMaxStaffing_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If TextEditAllowConcurrentEmployees.Text <> String.Empty AndAlso TextEditMaxStaffing.Text <> String.Empty Then
            ' Same rule as the change handler above: a maximum below the required staffing is
            ' raised to match it, for example 3 required and 2 maximum gives 3.
            If CInt(TextEditAllowConcurrentEmployees.Text) > CInt(TextEditMaxStaffing.Text) Then
                TextEditMaxStaffing.Text = TextEditAllowConcurrentEmployees.Text
            End If
        End If
    End Sub

    Private Sub ColorEditFunctionColor_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        If ColorEditFunctionColor.EditValue Is Nothing Then
            ' Gives an emptied color editor a concrete color so UpdateEntity always has an ARGB
            ' value to store.
            ColorEditFunctionColor.EditValue = Color.FromArgb(-1)
        End If
    End Sub

    Private Sub BarButtonItemDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemDelete.ItemClick

        Try
            ' A function with ID 0 was never stored, so there is nothing to delete in the
            ' database.
            If m_Function.col_ID = 0 Then Exit Sub
            ' Check, whether the delete is possible 
            ' e.g. if appointments are existing 

            If SchedulerService.Instance.CheckIfFunctionHasAppointments(m_Function.col_ID) Then
                XtraMessageBox.Show(My.Resources.Function_DeleteWithExistingAppointment_Part1 & vbCrLf & My.Resources.Function_DeleteWithExistingAppointment_Part2,
                                    My.Resources.DeleteNotPermitted,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error)
                Exit Sub
            End If

            If XtraMessageBox.Show(My.Resources.Function_Delete, My.Resources._Delete, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Employee assignments and delegates are marked for deletion together with the
                ' function, and all of it is submitted in one SubmitChanges.
                m_Context.tbl_RosterEmployeeFunctions.DeleteAllOnSubmit(Me.m_Function.tbl_RosterEmployeeFunctions)
                m_Context.tbl_RosterFunctionDelegates.DeleteAllOnSubmit(m_Function.tbl_RosterFunctionDelegates)
                m_Context.tbl_RosterFunctions.DeleteOnSubmit(m_Function)
                m_Context.SubmitChanges()
                Try
                    InterScheduleCommunication.RaiseFunctionListHasChanged()
                Catch ex As Exception
                    'Nothing
                End Try
                ' Marks the function deleted before Close so FormClosing does not offer to save
                ' it.
                IsDeleted = True
                ' Close this form
                Me.Close()
            End If
        Catch ex As Exception
            ' Any failure while checking or deleting is shown to the user with the exception
            ' message, and the form stays open.
            XtraMessageBox.Show(My.Resources.Function_DeleteFailed & vbCrLf & ex.Message, My.Resources.DeleteFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function ValidateControls() As Boolean

        ' Old error markers are cleared first, and every check runs even after a failure, so all
        ' invalid editors are marked in one pass.
        Me.DxErrorProvider.ClearErrors()

        Dim vValidationSuccess As Boolean = True

        If String.IsNullOrEmpty(Me.TextEditFunctionName.Text.Trim) Then
            DxErrorProvider.SetError(Me.TextEditFunctionName, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        If String.IsNullOrEmpty(Me.TextEditAllowConcurrentEmployees.Text.Trim) Then
            DxErrorProvider.SetError(Me.TextEditAllowConcurrentEmployees, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        Dim vMinConcurrentEmployees As Integer
        ' TryParse leaves 0 when the text is not a number, so an empty maximum with 5 required
        ' gives 5 > 0 and flags the maximum field.
        Integer.TryParse(Me.TextEditAllowConcurrentEmployees.Text, vMinConcurrentEmployees)
        Dim VMaxConcurrentAppointments As Integer
        Integer.TryParse(Me.TextEditMaxStaffing.Text, VMaxConcurrentAppointments)

        If vMinConcurrentEmployees > VMaxConcurrentAppointments Then
            ' The field captions are inserted into the message with their colons removed.
            DxErrorProvider.SetError(Me.TextEditMaxStaffing, String.Format(ErrorsRes.GreaterOrEqual, LayoutControlItemMaxStaffing.Text.Replace(":", ""), LayoutControlItemConcurrentEmployees.Text.Replace(":", "")))
            vValidationSuccess = False
        End If

        If String.IsNullOrEmpty(Me.TextEditMaxStaffing.Text.Trim) Then
            DxErrorProvider.SetError(Me.TextEditMaxStaffing, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        If String.IsNullOrEmpty(Me.TextEditDefAppDuration.Text.Trim) Then
            DxErrorProvider.SetError(Me.TextEditDefAppDuration, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        If Me.LookUpEditDepartment.EditValue Is Nothing Then
            DxErrorProvider.SetError(Me.LookUpEditDepartment, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        If String.IsNullOrEmpty(Me.TextEditMaxApts.Text.Trim) Then
            DxErrorProvider.SetError(Me.TextEditMaxApts, ErrorsRes.ValueRequired)
            vValidationSuccess = False
        End If

        Return vValidationSuccess

    End Function

    ''' <summary>
    ''' The Delete key removes the selected delegate rows from the grid and marks them for deletion.
    ''' </summary>
    Private Sub GridControlDelegates_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridControlDelegates.KeyDown

        If e.KeyCode = Keys.Delete Then
            DeleteSelectedRow()
            m_Dirty = True
        End If


    End Sub

    Private Sub GridViewDelegates_InitNewRow1(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles GridViewDelegates.InitNewRow

        Dim view As ColumnView = DirectCast(sender, ColumnView)
        view.SetRowCellValue(e.RowHandle, view.Columns(0), m_Function)

    End Sub

    Private Sub GridViewDelegates_InvalidRowException(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventArgs) Handles GridViewDelegates.InvalidRowException
        ' Rows that fail grid validation do not show the grid's own error message.
        e.ExceptionMode = ExceptionMode.Ignore
    End Sub

    Private Sub GridViewDelegates_ShownEditor(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridViewDelegates.ShownEditor

        ' When a lookup editor opens in the grid, its list is replaced with the employees from
        ' Utility.FilterFunctionDelegees for this grid and function, shown in one FullName column.
        Dim vEmployeeList As New List(Of tbl_RosterEmployee)

        If TypeOf GridViewDelegates.ActiveEditor Is LookUpEdit Then
            Dim vCombo As LookUpEdit = DirectCast(GridViewDelegates.ActiveEditor, LookUpEdit)
            vEmployeeList = Utility.FilterFunctionDelegees(GridViewDelegates, m_Function)
            vCombo.Properties.DataSource = vEmployeeList

            vCombo.Properties.Columns.Clear()
            vCombo.Properties.Columns.Add(New LookUpColumnInfo("FullName", My.Resources.Delegee))
        End If
        ' The form is marked changed whenever any grid editor opens, even if no value is then
        ' changed.
        m_Dirty = True

    End Sub


    Private Sub BarButtonItemAddDelegees_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemAddDelegees.ItemClick

        GridViewDelegates.CloseEditor()
        If Not Me.ValidateControls Then Exit Sub

        ' A function never saved has ID 0, so it is saved first to get the ID the new delegate
        ' rows refer to.
        If m_Function.col_ID = 0 Then Save()

        Dim vFunctionDelegatesList As IQueryable(Of tbl_RosterFunctionDelegate) = (From f In Me.m_Context.tbl_RosterFunctionDelegates Where f.col_FunctionID = m_Function.col_ID)
        Dim vMyList As IOrderedQueryable(Of tbl_RosterEmployee) = (From f In m_Context.tbl_RosterEmployees Where f.col_Inactivated = False Order By f.col_FirstName)

        ' Each active employee not already stored as a delegate gets a delegate row with all three
        ' customer-appointment rights; the list of existing delegees is read from the database
        ' again for each employee.
        For Each vEmployee As tbl_RosterEmployee In vMyList
            If Not vFunctionDelegatesList.Select(Function(f) f.col_Delegee).ToList.Contains(vEmployee.col_ID) Then
                Dim vFunctionDelegate As New tbl_RosterFunctionDelegate
                vFunctionDelegate.col_FunctionID = m_Function.col_ID
                vFunctionDelegate.col_UserID = Security.User.UserId
                vFunctionDelegate.col_Delegee = vEmployee.col_ID
                vFunctionDelegate.col_CanAddCustomerAppointments = True
                vFunctionDelegate.col_CanDeleteCustomerAppointments = True
                vFunctionDelegate.col_CanEditCustomerAppointments = True
                m_Context.tbl_RosterFunctionDelegates.InsertOnSubmit(vFunctionDelegate)
                m_Function.tbl_RosterFunctionDelegates.Add(vFunctionDelegate)
                vTempDelegeeList.Add(vFunctionDelegate)
            End If
        Next
        ' The new delegates are submitted at once, together with any other pending changes in the
        ' context, and the grid is reloaded from the database.
        m_Context.SubmitChanges()
        Me.PopulateDelegatesList()
        m_Dirty = True


    End Sub

    Private Sub BarButtonItemClearDelegees_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemClearDelegees.ItemClick

        ' All of the function's delegates are only marked for deletion; they are removed from the
        ' database at the next SubmitChanges, and the grid is cleared meanwhile.
        m_Context.tbl_RosterFunctionDelegates.DeleteAllOnSubmit(m_Function.tbl_RosterFunctionDelegates)
        Me.GridControlDelegates.DataSource = Nothing
        m_Dirty = True

    End Sub

    ''' <summary>
    ''' This and the handlers below mark the form changed for any editor change, so FormClosing
    ''' offers to save.
    ''' </summary>
    Private Sub TextEditFunctionName_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditFunctionName.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub CheckEditInactivated_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEditInactivated.CheckedChanged
        m_Dirty = True

    End Sub

    Private Sub TextEditFunctionDescription_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditFunctionDescription.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub TextEditAllowConcurrentEmployees_EditValueChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEditAllowConcurrentEmployees.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub TextEditMaxStaffing_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditMaxStaffing.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub TextEditDefAppDuration_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextEditDefAppDuration.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub LookUpEditDepartment_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LookUpEditDepartment.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub ColorEditFunctionColor_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColorEditFunctionColor.EditValueChanged
        m_Dirty = True

    End Sub

    Private Sub TextEditMaxApts_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextEditMaxApts.EditValueChanged
        m_Dirty = True

    End Sub
End Class

Imports DevExpress.XtraEditors
Imports Torritix.Data

Partial Public Class EmployeeForm
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' SingleOrDefault leaves m_Employee as Nothing when no row has this ID. The form owns this
    ''' data context, and every query and save in the form goes through it.
    ''' </summary>
    Public Sub New(ByVal pEmployeeID As Integer)
        Me.InitializeComponent()
        Me.m_Context = New TorriTixDataContext
        m_Employee = (From e In Me.m_Context.tbl_RosterEmployees.Where(Function(e) e.col_ID = pEmployeeID)).SingleOrDefault
        vTempDelegeeList = New List(Of tbl_RosterEmployeeDelegate)
        IsNew = False
    End Sub

    ''' <summary>
    ''' A new employee is not queued for insert here. UpdateEntity inserts it on the first save
    ''' because IsNew is True.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        Me.m_Context = New TorriTixDataContext
        m_Employee = New tbl_RosterEmployee
        vTempDelegeeList = New List(Of tbl_RosterEmployeeDelegate)
        IsNew = True
    End Sub

    Private Sub EmployeeForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hiding the delegate tools does not stop PopulateDelegatesList from binding the grid
        ' below.
        If Not Torritix.AppConfig.Settings.Enterprise.IsUsingDelegeesInRoster Then
            Me.GridControlDelegates.Enabled = False
            Me.BarSubItemDelegee.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        End If

        PopulateControls()

        ' These handlers have no Handles clause; they are attached once the controls are filled, so
        ' filling them does not count as an edit.
        AddHandler BarButtonItemAddImage.ItemClick, AddressOf BarButtonItemAddImage_ItemClick
        AddHandler BarButtonItemDeleteImage.ItemClick, AddressOf BarButtonItemDeleteImage_ItemClick
        AddHandler BarButtonItemAddAllDelegees.ItemClick, AddressOf BarButtonItemAddAllDelegees_ItemClick
        AddHandler BarButtonItemClearAllDelegees.ItemClick, AddressOf BarButtonItemClearAllDelegees_ItemClick
        AddHandler CheckedComboBoxEditDepartments.EditValueChanged, AddressOf CheckedComboBoxEditDepartments_EditValueChanged
        AddHandler ListViewEmployeesFunctions.Enter, AddressOf ListViewEmployeesFunctions_Enter
        AddHandler ListViewEmployeesFunctions.Leave, AddressOf ListViewEmployeesFunctions_Leave

        ' This is cleared last because handlers wired by Handles clauses, such as
        ' LookUpEditClinicUser_EditValueChanged, can set m_Dirty while PopulateControls fills the
        ' controls.
        m_Dirty = False
    End Sub

    Private Sub PopulateControls()

        ' Department values are the entities; EditValue lists their names separated by ";", as the
        ' clinic-user handler builds it.
        CheckedComboBoxEditDepartments.Properties.SeparatorChar = ";"c
        ' Clearing first stops a refill for a new employee from listing each department twice.
        CheckedComboBoxEditDepartments.Properties.Items.Clear()
        For Each vDepartment As tbl_Department In (From d In m_Context.tbl_Departments Order By d.col_Department)
            CheckedComboBoxEditDepartments.Properties.Items.Add(vDepartment, vDepartment.col_Department)
        Next
        ' An empty string rather than Nothing lets the user handler call EditValue.ToString and
        ' append departments to it.
        CheckedComboBoxEditDepartments.SetEditValue(String.Empty)

        ' Choosing the user fills names and departments, so the employee's own values are set after it.
        LookUpEditClinicUser.Properties.DataSource = (From u In m_Context.tbl_Users Order By u.col_Name).ToArray
        LookUpEditClinicUser.Properties.DisplayMember = "col_Name"
        LookUpEditClinicUser.Properties.ValueMember = "col_ID"
        LookUpEditClinicUser.EditValue = m_Employee.col_RefUserID

        TextEditEmployeeFirstName.Text = m_Employee.col_FirstName
        TextEditEmployeeLastName.Text = m_Employee.col_LastName
        TextEditMaxConcurrentFunctions.EditValue = m_Employee.col_ConcurrentFunctions
        TextEditMaxConcurrentApts.EditValue = m_Employee.col_ConcurrentAppointments
        CheckEditInactivated.Checked = m_Employee.col_Inactivated
        ' A missing value is shown as checked, so the employee counts as used in appointments
        ' unless stored otherwise.
        CheckEditUseInAppointments.Checked = IIf(Not m_Employee.col_UseInAppointments.HasValue, True, m_Employee.col_UseInAppointments)
        ' This replaces any departments the user handler appended with the employee's own links.
        ' The names are joined with the separator set above.
        CheckedComboBoxEditDepartments.SetEditValue(String.Join(";", m_Employee.tbl_RosterEmployeeDepartments.Select(Function(d) d.tbl_Department.ToString)))

        ' The stored bytes are the EditValue, so UpdateEntity re-encodes only a newly loaded picture.
        PictureEditEmployeePicture.EditValue = m_Employee.col_Image
        ' The delete button starts enabled only when the employee has stored image bytes.
        BarButtonItemDeleteImage.Enabled = m_Employee.col_Image IsNot Nothing

        ' Emptying the list makes PopulateFunctionsList treat it as new and check the employee's
        ' stored functions instead of keeping earlier checks.
        ListViewEmployeesFunctions.Items.Clear()
        PopulateFunctionsList()
        PopulateDelegatesList()

    End Sub

    ''' <summary>
    ''' Active functions of the checked departments (all of them when none is checked). A new list
    ''' checks the employee's functions; a refilled one keeps the user's checks.
    ''' </summary>
    Private Sub PopulateFunctionsList()
        ' On load these are the departments set just above. For example, with nothing checked the
        ' count is 0 and every active function is listed.
        Dim vDepartmentIDs As List(Of Integer) = (From d In CheckedComboBoxEditDepartments.Properties.GetItems().GetCheckedValues() Select CType(d, tbl_Department).col_ID).ToList
        Dim vCheckedIDs As List(Of Integer)
        If ListViewEmployeesFunctions.Items.Count = 0 Then
            vCheckedIDs = m_Employee.tbl_RosterEmployeeFunctions.Select(Function(f) f.col_FunctionID).ToList
        Else
            ' A refill after a department change reads the checks from the current items, so
            ' checked functions outside the new departments are dropped.
            vCheckedIDs = (From i As ListViewItem In ListViewEmployeesFunctions.CheckedItems Select CType(i.Tag, tbl_RosterFunction).col_ID).ToList
        End If

        ListViewEmployeesFunctions.Items.Clear()
        For Each vFunction As tbl_RosterFunction In (From f In m_Context.tbl_RosterFunctions
                                                     Where f.col_Inactivated = False AndAlso (vDepartmentIDs.Count = 0 OrElse vDepartmentIDs.Contains(f.col_DepartmentID))
                                                     Order By f.col_Name)
            ' Tag holds the function entity, which UpdateEntity compares by reference with the
            ' employee's function links.
            ListViewEmployeesFunctions.Items.Add(New ListViewItem(vFunction.col_Name) With {.Tag = vFunction, .Checked = vCheckedIDs.Contains(vFunction.col_ID)})
        Next
    End Sub

    Private Sub PopulateDelegatesList()
        ' Bound to the employee's own set, so rows added in the grid are saved with the employee.
        Me.GridControlDelegates.DataSource = Nothing
        Me.GridControlDelegates.DataSource = m_Employee.tbl_RosterEmployeeDelegates
        ' The lookup excludes inactive employees and the employee itself. For a new employee
        ' col_ID is 0, so nobody is excluded.
        Me.RepositoryItemLookUpEditDelegee.DataSource = (From e In m_Context.tbl_RosterEmployees Where e.col_Inactivated = False AndAlso e.col_ID <> m_Employee.col_ID Order By e.col_FirstName).ToArray
        Me.GridControlDelegates.ForceInitialize()
        ' Clear-all is enabled only while the employee has delegate rows.
        Me.BarButtonItemClearAllDelegees.Enabled = m_Employee.tbl_RosterEmployeeDelegates.Any
    End Sub

    Private Sub EmployeeForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' No prompt appears for a hidden, new, deleted or unchanged form, or during a
        ' save-and-close, while IsSaved is True.
        If Not Me.Visible OrElse IsNew OrElse IsDeleted OrElse IsSaved OrElse Not m_Dirty Then Exit Sub
        ' The cell being edited is committed first, so validation and Save see its value.
        GridViewDelegates.CloseEditor()
        DxValidationProvider1.Validate()
        ' When input is invalid, the form closes without asking and without saving.
        If DxValidationProvider1.GetInvalidControls.Count <> 0 Then Exit Sub
        ' Answering No closes the form, and the pending changes remain only in this form's
        ' context.
        If XtraMessageBox.Show(My.Resources.SaveChanges, My.Resources.DataChanged, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then Save()
    End Sub

End Class

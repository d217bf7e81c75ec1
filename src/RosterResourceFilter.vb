' A user control that lets the user pick a resource grouping (function or employee), a clinic and
' a set of departments, and raises an event when each choice changes. On Load, outside the
' designer, it creates a data context and fills three editors in order: resource options, clinics,
' then departments. Picking a clinic rebuilds the department list for that clinic, checks every
' entry, and then raises the clinic event. Clinics and departments are queried once and kept in
' fields, so later reloads filter the cached lists. m_Context is set only in Load, so the loaders
' must not run before it.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports Torritix.Data
Imports Torritix.Security

Public Class RosterResourceFilter
    Private m_IsDesignMode As Boolean = False
    Private m_SuspendMapping As Boolean = False
    Private m_Departments As List(Of ShortDepartment) = Nothing
    Private m_Clinics As List(Of tbl_Clinic) = Nothing
    Private m_Resource As Enumerators.GroupByEnum = Enumerators.GroupByEnum.NotSet
    Private m_SkipLoading As Boolean = False

    Dim m_Context As TorriTixDataContext

    Public Sub New()
        m_SuspendMapping = True
        InitializeComponent()
        ' Checked here so that Load can skip all data access while the control is hosted in the
        ' designer.
        m_IsDesignMode = LicenseManager.UsageMode = LicenseUsageMode.Designtime
        m_SuspendMapping = False
    End Sub

    Friend ReadOnly Property SelectedDepartmentIds() As Integer()
        Get
            ' The checked editor's EditValue is a comma-separated string of the checked col_ID
            ' values. For example, "3, 7" splits into "3" and " 7", and both parse because
            ' Integer.TryParse allows surrounding spaces.
            If Me.CheckedComboBoxEditDepartments.EditValue IsNot Nothing AndAlso Not (Me.CheckedComboBoxEditDepartments.EditValue.Equals(String.Empty)) Then
                Dim l_Depts() As String = Me.CheckedComboBoxEditDepartments.EditValue.ToString.Split(","c)
                Dim l_DecIds() As Integer = Array.ConvertAll(Of String, Integer)(l_Depts, AddressOf ConvertStringToInt)
                Return l_DecIds
            End If
            ' Nothing is returned, not an empty array, when no departments are checked.
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property SelectedClinic() As tbl_Clinic
        Get
            If Me.ComboBoxEditClinics.SelectedItem IsNot Nothing Then
                ' The blank first entry added by LoadClinics is a String, so it fails this check
                ' and yields Nothing.
                If TypeOf Me.ComboBoxEditClinics.SelectedItem Is tbl_Clinic Then
                    Return Me.ComboBoxEditClinics.SelectedItem
                End If
            End If
            Return Nothing
        End Get
    End Property

    Friend ReadOnly Property Departments() As List(Of ShortDepartment)
        Get
            Return m_Departments
        End Get
    End Property

    Friend ReadOnly Property SelectedResource() As Enumerators.GroupByEnum
        Get
            Return m_Resource
        End Get
    End Property

    Event SelectedResourceHasChanged(SelectedResource As Enumerators.GroupByEnum)
    Event SelectedClinicHasChanged(SelectedClinic As tbl_Clinic)
    Event SelectedDepartmentsHasChanged(DepartmentsIds As Integer())

    Private Sub ComboBoxEditResource_EditValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditResource.EditValueChanged
        If Me.ComboBoxEditResource IsNot Nothing Then
            ' Index 0 maps to Function because LoadResourceOptions adds Function first and
            ' Employee second; any other index maps to Employee.
            If Me.ComboBoxEditResource.SelectedIndex = 0 Then
                m_Resource = Enumerators.GroupByEnum.Function
            Else
                m_Resource = Enumerators.GroupByEnum.Employee
            End If
        End If
        ' Saves the index under this key so that LoadResourceOptions can restore the same choice
        ' next time.
        ControlState.SetControlProperty(Me.ComboBoxEditResource, "Administration.View", Me.ComboBoxEditResource.SelectedIndex.ToString)
        RaiseEvent SelectedResourceHasChanged(m_Resource)
    End Sub

    Private Sub ComboBoxEditClinics_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxEditClinics.SelectedIndexChanged
        ' Runs first, so handlers of the clinic event already see the filtered list with every
        ' department checked.
        LoadDepartments()
        If Me.ComboBoxEditClinics.SelectedItem IsNot Nothing AndAlso Not (Me.ComboBoxEditClinics.SelectedItem.Equals(String.Empty)) Then
            RaiseEvent SelectedClinicHasChanged(Me.ComboBoxEditClinics.SelectedItem)
        Else
            ' Selecting the blank entry reports no clinic.
            RaiseEvent SelectedClinicHasChanged(Nothing)
        End If

    End Sub

    Private Sub CheckedComboBoxEditDepartments_EditValueChanged(sender As Object, e As EventArgs) Handles CheckedComboBoxEditDepartments.EditValueChanged
        RaiseEvent SelectedDepartmentsHasChanged(Me.SelectedDepartmentIds)
    End Sub

    Private Sub LoadResourceOptions()
        Me.ComboBoxEditResource.Properties.Items.Clear()
        Me.ComboBoxEditResource.Properties.Items.Add(Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Function))
        Me.ComboBoxEditResource.Properties.Items.Add(Enumerators.GroupByEnumConverter(Enumerators.GroupByEnum.Employee))

        Dim l_Resource As String = ControlState.GetControlProperty(Me.ComboBoxEditResource, "Administration.View")
        ' Defaults to index 1 (Employee) when nothing has been saved. Setting SelectedIndex raises
        ' EditValueChanged, which sets m_Resource and raises SelectedResourceHasChanged.
        Me.ComboBoxEditResource.SelectedIndex = If(String.IsNullOrEmpty(l_Resource), 1, CInt(l_Resource))
    End Sub

    Private Sub LoadClinics()
        m_SuspendMapping = True
        Try
            ' Fetched once per control instance. Items below are appended without clearing the
            ' editor, and in the shown code only Load calls this method.
            If m_Clinics Is Nothing Then
                m_Clinics = New List(Of tbl_Clinic)
                m_Clinics = m_Context.ClinicRepository.Instance.GetClinicList.ToList()
            End If

            ' The blank entry stands for all clinics: LoadDepartments keeps the full department
            ' list when it is selected.
            Me.ComboBoxEditClinics.Properties.Items.Add("")

            For Each l_Clinic As tbl_Clinic In m_Clinics
                With Me.ComboBoxEditClinics.Properties
                    .Items.Add(l_Clinic)
                End With
            Next
        Finally
            m_SuspendMapping = False
        End Try

    End Sub

    Private Sub LoadDepartments()
        Try
            Me.CheckedComboBoxEditDepartments.DataBindings.Clear()
            If m_Departments Is Nothing Then
                m_Departments = New List(Of ShortDepartment)
                ' Runs a single query against the context, ordered by department name, and keeps
                ' each department's clinic id for the filtering below.
                m_Departments.AddRange((From d In m_Context.tbl_Departments Order By d.col_Department Select New ShortDepartment With {.col_ID = d.col_ID, .col_Name = d.col_Department, .col_ClinicID = d.tbl_Clinic.col_ID}))
            End If

            With Me.CheckedComboBoxEditDepartments.Properties
                Dim l_Depts As List(Of ShortDepartment)
                If TypeOf Me.ComboBoxEditClinics.SelectedItem Is tbl_Clinic Then
                    ' For example, a selected clinic with col_ID 4 keeps only the departments
                    ' whose col_ClinicID is 4.
                    l_Depts = (From d As ShortDepartment In m_Departments Where d.col_ClinicID = CType(Me.ComboBoxEditClinics.SelectedItem, tbl_Clinic).col_ID Select d).ToList
                Else
                    l_Depts = m_Departments
                End If
                .DataSource = l_Depts
                .DisplayMember = "col_Name"
                ' With col_ID as the value member, the editor's EditValue holds the id string that
                ' SelectedDepartmentIds parses.
                .ValueMember = "col_ID"
            End With

        Finally
            ' In the Finally block, so the shown departments end up checked even if loading fails.
            ' The resulting EditValue change raises SelectedDepartmentsHasChanged with every id.
            Me.CheckedComboBoxEditDepartments.CheckAll()
        End Try
    End Sub

    Private Function EditorHasChanged(pEditor As BaseEdit) As Boolean

        If pEditor.ContainsFocus Then
            If Not (pEditor.EditValue.Equals(pEditor.OldEditValue)) AndAlso pEditor.OldEditValue IsNot Nothing Then
                If pEditor.OldEditValue Is Nothing AndAlso TypeOf pEditor.EditValue Is String AndAlso CType(pEditor.EditValue, String) = String.Empty Then
                    Return False
                ElseIf pEditor.EditValue Is Nothing AndAlso TypeOf pEditor.OldEditValue Is String AndAlso CType(pEditor.OldEditValue, String) = String.Empty Then
                    Return False
                End If
            End If
        Else
            Return False
        End If

        Return True

    End Function

    Private Function ConvertStringToInt(pString As String) As Integer
        Dim l_Val As Integer = -1
        Integer.TryParse(pString, l_Val)
        Return l_Val
    End Function

    Private Sub RosterResourceFilter_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_Context = New TorriTixDataContext
        If Not m_IsDesignMode Then
            LoadResourceOptions()
            LoadClinics()
            ' Called after LoadClinics while no clinic is selected, so the full department list is
            ' shown at first.
            LoadDepartments()
        End If
    End Sub
End Class

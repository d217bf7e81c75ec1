<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EmployeeListUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'XtraUserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmployeeListUserControl))
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode3 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.GridViewEmployeeFunctions = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEmployeeID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunctionID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FunctionRepositoryItemGridLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.RepositoryItemGridLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colEmployee = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFunction = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridControlEmployee = New DevExpress.XtraGrid.GridControl()
        Me.GridViewEmployeeDelegees = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnDelegee = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditDelegees = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumnCanAddCustomerAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanDeleteCustomerAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanEditCustomerAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanViewPrivateAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanAddPrivateAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanDeletePrivateAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCanEditPrivateAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridViewEmployeeDepartments = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnDepartment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditDepartments = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.EmployeeGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxFunctions = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxApts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colRefUserID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditRefUserID = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.colImage = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemPictureEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit()
        Me.RepositoryItemImageEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemImageComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemLookUpEditDepartmentID = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemImageEdit2 = New DevExpress.XtraEditors.Repository.RepositoryItemImageEdit()
        Me.RepositoryItemGridLookUpEditDepartments = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.GridViewEmployeeFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionRepositoryItemGridLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewEmployeeDelegees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDelegees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewEmployeeDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmployeeGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditRefUserID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartmentID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemImageEdit2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEditDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridViewEmployeeFunctions
        '
        Me.GridViewEmployeeFunctions.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colEmployeeID, Me.colFunctionID, Me.colEmployee, Me.colFunction})
        Me.GridViewEmployeeFunctions.GridControl = Me.GridControlEmployee
        Me.GridViewEmployeeFunctions.Name = "GridViewEmployeeFunctions"
        Me.GridViewEmployeeFunctions.OptionsBehavior.Editable = False
        Me.GridViewEmployeeFunctions.OptionsView.ShowGroupPanel = False
        Me.GridViewEmployeeFunctions.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        resources.ApplyResources(Me.GridViewEmployeeFunctions, "GridViewEmployeeFunctions")
        '
        'colEmployeeID
        '
        Me.colEmployeeID.FieldName = "col_EmployeeID"
        Me.colEmployeeID.Name = "colEmployeeID"
        '
        'colFunctionID
        '
        resources.ApplyResources(Me.colFunctionID, "colFunctionID")
        Me.colFunctionID.ColumnEdit = Me.FunctionRepositoryItemGridLookUpEdit
        Me.colFunctionID.FieldName = "col_FunctionID"
        Me.colFunctionID.Name = "colFunctionID"
        '
        'FunctionRepositoryItemGridLookUpEdit
        '
        resources.ApplyResources(Me.FunctionRepositoryItemGridLookUpEdit, "FunctionRepositoryItemGridLookUpEdit")
        Me.FunctionRepositoryItemGridLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("FunctionRepositoryItemGridLookUpEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.FunctionRepositoryItemGridLookUpEdit.Name = "FunctionRepositoryItemGridLookUpEdit"
        Me.FunctionRepositoryItemGridLookUpEdit.View = Me.RepositoryItemGridLookUpEdit1View
        '
        'RepositoryItemGridLookUpEdit1View
        '
        Me.RepositoryItemGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.RepositoryItemGridLookUpEdit1View.Name = "RepositoryItemGridLookUpEdit1View"
        Me.RepositoryItemGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.RepositoryItemGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'colEmployee
        '
        Me.colEmployee.FieldName = "col_Employee"
        Me.colEmployee.Name = "colEmployee"
        '
        'colFunction
        '
        Me.colFunction.FieldName = "col_Function"
        Me.colFunction.Name = "colFunction"
        '
        'GridControlEmployee
        '
        resources.ApplyResources(Me.GridControlEmployee, "GridControlEmployee")
        GridLevelNode1.LevelTemplate = Me.GridViewEmployeeFunctions
        GridLevelNode1.RelationName = "tbl_RosterEmployeeFunctions"
        GridLevelNode2.LevelTemplate = Me.GridViewEmployeeDelegees
        GridLevelNode2.RelationName = "tbl_RosterEmployeeDelegates"
        GridLevelNode3.LevelTemplate = Me.GridViewEmployeeDepartments
        GridLevelNode3.RelationName = "tbl_RosterEmployeeDepartments"
        Me.GridControlEmployee.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode1, GridLevelNode2, GridLevelNode3})
        Me.GridControlEmployee.MainView = Me.EmployeeGridView
        Me.GridControlEmployee.Name = "GridControlEmployee"
        Me.GridControlEmployee.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.FunctionRepositoryItemGridLookUpEdit, Me.RepositoryItemPictureEdit1, Me.RepositoryItemImageEdit1, Me.RepositoryItemImageComboBox1, Me.RepositoryItemCheckEdit1, Me.RepositoryItemLookUpEditRefUserID, Me.RepositoryItemLookUpEditDepartmentID, Me.RepositoryItemImageEdit2, Me.RepositoryItemLookUpEditDelegees, Me.RepositoryItemLookUpEditDepartments, Me.RepositoryItemGridLookUpEditDepartments})
        Me.GridControlEmployee.ShowOnlyPredefinedDetails = True
        Me.GridControlEmployee.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewEmployeeDelegees, Me.GridViewEmployeeDepartments, Me.EmployeeGridView, Me.GridViewEmployeeFunctions})
        '
        'GridViewEmployeeDelegees
        '
        Me.GridViewEmployeeDelegees.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnDelegee, Me.GridColumnCanAddCustomerAppointments, Me.GridColumnCanDeleteCustomerAppointments, Me.GridColumnCanEditCustomerAppointments, Me.GridColumnCanViewPrivateAppointments, Me.GridColumnCanAddPrivateAppointments, Me.GridColumnCanDeletePrivateAppointments, Me.GridColumnCanEditPrivateAppointments})
        Me.GridViewEmployeeDelegees.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridViewEmployeeDelegees.GridControl = Me.GridControlEmployee
        Me.GridViewEmployeeDelegees.Name = "GridViewEmployeeDelegees"
        Me.GridViewEmployeeDelegees.OptionsBehavior.Editable = False
        Me.GridViewEmployeeDelegees.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridViewEmployeeDelegees.OptionsView.ShowGroupPanel = False
        resources.ApplyResources(Me.GridViewEmployeeDelegees, "GridViewEmployeeDelegees")
        '
        'GridColumnDelegee
        '
        resources.ApplyResources(Me.GridColumnDelegee, "GridColumnDelegee")
        Me.GridColumnDelegee.ColumnEdit = Me.RepositoryItemLookUpEditDelegees
        Me.GridColumnDelegee.FieldName = "tbl_RosterEmployee1"
        Me.GridColumnDelegee.Name = "GridColumnDelegee"
        '
        'RepositoryItemLookUpEditDelegees
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDelegees, "RepositoryItemLookUpEditDelegees")
        Me.RepositoryItemLookUpEditDelegees.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDelegees.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDelegees.Name = "RepositoryItemLookUpEditDelegees"
        '
        'GridColumnCanAddCustomerAppointments
        '
        resources.ApplyResources(Me.GridColumnCanAddCustomerAppointments, "GridColumnCanAddCustomerAppointments")
        Me.GridColumnCanAddCustomerAppointments.FieldName = "col_CanAddCustomerAppointments"
        Me.GridColumnCanAddCustomerAppointments.Name = "GridColumnCanAddCustomerAppointments"
        '
        'GridColumnCanDeleteCustomerAppointments
        '
        resources.ApplyResources(Me.GridColumnCanDeleteCustomerAppointments, "GridColumnCanDeleteCustomerAppointments")
        Me.GridColumnCanDeleteCustomerAppointments.FieldName = "col_CanDeleteCustomerAppointments"
        Me.GridColumnCanDeleteCustomerAppointments.Name = "GridColumnCanDeleteCustomerAppointments"
        '
        'GridColumnCanEditCustomerAppointments
        '
        resources.ApplyResources(Me.GridColumnCanEditCustomerAppointments, "GridColumnCanEditCustomerAppointments")
        Me.GridColumnCanEditCustomerAppointments.FieldName = "col_CanEditCustomerAppointments"
        Me.GridColumnCanEditCustomerAppointments.Name = "GridColumnCanEditCustomerAppointments"
        '
        'GridColumnCanViewPrivateAppointments
        '
        resources.ApplyResources(Me.GridColumnCanViewPrivateAppointments, "GridColumnCanViewPrivateAppointments")
        Me.GridColumnCanViewPrivateAppointments.FieldName = "col_CanViewPrivateAppointments"
        Me.GridColumnCanViewPrivateAppointments.Name = "GridColumnCanViewPrivateAppointments"
        '
        'GridColumnCanAddPrivateAppointments
        '
        resources.ApplyResources(Me.GridColumnCanAddPrivateAppointments, "GridColumnCanAddPrivateAppointments")
        Me.GridColumnCanAddPrivateAppointments.FieldName = "col_CanAddPrivateAppointments"
        Me.GridColumnCanAddPrivateAppointments.Name = "GridColumnCanAddPrivateAppointments"
        '
        'GridColumnCanDeletePrivateAppointments
        '
        resources.ApplyResources(Me.GridColumnCanDeletePrivateAppointments, "GridColumnCanDeletePrivateAppointments")
        Me.GridColumnCanDeletePrivateAppointments.FieldName = "col_CanDeletePrivateAppointments"
        Me.GridColumnCanDeletePrivateAppointments.Name = "GridColumnCanDeletePrivateAppointments"
        '
        'GridColumnCanEditPrivateAppointments
        '
        resources.ApplyResources(Me.GridColumnCanEditPrivateAppointments, "GridColumnCanEditPrivateAppointments")
        Me.GridColumnCanEditPrivateAppointments.FieldName = "col_CanEditPrivateAppointments"
        Me.GridColumnCanEditPrivateAppointments.Name = "GridColumnCanEditPrivateAppointments"
        '
        'GridViewEmployeeDepartments
        '
        Me.GridViewEmployeeDepartments.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnDepartment})
        Me.GridViewEmployeeDepartments.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.GridViewEmployeeDepartments.GridControl = Me.GridControlEmployee
        Me.GridViewEmployeeDepartments.Name = "GridViewEmployeeDepartments"
        Me.GridViewEmployeeDepartments.OptionsBehavior.Editable = False
        Me.GridViewEmployeeDepartments.OptionsView.ShowGroupPanel = False
        Me.GridViewEmployeeDepartments.VertScrollVisibility = DevExpress.XtraGrid.Views.Base.ScrollVisibility.Never
        resources.ApplyResources(Me.GridViewEmployeeDepartments, "GridViewEmployeeDepartments")
        '
        'GridColumnDepartment
        '
        resources.ApplyResources(Me.GridColumnDepartment, "GridColumnDepartment")
        Me.GridColumnDepartment.ColumnEdit = Me.RepositoryItemLookUpEditDepartments
        Me.GridColumnDepartment.FieldName = "tbl_Department"
        Me.GridColumnDepartment.Name = "GridColumnDepartment"
        '
        'RepositoryItemLookUpEditDepartments
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDepartments, "RepositoryItemLookUpEditDepartments")
        Me.RepositoryItemLookUpEditDepartments.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDepartments.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDepartments.Name = "RepositoryItemLookUpEditDepartments"
        '
        'EmployeeGridView
        '
        Me.EmployeeGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colID, Me.colFirstName, Me.colLastName, Me.colMaxFunctions, Me.colMaxApts, Me.colRefUserID, Me.colImage})
        Me.EmployeeGridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.EmployeeGridView.GridControl = Me.GridControlEmployee
        Me.EmployeeGridView.Name = "EmployeeGridView"
        Me.EmployeeGridView.OptionsBehavior.Editable = False
        Me.EmployeeGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.EmployeeGridView.OptionsView.RowAutoHeight = True
        Me.EmployeeGridView.OptionsView.ShowGroupPanel = False
        Me.EmployeeGridView.RowHeight = 0
        '
        'colID
        '
        Me.colID.FieldName = "col_ID"
        Me.colID.Name = "colID"
        '
        'colFirstName
        '
        resources.ApplyResources(Me.colFirstName, "colFirstName")
        Me.colFirstName.FieldName = "col_FirstName"
        Me.colFirstName.Name = "colFirstName"
        '
        'colLastName
        '
        resources.ApplyResources(Me.colLastName, "colLastName")
        Me.colLastName.FieldName = "col_LastName"
        Me.colLastName.Name = "colLastName"
        '
        'colMaxFunctions
        '
        resources.ApplyResources(Me.colMaxFunctions, "colMaxFunctions")
        Me.colMaxFunctions.FieldName = "col_ConcurrentFunctions"
        Me.colMaxFunctions.Name = "colMaxFunctions"
        '
        'colMaxApts
        '
        resources.ApplyResources(Me.colMaxApts, "colMaxApts")
        Me.colMaxApts.FieldName = "col_ConcurrentAppointments"
        Me.colMaxApts.Name = "colMaxApts"
        '
        'colRefUserID
        '
        resources.ApplyResources(Me.colRefUserID, "colRefUserID")
        Me.colRefUserID.ColumnEdit = Me.RepositoryItemLookUpEditRefUserID
        Me.colRefUserID.FieldName = "col_RefUserID"
        Me.colRefUserID.Name = "colRefUserID"
        '
        'RepositoryItemLookUpEditRefUserID
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditRefUserID, "RepositoryItemLookUpEditRefUserID")
        Me.RepositoryItemLookUpEditRefUserID.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditRefUserID.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditRefUserID.Name = "RepositoryItemLookUpEditRefUserID"
        '
        'colImage
        '
        resources.ApplyResources(Me.colImage, "colImage")
        Me.colImage.ColumnEdit = Me.RepositoryItemPictureEdit1
        Me.colImage.FieldName = "col_Image"
        Me.colImage.Name = "colImage"
        '
        'RepositoryItemPictureEdit1
        '
        Me.RepositoryItemPictureEdit1.CustomHeight = 30
        Me.RepositoryItemPictureEdit1.InitialImage = Global.Torritix.Roster.My.Resources.Resources.realvista_3dgraphics_image_mapping_32
        Me.RepositoryItemPictureEdit1.Name = "RepositoryItemPictureEdit1"
        Me.RepositoryItemPictureEdit1.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
        Me.RepositoryItemPictureEdit1.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        '
        'RepositoryItemImageEdit1
        '
        resources.ApplyResources(Me.RepositoryItemImageEdit1, "RepositoryItemImageEdit1")
        Me.RepositoryItemImageEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageEdit1.Name = "RepositoryItemImageEdit1"
        '
        'RepositoryItemImageComboBox1
        '
        resources.ApplyResources(Me.RepositoryItemImageComboBox1, "RepositoryItemImageComboBox1")
        Me.RepositoryItemImageComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageComboBox1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageComboBox1.Name = "RepositoryItemImageComboBox1"
        '
        'RepositoryItemCheckEdit1
        '
        resources.ApplyResources(Me.RepositoryItemCheckEdit1, "RepositoryItemCheckEdit1")
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemLookUpEditDepartmentID
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDepartmentID, "RepositoryItemLookUpEditDepartmentID")
        Me.RepositoryItemLookUpEditDepartmentID.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDepartmentID.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDepartmentID.Name = "RepositoryItemLookUpEditDepartmentID"
        '
        'RepositoryItemImageEdit2
        '
        resources.ApplyResources(Me.RepositoryItemImageEdit2, "RepositoryItemImageEdit2")
        Me.RepositoryItemImageEdit2.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemImageEdit2.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemImageEdit2.Name = "RepositoryItemImageEdit2"
        '
        'RepositoryItemGridLookUpEditDepartments
        '
        resources.ApplyResources(Me.RepositoryItemGridLookUpEditDepartments, "RepositoryItemGridLookUpEditDepartments")
        Me.RepositoryItemGridLookUpEditDepartments.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemGridLookUpEditDepartments.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemGridLookUpEditDepartments.Name = "RepositoryItemGridLookUpEditDepartments"
        Me.RepositoryItemGridLookUpEditDepartments.View = Me.GridView1
        '
        'GridView1
        '
        Me.GridView1.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'EmployeeListUserControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControlEmployee)
        Me.Name = "EmployeeListUserControl"
        CType(Me.GridViewEmployeeFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionRepositoryItemGridLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewEmployeeDelegees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDelegees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewEmployeeDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmployeeGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditRefUserID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemPictureEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartmentID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemImageEdit2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEditDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GridControlEmployee As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewEmployeeFunctions As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colEmployeeID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunctionID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FunctionRepositoryItemGridLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colEmployee As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFunction As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmployeeGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFirstName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents colRefUserID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colImage As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemImageEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents RepositoryItemImageComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemImageComboBox
    Friend WithEvents GridViewEmployeeDelegees As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemLookUpEditDepartmentID As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemLookUpEditRefUserID As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colMaxFunctions As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxApts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemImageEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemImageEdit
    Friend WithEvents GridColumnDelegee As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditDelegees As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents GridColumnCanAddCustomerAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanDeleteCustomerAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanEditCustomerAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanViewPrivateAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanAddPrivateAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanDeletePrivateAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCanEditPrivateAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridViewEmployeeDepartments As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnDepartment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditDepartments As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEditDepartments As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
End Class

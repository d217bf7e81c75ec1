<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FunctionsListUserControl
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FunctionsListUserControl))
        Dim GridLevelNode2 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Dim GridLevelNode1 As DevExpress.XtraGrid.GridLevelNode = New DevExpress.XtraGrid.GridLevelNode()
        Me.FunctionEmployeeGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnEmployee = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditEmployees = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridControlFunctions = New DevExpress.XtraGrid.GridControl()
        Me.RosterFunctionDelegateGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumn1 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditDelegate = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumn2 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn3 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumn4 = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FunctionsView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemColorEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.colMaxConcurrentUses = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_StaffingRequirement = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDefaultAppointmentDuration = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDepartment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConcurrentAppts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditDepartment = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemCheckEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemLookUpEditEmployee = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemGridLookUpEditEmployee = New DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit()
        Me.RepositoryItemGridLookUpEdit1View = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FunctionBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.FunctionEmployeeGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RosterFunctionDelegateGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDelegate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEditEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FunctionEmployeeGridView
        '
        Me.FunctionEmployeeGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnEmployee})
        Me.FunctionEmployeeGridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.FunctionEmployeeGridView.GridControl = Me.GridControlFunctions
        Me.FunctionEmployeeGridView.Name = "FunctionEmployeeGridView"
        Me.FunctionEmployeeGridView.OptionsBehavior.Editable = False
        Me.FunctionEmployeeGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.FunctionEmployeeGridView.OptionsView.ShowGroupPanel = False
        resources.ApplyResources(Me.FunctionEmployeeGridView, "FunctionEmployeeGridView")
        '
        'GridColumnEmployee
        '
        resources.ApplyResources(Me.GridColumnEmployee, "GridColumnEmployee")
        Me.GridColumnEmployee.ColumnEdit = Me.RepositoryItemLookUpEditEmployees
        Me.GridColumnEmployee.FieldName = "tbl_RosterEmployee"
        Me.GridColumnEmployee.Name = "GridColumnEmployee"
        '
        'RepositoryItemLookUpEditEmployees
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditEmployees, "RepositoryItemLookUpEditEmployees")
        Me.RepositoryItemLookUpEditEmployees.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditEmployees.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditEmployees.Name = "RepositoryItemLookUpEditEmployees"
        '
        'GridControlFunctions
        '
        resources.ApplyResources(Me.GridControlFunctions, "GridControlFunctions")
        GridLevelNode2.LevelTemplate = Me.FunctionEmployeeGridView
        GridLevelNode2.RelationName = "tbl_RosterEmployeeFunctions"
        GridLevelNode1.LevelTemplate = Me.RosterFunctionDelegateGridView
        GridLevelNode1.RelationName = "tbl_RosterFunctionDelegates"
        Me.GridControlFunctions.LevelTree.Nodes.AddRange(New DevExpress.XtraGrid.GridLevelNode() {GridLevelNode2, GridLevelNode1})
        Me.GridControlFunctions.MainView = Me.FunctionsView
        Me.GridControlFunctions.Name = "GridControlFunctions"
        Me.GridControlFunctions.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEdit1, Me.RepositoryItemLookUpEditDepartment, Me.RepositoryItemCheckEdit1, Me.RepositoryItemLookUpEditEmployee, Me.RepositoryItemLookUpEditDelegate, Me.RepositoryItemGridLookUpEditEmployee, Me.RepositoryItemLookUpEditEmployees})
        Me.GridControlFunctions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.RosterFunctionDelegateGridView, Me.FunctionsView, Me.FunctionEmployeeGridView})
        '
        'RosterFunctionDelegateGridView
        '
        Me.RosterFunctionDelegateGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumn1, Me.GridColumn2, Me.GridColumn3, Me.GridColumn4})
        Me.RosterFunctionDelegateGridView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.RosterFunctionDelegateGridView.GridControl = Me.GridControlFunctions
        Me.RosterFunctionDelegateGridView.Name = "RosterFunctionDelegateGridView"
        Me.RosterFunctionDelegateGridView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.RosterFunctionDelegateGridView.OptionsView.ShowGroupPanel = False
        resources.ApplyResources(Me.RosterFunctionDelegateGridView, "RosterFunctionDelegateGridView")
        '
        'GridColumn1
        '
        resources.ApplyResources(Me.GridColumn1, "GridColumn1")
        Me.GridColumn1.ColumnEdit = Me.RepositoryItemLookUpEditDelegate
        Me.GridColumn1.FieldName = "tbl_RosterEmployee"
        Me.GridColumn1.Name = "GridColumn1"
        Me.GridColumn1.OptionsColumn.AllowEdit = False
        '
        'RepositoryItemLookUpEditDelegate
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDelegate, "RepositoryItemLookUpEditDelegate")
        Me.RepositoryItemLookUpEditDelegate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDelegate.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDelegate.Name = "RepositoryItemLookUpEditDelegate"
        '
        'GridColumn2
        '
        resources.ApplyResources(Me.GridColumn2, "GridColumn2")
        Me.GridColumn2.FieldName = "col_CanAddCustomerAppointments"
        Me.GridColumn2.Name = "GridColumn2"
        Me.GridColumn2.OptionsColumn.AllowEdit = False
        '
        'GridColumn3
        '
        resources.ApplyResources(Me.GridColumn3, "GridColumn3")
        Me.GridColumn3.FieldName = "col_CanEditCustomerAppointments"
        Me.GridColumn3.Name = "GridColumn3"
        Me.GridColumn3.OptionsColumn.AllowEdit = False
        '
        'GridColumn4
        '
        resources.ApplyResources(Me.GridColumn4, "GridColumn4")
        Me.GridColumn4.FieldName = "col_CanDeleteCustomerAppointments"
        Me.GridColumn4.Name = "GridColumn4"
        Me.GridColumn4.OptionsColumn.AllowEdit = False
        '
        'FunctionsView
        '
        Me.FunctionsView.Appearance.FilterCloseButton.BackColor = CType(resources.GetObject("FunctionsView.Appearance.FilterCloseButton.BackColor"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterCloseButton.BackColor2 = CType(resources.GetObject("FunctionsView.Appearance.FilterCloseButton.BackColor2"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterCloseButton.BorderColor = CType(resources.GetObject("FunctionsView.Appearance.FilterCloseButton.BorderColor"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterCloseButton.ForeColor = CType(resources.GetObject("FunctionsView.Appearance.FilterCloseButton.ForeColor"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterCloseButton.GradientMode = CType(resources.GetObject("FunctionsView.Appearance.FilterCloseButton.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.FunctionsView.Appearance.FilterCloseButton.Options.UseBackColor = True
        Me.FunctionsView.Appearance.FilterCloseButton.Options.UseBorderColor = True
        Me.FunctionsView.Appearance.FilterCloseButton.Options.UseForeColor = True
        Me.FunctionsView.Appearance.FilterPanel.BackColor = CType(resources.GetObject("FunctionsView.Appearance.FilterPanel.BackColor"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterPanel.BackColor2 = CType(resources.GetObject("FunctionsView.Appearance.FilterPanel.BackColor2"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterPanel.ForeColor = CType(resources.GetObject("FunctionsView.Appearance.FilterPanel.ForeColor"), System.Drawing.Color)
        Me.FunctionsView.Appearance.FilterPanel.GradientMode = CType(resources.GetObject("FunctionsView.Appearance.FilterPanel.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
        Me.FunctionsView.Appearance.FilterPanel.Options.UseBackColor = True
        Me.FunctionsView.Appearance.FilterPanel.Options.UseForeColor = True
        Me.FunctionsView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colName, Me.colDescription, Me.colColor, Me.colMaxConcurrentUses, Me.col_StaffingRequirement, Me.gcDefaultAppointmentDuration, Me.colDepartment, Me.colConcurrentAppts})
        Me.FunctionsView.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.FunctionsView.GridControl = Me.GridControlFunctions
        Me.FunctionsView.Name = "FunctionsView"
        Me.FunctionsView.OptionsBehavior.Editable = False
        Me.FunctionsView.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.FunctionsView.OptionsView.ShowGroupPanel = False
        '
        'colName
        '
        resources.ApplyResources(Me.colName, "colName")
        Me.colName.FieldName = "col_Name"
        Me.colName.Name = "colName"
        '
        'colDescription
        '
        resources.ApplyResources(Me.colDescription, "colDescription")
        Me.colDescription.FieldName = "col_Description"
        Me.colDescription.Name = "colDescription"
        '
        'colColor
        '
        resources.ApplyResources(Me.colColor, "colColor")
        Me.colColor.ColumnEdit = Me.RepositoryItemColorEdit1
        Me.colColor.FieldName = "col_Color"
        Me.colColor.Name = "colColor"
        '
        'RepositoryItemColorEdit1
        '
        resources.ApplyResources(Me.RepositoryItemColorEdit1, "RepositoryItemColorEdit1")
        Me.RepositoryItemColorEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemColorEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemColorEdit1.Name = "RepositoryItemColorEdit1"
        '
        'colMaxConcurrentUses
        '
        resources.ApplyResources(Me.colMaxConcurrentUses, "colMaxConcurrentUses")
        Me.colMaxConcurrentUses.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colMaxConcurrentUses.FieldName = "col_MaxConcurrentEmployees"
        Me.colMaxConcurrentUses.Name = "colMaxConcurrentUses"
        '
        'col_StaffingRequirement
        '
        resources.ApplyResources(Me.col_StaffingRequirement, "col_StaffingRequirement")
        Me.col_StaffingRequirement.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.col_StaffingRequirement.FieldName = "col_StaffingRequirement"
        Me.col_StaffingRequirement.Name = "col_StaffingRequirement"
        '
        'gcDefaultAppointmentDuration
        '
        resources.ApplyResources(Me.gcDefaultAppointmentDuration, "gcDefaultAppointmentDuration")
        Me.gcDefaultAppointmentDuration.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.gcDefaultAppointmentDuration.FieldName = "col_DefaultAppointmentDuration"
        Me.gcDefaultAppointmentDuration.Name = "gcDefaultAppointmentDuration"
        '
        'colDepartment
        '
        resources.ApplyResources(Me.colDepartment, "colDepartment")
        Me.colDepartment.FieldName = "tbl_Department.col_Department"
        Me.colDepartment.Name = "colDepartment"
        '
        'colConcurrentAppts
        '
        resources.ApplyResources(Me.colConcurrentAppts, "colConcurrentAppts")
        Me.colConcurrentAppts.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colConcurrentAppts.FieldName = "col_ConcurrentAppointments"
        Me.colConcurrentAppts.Name = "colConcurrentAppts"
        '
        'RepositoryItemLookUpEditDepartment
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDepartment, "RepositoryItemLookUpEditDepartment")
        Me.RepositoryItemLookUpEditDepartment.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDepartment.Name = "RepositoryItemLookUpEditDepartment"
        '
        'RepositoryItemCheckEdit1
        '
        resources.ApplyResources(Me.RepositoryItemCheckEdit1, "RepositoryItemCheckEdit1")
        Me.RepositoryItemCheckEdit1.Name = "RepositoryItemCheckEdit1"
        '
        'RepositoryItemLookUpEditEmployee
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditEmployee, "RepositoryItemLookUpEditEmployee")
        Me.RepositoryItemLookUpEditEmployee.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditEmployee.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditEmployee.Name = "RepositoryItemLookUpEditEmployee"
        '
        'RepositoryItemGridLookUpEditEmployee
        '
        resources.ApplyResources(Me.RepositoryItemGridLookUpEditEmployee, "RepositoryItemGridLookUpEditEmployee")
        Me.RepositoryItemGridLookUpEditEmployee.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemGridLookUpEditEmployee.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemGridLookUpEditEmployee.Name = "RepositoryItemGridLookUpEditEmployee"
        Me.RepositoryItemGridLookUpEditEmployee.View = Me.RepositoryItemGridLookUpEdit1View
        '
        'RepositoryItemGridLookUpEdit1View
        '
        Me.RepositoryItemGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.CellFocus
        Me.RepositoryItemGridLookUpEdit1View.Name = "RepositoryItemGridLookUpEdit1View"
        Me.RepositoryItemGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.RepositoryItemGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'FunctionsListUserControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GridControlFunctions)
        Me.Name = "FunctionsListUserControl"
        CType(Me.FunctionEmployeeGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RosterFunctionDelegateGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDelegate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEditEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridControlFunctions As DevExpress.XtraGrid.GridControl
    Friend WithEvents RepositoryItemColorEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
    Friend WithEvents FunctionsView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxConcurrentUses As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultAppointmentDuration As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FunctionBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents col_StaffingRequirement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDepartment As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemLookUpEditDepartment As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents colConcurrentAppts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FunctionEmployeeGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RepositoryItemLookUpEditEmployee As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RosterFunctionDelegateGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumn1 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn2 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn3 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumn4 As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditDelegate As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEditEmployee As DevExpress.XtraEditors.Repository.RepositoryItemGridLookUpEdit
    Friend WithEvents RepositoryItemGridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnEmployee As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditEmployees As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
End Class

Partial Class ImportWizard
    Inherits Torritix.Journal.BaseForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ImportWizard))
        Me.WizardControl1 = New DevExpress.XtraWizard.WizardControl()
        Me.WelcomeWizardPage1 = New DevExpress.XtraWizard.WelcomeWizardPage()
        Me.WizardPage_ImportEmployees = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.ButtonresetSelection = New System.Windows.Forms.Button()
        Me.CheckBoxSelectAll = New System.Windows.Forms.CheckBox()
        Me.CheckBoxShowInactive = New System.Windows.Forms.CheckBox()
        Me.SimpleButtonMoveLastNameFromFirstName = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonChangeFirstAndLastName = New DevExpress.XtraEditors.SimpleButton()
        Me.GridControlSelectEmployees = New DevExpress.XtraGrid.GridControl()
        Me.GridViewUserSelect = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFirstName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnLastName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDepartment = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckedComboBoxEditDepartments = New DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit()
        Me.GridColumnFunctionMinStaffing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnFunctionMaxStaffing = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumFunctionMaxConcurrentFunctions = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnEmployeeMaxConcurrentAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnEmployeeMaxConcurrentFunctions = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnIsEmployee = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditIsEmployee = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnIsFunction = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditIsFunction = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemLookUpEditDepartment = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridView2 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.LayoutControlGroup3 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemSelectEmployee = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem10 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemShowInactive = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSelectAll = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.CompletionWizardPage = New DevExpress.XtraWizard.CompletionWizardPage()
        Me.WizardPage_ImportAfterDate = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControlSelectDate = New DevExpress.XtraLayout.LayoutControl()
        Me.DateEditImportDataFrom = New DevExpress.XtraEditors.DateEdit()
        Me.LayoutControlGroup4 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemImportDataFromDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem3 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem5 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.WizardPage_StartImportingData = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControlReviewSelection = New DevExpress.XtraLayout.LayoutControl()
        Me.ProgressBarControlCalculateImport = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControlNote = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControlReview = New DevExpress.XtraEditors.LabelControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.EmptySpaceItem9 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem8 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem11 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.WizardPage_ImportProgress = New DevExpress.XtraWizard.WizardPage()
        Me.LayoutControlImportProgress = New DevExpress.XtraLayout.LayoutControl()
        Me.LabelControlResult = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControlImportAction = New DevExpress.XtraEditors.LabelControl()
        Me.ProgressBarControl1 = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem6 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem7 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem12 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemResult = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem14 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardControl1.SuspendLayout()
        Me.WizardPage_ImportEmployees.SuspendLayout()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.GridControlSelectEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewUserSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckedComboBoxEditDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditIsEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditIsFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSelectEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowInactive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSelectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage_ImportAfterDate.SuspendLayout()
        CType(Me.LayoutControlSelectDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlSelectDate.SuspendLayout()
        CType(Me.DateEditImportDataFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditImportDataFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemImportDataFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage_StartImportingData.SuspendLayout()
        CType(Me.LayoutControlReviewSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlReviewSelection.SuspendLayout()
        CType(Me.ProgressBarControlCalculateImport.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.WizardPage_ImportProgress.SuspendLayout()
        CType(Me.LayoutControlImportProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlImportProgress.SuspendLayout()
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem14, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'WizardControl1
        '
        Me.WizardControl1.Controls.Add(Me.WelcomeWizardPage1)
        Me.WizardControl1.Controls.Add(Me.WizardPage_ImportEmployees)
        Me.WizardControl1.Controls.Add(Me.CompletionWizardPage)
        Me.WizardControl1.Controls.Add(Me.WizardPage_ImportAfterDate)
        Me.WizardControl1.Controls.Add(Me.WizardPage_StartImportingData)
        Me.WizardControl1.Controls.Add(Me.WizardPage_ImportProgress)
        resources.ApplyResources(Me.WizardControl1, "WizardControl1")
        Me.WizardControl1.LookAndFeel.UseDefaultLookAndFeel = False
        Me.WizardControl1.Name = "WizardControl1"
        Me.WizardControl1.Pages.AddRange(New DevExpress.XtraWizard.BaseWizardPage() {Me.WelcomeWizardPage1, Me.WizardPage_ImportEmployees, Me.WizardPage_ImportAfterDate, Me.WizardPage_StartImportingData, Me.WizardPage_ImportProgress, Me.CompletionWizardPage})
        '
        'WelcomeWizardPage1
        '
        resources.ApplyResources(Me.WelcomeWizardPage1, "WelcomeWizardPage1")
        Me.WelcomeWizardPage1.Name = "WelcomeWizardPage1"
        '
        'WizardPage_ImportEmployees
        '
        Me.WizardPage_ImportEmployees.Controls.Add(Me.LayoutControl1)
        resources.ApplyResources(Me.WizardPage_ImportEmployees, "WizardPage_ImportEmployees")
        Me.WizardPage_ImportEmployees.Name = "WizardPage_ImportEmployees"
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.ButtonresetSelection)
        Me.LayoutControl1.Controls.Add(Me.CheckBoxSelectAll)
        Me.LayoutControl1.Controls.Add(Me.CheckBoxShowInactive)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonMoveLastNameFromFirstName)
        Me.LayoutControl1.Controls.Add(Me.SimpleButtonChangeFirstAndLastName)
        Me.LayoutControl1.Controls.Add(Me.GridControlSelectEmployees)
        resources.ApplyResources(Me.LayoutControl1, "LayoutControl1")
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup3
        '
        'ButtonresetSelection
        '
        resources.ApplyResources(Me.ButtonresetSelection, "ButtonresetSelection")
        Me.ButtonresetSelection.Name = "ButtonresetSelection"
        Me.ButtonresetSelection.UseVisualStyleBackColor = True
        '
        'CheckBoxSelectAll
        '
        resources.ApplyResources(Me.CheckBoxSelectAll, "CheckBoxSelectAll")
        Me.CheckBoxSelectAll.Name = "CheckBoxSelectAll"
        Me.CheckBoxSelectAll.UseVisualStyleBackColor = True
        '
        'CheckBoxShowInactive
        '
        resources.ApplyResources(Me.CheckBoxShowInactive, "CheckBoxShowInactive")
        Me.CheckBoxShowInactive.Name = "CheckBoxShowInactive"
        Me.CheckBoxShowInactive.UseVisualStyleBackColor = True
        '
        'SimpleButtonMoveLastNameFromFirstName
        '
        resources.ApplyResources(Me.SimpleButtonMoveLastNameFromFirstName, "SimpleButtonMoveLastNameFromFirstName")
        Me.SimpleButtonMoveLastNameFromFirstName.Name = "SimpleButtonMoveLastNameFromFirstName"
        Me.SimpleButtonMoveLastNameFromFirstName.StyleController = Me.LayoutControl1
        '
        'SimpleButtonChangeFirstAndLastName
        '
        resources.ApplyResources(Me.SimpleButtonChangeFirstAndLastName, "SimpleButtonChangeFirstAndLastName")
        Me.SimpleButtonChangeFirstAndLastName.Name = "SimpleButtonChangeFirstAndLastName"
        Me.SimpleButtonChangeFirstAndLastName.StyleController = Me.LayoutControl1
        '
        'GridControlSelectEmployees
        '
        resources.ApplyResources(Me.GridControlSelectEmployees, "GridControlSelectEmployees")
        Me.GridControlSelectEmployees.MainView = Me.GridViewUserSelect
        Me.GridControlSelectEmployees.Name = "GridControlSelectEmployees"
        Me.GridControlSelectEmployees.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEditDepartment, Me.RepositoryItemCheckEditIsEmployee, Me.RepositoryItemCheckEditIsFunction, Me.RepositoryItemCheckedComboBoxEditDepartments})
        Me.GridControlSelectEmployees.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewUserSelect, Me.GridView2})
        '
        'GridViewUserSelect
        '
        Me.GridViewUserSelect.Appearance.OddRow.BackColor = CType(resources.GetObject("GridViewUserSelect.Appearance.OddRow.BackColor"), System.Drawing.Color)
        Me.GridViewUserSelect.Appearance.OddRow.BackColor2 = CType(resources.GetObject("GridViewUserSelect.Appearance.OddRow.BackColor2"), System.Drawing.Color)
        Me.GridViewUserSelect.Appearance.OddRow.Options.UseBackColor = True
        Me.GridViewUserSelect.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnName, Me.GridColumnFirstName, Me.GridColumnLastName, Me.GridColumnDepartment, Me.GridColumnFunctionMinStaffing, Me.GridColumnFunctionMaxStaffing, Me.GridColumFunctionMaxConcurrentFunctions, Me.GridColumnEmployeeMaxConcurrentAppointments, Me.GridColumnEmployeeMaxConcurrentFunctions, Me.GridColumnIsEmployee, Me.GridColumnIsFunction})
        Me.GridViewUserSelect.GridControl = Me.GridControlSelectEmployees
        Me.GridViewUserSelect.Name = "GridViewUserSelect"
        Me.GridViewUserSelect.OptionsView.ShowDetailButtons = False
        Me.GridViewUserSelect.OptionsView.ShowGroupPanel = False
        Me.GridViewUserSelect.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedRow
        '
        'GridColumnName
        '
        resources.ApplyResources(Me.GridColumnName, "GridColumnName")
        Me.GridColumnName.FieldName = "UserName"
        Me.GridColumnName.Name = "GridColumnName"
        '
        'GridColumnFirstName
        '
        resources.ApplyResources(Me.GridColumnFirstName, "GridColumnFirstName")
        Me.GridColumnFirstName.FieldName = "FirstName"
        Me.GridColumnFirstName.Name = "GridColumnFirstName"
        '
        'GridColumnLastName
        '
        resources.ApplyResources(Me.GridColumnLastName, "GridColumnLastName")
        Me.GridColumnLastName.FieldName = "LastName"
        Me.GridColumnLastName.Name = "GridColumnLastName"
        '
        'GridColumnDepartment
        '
        resources.ApplyResources(Me.GridColumnDepartment, "GridColumnDepartment")
        Me.GridColumnDepartment.ColumnEdit = Me.RepositoryItemCheckedComboBoxEditDepartments
        Me.GridColumnDepartment.FieldName = "GridColumnDepartment"
        Me.GridColumnDepartment.Name = "GridColumnDepartment"
        Me.GridColumnDepartment.UnboundType = DevExpress.Data.UnboundColumnType.[String]
        '
        'RepositoryItemCheckedComboBoxEditDepartments
        '
        resources.ApplyResources(Me.RepositoryItemCheckedComboBoxEditDepartments, "RepositoryItemCheckedComboBoxEditDepartments")
        Me.RepositoryItemCheckedComboBoxEditDepartments.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemCheckedComboBoxEditDepartments.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemCheckedComboBoxEditDepartments.Name = "RepositoryItemCheckedComboBoxEditDepartments"
        '
        'GridColumnFunctionMinStaffing
        '
        resources.ApplyResources(Me.GridColumnFunctionMinStaffing, "GridColumnFunctionMinStaffing")
        Me.GridColumnFunctionMinStaffing.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnFunctionMinStaffing.FieldName = "FunctionMinStaffing"
        Me.GridColumnFunctionMinStaffing.Name = "GridColumnFunctionMinStaffing"
        '
        'GridColumnFunctionMaxStaffing
        '
        resources.ApplyResources(Me.GridColumnFunctionMaxStaffing, "GridColumnFunctionMaxStaffing")
        Me.GridColumnFunctionMaxStaffing.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnFunctionMaxStaffing.FieldName = "FunctionMaxStaffing"
        Me.GridColumnFunctionMaxStaffing.Name = "GridColumnFunctionMaxStaffing"
        '
        'GridColumFunctionMaxConcurrentFunctions
        '
        resources.ApplyResources(Me.GridColumFunctionMaxConcurrentFunctions, "GridColumFunctionMaxConcurrentFunctions")
        Me.GridColumFunctionMaxConcurrentFunctions.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumFunctionMaxConcurrentFunctions.FieldName = "FunctionMaxConcurrentApp"
        Me.GridColumFunctionMaxConcurrentFunctions.Name = "GridColumFunctionMaxConcurrentFunctions"
        '
        'GridColumnEmployeeMaxConcurrentAppointments
        '
        resources.ApplyResources(Me.GridColumnEmployeeMaxConcurrentAppointments, "GridColumnEmployeeMaxConcurrentAppointments")
        Me.GridColumnEmployeeMaxConcurrentAppointments.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnEmployeeMaxConcurrentAppointments.FieldName = "EmployeeMaxConcurrentApp"
        Me.GridColumnEmployeeMaxConcurrentAppointments.Name = "GridColumnEmployeeMaxConcurrentAppointments"
        '
        'GridColumnEmployeeMaxConcurrentFunctions
        '
        resources.ApplyResources(Me.GridColumnEmployeeMaxConcurrentFunctions, "GridColumnEmployeeMaxConcurrentFunctions")
        Me.GridColumnEmployeeMaxConcurrentFunctions.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.GridColumnEmployeeMaxConcurrentFunctions.FieldName = "EmployeeMaxConcurrentFnc"
        Me.GridColumnEmployeeMaxConcurrentFunctions.Name = "GridColumnEmployeeMaxConcurrentFunctions"
        '
        'GridColumnIsEmployee
        '
        resources.ApplyResources(Me.GridColumnIsEmployee, "GridColumnIsEmployee")
        Me.GridColumnIsEmployee.ColumnEdit = Me.RepositoryItemCheckEditIsEmployee
        Me.GridColumnIsEmployee.FieldName = "IsEmployee"
        Me.GridColumnIsEmployee.Name = "GridColumnIsEmployee"
        '
        'RepositoryItemCheckEditIsEmployee
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditIsEmployee, "RepositoryItemCheckEditIsEmployee")
        Me.RepositoryItemCheckEditIsEmployee.Name = "RepositoryItemCheckEditIsEmployee"
        '
        'GridColumnIsFunction
        '
        resources.ApplyResources(Me.GridColumnIsFunction, "GridColumnIsFunction")
        Me.GridColumnIsFunction.ColumnEdit = Me.RepositoryItemCheckEditIsFunction
        Me.GridColumnIsFunction.FieldName = "IsFunction"
        Me.GridColumnIsFunction.Name = "GridColumnIsFunction"
        '
        'RepositoryItemCheckEditIsFunction
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditIsFunction, "RepositoryItemCheckEditIsFunction")
        Me.RepositoryItemCheckEditIsFunction.Name = "RepositoryItemCheckEditIsFunction"
        '
        'RepositoryItemLookUpEditDepartment
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDepartment, "RepositoryItemLookUpEditDepartment")
        Me.RepositoryItemLookUpEditDepartment.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDepartment.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditDepartment.Columns"), resources.GetString("RepositoryItemLookUpEditDepartment.Columns1"), CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Columns2"), Integer), CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Columns3"), DevExpress.Utils.FormatType), resources.GetString("RepositoryItemLookUpEditDepartment.Columns4"), CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Columns5"), Boolean), CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Columns6"), DevExpress.Utils.HorzAlignment)), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditDepartment.Columns7"), resources.GetString("RepositoryItemLookUpEditDepartment.Columns8"))})
        Me.RepositoryItemLookUpEditDepartment.DisplayMember = "col_Department"
        Me.RepositoryItemLookUpEditDepartment.Name = "RepositoryItemLookUpEditDepartment"
        Me.RepositoryItemLookUpEditDepartment.ValueMember = "col_ID"
        '
        'GridView2
        '
        Me.GridView2.GridControl = Me.GridControlSelectEmployees
        Me.GridView2.Name = "GridView2"
        '
        'LayoutControlGroup3
        '
        resources.ApplyResources(Me.LayoutControlGroup3, "LayoutControlGroup3")
        Me.LayoutControlGroup3.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup3.GroupBordersVisible = False
        Me.LayoutControlGroup3.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemSelectEmployee, Me.EmptySpaceItem1, Me.LayoutControlItem1, Me.LayoutControlItem5, Me.EmptySpaceItem10, Me.LayoutControlItemShowInactive, Me.LayoutControlItemSelectAll, Me.LayoutControlItem7})
        Me.LayoutControlGroup3.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup3.Name = "Root"
        Me.LayoutControlGroup3.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup3.Size = New System.Drawing.Size(1172, 578)
        Me.LayoutControlGroup3.TextVisible = False
        '
        'LayoutControlItemSelectEmployee
        '
        Me.LayoutControlItemSelectEmployee.Control = Me.GridControlSelectEmployees
        resources.ApplyResources(Me.LayoutControlItemSelectEmployee, "LayoutControlItemSelectEmployee")
        Me.LayoutControlItemSelectEmployee.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemSelectEmployee.Name = "LayoutControlItemSelectEmployee"
        Me.LayoutControlItemSelectEmployee.Size = New System.Drawing.Size(1172, 498)
        Me.LayoutControlItemSelectEmployee.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSelectEmployee.TextToControlDistance = 0
        Me.LayoutControlItemSelectEmployee.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(376, 522)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(796, 56)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SimpleButtonChangeFirstAndLastName
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 550)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 2)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(200, 28)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SimpleButtonMoveLastNameFromFirstName
        resources.ApplyResources(Me.LayoutControlItem5, "LayoutControlItem5")
        Me.LayoutControlItem5.Location = New System.Drawing.Point(200, 550)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 4, 2)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(176, 28)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextToControlDistance = 0
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem10
        '
        Me.EmptySpaceItem10.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem10, "EmptySpaceItem10")
        Me.EmptySpaceItem10.Location = New System.Drawing.Point(586, 0)
        Me.EmptySpaceItem10.Name = "EmptySpaceItem10"
        Me.EmptySpaceItem10.Size = New System.Drawing.Size(465, 24)
        Me.EmptySpaceItem10.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemShowInactive
        '
        Me.LayoutControlItemShowInactive.Control = Me.CheckBoxShowInactive
        resources.ApplyResources(Me.LayoutControlItemShowInactive, "LayoutControlItemShowInactive")
        Me.LayoutControlItemShowInactive.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemShowInactive.Name = "LayoutControlItemShowInactive"
        Me.LayoutControlItemShowInactive.Size = New System.Drawing.Size(586, 24)
        Me.LayoutControlItemShowInactive.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowInactive.TextToControlDistance = 0
        Me.LayoutControlItemShowInactive.TextVisible = False
        '
        'LayoutControlItemSelectAll
        '
        Me.LayoutControlItemSelectAll.Control = Me.CheckBoxSelectAll
        resources.ApplyResources(Me.LayoutControlItemSelectAll, "LayoutControlItemSelectAll")
        Me.LayoutControlItemSelectAll.Location = New System.Drawing.Point(0, 522)
        Me.LayoutControlItemSelectAll.Name = "LayoutControlItemSelectAll"
        Me.LayoutControlItemSelectAll.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 6, 2)
        Me.LayoutControlItemSelectAll.Size = New System.Drawing.Size(376, 28)
        Me.LayoutControlItemSelectAll.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSelectAll.TextToControlDistance = 0
        Me.LayoutControlItemSelectAll.TextVisible = False
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.ButtonresetSelection
        resources.ApplyResources(Me.LayoutControlItem7, "LayoutControlItem7")
        Me.LayoutControlItem7.Location = New System.Drawing.Point(1051, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(121, 24)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextToControlDistance = 0
        Me.LayoutControlItem7.TextVisible = False
        '
        'CompletionWizardPage
        '
        resources.ApplyResources(Me.CompletionWizardPage, "CompletionWizardPage")
        Me.CompletionWizardPage.Name = "CompletionWizardPage"
        '
        'WizardPage_ImportAfterDate
        '
        Me.WizardPage_ImportAfterDate.Controls.Add(Me.LayoutControlSelectDate)
        resources.ApplyResources(Me.WizardPage_ImportAfterDate, "WizardPage_ImportAfterDate")
        Me.WizardPage_ImportAfterDate.Name = "WizardPage_ImportAfterDate"
        '
        'LayoutControlSelectDate
        '
        Me.LayoutControlSelectDate.Controls.Add(Me.DateEditImportDataFrom)
        resources.ApplyResources(Me.LayoutControlSelectDate, "LayoutControlSelectDate")
        Me.LayoutControlSelectDate.Name = "LayoutControlSelectDate"
        Me.LayoutControlSelectDate.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlSelectDate.Root = Me.LayoutControlGroup4
        '
        'DateEditImportDataFrom
        '
        resources.ApplyResources(Me.DateEditImportDataFrom, "DateEditImportDataFrom")
        Me.DateEditImportDataFrom.Name = "DateEditImportDataFrom"
        Me.DateEditImportDataFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditImportDataFrom.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditImportDataFrom.Properties.Mask.MaskType = CType(resources.GetObject("DateEditImportDataFrom.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditImportDataFrom.Properties.VistaTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditImportDataFrom.StyleController = Me.LayoutControlSelectDate
        '
        'LayoutControlGroup4
        '
        resources.ApplyResources(Me.LayoutControlGroup4, "LayoutControlGroup4")
        Me.LayoutControlGroup4.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup4.GroupBordersVisible = False
        Me.LayoutControlGroup4.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemImportDataFromDate, Me.EmptySpaceItem2, Me.EmptySpaceItem3, Me.EmptySpaceItem5, Me.EmptySpaceItem4})
        Me.LayoutControlGroup4.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup4.Name = "Root"
        Me.LayoutControlGroup4.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroup4.Size = New System.Drawing.Size(1172, 578)
        Me.LayoutControlGroup4.TextVisible = False
        '
        'LayoutControlItemImportDataFromDate
        '
        Me.LayoutControlItemImportDataFromDate.Control = Me.DateEditImportDataFrom
        resources.ApplyResources(Me.LayoutControlItemImportDataFromDate, "LayoutControlItemImportDataFromDate")
        Me.LayoutControlItemImportDataFromDate.Location = New System.Drawing.Point(378, 161)
        Me.LayoutControlItemImportDataFromDate.Name = "LayoutControlItemImportDataFromDate"
        Me.LayoutControlItemImportDataFromDate.Size = New System.Drawing.Size(445, 24)
        Me.LayoutControlItemImportDataFromDate.TextSize = New System.Drawing.Size(133, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem2, "EmptySpaceItem2")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(1172, 161)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem3
        '
        Me.EmptySpaceItem3.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem3, "EmptySpaceItem3")
        Me.EmptySpaceItem3.Location = New System.Drawing.Point(0, 185)
        Me.EmptySpaceItem3.Name = "EmptySpaceItem3"
        Me.EmptySpaceItem3.Size = New System.Drawing.Size(1172, 393)
        Me.EmptySpaceItem3.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem5
        '
        Me.EmptySpaceItem5.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem5, "EmptySpaceItem5")
        Me.EmptySpaceItem5.Location = New System.Drawing.Point(823, 161)
        Me.EmptySpaceItem5.Name = "EmptySpaceItem5"
        Me.EmptySpaceItem5.Size = New System.Drawing.Size(349, 24)
        Me.EmptySpaceItem5.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem4, "EmptySpaceItem4")
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(0, 161)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(378, 24)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'WizardPage_StartImportingData
        '
        Me.WizardPage_StartImportingData.Controls.Add(Me.LayoutControlReviewSelection)
        resources.ApplyResources(Me.WizardPage_StartImportingData, "WizardPage_StartImportingData")
        Me.WizardPage_StartImportingData.Name = "WizardPage_StartImportingData"
        '
        'LayoutControlReviewSelection
        '
        Me.LayoutControlReviewSelection.Controls.Add(Me.ProgressBarControlCalculateImport)
        Me.LayoutControlReviewSelection.Controls.Add(Me.LabelControlNote)
        Me.LayoutControlReviewSelection.Controls.Add(Me.LabelControlReview)
        resources.ApplyResources(Me.LayoutControlReviewSelection, "LayoutControlReviewSelection")
        Me.LayoutControlReviewSelection.Name = "LayoutControlReviewSelection"
        Me.LayoutControlReviewSelection.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlReviewSelection.Root = Me.LayoutControlGroup1
        '
        'ProgressBarControlCalculateImport
        '
        resources.ApplyResources(Me.ProgressBarControlCalculateImport, "ProgressBarControlCalculateImport")
        Me.ProgressBarControlCalculateImport.Name = "ProgressBarControlCalculateImport"
        Me.ProgressBarControlCalculateImport.StyleController = Me.LayoutControlReviewSelection
        '
        'LabelControlNote
        '
        Me.LabelControlNote.AllowHtmlString = True
        Me.LabelControlNote.Appearance.Font = CType(resources.GetObject("LabelControlNote.Appearance.Font"), System.Drawing.Font)
        resources.ApplyResources(Me.LabelControlNote, "LabelControlNote")
        Me.LabelControlNote.Name = "LabelControlNote"
        Me.LabelControlNote.StyleController = Me.LayoutControlReviewSelection
        '
        'LabelControlReview
        '
        Me.LabelControlReview.AllowHtmlString = True
        Me.LabelControlReview.Appearance.Font = CType(resources.GetObject("LabelControlReview.Appearance.Font"), System.Drawing.Font)
        resources.ApplyResources(Me.LabelControlReview, "LabelControlReview")
        Me.LabelControlReview.Name = "LabelControlReview"
        Me.LabelControlReview.StyleController = Me.LayoutControlReviewSelection
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.EmptySpaceItem9, Me.EmptySpaceItem8, Me.LayoutControlItem2, Me.EmptySpaceItem11, Me.LayoutControlItem6, Me.LayoutControlItem8})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "Root"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(1172, 578)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'EmptySpaceItem9
        '
        Me.EmptySpaceItem9.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem9, "EmptySpaceItem9")
        Me.EmptySpaceItem9.Location = New System.Drawing.Point(0, 34)
        Me.EmptySpaceItem9.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem9.Name = "EmptySpaceItem9"
        Me.EmptySpaceItem9.Size = New System.Drawing.Size(280, 401)
        Me.EmptySpaceItem9.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem9.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem8
        '
        Me.EmptySpaceItem8.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem8, "EmptySpaceItem8")
        Me.EmptySpaceItem8.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem8.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem8.Name = "EmptySpaceItem8"
        Me.EmptySpaceItem8.Size = New System.Drawing.Size(1152, 34)
        Me.EmptySpaceItem8.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem8.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.LabelControlReview
        resources.ApplyResources(Me.LayoutControlItem2, "LayoutControlItem2")
        Me.LayoutControlItem2.Location = New System.Drawing.Point(280, 34)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(14, 225)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(606, 401)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextToControlDistance = 0
        Me.LayoutControlItem2.TextVisible = False
        '
        'EmptySpaceItem11
        '
        Me.EmptySpaceItem11.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem11, "EmptySpaceItem11")
        Me.EmptySpaceItem11.Location = New System.Drawing.Point(886, 34)
        Me.EmptySpaceItem11.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem11.Name = "EmptySpaceItem11"
        Me.EmptySpaceItem11.Size = New System.Drawing.Size(266, 401)
        Me.EmptySpaceItem11.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem11.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.EmptySpaceItem11.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.LabelControlNote
        resources.ApplyResources(Me.LayoutControlItem6, "LayoutControlItem6")
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 455)
        Me.LayoutControlItem6.MinSize = New System.Drawing.Size(14, 18)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(1152, 103)
        Me.LayoutControlItem6.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem6.TextToControlDistance = 0
        Me.LayoutControlItem6.TextVisible = False
        '
        'LayoutControlItem8
        '
        Me.LayoutControlItem8.Control = Me.ProgressBarControlCalculateImport
        resources.ApplyResources(Me.LayoutControlItem8, "LayoutControlItem8")
        Me.LayoutControlItem8.Location = New System.Drawing.Point(0, 435)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(1152, 20)
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem8.TextToControlDistance = 0
        Me.LayoutControlItem8.TextVisible = False
        '
        'WizardPage_ImportProgress
        '
        Me.WizardPage_ImportProgress.Controls.Add(Me.LayoutControlImportProgress)
        resources.ApplyResources(Me.WizardPage_ImportProgress, "WizardPage_ImportProgress")
        Me.WizardPage_ImportProgress.Name = "WizardPage_ImportProgress"
        '
        'LayoutControlImportProgress
        '
        Me.LayoutControlImportProgress.Controls.Add(Me.LabelControlResult)
        Me.LayoutControlImportProgress.Controls.Add(Me.LabelControlImportAction)
        Me.LayoutControlImportProgress.Controls.Add(Me.ProgressBarControl1)
        resources.ApplyResources(Me.LayoutControlImportProgress, "LayoutControlImportProgress")
        Me.LayoutControlImportProgress.Name = "LayoutControlImportProgress"
        Me.LayoutControlImportProgress.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlImportProgress.Root = Me.LayoutControlGroup2
        '
        'LabelControlResult
        '
        resources.ApplyResources(Me.LabelControlResult, "LabelControlResult")
        Me.LabelControlResult.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.LabelControlResult.Name = "LabelControlResult"
        Me.LabelControlResult.StyleController = Me.LayoutControlImportProgress
        '
        'LabelControlImportAction
        '
        resources.ApplyResources(Me.LabelControlImportAction, "LabelControlImportAction")
        Me.LabelControlImportAction.Name = "LabelControlImportAction"
        Me.LabelControlImportAction.StyleController = Me.LayoutControlImportProgress
        '
        'ProgressBarControl1
        '
        resources.ApplyResources(Me.ProgressBarControl1, "ProgressBarControl1")
        Me.ProgressBarControl1.Name = "ProgressBarControl1"
        Me.ProgressBarControl1.StyleController = Me.LayoutControlImportProgress
        '
        'LayoutControlGroup2
        '
        resources.ApplyResources(Me.LayoutControlGroup2, "LayoutControlGroup2")
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem3, Me.LayoutControlItem4, Me.EmptySpaceItem6, Me.EmptySpaceItem7, Me.EmptySpaceItem12, Me.LayoutControlItemResult})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "Root"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(1172, 578)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ProgressBarControl1
        resources.ApplyResources(Me.LayoutControlItem3, "LayoutControlItem3")
        Me.LayoutControlItem3.Location = New System.Drawing.Point(0, 229)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(1152, 21)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextToControlDistance = 0
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.LabelControlImportAction
        resources.ApplyResources(Me.LayoutControlItem4, "LayoutControlItem4")
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 212)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(1152, 17)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextToControlDistance = 0
        Me.LayoutControlItem4.TextVisible = False
        '
        'EmptySpaceItem6
        '
        Me.EmptySpaceItem6.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem6, "EmptySpaceItem6")
        Me.EmptySpaceItem6.Location = New System.Drawing.Point(0, 0)
        Me.EmptySpaceItem6.Name = "EmptySpaceItem6"
        Me.EmptySpaceItem6.Size = New System.Drawing.Size(1152, 212)
        Me.EmptySpaceItem6.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem7, "EmptySpaceItem7")
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(0, 250)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(886, 308)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem12
        '
        Me.EmptySpaceItem12.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem12, "EmptySpaceItem12")
        Me.EmptySpaceItem12.Location = New System.Drawing.Point(886, 275)
        Me.EmptySpaceItem12.Name = "EmptySpaceItem12"
        Me.EmptySpaceItem12.Size = New System.Drawing.Size(266, 283)
        Me.EmptySpaceItem12.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemResult
        '
        Me.LayoutControlItemResult.Control = Me.LabelControlResult
        resources.ApplyResources(Me.LayoutControlItemResult, "LayoutControlItemResult")
        Me.LayoutControlItemResult.Location = New System.Drawing.Point(886, 250)
        Me.LayoutControlItemResult.Name = "LayoutControlItemResult"
        Me.LayoutControlItemResult.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 2)
        Me.LayoutControlItemResult.Size = New System.Drawing.Size(266, 25)
        Me.LayoutControlItemResult.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemResult.TextToControlDistance = 0
        Me.LayoutControlItemResult.TextVisible = False
        '
        'EmptySpaceItem14
        '
        Me.EmptySpaceItem14.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem14, "EmptySpaceItem14")
        Me.EmptySpaceItem14.Location = New System.Drawing.Point(0, 34)
        Me.EmptySpaceItem14.Name = "EmptySpaceItem14"
        Me.EmptySpaceItem14.Size = New System.Drawing.Size(1152, 10)
        Me.EmptySpaceItem14.TextSize = New System.Drawing.Size(0, 0)
        '
        'ImportWizard
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.WizardControl1)
        Me.Name = "ImportWizard"
        Me.ShowIcon = False
        CType(Me.WizardControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardControl1.ResumeLayout(False)
        Me.WizardPage_ImportEmployees.ResumeLayout(False)
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.GridControlSelectEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewUserSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckedComboBoxEditDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditIsEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditIsFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSelectEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowInactive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSelectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage_ImportAfterDate.ResumeLayout(False)
        CType(Me.LayoutControlSelectDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlSelectDate.ResumeLayout(False)
        CType(Me.DateEditImportDataFrom.Properties.VistaTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditImportDataFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemImportDataFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage_StartImportingData.ResumeLayout(False)
        CType(Me.LayoutControlReviewSelection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlReviewSelection.ResumeLayout(False)
        CType(Me.ProgressBarControlCalculateImport.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.WizardPage_ImportProgress.ResumeLayout(False)
        CType(Me.LayoutControlImportProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlImportProgress.ResumeLayout(False)
        CType(Me.ProgressBarControl1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem14, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Delegees
    Inherits Torritix.Journal.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Delegees))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItemDelegees = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItemAddAllDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemClearAllDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.GroupControlDelegee = New DevExpress.XtraEditors.GroupControl()
        Me.GridControlDelegates = New DevExpress.XtraGrid.GridControl()
        Me.GridViewDelegates = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnDelegator = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDelegee = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditDelegee = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumnAddCustomerApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditAddCustomerApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnEditCustomerAppointments = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditEditCustomerApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnDeleteCustomerApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditDeleteCustomerApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnViewPrivateApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditViewPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnAddPrivateApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditAddPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnEditPrivateApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditEditPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.GridColumnDeletePrivateApt = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemCheckEditDeletePrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemLookUpEditDepartment = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemLookUpEditEmployee = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.FunctionsView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxConcurrentUses = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_StaffingRequirement = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDefaultAppointmentDuration = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_DepartmentID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConcurrentAppts = New DevExpress.XtraGrid.Columns.GridColumn()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControlDelegee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControlDelegee.SuspendLayout()
        CType(Me.GridControlDelegates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewDelegates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDelegee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditAddCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditEditCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditDeleteCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditViewPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditAddPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditEditPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditDeletePrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemSave, Me.BarButtonItemDelete, Me.BarSubItemDelegees, Me.BarButtonItemAddAllDelegees, Me.BarButtonItemClearAllDelegees})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 5
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemSave), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemDelegees, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'BarButtonItemSave
        '
        resources.ApplyResources(Me.BarButtonItemSave, "BarButtonItemSave")
        Me.BarButtonItemSave.Id = 0
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
        '
        'BarButtonItemDelete
        '
        resources.ApplyResources(Me.BarButtonItemDelete, "BarButtonItemDelete")
        Me.BarButtonItemDelete.Id = 1
        Me.BarButtonItemDelete.Name = "BarButtonItemDelete"
        '
        'BarSubItemDelegees
        '
        resources.ApplyResources(Me.BarSubItemDelegees, "BarSubItemDelegees")
        Me.BarSubItemDelegees.Id = 2
        Me.BarSubItemDelegees.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemAddAllDelegees), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemClearAllDelegees)})
        Me.BarSubItemDelegees.Name = "BarSubItemDelegees"
        '
        'BarButtonItemAddAllDelegees
        '
        resources.ApplyResources(Me.BarButtonItemAddAllDelegees, "BarButtonItemAddAllDelegees")
        Me.BarButtonItemAddAllDelegees.Id = 3
        Me.BarButtonItemAddAllDelegees.Name = "BarButtonItemAddAllDelegees"
        '
        'BarButtonItemClearAllDelegees
        '
        resources.ApplyResources(Me.BarButtonItemClearAllDelegees, "BarButtonItemClearAllDelegees")
        Me.BarButtonItemClearAllDelegees.Id = 4
        Me.BarButtonItemClearAllDelegees.Name = "BarButtonItemClearAllDelegees"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        '
        'GroupControlDelegee
        '
        Me.GroupControlDelegee.Controls.Add(Me.GridControlDelegates)
        resources.ApplyResources(Me.GroupControlDelegee, "GroupControlDelegee")
        Me.GroupControlDelegee.Name = "GroupControlDelegee"
        '
        'GridControlDelegates
        '
        resources.ApplyResources(Me.GridControlDelegates, "GridControlDelegates")
        Me.GridControlDelegates.MainView = Me.GridViewDelegates
        Me.GridControlDelegates.Name = "GridControlDelegates"
        Me.GridControlDelegates.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemLookUpEditDepartment, Me.RepositoryItemLookUpEditEmployee, Me.RepositoryItemLookUpEditDelegee, Me.RepositoryItemCheckEditAddCustomerApt, Me.RepositoryItemCheckEditEditCustomerApt, Me.RepositoryItemCheckEditDeleteCustomerApt, Me.RepositoryItemCheckEditViewPrivateApt, Me.RepositoryItemCheckEditAddPrivateApt, Me.RepositoryItemCheckEditEditPrivateApt, Me.RepositoryItemCheckEditDeletePrivateApt})
        Me.GridControlDelegates.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewDelegates, Me.FunctionsView})
        '
        'GridViewDelegates
        '
        Me.GridViewDelegates.Appearance.FocusedCell.BackColor = CType(resources.GetObject("GridViewDelegates.Appearance.FocusedCell.BackColor"), System.Drawing.Color)
        Me.GridViewDelegates.Appearance.FocusedCell.Options.UseBackColor = True
        Me.GridViewDelegates.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnDelegator, Me.GridColumnDelegee, Me.GridColumnAddCustomerApt, Me.GridColumnEditCustomerAppointments, Me.GridColumnDeleteCustomerApt, Me.GridColumnViewPrivateApt, Me.GridColumnAddPrivateApt, Me.GridColumnEditPrivateApt, Me.GridColumnDeletePrivateApt})
        Me.GridViewDelegates.GridControl = Me.GridControlDelegates
        Me.GridViewDelegates.Name = "GridViewDelegates"
        Me.GridViewDelegates.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewDelegates.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewDelegates.OptionsDetail.AllowZoomDetail = False
        Me.GridViewDelegates.OptionsDetail.EnableMasterViewMode = False
        Me.GridViewDelegates.OptionsDetail.ShowDetailTabs = False
        Me.GridViewDelegates.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridViewDelegates.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.GridViewDelegates.OptionsView.RowAutoHeight = True
        Me.GridViewDelegates.OptionsView.ShowDetailButtons = False
        Me.GridViewDelegates.OptionsView.ShowGroupPanel = False
        resources.ApplyResources(Me.GridViewDelegates, "GridViewDelegates")
        '
        'GridColumnDelegator
        '
        resources.ApplyResources(Me.GridColumnDelegator, "GridColumnDelegator")
        Me.GridColumnDelegator.FieldName = "tbl_RosterEmployee"
        Me.GridColumnDelegator.Name = "GridColumnDelegator"
        '
        'GridColumnDelegee
        '
        resources.ApplyResources(Me.GridColumnDelegee, "GridColumnDelegee")
        Me.GridColumnDelegee.ColumnEdit = Me.RepositoryItemLookUpEditDelegee
        Me.GridColumnDelegee.FieldName = "tbl_RosterEmployee1"
        Me.GridColumnDelegee.Name = "GridColumnDelegee"
        '
        'RepositoryItemLookUpEditDelegee
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDelegee, "RepositoryItemLookUpEditDelegee")
        Me.RepositoryItemLookUpEditDelegee.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDelegee.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDelegee.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditDelegee.Columns"), resources.GetString("RepositoryItemLookUpEditDelegee.Columns1"), CType(resources.GetObject("RepositoryItemLookUpEditDelegee.Columns2"), Integer), CType(resources.GetObject("RepositoryItemLookUpEditDelegee.Columns3"), DevExpress.Utils.FormatType), resources.GetString("RepositoryItemLookUpEditDelegee.Columns4"), CType(resources.GetObject("RepositoryItemLookUpEditDelegee.Columns5"), Boolean), CType(resources.GetObject("RepositoryItemLookUpEditDelegee.Columns6"), DevExpress.Utils.HorzAlignment)), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditDelegee.Columns7"), resources.GetString("RepositoryItemLookUpEditDelegee.Columns8"))})
        Me.RepositoryItemLookUpEditDelegee.DisplayMember = "FullName"
        Me.RepositoryItemLookUpEditDelegee.Name = "RepositoryItemLookUpEditDelegee"
        '
        'GridColumnAddCustomerApt
        '
        resources.ApplyResources(Me.GridColumnAddCustomerApt, "GridColumnAddCustomerApt")
        Me.GridColumnAddCustomerApt.ColumnEdit = Me.RepositoryItemCheckEditAddCustomerApt
        Me.GridColumnAddCustomerApt.FieldName = "col_CanAddCustomerAppointments"
        Me.GridColumnAddCustomerApt.Name = "GridColumnAddCustomerApt"
        '
        'RepositoryItemCheckEditAddCustomerApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditAddCustomerApt, "RepositoryItemCheckEditAddCustomerApt")
        Me.RepositoryItemCheckEditAddCustomerApt.Name = "RepositoryItemCheckEditAddCustomerApt"
        '
        'GridColumnEditCustomerAppointments
        '
        resources.ApplyResources(Me.GridColumnEditCustomerAppointments, "GridColumnEditCustomerAppointments")
        Me.GridColumnEditCustomerAppointments.ColumnEdit = Me.RepositoryItemCheckEditEditCustomerApt
        Me.GridColumnEditCustomerAppointments.FieldName = "col_CanEditCustomerAppointments"
        Me.GridColumnEditCustomerAppointments.Name = "GridColumnEditCustomerAppointments"
        '
        'RepositoryItemCheckEditEditCustomerApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditEditCustomerApt, "RepositoryItemCheckEditEditCustomerApt")
        Me.RepositoryItemCheckEditEditCustomerApt.Name = "RepositoryItemCheckEditEditCustomerApt"
        '
        'GridColumnDeleteCustomerApt
        '
        resources.ApplyResources(Me.GridColumnDeleteCustomerApt, "GridColumnDeleteCustomerApt")
        Me.GridColumnDeleteCustomerApt.ColumnEdit = Me.RepositoryItemCheckEditDeleteCustomerApt
        Me.GridColumnDeleteCustomerApt.FieldName = "col_CanDeleteCustomerAppointments"
        Me.GridColumnDeleteCustomerApt.Name = "GridColumnDeleteCustomerApt"
        '
        'RepositoryItemCheckEditDeleteCustomerApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditDeleteCustomerApt, "RepositoryItemCheckEditDeleteCustomerApt")
        Me.RepositoryItemCheckEditDeleteCustomerApt.Name = "RepositoryItemCheckEditDeleteCustomerApt"
        '
        'GridColumnViewPrivateApt
        '
        resources.ApplyResources(Me.GridColumnViewPrivateApt, "GridColumnViewPrivateApt")
        Me.GridColumnViewPrivateApt.ColumnEdit = Me.RepositoryItemCheckEditViewPrivateApt
        Me.GridColumnViewPrivateApt.FieldName = "col_CanViewPrivateAppointments"
        Me.GridColumnViewPrivateApt.Name = "GridColumnViewPrivateApt"
        '
        'RepositoryItemCheckEditViewPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditViewPrivateApt, "RepositoryItemCheckEditViewPrivateApt")
        Me.RepositoryItemCheckEditViewPrivateApt.Name = "RepositoryItemCheckEditViewPrivateApt"
        '
        'GridColumnAddPrivateApt
        '
        resources.ApplyResources(Me.GridColumnAddPrivateApt, "GridColumnAddPrivateApt")
        Me.GridColumnAddPrivateApt.ColumnEdit = Me.RepositoryItemCheckEditAddPrivateApt
        Me.GridColumnAddPrivateApt.FieldName = "col_CanAddPrivateAppointments"
        Me.GridColumnAddPrivateApt.Name = "GridColumnAddPrivateApt"
        '
        'RepositoryItemCheckEditAddPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditAddPrivateApt, "RepositoryItemCheckEditAddPrivateApt")
        Me.RepositoryItemCheckEditAddPrivateApt.Name = "RepositoryItemCheckEditAddPrivateApt"
        '
        'GridColumnEditPrivateApt
        '
        resources.ApplyResources(Me.GridColumnEditPrivateApt, "GridColumnEditPrivateApt")
        Me.GridColumnEditPrivateApt.ColumnEdit = Me.RepositoryItemCheckEditEditPrivateApt
        Me.GridColumnEditPrivateApt.FieldName = "col_CanEditPrivateAppointments"
        Me.GridColumnEditPrivateApt.Name = "GridColumnEditPrivateApt"
        '
        'RepositoryItemCheckEditEditPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditEditPrivateApt, "RepositoryItemCheckEditEditPrivateApt")
        Me.RepositoryItemCheckEditEditPrivateApt.Name = "RepositoryItemCheckEditEditPrivateApt"
        '
        'GridColumnDeletePrivateApt
        '
        resources.ApplyResources(Me.GridColumnDeletePrivateApt, "GridColumnDeletePrivateApt")
        Me.GridColumnDeletePrivateApt.ColumnEdit = Me.RepositoryItemCheckEditDeletePrivateApt
        Me.GridColumnDeletePrivateApt.FieldName = "col_CanDeletePrivateAppointments"
        Me.GridColumnDeletePrivateApt.Name = "GridColumnDeletePrivateApt"
        '
        'RepositoryItemCheckEditDeletePrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditDeletePrivateApt, "RepositoryItemCheckEditDeletePrivateApt")
        Me.RepositoryItemCheckEditDeletePrivateApt.Name = "RepositoryItemCheckEditDeletePrivateApt"
        '
        'RepositoryItemLookUpEditDepartment
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditDepartment, "RepositoryItemLookUpEditDepartment")
        Me.RepositoryItemLookUpEditDepartment.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditDepartment.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditDepartment.Name = "RepositoryItemLookUpEditDepartment"
        '
        'RepositoryItemLookUpEditEmployee
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditEmployee, "RepositoryItemLookUpEditEmployee")
        Me.RepositoryItemLookUpEditEmployee.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditEmployee.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditEmployee.Name = "RepositoryItemLookUpEditEmployee"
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
        Me.FunctionsView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colName, Me.colDescription, Me.colColor, Me.colMaxConcurrentUses, Me.col_StaffingRequirement, Me.gcDefaultAppointmentDuration, Me.col_DepartmentID, Me.colConcurrentAppts})
        Me.FunctionsView.GridControl = Me.GridControlDelegates
        Me.FunctionsView.Name = "FunctionsView"
        Me.FunctionsView.OptionsBehavior.Editable = False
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
        Me.colColor.FieldName = "col_Color"
        Me.colColor.Name = "colColor"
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
        'col_DepartmentID
        '
        resources.ApplyResources(Me.col_DepartmentID, "col_DepartmentID")
        Me.col_DepartmentID.ColumnEdit = Me.RepositoryItemLookUpEditDepartment
        Me.col_DepartmentID.FieldName = "col_DepartmentID"
        Me.col_DepartmentID.Name = "col_DepartmentID"
        '
        'colConcurrentAppts
        '
        resources.ApplyResources(Me.colConcurrentAppts, "colConcurrentAppts")
        Me.colConcurrentAppts.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.colConcurrentAppts.FieldName = "col_ConcurrentAppointments"
        Me.colConcurrentAppts.Name = "colConcurrentAppts"
        '
        'Delegees
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupControlDelegee)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "Delegees"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControlDelegee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControlDelegee.ResumeLayout(False)
        CType(Me.GridControlDelegates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewDelegates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDelegee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditAddCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditEditCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditDeleteCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditViewPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditAddPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditEditPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditDeletePrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItemSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents GroupControlDelegee As DevExpress.XtraEditors.GroupControl
    Friend WithEvents BarButtonItemDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents GridControlDelegates As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewDelegates As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridColumnDelegator As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnDelegee As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditDelegee As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents GridColumnAddCustomerApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditAddCustomerApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnEditCustomerAppointments As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditEditCustomerApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnDeleteCustomerApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditDeleteCustomerApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnViewPrivateApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditViewPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnAddPrivateApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditAddPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnEditPrivateApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditEditPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents GridColumnDeletePrivateApt As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemCheckEditDeletePrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemLookUpEditDepartment As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemLookUpEditEmployee As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents FunctionsView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxConcurrentUses As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_StaffingRequirement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultAppointmentDuration As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_DepartmentID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConcurrentAppts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents BarSubItemDelegees As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItemAddAllDelegees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClearAllDelegees As DevExpress.XtraBars.BarButtonItem
End Class

Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class EmployeeForm
    Inherits Torritix.Journal.BaseForm

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EmployeeForm))
        Dim ConditionValidationRule1 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule2 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule3 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule4 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.NewEmployeeBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SaveEmployeeBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DeleteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItemAddImage = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDeleteImage = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItemDelegee = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItemAddAllDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemClearAllDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.OpenImageFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.DxValidationProvider1 = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.TextEditEmployeeFirstName = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlBasicInfo = New DevExpress.XtraLayout.LayoutControl()
        Me.CheckEditUseInAppointments = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckedComboBoxEditDepartments = New DevExpress.XtraEditors.CheckedComboBoxEdit()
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
        Me.CheckEditInactivated = New DevExpress.XtraEditors.CheckEdit()
        Me.TextEditMaxConcurrentFunctions = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditMaxConcurrentApts = New DevExpress.XtraEditors.TextEdit()
        Me.PictureEditEmployeePicture = New DevExpress.XtraEditors.PictureEdit()
        Me.TextEditEmployeeLastName = New DevExpress.XtraEditors.TextEdit()
        Me.LookUpEditClinicUser = New DevExpress.XtraEditors.LookUpEdit()
        Me.ListViewEmployeesFunctions = New System.Windows.Forms.ListView()
        Me.LayoutControlGroupBasicInfo = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemFirstName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemImage = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFunctions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLastName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemMaxFunctions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemConcurrentApts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemInactive = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemDelegeesList = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemUser = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemDepartments = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemUseInAppointments = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditEmployeeFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlBasicInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlBasicInfo.SuspendLayout()
        CType(Me.CheckEditUseInAppointments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        CType(Me.CheckEditInactivated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMaxConcurrentFunctions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMaxConcurrentApts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureEditEmployeePicture.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditEmployeeLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditClinicUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupBasicInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemImage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemMaxFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemConcurrentApts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemInactive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDelegeesList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDepartments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemUseInAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.AllowCustomization = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Images = Me.ImageCollection1
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.NewEmployeeBarButtonItem, Me.SaveEmployeeBarButtonItem, Me.BarButtonItem1, Me.DeleteBarButtonItem, Me.BarStaticItem1, Me.BarSubItem1, Me.BarButtonItemAddImage, Me.BarButtonItemDeleteImage, Me.BarSubItemDelegee, Me.BarButtonItemAddAllDelegees, Me.BarButtonItemClearAllDelegees})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 17
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.NewEmployeeBarButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.SaveEmployeeBarButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteBarButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemDelegee, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'NewEmployeeBarButtonItem
        '
        resources.ApplyResources(Me.NewEmployeeBarButtonItem, "NewEmployeeBarButtonItem")
        Me.NewEmployeeBarButtonItem.Id = 0
        Me.NewEmployeeBarButtonItem.Name = "NewEmployeeBarButtonItem"
        Me.NewEmployeeBarButtonItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'SaveEmployeeBarButtonItem
        '
        resources.ApplyResources(Me.SaveEmployeeBarButtonItem, "SaveEmployeeBarButtonItem")
        Me.SaveEmployeeBarButtonItem.Id = 1
        Me.SaveEmployeeBarButtonItem.Name = "SaveEmployeeBarButtonItem"
        Me.SaveEmployeeBarButtonItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'DeleteBarButtonItem
        '
        resources.ApplyResources(Me.DeleteBarButtonItem, "DeleteBarButtonItem")
        Me.DeleteBarButtonItem.Id = 3
        Me.DeleteBarButtonItem.Name = "DeleteBarButtonItem"
        Me.DeleteBarButtonItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 11
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemAddImage), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemDeleteImage)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'BarButtonItemAddImage
        '
        resources.ApplyResources(Me.BarButtonItemAddImage, "BarButtonItemAddImage")
        Me.BarButtonItemAddImage.Id = 12
        Me.BarButtonItemAddImage.Name = "BarButtonItemAddImage"
        '
        'BarButtonItemDeleteImage
        '
        resources.ApplyResources(Me.BarButtonItemDeleteImage, "BarButtonItemDeleteImage")
        Me.BarButtonItemDeleteImage.Id = 13
        Me.BarButtonItemDeleteImage.Name = "BarButtonItemDeleteImage"
        '
        'BarSubItemDelegee
        '
        resources.ApplyResources(Me.BarSubItemDelegee, "BarSubItemDelegee")
        Me.BarSubItemDelegee.Id = 14
        Me.BarSubItemDelegee.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemAddAllDelegees), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemClearAllDelegees)})
        Me.BarSubItemDelegee.Name = "BarSubItemDelegee"
        '
        'BarButtonItemAddAllDelegees
        '
        resources.ApplyResources(Me.BarButtonItemAddAllDelegees, "BarButtonItemAddAllDelegees")
        Me.BarButtonItemAddAllDelegees.Id = 15
        Me.BarButtonItemAddAllDelegees.Name = "BarButtonItemAddAllDelegees"
        '
        'BarButtonItemClearAllDelegees
        '
        resources.ApplyResources(Me.BarButtonItemClearAllDelegees, "BarButtonItemClearAllDelegees")
        Me.BarButtonItemClearAllDelegees.Id = 16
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
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "new-16x16.png")
        Me.ImageCollection1.Images.SetKeyName(1, "save-16x16.png")
        Me.ImageCollection1.Images.SetKeyName(2, "delete-16x16.png")
        Me.ImageCollection1.Images.SetKeyName(3, "open-16x16.png")
        '
        'BarButtonItem1
        '
        resources.ApplyResources(Me.BarButtonItem1, "BarButtonItem1")
        Me.BarButtonItem1.Id = 2
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarStaticItem1
        '
        resources.ApplyResources(Me.BarStaticItem1, "BarStaticItem1")
        Me.BarStaticItem1.Id = 6
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'OpenImageFileDialog
        '
        Me.OpenImageFileDialog.FileName = "OpenFileDialog1"
        resources.ApplyResources(Me.OpenImageFileDialog, "OpenImageFileDialog")
        '
        'DxValidationProvider1
        '
        Me.DxValidationProvider1.ValidationMode = DevExpress.XtraEditors.DXErrorProvider.ValidationMode.Custom
        '
        'TextEditEmployeeFirstName
        '
        resources.ApplyResources(Me.TextEditEmployeeFirstName, "TextEditEmployeeFirstName")
        Me.TextEditEmployeeFirstName.EnterMoveNextControl = True
        Me.TextEditEmployeeFirstName.Name = "TextEditEmployeeFirstName"
        Me.TextEditEmployeeFirstName.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditEmployeeFirstName.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditEmployeeFirstName.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditEmployeeFirstName.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule1.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.IsNotBlank
        ConditionValidationRule1.ErrorText = "Department reequired."
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditEmployeeFirstName, ConditionValidationRule1)
        '
        'LayoutControlBasicInfo
        '
        Me.LayoutControlBasicInfo.Controls.Add(Me.CheckEditUseInAppointments)
        Me.LayoutControlBasicInfo.Controls.Add(Me.CheckedComboBoxEditDepartments)
        Me.LayoutControlBasicInfo.Controls.Add(Me.GridControlDelegates)
        Me.LayoutControlBasicInfo.Controls.Add(Me.CheckEditInactivated)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditMaxConcurrentFunctions)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditMaxConcurrentApts)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditEmployeeFirstName)
        Me.LayoutControlBasicInfo.Controls.Add(Me.PictureEditEmployeePicture)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditEmployeeLastName)
        Me.LayoutControlBasicInfo.Controls.Add(Me.LookUpEditClinicUser)
        Me.LayoutControlBasicInfo.Controls.Add(Me.ListViewEmployeesFunctions)
        resources.ApplyResources(Me.LayoutControlBasicInfo, "LayoutControlBasicInfo")
        Me.LayoutControlBasicInfo.Name = "LayoutControlBasicInfo"
        Me.LayoutControlBasicInfo.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(558, 292, 250, 350)
        Me.LayoutControlBasicInfo.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlBasicInfo.Root = Me.LayoutControlGroupBasicInfo
        '
        'CheckEditUseInAppointments
        '
        resources.ApplyResources(Me.CheckEditUseInAppointments, "CheckEditUseInAppointments")
        Me.CheckEditUseInAppointments.MenuManager = Me.BarManager1
        Me.CheckEditUseInAppointments.Name = "CheckEditUseInAppointments"
        Me.CheckEditUseInAppointments.Properties.Caption = resources.GetString("CheckEditUseInAppointments.Properties.Caption")
        Me.CheckEditUseInAppointments.StyleController = Me.LayoutControlBasicInfo
        '
        'CheckedComboBoxEditDepartments
        '
        Me.CheckedComboBoxEditDepartments.EnterMoveNextControl = True
        resources.ApplyResources(Me.CheckedComboBoxEditDepartments, "CheckedComboBoxEditDepartments")
        Me.CheckedComboBoxEditDepartments.MenuManager = Me.BarManager1
        Me.CheckedComboBoxEditDepartments.Name = "CheckedComboBoxEditDepartments"
        Me.CheckedComboBoxEditDepartments.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckedComboBoxEditDepartments.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckedComboBoxEditDepartments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditDepartments.Properties.NullValuePrompt = resources.GetString("CheckedComboBoxEditDepartments.Properties.NullValuePrompt")
        Me.CheckedComboBoxEditDepartments.Properties.NullValuePromptShowForEmptyValue = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.NullValuePromptShowForEmptyValue"), Boolean)
        Me.CheckedComboBoxEditDepartments.StyleController = Me.LayoutControlBasicInfo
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
        Me.GridViewDelegates.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[True]
        Me.GridViewDelegates.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[True]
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
        'CheckEditInactivated
        '
        resources.ApplyResources(Me.CheckEditInactivated, "CheckEditInactivated")
        Me.CheckEditInactivated.MenuManager = Me.BarManager1
        Me.CheckEditInactivated.Name = "CheckEditInactivated"
        Me.CheckEditInactivated.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckEditInactivated.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckEditInactivated.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckEditInactivated.Properties.Caption = resources.GetString("CheckEditInactivated.Properties.Caption")
        Me.CheckEditInactivated.StyleController = Me.LayoutControlBasicInfo
        Me.CheckEditInactivated.TabStop = False
        '
        'TextEditMaxConcurrentFunctions
        '
        Me.TextEditMaxConcurrentFunctions.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditMaxConcurrentFunctions, "TextEditMaxConcurrentFunctions")
        Me.TextEditMaxConcurrentFunctions.MenuManager = Me.BarManager1
        Me.TextEditMaxConcurrentFunctions.Name = "TextEditMaxConcurrentFunctions"
        Me.TextEditMaxConcurrentFunctions.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditMaxConcurrentFunctions.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditMaxConcurrentFunctions.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditMaxConcurrentFunctions.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditMaxConcurrentFunctions.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditMaxConcurrentFunctions.Properties.Mask.EditMask = resources.GetString("TextEditMaxConcurrentFunctions.Properties.Mask.EditMask")
        Me.TextEditMaxConcurrentFunctions.Properties.Mask.MaskType = CType(resources.GetObject("TextEditMaxConcurrentFunctions.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditMaxConcurrentFunctions.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditMaxConcurrentFunctions.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditMaxConcurrentFunctions.Properties.NullText = resources.GetString("TextEditMaxConcurrentFunctions.Properties.NullText")
        Me.TextEditMaxConcurrentFunctions.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule2.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.GreaterOrEqual
        ConditionValidationRule2.ErrorText = "First name required."
        ConditionValidationRule2.Value1 = "0"
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditMaxConcurrentFunctions, ConditionValidationRule2)
        '
        'TextEditMaxConcurrentApts
        '
        Me.TextEditMaxConcurrentApts.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditMaxConcurrentApts, "TextEditMaxConcurrentApts")
        Me.TextEditMaxConcurrentApts.MenuManager = Me.BarManager1
        Me.TextEditMaxConcurrentApts.Name = "TextEditMaxConcurrentApts"
        Me.TextEditMaxConcurrentApts.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditMaxConcurrentApts.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditMaxConcurrentApts.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditMaxConcurrentApts.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditMaxConcurrentApts.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditMaxConcurrentApts.Properties.Mask.EditMask = resources.GetString("TextEditMaxConcurrentApts.Properties.Mask.EditMask")
        Me.TextEditMaxConcurrentApts.Properties.Mask.MaskType = CType(resources.GetObject("TextEditMaxConcurrentApts.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditMaxConcurrentApts.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("TextEditMaxConcurrentApts.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.TextEditMaxConcurrentApts.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditMaxConcurrentApts.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditMaxConcurrentApts.Properties.NullText = resources.GetString("TextEditMaxConcurrentApts.Properties.NullText")
        Me.TextEditMaxConcurrentApts.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule3.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.GreaterOrEqual
        ConditionValidationRule3.ErrorText = " "
        ConditionValidationRule3.Value1 = "0"
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditMaxConcurrentApts, ConditionValidationRule3)
        '
        'PictureEditEmployeePicture
        '
        resources.ApplyResources(Me.PictureEditEmployeePicture, "PictureEditEmployeePicture")
        Me.PictureEditEmployeePicture.MenuManager = Me.BarManager1
        Me.PictureEditEmployeePicture.Name = "PictureEditEmployeePicture"
        Me.PictureEditEmployeePicture.Properties.Appearance.BackColor = CType(resources.GetObject("PictureEditEmployeePicture.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.PictureEditEmployeePicture.Properties.Appearance.BackColor2 = CType(resources.GetObject("PictureEditEmployeePicture.Properties.Appearance.BackColor2"), System.Drawing.Color)
        Me.PictureEditEmployeePicture.Properties.Appearance.Options.UseBackColor = True
        Me.PictureEditEmployeePicture.Properties.ShowMenu = False
        Me.PictureEditEmployeePicture.Properties.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom
        Me.PictureEditEmployeePicture.StyleController = Me.LayoutControlBasicInfo
        '
        'TextEditEmployeeLastName
        '
        resources.ApplyResources(Me.TextEditEmployeeLastName, "TextEditEmployeeLastName")
        Me.TextEditEmployeeLastName.EnterMoveNextControl = True
        Me.TextEditEmployeeLastName.Name = "TextEditEmployeeLastName"
        Me.TextEditEmployeeLastName.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditEmployeeLastName.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditEmployeeLastName.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditEmployeeLastName.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule4.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.IsNotBlank
        ConditionValidationRule4.ErrorText = " "
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditEmployeeLastName, ConditionValidationRule4)
        '
        'LookUpEditClinicUser
        '
        Me.LookUpEditClinicUser.EnterMoveNextControl = True
        resources.ApplyResources(Me.LookUpEditClinicUser, "LookUpEditClinicUser")
        Me.LookUpEditClinicUser.MenuManager = Me.BarManager1
        Me.LookUpEditClinicUser.Name = "LookUpEditClinicUser"
        Me.LookUpEditClinicUser.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("LookUpEditClinicUser.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.LookUpEditClinicUser.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.LookUpEditClinicUser.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditClinicUser.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditClinicUser.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditClinicUser.Properties.Columns"), resources.GetString("LookUpEditClinicUser.Properties.Columns1"))})
        Me.LookUpEditClinicUser.Properties.NullText = resources.GetString("LookUpEditClinicUser.Properties.NullText")
        Me.LookUpEditClinicUser.StyleController = Me.LayoutControlBasicInfo
        '
        'ListViewEmployeesFunctions
        '
        resources.ApplyResources(Me.ListViewEmployeesFunctions, "ListViewEmployeesFunctions")
        Me.ListViewEmployeesFunctions.CheckBoxes = True
        Me.ListViewEmployeesFunctions.Name = "ListViewEmployeesFunctions"
        Me.ListViewEmployeesFunctions.UseCompatibleStateImageBehavior = False
        Me.ListViewEmployeesFunctions.View = System.Windows.Forms.View.List
        '
        'LayoutControlGroupBasicInfo
        '
        resources.ApplyResources(Me.LayoutControlGroupBasicInfo, "LayoutControlGroupBasicInfo")
        Me.LayoutControlGroupBasicInfo.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupBasicInfo.GroupBordersVisible = False
        Me.LayoutControlGroupBasicInfo.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemFirstName, Me.LayoutControlItemImage, Me.LayoutControlItemFunctions, Me.LayoutControlItemLastName, Me.LayoutControlItemMaxFunctions, Me.LayoutControlItemConcurrentApts, Me.LayoutControlItemInactive, Me.EmptySpaceItem1, Me.LayoutControlItemDelegeesList, Me.LayoutControlItemUser, Me.EmptySpaceItem2, Me.LayoutControlItemDepartments, Me.LayoutControlItemUseInAppointments})
        Me.LayoutControlGroupBasicInfo.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupBasicInfo.Name = "Root"
        Me.LayoutControlGroupBasicInfo.Size = New System.Drawing.Size(778, 453)
        Me.LayoutControlGroupBasicInfo.TextVisible = False
        '
        'LayoutControlItemFirstName
        '
        Me.LayoutControlItemFirstName.Control = Me.TextEditEmployeeFirstName
        resources.ApplyResources(Me.LayoutControlItemFirstName, "LayoutControlItemFirstName")
        Me.LayoutControlItemFirstName.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItemFirstName.Name = "LayoutControlItemFirstName"
        Me.LayoutControlItemFirstName.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 5)
        Me.LayoutControlItemFirstName.Size = New System.Drawing.Size(212, 41)
        Me.LayoutControlItemFirstName.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemFirstName.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemImage
        '
        Me.LayoutControlItemImage.Control = Me.PictureEditEmployeePicture
        resources.ApplyResources(Me.LayoutControlItemImage, "LayoutControlItemImage")
        Me.LayoutControlItemImage.Location = New System.Drawing.Point(602, 0)
        Me.LayoutControlItemImage.MinSize = New System.Drawing.Size(1, 150)
        Me.LayoutControlItemImage.Name = "LayoutControlItemImage"
        Me.LayoutControlItemImage.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemImage.Size = New System.Drawing.Size(156, 173)
        Me.LayoutControlItemImage.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemImage.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemImage.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemFunctions
        '
        Me.LayoutControlItemFunctions.Control = Me.ListViewEmployeesFunctions
        resources.ApplyResources(Me.LayoutControlItemFunctions, "LayoutControlItemFunctions")
        Me.LayoutControlItemFunctions.Location = New System.Drawing.Point(0, 308)
        Me.LayoutControlItemFunctions.Name = "LayoutControlItemFunctions"
        Me.LayoutControlItemFunctions.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemFunctions.Size = New System.Drawing.Size(758, 125)
        Me.LayoutControlItemFunctions.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemFunctions.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemLastName
        '
        Me.LayoutControlItemLastName.Control = Me.TextEditEmployeeLastName
        resources.ApplyResources(Me.LayoutControlItemLastName, "LayoutControlItemLastName")
        Me.LayoutControlItemLastName.Location = New System.Drawing.Point(212, 50)
        Me.LayoutControlItemLastName.Name = "LayoutControlItemLastName"
        Me.LayoutControlItemLastName.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 5)
        Me.LayoutControlItemLastName.Size = New System.Drawing.Size(212, 41)
        Me.LayoutControlItemLastName.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemLastName.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemMaxFunctions
        '
        Me.LayoutControlItemMaxFunctions.Control = Me.TextEditMaxConcurrentFunctions
        resources.ApplyResources(Me.LayoutControlItemMaxFunctions, "LayoutControlItemMaxFunctions")
        Me.LayoutControlItemMaxFunctions.Location = New System.Drawing.Point(0, 132)
        Me.LayoutControlItemMaxFunctions.Name = "LayoutControlItemMaxFunctions"
        Me.LayoutControlItemMaxFunctions.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 5)
        Me.LayoutControlItemMaxFunctions.Size = New System.Drawing.Size(212, 41)
        Me.LayoutControlItemMaxFunctions.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemMaxFunctions.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemConcurrentApts
        '
        Me.LayoutControlItemConcurrentApts.Control = Me.TextEditMaxConcurrentApts
        resources.ApplyResources(Me.LayoutControlItemConcurrentApts, "LayoutControlItemConcurrentApts")
        Me.LayoutControlItemConcurrentApts.Location = New System.Drawing.Point(212, 132)
        Me.LayoutControlItemConcurrentApts.Name = "LayoutControlItemConcurrentApts"
        Me.LayoutControlItemConcurrentApts.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 5)
        Me.LayoutControlItemConcurrentApts.Size = New System.Drawing.Size(212, 41)
        Me.LayoutControlItemConcurrentApts.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemConcurrentApts.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemInactive
        '
        Me.LayoutControlItemInactive.Control = Me.CheckEditInactivated
        resources.ApplyResources(Me.LayoutControlItemInactive, "LayoutControlItemInactive")
        Me.LayoutControlItemInactive.Location = New System.Drawing.Point(424, 0)
        Me.LayoutControlItemInactive.Name = "LayoutControlItemInactive"
        Me.LayoutControlItemInactive.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlItemInactive.Size = New System.Drawing.Size(178, 25)
        Me.LayoutControlItemInactive.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemInactive.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemInactive.TextToControlDistance = 0
        Me.LayoutControlItemInactive.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(424, 50)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(178, 123)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemDelegeesList
        '
        Me.LayoutControlItemDelegeesList.Control = Me.GridControlDelegates
        resources.ApplyResources(Me.LayoutControlItemDelegeesList, "LayoutControlItemDelegeesList")
        Me.LayoutControlItemDelegeesList.Location = New System.Drawing.Point(0, 173)
        Me.LayoutControlItemDelegeesList.Name = "LayoutControlItemDelegeesList"
        Me.LayoutControlItemDelegeesList.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDelegeesList.Size = New System.Drawing.Size(758, 135)
        Me.LayoutControlItemDelegeesList.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDelegeesList.TextToControlDistance = 0
        Me.LayoutControlItemDelegeesList.TextVisible = False
        '
        'LayoutControlItemUser
        '
        Me.LayoutControlItemUser.Control = Me.LookUpEditClinicUser
        resources.ApplyResources(Me.LayoutControlItemUser, "LayoutControlItemUser")
        Me.LayoutControlItemUser.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemUser.Name = "LayoutControlItemUser"
        Me.LayoutControlItemUser.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 8, 2)
        Me.LayoutControlItemUser.Size = New System.Drawing.Size(212, 50)
        Me.LayoutControlItemUser.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemUser.TextSize = New System.Drawing.Size(151, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem2, "EmptySpaceItem2")
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(212, 0)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(212, 50)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemDepartments
        '
        Me.LayoutControlItemDepartments.Control = Me.CheckedComboBoxEditDepartments
        resources.ApplyResources(Me.LayoutControlItemDepartments, "LayoutControlItemDepartments")
        Me.LayoutControlItemDepartments.Location = New System.Drawing.Point(0, 91)
        Me.LayoutControlItemDepartments.Name = "LayoutControlItemDepartments"
        Me.LayoutControlItemDepartments.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 0, 5)
        Me.LayoutControlItemDepartments.Size = New System.Drawing.Size(424, 41)
        Me.LayoutControlItemDepartments.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemDepartments.TextSize = New System.Drawing.Size(151, 13)
        '
        'LayoutControlItemUseInAppointments
        '
        Me.LayoutControlItemUseInAppointments.Control = Me.CheckEditUseInAppointments
        resources.ApplyResources(Me.LayoutControlItemUseInAppointments, "LayoutControlItemUseInAppointments")
        Me.LayoutControlItemUseInAppointments.Location = New System.Drawing.Point(424, 25)
        Me.LayoutControlItemUseInAppointments.Name = "LayoutControlItemUseInAppointments"
        Me.LayoutControlItemUseInAppointments.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlItemUseInAppointments.Size = New System.Drawing.Size(178, 25)
        Me.LayoutControlItemUseInAppointments.TextLocation = DevExpress.Utils.Locations.Left
        Me.LayoutControlItemUseInAppointments.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemUseInAppointments.TextToControlDistance = 0
        Me.LayoutControlItemUseInAppointments.TextVisible = False
        '
        'EmployeeForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlBasicInfo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "EmployeeForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditEmployeeFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlBasicInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlBasicInfo.ResumeLayout(False)
        CType(Me.CheckEditUseInAppointments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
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
        CType(Me.CheckEditInactivated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMaxConcurrentFunctions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMaxConcurrentApts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEditEmployeePicture.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditEmployeeLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditClinicUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupBasicInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemImage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemMaxFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemConcurrentApts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemInactive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDelegeesList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDepartments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemUseInAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

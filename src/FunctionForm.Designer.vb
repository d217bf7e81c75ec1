<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FunctionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FunctionForm))
        Dim ConditionValidationRule1 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim CompareAgainstControlValidationRule1 As DevExpress.XtraEditors.DXErrorProvider.CompareAgainstControlValidationRule = New DevExpress.XtraEditors.DXErrorProvider.CompareAgainstControlValidationRule()
        Dim ConditionValidationRule2 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule3 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Dim ConditionValidationRule4 As DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule = New DevExpress.XtraEditors.DXErrorProvider.ConditionValidationRule()
        Me.TextEditAllowConcurrentEmployees = New DevExpress.XtraEditors.TextEdit()
        Me.BarManager = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItemNew = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItemDelegees = New DevExpress.XtraBars.BarSubItem()
        Me.BarButtonItemAddDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemClearDelegees = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControlBasicInfo = New DevExpress.XtraLayout.LayoutControl()
        Me.CheckEditUseInAppointments = New DevExpress.XtraEditors.CheckEdit()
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
        Me.RepositoryItemLookUpEditDepartment = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemLookUpEditEmployee = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemCheckEditViewPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditAddPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditEditPrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.RepositoryItemCheckEditDeletePrivateApt = New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit()
        Me.FunctionsView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colName = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colColor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colMaxConcurrentUses = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_StaffingRequirement = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.gcDefaultAppointmentDuration = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_DepartmentID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colConcurrentAppts = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TextEditMaxStaffing = New DevExpress.XtraEditors.TextEdit()
        Me.CheckEditInactivated = New DevExpress.XtraEditors.CheckEdit()
        Me.TextEditMaxApts = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditFunctionName = New DevExpress.XtraEditors.TextEdit()
        Me.TextEditFunctionDescription = New DevExpress.XtraEditors.TextEdit()
        Me.LookUpEditDepartment = New DevExpress.XtraEditors.LookUpEdit()
        Me.ColorEditFunctionColor = New DevExpress.XtraEditors.ColorEdit()
        Me.TextEditDefAppDuration = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroupBasicInfo = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemName = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemConcurrentEmployees = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDefaultAptDuration = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemColort = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemInactivated = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDepartment = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemMaxApts = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemMaxStaffing = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFunctionDelegees = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DxValidationProvider1 = New DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider(Me.components)
        Me.DeleteBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.DxErrorProvider = New DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider(Me.components)
        CType(Me.TextEditAllowConcurrentEmployees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlBasicInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlBasicInfo.SuspendLayout()
        CType(Me.CheckEditUseInAppointments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlDelegates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewDelegates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDelegee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditAddCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditEditCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditDeleteCustomerApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditViewPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditAddPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditEditPrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemCheckEditDeletePrivateApt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMaxStaffing.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditInactivated.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditMaxApts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFunctionName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditFunctionDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditDepartment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorEditFunctionColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditDefAppDuration.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupBasicInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemConcurrentEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDefaultAptDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemColort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemInactivated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemMaxApts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemMaxStaffing, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFunctionDelegees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DxErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TextEditAllowConcurrentEmployees
        '
        resources.ApplyResources(Me.TextEditAllowConcurrentEmployees, "TextEditAllowConcurrentEmployees")
        Me.TextEditAllowConcurrentEmployees.EnterMoveNextControl = True
        Me.TextEditAllowConcurrentEmployees.MenuManager = Me.BarManager
        Me.TextEditAllowConcurrentEmployees.Name = "TextEditAllowConcurrentEmployees"
        Me.TextEditAllowConcurrentEmployees.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditAllowConcurrentEmployees.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditAllowConcurrentEmployees.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditAllowConcurrentEmployees.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditAllowConcurrentEmployees.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditAllowConcurrentEmployees.Properties.AutoHeight = CType(resources.GetObject("TextEditAllowConcurrentEmployees.Properties.AutoHeight"), Boolean)
        Me.TextEditAllowConcurrentEmployees.Properties.Mask.AutoComplete = CType(resources.GetObject("TextEditAllowConcurrentEmployees.Properties.Mask.AutoComplete"), DevExpress.XtraEditors.Mask.AutoCompleteType)
        Me.TextEditAllowConcurrentEmployees.Properties.Mask.EditMask = resources.GetString("TextEditAllowConcurrentEmployees.Properties.Mask.EditMask")
        Me.TextEditAllowConcurrentEmployees.Properties.Mask.MaskType = CType(resources.GetObject("TextEditAllowConcurrentEmployees.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditAllowConcurrentEmployees.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditAllowConcurrentEmployees.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditAllowConcurrentEmployees.Properties.NullText = resources.GetString("TextEditAllowConcurrentEmployees.Properties.NullText")
        Me.TextEditAllowConcurrentEmployees.Properties.ValidateOnEnterKey = True
        Me.TextEditAllowConcurrentEmployees.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule1.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.GreaterOrEqual
        ConditionValidationRule1.ErrorText = "Must be greater or equal to 0"
        ConditionValidationRule1.Value1 = 0
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditAllowConcurrentEmployees, ConditionValidationRule1)
        '
        'BarManager
        '
        Me.BarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager.DockControls.Add(Me.barDockControlTop)
        Me.BarManager.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager.DockControls.Add(Me.barDockControlRight)
        Me.BarManager.Form = Me
        Me.BarManager.Images = Me.ImageCollection1
        Me.BarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemSave, Me.BarButtonItemNew, Me.BarButtonItemDelete, Me.BarSubItemDelegees, Me.BarButtonItemAddDelegees, Me.BarButtonItemClearDelegees})
        Me.BarManager.MainMenu = Me.Bar2
        Me.BarManager.MaxItemId = 6
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItemNew, DevExpress.XtraBars.BarItemPaintStyle.Caption), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItemSave, DevExpress.XtraBars.BarItemPaintStyle.Caption), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, Me.BarButtonItemDelete, DevExpress.XtraBars.BarItemPaintStyle.Caption), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemDelegees, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'BarButtonItemNew
        '
        resources.ApplyResources(Me.BarButtonItemNew, "BarButtonItemNew")
        Me.BarButtonItemNew.Id = 1
        Me.BarButtonItemNew.ImageIndex = 0
        Me.BarButtonItemNew.Name = "BarButtonItemNew"
        Me.BarButtonItemNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItemSave
        '
        resources.ApplyResources(Me.BarButtonItemSave, "BarButtonItemSave")
        Me.BarButtonItemSave.Id = 0
        Me.BarButtonItemSave.ImageIndex = 1
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
        Me.BarButtonItemSave.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarButtonItemDelete
        '
        resources.ApplyResources(Me.BarButtonItemDelete, "BarButtonItemDelete")
        Me.BarButtonItemDelete.Id = 2
        Me.BarButtonItemDelete.ImageIndex = 2
        Me.BarButtonItemDelete.Name = "BarButtonItemDelete"
        Me.BarButtonItemDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'BarSubItemDelegees
        '
        resources.ApplyResources(Me.BarSubItemDelegees, "BarSubItemDelegees")
        Me.BarSubItemDelegees.Id = 3
        Me.BarSubItemDelegees.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemAddDelegees), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemClearDelegees)})
        Me.BarSubItemDelegees.Name = "BarSubItemDelegees"
        '
        'BarButtonItemAddDelegees
        '
        resources.ApplyResources(Me.BarButtonItemAddDelegees, "BarButtonItemAddDelegees")
        Me.BarButtonItemAddDelegees.Id = 4
        Me.BarButtonItemAddDelegees.Name = "BarButtonItemAddDelegees"
        '
        'BarButtonItemClearDelegees
        '
        resources.ApplyResources(Me.BarButtonItemClearDelegees, "BarButtonItemClearDelegees")
        Me.BarButtonItemClearDelegees.Id = 5
        Me.BarButtonItemClearDelegees.Name = "BarButtonItemClearDelegees"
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
        'LayoutControlBasicInfo
        '
        Me.LayoutControlBasicInfo.Controls.Add(Me.CheckEditUseInAppointments)
        Me.LayoutControlBasicInfo.Controls.Add(Me.GridControlDelegates)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditMaxStaffing)
        Me.LayoutControlBasicInfo.Controls.Add(Me.CheckEditInactivated)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditMaxApts)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditFunctionName)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditFunctionDescription)
        Me.LayoutControlBasicInfo.Controls.Add(Me.LookUpEditDepartment)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditAllowConcurrentEmployees)
        Me.LayoutControlBasicInfo.Controls.Add(Me.ColorEditFunctionColor)
        Me.LayoutControlBasicInfo.Controls.Add(Me.TextEditDefAppDuration)
        resources.ApplyResources(Me.LayoutControlBasicInfo, "LayoutControlBasicInfo")
        Me.LayoutControlBasicInfo.Name = "LayoutControlBasicInfo"
        Me.LayoutControlBasicInfo.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlBasicInfo.Root = Me.LayoutControlGroupBasicInfo
        '
        'CheckEditUseInAppointments
        '
        resources.ApplyResources(Me.CheckEditUseInAppointments, "CheckEditUseInAppointments")
        Me.CheckEditUseInAppointments.MenuManager = Me.BarManager
        Me.CheckEditUseInAppointments.Name = "CheckEditUseInAppointments"
        Me.CheckEditUseInAppointments.Properties.Caption = resources.GetString("CheckEditUseInAppointments.Properties.Caption")
        Me.CheckEditUseInAppointments.StyleController = Me.LayoutControlBasicInfo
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
        Me.GridViewDelegates.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnDelegator, Me.GridColumnDelegee, Me.GridColumnAddCustomerApt, Me.GridColumnEditCustomerAppointments, Me.GridColumnDeleteCustomerApt})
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
        Me.GridColumnDelegator.FieldName = "tbl_RosterFunction"
        Me.GridColumnDelegator.Name = "GridColumnDelegator"
        '
        'GridColumnDelegee
        '
        resources.ApplyResources(Me.GridColumnDelegee, "GridColumnDelegee")
        Me.GridColumnDelegee.ColumnEdit = Me.RepositoryItemLookUpEditDelegee
        Me.GridColumnDelegee.FieldName = "tbl_RosterEmployee"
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
        'RepositoryItemCheckEditViewPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditViewPrivateApt, "RepositoryItemCheckEditViewPrivateApt")
        Me.RepositoryItemCheckEditViewPrivateApt.Name = "RepositoryItemCheckEditViewPrivateApt"
        '
        'RepositoryItemCheckEditAddPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditAddPrivateApt, "RepositoryItemCheckEditAddPrivateApt")
        Me.RepositoryItemCheckEditAddPrivateApt.Name = "RepositoryItemCheckEditAddPrivateApt"
        '
        'RepositoryItemCheckEditEditPrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditEditPrivateApt, "RepositoryItemCheckEditEditPrivateApt")
        Me.RepositoryItemCheckEditEditPrivateApt.Name = "RepositoryItemCheckEditEditPrivateApt"
        '
        'RepositoryItemCheckEditDeletePrivateApt
        '
        resources.ApplyResources(Me.RepositoryItemCheckEditDeletePrivateApt, "RepositoryItemCheckEditDeletePrivateApt")
        Me.RepositoryItemCheckEditDeletePrivateApt.Name = "RepositoryItemCheckEditDeletePrivateApt"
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
        'TextEditMaxStaffing
        '
        resources.ApplyResources(Me.TextEditMaxStaffing, "TextEditMaxStaffing")
        Me.TextEditMaxStaffing.EnterMoveNextControl = True
        Me.TextEditMaxStaffing.MenuManager = Me.BarManager
        Me.TextEditMaxStaffing.Name = "TextEditMaxStaffing"
        Me.TextEditMaxStaffing.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditMaxStaffing.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditMaxStaffing.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditMaxStaffing.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditMaxStaffing.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditMaxStaffing.Properties.AutoHeight = CType(resources.GetObject("TextEditMaxStaffing.Properties.AutoHeight"), Boolean)
        Me.TextEditMaxStaffing.Properties.Mask.EditMask = resources.GetString("TextEditMaxStaffing.Properties.Mask.EditMask")
        Me.TextEditMaxStaffing.Properties.Mask.MaskType = CType(resources.GetObject("TextEditMaxStaffing.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditMaxStaffing.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditMaxStaffing.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditMaxStaffing.Properties.NullText = resources.GetString("TextEditMaxStaffing.Properties.NullText")
        Me.TextEditMaxStaffing.Properties.ValidateOnEnterKey = True
        Me.TextEditMaxStaffing.StyleController = Me.LayoutControlBasicInfo
        CompareAgainstControlValidationRule1.CompareControlOperator = DevExpress.XtraEditors.DXErrorProvider.CompareControlOperator.GreaterOrEqual
        CompareAgainstControlValidationRule1.Control = Me.TextEditAllowConcurrentEmployees
        CompareAgainstControlValidationRule1.ErrorText = "Max staffing must be creater than Min. staffing"
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditMaxStaffing, CompareAgainstControlValidationRule1)
        '
        'CheckEditInactivated
        '
        resources.ApplyResources(Me.CheckEditInactivated, "CheckEditInactivated")
        Me.CheckEditInactivated.MenuManager = Me.BarManager
        Me.CheckEditInactivated.Name = "CheckEditInactivated"
        Me.CheckEditInactivated.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckEditInactivated.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckEditInactivated.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckEditInactivated.Properties.Caption = resources.GetString("CheckEditInactivated.Properties.Caption")
        Me.CheckEditInactivated.StyleController = Me.LayoutControlBasicInfo
        Me.CheckEditInactivated.TabStop = False
        '
        'TextEditMaxApts
        '
        resources.ApplyResources(Me.TextEditMaxApts, "TextEditMaxApts")
        Me.TextEditMaxApts.EnterMoveNextControl = True
        Me.TextEditMaxApts.MenuManager = Me.BarManager
        Me.TextEditMaxApts.Name = "TextEditMaxApts"
        Me.TextEditMaxApts.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditMaxApts.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditMaxApts.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditMaxApts.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditMaxApts.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditMaxApts.Properties.AutoHeight = CType(resources.GetObject("TextEditMaxApts.Properties.AutoHeight"), Boolean)
        Me.TextEditMaxApts.Properties.Mask.EditMask = resources.GetString("TextEditMaxApts.Properties.Mask.EditMask")
        Me.TextEditMaxApts.Properties.Mask.MaskType = CType(resources.GetObject("TextEditMaxApts.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditMaxApts.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditMaxApts.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditMaxApts.Properties.NullText = resources.GetString("TextEditMaxApts.Properties.NullText")
        Me.TextEditMaxApts.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule2.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.GreaterOrEqual
        ConditionValidationRule2.ErrorText = "Must be grreater or equal to 0"
        ConditionValidationRule2.Value1 = "0"
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditMaxApts, ConditionValidationRule2)
        '
        'TextEditFunctionName
        '
        resources.ApplyResources(Me.TextEditFunctionName, "TextEditFunctionName")
        Me.TextEditFunctionName.EnterMoveNextControl = True
        Me.TextEditFunctionName.MenuManager = Me.BarManager
        Me.TextEditFunctionName.Name = "TextEditFunctionName"
        Me.TextEditFunctionName.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.TextEditFunctionName.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditFunctionName.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditFunctionName.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditFunctionName.Properties.AutoHeight = CType(resources.GetObject("TextEditFunctionName.Properties.AutoHeight"), Boolean)
        Me.TextEditFunctionName.Properties.ValidateOnEnterKey = True
        Me.TextEditFunctionName.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule3.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.IsNotBlank
        ConditionValidationRule3.ErrorText = "Function requires a name."
        Me.DxValidationProvider1.SetValidationRule(Me.TextEditFunctionName, ConditionValidationRule3)
        '
        'TextEditFunctionDescription
        '
        resources.ApplyResources(Me.TextEditFunctionDescription, "TextEditFunctionDescription")
        Me.TextEditFunctionDescription.EnterMoveNextControl = True
        Me.TextEditFunctionDescription.MenuManager = Me.BarManager
        Me.TextEditFunctionDescription.Name = "TextEditFunctionDescription"
        Me.TextEditFunctionDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditFunctionDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditFunctionDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditFunctionDescription.Properties.AutoHeight = CType(resources.GetObject("TextEditFunctionDescription.Properties.AutoHeight"), Boolean)
        Me.TextEditFunctionDescription.StyleController = Me.LayoutControlBasicInfo
        '
        'LookUpEditDepartment
        '
        Me.LookUpEditDepartment.EnterMoveNextControl = True
        resources.ApplyResources(Me.LookUpEditDepartment, "LookUpEditDepartment")
        Me.LookUpEditDepartment.Name = "LookUpEditDepartment"
        Me.LookUpEditDepartment.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("LookUpEditDepartment.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.LookUpEditDepartment.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.LookUpEditDepartment.Properties.AutoHeight = CType(resources.GetObject("LookUpEditDepartment.Properties.AutoHeight"), Boolean)
        Me.LookUpEditDepartment.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditDepartment.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditDepartment.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("LookUpEditDepartment.Properties.Columns"), resources.GetString("LookUpEditDepartment.Properties.Columns1"))})
        Me.LookUpEditDepartment.Properties.NullText = resources.GetString("LookUpEditDepartment.Properties.NullText")
        Me.LookUpEditDepartment.StyleController = Me.LayoutControlBasicInfo
        ConditionValidationRule4.ConditionOperator = DevExpress.XtraEditors.DXErrorProvider.ConditionOperator.IsNotBlank
        ConditionValidationRule4.ErrorText = "Select a department for the function"
        Me.DxValidationProvider1.SetValidationRule(Me.LookUpEditDepartment, ConditionValidationRule4)
        '
        'ColorEditFunctionColor
        '
        resources.ApplyResources(Me.ColorEditFunctionColor, "ColorEditFunctionColor")
        Me.ColorEditFunctionColor.EnterMoveNextControl = True
        Me.ColorEditFunctionColor.MenuManager = Me.BarManager
        Me.ColorEditFunctionColor.Name = "ColorEditFunctionColor"
        Me.ColorEditFunctionColor.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        Me.ColorEditFunctionColor.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("ColorEditFunctionColor.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.ColorEditFunctionColor.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.ColorEditFunctionColor.Properties.AutoHeight = CType(resources.GetObject("ColorEditFunctionColor.Properties.AutoHeight"), Boolean)
        Me.ColorEditFunctionColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ColorEditFunctionColor.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ColorEditFunctionColor.Properties.NullText = resources.GetString("ColorEditFunctionColor.Properties.NullText")
        Me.ColorEditFunctionColor.StyleController = Me.LayoutControlBasicInfo
        '
        'TextEditDefAppDuration
        '
        resources.ApplyResources(Me.TextEditDefAppDuration, "TextEditDefAppDuration")
        Me.TextEditDefAppDuration.EnterMoveNextControl = True
        Me.TextEditDefAppDuration.MenuManager = Me.BarManager
        Me.TextEditDefAppDuration.Name = "TextEditDefAppDuration"
        Me.TextEditDefAppDuration.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEditDefAppDuration.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEditDefAppDuration.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditDefAppDuration.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditDefAppDuration.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditDefAppDuration.Properties.AutoHeight = CType(resources.GetObject("TextEditDefAppDuration.Properties.AutoHeight"), Boolean)
        Me.TextEditDefAppDuration.Properties.Mask.AutoComplete = CType(resources.GetObject("TextEditDefAppDuration.Properties.Mask.AutoComplete"), DevExpress.XtraEditors.Mask.AutoCompleteType)
        Me.TextEditDefAppDuration.Properties.Mask.EditMask = resources.GetString("TextEditDefAppDuration.Properties.Mask.EditMask")
        Me.TextEditDefAppDuration.Properties.Mask.MaskType = CType(resources.GetObject("TextEditDefAppDuration.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditDefAppDuration.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TextEditDefAppDuration.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
        Me.TextEditDefAppDuration.Properties.NullText = resources.GetString("TextEditDefAppDuration.Properties.NullText")
        Me.TextEditDefAppDuration.Properties.ValidateOnEnterKey = True
        Me.TextEditDefAppDuration.StyleController = Me.LayoutControlBasicInfo
        '
        'LayoutControlGroupBasicInfo
        '
        resources.ApplyResources(Me.LayoutControlGroupBasicInfo, "LayoutControlGroupBasicInfo")
        Me.LayoutControlGroupBasicInfo.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupBasicInfo.GroupBordersVisible = False
        Me.LayoutControlGroupBasicInfo.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemName, Me.LayoutControlItemDescription, Me.LayoutControlItemConcurrentEmployees, Me.LayoutControlItemDefaultAptDuration, Me.LayoutControlItemColort, Me.LayoutControlItemInactivated, Me.LayoutControlItemDepartment, Me.LayoutControlItemMaxApts, Me.LayoutControlItemMaxStaffing, Me.LayoutControlItemFunctionDelegees, Me.LayoutControlItem1})
        Me.LayoutControlGroupBasicInfo.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupBasicInfo.Name = "Root"
        Me.LayoutControlGroupBasicInfo.Size = New System.Drawing.Size(664, 413)
        Me.LayoutControlGroupBasicInfo.TextVisible = False
        '
        'LayoutControlItemName
        '
        Me.LayoutControlItemName.Control = Me.TextEditFunctionName
        resources.ApplyResources(Me.LayoutControlItemName, "LayoutControlItemName")
        Me.LayoutControlItemName.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemName.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemName.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemName.Name = "LayoutControlItemName"
        Me.LayoutControlItemName.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 9, 1)
        Me.LayoutControlItemName.Size = New System.Drawing.Size(322, 50)
        Me.LayoutControlItemName.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemName.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemName.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.TextEditFunctionDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 50)
        Me.LayoutControlItemDescription.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemDescription.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(644, 46)
        Me.LayoutControlItemDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDescription.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemConcurrentEmployees
        '
        Me.LayoutControlItemConcurrentEmployees.Control = Me.TextEditAllowConcurrentEmployees
        resources.ApplyResources(Me.LayoutControlItemConcurrentEmployees, "LayoutControlItemConcurrentEmployees")
        Me.LayoutControlItemConcurrentEmployees.Location = New System.Drawing.Point(0, 96)
        Me.LayoutControlItemConcurrentEmployees.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemConcurrentEmployees.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemConcurrentEmployees.Name = "LayoutControlItemConcurrentEmployees"
        Me.LayoutControlItemConcurrentEmployees.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemConcurrentEmployees.Size = New System.Drawing.Size(322, 46)
        Me.LayoutControlItemConcurrentEmployees.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemConcurrentEmployees.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemConcurrentEmployees.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemDefaultAptDuration
        '
        Me.LayoutControlItemDefaultAptDuration.Control = Me.TextEditDefAppDuration
        resources.ApplyResources(Me.LayoutControlItemDefaultAptDuration, "LayoutControlItemDefaultAptDuration")
        Me.LayoutControlItemDefaultAptDuration.Location = New System.Drawing.Point(0, 142)
        Me.LayoutControlItemDefaultAptDuration.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemDefaultAptDuration.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemDefaultAptDuration.Name = "LayoutControlItemDefaultAptDuration"
        Me.LayoutControlItemDefaultAptDuration.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDefaultAptDuration.Size = New System.Drawing.Size(322, 46)
        Me.LayoutControlItemDefaultAptDuration.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDefaultAptDuration.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemDefaultAptDuration.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemColort
        '
        Me.LayoutControlItemColort.Control = Me.ColorEditFunctionColor
        resources.ApplyResources(Me.LayoutControlItemColort, "LayoutControlItemColort")
        Me.LayoutControlItemColort.Location = New System.Drawing.Point(0, 188)
        Me.LayoutControlItemColort.MaxSize = New System.Drawing.Size(0, 48)
        Me.LayoutControlItemColort.MinSize = New System.Drawing.Size(208, 48)
        Me.LayoutControlItemColort.Name = "LayoutControlItemColort"
        Me.LayoutControlItemColort.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemColort.Size = New System.Drawing.Size(322, 48)
        Me.LayoutControlItemColort.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemColort.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemColort.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemInactivated
        '
        Me.LayoutControlItemInactivated.Control = Me.CheckEditInactivated
        resources.ApplyResources(Me.LayoutControlItemInactivated, "LayoutControlItemInactivated")
        Me.LayoutControlItemInactivated.Location = New System.Drawing.Point(322, 0)
        Me.LayoutControlItemInactivated.Name = "LayoutControlItemInactivated"
        Me.LayoutControlItemInactivated.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlItemInactivated.Size = New System.Drawing.Size(322, 25)
        Me.LayoutControlItemInactivated.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemInactivated.TextToControlDistance = 0
        Me.LayoutControlItemInactivated.TextVisible = False
        '
        'LayoutControlItemDepartment
        '
        Me.LayoutControlItemDepartment.Control = Me.LookUpEditDepartment
        resources.ApplyResources(Me.LayoutControlItemDepartment, "LayoutControlItemDepartment")
        Me.LayoutControlItemDepartment.Location = New System.Drawing.Point(322, 142)
        Me.LayoutControlItemDepartment.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemDepartment.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemDepartment.Name = "LayoutControlItemDepartment"
        Me.LayoutControlItemDepartment.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemDepartment.Size = New System.Drawing.Size(322, 46)
        Me.LayoutControlItemDepartment.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDepartment.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemDepartment.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemMaxApts
        '
        Me.LayoutControlItemMaxApts.Control = Me.TextEditMaxApts
        resources.ApplyResources(Me.LayoutControlItemMaxApts, "LayoutControlItemMaxApts")
        Me.LayoutControlItemMaxApts.Location = New System.Drawing.Point(322, 188)
        Me.LayoutControlItemMaxApts.MaxSize = New System.Drawing.Size(0, 48)
        Me.LayoutControlItemMaxApts.MinSize = New System.Drawing.Size(208, 48)
        Me.LayoutControlItemMaxApts.Name = "LayoutControlItemMaxApts"
        Me.LayoutControlItemMaxApts.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemMaxApts.Size = New System.Drawing.Size(322, 48)
        Me.LayoutControlItemMaxApts.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemMaxApts.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemMaxApts.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemMaxStaffing
        '
        Me.LayoutControlItemMaxStaffing.Control = Me.TextEditMaxStaffing
        resources.ApplyResources(Me.LayoutControlItemMaxStaffing, "LayoutControlItemMaxStaffing")
        Me.LayoutControlItemMaxStaffing.Location = New System.Drawing.Point(322, 96)
        Me.LayoutControlItemMaxStaffing.MaxSize = New System.Drawing.Size(0, 46)
        Me.LayoutControlItemMaxStaffing.MinSize = New System.Drawing.Size(208, 46)
        Me.LayoutControlItemMaxStaffing.Name = "LayoutControlItemMaxStaffing"
        Me.LayoutControlItemMaxStaffing.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemMaxStaffing.Size = New System.Drawing.Size(322, 46)
        Me.LayoutControlItemMaxStaffing.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemMaxStaffing.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemMaxStaffing.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItemFunctionDelegees
        '
        Me.LayoutControlItemFunctionDelegees.Control = Me.GridControlDelegates
        resources.ApplyResources(Me.LayoutControlItemFunctionDelegees, "LayoutControlItemFunctionDelegees")
        Me.LayoutControlItemFunctionDelegees.Location = New System.Drawing.Point(0, 236)
        Me.LayoutControlItemFunctionDelegees.Name = "LayoutControlItemFunctionDelegees"
        Me.LayoutControlItemFunctionDelegees.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlItemFunctionDelegees.Size = New System.Drawing.Size(644, 157)
        Me.LayoutControlItemFunctionDelegees.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemFunctionDelegees.TextSize = New System.Drawing.Size(198, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.CheckEditUseInAppointments
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(322, 25)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Padding = New DevExpress.XtraLayout.Utils.Padding(3, 3, 3, 3)
        Me.LayoutControlItem1.Size = New System.Drawing.Size(322, 25)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextToControlDistance = 0
        Me.LayoutControlItem1.TextVisible = False
        '
        'DxValidationProvider1
        '
        Me.DxValidationProvider1.ValidationMode = DevExpress.XtraEditors.DXErrorProvider.ValidationMode.Auto
        '
        'DeleteBarButtonItem
        '
        resources.ApplyResources(Me.DeleteBarButtonItem, "DeleteBarButtonItem")
        Me.DeleteBarButtonItem.Id = 3
        Me.DeleteBarButtonItem.ImageIndex = 2
        Me.DeleteBarButtonItem.Name = "DeleteBarButtonItem"
        Me.DeleteBarButtonItem.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'DxErrorProvider
        '
        Me.DxErrorProvider.ContainerControl = Me
        '
        'FunctionForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlBasicInfo)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FunctionForm"
        Me.ShowIcon = False
        CType(Me.TextEditAllowConcurrentEmployees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlBasicInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlBasicInfo.ResumeLayout(False)
        CType(Me.CheckEditUseInAppointments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlDelegates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewDelegates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDelegee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditAddCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditEditCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditDeleteCustomerApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditViewPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditAddPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditEditPrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemCheckEditDeletePrivateApt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FunctionsView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMaxStaffing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditInactivated.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditMaxApts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFunctionName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditFunctionDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditDepartment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorEditFunctionColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditDefAppDuration.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupBasicInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemConcurrentEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDefaultAptDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemColort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemInactivated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemMaxApts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemMaxStaffing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFunctionDelegees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DxValidationProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DxErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItemSave As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItemNew As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DxValidationProvider1 As DevExpress.XtraEditors.DXErrorProvider.DXValidationProvider
    Friend WithEvents BarButtonItemDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DeleteBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Friend WithEvents LayoutControlBasicInfo As DevExpress.XtraLayout.LayoutControl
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
    Friend WithEvents RepositoryItemLookUpEditDepartment As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemLookUpEditEmployee As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemCheckEditViewPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditAddPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditEditPrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents RepositoryItemCheckEditDeletePrivateApt As DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
    Friend WithEvents FunctionsView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxConcurrentUses As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_StaffingRequirement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultAppointmentDuration As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_DepartmentID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConcurrentAppts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TextEditMaxStaffing As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditAllowConcurrentEmployees As DevExpress.XtraEditors.TextEdit
    Friend WithEvents CheckEditInactivated As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents TextEditMaxApts As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditFunctionName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEditFunctionDescription As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LookUpEditDepartment As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents ColorEditFunctionColor As DevExpress.XtraEditors.ColorEdit
    Friend WithEvents TextEditDefAppDuration As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlGroupBasicInfo As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemName As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemConcurrentEmployees As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDefaultAptDuration As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemColort As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemInactivated As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDepartment As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemMaxApts As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemMaxStaffing As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFunctionDelegees As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarSubItemDelegees As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItemAddDelegees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClearDelegees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CheckEditUseInAppointments As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DxErrorProvider As DevExpress.XtraEditors.DXErrorProvider.DXErrorProvider
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LabelsUserControl
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LabelsUserControl))
        Me.GridControlLabels = New DevExpress.XtraGrid.GridControl()
        Me.GridViewLabels = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.GridColumnID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnDisplayText = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnColor = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemColorEditLabelColor = New DevExpress.XtraEditors.Repository.RepositoryItemColorEdit()
        Me.GridColumnLabelType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.GridColumnSmsTemplate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemLookUpEditSMSTemplate = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.BarManagerMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItemSave = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemNew = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ImageCollectionLabels = New DevExpress.Utils.ImageCollection(Me.components)
        Me.LayoutControlLabels = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroupLabels = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemGrid = New DevExpress.XtraLayout.LayoutControlItem()
        CType(Me.GridControlLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemColorEditLabelColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditSMSTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlLabels.SuspendLayout()
        CType(Me.LayoutControlGroupLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridControlLabels
        '
        resources.ApplyResources(Me.GridControlLabels, "GridControlLabels")
        Me.GridControlLabels.MainView = Me.GridViewLabels
        Me.GridControlLabels.Name = "GridControlLabels"
        Me.GridControlLabels.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemColorEditLabelColor, Me.RepositoryItemLookUpEdit1, Me.RepositoryItemLookUpEditSMSTemplate})
        Me.GridControlLabels.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewLabels})
        '
        'GridViewLabels
        '
        Me.GridViewLabels.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnID, Me.GridColumnDisplayText, Me.GridColumnColor, Me.GridColumnLabelType, Me.GridColumnSmsTemplate})
        Me.GridViewLabels.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.GridViewLabels.GridControl = Me.GridControlLabels
        Me.GridViewLabels.Name = "GridViewLabels"
        Me.GridViewLabels.OptionsCustomization.AllowFilter = False
        Me.GridViewLabels.OptionsDetail.EnableMasterViewMode = False
        Me.GridViewLabels.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.GridViewLabels.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom
        Me.GridViewLabels.OptionsView.ShowButtonMode = DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum.ShowForFocusedRow
        '
        'GridColumnID
        '
        resources.ApplyResources(Me.GridColumnID, "GridColumnID")
        Me.GridColumnID.FieldName = "col_ID"
        Me.GridColumnID.Name = "GridColumnID"
        '
        'GridColumnDisplayText
        '
        resources.ApplyResources(Me.GridColumnDisplayText, "GridColumnDisplayText")
        Me.GridColumnDisplayText.FieldName = "col_DisplayName"
        Me.GridColumnDisplayText.Name = "GridColumnDisplayText"
        '
        'GridColumnColor
        '
        resources.ApplyResources(Me.GridColumnColor, "GridColumnColor")
        Me.GridColumnColor.ColumnEdit = Me.RepositoryItemColorEditLabelColor
        Me.GridColumnColor.FieldName = "col_Color"
        Me.GridColumnColor.Name = "GridColumnColor"
        '
        'RepositoryItemColorEditLabelColor
        '
        resources.ApplyResources(Me.RepositoryItemColorEditLabelColor, "RepositoryItemColorEditLabelColor")
        Me.RepositoryItemColorEditLabelColor.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemColorEditLabelColor.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemColorEditLabelColor.Name = "RepositoryItemColorEditLabelColor"
        '
        'GridColumnLabelType
        '
        resources.ApplyResources(Me.GridColumnLabelType, "GridColumnLabelType")
        Me.GridColumnLabelType.ColumnEdit = Me.RepositoryItemLookUpEdit1
        Me.GridColumnLabelType.FieldName = "col_AppointmentTypeID"
        Me.GridColumnLabelType.Name = "GridColumnLabelType"
        '
        'RepositoryItemLookUpEdit1
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEdit1, "RepositoryItemLookUpEdit1")
        Me.RepositoryItemLookUpEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEdit1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEdit1.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEdit1.Columns"), resources.GetString("RepositoryItemLookUpEdit1.Columns1"))})
        Me.RepositoryItemLookUpEdit1.DisplayMember = "Name"
        Me.RepositoryItemLookUpEdit1.Name = "RepositoryItemLookUpEdit1"
        '
        'GridColumnSmsTemplate
        '
        resources.ApplyResources(Me.GridColumnSmsTemplate, "GridColumnSmsTemplate")
        Me.GridColumnSmsTemplate.ColumnEdit = Me.RepositoryItemLookUpEditSMSTemplate
        Me.GridColumnSmsTemplate.FieldName = "col_SmsTemplateID"
        Me.GridColumnSmsTemplate.Name = "GridColumnSmsTemplate"
        '
        'RepositoryItemLookUpEditSMSTemplate
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditSMSTemplate, "RepositoryItemLookUpEditSMSTemplate")
        Me.RepositoryItemLookUpEditSMSTemplate.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemLookUpEditSMSTemplate.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditSMSTemplate.Columns"), resources.GetString("RepositoryItemLookUpEditSMSTemplate.Columns1")), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditSMSTemplate.Columns2"), resources.GetString("RepositoryItemLookUpEditSMSTemplate.Columns3"), CType(resources.GetObject("RepositoryItemLookUpEditSMSTemplate.Columns4"), Integer), CType(resources.GetObject("RepositoryItemLookUpEditSMSTemplate.Columns5"), DevExpress.Utils.FormatType), resources.GetString("RepositoryItemLookUpEditSMSTemplate.Columns6"), CType(resources.GetObject("RepositoryItemLookUpEditSMSTemplate.Columns7"), Boolean), CType(resources.GetObject("RepositoryItemLookUpEditSMSTemplate.Columns8"), DevExpress.Utils.HorzAlignment))})
        Me.RepositoryItemLookUpEditSMSTemplate.Name = "RepositoryItemLookUpEditSMSTemplate"
        Me.RepositoryItemLookUpEditSMSTemplate.ShowFooter = False
        Me.RepositoryItemLookUpEditSMSTemplate.ShowHeader = False
        Me.RepositoryItemLookUpEditSMSTemplate.UseReadOnlyAppearance = False
        Me.RepositoryItemLookUpEditSMSTemplate.ValueMember = "ID"
        '
        'BarManagerMain
        '
        Me.BarManagerMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManagerMain.DockControls.Add(Me.barDockControlTop)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlBottom)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlLeft)
        Me.BarManagerMain.DockControls.Add(Me.barDockControlRight)
        Me.BarManagerMain.Form = Me
        Me.BarManagerMain.Images = Me.ImageCollectionLabels
        Me.BarManagerMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemNew, Me.BarButtonItemDelete, Me.BarButtonItemSave})
        Me.BarManagerMain.MainMenu = Me.Bar2
        Me.BarManagerMain.MaxItemId = 3
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemSave), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemNew), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemDelete)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        Me.Bar2.Visible = False
        '
        'BarButtonItemSave
        '
        resources.ApplyResources(Me.BarButtonItemSave, "BarButtonItemSave")
        Me.BarButtonItemSave.Id = 2
        Me.BarButtonItemSave.ImageOptions.ImageIndex = 2
        Me.BarButtonItemSave.ImageOptions.LargeImageIndex = 2
        Me.BarButtonItemSave.Name = "BarButtonItemSave"
        Me.BarButtonItemSave.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItemSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItemNew
        '
        resources.ApplyResources(Me.BarButtonItemNew, "BarButtonItemNew")
        Me.BarButtonItemNew.Id = 0
        Me.BarButtonItemNew.ImageOptions.ImageIndex = 0
        Me.BarButtonItemNew.Name = "BarButtonItemNew"
        Me.BarButtonItemNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItemNew.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarButtonItemDelete
        '
        resources.ApplyResources(Me.BarButtonItemDelete, "BarButtonItemDelete")
        Me.BarButtonItemDelete.Id = 1
        Me.BarButtonItemDelete.ImageOptions.ImageIndex = 1
        Me.BarButtonItemDelete.Name = "BarButtonItemDelete"
        Me.BarButtonItemDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.BarButtonItemDelete.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManagerMain
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManagerMain
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManagerMain
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManagerMain
        '
        'ImageCollectionLabels
        '
        resources.ApplyResources(Me.ImageCollectionLabels, "ImageCollectionLabels")
        Me.ImageCollectionLabels.ImageStream = CType(resources.GetObject("ImageCollectionLabels.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionLabels.Images.SetKeyName(0, "add-32x32.png")
        Me.ImageCollectionLabels.Images.SetKeyName(1, "delete-32x32.png")
        Me.ImageCollectionLabels.Images.SetKeyName(2, "save-32x32.png")
        '
        'LayoutControlLabels
        '
        Me.LayoutControlLabels.Controls.Add(Me.GridControlLabels)
        resources.ApplyResources(Me.LayoutControlLabels, "LayoutControlLabels")
        Me.LayoutControlLabels.Name = "LayoutControlLabels"
        Me.LayoutControlLabels.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlLabels.Root = Me.LayoutControlGroupLabels
        '
        'LayoutControlGroupLabels
        '
        resources.ApplyResources(Me.LayoutControlGroupLabels, "LayoutControlGroupLabels")
        Me.LayoutControlGroupLabels.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupLabels.GroupBordersVisible = False
        Me.LayoutControlGroupLabels.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemGrid})
        Me.LayoutControlGroupLabels.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupLabels.Name = "LayoutControlGroupLabels"
        Me.LayoutControlGroupLabels.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlGroupLabels.Size = New System.Drawing.Size(945, 416)
        Me.LayoutControlGroupLabels.TextVisible = False
        '
        'LayoutControlItemGrid
        '
        Me.LayoutControlItemGrid.AppearanceItemCaption.Font = CType(resources.GetObject("LayoutControlItemGrid.AppearanceItemCaption.Font"), System.Drawing.Font)
        Me.LayoutControlItemGrid.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItemGrid.Control = Me.GridControlLabels
        resources.ApplyResources(Me.LayoutControlItemGrid, "LayoutControlItemGrid")
        Me.LayoutControlItemGrid.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemGrid.Name = "LayoutControlItemGrid"
        Me.LayoutControlItemGrid.Size = New System.Drawing.Size(941, 409)
        Me.LayoutControlItemGrid.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemGrid.TextSize = New System.Drawing.Size(223, 13)
        '
        'LabelsUserControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlLabels)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "LabelsUserControl"
        CType(Me.GridControlLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemColorEditLabelColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditSMSTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManagerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlLabels.ResumeLayout(False)
        CType(Me.LayoutControlGroupLabels, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridControlLabels As DevExpress.XtraGrid.GridControl
	Friend WithEvents GridViewLabels As DevExpress.XtraGrid.Views.Grid.GridView
	Friend WithEvents GridColumnID As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumnDisplayText As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents GridColumnColor As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemColorEditLabelColor As DevExpress.XtraEditors.Repository.RepositoryItemColorEdit
	Friend WithEvents BarManagerMain As DevExpress.XtraBars.BarManager
	Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
	Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
	Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
	Friend WithEvents BarButtonItemNew As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents BarButtonItemDelete As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents LayoutControlLabels As DevExpress.XtraLayout.LayoutControl
	Friend WithEvents LayoutControlGroupLabels As DevExpress.XtraLayout.LayoutControlGroup
	Friend WithEvents LayoutControlItemGrid As DevExpress.XtraLayout.LayoutControlItem
	Friend WithEvents GridColumnLabelType As DevExpress.XtraGrid.Columns.GridColumn
	Friend WithEvents RepositoryItemLookUpEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
	Friend WithEvents BarButtonItemSave As DevExpress.XtraBars.BarButtonItem
	Friend WithEvents ImageCollectionLabels As DevExpress.Utils.ImageCollection
    Friend WithEvents GridColumnSmsTemplate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemLookUpEditSMSTemplate As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
End Class

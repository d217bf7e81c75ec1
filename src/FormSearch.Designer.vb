Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FormSearch
    Inherits Journal.BaseForm

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSearch))
        Me.components = New System.ComponentModel.Container()
        Me.Time1TimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.LayoutControl1 = New DevExpress.XtraLayout.LayoutControl()
        Me.SearchableGridLookUpEditAnimalAndOwner = New Torritix.Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.SearchBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.ResetBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.UpdateBarButtonItem = New DevExpress.XtraBars.BarButtonItem()
        Me.SearchableGridLookUpEdit1View = New Torritix.Controls.SearchableGridView()
        Me.GridColumnAnimalAndOwner = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnPostalCode = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnCity = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.GridColumnAddress = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ImageComboBoxEditLabels = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.LookUpEditEmployee = New DevExpress.XtraEditors.LookUpEdit()
        Me.RadioButtonFunctionResource = New System.Windows.Forms.RadioButton()
        Me.LookUpEditFunction = New DevExpress.XtraEditors.LookUpEdit()
        Me.GridControlSearchResults = New DevExpress.XtraGrid.GridControl()
        Me.GridViewSearchList = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.col_Start = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTimeEditStart = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.col_End = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.RepositoryItemTimeEditEnd = New DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit()
        Me.col_Subject = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.col_TimeReservationUserID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.TimeReservationUserGridLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemLookUpEditVet = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RepositoryItemDateEditStart = New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit()
        Me.DepartmentRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.CustomerRepositoryItemLookUpEdit = New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit()
        Me.RadioButtonEmployeeResource = New System.Windows.Forms.RadioButton()
        Me.Time2TimeEdit = New DevExpress.XtraEditors.TimeEdit()
        Me.SubjectTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.UserLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.ComparationTimeLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.DescriptionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.Date1DateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.Date2DateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.ComparationDateLookUpEdit = New DevExpress.XtraEditors.LookUpEdit()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem15 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlGroup2 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem6 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem7 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDate2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem9 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem10 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemTime2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem13 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFunction = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRadioButtonFunction = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEmployee = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRadioButtonEmployee = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemAnimalAndOwner = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EnterKeyHelper1 = New Torritix.Common.Controls.EnterKeyHelper()
        CType(Me.Time1TimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControl1.SuspendLayout()
        CType(Me.SearchableGridLookUpEditAnimalAndOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchableGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditEmployee.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditFunction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridControlSearchResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridViewSearchList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemTimeEditEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeReservationUserGridLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemLookUpEditVet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDateEditStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DepartmentRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Time2TimeEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SubjectTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UserLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComparationTimeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Date1DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Date1DateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Date2DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Date2DateEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComparationDateLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTime2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRadioButtonFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRadioButtonEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAnimalAndOwner, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Time1TimeEdit
        '
        resources.ApplyResources(Me.Time1TimeEdit, "Time1TimeEdit")
        Me.EnterKeyHelper1.SetEnterIndex(Me.Time1TimeEdit, CType(10, Long))
        Me.Time1TimeEdit.Name = "Time1TimeEdit"
        Me.Time1TimeEdit.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.Time1TimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Time1TimeEdit.Properties.Mask.EditMask = resources.GetString("Time1TimeEdit.Properties.Mask.EditMask")
        Me.Time1TimeEdit.StyleController = Me.LayoutControl1
        '
        'LayoutControl1
        '
        Me.LayoutControl1.Controls.Add(Me.SearchableGridLookUpEditAnimalAndOwner)
        Me.LayoutControl1.Controls.Add(Me.ImageComboBoxEditLabels)
        Me.LayoutControl1.Controls.Add(Me.LookUpEditEmployee)
        Me.LayoutControl1.Controls.Add(Me.RadioButtonFunctionResource)
        Me.LayoutControl1.Controls.Add(Me.LookUpEditFunction)
        Me.LayoutControl1.Controls.Add(Me.GridControlSearchResults)
        Me.LayoutControl1.Controls.Add(Me.RadioButtonEmployeeResource)
        Me.LayoutControl1.Controls.Add(Me.Time2TimeEdit)
        Me.LayoutControl1.Controls.Add(Me.SubjectTextEdit)
        Me.LayoutControl1.Controls.Add(Me.UserLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.Time1TimeEdit)
        Me.LayoutControl1.Controls.Add(Me.ComparationTimeLookUpEdit)
        Me.LayoutControl1.Controls.Add(Me.DescriptionTextEdit)
        Me.LayoutControl1.Controls.Add(Me.Date1DateEdit)
        Me.LayoutControl1.Controls.Add(Me.Date2DateEdit)
        Me.LayoutControl1.Controls.Add(Me.ComparationDateLookUpEdit)
        resources.ApplyResources(Me.LayoutControl1, "LayoutControl1")
        Me.EnterKeyHelper1.SetEnterIndex(Me.LayoutControl1, CType(0, Long))
        Me.LayoutControl1.Name = "LayoutControl1"
        Me.LayoutControl1.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControl1.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControl1.Root = Me.LayoutControlGroup1
        '
        'SearchableGridLookUpEditAnimalAndOwner
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.SearchableGridLookUpEditAnimalAndOwner, CType(0, Long))
        resources.ApplyResources(Me.SearchableGridLookUpEditAnimalAndOwner, "SearchableGridLookUpEditAnimalAndOwner")
        Me.SearchableGridLookUpEditAnimalAndOwner.MenuManager = Me.BarManager1
        Me.SearchableGridLookUpEditAnimalAndOwner.Name = "SearchableGridLookUpEditAnimalAndOwner"
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.AutoComplete = False
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("SearchableGridLookUpEditAnimalAndOwner.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.DisplayMember = "AnimalAndOwner"
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.NullText = resources.GetString("SearchableGridLookUpEditAnimalAndOwner.Properties.NullText")
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.PopupFormMinSize = New System.Drawing.Size(500, 0)
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.PopupFormSize = New System.Drawing.Size(500, 0)
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.PopupResizeMode = DevExpress.XtraEditors.Controls.ResizeMode.FrameResize
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.ValueMember = "col_ID"
        Me.SearchableGridLookUpEditAnimalAndOwner.Properties.View = Me.SearchableGridLookUpEdit1View
        Me.SearchableGridLookUpEditAnimalAndOwner.StyleController = Me.LayoutControl1
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.SearchBarButtonItem, Me.ResetBarButtonItem, Me.UpdateBarButtonItem, Me.PrintBarButtonItem})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 4
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SearchBarButtonItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ResetBarButtonItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintBarButtonItem, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.Bar2, "Bar2")
        '
        'SearchBarButtonItem
        '
        resources.ApplyResources(Me.SearchBarButtonItem, "SearchBarButtonItem")
        Me.SearchBarButtonItem.Id = 0
        Me.SearchBarButtonItem.Name = "SearchBarButtonItem"
        '
        'ResetBarButtonItem
        '
        resources.ApplyResources(Me.ResetBarButtonItem, "ResetBarButtonItem")
        Me.ResetBarButtonItem.Id = 1
        Me.ResetBarButtonItem.Name = "ResetBarButtonItem"
        '
        'PrintBarButtonItem
        '
        resources.ApplyResources(Me.PrintBarButtonItem, "PrintBarButtonItem")
        Me.PrintBarButtonItem.Id = 3
        Me.PrintBarButtonItem.Name = "PrintBarButtonItem"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.EnterKeyHelper1.SetEnterIndex(Me.barDockControlTop, CType(0, Long))
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.EnterKeyHelper1.SetEnterIndex(Me.barDockControlBottom, CType(0, Long))
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.EnterKeyHelper1.SetEnterIndex(Me.barDockControlLeft, CType(0, Long))
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.EnterKeyHelper1.SetEnterIndex(Me.barDockControlRight, CType(0, Long))
        '
        'UpdateBarButtonItem
        '
        resources.ApplyResources(Me.UpdateBarButtonItem, "UpdateBarButtonItem")
        Me.UpdateBarButtonItem.Id = 2
        Me.UpdateBarButtonItem.Name = "UpdateBarButtonItem"
        '
        'SearchableGridLookUpEdit1View
        '
        Me.SearchableGridLookUpEdit1View.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.GridColumnAnimalAndOwner, Me.GridColumnPostalCode, Me.GridColumnCity, Me.GridColumnAddress})
        Me.SearchableGridLookUpEdit1View.DataSourceRowHandle = 0
        Me.SearchableGridLookUpEdit1View.FilteredRowsCount = 0
        Me.SearchableGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchableGridLookUpEdit1View.Name = "SearchableGridLookUpEdit1View"
        Me.SearchableGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchableGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        Me.SearchableGridLookUpEdit1View.SortInfo.AddRange(New DevExpress.XtraGrid.Columns.GridColumnSortInfo() {New DevExpress.XtraGrid.Columns.GridColumnSortInfo(Me.GridColumnAnimalAndOwner, DevExpress.Data.ColumnSortOrder.Ascending)})
        '
        'GridColumnAnimalAndOwner
        '
        resources.ApplyResources(Me.GridColumnAnimalAndOwner, "GridColumnAnimalAndOwner")
        Me.GridColumnAnimalAndOwner.FieldName = "AnimalAndOwner"
        Me.GridColumnAnimalAndOwner.Name = "GridColumnAnimalAndOwner"
        Me.GridColumnAnimalAndOwner.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'GridColumnPostalCode
        '
        resources.ApplyResources(Me.GridColumnPostalCode, "GridColumnPostalCode")
        Me.GridColumnPostalCode.FieldName = "PostalCode"
        Me.GridColumnPostalCode.Name = "GridColumnPostalCode"
        '
        'GridColumnCity
        '
        resources.ApplyResources(Me.GridColumnCity, "GridColumnCity")
        Me.GridColumnCity.FieldName = "City"
        Me.GridColumnCity.Name = "GridColumnCity"
        '
        'GridColumnAddress
        '
        resources.ApplyResources(Me.GridColumnAddress, "GridColumnAddress")
        Me.GridColumnAddress.FieldName = "Address"
        Me.GridColumnAddress.Name = "GridColumnAddress"
        Me.GridColumnAddress.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
        '
        'ImageComboBoxEditLabels
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.ImageComboBoxEditLabels, CType(0, Long))
        resources.ApplyResources(Me.ImageComboBoxEditLabels, "ImageComboBoxEditLabels")
        Me.ImageComboBoxEditLabels.MenuManager = Me.BarManager1
        Me.ImageComboBoxEditLabels.Name = "ImageComboBoxEditLabels"
        Me.ImageComboBoxEditLabels.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ImageComboBoxEditLabels.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ImageComboBoxEditLabels.StyleController = Me.LayoutControl1
        '
        'LookUpEditEmployee
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.LookUpEditEmployee, CType(0, Long))
        resources.ApplyResources(Me.LookUpEditEmployee, "LookUpEditEmployee")
        Me.LookUpEditEmployee.MenuManager = Me.BarManager1
        Me.LookUpEditEmployee.Name = "LookUpEditEmployee"
        Me.LookUpEditEmployee.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditEmployee.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditEmployee.Properties.NullText = resources.GetString("LookUpEditEmployee.Properties.NullText")
        Me.LookUpEditEmployee.StyleController = Me.LayoutControl1
        '
        'RadioButtonFunctionResource
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.RadioButtonFunctionResource, CType(0, Long))
        resources.ApplyResources(Me.RadioButtonFunctionResource, "RadioButtonFunctionResource")
        Me.RadioButtonFunctionResource.Name = "RadioButtonFunctionResource"
        Me.RadioButtonFunctionResource.UseVisualStyleBackColor = True
        '
        'LookUpEditFunction
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.LookUpEditFunction, CType(14, Long))
        resources.ApplyResources(Me.LookUpEditFunction, "LookUpEditFunction")
        Me.LookUpEditFunction.Name = "LookUpEditFunction"
        Me.LookUpEditFunction.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditFunction.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditFunction.Properties.NullText = resources.GetString("LookUpEditFunction.Properties.NullText")
        Me.LookUpEditFunction.StyleController = Me.LayoutControl1
        '
        'GridControlSearchResults
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.GridControlSearchResults, CType(15, Long))
        resources.ApplyResources(Me.GridControlSearchResults, "GridControlSearchResults")
        Me.GridControlSearchResults.MainView = Me.GridViewSearchList
        Me.GridControlSearchResults.Name = "GridControlSearchResults"
        Me.GridControlSearchResults.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemTimeEditStart, Me.RepositoryItemTimeEditEnd, Me.RepositoryItemLookUpEditVet, Me.RepositoryItemDateEditStart, Me.DepartmentRepositoryItemLookUpEdit, Me.CustomerRepositoryItemLookUpEdit, Me.TimeReservationUserGridLookUpEdit})
        Me.GridControlSearchResults.TabStop = False
        Me.GridControlSearchResults.Tag = "usa"
        Me.GridControlSearchResults.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridViewSearchList})
        '
        'GridViewSearchList
        '
        Me.GridViewSearchList.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.col_Start, Me.col_End, Me.col_Subject, Me.col_TimeReservationUserID})
        Me.GridViewSearchList.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        Me.GridViewSearchList.GridControl = Me.GridControlSearchResults
        Me.GridViewSearchList.Name = "GridViewSearchList"
        Me.GridViewSearchList.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewSearchList.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewSearchList.OptionsBehavior.Editable = False
        Me.GridViewSearchList.OptionsDetail.AllowZoomDetail = False
        Me.GridViewSearchList.OptionsDetail.EnableMasterViewMode = False
        Me.GridViewSearchList.OptionsDetail.ShowDetailTabs = False
        Me.GridViewSearchList.OptionsDetail.SmartDetailExpand = False
        Me.GridViewSearchList.OptionsNavigation.EnterMoveNextColumn = True
        Me.GridViewSearchList.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.GridViewSearchList.OptionsView.ShowDetailButtons = False
        Me.GridViewSearchList.OptionsView.ShowFooter = True
        Me.GridViewSearchList.OptionsView.ShowGroupPanel = False
        Me.GridViewSearchList.OptionsView.ShowHorizontalLines = DevExpress.Utils.DefaultBoolean.[False]
        Me.GridViewSearchList.OptionsView.ShowIndicator = False
        Me.GridViewSearchList.Tag = "IsReadOnly"
        '
        'col_Start
        '
        resources.ApplyResources(Me.col_Start, "col_Start")
        Me.col_Start.ColumnEdit = Me.RepositoryItemTimeEditStart
        Me.col_Start.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.col_Start.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.col_Start.Name = "col_Start"
        Me.col_Start.Summary.AddRange(New DevExpress.XtraGrid.GridSummaryItem() {New DevExpress.XtraGrid.GridColumnSummaryItem(CType(resources.GetObject("col_Start.Summary"), DevExpress.Data.SummaryItemType), resources.GetString("col_Start.Summary1"), resources.GetString("col_Start.Summary2"))})
        '
        'RepositoryItemTimeEditStart
        '
        resources.ApplyResources(Me.RepositoryItemTimeEditStart, "RepositoryItemTimeEditStart")
        Me.RepositoryItemTimeEditStart.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemTimeEditStart.DisplayFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.RepositoryItemTimeEditStart.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEditStart.EditFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.RepositoryItemTimeEditStart.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEditStart.Mask.EditMask = resources.GetString("RepositoryItemTimeEditStart.Mask.EditMask")
        Me.RepositoryItemTimeEditStart.Name = "RepositoryItemTimeEditStart"
        Me.RepositoryItemTimeEditStart.ReadOnly = True
        '
        'col_End
        '
        resources.ApplyResources(Me.col_End, "col_End")
        Me.col_End.ColumnEdit = Me.RepositoryItemTimeEditEnd
        Me.col_End.DisplayFormat.FormatString = "HH:mm"
        Me.col_End.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.col_End.Name = "col_End"
        '
        'RepositoryItemTimeEditEnd
        '
        resources.ApplyResources(Me.RepositoryItemTimeEditEnd, "RepositoryItemTimeEditEnd")
        Me.RepositoryItemTimeEditEnd.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemTimeEditEnd.DisplayFormat.FormatString = "HH:mm"
        Me.RepositoryItemTimeEditEnd.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEditEnd.EditFormat.FormatString = "dd.MM.yyyy HH:mm"
        Me.RepositoryItemTimeEditEnd.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemTimeEditEnd.Mask.EditMask = resources.GetString("RepositoryItemTimeEditEnd.Mask.EditMask")
        Me.RepositoryItemTimeEditEnd.Name = "RepositoryItemTimeEditEnd"
        Me.RepositoryItemTimeEditEnd.ReadOnly = True
        '
        'col_Subject
        '
        resources.ApplyResources(Me.col_Subject, "col_Subject")
        Me.col_Subject.Name = "col_Subject"
        Me.col_Subject.OptionsColumn.ReadOnly = True
        '
        'col_TimeReservationUserID
        '
        resources.ApplyResources(Me.col_TimeReservationUserID, "col_TimeReservationUserID")
        Me.col_TimeReservationUserID.ColumnEdit = Me.TimeReservationUserGridLookUpEdit
        Me.col_TimeReservationUserID.Name = "col_TimeReservationUserID"
        '
        'TimeReservationUserGridLookUpEdit
        '
        resources.ApplyResources(Me.TimeReservationUserGridLookUpEdit, "TimeReservationUserGridLookUpEdit")
        Me.TimeReservationUserGridLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("TimeReservationUserGridLookUpEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.TimeReservationUserGridLookUpEdit.Name = "TimeReservationUserGridLookUpEdit"
        Me.TimeReservationUserGridLookUpEdit.ReadOnly = True
        '
        'RepositoryItemLookUpEditVet
        '
        resources.ApplyResources(Me.RepositoryItemLookUpEditVet, "RepositoryItemLookUpEditVet")
        Me.RepositoryItemLookUpEditVet.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemLookUpEditVet.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemLookUpEditVet.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditVet.Columns"), resources.GetString("RepositoryItemLookUpEditVet.Columns1")), New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("RepositoryItemLookUpEditVet.Columns2"), resources.GetString("RepositoryItemLookUpEditVet.Columns3"))})
        Me.RepositoryItemLookUpEditVet.Name = "RepositoryItemLookUpEditVet"
        '
        'RepositoryItemDateEditStart
        '
        resources.ApplyResources(Me.RepositoryItemDateEditStart, "RepositoryItemDateEditStart")
        Me.RepositoryItemDateEditStart.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemDateEditStart.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemDateEditStart.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemDateEditStart.DisplayFormat.FormatString = "dt"
        Me.RepositoryItemDateEditStart.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.RepositoryItemDateEditStart.Mask.EditMask = resources.GetString("RepositoryItemDateEditStart.Mask.EditMask")
        Me.RepositoryItemDateEditStart.Name = "RepositoryItemDateEditStart"
        '
        'DepartmentRepositoryItemLookUpEdit
        '
        resources.ApplyResources(Me.DepartmentRepositoryItemLookUpEdit, "DepartmentRepositoryItemLookUpEdit")
        Me.DepartmentRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DepartmentRepositoryItemLookUpEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DepartmentRepositoryItemLookUpEdit.Name = "DepartmentRepositoryItemLookUpEdit"
        '
        'CustomerRepositoryItemLookUpEdit
        '
        resources.ApplyResources(Me.CustomerRepositoryItemLookUpEdit, "CustomerRepositoryItemLookUpEdit")
        Me.CustomerRepositoryItemLookUpEdit.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CustomerRepositoryItemLookUpEdit.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CustomerRepositoryItemLookUpEdit.Name = "CustomerRepositoryItemLookUpEdit"
        '
        'RadioButtonEmployeeResource
        '
        Me.RadioButtonEmployeeResource.Checked = True
        Me.EnterKeyHelper1.SetEnterIndex(Me.RadioButtonEmployeeResource, CType(0, Long))
        resources.ApplyResources(Me.RadioButtonEmployeeResource, "RadioButtonEmployeeResource")
        Me.RadioButtonEmployeeResource.Name = "RadioButtonEmployeeResource"
        Me.RadioButtonEmployeeResource.TabStop = True
        Me.RadioButtonEmployeeResource.UseVisualStyleBackColor = True
        '
        'Time2TimeEdit
        '
        resources.ApplyResources(Me.Time2TimeEdit, "Time2TimeEdit")
        Me.EnterKeyHelper1.SetEnterIndex(Me.Time2TimeEdit, CType(11, Long))
        Me.Time2TimeEdit.Name = "Time2TimeEdit"
        Me.Time2TimeEdit.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.Time2TimeEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Time2TimeEdit.Properties.Mask.EditMask = resources.GetString("Time2TimeEdit.Properties.Mask.EditMask")
        Me.Time2TimeEdit.StyleController = Me.LayoutControl1
        '
        'SubjectTextEdit
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.SubjectTextEdit, CType(5, Long))
        resources.ApplyResources(Me.SubjectTextEdit, "SubjectTextEdit")
        Me.SubjectTextEdit.Name = "SubjectTextEdit"
        Me.SubjectTextEdit.StyleController = Me.LayoutControl1
        '
        'UserLookUpEdit
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.UserLookUpEdit, CType(1, Long))
        resources.ApplyResources(Me.UserLookUpEdit, "UserLookUpEdit")
        Me.UserLookUpEdit.Name = "UserLookUpEdit"
        Me.UserLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("UserLookUpEdit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.UserLookUpEdit.Properties.NullText = resources.GetString("UserLookUpEdit.Properties.NullText")
        Me.UserLookUpEdit.StyleController = Me.LayoutControl1
        '
        'ComparationTimeLookUpEdit
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.ComparationTimeLookUpEdit, CType(9, Long))
        resources.ApplyResources(Me.ComparationTimeLookUpEdit, "ComparationTimeLookUpEdit")
        Me.ComparationTimeLookUpEdit.Name = "ComparationTimeLookUpEdit"
        Me.ComparationTimeLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComparationTimeLookUpEdit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComparationTimeLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("ComparationTimeLookUpEdit.Properties.Columns"), resources.GetString("ComparationTimeLookUpEdit.Properties.Columns1"))})
        Me.ComparationTimeLookUpEdit.StyleController = Me.LayoutControl1
        '
        'DescriptionTextEdit
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.DescriptionTextEdit, CType(13, Long))
        resources.ApplyResources(Me.DescriptionTextEdit, "DescriptionTextEdit")
        Me.DescriptionTextEdit.Name = "DescriptionTextEdit"
        Me.DescriptionTextEdit.StyleController = Me.LayoutControl1
        '
        'Date1DateEdit
        '
        resources.ApplyResources(Me.Date1DateEdit, "Date1DateEdit")
        Me.EnterKeyHelper1.SetEnterIndex(Me.Date1DateEdit, CType(7, Long))
        Me.Date1DateEdit.Name = "Date1DateEdit"
        Me.Date1DateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("Date1DateEdit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.Date1DateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Date1DateEdit.StyleController = Me.LayoutControl1
        '
        'Date2DateEdit
        '
        resources.ApplyResources(Me.Date2DateEdit, "Date2DateEdit")
        Me.EnterKeyHelper1.SetEnterIndex(Me.Date2DateEdit, CType(8, Long))
        Me.Date2DateEdit.Name = "Date2DateEdit"
        Me.Date2DateEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("Date2DateEdit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.Date2DateEdit.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.Date2DateEdit.StyleController = Me.LayoutControl1
        '
        'ComparationDateLookUpEdit
        '
        Me.EnterKeyHelper1.SetEnterIndex(Me.ComparationDateLookUpEdit, CType(6, Long))
        resources.ApplyResources(Me.ComparationDateLookUpEdit, "ComparationDateLookUpEdit")
        Me.ComparationDateLookUpEdit.Name = "ComparationDateLookUpEdit"
        Me.ComparationDateLookUpEdit.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComparationDateLookUpEdit.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComparationDateLookUpEdit.Properties.Columns.AddRange(New DevExpress.XtraEditors.Controls.LookUpColumnInfo() {New DevExpress.XtraEditors.Controls.LookUpColumnInfo(resources.GetString("ComparationDateLookUpEdit.Properties.Columns"), resources.GetString("ComparationDateLookUpEdit.Properties.Columns1"))})
        Me.ComparationDateLookUpEdit.StyleController = Me.LayoutControl1
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem15, Me.LayoutControlGroup2})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(858, 541)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem15
        '
        Me.LayoutControlItem15.Control = Me.GridControlSearchResults
        resources.ApplyResources(Me.LayoutControlItem15, "LayoutControlItem15")
        Me.LayoutControlItem15.Location = New System.Drawing.Point(0, 172)
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(838, 349)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        '
        'LayoutControlGroup2
        '
        resources.ApplyResources(Me.LayoutControlGroup2, "LayoutControlGroup2")
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1, Me.LayoutControlItem6, Me.LayoutControlItem7, Me.LayoutControlItemDate2, Me.LayoutControlItem9, Me.LayoutControlItem10, Me.LayoutControlItemTime2, Me.LayoutControlItem13, Me.LayoutControlItemFunction, Me.LayoutControlItemRadioButtonFunction, Me.LayoutControlItemEmployee, Me.LayoutControlItemRadioButtonEmployee, Me.LayoutControlItem4, Me.LayoutControlItemAnimalAndOwner, Me.LayoutControlItem5, Me.EmptySpaceItem1})
        Me.LayoutControlGroup2.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(838, 172)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.UserLookUpEdit
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(391, 24)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItem6
        '
        Me.LayoutControlItem6.Control = Me.ComparationDateLookUpEdit
        resources.ApplyResources(Me.LayoutControlItem6, "LayoutControlItem6")
        Me.LayoutControlItem6.Location = New System.Drawing.Point(391, 0)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItem6.Size = New System.Drawing.Size(230, 24)
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItem7
        '
        Me.LayoutControlItem7.Control = Me.Date1DateEdit
        resources.ApplyResources(Me.LayoutControlItem7, "LayoutControlItem7")
        Me.LayoutControlItem7.Location = New System.Drawing.Point(621, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem7.TextVisible = False
        '
        'LayoutControlItemDate2
        '
        Me.LayoutControlItemDate2.Control = Me.Date2DateEdit
        resources.ApplyResources(Me.LayoutControlItemDate2, "LayoutControlItemDate2")
        Me.LayoutControlItemDate2.Location = New System.Drawing.Point(725, 0)
        Me.LayoutControlItemDate2.Name = "LayoutControlItemDate2"
        Me.LayoutControlItemDate2.Size = New System.Drawing.Size(89, 24)
        Me.LayoutControlItemDate2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDate2.TextVisible = False
        '
        'LayoutControlItem9
        '
        Me.LayoutControlItem9.Control = Me.ComparationTimeLookUpEdit
        resources.ApplyResources(Me.LayoutControlItem9, "LayoutControlItem9")
        Me.LayoutControlItem9.Location = New System.Drawing.Point(391, 24)
        Me.LayoutControlItem9.Name = "LayoutControlItem9"
        Me.LayoutControlItem9.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItem9.Size = New System.Drawing.Size(230, 24)
        Me.LayoutControlItem9.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItem10
        '
        Me.LayoutControlItem10.Control = Me.Time1TimeEdit
        resources.ApplyResources(Me.LayoutControlItem10, "LayoutControlItem10")
        Me.LayoutControlItem10.Location = New System.Drawing.Point(621, 24)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(104, 24)
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem10.TextVisible = False
        '
        'LayoutControlItemTime2
        '
        Me.LayoutControlItemTime2.Control = Me.Time2TimeEdit
        resources.ApplyResources(Me.LayoutControlItemTime2, "LayoutControlItemTime2")
        Me.LayoutControlItemTime2.Location = New System.Drawing.Point(725, 24)
        Me.LayoutControlItemTime2.Name = "LayoutControlItemTime2"
        Me.LayoutControlItemTime2.Size = New System.Drawing.Size(89, 24)
        Me.LayoutControlItemTime2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemTime2.TextVisible = False
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.DescriptionTextEdit
        resources.ApplyResources(Me.LayoutControlItem13, "LayoutControlItem13")
        Me.LayoutControlItem13.Location = New System.Drawing.Point(391, 48)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 2, 2)
        Me.LayoutControlItem13.Size = New System.Drawing.Size(423, 24)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItemFunction
        '
        Me.LayoutControlItemFunction.Control = Me.LookUpEditFunction
        resources.ApplyResources(Me.LayoutControlItemFunction, "LayoutControlItemFunction")
        Me.LayoutControlItemFunction.Location = New System.Drawing.Point(491, 102)
        Me.LayoutControlItemFunction.Name = "LayoutControlItemFunction"
        Me.LayoutControlItemFunction.Size = New System.Drawing.Size(323, 27)
        Me.LayoutControlItemFunction.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemFunction.TextVisible = False
        '
        'LayoutControlItemRadioButtonFunction
        '
        Me.LayoutControlItemRadioButtonFunction.Control = Me.RadioButtonFunctionResource
        resources.ApplyResources(Me.LayoutControlItemRadioButtonFunction, "LayoutControlItemRadioButtonFunction")
        Me.LayoutControlItemRadioButtonFunction.Location = New System.Drawing.Point(391, 102)
        Me.LayoutControlItemRadioButtonFunction.Name = "LayoutControlItemRadioButtonFunction"
        Me.LayoutControlItemRadioButtonFunction.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2)
        Me.LayoutControlItemRadioButtonFunction.Size = New System.Drawing.Size(100, 27)
        Me.LayoutControlItemRadioButtonFunction.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemRadioButtonFunction.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemRadioButtonFunction.TextVisible = False
        '
        'LayoutControlItemEmployee
        '
        Me.LayoutControlItemEmployee.Control = Me.LookUpEditEmployee
        resources.ApplyResources(Me.LayoutControlItemEmployee, "LayoutControlItemEmployee")
        Me.LayoutControlItemEmployee.Location = New System.Drawing.Point(491, 72)
        Me.LayoutControlItemEmployee.Name = "LayoutControlItemEmployee"
        Me.LayoutControlItemEmployee.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 0)
        Me.LayoutControlItemEmployee.Size = New System.Drawing.Size(323, 30)
        Me.LayoutControlItemEmployee.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemEmployee.TextVisible = False
        '
        'LayoutControlItemRadioButtonEmployee
        '
        Me.LayoutControlItemRadioButtonEmployee.Control = Me.RadioButtonEmployeeResource
        resources.ApplyResources(Me.LayoutControlItemRadioButtonEmployee, "LayoutControlItemRadioButtonEmployee")
        Me.LayoutControlItemRadioButtonEmployee.Location = New System.Drawing.Point(391, 72)
        Me.LayoutControlItemRadioButtonEmployee.MaxSize = New System.Drawing.Size(0, 29)
        Me.LayoutControlItemRadioButtonEmployee.MinSize = New System.Drawing.Size(100, 29)
        Me.LayoutControlItemRadioButtonEmployee.Name = "LayoutControlItemRadioButtonEmployee"
        Me.LayoutControlItemRadioButtonEmployee.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 2)
        Me.LayoutControlItemRadioButtonEmployee.Size = New System.Drawing.Size(100, 30)
        Me.LayoutControlItemRadioButtonEmployee.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemRadioButtonEmployee.TextLocation = DevExpress.Utils.Locations.Right
        Me.LayoutControlItemRadioButtonEmployee.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemRadioButtonEmployee.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.ImageComboBoxEditLabels
        resources.ApplyResources(Me.LayoutControlItem4, "LayoutControlItem4")
        Me.LayoutControlItem4.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItem4.Size = New System.Drawing.Size(391, 27)
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItemAnimalAndOwner
        '
        Me.LayoutControlItemAnimalAndOwner.Control = Me.SearchableGridLookUpEditAnimalAndOwner
        resources.ApplyResources(Me.LayoutControlItemAnimalAndOwner, "LayoutControlItemAnimalAndOwner")
        Me.LayoutControlItemAnimalAndOwner.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemAnimalAndOwner.Name = "LayoutControlItemAnimalAndOwner"
        Me.LayoutControlItemAnimalAndOwner.Size = New System.Drawing.Size(391, 24)
        Me.LayoutControlItemAnimalAndOwner.TextSize = New System.Drawing.Size(88, 13)
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SubjectTextEdit
        resources.ApplyResources(Me.LayoutControlItem5, "LayoutControlItem5")
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 75)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItem5.Size = New System.Drawing.Size(391, 27)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(88, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItem1, "EmptySpaceItem1")
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 102)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(391, 27)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EnterKeyHelper1
        '
        Me.EnterKeyHelper1.Enabled = True
        Me.EnterKeyHelper1.EnterColor = System.Drawing.Color.Empty
        Me.EnterKeyHelper1.GotoFirst = True
        Me.EnterKeyHelper1.SearchFieldColor = System.Drawing.Color.Empty
        Me.EnterKeyHelper1.SkipComboSelectIndex = True
        Me.EnterKeyHelper1.SkipNextControlName = " "
        '
        'FormSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.LayoutControl1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Name = "FormSearch"
        Me.NormalBounds = New System.Drawing.Rectangle(15, 15, 305, 298)
        Me.NormalSize = New System.Drawing.Size(305, 298)
        Me.ShowInTaskbar = False
        Me.Tag = "usa"
        CType(Me.Time1TimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControl1.ResumeLayout(False)
        CType(Me.SearchableGridLookUpEditAnimalAndOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchableGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditEmployee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditFunction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridControlSearchResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridViewSearchList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemTimeEditEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeReservationUserGridLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemLookUpEditVet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEditStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDateEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DepartmentRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerRepositoryItemLookUpEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Time2TimeEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SubjectTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UserLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComparationTimeLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DescriptionTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Date1DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Date1DateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Date2DateEdit.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Date2DateEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComparationDateLookUpEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTime2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRadioButtonFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRadioButtonEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAnimalAndOwner, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Time1TimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents SubjectTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents Date1DateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents GridControlSearchResults As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridViewSearchList As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents col_Start As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_End As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_Subject As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents Date2DateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ComparationTimeLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents Time2TimeEdit As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents ComparationDateLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents RepositoryItemTimeEditStart As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents RepositoryItemTimeEditEnd As DevExpress.XtraEditors.Repository.RepositoryItemTimeEdit
    Friend WithEvents RepositoryItemLookUpEditVet As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents RepositoryItemDateEditStart As DevExpress.XtraEditors.Repository.RepositoryItemDateEdit
    Friend WithEvents DescriptionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents EnterKeyHelper1 As Common.Controls.EnterKeyHelper
    Friend WithEvents DepartmentRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents CustomerRepositoryItemLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents col_TimeReservationUserID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TimeReservationUserGridLookUpEdit As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents UserLookUpEdit As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SearchBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents ResetBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents UpdateBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDate2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LookUpEditFunction As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemTime2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFunction As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PrintBarButtonItem As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents RadioButtonEmployeeResource As System.Windows.Forms.RadioButton
    Friend WithEvents LookUpEditEmployee As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents RadioButtonFunctionResource As System.Windows.Forms.RadioButton
    Friend WithEvents LayoutControlItemRadioButtonFunction As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEmployee As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemRadioButtonEmployee As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ImageComboBoxEditLabels As DevExpress.XtraEditors.ImageComboBoxEdit
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SearchableGridLookUpEditAnimalAndOwner As Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit
    Friend WithEvents SearchableGridLookUpEdit1View As Controls.SearchableGridView
    Friend WithEvents LayoutControlItemAnimalAndOwner As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents GridColumnAnimalAndOwner As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnCity As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnAddress As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridColumnPostalCode As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
End Class

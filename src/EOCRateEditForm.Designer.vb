<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class EOCRateEditForm
    Inherits Journal.BaseForm
    
    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(EOCRateEditForm))
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl()
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItemPrintConfirmation = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemCreateJournal = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemViewHistory = New DevExpress.XtraBars.BarButtonItem()
        Me.LookUpEditSearch = New DevExpress.XtraEditors.LookUpEdit()
        Me.CheckEditGeneralRate = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditOneTimeRate = New DevExpress.XtraEditors.CheckEdit()
        Me.SimpleButtonRecurrence = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SearchableGridLookUpEditPrices = New Torritix.Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit()
        Me.SearchableGridLookUpEdit1View = New Torritix.Controls.SearchableGridView()
        Me.AppointmentResourcesEdit1 = New DevExpress.XtraScheduler.UI.AppointmentResourcesEdit()
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.TimeEditEndTime = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditEnd = New DevExpress.XtraEditors.DateEdit()
        Me.TimeEditStart = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.TextEditRate = New DevExpress.XtraEditors.TextEdit()
        Me.LayoutControlGroupAppointment = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemStartDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemTimeEditStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemAfterLocation = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemCloseInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem4 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem5 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemAppointmentResourcesEdit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemGeneralRate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemRate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem4 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.LayoutControlItemOneTimeRate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemPrices = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSearch = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.PopupMenuActions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.PopupMenuButton = New DevExpress.XtraBars.PopupMenu(Me.components)
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LookUpEditSearch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditGeneralRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditOneTimeRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchableGridLookUpEditPrices.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchableGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditRate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemGeneralRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemOneTimeRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPrices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        Me.LayoutControlAppointment.Controls.Add(Me.LookUpEditSearch)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditGeneralRate)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditOneTimeRate)
        Me.LayoutControlAppointment.Controls.Add(Me.SimpleButtonRecurrence)
        Me.LayoutControlAppointment.Controls.Add(Me.SimpleButtonCancel)
        Me.LayoutControlAppointment.Controls.Add(Me.SimpleButtonDelete)
        Me.LayoutControlAppointment.Controls.Add(Me.SimpleButtonOk)
        Me.LayoutControlAppointment.Controls.Add(Me.SearchableGridLookUpEditPrices)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentResourcesEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditEndTime)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditEnd)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditStart)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditStartDate)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditRate)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(626, 189, 250, 350)
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupAppointment
        '
        'TextEditSubject
        '
        resources.ApplyResources(Me.TextEditSubject, "TextEditSubject")
        Me.TextEditSubject.MenuManager = Me.BarManager1
        Me.TextEditSubject.Name = "TextEditSubject"
        Me.TextEditSubject.StyleController = Me.LayoutControlAppointment
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemPrintConfirmation, Me.BarButtonItemCreateJournal, Me.BarButtonItemViewHistory})
        Me.BarManager1.MaxItemId = 10
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        resources.ApplyResources(Me.barDockControlTop, "barDockControlTop")
        Me.barDockControlTop.Manager = Me.BarManager1
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        resources.ApplyResources(Me.barDockControlBottom, "barDockControlBottom")
        Me.barDockControlBottom.Manager = Me.BarManager1
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        resources.ApplyResources(Me.barDockControlLeft, "barDockControlLeft")
        Me.barDockControlLeft.Manager = Me.BarManager1
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        resources.ApplyResources(Me.barDockControlRight, "barDockControlRight")
        Me.barDockControlRight.Manager = Me.BarManager1
        '
        'BarButtonItemPrintConfirmation
        '
        Me.BarButtonItemPrintConfirmation.Id = 7
        Me.BarButtonItemPrintConfirmation.Name = "BarButtonItemPrintConfirmation"
        '
        'BarButtonItemCreateJournal
        '
        resources.ApplyResources(Me.BarButtonItemCreateJournal, "BarButtonItemCreateJournal")
        Me.BarButtonItemCreateJournal.Id = 8
        Me.BarButtonItemCreateJournal.Name = "BarButtonItemCreateJournal"
        '
        'BarButtonItemViewHistory
        '
        resources.ApplyResources(Me.BarButtonItemViewHistory, "BarButtonItemViewHistory")
        Me.BarButtonItemViewHistory.Id = 9
        Me.BarButtonItemViewHistory.Name = "BarButtonItemViewHistory"
        '
        'LookUpEditSearch
        '
        resources.ApplyResources(Me.LookUpEditSearch, "LookUpEditSearch")
        Me.LookUpEditSearch.MenuManager = Me.BarManager1
        Me.LookUpEditSearch.Name = "LookUpEditSearch"
        Me.LookUpEditSearch.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("LookUpEditSearch.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.LookUpEditSearch.Properties.NullText = resources.GetString("LookUpEditSearch.Properties.NullText")
        Me.LookUpEditSearch.StyleController = Me.LayoutControlAppointment
        '
        'CheckEditGeneralRate
        '
        resources.ApplyResources(Me.CheckEditGeneralRate, "CheckEditGeneralRate")
        Me.CheckEditGeneralRate.MenuManager = Me.BarManager1
        Me.CheckEditGeneralRate.Name = "CheckEditGeneralRate"
        Me.CheckEditGeneralRate.Properties.Caption = resources.GetString("CheckEditGeneralRate.Properties.Caption")
        Me.CheckEditGeneralRate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CheckEditGeneralRate.Properties.RadioGroupIndex = 1
        Me.CheckEditGeneralRate.StyleController = Me.LayoutControlAppointment
        Me.CheckEditGeneralRate.TabStop = False
        '
        'CheckEditOneTimeRate
        '
        resources.ApplyResources(Me.CheckEditOneTimeRate, "CheckEditOneTimeRate")
        Me.CheckEditOneTimeRate.MenuManager = Me.BarManager1
        Me.CheckEditOneTimeRate.Name = "CheckEditOneTimeRate"
        Me.CheckEditOneTimeRate.Properties.Caption = resources.GetString("CheckEditOneTimeRate.Properties.Caption")
        Me.CheckEditOneTimeRate.Properties.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.Radio
        Me.CheckEditOneTimeRate.Properties.RadioGroupIndex = 1
        Me.CheckEditOneTimeRate.StyleController = Me.LayoutControlAppointment
        Me.CheckEditOneTimeRate.TabStop = False
        '
        'SimpleButtonRecurrence
        '
        resources.ApplyResources(Me.SimpleButtonRecurrence, "SimpleButtonRecurrence")
        Me.SimpleButtonRecurrence.Name = "SimpleButtonRecurrence"
        Me.SimpleButtonRecurrence.StyleController = Me.LayoutControlAppointment
        '
        'SimpleButtonCancel
        '
        resources.ApplyResources(Me.SimpleButtonCancel, "SimpleButtonCancel")
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        Me.SimpleButtonCancel.StyleController = Me.LayoutControlAppointment
        '
        'SimpleButtonDelete
        '
        resources.ApplyResources(Me.SimpleButtonDelete, "SimpleButtonDelete")
        Me.SimpleButtonDelete.Name = "SimpleButtonDelete"
        Me.SimpleButtonDelete.StyleController = Me.LayoutControlAppointment
        '
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        Me.SimpleButtonOk.StyleController = Me.LayoutControlAppointment
        '
        'SearchableGridLookUpEditPrices
        '
        resources.ApplyResources(Me.SearchableGridLookUpEditPrices, "SearchableGridLookUpEditPrices")
        Me.SearchableGridLookUpEditPrices.MenuManager = Me.BarManager1
        Me.SearchableGridLookUpEditPrices.Name = "SearchableGridLookUpEditPrices"
        Me.SearchableGridLookUpEditPrices.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.SearchableGridLookUpEditPrices.Properties.AutoComplete = False
        Me.SearchableGridLookUpEditPrices.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("SearchableGridLookUpEditPrices.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.SearchableGridLookUpEditPrices.Properties.NullText = resources.GetString("SearchableGridLookUpEditPrices.Properties.NullText")
        Me.SearchableGridLookUpEditPrices.Properties.PopupFormSize = New System.Drawing.Size(400, 250)
        Me.SearchableGridLookUpEditPrices.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.SearchableGridLookUpEditPrices.Properties.View = Me.SearchableGridLookUpEdit1View
        Me.SearchableGridLookUpEditPrices.StyleController = Me.LayoutControlAppointment
        '
        'SearchableGridLookUpEdit1View
        '
        Me.SearchableGridLookUpEdit1View.DataSourceRowHandle = 0
        Me.SearchableGridLookUpEdit1View.FilteredRowsCount = 0
        Me.SearchableGridLookUpEdit1View.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchableGridLookUpEdit1View.Name = "SearchableGridLookUpEdit1View"
        Me.SearchableGridLookUpEdit1View.OptionsFilter.AllowFilterEditor = False
        Me.SearchableGridLookUpEdit1View.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchableGridLookUpEdit1View.OptionsView.ShowGroupPanel = False
        '
        'AppointmentResourcesEdit1
        '
        resources.ApplyResources(Me.AppointmentResourcesEdit1, "AppointmentResourcesEdit1")
        Me.AppointmentResourcesEdit1.EnterMoveNextControl = True
        Me.AppointmentResourcesEdit1.Name = "AppointmentResourcesEdit1"
        Me.AppointmentResourcesEdit1.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("AppointmentResourcesEdit1.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.AppointmentResourcesEdit1.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.AppointmentResourcesEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("AppointmentResourcesEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Location = CType(resources.GetObject("AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Location"), System.Drawing.Point)
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.Name = ""
        Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.TabIndex = CType(resources.GetObject("AppointmentResourcesEdit1.ResourcesCheckedListBoxControl.TabIndex"), Integer)
        Me.AppointmentResourcesEdit1.StyleController = Me.LayoutControlAppointment
        '
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
        '
        'TimeEditEndTime
        '
        resources.ApplyResources(Me.TimeEditEndTime, "TimeEditEndTime")
        Me.TimeEditEndTime.EnterMoveNextControl = True
        Me.TimeEditEndTime.Name = "TimeEditEndTime"
        Me.TimeEditEndTime.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TimeEditEndTime.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TimeEditEndTime.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TimeEditEndTime.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditEndTime.Properties.Mask.EditMask = resources.GetString("TimeEditEndTime.Properties.Mask.EditMask")
        Me.TimeEditEndTime.Properties.Mask.MaskType = CType(resources.GetObject("TimeEditEndTime.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TimeEditEndTime.StyleController = Me.LayoutControlAppointment
        '
        'DateEditEnd
        '
        resources.ApplyResources(Me.DateEditEnd, "DateEditEnd")
        Me.DateEditEnd.EnterMoveNextControl = True
        Me.DateEditEnd.Name = "DateEditEnd"
        Me.DateEditEnd.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("DateEditEnd.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.DateEditEnd.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.DateEditEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditEnd.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditEnd.Properties.Mask.MaskType = CType(resources.GetObject("DateEditEnd.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditEnd.StyleController = Me.LayoutControlAppointment
        '
        'TimeEditStart
        '
        resources.ApplyResources(Me.TimeEditStart, "TimeEditStart")
        Me.TimeEditStart.EnterMoveNextControl = True
        Me.TimeEditStart.Name = "TimeEditStart"
        Me.TimeEditStart.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TimeEditStart.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TimeEditStart.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TimeEditStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.TimeEditStart.Properties.Mask.EditMask = resources.GetString("TimeEditStart.Properties.Mask.EditMask")
        Me.TimeEditStart.Properties.Mask.MaskType = CType(resources.GetObject("TimeEditStart.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TimeEditStart.StyleController = Me.LayoutControlAppointment
        '
        'DateEditStartDate
        '
        resources.ApplyResources(Me.DateEditStartDate, "DateEditStartDate")
        Me.DateEditStartDate.EnterMoveNextControl = True
        Me.DateEditStartDate.Name = "DateEditStartDate"
        Me.DateEditStartDate.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("DateEditStartDate.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.DateEditStartDate.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.DateEditStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateEditStartDate.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateEditStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.DateEditStartDate.Properties.Mask.MaskType = CType(resources.GetObject("DateEditStartDate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.DateEditStartDate.StyleController = Me.LayoutControlAppointment
        '
        'TextEditRate
        '
        Me.TextEditRate.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditRate, "TextEditRate")
        Me.TextEditRate.Name = "TextEditRate"
        Me.TextEditRate.Properties.Appearance.BackColor = CType(resources.GetObject("TextEditRate.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.TextEditRate.Properties.Appearance.Options.UseBackColor = True
        Me.TextEditRate.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditRate.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditRate.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditRate.Properties.Mask.MaskType = CType(resources.GetObject("TextEditRate.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.TextEditRate.StyleController = Me.LayoutControlAppointment
        '
        'LayoutControlGroupAppointment
        '
        resources.ApplyResources(Me.LayoutControlGroupAppointment, "LayoutControlGroupAppointment")
        Me.LayoutControlGroupAppointment.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupAppointment.GroupBordersVisible = False
        Me.LayoutControlGroupAppointment.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemStartDate, Me.LayoutControlItemTimeEditStart, Me.LayoutControlItemEndDate, Me.LayoutControlItemEndTime, Me.LayoutControlItemDescription, Me.EmptySpaceItemAfterLocation, Me.SimpleLabelItemInfo, Me.SimpleLabelItemCloseInfo, Me.LayoutControlItem2, Me.LayoutControlItem3, Me.LayoutControlItem4, Me.LayoutControlItem5, Me.EmptySpaceItem1, Me.LayoutControlItemAppointmentResourcesEdit, Me.EmptySpaceItem2, Me.LayoutControlItemGeneralRate, Me.LayoutControlItemRate, Me.EmptySpaceItem4, Me.LayoutControlItemOneTimeRate, Me.LayoutControlItemPrices, Me.LayoutControlItemSearch, Me.LayoutControlItemSubject})
        Me.LayoutControlGroupAppointment.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupAppointment.Name = "Root"
        Me.LayoutControlGroupAppointment.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignLocal
        Me.LayoutControlGroupAppointment.OptionsItemText.TextToControlDistance = 15
        Me.LayoutControlGroupAppointment.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 10, 15, 10)
        Me.LayoutControlGroupAppointment.Size = New System.Drawing.Size(559, 325)
        Me.LayoutControlGroupAppointment.TextVisible = False
        '
        'LayoutControlItemStartDate
        '
        Me.LayoutControlItemStartDate.Control = Me.DateEditStartDate
        resources.ApplyResources(Me.LayoutControlItemStartDate, "LayoutControlItemStartDate")
        Me.LayoutControlItemStartDate.Location = New System.Drawing.Point(0, 89)
        Me.LayoutControlItemStartDate.MaxSize = New System.Drawing.Size(164, 27)
        Me.LayoutControlItemStartDate.MinSize = New System.Drawing.Size(164, 27)
        Me.LayoutControlItemStartDate.Name = "LayoutControlItemStartDate"
        Me.LayoutControlItemStartDate.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 2, 2, 2)
        Me.LayoutControlItemStartDate.Size = New System.Drawing.Size(164, 27)
        Me.LayoutControlItemStartDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemStartDate.TextSize = New System.Drawing.Size(54, 13)
        '
        'LayoutControlItemTimeEditStart
        '
        Me.LayoutControlItemTimeEditStart.Control = Me.TimeEditStart
        resources.ApplyResources(Me.LayoutControlItemTimeEditStart, "LayoutControlItemTimeEditStart")
        Me.LayoutControlItemTimeEditStart.Location = New System.Drawing.Point(164, 89)
        Me.LayoutControlItemTimeEditStart.MaxSize = New System.Drawing.Size(105, 27)
        Me.LayoutControlItemTimeEditStart.MinSize = New System.Drawing.Size(105, 27)
        Me.LayoutControlItemTimeEditStart.Name = "LayoutControlItemTimeEditStart"
        Me.LayoutControlItemTimeEditStart.Size = New System.Drawing.Size(105, 27)
        Me.LayoutControlItemTimeEditStart.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemTimeEditStart.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemTimeEditStart.TextVisible = False
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEnd
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(0, 116)
        Me.LayoutControlItemEndDate.MaxSize = New System.Drawing.Size(164, 30)
        Me.LayoutControlItemEndDate.MinSize = New System.Drawing.Size(164, 30)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(1, 2, 3, 3)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(164, 30)
        Me.LayoutControlItemEndDate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(54, 13)
        '
        'LayoutControlItemEndTime
        '
        Me.LayoutControlItemEndTime.Control = Me.TimeEditEndTime
        resources.ApplyResources(Me.LayoutControlItemEndTime, "LayoutControlItemEndTime")
        Me.LayoutControlItemEndTime.Location = New System.Drawing.Point(164, 116)
        Me.LayoutControlItemEndTime.MaxSize = New System.Drawing.Size(105, 30)
        Me.LayoutControlItemEndTime.MinSize = New System.Drawing.Size(105, 30)
        Me.LayoutControlItemEndTime.Name = "LayoutControlItemEndTime"
        Me.LayoutControlItemEndTime.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 3, 3)
        Me.LayoutControlItemEndTime.Size = New System.Drawing.Size(105, 30)
        Me.LayoutControlItemEndTime.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemEndTime.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemEndTime.TextVisible = False
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 202)
        Me.LayoutControlItemDescription.MinSize = New System.Drawing.Size(12, 23)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 5, 2)
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(539, 68)
        Me.LayoutControlItemDescription.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'EmptySpaceItemAfterLocation
        '
        Me.EmptySpaceItemAfterLocation.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemAfterLocation, "EmptySpaceItemAfterLocation")
        Me.EmptySpaceItemAfterLocation.Location = New System.Drawing.Point(0, 80)
        Me.EmptySpaceItemAfterLocation.MaxSize = New System.Drawing.Size(0, 9)
        Me.EmptySpaceItemAfterLocation.MinSize = New System.Drawing.Size(104, 9)
        Me.EmptySpaceItemAfterLocation.Name = "EmptySpaceItemAfterLocation"
        Me.EmptySpaceItemAfterLocation.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 0, 0)
        Me.EmptySpaceItemAfterLocation.Size = New System.Drawing.Size(539, 9)
        Me.EmptySpaceItemAfterLocation.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItemAfterLocation.TextSize = New System.Drawing.Size(0, 0)
        '
        'SimpleLabelItemInfo
        '
        Me.SimpleLabelItemInfo.AllowHotTrack = False
        Me.SimpleLabelItemInfo.AppearanceItemCaption.BackColor = CType(resources.GetObject("SimpleLabelItemInfo.AppearanceItemCaption.BackColor"), System.Drawing.Color)
        Me.SimpleLabelItemInfo.AppearanceItemCaption.Options.UseBackColor = True
        resources.ApplyResources(Me.SimpleLabelItemInfo, "SimpleLabelItemInfo")
        Me.SimpleLabelItemInfo.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemInfo.MaxSize = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.MinSize = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.Name = "SimpleLabelItemInfo"
        Me.SimpleLabelItemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemInfo.Size = New System.Drawing.Size(480, 24)
        Me.SimpleLabelItemInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleLabelItemInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'SimpleLabelItemCloseInfo
        '
        Me.SimpleLabelItemCloseInfo.AllowHotTrack = False
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.BackColor = CType(resources.GetObject("SimpleLabelItemCloseInfo.AppearanceItemCaption.BackColor"), System.Drawing.Color)
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.Options.UseBackColor = True
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItemCloseInfo.AppearanceItemCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        resources.ApplyResources(Me.SimpleLabelItemCloseInfo, "SimpleLabelItemCloseInfo")
        Me.SimpleLabelItemCloseInfo.Location = New System.Drawing.Point(480, 0)
        Me.SimpleLabelItemCloseInfo.Name = "SimpleLabelItemCloseInfo"
        Me.SimpleLabelItemCloseInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.SimpleLabelItemCloseInfo.Size = New System.Drawing.Size(59, 24)
        Me.SimpleLabelItemCloseInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.SupportHorzAlignment
        Me.SimpleLabelItemCloseInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemCloseInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.SimpleButtonOk
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 270)
        Me.LayoutControlItem2.MaxSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem2.MinSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.SimpleButtonCancel
        Me.LayoutControlItem3.Location = New System.Drawing.Point(95, 270)
        Me.LayoutControlItem3.MaxSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem3.MinSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        '
        'LayoutControlItem4
        '
        Me.LayoutControlItem4.Control = Me.SimpleButtonDelete
        Me.LayoutControlItem4.Location = New System.Drawing.Point(190, 270)
        Me.LayoutControlItem4.MaxSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem4.MinSize = New System.Drawing.Size(95, 29)
        Me.LayoutControlItem4.Name = "LayoutControlItem4"
        Me.LayoutControlItem4.Size = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem4.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem4.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem4.TextVisible = False
        '
        'LayoutControlItem5
        '
        Me.LayoutControlItem5.Control = Me.SimpleButtonRecurrence
        Me.LayoutControlItem5.Location = New System.Drawing.Point(285, 270)
        Me.LayoutControlItem5.MaxSize = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem5.MinSize = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(95, 30)
        Me.LayoutControlItem5.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(380, 270)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(104, 24)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(159, 30)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemAppointmentResourcesEdit
        '
        Me.LayoutControlItemAppointmentResourcesEdit.Control = Me.AppointmentResourcesEdit1
        resources.ApplyResources(Me.LayoutControlItemAppointmentResourcesEdit, "LayoutControlItemAppointmentResourcesEdit")
        Me.LayoutControlItemAppointmentResourcesEdit.Location = New System.Drawing.Point(269, 116)
        Me.LayoutControlItemAppointmentResourcesEdit.MaxSize = New System.Drawing.Size(270, 30)
        Me.LayoutControlItemAppointmentResourcesEdit.MinSize = New System.Drawing.Size(270, 30)
        Me.LayoutControlItemAppointmentResourcesEdit.Name = "LayoutControlItemAppointmentResourcesEdit"
        Me.LayoutControlItemAppointmentResourcesEdit.Padding = New DevExpress.XtraLayout.Utils.Padding(10, 2, 3, 3)
        Me.LayoutControlItemAppointmentResourcesEdit.Size = New System.Drawing.Size(270, 30)
        Me.LayoutControlItemAppointmentResourcesEdit.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemAppointmentResourcesEdit.TextSize = New System.Drawing.Size(54, 13)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(269, 89)
        Me.EmptySpaceItem2.MaxSize = New System.Drawing.Size(270, 27)
        Me.EmptySpaceItem2.MinSize = New System.Drawing.Size(270, 27)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(270, 27)
        Me.EmptySpaceItem2.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemGeneralRate
        '
        Me.LayoutControlItemGeneralRate.Control = Me.CheckEditGeneralRate
        Me.LayoutControlItemGeneralRate.Location = New System.Drawing.Point(0, 173)
        Me.LayoutControlItemGeneralRate.Name = "LayoutControlItemGeneralRate"
        Me.LayoutControlItemGeneralRate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 2, 5)
        Me.LayoutControlItemGeneralRate.Size = New System.Drawing.Size(164, 29)
        Me.LayoutControlItemGeneralRate.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemGeneralRate.TextVisible = False
        '
        'LayoutControlItemRate
        '
        Me.LayoutControlItemRate.Control = Me.TextEditRate
        Me.LayoutControlItemRate.Location = New System.Drawing.Point(164, 173)
        Me.LayoutControlItemRate.MaxSize = New System.Drawing.Size(111, 29)
        Me.LayoutControlItemRate.MinSize = New System.Drawing.Size(111, 29)
        Me.LayoutControlItemRate.Name = "LayoutControlItemRate"
        Me.LayoutControlItemRate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.LayoutControlItemRate.Size = New System.Drawing.Size(111, 29)
        Me.LayoutControlItemRate.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        resources.ApplyResources(Me.LayoutControlItemRate, "LayoutControlItemRate")
        Me.LayoutControlItemRate.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemRate.TextVisible = False
        '
        'EmptySpaceItem4
        '
        Me.EmptySpaceItem4.AllowHotTrack = False
        Me.EmptySpaceItem4.Location = New System.Drawing.Point(275, 173)
        Me.EmptySpaceItem4.Name = "EmptySpaceItem4"
        Me.EmptySpaceItem4.Size = New System.Drawing.Size(264, 29)
        Me.EmptySpaceItem4.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItemOneTimeRate
        '
        Me.LayoutControlItemOneTimeRate.Control = Me.CheckEditOneTimeRate
        Me.LayoutControlItemOneTimeRate.Location = New System.Drawing.Point(0, 146)
        Me.LayoutControlItemOneTimeRate.Name = "LayoutControlItemOneTimeRate"
        Me.LayoutControlItemOneTimeRate.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 5, 3)
        Me.LayoutControlItemOneTimeRate.Size = New System.Drawing.Size(164, 27)
        Me.LayoutControlItemOneTimeRate.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemOneTimeRate.TextVisible = False
        '
        'LayoutControlItemPrices
        '
        Me.LayoutControlItemPrices.Control = Me.SearchableGridLookUpEditPrices
        Me.LayoutControlItemPrices.Location = New System.Drawing.Point(164, 146)
        Me.LayoutControlItemPrices.MinSize = New System.Drawing.Size(52, 27)
        Me.LayoutControlItemPrices.Name = "LayoutControlItemPrices"
        Me.LayoutControlItemPrices.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 5, 3)
        Me.LayoutControlItemPrices.Size = New System.Drawing.Size(375, 27)
        Me.LayoutControlItemPrices.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemPrices.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemPrices.TextVisible = False
        '
        'LayoutControlItemSearch
        '
        Me.LayoutControlItemSearch.Control = Me.LookUpEditSearch
        Me.LayoutControlItemSearch.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemSearch.Name = "LayoutControlItemSearch"
        Me.LayoutControlItemSearch.Size = New System.Drawing.Size(539, 24)
        resources.ApplyResources(Me.LayoutControlItemSearch, "LayoutControlItemSearch")
        Me.LayoutControlItemSearch.TextSize = New System.Drawing.Size(54, 13)
        '
        'LayoutControlItemSubject
        '
        Me.LayoutControlItemSubject.Control = Me.TextEditSubject
        Me.LayoutControlItemSubject.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemSubject.Name = "LayoutControlItemSubject"
        Me.LayoutControlItemSubject.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 2)
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(539, 32)
        resources.ApplyResources(Me.LayoutControlItemSubject, "LayoutControlItemSubject")
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(54, 13)
        '
        'PopupMenuActions
        '
        Me.PopupMenuActions.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemPrintConfirmation), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemCreateJournal), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemViewHistory)})
        Me.PopupMenuActions.Manager = Me.BarManager1
        Me.PopupMenuActions.Name = "PopupMenuActions"
        '
        'PopupMenuButton
        '
        Me.PopupMenuButton.Manager = Me.BarManager1
        Me.PopupMenuButton.Name = "PopupMenuButton"
        '
        'EOCRateEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlAppointment)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "EOCRateEditForm"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LookUpEditSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditGeneralRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditOneTimeRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchableGridLookUpEditPrices.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchableGridLookUpEdit1View, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemGeneralRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemOneTimeRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPrices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LayoutControlAppointment As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupAppointment As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents TextEditRate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemRate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateEditStartDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents LayoutControlItemStartDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateEditEnd As DevExpress.XtraEditors.DateEdit
    Friend WithEvents TimeEditStart As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItemTimeEditStart As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemEndDate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TimeEditEndTime As DevExpress.XtraEditors.TimeEdit
    Friend WithEvents LayoutControlItemEndTime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents MemoEditDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItemAfterLocation As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SimpleButtonRecurrence As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonDelete As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButtonOk As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AppointmentResourcesEdit1 As DevExpress.XtraScheduler.UI.AppointmentResourcesEdit
    Friend WithEvents LayoutControlItemAppointmentResourcesEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents SimpleLabelItemInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents SimpleLabelItemCloseInfo As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents PopupMenuButton As DevExpress.XtraBars.PopupMenu
    Friend WithEvents PopupMenuActions As DevExpress.XtraBars.PopupMenu
    Friend WithEvents BarButtonItemPrintConfirmation As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemCreateJournal As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemViewHistory As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SearchableGridLookUpEditPrices As Torritix.Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit
    Friend WithEvents SearchableGridLookUpEdit1View As Torritix.Controls.SearchableGridView
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents CheckEditGeneralRate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEditOneTimeRate As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItemGeneralRate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItemOneTimeRate As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemPrices As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LookUpEditSearch As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents LayoutControlItemSearch As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents TextEditSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemSubject As DevExpress.XtraLayout.LayoutControlItem

End Class

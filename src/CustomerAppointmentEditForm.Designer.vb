Partial Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CustomerAppointmentEditForm))
        Me.components = New System.ComponentModel.Container()
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl()
        Me.TextEditVisitRegistered = New DevExpress.XtraEditors.TextEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.DropDownButtonLinkedAppointments = New DevExpress.XtraEditors.DropDownButton()
        Me.PopupMenuButton = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.ImageCollectionMain = New DevExpress.Utils.ImageCollection(Me.components)
        Me.DropDownButtonActions = New DevExpress.XtraEditors.DropDownButton()
        Me.PopupMenuActions = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.TextEditLastEditedBy = New DevExpress.XtraEditors.TextEdit()
        Me.CheckEditFreeTextAppointment = New DevExpress.XtraEditors.CheckEdit()
        Me.ComboBoxEditVisitAddress = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.PanelButtons = New System.Windows.Forms.Panel()
        Me.SimpleButtonOk = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonDelete = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonRecurrence = New DevExpress.XtraEditors.SimpleButton()
        Me.SearchableLookUpEditCustomer = New Torritix.Controls.MultiColumnGridLookupEditBase.SearchableGridLookUpEdit()
        Me.SearchableGridViewCustomer = New Torritix.Controls.SearchableGridView()
        Me.PopupContainerControlAnimal = New DevExpress.XtraEditors.PopupContainerControl()
        Me.SimpleButtonPopupCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButtonPopupOK = New DevExpress.XtraEditors.SimpleButton()
        Me.ListViewAnimals = New System.Windows.Forms.ListView()
        Me.PopupContainerEditAnimal = New DevExpress.XtraEditors.PopupContainerEdit()
        Me.ImageComboBoxEditLabels = New DevExpress.XtraEditors.ImageComboBoxEdit()
        Me.TextEditCreatedBy = New DevExpress.XtraEditors.TextEdit()
        Me.ToolTipController = New DevExpress.Utils.ToolTipController(Me.components)
        Me.CheckEditSendSMS = New DevExpress.XtraEditors.CheckEdit()
        Me.AppointmentResourcesEdit1 = New DevExpress.XtraScheduler.UI.AppointmentResourcesEdit()
        Me.DurationEdit1 = New DevExpress.XtraScheduler.UI.DurationEdit()
        Me.CheckEditPrivate = New DevExpress.XtraEditors.CheckEdit()
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit()
        Me.CheckEditReminder = New DevExpress.XtraEditors.CheckEdit()
        Me.AppointmentStatusEdit1 = New DevExpress.XtraScheduler.UI.AppointmentStatusEdit()
        Me.TimeEditStart = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditStartDate = New DevExpress.XtraEditors.DateEdit()
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit()
        Me.TimeEditEndTime = New DevExpress.XtraEditors.TimeEdit()
        Me.DateEditEnd = New DevExpress.XtraEditors.DateEdit()
        Me.SimpleButtonSendSMS = New DevExpress.XtraEditors.SimpleButton()
        Me.LayoutControlGroupAppointment = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemStartDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemTimeEditStart = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndDate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemEndTime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItemAfterLocation = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.SimpleLabelItemInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.SimpleLabelItemCloseInfo = New DevExpress.XtraLayout.SimpleLabelItem()
        Me.LayoutControlItem3 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemButtonPanel = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemAnimal = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemCustomer = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemStatus = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemVisitAddress = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemReminderCheck = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemDurationEdit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemSendSMS = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemPrivate = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFreeTextAppointment = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemAppointmentResourcesEdit = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemCreatedBy = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemLastEditedBy = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemVisitRegistered = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        CType(Me.TextEditVisitRegistered.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditLastEditedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditFreeTextAppointment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditVisitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelButtons.SuspendLayout()
        CType(Me.SearchableLookUpEditCustomer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchableGridViewCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControlAnimal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlAnimal.SuspendLayout()
        CType(Me.PopupContainerEditAnimal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditCreatedBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditSendSMS.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DurationEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditPrivate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditReminder.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemButtonPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAnimal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemVisitAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemReminderCheck, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDurationEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSendSMS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPrivate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFreeTextAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemCreatedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemLastEditedBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemVisitRegistered, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditVisitRegistered)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditLastEditedBy)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditFreeTextAppointment)
        Me.LayoutControlAppointment.Controls.Add(Me.ComboBoxEditVisitAddress)
        Me.LayoutControlAppointment.Controls.Add(Me.PanelButtons)
        Me.LayoutControlAppointment.Controls.Add(Me.SearchableLookUpEditCustomer)
        Me.LayoutControlAppointment.Controls.Add(Me.PopupContainerControlAnimal)
        Me.LayoutControlAppointment.Controls.Add(Me.PopupContainerEditAnimal)
        Me.LayoutControlAppointment.Controls.Add(Me.ImageComboBoxEditLabels)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditCreatedBy)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditSendSMS)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentResourcesEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.DurationEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditPrivate)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.CheckEditReminder)
        Me.LayoutControlAppointment.Controls.Add(Me.AppointmentStatusEdit1)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditStart)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditStartDate)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        Me.LayoutControlAppointment.Controls.Add(Me.TimeEditEndTime)
        Me.LayoutControlAppointment.Controls.Add(Me.DateEditEnd)
        Me.LayoutControlAppointment.Controls.Add(Me.SimpleButtonSendSMS)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(919, 202, 250, 350)
        Me.LayoutControlAppointment.OptionsCustomizationForm.ShowPropertyGrid = True
        Me.LayoutControlAppointment.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControlAppointment.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupAppointment
        '
        'TextEditVisitRegistered
        '
        Me.TextEditVisitRegistered.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditVisitRegistered, "TextEditVisitRegistered")
        Me.TextEditVisitRegistered.MenuManager = Me.BarManager1
        Me.TextEditVisitRegistered.Name = "TextEditVisitRegistered"
        Me.TextEditVisitRegistered.Properties.ReadOnly = True
        Me.TextEditVisitRegistered.StyleController = Me.LayoutControlAppointment
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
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
        'DropDownButtonLinkedAppointments
        '
        Me.DropDownButtonLinkedAppointments.DropDownControl = Me.PopupMenuButton
        Me.DropDownButtonLinkedAppointments.ImageOptions.ImageIndex = 0
        Me.DropDownButtonLinkedAppointments.ImageOptions.ImageList = Me.ImageCollectionMain
        resources.ApplyResources(Me.DropDownButtonLinkedAppointments, "DropDownButtonLinkedAppointments")
        Me.DropDownButtonLinkedAppointments.MenuManager = Me.BarManager1
        Me.DropDownButtonLinkedAppointments.Name = "DropDownButtonLinkedAppointments"
        Me.BarManager1.SetPopupContextMenu(Me.DropDownButtonLinkedAppointments, Me.PopupMenuButton)
        '
        'PopupMenuButton
        '
        Me.PopupMenuButton.Manager = Me.BarManager1
        Me.PopupMenuButton.Name = "PopupMenuButton"
        '
        'ImageCollectionMain
        '
        Me.ImageCollectionMain.ImageStream = CType(resources.GetObject("ImageCollectionMain.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionMain.Images.SetKeyName(0, "date-link.png")
        '
        'DropDownButtonActions
        '
        resources.ApplyResources(Me.DropDownButtonActions, "DropDownButtonActions")
        Me.DropDownButtonActions.DropDownControl = Me.PopupMenuActions
        Me.DropDownButtonActions.MenuManager = Me.BarManager1
        Me.DropDownButtonActions.Name = "DropDownButtonActions"
        Me.BarManager1.SetPopupContextMenu(Me.DropDownButtonActions, Me.PopupMenuActions)
        '
        'PopupMenuActions
        '
        Me.PopupMenuActions.Manager = Me.BarManager1
        Me.PopupMenuActions.Name = "PopupMenuActions"
        '
        'TextEditLastEditedBy
        '
        Me.TextEditLastEditedBy.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditLastEditedBy, "TextEditLastEditedBy")
        Me.TextEditLastEditedBy.MenuManager = Me.BarManager1
        Me.TextEditLastEditedBy.Name = "TextEditLastEditedBy"
        Me.TextEditLastEditedBy.Properties.ReadOnly = True
        Me.TextEditLastEditedBy.StyleController = Me.LayoutControlAppointment
        '
        'CheckEditFreeTextAppointment
        '
        resources.ApplyResources(Me.CheckEditFreeTextAppointment, "CheckEditFreeTextAppointment")
        Me.CheckEditFreeTextAppointment.MenuManager = Me.BarManager1
        Me.CheckEditFreeTextAppointment.Name = "CheckEditFreeTextAppointment"
        Me.CheckEditFreeTextAppointment.Properties.Caption = resources.GetString("CheckEditFreeTextAppointment.Properties.Caption")
        Me.CheckEditFreeTextAppointment.StyleController = Me.LayoutControlAppointment
        '
        'ComboBoxEditVisitAddress
        '
        resources.ApplyResources(Me.ComboBoxEditVisitAddress, "ComboBoxEditVisitAddress")
        Me.ComboBoxEditVisitAddress.MenuManager = Me.BarManager1
        Me.ComboBoxEditVisitAddress.Name = "ComboBoxEditVisitAddress"
        Me.ComboBoxEditVisitAddress.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditVisitAddress.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditVisitAddress.StyleController = Me.LayoutControlAppointment
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.SimpleButtonOk)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonCancel)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonDelete)
        Me.PanelButtons.Controls.Add(Me.SimpleButtonRecurrence)
        Me.PanelButtons.Controls.Add(Me.DropDownButtonLinkedAppointments)
        Me.PanelButtons.Controls.Add(Me.DropDownButtonActions)
        resources.ApplyResources(Me.PanelButtons, "PanelButtons")
        Me.PanelButtons.Name = "PanelButtons"
        '
        'SimpleButtonOk
        '
        resources.ApplyResources(Me.SimpleButtonOk, "SimpleButtonOk")
        Me.SimpleButtonOk.Name = "SimpleButtonOk"
        '
        'SimpleButtonCancel
        '
        resources.ApplyResources(Me.SimpleButtonCancel, "SimpleButtonCancel")
        Me.SimpleButtonCancel.Name = "SimpleButtonCancel"
        '
        'SimpleButtonDelete
        '
        resources.ApplyResources(Me.SimpleButtonDelete, "SimpleButtonDelete")
        Me.SimpleButtonDelete.Name = "SimpleButtonDelete"
        '
        'SimpleButtonRecurrence
        '
        resources.ApplyResources(Me.SimpleButtonRecurrence, "SimpleButtonRecurrence")
        Me.SimpleButtonRecurrence.Name = "SimpleButtonRecurrence"
        '
        'SearchableLookUpEditCustomer
        '
        Me.SearchableLookUpEditCustomer.EnterMoveNextControl = True
        resources.ApplyResources(Me.SearchableLookUpEditCustomer, "SearchableLookUpEditCustomer")
        Me.SearchableLookUpEditCustomer.MenuManager = Me.BarManager1
        Me.SearchableLookUpEditCustomer.Name = "SearchableLookUpEditCustomer"
        Me.SearchableLookUpEditCustomer.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("SearchableLookUpEditCustomer.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.SearchableLookUpEditCustomer.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.SearchableLookUpEditCustomer.Properties.AutoComplete = False
        Me.SearchableLookUpEditCustomer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("SearchableLookUpEditCustomer.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.SearchableLookUpEditCustomer.Properties.NullText = resources.GetString("SearchableLookUpEditCustomer.Properties.NullText")
        Me.SearchableLookUpEditCustomer.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.SearchableLookUpEditCustomer.Properties.View = Me.SearchableGridViewCustomer
        Me.SearchableLookUpEditCustomer.StyleController = Me.LayoutControlAppointment
        '
        'SearchableGridViewCustomer
        '
        Me.SearchableGridViewCustomer.DataSourceRowHandle = 0
        Me.SearchableGridViewCustomer.FilteredRowsCount = 0
        Me.SearchableGridViewCustomer.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
        Me.SearchableGridViewCustomer.Name = "SearchableGridViewCustomer"
        Me.SearchableGridViewCustomer.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchableGridViewCustomer.OptionsView.ShowGroupPanel = False
        '
        'PopupContainerControlAnimal
        '
        Me.PopupContainerControlAnimal.Controls.Add(Me.SimpleButtonPopupCancel)
        Me.PopupContainerControlAnimal.Controls.Add(Me.SimpleButtonPopupOK)
        Me.PopupContainerControlAnimal.Controls.Add(Me.ListViewAnimals)
        resources.ApplyResources(Me.PopupContainerControlAnimal, "PopupContainerControlAnimal")
        Me.PopupContainerControlAnimal.Name = "PopupContainerControlAnimal"
        '
        'SimpleButtonPopupCancel
        '
        resources.ApplyResources(Me.SimpleButtonPopupCancel, "SimpleButtonPopupCancel")
        Me.SimpleButtonPopupCancel.Name = "SimpleButtonPopupCancel"
        '
        'SimpleButtonPopupOK
        '
        resources.ApplyResources(Me.SimpleButtonPopupOK, "SimpleButtonPopupOK")
        Me.SimpleButtonPopupOK.Name = "SimpleButtonPopupOK"
        '
        'ListViewAnimals
        '
        resources.ApplyResources(Me.ListViewAnimals, "ListViewAnimals")
        Me.ListViewAnimals.Name = "ListViewAnimals"
        Me.ListViewAnimals.UseCompatibleStateImageBehavior = False
        '
        'PopupContainerEditAnimal
        '
        resources.ApplyResources(Me.PopupContainerEditAnimal, "PopupContainerEditAnimal")
        Me.PopupContainerEditAnimal.MenuManager = Me.BarManager1
        Me.PopupContainerEditAnimal.Name = "PopupContainerEditAnimal"
        Me.PopupContainerEditAnimal.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("PopupContainerEditAnimal.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.PopupContainerEditAnimal.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.PopupContainerEditAnimal.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("PopupContainerEditAnimal.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.PopupContainerEditAnimal.Properties.ShowPopupCloseButton = False
        Me.PopupContainerEditAnimal.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.PopupContainerEditAnimal.StyleController = Me.LayoutControlAppointment
        '
        'ImageComboBoxEditLabels
        '
        resources.ApplyResources(Me.ImageComboBoxEditLabels, "ImageComboBoxEditLabels")
        Me.ImageComboBoxEditLabels.MenuManager = Me.BarManager1
        Me.ImageComboBoxEditLabels.Name = "ImageComboBoxEditLabels"
        Me.ImageComboBoxEditLabels.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("ImageComboBoxEditLabels.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.ImageComboBoxEditLabels.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.ImageComboBoxEditLabels.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ImageComboBoxEditLabels.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ImageComboBoxEditLabels.StyleController = Me.LayoutControlAppointment
        '
        'TextEditCreatedBy
        '
        Me.TextEditCreatedBy.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditCreatedBy, "TextEditCreatedBy")
        Me.TextEditCreatedBy.MenuManager = Me.BarManager1
        Me.TextEditCreatedBy.Name = "TextEditCreatedBy"
        Me.TextEditCreatedBy.Properties.ReadOnly = True
        Me.TextEditCreatedBy.StyleController = Me.LayoutControlAppointment
        Me.TextEditCreatedBy.ToolTipController = Me.ToolTipController
        '
        'CheckEditSendSMS
        '
        resources.ApplyResources(Me.CheckEditSendSMS, "CheckEditSendSMS")
        Me.CheckEditSendSMS.Name = "CheckEditSendSMS"
        Me.CheckEditSendSMS.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckEditSendSMS.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckEditSendSMS.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckEditSendSMS.Properties.Caption = resources.GetString("CheckEditSendSMS.Properties.Caption")
        Me.CheckEditSendSMS.StyleController = Me.LayoutControlAppointment
        Me.CheckEditSendSMS.TabStop = False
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
        'DurationEdit1
        '
        resources.ApplyResources(Me.DurationEdit1, "DurationEdit1")
        Me.DurationEdit1.EnterMoveNextControl = True
        Me.DurationEdit1.Name = "DurationEdit1"
        Me.DurationEdit1.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("DurationEdit1.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.DurationEdit1.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.DurationEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DurationEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DurationEdit1.Properties.DisabledStateText = Nothing
        Me.DurationEdit1.Properties.ShowEmptyItem = False
        Me.DurationEdit1.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.DurationEdit1.StyleController = Me.LayoutControlAppointment
        '
        'CheckEditPrivate
        '
        resources.ApplyResources(Me.CheckEditPrivate, "CheckEditPrivate")
        Me.CheckEditPrivate.MenuManager = Me.BarManager1
        Me.CheckEditPrivate.Name = "CheckEditPrivate"
        Me.CheckEditPrivate.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckEditPrivate.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckEditPrivate.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckEditPrivate.Properties.Caption = resources.GetString("CheckEditPrivate.Properties.Caption")
        Me.CheckEditPrivate.StyleController = Me.LayoutControlAppointment
        Me.CheckEditPrivate.TabStop = False
        '
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
        '
        'CheckEditReminder
        '
        resources.ApplyResources(Me.CheckEditReminder, "CheckEditReminder")
        Me.CheckEditReminder.Name = "CheckEditReminder"
        Me.CheckEditReminder.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("CheckEditReminder.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.CheckEditReminder.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.CheckEditReminder.Properties.Caption = resources.GetString("CheckEditReminder.Properties.Caption")
        Me.CheckEditReminder.StyleController = Me.LayoutControlAppointment
        Me.CheckEditReminder.TabStop = False
        '
        'AppointmentStatusEdit1
        '
        Me.AppointmentStatusEdit1.EnterMoveNextControl = True
        resources.ApplyResources(Me.AppointmentStatusEdit1, "AppointmentStatusEdit1")
        Me.AppointmentStatusEdit1.Name = "AppointmentStatusEdit1"
        Me.AppointmentStatusEdit1.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("AppointmentStatusEdit1.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.AppointmentStatusEdit1.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.AppointmentStatusEdit1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("AppointmentStatusEdit1.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.AppointmentStatusEdit1.StyleController = Me.LayoutControlAppointment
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
        'TextEditSubject
        '
        Me.TextEditSubject.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditSubject, "TextEditSubject")
        Me.TextEditSubject.Name = "TextEditSubject"
        Me.TextEditSubject.Properties.Appearance.BackColor = CType(resources.GetObject("TextEditSubject.Properties.Appearance.BackColor"), System.Drawing.Color)
        Me.TextEditSubject.Properties.Appearance.Options.UseBackColor = True
        Me.TextEditSubject.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditSubject.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditSubject.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditSubject.StyleController = Me.LayoutControlAppointment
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
        Me.TimeEditEndTime.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("TimeEditEndTime.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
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
        'SimpleButtonSendSMS
        '
        resources.ApplyResources(Me.SimpleButtonSendSMS, "SimpleButtonSendSMS")
        Me.SimpleButtonSendSMS.Name = "SimpleButtonSendSMS"
        Me.SimpleButtonSendSMS.StyleController = Me.LayoutControlAppointment
        '
        'LayoutControlGroupAppointment
        '
        resources.ApplyResources(Me.LayoutControlGroupAppointment, "LayoutControlGroupAppointment")
        Me.LayoutControlGroupAppointment.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupAppointment.GroupBordersVisible = False
        Me.LayoutControlGroupAppointment.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemStartDate, Me.LayoutControlItemTimeEditStart, Me.LayoutControlItemEndDate, Me.LayoutControlItemEndTime, Me.LayoutControlItemDescription, Me.EmptySpaceItemAfterLocation, Me.SimpleLabelItemInfo, Me.SimpleLabelItemCloseInfo, Me.LayoutControlItem3, Me.LayoutControlItemButtonPanel, Me.LayoutControlItemAnimal, Me.LayoutControlItemCustomer, Me.LayoutControlItemStatus, Me.LayoutControlItemSubject, Me.LayoutControlItemVisitAddress, Me.LayoutControlItemReminderCheck, Me.LayoutControlItemDurationEdit, Me.LayoutControlItemSendSMS, Me.LayoutControlItemPrivate, Me.LayoutControlItemFreeTextAppointment, Me.LayoutControlItemAppointmentResourcesEdit, Me.LayoutControlItemCreatedBy, Me.LayoutControlItemLastEditedBy, Me.LayoutControlItemVisitRegistered, Me.LayoutControlItem1, Me.EmptySpaceItem1, Me.EmptySpaceItem2})
        Me.LayoutControlGroupAppointment.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupAppointment.Name = "Root"
        Me.LayoutControlGroupAppointment.OptionsItemText.TextAlignMode = DevExpress.XtraLayout.TextAlignModeGroup.AlignWithChildren
        Me.LayoutControlGroupAppointment.OptionsItemText.TextToControlDistance = 15
        Me.LayoutControlGroupAppointment.Padding = New DevExpress.XtraLayout.Utils.Padding(15, 15, 15, 10)
        Me.LayoutControlGroupAppointment.Size = New System.Drawing.Size(596, 432)
        Me.LayoutControlGroupAppointment.TextVisible = False
        '
        'LayoutControlItemStartDate
        '
        Me.LayoutControlItemStartDate.Control = Me.DateEditStartDate
        resources.ApplyResources(Me.LayoutControlItemStartDate, "LayoutControlItemStartDate")
        Me.LayoutControlItemStartDate.Location = New System.Drawing.Point(0, 85)
        Me.LayoutControlItemStartDate.Name = "LayoutControlItemStartDate"
        Me.LayoutControlItemStartDate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemStartDate.Size = New System.Drawing.Size(206, 27)
        Me.LayoutControlItemStartDate.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemTimeEditStart
        '
        Me.LayoutControlItemTimeEditStart.Control = Me.TimeEditStart
        resources.ApplyResources(Me.LayoutControlItemTimeEditStart, "LayoutControlItemTimeEditStart")
        Me.LayoutControlItemTimeEditStart.Location = New System.Drawing.Point(206, 85)
        Me.LayoutControlItemTimeEditStart.Name = "LayoutControlItemTimeEditStart"
        Me.LayoutControlItemTimeEditStart.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 5, 2)
        Me.LayoutControlItemTimeEditStart.Size = New System.Drawing.Size(87, 27)
        Me.LayoutControlItemTimeEditStart.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemTimeEditStart.TextVisible = False
        '
        'LayoutControlItemEndDate
        '
        Me.LayoutControlItemEndDate.Control = Me.DateEditEnd
        resources.ApplyResources(Me.LayoutControlItemEndDate, "LayoutControlItemEndDate")
        Me.LayoutControlItemEndDate.Location = New System.Drawing.Point(0, 112)
        Me.LayoutControlItemEndDate.Name = "LayoutControlItemEndDate"
        Me.LayoutControlItemEndDate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemEndDate.Size = New System.Drawing.Size(206, 27)
        Me.LayoutControlItemEndDate.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemEndTime
        '
        Me.LayoutControlItemEndTime.Control = Me.TimeEditEndTime
        resources.ApplyResources(Me.LayoutControlItemEndTime, "LayoutControlItemEndTime")
        Me.LayoutControlItemEndTime.Location = New System.Drawing.Point(206, 112)
        Me.LayoutControlItemEndTime.Name = "LayoutControlItemEndTime"
        Me.LayoutControlItemEndTime.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 5, 2)
        Me.LayoutControlItemEndTime.Size = New System.Drawing.Size(87, 27)
        Me.LayoutControlItemEndTime.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemEndTime.TextVisible = False
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 300)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(566, 76)
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'EmptySpaceItemAfterLocation
        '
        Me.EmptySpaceItemAfterLocation.AllowHotTrack = False
        resources.ApplyResources(Me.EmptySpaceItemAfterLocation, "EmptySpaceItemAfterLocation")
        Me.EmptySpaceItemAfterLocation.Location = New System.Drawing.Point(0, 75)
        Me.EmptySpaceItemAfterLocation.MaxSize = New System.Drawing.Size(0, 10)
        Me.EmptySpaceItemAfterLocation.MinSize = New System.Drawing.Size(10, 10)
        Me.EmptySpaceItemAfterLocation.Name = "EmptySpaceItemAfterLocation"
        Me.EmptySpaceItemAfterLocation.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.EmptySpaceItemAfterLocation.Size = New System.Drawing.Size(566, 10)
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
        Me.SimpleLabelItemInfo.MinSize = New System.Drawing.Size(54, 24)
        Me.SimpleLabelItemInfo.Name = "SimpleLabelItemInfo"
        Me.SimpleLabelItemInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemInfo.Size = New System.Drawing.Size(513, 24)
        Me.SimpleLabelItemInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.SimpleLabelItemInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.UseParentOptions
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
        Me.SimpleLabelItemCloseInfo.Location = New System.Drawing.Point(513, 0)
        Me.SimpleLabelItemCloseInfo.Name = "SimpleLabelItemCloseInfo"
        Me.SimpleLabelItemCloseInfo.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 2, 2, 2)
        Me.SimpleLabelItemCloseInfo.Size = New System.Drawing.Size(53, 24)
        Me.SimpleLabelItemCloseInfo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.SupportHorzAlignment
        Me.SimpleLabelItemCloseInfo.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.UseParentOptions
        Me.SimpleLabelItemCloseInfo.TextSize = New System.Drawing.Size(50, 20)
        Me.SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItem3
        '
        Me.LayoutControlItem3.Control = Me.ImageComboBoxEditLabels
        resources.ApplyResources(Me.LayoutControlItem3, "LayoutControlItem3")
        Me.LayoutControlItem3.Location = New System.Drawing.Point(293, 24)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 2, 2)
        Me.LayoutControlItem3.Size = New System.Drawing.Size(273, 24)
        Me.LayoutControlItem3.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.SupportHorzAlignment
        Me.LayoutControlItem3.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemButtonPanel
        '
        Me.LayoutControlItemButtonPanel.Control = Me.PanelButtons
        resources.ApplyResources(Me.LayoutControlItemButtonPanel, "LayoutControlItemButtonPanel")
        Me.LayoutControlItemButtonPanel.Location = New System.Drawing.Point(0, 376)
        Me.LayoutControlItemButtonPanel.MaxSize = New System.Drawing.Size(595, 31)
        Me.LayoutControlItemButtonPanel.MinSize = New System.Drawing.Size(553, 31)
        Me.LayoutControlItemButtonPanel.Name = "LayoutControlItemButtonPanel"
        Me.LayoutControlItemButtonPanel.Size = New System.Drawing.Size(566, 31)
        Me.LayoutControlItemButtonPanel.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemButtonPanel.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemButtonPanel.TextVisible = False
        '
        'LayoutControlItemAnimal
        '
        Me.LayoutControlItemAnimal.Control = Me.PopupContainerEditAnimal
        resources.ApplyResources(Me.LayoutControlItemAnimal, "LayoutControlItemAnimal")
        Me.LayoutControlItemAnimal.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemAnimal.Name = "LayoutControlItemAnimal"
        Me.LayoutControlItemAnimal.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemAnimal.Size = New System.Drawing.Size(293, 27)
        Me.LayoutControlItemAnimal.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemCustomer
        '
        Me.LayoutControlItemCustomer.Control = Me.SearchableLookUpEditCustomer
        resources.ApplyResources(Me.LayoutControlItemCustomer, "LayoutControlItemCustomer")
        Me.LayoutControlItemCustomer.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemCustomer.Name = "LayoutControlItemCustomer"
        Me.LayoutControlItemCustomer.Size = New System.Drawing.Size(293, 24)
        Me.LayoutControlItemCustomer.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemStatus
        '
        Me.LayoutControlItemStatus.AllowHide = False
        Me.LayoutControlItemStatus.Control = Me.AppointmentStatusEdit1
        resources.ApplyResources(Me.LayoutControlItemStatus, "LayoutControlItemStatus")
        Me.LayoutControlItemStatus.Location = New System.Drawing.Point(293, 48)
        Me.LayoutControlItemStatus.Name = "LayoutControlItemStatus"
        Me.LayoutControlItemStatus.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 2, 5, 2)
        Me.LayoutControlItemStatus.Size = New System.Drawing.Size(273, 27)
        Me.LayoutControlItemStatus.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItemStatus.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemSubject
        '
        Me.LayoutControlItemSubject.Control = Me.TextEditSubject
        resources.ApplyResources(Me.LayoutControlItemSubject, "LayoutControlItemSubject")
        Me.LayoutControlItemSubject.Location = New System.Drawing.Point(0, 241)
        Me.LayoutControlItemSubject.Name = "LayoutControlItemSubject"
        Me.LayoutControlItemSubject.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 10, 5)
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(566, 35)
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemVisitAddress
        '
        Me.LayoutControlItemVisitAddress.Control = Me.ComboBoxEditVisitAddress
        resources.ApplyResources(Me.LayoutControlItemVisitAddress, "LayoutControlItemVisitAddress")
        Me.LayoutControlItemVisitAddress.Location = New System.Drawing.Point(0, 276)
        Me.LayoutControlItemVisitAddress.Name = "LayoutControlItemVisitAddress"
        Me.LayoutControlItemVisitAddress.Size = New System.Drawing.Size(566, 24)
        Me.LayoutControlItemVisitAddress.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemReminderCheck
        '
        Me.LayoutControlItemReminderCheck.Control = Me.CheckEditReminder
        resources.ApplyResources(Me.LayoutControlItemReminderCheck, "LayoutControlItemReminderCheck")
        Me.LayoutControlItemReminderCheck.Location = New System.Drawing.Point(293, 85)
        Me.LayoutControlItemReminderCheck.Name = "LayoutControlItemReminderCheck"
        Me.LayoutControlItemReminderCheck.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemReminderCheck.Size = New System.Drawing.Size(130, 27)
        Me.LayoutControlItemReminderCheck.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItemReminderCheck.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemReminderCheck.TextVisible = False
        '
        'LayoutControlItemDurationEdit
        '
        Me.LayoutControlItemDurationEdit.Control = Me.DurationEdit1
        resources.ApplyResources(Me.LayoutControlItemDurationEdit, "LayoutControlItemDurationEdit")
        Me.LayoutControlItemDurationEdit.Location = New System.Drawing.Point(423, 85)
        Me.LayoutControlItemDurationEdit.Name = "LayoutControlItemDurationEdit"
        Me.LayoutControlItemDurationEdit.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemDurationEdit.Size = New System.Drawing.Size(143, 27)
        Me.LayoutControlItemDurationEdit.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDurationEdit.TextVisible = False
        '
        'LayoutControlItemSendSMS
        '
        Me.LayoutControlItemSendSMS.Control = Me.CheckEditSendSMS
        resources.ApplyResources(Me.LayoutControlItemSendSMS, "LayoutControlItemSendSMS")
        Me.LayoutControlItemSendSMS.Location = New System.Drawing.Point(293, 166)
        Me.LayoutControlItemSendSMS.Name = "LayoutControlItemSendSMS"
        Me.LayoutControlItemSendSMS.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemSendSMS.Size = New System.Drawing.Size(191, 26)
        Me.LayoutControlItemSendSMS.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItemSendSMS.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemSendSMS.TextVisible = False
        '
        'LayoutControlItemPrivate
        '
        Me.LayoutControlItemPrivate.Control = Me.CheckEditPrivate
        resources.ApplyResources(Me.LayoutControlItemPrivate, "LayoutControlItemPrivate")
        Me.LayoutControlItemPrivate.Location = New System.Drawing.Point(293, 112)
        Me.LayoutControlItemPrivate.Name = "LayoutControlItemPrivate"
        Me.LayoutControlItemPrivate.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemPrivate.Size = New System.Drawing.Size(273, 26)
        Me.LayoutControlItemPrivate.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItemPrivate.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemPrivate.TextVisible = False
        '
        'LayoutControlItemFreeTextAppointment
        '
        Me.LayoutControlItemFreeTextAppointment.Control = Me.CheckEditFreeTextAppointment
        resources.ApplyResources(Me.LayoutControlItemFreeTextAppointment, "LayoutControlItemFreeTextAppointment")
        Me.LayoutControlItemFreeTextAppointment.Location = New System.Drawing.Point(293, 138)
        Me.LayoutControlItemFreeTextAppointment.Name = "LayoutControlItemFreeTextAppointment"
        Me.LayoutControlItemFreeTextAppointment.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemFreeTextAppointment.Size = New System.Drawing.Size(273, 28)
        Me.LayoutControlItemFreeTextAppointment.Spacing = New DevExpress.XtraLayout.Utils.Padding(20, 0, 0, 0)
        Me.LayoutControlItemFreeTextAppointment.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemFreeTextAppointment.TextVisible = False
        '
        'LayoutControlItemAppointmentResourcesEdit
        '
        Me.LayoutControlItemAppointmentResourcesEdit.Control = Me.AppointmentResourcesEdit1
        resources.ApplyResources(Me.LayoutControlItemAppointmentResourcesEdit, "LayoutControlItemAppointmentResourcesEdit")
        Me.LayoutControlItemAppointmentResourcesEdit.Location = New System.Drawing.Point(0, 139)
        Me.LayoutControlItemAppointmentResourcesEdit.Name = "LayoutControlItemAppointmentResourcesEdit"
        Me.LayoutControlItemAppointmentResourcesEdit.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemAppointmentResourcesEdit.Size = New System.Drawing.Size(293, 27)
        Me.LayoutControlItemAppointmentResourcesEdit.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemCreatedBy
        '
        Me.LayoutControlItemCreatedBy.Control = Me.TextEditCreatedBy
        resources.ApplyResources(Me.LayoutControlItemCreatedBy, "LayoutControlItemCreatedBy")
        Me.LayoutControlItemCreatedBy.Location = New System.Drawing.Point(0, 166)
        Me.LayoutControlItemCreatedBy.MaxSize = New System.Drawing.Size(0, 27)
        Me.LayoutControlItemCreatedBy.MinSize = New System.Drawing.Size(144, 27)
        Me.LayoutControlItemCreatedBy.Name = "LayoutControlItemCreatedBy"
        Me.LayoutControlItemCreatedBy.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 5, 2)
        Me.LayoutControlItemCreatedBy.Size = New System.Drawing.Size(293, 27)
        Me.LayoutControlItemCreatedBy.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemCreatedBy.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemLastEditedBy
        '
        Me.LayoutControlItemLastEditedBy.Control = Me.TextEditLastEditedBy
        resources.ApplyResources(Me.LayoutControlItemLastEditedBy, "LayoutControlItemLastEditedBy")
        Me.LayoutControlItemLastEditedBy.Location = New System.Drawing.Point(0, 193)
        Me.LayoutControlItemLastEditedBy.Name = "LayoutControlItemLastEditedBy"
        Me.LayoutControlItemLastEditedBy.Size = New System.Drawing.Size(293, 24)
        Me.LayoutControlItemLastEditedBy.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItemVisitRegistered
        '
        Me.LayoutControlItemVisitRegistered.Control = Me.TextEditVisitRegistered
        resources.ApplyResources(Me.LayoutControlItemVisitRegistered, "LayoutControlItemVisitRegistered")
        Me.LayoutControlItemVisitRegistered.Location = New System.Drawing.Point(0, 217)
        Me.LayoutControlItemVisitRegistered.Name = "LayoutControlItemVisitRegistered"
        Me.LayoutControlItemVisitRegistered.Size = New System.Drawing.Size(293, 24)
        Me.LayoutControlItemVisitRegistered.TextSize = New System.Drawing.Size(92, 13)
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.SimpleButtonSendSMS
        Me.LayoutControlItem1.Location = New System.Drawing.Point(484, 166)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(82, 26)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        Me.LayoutControlItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(293, 192)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(191, 49)
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'EmptySpaceItem2
        '
        Me.EmptySpaceItem2.AllowHotTrack = False
        Me.EmptySpaceItem2.Location = New System.Drawing.Point(484, 192)
        Me.EmptySpaceItem2.Name = "EmptySpaceItem2"
        Me.EmptySpaceItem2.Size = New System.Drawing.Size(82, 49)
        Me.EmptySpaceItem2.TextSize = New System.Drawing.Size(0, 0)
        '
        'CustomerAppointmentEditForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlAppointment)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CustomerAppointmentEditForm"
        Me.NormalBounds = New System.Drawing.Rectangle(15, 15, 305, 298)
        Me.NormalSize = New System.Drawing.Size(305, 298)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        CType(Me.TextEditVisitRegistered.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenuActions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditLastEditedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditFreeTextAppointment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditVisitAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelButtons.ResumeLayout(False)
        CType(Me.SearchableLookUpEditCustomer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchableGridViewCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControlAnimal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlAnimal.ResumeLayout(False)
        CType(Me.PopupContainerEditAnimal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageComboBoxEditLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditCreatedBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditSendSMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentResourcesEdit1.ResourcesCheckedListBoxControl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DurationEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditPrivate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditReminder.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AppointmentStatusEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TimeEditEndTime.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateEditEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemTimeEditStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemEndTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItemAfterLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemCloseInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemButtonPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAnimal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemVisitAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemReminderCheck, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDurationEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSendSMS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPrivate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFreeTextAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAppointmentResourcesEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemCreatedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemLastEditedBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemVisitRegistered, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

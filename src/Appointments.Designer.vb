Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Printing
Imports DevExpress.XtraScheduler.UI
Imports System.ComponentModel
Imports Torritix.Controls.MultiColumnGridLookupEditBase
Imports System.Windows.Forms

Partial Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Appointments))
        Dim dailyPrintStyle As DevExpress.XtraScheduler.Printing.DailyPrintStyle = New DevExpress.XtraScheduler.Printing.DailyPrintStyle
        Dim weeklyPrintStyle As DevExpress.XtraScheduler.Printing.WeeklyPrintStyle = New DevExpress.XtraScheduler.Printing.WeeklyPrintStyle
        Dim monthlyPrintStyle As DevExpress.XtraScheduler.Printing.MonthlyPrintStyle = New DevExpress.XtraScheduler.Printing.MonthlyPrintStyle
        Dim triFoldPrintStyle As DevExpress.XtraScheduler.Printing.TriFoldPrintStyle = New DevExpress.XtraScheduler.Printing.TriFoldPrintStyle
        Dim calendarDetailsPrintStyle As DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle = New DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle
        Dim memoPrintStyle As DevExpress.XtraScheduler.Printing.MemoPrintStyle = New DevExpress.XtraScheduler.Printing.MemoPrintStyle
        Dim timeRuler As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim timeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler
        Dim DevExpress_XtraEditors_Controls_EditorButtonImageOptions3 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.BarMain = New DevExpress.XtraBars.Bar
        Me.BarButtonItemRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemMySchedule = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItemGroupBy = New DevExpress.XtraBars.BarSubItem
        Me.BarButtonItemGroupByDate = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemGroupByResource = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem
        Me.SwitchToDayViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToDayViewItem
        Me.SwitchToWorkWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToWorkWeekViewItem
        Me.SwitchToWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToWeekViewItem
        Me.SwitchToFullWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToFullWeekViewItem
        Me.SwitchToMonthViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToMonthViewItem
        Me.SwitchToTimelineViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToTimelineViewItem
        Me.SwitchToGanttViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToGanttViewItem
        Me.BarSubItem3 = New DevExpress.XtraBars.BarSubItem
        Me.ViewZoomInItem1 = New DevExpress.XtraScheduler.UI.ViewZoomInItem
        Me.ViewZoomOutItem1 = New DevExpress.XtraScheduler.UI.ViewZoomOutItem
        Me.BarSubItem2 = New DevExpress.XtraBars.BarSubItem
        Me.NavigateViewBackwardItem1 = New DevExpress.XtraScheduler.UI.NavigateViewBackwardItem
        Me.NavigateViewForwardItem1 = New DevExpress.XtraScheduler.UI.NavigateViewForwardItem
        Me.GotoTodayItem1 = New DevExpress.XtraScheduler.UI.GotoTodayItem
        Me.BarButtonItemFindFreeTime = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemDelegees = New DevExpress.XtraBars.BarButtonItem
        Me.BarSubItemSettings = New DevExpress.XtraBars.BarSubItem
        Me.BarSubItemShowReminders = New DevExpress.XtraBars.BarSubItem
        Me.BarCheckItemShowAllReminders = New DevExpress.XtraBars.BarCheckItem
        Me.BarCheckItemShowMyOwnReminders = New DevExpress.XtraBars.BarCheckItem
        Me.BarCheckItemMyOwnAndMyDelegatorsReminders = New DevExpress.XtraBars.BarCheckItem
        Me.SwitchTimeScalesItem1 = New DevExpress.XtraScheduler.UI.SwitchTimeScalesItem
        Me.BarSubItemShowHide = New DevExpress.XtraBars.BarSubItem
        Me.BarCheckItemDateNavigator = New DevExpress.XtraBars.BarCheckItem
        Me.BarCheckItemDayHeader = New DevExpress.XtraBars.BarCheckItem
        Me.BarCheckItemShowAllResources = New DevExpress.XtraBars.BarCheckItem
        Me.BarButtonItemSearch = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItemPrint = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPanelFilter = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl
        Me.LayoutControlSettings = New DevExpress.XtraLayout.LayoutControl
        Me.ComboBoxEditResource = New DevExpress.XtraEditors.ComboBoxEdit
        Me.CheckEditShowClosedFunctions = New DevExpress.XtraEditors.CheckEdit
        Me.CheckEditShowPeopleNotAtWork = New DevExpress.XtraEditors.CheckEdit
        Me.ComboBoxEditClinics = New DevExpress.XtraEditors.ComboBoxEdit
        Me.CheckedComboBoxEditDepartments = New DevExpress.XtraEditors.CheckedComboBoxEdit
        Me.CheckEditPermitOffRosterAppointments = New DevExpress.XtraEditors.CheckEdit
        Me.ResourcesCheckedListBoxControl1 = New DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl
        Me.SchedulerControl1 = New DevExpress.XtraScheduler.SchedulerControl
        Me.StorageClientAppointments = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ToolTipController2 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl
        Me.LayoutControlAppointment = New DevExpress.XtraLayout.LayoutControl
        Me.LabelControlResetDragDropForm = New DevExpress.XtraEditors.LabelControl
        Me.SearchableGridLookUpEditCustomer = New SearchableGridLookUpEdit
        Me.BindingSourceCustomers = New System.Windows.Forms.BindingSource(Me.components)
        Me.PopupContainerEditAnimal = New DevExpress.XtraEditors.PopupContainerEdit
        Me.ButtonEditPID = New DevExpress.XtraEditors.ButtonEdit
        Me.MemoEditDescription = New DevExpress.XtraEditors.MemoEdit
        Me.TextEditSubject = New DevExpress.XtraEditors.TextEdit
        Me.ButtonEditPhone = New DevExpress.XtraEditors.ButtonEdit
        Me.LayoutControlGroupRoot = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemPhone = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemDescription = New DevExpress.XtraLayout.LayoutControlItem
        Me.SimpleLabelItemAppointmentEditorHeader = New DevExpress.XtraLayout.SimpleLabelItem
        Me.LayoutControlItemPID = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemSubject = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemAnimal = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemCustomer = New DevExpress.XtraLayout.LayoutControlItem
        Me.EmptySpaceItem1 = New DevExpress.XtraLayout.EmptySpaceItem
        Me.LayoutControlItem2 = New DevExpress.XtraLayout.LayoutControlItem
        Me.ControlContainer3 = New DevExpress.XtraBars.Docking.ControlContainer
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl
        Me.DateNavigatorSelectDates = New DevExpress.XtraScheduler.DateNavigator
        Me.LayoutControlGroupSettings = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemPermitOffRoster = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemResources = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemDeptsSelect = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemClinics = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemShowOffDuty = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemShowClosedFunctions = New DevExpress.XtraLayout.LayoutControlItem
        Me.LayoutControlItemResourceSelect = New DevExpress.XtraLayout.LayoutControlItem
        Me.panelContainer1 = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanelAppointment = New DevExpress.XtraBars.Docking.DockPanel
        Me.DockPanelDateNavigator = New DevExpress.XtraBars.Docking.DockPanel
        Me.OpenScheduleItem1 = New DevExpress.XtraScheduler.UI.OpenScheduleItem
        Me.SaveScheduleItem1 = New DevExpress.XtraScheduler.UI.SaveScheduleItem
        Me.PrintPreviewItem1 = New DevExpress.XtraScheduler.UI.PrintPreviewItem
        Me.PrintItem1 = New DevExpress.XtraScheduler.UI.PrintItem
        Me.PrintPageSetupItem1 = New DevExpress.XtraScheduler.UI.PrintPageSetupItem
        Me.NewAppointmentItem1 = New DevExpress.XtraScheduler.UI.NewAppointmentItem
        Me.NewRecurringAppointmentItem1 = New DevExpress.XtraScheduler.UI.NewRecurringAppointmentItem
        Me.SwitchTimeScalesCaptionItem1 = New DevExpress.XtraScheduler.UI.SwitchTimeScalesCaptionItem
        Me.SwitchCellsAutoHeightItem1 = New DevExpress.XtraScheduler.UI.SwitchCellsAutoHeightItem
        Me.ChangeSnapToCellsUIItem1 = New DevExpress.XtraScheduler.UI.ChangeSnapToCellsUIItem
        Me.EditAppointmentQueryItem1 = New DevExpress.XtraScheduler.UI.EditAppointmentQueryItem
        Me.EditOccurrenceUICommandItem1 = New DevExpress.XtraScheduler.UI.EditOccurrenceUICommandItem
        Me.EditSeriesUICommandItem1 = New DevExpress.XtraScheduler.UI.EditSeriesUICommandItem
        Me.DeleteAppointmentsItem1 = New DevExpress.XtraScheduler.UI.DeleteAppointmentsItem
        Me.DeleteOccurrenceItem1 = New DevExpress.XtraScheduler.UI.DeleteOccurrenceItem
        Me.DeleteSeriesItem1 = New DevExpress.XtraScheduler.UI.DeleteSeriesItem
        Me.SplitAppointmentItem1 = New DevExpress.XtraScheduler.UI.SplitAppointmentItem
        Me.ChangeAppointmentStatusItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentStatusItem
        Me.ChangeAppointmentLabelItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentLabelItem
        Me.ToggleRecurrenceItem1 = New DevExpress.XtraScheduler.UI.ToggleRecurrenceItem
        Me.ChangeAppointmentReminderItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentReminderItem
        Me.RepositoryItemDuration1 = New DevExpress.XtraScheduler.UI.RepositoryItemDuration
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
        Me.SearchableGridViewCustomers = New Torritix.Controls.SearchableGridView
        Me.PopupContainerControlAnimal = New DevExpress.XtraEditors.PopupContainerControl
        Me.SimpleButtonPopupCancel = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButtonPopupOK = New DevExpress.XtraEditors.SimpleButton
        Me.ListViewAnimals = New System.Windows.Forms.ListView
        Me.PanelControlHeaderInfo = New DevExpress.XtraEditors.PanelControl
        Me.PanelControlInfoBar = New DevExpress.XtraEditors.PanelControl
        Me.LabelInfo = New DevExpress.XtraEditors.LabelControl
        Me.PanelControlCloseInfoBar = New DevExpress.XtraEditors.PanelControl
        Me.LayoutControlSchedule = New DevExpress.XtraLayout.LayoutControl
        Me.LayoutControlGroupScheduler = New DevExpress.XtraLayout.LayoutControlGroup
        Me.LayoutControlItemScheduleCtrl = New DevExpress.XtraLayout.LayoutControlItem
        Me.StorageRosterAppointmentsByFunction = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.StorageEmployeeWorktime = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.StorageFunctionWorktime = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.StorageRosterAppointmentsByEmployee = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.StoragePublicHolidays = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem
        Me.BarButtonItemSearchAppointment = New DevExpress.XtraBars.BarButtonItem
        Me.SchedulerBarController1 = New DevExpress.XtraScheduler.UI.SchedulerBarController
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanelFilter.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.LayoutControlSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlSettings.SuspendLayout()
        CType(Me.ComboBoxEditResource.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditShowClosedFunctions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditShowPeopleNotAtWork.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditPermitOffRosterAppointments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageClientAppointments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlAppointment.SuspendLayout()
        CType(Me.SearchableGridLookUpEditCustomer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSourceCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerEditAnimal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditPID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ButtonEditPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupRoot, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimpleLabelItemAppointmentEditorHeader, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemAnimal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlContainer3.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.DateNavigatorSelectDates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigatorSelectDates.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemPermitOffRoster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResources, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDeptsSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemClinics, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowOffDuty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowClosedFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResourceSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelContainer1.SuspendLayout()
        Me.DockPanelAppointment.SuspendLayout()
        Me.DockPanelDateNavigator.SuspendLayout()
        CType(Me.RepositoryItemDuration1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchableGridViewCustomers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupContainerControlAnimal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PopupContainerControlAnimal.SuspendLayout()
        CType(Me.PanelControlHeaderInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlHeaderInfo.SuspendLayout()
        CType(Me.PanelControlInfoBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControlInfoBar.SuspendLayout()
        CType(Me.PanelControlCloseInfoBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlSchedule.SuspendLayout()
        CType(Me.LayoutControlGroupScheduler, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemScheduleCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageRosterAppointmentsByFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageEmployeeWorktime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageFunctionWorktime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageRosterAppointmentsByEmployee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StoragePublicHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.BarMain})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockManager = Me.DockManager1
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItemRefresh, Me.BarButtonItemMySchedule, Me.BarSubItemGroupBy, Me.BarSubItem1, Me.BarSubItem2, Me.BarSubItem3, Me.BarButtonItemDelegees, Me.BarSubItemSettings, Me.BarSubItemShowReminders, Me.BarCheckItemShowAllReminders, Me.BarCheckItemShowMyOwnReminders, Me.BarCheckItemMyOwnAndMyDelegatorsReminders, Me.BarButtonItemFindFreeTime, Me.BarButtonItemSearch, Me.OpenScheduleItem1, Me.SaveScheduleItem1, Me.PrintPreviewItem1, Me.PrintItem1, Me.PrintPageSetupItem1, Me.NewAppointmentItem1, Me.NewRecurringAppointmentItem1, Me.NavigateViewBackwardItem1, Me.NavigateViewForwardItem1, Me.GotoTodayItem1, Me.ViewZoomInItem1, Me.ViewZoomOutItem1, Me.SwitchToDayViewItem1, Me.SwitchToWorkWeekViewItem1, Me.SwitchToWeekViewItem1, Me.SwitchToMonthViewItem1, Me.SwitchToTimelineViewItem1, Me.SwitchToGanttViewItem1, Me.SwitchTimeScalesItem1, Me.SwitchTimeScalesCaptionItem1, Me.SwitchCellsAutoHeightItem1, Me.ChangeSnapToCellsUIItem1, Me.EditAppointmentQueryItem1, Me.EditOccurrenceUICommandItem1, Me.EditSeriesUICommandItem1, Me.DeleteAppointmentsItem1, Me.DeleteOccurrenceItem1, Me.DeleteSeriesItem1, Me.SplitAppointmentItem1, Me.ChangeAppointmentStatusItem1, Me.ChangeAppointmentLabelItem1, Me.ToggleRecurrenceItem1, Me.ChangeAppointmentReminderItem1, Me.BarButtonItemPrint, Me.BarButtonItemGroupByDate, Me.BarButtonItemGroupByResource, Me.SwitchToFullWeekViewItem1, Me.BarSubItemShowHide, Me.BarCheckItemDateNavigator, Me.BarCheckItemDayHeader, Me.BarCheckItemShowAllResources})
        Me.BarManager1.MainMenu = Me.BarMain
        Me.BarManager1.MaxItemId = 80
        Me.BarManager1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit1, Me.RepositoryItemDuration1})
        '
        'BarMain
        '
        Me.BarMain.BarName = "Main menu"
        Me.BarMain.DockCol = 0
        Me.BarMain.DockRow = 0
        Me.BarMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemMySchedule), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemGroupBy), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemDelegees), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemSettings), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemSearch), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemPrint)})
        Me.BarMain.OptionsBar.AllowQuickCustomization = False
        Me.BarMain.OptionsBar.DisableClose = True
        Me.BarMain.OptionsBar.DisableCustomization = True
        Me.BarMain.OptionsBar.DrawDragBorder = False
        Me.BarMain.OptionsBar.MultiLine = True
        Me.BarMain.OptionsBar.UseWholeRow = True
        resources.ApplyResources(Me.BarMain, "BarMain")
        '
        'BarButtonItemRefresh
        '
        resources.ApplyResources(Me.BarButtonItemRefresh, "BarButtonItemRefresh")
        Me.BarButtonItemRefresh.Id = 1
        Me.BarButtonItemRefresh.Name = "BarButtonItemRefresh"
        '
        'BarButtonItemMySchedule
        '
        resources.ApplyResources(Me.BarButtonItemMySchedule, "BarButtonItemMySchedule")
        Me.BarButtonItemMySchedule.Id = 2
        Me.BarButtonItemMySchedule.Name = "BarButtonItemMySchedule"
        '
        'BarSubItemGroupBy
        '
        resources.ApplyResources(Me.BarSubItemGroupBy, "BarSubItemGroupBy")
        Me.BarSubItemGroupBy.Id = 4
        Me.BarSubItemGroupBy.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemGroupByDate), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemGroupByResource)})
        Me.BarSubItemGroupBy.Name = "BarSubItemGroupBy"
        '
        'BarButtonItemGroupByDate
        '
        Me.BarButtonItemGroupByDate.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.BarButtonItemGroupByDate, "BarButtonItemGroupByDate")
        Me.BarButtonItemGroupByDate.Id = 71
        Me.BarButtonItemGroupByDate.Name = "BarButtonItemGroupByDate"
        '
        'BarButtonItemGroupByResource
        '
        Me.BarButtonItemGroupByResource.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        resources.ApplyResources(Me.BarButtonItemGroupByResource, "BarButtonItemGroupByResource")
        Me.BarButtonItemGroupByResource.Down = True
        Me.BarButtonItemGroupByResource.Id = 72
        Me.BarButtonItemGroupByResource.Name = "BarButtonItemGroupByResource"
        '
        'BarSubItem1
        '
        resources.ApplyResources(Me.BarSubItem1, "BarSubItem1")
        Me.BarSubItem1.Id = 8
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToDayViewItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToWorkWeekViewItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToWeekViewItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToFullWeekViewItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToMonthViewItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchToTimelineViewItem1), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.None, False, Me.SwitchToGanttViewItem1, False)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'SwitchToDayViewItem1
        '
        Me.SwitchToDayViewItem1.Id = 34
        Me.SwitchToDayViewItem1.Name = "SwitchToDayViewItem1"
        '
        'SwitchToWorkWeekViewItem1
        '
        Me.SwitchToWorkWeekViewItem1.Id = 35
        Me.SwitchToWorkWeekViewItem1.Name = "SwitchToWorkWeekViewItem1"
        '
        'SwitchToWeekViewItem1
        '
        Me.SwitchToWeekViewItem1.Id = 36
        Me.SwitchToWeekViewItem1.Name = "SwitchToWeekViewItem1"
        '
        'SwitchToFullWeekViewItem1
        '
        Me.SwitchToFullWeekViewItem1.Id = 39
        Me.SwitchToFullWeekViewItem1.Name = "SwitchToFullWeekViewItem1"
        Me.SwitchToFullWeekViewItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'SwitchToMonthViewItem1
        '
        Me.SwitchToMonthViewItem1.Id = 37
        Me.SwitchToMonthViewItem1.Name = "SwitchToMonthViewItem1"
        '
        'SwitchToTimelineViewItem1
        '
        Me.SwitchToTimelineViewItem1.Id = 38
        Me.SwitchToTimelineViewItem1.Name = "SwitchToTimelineViewItem1"
        '
        'SwitchToGanttViewItem1
        '
        Me.SwitchToGanttViewItem1.Id = 39
        Me.SwitchToGanttViewItem1.Name = "SwitchToGanttViewItem1"
        Me.SwitchToGanttViewItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'BarSubItem3
        '
        resources.ApplyResources(Me.BarSubItem3, "BarSubItem3")
        Me.BarSubItem3.Id = 20
        Me.BarSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ViewZoomInItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.ViewZoomOutItem1)})
        Me.BarSubItem3.Name = "BarSubItem3"
        '
        'ViewZoomInItem1
        '
        Me.ViewZoomInItem1.Id = 44
        Me.ViewZoomInItem1.Name = "ViewZoomInItem1"
        '
        'ViewZoomOutItem1
        '
        Me.ViewZoomOutItem1.Id = 45
        Me.ViewZoomOutItem1.Name = "ViewZoomOutItem1"
        '
        'BarSubItem2
        '
        resources.ApplyResources(Me.BarSubItem2, "BarSubItem2")
        Me.BarSubItem2.Id = 9
        Me.BarSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.NavigateViewBackwardItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.NavigateViewForwardItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.GotoTodayItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItemFindFreeTime)})
        Me.BarSubItem2.Name = "BarSubItem2"
        '
        'NavigateViewBackwardItem1
        '
        resources.ApplyResources(Me.NavigateViewBackwardItem1, "NavigateViewBackwardItem1")
        Me.NavigateViewBackwardItem1.Id = 46
        Me.NavigateViewBackwardItem1.Name = "NavigateViewBackwardItem1"
        '
        'NavigateViewForwardItem1
        '
        resources.ApplyResources(Me.NavigateViewForwardItem1, "NavigateViewForwardItem1")
        Me.NavigateViewForwardItem1.Id = 47
        Me.NavigateViewForwardItem1.Name = "NavigateViewForwardItem1"
        '
        'GotoTodayItem1
        '
        resources.ApplyResources(Me.GotoTodayItem1, "GotoTodayItem1")
        Me.GotoTodayItem1.Id = 48
        Me.GotoTodayItem1.Name = "GotoTodayItem1"
        '
        'BarButtonItemFindFreeTime
        '
        resources.ApplyResources(Me.BarButtonItemFindFreeTime, "BarButtonItemFindFreeTime")
        Me.BarButtonItemFindFreeTime.Id = 28
        Me.BarButtonItemFindFreeTime.ImageOptions.Image = My.Resources.Resources.vista_medical_search_appointment_scheduler_16
        Me.BarButtonItemFindFreeTime.Name = "BarButtonItemFindFreeTime"
        '
        'BarButtonItemDelegees
        '
        resources.ApplyResources(Me.BarButtonItemDelegees, "BarButtonItemDelegees")
        Me.BarButtonItemDelegees.Id = 21
        Me.BarButtonItemDelegees.Name = "BarButtonItemDelegees"
        '
        'BarSubItemSettings
        '
        resources.ApplyResources(Me.BarSubItemSettings, "BarSubItemSettings")
        Me.BarSubItemSettings.Id = 23
        Me.BarSubItemSettings.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemShowReminders), New DevExpress.XtraBars.LinkPersistInfo(Me.SwitchTimeScalesItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItemShowHide), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemShowAllResources)})
        Me.BarSubItemSettings.Name = "BarSubItemSettings"
        '
        'BarSubItemShowReminders
        '
        resources.ApplyResources(Me.BarSubItemShowReminders, "BarSubItemShowReminders")
        Me.BarSubItemShowReminders.Id = 24
        Me.BarSubItemShowReminders.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemShowAllReminders), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemShowMyOwnReminders), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemMyOwnAndMyDelegatorsReminders)})
        Me.BarSubItemShowReminders.Name = "BarSubItemShowReminders"
        '
        'BarCheckItemShowAllReminders
        '
        Me.BarCheckItemShowAllReminders.BindableChecked = True
        resources.ApplyResources(Me.BarCheckItemShowAllReminders, "BarCheckItemShowAllReminders")
        Me.BarCheckItemShowAllReminders.Checked = True
        Me.BarCheckItemShowAllReminders.Id = 25
        Me.BarCheckItemShowAllReminders.Name = "BarCheckItemShowAllReminders"
        '
        'BarCheckItemShowMyOwnReminders
        '
        resources.ApplyResources(Me.BarCheckItemShowMyOwnReminders, "BarCheckItemShowMyOwnReminders")
        Me.BarCheckItemShowMyOwnReminders.Id = 26
        Me.BarCheckItemShowMyOwnReminders.Name = "BarCheckItemShowMyOwnReminders"
        '
        'BarCheckItemMyOwnAndMyDelegatorsReminders
        '
        resources.ApplyResources(Me.BarCheckItemMyOwnAndMyDelegatorsReminders, "BarCheckItemMyOwnAndMyDelegatorsReminders")
        Me.BarCheckItemMyOwnAndMyDelegatorsReminders.Id = 27
        Me.BarCheckItemMyOwnAndMyDelegatorsReminders.Name = "BarCheckItemMyOwnAndMyDelegatorsReminders"
        '
        'SwitchTimeScalesItem1
        '
        Me.SwitchTimeScalesItem1.Id = 40
        Me.SwitchTimeScalesItem1.Name = "SwitchTimeScalesItem1"
        '
        'BarSubItemShowHide
        '
        resources.ApplyResources(Me.BarSubItemShowHide, "BarSubItemShowHide")
        Me.BarSubItemShowHide.Id = 75
        Me.BarSubItemShowHide.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemDateNavigator), New DevExpress.XtraBars.LinkPersistInfo(Me.BarCheckItemDayHeader)})
        Me.BarSubItemShowHide.Name = "BarSubItemShowHide"
        '
        'BarCheckItemDateNavigator
        '
        Me.BarCheckItemDateNavigator.BindableChecked = True
        resources.ApplyResources(Me.BarCheckItemDateNavigator, "BarCheckItemDateNavigator")
        Me.BarCheckItemDateNavigator.Checked = True
        Me.BarCheckItemDateNavigator.Id = 76
        Me.BarCheckItemDateNavigator.Name = "BarCheckItemDateNavigator"
        '
        'BarCheckItemDayHeader
        '
        Me.BarCheckItemDayHeader.BindableChecked = True
        resources.ApplyResources(Me.BarCheckItemDayHeader, "BarCheckItemDayHeader")
        Me.BarCheckItemDayHeader.Checked = True
        Me.BarCheckItemDayHeader.Id = 77
        Me.BarCheckItemDayHeader.Name = "BarCheckItemDayHeader"
        '
        'BarCheckItemShowAllResources
        '
        resources.ApplyResources(Me.BarCheckItemShowAllResources, "BarCheckItemShowAllResources")
        Me.BarCheckItemShowAllResources.Id = 79
        Me.BarCheckItemShowAllResources.Name = "BarCheckItemShowAllResources"
        '
        'BarButtonItemSearch
        '
        resources.ApplyResources(Me.BarButtonItemSearch, "BarButtonItemSearch")
        Me.BarButtonItemSearch.Id = 30
        Me.BarButtonItemSearch.Name = "BarButtonItemSearch"
        '
        'BarButtonItemPrint
        '
        resources.ApplyResources(Me.BarButtonItemPrint, "BarButtonItemPrint")
        Me.BarButtonItemPrint.Id = 70
        Me.BarButtonItemPrint.Name = "BarButtonItemPrint"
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
        'DockManager1
        '
        Me.DockManager1.Form = Me
        Me.DockManager1.MenuManager = Me.BarManager1
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanelFilter, Me.panelContainer1})
        Me.DockManager1.SerializationOptions.RestoreDockPanelsText = False
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'DockPanelFilter
        '
        Me.DockPanelFilter.Appearance.BackColor = CType(resources.GetObject("DockPanelFilter.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelFilter.Appearance.Options.UseBackColor = True
        Me.DockPanelFilter.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanelFilter.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanelFilter.ID = New System.Guid("9339e978-66ad-4ff3-a088-15ed9e392169")
        resources.ApplyResources(Me.DockPanelFilter, "DockPanelFilter")
        Me.DockPanelFilter.Name = "DockPanelFilter"
        Me.DockPanelFilter.Options.AllowFloating = False
        Me.DockPanelFilter.Options.FloatOnDblClick = False
        Me.DockPanelFilter.Options.ShowCloseButton = False
        Me.DockPanelFilter.OriginalSize = New System.Drawing.Size(231, 133)
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.PanelControl1)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        Me.ToolTipController2.SetToolTipIconType(Me.DockPanel1_Container, CType(resources.GetObject("DockPanel1_Container.ToolTipIconType"), DevExpress.Utils.ToolTipIconType))
        Me.ToolTipController1.SetToolTipIconType(Me.DockPanel1_Container, CType(resources.GetObject("DockPanel1_Container.ToolTipIconType1"), DevExpress.Utils.ToolTipIconType))
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.LayoutControlSettings)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'LayoutControlSettings
        '
        Me.LayoutControlSettings.Controls.Add(Me.ComboBoxEditResource)
        Me.LayoutControlSettings.Controls.Add(Me.CheckEditShowClosedFunctions)
        Me.LayoutControlSettings.Controls.Add(Me.CheckEditShowPeopleNotAtWork)
        Me.LayoutControlSettings.Controls.Add(Me.ComboBoxEditClinics)
        Me.LayoutControlSettings.Controls.Add(Me.CheckedComboBoxEditDepartments)
        Me.LayoutControlSettings.Controls.Add(Me.CheckEditPermitOffRosterAppointments)
        Me.LayoutControlSettings.Controls.Add(Me.ResourcesCheckedListBoxControl1)
        resources.ApplyResources(Me.LayoutControlSettings, "LayoutControlSettings")
        Me.LayoutControlSettings.Name = "LayoutControlSettings"
        Me.LayoutControlSettings.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlSettings.Root = Me.LayoutControlGroupSettings
        '
        'ComboBoxEditResource
        '
        Me.ComboBoxEditResource.EnterMoveNextControl = True
        resources.ApplyResources(Me.ComboBoxEditResource, "ComboBoxEditResource")
        Me.ComboBoxEditResource.MenuManager = Me.BarManager1
        Me.ComboBoxEditResource.Name = "ComboBoxEditResource"
        Me.ComboBoxEditResource.Properties.AllowFocused = False
        Me.ComboBoxEditResource.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditResource.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditResource.Properties.NullValuePrompt = resources.GetString("ComboBoxEditResource.Properties.NullValuePrompt")
        Me.ComboBoxEditResource.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEditResource.StyleController = Me.LayoutControlSettings
        Me.ComboBoxEditResource.Tag = "usa"
        '
        'CheckEditShowClosedFunctions
        '
        resources.ApplyResources(Me.CheckEditShowClosedFunctions, "CheckEditShowClosedFunctions")
        Me.CheckEditShowClosedFunctions.MenuManager = Me.BarManager1
        Me.CheckEditShowClosedFunctions.Name = "CheckEditShowClosedFunctions"
        Me.CheckEditShowClosedFunctions.Properties.AutoHeight = CType(resources.GetObject("CheckEditShowClosedFunctions.Properties.AutoHeight"), Boolean)
        Me.CheckEditShowClosedFunctions.Properties.Caption = resources.GetString("CheckEditShowClosedFunctions.Properties.Caption")
        Me.CheckEditShowClosedFunctions.StyleController = Me.LayoutControlSettings
        '
        'CheckEditShowPeopleNotAtWork
        '
        resources.ApplyResources(Me.CheckEditShowPeopleNotAtWork, "CheckEditShowPeopleNotAtWork")
        Me.CheckEditShowPeopleNotAtWork.MenuManager = Me.BarManager1
        Me.CheckEditShowPeopleNotAtWork.Name = "CheckEditShowPeopleNotAtWork"
        Me.CheckEditShowPeopleNotAtWork.Properties.AutoHeight = CType(resources.GetObject("CheckEditShowPeopleNotAtWork.Properties.AutoHeight"), Boolean)
        Me.CheckEditShowPeopleNotAtWork.Properties.Caption = resources.GetString("CheckEditShowPeopleNotAtWork.Properties.Caption")
        Me.CheckEditShowPeopleNotAtWork.StyleController = Me.LayoutControlSettings
        '
        'ComboBoxEditClinics
        '
        Me.ComboBoxEditClinics.EnterMoveNextControl = True
        resources.ApplyResources(Me.ComboBoxEditClinics, "ComboBoxEditClinics")
        Me.ComboBoxEditClinics.MenuManager = Me.BarManager1
        Me.ComboBoxEditClinics.Name = "ComboBoxEditClinics"
        Me.ComboBoxEditClinics.Properties.AllowFocused = False
        Me.ComboBoxEditClinics.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.ComboBoxEditClinics.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ComboBoxEditClinics.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ComboBoxEditClinics.Properties.ImmediatePopup = True
        Me.ComboBoxEditClinics.Properties.NullValuePrompt = resources.GetString("ComboBoxEditClinics.Properties.NullValuePrompt")
        Me.ComboBoxEditClinics.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.ComboBoxEditClinics.StyleController = Me.LayoutControlSettings
        '
        'CheckedComboBoxEditDepartments
        '
        Me.CheckedComboBoxEditDepartments.EnterMoveNextControl = True
        resources.ApplyResources(Me.CheckedComboBoxEditDepartments, "CheckedComboBoxEditDepartments")
        Me.CheckedComboBoxEditDepartments.MenuManager = Me.BarManager1
        Me.CheckedComboBoxEditDepartments.Name = "CheckedComboBoxEditDepartments"
        Me.CheckedComboBoxEditDepartments.Properties.AutoHeight = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.AutoHeight"), Boolean)
        Me.CheckedComboBoxEditDepartments.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.CheckedComboBoxEditDepartments.Properties.Mask.EditMask = resources.GetString("CheckedComboBoxEditDepartments.Properties.Mask.EditMask")
        Me.CheckedComboBoxEditDepartments.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.CheckedComboBoxEditDepartments.Properties.Mask.SaveLiteral = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Mask.SaveLiteral"), Boolean)
        Me.CheckedComboBoxEditDepartments.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("CheckedComboBoxEditDepartments.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.CheckedComboBoxEditDepartments.Properties.NullValuePrompt = resources.GetString("CheckedComboBoxEditDepartments.Properties.NullValuePrompt")
        Me.CheckedComboBoxEditDepartments.StyleController = Me.LayoutControlSettings
        '
        'CheckEditPermitOffRosterAppointments
        '
        resources.ApplyResources(Me.CheckEditPermitOffRosterAppointments, "CheckEditPermitOffRosterAppointments")
        Me.CheckEditPermitOffRosterAppointments.MenuManager = Me.BarManager1
        Me.CheckEditPermitOffRosterAppointments.Name = "CheckEditPermitOffRosterAppointments"
        Me.CheckEditPermitOffRosterAppointments.Properties.AutoHeight = CType(resources.GetObject("CheckEditPermitOffRosterAppointments.Properties.AutoHeight"), Boolean)
        Me.CheckEditPermitOffRosterAppointments.Properties.Caption = resources.GetString("CheckEditPermitOffRosterAppointments.Properties.Caption")
        Me.CheckEditPermitOffRosterAppointments.StyleController = Me.LayoutControlSettings
        '
        'ResourcesCheckedListBoxControl1
        '
        Me.ResourcesCheckedListBoxControl1.CheckOnClick = True
        resources.ApplyResources(Me.ResourcesCheckedListBoxControl1, "ResourcesCheckedListBoxControl1")
        Me.ResourcesCheckedListBoxControl1.Name = "ResourcesCheckedListBoxControl1"
        Me.ResourcesCheckedListBoxControl1.SchedulerControl = Me.SchedulerControl1
        Me.ResourcesCheckedListBoxControl1.StyleController = Me.LayoutControlSettings
        Me.ResourcesCheckedListBoxControl1.ToolTipController = Me.ToolTipController2
        '
        'SchedulerControl1
        '
        Me.SchedulerControl1.DataStorage = Me.StorageClientAppointments
        Me.SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
        resources.ApplyResources(Me.SchedulerControl1, "SchedulerControl1")
        Me.SchedulerControl1.MenuManager = Me.BarManager1
        Me.SchedulerControl1.Name = "SchedulerControl1"
        Me.SchedulerControl1.OptionsBehavior.RecurrentAppointmentEditAction = DevExpress.XtraScheduler.RecurrentAppointmentAction.Series
        Me.SchedulerControl1.OptionsBehavior.SelectOnRightClick = True
        Me.SchedulerControl1.OptionsCustomization.AllowAppointmentCopy = DevExpress.XtraScheduler.UsedAppointmentType.NonRecurring
        Me.SchedulerControl1.OptionsCustomization.AllowDisplayAppointmentFlyout = False
        Me.SchedulerControl1.OptionsView.EnableAnimation = False
        Me.SchedulerControl1.OptionsView.FirstDayOfWeek = DevExpress.XtraScheduler.FirstDayOfWeek.Monday
        Me.SchedulerControl1.OptionsView.NavigationButtons.Visibility = DevExpress.XtraScheduler.NavigationButtonVisibility.Never
        Me.SchedulerControl1.OptionsView.ResourceHeaders.ImageSize = New System.Drawing.Size(24, 24)
        Me.SchedulerControl1.OptionsView.ResourceHeaders.ImageSizeMode = DevExpress.XtraScheduler.HeaderImageSizeMode.ZoomImage
        Me.SchedulerControl1.OptionsView.ToolTipVisibility = DevExpress.XtraScheduler.ToolTipVisibility.Never
        '
        'dailyPrintStyle
        '
        dailyPrintStyle.AppointmentFont = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dailyPrintStyle.CalendarHeaderVisible = False
        dailyPrintStyle.HeadingsFont = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        dailyPrintStyle.ResourceOptions.ResourcesKind = DevExpress.XtraScheduler.Printing.ResourcesKind.OnScreen
        dailyPrintStyle.UseActiveViewTimeScale = True
        '
        'weeklyPrintStyle
        '
        weeklyPrintStyle.CalendarHeaderVisible = False
        weeklyPrintStyle.UseActiveViewTimeScale = True
        '
        'monthlyPrintStyle
        '
        monthlyPrintStyle.CalendarHeaderVisible = False
        '
        'SchedulerControl1.PrintStyles
        '
        Me.SchedulerControl1.PrintStyles.Add(dailyPrintStyle)
        Me.SchedulerControl1.PrintStyles.Add(weeklyPrintStyle)
        Me.SchedulerControl1.PrintStyles.Add(monthlyPrintStyle)
        Me.SchedulerControl1.PrintStyles.Add(triFoldPrintStyle)
        Me.SchedulerControl1.PrintStyles.Add(calendarDetailsPrintStyle)
        Me.SchedulerControl1.PrintStyles.Add(memoPrintStyle)
        Me.SchedulerControl1.Start = New Date(2011, 6, 27, 0, 0, 0, 0)
        Me.SchedulerControl1.ToolTipController = Me.ToolTipController1
        Me.SchedulerControl1.Views.DayView.ResourcesPerPage = 10
        timeRuler.AlwaysShowTimeDesignator = True
        timeRuler.ShowMinutes = True
        timeRuler.TimeZoneId = "W. Europe Standard Time"
        timeRuler.UseClientTimeZone = False
        Me.SchedulerControl1.Views.DayView.TimeRulers.Add(timeRuler)
        Me.SchedulerControl1.Views.DayView.TimeScale = System.TimeSpan.Parse("00:15:00")
        Me.SchedulerControl1.Views.DayView.WorkTime = New DevExpress.XtraScheduler.WorkTimeInterval(System.TimeSpan.Parse("09:00:00"), System.TimeSpan.Parse("09:00:00"))
        Me.SchedulerControl1.Views.FullWeekView.Enabled = True
        Me.SchedulerControl1.Views.MonthView.ResourcesPerPage = 10
        Me.SchedulerControl1.Views.TimelineView.ResourcesPerPage = 10
        Me.SchedulerControl1.Views.WeekView.ResourcesPerPage = 10
        Me.SchedulerControl1.Views.WorkWeekView.ResourcesPerPage = 10
        timeRuler2.ShowMinutes = True
        timeRuler2.TimeZoneId = "W. Europe Standard Time"
        timeRuler2.UseClientTimeZone = False
        Me.SchedulerControl1.Views.WorkWeekView.TimeRulers.Add(timeRuler2)
        Me.SchedulerControl1.Views.WorkWeekView.TimeScale = System.TimeSpan.Parse("00:15:00")
        Me.SchedulerControl1.Views.WorkWeekView.WorkTime = New DevExpress.XtraScheduler.WorkTimeInterval(System.TimeSpan.Parse("09:00:00"), System.TimeSpan.Parse("09:00:00"))
        '
        'StorageClientAppointments
        '
        Me.StorageClientAppointments.Appointments.AutoReload = False
        Me.StorageClientAppointments.Resources.AutoReload = False
        Me.StorageClientAppointments.Resources.ColorSaving = DevExpress.XtraScheduler.ColorSavingType.ArgbColor
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 10000
        Me.ToolTipController1.Rounded = True
        '
        'ToolTipController2
        '
        Me.ToolTipController2.AutoPopDelay = 3000
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.PanelControl2)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        Me.ToolTipController2.SetToolTipIconType(Me.ControlContainer1, CType(resources.GetObject("ControlContainer1.ToolTipIconType"), DevExpress.Utils.ToolTipIconType))
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.LayoutControlAppointment)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'LayoutControlAppointment
        '
        Me.LayoutControlAppointment.AllowCustomization = False
        Me.LayoutControlAppointment.AllowDrop = True
        Me.LayoutControlAppointment.Controls.Add(Me.LabelControlResetDragDropForm)
        Me.LayoutControlAppointment.Controls.Add(Me.SearchableGridLookUpEditCustomer)
        Me.LayoutControlAppointment.Controls.Add(Me.PopupContainerEditAnimal)
        Me.LayoutControlAppointment.Controls.Add(Me.ButtonEditPID)
        Me.LayoutControlAppointment.Controls.Add(Me.MemoEditDescription)
        Me.LayoutControlAppointment.Controls.Add(Me.TextEditSubject)
        Me.LayoutControlAppointment.Controls.Add(Me.ButtonEditPhone)
        resources.ApplyResources(Me.LayoutControlAppointment, "LayoutControlAppointment")
        Me.LayoutControlAppointment.Name = "LayoutControlAppointment"
        Me.LayoutControlAppointment.OptionsFocus.EnableAutoTabOrder = False
        Me.LayoutControlAppointment.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlAppointment.Root = Me.LayoutControlGroupRoot
        Me.LayoutControlAppointment.ToolTipController = Me.ToolTipController1
        '
        'LabelControlResetDragDropForm
        '
        Me.LabelControlResetDragDropForm.Appearance.Image = My.Resources.Resources.delete
        Me.LabelControlResetDragDropForm.Appearance.Options.UseImage = True
        resources.ApplyResources(Me.LabelControlResetDragDropForm, "LabelControlResetDragDropForm")
        Me.LabelControlResetDragDropForm.Name = "LabelControlResetDragDropForm"
        Me.LabelControlResetDragDropForm.StyleController = Me.LayoutControlAppointment
        '
        'SearchableGridLookUpEditCustomer
        '
        Me.SearchableGridLookUpEditCustomer.EnterMoveNextControl = True
        resources.ApplyResources(Me.SearchableGridLookUpEditCustomer, "SearchableGridLookUpEditCustomer")
        Me.SearchableGridLookUpEditCustomer.MenuManager = Me.BarManager1
        Me.SearchableGridLookUpEditCustomer.Name = "SearchableGridLookUpEditCustomer"
        Me.SearchableGridLookUpEditCustomer.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("SearchableGridLookUpEditCustomer.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.SearchableGridLookUpEditCustomer.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.SearchableGridLookUpEditCustomer.Properties.AutoComplete = False
        Me.SearchableGridLookUpEditCustomer.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("SearchableGridLookUpEditCustomer.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.SearchableGridLookUpEditCustomer.Properties.DataSource = Me.BindingSourceCustomers
        Me.SearchableGridLookUpEditCustomer.Properties.ImmediatePopup = True
        Me.SearchableGridLookUpEditCustomer.Properties.NullText = resources.GetString("SearchableGridLookUpEditCustomer.Properties.NullText")
        Me.SearchableGridLookUpEditCustomer.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.SearchableGridLookUpEditCustomer.Properties.ShowFooter = False
        Me.SearchableGridLookUpEditCustomer.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
        Me.SearchableGridLookUpEditCustomer.StyleController = Me.LayoutControlAppointment
        '
        'PopupContainerEditAnimal
        '
        Me.PopupContainerEditAnimal.EnterMoveNextControl = True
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
        'ButtonEditPID
        '
        Me.ButtonEditPID.EnterMoveNextControl = True
        resources.ApplyResources(Me.ButtonEditPID, "ButtonEditPID")
        Me.ButtonEditPID.MenuManager = Me.BarManager1
        Me.ButtonEditPID.Name = "ButtonEditPID"
        Me.ButtonEditPID.Properties.AllowNullInput = DevExpress.Utils.DefaultBoolean.[True]
        Me.ButtonEditPID.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("ButtonEditPID.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.ButtonEditPID.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.ButtonEditPID.Properties.AutoHeight = CType(resources.GetObject("ButtonEditPID.Properties.AutoHeight"), Boolean)
        Me.ButtonEditPID.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ButtonEditPID.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ButtonEditPID.Properties.Mask.EditMask = resources.GetString("ButtonEditPID.Properties.Mask.EditMask")
        Me.ButtonEditPID.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("ButtonEditPID.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.ButtonEditPID.Properties.Mask.SaveLiteral = CType(resources.GetObject("ButtonEditPID.Properties.Mask.SaveLiteral"), Boolean)
        Me.ButtonEditPID.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("ButtonEditPID.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.ButtonEditPID.Properties.NullValuePrompt = resources.GetString("ButtonEditPID.Properties.NullValuePrompt")
        Me.ButtonEditPID.StyleController = Me.LayoutControlAppointment
        '
        'MemoEditDescription
        '
        resources.ApplyResources(Me.MemoEditDescription, "MemoEditDescription")
        Me.MemoEditDescription.MenuManager = Me.BarManager1
        Me.MemoEditDescription.Name = "MemoEditDescription"
        Me.MemoEditDescription.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("MemoEditDescription.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.MemoEditDescription.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.MemoEditDescription.Properties.NullValuePrompt = resources.GetString("MemoEditDescription.Properties.NullValuePrompt")
        Me.MemoEditDescription.Properties.NullValuePromptShowForEmptyValue = CType(resources.GetObject("MemoEditDescription.Properties.NullValuePromptShowForEmptyValue"), Boolean)
        Me.MemoEditDescription.Properties.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.MemoEditDescription.StyleController = Me.LayoutControlAppointment
        Me.MemoEditDescription.ToolTipController = Me.ToolTipController1
        '
        'TextEditSubject
        '
        Me.TextEditSubject.EnterMoveNextControl = True
        resources.ApplyResources(Me.TextEditSubject, "TextEditSubject")
        Me.TextEditSubject.MenuManager = Me.BarManager1
        Me.TextEditSubject.Name = "TextEditSubject"
        Me.TextEditSubject.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("TextEditSubject.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.TextEditSubject.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.TextEditSubject.Properties.AutoHeight = CType(resources.GetObject("TextEditSubject.Properties.AutoHeight"), Boolean)
        Me.TextEditSubject.Properties.Mask.EditMask = resources.GetString("TextEditSubject.Properties.Mask.EditMask")
        Me.TextEditSubject.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("TextEditSubject.Properties.Mask.IgnoreMaskBlank"), Boolean)
        Me.TextEditSubject.Properties.Mask.SaveLiteral = CType(resources.GetObject("TextEditSubject.Properties.Mask.SaveLiteral"), Boolean)
        Me.TextEditSubject.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("TextEditSubject.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.TextEditSubject.Properties.NullValuePrompt = resources.GetString("TextEditSubject.Properties.NullValuePrompt")
        Me.TextEditSubject.StyleController = Me.LayoutControlAppointment
        '
        'ButtonEditPhone
        '
        Me.ButtonEditPhone.EnterMoveNextControl = True
        resources.ApplyResources(Me.ButtonEditPhone, "ButtonEditPhone")
        Me.ButtonEditPhone.MenuManager = Me.BarManager1
        Me.ButtonEditPhone.Name = "ButtonEditPhone"
        Me.ButtonEditPhone.Properties.AppearanceFocused.BackColor = CType(resources.GetObject("ButtonEditPhone.Properties.AppearanceFocused.BackColor"), System.Drawing.Color)
        Me.ButtonEditPhone.Properties.AppearanceFocused.Options.UseBackColor = True
        Me.ButtonEditPhone.Properties.AutoHeight = CType(resources.GetObject("ButtonEditPhone.Properties.AutoHeight"), Boolean)
        Me.ButtonEditPhone.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ButtonEditPhone.Properties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines)), New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("ButtonEditPhone.Properties.Buttons1"), DevExpress.XtraEditors.Controls.ButtonPredefines), resources.GetString("ButtonEditPhone.Properties.Buttons2"), CType(resources.GetObject("ButtonEditPhone.Properties.Buttons3"), Integer), CType(resources.GetObject("ButtonEditPhone.Properties.Buttons4"), Boolean), CType(resources.GetObject("ButtonEditPhone.Properties.Buttons5"), Boolean), CType(resources.GetObject("ButtonEditPhone.Properties.Buttons6"), Boolean), DevExpress_XtraEditors_Controls_EditorButtonImageOptions3, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), resources.GetString("ButtonEditPhone.Properties.Buttons7"))})
        Me.ButtonEditPhone.Properties.Mask.EditMask = resources.GetString("ButtonEditPhone.Properties.Mask.EditMask")
        Me.ButtonEditPhone.Properties.Mask.MaskType = CType(resources.GetObject("ButtonEditPhone.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
        Me.ButtonEditPhone.Properties.Mask.SaveLiteral = CType(resources.GetObject("ButtonEditPhone.Properties.Mask.SaveLiteral"), Boolean)
        Me.ButtonEditPhone.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("ButtonEditPhone.Properties.Mask.ShowPlaceHolders"), Boolean)
        Me.ButtonEditPhone.Properties.MaxLength = 20
        Me.ButtonEditPhone.Properties.NullValuePrompt = resources.GetString("ButtonEditPhone.Properties.NullValuePrompt")
        Me.ButtonEditPhone.StyleController = Me.LayoutControlAppointment
        '
        'LayoutControlGroupRoot
        '
        Me.LayoutControlGroupRoot.AllowHide = False
        resources.ApplyResources(Me.LayoutControlGroupRoot, "LayoutControlGroupRoot")
        Me.LayoutControlGroupRoot.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupRoot.GroupBordersVisible = False
        Me.LayoutControlGroupRoot.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemPhone, Me.LayoutControlItemDescription, Me.SimpleLabelItemAppointmentEditorHeader, Me.LayoutControlItemPID, Me.LayoutControlItemSubject, Me.LayoutControlItemAnimal, Me.LayoutControlItemCustomer, Me.EmptySpaceItem1, Me.LayoutControlItem2})
        Me.LayoutControlGroupRoot.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupRoot.Name = "Root"
        Me.LayoutControlGroupRoot.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlGroupRoot.Size = New System.Drawing.Size(242, 456)
        Me.LayoutControlGroupRoot.TextVisible = False
        '
        'LayoutControlItemPhone
        '
        Me.LayoutControlItemPhone.Control = Me.ButtonEditPhone
        resources.ApplyResources(Me.LayoutControlItemPhone, "LayoutControlItemPhone")
        Me.LayoutControlItemPhone.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItemPhone.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemPhone.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItemPhone.Name = "LayoutControlItemPhone"
        Me.LayoutControlItemPhone.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItemPhone.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemPhone.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItemDescription
        '
        Me.LayoutControlItemDescription.Control = Me.MemoEditDescription
        resources.ApplyResources(Me.LayoutControlItemDescription, "LayoutControlItemDescription")
        Me.LayoutControlItemDescription.Location = New System.Drawing.Point(0, 143)
        Me.LayoutControlItemDescription.Name = "LayoutControlItemDescription"
        Me.LayoutControlItemDescription.Size = New System.Drawing.Size(242, 313)
        Me.LayoutControlItemDescription.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDescription.TextVisible = False
        '
        'SimpleLabelItemAppointmentEditorHeader
        '
        Me.SimpleLabelItemAppointmentEditorHeader.AllowHide = False
        Me.SimpleLabelItemAppointmentEditorHeader.AllowHotTrack = False
        resources.ApplyResources(Me.SimpleLabelItemAppointmentEditorHeader, "SimpleLabelItemAppointmentEditorHeader")
        Me.SimpleLabelItemAppointmentEditorHeader.Image = My.Resources.Resources.vista_3dgraphics_select_object_16
        Me.SimpleLabelItemAppointmentEditorHeader.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItemAppointmentEditorHeader.Name = "SimpleLabelItemAppointmentEditorHeader"
        Me.SimpleLabelItemAppointmentEditorHeader.OptionsToolTip.IconToolTipIconType = DevExpress.Utils.ToolTipIconType.Exclamation
        Me.SimpleLabelItemAppointmentEditorHeader.OptionsToolTip.IconToolTipTitle = "Drag & Drop"
        Me.SimpleLabelItemAppointmentEditorHeader.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.SimpleLabelItemAppointmentEditorHeader.ShowInCustomizationForm = False
        Me.SimpleLabelItemAppointmentEditorHeader.Size = New System.Drawing.Size(224, 20)
        Me.SimpleLabelItemAppointmentEditorHeader.Spacing = New DevExpress.XtraLayout.Utils.Padding(2, 0, 2, 2)
        Me.SimpleLabelItemAppointmentEditorHeader.Tag = " "
        Me.SimpleLabelItemAppointmentEditorHeader.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItemAppointmentEditorHeader.TextSize = New System.Drawing.Size(50, 16)
        '
        'LayoutControlItemPID
        '
        Me.LayoutControlItemPID.Control = Me.ButtonEditPID
        resources.ApplyResources(Me.LayoutControlItemPID, "LayoutControlItemPID")
        Me.LayoutControlItemPID.Location = New System.Drawing.Point(0, 47)
        Me.LayoutControlItemPID.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemPID.MinSize = New System.Drawing.Size(108, 24)
        Me.LayoutControlItemPID.Name = "LayoutControlItemPID"
        Me.LayoutControlItemPID.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItemPID.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemPID.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItemSubject
        '
        Me.LayoutControlItemSubject.Control = Me.TextEditSubject
        resources.ApplyResources(Me.LayoutControlItemSubject, "LayoutControlItemSubject")
        Me.LayoutControlItemSubject.Location = New System.Drawing.Point(0, 119)
        Me.LayoutControlItemSubject.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemSubject.MinSize = New System.Drawing.Size(108, 24)
        Me.LayoutControlItemSubject.Name = "LayoutControlItemSubject"
        Me.LayoutControlItemSubject.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItemSubject.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemSubject.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItemAnimal
        '
        Me.LayoutControlItemAnimal.Control = Me.PopupContainerEditAnimal
        resources.ApplyResources(Me.LayoutControlItemAnimal, "LayoutControlItemAnimal")
        Me.LayoutControlItemAnimal.Location = New System.Drawing.Point(0, 95)
        Me.LayoutControlItemAnimal.Name = "LayoutControlItemAnimal"
        Me.LayoutControlItemAnimal.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItemAnimal.TextSize = New System.Drawing.Size(46, 13)
        '
        'LayoutControlItemCustomer
        '
        Me.LayoutControlItemCustomer.Control = Me.SearchableGridLookUpEditCustomer
        resources.ApplyResources(Me.LayoutControlItemCustomer, "LayoutControlItemCustomer")
        Me.LayoutControlItemCustomer.Location = New System.Drawing.Point(0, 71)
        Me.LayoutControlItemCustomer.Name = "LayoutControlItemCustomer"
        Me.LayoutControlItemCustomer.Size = New System.Drawing.Size(242, 24)
        Me.LayoutControlItemCustomer.TextSize = New System.Drawing.Size(46, 13)
        '
        'EmptySpaceItem1
        '
        Me.EmptySpaceItem1.AllowHotTrack = False
        Me.EmptySpaceItem1.Location = New System.Drawing.Point(0, 20)
        Me.EmptySpaceItem1.MaxSize = New System.Drawing.Size(0, 3)
        Me.EmptySpaceItem1.MinSize = New System.Drawing.Size(104, 3)
        Me.EmptySpaceItem1.Name = "EmptySpaceItem1"
        Me.EmptySpaceItem1.Size = New System.Drawing.Size(242, 3)
        Me.EmptySpaceItem1.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.EmptySpaceItem1.TextSize = New System.Drawing.Size(0, 0)
        '
        'LayoutControlItem2
        '
        Me.LayoutControlItem2.Control = Me.LabelControlResetDragDropForm
        Me.LayoutControlItem2.Location = New System.Drawing.Point(224, 0)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(18, 20)
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem2.TextVisible = False
        '
        'ControlContainer3
        '
        Me.ControlContainer3.Controls.Add(Me.PanelControl3)
        resources.ApplyResources(Me.ControlContainer3, "ControlContainer3")
        Me.ControlContainer3.Name = "ControlContainer3"
        Me.ToolTipController2.SetToolTipIconType(Me.ControlContainer3, CType(resources.GetObject("ControlContainer3.ToolTipIconType"), DevExpress.Utils.ToolTipIconType))
        '
        'PanelControl3
        '
        Me.PanelControl3.Controls.Add(Me.DateNavigatorSelectDates)
        resources.ApplyResources(Me.PanelControl3, "PanelControl3")
        Me.PanelControl3.Name = "PanelControl3"
        '
        'DateNavigatorSelectDates
        '
        Me.DateNavigatorSelectDates.AllowDrop = False
        Me.DateNavigatorSelectDates.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateNavigatorSelectDates.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateNavigatorSelectDates.CellPadding = New System.Windows.Forms.Padding(2)
        Me.DateNavigatorSelectDates.Cursor = System.Windows.Forms.Cursors.Default
        resources.ApplyResources(Me.DateNavigatorSelectDates, "DateNavigatorSelectDates")
        Me.DateNavigatorSelectDates.FirstDayOfWeek = System.DayOfWeek.Monday
        Me.DateNavigatorSelectDates.Name = "DateNavigatorSelectDates"
        Me.DateNavigatorSelectDates.SchedulerControl = Me.SchedulerControl1
        '
        'LayoutControlGroupSettings
        '
        resources.ApplyResources(Me.LayoutControlGroupSettings, "LayoutControlGroupSettings")
        Me.LayoutControlGroupSettings.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupSettings.GroupBordersVisible = False
        Me.LayoutControlGroupSettings.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemPermitOffRoster, Me.LayoutControlItemResources, Me.LayoutControlItemDeptsSelect, Me.LayoutControlItemClinics, Me.LayoutControlItemShowOffDuty, Me.LayoutControlItemShowClosedFunctions, Me.LayoutControlItemResourceSelect})
        Me.LayoutControlGroupSettings.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupSettings.Name = "LayoutControlGroupSettings"
        Me.LayoutControlGroupSettings.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroupSettings.Size = New System.Drawing.Size(218, 695)
        Me.LayoutControlGroupSettings.TextVisible = False
        '
        'LayoutControlItemPermitOffRoster
        '
        Me.LayoutControlItemPermitOffRoster.Control = Me.CheckEditPermitOffRosterAppointments
        resources.ApplyResources(Me.LayoutControlItemPermitOffRoster, "LayoutControlItemPermitOffRoster")
        Me.LayoutControlItemPermitOffRoster.Location = New System.Drawing.Point(0, 668)
        Me.LayoutControlItemPermitOffRoster.MaxSize = New System.Drawing.Size(0, 23)
        Me.LayoutControlItemPermitOffRoster.MinSize = New System.Drawing.Size(175, 23)
        Me.LayoutControlItemPermitOffRoster.Name = "LayoutControlItemPermitOffRoster"
        Me.LayoutControlItemPermitOffRoster.Size = New System.Drawing.Size(214, 23)
        Me.LayoutControlItemPermitOffRoster.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemPermitOffRoster.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemPermitOffRoster.TextVisible = False
        '
        'LayoutControlItemResources
        '
        Me.LayoutControlItemResources.Control = Me.ResourcesCheckedListBoxControl1
        resources.ApplyResources(Me.LayoutControlItemResources, "LayoutControlItemResources")
        Me.LayoutControlItemResources.Location = New System.Drawing.Point(0, 72)
        Me.LayoutControlItemResources.Name = "LayoutControlItemResources"
        Me.LayoutControlItemResources.Size = New System.Drawing.Size(214, 550)
        Me.LayoutControlItemResources.TextLocation = DevExpress.Utils.Locations.Top
        Me.LayoutControlItemResources.TextSize = New System.Drawing.Size(50, 13)
        '
        'LayoutControlItemDeptsSelect
        '
        Me.LayoutControlItemDeptsSelect.Control = Me.CheckedComboBoxEditDepartments
        resources.ApplyResources(Me.LayoutControlItemDeptsSelect, "LayoutControlItemDeptsSelect")
        Me.LayoutControlItemDeptsSelect.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItemDeptsSelect.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemDeptsSelect.MinSize = New System.Drawing.Size(108, 24)
        Me.LayoutControlItemDeptsSelect.Name = "LayoutControlItemDeptsSelect"
        Me.LayoutControlItemDeptsSelect.Size = New System.Drawing.Size(214, 24)
        Me.LayoutControlItemDeptsSelect.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDeptsSelect.TextSize = New System.Drawing.Size(50, 13)
        '
        'LayoutControlItemClinics
        '
        Me.LayoutControlItemClinics.Control = Me.ComboBoxEditClinics
        resources.ApplyResources(Me.LayoutControlItemClinics, "LayoutControlItemClinics")
        Me.LayoutControlItemClinics.Location = New System.Drawing.Point(0, 24)
        Me.LayoutControlItemClinics.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemClinics.MinSize = New System.Drawing.Size(108, 24)
        Me.LayoutControlItemClinics.Name = "LayoutControlItemClinics"
        Me.LayoutControlItemClinics.Size = New System.Drawing.Size(214, 24)
        Me.LayoutControlItemClinics.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemClinics.TextSize = New System.Drawing.Size(50, 13)
        '
        'LayoutControlItemShowOffDuty
        '
        Me.LayoutControlItemShowOffDuty.Control = Me.CheckEditShowPeopleNotAtWork
        resources.ApplyResources(Me.LayoutControlItemShowOffDuty, "LayoutControlItemShowOffDuty")
        Me.LayoutControlItemShowOffDuty.Location = New System.Drawing.Point(0, 622)
        Me.LayoutControlItemShowOffDuty.MaxSize = New System.Drawing.Size(0, 23)
        Me.LayoutControlItemShowOffDuty.MinSize = New System.Drawing.Size(142, 23)
        Me.LayoutControlItemShowOffDuty.Name = "LayoutControlItemShowOffDuty"
        Me.LayoutControlItemShowOffDuty.Size = New System.Drawing.Size(214, 23)
        Me.LayoutControlItemShowOffDuty.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemShowOffDuty.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowOffDuty.TextVisible = False
        '
        'LayoutControlItemShowClosedFunctions
        '
        Me.LayoutControlItemShowClosedFunctions.Control = Me.CheckEditShowClosedFunctions
        resources.ApplyResources(Me.LayoutControlItemShowClosedFunctions, "LayoutControlItemShowClosedFunctions")
        Me.LayoutControlItemShowClosedFunctions.Location = New System.Drawing.Point(0, 645)
        Me.LayoutControlItemShowClosedFunctions.MaxSize = New System.Drawing.Size(0, 23)
        Me.LayoutControlItemShowClosedFunctions.MinSize = New System.Drawing.Size(133, 23)
        Me.LayoutControlItemShowClosedFunctions.Name = "LayoutControlItemShowClosedFunctions"
        Me.LayoutControlItemShowClosedFunctions.Size = New System.Drawing.Size(214, 23)
        Me.LayoutControlItemShowClosedFunctions.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemShowClosedFunctions.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowClosedFunctions.TextVisible = False
        '
        'LayoutControlItemResourceSelect
        '
        Me.LayoutControlItemResourceSelect.Control = Me.ComboBoxEditResource
        resources.ApplyResources(Me.LayoutControlItemResourceSelect, "LayoutControlItemResourceSelect")
        Me.LayoutControlItemResourceSelect.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemResourceSelect.MaxSize = New System.Drawing.Size(0, 24)
        Me.LayoutControlItemResourceSelect.MinSize = New System.Drawing.Size(108, 24)
        Me.LayoutControlItemResourceSelect.Name = "LayoutControlItemResourceSelect"
        Me.LayoutControlItemResourceSelect.Size = New System.Drawing.Size(214, 24)
        Me.LayoutControlItemResourceSelect.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemResourceSelect.TextSize = New System.Drawing.Size(50, 13)
        '
        'panelContainer1
        '
        Me.panelContainer1.Controls.Add(Me.DockPanelAppointment)
        Me.panelContainer1.Controls.Add(Me.DockPanelDateNavigator)
        Me.panelContainer1.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.panelContainer1.ID = New System.Guid("70eb54f4-eca5-49a9-98a3-38c54e094fb1")
        resources.ApplyResources(Me.panelContainer1, "panelContainer1")
        Me.panelContainer1.Name = "panelContainer1"
        Me.panelContainer1.OriginalSize = New System.Drawing.Size(255, 200)
        '
        'DockPanelAppointment
        '
        Me.DockPanelAppointment.Appearance.BackColor = CType(resources.GetObject("DockPanelAppointment.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelAppointment.Appearance.Options.UseBackColor = True
        Me.DockPanelAppointment.Controls.Add(Me.ControlContainer1)
        Me.DockPanelAppointment.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockPanelAppointment.ID = New System.Guid("c49387ed-5252-40bf-b964-8264b5e64bf9")
        resources.ApplyResources(Me.DockPanelAppointment, "DockPanelAppointment")
        Me.DockPanelAppointment.Name = "DockPanelAppointment"
        Me.DockPanelAppointment.Options.AllowFloating = False
        Me.DockPanelAppointment.Options.FloatOnDblClick = False
        Me.DockPanelAppointment.Options.ShowCloseButton = False
        Me.DockPanelAppointment.OriginalSize = New System.Drawing.Size(255, 489)
        '
        'DockPanelDateNavigator
        '
        Me.DockPanelDateNavigator.Appearance.BackColor = CType(resources.GetObject("DockPanelDateNavigator.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelDateNavigator.Appearance.Options.UseBackColor = True
        Me.DockPanelDateNavigator.Controls.Add(Me.ControlContainer3)
        Me.DockPanelDateNavigator.Dock = DevExpress.XtraBars.Docking.DockingStyle.Fill
        Me.DockPanelDateNavigator.FloatVertical = True
        Me.DockPanelDateNavigator.ID = New System.Guid("c22d7ae3-d085-47e7-9a02-4d089d421c59")
        resources.ApplyResources(Me.DockPanelDateNavigator, "DockPanelDateNavigator")
        Me.DockPanelDateNavigator.Name = "DockPanelDateNavigator"
        Me.DockPanelDateNavigator.Options.AllowDockAsTabbedDocument = False
        Me.DockPanelDateNavigator.Options.AllowFloating = False
        Me.DockPanelDateNavigator.Options.FloatOnDblClick = False
        Me.DockPanelDateNavigator.Options.ShowCloseButton = False
        Me.DockPanelDateNavigator.Options.ShowMaximizeButton = False
        Me.DockPanelDateNavigator.OriginalSize = New System.Drawing.Size(255, 239)
        '
        'OpenScheduleItem1
        '
        Me.OpenScheduleItem1.Id = 49
        Me.OpenScheduleItem1.Name = "OpenScheduleItem1"
        '
        'SaveScheduleItem1
        '
        Me.SaveScheduleItem1.Id = 50
        Me.SaveScheduleItem1.Name = "SaveScheduleItem1"
        '
        'PrintPreviewItem1
        '
        Me.PrintPreviewItem1.Id = 51
        Me.PrintPreviewItem1.Name = "PrintPreviewItem1"
        '
        'PrintItem1
        '
        Me.PrintItem1.Id = 52
        Me.PrintItem1.Name = "PrintItem1"
        '
        'PrintPageSetupItem1
        '
        Me.PrintPageSetupItem1.Id = 53
        Me.PrintPageSetupItem1.Name = "PrintPageSetupItem1"
        '
        'NewAppointmentItem1
        '
        Me.NewAppointmentItem1.Id = 54
        Me.NewAppointmentItem1.Name = "NewAppointmentItem1"
        '
        'NewRecurringAppointmentItem1
        '
        Me.NewRecurringAppointmentItem1.Id = 55
        Me.NewRecurringAppointmentItem1.Name = "NewRecurringAppointmentItem1"
        '
        'SwitchTimeScalesCaptionItem1
        '
        Me.SwitchTimeScalesCaptionItem1.Id = 56
        Me.SwitchTimeScalesCaptionItem1.Name = "SwitchTimeScalesCaptionItem1"
        '
        'SwitchCellsAutoHeightItem1
        '
        Me.SwitchCellsAutoHeightItem1.Id = 57
        Me.SwitchCellsAutoHeightItem1.Name = "SwitchCellsAutoHeightItem1"
        '
        'ChangeSnapToCellsUIItem1
        '
        Me.ChangeSnapToCellsUIItem1.Id = 58
        Me.ChangeSnapToCellsUIItem1.Name = "ChangeSnapToCellsUIItem1"
        '
        'EditAppointmentQueryItem1
        '
        Me.EditAppointmentQueryItem1.Id = 59
        Me.EditAppointmentQueryItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.EditOccurrenceUICommandItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.EditSeriesUICommandItem1)})
        Me.EditAppointmentQueryItem1.Name = "EditAppointmentQueryItem1"
        Me.EditAppointmentQueryItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'EditOccurrenceUICommandItem1
        '
        Me.EditOccurrenceUICommandItem1.Id = 60
        Me.EditOccurrenceUICommandItem1.Name = "EditOccurrenceUICommandItem1"
        '
        'EditSeriesUICommandItem1
        '
        Me.EditSeriesUICommandItem1.Id = 61
        Me.EditSeriesUICommandItem1.Name = "EditSeriesUICommandItem1"
        '
        'DeleteAppointmentsItem1
        '
        Me.DeleteAppointmentsItem1.Id = 62
        Me.DeleteAppointmentsItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteOccurrenceItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteSeriesItem1)})
        Me.DeleteAppointmentsItem1.Name = "DeleteAppointmentsItem1"
        Me.DeleteAppointmentsItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'DeleteOccurrenceItem1
        '
        Me.DeleteOccurrenceItem1.Id = 63
        Me.DeleteOccurrenceItem1.Name = "DeleteOccurrenceItem1"
        '
        'DeleteSeriesItem1
        '
        Me.DeleteSeriesItem1.Id = 64
        Me.DeleteSeriesItem1.Name = "DeleteSeriesItem1"
        '
        'SplitAppointmentItem1
        '
        Me.SplitAppointmentItem1.Id = 65
        Me.SplitAppointmentItem1.Name = "SplitAppointmentItem1"
        '
        'ChangeAppointmentStatusItem1
        '
        Me.ChangeAppointmentStatusItem1.Id = 66
        Me.ChangeAppointmentStatusItem1.Name = "ChangeAppointmentStatusItem1"
        '
        'ChangeAppointmentLabelItem1
        '
        Me.ChangeAppointmentLabelItem1.Id = 67
        Me.ChangeAppointmentLabelItem1.Name = "ChangeAppointmentLabelItem1"
        '
        'ToggleRecurrenceItem1
        '
        Me.ToggleRecurrenceItem1.Id = 68
        Me.ToggleRecurrenceItem1.Name = "ToggleRecurrenceItem1"
        '
        'ChangeAppointmentReminderItem1
        '
        Me.ChangeAppointmentReminderItem1.Edit = Me.RepositoryItemDuration1
        Me.ChangeAppointmentReminderItem1.Id = 69
        Me.ChangeAppointmentReminderItem1.Name = "ChangeAppointmentReminderItem1"
        Me.ChangeAppointmentReminderItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.Caption
        '
        'RepositoryItemDuration1
        '
        Me.RepositoryItemDuration1.AllowNullInput = DevExpress.Utils.DefaultBoolean.[False]
        resources.ApplyResources(Me.RepositoryItemDuration1, "RepositoryItemDuration1")
        Me.RepositoryItemDuration1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("RepositoryItemDuration1.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.RepositoryItemDuration1.DisabledStateText = Nothing
        Me.RepositoryItemDuration1.Name = "RepositoryItemDuration1"
        Me.RepositoryItemDuration1.ShowEmptyItem = True
        Me.RepositoryItemDuration1.ValidateOnEnterKey = True
        '
        'RepositoryItemSpinEdit1
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit1, "RepositoryItemSpinEdit1")
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.Default
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'SearchableGridViewCustomers
        '
        Me.SearchableGridViewCustomers.DataSourceRowHandle = 0
        Me.SearchableGridViewCustomers.FilteredRowsCount = 0
        Me.SearchableGridViewCustomers.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.SearchableGridViewCustomers.Name = "SearchableGridViewCustomers"
        Me.SearchableGridViewCustomers.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.SearchableGridViewCustomers.OptionsView.ShowGroupPanel = False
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
        Me.ListViewAnimals.HideSelection = False
        Me.ListViewAnimals.Name = "ListViewAnimals"
        Me.ListViewAnimals.UseCompatibleStateImageBehavior = False
        '
        'PanelControlHeaderInfo
        '
        Me.PanelControlHeaderInfo.Appearance.BackColor = CType(resources.GetObject("PanelControlHeaderInfo.Appearance.BackColor"), System.Drawing.Color)
        Me.PanelControlHeaderInfo.Appearance.BackColor2 = CType(resources.GetObject("PanelControlHeaderInfo.Appearance.BackColor2"), System.Drawing.Color)
        Me.PanelControlHeaderInfo.Appearance.Options.UseBackColor = True
        resources.ApplyResources(Me.PanelControlHeaderInfo, "PanelControlHeaderInfo")
        Me.PanelControlHeaderInfo.Controls.Add(Me.PanelControlInfoBar)
        Me.PanelControlHeaderInfo.Controls.Add(Me.PanelControlCloseInfoBar)
        Me.PanelControlHeaderInfo.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControlHeaderInfo.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControlHeaderInfo.Name = "PanelControlHeaderInfo"
        '
        'PanelControlInfoBar
        '
        resources.ApplyResources(Me.PanelControlInfoBar, "PanelControlInfoBar")
        Me.PanelControlInfoBar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlInfoBar.Controls.Add(Me.LabelInfo)
        Me.PanelControlInfoBar.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControlInfoBar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControlInfoBar.Name = "PanelControlInfoBar"
        '
        'LabelInfo
        '
        Me.LabelInfo.AutoEllipsis = True
        resources.ApplyResources(Me.LabelInfo, "LabelInfo")
        Me.LabelInfo.Name = "LabelInfo"
        '
        'PanelControlCloseInfoBar
        '
        Me.PanelControlCloseInfoBar.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControlCloseInfoBar.ContentImage = My.Resources.Resources.delete
        resources.ApplyResources(Me.PanelControlCloseInfoBar, "PanelControlCloseInfoBar")
        Me.PanelControlCloseInfoBar.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.PanelControlCloseInfoBar.LookAndFeel.UseDefaultLookAndFeel = False
        Me.PanelControlCloseInfoBar.Name = "PanelControlCloseInfoBar"
        '
        'LayoutControlSchedule
        '
        Me.LayoutControlSchedule.Controls.Add(Me.PopupContainerControlAnimal)
        Me.LayoutControlSchedule.Controls.Add(Me.SchedulerControl1)
        resources.ApplyResources(Me.LayoutControlSchedule, "LayoutControlSchedule")
        Me.LayoutControlSchedule.Name = "LayoutControlSchedule"
        Me.LayoutControlSchedule.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(907, 174, 250, 350)
        Me.LayoutControlSchedule.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlSchedule.Root = Me.LayoutControlGroupScheduler
        '
        'LayoutControlGroupScheduler
        '
        Me.LayoutControlGroupScheduler.AllowCustomizeChildren = False
        resources.ApplyResources(Me.LayoutControlGroupScheduler, "LayoutControlGroupScheduler")
        Me.LayoutControlGroupScheduler.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupScheduler.GroupBordersVisible = False
        Me.LayoutControlGroupScheduler.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemScheduleCtrl})
        Me.LayoutControlGroupScheduler.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupScheduler.Name = "Root"
        Me.LayoutControlGroupScheduler.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroupScheduler.Size = New System.Drawing.Size(790, 695)
        Me.LayoutControlGroupScheduler.TextVisible = False
        '
        'LayoutControlItemScheduleCtrl
        '
        Me.LayoutControlItemScheduleCtrl.Control = Me.SchedulerControl1
        resources.ApplyResources(Me.LayoutControlItemScheduleCtrl, "LayoutControlItemScheduleCtrl")
        Me.LayoutControlItemScheduleCtrl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemScheduleCtrl.Name = "LayoutControlItemScheduleCtrl"
        Me.LayoutControlItemScheduleCtrl.Padding = New DevExpress.XtraLayout.Utils.Padding(0, 0, 0, 0)
        Me.LayoutControlItemScheduleCtrl.Size = New System.Drawing.Size(786, 691)
        Me.LayoutControlItemScheduleCtrl.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemScheduleCtrl.TextVisible = False
        '
        'StorageRosterAppointmentsByFunction
        '
        Me.StorageRosterAppointmentsByFunction.EnableReminders = False
        '
        'StorageEmployeeWorktime
        '
        Me.StorageEmployeeWorktime.EnableReminders = False
        '
        'StorageFunctionWorktime
        '
        Me.StorageFunctionWorktime.EnableReminders = False
        '
        'LayoutControlItem1
        '
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 206)
        Me.LayoutControlItem1.Name = "LayoutControlItemAnimal"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(310, 24)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(96, 13)
        '
        'BarButtonItemSearchAppointment
        '
        resources.ApplyResources(Me.BarButtonItemSearchAppointment, "BarButtonItemSearchAppointment")
        Me.BarButtonItemSearchAppointment.Id = 30
        Me.BarButtonItemSearchAppointment.Name = "BarButtonItemSearchAppointment"
        '
        'SchedulerBarController1
        '
        Me.SchedulerBarController1.BarItems.Add(Me.OpenScheduleItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SaveScheduleItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.PrintPreviewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.PrintItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.PrintPageSetupItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.NewAppointmentItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.NewRecurringAppointmentItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.NavigateViewBackwardItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.NavigateViewForwardItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.GotoTodayItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ViewZoomInItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ViewZoomOutItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToDayViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToWorkWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToMonthViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToTimelineViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToGanttViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToFullWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchTimeScalesItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchTimeScalesCaptionItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchCellsAutoHeightItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ChangeSnapToCellsUIItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.EditAppointmentQueryItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.EditOccurrenceUICommandItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.EditSeriesUICommandItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.DeleteAppointmentsItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.DeleteOccurrenceItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.DeleteSeriesItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SplitAppointmentItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ChangeAppointmentStatusItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ChangeAppointmentLabelItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ToggleRecurrenceItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ChangeAppointmentReminderItem1)
        Me.SchedulerBarController1.Control = Me.SchedulerControl1
        '
        'Appointments
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LayoutControlSchedule)
        Me.Controls.Add(Me.PanelControlHeaderInfo)
        Me.Controls.Add(Me.DockPanelFilter)
        Me.Controls.Add(Me.panelContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Name = "Appointments"
        Me.NormalBounds = New System.Drawing.Rectangle(15, 15, 1286, 782)
        Me.NormalSize = New System.Drawing.Size(1286, 782)
        Me.ToolTipController1.SetToolTipIconType(Me, CType(resources.GetObject("$this.ToolTipIconType"), DevExpress.Utils.ToolTipIconType))
        Me.ToolTipController2.SetToolTipIconType(Me, CType(resources.GetObject("$this.ToolTipIconType1"), DevExpress.Utils.ToolTipIconType))
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanelFilter.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.LayoutControlSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlSettings.ResumeLayout(False)
        CType(Me.ComboBoxEditResource.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditShowClosedFunctions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditShowPeopleNotAtWork.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComboBoxEditClinics.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckedComboBoxEditDepartments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditPermitOffRosterAppointments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageClientAppointments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.LayoutControlAppointment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlAppointment.ResumeLayout(False)
        CType(Me.SearchableGridLookUpEditCustomer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSourceCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerEditAnimal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditPID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MemoEditDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEditSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ButtonEditPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupRoot, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimpleLabelItemAppointmentEditorHeader, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemAnimal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlContainer3.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.DateNavigatorSelectDates.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigatorSelectDates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemPermitOffRoster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResources, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDeptsSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemClinics, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowOffDuty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowClosedFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResourceSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelContainer1.ResumeLayout(False)
        Me.DockPanelAppointment.ResumeLayout(False)
        Me.DockPanelDateNavigator.ResumeLayout(False)
        CType(Me.RepositoryItemDuration1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchableGridViewCustomers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupContainerControlAnimal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PopupContainerControlAnimal.ResumeLayout(False)
        CType(Me.PanelControlHeaderInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlHeaderInfo.ResumeLayout(False)
        CType(Me.PanelControlInfoBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControlInfoBar.ResumeLayout(False)
        CType(Me.PanelControlCloseInfoBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlSchedule.ResumeLayout(False)
        CType(Me.LayoutControlGroupScheduler, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemScheduleCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageRosterAppointmentsByFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageEmployeeWorktime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageFunctionWorktime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageRosterAppointmentsByEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StoragePublicHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

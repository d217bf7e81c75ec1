Partial Class Administration
    Inherits Journal.BaseForm

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Administration))
        Dim DailyPrintStyle1 As DevExpress.XtraScheduler.Printing.DailyPrintStyle = New DevExpress.XtraScheduler.Printing.DailyPrintStyle()
        Dim WeeklyPrintStyle1 As DevExpress.XtraScheduler.Printing.WeeklyPrintStyle = New DevExpress.XtraScheduler.Printing.WeeklyPrintStyle()
        Dim MonthlyPrintStyle1 As DevExpress.XtraScheduler.Printing.MonthlyPrintStyle = New DevExpress.XtraScheduler.Printing.MonthlyPrintStyle()
        Dim TriFoldPrintStyle1 As DevExpress.XtraScheduler.Printing.TriFoldPrintStyle = New DevExpress.XtraScheduler.Printing.TriFoldPrintStyle()
        Dim CalendarDetailsPrintStyle1 As DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle = New DevExpress.XtraScheduler.Printing.CalendarDetailsPrintStyle()
        Dim MemoPrintStyle1 As DevExpress.XtraScheduler.Printing.MemoPrintStyle = New DevExpress.XtraScheduler.Printing.MemoPrintStyle()
        Dim TimeRuler1 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Dim TimeRuler2 As DevExpress.XtraScheduler.TimeRuler = New DevExpress.XtraScheduler.TimeRuler()
        Me.RibbonControl1 = New DevExpress.XtraBars.Ribbon.RibbonControl()
        Me.ImageCollectionRibbon32 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.BarButtonItemFunctionAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemListGroupPane = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemEmployeeAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemEmployeeImport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonGroupWorktimeModus = New DevExpress.XtraBars.BarButtonGroup()
        Me.BarButtonItemWorktimeModeFunction = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorktimeModeEmployees = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemGroupByDate = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemGroupByResource = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemTestdataGenerator = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPrintScheduler = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemPreviewScheduler = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemTotalTimeReport = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemFindFreeTime = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemDayView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorkWeekView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWeekView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemMonthView = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorktimeDay = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorktimeWorkWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorktimeWeek = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorktimeMonth = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemWorkAssignmentReport = New DevExpress.XtraBars.BarButtonItem()
        Me.OpenScheduleItem1 = New DevExpress.XtraScheduler.UI.OpenScheduleItem()
        Me.SaveScheduleItem1 = New DevExpress.XtraScheduler.UI.SaveScheduleItem()
        Me.PrintPreviewItem1 = New DevExpress.XtraScheduler.UI.PrintPreviewItem()
        Me.PrintItem1 = New DevExpress.XtraScheduler.UI.PrintItem()
        Me.PrintPageSetupItem1 = New DevExpress.XtraScheduler.UI.PrintPageSetupItem()
        Me.NewAppointmentItem1 = New DevExpress.XtraScheduler.UI.NewAppointmentItem()
        Me.NewRecurringAppointmentItem1 = New DevExpress.XtraScheduler.UI.NewRecurringAppointmentItem()
        Me.GotoTodayItem1 = New DevExpress.XtraScheduler.UI.GotoTodayItem()
        Me.ViewZoomInItem1 = New DevExpress.XtraScheduler.UI.ViewZoomInItem()
        Me.ViewZoomOutItem1 = New DevExpress.XtraScheduler.UI.ViewZoomOutItem()
        Me.SwitchToDayViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToDayViewItem()
        Me.SwitchToWorkWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToWorkWeekViewItem()
        Me.SwitchToWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToWeekViewItem()
        Me.SwitchToFullWeekViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToFullWeekViewItem()
        Me.SwitchToMonthViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToMonthViewItem()
        Me.SwitchToTimelineViewItem1 = New DevExpress.XtraScheduler.UI.SwitchToTimelineViewItem()
        Me.GroupByNoneItem1 = New DevExpress.XtraScheduler.UI.GroupByNoneItem()
        Me.GroupByDateItem1 = New DevExpress.XtraScheduler.UI.GroupByDateItem()
        Me.GroupByResourceItem1 = New DevExpress.XtraScheduler.UI.GroupByResourceItem()
        Me.SwitchTimeScalesItem1 = New DevExpress.XtraScheduler.UI.SwitchTimeScalesItem()
        Me.ChangeScaleWidthItem1 = New DevExpress.XtraScheduler.UI.ChangeScaleWidthItem()
        Me.RepositoryItemSpinEdit1 = New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit()
        Me.SwitchTimeScalesCaptionItem1 = New DevExpress.XtraScheduler.UI.SwitchTimeScalesCaptionItem()
        Me.SwitchCompressWeekendItem1 = New DevExpress.XtraScheduler.UI.SwitchCompressWeekendItem()
        Me.SwitchShowWorkTimeOnlyItem1 = New DevExpress.XtraScheduler.UI.SwitchShowWorkTimeOnlyItem()
        Me.SwitchCellsAutoHeightItem1 = New DevExpress.XtraScheduler.UI.SwitchCellsAutoHeightItem()
        Me.ChangeSnapToCellsUIItem1 = New DevExpress.XtraScheduler.UI.ChangeSnapToCellsUIItem()
        Me.EditAppointmentQueryItem1 = New DevExpress.XtraScheduler.UI.EditAppointmentQueryItem()
        Me.EditOccurrenceUICommandItem1 = New DevExpress.XtraScheduler.UI.EditOccurrenceUICommandItem()
        Me.EditSeriesUICommandItem1 = New DevExpress.XtraScheduler.UI.EditSeriesUICommandItem()
        Me.DeleteAppointmentsItem1 = New DevExpress.XtraScheduler.UI.DeleteAppointmentsItem()
        Me.DeleteOccurrenceItem1 = New DevExpress.XtraScheduler.UI.DeleteOccurrenceItem()
        Me.DeleteSeriesItem1 = New DevExpress.XtraScheduler.UI.DeleteSeriesItem()
        Me.SplitAppointmentItem1 = New DevExpress.XtraScheduler.UI.SplitAppointmentItem()
        Me.ChangeAppointmentStatusItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentStatusItem()
        Me.ChangeAppointmentLabelItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentLabelItem()
        Me.ToggleRecurrenceItem1 = New DevExpress.XtraScheduler.UI.ToggleRecurrenceItem()
        Me.ChangeAppointmentReminderItem1 = New DevExpress.XtraScheduler.UI.ChangeAppointmentReminderItem()
        Me.RepositoryItemDuration1 = New DevExpress.XtraScheduler.UI.RepositoryItemDuration()
        Me.PrintPreviewStaticItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.BarStaticItem1 = New DevExpress.XtraBars.BarStaticItem()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.PrintPreviewStaticItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem()
        Me.BarButtonItemForward = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemBackWard = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemMoveForward = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItemMoveBackward = New DevExpress.XtraBars.BarButtonItem()
        Me.RibbonPageRoster = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ViewNavigatorRibbonPageGroupRoster = New DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup()
        Me.ViewSelectorRibbonPageGroupRoster = New DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup()
        Me.RibbonPageGroupFreeTime = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupSchedulerGrouping = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupRosterPrint = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupReport = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupDayViewIntervals = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageWorkTime = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ViewNavigatorRibbonPageGroupWorktimes = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.ViewSelectorRibbonPageGroupWorktimes = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupWorktimeGroupBy = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupWorktimePrint = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupReports = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupWorktimeDayViewIntervals = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageEmployees = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupEmployeeCreate = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupEmployeeView = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupEmployeePrint = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageFunctions = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupFunctionCreate = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupFunctionView = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageGroupFunctionsPrint = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPagePublicHolidays = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ViewNavigatorRibbonPageGroupPublicHoliday = New DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup()
        Me.ViewSelectorRibbonPageGroupPublicHoliday = New DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup()
        Me.RibbonPageSettings = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.RibbonPageGroupDataImport = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RibbonPageEOCRates = New DevExpress.XtraBars.Ribbon.RibbonPage()
        Me.ViewNavigatorRibbonPageGroupEOCRates = New DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup()
        Me.ViewSelectorRibbonPageGroupEOCRates = New DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup()
        Me.RibbonPageGroupEOCRatesPrint = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar()
        Me.RepositoryItemZoomTrackBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar()
        Me.ToolTipController1 = New DevExpress.Utils.ToolTipController(Me.components)
        Me.ControlContainer2 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.ConflictsListUserControl1 = New Torritix.Roster.ConflictsListUserControl()
        Me.DockPanel1_Container = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.LayoutControlDockPanelRight = New DevExpress.XtraLayout.LayoutControl()
        Me.GroupControlViewSettings = New DevExpress.XtraEditors.GroupControl()
        Me.LayoutControlViewSettings = New DevExpress.XtraLayout.LayoutControl()
        Me.CheckEditShowEmployeesOff = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditShowDefaultWorktimes = New DevExpress.XtraEditors.CheckEdit()
        Me.CheckEditShowFunctionsOff = New DevExpress.XtraEditors.CheckEdit()
        Me.LayoutControlGroupViewSettings = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemShowOffDutyPersonell = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemShowDefaultWorktime = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemShowOffDutyFunctions = New DevExpress.XtraLayout.LayoutControlItem()
        Me.DateNavigator1 = New DevExpress.XtraScheduler.DateNavigator()
        Me.SchedulerControl1 = New DevExpress.XtraScheduler.SchedulerControl()
        Me.StorageRoster = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.ResourcesCheckedListBoxControl1 = New DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl()
        Me.RosterResourceFilter1 = New Torritix.Roster.RosterResourceFilter()
        Me.LayoutControlGroupDockPanelRight = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItemDateNav = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemFilterCtrl = New DevExpress.XtraLayout.LayoutControlItem()
        Me.LayoutControlItemResourceCombo = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SplitterItem1 = New DevExpress.XtraLayout.SplitterItem()
        Me.LayoutControlItemShowHideSpecial = New DevExpress.XtraLayout.LayoutControlItem()
        Me.ControlContainer1 = New DevExpress.XtraBars.Docking.ControlContainer()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.NavBarControlEmployees = New DevExpress.XtraNavBar.NavBarControl()
        Me.NavBarControlFunctions = New DevExpress.XtraNavBar.NavBarControl()
        Me.hideContainerBottom = New DevExpress.XtraBars.Docking.AutoHideContainer()
        Me.DockPanelConflicts = New DevExpress.XtraBars.Docking.DockPanel()
        Me.PanelMainForm = New System.Windows.Forms.Panel()
        Me.PanelContainer = New System.Windows.Forms.Panel()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.DockManager1 = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.DockPanelRight = New DevExpress.XtraBars.Docking.DockPanel()
        Me.DockPanelLeft = New DevExpress.XtraBars.Docking.DockPanel()
        Me.StorageEmployeesWorktime = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.ImageCollectionRoster16x16 = New DevExpress.Utils.ImageCollection(Me.components)
        Me.StoragePrivateApointments = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.StorageFunctionsWorkTime = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.TimerConflictsSearchDelay = New System.Windows.Forms.Timer(Me.components)
        Me.StoragePublicHolidays = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        Me.RibbonPageGroup1 = New DevExpress.XtraBars.Ribbon.RibbonPageGroup()
        Me.SchedulerBarController1 = New DevExpress.XtraScheduler.UI.SchedulerBarController()
        Me.LayoutConverter1 = New DevExpress.XtraLayout.Converter.LayoutConverter(Me.components)
        Me.BaseFormConvertedLayout = New DevExpress.XtraLayout.LayoutControl()
        Me.LayoutControlGroup1 = New DevExpress.XtraLayout.LayoutControlGroup()
        Me.LayoutControlItem1 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.SqlChangeNotificationService = New Torritix.SQLChangeNotificationServiceLib.SQLChangeNotificationService(Me.components)
        Me.StorageEOCRates = New DevExpress.XtraScheduler.SchedulerStorage(Me.components)
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionRibbon32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemDuration1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlContainer2.SuspendLayout()
        Me.DockPanel1_Container.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.LayoutControlDockPanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlDockPanelRight.SuspendLayout()
        CType(Me.GroupControlViewSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControlViewSettings.SuspendLayout()
        CType(Me.LayoutControlViewSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LayoutControlViewSettings.SuspendLayout()
        CType(Me.CheckEditShowEmployeesOff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditShowDefaultWorktimes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheckEditShowFunctionsOff.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupViewSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowOffDutyPersonell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowDefaultWorktime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowOffDutyFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigator1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateNavigator1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageRoster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlGroupDockPanelRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemDateNav, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemFilterCtrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemResourceCombo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItemShowHideSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ControlContainer1.SuspendLayout()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.NavBarControlEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NavBarControlFunctions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hideContainerBottom.SuspendLayout()
        Me.DockPanelConflicts.SuspendLayout()
        Me.PanelMainForm.SuspendLayout()
        Me.PanelContainer.SuspendLayout()
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DockPanelRight.SuspendLayout()
        Me.DockPanelLeft.SuspendLayout()
        CType(Me.StorageEmployeesWorktime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollectionRoster16x16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StoragePrivateApointments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageFunctionsWorkTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StoragePublicHolidays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SchedulerBarController1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BaseFormConvertedLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BaseFormConvertedLayout.SuspendLayout()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StorageEOCRates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RibbonControl1
        '
        Me.RibbonControl1.ExpandCollapseItem.Id = 0
        Me.RibbonControl1.Images = Me.ImageCollectionRibbon32
        Me.RibbonControl1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.RibbonControl1.ExpandCollapseItem, Me.BarButtonItemFunctionAdd, Me.BarButtonItemListGroupPane, Me.BarButtonItemEmployeeAdd, Me.BarButtonItemEmployeeImport, Me.BarButtonGroupWorktimeModus, Me.BarButtonItemWorktimeModeFunction, Me.BarButtonItemWorktimeModeEmployees, Me.BarButtonItemGroupByDate, Me.BarButtonItemGroupByResource, Me.BarButtonItemTestdataGenerator, Me.BarButtonItemPrintScheduler, Me.BarButtonItemPreviewScheduler, Me.BarButtonItemTotalTimeReport, Me.BarButtonItemFindFreeTime, Me.BarButtonItemDayView, Me.BarButtonItemWorkWeekView, Me.BarButtonItemWeekView, Me.BarButtonItemMonthView, Me.BarButtonItemWorktimeDay, Me.BarButtonItemWorktimeWorkWeek, Me.BarButtonItemWorktimeWeek, Me.BarButtonItemWorktimeMonth, Me.BarButtonItemWorkAssignmentReport, Me.OpenScheduleItem1, Me.SaveScheduleItem1, Me.PrintPreviewItem1, Me.PrintItem1, Me.PrintPageSetupItem1, Me.NewAppointmentItem1, Me.NewRecurringAppointmentItem1, Me.GotoTodayItem1, Me.ViewZoomInItem1, Me.ViewZoomOutItem1, Me.SwitchToDayViewItem1, Me.SwitchToWorkWeekViewItem1, Me.SwitchToWeekViewItem1, Me.SwitchToFullWeekViewItem1, Me.SwitchToMonthViewItem1, Me.SwitchToTimelineViewItem1, Me.GroupByNoneItem1, Me.GroupByDateItem1, Me.GroupByResourceItem1, Me.SwitchTimeScalesItem1, Me.ChangeScaleWidthItem1, Me.SwitchTimeScalesCaptionItem1, Me.SwitchCompressWeekendItem1, Me.SwitchShowWorkTimeOnlyItem1, Me.SwitchCellsAutoHeightItem1, Me.ChangeSnapToCellsUIItem1, Me.EditAppointmentQueryItem1, Me.EditOccurrenceUICommandItem1, Me.EditSeriesUICommandItem1, Me.DeleteAppointmentsItem1, Me.DeleteOccurrenceItem1, Me.DeleteSeriesItem1, Me.SplitAppointmentItem1, Me.ChangeAppointmentStatusItem1, Me.ChangeAppointmentLabelItem1, Me.ToggleRecurrenceItem1, Me.ChangeAppointmentReminderItem1, Me.PrintPreviewStaticItem1, Me.BarStaticItem1, Me.BarButtonItem1, Me.PrintPreviewStaticItem2, Me.BarButtonItemForward, Me.BarButtonItemBackWard, Me.BarButtonItemMoveForward, Me.BarButtonItemMoveBackward})
        Me.RibbonControl1.LargeImages = Me.ImageCollectionRibbon32
        resources.ApplyResources(Me.RibbonControl1, "RibbonControl1")
        Me.RibbonControl1.MaxItemId = 143
        Me.RibbonControl1.MdiMergeStyle = DevExpress.XtraBars.Ribbon.RibbonMdiMergeStyle.Always
        Me.RibbonControl1.Name = "RibbonControl1"
        Me.RibbonControl1.Pages.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPage() {Me.RibbonPageRoster, Me.RibbonPageWorkTime, Me.RibbonPageEmployees, Me.RibbonPageFunctions, Me.RibbonPagePublicHolidays, Me.RibbonPageSettings, Me.RibbonPageEOCRates})
        Me.RibbonControl1.RepositoryItems.AddRange(New DevExpress.XtraEditors.Repository.RepositoryItem() {Me.RepositoryItemSpinEdit1, Me.RepositoryItemDuration1, Me.RepositoryItemProgressBar1, Me.RepositoryItemZoomTrackBar1})
        Me.RibbonControl1.ShowToolbarCustomizeItem = False
        Me.RibbonControl1.Toolbar.ShowCustomizeItem = False
        Me.RibbonControl1.ToolbarLocation = DevExpress.XtraBars.Ribbon.RibbonQuickAccessToolbarLocation.Hidden
        Me.RibbonControl1.ToolTipController = Me.ToolTipController1
        Me.RibbonControl1.TransparentEditors = True
        '
        'ImageCollectionRibbon32
        '
        resources.ApplyResources(Me.ImageCollectionRibbon32, "ImageCollectionRibbon32")
        Me.ImageCollectionRibbon32.ImageStream = CType(resources.GetObject("ImageCollectionRibbon32.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionRibbon32.Images.SetKeyName(0, "add-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(1, "delete-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(2, "save-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(3, "back-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(4, "forward-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(5, "day-view-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(6, "work-week-view-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(7, "week-view-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(8, "mouth-view-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(9, "realvista_projectmanagment_responsibility_assignment_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(10, "category-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(11, "realvista_general_preview_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(12, "realvista_text_print_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(13, "realvista_text_find_in_file_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(14, "realvista_mobile_calendar_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(15, "category-32x32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(16, "realvista_communications_contact_filter_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(17, "realvista_general_add_32.png")
        Me.ImageCollectionRibbon32.Images.SetKeyName(18, "realvista_general_delete_32.png")
        '
        'BarButtonItemFunctionAdd
        '
        resources.ApplyResources(Me.BarButtonItemFunctionAdd, "BarButtonItemFunctionAdd")
        Me.BarButtonItemFunctionAdd.Id = 10
        Me.BarButtonItemFunctionAdd.ImageIndex = 0
        Me.BarButtonItemFunctionAdd.Name = "BarButtonItemFunctionAdd"
        Me.BarButtonItemFunctionAdd.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemListGroupPane
        '
        resources.ApplyResources(Me.BarButtonItemListGroupPane, "BarButtonItemListGroupPane")
        Me.BarButtonItemListGroupPane.Id = 11
        Me.BarButtonItemListGroupPane.ImageIndex = 16
        Me.BarButtonItemListGroupPane.Name = "BarButtonItemListGroupPane"
        Me.BarButtonItemListGroupPane.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemEmployeeAdd
        '
        resources.ApplyResources(Me.BarButtonItemEmployeeAdd, "BarButtonItemEmployeeAdd")
        Me.BarButtonItemEmployeeAdd.Id = 12
        Me.BarButtonItemEmployeeAdd.ImageIndex = 0
        Me.BarButtonItemEmployeeAdd.Name = "BarButtonItemEmployeeAdd"
        Me.BarButtonItemEmployeeAdd.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemEmployeeImport
        '
        resources.ApplyResources(Me.BarButtonItemEmployeeImport, "BarButtonItemEmployeeImport")
        Me.BarButtonItemEmployeeImport.Id = 13
        Me.BarButtonItemEmployeeImport.ImageIndex = 17
        Me.BarButtonItemEmployeeImport.Name = "BarButtonItemEmployeeImport"
        Me.BarButtonItemEmployeeImport.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonGroupWorktimeModus
        '
        resources.ApplyResources(Me.BarButtonGroupWorktimeModus, "BarButtonGroupWorktimeModus")
        Me.BarButtonGroupWorktimeModus.Id = 15
        Me.BarButtonGroupWorktimeModus.ItemLinks.Add(Me.BarButtonItemWorktimeModeFunction)
        Me.BarButtonGroupWorktimeModus.ItemLinks.Add(Me.BarButtonItemWorktimeModeEmployees)
        Me.BarButtonGroupWorktimeModus.Name = "BarButtonGroupWorktimeModus"
        '
        'BarButtonItemWorktimeModeFunction
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeModeFunction, "BarButtonItemWorktimeModeFunction")
        Me.BarButtonItemWorktimeModeFunction.Id = 17
        Me.BarButtonItemWorktimeModeFunction.Name = "BarButtonItemWorktimeModeFunction"
        '
        'BarButtonItemWorktimeModeEmployees
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeModeEmployees, "BarButtonItemWorktimeModeEmployees")
        Me.BarButtonItemWorktimeModeEmployees.Id = 18
        Me.BarButtonItemWorktimeModeEmployees.Name = "BarButtonItemWorktimeModeEmployees"
        '
        'BarButtonItemGroupByDate
        '
        resources.ApplyResources(Me.BarButtonItemGroupByDate, "BarButtonItemGroupByDate")
        Me.BarButtonItemGroupByDate.Id = 19
        Me.BarButtonItemGroupByDate.ImageIndex = 14
        Me.BarButtonItemGroupByDate.Name = "BarButtonItemGroupByDate"
        Me.BarButtonItemGroupByDate.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemGroupByResource
        '
        resources.ApplyResources(Me.BarButtonItemGroupByResource, "BarButtonItemGroupByResource")
        Me.BarButtonItemGroupByResource.Id = 20
        Me.BarButtonItemGroupByResource.ImageIndex = 15
        Me.BarButtonItemGroupByResource.Name = "BarButtonItemGroupByResource"
        Me.BarButtonItemGroupByResource.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemTestdataGenerator
        '
        resources.ApplyResources(Me.BarButtonItemTestdataGenerator, "BarButtonItemTestdataGenerator")
        Me.BarButtonItemTestdataGenerator.Id = 21
        Me.BarButtonItemTestdataGenerator.ImageIndex = 17
        Me.BarButtonItemTestdataGenerator.Name = "BarButtonItemTestdataGenerator"
        Me.BarButtonItemTestdataGenerator.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemPrintScheduler
        '
        resources.ApplyResources(Me.BarButtonItemPrintScheduler, "BarButtonItemPrintScheduler")
        Me.BarButtonItemPrintScheduler.Id = 23
        Me.BarButtonItemPrintScheduler.ImageIndex = 12
        Me.BarButtonItemPrintScheduler.Name = "BarButtonItemPrintScheduler"
        Me.BarButtonItemPrintScheduler.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemPreviewScheduler
        '
        resources.ApplyResources(Me.BarButtonItemPreviewScheduler, "BarButtonItemPreviewScheduler")
        Me.BarButtonItemPreviewScheduler.Id = 24
        Me.BarButtonItemPreviewScheduler.ImageIndex = 11
        Me.BarButtonItemPreviewScheduler.Name = "BarButtonItemPreviewScheduler"
        Me.BarButtonItemPreviewScheduler.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemTotalTimeReport
        '
        resources.ApplyResources(Me.BarButtonItemTotalTimeReport, "BarButtonItemTotalTimeReport")
        Me.BarButtonItemTotalTimeReport.Id = 25
        Me.BarButtonItemTotalTimeReport.ImageIndex = 9
        Me.BarButtonItemTotalTimeReport.Name = "BarButtonItemTotalTimeReport"
        Me.BarButtonItemTotalTimeReport.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemFindFreeTime
        '
        Me.BarButtonItemFindFreeTime.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        resources.ApplyResources(Me.BarButtonItemFindFreeTime, "BarButtonItemFindFreeTime")
        Me.BarButtonItemFindFreeTime.Id = 27
        Me.BarButtonItemFindFreeTime.ImageIndex = 13
        Me.BarButtonItemFindFreeTime.Name = "BarButtonItemFindFreeTime"
        Me.BarButtonItemFindFreeTime.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemDayView
        '
        resources.ApplyResources(Me.BarButtonItemDayView, "BarButtonItemDayView")
        Me.BarButtonItemDayView.Id = 28
        Me.BarButtonItemDayView.ImageIndex = 5
        Me.BarButtonItemDayView.Name = "BarButtonItemDayView"
        Me.BarButtonItemDayView.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorkWeekView
        '
        resources.ApplyResources(Me.BarButtonItemWorkWeekView, "BarButtonItemWorkWeekView")
        Me.BarButtonItemWorkWeekView.Id = 29
        Me.BarButtonItemWorkWeekView.ImageIndex = 6
        Me.BarButtonItemWorkWeekView.Name = "BarButtonItemWorkWeekView"
        Me.BarButtonItemWorkWeekView.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWeekView
        '
        resources.ApplyResources(Me.BarButtonItemWeekView, "BarButtonItemWeekView")
        Me.BarButtonItemWeekView.Id = 30
        Me.BarButtonItemWeekView.ImageIndex = 7
        Me.BarButtonItemWeekView.Name = "BarButtonItemWeekView"
        Me.BarButtonItemWeekView.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemMonthView
        '
        resources.ApplyResources(Me.BarButtonItemMonthView, "BarButtonItemMonthView")
        Me.BarButtonItemMonthView.Id = 31
        Me.BarButtonItemMonthView.ImageIndex = 8
        Me.BarButtonItemMonthView.Name = "BarButtonItemMonthView"
        Me.BarButtonItemMonthView.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorktimeDay
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeDay, "BarButtonItemWorktimeDay")
        Me.BarButtonItemWorktimeDay.Id = 37
        Me.BarButtonItemWorktimeDay.ImageIndex = 5
        Me.BarButtonItemWorktimeDay.Name = "BarButtonItemWorktimeDay"
        Me.BarButtonItemWorktimeDay.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorktimeWorkWeek
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeWorkWeek, "BarButtonItemWorktimeWorkWeek")
        Me.BarButtonItemWorktimeWorkWeek.Id = 38
        Me.BarButtonItemWorktimeWorkWeek.ImageIndex = 6
        Me.BarButtonItemWorktimeWorkWeek.Name = "BarButtonItemWorktimeWorkWeek"
        Me.BarButtonItemWorktimeWorkWeek.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorktimeWeek
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeWeek, "BarButtonItemWorktimeWeek")
        Me.BarButtonItemWorktimeWeek.Id = 39
        Me.BarButtonItemWorktimeWeek.ImageIndex = 7
        Me.BarButtonItemWorktimeWeek.Name = "BarButtonItemWorktimeWeek"
        Me.BarButtonItemWorktimeWeek.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorktimeMonth
        '
        resources.ApplyResources(Me.BarButtonItemWorktimeMonth, "BarButtonItemWorktimeMonth")
        Me.BarButtonItemWorktimeMonth.Id = 40
        Me.BarButtonItemWorktimeMonth.ImageIndex = 8
        Me.BarButtonItemWorktimeMonth.Name = "BarButtonItemWorktimeMonth"
        Me.BarButtonItemWorktimeMonth.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemWorkAssignmentReport
        '
        resources.ApplyResources(Me.BarButtonItemWorkAssignmentReport, "BarButtonItemWorkAssignmentReport")
        Me.BarButtonItemWorkAssignmentReport.Id = 43
        Me.BarButtonItemWorkAssignmentReport.ImageIndex = 9
        Me.BarButtonItemWorkAssignmentReport.Name = "BarButtonItemWorkAssignmentReport"
        Me.BarButtonItemWorkAssignmentReport.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'OpenScheduleItem1
        '
        Me.OpenScheduleItem1.Id = 44
        Me.OpenScheduleItem1.Name = "OpenScheduleItem1"
        '
        'SaveScheduleItem1
        '
        Me.SaveScheduleItem1.Id = 45
        Me.SaveScheduleItem1.Name = "SaveScheduleItem1"
        '
        'PrintPreviewItem1
        '
        Me.PrintPreviewItem1.Id = 46
        Me.PrintPreviewItem1.Name = "PrintPreviewItem1"
        '
        'PrintItem1
        '
        Me.PrintItem1.Id = 47
        Me.PrintItem1.Name = "PrintItem1"
        '
        'PrintPageSetupItem1
        '
        Me.PrintPageSetupItem1.Id = 48
        Me.PrintPageSetupItem1.Name = "PrintPageSetupItem1"
        '
        'NewAppointmentItem1
        '
        Me.NewAppointmentItem1.Id = 49
        Me.NewAppointmentItem1.Name = "NewAppointmentItem1"
        '
        'NewRecurringAppointmentItem1
        '
        Me.NewRecurringAppointmentItem1.Id = 50
        Me.NewRecurringAppointmentItem1.Name = "NewRecurringAppointmentItem1"
        '
        'GotoTodayItem1
        '
        Me.GotoTodayItem1.Id = 53
        Me.GotoTodayItem1.Name = "GotoTodayItem1"
        '
        'ViewZoomInItem1
        '
        Me.ViewZoomInItem1.Id = 54
        Me.ViewZoomInItem1.Name = "ViewZoomInItem1"
        '
        'ViewZoomOutItem1
        '
        Me.ViewZoomOutItem1.Id = 55
        Me.ViewZoomOutItem1.Name = "ViewZoomOutItem1"
        '
        'SwitchToDayViewItem1
        '
        Me.SwitchToDayViewItem1.Id = 56
        Me.SwitchToDayViewItem1.Name = "SwitchToDayViewItem1"
        '
        'SwitchToWorkWeekViewItem1
        '
        Me.SwitchToWorkWeekViewItem1.Id = 57
        Me.SwitchToWorkWeekViewItem1.Name = "SwitchToWorkWeekViewItem1"
        '
        'SwitchToWeekViewItem1
        '
        Me.SwitchToWeekViewItem1.Id = 58
        Me.SwitchToWeekViewItem1.Name = "SwitchToWeekViewItem1"
        '
        'SwitchToFullWeekViewItem1
        '
        Me.SwitchToFullWeekViewItem1.Id = 142
        Me.SwitchToFullWeekViewItem1.Name = "SwitchToFullWeekViewItem1"
        '
        'SwitchToMonthViewItem1
        '
        Me.SwitchToMonthViewItem1.Id = 59
        Me.SwitchToMonthViewItem1.Name = "SwitchToMonthViewItem1"
        '
        'SwitchToTimelineViewItem1
        '
        Me.SwitchToTimelineViewItem1.Id = 60
        Me.SwitchToTimelineViewItem1.Name = "SwitchToTimelineViewItem1"
        '
        'GroupByNoneItem1
        '
        Me.GroupByNoneItem1.Id = 62
        Me.GroupByNoneItem1.Name = "GroupByNoneItem1"
        '
        'GroupByDateItem1
        '
        Me.GroupByDateItem1.Id = 63
        Me.GroupByDateItem1.Name = "GroupByDateItem1"
        '
        'GroupByResourceItem1
        '
        Me.GroupByResourceItem1.Id = 64
        Me.GroupByResourceItem1.Name = "GroupByResourceItem1"
        '
        'SwitchTimeScalesItem1
        '
        Me.SwitchTimeScalesItem1.Id = 65
        Me.SwitchTimeScalesItem1.Name = "SwitchTimeScalesItem1"
        '
        'ChangeScaleWidthItem1
        '
        Me.ChangeScaleWidthItem1.Edit = Me.RepositoryItemSpinEdit1
        Me.ChangeScaleWidthItem1.Id = 66
        Me.ChangeScaleWidthItem1.Name = "ChangeScaleWidthItem1"
        Me.ChangeScaleWidthItem1.UseCommandCaption = True
        '
        'RepositoryItemSpinEdit1
        '
        resources.ApplyResources(Me.RepositoryItemSpinEdit1, "RepositoryItemSpinEdit1")
        Me.RepositoryItemSpinEdit1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.RepositoryItemSpinEdit1.EditValueChangedFiringMode = DevExpress.XtraEditors.Controls.EditValueChangedFiringMode.[Default]
        Me.RepositoryItemSpinEdit1.MaxValue = New Decimal(New Integer() {200, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.MinValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.RepositoryItemSpinEdit1.Name = "RepositoryItemSpinEdit1"
        '
        'SwitchTimeScalesCaptionItem1
        '
        Me.SwitchTimeScalesCaptionItem1.Id = 67
        Me.SwitchTimeScalesCaptionItem1.Name = "SwitchTimeScalesCaptionItem1"
        '
        'SwitchCompressWeekendItem1
        '
        Me.SwitchCompressWeekendItem1.Id = 68
        Me.SwitchCompressWeekendItem1.Name = "SwitchCompressWeekendItem1"
        '
        'SwitchShowWorkTimeOnlyItem1
        '
        Me.SwitchShowWorkTimeOnlyItem1.Id = 69
        Me.SwitchShowWorkTimeOnlyItem1.Name = "SwitchShowWorkTimeOnlyItem1"
        '
        'SwitchCellsAutoHeightItem1
        '
        Me.SwitchCellsAutoHeightItem1.Id = 70
        Me.SwitchCellsAutoHeightItem1.Name = "SwitchCellsAutoHeightItem1"
        '
        'ChangeSnapToCellsUIItem1
        '
        Me.ChangeSnapToCellsUIItem1.Id = 71
        Me.ChangeSnapToCellsUIItem1.Name = "ChangeSnapToCellsUIItem1"
        '
        'EditAppointmentQueryItem1
        '
        Me.EditAppointmentQueryItem1.Id = 72
        Me.EditAppointmentQueryItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.EditOccurrenceUICommandItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.EditSeriesUICommandItem1)})
        Me.EditAppointmentQueryItem1.Name = "EditAppointmentQueryItem1"
        Me.EditAppointmentQueryItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'EditOccurrenceUICommandItem1
        '
        Me.EditOccurrenceUICommandItem1.Id = 73
        Me.EditOccurrenceUICommandItem1.Name = "EditOccurrenceUICommandItem1"
        '
        'EditSeriesUICommandItem1
        '
        Me.EditSeriesUICommandItem1.Id = 74
        Me.EditSeriesUICommandItem1.Name = "EditSeriesUICommandItem1"
        '
        'DeleteAppointmentsItem1
        '
        Me.DeleteAppointmentsItem1.Id = 75
        Me.DeleteAppointmentsItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteOccurrenceItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.DeleteSeriesItem1)})
        Me.DeleteAppointmentsItem1.Name = "DeleteAppointmentsItem1"
        Me.DeleteAppointmentsItem1.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'DeleteOccurrenceItem1
        '
        Me.DeleteOccurrenceItem1.Id = 76
        Me.DeleteOccurrenceItem1.Name = "DeleteOccurrenceItem1"
        '
        'DeleteSeriesItem1
        '
        Me.DeleteSeriesItem1.Id = 77
        Me.DeleteSeriesItem1.Name = "DeleteSeriesItem1"
        '
        'SplitAppointmentItem1
        '
        Me.SplitAppointmentItem1.Id = 78
        Me.SplitAppointmentItem1.Name = "SplitAppointmentItem1"
        '
        'ChangeAppointmentStatusItem1
        '
        Me.ChangeAppointmentStatusItem1.Id = 79
        Me.ChangeAppointmentStatusItem1.Name = "ChangeAppointmentStatusItem1"
        '
        'ChangeAppointmentLabelItem1
        '
        Me.ChangeAppointmentLabelItem1.Id = 80
        Me.ChangeAppointmentLabelItem1.Name = "ChangeAppointmentLabelItem1"
        '
        'ToggleRecurrenceItem1
        '
        Me.ToggleRecurrenceItem1.Id = 81
        Me.ToggleRecurrenceItem1.Name = "ToggleRecurrenceItem1"
        '
        'ChangeAppointmentReminderItem1
        '
        Me.ChangeAppointmentReminderItem1.Edit = Me.RepositoryItemDuration1
        Me.ChangeAppointmentReminderItem1.Id = 82
        Me.ChangeAppointmentReminderItem1.Name = "ChangeAppointmentReminderItem1"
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
        'PrintPreviewStaticItem1
        '
        resources.ApplyResources(Me.PrintPreviewStaticItem1, "PrintPreviewStaticItem1")
        Me.PrintPreviewStaticItem1.Id = 130
        Me.PrintPreviewStaticItem1.LeftIndent = 1
        Me.PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        Me.PrintPreviewStaticItem1.RightIndent = 1
        Me.PrintPreviewStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem1.Type = "PageOfPages"
        '
        'BarStaticItem1
        '
        Me.BarStaticItem1.Id = 131
        Me.BarStaticItem1.Name = "BarStaticItem1"
        Me.BarStaticItem1.TextAlignment = System.Drawing.StringAlignment.Near
        Me.BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem1.Enabled = False
        Me.BarButtonItem1.Id = 134
        Me.BarButtonItem1.Name = "BarButtonItem1"
        Me.BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInRuntime
        '
        'PrintPreviewStaticItem2
        '
        Me.PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.PrintPreviewStaticItem2.AutoSize = DevExpress.XtraBars.BarStaticItemSize.None
        resources.ApplyResources(Me.PrintPreviewStaticItem2, "PrintPreviewStaticItem2")
        Me.PrintPreviewStaticItem2.Id = 135
        Me.PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        Me.PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Near
        Me.PrintPreviewStaticItem2.Type = "ZoomFactorText"
        Me.PrintPreviewStaticItem2.Width = 42
        '
        'BarButtonItemForward
        '
        resources.ApplyResources(Me.BarButtonItemForward, "BarButtonItemForward")
        Me.BarButtonItemForward.Glyph = My.Resources.Resources._Next
        Me.BarButtonItemForward.Id = 137
        Me.BarButtonItemForward.Name = "BarButtonItemForward"
        Me.BarButtonItemForward.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemBackWard
        '
        resources.ApplyResources(Me.BarButtonItemBackWard, "BarButtonItemBackWard")
        Me.BarButtonItemBackWard.Id = 138
        Me.BarButtonItemBackWard.LargeGlyph = My.Resources.Resources.Back
        Me.BarButtonItemBackWard.Name = "BarButtonItemBackWard"
        Me.BarButtonItemBackWard.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemMoveForward
        '
        resources.ApplyResources(Me.BarButtonItemMoveForward, "BarButtonItemMoveForward")
        Me.BarButtonItemMoveForward.Glyph = My.Resources.Resources._Next
        Me.BarButtonItemMoveForward.Id = 139
        Me.BarButtonItemMoveForward.Name = "BarButtonItemMoveForward"
        Me.BarButtonItemMoveForward.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'BarButtonItemMoveBackward
        '
        resources.ApplyResources(Me.BarButtonItemMoveBackward, "BarButtonItemMoveBackward")
        Me.BarButtonItemMoveBackward.Glyph = My.Resources.Resources.Back
        Me.BarButtonItemMoveBackward.Id = 140
        Me.BarButtonItemMoveBackward.Name = "BarButtonItemMoveBackward"
        Me.BarButtonItemMoveBackward.RibbonStyle = DevExpress.XtraBars.Ribbon.RibbonItemStyles.Large
        '
        'RibbonPageRoster
        '
        Me.RibbonPageRoster.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ViewNavigatorRibbonPageGroupRoster, Me.ViewSelectorRibbonPageGroupRoster, Me.RibbonPageGroupFreeTime, Me.RibbonPageGroupSchedulerGrouping, Me.RibbonPageGroupRosterPrint, Me.RibbonPageGroupReport, Me.RibbonPageGroupDayViewIntervals})
        Me.RibbonPageRoster.Name = "RibbonPageRoster"
        resources.ApplyResources(Me.RibbonPageRoster, "RibbonPageRoster")
        '
        'ViewNavigatorRibbonPageGroupRoster
        '
        Me.ViewNavigatorRibbonPageGroupRoster.AllowMinimize = False
        Me.ViewNavigatorRibbonPageGroupRoster.AllowTextClipping = False
        Me.ViewNavigatorRibbonPageGroupRoster.ItemLinks.Add(Me.BarButtonItemBackWard)
        Me.ViewNavigatorRibbonPageGroupRoster.ItemLinks.Add(Me.BarButtonItemForward)
        Me.ViewNavigatorRibbonPageGroupRoster.ItemLinks.Add(Me.GotoTodayItem1)
        Me.ViewNavigatorRibbonPageGroupRoster.ItemLinks.Add(Me.ViewZoomInItem1)
        Me.ViewNavigatorRibbonPageGroupRoster.ItemLinks.Add(Me.ViewZoomOutItem1)
        Me.ViewNavigatorRibbonPageGroupRoster.Name = "ViewNavigatorRibbonPageGroupRoster"
        '
        'ViewSelectorRibbonPageGroupRoster
        '
        Me.ViewSelectorRibbonPageGroupRoster.AllowMinimize = False
        Me.ViewSelectorRibbonPageGroupRoster.AllowTextClipping = False
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToDayViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToWorkWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToFullWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToMonthViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.ItemLinks.Add(Me.SwitchToTimelineViewItem1)
        Me.ViewSelectorRibbonPageGroupRoster.Name = "ViewSelectorRibbonPageGroupRoster"
        '
        'RibbonPageGroupFreeTime
        '
        Me.RibbonPageGroupFreeTime.AllowTextClipping = False
        Me.RibbonPageGroupFreeTime.ItemLinks.Add(Me.BarButtonItemFindFreeTime)
        Me.RibbonPageGroupFreeTime.Name = "RibbonPageGroupFreeTime"
        resources.ApplyResources(Me.RibbonPageGroupFreeTime, "RibbonPageGroupFreeTime")
        '
        'RibbonPageGroupSchedulerGrouping
        '
        Me.RibbonPageGroupSchedulerGrouping.ItemLinks.Add(Me.BarButtonItemGroupByDate)
        Me.RibbonPageGroupSchedulerGrouping.ItemLinks.Add(Me.BarButtonItemGroupByResource)
        Me.RibbonPageGroupSchedulerGrouping.Name = "RibbonPageGroupSchedulerGrouping"
        resources.ApplyResources(Me.RibbonPageGroupSchedulerGrouping, "RibbonPageGroupSchedulerGrouping")
        '
        'RibbonPageGroupRosterPrint
        '
        Me.RibbonPageGroupRosterPrint.ItemLinks.Add(Me.BarButtonItemPrintScheduler)
        Me.RibbonPageGroupRosterPrint.ItemLinks.Add(Me.BarButtonItemPreviewScheduler)
        Me.RibbonPageGroupRosterPrint.Name = "RibbonPageGroupRosterPrint"
        resources.ApplyResources(Me.RibbonPageGroupRosterPrint, "RibbonPageGroupRosterPrint")
        '
        'RibbonPageGroupReport
        '
        Me.RibbonPageGroupReport.ItemLinks.Add(Me.BarButtonItemWorkAssignmentReport)
        Me.RibbonPageGroupReport.Name = "RibbonPageGroupReport"
        resources.ApplyResources(Me.RibbonPageGroupReport, "RibbonPageGroupReport")
        '
        'RibbonPageGroupDayViewIntervals
        '
        Me.RibbonPageGroupDayViewIntervals.ItemLinks.Add(Me.BarButtonItemDayView)
        Me.RibbonPageGroupDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWorkWeekView)
        Me.RibbonPageGroupDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWeekView)
        Me.RibbonPageGroupDayViewIntervals.ItemLinks.Add(Me.BarButtonItemMonthView)
        Me.RibbonPageGroupDayViewIntervals.Name = "RibbonPageGroupDayViewIntervals"
        resources.ApplyResources(Me.RibbonPageGroupDayViewIntervals, "RibbonPageGroupDayViewIntervals")
        '
        'RibbonPageWorkTime
        '
        Me.RibbonPageWorkTime.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ViewNavigatorRibbonPageGroupWorktimes, Me.ViewSelectorRibbonPageGroupWorktimes, Me.RibbonPageGroupWorktimeGroupBy, Me.RibbonPageGroupWorktimePrint, Me.RibbonPageGroupReports, Me.RibbonPageGroupWorktimeDayViewIntervals})
        Me.RibbonPageWorkTime.Name = "RibbonPageWorkTime"
        resources.ApplyResources(Me.RibbonPageWorkTime, "RibbonPageWorkTime")
        '
        'ViewNavigatorRibbonPageGroupWorktimes
        '
        Me.ViewNavigatorRibbonPageGroupWorktimes.AllowMinimize = False
        Me.ViewNavigatorRibbonPageGroupWorktimes.AllowTextClipping = False
        Me.ViewNavigatorRibbonPageGroupWorktimes.ItemLinks.Add(Me.BarButtonItemMoveBackward)
        Me.ViewNavigatorRibbonPageGroupWorktimes.ItemLinks.Add(Me.BarButtonItemMoveForward)
        Me.ViewNavigatorRibbonPageGroupWorktimes.ItemLinks.Add(Me.GotoTodayItem1)
        Me.ViewNavigatorRibbonPageGroupWorktimes.ItemLinks.Add(Me.ViewZoomInItem1)
        Me.ViewNavigatorRibbonPageGroupWorktimes.ItemLinks.Add(Me.ViewZoomOutItem1)
        Me.ViewNavigatorRibbonPageGroupWorktimes.Name = "ViewNavigatorRibbonPageGroupWorktimes"
        resources.ApplyResources(Me.ViewNavigatorRibbonPageGroupWorktimes, "ViewNavigatorRibbonPageGroupWorktimes")
        '
        'ViewSelectorRibbonPageGroupWorktimes
        '
        Me.ViewSelectorRibbonPageGroupWorktimes.AllowMinimize = False
        Me.ViewSelectorRibbonPageGroupWorktimes.AllowTextClipping = False
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToDayViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToWorkWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToFullWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToMonthViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.ItemLinks.Add(Me.SwitchToTimelineViewItem1)
        Me.ViewSelectorRibbonPageGroupWorktimes.Name = "ViewSelectorRibbonPageGroupWorktimes"
        resources.ApplyResources(Me.ViewSelectorRibbonPageGroupWorktimes, "ViewSelectorRibbonPageGroupWorktimes")
        '
        'RibbonPageGroupWorktimeGroupBy
        '
        Me.RibbonPageGroupWorktimeGroupBy.ItemLinks.Add(Me.BarButtonItemGroupByDate)
        Me.RibbonPageGroupWorktimeGroupBy.ItemLinks.Add(Me.BarButtonItemGroupByResource)
        Me.RibbonPageGroupWorktimeGroupBy.Name = "RibbonPageGroupWorktimeGroupBy"
        resources.ApplyResources(Me.RibbonPageGroupWorktimeGroupBy, "RibbonPageGroupWorktimeGroupBy")
        '
        'RibbonPageGroupWorktimePrint
        '
        Me.RibbonPageGroupWorktimePrint.ItemLinks.Add(Me.BarButtonItemPrintScheduler)
        Me.RibbonPageGroupWorktimePrint.ItemLinks.Add(Me.BarButtonItemPreviewScheduler)
        Me.RibbonPageGroupWorktimePrint.Name = "RibbonPageGroupWorktimePrint"
        resources.ApplyResources(Me.RibbonPageGroupWorktimePrint, "RibbonPageGroupWorktimePrint")
        '
        'RibbonPageGroupReports
        '
        Me.RibbonPageGroupReports.ItemLinks.Add(Me.BarButtonItemTotalTimeReport)
        Me.RibbonPageGroupReports.Name = "RibbonPageGroupReports"
        resources.ApplyResources(Me.RibbonPageGroupReports, "RibbonPageGroupReports")
        '
        'RibbonPageGroupWorktimeDayViewIntervals
        '
        Me.RibbonPageGroupWorktimeDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWorktimeDay)
        Me.RibbonPageGroupWorktimeDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWorktimeWorkWeek)
        Me.RibbonPageGroupWorktimeDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWorktimeWeek)
        Me.RibbonPageGroupWorktimeDayViewIntervals.ItemLinks.Add(Me.BarButtonItemWorktimeMonth)
        Me.RibbonPageGroupWorktimeDayViewIntervals.Name = "RibbonPageGroupWorktimeDayViewIntervals"
        resources.ApplyResources(Me.RibbonPageGroupWorktimeDayViewIntervals, "RibbonPageGroupWorktimeDayViewIntervals")
        '
        'RibbonPageEmployees
        '
        Me.RibbonPageEmployees.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupEmployeeCreate, Me.RibbonPageGroupEmployeeView, Me.RibbonPageGroupEmployeePrint})
        Me.RibbonPageEmployees.Name = "RibbonPageEmployees"
        resources.ApplyResources(Me.RibbonPageEmployees, "RibbonPageEmployees")
        '
        'RibbonPageGroupEmployeeCreate
        '
        Me.RibbonPageGroupEmployeeCreate.ItemLinks.Add(Me.BarButtonItemEmployeeAdd)
        Me.RibbonPageGroupEmployeeCreate.ItemLinks.Add(Me.BarButtonItemEmployeeImport)
        Me.RibbonPageGroupEmployeeCreate.Name = "RibbonPageGroupEmployeeCreate"
        resources.ApplyResources(Me.RibbonPageGroupEmployeeCreate, "RibbonPageGroupEmployeeCreate")
        '
        'RibbonPageGroupEmployeeView
        '
        Me.RibbonPageGroupEmployeeView.ItemLinks.Add(Me.BarButtonItemListGroupPane)
        Me.RibbonPageGroupEmployeeView.Name = "RibbonPageGroupEmployeeView"
        resources.ApplyResources(Me.RibbonPageGroupEmployeeView, "RibbonPageGroupEmployeeView")
        Me.RibbonPageGroupEmployeeView.Visible = False
        '
        'RibbonPageGroupEmployeePrint
        '
        Me.RibbonPageGroupEmployeePrint.ItemLinks.Add(Me.BarButtonItemPrintScheduler)
        Me.RibbonPageGroupEmployeePrint.ItemLinks.Add(Me.BarButtonItemPreviewScheduler)
        Me.RibbonPageGroupEmployeePrint.Name = "RibbonPageGroupEmployeePrint"
        resources.ApplyResources(Me.RibbonPageGroupEmployeePrint, "RibbonPageGroupEmployeePrint")
        '
        'RibbonPageFunctions
        '
        Me.RibbonPageFunctions.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupFunctionCreate, Me.RibbonPageGroupFunctionView, Me.RibbonPageGroupFunctionsPrint})
        Me.RibbonPageFunctions.Name = "RibbonPageFunctions"
        resources.ApplyResources(Me.RibbonPageFunctions, "RibbonPageFunctions")
        '
        'RibbonPageGroupFunctionCreate
        '
        Me.RibbonPageGroupFunctionCreate.ItemLinks.Add(Me.BarButtonItemFunctionAdd)
        Me.RibbonPageGroupFunctionCreate.Name = "RibbonPageGroupFunctionCreate"
        resources.ApplyResources(Me.RibbonPageGroupFunctionCreate, "RibbonPageGroupFunctionCreate")
        '
        'RibbonPageGroupFunctionView
        '
        Me.RibbonPageGroupFunctionView.ItemLinks.Add(Me.BarButtonItemListGroupPane)
        Me.RibbonPageGroupFunctionView.Name = "RibbonPageGroupFunctionView"
        resources.ApplyResources(Me.RibbonPageGroupFunctionView, "RibbonPageGroupFunctionView")
        Me.RibbonPageGroupFunctionView.Visible = False
        '
        'RibbonPageGroupFunctionsPrint
        '
        Me.RibbonPageGroupFunctionsPrint.ItemLinks.Add(Me.BarButtonItemPrintScheduler)
        Me.RibbonPageGroupFunctionsPrint.ItemLinks.Add(Me.BarButtonItemPreviewScheduler)
        Me.RibbonPageGroupFunctionsPrint.Name = "RibbonPageGroupFunctionsPrint"
        resources.ApplyResources(Me.RibbonPageGroupFunctionsPrint, "RibbonPageGroupFunctionsPrint")
        '
        'RibbonPagePublicHolidays
        '
        Me.RibbonPagePublicHolidays.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ViewNavigatorRibbonPageGroupPublicHoliday, Me.ViewSelectorRibbonPageGroupPublicHoliday})
        Me.RibbonPagePublicHolidays.Name = "RibbonPagePublicHolidays"
        resources.ApplyResources(Me.RibbonPagePublicHolidays, "RibbonPagePublicHolidays")
        '
        'ViewNavigatorRibbonPageGroupPublicHoliday
        '
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.AllowMinimize = False
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.AllowTextClipping = False
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.BarButtonItemBackWard)
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.BarButtonItemForward)
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.GotoTodayItem1)
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.ViewZoomInItem1)
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.ViewZoomOutItem1)
        Me.ViewNavigatorRibbonPageGroupPublicHoliday.Name = "ViewNavigatorRibbonPageGroupPublicHoliday"
        '
        'ViewSelectorRibbonPageGroupPublicHoliday
        '
        Me.ViewSelectorRibbonPageGroupPublicHoliday.AllowMinimize = False
        Me.ViewSelectorRibbonPageGroupPublicHoliday.AllowTextClipping = False
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToDayViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToWorkWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToFullWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToMonthViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.ItemLinks.Add(Me.SwitchToTimelineViewItem1)
        Me.ViewSelectorRibbonPageGroupPublicHoliday.Name = "ViewSelectorRibbonPageGroupPublicHoliday"
        '
        'RibbonPageSettings
        '
        Me.RibbonPageSettings.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.RibbonPageGroupDataImport})
        Me.RibbonPageSettings.Name = "RibbonPageSettings"
        resources.ApplyResources(Me.RibbonPageSettings, "RibbonPageSettings")
        '
        'RibbonPageGroupDataImport
        '
        Me.RibbonPageGroupDataImport.AllowTextClipping = False
        Me.RibbonPageGroupDataImport.ItemLinks.Add(Me.BarButtonItemTestdataGenerator)
        Me.RibbonPageGroupDataImport.Name = "RibbonPageGroupDataImport"
        resources.ApplyResources(Me.RibbonPageGroupDataImport, "RibbonPageGroupDataImport")
        '
        'RibbonPageEOCRates
        '
        Me.RibbonPageEOCRates.Groups.AddRange(New DevExpress.XtraBars.Ribbon.RibbonPageGroup() {Me.ViewNavigatorRibbonPageGroupEOCRates, Me.ViewSelectorRibbonPageGroupEOCRates, Me.RibbonPageGroupEOCRatesPrint})
        Me.RibbonPageEOCRates.Name = "RibbonPageEOCRates"
        resources.ApplyResources(Me.RibbonPageEOCRates, "RibbonPageEOCRates")
        '
        'ViewNavigatorRibbonPageGroupEOCRates
        '
        Me.ViewNavigatorRibbonPageGroupEOCRates.AllowMinimize = False
        Me.ViewNavigatorRibbonPageGroupEOCRates.AllowTextClipping = False
        Me.ViewNavigatorRibbonPageGroupEOCRates.ItemLinks.Add(Me.BarButtonItemBackWard)
        Me.ViewNavigatorRibbonPageGroupEOCRates.ItemLinks.Add(Me.BarButtonItemForward)
        Me.ViewNavigatorRibbonPageGroupEOCRates.ItemLinks.Add(Me.GotoTodayItem1)
        Me.ViewNavigatorRibbonPageGroupEOCRates.ItemLinks.Add(Me.ViewZoomInItem1)
        Me.ViewNavigatorRibbonPageGroupEOCRates.ItemLinks.Add(Me.ViewZoomOutItem1)
        Me.ViewNavigatorRibbonPageGroupEOCRates.Name = "ViewNavigatorRibbonPageGroupEOCRates"
        '
        'ViewSelectorRibbonPageGroupEOCRates
        '
        Me.ViewSelectorRibbonPageGroupEOCRates.AllowMinimize = False
        Me.ViewSelectorRibbonPageGroupEOCRates.AllowTextClipping = False
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToDayViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToWorkWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToFullWeekViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToMonthViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.ItemLinks.Add(Me.SwitchToTimelineViewItem1)
        Me.ViewSelectorRibbonPageGroupEOCRates.Name = "ViewSelectorRibbonPageGroupEOCRates"
        '
        'RibbonPageGroupEOCRatesPrint
        '
        Me.RibbonPageGroupEOCRatesPrint.ItemLinks.Add(Me.BarButtonItemPrintScheduler)
        Me.RibbonPageGroupEOCRatesPrint.ItemLinks.Add(Me.BarButtonItemPreviewScheduler)
        Me.RibbonPageGroupEOCRatesPrint.Name = "RibbonPageGroupEOCRatesPrint"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Middle = 90
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        Me.RepositoryItemZoomTrackBar1.ScrollThumbStyle = DevExpress.XtraEditors.Repository.ScrollThumbStyle.ArrowDownRight
        '
        'ToolTipController1
        '
        Me.ToolTipController1.AutoPopDelay = 3000
        '
        'ControlContainer2
        '
        Me.ControlContainer2.Controls.Add(Me.ConflictsListUserControl1)
        resources.ApplyResources(Me.ControlContainer2, "ControlContainer2")
        Me.ControlContainer2.Name = "ControlContainer2"
        '
        'ConflictsListUserControl1
        '
        resources.ApplyResources(Me.ConflictsListUserControl1, "ConflictsListUserControl1")
        Me.ConflictsListUserControl1.Name = "ConflictsListUserControl1"
        Me.ConflictsListUserControl1.SchedulerControlLink = Nothing
        '
        'DockPanel1_Container
        '
        Me.DockPanel1_Container.Controls.Add(Me.PanelControl2)
        resources.ApplyResources(Me.DockPanel1_Container, "DockPanel1_Container")
        Me.DockPanel1_Container.Name = "DockPanel1_Container"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.LayoutControlDockPanelRight)
        resources.ApplyResources(Me.PanelControl2, "PanelControl2")
        Me.PanelControl2.Name = "PanelControl2"
        '
        'LayoutControlDockPanelRight
        '
        Me.LayoutControlDockPanelRight.Controls.Add(Me.GroupControlViewSettings)
        Me.LayoutControlDockPanelRight.Controls.Add(Me.DateNavigator1)
        Me.LayoutControlDockPanelRight.Controls.Add(Me.ResourcesCheckedListBoxControl1)
        Me.LayoutControlDockPanelRight.Controls.Add(Me.RosterResourceFilter1)
        resources.ApplyResources(Me.LayoutControlDockPanelRight, "LayoutControlDockPanelRight")
        Me.LayoutControlDockPanelRight.Name = "LayoutControlDockPanelRight"
        Me.LayoutControlDockPanelRight.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlDockPanelRight.Root = Me.LayoutControlGroupDockPanelRight
        '
        'GroupControlViewSettings
        '
        Me.GroupControlViewSettings.Controls.Add(Me.LayoutControlViewSettings)
        resources.ApplyResources(Me.GroupControlViewSettings, "GroupControlViewSettings")
        Me.GroupControlViewSettings.Name = "GroupControlViewSettings"
        '
        'LayoutControlViewSettings
        '
        Me.LayoutControlViewSettings.Controls.Add(Me.CheckEditShowEmployeesOff)
        Me.LayoutControlViewSettings.Controls.Add(Me.CheckEditShowDefaultWorktimes)
        Me.LayoutControlViewSettings.Controls.Add(Me.CheckEditShowFunctionsOff)
        resources.ApplyResources(Me.LayoutControlViewSettings, "LayoutControlViewSettings")
        Me.LayoutControlViewSettings.Name = "LayoutControlViewSettings"
        Me.LayoutControlViewSettings.OptionsView.UseDefaultDragAndDropRendering = False
        Me.LayoutControlViewSettings.Root = Me.LayoutControlGroupViewSettings
        '
        'CheckEditShowEmployeesOff
        '
        resources.ApplyResources(Me.CheckEditShowEmployeesOff, "CheckEditShowEmployeesOff")
        Me.CheckEditShowEmployeesOff.Name = "CheckEditShowEmployeesOff"
        Me.CheckEditShowEmployeesOff.Properties.Caption = resources.GetString("CheckEditShowEmployeesOff.Properties.Caption")
        Me.CheckEditShowEmployeesOff.StyleController = Me.LayoutControlViewSettings
        '
        'CheckEditShowDefaultWorktimes
        '
        resources.ApplyResources(Me.CheckEditShowDefaultWorktimes, "CheckEditShowDefaultWorktimes")
        Me.CheckEditShowDefaultWorktimes.MenuManager = Me.RibbonControl1
        Me.CheckEditShowDefaultWorktimes.Name = "CheckEditShowDefaultWorktimes"
        Me.CheckEditShowDefaultWorktimes.Properties.Caption = resources.GetString("CheckEditShowDefaultWorktimes.Properties.Caption")
        Me.CheckEditShowDefaultWorktimes.StyleController = Me.LayoutControlViewSettings
        '
        'CheckEditShowFunctionsOff
        '
        resources.ApplyResources(Me.CheckEditShowFunctionsOff, "CheckEditShowFunctionsOff")
        Me.CheckEditShowFunctionsOff.Name = "CheckEditShowFunctionsOff"
        Me.CheckEditShowFunctionsOff.Properties.Caption = resources.GetString("CheckEditShowFunctionsOff.Properties.Caption")
        Me.CheckEditShowFunctionsOff.StyleController = Me.LayoutControlViewSettings
        '
        'LayoutControlGroupViewSettings
        '
        resources.ApplyResources(Me.LayoutControlGroupViewSettings, "LayoutControlGroupViewSettings")
        Me.LayoutControlGroupViewSettings.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupViewSettings.GroupBordersVisible = False
        Me.LayoutControlGroupViewSettings.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemShowOffDutyPersonell, Me.LayoutControlItemShowDefaultWorktime, Me.LayoutControlItemShowOffDutyFunctions})
        Me.LayoutControlGroupViewSettings.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupViewSettings.Name = "LayoutControlGroupViewSettings"
        Me.LayoutControlGroupViewSettings.Padding = New DevExpress.XtraLayout.Utils.Padding(5, 5, 5, 5)
        Me.LayoutControlGroupViewSettings.Size = New System.Drawing.Size(168, 79)
        Me.LayoutControlGroupViewSettings.TextVisible = False
        '
        'LayoutControlItemShowOffDutyPersonell
        '
        Me.LayoutControlItemShowOffDutyPersonell.Control = Me.CheckEditShowEmployeesOff
        resources.ApplyResources(Me.LayoutControlItemShowOffDutyPersonell, "LayoutControlItemShowOffDutyPersonell")
        Me.LayoutControlItemShowOffDutyPersonell.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemShowOffDutyPersonell.Name = "LayoutControlItemShowOffDutyPersonell"
        Me.LayoutControlItemShowOffDutyPersonell.Size = New System.Drawing.Size(158, 23)
        Me.LayoutControlItemShowOffDutyPersonell.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowOffDutyPersonell.TextVisible = False
        '
        'LayoutControlItemShowDefaultWorktime
        '
        Me.LayoutControlItemShowDefaultWorktime.Control = Me.CheckEditShowDefaultWorktimes
        resources.ApplyResources(Me.LayoutControlItemShowDefaultWorktime, "LayoutControlItemShowDefaultWorktime")
        Me.LayoutControlItemShowDefaultWorktime.Location = New System.Drawing.Point(0, 46)
        Me.LayoutControlItemShowDefaultWorktime.Name = "LayoutControlItemShowDefaultWorktime"
        Me.LayoutControlItemShowDefaultWorktime.Size = New System.Drawing.Size(158, 23)
        Me.LayoutControlItemShowDefaultWorktime.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowDefaultWorktime.TextVisible = False
        Me.LayoutControlItemShowDefaultWorktime.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        '
        'LayoutControlItemShowOffDutyFunctions
        '
        Me.LayoutControlItemShowOffDutyFunctions.Control = Me.CheckEditShowFunctionsOff
        resources.ApplyResources(Me.LayoutControlItemShowOffDutyFunctions, "LayoutControlItemShowOffDutyFunctions")
        Me.LayoutControlItemShowOffDutyFunctions.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItemShowOffDutyFunctions.Name = "LayoutControlItemShowOffDutyFunctions"
        Me.LayoutControlItemShowOffDutyFunctions.Size = New System.Drawing.Size(158, 23)
        Me.LayoutControlItemShowOffDutyFunctions.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowOffDutyFunctions.TextVisible = False
        '
        'DateNavigator1
        '
        Me.DateNavigator1.AllowAnimatedContentChange = True
        Me.DateNavigator1.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(resources.GetObject("DateNavigator1.CalendarTimeProperties.Buttons"), DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.DateNavigator1.CellPadding = New System.Windows.Forms.Padding(2)
        Me.DateNavigator1.Cursor = System.Windows.Forms.Cursors.Default
        Me.DateNavigator1.FirstDayOfWeek = System.DayOfWeek.Monday
        resources.ApplyResources(Me.DateNavigator1, "DateNavigator1")
        Me.DateNavigator1.Name = "DateNavigator1"
        Me.DateNavigator1.SchedulerControl = Me.SchedulerControl1
        Me.DateNavigator1.StyleController = Me.LayoutControlDockPanelRight
        '
        'SchedulerControl1
        '
        resources.ApplyResources(Me.SchedulerControl1, "SchedulerControl1")
        Me.SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
        Me.SchedulerControl1.MenuManager = Me.RibbonControl1
        Me.SchedulerControl1.Name = "SchedulerControl1"
        Me.SchedulerControl1.OptionsBehavior.RecurrentAppointmentEditAction = DevExpress.XtraScheduler.RecurrentAppointmentAction.Occurrence
        Me.SchedulerControl1.OptionsCustomization.AllowInplaceEditor = DevExpress.XtraScheduler.UsedAppointmentType.None
        Me.SchedulerControl1.OptionsView.EnableAnimation = False
        Me.SchedulerControl1.OptionsView.FirstDayOfWeek = DevExpress.XtraScheduler.FirstDayOfWeek.Monday
        Me.SchedulerControl1.OptionsView.NavigationButtons.Visibility = DevExpress.XtraScheduler.NavigationButtonVisibility.Never
        DailyPrintStyle1.CalendarHeaderVisible = False
        DailyPrintStyle1.UseActiveViewTimeScale = True
        WeeklyPrintStyle1.CalendarHeaderVisible = False
        WeeklyPrintStyle1.UseActiveViewTimeScale = True
        MonthlyPrintStyle1.CalendarHeaderVisible = False
        Me.SchedulerControl1.PrintStyles.Add(DailyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(WeeklyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(MonthlyPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(TriFoldPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(CalendarDetailsPrintStyle1)
        Me.SchedulerControl1.PrintStyles.Add(MemoPrintStyle1)
        Me.SchedulerControl1.Start = New Date(2014, 8, 29, 0, 0, 0, 0)
        Me.SchedulerControl1.Storage = Me.StorageRoster
        Me.SchedulerControl1.ToolTipController = Me.ToolTipController1
        Me.SchedulerControl1.Views.DayView.ResourcesPerPage = 10
        TimeRuler1.ShowMinutes = True
        TimeRuler1.TimeZoneId = "W. Europe Standard Time"
        TimeRuler1.UseClientTimeZone = False
        Me.SchedulerControl1.Views.DayView.TimeRulers.Add(TimeRuler1)
        Me.SchedulerControl1.Views.DayView.WorkTime = New DevExpress.XtraScheduler.WorkTimeInterval(System.TimeSpan.Parse("09:00:00"), System.TimeSpan.Parse("09:00:00"))
        Me.SchedulerControl1.Views.FullWeekView.Enabled = True
        Me.SchedulerControl1.Views.MonthView.ResourcesPerPage = 5
        Me.SchedulerControl1.Views.TimelineView.ResourcesPerPage = 5
        Me.SchedulerControl1.Views.WeekView.ResourcesPerPage = 10
        Me.SchedulerControl1.Views.WorkWeekView.ResourcesPerPage = 10
        TimeRuler2.ShowMinutes = True
        TimeRuler2.TimeZoneId = "W. Europe Standard Time"
        TimeRuler2.UseClientTimeZone = False
        CType(Me.SchedulerControl1.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).TimeRulers.Add(TimeRuler2)
        CType(Me.SchedulerControl1.Views.WorkWeekView, DevExpress.XtraScheduler.DayView).WorkTime = New DevExpress.XtraScheduler.WorkTimeInterval(System.TimeSpan.Parse("09:00:00"), System.TimeSpan.Parse("09:00:00"))
        '
        'StorageRoster
        '
        '
        'ResourcesCheckedListBoxControl1
        '
        Me.ResourcesCheckedListBoxControl1.CheckOnClick = True
        resources.ApplyResources(Me.ResourcesCheckedListBoxControl1, "ResourcesCheckedListBoxControl1")
        Me.ResourcesCheckedListBoxControl1.Name = "ResourcesCheckedListBoxControl1"
        Me.ResourcesCheckedListBoxControl1.SchedulerControl = Me.SchedulerControl1
        Me.ResourcesCheckedListBoxControl1.StyleController = Me.LayoutControlDockPanelRight
        Me.ResourcesCheckedListBoxControl1.ToolTipController = Me.ToolTipController1
        '
        'RosterResourceFilter1
        '
        resources.ApplyResources(Me.RosterResourceFilter1, "RosterResourceFilter1")
        Me.RosterResourceFilter1.Name = "RosterResourceFilter1"
        '
        'LayoutControlGroupDockPanelRight
        '
        resources.ApplyResources(Me.LayoutControlGroupDockPanelRight, "LayoutControlGroupDockPanelRight")
        Me.LayoutControlGroupDockPanelRight.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroupDockPanelRight.GroupBordersVisible = False
        Me.LayoutControlGroupDockPanelRight.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItemDateNav, Me.LayoutControlItemFilterCtrl, Me.LayoutControlItemResourceCombo, Me.SplitterItem1, Me.LayoutControlItemShowHideSpecial})
        Me.LayoutControlGroupDockPanelRight.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroupDockPanelRight.Name = "Root"
        Me.LayoutControlGroupDockPanelRight.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroupDockPanelRight.Size = New System.Drawing.Size(197, 564)
        Me.LayoutControlGroupDockPanelRight.TextVisible = False
        '
        'LayoutControlItemDateNav
        '
        Me.LayoutControlItemDateNav.Control = Me.DateNavigator1
        resources.ApplyResources(Me.LayoutControlItemDateNav, "LayoutControlItemDateNav")
        Me.LayoutControlItemDateNav.Location = New System.Drawing.Point(0, 279)
        Me.LayoutControlItemDateNav.MinSize = New System.Drawing.Size(104, 24)
        Me.LayoutControlItemDateNav.Name = "LayoutControlItemDateNav"
        Me.LayoutControlItemDateNav.Size = New System.Drawing.Size(193, 196)
        Me.LayoutControlItemDateNav.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemDateNav.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemDateNav.TextVisible = False
        '
        'LayoutControlItemFilterCtrl
        '
        Me.LayoutControlItemFilterCtrl.Control = Me.RosterResourceFilter1
        resources.ApplyResources(Me.LayoutControlItemFilterCtrl, "LayoutControlItemFilterCtrl")
        Me.LayoutControlItemFilterCtrl.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItemFilterCtrl.MaxSize = New System.Drawing.Size(0, 80)
        Me.LayoutControlItemFilterCtrl.MinSize = New System.Drawing.Size(104, 80)
        Me.LayoutControlItemFilterCtrl.Name = "LayoutControlItemFilterCtrl"
        Me.LayoutControlItemFilterCtrl.Size = New System.Drawing.Size(193, 80)
        Me.LayoutControlItemFilterCtrl.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemFilterCtrl.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemFilterCtrl.TextVisible = False
        '
        'LayoutControlItemResourceCombo
        '
        Me.LayoutControlItemResourceCombo.Control = Me.ResourcesCheckedListBoxControl1
        resources.ApplyResources(Me.LayoutControlItemResourceCombo, "LayoutControlItemResourceCombo")
        Me.LayoutControlItemResourceCombo.Location = New System.Drawing.Point(0, 80)
        Me.LayoutControlItemResourceCombo.MinSize = New System.Drawing.Size(54, 20)
        Me.LayoutControlItemResourceCombo.Name = "LayoutControlItemResourceCombo"
        Me.LayoutControlItemResourceCombo.Size = New System.Drawing.Size(193, 194)
        Me.LayoutControlItemResourceCombo.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemResourceCombo.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemResourceCombo.TextVisible = False
        '
        'SplitterItem1
        '
        Me.SplitterItem1.AllowHotTrack = True
        resources.ApplyResources(Me.SplitterItem1, "SplitterItem1")
        Me.SplitterItem1.Location = New System.Drawing.Point(0, 274)
        Me.SplitterItem1.Name = "SplitterItem1"
        Me.SplitterItem1.Size = New System.Drawing.Size(193, 5)
        '
        'LayoutControlItemShowHideSpecial
        '
        Me.LayoutControlItemShowHideSpecial.Control = Me.GroupControlViewSettings
        resources.ApplyResources(Me.LayoutControlItemShowHideSpecial, "LayoutControlItemShowHideSpecial")
        Me.LayoutControlItemShowHideSpecial.Location = New System.Drawing.Point(0, 475)
        Me.LayoutControlItemShowHideSpecial.MaxSize = New System.Drawing.Size(0, 85)
        Me.LayoutControlItemShowHideSpecial.MinSize = New System.Drawing.Size(110, 85)
        Me.LayoutControlItemShowHideSpecial.Name = "LayoutControlItemShowHideSpecial"
        Me.LayoutControlItemShowHideSpecial.Size = New System.Drawing.Size(193, 85)
        Me.LayoutControlItemShowHideSpecial.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItemShowHideSpecial.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItemShowHideSpecial.TextVisible = False
        '
        'ControlContainer1
        '
        Me.ControlContainer1.Controls.Add(Me.PanelControl1)
        resources.ApplyResources(Me.ControlContainer1, "ControlContainer1")
        Me.ControlContainer1.Name = "ControlContainer1"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.NavBarControlEmployees)
        Me.PanelControl1.Controls.Add(Me.NavBarControlFunctions)
        resources.ApplyResources(Me.PanelControl1, "PanelControl1")
        Me.PanelControl1.Name = "PanelControl1"
        '
        'NavBarControlEmployees
        '
        Me.NavBarControlEmployees.ActiveGroup = Nothing
        resources.ApplyResources(Me.NavBarControlEmployees, "NavBarControlEmployees")
        Me.NavBarControlEmployees.LargeImages = Me.ImageCollectionRibbon32
        Me.NavBarControlEmployees.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInControl
        Me.NavBarControlEmployees.Name = "NavBarControlEmployees"
        Me.NavBarControlEmployees.NavigationPaneGroupClientHeight = 60
        Me.NavBarControlEmployees.OptionsNavPane.ExpandedWidth = CType(resources.GetObject("resource.ExpandedWidth"), Integer)
        Me.NavBarControlEmployees.ShowHintInterval = 500
        Me.NavBarControlEmployees.SkinExplorerBarViewScrollStyle = DevExpress.XtraNavBar.SkinExplorerBarViewScrollStyle.ItemHeight
        '
        'NavBarControlFunctions
        '
        Me.NavBarControlFunctions.ActiveGroup = Nothing
        resources.ApplyResources(Me.NavBarControlFunctions, "NavBarControlFunctions")
        Me.NavBarControlFunctions.LinkSelectionMode = DevExpress.XtraNavBar.LinkSelectionModeType.OneInControl
        Me.NavBarControlFunctions.Name = "NavBarControlFunctions"
        Me.NavBarControlFunctions.NavigationPaneGroupClientHeight = 60
        Me.NavBarControlFunctions.OptionsNavPane.ExpandedWidth = CType(resources.GetObject("resource.ExpandedWidth1"), Integer)
        Me.NavBarControlFunctions.ShowHintInterval = 500
        Me.NavBarControlFunctions.SkinExplorerBarViewScrollStyle = DevExpress.XtraNavBar.SkinExplorerBarViewScrollStyle.ItemHeight
        '
        'hideContainerBottom
        '
        Me.hideContainerBottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.hideContainerBottom.Controls.Add(Me.DockPanelConflicts)
        resources.ApplyResources(Me.hideContainerBottom, "hideContainerBottom")
        Me.hideContainerBottom.Name = "hideContainerBottom"
        '
        'DockPanelConflicts
        '
        Me.DockPanelConflicts.Appearance.BackColor = CType(resources.GetObject("DockPanelConflicts.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelConflicts.Appearance.Options.UseBackColor = True
        Me.DockPanelConflicts.Controls.Add(Me.ControlContainer2)
        Me.DockPanelConflicts.Dock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanelConflicts.ID = New System.Guid("fd8a5788-e084-4710-8ce4-e1e08714be3d")
        resources.ApplyResources(Me.DockPanelConflicts, "DockPanelConflicts")
        Me.DockPanelConflicts.Name = "DockPanelConflicts"
        Me.DockPanelConflicts.Options.AllowDockFill = False
        Me.DockPanelConflicts.Options.AllowDockTop = False
        Me.DockPanelConflicts.Options.ShowCloseButton = False
        Me.DockPanelConflicts.Options.ShowMaximizeButton = False
        Me.DockPanelConflicts.OriginalSize = New System.Drawing.Size(200, 200)
        Me.DockPanelConflicts.SavedDock = DevExpress.XtraBars.Docking.DockingStyle.Bottom
        Me.DockPanelConflicts.SavedIndex = 2
        Me.DockPanelConflicts.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
        '
        'PanelMainForm
        '
        Me.PanelMainForm.BackColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.PanelMainForm.Controls.Add(Me.PanelContainer)
        Me.PanelMainForm.Controls.Add(Me.PanelTop)
        resources.ApplyResources(Me.PanelMainForm, "PanelMainForm")
        Me.PanelMainForm.Name = "PanelMainForm"
        '
        'PanelContainer
        '
        Me.PanelContainer.Controls.Add(Me.SchedulerControl1)
        resources.ApplyResources(Me.PanelContainer, "PanelContainer")
        Me.PanelContainer.Name = "PanelContainer"
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.Name = "PanelTop"
        '
        'DockManager1
        '
        Me.DockManager1.AutoHideContainers.AddRange(New DevExpress.XtraBars.Docking.AutoHideContainer() {Me.hideContainerBottom})
        Me.DockManager1.Form = Me
        Me.DockManager1.RootPanels.AddRange(New DevExpress.XtraBars.Docking.DockPanel() {Me.DockPanelRight, Me.DockPanelLeft})
        Me.DockManager1.SerializationOptions.RestoreDockPanelsText = False
        Me.DockManager1.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl"})
        '
        'DockPanelRight
        '
        Me.DockPanelRight.Appearance.BackColor = CType(resources.GetObject("DockPanelRight.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelRight.Appearance.Options.UseBackColor = True
        Me.DockPanelRight.Controls.Add(Me.DockPanel1_Container)
        Me.DockPanelRight.Dock = DevExpress.XtraBars.Docking.DockingStyle.Right
        Me.DockPanelRight.ID = New System.Guid("6107c85d-6383-425b-ac74-1a55d9000aa0")
        resources.ApplyResources(Me.DockPanelRight, "DockPanelRight")
        Me.DockPanelRight.Name = "DockPanelRight"
        Me.DockPanelRight.Options.AllowDockFill = False
        Me.DockPanelRight.Options.AllowDockTop = False
        Me.DockPanelRight.Options.AllowFloating = False
        Me.DockPanelRight.Options.FloatOnDblClick = False
        Me.DockPanelRight.Options.ShowCloseButton = False
        Me.DockPanelRight.Options.ShowMaximizeButton = False
        Me.DockPanelRight.OriginalSize = New System.Drawing.Size(210, 200)
        '
        'DockPanelLeft
        '
        Me.DockPanelLeft.AllowDrop = True
        Me.DockPanelLeft.Appearance.BackColor = CType(resources.GetObject("DockPanelLeft.Appearance.BackColor"), System.Drawing.Color)
        Me.DockPanelLeft.Appearance.Options.UseBackColor = True
        Me.DockPanelLeft.Controls.Add(Me.ControlContainer1)
        Me.DockPanelLeft.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
        Me.DockPanelLeft.FloatVertical = True
        Me.DockPanelLeft.ID = New System.Guid("f2fa9ce8-1afc-4ac7-a4a0-24bd458c2502")
        resources.ApplyResources(Me.DockPanelLeft, "DockPanelLeft")
        Me.DockPanelLeft.Name = "DockPanelLeft"
        Me.DockPanelLeft.Options.AllowDockTop = False
        Me.DockPanelLeft.Options.AllowFloating = False
        Me.DockPanelLeft.Options.FloatOnDblClick = False
        Me.DockPanelLeft.Options.ShowCloseButton = False
        Me.DockPanelLeft.Options.ShowMaximizeButton = False
        Me.DockPanelLeft.OriginalSize = New System.Drawing.Size(210, 200)
        '
        'StorageEmployeesWorktime
        '
        Me.StorageEmployeesWorktime.Appointments.ResourceSharing = True
        '
        'ImageCollectionRoster16x16
        '
        Me.ImageCollectionRoster16x16.ImageStream = CType(resources.GetObject("ImageCollectionRoster16x16.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollectionRoster16x16.Images.SetKeyName(0, "category-16x16.png")
        Me.ImageCollectionRoster16x16.Images.SetKeyName(1, "customer-16x16.png")
        Me.ImageCollectionRoster16x16.Images.SetKeyName(2, "warning.png")
        '
        'StoragePrivateApointments
        '
        '
        'StorageFunctionsWorkTime
        '
        Me.StorageFunctionsWorkTime.Appointments.ResourceSharing = True
        '
        'TimerConflictsSearchDelay
        '
        Me.TimerConflictsSearchDelay.Interval = 5000
        '
        'StoragePublicHolidays
        '
        Me.StoragePublicHolidays.EnableReminders = False
        '
        'RibbonPageGroup1
        '
        Me.RibbonPageGroup1.Name = "RibbonPageGroup1"
        resources.ApplyResources(Me.RibbonPageGroup1, "RibbonPageGroup1")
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
        Me.SchedulerBarController1.BarItems.Add(Me.GotoTodayItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ViewZoomInItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ViewZoomOutItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToDayViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToWorkWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToFullWeekViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToMonthViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchToTimelineViewItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.GroupByNoneItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.GroupByDateItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.GroupByResourceItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchTimeScalesItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.ChangeScaleWidthItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchTimeScalesCaptionItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchCompressWeekendItem1)
        Me.SchedulerBarController1.BarItems.Add(Me.SwitchShowWorkTimeOnlyItem1)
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
        'BaseFormConvertedLayout
        '
        Me.BaseFormConvertedLayout.Controls.Add(Me.PanelMainForm)
        resources.ApplyResources(Me.BaseFormConvertedLayout, "BaseFormConvertedLayout")
        Me.BaseFormConvertedLayout.Name = "BaseFormConvertedLayout"
        Me.BaseFormConvertedLayout.OptionsView.UseDefaultDragAndDropRendering = False
        Me.BaseFormConvertedLayout.Root = Me.LayoutControlGroup1
        '
        'LayoutControlGroup1
        '
        resources.ApplyResources(Me.LayoutControlGroup1, "LayoutControlGroup1")
        Me.LayoutControlGroup1.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup1.GroupBordersVisible = False
        Me.LayoutControlGroup1.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem1})
        Me.LayoutControlGroup1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlGroup1.Name = "LayoutControlGroup1"
        Me.LayoutControlGroup1.Padding = New DevExpress.XtraLayout.Utils.Padding(2, 2, 2, 2)
        Me.LayoutControlGroup1.Size = New System.Drawing.Size(844, 595)
        Me.LayoutControlGroup1.TextVisible = False
        '
        'LayoutControlItem1
        '
        Me.LayoutControlItem1.Control = Me.PanelMainForm
        resources.ApplyResources(Me.LayoutControlItem1, "LayoutControlItem1")
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem1.Name = "PanelMainFormitem"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(840, 591)
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem1.TextVisible = False
        '
        'SqlChangeNotificationService
        '
        Me.SqlChangeNotificationService.PollInterval = 5000
        Me.SqlChangeNotificationService.RowID = -1
        Me.SqlChangeNotificationService.TableName = "tbl_RosterAppointments"
        '
        'StorageEOCRates
        '
        '
        'Administration
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BaseFormConvertedLayout)
        Me.Controls.Add(Me.DockPanelLeft)
        Me.Controls.Add(Me.DockPanelRight)
        Me.Controls.Add(Me.hideContainerBottom)
        Me.Controls.Add(Me.RibbonControl1)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Name = "Administration"
        Me.NormalBounds = New System.Drawing.Rectangle(15, 15, 305, 298)
        Me.NormalSize = New System.Drawing.Size(305, 298)
        CType(Me.RibbonControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionRibbon32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemSpinEdit1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemDuration1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlContainer2.ResumeLayout(False)
        Me.DockPanel1_Container.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.LayoutControlDockPanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlDockPanelRight.ResumeLayout(False)
        CType(Me.GroupControlViewSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControlViewSettings.ResumeLayout(False)
        CType(Me.LayoutControlViewSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LayoutControlViewSettings.ResumeLayout(False)
        CType(Me.CheckEditShowEmployeesOff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditShowDefaultWorktimes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheckEditShowFunctionsOff.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupViewSettings, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowOffDutyPersonell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowDefaultWorktime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowOffDutyFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigator1.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateNavigator1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageRoster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResourcesCheckedListBoxControl1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroupDockPanelRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemDateNav, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemFilterCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemResourceCombo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitterItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItemShowHideSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ControlContainer1.ResumeLayout(False)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.NavBarControlEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NavBarControlFunctions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hideContainerBottom.ResumeLayout(False)
        Me.DockPanelConflicts.ResumeLayout(False)
        Me.PanelMainForm.ResumeLayout(False)
        Me.PanelContainer.ResumeLayout(False)
        CType(Me.DockManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DockPanelRight.ResumeLayout(False)
        Me.DockPanelLeft.ResumeLayout(False)
        CType(Me.StorageEmployeesWorktime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollectionRoster16x16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StoragePrivateApointments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageFunctionsWorkTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StoragePublicHolidays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SchedulerBarController1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BaseFormConvertedLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BaseFormConvertedLayout.ResumeLayout(False)
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StorageEOCRates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class

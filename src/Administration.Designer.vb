<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Administration
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents RibbonControl1 As DevExpress.XtraBars.Ribbon.RibbonControl
    Friend WithEvents RibbonPageRoster As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents SchedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents StorageRoster As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents StorageEmployeesWorktime As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents RibbonPageWorkTime As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageFunctions As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageEmployees As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents RibbonPageSettings As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents ViewNavigatorRibbonPageGroupRoster As DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup
    Friend WithEvents ViewSelectorRibbonPageGroupRoster As DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup
    Friend WithEvents ViewNavigatorRibbonPageGroupEOCRates As DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup
    Friend WithEvents ViewSelectorRibbonPageGroupEOCRates As DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup
    Friend WithEvents ViewNavigatorRibbonPageGroupPublicHoliday As DevExpress.XtraScheduler.UI.ViewNavigatorRibbonPageGroup
    Friend WithEvents ViewSelectorRibbonPageGroupPublicHoliday As DevExpress.XtraScheduler.UI.ViewSelectorRibbonPageGroup
    Friend WithEvents ViewNavigatorRibbonPageGroupWorktimes As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ViewSelectorRibbonPageGroupWorktimes As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemFunctionAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemListGroupPane As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupFunctionCreate As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupFunctionView As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupEmployeeCreate As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemEmployeeAdd As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemEmployeeImport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonGroupWorktimeModus As DevExpress.XtraBars.BarButtonGroup
    Friend WithEvents BarButtonItemWorktimeModeFunction As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWorktimeModeEmployees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupEmployeeView As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents ToolTipController1 As DevExpress.Utils.ToolTipController
    Friend WithEvents DockPanelLeft As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanelRight As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DateNavigator1 As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents ResourcesCheckedListBoxControl1 As DevExpress.XtraScheduler.UI.ResourcesCheckedListBoxControl
    Friend WithEvents RosterResourceFilter1 As Torritix.Roster.RosterResourceFilter
    Friend WithEvents NavBarControlFunctions As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents ImageCollectionRoster16x16 As DevExpress.Utils.ImageCollection
    Friend WithEvents GroupControlViewSettings As DevExpress.XtraEditors.GroupControl
    Friend WithEvents CheckEditShowEmployeesOff As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents CheckEditShowFunctionsOff As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents StoragePrivateApointments As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents StorageFunctionsWorkTime As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents LayoutControlDockPanelRight As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupDockPanelRight As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemDateNav As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemFilterCtrl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemResourceCombo As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SplitterItem1 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents LayoutControlItemShowHideSpecial As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarButtonItemGroupByDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemGroupByResource As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupSchedulerGrouping As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents CheckEditShowDefaultWorktimes As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlViewSettings As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupViewSettings As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemShowOffDutyFunctions As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemShowOffDutyPersonell As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemShowDefaultWorktime As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents NavBarControlEmployees As DevExpress.XtraNavBar.NavBarControl
    Friend WithEvents BarButtonItemTestdataGenerator As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupDataImport As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemPrintScheduler As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupRosterPrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupEOCRatesPrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemPreviewScheduler As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupWorktimePrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupFunctionsPrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupEmployeePrint As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemTotalTimeReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupReports As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupWorktimeGroupBy As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemFindFreeTime As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents DockPanelConflicts As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer2 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents ConflictsListUserControl1 As Torritix.Roster.ConflictsListUserControl
    Friend WithEvents TimerConflictsSearchDelay As System.Windows.Forms.Timer
    Friend WithEvents RibbonPagePublicHolidays As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents StoragePublicHolidays As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents RibbonPageGroup1 As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents RibbonPageGroupFreeTime As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemDayView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWorkWeekView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWeekView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemMonthView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupDayViewIntervals As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents BarButtonItemWorktimeDay As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWorktimeWorkWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWorktimeWeek As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemWorktimeMonth As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents RibbonPageGroupWorktimeDayViewIntervals As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents hideContainerBottom As DevExpress.XtraBars.Docking.AutoHideContainer
    Friend WithEvents RibbonPageGroupReport As DevExpress.XtraBars.Ribbon.RibbonPageGroup
    Friend WithEvents PanelMainForm As System.Windows.Forms.Panel
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents PanelContainer As System.Windows.Forms.Panel
    Friend WithEvents ImageCollectionRibbon32 As DevExpress.Utils.ImageCollection
    Friend WithEvents BarButtonItemWorkAssignmentReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents OpenScheduleItem1 As DevExpress.XtraScheduler.UI.OpenScheduleItem
    Friend WithEvents SaveScheduleItem1 As DevExpress.XtraScheduler.UI.SaveScheduleItem
    Friend WithEvents PrintPreviewItem1 As DevExpress.XtraScheduler.UI.PrintPreviewItem
    Friend WithEvents PrintItem1 As DevExpress.XtraScheduler.UI.PrintItem
    Friend WithEvents PrintPageSetupItem1 As DevExpress.XtraScheduler.UI.PrintPageSetupItem
    Friend WithEvents NewAppointmentItem1 As DevExpress.XtraScheduler.UI.NewAppointmentItem
    Friend WithEvents NewRecurringAppointmentItem1 As DevExpress.XtraScheduler.UI.NewRecurringAppointmentItem
    Friend WithEvents GotoTodayItem1 As DevExpress.XtraScheduler.UI.GotoTodayItem
    Friend WithEvents ViewZoomInItem1 As DevExpress.XtraScheduler.UI.ViewZoomInItem
    Friend WithEvents ViewZoomOutItem1 As DevExpress.XtraScheduler.UI.ViewZoomOutItem
    Friend WithEvents SwitchToDayViewItem1 As DevExpress.XtraScheduler.UI.SwitchToDayViewItem
    Friend WithEvents SwitchToWorkWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToWorkWeekViewItem
    Friend WithEvents SwitchToWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToWeekViewItem
    Friend WithEvents SwitchToFullWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToFullWeekViewItem
    Friend WithEvents SwitchToMonthViewItem1 As DevExpress.XtraScheduler.UI.SwitchToMonthViewItem
    Friend WithEvents SwitchToTimelineViewItem1 As DevExpress.XtraScheduler.UI.SwitchToTimelineViewItem
    Friend WithEvents GroupByNoneItem1 As DevExpress.XtraScheduler.UI.GroupByNoneItem
    Friend WithEvents GroupByDateItem1 As DevExpress.XtraScheduler.UI.GroupByDateItem
    Friend WithEvents GroupByResourceItem1 As DevExpress.XtraScheduler.UI.GroupByResourceItem
    Friend WithEvents SwitchTimeScalesItem1 As DevExpress.XtraScheduler.UI.SwitchTimeScalesItem
    Friend WithEvents ChangeScaleWidthItem1 As DevExpress.XtraScheduler.UI.ChangeScaleWidthItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents SwitchTimeScalesCaptionItem1 As DevExpress.XtraScheduler.UI.SwitchTimeScalesCaptionItem
    Friend WithEvents SwitchCompressWeekendItem1 As DevExpress.XtraScheduler.UI.SwitchCompressWeekendItem
    Friend WithEvents SwitchShowWorkTimeOnlyItem1 As DevExpress.XtraScheduler.UI.SwitchShowWorkTimeOnlyItem
    Friend WithEvents SwitchCellsAutoHeightItem1 As DevExpress.XtraScheduler.UI.SwitchCellsAutoHeightItem
    Friend WithEvents ChangeSnapToCellsUIItem1 As DevExpress.XtraScheduler.UI.ChangeSnapToCellsUIItem
    Friend WithEvents EditAppointmentQueryItem1 As DevExpress.XtraScheduler.UI.EditAppointmentQueryItem
    Friend WithEvents EditOccurrenceUICommandItem1 As DevExpress.XtraScheduler.UI.EditOccurrenceUICommandItem
    Friend WithEvents EditSeriesUICommandItem1 As DevExpress.XtraScheduler.UI.EditSeriesUICommandItem
    Friend WithEvents DeleteAppointmentsItem1 As DevExpress.XtraScheduler.UI.DeleteAppointmentsItem
    Friend WithEvents DeleteOccurrenceItem1 As DevExpress.XtraScheduler.UI.DeleteOccurrenceItem
    Friend WithEvents DeleteSeriesItem1 As DevExpress.XtraScheduler.UI.DeleteSeriesItem
    Friend WithEvents SplitAppointmentItem1 As DevExpress.XtraScheduler.UI.SplitAppointmentItem
    Friend WithEvents ChangeAppointmentStatusItem1 As DevExpress.XtraScheduler.UI.ChangeAppointmentStatusItem
    Friend WithEvents ChangeAppointmentLabelItem1 As DevExpress.XtraScheduler.UI.ChangeAppointmentLabelItem
    Friend WithEvents ToggleRecurrenceItem1 As DevExpress.XtraScheduler.UI.ToggleRecurrenceItem
    Friend WithEvents ChangeAppointmentReminderItem1 As DevExpress.XtraScheduler.UI.ChangeAppointmentReminderItem
    Friend WithEvents RepositoryItemDuration1 As DevExpress.XtraScheduler.UI.RepositoryItemDuration
    Friend WithEvents SchedulerBarController1 As DevExpress.XtraScheduler.UI.SchedulerBarController
    Friend WithEvents PrintPreviewStaticItem1 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents BarStaticItem1 As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PrintPreviewStaticItem2 As DevExpress.XtraPrinting.Preview.PrintPreviewStaticItem
    Friend WithEvents RepositoryItemZoomTrackBar1 As DevExpress.XtraEditors.Repository.RepositoryItemZoomTrackBar
    Friend WithEvents BarButtonItemForward As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemBackWard As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemMoveForward As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemMoveBackward As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BaseFormConvertedLayout As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutConverter1 As DevExpress.XtraLayout.Converter.LayoutConverter
    Friend WithEvents SqlChangeNotificationService As Torritix.SQLChangeNotificationServiceLib.SQLChangeNotificationService
    Friend WithEvents RibbonPageEOCRates As DevExpress.XtraBars.Ribbon.RibbonPage
    Friend WithEvents StorageEOCRates As DevExpress.XtraScheduler.SchedulerStorage

End Class

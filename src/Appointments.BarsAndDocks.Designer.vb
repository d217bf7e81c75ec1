Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Internal
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils

Partial Class Appointments
    Inherits Torritix.Journal.BaseForm

    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents BarMain As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents DockPanelFilter As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents DockPanel1_Container As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanelAppointment As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer1 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents DockPanelDateNavigator As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents ControlContainer3 As DevExpress.XtraBars.Docking.ControlContainer
    Friend WithEvents LayoutControlSchedule As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents SchedulerControl1 As DevExpress.XtraScheduler.SchedulerControl
    Friend WithEvents StorageClientAppointments As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents LayoutControlGroupScheduler As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItemScheduleCtrl As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DateNavigatorSelectDates As DevExpress.XtraScheduler.DateNavigator
    Friend WithEvents StorageRosterAppointmentsByFunction As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents StorageEmployeeWorktime As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents StorageFunctionWorktime As DevExpress.XtraScheduler.SchedulerStorage
    Friend WithEvents LayoutControlSettings As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents LayoutControlGroupSettings As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlAppointment As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents ButtonEditPhone As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LayoutControlGroupRoot As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents MemoEditDescription As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents TextEditSubject As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItemPhone As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemSubject As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemDescription As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckEditPermitOffRosterAppointments As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ResourcesCheckedListBoxControl1 As ResourcesCheckedListBoxControl
    Friend WithEvents LayoutControlItemResources As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItemPermitOffRoster As DevExpress.XtraLayout.LayoutControlItem
End Class

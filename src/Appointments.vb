Imports System.Threading
Imports System.ComponentModel

Imports DevExpress
Imports DevExpress.XtraLayout
Imports DevExpress.Utils
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.Services
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler.Native
Imports System.Collections.Generic
Imports Torritix.Data
Imports Torritix.Common.Bll
Imports Torritix.Communication.Appointments
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraGrid.Views.Grid
Imports Torritix.Controls.SearchableGridView
Imports Torritix.Common.Bll.clsInputArgument.InputEventArgs
Imports DevExpress.XtraScheduler.Reporting
Imports DevExpress.XtraReports.UI

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements Torritix.Common.Bll.IPVForm

    'Das ist der Container für alle Komponenten des Windows Form-Designers.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' These DevExpress scheduler UI items run built-in scheduler commands such as switching views,
    ''' zooming, navigating, printing and editing appointments; WithEvents lets any method of the
    ''' class handle their events through a Handles clause.
    ''' </summary>
    Friend WithEvents SwitchToDayViewItem1 As DevExpress.XtraScheduler.UI.SwitchToDayViewItem
    Friend WithEvents SwitchToWorkWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToWorkWeekViewItem
    Friend WithEvents SwitchToWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToWeekViewItem
    Friend WithEvents SwitchToMonthViewItem1 As DevExpress.XtraScheduler.UI.SwitchToMonthViewItem
    Friend WithEvents SwitchToTimelineViewItem1 As DevExpress.XtraScheduler.UI.SwitchToTimelineViewItem
    Friend WithEvents SwitchToGanttViewItem1 As DevExpress.XtraScheduler.UI.SwitchToGanttViewItem
    Friend WithEvents SwitchTimeScalesItem1 As DevExpress.XtraScheduler.UI.SwitchTimeScalesItem
    Friend WithEvents RepositoryItemSpinEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit
    Friend WithEvents ViewZoomInItem1 As DevExpress.XtraScheduler.UI.ViewZoomInItem
    Friend WithEvents ViewZoomOutItem1 As DevExpress.XtraScheduler.UI.ViewZoomOutItem
    Friend WithEvents NavigateViewBackwardItem1 As DevExpress.XtraScheduler.UI.NavigateViewBackwardItem
    Friend WithEvents NavigateViewForwardItem1 As DevExpress.XtraScheduler.UI.NavigateViewForwardItem
    Friend WithEvents GotoTodayItem1 As DevExpress.XtraScheduler.UI.GotoTodayItem
    Friend WithEvents OpenScheduleItem1 As DevExpress.XtraScheduler.UI.OpenScheduleItem
    Friend WithEvents SaveScheduleItem1 As DevExpress.XtraScheduler.UI.SaveScheduleItem
    Friend WithEvents PrintPreviewItem1 As DevExpress.XtraScheduler.UI.PrintPreviewItem
    Friend WithEvents PrintItem1 As DevExpress.XtraScheduler.UI.PrintItem
    Friend WithEvents PrintPageSetupItem1 As DevExpress.XtraScheduler.UI.PrintPageSetupItem
    Friend WithEvents NewAppointmentItem1 As DevExpress.XtraScheduler.UI.NewAppointmentItem
    Friend WithEvents NewRecurringAppointmentItem1 As DevExpress.XtraScheduler.UI.NewRecurringAppointmentItem
    Friend WithEvents SwitchTimeScalesCaptionItem1 As DevExpress.XtraScheduler.UI.SwitchTimeScalesCaptionItem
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
    ''' <summary>
    ''' In DevExpress, a SchedulerBarController connects the scheduler command bar items above to
    ''' the scheduler control they act on.
    ''' </summary>
    Friend WithEvents SchedulerBarController1 As DevExpress.XtraScheduler.UI.SchedulerBarController
    Friend WithEvents BarButtonItemPrint As DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The DockManager owns dock panels such as panelContainer1 and handles their docking and
    ''' floating behaviour.
    ''' </summary>
    Friend WithEvents DockManager1 As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents ToolTipController2 As DevExpress.Utils.ToolTipController
    Friend WithEvents BarButtonItemGroupByDate As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemGroupByResource As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents panelContainer1 As DevExpress.XtraBars.Docking.DockPanel
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents SwitchToFullWeekViewItem1 As DevExpress.XtraScheduler.UI.SwitchToFullWeekViewItem
    Friend WithEvents BarSubItemShowHide As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarCheckItemDateNavigator As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents BarCheckItemDayHeader As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents LabelControlResetDragDropForm As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents BarCheckItemShowAllResources As DevExpress.XtraBars.BarCheckItem


#Region "private & protected vars"
    ''' <summary>
    ''' These helpers start as Nothing and must be created or assigned before any member uses them.
    ''' </summary>
    Private MyReloader As Reloader
    Private BackgroundWorkerPhoneSearch As BackgroundWorker
    Private m_LookedUpPhoneNumber As String
    ''' <summary>
    ''' A SynchronizationContext can post callbacks to the thread it was captured on.
    ''' </summary>
    Private m_SynchronizationContext As SynchronizationContext

    ''' <summary>
    ''' Because these are WithEvents, assigning a new instance unhooks the Handles-bound handlers
    ''' from the old object and attaches them to the new one; setting the field to Nothing detaches
    ''' them.
    ''' </summary>
    Private WithEvents m_InterScheduleCommunication As InterScheduleCommunication
    Private WithEvents m_CustomerAndAnimalSearchHandler As CustomerAndAnimalSearchHandler
    Private WithEvents m_SmsHandler As SmsHandler

    ''' <summary>
    ''' A class-level Dim is Private, so this list has the same access as the private fields around
    ''' it.
    ''' </summary>
    Dim m_AppointmentList As DBAppointmentList
    Private m_FunctionList As List(Of tbl_RosterFunction)

    Private m_EmployeeList As List(Of tbl_RosterEmployee)

    Private m_EmployeeID As Integer

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string operations on it are valid before
    ''' the first assignment.
    ''' </summary>
    Private m_cellFunctionName As String = String.Empty
    Private m_ChangingAppointment As Appointment

    Private m_Clinics As List(Of tbl_Clinic)

    Private m_Departments As List(Of ShortDepartment)

    ''' <summary>
    ''' These fields carry drag state between separate mouse and drag events, since each event
    ''' handler sees only its own arguments.
    ''' </summary>
    Private m_DragToNewAppointmentGroup As Boolean
    Private m_DraggedAppointment As tbl_RosterAppointment
    Private m_HoveredCell As TimeCell

    ''' <summary>
    ''' A HatchBrush wraps a GDI+ brush that holds unmanaged resources until Dispose is called,
    ''' which is separate from the hatchBrush field below.
    ''' </summary>
    Private hatchBrushHoverHue As System.Drawing.Drawing2D.HatchBrush

    Private m_functionRect As Rectangle
    Private m_functionResource As Resource

    Private m_SearchStarted As Boolean

    Private m_IsDesignMode As Boolean


    ''' <summary>
    ''' All List and collection fields here start as Nothing; code that reads them without assigning
    ''' them first gets a NullReferenceException.
    ''' </summary>
    Private m_LinkedAppointmentIDs As List(Of Integer)

    Private m_MyScheduleOn As Boolean

    Private m_MultiFunction As Boolean

    Private m_RosterAptColl As AppointmentBaseCollection

    Private m_SelectedAppointments As AppointmentBaseCollection

    ''' <summary>
    ''' The suspend flags default to False, so dragging, mapping, validation, filtering, refresh and
    ''' resource loading are all active from construction until code sets a flag to True.
    ''' </summary>
    Private m_SuspendDragDrop As Boolean

    Private m_SuspendMapping As Boolean

    Private m_vCard As YellowPages.VCard

    ''' <summary>
    ''' Public and uninitialized, so any caller can replace it and it is Nothing until assigned,
    ''' unlike mSelectedInterval, which is created with the form.
    ''' </summary>
    Public m_VisibleTime As TimeInterval


#End Region
#Region "Rosterconfigs"

    ''' <summary>
    ''' Both flags start False, so the form is treated as neither closing nor blocked from closing
    ''' until code changes them.
    ''' </summary>
    Private m_IsClosing As Boolean
    Private m_DisableClose As Boolean


    Private m_Settings As List(Of tbl_RosterConfiguration)


#End Region

#Region "Worktime"


    Private m_WorktimeAptColl As AppointmentBaseCollection


#End Region


#Region "Delegees"

    ''' <summary>
    ''' Defaults to 0 until assigned, so code comparing resource IDs against it sees 0 before the
    ''' current user is resolved.
    ''' </summary>
    Private m_currentUserResourceID As Integer

    Private m_currentUserDelegeeIDs As List(Of Integer)


#End Region '#Region "Delegees"

    Private m_PublicHolidaysAppointmentList As DBAppointmentList

    Private m_HitResource As Resource
    Private m_DropResource As Resource
    Private m_AppDragedBetweenResources As Boolean
    Private m_SuspendValidation As Boolean
    Private m_SuspendFiltering As Boolean
    Private m_FreeTimeSearchControl As RosterFreeTimeCalculatorUserControl
    Private m_FreeTimeSearchLayoutControlItem As LayoutControlItem
    Private m_labels As List(Of tbl_RosterLabel)
    Private m_SMSTemplates As List(Of tbl_SmsTemplate)
    Private m_SuspendRefresh As Boolean
    Private m_PendingUpdates As Boolean
    Private m_SuspendResourcesLoading As Boolean
    Private m_SelectedResources As List(Of CheckedListBoxItem)
    ''' <summary>
    ''' Starts False at construction, so anything that checks this flag treats loading as incomplete
    ''' until code sets it to True.
    ''' </summary>
    Private m_LoadCompleted As Boolean
    ''' <summary>
    ''' If set opens calendar date of external call on second load.
    ''' </summary>
    ''' <remarks></remarks>
    Private mDateSetByExternalCall As Nullable(Of Date)

#Region "Search"

    Private m_IsScrolling As Boolean
    ''' <summary>
    ''' WithEvents again allows Handles clauses on this service's events; replacing the instance
    ''' moves those handlers to the new object.
    ''' </summary>
    Private WithEvents SqlChangeNotificationService1 As Torritix.SQLChangeNotificationServiceLib.SQLChangeNotificationService

#End Region

    ''' <summary>
    ''' The initializer runs once for each form instance, in the constructor after the base class
    ''' constructor, so this interval is never Nothing at construction.
    ''' </summary>
    Private mSelectedInterval As New TimeInterval
    ''' <summary>
    ''' An IntPtr field starts as IntPtr.Zero.
    ''' </summary>
    Private vDragImage As IntPtr
    Private mReloadCustomStatuses As Boolean


    ''' <summary>
    ''' Defaults to False.
    ''' </summary>
    Private m_IgnoreValidationOnAppointmentChanges As Boolean

#Region "Dragging mapping validating"

    ''' <summary>
    ''' Both IDs default to 0 until assigned.
    ''' </summary>
    Private m_FindAppointmentId As Integer
    Private m_FindJournalId As Integer
    Private hatchBrush As HatchBrush

#End Region

#Region "Delegees"

    ''' <summary>
    ''' Both IDs default to 0 until a value is stored.
    ''' </summary>
    Private m_DeferredAppointmentRequestCustomerID As Integer
    Private m_DeferredAppointmentRequestAnimalID As Integer


#End Region '#Region "Delegees"

    ''' <summary>
    ''' Defaults to False, so no window-state change is recorded in progress until code sets it.
    ''' </summary>
    Private m_WindowStateChanging As Boolean

End Class

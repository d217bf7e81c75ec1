' Loads the scheduler's data stores and keeps the administration form's state flags. MapStorages
' is the main load path. It returns at once while loading is skipped or the scheduler is disposed.
' Otherwise it maps lookups, work times, public holidays and roster appointments grouped by
' function or by employee, then attaches the roster storage. Its Finally block always resets the
' reloader, ends the batched update and caches the appointments in the visible range for custom
' drawing. OpenPublicHolidays and OpenEOCRates instead swap the scheduler's storage and rebind the
' resource list to it.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports DevExpress.XtraRichEdit.API.Native
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraScheduler.Native
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Common.DevTypes
Imports Torritix.Journal
Imports Torritix.Common.Bll
Imports Torritix.Utility
Imports Torritix.Economics
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout
Imports Torritix.Data
Imports Torritix.Common.Structures
Imports Torritix.Security
Imports System.Collections.Generic
Imports Torritix.Roster.Common
Imports Torritix.Common
Imports Torritix.AppConfig
Imports Torritix.Communication.Appointments

Partial Public Class Administration
    Inherits BaseForm
    Implements IPVForm

#Region "In development old scheduler"
    Private AppointmentStorageDocumentScheduler As SchedulerStorage
    Private AppointmentBindingSourceDocumentScheduler As BindingSource
#End Region

#Region "ipvform implementation"
    Public Sub CloseForm() Implements IPVForm.CloseForm

    End Sub

    ''' <summary>
    ''' GetID always returns 0, so callers get no record id from this form.
    ''' </summary>
    Public Function GetID() As Long Implements IPVForm.GetID
        Return 0
    End Function

    Public Sub GotoRec(id As Long) Implements IPVForm.GotoRec

    End Sub

    Public Sub Requery() Implements IPVForm.Requery
    End Sub

    Public Sub SaveRec() Implements IPVForm.SaveRec

    End Sub

    Public Sub FormValue(ByRef values() As Object, Optional setValue As Boolean = True) Implements IPVForm.FormValue
    End Sub
#End Region
    Public Property IsNewAppointment As Boolean
        Get
            Return m_IsNewAppointment
        End Get
        Set(value As Boolean)
            m_IsNewAppointment = value
        End Set
    End Property
    Public Property AppDragedOrMoved As Boolean
        Get
            Return m_AppDragedOrMoved
        End Get
        Set(value As Boolean)
            m_AppDragedOrMoved = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only from outside; m_GroupBy decides whether MapStorages maps roster appointments by
    ''' function or by employee.
    ''' </summary>
    Public ReadOnly Property GroupBy As Enumerators.GroupByEnum
        Get
            Return m_GroupBy
        End Get
    End Property
    Public Property SuspendRefresh As Boolean
        Get
            Return m_SuspendRefresh
        End Get
        Set(value As Boolean)
            m_SuspendRefresh = value
        End Set
    End Property
#If False Then ' older Reloader, left out: the Structure in Administration.ViewNavigation.vb serves
    Public Enum Reloader
        None
        Employees
        Functions
    End Enum
#End If
    Private m_AppointmentType As Torritix.Common.DevTypes.AppointmentTypes = Torritix.Common.DevTypes.AppointmentTypes.EmployeeAppointment
    ''' <summary>
    ''' Reset with ReloadNone at the end of every MapStorages call, even when mapping fails.
    ''' </summary>
    Private MyReloader As Reloader
    Private m_AppDragedOrMoved As Boolean = False
    Private m_OpenAfterDelReload As Boolean
    Private m_AppointmentAlreadyHasConflict As Boolean = False
    Private m_DragBox As System.Drawing.Rectangle = Rectangle.Empty
    Private m_EmployeeListUC As EmployeeListUserControl = New EmployeeListUserControl()
    Private m_PendingUpdates As Boolean = False
    Private m_FunctionListUC As FunctionsListUserControl = New FunctionsListUserControl()
    Private m_IsNewAppointment As Boolean = False
    Private m_LabelsUC As LabelsUserControl = New LabelsUserControl()
    Private m_LoadAfterInitialization As Boolean = False
    Private m_SelectedDepartmentsIds As New List(Of Integer)()
    Private m_ShowDefaultWorktimes As Boolean = False
    Private m_ShowOffDutyFunctions As Boolean = False
    Private m_ShowOffDutyEmployees As Boolean = False
    ''' <summary>
    ''' Starts True, so MapStorages does nothing until other code clears this flag; constructing the
    ''' form loads no data.
    ''' </summary>
    Private m_SkipLoading As Boolean = True
    Private m_SuspendLayout As Boolean = True
    Private m_QueryWorktime As Boolean = False
    Private m_IsClosing As Boolean = False
    Private m_SuspendResourcesLoading As Boolean = False
    ''' <summary>
    ''' Read once when the form is created, not again on each load.
    ''' </summary>
    Private ReadOnly UserID As Integer = Utility.GetCurrentUserID()

    ''' <summary>
    ''' Filled at the end of MapStorages with appointments overlapping the visible intervals. The
    ''' two worktime caches are refilled only when roster resource planning is enabled.
    ''' </summary>
    Private m_CustomDrawEmployeeWorktimeAppCollection As AppointmentBaseCollection = New AppointmentBaseCollection()
    Private m_CustomDrawPrivateAppCollection As AppointmentBaseCollection = New AppointmentBaseCollection()
    Private m_CustomDrawFunctionWorktimeAppCollection As AppointmentBaseCollection = New AppointmentBaseCollection()
    Private m_CustomDrawVisibleInteval As TimeIntervalCollection = New TimeIntervalCollection()
    Private m_ConflictsCount As Integer = 0
    Private vDragImage As System.IntPtr = System.IntPtr.Zero
    Private m_DeleteAppointmentConfirmed As Boolean = False
    Private m_SuspendRefresh As Boolean = False

    Private hatchBrushOccupied As New HatchBrush(HatchStyle.DiagonalCross, Color.LightYellow, Color.Red)
    Private hatchBrushVacant As New HatchBrush(HatchStyle.DiagonalCross, Color.LightYellow, Color.Green)
    ''' <summary>
    ''' Fore and back colors are the same white at alpha 90, so the cross pattern cannot be seen and
    ''' the brush paints a flat translucent overlay.
    ''' </summary>
    Private hatchBrushWorktime As New HatchBrush(HatchStyle.DiagonalCross, Color.FromArgb(90, Color.White), Color.FromArgb(90, Color.White))
    Private hatchBrushPublicHoliday As New HatchBrush(HatchStyle.DiagonalCross, Color.LightYellow, Color.Gainsboro)

    Public Sub New()

        InitializeComponent()
        ' The navigator is moved a month ahead first, so the following assignment of today is a
        ' change of value rather than a repeat of its current one.
        DateNavigator1.DateTime = DateTime.Today.AddMonths(1)
        DateNavigator1.DateTime = DateTime.Today

        ' Layout is flagged as suspended only while the designer controls and dates are set up.
        m_SuspendLayout = False

    End Sub


    Public Sub OpenWorkTime()

        ' Both worktime mappings and the refresh run inside one batched update. Finally ends it
        ' even if a mapping throws, so the scheduler is not left locked.
        Me.SchedulerControl1.BeginUpdate()

        Try


            MapFunctionsWorkTime()
            MapEmployeesWorkTime()

            RefreshControls()

        Finally
            SchedulerControl1.EndUpdate()
        End Try

    End Sub

    Public Sub OpenPublicHolidays()
        Try

            MapPublicHolidays()

            SchedulerControl1.BeginUpdate()
            ' Swapping Storage replaces the roster view with the holiday data until MapStorages
            ' attaches StorageRoster again.
            SchedulerControl1.Storage = StoragePublicHolidays
            SchedulerControl1.EndUpdate()
            DateNavigator1.Refresh()
            ' Clearing the binding before setting it back makes the setter see a change, so the
            ' list rebinds to the scheduler's new storage.
            ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
            ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1

            SchedulerActiveViewConfigure()
            ' The view is configured first, then scrolled so the top row is the earliest work
            ' time.
            SetTopRowTimeToEarliestWorkTime()

        Finally

        End Try
    End Sub

    Public Sub OpenEOCRates()
        ' Same sequence as OpenPublicHolidays, but without a Try block around it.
        MapEOCRates()

        SchedulerControl1.BeginUpdate()
        SchedulerControl1.Storage = StorageEOCRates
        SchedulerControl1.EndUpdate()
        DateNavigator1.Refresh()
        ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
        ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1

        SchedulerActiveViewConfigure()
        SetTopRowTimeToEarliestWorkTime()
    End Sub


    ''' <summary>
    ''' Hides the worktime UI when resource planning is off. The CheckedChanged handlers are
    ''' detached while both boxes are forced to checked, so that change does not trigger their
    ''' filtering, and reattached afterwards.
    ''' </summary>
    Private Sub RemoveWorktimeControls()
        RemoveHandler CheckEditShowFunctionsOff.CheckedChanged, AddressOf CheckEditShowFunctionsOff_CheckedChanged
        RemoveHandler CheckEditShowEmployeesOff.CheckedChanged, AddressOf CheckEditShowEmployeesOff_CheckedChanged
        CheckEditShowFunctionsOff.Checked = True
        CheckEditShowEmployeesOff.Checked = True
        LayoutControlItemShowHideSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        RibbonPageWorkTime.Visible = False
        RibbonPageGroupFreeTime.Visible = False
        RibbonPageGroupReport.Visible = False
        AddHandler CheckEditShowFunctionsOff.CheckedChanged, AddressOf CheckEditShowFunctionsOff_CheckedChanged
        AddHandler CheckEditShowEmployeesOff.CheckedChanged, AddressOf CheckEditShowEmployeesOff_CheckedChanged
    End Sub

    Public Sub MapStorages()


        ' Or evaluates both operands; either condition alone stops the load before any update is
        ' begun.
        If m_SkipLoading Or SchedulerControl1.IsDisposed Then Return

        ' Matched by EndUpdate in Finally, so a failing mapping still leaves the scheduler
        ' updatable.
        SchedulerControl1.BeginUpdate()


        Try

            GetVisibleInterval()

            LoadLookUpTables()

            If Settings.Enterprise.IsUsingRosterResourcePlanning Then
                MapFunctionsWorkTime()
                MapEmployeesWorkTime()
            Else
                RemoveWorktimeControls()
            End If

            ' Only hides the page; nothing here makes it visible again.
            If Not Settings.Enterprise.UseEOCRates Then RibbonPageEOCRates.Visible = False

            MapPublicHolidays()

            If m_GroupBy = Enumerators.GroupByEnum.Function Then
                MapRosterAppointmentsByFunction()
                ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
                ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
                DockPanelLeft.Text = My.Resources.SelectAssignee

                ' Restores the color schemas saved when the employee grouping last cleared them.
                SchedulerControl1.ResourceColorSchemas.AddRange(m_SchedulerColorSchemas)


            Else

                MapRosterAppointmentsByEmployee()


                ResourcesCheckedListBoxControl1.SchedulerControl = Nothing
                ResourcesCheckedListBoxControl1.SchedulerControl = SchedulerControl1
                DockPanelLeft.Text = My.Resources.SelectAssignment

                ' A copy is saved before the schemas are cleared, so a later switch to function
                ' grouping can add them back.
                If SchedulerControl1.GetResourceColorSchemasCopy IsNot Nothing Then m_SchedulerColorSchemas = SchedulerControl1.GetResourceColorSchemasCopy()

                SchedulerControl1.ResourceColorSchemas.Clear()
            End If

            ' Attached after the grouping-specific mapping, whichever grouping is active.
            SchedulerControl1.Storage = StorageRoster

            ' Loads the opposite dimension: employees when appointments are grouped by function,
            ' and functions when they are grouped by employee.
            If m_GroupBy = Enumerators.GroupByEnum.Function Then
                LoadEmployees()
            Else
                LoadFunctions()

            End If
        Finally
            MyReloader.ReloadNone()
            ' Set even when the load threw, since this runs in Finally.
            m_QueryWorktime = True



            ' The update is ended before the visible intervals are read, so the caches below
            ' reflect the view after the load.
            SchedulerControl1.EndUpdate()
            If Settings.Enterprise.IsUsingRosterResourcePlanning Then
                m_CustomDrawEmployeeWorktimeAppCollection = StorageEmployeesWorktime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)

                m_CustomDrawFunctionWorktimeAppCollection = StorageFunctionsWorkTime.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)
            End If
            m_CustomDrawPrivateAppCollection = StoragePrivateApointments.GetAppointments(SchedulerControl1.ActiveView.GetVisibleIntervals(), False)

            ' Kept together with the cached collections, so custom drawing knows which range they
            ' were taken for.
            m_CustomDrawVisibleInteval = SchedulerControl1.ActiveView.GetVisibleIntervals()
            SchedulerActiveViewConfigure()
            ReturnSelectionToPreviousState()
        End Try

    End Sub

End Class

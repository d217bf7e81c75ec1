' Part of the Appointments form: it answers the IPVForm calls, moves the scheduler to a stored
' appointment or a date, and fills the appointment storages for the chosen grouping. GotoRec hands
' off to NavigateToAppointment. That method checks the database for a non-deleted row, moves the
' scheduler and date navigator to its start, finds the matching scheduler appointment through
' GetSelectedAppointment, selects it and can open the edit dialog. MapAppointmentsAndResources
' picks the visible interval, loads employees and functions once, runs the map routines and fills
' m_RosterAptColl and m_WorktimeAptColl. Shared flags such as m_SuspendFiltering,
' m_SuspendMapping, m_DisableClose and mReloadCustomStatuses are set and cleared around these
' steps.
Imports System.Data.Linq.SqlClient
Imports Torritix.Common.Bll
Imports Torritix.Common.Bll.Interfaces
Imports Torritix.Utility.AppointmentUtils
Imports DevExpress.Utils
Imports Torritix.Data
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Native
Imports Torritix.Master
Imports System.Drawing.Drawing2D
Imports Torritix.Communication.Appointments


Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm


#Region "Properties"

#If False Then ' older Reloader, left out: the Structure in Appointments.RemindersAndNavigator.vb serves
    Private Class Reloader
        Public Property Finished As Boolean
        Public Property MustReload As Boolean
    End Class
#End If

    Public Property OnAppointmentInserted As Action(Of Integer)

    ''' <summary>
    ''' Returns 0 on every call, whatever is selected; GetID is the member that reads the selected
    ''' appointment's ID.
    ''' </summary>
    Public ReadOnly Property AppointmentID As Integer
        Get
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' Read from Utility.GetCurrentUserID on each access; nothing is cached here.
    ''' </summary>
    Private ReadOnly Property UserID As Integer
        Get
            Return Utility.GetCurrentUserID()
        End Get
    End Property

    ''' <summary>
    ''' Read by MapAppointmentsAndResources: Function takes the function branch, and any other value
    ''' takes the employee branch.
    ''' </summary>
    Public Property GroupBy As Enumerators.GroupByEnum

    Public ReadOnly Property IgnoreValidationOnAppointmentChanges As Boolean
        Get
            Return m_IgnoreValidationOnAppointmentChanges
        End Get
    End Property


#End Region

#Region "Interface Implementations"

    Public Sub CloseForm()

    End Sub

    ''' <summary>
    ''' Returns the "ID" custom field only when exactly one appointment is selected. With none
    ''' selected, or with two or more, it returns 0.
    ''' </summary>
    Public Function GetID() As Long Implements IPVForm.GetID
        Dim id As Integer = 0
        Dim selectedAppointmentsColl As AppointmentBaseCollection = Me.SchedulerControl1.SelectedAppointments
        If selectedAppointmentsColl.Count = 1 Then id = CInt(selectedAppointmentsColl(0).CustomFields("ID"))
        Return id
    End Function

    ''' <summary>
    ''' The base OnGotoRecord runs first. m_DisableClose stays True through the whole navigation,
    ''' including the modal edit dialog, and the Finally clears it even if navigation throws. CInt
    ''' narrows the Long id and throws OverflowException for values outside the Integer range.
    ''' </summary>
    Public Sub GotoRec(ByVal id As Long) Implements IPVForm.GotoRec
        MyBase.OnGotoRecord(id)
        Try
            m_DisableClose = True
            NavigateToAppointment(CInt(id), True)
        Finally
            m_DisableClose = False
        End Try
    End Sub


    ''' <summary>
    ''' SingleOrDefault returns Nothing when no non-deleted row has this id, so the method exits
    ''' before the cursor or the view changes. It throws if more than one row matches.
    ''' </summary>
    Public Sub NavigateToAppointment(ByVal id As Integer, Optional pShowForm As Boolean = False)
        Using Context = New TorriTixDataContext
            Dim e = Context.tbl_RosterAppointments.SingleOrDefault(Function(x) x.col_ID = id And x.col_Deleted = False)
            If e Is Nothing Then Exit Sub
            Cursor = Cursors.WaitCursor
            Try
                Dim interval As IDateNavigatorControllerOwner = Me.DateNavigatorSelectDates
                Dim dtStart As DateTime = interval.StartDate.AddDays(-1)
                Dim dtEnd As DateTime = interval.EndDate.AddDays(1)

                ' The scheduler and navigator move to the start date before the storage lookup,
                ' which searches only the appointment's own start-to-end interval.
                SchedulerControl1.GoToDate(e.col_StartDate)
                DateNavigatorSelectDates.DateTime = e.col_StartDate

                Dim appointment As Appointment = GetSelectedAppointment(SchedulerControl1, e.col_StartDate, e.col_EndDate, id)
                ' The window is restored before the null check, so a minimized form is shown even
                ' when the storage holds no matching appointment.
                If WindowState = FormWindowState.Minimized Then WindowState = FormWindowState.Normal
                ' This Exit Sub is inside the Try, so the Finally still resets the cursor.
                If appointment Is Nothing Then Exit Sub
                SchedulerControl1.ActiveView.SelectAppointment(appointment)

                ' The edit dialog is modal, owned by this form and disposed by Using. Afterwards
                ' the form is reactivated and the scheduler brought to the front.
                If pShowForm Then
                    Using form As New CustomerAppointmentEditForm(SchedulerControl1, appointment, False)
                        form.ShowDialog(Me)
                    End Using
                    Me.Activate()
                    SchedulerControl1.BringToFront()
                End If

            Finally
                Me.Cursor = Cursors.Default
            End Try
        End Using
    End Sub

    Private Function GetActiveAppointment() As Appointment
        Return Nothing
    End Function

    ''' <summary>
    ''' Despite the name, this scans the storage rather than the selection. It returns the first
    ''' appointment in [pStartDate, pEndDate] whose "ID" custom field equals pAppointmentID, or
    ''' Nothing if there is none.
    ''' </summary>
    Private Function GetSelectedAppointment(pSchedulerControl As SchedulerControl, pStartDate As Date, pEndDate As Date, pAppointmentID As Integer) As Appointment
        Dim coll = pSchedulerControl.Storage.GetAppointments(pStartDate, pEndDate)
        For Each appt In coll
            If CInt(appt.CustomFields("ID")) = pAppointmentID Then
                Return appt
            End If
        Next
        Return Nothing
    End Function

#End Region

    ''' <summary>
    ''' Before loading completes, only mDateSetByExternalCall is recorded. After that, the navigator
    ''' and scheduler also move, the view switches to Day and the day view scrolls.
    ''' </summary>
    Public Sub GotoDatetime(ByVal pDatetime As DateTime)
        If m_LoadCompleted Then
            mDateSetByExternalCall = pDatetime
            Me.DateNavigatorSelectDates.DateTime = pDatetime
            Me.SchedulerControl1.GoToDate(pDatetime)
            Me.SchedulerControl1.ActiveViewType = SchedulerViewType.Day
            Dim TimeOffset As Integer = -1 * Me.SchedulerControl1.DayView.TimeScale.Minutes
            ' The top row is set one time-scale slot before the requested time. With a 30-minute
            ' scale, 09:10 becomes 08:40, that is 520 minutes. Near midnight it wraps: 00:10
            ' becomes 23:40, so the top row is 1420 minutes.
            Me.SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes((pDatetime.AddMinutes(TimeOffset).Hour * 60) + pDatetime.AddMinutes(TimeOffset).Minute).Duration
        Else
            mDateSetByExternalCall = pDatetime
        End If
    End Sub

    ''' <summary>
    ''' Requery, SaveRec and FormValue have empty bodies, so calls through IPVForm to them do
    ''' nothing on this form.
    ''' </summary>
    Public Sub Requery() Implements IPVForm.Requery

    End Sub

    Public Sub SaveRec() Implements IPVForm.SaveRec

    End Sub

    Public Sub FormValue(ByRef values() As Object, Optional setValue As Boolean = True) Implements IPVForm.FormValue

    End Sub

    Public Sub New()
        ' m_SuspendMapping stays True while the designer components and the navigator date are set
        ' up. It is cleared only at the end.
        m_SuspendMapping = True

        ' This call is required by the designer.
        InitializeComponent()

        ' LicenseManager reports Designtime when the form is hosted by the designer.
        m_IsDesignMode = ComponentModel.LicenseManager.UsageMode = ComponentModel.LicenseUsageMode.Designtime

        ' Setting a date a month ahead first makes the assignment of today a real change of value,
        ' even if the control already held today.
        Me.DateNavigatorSelectDates.DateTime = Date.Today.AddMonths(1)
        Me.DateNavigatorSelectDates.DateTime = Date.Today

        Me.SchedulerControl1.DayView.AppointmentDisplayOptions.ColumnPadding.Left = 12
        Me.SchedulerControl1.DayView.AppointmentDisplayOptions.ColumnPadding.Right = 0

        m_SuspendMapping = False
    End Sub


    ''' <summary>
    ''' The IFormControl argument is ignored; construction is the same as the parameterless
    ''' constructor.
    ''' </summary>
    Public Sub New(main As Common.Bll.IFormControl)
        Me.New()
    End Sub


    ''' <summary>
    ''' Each list is filled only while it is Nothing. Later calls reuse the cached lists, so new
    ''' data needs the field reset to Nothing first.
    ''' </summary>
    Private Sub LoadEmployeesAndFunctions()
        If m_EmployeeList Is Nothing Then
            m_EmployeeList = New List(Of tbl_RosterEmployee)
            m_EmployeeList.AddRange(AppointmentService.GetActiveEmployeeQList())
        End If
        If m_FunctionList Is Nothing Then
            m_FunctionList = New List(Of tbl_RosterFunction)
            m_FunctionList.AddRange(AppointmentService.GetActiveFunctionsReadOnly())
        End If
    End Sub


    Public Sub MapAppointmentsAndResources()

        Me.Cursor = Cursors.WaitCursor

        Try
            Dim appointmentInterval As New TimeInterval
            ' Day view takes the navigator selection, with the start cut to midnight. Other views
            ' use mSelectedInterval. In both cases the end keeps its time of day.
            If SchedulerControl1.ActiveViewType = SchedulerViewType.Day Then
                appointmentInterval.Start = DateNavigatorSelectDates.SelectionStart.Date
                appointmentInterval.End = DateNavigatorSelectDates.SelectionEnd
            Else
                appointmentInterval.Start = mSelectedInterval.Start.Date
                appointmentInterval.End = mSelectedInterval.End
            End If

            m_RosterAptColl = New AppointmentBaseCollection
            m_WorktimeAptColl = New AppointmentBaseCollection

            LoadEmployeesAndFunctions()

            ' With resource planning on and the checkbox checked, the worktime collection comes
            ' from the function worktime storage. Otherwise it comes from the function roster
            ' storage. The roster collection is then taken from the employee roster storage.
            If GroupBy = Enumerators.GroupByEnum.Function Then
                If AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then
                    If Not CheckEditPermitOffRosterAppointments.Checked Then
                        MapRosterByFunction()
                        m_WorktimeAptColl = StorageRosterAppointmentsByFunction.GetAppointments(appointmentInterval)
                    Else
                        MapWorktimeByFunction()
                        m_WorktimeAptColl = StorageFunctionWorktime.GetAppointments(appointmentInterval)
                    End If
                Else
                    MapRosterByFunction()
                    m_WorktimeAptColl = StorageRosterAppointmentsByFunction.GetAppointments(appointmentInterval)
                End If

                MapRosterByEmployee()
                m_RosterAptColl = StorageRosterAppointmentsByEmployee.GetAppointments(appointmentInterval)

                MapCustomerAppointmentsByFunction()

            Else
                ' This mirrors the function branch for employees: when checked, both roster and
                ' worktime are mapped. Only this branch clears the resource color schemas, and
                ' here the roster collection comes from the function roster storage.
                If AppConfig.Settings.Enterprise.IsUsingRosterResourcePlanning Then
                    If Not CheckEditPermitOffRosterAppointments.Checked Then
                        MapRosterByEmployee()
                        m_WorktimeAptColl = StorageRosterAppointmentsByEmployee.GetAppointments(appointmentInterval)
                    Else
                        MapRosterByEmployee()
                        MapWorktimeByEmployee()
                        m_WorktimeAptColl = StorageEmployeeWorktime.GetAppointments(appointmentInterval)
                    End If
                Else
                    MapRosterByEmployee()
                    m_WorktimeAptColl = StorageRosterAppointmentsByEmployee.GetAppointments(appointmentInterval)
                End If

                MapRosterByFunction()

                MapCustomerAppointmentsByEmployee()

                SchedulerControl1.ResourceColorSchemas.Clear()

                m_RosterAptColl = StorageRosterAppointmentsByFunction.GetAppointments(appointmentInterval)

            End If
        Finally
            ' The Finally runs even when mapping throws. Filtering is re-enabled, statuses are
            ' added if a reload is pending, and the cursor is restored.
            m_SuspendFiltering = False
            AddCustomStatuses()

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' When the selection starts today, the view scrolls one slot before the earliest appointment
    ''' if it has already started, or else one slot before now. On a 15-minute scale at 10:00 with a
    ''' 07:30 first appointment, the top row is 07:15. Other days open at 08:00. Only Day and
    ''' WorkWeek are handled, and any exception sets DayView to 07:00.
    ''' </summary>
    Private Sub SetTopRowTimeToEarliestWorkTime()
        m_SuspendFiltering = True
        Try
            Try
                Dim TimeOffset As Integer = -1 * Me.SchedulerControl1.DayView.TimeScale.Minutes
                If DateNavigatorSelectDates.SelectedRanges.Start.Date = Now.Date Then
                    ' Sorted ascending, so this picks the appointment with the earliest start.
                    Dim appts = SchedulerControl1.DayView.GetAppointments.OrderBy(Function(a) a.Start)
                    Dim firstAppt = appts.FirstOrDefault
                    Select Case SchedulerControl1.ActiveViewType
                        Case SchedulerViewType.Day
                            If firstAppt IsNot Nothing Then
                                If System.DateTime.Now > firstAppt.Start Then
                                    SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes((firstAppt.Start.AddMinutes(TimeOffset).Hour * 60) + firstAppt.Start.AddMinutes(TimeOffset).Minute).Duration
                                Else
                                    SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes((DateTime.Now.AddMinutes(TimeOffset).Hour * 60) + DateTime.Now.AddMinutes(TimeOffset).Minute).Duration
                                End If
                            Else
                                SchedulerControl1.DayView.TopRowTime = TimeSpan.FromMinutes((DateTime.Now.AddMinutes(TimeOffset).Hour * 60) + DateTime.Now.AddMinutes(TimeOffset).Minute).Duration
                            End If
                        Case SchedulerViewType.WorkWeek
                            ' The work week uses its own appointments and replaces the day-view
                            ' choice held in firstAppt.
                            Dim wwAppts = SchedulerControl1.WorkWeekView.GetAppointments().OrderBy(Function(a) a.Start)
                            firstAppt = wwAppts.FirstOrDefault
                            If firstAppt IsNot Nothing Then
                                If System.DateTime.Now > firstAppt.Start Then
                                    SchedulerControl1.WorkWeekView.TopRowTime = TimeSpan.FromMinutes((firstAppt.Start.AddMinutes(TimeOffset).Hour * 60) + firstAppt.Start.AddMinutes(TimeOffset).Minute).Duration
                                Else
                                    SchedulerControl1.WorkWeekView.TopRowTime = TimeSpan.FromMinutes((DateTime.Now.AddMinutes(TimeOffset).Hour * 60) + DateTime.Now.AddMinutes(TimeOffset).Minute).Duration
                                End If
                            Else
                                SchedulerControl1.WorkWeekView.TopRowTime = TimeSpan.FromMinutes((DateTime.Now.AddMinutes(TimeOffset).Hour * 60) + DateTime.Now.AddMinutes(TimeOffset).Minute).Duration
                            End If
                    End Select
                Else
                    Select Case SchedulerControl1.ActiveViewType
                        Case SchedulerViewType.Day
                            SchedulerControl1.DayView.TopRowTime = TimeSpan.FromHours(8).Duration
                        Case SchedulerViewType.WorkWeek
                            SchedulerControl1.WorkWeekView.TopRowTime = TimeSpan.FromHours(8).Duration
                    End Select

                End If
            Catch exp As Exception
                SchedulerControl1.DayView.TopRowTime = TimeSpan.FromHours(7).Duration
            End Try
        Finally
            m_SuspendFiltering = False
        End Try
    End Sub

    ''' <summary>
    ''' Labels are rebuilt inside BeginUpdate/EndUpdate. Id 0 is the empty label from LabelHandler,
    ''' followed by one label per entry from AppointmentService.GetLabels, keyed by col_LabelID.
    ''' </summary>
    Private Sub SetCustomLabels()
        Dim labelColor As Integer
        Try
            SchedulerControl1.Storage.Appointments.Labels.BeginUpdate()
            SchedulerControl1.Storage.Appointments.Labels.Clear()
            Dim labels = SchedulerControl1.Storage.Appointments.Labels
            labels.Clear()
            Dim emptyLabel = LabelHandler.CreateEmptyLabel
            Dim emptyAptLabel = labels.CreateNewLabel(0, emptyLabel.col_DisplayName, emptyLabel.col_DisplayName)
            emptyAptLabel.SetColor(Color.FromArgb(emptyLabel.col_Color.Value))
            labels.Add(emptyAptLabel)
            m_labels = AppointmentService.GetLabels
            If Not IsNothing(m_labels) Then
                For Each l In m_labels
                    ' When col_Color has no value, -1 stays. Color.FromArgb(-1) has all bits set,
                    ' which is opaque white.
                    labelColor = -1
                    If l.col_Color.HasValue AndAlso Integer.TryParse(l.col_Color.ToString, 0) Then
                        labelColor = l.col_Color.Value
                    End If
                    Dim aptLabel = labels.CreateNewLabel(l.col_LabelID, l.col_DisplayName, l.col_DisplayName)
                    aptLabel.SetColor(Color.FromArgb(labelColor))
                    labels.Add(aptLabel)
                Next
            End If
        Finally
            SchedulerControl1.Storage.Appointments.Labels.EndUpdate()
        End Try
    End Sub

    Private Sub AddCustomStatuses()
        ' Statuses are rebuilt only while mReloadCustomStatuses is True, so repeated mapping
        ' passes keep the existing ones.
        If mReloadCustomStatuses = False Then Exit Sub

        StorageClientAppointments.BeginUpdate()
        Try
            StorageClientAppointments.Appointments.Statuses.Clear()
            ' The order here is Booked, VisitRegistered, then Discharged. The "&" prefix makes
            ' each caption's first letter its menu accelerator.
            StorageClientAppointments.Appointments.Statuses.Add(Color.White, Common.Resources.StringsRes.Booked, "&" & Common.Resources.StringsRes.Booked)
            StorageClientAppointments.Appointments.Statuses.Add(Color.Red, Common.Resources.StringsRes.VisitRegistered, "&" & Common.Resources.StringsRes.VisitRegistered)
            StorageClientAppointments.Appointments.Statuses.Add(Color.Blue, Common.Resources.StringsRes.Discharged, "&" & Common.Resources.StringsRes.Discharged)
            ' The flag is cleared only after all three adds succeed. If an add throws, the next
            ' call retries.
            mReloadCustomStatuses = False
        Finally
            StorageClientAppointments.EndUpdate()
        End Try

    End Sub

End Class

' Runs a background search for roster conflicts and lists each conflict as a row in a grid.
' Double-clicking a row asks the host to regroup a linked scheduler, then selects the conflict's
' time span and resource there. FindAllConflicts resets the list, binds it to the grid and starts
' a worker thread that calls the manager's finder methods in a fixed order. For each conflict the
' manager raises an event, and the matching handler builds an HTML-styled description and a typed
' data object. AddConflict moves onto the UI thread to append the row and refresh the grid, and
' ConflictFound reports the running total. The constructor creates the manager and wires its
' events only when the enterprise setting enables the roster conflict manager; otherwise a search
' finds nothing.
Imports DevExpress.Data
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.Threading
Imports DevExpress.XtraScheduler
Imports Torritix.Data

Public Class ConflictsListUserControl

    ''' <summary>
    ''' Stays Nothing when the enterprise setting disables the conflict manager, and StartSearch
    ''' checks for that case before calling any finder.
    ''' </summary>
    Private m_ConflictsManager As ConflictsManager
    ''' <summary>
    ''' Worker thread of the latest search, kept so FindAllConflicts can refuse to start a second
    ''' search while this one is still alive.
    ''' </summary>
    Private m_SearchThread As Thread
    ''' <summary>
    ''' The same list instance is the grid's DataSource. It is replaced on each search and only
    ''' grows through AddConflict on the UI thread.
    ''' </summary>
    Private m_ConflictList As List(Of ConflictsManager.Conflict)

    ''' <summary>
    ''' Receives the total number of conflicts collected so far, not the number found by one finder.
    ''' </summary>
    Public Delegate Sub ConflictFoundHandler(pNumberOfTotalConflicts As Integer)
    Public Event ConflictFound As ConflictFoundHandler
    ''' <summary>
    ''' Precondition: FindAllConflicts must have run at least once, because m_ConflictList is
    ''' Nothing until then and Count would throw.
    ''' </summary>
    Public ReadOnly Property NumberOfConflicts As Integer
        Get
            Return m_ConflictList.Count
        End Get
    End Property

    ''' <summary>
    ''' Raised before every scheduler selection so the host can switch grouping and appointment type
    ''' to match the resource that is about to be selected.
    ''' </summary>
    Public Delegate Sub ChangeSchedulerControlGroupingHandler(pGroupBy As Enumerators.GroupByEnum, pAppointmentType As Torritix.Common.DevTypes.AppointmentTypes)
    Public Event ChangeSchedulerControlGrouping As ChangeSchedulerControlGroupingHandler
    ''' <summary>
    ''' When this is Nothing, a double-click reads the row's data but neither raises the grouping
    ''' event nor touches any scheduler.
    ''' </summary>
    Private m_SchedulerControlLink As DevExpress.XtraScheduler.SchedulerControl
    Public Property SchedulerControlLink As DevExpress.XtraScheduler.SchedulerControl
        Get
            Return m_SchedulerControlLink
        End Get
        Set(value As DevExpress.XtraScheduler.SchedulerControl)
            m_SchedulerControlLink = value
        End Set
    End Property

    ''' <summary>
    ''' Throws while the previous search thread is alive; the refresh button catches that and shows
    ''' it. A finished or never-started thread lets a new search begin.
    ''' </summary>
    Public Sub FindAllConflicts()

        If m_SearchThread IsNot Nothing Then
            If m_SearchThread.IsAlive Then Throw New Exception("Conflict searching still running.")
        End If

        ' A fresh list is bound before the thread starts so old rows disappear and the handlers
        ' append to the list the grid actually shows.
        m_ConflictList = New List(Of ConflictsManager.Conflict)
        GridControlConflicts.DataSource = m_ConflictList
        ' Rows grow to fit their descriptions, which can be long, especially the free-interval
        ' lists.
        GridViewConflicts.OptionsView.RowAutoHeight = True

        ' A new Thread is a foreground thread by default, so the process keeps running until the
        ' search finishes even if the form closes.
        m_SearchThread = New Thread(AddressOf Me.StartSearch)
        m_SearchThread.Start()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Each finder raises events that append rows, so the order of these
    ''' calls is the order conflict groups appear in the grid. Without a manager it returns at once
    ''' and the list stays empty.
    ''' </summary>
    Private Sub StartSearch()

        If m_ConflictsManager Is Nothing Then Return
        m_ConflictsManager.FindConflicts_NonWorktimeAssignments()
        m_ConflictsManager.FindConflicts_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned()
        m_ConflictsManager.FindConflicts_EmployeesWithMaxFunctionsExceeded()
        m_ConflictsManager.FindConflicts_EmployeesWithoutAssignmentsInWorktime()
        m_ConflictsManager.FindConflicts_AssignmentsOnPublicHoliday()
        m_ConflictsManager.FindConflicts_FunctionsWithoutAssignmentsInWorktime()

    End Sub
    ''' <summary>
    ''' The early Return leaves m_ConflictsManager as Nothing, so no handlers are wired and every
    ''' later search finds nothing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        If AppConfig.Settings.Enterprise.IsUsingRosterConflictManager = False Then
            Return
        End If

        ' Add any initialization after the InitializeComponent() call.
        m_ConflictsManager = New ConflictsManager
        ' Each manager event is routed to the handler that formats its description and data class;
        ' these eight subscriptions are the only source of rows.
        AddHandler m_ConflictsManager.Conflict_FunctionsWithMaxEmployeeExceeded, AddressOf Conflict_FunctionsWithMaxEmployeeExceededHandler
        AddHandler m_ConflictsManager.Conflict_FunctionsWithLessThanMinEmployeesAssigned, AddressOf Conflict_FunctionsWithLessThanMinEmployeesAssignedHandler
        AddHandler m_ConflictsManager.Conflict_EmployeesWithMaxFunctionsExceeded, AddressOf Conflict_EmployeesWithMaxFunctionsExceededHandler
        AddHandler m_ConflictsManager.Conflict_EmployeesWithoutAssignmentsInWorktime, AddressOf Conflict_EmployeesWithoutAssignmentsInWorktime
        AddHandler m_ConflictsManager.Conflict_Function_NonWorktimeAssignments, AddressOf Conflict_Function_NonWorktimeAssignmentsHandler
        AddHandler m_ConflictsManager.Conflict_Employee_NonWorktimeAssignments, AddressOf Conflict_Employee_NonWorktimeAssignmentsHandler
        AddHandler m_ConflictsManager.Conflict_PublicHolidayHandler, AddressOf Conflict_Employee_PublicHolidayHandler
        AddHandler m_ConflictsManager.Conflict_FunctionsWithoutAssignmentsInWorktime, AddressOf Conflict_FunctionsWithoutAssignmentsInWorktime
    End Sub
    ''' <summary>
    ''' Reports NumberOfConflicts and ignores its own argument, so subscribers always see the list's
    ''' current size.
    ''' </summary>
    Private Sub HandleConflictFound(pNumberOfConflicts As Integer)

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' Handlers may run on the search thread, so this re-enters itself through Invoke on the UI
    ''' thread, where InvokeRequired is False. Invoke blocks until the add finishes, so the
    ''' NumberOfConflicts that the caller raises next already includes this conflict.
    ''' </summary>
    Private Sub AddConflict(pConflict As ConflictsManager.Conflict)
        If Me.InvokeRequired Then
            Me.Invoke(New Action(Of ConflictsManager.Conflict)(AddressOf AddConflict), pConflict)
            Return
        End If
        m_ConflictList.Add(pConflict)
        ' List(Of T) raises no change notifications, so the grid has to be told to reread its
        ' source after each add.
        GridControlConflicts.RefreshDataSource()
    End Sub
    ''' <summary>
    ''' Assumes the collection holds at least one appointment, since Item(0) seeds the span. The
    ''' loop widens it to the earliest start and latest end; for example, 08:00–12:00 and
    ''' 10:00–14:00 give 08:00–14:00.
    ''' </summary>
    Private Sub Conflict_FunctionsWithMaxEmployeeExceededHandler(pSimultaneousAppointments As AppointmentBaseCollection, pFunction As tbl_RosterFunction, pNumberOfSimultaneousEmployees As Integer)

        Dim lDescription As String

        Dim lStartDate As Date = pSimultaneousAppointments.Item(0).Start
        Dim lEndDate As Date = pSimultaneousAppointments.Item(0).End
        For Each lAppointment As Appointment In pSimultaneousAppointments
            If lStartDate > lAppointment.Start Then lStartDate = lAppointment.Start
            If lEndDate < lAppointment.End Then lEndDate = lAppointment.End
        Next
        Dim lTimeInterval As New TimeInterval(lStartDate, lEndDate)
        ' The description is inline markup: counts in red, names and dates in blue. Dates use the
        ' current culture's default DateTime format.
        lDescription = "<span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pNumberOfSimultaneousEmployees.ToString + "</span> employees are allocated to the function <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pFunction.col_Name + "</span> in period from <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lStartDate.ToString + "</span> to <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lEndDate.ToString + "</span>. Maximum is <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pFunction.col_MaxConcurrentEmployees.ToString + "</span>"

        ' The data object keeps the span and the function so DoRowDoubleClick can later select
        ' that function's resource over the same interval.
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.FunctionsWithMaxEmployeeExceeded, lDescription, New ConflictsManager.ConflictData_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned(lTimeInterval, pFunction)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' Same span calculation as the maximum handler, but it exits without a row on an empty
    ''' collection and compares against col_StaffingRequirement as the minimum.
    ''' </summary>
    Private Sub Conflict_FunctionsWithLessThanMinEmployeesAssignedHandler(pSimultaneousAppointments As AppointmentBaseCollection, pFunction As tbl_RosterFunction, pNumberOfSimultaneousEmployees As Integer)

        If pSimultaneousAppointments.Count = 0 Then Exit Sub

        Dim lDescription As String

        Dim lStartDate As Date = pSimultaneousAppointments.Item(0).Start
        Dim lEndDate As Date = pSimultaneousAppointments.Item(0).End
        For Each lAppointment As Appointment In pSimultaneousAppointments
            If lStartDate > lAppointment.Start Then lStartDate = lAppointment.Start
            If lEndDate < lAppointment.End Then lEndDate = lAppointment.End
        Next
        Dim lTimeInterval As New TimeInterval(lStartDate, lEndDate)
        lDescription = "<span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pNumberOfSimultaneousEmployees.ToString + "</span> employees are allocated to the function <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pFunction.col_Name + "</span> in period from <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lStartDate.ToString + "</span> to <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lEndDate.ToString + "</span>. Minimum is <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pFunction.col_StaffingRequirement.ToString + "</span>"

        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.FunctionsWithLessThanMinEmployeesAssigned, lDescription, New ConflictsManager.ConflictData_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned(lTimeInterval, pFunction)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' One appointment is involved, so its own start and end form the interval with no widening
    ''' loop.
    ''' </summary>
    Private Sub Conflict_EmployeesWithMaxFunctionsExceededHandler(pAppointment As Appointment, pEmployee As tbl_RosterEmployee, pNumberOfSimultaneousFunction As Integer)

        Dim lDescription As String

        Dim lStartDate As Date = pAppointment.Start
        Dim lEndDate As Date = pAppointment.End
        Dim lTimeInterval As New TimeInterval(lStartDate, lEndDate)
        lDescription = "<span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pNumberOfSimultaneousFunction.ToString + "</span> functions are allocated to the employee <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pEmployee.FullName + "</span> in period from <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lStartDate.ToString + "</span> to <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + lEndDate.ToString + "</span>. Maximum is <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pEmployee.col_ConcurrentFunctions.ToString + "</span>"

        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.EmployeesWithMaxFunctionsExceeded, lDescription, New ConflictsManager.ConflictData_EmployeesWithMaxFunctionsExceeded(lTimeInterval, pEmployee)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' The description's date comes from the first free interval, and then every interval is listed
    ''' by time of day. The first loop pass compares item 0 with itself, so it changes nothing.
    ''' </summary>
    Private Sub Conflict_EmployeesWithoutAssignmentsInWorktime(pFreeIntervals As TimeIntervalCollection, pEmployee As tbl_RosterEmployee)

        Dim lDescription As String

        Dim lStartDate As Date = pFreeIntervals.Item(0).Start
        Dim lEndDate As Date = pFreeIntervals.Item(0).End
        lDescription = "<span style=" + Chr(34) + "color:red" + Chr(34) + ">" + lStartDate.Date.ToShortDateString + "</span>. Employee  <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pEmployee.FullName + "</span> is without assignments in: <span style=" + Chr(34) + "color:red" + Chr(34) + ">"

        ' Keeps a comma from appearing before the first interval. For 08:00–09:00 and 13:00–14:00
        ' the text is "08:00:00 - 09:00:00, 13:00:00 - 14:00:00" and the stored span is
        ' 08:00–14:00.
        Dim lFirst As Boolean = True
        For Each lFreeInterval In pFreeIntervals

            If lStartDate > lFreeInterval.Start Then lStartDate = lFreeInterval.Start
            If lEndDate < lFreeInterval.End Then lEndDate = lFreeInterval.End

            If lFirst = False Then lDescription += ", "

            lDescription += lFreeInterval.Start.TimeOfDay.ToString + " - " + lFreeInterval.End.TimeOfDay.ToString
            lFirst = False
        Next
        lDescription += "</span>"

        ' The stored interval covers all free intervals, from the earliest start to the latest
        ' end, so a double-click selects the whole gap range.
        Dim lTimeInterval As New TimeInterval(lStartDate, lEndDate)
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.EmployeesWithoutAssignmentsInWorktime, lDescription, New ConflictsManager.ConflictData_EmployeesWithoutAssignmentsInWorktime(lTimeInterval, pEmployee)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' Stores the appointment itself instead of an interval; the double-click branch rebuilds the
    ''' selection from the appointment's start and end.
    ''' </summary>
    Private Sub Conflict_Function_NonWorktimeAssignmentsHandler(pFunction As tbl_RosterFunction, pAppointment As Appointment)

        Dim lDescription As String = "Appointment <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pAppointment.Start.Date.ToShortDateString + " " + pAppointment.Start.TimeOfDay.ToString + "-" + pAppointment.End.TimeOfDay.ToString + " '" + pAppointment.Subject + "'</span> was scheduled out of working time for function <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pFunction.col_Name + "</span>"
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.FunctionNonWorktimeAssignments, lDescription, New ConflictsManager.ConflictData_FunctionNonWorktimeAssignments(pAppointment, pFunction)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' Mirrors the function variant, but the appointment is tied to an employee, so navigation
    ''' groups the scheduler by employee.
    ''' </summary>
    Private Sub Conflict_Employee_NonWorktimeAssignmentsHandler(pEmployee As tbl_RosterEmployee, pAppointment As Appointment)

        Dim lDescription As String = "Appointment <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pAppointment.Start.Date.ToShortDateString + " " + pAppointment.Start.TimeOfDay.ToString + "-" + pAppointment.End.TimeOfDay.ToString + " '" + pAppointment.Subject + "'</span> was scheduled out of working time for employee <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pEmployee.FullName + "</span>"
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.EmployeeNonWorktimeAssignments, lDescription, New ConflictsManager.ConflictData_EmployeesNonWorktimeAssignments(pAppointment, pEmployee)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' The prefix comes from resources for the three known appointment types. Any other type leaves
    ''' it empty, so the row text starts with " - ".
    ''' </summary>
    Private Sub Conflict_Employee_PublicHolidayHandler(pAppointment As Appointment, pAppointmentType As Common.DevTypes.AppointmentTypes)

        Dim lAppointmentTypeDescription As String = ""
        Dim lFormattedDescription As String = ""

        Select Case pAppointmentType
            Case Common.DevTypes.AppointmentTypes.Roster : lAppointmentTypeDescription = My.Resources.Roster
            Case Common.DevTypes.AppointmentTypes.EmployeeWorkTime : lAppointmentTypeDescription = My.Resources.EmployeeWorkTime
            Case Common.DevTypes.AppointmentTypes.FunctionWorkTime : lAppointmentTypeDescription = My.Resources.FunctionWorkTime
        End Select
        lFormattedDescription = "Appointment <span style=" + Chr(34) + "color:red" + Chr(34) + ">" + pAppointment.Start.Date.ToShortDateString + " " + pAppointment.Start.TimeOfDay.ToString + "-" + pAppointment.End.TimeOfDay.ToString + " '" + pAppointment.Subject + "'</span> was scheduled on public holiday <span style=" + Chr(34) + "color:blue" + Chr(34) + "></span>"

        ' The stored data keeps the appointment type so the double-click can pick the grouping
        ' that matches where the appointment lives.
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.AssignmentsOnPublicHoliday, String.Format("{0} - {1}", lAppointmentTypeDescription, lFormattedDescription), New ConflictsManager.ConflictData_PublicHolidayAssignments(pAppointment, pAppointmentType)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub
    ''' <summary>
    ''' Same logic as the employee variant: the date comes from the first interval, times are listed
    ''' comma-separated, and the stored span runs from the earliest start to the latest end.
    ''' </summary>
    Private Sub Conflict_FunctionsWithoutAssignmentsInWorktime(pFreeIntervals As TimeIntervalCollection, pFunction As tbl_RosterFunction)

        Dim lDescription As String

        Dim lStartDate As Date = pFreeIntervals.Item(0).Start
        Dim lEndDate As Date = pFreeIntervals.Item(0).End
        lDescription = "<span style=" + Chr(34) + "color:red" + Chr(34) + ">" + lStartDate.Date.ToShortDateString + "</span>. Function  <span style=" + Chr(34) + "color:blue" + Chr(34) + ">" + pFunction.col_Name + "</span> is without assignments in: <span style=" + Chr(34) + "color:red" + Chr(34) + ">"

        Dim lFirst As Boolean = True
        For Each lFreeInterval In pFreeIntervals

            If lStartDate > lFreeInterval.Start Then lStartDate = lFreeInterval.Start
            If lEndDate < lFreeInterval.End Then lEndDate = lFreeInterval.End

            If lFirst = False Then lDescription += ", "

            lDescription += lFreeInterval.Start.TimeOfDay.ToString + " - " + lFreeInterval.End.TimeOfDay.ToString
            lFirst = False
        Next
        lDescription += "</span>"

        Dim lTimeInterval As New TimeInterval(lStartDate, lEndDate)
        AddConflict(New ConflictsManager.Conflict(ConflictsManager.ConflictType.FunctionsWithoutAssignmentsInWorktime, lDescription, New ConflictsManager.ConflictData_FunctionsWithoutAssignmentsInWorktime(lTimeInterval, pFunction)))

        RaiseEvent ConflictFound(Me.NumberOfConflicts)

    End Sub

    ''' <summary>
    ''' A refresh while a search is running raises the "still running" exception, which is shown in
    ''' an error box instead of propagating.
    ''' </summary>
    Private Sub BarButtonItemRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        Try
            FindAllConflicts()
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Hit-tests the point and acts only on a row or cell. In each branch the grouping event is
    ''' raised before SetSelection so the selection lands in the regrouped view, and the resource is
    ''' looked up by the entity's col_ID. Any exception is caught and discarded, so a double-click
    ''' never shows an error.
    ''' </summary>
    Private Sub DoRowDoubleClick(view As GridView, pt As Point)

        Try
            Dim info As GridHitInfo = view.CalcHitInfo(pt)
            If info.InRow OrElse info.InRowCell Then
                ' The row's type value decides which data class is read from the data column; each
                ' branch casts to the class its handler stored.
                Dim lConflictsType As ConflictsManager.ConflictType = view.GetRowCellValue(info.RowHandle, Me.GridColumnType)
                Select Case lConflictsType
                    Case ConflictsManager.ConflictType.FunctionsWithMaxEmployeeExceeded,
                     ConflictsManager.ConflictType.FunctionsWithLessThanMinEmployeesAssigned
                        ' Both function staffing conflicts share one data class, so one branch
                        ' handles the maximum and the minimum case.
                        Dim lData As ConflictsManager.ConflictData_FunctionsWithMaxEmployeeExceeded_AND_FunctionsWithLessThanMinEmployeesAssigned = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.Roster)
                            ' Assumes the scheduler's resources use function IDs when grouped by
                            ' function, so the lookup finds the function's row.
                            SchedulerControlLink.ActiveView.SetSelection(lData.Interval, SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterFunction.col_ID))
                        End If

                    Case ConflictsManager.ConflictType.EmployeesWithMaxFunctionsExceeded
                        Dim lData As ConflictsManager.ConflictData_EmployeesWithMaxFunctionsExceeded = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Employee, Common.DevTypes.AppointmentTypes.Roster)
                            SchedulerControlLink.ActiveView.SetSelection(lData.Interval, SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterEmployee.col_ID))
                        End If
                    Case ConflictsManager.ConflictType.EmployeesWithoutAssignmentsInWorktime
                        Dim lData As ConflictsManager.ConflictData_EmployeesWithoutAssignmentsInWorktime = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Employee, Common.DevTypes.AppointmentTypes.Roster)
                            SchedulerControlLink.ActiveView.SetSelection(lData.Interval, SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterEmployee.col_ID))
                        End If
                    Case ConflictsManager.ConflictType.EmployeeNonWorktimeAssignments
                        Dim lData As ConflictsManager.ConflictData_EmployeesNonWorktimeAssignments = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Employee, Common.DevTypes.AppointmentTypes.Roster)
                            ' Non-worktime conflicts carry an appointment, so the selection
                            ' interval is rebuilt from its start and end.
                            SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterEmployee.col_ID))
                        End If
                    Case ConflictsManager.ConflictType.FunctionNonWorktimeAssignments
                        Dim lData As ConflictsManager.ConflictData_FunctionNonWorktimeAssignments = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.Roster)
                            SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterFunction.col_ID))
                        End If

                    Case ConflictsManager.ConflictType.AssignmentsOnPublicHoliday
                        Dim lData As ConflictsManager.ConflictData_PublicHolidayAssignments = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then

                            ' For holiday conflicts, grouping and appointment type follow the
                            ' stored type, and the resource comes from the appointment's own
                            ' ResourceId instead of a table row. Unknown types fall back to the
                            ' Roster handling.
                            Select Case lData.AppointmentType
                                Case Common.DevTypes.AppointmentTypes.Roster
                                    RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.Roster)
                                    SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.Appointment.ResourceId))
                                Case Common.DevTypes.AppointmentTypes.EmployeeWorkTime
                                    RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Employee, Common.DevTypes.AppointmentTypes.EmployeeWorkTime)
                                    SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.Appointment.ResourceId))
                                Case Common.DevTypes.AppointmentTypes.FunctionWorkTime
                                    RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.FunctionWorkTime)
                                    SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.Appointment.ResourceId))
                                Case Else
                                    RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.Roster)
                                    SchedulerControlLink.ActiveView.SetSelection(New TimeInterval(lData.Appointment.Start, lData.Appointment.End), SchedulerControlLink.Storage.Resources.GetResourceById(lData.Appointment.ResourceId))
                            End Select
                        End If
                    Case ConflictsManager.ConflictType.FunctionsWithoutAssignmentsInWorktime
                        ' Selects the full span of the function's free intervals on the function's
                        ' resource, with the scheduler grouped by function.
                        Dim lData As ConflictsManager.ConflictData_FunctionsWithoutAssignmentsInWorktime = view.GetRowCellValue(info.RowHandle, Me.GridColumnData)
                        If SchedulerControlLink IsNot Nothing Then
                            RaiseEvent ChangeSchedulerControlGrouping(Enumerators.GroupByEnum.Function, Common.DevTypes.AppointmentTypes.Roster)
                            SchedulerControlLink.ActiveView.SetSelection(lData.Interval, SchedulerControlLink.Storage.Resources.GetResourceById(lData.RosterFunction.col_ID))
                        End If

                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' DoubleClick supplies no coordinates, so the cursor's screen position is converted to grid
    ''' client coordinates for the hit test.
    ''' </summary>
    Private Sub GridViewConflicts_DoubleClick(sender As Object, e As EventArgs) Handles GridViewConflicts.DoubleClick
        Dim view As GridView = sender
        Dim pt As Point = view.GridControl.PointToClient(Control.MousePosition)
        DoRowDoubleClick(view, pt)

    End Sub

    ''' <summary>
    ''' Turns off the grid's wait cursor once the control has loaded.
    ''' </summary>
    Private Sub ConflictsListUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load
        GridControlConflicts.UseWaitCursor = False
    End Sub

End Class

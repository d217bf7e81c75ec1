' Stand-in for the scheduler bar items of DevExpress.XtraScheduler.UI (view switches, navigation, today, zoom, grouping, new,
' delete, print...), their SchedulerBarController and ribbon page groups: each item acts on its SchedulerControl, then raises ItemClick.
Imports System.ComponentModel
Imports DevExpress.XtraBars

Namespace DevExpress.XtraScheduler.UI

    Friend Interface ISchedulerItem
        Property SchedulerControl As SchedulerControl
    End Interface

    Friend Module SchedulerItemCaptions
        ''' The caption an item's command is known by (the form's resources may set another).
        Friend Function CommandCaption(item As Object) As String
            Select Case item.GetType().Name
                Case "OpenScheduleItem", "EditAppointmentQueryItem" : Return "Open"
                Case "SaveScheduleItem" : Return "Save"
                Case "PrintPreviewItem" : Return "Print preview"
                Case "PrintItem" : Return "Print"
                Case "PrintPageSetupItem" : Return "Page setup"
                Case "NewAppointmentItem" : Return "New appointment"
                Case "NewRecurringAppointmentItem" : Return "New recurring appointment"
                Case "NavigateViewBackwardItem" : Return "Back"
                Case "NavigateViewForwardItem" : Return "Forward"
                Case "GotoTodayItem" : Return "Today"
                Case "ViewZoomInItem" : Return "Zoom in"
                Case "ViewZoomOutItem" : Return "Zoom out"
                Case "SwitchTimeScalesItem" : Return "Time scales"
                Case "EditOccurrenceUICommandItem" : Return "Open occurrence"
                Case "EditSeriesUICommandItem" : Return "Open series"
                Case "DeleteAppointmentsItem" : Return "Delete"
                Case "DeleteOccurrenceItem" : Return "Delete occurrence"
                Case "DeleteSeriesItem" : Return "Delete series"
                Case "SplitAppointmentItem" : Return "Split"
                Case "ToggleRecurrenceItem" : Return "Recurrence"
                Case "ChangeAppointmentLabelItem" : Return "Label"
                Case "ChangeAppointmentStatusItem" : Return "Show time as"
                Case "ChangeAppointmentReminderItem" : Return "Reminder"
                Case "ChangeScaleWidthItem" : Return "Scale width"
                Case "SwitchToDayViewItem" : Return "Day"
                Case "SwitchToWorkWeekViewItem" : Return "Work week"
                Case "SwitchToWeekViewItem" : Return "Week"
                Case "SwitchToFullWeekViewItem" : Return "Full week"
                Case "SwitchToMonthViewItem" : Return "Month"
                Case "SwitchToTimelineViewItem" : Return "Timeline"
                Case "SwitchToGanttViewItem" : Return "Gantt"
                Case "GroupByNoneItem" : Return "Group by none"
                Case "GroupByDateItem" : Return "Group by date"
                Case "GroupByResourceItem" : Return "Group by resource"
                Case "SwitchShowWorkTimeOnlyItem" : Return "Working hours"
                Case "SwitchCompressWeekendItem" : Return "Compress weekend"
                Case "SwitchTimeScalesCaptionItem" : Return "Time scale captions"
                Case "SwitchCellsAutoHeightItem" : Return "Cell auto height"
                Case "ChangeSnapToCellsUIItem" : Return "Snap to cells"
                Case Else : Return ""
            End Select
        End Function
    End Module

    Public MustInherit Class SchedulerCommandBarButtonItem
        Inherits BarButtonItem
        Implements ISchedulerItem
        Public Property SchedulerControl As SchedulerControl Implements ISchedulerItem.SchedulerControl
        Public Property UseCommandCaption As Boolean
        Public Sub New()
            Caption = CommandCaption(Me)
        End Sub
        Protected MustOverride Sub Execute(c As SchedulerControl)
        Protected Friend Overrides Sub OnClick(link As BarItemLink)
            If Enabled AndAlso SchedulerControl IsNot Nothing Then Execute(SchedulerControl)
            MyBase.OnClick(link)
        End Sub
    End Class

    Public MustInherit Class SchedulerCommandBarCheckItem
        Inherits BarCheckItem
        Implements ISchedulerItem
        Private m_Control As SchedulerControl
        Public Sub New()
            Caption = CommandCaption(Me)
        End Sub
        Public Property SchedulerControl As SchedulerControl Implements ISchedulerItem.SchedulerControl
            Get
                Return m_Control
            End Get
            Set(value As SchedulerControl)
                If m_Control IsNot Nothing Then
                    RemoveHandler m_Control.ActiveViewChanged, AddressOf Sync
                    RemoveHandler m_Control.Paint, AddressOf Sync
                End If
                m_Control = value
                If m_Control IsNot Nothing Then
                    AddHandler m_Control.ActiveViewChanged, AddressOf Sync
                    AddHandler m_Control.Paint, AddressOf Sync
                    Sync(Nothing, EventArgs.Empty)
                End If
            End Set
        End Property
        Protected MustOverride Sub Execute(c As SchedulerControl)
        Protected MustOverride Function IsChecked(c As SchedulerControl) As Boolean
        Private m_Syncing As Boolean
        Private Sub Sync(sender As Object, e As EventArgs)
            If m_Control Is Nothing OrElse m_Syncing Then Return
            Dim v = IsChecked(m_Control)
            If Checked = v Then Return
            m_Syncing = True
            Checked = v
            m_Syncing = False
        End Sub
        Protected Friend Overrides Sub OnClick(link As BarItemLink)
            If Enabled AndAlso m_Control IsNot Nothing Then Execute(m_Control)
            MyBase.OnClick(link)
            Sync(Nothing, EventArgs.Empty)
        End Sub
    End Class

    Public Class OpenScheduleItem
        Inherits SchedulerCommandBarButtonItem
        ''' <summary>
        ''' Execute does nothing in this stub, so a click only raises ItemClick; in DevExpress this
        ''' item opens a schedule from a file.
        ''' </summary>
        Protected Overrides Sub Execute(c As SchedulerControl)
        End Sub
    End Class
    Public Class SaveScheduleItem
        Inherits SchedulerCommandBarButtonItem
        ''' <summary>
        ''' Execute does nothing in this stub, so a click only raises ItemClick; in DevExpress this
        ''' item saves the schedule to a file.
        ''' </summary>
        Protected Overrides Sub Execute(c As SchedulerControl)
        End Sub
    End Class
    Public Class PrintPreviewItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.ShowPrintPreview()
        End Sub
    End Class
    Public Class PrintItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.Print()
        End Sub
    End Class
    Public Class PrintPageSetupItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.ShowPrintOptionsForm()
        End Sub
    End Class
    Public Class NewAppointmentItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.CreateNewAppointment(False, False)
        End Sub
    End Class
    Public Class NewRecurringAppointmentItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.CreateNewAppointment(False, True)
        End Sub
    End Class
    Public Class NavigateViewBackwardItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.NavigateBackward()
        End Sub
    End Class
    Public Class NavigateViewForwardItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.NavigateForward()
        End Sub
    End Class
    Public Class GotoTodayItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.GoToToday()
        End Sub
    End Class
    Public Class ViewZoomInItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.Zoom(True)
        End Sub
    End Class
    Public Class ViewZoomOutItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.Zoom(False)
        End Sub
    End Class
    Public Class SwitchTimeScalesItem
        Inherits SchedulerCommandBarButtonItem
        ''' <summary>
        ''' Here a click zooms in, just as ViewZoomInItem does; in DevExpress this item is a menu
        ''' for choosing the timeline view's time scales.
        ''' </summary>
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.Zoom(True)
        End Sub
    End Class
    ' The edit and delete items are menus of their occurrence and series items.
    Public MustInherit Class SchedulerCommandBarSubItem
        Inherits BarSubItem
        Implements ISchedulerItem
        Public Property SchedulerControl As SchedulerControl Implements ISchedulerItem.SchedulerControl
        Public Sub New()
            Caption = CommandCaption(Me)
        End Sub
    End Class
    Public Class EditAppointmentQueryItem
        Inherits SchedulerCommandBarSubItem
    End Class
    Public Class EditOccurrenceUICommandItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            If c.SelectedAppointments.Count > 0 Then c.ShowEditAppointmentForm(c.SelectedAppointments(0))
        End Sub
    End Class
    Public Class EditSeriesUICommandItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            If c.SelectedAppointments.Count = 0 Then Return
            Dim a = c.SelectedAppointments(0)
            c.ShowEditAppointmentForm(If(a.RecurrencePattern, a))
        End Sub
    End Class
    Public Class DeleteAppointmentsItem
        Inherits SchedulerCommandBarSubItem
    End Class
    Public Class DeleteOccurrenceItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.DeleteSelectedAppointments()
        End Sub
    End Class
    Public Class DeleteSeriesItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            If c.Storage Is Nothing Then Return
            For Each a In c.SelectedAppointments.ToList()
                c.Storage.Appointments.Remove(If(a.RecurrencePattern, a))
            Next
        End Sub
    End Class
    Public Class SplitAppointmentItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            Call New Commands.SplitAppointmentOperationCommand(c).Execute()
        End Sub
    End Class
    Public Class ToggleRecurrenceItem
        Inherits SchedulerCommandBarButtonItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            If c.SelectedAppointments.Count > 0 Then c.ShowEditAppointmentForm(c.SelectedAppointments(0), True)
        End Sub
    End Class

    ' Label and status items show the storage's labels or statuses as a menu; the choice goes to the selected appointments.
    Public MustInherit Class ChangeAppointmentPropertyItem
        Inherits SchedulerCommandBarButtonItem
        Protected MustOverride Function Choices(c As SchedulerControl) As IEnumerable(Of UserInterfaceObject)
        Protected MustOverride Sub Apply(a As Appointment, id As Object)
        Protected Overrides Sub Execute(c As SchedulerControl)
            If c.Storage Is Nothing OrElse c.SelectedAppointments.Count = 0 Then Return
            Dim menu As New ContextMenuStrip()
            For Each ch In Choices(c)
                Dim id = ch.Id
                menu.Items.Add(ch.MenuCaption, Nothing, Sub()
                                                             For Each a In c.SelectedAppointments.ToList()
                                                                 Apply(If(a.IsOccurrence AndAlso a.RecurrencePattern IsNot Nothing, a.RecurrencePattern, a), id)
                                                             Next
                                                             c.Refresh()
                                                         End Sub)
            Next
            menu.Show(Control.MousePosition)
            If s_Shown IsNot Nothing Then s_Shown.Dispose()
            s_Shown = menu
        End Sub
        ' The menu shown last: Mono still holds a closed menu, so each is freed when the next one has taken its place.
        Private Shared s_Shown As ContextMenuStrip
    End Class
    Public Class ChangeAppointmentLabelItem
        Inherits ChangeAppointmentPropertyItem
        Protected Overrides Function Choices(c As SchedulerControl) As IEnumerable(Of UserInterfaceObject)
            Return c.Storage.Appointments.Labels.Cast(Of UserInterfaceObject)()
        End Function
        Protected Overrides Sub Apply(a As Appointment, id As Object)
            a.LabelKey = id
        End Sub
    End Class
    Public Class ChangeAppointmentStatusItem
        Inherits ChangeAppointmentPropertyItem
        Protected Overrides Function Choices(c As SchedulerControl) As IEnumerable(Of UserInterfaceObject)
            Return c.Storage.Appointments.Statuses.Cast(Of UserInterfaceObject)()
        End Function
        Protected Overrides Sub Apply(a As Appointment, id As Object)
            a.StatusKey = id
        End Sub
    End Class

    ' Editor items: the reminder item sets the reminder of the selected appointments to the duration chosen in its
    ' editor and shows that of the first one; the scale-width item sets the column width of the timeline view.
    Public MustInherit Class SchedulerCommandBarEditItem
        Inherits BarEditItem
        Implements ISchedulerItem
        Private m_Control As SchedulerControl
        Private m_Syncing As Boolean
        Public Property UseCommandCaption As Boolean
        Public Property SchedulerControl As SchedulerControl Implements ISchedulerItem.SchedulerControl
            Get
                Return m_Control
            End Get
            Set(value As SchedulerControl)
                If m_Control IsNot Nothing Then RemoveHandler m_Control.SelectionChanged, AddressOf Sync
                m_Control = value
                If m_Control IsNot Nothing Then
                    AddHandler m_Control.SelectionChanged, AddressOf Sync
                    Sync(Nothing, EventArgs.Empty)
                End If
            End Set
        End Property
        Public Sub New()
            Caption = CommandCaption(Me)
            AddHandler EditValueChanged, Sub()
                                             If Not m_Syncing AndAlso m_Control IsNot Nothing Then Apply(m_Control, EditValue)
                                         End Sub
        End Sub
        Protected MustOverride Function Current(c As SchedulerControl) As Object
        Protected MustOverride Sub Apply(c As SchedulerControl, value As Object)
        Private Sub Sync(sender As Object, e As EventArgs)
            m_Syncing = True
            Try
                EditValue = Current(m_Control)
            Finally
                m_Syncing = False
            End Try
        End Sub
    End Class

    Public Class ChangeAppointmentReminderItem
        Inherits SchedulerCommandBarEditItem
        Protected Overrides Function Current(c As SchedulerControl) As Object
            If c.SelectedAppointments.Count = 0 Then Return Nothing
            Dim a = c.SelectedAppointments(0)
            If Not a.HasReminder Then Return Nothing
            Return a.Reminder.TimeBeforeStart
        End Function
        Protected Overrides Sub Apply(c As SchedulerControl, value As Object)
            For Each a In c.SelectedAppointments.ToList()
                Dim t = If(a.IsOccurrence AndAlso a.RecurrencePattern IsNot Nothing, a.RecurrencePattern, a)
                t.BeginUpdate()
                If TypeOf value Is TimeSpan Then
                    t.HasReminder = True
                    t.Reminder.TimeBeforeStart = CType(value, TimeSpan)
                    t.Touch()
                Else
                    t.HasReminder = False
                End If
                t.EndUpdate()
            Next
        End Sub
    End Class
    Public Class ChangeScaleWidthItem
        Inherits SchedulerCommandBarEditItem
        Protected Overrides Function Current(c As SchedulerControl) As Object
            Return If(c.TimelineView.ScaleWidth > 0, CObj(CDec(c.TimelineView.ScaleWidth)), Nothing)
        End Function
        Protected Overrides Sub Apply(c As SchedulerControl, value As Object)
            Dim w As Integer
            If value IsNot Nothing AndAlso Integer.TryParse(Convert.ToString(value), w) Then c.TimelineView.ScaleWidth = w
        End Sub
    End Class

    Public Class SwitchViewItemBase
        Inherits SchedulerCommandBarCheckItem
        Private ReadOnly m_Type As SchedulerViewType
        Protected Sub New(type As SchedulerViewType)
            m_Type = type
        End Sub
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.Views(m_Type).Enabled = True
            c.ActiveViewType = m_Type
        End Sub
        Protected Overrides Function IsChecked(c As SchedulerControl) As Boolean
            Return c.ActiveViewType = m_Type
        End Function
    End Class
    Public Class SwitchToDayViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.Day)
        End Sub
    End Class
    Public Class SwitchToWorkWeekViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.WorkWeek)
        End Sub
    End Class
    Public Class SwitchToWeekViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.Week)
        End Sub
    End Class
    Public Class SwitchToFullWeekViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.FullWeek)
        End Sub
    End Class
    Public Class SwitchToMonthViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.Month)
        End Sub
    End Class
    Public Class SwitchToTimelineViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.Timeline)
        End Sub
    End Class
    Public Class SwitchToGanttViewItem
        Inherits SwitchViewItemBase
        Public Sub New()
            MyBase.New(SchedulerViewType.Gantt)
        End Sub
    End Class

    Public Class GroupByItemBase
        Inherits SchedulerCommandBarCheckItem
        Private ReadOnly m_Type As SchedulerGroupType
        Protected Sub New(type As SchedulerGroupType)
            m_Type = type
        End Sub
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.GroupType = m_Type
        End Sub
        Protected Overrides Function IsChecked(c As SchedulerControl) As Boolean
            Return c.GroupType = m_Type
        End Function
    End Class
    Public Class GroupByNoneItem
        Inherits GroupByItemBase
        Public Sub New()
            MyBase.New(SchedulerGroupType.None)
        End Sub
    End Class
    Public Class GroupByDateItem
        Inherits GroupByItemBase
        Public Sub New()
            MyBase.New(SchedulerGroupType.Date)
        End Sub
    End Class
    Public Class GroupByResourceItem
        Inherits GroupByItemBase
        Public Sub New()
            MyBase.New(SchedulerGroupType.Resource)
        End Sub
    End Class

    Public Class SwitchShowWorkTimeOnlyItem
        Inherits SchedulerCommandBarCheckItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            Dim dv = TryCast(c.ActiveView, DayView)
            If dv IsNot Nothing Then
                dv.ShowWorkTimeOnly = Not dv.ShowWorkTimeOnly
                If dv.ShowWorkTimeOnly AndAlso dv.WorkTime IsNot Nothing Then dv.TopRowTime = dv.WorkTime.Start
            End If
        End Sub
        Protected Overrides Function IsChecked(c As SchedulerControl) As Boolean
            Dim dv = TryCast(c.ActiveView, DayView)
            Return dv IsNot Nothing AndAlso dv.ShowWorkTimeOnly
        End Function
    End Class
    Public Class SwitchCompressWeekendItem
        Inherits SchedulerCommandBarCheckItem
        Protected Overrides Sub Execute(c As SchedulerControl)
            c.MonthView.CompressWeekend = Not c.MonthView.CompressWeekend
        End Sub
        Protected Overrides Function IsChecked(c As SchedulerControl) As Boolean
            Return c.MonthView.CompressWeekend
        End Function
    End Class
    Public Class OptionCheckItem
        Inherits SchedulerCommandBarCheckItem
        Private m_Value As Boolean
        ''' <summary>
        ''' The checked state is a flag private to each item, so a click changes only this flag and
        ''' repaints the scheduler. The scheduler's own options stay as they are, whereas in
        ''' DevExpress the time-scale-caption, cell-auto-height and snap-to-cells items change those
        ''' view options.
        ''' </summary>
        Protected Overrides Sub Execute(c As SchedulerControl)
            m_Value = Not m_Value
            c.Refresh()
        End Sub
        Protected Overrides Function IsChecked(c As SchedulerControl) As Boolean
            Return m_Value
        End Function
    End Class
    Public Class SwitchTimeScalesCaptionItem
        Inherits OptionCheckItem
    End Class
    Public Class SwitchCellsAutoHeightItem
        Inherits OptionCheckItem
    End Class
    Public Class ChangeSnapToCellsUIItem
        Inherits OptionCheckItem
    End Class

    ' Links the scheduler bar items to one SchedulerControl.
    Public Class SchedulerBarController
        Inherits Component
        Implements ISupportInitialize
        Private m_Control As SchedulerControl
        Public Sub New()
            BarItems = New SchedulerBarItemCollection(Me)
        End Sub
        Public ReadOnly Property BarItems As SchedulerBarItemCollection
        Public Property Control As SchedulerControl
            Get
                Return m_Control
            End Get
            Set(value As SchedulerControl)
                m_Control = value
                For Each i In BarItems
                    Attach(i)
                Next
            End Set
        End Property
        Friend Sub Attach(item As BarItem)
            Dim si = TryCast(item, ISchedulerItem)
            If si IsNot Nothing AndAlso m_Control IsNot Nothing Then si.SchedulerControl = m_Control
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
    Public Class SchedulerBarItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
        Private ReadOnly m_Owner As SchedulerBarController
        Friend Sub New(owner As SchedulerBarController)
            m_Owner = owner
        End Sub
        Protected Overrides Sub InsertItem(index As Integer, item As BarItem)
            MyBase.InsertItem(index, item)
            m_Owner.Attach(item)
        End Sub
    End Class

    Public Class ViewNavigatorRibbonPageGroup
        Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup
    End Class
    Public Class ViewSelectorRibbonPageGroup
        Inherits DevExpress.XtraBars.Ribbon.RibbonPageGroup
    End Class

End Namespace

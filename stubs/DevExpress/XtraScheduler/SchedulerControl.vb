' Stand-in for DevExpress.XtraScheduler.SchedulerControl (DevExpress WinForms), on System.Windows.Forms.Control: draws the visible
' interval plainly (time slots by resource, days in month/week views, resources by days in the timeline, each appointment a box with
' its text) and turns the user's acts (click, double-click, right-click, drag, resize, keys, wheel) into the scheduler's events.
Imports System.ComponentModel
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraScheduler.Drawing

Namespace DevExpress.XtraScheduler

    <DesignerCategory("Code")>
    Public Class SchedulerControl
        Inherits Control
        Implements ISupportInitialize, IServiceProvider

        Private Const RulerWidth As Integer = 52
        Private Const HeaderHeight As Integer = 22
        Private Const AllDayHeight As Integer = 24
        Private Const SlotHeight As Integer = 20

        Private m_Storage As SchedulerStorage
        Private m_ViewType As SchedulerViewType = SchedulerViewType.Day
        Private m_GroupType As SchedulerGroupType = SchedulerGroupType.None
        Private m_Start As Date = Date.Today
        Private m_SelectedInterval As New TimeInterval(Date.Today.AddHours(8), Date.Today.AddHours(8.5))
        Private m_SelectedResource As Resource = ResourceEmpty.Resource
        Private m_UpdateLevel As Integer
        Private m_Initializing As Boolean
        Private m_Layout As LayoutInfo
        Private m_FirstResource As Integer
        Private ReadOnly m_Services As New Dictionary(Of Type, Object)
        Private ReadOnly m_VScroll As New DevExpress.XtraEditors.VScrollBar With {.Dock = DockStyle.Right, .Visible = False}
        Private ReadOnly m_HScroll As New DevExpress.XtraEditors.HScrollBar With {.Dock = DockStyle.Bottom, .Visible = False}

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
            BackColor = Color.White
            AllowDrop = True
            Views = New SchedulerViewRepository(Me)
            SelectedAppointments = New AppointmentBaseCollection
            WorkDays = New WorkDaysCollection With {.Changed = AddressOf LayoutChanged}
            DateNavigationBar = New DateNavigationBarOptions With {.Changed = AddressOf LayoutChanged}
            Services = New SchedulerServices(Me)
            m_Services(GetType(DevExpress.Services.IMouseHandlerService)) = New DefaultMouseHandlerService(Me)
            Controls.Add(m_VScroll)
            Controls.Add(m_HScroll)
            AddHandler m_VScroll.Scroll, Sub(s, e) DayViewOf(ActiveView, Sub(v) v.TopRowTime = TimeSpan.FromTicks(v.TimeScale.Ticks * m_VScroll.Value))
            AddHandler m_HScroll.Scroll, Sub(s, e)
                                              m_FirstResource = m_HScroll.Value
                                              LayoutChanged()
                                          End Sub
        End Sub

#Region "Properties"
        Public Property Storage As SchedulerStorage
            Get
                Return m_Storage
            End Get
            Set(value As SchedulerStorage)
                If m_Storage Is value Then Return
                If m_Storage IsNot Nothing Then
                    RemoveHandler m_Storage.DataChanged, AddressOf StorageChanged
                    RemoveHandler m_Storage.ReminderAlert, AddressOf StorageReminderAlert
                End If
                m_Storage = value
                If m_Storage IsNot Nothing Then
                    AddHandler m_Storage.DataChanged, AddressOf StorageChanged
                    AddHandler m_Storage.ReminderAlert, AddressOf StorageReminderAlert
                End If
                RaiseEvent ResourcesChanged(Me, EventArgs.Empty)
                LayoutChanged()
            End Set
        End Property
        Public Property DataStorage As SchedulerStorage
            Get
                Return Storage
            End Get
            Set(value As SchedulerStorage)
                Storage = value
            End Set
        End Property
        Public ReadOnly Property Views As SchedulerViewRepository
        Public ReadOnly Property DayView As DayView
            Get
                Return Views.DayView
            End Get
        End Property
        Public ReadOnly Property WorkWeekView As WorkWeekView
            Get
                Return Views.WorkWeekView
            End Get
        End Property
        Public ReadOnly Property FullWeekView As FullWeekView
            Get
                Return Views.FullWeekView
            End Get
        End Property
        Public ReadOnly Property WeekView As WeekView
            Get
                Return Views.WeekView
            End Get
        End Property
        Public ReadOnly Property MonthView As MonthView
            Get
                Return Views.MonthView
            End Get
        End Property
        Public ReadOnly Property TimelineView As TimelineView
            Get
                Return Views.TimelineView
            End Get
        End Property
        Public ReadOnly Property GanttView As GanttView
            Get
                Return Views.GanttView
            End Get
        End Property
        Public ReadOnly Property ActiveView As SchedulerViewBase
            Get
                Return Views(m_ViewType)
            End Get
        End Property
        Public Property ActiveViewType As SchedulerViewType
            Get
                Return m_ViewType
            End Get
            Set(value As SchedulerViewType)
                If value = m_ViewType Then Return
                m_ViewType = value
                m_VScroll.Value = 0
                RaiseEvent ActiveViewChanged(Me, EventArgs.Empty)
                OnVisibleIntervalChanged()
            End Set
        End Property
        Public Property GroupType As SchedulerGroupType
            Get
                Return m_GroupType
            End Get
            Set(value As SchedulerGroupType)
                If value = m_GroupType Then Return
                m_GroupType = value
                LayoutChanged()
            End Set
        End Property
        Public Property Start As Date
            Get
                Return m_Start
            End Get
            Set(value As Date)
                value = value.Date
                If LimitInterval IsNot Nothing AndAlso LimitInterval.Duration > TimeSpan.Zero Then
                    If value < LimitInterval.Start.Date Then value = LimitInterval.Start.Date
                    If value >= LimitInterval.End Then value = LimitInterval.End.Date.AddDays(-1)
                End If
                If value = m_Start Then Return
                ' The selection moves with the view, by the same offset, before the change is announced.
                If m_SelectedInterval IsNot Nothing Then m_SelectedInterval = New TimeInterval(m_SelectedInterval.Start + (value - m_Start), m_SelectedInterval.Duration)
                m_Start = value
                OnVisibleIntervalChanged()
            End Set
        End Property
        Public Property LimitInterval As TimeInterval
        Public ReadOnly Property SelectedInterval As TimeInterval
            Get
                Return m_SelectedInterval
            End Get
        End Property
        Public ReadOnly Property SelectedResource As Resource
            Get
                Return m_SelectedResource
            End Get
        End Property
        Public ReadOnly Property SelectedAppointments As AppointmentBaseCollection
        Public ReadOnly Property OptionsView As New SchedulerOptionsView
        Public ReadOnly Property OptionsBehavior As New SchedulerOptionsBehavior
        Public ReadOnly Property OptionsCustomization As New SchedulerOptionsCustomization
        Public ReadOnly Property WorkDays As WorkDaysCollection
        Public ReadOnly Property DateNavigationBar As DateNavigationBarOptions
        Public ReadOnly Property ResourceColorSchemas As New SchedulerColorSchemaCollection
        Public Function GetResourceColorSchemasCopy() As SchedulerColorSchemaCollection
            Dim c As New SchedulerColorSchemaCollection
            c.AddRange(ResourceColorSchemas)
            Return c
        End Function
        Public ReadOnly Property PrintStyles As New Printing.SchedulerPrintStyleCollection
        Public Property ToolTipController As DevExpress.Utils.ToolTipController
        Public Property MenuManager As Object
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel()
        Public ReadOnly Property Services As SchedulerServices
        ''' <summary>
        ''' This stub always returns True. In DevExpress the value reports whether the storage
        ''' supports recurring appointments.
        ''' </summary>
        Public ReadOnly Property SupportsRecurrence As Boolean
            Get
                Return True
            End Get
        End Property
        ''' <summary>
        ''' This stub always returns True. In DevExpress the value is False when the XtraPrinting
        ''' library cannot be loaded.
        ''' </summary>
        Public ReadOnly Property IsPrintingAvailable As Boolean
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property IsUpdateLocked As Boolean
            Get
                Return m_UpdateLevel > 0
            End Get
        End Property
#End Region

#Region "Events"
        Public Event VisibleIntervalChanged As EventHandler
        Public Event ActiveViewChanged As EventHandler
        ''' <summary>
        ''' This stub never raises this event. In DevExpress it fires before the active view
        ''' changes, and its arguments can cancel the switch.
        ''' </summary>
        Public Event ActiveViewChanging As EventHandler
        Public Event SelectionChanged As EventHandler
        Public Event QueryWorkTime As QueryWorkTimeEventHandler
        Public Event EditAppointmentFormShowing As AppointmentFormEventHandler
        Public Event CustomDrawTimeCell As CustomDrawObjectEventHandler
        Public Event CustomDrawDayHeader As CustomDrawObjectEventHandler
        Public Event CustomDrawResourceHeader As CustomDrawObjectEventHandler
        Public Event CustomDrawAppointment As CustomDrawObjectEventHandler
        Public Event AppointmentDrag As AppointmentDragEventHandler
        Public Event AppointmentDrop As AppointmentDragEventHandler
        Public Event AppointmentResizing As AppointmentResizeEventHandler
        Public Event AppointmentResized As AppointmentResizeEventHandler
        Public Event AllowAppointmentDrag As AppointmentOperationEventHandler
        Public Event AllowAppointmentDragBetweenResources As AppointmentOperationEventHandler
        Public Event AllowAppointmentResize As AppointmentOperationEventHandler
        Public Event AllowAppointmentEdit As AppointmentOperationEventHandler
        Public Event AllowAppointmentDelete As AppointmentOperationEventHandler
        Public Event AllowAppointmentCreate As AppointmentOperationEventHandler
        Public Event RemindersFormShowing As RemindersFormEventHandler
        Public Event PopupMenuShowing As PopupMenuShowingEventHandler
        Public Event InplaceEditorShowing As InplaceEditorEventHandler
        Public Event InitAppointmentDisplayText As AppointmentDisplayTextEventHandler
        Public Event AppointmentViewInfoCustomizing As AppointmentViewInfoCustomizingEventHandler
        Friend Event ResourcesChanged As EventHandler
        Friend ReadOnly ResourceFilters As New List(Of UI.ResourcesCheckedListBoxControl)
#End Region

#Region "Update, services, init"
        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub
        Public Sub EndUpdate()
            If m_UpdateLevel = 0 Then Return
            m_UpdateLevel -= 1
            If m_UpdateLevel = 0 Then LayoutChanged()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            LayoutChanged()
        End Sub
        Public Shadows Function GetService(serviceType As Type) As Object Implements IServiceProvider.GetService
            Dim s As Object = Nothing
            If m_Services.TryGetValue(serviceType, s) Then Return s
            Return MyBase.GetService(serviceType)
        End Function
        Public Sub AddService(serviceType As Type, serviceInstance As Object)
            m_Services(serviceType) = serviceInstance
        End Sub
        Public Sub RemoveService(serviceType As Type)
            m_Services.Remove(serviceType)
        End Sub
        Private ReadOnly Property MouseService As DevExpress.Services.IMouseHandlerService
            Get
                Return If(TryCast(GetService(GetType(DevExpress.Services.IMouseHandlerService)), DevExpress.Services.IMouseHandlerService), New DefaultMouseHandlerService(Me))
            End Get
        End Property
        Friend Sub LayoutChanged()
            m_Layout = Nothing
            If m_UpdateLevel = 0 AndAlso Not m_Initializing Then Invalidate()
        End Sub
        Private Sub StorageChanged(sender As Object, e As EventArgs)
            For i = SelectedAppointments.Count - 1 To 0 Step -1
                Dim a = SelectedAppointments(i)
                If a.Storage Is Nothing AndAlso Not a.IsOccurrence Then SelectedAppointments.RemoveAt(i)
            Next
            RaiseEvent ResourcesChanged(Me, EventArgs.Empty)
            LayoutChanged()
        End Sub
        ' Linked date navigators follow the dates shown before the form's own handlers run.
        Friend Event DatesShownChanged As EventHandler
        Friend Sub OnVisibleIntervalChanged()
            LayoutChanged()
            RaiseEvent DatesShownChanged(Me, EventArgs.Empty)
            If m_Initializing Then Return
            RaiseEvent VisibleIntervalChanged(Me, EventArgs.Empty)
        End Sub
        Public Sub RefreshData()
            If m_Storage IsNot Nothing Then m_Storage.RefreshData()
            LayoutChanged()
        End Sub
        Public Overrides Sub Refresh()
            m_Layout = Nothing
            MyBase.Refresh()
        End Sub
#End Region

#Region "Navigation and selection"
        Private Function FirstDayOfWeekValue() As DayOfWeek
            If OptionsView.FirstDayOfWeek = FirstDayOfWeek.System Then Return Globalization.CultureInfo.CurrentCulture.DateTimeFormat.FirstDayOfWeek
            Return CType(CInt(OptionsView.FirstDayOfWeek) - 1, DayOfWeek)
        End Function
        Private Function WeekStart(d As Date) As Date
            Dim diff = (7 + CInt(d.DayOfWeek) - CInt(FirstDayOfWeekValue())) Mod 7
            Return d.Date.AddDays(-diff)
        End Function
        Friend Function VisibleDays(view As SchedulerViewBase) As List(Of Date)
            Dim days As New List(Of Date)
            Select Case view.Type
                Case SchedulerViewType.Day
                    For i = 0 To DayView.DayCount - 1
                        days.Add(m_Start.AddDays(i))
                    Next
                Case SchedulerViewType.WorkWeek
                    Dim ws = WeekStart(m_Start)
                    Dim wd = WorkDays.GetWeekDays()
                    If wd = 0 Then wd = WeekDays.WorkDays
                    For i = 0 To 6
                        If (wd And RecurrenceInfo.DayToWeekDays(ws.AddDays(i).DayOfWeek)) <> 0 Then days.Add(ws.AddDays(i))
                    Next
                Case SchedulerViewType.FullWeek, SchedulerViewType.Week
                    Dim ws = WeekStart(m_Start)
                    For i = 0 To 6
                        days.Add(ws.AddDays(i))
                    Next
                Case SchedulerViewType.Month
                    Dim ws = WeekStart(m_Start)
                    For i = 0 To MonthView.WeekCount * 7 - 1
                        days.Add(ws.AddDays(i))
                    Next
                Case Else
                    For i = 0 To TimelineView.IntervalCount - 1
                        days.Add(m_Start.AddDays(i))
                    Next
            End Select
            Return days
        End Function
        Public Sub GoToDate([date] As Date)
            Start = [date]
            SetSelection(New TimeInterval([date].Date + TopTime(), SlotSpan()), m_SelectedResource)
        End Sub
        Public Sub GoToDate([date] As Date, viewType As SchedulerViewType)
            ActiveViewType = viewType
            GoToDate([date])
        End Sub
        Public Sub GoToToday()
            GoToDate(Date.Today)
        End Sub
        Friend Function NavigationStep() As Integer
            Select Case m_ViewType
                Case SchedulerViewType.Day : Return DayView.DayCount
                Case SchedulerViewType.Month : Return MonthView.WeekCount * 7
                Case SchedulerViewType.Timeline, SchedulerViewType.Gantt : Return TimelineView.IntervalCount
                Case Else : Return 7
            End Select
        End Function
        Friend Sub NavigateForward()
            Start = m_Start.AddDays(NavigationStep())
        End Sub
        Friend Sub NavigateBackward()
            Start = m_Start.AddDays(-NavigationStep())
        End Sub
        Friend Sub Zoom(zoomIn As Boolean)
            DayViewOf(ActiveView, Sub(v)
                                      Dim slots = v.TimeSlots.Select(Function(t) t.Value).OrderBy(Function(t) t).ToList()
                                      If slots.Count = 0 Then Return
                                      If zoomIn Then
                                          Dim s = slots.Where(Function(t) t < v.TimeScale).LastOrDefault()
                                          If s > TimeSpan.Zero Then v.TimeScale = s
                                      Else
                                          Dim s = slots.Where(Function(t) t > v.TimeScale).FirstOrDefault()
                                          If s > TimeSpan.Zero Then v.TimeScale = s
                                      End If
                                  End Sub)
        End Sub
        Private Shared Sub DayViewOf(view As SchedulerViewBase, a As Action(Of DayView))
            Dim dv = TryCast(view, DayView)
            If dv IsNot Nothing Then a(dv)
        End Sub
        Private Function TopTime() As TimeSpan
            Dim dv = TryCast(ActiveView, DayView)
            Return If(dv Is Nothing, TimeSpan.Zero, dv.TopRowTime)
        End Function
        Private Function SlotSpan() As TimeSpan
            Dim dv = TryCast(ActiveView, DayView)
            Return If(dv Is Nothing, TimeSpan.FromDays(1), dv.TimeScale)
        End Function

        Friend Sub SetSelection(interval As TimeInterval, resource As Resource)
            If interval Is Nothing Then Return
            m_SelectedResource = If(resource, ResourceEmpty.Resource)
            Dim days = VisibleDays(ActiveView)
            If days.Count > 0 AndAlso (interval.Start < days(0) OrElse interval.Start >= days(days.Count - 1).AddDays(1)) Then
                Start = interval.Start.Date
                ' The day change may remap the resources: the selection keeps its resource by Id.
                If m_Storage IsNot Nothing AndAlso Not TypeOf m_SelectedResource Is ResourceEmpty Then m_SelectedResource = m_Storage.Resources.GetResourceById(m_SelectedResource.Id)
            End If
            m_SelectedInterval = interval.Clone()
            Dim dv = TryCast(ActiveView, DayView)
            If dv IsNot Nothing AndAlso Not interval.AllDay Then
                Dim visibleRows = Math.Max(1, (ClientSize.Height - HeaderHeight * 2 - AllDayHeight) \ SlotHeight)
                Dim t = interval.Start.TimeOfDay
                If t < dv.TopRowTime OrElse t >= dv.TopRowTime + TimeSpan.FromTicks(dv.TimeScale.Ticks * visibleRows) Then dv.TopRowTime = TimeSpan.FromTicks((t.Ticks \ dv.TimeScale.Ticks) * dv.TimeScale.Ticks)
            End If
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)
            LayoutChanged()
        End Sub
        Friend Sub SelectAppointment(apt As Appointment, resource As Resource)
            SelectedAppointments.Clear()
            If apt IsNot Nothing Then
                SelectedAppointments.Add(apt)
                Dim r = If(resource, If(m_Storage IsNot Nothing, m_Storage.Resources.GetResourceById(apt.ResourceId), ResourceEmpty.Resource))
                SetSelection(New TimeInterval(apt.Start, apt.End), r)
            Else
                LayoutChanged()
            End If
        End Sub

        Friend Function VisibleResources() As List(Of Resource)
            Dim list As New List(Of Resource)
            If m_Storage IsNot Nothing Then
                For Each r In m_Storage.Resources.Items
                    If m_Storage.IsResourceVisible(r) Then list.Add(r)
                Next
            End If
            Return list
        End Function
        Private Function ShownResources() As List(Of Resource)
            Dim visible = VisibleResources()
            ' The resource lists follow the resources that the scheduler is laid out with (FilterResource asked again).
            For Each f In ResourceFilters.ToList()
                f.Follow(visible)
            Next
            If m_GroupType = SchedulerGroupType.None Then Return New List(Of Resource) From {ResourceEmpty.Resource}
            Dim all = visible.Where(Function(r) ResourceFilters.All(Function(f) f.IsChecked(r))).ToList()
            If all.Count = 0 Then Return New List(Of Resource) From {ResourceEmpty.Resource}
            Dim per = ActiveView.ResourcesPerPage
            If per <= 0 OrElse all.Count <= per Then
                m_HScroll.Visible = False
                m_FirstResource = 0
                Return all
            End If
            m_FirstResource = Math.Max(0, Math.Min(m_FirstResource, all.Count - per))
            m_HScroll.Maximum = all.Count - per + m_HScroll.LargeChange - 1
            m_HScroll.Value = m_FirstResource
            m_HScroll.Visible = True
            Return all.Skip(m_FirstResource).Take(per).ToList()
        End Function
#End Region

#Region "Layout"
        Friend Class LayoutInfo
            Public Cells As New List(Of TimeCell)
            Public Headers As New List(Of SchedulerHeader)
            Public Appointments As New List(Of AppointmentViewInfo)
            Public TimeArea As Rectangle
            Public RulerRows As New List(Of KeyValuePair(Of Rectangle, TimeSpan))
        End Class

        Private Function IsWorkTime(interval As TimeInterval, resource As Resource) As Boolean
            If Not WorkDays.IsWorkDay(interval.Start) Then Return False
            Dim wt As TimeOfDayInterval = New WorkTimeInterval()
            Dim dv = TryCast(ActiveView, DayView)
            If dv IsNot Nothing AndAlso dv.WorkTime IsNot Nothing Then wt = dv.WorkTime
            Dim q As New QueryWorkTimeEventArgs(New TimeInterval(interval.Start.Date, interval.Start.Date.AddDays(1)), resource)
            RaiseEvent QueryWorkTime(Me, q)
            Dim times As New List(Of TimeOfDayInterval)(q.WorkTimes)
            If q.WorkTime IsNot Nothing Then times.Add(q.WorkTime)
            If times.Count = 0 Then times.Add(wt)
            Dim t = interval.Start.TimeOfDay
            Return times.Any(Function(w) (w.Start = w.End AndAlso False) OrElse (t >= w.Start AndAlso t < w.End) OrElse (w.End <= w.Start AndAlso (t >= w.Start OrElse t < w.End)))
        End Function

        Private Function AppointmentsFor(all As IList(Of Appointment), interval As TimeInterval, resource As Resource) As List(Of Appointment)
            Return all.Where(Function(a) New TimeInterval(a.Start, a.End).IntersectsWithExcludingBounds(interval) OrElse (a.Duration = TimeSpan.Zero AndAlso interval.Contains(a.Start))) _
                      .Where(Function(a) TypeOf resource Is ResourceEmpty OrElse TypeOf a.ResourceId Is ResourceEmpty OrElse a.ResourceIds.Contains(resource.Id)) _
                      .OrderBy(Function(a) a.Start).ThenByDescending(Function(a) a.Duration).ToList()
        End Function

        Friend Function GetLayout() As LayoutInfo
            If m_Layout IsNot Nothing Then Return m_Layout
            Dim L As New LayoutInfo
            Dim days = VisibleDays(ActiveView)
            Dim res = ShownResources()
            Dim all As IList(Of Appointment) = If(m_Storage Is Nothing, New List(Of Appointment), m_Storage.GetAppointments(ActiveView.GetVisibleIntervals()).ToList())
            ' Resources present but none shown: the plain column holds only the entries without a resource.
            If m_GroupType <> SchedulerGroupType.None AndAlso m_Storage IsNot Nothing AndAlso TypeOf res(0) Is ResourceEmpty AndAlso m_Storage.Resources.Items.Count > 0 Then all = all.Where(Function(a) TypeOf a.ResourceId Is ResourceEmpty).ToList()
            Dim area = ClientRectangle
            If m_VScroll.Visible Then area.Width -= m_VScroll.Width
            If m_HScroll.Visible Then area.Height -= m_HScroll.Height
            If area.Width < 10 OrElse area.Height < 10 Then
                m_Layout = L
                Return L
            End If
            Select Case m_ViewType
                Case SchedulerViewType.Day, SchedulerViewType.WorkWeek, SchedulerViewType.FullWeek
                    LayoutDayView(L, CType(ActiveView, DayView), days, res, all, area)
                Case SchedulerViewType.Week, SchedulerViewType.Month
                    LayoutMonthView(L, days, res, all, area)
                Case Else
                    LayoutTimeline(L, days, res, all, area)
            End Select
            m_Layout = L
            Return L
        End Function

        Private Function Columns(days As List(Of Date), res As List(Of Resource)) As List(Of KeyValuePair(Of Date, Resource))
            Dim cols As New List(Of KeyValuePair(Of Date, Resource))
            If m_GroupType = SchedulerGroupType.Date Then
                For Each d In days
                    For Each r In res
                        cols.Add(New KeyValuePair(Of Date, Resource)(d, r))
                    Next
                Next
            Else
                For Each r In res
                    For Each d In days
                        cols.Add(New KeyValuePair(Of Date, Resource)(d, r))
                    Next
                Next
            End If
            Return cols
        End Function

        Private Sub LayoutDayView(L As LayoutInfo, view As DayView, days As List(Of Date), res As List(Of Resource), all As IList(Of Appointment), area As Rectangle)
            Dim grouped = Not (res.Count = 1 AndAlso TypeOf res(0) Is ResourceEmpty)
            Dim top = area.Top
            Dim cols = Columns(days, res)
            Dim colW = Math.Max(10, (area.Width - RulerWidth) \ Math.Max(1, cols.Count))
            Dim outerH = If(grouped, HeaderHeight, 0)
            Dim dayH = If(view.ShowDayHeaders, HeaderHeight, 0)
            ' Outer headers: resources (grouped by resource) or dates (grouped by date).
            If grouped Then
                Dim per = If(m_GroupType = SchedulerGroupType.Date, res.Count, days.Count)
                For i = 0 To cols.Count - 1 Step per
                    Dim b As New Rectangle(area.Left + RulerWidth + i * colW, top, colW * per, outerH)
                    If m_GroupType = SchedulerGroupType.Date Then
                        L.Headers.Add(New DayHeader With {.Bounds = b, .Interval = New TimeInterval(cols(i).Key, cols(i).Key.AddDays(1)), .Caption = cols(i).Key.ToString("D"), .Resource = ResourceEmpty.Resource})
                    Else
                        L.Headers.Add(New ResourceHeader With {.Bounds = b, .Resource = cols(i).Value, .Caption = cols(i).Value.Caption, .Interval = New TimeInterval(days(0), days(days.Count - 1).AddDays(1))})
                    End If
                Next
            End If
            For i = 0 To cols.Count - 1
                Dim b As New Rectangle(area.Left + RulerWidth + i * colW, top + outerH, colW, dayH)
                If dayH = 0 Then Continue For
                If m_GroupType = SchedulerGroupType.Date AndAlso grouped Then
                    L.Headers.Add(New ResourceHeader With {.Bounds = b, .Resource = cols(i).Value, .Caption = cols(i).Value.Caption, .Interval = New TimeInterval(cols(i).Key, cols(i).Key.AddDays(1))})
                Else
                    L.Headers.Add(New DayHeader With {.Bounds = b, .Resource = cols(i).Value, .Caption = cols(i).Key.ToString(If(colW > 120, "dddd d MMMM", "ddd d/M")), .Interval = New TimeInterval(cols(i).Key, cols(i).Key.AddDays(1))})
                End If
            Next
            Dim allDayTop = top + outerH + dayH
            Dim timeTop = allDayTop + If(view.ShowAllDayArea, AllDayHeight, 0)
            Dim rowsVisible = Math.Max(1, (area.Bottom - timeTop) \ SlotHeight)
            Dim totalRows = CInt(Math.Ceiling(TimeSpan.FromDays(1).Ticks / view.TimeScale.Ticks))
            Dim firstRow = CInt(Math.Min(view.TopRowTime.Ticks \ view.TimeScale.Ticks, Math.Max(0, totalRows - rowsVisible)))
            m_VScroll.Visible = totalRows > rowsVisible
            If m_VScroll.Visible Then
                m_VScroll.Maximum = totalRows - 1
                m_VScroll.LargeChange = rowsVisible
                m_VScroll.Value = Math.Min(firstRow, m_VScroll.Maximum)
            End If
            L.TimeArea = New Rectangle(area.Left + RulerWidth, timeTop, colW * cols.Count, rowsVisible * SlotHeight)
            For row = 0 To Math.Min(rowsVisible, totalRows - firstRow) - 1
                Dim t = TimeSpan.FromTicks(view.TimeScale.Ticks * (firstRow + row))
                L.RulerRows.Add(New KeyValuePair(Of Rectangle, TimeSpan)(New Rectangle(area.Left, timeTop + row * SlotHeight, RulerWidth, SlotHeight), t))
            Next
            For c = 0 To cols.Count - 1
                Dim d = cols(c).Key
                Dim r = cols(c).Value
                Dim x = area.Left + RulerWidth + c * colW
                If view.ShowAllDayArea Then
                    L.Cells.Add(New TimeCell With {.Bounds = New Rectangle(x, allDayTop, colW, AllDayHeight), .Interval = New TimeInterval(d, d.AddDays(1)), .Resource = r, .AllDay = True, .IsWorkTime = False})
                End If
                For Each kv In L.RulerRows
                    Dim iv As New TimeInterval(d + kv.Value, d + kv.Value + view.TimeScale)
                    L.Cells.Add(New TimeCell With {.Bounds = New Rectangle(x, kv.Key.Top, colW, SlotHeight), .Interval = iv, .Resource = r, .IsWorkTime = IsWorkTime(iv, r)})
                Next
                ' Appointment boxes: long or all-day ones in the all-day band, the others in lanes over the time slots.
                Dim dayInterval As New TimeInterval(d, d.AddDays(1))
                Dim apts = AppointmentsFor(all, dayInterval, r)
                Dim longOnes = apts.Where(Function(a) a.AllDay OrElse a.Duration >= TimeSpan.FromDays(1)).ToList()
                If view.ShowAllDayArea Then
                    For i = 0 To longOnes.Count - 1
                        Dim h = Math.Max(6, (AllDayHeight - 2) \ longOnes.Count)
                        AddAppointmentBox(L, longOnes(i), r, New Rectangle(x + 2, allDayTop + 1 + i * h, colW - 4, h - 1))
                    Next
                End If
                Dim shortOnes = apts.Except(longOnes).ToList()
                Dim lanes As New List(Of Date)
                Dim laneOf As New Dictionary(Of Appointment, Integer)
                For Each a In shortOnes
                    Dim lane = lanes.FindIndex(Function(e) e <= a.Start)
                    If lane < 0 Then
                        lanes.Add(a.End)
                        lane = lanes.Count - 1
                    Else
                        lanes(lane) = a.End
                    End If
                    laneOf(a) = lane
                Next
                Dim laneW = Math.Max(4, (colW - 8) \ Math.Max(1, lanes.Count))
                Dim viewStart = d + TimeSpan.FromTicks(view.TimeScale.Ticks * firstRow)
                For Each a In shortOnes
                    Dim s = If(a.Start < d, d, a.Start)
                    Dim e = If(a.End > d.AddDays(1), d.AddDays(1), a.End)
                    Dim y1 = timeTop + CInt((s - viewStart).Ticks / view.TimeScale.Ticks * SlotHeight)
                    Dim y2 = timeTop + CInt((e - viewStart).Ticks / view.TimeScale.Ticks * SlotHeight)
                    If y2 < timeTop OrElse y1 > L.TimeArea.Bottom Then Continue For
                    y1 = Math.Max(y1, timeTop)
                    y2 = Math.Min(Math.Max(y2, y1 + 6), L.TimeArea.Bottom)
                    AddAppointmentBox(L, a, r, New Rectangle(x + 6 + laneOf(a) * laneW, y1, laneW - 2, y2 - y1))
                Next
            Next
        End Sub

        Private Sub LayoutMonthView(L As LayoutInfo, days As List(Of Date), res As List(Of Resource), all As IList(Of Appointment), area As Rectangle)
            Dim grouped = Not (res.Count = 1 AndAlso TypeOf res(0) Is ResourceEmpty)
            Dim outerH = If(grouped, HeaderHeight, 0)
            Dim weeks = Math.Max(1, days.Count \ 7)
            Dim blockW = area.Width \ Math.Max(1, res.Count)
            Dim colW = Math.Max(10, blockW \ 7)
            Dim weekH = Math.Max(20, (area.Height - outerH - HeaderHeight) \ weeks)
            For ri = 0 To res.Count - 1
                Dim r = res(ri)
                Dim bx = area.Left + ri * blockW
                If grouped Then L.Headers.Add(New ResourceHeader With {.Bounds = New Rectangle(bx, area.Top, colW * 7, outerH), .Resource = r, .Caption = r.Caption, .Interval = New TimeInterval(days(0), days(days.Count - 1).AddDays(1))})
                For c = 0 To 6
                    L.Headers.Add(New DayHeader With {.Bounds = New Rectangle(bx + c * colW, area.Top + outerH, colW, HeaderHeight), .Resource = r, .Caption = days(c).ToString("dddd"), .Interval = New TimeInterval(days(c), days(c).AddDays(1))})
                Next
                For i = 0 To days.Count - 1
                    Dim d = days(i)
                    Dim b As New Rectangle(bx + (i Mod 7) * colW, area.Top + outerH + HeaderHeight + (i \ 7) * weekH, colW, weekH)
                    Dim cell As TimeCell = If(m_ViewType = SchedulerViewType.Month, CType(New MonthSingleWeekCell, TimeCell), New VerticalSingleWeekCell)
                    cell.Bounds = b
                    cell.Interval = New TimeInterval(d, d.AddDays(1))
                    cell.Resource = r
                    cell.IsWorkTime = WorkDays.IsWorkDay(d)
                    cell.Caption = d.ToString(If(d.Day = 1 OrElse i = 0, "d MMM", "%d"))
                    L.Cells.Add(cell)
                    Dim apts = AppointmentsFor(all, cell.Interval, r)
                    Dim lineH = 16
                    For k = 0 To apts.Count - 1
                        Dim y = b.Top + 16 + k * lineH
                        If y + lineH > b.Bottom Then Exit For
                        AddAppointmentBox(L, apts(k), r, New Rectangle(b.Left + 2, y, b.Width - 4, lineH - 1))
                    Next
                Next
            Next
        End Sub

        Private Sub LayoutTimeline(L As LayoutInfo, days As List(Of Date), res As List(Of Resource), all As IList(Of Appointment), area As Rectangle)
            Dim colW = If(TimelineView.ScaleWidth > 0, TimelineView.ScaleWidth, Math.Max(10, (area.Width - RulerWidth * 2) \ Math.Max(1, days.Count)))
            Dim rowH = Math.Max(24, Math.Min(80, (area.Height - HeaderHeight) \ Math.Max(1, res.Count)))
            Dim left = area.Left + RulerWidth * 2
            For c = 0 To days.Count - 1
                L.Headers.Add(New DayHeader With {.Bounds = New Rectangle(left + c * colW, area.Top, colW, HeaderHeight), .Caption = days(c).ToString("ddd d/M"), .Interval = New TimeInterval(days(c), days(c).AddDays(1)), .Resource = ResourceEmpty.Resource})
            Next
            For ri = 0 To res.Count - 1
                Dim r = res(ri)
                Dim y = area.Top + HeaderHeight + ri * rowH
                L.Headers.Add(New ResourceHeader With {.Bounds = New Rectangle(area.Left, y, RulerWidth * 2, rowH), .Resource = r, .Caption = r.Caption, .Interval = New TimeInterval(days(0), days(days.Count - 1).AddDays(1))})
                For c = 0 To days.Count - 1
                    Dim iv As New TimeInterval(days(c), days(c).AddDays(1))
                    L.Cells.Add(New TimeCell With {.Bounds = New Rectangle(left + c * colW, y, colW, rowH), .Interval = iv, .Resource = r, .IsWorkTime = WorkDays.IsWorkDay(days(c))})
                Next
                Dim span As New TimeInterval(days(0), days(days.Count - 1).AddDays(1))
                Dim apts = AppointmentsFor(all, span, r)
                Dim lanes As New List(Of Integer)
                For Each a In apts
                    Dim s0 = If(a.Start < span.Start, span.Start, a.Start)
                    Dim e0 = If(a.End > span.End, span.End, a.End)
                    Dim x1 = left + CInt(Math.Floor((s0 - span.Start).TotalDays)) * colW + 1
                    Dim x2 = left + CInt(Math.Ceiling((e0 - span.Start).TotalDays)) * colW - 1
                    If x2 <= x1 Then x2 = x1 + colW - 2
                    Dim lane = lanes.FindIndex(Function(e) e <= x1)
                    If lane < 0 Then
                        lanes.Add(x2)
                        lane = lanes.Count - 1
                    Else
                        lanes(lane) = x2
                    End If
                    Dim h = 16
                    If 2 + (lane + 1) * h > rowH Then Continue For
                    AddAppointmentBox(L, a, r, New Rectangle(x1, y + 2 + lane * h, x2 - x1, h - 1))
                Next
            Next
        End Sub

        Private Sub AddAppointmentBox(L As LayoutInfo, apt As Appointment, r As Resource, bounds As Rectangle)
            Dim vi As New AppointmentViewInfo(apt) With {.Bounds = bounds, .Resource = r, .Interval = New TimeInterval(apt.Start, apt.End)}
            Dim lbl = If(m_Storage IsNot Nothing, m_Storage.Appointments.Labels.GetById(apt.LabelKey), Nothing)
            vi.Appearance.BackColor = If(lbl IsNot Nothing AndAlso lbl.Color <> Color.Empty AndAlso lbl.Color.A > 0, lbl.Color, Color.White)
            vi.Selected = SelectedAppointments.Any(Function(s) SameAppointment(s, apt))
            RaiseEvent AppointmentViewInfoCustomizing(Me, New AppointmentViewInfoCustomizingEventArgs(vi))
            Dim text = apt.Subject
            If Not String.IsNullOrEmpty(apt.Location) Then text &= " (" & apt.Location & ")"
            Dim opts = ActiveView.AppointmentDisplayOptions
            If opts.StartTimeVisibility <> AppointmentTimeVisibility.Never AndAlso Not apt.AllDay AndAlso (opts.StartTimeVisibility = AppointmentTimeVisibility.Always OrElse m_ViewType = SchedulerViewType.Month OrElse m_ViewType = SchedulerViewType.Week) Then
                text = apt.Start.ToShortTimeString() & If(opts.EndTimeVisibility = AppointmentTimeVisibility.Always, "-" & apt.End.ToShortTimeString(), "") & " " & text
            End If
            Dim e As New AppointmentDisplayTextEventArgs(vi, text, apt.Description)
            RaiseEvent InitAppointmentDisplayText(Me, e)
            vi.DisplayText = If(e.Text, "")
            vi.Description = If(e.Description, "")
            L.Appointments.Add(vi)
        End Sub

        Private Shared Function SameAppointment(a As Appointment, b As Appointment) As Boolean
            If a Is b Then Return True
            Return a.IsOccurrence AndAlso b.IsOccurrence AndAlso a.RecurrencePattern Is b.RecurrencePattern AndAlso a.RecurrenceIndex = b.RecurrenceIndex
        End Function

        Friend Function CalcHitInfo(pt As Point, layoutOnly As Boolean) As SchedulerHitInfo
            Dim L = GetLayout()
            For i = L.Appointments.Count - 1 To 0 Step -1
                Dim a = L.Appointments(i)
                If a.Bounds.Contains(pt) Then
                    Dim test = SchedulerHitTest.AppointmentContent
                    If a.Bounds.Height > 12 AndAlso IsDayViewType() AndAlso Not a.Appointment.AllDay Then
                        If pt.Y <= a.Bounds.Top + 3 Then test = SchedulerHitTest.AppointmentResizingTopEdge
                        If pt.Y >= a.Bounds.Bottom - 4 Then test = SchedulerHitTest.AppointmentResizingBottomEdge
                    End If
                    Return New SchedulerHitInfo(test, a, pt) With {.Appointment = a}
                End If
            Next
            For Each c In L.Cells
                If c.Bounds.Contains(pt) Then Return New SchedulerHitInfo(If(c.AllDay, SchedulerHitTest.AllDayArea, SchedulerHitTest.Cell), c, pt)
            Next
            For Each h In L.Headers
                If h.Bounds.Contains(pt) Then
                    Dim vi As New SelectableIntervalViewInfo With {.Bounds = h.Bounds, .Interval = h.Interval, .Resource = h.Resource, .Caption = h.Caption}
                    Return New SchedulerHitInfo(If(TypeOf h Is DayHeader, SchedulerHitTest.DayHeader, SchedulerHitTest.ResourceHeader), vi, pt)
                End If
            Next
            For Each r In L.RulerRows
                If r.Key.Contains(pt) Then Return New SchedulerHitInfo(SchedulerHitTest.Ruler, New SelectableIntervalViewInfo With {.Bounds = r.Key}, pt)
            Next
            Return New SchedulerHitInfo(SchedulerHitTest.None, New SelectableIntervalViewInfo(), pt)
        End Function
        Private Function IsDayViewType() As Boolean
            Return m_ViewType = SchedulerViewType.Day OrElse m_ViewType = SchedulerViewType.WorkWeek OrElse m_ViewType = SchedulerViewType.FullWeek
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            LayoutChanged()
        End Sub

        ' Stops painting for good (the screen calls it as it closes).
        Private m_DrawingSuspended As Boolean
        Public Sub SuspendDrawing()
            m_DrawingSuspended = True
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If m_UpdateLevel > 0 OrElse m_DrawingSuspended Then Return
            Dim g = e.Graphics
            Dim L = GetLayout()
            Using gridPen As New Pen(Color.FromArgb(218, 218, 218)), fnt As New Font(Me.Font.FontFamily, 8.25F), boldFnt As New Font(Me.Font.FontFamily, 8.25F, FontStyle.Bold)
                For Each kv In L.RulerRows
                    g.FillRectangle(SystemBrushes.Control, kv.Key)
                    g.DrawLine(gridPen, kv.Key.Left, kv.Key.Top, kv.Key.Right, kv.Key.Top)
                    Dim t = Date.Today + kv.Value
                    g.DrawString(t.ToString("HH:mm"), fnt, Brushes.Black, kv.Key.Left + 4, kv.Key.Top + 3)
                Next
                For Each c In L.Cells
                    Dim cell = c
                    cell.Selected = cell.Resource Is m_SelectedResource AndAlso Not cell.AllDay AndAlso m_SelectedInterval.Contains(cell.Interval) AndAlso SelectedAppointments.Count = 0
                    Dim ev As New CustomDrawObjectEventArgs(cell, cell.Bounds, g, Sub() DrawCell(g, cell, gridPen, fnt))
                    RaiseEvent CustomDrawTimeCell(Me, ev)
                    If Not ev.Handled AndAlso Not ev.DefaultDrawn Then ev.DrawDefault()
                Next
                For Each h In L.Headers
                    Dim hdr = h
                    Dim ev As New CustomDrawObjectEventArgs(hdr, hdr.Bounds, g, Sub() DrawHeader(g, hdr, gridPen, boldFnt))
                    If TypeOf hdr Is DayHeader Then
                        RaiseEvent CustomDrawDayHeader(Me, ev)
                    Else
                        RaiseEvent CustomDrawResourceHeader(Me, ev)
                    End If
                    If Not ev.Handled AndAlso Not ev.DefaultDrawn Then ev.DrawDefault()
                Next
                For Each a In L.Appointments
                    Dim vi = a
                    Dim ev As New CustomDrawObjectEventArgs(vi, vi.Bounds, g, Sub() DrawAppointment(g, vi, fnt))
                    RaiseEvent CustomDrawAppointment(Me, ev)
                    If Not ev.Handled AndAlso Not ev.DefaultDrawn Then ev.DrawDefault()
                Next
            End Using
            If m_Drag IsNot Nothing AndAlso m_Drag.Active AndAlso m_Drag.Feedback <> Rectangle.Empty Then
                Using p As New Pen(Color.Black, 2) With {.DashStyle = Drawing2D.DashStyle.Dash}
                    g.DrawRectangle(p, m_Drag.Feedback)
                End Using
            End If
        End Sub

        Private Sub DrawCell(g As Graphics, cell As TimeCell, gridPen As Pen, font As Font)
            Dim back As Color
            If cell.Appearance.Options.UseBackColor AndAlso Not cell.Appearance.BackColor.IsEmpty Then
                back = cell.Appearance.BackColor
            ElseIf cell.AllDay Then
                back = Color.FromArgb(230, 230, 230)
            Else
                back = If(cell.IsWorkTime, Color.FromArgb(255, 255, 213), Color.FromArgb(255, 244, 188))
            End If
            If cell.Selected Then back = Color.FromArgb(180, 210, 250)
            Using b As New SolidBrush(back)
                g.FillRectangle(b, cell.Bounds)
            End Using
            g.DrawRectangle(gridPen, cell.Bounds)
            If Not String.IsNullOrEmpty(cell.Caption) Then g.DrawString(cell.Caption, font, Brushes.Black, cell.Bounds.Left + 2, cell.Bounds.Top + 1)
        End Sub

        Private Shared Sub DrawHeader(g As Graphics, h As SchedulerHeader, gridPen As Pen, font As Font)
            g.FillRectangle(SystemBrushes.Control, h.Bounds)
            If TypeOf h Is ResourceHeader AndAlso h.Resource IsNot Nothing AndAlso Not h.Resource.Color.IsEmpty AndAlso h.Resource.Color.A > 0 Then
                Using b As New SolidBrush(h.Resource.Color)
                    g.FillRectangle(b, h.Bounds.Left, h.Bounds.Bottom - 4, h.Bounds.Width, 4)
                End Using
            End If
            g.DrawRectangle(SystemPens.ControlDark, h.Bounds)
            Using sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                g.DrawString(h.Caption, font, Brushes.Black, h.Bounds, sf)
            End Using
        End Sub

        Private Sub DrawAppointment(g As Graphics, vi As AppointmentViewInfo, font As Font)
            Dim b = vi.Bounds
            If b.Width <= 0 OrElse b.Height <= 0 Then Return
            Using br As New SolidBrush(If(vi.Appearance.BackColor.IsEmpty, Color.White, vi.Appearance.BackColor))
                g.FillRectangle(br, b)
            End Using
            Dim st = If(m_Storage IsNot Nothing, m_Storage.Appointments.Statuses.GetById(vi.Appointment.StatusKey), Nothing)
            If st IsNot Nothing AndAlso b.Width > 12 Then
                Using sb As New SolidBrush(st.Color)
                    g.FillRectangle(sb, b.Left, b.Top, 4, b.Height)
                End Using
            End If
            g.DrawRectangle(If(vi.Selected, Pens.Black, Pens.Gray), b)
            If vi.Selected Then g.DrawRectangle(Pens.Black, b.Left + 1, b.Top + 1, b.Width - 2, b.Height - 2)
            Dim text = vi.DisplayText
            If Not String.IsNullOrEmpty(vi.Description) AndAlso b.Height > 30 Then text &= Environment.NewLine & vi.Description
            If vi.Appointment.IsRecurring Then text = "↻ " & text
            Dim fore = If(vi.Appearance.Options.UseForeColor AndAlso Not vi.Appearance.ForeColor.IsEmpty, vi.Appearance.ForeColor, Color.Black)
            Using fb As New SolidBrush(fore), sf As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter}
                g.DrawString(text, font, fb, New RectangleF(b.Left + 6, b.Top + 1, b.Width - 8, b.Height - 2), sf)
            End Using
        End Sub
#End Region

#Region "Mouse and keys"
        Friend Class DragState
            Public Source As Appointment
            Public Edited As Appointment
            Public StartPoint As Point
            Public Offset As TimeSpan
            Public Resize As Boolean
            Public Side As ResizedSide
            Public Active As Boolean
            Public Allowed As Boolean = True
            Public Feedback As Rectangle
            Public HitInterval As TimeInterval
            Public HitResource As Resource
            Public SelectFrom As TimeCell
        End Class
        Private m_Drag As DragState

        ' The click selects before the MouseDown event is raised, so its handlers read the new selection.
        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MouseService.OnMouseDown(e)
            MyBase.OnMouseDown(e)
        End Sub
        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            MouseService.OnMouseMove(e)
            If m_HintObject IsNot Nothing AndAlso m_HintObject IsNot CalcHitInfo(e.Location, False).HitObject Then HideHint()
        End Sub
        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            If m_HintObject IsNot Nothing Then HideHint()
            MyBase.OnMouseLeave(e)
        End Sub
        ' A drop ends the hint too (here and on mouse up): no move comes after it, and Mono's drag gives its hover to the dragged control.
        Protected Overrides Sub OnDragDrop(e As DragEventArgs)
            HideHint()
            MyBase.OnDragDrop(e)
        End Sub
        Private Sub HideHint()
            m_HintObject = Nothing
            If ToolTipController IsNot Nothing Then ToolTipController.HideHint()
            ResetMouseEventArgs()
        End Sub
        ' The tooltip controller shows a hint for the cell or appointment under the mouse (its ActiveObject).
        Private m_HintObject As Object
        Protected Overrides Sub OnMouseHover(e As EventArgs)
            MyBase.OnMouseHover(e)
            If ToolTipController Is Nothing Then Return
            Dim hit = CalcHitInfo(PointToClient(Control.MousePosition), False)
            Dim vi = TryCast(hit.HitObject, Drawing.SchedulerViewCellBaseInfo)
            If vi Is Nothing OrElse hit.HitTest = Drawing.SchedulerHitTest.None Then Return
            m_HintObject = vi
            ToolTipController.ShowHint(New DevExpress.Utils.ToolTipControlInfo(vi, vi.ToolTipText))
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If m_HintObject IsNot Nothing Then HideHint()
            MyBase.OnMouseUp(e)
            MouseService.OnMouseUp(e)
        End Sub
        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            MouseService.OnMouseWheel(e)
        End Sub

        Friend Sub DefaultMouseDown(e As MouseEventArgs)
            Focus()
            Dim hit = CalcHitInfo(e.Location, False)
            If hit.Appointment IsNot Nothing Then
                Dim apt = hit.Appointment.Appointment
                If (ModifierKeys And Keys.Control) <> 0 AndAlso e.Button = MouseButtons.Left Then
                    If Not SelectedAppointments.Contains(apt) Then SelectedAppointments.Add(apt)
                    LayoutChanged()
                ElseIf Not SelectedAppointments.Any(Function(s) SameAppointment(s, apt)) OrElse e.Button = MouseButtons.Left Then
                    SelectedAppointments.Clear()
                    SelectedAppointments.Add(apt)
                    m_SelectedInterval = New TimeInterval(apt.Start, apt.End)
                    m_SelectedResource = hit.Appointment.Resource
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                    LayoutChanged()
                End If
                If e.Button = MouseButtons.Left Then
                    Dim cell = CellAt(e.Location)
                    m_Drag = New DragState With {.Source = apt, .StartPoint = e.Location,
                        .Resize = hit.HitTest = SchedulerHitTest.AppointmentResizingTopEdge OrElse hit.HitTest = SchedulerHitTest.AppointmentResizingBottomEdge,
                        .Side = If(hit.HitTest = SchedulerHitTest.AppointmentResizingTopEdge, ResizedSide.AtStartTime, ResizedSide.AtEndTime),
                        .Offset = If(cell IsNot Nothing AndAlso cell.Interval.Start > apt.Start, cell.Interval.Start - apt.Start, TimeSpan.Zero)}
                End If
            ElseIf e.Button = MouseButtons.Right AndAlso Not OptionsBehavior.SelectOnRightClick Then
                ' SelectOnRightClick governs time cells only.
                Return
            ElseIf hit.HitTest = SchedulerHitTest.Cell OrElse hit.HitTest = SchedulerHitTest.AllDayArea Then
                Dim cell = CType(hit.ViewInfo, TimeCell)
                Dim inSelection = cell.Resource Is m_SelectedResource AndAlso m_SelectedInterval.Contains(cell.Interval)
                SelectedAppointments.Clear()
                If Not (e.Button = MouseButtons.Right AndAlso inSelection) Then
                    m_SelectedInterval = cell.Interval.Clone()
                    m_SelectedResource = cell.Resource
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                End If
                If e.Button = MouseButtons.Left Then m_Drag = New DragState With {.SelectFrom = cell, .StartPoint = e.Location}
                LayoutChanged()
            End If
        End Sub

        Private Function CellAt(pt As Point) As TimeCell
            Return GetLayout().Cells.FirstOrDefault(Function(c) c.Bounds.Contains(pt))
        End Function

        Friend Sub DefaultMouseMove(e As MouseEventArgs)
            If m_Drag Is Nothing OrElse e.Button <> MouseButtons.Left Then
                Dim hit = CalcHitInfo(e.Location, True)
                Cursor = If(hit.HitTest = SchedulerHitTest.AppointmentResizingTopEdge OrElse hit.HitTest = SchedulerHitTest.AppointmentResizingBottomEdge, Cursors.SizeNS, Cursors.Default)
                Return
            End If
            Dim cell = CellAt(e.Location)
            If m_Drag.SelectFrom IsNot Nothing Then
                If cell IsNot Nothing AndAlso cell.Resource Is m_Drag.SelectFrom.Resource AndAlso cell.AllDay = m_Drag.SelectFrom.AllDay Then
                    Dim a = m_Drag.SelectFrom.Interval
                    Dim b = cell.Interval
                    m_SelectedInterval = New TimeInterval(If(a.Start < b.Start, a.Start, b.Start), If(a.End > b.End, a.End, b.End))
                    RaiseEvent SelectionChanged(Me, EventArgs.Empty)
                    LayoutChanged()
                End If
                Return
            End If
            If Not m_Drag.Active Then
                If Math.Abs(e.X - m_Drag.StartPoint.X) < 5 AndAlso Math.Abs(e.Y - m_Drag.StartPoint.Y) < 5 Then Return
                Dim op As New AppointmentOperationEventArgs(m_Drag.Source) With {.Recurring = m_Drag.Source.IsRecurring}
                Dim allowed As UsedAppointmentType = If(m_Drag.Resize, OptionsCustomization.AllowAppointmentResize, OptionsCustomization.AllowAppointmentDrag)
                op.Allow = Allows(allowed, m_Drag.Source)
                If m_Drag.Resize Then RaiseEvent AllowAppointmentResize(Me, op) Else RaiseEvent AllowAppointmentDrag(Me, op)
                If Not op.Allow Then
                    m_Drag = Nothing
                    Return
                End If
                m_Drag.Active = True
            End If
            If cell Is Nothing Then
                ' Dragged out of the control: the appointment goes on as drag-and-drop data to other controls.
                If Not m_Drag.Resize AndAlso Not ClientRectangle.Contains(e.Location) Then
                    Dim data As New SchedulerDragData(m_Drag.Source)
                    m_Drag = Nothing
                    Cursor = Cursors.Default
                    Invalidate()
                    DoDragDrop(New DataObject(data), DragDropEffects.Move Or DragDropEffects.Copy)
                End If
                Return
            End If
            Dim src = m_Drag.Source
            Dim edited = src.Copy()
            edited.IsCopy = True
            If m_Drag.Resize Then
                If m_Drag.Side = ResizedSide.AtStartTime Then
                    edited.SetValuesSilently(If(cell.Interval.Start < src.End, cell.Interval.Start, src.End), src.End)
                Else
                    edited.SetValuesSilently(src.Start, If(cell.Interval.End > src.Start, cell.Interval.End, src.Start))
                End If
                Dim re As New AppointmentResizeEventArgs(src, edited, cell.Interval, cell.Resource, m_Drag.Side)
                RaiseEvent AppointmentResizing(Me, re)
                m_Drag.Allowed = re.Allow
            Else
                Dim newStart = cell.Interval.Start - m_Drag.Offset
                If cell.AllDay OrElse Not IsDayViewType() Then newStart = cell.Interval.Start.Date + src.Start.TimeOfDay
                edited.SetValuesSilently(newStart, newStart + src.Duration)
                If Not TypeOf cell.Resource Is ResourceEmpty Then
                    Dim hitRes = m_Drag.HitResource
                    Dim ids = edited.ResourceIds.ToList()
                    Dim fromRes = GetLayout().Cells.FirstOrDefault(Function(c) c.Bounds.Contains(m_Drag.StartPoint))
                    If fromRes IsNot Nothing AndAlso Not Object.Equals(fromRes.Resource.Id, cell.Resource.Id) Then
                        ids.Remove(fromRes.Resource.Id)
                        If Not ids.Contains(cell.Resource.Id) Then ids.Add(cell.Resource.Id)
                        edited.ResourceIds.SetSilently(ids)
                    End If
                End If
                Dim de As New AppointmentDragEventArgs(src, edited, cell.Interval, cell.Resource)
                RaiseEvent AppointmentDrag(Me, de)
                m_Drag.Allowed = de.Allow
            End If
            m_Drag.Edited = edited
            m_Drag.HitInterval = cell.Interval
            m_Drag.HitResource = cell.Resource
            m_Drag.Feedback = FeedbackRect(edited, cell)
            Cursor = If(m_Drag.Allowed, If(m_Drag.Resize, Cursors.SizeNS, Cursors.SizeAll), Cursors.No)
            Invalidate()
        End Sub

        Private Function FeedbackRect(apt As Appointment, cell As TimeCell) As Rectangle
            If Not IsDayViewType() OrElse cell.AllDay Then Return cell.Bounds
            Dim L = GetLayout()
            Dim col = L.Cells.Where(Function(c) c.Bounds.Left = cell.Bounds.Left AndAlso Not c.AllDay).ToList()
            Dim top = col.FirstOrDefault(Function(c) c.Interval.Contains(apt.Start))
            Dim bottom = col.LastOrDefault(Function(c) c.Interval.Start < apt.End)
            If top Is Nothing Then top = col.FirstOrDefault()
            If bottom Is Nothing OrElse top Is Nothing Then Return cell.Bounds
            Return Rectangle.Union(top.Bounds, bottom.Bounds)
        End Function

        Friend Sub DefaultMouseUp(e As MouseEventArgs)
            Dim d = m_Drag
            m_Drag = Nothing
            Cursor = Cursors.Default
            If e.Button = MouseButtons.Right Then
                ShowPopupMenu(e.Location)
                Return
            End If
            If d Is Nothing OrElse Not d.Active OrElse d.Edited Is Nothing Then
                Invalidate()
                Return
            End If
            Invalidate()
            If Not d.Allowed Then Return
            If d.Resize Then
                Dim re As New AppointmentResizeEventArgs(d.Source, d.Edited, d.HitInterval, d.HitResource, d.Side)
                RaiseEvent AppointmentResized(Me, re)
                If Not re.Allow OrElse re.Handled Then Return
            Else
                Dim de As New AppointmentDragEventArgs(d.Source, d.Edited, d.HitInterval, d.HitResource)
                RaiseEvent AppointmentDrop(Me, de)
                If Not de.Allow OrElse de.Handled Then Return
                If Not d.Source.ResourceIds.SequenceEqual(d.Edited.ResourceIds) Then
                    Dim op As New AppointmentOperationEventArgs(d.Source) With {.Allow = Allows(OptionsCustomization.AllowAppointmentDragBetweenResources, d.Source)}
                    RaiseEvent AllowAppointmentDragBetweenResources(Me, op)
                    If Not op.Allow Then d.Edited.ResourceIds.SetSilently(d.Source.ResourceIds.ToList())
                End If
            End If
            ApplyEdit(d.Source, d.Edited)
        End Sub

        ' Applies the edited copy to the appointment (an occurrence becomes a changed occurrence; RecurrentAppointmentEditAction governs only the edit form).
        Private Sub ApplyEdit(target As Appointment, edited As Appointment)
            target.BeginUpdate()
            target.Start = edited.Start
            target.End = edited.End
            target.ResourceIds.SetSilently(edited.ResourceIds.ToList())
            target.Touch()
            target.EndUpdate()
            SelectedAppointments.Clear()
            If target.Storage IsNot Nothing OrElse target.IsOccurrence Then SelectedAppointments.Add(target)
            LayoutChanged()
        End Sub

        Private Shared Function Allows(t As UsedAppointmentType, apt As Appointment) As Boolean
            Select Case t
                Case UsedAppointmentType.None : Return False
                Case UsedAppointmentType.Recurring : Return apt.IsRecurring
                Case UsedAppointmentType.NonRecurring : Return Not apt.IsRecurring
                Case Else : Return True
            End Select
        End Function

        Friend Sub DefaultMouseWheel(e As MouseEventArgs)
            Dim dv = TryCast(ActiveView, DayView)
            If dv IsNot Nothing Then
                Dim rows = If(e.Delta > 0, -3, 3)
                dv.TopRowTime = TimeSpan.FromTicks(Math.Max(0, dv.TopRowTime.Ticks + dv.TimeScale.Ticks * rows))
            ElseIf e.Delta > 0 Then
                Start = m_Start.AddDays(-7)
            Else
                Start = m_Start.AddDays(7)
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            If e.Button <> MouseButtons.Left Then Return
            m_Drag = Nothing
            Dim hit = CalcHitInfo(e.Location, False)
            If hit.Appointment IsNot Nothing Then
                ShowEditAppointmentForm(hit.Appointment.Appointment)
            ElseIf hit.HitTest = SchedulerHitTest.Cell OrElse hit.HitTest = SchedulerHitTest.AllDayArea Then
                CreateNewAppointment(hit.HitTest = SchedulerHitTest.AllDayArea, False)
            End If
        End Sub

        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            Select Case keyData And Keys.KeyCode
                Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.Enter, Keys.Delete
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            Select Case e.KeyCode
                Case Keys.Delete
                    DeleteSelectedAppointments()
                    e.Handled = True
                Case Keys.Enter
                    If SelectedAppointments.Count > 0 Then ShowEditAppointmentForm(SelectedAppointments(0)) Else CreateNewAppointment(m_SelectedInterval.AllDay, False)
                    e.Handled = True
                Case Keys.Up, Keys.Down
                    Dim span = SlotSpan()
                    Dim delta = If(e.KeyCode = Keys.Up, -span, span)
                    SetSelection(New TimeInterval(m_SelectedInterval.Start + delta, span), m_SelectedResource)
                    e.Handled = True
                Case Keys.Left, Keys.Right
                    Dim delta = TimeSpan.FromDays(If(e.KeyCode = Keys.Left, -1, 1))
                    SetSelection(New TimeInterval(m_SelectedInterval.Start + delta, m_SelectedInterval.Duration), m_SelectedResource)
                    e.Handled = True
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) OrElse SelectedAppointments.Count > 0 Then Return
            If OptionsCustomization.AllowInplaceEditor = UsedAppointmentType.None OrElse m_Storage Is Nothing Then Return
            Dim apt = NewAppointmentAtSelection(m_SelectedInterval.AllDay)
            Dim ie As New InplaceEditorEventArgs(apt)
            RaiseEvent InplaceEditorShowing(Me, ie)
            If ie.Handled Then Return
            Dim cell = GetLayout().Cells.FirstOrDefault(Function(c) c.Resource Is m_SelectedResource AndAlso c.Interval.Contains(m_SelectedInterval.Start))
            Dim box As New TextBox With {.Text = e.KeyChar.ToString(), .Bounds = If(cell IsNot Nothing, New Rectangle(cell.Bounds.Left, cell.Bounds.Top, cell.Bounds.Width, 22), New Rectangle(RulerWidth, HeaderHeight, 150, 22))}
            Controls.Add(box)
            box.Focus()
            box.SelectionStart = box.Text.Length
            Dim done = False
            Dim finish = Sub(commit As Boolean)
                             If done Then Return
                             done = True
                             Dim text = box.Text
                             Controls.Remove(box)
                             box.Dispose()
                             If commit AndAlso text.Trim() <> "" Then
                                 apt.Subject = text
                                 m_Storage.Appointments.Add(apt)
                             End If
                             Focus()
                         End Sub
            AddHandler box.KeyDown, Sub(s, k)
                                        If k.KeyCode = Keys.Enter Then finish(True) : k.Handled = True
                                        If k.KeyCode = Keys.Escape Then finish(False) : k.Handled = True
                                    End Sub
            AddHandler box.LostFocus, Sub(s, k) BeginInvoke(New MethodInvoker(Sub() finish(True)))
            e.Handled = True
        End Sub

        Private Function NewAppointmentAtSelection(allDay As Boolean) As Appointment
            Dim iv = m_SelectedInterval
            Dim apt = If(m_Storage IsNot Nothing, m_Storage.CreateAppointment(AppointmentType.Normal, iv.Start, iv.End), New Internal.Implementations.AppointmentInstance(AppointmentType.Normal, iv.Start, iv.End))
            If allDay Then apt.AllDay = True
            If m_SelectedResource IsNot Nothing AndAlso Not TypeOf m_SelectedResource Is ResourceEmpty Then apt.ResourceId = m_SelectedResource.Id
            Return apt
        End Function

        Friend Sub CreateNewAppointment(allDay As Boolean, recurring As Boolean)
            If OptionsCustomization.AllowAppointmentCreate = UsedAppointmentType.None Then Return
            Dim apt = NewAppointmentAtSelection(allDay)
            If recurring Then
                apt.SetTypeSilently(AppointmentType.Pattern)
                apt.RecurrenceInfo.SetStart(apt.Start)
            End If
            Dim op As New AppointmentOperationEventArgs(apt)
            RaiseEvent AllowAppointmentCreate(Me, op)
            If Not op.Allow Then Return
            ShowEditAppointmentForm(apt, recurring)
        End Sub

        Public Sub ShowEditAppointmentForm(apt As Appointment)
            ShowEditAppointmentForm(apt, False)
        End Sub
        Public Sub ShowEditAppointmentForm(apt As Appointment, openRecurrenceForm As Boolean)
            If apt Is Nothing Then Return
            ' Any edit action other than Series, Ask included, opens the occurrence itself in this
            ' stub. In DevExpress, Ask first asks the user whether to open the occurrence or the
            ' whole series.
            If apt.IsOccurrence AndAlso apt.RecurrencePattern IsNot Nothing AndAlso OptionsBehavior.RecurrentAppointmentEditAction = RecurrentAppointmentAction.Series Then apt = apt.RecurrencePattern
            Dim op As New AppointmentOperationEventArgs(apt) With {.Allow = Allows(OptionsCustomization.AllowAppointmentEdit, apt)}
            RaiseEvent AllowAppointmentEdit(Me, op)
            Dim e As New AppointmentFormEventArgs(apt) With {.OpenRecurrenceForm = openRecurrenceForm, .[ReadOnly] = Not op.Allow}
            RaiseEvent EditAppointmentFormShowing(Me, e)
            If e.Handled Then
                LayoutChanged()
                Return
            End If
            Using f As New UI.AppointmentForm(Me, apt, openRecurrenceForm)
                e.DialogResult = f.ShowDialog(FindForm())
            End Using
            LayoutChanged()
        End Sub

        Friend Sub DeleteSelectedAppointments()
            If m_Storage Is Nothing Then Return
            For Each apt In SelectedAppointments.ToList()
                Dim op As New AppointmentOperationEventArgs(apt) With {.Allow = Allows(OptionsCustomization.AllowAppointmentDelete, apt)}
                RaiseEvent AllowAppointmentDelete(Me, op)
                If Not op.Allow Then Continue For
                ' Any delete action other than Series, Ask included, removes just the occurrence
                ' in this stub, without asking. In DevExpress, Ask makes the scheduler ask whether
                ' to delete the occurrence or the series.
                If apt.IsOccurrence AndAlso OptionsBehavior.RecurrentAppointmentDeleteAction = RecurrentAppointmentAction.Series AndAlso apt.RecurrencePattern IsNot Nothing Then
                    m_Storage.Appointments.Remove(apt.RecurrencePattern)
                Else
                    m_Storage.Appointments.Remove(apt)
                End If
            Next
            SelectedAppointments.Clear()
            LayoutChanged()
        End Sub
#End Region

#Region "Popup menu"
        Private Function MenuItem(caption As String, id As SchedulerMenuItemId, action As Action) As SchedulerMenuItem
            Return New SchedulerMenuItem(caption, id, Sub(s, e) action())
        End Function

        Friend Function BuildMenu(hit As SchedulerHitInfo) As SchedulerPopupMenu
            If hit.Appointment IsNot Nothing Then
                Dim apt = hit.Appointment.Appointment
                Dim m As New SchedulerPopupMenu(SchedulerMenuItemId.AppointmentMenu)
                m.Items.Add(MenuItem("&Open", SchedulerMenuItemId.OpenAppointment, Sub() ShowEditAppointmentForm(apt)))
                If apt.IsOccurrence AndAlso apt.RecurrencePattern IsNot Nothing Then m.Items.Add(MenuItem("Edit &Series", SchedulerMenuItemId.EditSeries, Sub() ShowEditAppointmentForm(apt.RecurrencePattern)))
                If apt.Type = AppointmentType.ChangedOccurrence Then m.Items.Add(MenuItem("&Restore Default State", SchedulerMenuItemId.RestoreOccurrence, Sub() apt.RestoreOccurrence()))
                Dim labels As New SchedulerPopupMenu("&Label As", SchedulerMenuItemId.LabelSubMenu) With {.BeginGroup = True}
                Dim statuses As New SchedulerPopupMenu("&Show Time As", SchedulerMenuItemId.StatusSubMenu)
                If m_Storage IsNot Nothing Then
                    For Each l In m_Storage.Appointments.Labels
                        Dim lab = l
                        Dim li As New DXMenuCheckItem(lab.MenuCaption, Object.Equals(apt.LabelKey, lab.Id))
                        AddHandler li.Click, Sub() ForSelection(Sub(a) a.LabelKey = lab.Id)
                        labels.Items.Add(li)
                    Next
                    For Each s In m_Storage.Appointments.Statuses
                        Dim st = s
                        Dim si As New DXMenuCheckItem(st.MenuCaption, Object.Equals(apt.StatusKey, st.Id))
                        AddHandler si.Click, Sub() ForSelection(Sub(a) a.StatusKey = st.Id)
                        statuses.Items.Add(si)
                    Next
                End If
                m.Items.Add(statuses)
                m.Items.Add(labels)
                Dim del = MenuItem("&Delete", SchedulerMenuItemId.DeleteAppointment, AddressOf DeleteSelectedAppointments)
                del.BeginGroup = True
                m.Items.Add(del)
                Return m
            End If
            Dim menu As New SchedulerPopupMenu(SchedulerMenuItemId.DefaultMenu)
            menu.Items.Add(MenuItem("New Appointment", SchedulerMenuItemId.NewAppointment, Sub() CreateNewAppointment(False, False)))
            menu.Items.Add(MenuItem("New All Day Event", SchedulerMenuItemId.NewAllDayEvent, Sub() CreateNewAppointment(True, False)))
            menu.Items.Add(MenuItem("New Recurring Appointment", SchedulerMenuItemId.NewRecurringAppointment, Sub() CreateNewAppointment(False, True)))
            menu.Items.Add(MenuItem("New Recurring Event", SchedulerMenuItemId.NewRecurringEvent, Sub() CreateNewAppointment(True, True)))
            Dim todayItem = MenuItem("Go to Today", SchedulerMenuItemId.GotoToday, AddressOf GoToToday)
            todayItem.BeginGroup = True
            menu.Items.Add(todayItem)
            If m_ViewType <> SchedulerViewType.Day OrElse DayView.DayCount > 1 Then menu.Items.Add(MenuItem("Go to This Day", SchedulerMenuItemId.GotoThisDay, Sub() GoToDate(m_SelectedInterval.Start, SchedulerViewType.Day)))
            Dim viewMenu As New SchedulerPopupMenu("Change View To", SchedulerMenuItemId.SwitchViewMenu) With {.BeginGroup = True}
            Dim addView = Sub(caption As String, id As SchedulerMenuItemId, t As SchedulerViewType)
                              If Not Views(t).Enabled Then Return
                              viewMenu.Items.Add(New SchedulerMenuItem(caption, id, Sub(s, e) ActiveViewType = t))
                          End Sub
            addView("Day View", SchedulerMenuItemId.SwitchToDayView, SchedulerViewType.Day)
            addView("Work Week View", SchedulerMenuItemId.SwitchToWorkWeekView, SchedulerViewType.WorkWeek)
            addView("Week View", SchedulerMenuItemId.SwitchToWeekView, SchedulerViewType.Week)
            addView("Full Week View", SchedulerMenuItemId.SwitchToFullWeekView, SchedulerViewType.FullWeek)
            addView("Month View", SchedulerMenuItemId.SwitchToMonthView, SchedulerViewType.Month)
            addView("Timeline View", SchedulerMenuItemId.SwitchToTimelineView, SchedulerViewType.Timeline)
            addView("Gantt View", SchedulerMenuItemId.SwitchToGanttView, SchedulerViewType.Gantt)
            menu.Items.Add(viewMenu)
            Return menu
        End Function

        Private Sub ForSelection(a As Action(Of Appointment))
            For Each apt In SelectedAppointments.ToList()
                ' An occurrence changes only itself (it becomes a changed occurrence).
                a(apt)
            Next
            LayoutChanged()
        End Sub

        Private Sub ShowPopupMenu(pt As Point)
            Dim hit = CalcHitInfo(pt, False)
            If hit.HitTest = SchedulerHitTest.None Then Return
            Dim menu = BuildMenu(hit)
            Dim e As New PopupMenuShowingEventArgs(menu, hit)
            RaiseEvent PopupMenuShowing(Me, e)
            If Not e.Visible OrElse e.Menu Is Nothing Then Return
            e.Menu.ShowPopup(Me, pt)
        End Sub
#End Region

#Region "Reminders and printing"
        Private Sub StorageReminderAlert(sender As Object, e As ReminderEventArgs)
            Dim fe As New RemindersFormEventArgs(e.AlertNotifications)
            RaiseEvent RemindersFormShowing(Me, fe)
            If fe.Handled Then Return
            Dim f As New Forms.RemindersForm(Me)
            f.OnReminderAlert(e)
            f.Show(FindForm())
        End Sub

        Public Sub ShowPrintOptionsForm()
            Using f As New Printing.PrintOptionsForm(Me)
                If f.ShowDialog(FindForm()) = DialogResult.OK Then ShowPrintPreview()
            End Using
        End Sub
        Public Sub ShowPrintPreview()
            Using doc = Printing.SchedulerPrinter.CreateDocument(Me), dlg As New XtraPrinting.Preview.PrintPreviewFormEx(doc) With {.Width = 900, .Height = 700}
                dlg.ShowDialog(FindForm())
            End Using
        End Sub
        Public Sub Print()
            Using doc = Printing.SchedulerPrinter.CreateDocument(Me), dlg As New PrintDialog With {.Document = doc, .UseEXDialog = True}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then doc.Print()
            End Using
        End Sub
#End Region
    End Class

    Public Class SchedulerServices
        Friend Sub New(control As SchedulerControl)
            SchedulerState = New SchedulerStateService(control)
            Selection = New SelectionService(control)
        End Sub
        Public ReadOnly Property SchedulerState As SchedulerStateService
        Public ReadOnly Property Selection As SelectionService
    End Class
    Public Class SchedulerStateService
        Private ReadOnly m_Control As SchedulerControl
        Friend Sub New(control As SchedulerControl)
            m_Control = control
        End Sub
        Public ReadOnly Property IsDataRefreshAllowed As Boolean
            Get
                Return Not m_Control.Capture AndAlso Not m_Control.IsUpdateLocked
            End Get
        End Property
    End Class
    Public Class SelectionService
        Private ReadOnly m_Control As SchedulerControl
        Friend Sub New(control As SchedulerControl)
            m_Control = control
        End Sub
        Public ReadOnly Property SelectedResource As Resource
            Get
                Return m_Control.SelectedResource
            End Get
        End Property
        Public ReadOnly Property SelectedInterval As TimeInterval
            Get
                Return m_Control.SelectedInterval
            End Get
        End Property
    End Class

    ' The scheduler's own mouse handling, the service a MouseHandlerServiceWrapper wraps.
    Friend Class DefaultMouseHandlerService
        Implements DevExpress.Services.IMouseHandlerService
        Private ReadOnly m_Control As SchedulerControl
        Public Sub New(control As SchedulerControl)
            m_Control = control
        End Sub
        Public Sub OnMouseDown(e As MouseEventArgs) Implements DevExpress.Services.IMouseHandlerService.OnMouseDown
            m_Control.DefaultMouseDown(e)
        End Sub
        Public Sub OnMouseMove(e As MouseEventArgs) Implements DevExpress.Services.IMouseHandlerService.OnMouseMove
            m_Control.DefaultMouseMove(e)
        End Sub
        Public Sub OnMouseUp(e As MouseEventArgs) Implements DevExpress.Services.IMouseHandlerService.OnMouseUp
            m_Control.DefaultMouseUp(e)
        End Sub
        Public Sub OnMouseWheel(e As MouseEventArgs) Implements DevExpress.Services.IMouseHandlerService.OnMouseWheel
            m_Control.DefaultMouseWheel(e)
        End Sub
    End Class

End Namespace

Namespace DevExpress.Services
    ' Stand-in for DevExpress.Services.IMouseHandlerService and MouseHandlerServiceWrapper, as the scheduler stand-in uses them.
    Public Interface IMouseHandlerService
        Sub OnMouseDown(e As MouseEventArgs)
        Sub OnMouseMove(e As MouseEventArgs)
        Sub OnMouseUp(e As MouseEventArgs)
        Sub OnMouseWheel(e As MouseEventArgs)
    End Interface

    Public Class MouseHandlerServiceWrapper
        Implements IMouseHandlerService
        Private ReadOnly m_Service As IMouseHandlerService
        Public Sub New(service As IMouseHandlerService)
            m_Service = service
        End Sub
        Protected ReadOnly Property Service As IMouseHandlerService
            Get
                Return m_Service
            End Get
        End Property
        Public Overridable Sub OnMouseDown(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseDown
            If m_Service IsNot Nothing Then m_Service.OnMouseDown(e)
        End Sub
        Public Overridable Sub OnMouseMove(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseMove
            If m_Service IsNot Nothing Then m_Service.OnMouseMove(e)
        End Sub
        Public Overridable Sub OnMouseUp(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseUp
            If m_Service IsNot Nothing Then m_Service.OnMouseUp(e)
        End Sub
        Public Overridable Sub OnMouseWheel(e As MouseEventArgs) Implements IMouseHandlerService.OnMouseWheel
            If m_Service IsNot Nothing Then m_Service.OnMouseWheel(e)
        End Sub
    End Class
End Namespace

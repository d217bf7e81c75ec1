' Stand-in for the views and options of DevExpress.XtraScheduler.SchedulerControl (DayView, WorkWeekView, WeekView, MonthView,
' TimelineView, time slots and rulers, OptionsView/Behavior/Customization, work days).
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    ''' <summary>
    ''' Imitates the scheduler's views and option classes. Each view keeps a back reference to its
    ''' SchedulerControl and passes selection, appointment and resource queries to it. Setters that
    ''' change which days are shown call OnVisibleIntervalChanged, and those that change only the
    ''' drawing call LayoutChanged. SchedulerViewRepository creates one view of each kind, with
    ''' WorkWeekView set to five days and FullWeekView to seven, and maps a view type to its view.
    ''' WorkDaysCollection answers work-day and holiday questions from WeekDays flags and a separate
    ''' holiday list.
    ''' </summary>
    Public Enum SchedulerViewType
        Day = 0
        Week = 1
        Month = 2
        Timeline = 3
        WorkWeek = 4
        FullWeek = 5
        Gantt = 6
        Agenda = 7
        Year = 8
    End Enum
    Public Enum SchedulerGroupType
        None = 0
        [Date] = 1
        Resource = 2
    End Enum
    Public Enum NavigationButtonVisibility
        [Default] = 0
        Auto = 1
        Always = 2
        Never = 3
    End Enum
    Public Enum HeaderImageSizeMode
        [Normal] = 0
        StretchImage = 1
        ZoomImage = 2
        CenterImage = 3
    End Enum
    Public Enum ToolTipVisibility
        [Default] = 0
        Always = 1
        Standard = 2
        Never = 3
    End Enum
    Public Enum RecurrentAppointmentAction
        Ask = 0
        Series = 1
        Occurrence = 2
        Cancel = 3
    End Enum
    Public Enum UsedAppointmentType
        None = 0
        Recurring = 1
        NonRecurring = 2
        All = 3
        Custom = 4
    End Enum
    Public Enum AppointmentTimeDisplayType
        Auto = 0
        Clock = 1
        Text = 2
    End Enum
    Public Enum AppointmentTimeVisibility
        Auto = 0
        Always = 1
        Never = 2
    End Enum

    Public Class TimeSlot
        Public Sub New(value As TimeSpan, displayName As String)
            Me.Value = value
            Me.DisplayName = displayName
        End Sub
        Public Property Value As TimeSpan
        Public Property DisplayName As String
        Public Property MenuCaption As String
    End Class
    Public Class TimeSlotCollection
        Inherits Collection(Of TimeSlot)
        Public Overloads Function Add(value As TimeSpan, displayName As String) As TimeSlot
            Dim t As New TimeSlot(value, displayName)
            Add(t)
            Return t
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As TimeSlot)
            If Items.Any(Function(t) t.Value = item.Value) Then Return
            Dim pos = 0
            While pos < Count AndAlso Items(pos).Value > item.Value
                pos += 1
            End While
            MyBase.InsertItem(pos, item)
        End Sub
    End Class

    Public Class TimeRuler
        Public Property Caption As String = ""
        Public Property TimeZoneId As String
        Public Property ShowMinutes As Boolean
        Public Property AlwaysShowTimeDesignator As Boolean
        Public Property UseClientTimeZone As Boolean = True
        Public Property Visible As Boolean = True
    End Class
    Public Class TimeRulerCollection
        Inherits Collection(Of TimeRuler)
    End Class

    Public Class AppointmentDisplayOptions
        Public Property TimeDisplayType As AppointmentTimeDisplayType
        Public Property StartTimeVisibility As AppointmentTimeVisibility
        Public Property EndTimeVisibility As AppointmentTimeVisibility
        Public Property ColumnPadding As New ColumnPadding
        Public Property ShowRecurrence As Boolean = True
        Public Property ShowReminder As Boolean = True
        Public Property AppointmentHeight As Integer
    End Class
    Public Class ColumnPadding
        Public Property Left As Integer = 1
        Public Property Right As Integer = 1
    End Class

    Public MustInherit Class SchedulerViewBase
        Friend Control As SchedulerControl
        Private ReadOnly m_Type As SchedulerViewType
        Private m_ResourcesPerPage As Integer
        Private m_Enabled As Boolean = True

        Friend Sub New(control As SchedulerControl, type As SchedulerViewType)
            Me.Control = control
            m_Type = type
            ViewInfo = New Drawing.SchedulerViewInfoBase(Me)
        End Sub
        Public ReadOnly Property Type As SchedulerViewType
            Get
                Return m_Type
            End Get
        End Property
        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
            End Set
        End Property
        Public Property ResourcesPerPage As Integer
            Get
                Return m_ResourcesPerPage
            End Get
            Set(value As Integer)
                m_ResourcesPerPage = Math.Max(0, value)
                Control.LayoutChanged()
            End Set
        End Property
        Public Property NavigationButtonVisibility As NavigationButtonVisibility
        Public Property DisplayName As String
        Public Property MenuCaption As String
        Public Property ShowMoreButtons As Boolean = True
        Public ReadOnly Property AppointmentDisplayOptions As New AppointmentDisplayOptions
        Public ReadOnly Property ViewInfo As Drawing.SchedulerViewInfoBase

        Public Function GetVisibleIntervals() As TimeIntervalCollection
            Dim c As TimeIntervalCollection
            Select Case m_Type
                Case SchedulerViewType.Week, SchedulerViewType.Month
                    c = New WeekIntervalCollection
                Case SchedulerViewType.Timeline, SchedulerViewType.Gantt
                    c = New TimeScaleIntervalCollection
                Case Else
                    c = New DayIntervalCollection
            End Select
            For Each d In Control.VisibleDays(Me)
                c.Add(New TimeInterval(d, d.AddDays(1)))
            Next
            Return c
        End Function
        Public ReadOnly Property SelectedInterval As TimeInterval
            Get
                Return Control.SelectedInterval
            End Get
        End Property
        Public ReadOnly Property SelectedResource As Resource
            Get
                Return Control.SelectedResource
            End Get
        End Property
        Public Sub SetSelection(interval As TimeInterval, resource As Resource)
            Control.SetSelection(interval, resource)
        End Sub
        Public Sub SelectAppointment(apt As Appointment)
            Control.SelectAppointment(apt, Nothing)
        End Sub
        Public Sub SelectAppointment(apt As Appointment, resource As Resource)
            Control.SelectAppointment(apt, resource)
        End Sub
        Public Sub AddAppointmentSelection(apt As Appointment)
            If Not Control.SelectedAppointments.Contains(apt) Then Control.SelectedAppointments.Add(apt)
            Control.Invalidate()
        End Sub
        Public Function GetAppointments() As AppointmentBaseCollection
            If Control.Storage Is Nothing Then Return New AppointmentBaseCollection
            Return Control.Storage.GetAppointments(GetVisibleIntervals())
        End Function
        Public Function GetResources() As ResourceBaseCollection
            Dim c As New ResourceBaseCollection
            c.AddRange(Control.VisibleResources())
            Return c
        End Function
        Public Sub LayoutChanged()
            Control.LayoutChanged()
        End Sub
    End Class

    Public Class DayView
        Inherits SchedulerViewBase
        Private m_DayCount As Integer = 1
        Private m_TimeScale As TimeSpan = TimeSpan.FromMinutes(30)
        Private m_TopRowTime As TimeSpan = TimeSpan.FromHours(8)

        Friend Sub New(control As SchedulerControl)
            Me.New(control, SchedulerViewType.Day)
        End Sub
        Friend Sub New(control As SchedulerControl, type As SchedulerViewType)
            MyBase.New(control, type)
            For Each m In {60, 30, 15, 10, 6, 5}
                TimeSlots.Add(TimeSpan.FromMinutes(m), m & " Minutes")
            Next
        End Sub
        Public Property DayCount As Integer
            Get
                Return m_DayCount
            End Get
            Set(value As Integer)
                If value < 1 Then value = 1
                If value = m_DayCount Then Return
                m_DayCount = value
                Control.OnVisibleIntervalChanged()
            End Set
        End Property
        Public Property TimeScale As TimeSpan
            Get
                Return m_TimeScale
            End Get
            Set(value As TimeSpan)
                If value <= TimeSpan.Zero Then Return
                m_TimeScale = value
                Control.LayoutChanged()
            End Set
        End Property
        Public Property TopRowTime As TimeSpan
            Get
                Return m_TopRowTime
            End Get
            Set(value As TimeSpan)
                If value < TimeSpan.Zero Then value = TimeSpan.Zero
                If value >= TimeSpan.FromDays(1) Then value = TimeSpan.FromDays(1) - m_TimeScale
                m_TopRowTime = value
                Control.LayoutChanged()
            End Set
        End Property
        Public ReadOnly Property TimeSlots As New TimeSlotCollection
        Public ReadOnly Property TimeRulers As New TimeRulerCollection
        Public Property WorkTime As TimeOfDayInterval = New WorkTimeInterval()
        Public Property ShowWorkTimeOnly As Boolean
        Public Property ShowDayHeaders As Boolean = True
        Public Property ShowAllDayArea As Boolean = True
        Public Property VisibleTime As TimeOfDayInterval = New TimeOfDayInterval()
    End Class

    Public Class WorkWeekView
        Inherits DayView
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.WorkWeek)
        End Sub
    End Class

    Public Class FullWeekView
        Inherits DayView
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.FullWeek)
            Enabled = False
        End Sub
    End Class

    Public Class WeekView
        Inherits SchedulerViewBase
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.Week)
        End Sub
    End Class

    Public Class MonthView
        Inherits SchedulerViewBase
        Private m_WeekCount As Integer = 5
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.Month)
        End Sub
        Public Property WeekCount As Integer
            Get
                Return m_WeekCount
            End Get
            Set(value As Integer)
                m_WeekCount = Math.Max(1, value)
                Control.OnVisibleIntervalChanged()
            End Set
        End Property
        Public Property CompressWeekend As Boolean = True
    End Class

    Public Class TimelineView
        Inherits SchedulerViewBase
        Private m_IntervalCount As Integer = 10
        Friend Sub New(control As SchedulerControl)
            Me.New(control, SchedulerViewType.Timeline)
        End Sub
        Friend Sub New(control As SchedulerControl, type As SchedulerViewType)
            MyBase.New(control, type)
        End Sub
        Public Property IntervalCount As Integer
            Get
                Return m_IntervalCount
            End Get
            Set(value As Integer)
                m_IntervalCount = Math.Max(1, value)
                Control.OnVisibleIntervalChanged()
            End Set
        End Property
        Public Property WorkTime As TimeOfDayInterval = New WorkTimeInterval()
        Private m_ScaleWidth As Integer
        ' The width of a column in pixels; 0: the columns share the width of the control.
        Friend Property ScaleWidth As Integer
            Get
                Return m_ScaleWidth
            End Get
            Set(value As Integer)
                m_ScaleWidth = Math.Max(0, value)
                Control.LayoutChanged()
            End Set
        End Property
    End Class

    Public Class GanttView
        Inherits TimelineView
        Friend Sub New(control As SchedulerControl)
            MyBase.New(control, SchedulerViewType.Gantt)
            Enabled = False
        End Sub
    End Class

    Public Class SchedulerViewRepository
        Friend Sub New(c As SchedulerControl)
            DayView = New DayView(c)
            WorkWeekView = New WorkWeekView(c)
            WorkWeekView.DayCount = 5
            FullWeekView = New FullWeekView(c)
            FullWeekView.DayCount = 7
            WeekView = New WeekView(c)
            MonthView = New MonthView(c)
            TimelineView = New TimelineView(c)
            GanttView = New GanttView(c)
        End Sub
        Public ReadOnly Property DayView As DayView
        Public ReadOnly Property WorkWeekView As WorkWeekView
        Public ReadOnly Property FullWeekView As FullWeekView
        Public ReadOnly Property WeekView As WeekView
        Public ReadOnly Property MonthView As MonthView
        Public ReadOnly Property TimelineView As TimelineView
        Public ReadOnly Property GanttView As GanttView
        Default Public ReadOnly Property Item(type As SchedulerViewType) As SchedulerViewBase
            Get
                Select Case type
                    Case SchedulerViewType.WorkWeek : Return WorkWeekView
                    Case SchedulerViewType.FullWeek : Return FullWeekView
                    Case SchedulerViewType.Week : Return WeekView
                    Case SchedulerViewType.Month : Return MonthView
                    Case SchedulerViewType.Timeline : Return TimelineView
                    Case SchedulerViewType.Gantt : Return GanttView
                    Case Else : Return DayView
                End Select
            End Get
        End Property
    End Class

    Public Class WorkDaysCollection
        Inherits Collection(Of WeekDays)
        Friend Changed As Action
        Public Sub New()
            Add(WeekDays.WorkDays)
        End Sub
        ''' <summary>
        ''' BeginUpdate does nothing in this stub, and Changed fires only from EndUpdate, so adding
        ''' or removing items without the pair notifies no one. DevExpress instead reports each
        ''' change made outside an update block.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub
        Public Sub EndUpdate()
            If Changed IsNot Nothing Then Changed()
        End Sub
        ''' <summary>
        ''' Holidays go into a separate list here, not into the items, so Count and enumeration show
        ''' only the WeekDays entries. DevExpress keeps holidays in the same work-day collection as
        ''' the week-day entries.
        ''' </summary>
        Public Overloads Sub Add(holiday As DevExpress.Schedule.Holiday)
            Holidays.Add(holiday)
        End Sub
        Public ReadOnly Property Holidays As New List(Of DevExpress.Schedule.Holiday)
        Public Function IsHoliday(d As Date) As Boolean
            Return Holidays.Any(Function(h) h.Date.Date = d.Date)
        End Function
        Public Function IsWorkDay(d As Date) As Boolean
            If Holidays.Any(Function(h) h.Date.Date = d.Date) Then Return False
            Dim wd = RecurrenceInfo.DayToWeekDays(d.DayOfWeek)
            Return Items.Any(Function(w) (w And wd) <> 0)
        End Function
        Public Function GetWeekDays() As WeekDays
            Dim r As WeekDays = 0
            For Each w In Items
                r = r Or w
            Next
            Return r
        End Function
        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            Holidays.Clear()
        End Sub
    End Class

    Public Class NavigationButtonOptions
        Public Property Visibility As NavigationButtonVisibility
    End Class
    Public Class ResourceHeaderOptions
        Public Property ImageSize As Size = New Size(0, 0)
        Public Property ImageSizeMode As HeaderImageSizeMode
        Public Property Height As Integer
    End Class
    Public Class SchedulerOptionsView
        Public Property FirstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.System
        Public ReadOnly Property NavigationButtons As New NavigationButtonOptions
        Public ReadOnly Property ResourceHeaders As New ResourceHeaderOptions
        Public Property ToolTipVisibility As ToolTipVisibility
        Public Property EnableAnimation As Boolean = True
        Public Property ShowOnlyResourceAppointments As Boolean
    End Class
    Public Class SchedulerOptionsBehavior
        Public Property RecurrentAppointmentEditAction As RecurrentAppointmentAction = RecurrentAppointmentAction.Ask
        Public Property RecurrentAppointmentDeleteAction As RecurrentAppointmentAction = RecurrentAppointmentAction.Ask
        Public Property SelectOnRightClick As Boolean
        Public Property ClientTimeZoneId As String
        Public Property MouseWheelScrollAction As Integer
    End Class
    Public Class SchedulerOptionsCustomization
        Public Property AllowAppointmentCopy As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentCreate As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentDelete As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentDrag As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentDragBetweenResources As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentEdit As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentResize As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowAppointmentMultiSelect As Boolean = True
        Public Property AllowInplaceEditor As UsedAppointmentType = UsedAppointmentType.All
        Public Property AllowDisplayAppointmentFlyout As Boolean = True
        Public Property AllowDisplayAppointmentForm As Integer
    End Class

    Public Class DateNavigationBarOptions
        Friend Changed As Action
        Private m_Visible As Boolean = True
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                If Changed IsNot Nothing Then Changed()
            End Set
        End Property
    End Class

    Public Class SchedulerColorSchema
        Public Property Cell As Color
        Public Property CellLight As Color
        Public Property CellBorder As Color
        Public Property CellBorderDark As Color
        Public Property CellLightBorder As Color
        Public Property CellLightBorderDark As Color
    End Class
    Public Class SchedulerColorSchemaCollection
        Inherits Collection(Of SchedulerColorSchema)
        Public Sub AddRange(items As IEnumerable(Of SchedulerColorSchema))
            If items Is Nothing Then Return
            For Each i In items.ToList()
                Add(i)
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.Schedule
    Public Class Holiday
        Public Sub New([date] As Date, displayName As String)
            Me.Date = [date]
            Me.DisplayName = displayName
        End Sub
        Public Property [Date] As Date
        Public Property DisplayName As String
    End Class
End Namespace

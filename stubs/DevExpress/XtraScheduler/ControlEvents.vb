' Stand-in for the SchedulerControl event arguments of DevExpress.XtraScheduler, and its popup menus (SchedulerPopupMenu, SchedulerMenuItem).
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraScheduler.Drawing

Namespace DevExpress.XtraScheduler

    Public Class AppointmentFormEventArgs
        Inherits EventArgs
        Public Sub New(apt As Appointment)
            Appointment = apt
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property Handled As Boolean
        Public Property OpenRecurrenceForm As Boolean
        Public Property [ReadOnly] As Boolean
        Public Property DialogResult As DialogResult = DialogResult.None
    End Class
    Public Delegate Sub AppointmentFormEventHandler(sender As Object, e As AppointmentFormEventArgs)

    Public Class AppointmentOperationEventArgs
        Inherits EventArgs
        Public Sub New(apt As Appointment)
            Appointment = apt
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property Allow As Boolean = True
        Public Property Recurring As Boolean
    End Class
    Public Delegate Sub AppointmentOperationEventHandler(sender As Object, e As AppointmentOperationEventArgs)

    Public Class AppointmentDragEventArgs
        Inherits EventArgs
        Public Sub New(source As Appointment, edited As Appointment, hitInterval As TimeInterval, hitResource As Resource)
            SourceAppointment = source
            EditedAppointment = edited
            Me.HitInterval = hitInterval
            Me.HitResource = hitResource
        End Sub
        Public ReadOnly Property SourceAppointment As Appointment
        Public ReadOnly Property EditedAppointment As Appointment
        Public ReadOnly Property HitInterval As TimeInterval
        Public ReadOnly Property HitResource As Resource
        Public Property Allow As Boolean = True
        Public Property Handled As Boolean
        Public Property CopyEffect As Boolean
    End Class
    Public Delegate Sub AppointmentDragEventHandler(sender As Object, e As AppointmentDragEventArgs)

    Public Enum ResizedSide
        AtStartTime = 0
        AtEndTime = 1
    End Enum
    Public Class AppointmentResizeEventArgs
        Inherits EventArgs
        Public Sub New(source As Appointment, edited As Appointment, hitInterval As TimeInterval, hitResource As Resource, side As ResizedSide)
            SourceAppointment = source
            EditedAppointment = edited
            Me.HitInterval = hitInterval
            Me.HitResource = hitResource
            ResizedSide = side
        End Sub
        Public ReadOnly Property SourceAppointment As Appointment
        Public ReadOnly Property EditedAppointment As Appointment
        Public ReadOnly Property HitInterval As TimeInterval
        Public ReadOnly Property HitResource As Resource
        Public ReadOnly Property ResizedSide As ResizedSide
        Public Property Allow As Boolean = True
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub AppointmentResizeEventHandler(sender As Object, e As AppointmentResizeEventArgs)

    ' The data of an appointment dragged out of the scheduler.
    Public Class SchedulerDragData
        Public Sub New(apt As Appointment)
            PrimaryAppointment = apt
            Appointments.Add(apt)
        End Sub
        Public ReadOnly Property PrimaryAppointment As Appointment
        Public ReadOnly Property Appointments As New AppointmentBaseCollection
    End Class

    Public Class CustomDrawObjectEventArgs
        Inherits EventArgs
        Private ReadOnly m_DrawDefault As Action
        Public Sub New(objectInfo As Object, bounds As Rectangle, graphics As Graphics, drawDefault As Action)
            Me.ObjectInfo = objectInfo
            Me.Bounds = bounds
            Me.Graphics = graphics
            m_DrawDefault = drawDefault
            Cache = New DevExpress.Utils.Drawing.GraphicsCache(graphics)
        End Sub
        Public ReadOnly Property ObjectInfo As Object
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Cache As DevExpress.Utils.Drawing.GraphicsCache
        Public Property Handled As Boolean
        Friend DefaultDrawn As Boolean
        Public Sub DrawDefault()
            If DefaultDrawn Then Return
            DefaultDrawn = True
            If m_DrawDefault IsNot Nothing Then m_DrawDefault()
        End Sub
    End Class
    Public Delegate Sub CustomDrawObjectEventHandler(sender As Object, e As CustomDrawObjectEventArgs)

    Public Class WorkTimeIntervalCollection
        Inherits System.Collections.ObjectModel.Collection(Of TimeOfDayInterval)
    End Class
    Public Class QueryWorkTimeEventArgs
        Inherits EventArgs
        Public Sub New(interval As TimeInterval, resource As Resource)
            Me.Interval = interval
            Me.Resource = resource
        End Sub
        Public ReadOnly Property Interval As TimeInterval
        Public ReadOnly Property Resource As Resource
        Public ReadOnly Property WorkTimes As New WorkTimeIntervalCollection
        Public Property WorkTime As TimeOfDayInterval
    End Class
    Public Delegate Sub QueryWorkTimeEventHandler(sender As Object, e As QueryWorkTimeEventArgs)

    Public Class RemindersFormEventArgs
        Inherits EventArgs
        Public Sub New(alerts As ReminderAlertNotificationCollection)
            AlertNotifications = alerts
        End Sub
        Public ReadOnly Property AlertNotifications As ReminderAlertNotificationCollection
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RemindersFormEventHandler(sender As Object, e As RemindersFormEventArgs)

    Public Class PopupMenuShowingEventArgs
        Inherits EventArgs
        Public Sub New(menu As SchedulerPopupMenu, hitInfo As SchedulerHitInfo)
            Me.Menu = menu
            Me.HitInfo = hitInfo
        End Sub
        Public Property Menu As SchedulerPopupMenu
        Public ReadOnly Property HitInfo As SchedulerHitInfo
        Public Property Visible As Boolean = True
    End Class
    Public Delegate Sub PopupMenuShowingEventHandler(sender As Object, e As PopupMenuShowingEventArgs)

    Public Class InplaceEditorEventArgs
        Inherits EventArgs
        Public Sub New(apt As Appointment)
            Appointment = apt
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub InplaceEditorEventHandler(sender As Object, e As InplaceEditorEventArgs)

    Public Class AppointmentDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(viewInfo As AppointmentViewInfo, text As String, description As String)
            Me.ViewInfo = viewInfo
            Me.Text = text
            Me.Description = description
        End Sub
        Public ReadOnly Property ViewInfo As AppointmentViewInfo
        Public ReadOnly Property Appointment As Appointment
            Get
                Return ViewInfo.Appointment
            End Get
        End Property
        Public Property Text As String
        Public Property Description As String
    End Class
    Public Delegate Sub AppointmentDisplayTextEventHandler(sender As Object, e As AppointmentDisplayTextEventArgs)

    Public Class AppointmentViewInfoCustomizingEventArgs
        Inherits EventArgs
        Public Sub New(viewInfo As AppointmentViewInfo)
            Me.ViewInfo = viewInfo
        End Sub
        Public ReadOnly Property ViewInfo As AppointmentViewInfo
    End Class
    Public Delegate Sub AppointmentViewInfoCustomizingEventHandler(sender As Object, e As AppointmentViewInfoCustomizingEventArgs)

    Public Enum SchedulerMenuItemId
        Custom = 0
        DefaultMenu
        AppointmentMenu
        RulerMenu
        ResourceHeaderMenu
        OpenAppointment
        PrintAppointment
        DeleteAppointment
        EditSeries
        RestoreOccurrence
        NewAppointment
        NewAllDayEvent
        NewRecurringAppointment
        NewRecurringEvent
        GotoThisDay
        GotoToday
        GotoDate
        SwitchViewMenu
        SwitchToDayView
        SwitchToWorkWeekView
        SwitchToWeekView
        SwitchToFullWeekView
        SwitchToMonthView
        SwitchToTimelineView
        SwitchToGanttView
        LabelSubMenu
        StatusSubMenu
        AppointmentDragMenu
        AppointmentDragMove
        AppointmentDragCopy
        AppointmentDragCancel
        SplitAppointment
        OtherSettings
    End Enum

    Public Class SchedulerMenuItem
        Inherits DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String, click As EventHandler)
            MyBase.New(caption, click)
        End Sub
        Public Sub New(caption As String, id As SchedulerMenuItemId, click As EventHandler)
            MyBase.New(caption, click)
            Me.Id = id
        End Sub
        Public Property Id As SchedulerMenuItemId
    End Class

    Public Class SchedulerPopupMenu
        Inherits DXPopupMenu
        Public Sub New()
        End Sub
        Public Sub New(id As SchedulerMenuItemId)
            Me.Id = id
        End Sub
        Public Sub New(caption As String, id As SchedulerMenuItemId)
            MyBase.New(caption)
            Me.Id = id
        End Sub
        Public Property Id As SchedulerMenuItemId

        Public Function GetPopupMenuById(id As SchedulerMenuItemId) As SchedulerPopupMenu
            If Me.Id = id Then Return Me
            For Each mi In Items
                Dim sub_ = TryCast(mi, SchedulerPopupMenu)
                If sub_ Is Nothing Then Continue For
                Dim r = sub_.GetPopupMenuById(id)
                If r IsNot Nothing Then Return r
            Next
            Return Nothing
        End Function
        Public Function GetMenuItemById(id As SchedulerMenuItemId) As SchedulerMenuItem
            For Each mi In Items
                Dim item = TryCast(mi, SchedulerMenuItem)
                If item IsNot Nothing AndAlso item.Id = id Then Return item
                Dim sub_ = TryCast(mi, SchedulerPopupMenu)
                If sub_ IsNot Nothing Then
                    Dim r = sub_.GetMenuItemById(id)
                    If r IsNot Nothing Then Return r
                End If
            Next
            Return Nothing
        End Function
        Public Function RemoveMenuItem(id As SchedulerMenuItemId) As Boolean
            For i = Items.Count - 1 To 0 Step -1
                Dim mi = Items(i)
                If (TypeOf mi Is SchedulerMenuItem AndAlso CType(mi, SchedulerMenuItem).Id = id) OrElse (TypeOf mi Is SchedulerPopupMenu AndAlso CType(mi, SchedulerPopupMenu).Id = id) Then
                    Items.RemoveAt(i)
                    Return True
                End If
                If TypeOf mi Is SchedulerPopupMenu AndAlso CType(mi, SchedulerPopupMenu).RemoveMenuItem(id) Then Return True
            Next
            Return False
        End Function
    End Class

End Namespace

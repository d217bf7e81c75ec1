' Stand-in for DevExpress.XtraScheduler.Drawing: the cells, headers and appointment boxes the scheduler stand-in lays out, and hit testing.
Imports DevExpress.Utils

Namespace DevExpress.XtraScheduler.Drawing

    Public Enum SchedulerHitTest
        None = 0
        Cell = 1
        AllDayArea = 2
        AppointmentContent = 3
        AppointmentResizingTopEdge = 4
        AppointmentResizingBottomEdge = 5
        DayHeader = 6
        ResourceHeader = 7
        Ruler = 8
        Undefined = 9
    End Enum

    Public Class SchedulerViewInfoBase
        Private ReadOnly m_View As SchedulerViewBase
        Friend Sub New(view As SchedulerViewBase)
            m_View = view
        End Sub
        Public ReadOnly Property View As SchedulerViewBase
            Get
                Return m_View
            End Get
        End Property
        Public Function CalcHitInfo(pt As Point, layoutOnly As Boolean) As SchedulerHitInfo
            Return m_View.Control.CalcHitInfo(pt, layoutOnly)
        End Function
    End Class

    Public Class SchedulerViewCellBaseInfo
        Public Property Bounds As Rectangle
        Public Property Interval As TimeInterval = TimeInterval.Empty
        Public Property Resource As Resource = ResourceEmpty.Resource
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property ToolTipText As String = ""
        Public Property Caption As String = ""
        Public Property State As DevExpress.Utils.Drawing.ObjectState
    End Class

    Public Class SelectableIntervalViewInfo
        Inherits SchedulerViewCellBaseInfo
        Public Property Selected As Boolean
    End Class

    Public Class SchedulerViewCellBase
        Inherits SelectableIntervalViewInfo
    End Class

    Public Class TimeCell
        Inherits SchedulerViewCellBase
        Public Property IsWorkTime As Boolean
        Public Property AllDay As Boolean
        Public ReadOnly Property [Date] As Date
            Get
                Return Interval.Start.Date
            End Get
        End Property
    End Class

    Public Class SingleWeekCellBase
        Inherits TimeCell
    End Class
    Public Class MonthSingleWeekCell
        Inherits SingleWeekCellBase
    End Class
    Public Class VerticalSingleWeekCell
        Inherits SingleWeekCellBase
    End Class

    Public Class SchedulerHeader
        Inherits SchedulerViewCellBaseInfo
    End Class
    Public Class DayHeader
        Inherits SchedulerHeader
    End Class
    Public Class ResourceHeader
        Inherits SchedulerHeader
    End Class

    Public Class AppointmentViewInfo
        Inherits SelectableIntervalViewInfo
        Public Sub New(apt As Appointment)
            Appointment = apt
        End Sub
        Public ReadOnly Property Appointment As Appointment
        Public Property DisplayText As String = ""
        Public Property Description As String = ""
    End Class

    Public Class SchedulerHitInfo
        Public Sub New(hitTest As SchedulerHitTest, viewInfo As SelectableIntervalViewInfo, hitPoint As Point)
            Me.HitTest = hitTest
            Me.ViewInfo = viewInfo
            Me.HitPoint = hitPoint
        End Sub
        Public ReadOnly Property HitTest As SchedulerHitTest
        Public ReadOnly Property ViewInfo As SelectableIntervalViewInfo
        Public ReadOnly Property HitPoint As Point
        Public Property Appointment As AppointmentViewInfo
        Public ReadOnly Property HitObject As Object
            Get
                If Appointment IsNot Nothing Then Return Appointment
                Return ViewInfo
            End Get
        End Property
        Public Shared ReadOnly Property None As SchedulerHitInfo
            Get
                Return New SchedulerHitInfo(SchedulerHitTest.None, New SelectableIntervalViewInfo(), Point.Empty)
            End Get
        End Property
    End Class

End Namespace

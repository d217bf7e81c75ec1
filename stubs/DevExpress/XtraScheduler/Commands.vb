' Stand-in for DevExpress.XtraScheduler.Commands and the menu builder of the scheduler: commands that act on a SchedulerControl.
Imports DevExpress.Utils.Menu

Namespace DevExpress.XtraScheduler.Commands

    Public MustInherit Class SchedulerCommand
        Protected Sub New(control As SchedulerControl)
            Me.Control = control
        End Sub
        Public ReadOnly Property Control As SchedulerControl
        Public Overridable ReadOnly Property Caption As String
            Get
                Return Me.GetType().Name
            End Get
        End Property
        Public MustOverride Sub Execute()
    End Class

    Public Class ChangeViewCommand
        Public Shared ReadOnly Property MenuCaption As String
            Get
                Return "Change View To"
            End Get
        End Property
        Public Shared ReadOnly Property ImageName As String
            Get
                Return "ChangeView"
            End Get
        End Property
    End Class

    Public Class ChangeViewFromListCommand
        Inherits SchedulerCommand
        Public Sub New(control As SchedulerControl)
            MyBase.New(control)
        End Sub
        Public Property ViewType As SchedulerViewType
        Public Overrides ReadOnly Property Caption As String
            Get
                Return ViewType.ToString() & " View"
            End Get
        End Property
        Public Overrides Sub Execute()
            Control.ActiveViewType = ViewType
        End Sub
    End Class

    ' Splits the selected appointment in two: at the selected time when it lies inside it, else in the middle (on the time scale).
    Public Class SplitAppointmentOperationCommand
        Inherits SchedulerCommand
        Public Sub New(control As SchedulerControl)
            MyBase.New(control)
        End Sub
        Public Overrides ReadOnly Property Caption As String
            Get
                Return "Split"
            End Get
        End Property
        Public Overrides Sub Execute()
            If Control.Storage Is Nothing OrElse Control.SelectedAppointments.Count = 0 Then Return
            Dim apt = Control.SelectedAppointments(0)
            Dim at = Control.SelectedInterval.Start
            If at <= apt.Start OrElse at >= apt.End Then
                Dim dv = TryCast(Control.ActiveView, DayView)
                Dim scale = If(dv Is Nothing, TimeSpan.FromMinutes(30), dv.TimeScale)
                at = apt.Start + TimeSpan.FromTicks(((apt.Duration.Ticks \ 2) \ scale.Ticks) * scale.Ticks)
                If at <= apt.Start OrElse at >= apt.End Then Return
            End If
            Dim second = apt.Copy()
            second.IsCopy = False
            If second.IsOccurrence OrElse second.IsException Then second.SetOccurrence(Nothing, -1, AppointmentType.Normal)
            second.CustomFields.SetSilently("ID", Nothing)
            second.SetValuesSilently(at, apt.End)
            apt.End = at
            Control.Storage.Appointments.Add(second)
        End Sub
    End Class

    Public Class SchedulerMenuItemCommandWinAdapter
        Private ReadOnly m_Command As SchedulerCommand
        Public Sub New(command As SchedulerCommand)
            m_Command = command
        End Sub
        Public Function CreateMenuItem(priority As DXMenuItemPriority) As DXMenuItem
            ' The priority argument is ignored in this stub, so the item keeps its default
            ' priority; the DevExpress adapter applies it to the new menu item.
            Return New SchedulerMenuItem(m_Command.Caption, Sub(s, e) m_Command.Execute())
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraScheduler

    Public Class SchedulerMenuBuilder
        Public Sub New(control As SchedulerControl)
            Me.Control = control
        End Sub
        Protected ReadOnly Property Control As SchedulerControl
        Protected Function CreateSubMenuItem(caption As String, imageName As String) As DXSubMenuItem
            Return New DXSubMenuItem(caption)
        End Function
        ' A check item for each resource of the storage: unchecking one hides it in the scheduler.
        Protected Sub FillResourcesPopupMenu(e As PopupMenuShowingEventArgs)
            If Control.Storage Is Nothing Then Return
            For Each r In Control.Storage.Resources.Items
                Dim res = r
                Dim item As New DXMenuCheckItem(res.Caption, res.Visible)
                AddHandler item.CheckedChanged, Sub()
                                                    res.Visible = item.Checked
                                                    Control.Refresh()
                                                End Sub
                e.Menu.Items.Add(item)
            Next
        End Sub
        Protected Function CreateMenuItem(command As Commands.SchedulerCommand) As DXMenuItem
            Return New Commands.SchedulerMenuItemCommandWinAdapter(command).CreateMenuItem(DXMenuItemPriority.Normal)
        End Function
    End Class

End Namespace

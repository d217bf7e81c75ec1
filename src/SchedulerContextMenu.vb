' Customizes the scheduler's right-click menus by handling its PopupMenuShowing event, which the
' constructor subscribes to. The handler branches on the menu Id. Appointment and quick-selection
' menus gain a view-switching submenu, and resource menus go to FillResourcesPopupMenu. The
' time-ruler menu is kept only for DayView, and every other menu is hidden.
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraScheduler.Commands

Public Class SchedulerContextMenu
    Inherits SchedulerMenuBuilder

    Dim dxScheduler As SchedulerControl

    Public Sub New(ByVal dxScheduler As SchedulerControl)
        MyBase.New(dxScheduler)
        Me.dxScheduler = dxScheduler

        AddHandler dxScheduler.PopupMenuShowing, AddressOf Me.OnObjectPopupMenuShowing

    End Sub

    Private Sub OnObjectPopupMenuShowing(ByVal sender As Object, ByVal e As DevExpress.XtraScheduler.PopupMenuShowingEventArgs)
        ' Ids are matched as exact strings, and an unlisted Id falls to Case Else, which hides its
        ' menu.
        Select Case e.Menu.Id
            Case "XtraSchedulerAppointmentContextMenu"
                FillObjectPopupMenu(e)
            Case "XtraSchedulerQuickSelectionMenu"
                FillQuickSelectionPopupMenu(e)
            Case "XtraSchedulerResourceHeaderContextMenu"
                FillResourcesPopupMenu(e)

            Case "XtraSchedulerGroupButtonsContextMenu"
                FillResourcesPopupMenu(e)
            Case "XtraSchedulerTimeRulersContextMenu"
                ' TypeOf also matches views whose class derives from DayView, and any other view
                ' hides the time-ruler menu.
                If TypeOf dxScheduler.ActiveView Is DayView Then
                    FillTimeRulersPopupMenu(e)
                Else
                    e.Visible = False
                End If
            Case Else
                e.Visible = False
        End Select
    End Sub

    Private Sub FillQuickSelectionPopupMenu(ByVal e As PopupMenuShowingEventArgs)
        AddViewsMenuItem(e.Menu)
    End Sub

    Private Sub FillObjectPopupMenu(ByVal e As PopupMenuShowingEventArgs)
        AddViewsMenuItem(e.Menu)
    End Sub

    Private Sub FillTimeRulersPopupMenu(ByVal e As PopupMenuShowingEventArgs)
    End Sub
    Private Sub AddViewsMenuItem(ByVal menu As DXPopupMenu)
        ' The submenu takes its caption and image from ChangeViewCommand and lists Day, Work Week
        ' and Week, then a group break, then Month.
        Dim views As DXSubMenuItem = CreateSubMenuItem(ChangeViewCommand.MenuCaption, ChangeViewCommand.ImageName)

        CreateViewMenuItem(views.Items, SchedulerViewType.Day)
        CreateViewMenuItem(views.Items, SchedulerViewType.WorkWeek)
        CreateViewMenuItem(views.Items, SchedulerViewType.Week)

        views.Items.Add(New DXMenuItemBeginGroup())
        CreateViewMenuItem(views.Items, SchedulerViewType.Month)
        menu.Items.Add(views)
    End Sub


    Private Sub CreateViewMenuItem(ByVal items As DXMenuItemCollection, ByVal viewType As SchedulerViewType)
        ' A new command is made for each item, so each one keeps its own ViewType, and
        ' CreateMenuItem from the base builder turns it into the menu entry.
        Dim command As ChangeViewFromListCommand = New ChangeViewFromListCommand(dxScheduler)
        command.ViewType = viewType
        items.Add(CreateMenuItem(command))
    End Sub
End Class

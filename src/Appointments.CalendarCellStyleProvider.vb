' Paints holiday days red in a scheduler date navigator, reading the holidays from the work-day
' settings of the scheduler control linked to that navigator. The Appointments part only declares
' two delegate signatures. The provider keeps the navigator given at construction, and the
' calendar calls UpdateAppearance once per drawn cell.
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports Torritix.Common.Bll
Imports Torritix.Data
Imports Torritix.Communication.Appointments
Imports Torritix.Communication.Reminders
Imports Torritix.Controls
Imports Torritix.Journal
Imports Torritix.Roster.OnlineExam
Imports Torritix.YellowPages
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler.Drawing

Partial Public Class Appointments
    Inherits BaseForm
    Implements IPVForm

    Public Delegate Sub PhoneSearchCallback(pResult As Object)

    Private Delegate Sub ReloadDelegate(pAppointments As IList(Of Appointment))

End Class

    Public Class CalendarCellStyleProvider
        Implements ICalendarCellStyleProvider

        ''' <summary>
        ''' Set only in the constructor. Every UpdateAppearance call reads SchedulerControl through
        ''' it, so the navigator must already be bound to a scheduler when cells are drawn.
        ''' </summary>
        Private dateNavigator As DevExpress.XtraScheduler.DateNavigator

        Public Sub New(calendar As DevExpress.XtraScheduler.DateNavigator)
            dateNavigator = calendar
        End Sub

        Public Sub UpdateAppearance(cell As DevExpress.XtraEditors.Controls.CalendarCellStyle) Implements DevExpress.XtraEditors.Controls.ICalendarCellStyleProvider.UpdateAppearance
            ' Read again for each cell, so holidays added to the scheduler later are shown without
            ' rebuilding the provider.
            Dim workDays As WorkDaysCollection = (dateNavigator.SchedulerControl.WorkDays)

            ' Cells that are not holidays keep their default appearance unchanged.
            If workDays.IsHoliday(cell.Date) Then
                ' Selected holiday cells get the darker silver background so the selection stays
                ' visible. All other states use gainsboro, and the text is red either way.
                Select Case cell.State
                    Case DevExpress.Utils.Drawing.ObjectState.Selected
                        cell.Appearance.ForeColor = Color.Red
                        cell.Appearance.BackColor = Color.Silver
                    Case Else
                        cell.Appearance.ForeColor = Color.Red
                        cell.Appearance.BackColor = Color.Gainsboro
                End Select

            End If
        End Sub
    End Class

Imports DevExpress.XtraScheduler
Imports Torritix.Data

' The appointment editor as the program opens it: the Appointments screen's scheduler raises
' EditAppointmentFormShowing, whose handler shows CustomerAppointmentEditForm modally. While it is open the test acts
' on it (calls its handlers); message boxes that open meanwhile are recorded and answered.
Class EditFormFixture

    Public ReadOnly Screen As Appointments
    Public ReadOnly Scheduler As SchedulerControl
    Public ReadOnly FunctionID As Integer
    ''' <summary>The texts of the message boxes shown during the last Edit.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>How message boxes are answered.</summary>
    Public Answer As DialogResult = DialogResult.OK

    Public Sub New()
        FunctionID = DbFixture.Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = 1, .col_UseInAppointments = True}).col_ID
        Screen = UiFixture.Open(Of Appointments)()
        Scheduler = CType(UiFixture.Field(Screen, "SchedulerControl1"), SchedulerControl)
        AddHandler Scheduler.EditAppointmentFormShowing, Sub(s, e) m_Result = e.DialogResult
    End Sub

    Private m_Result As DialogResult

    ''' <summary>A new appointment of the function tomorrow at pHour, as a double-click on the cell creates it.</summary>
    Function NewAppointment(Optional ByVal pHour As Integer = 10) As Appointment
        Dim apt = Scheduler.Storage.CreateAppointment(AppointmentType.Normal)
        apt.Start = Date.Today.AddDays(1).AddHours(pHour)
        apt.End = apt.Start.AddMinutes(30)
        apt.ResourceId = FunctionID
        Return apt
    End Function

    ''' <summary>The storage's appointment of the row pId (the screen shows the day it starts).</summary>
    Function Stored(ByVal pId As Integer, ByVal pDay As Date) As Appointment
        Scheduler.GoToDate(pDay)
        UiFixture.CallPrivate(Screen, "RefreshControls")
        UiFixture.Pump()
        Return Scheduler.Storage.Appointments.Items.Cast(Of Appointment).Single(Function(a) a.CustomFields("ID") IsNot Nothing AndAlso CInt(a.CustomFields("ID")) = pId)
    End Function

    ''' <summary>Opens pApt in the editor as the scheduler does; pUser acts on the open form. Gives the editor's DialogResult.</summary>
    Function Edit(ByVal pApt As Appointment, ByVal pUser As Action(Of CustomerAppointmentEditForm)) As DialogResult
        Messages.Clear()
        Dim failure As Exception = Nothing
        m_Result = DialogResult.None
        Dim deadline = Date.Now.AddSeconds(30)
        Dim userTimer As New Timer With {.Interval = 50}
        Dim boxTimer As New Timer With {.Interval = 50}
        AddHandler userTimer.Tick, Sub()
                                       Dim form = Application.OpenForms.OfType(Of CustomerAppointmentEditForm).FirstOrDefault(Function(f) f.Visible)
                                       If form Is Nothing Then Return
                                       userTimer.Stop()
                                       Try
                                           pUser(form)
                                       Catch ex As Exception
                                           failure = ex
                                       End Try
                                       If Not form.IsDisposed AndAlso form.Visible Then form.Close()
                                   End Sub
        AddHandler boxTimer.Tick, Sub()
                                      For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.GetType().Name = "MessageBoxForm").ToList
                                          Dim text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                          Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(box)), box.Text))
                                          box.DialogResult = Answer
                                      Next
                                      If Date.Now > deadline Then
                                          failure = If(failure, New TimeoutException("the editor did not close"))
                                          For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                              f.DialogResult = DialogResult.Cancel
                                          Next
                                      End If
                                  End Sub
        userTimer.Start()
        boxTimer.Start()
        Try
            Scheduler.ShowEditAppointmentForm(pApt)
            UiFixture.Pump()
        Finally
            userTimer.Dispose()
            boxTimer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("in the editor: " & failure.Message, failure)
        Return m_Result
    End Function

    Sub Close()
        Screen.Close()
    End Sub

End Class

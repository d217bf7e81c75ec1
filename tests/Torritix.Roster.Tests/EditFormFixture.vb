Imports DevExpress.XtraScheduler
Imports Torritix.Data

' The appointment editor as the program opens it: the Appointments screen's scheduler raises
' EditAppointmentFormShowing, whose handler shows CustomerAppointmentEditForm modally. While it is open the test acts
' on it (calls its handlers); message boxes that open meanwhile are recorded and answered, other dialogs go to OnDialog.
Class EditFormFixture

    Public ReadOnly Screen As Appointments
    Public ReadOnly Scheduler As SchedulerControl
    ''' <summary>An employee of the seed's department: the resource of new appointments (the screen groups by employee).</summary>
    Public ReadOnly EmployeeID As Integer
    ''' <summary>The function the employee is rostered on from tomorrow for four days.</summary>
    Public ReadOnly FunctionID As Integer
    ''' <summary>The texts of the message boxes shown during the last Edit.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>How message boxes are answered.</summary>
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Acts on any other modal dialog (e.g. the recurrence form); without it the dialog is cancelled.</summary>
    Public OnDialog As Action(Of Form)
    Private m_Result As DialogResult

    Public Sub New()
        EmployeeID = DbFixture.Insert(New tbl_RosterEmployee With {.col_FirstName = "Eva", .col_LastName = "Edit" & Unique(), .col_DepartmentID = 1, .col_UseInAppointments = True, .col_RefUserID = 1, .col_ConcurrentAppointments = 2}).col_ID
        FunctionID = DbFixture.Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = 1, .col_UseInAppointments = True, .col_DefaultAppointmentDuration = 30}).col_ID
        DbFixture.Appointment(Torritix.Common.DevTypes.AppointmentTypes.Roster, Date.Today.AddDays(1), Sub(a)
                                                                                                         a.col_EndDate = Date.Today.AddDays(5)
                                                                                                         a.col_EmployeeID = ResourceIds(EmployeeID)
                                                                                                         a.col_FunctionID = ResourceIds(FunctionID)
                                                                                                     End Sub)
        Screen = UiFixture.Open(Of Appointments)()
        Scheduler = CType(UiFixture.Field(Screen, "SchedulerControl1"), SchedulerControl)
        AddHandler Scheduler.EditAppointmentFormShowing, Sub(s, e) m_Result = e.DialogResult
    End Sub

    ''' <summary>A new appointment of the employee tomorrow at pHour, as a double-click on the cell creates it.</summary>
    Function NewAppointment(Optional ByVal pHour As Integer = 10) As Appointment
        Dim apt = Scheduler.Storage.CreateAppointment(AppointmentType.Normal)
        apt.Start = Date.Today.AddDays(1).AddHours(pHour)
        apt.End = apt.Start.AddMinutes(30)
        apt.ResourceId = EmployeeID
        Return apt
    End Function

    ''' <summary>The storage's appointment of the row pId, once the screen shows pDay.</summary>
    Function Stored(ByVal pId As Integer, ByVal pDay As Date) As Appointment
        Scheduler.GoToDate(pDay)
        UiFixture.CallPrivate(Screen, "RefreshControls")
        UiFixture.Pump()
        Return Scheduler.Storage.Appointments.Items.Cast(Of Appointment).Single(Function(a) a.CustomFields("ID") IsNot Nothing AndAlso CInt(a.CustomFields("ID")) = pId)
    End Function

    ''' <summary>Opens pApt in the editor as the scheduler does; pUser acts on the open form. Gives the editor's DialogResult.</summary>
    Function Edit(ByVal pApt As Appointment, ByVal pUser As Action(Of CustomerAppointmentEditForm)) As DialogResult
        m_Result = DialogResult.None
        WhileModal(Sub() Scheduler.ShowEditAppointmentForm(pApt), pUser)
        Return m_Result
    End Function

    ''' <summary>Runs pOpen, which shows the editor modally, and pUser on the editor once it shows.</summary>
    Sub WhileModal(ByVal pOpen As Action, ByVal pUser As Action(Of CustomerAppointmentEditForm))
        Messages.Clear()
        Dim failure As Exception = Nothing
        Dim seen As New HashSet(Of Form)
        Dim deadline = Date.Now.AddSeconds(60)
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
                                      For Each dialog In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso Not TypeOf f Is CustomerAppointmentEditForm AndAlso seen.Add(f)).ToList
                                          If dialog.GetType().Name = "MessageBoxForm" Then
                                              Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                                              Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(dialog)), dialog.Text))
                                              dialog.DialogResult = Answer
                                          ElseIf OnDialog IsNot Nothing Then
                                              OnDialog(dialog)
                                          Else
                                              dialog.DialogResult = DialogResult.Cancel
                                          End If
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
            pOpen()
            UiFixture.Pump()
        Finally
            userTimer.Dispose()
            boxTimer.Dispose()
        End Try
        If failure IsNot Nothing Then Throw New Exception("in the editor: " & failure.Message, failure)
    End Sub

    Sub Close()
        Screen.Close()
    End Sub

End Class

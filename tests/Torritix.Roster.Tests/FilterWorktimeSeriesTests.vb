Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The department filter of Appointments, the default work time of Administration and a series that ends after
' N occurrences, each through the screen's own code.
<Collection("Database")>
Public Class FilterWorktimeSeriesTests

    ''' <summary>Ticks the department pDepartmentID in the editor's popup, as the user picks it, and closes the popup.</summary>
    Private Shared Sub PickDepartment(ByVal pScreen As Form, ByVal pEdit As CheckedComboBoxEdit, ByVal pDepartmentID As Integer)
        UiFixture.Scheduler(pScreen).Focus()
        pEdit.ShowPopup()
        UiFixture.Pump()
        Dim list = CType(CType(CType(UiFixture.Field(pEdit, "_dropDown"), ToolStripDropDown).Items(0), ToolStripControlHost).Control, CheckedListBox)
        For i = 0 To list.Items.Count - 1
            If CInt(CType(list.Items(i), DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value) = pDepartmentID Then list.SetItemChecked(i, Not list.GetItemChecked(i))
        Next
        pEdit.ClosePopup()
        UiFixture.Pump()
    End Sub

    <Fact>
    Public Sub ADepartmentTickedInTheFilterHidesTheEmployeesWorkingElsewhere()
        Dim day = Date.Today.AddDays(3)
        Dim elsewhere = DbFixture.Insert(New tbl_Department With {.col_Department = "Annex " & Unique(), .col_ClinicID = 1}).col_ID
        Dim fn = DbFixture.Insert(New tbl_RosterFunction With {.col_Name = "Function " & Unique(), .col_DepartmentID = elsewhere, .col_UseInAppointments = True}).col_ID
        Dim emp = AppointmentsFixture.RosteredEmployee(day)
        DbFixture.Appointment(AppointmentTypes.Roster, day.AddHours(8), Sub(a)
                                                                            a.col_EndDate = day.AddHours(16)
                                                                            a.col_EmployeeID = ResourceIds(emp)
                                                                            a.col_FunctionID = ResourceIds(fn)
                                                                        End Sub)
        Dim screen = AppointmentsFixture.OpenAppointmentsOn(day)
        Dim departments = CType(UiFixture.Field(screen, "CheckedComboBoxEditDepartments"), CheckedComboBoxEdit)
        Dim shown = Function() UiFixture.Scheduler(screen).ActiveView.GetResources().Cast(Of Resource).Any(Function(r) r.Id.ToString = emp.ToString)
        Try
            Assert.True(shown())
            PickDepartment(screen, departments, 1)
            Assert.False(shown())
            Assert.Equal("1", Torritix.Security.ControlState.GetControlProperty(departments, "EditValue"))
        Finally
            PickDepartment(screen, departments, 1)
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ADefaultWorktimeIsSavedWithoutAResource()
        Dim day = New Date(2034, 5, 1).AddDays(Unique() Mod 2000)
        Dim name = "Default " & Unique()
        Dim refused As String = Nothing
        Dim screen = AdminFixture.OpenAdministrationOn(day)
        Dim boxes As New Timer With {.Interval = 50}
        AddHandler boxes.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso f.GetType().Name = "MessageBoxForm").ToList
                                       refused = box.Text
                                       box.DialogResult = DialogResult.OK
                                   Next
                               End Sub
        Try
            Dim ribbon = CType(UiFixture.Field(screen, "RibbonControl1"), DevExpress.XtraBars.Ribbon.RibbonControl)
            ribbon.SelectedPage = CType(UiFixture.Field(screen, "RibbonPageWorkTime"), DevExpress.XtraBars.Ribbon.RibbonPage)
            UiFixture.Pump(100)
            UiFixture.CallPrivate(UiFixture.Scheduler(screen), "SetSelection", New TimeInterval(day.AddHours(8), day.AddHours(16)), ResourceEmpty.Resource)
            AdminFixture.WhenShown(Function(f) TypeOf f Is WorktimeAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "TextEditSubject"), Control).Text = name
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                       If f.Visible Then f.Close()
                                   End Sub)
            boxes.Start()
            UiFixture.CallPrivate(screen, "DefaultWorktimeEditAppointmentFormShowing", screen, EventArgs.Empty)
            Assert.Null(refused)
            Using ctx As New TorriTixDataContext
                Dim row = Assert.Single(ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = name))
                Assert.Equal(CInt(AppointmentTypes.EmployeeWorktime), row.col_AppointmentTypeID)
                Assert.True(String.IsNullOrEmpty(row.col_EmployeeID))
                Assert.Equal(day.AddHours(16), row.col_EndDate)
            End Using
        Finally
            boxes.Dispose()
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AWeeklySeriesEndingAfterSixIsShownFourWeeksOn()
        Dim ui As New EditFormFixture
        Try
            Dim start = New Date(2031, 1, 10, 15, 0, 0)
            DbFixture.Appointment(AppointmentTypes.Roster, start.Date.AddHours(8), Sub(a)
                                                                                      a.col_EndDate = start.Date.AddHours(16)
                                                                                      a.col_EmployeeID = ResourceIds(ui.EmployeeID)
                                                                                      a.col_FunctionID = ResourceIds(ui.FunctionID)
                                                                                  End Sub)
            ui.Scheduler.GoToDate(start.Date)
            UiFixture.CallPrivate(ui.Screen, "RefreshControls")
            Dim apt = ui.Scheduler.Storage.CreateAppointment(AppointmentType.Pattern, start, start.AddMinutes(30))
            apt.ResourceId = ui.EmployeeID
            apt.RecurrenceInfo.Type = RecurrenceType.Weekly
            apt.RecurrenceInfo.WeekDays = RecurrenceInfo.DayToWeekDays(apt.Start.DayOfWeek)
            apt.RecurrenceInfo.Range = RecurrenceRange.OccurrenceCount
            apt.RecurrenceInfo.OccurrenceCount = 6
            ui.Edit(apt, Sub(f)
                             f.CheckEditFreeTextAppointment.Checked = True
                             f.TextEditSubject.Text = "Course"
                             f.SimpleButtonOk.PerformClick()
                         End Sub)
            ui.Close()
            Dim id = CInt(apt.CustomFields("ID"))
            Dim later = apt.Start.AddDays(28)
            Dim screen = AppointmentsFixture.OpenAppointmentsOn(later.Date)
            Try
                Assert.Contains(UiFixture.Scheduler(screen).Storage.GetAppointments(later.Date, later.Date.AddDays(1)).Cast(Of Appointment),
                                Function(a) a.Start = later AndAlso CInt(a.CustomFields("ID")) = id)
            Finally
                screen.Close()
            End Try
        Finally
            If Not ui.Screen.IsDisposed Then ui.Close()
        End Try
    End Sub

End Class

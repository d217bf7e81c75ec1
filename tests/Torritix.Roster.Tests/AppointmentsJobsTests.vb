Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports Torritix.AppConfig
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Resources
Imports Torritix.Data

' The jobs of the Appointments screen, each through the screen's own handlers.
<Collection("Database")>
Public Class AppointmentsJobsTests

    ''' <summary>
    ''' Fixed at class load. Appointments are placed a day ahead, so a move to yesterday is clearly
    ''' in the past.
    ''' </summary>
    Private Shared ReadOnly Tomorrow As Date = Date.Today.AddDays(1)

    <Fact>
    Public Sub OpensWithTheEmployeesAsResourcesAndTheirAppointments()
        ' The employee is linked to the admin and rostered today from 08:00 to 16:00. The client
        ' appointment at 10:00 falls inside that roster.
        Dim emp = AppointmentsFixture.RosteredEmployee(Date.Today)
        Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Date.Today.AddHours(10), Sub(a) a.col_EmployeeID = ResourceIds(emp))
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            ' Resource.Id is an Object, so ids are compared as strings rather than by reference or
            ' boxed type.
            Assert.Contains(scheduler.Storage.Resources.Items, Function(r) r.Id.ToString = emp.ToString)
            Assert.Equal(emp.ToString, ShownAppointment(screen, aptId).ResourceId.ToString)
            ' Both fields exist once the screen is open. They are the notification service used by
            ' the reload test and the customer/animal search handler.
            Assert.NotNull(UiFixture.Field(screen, "SqlChangeNotificationService1"))
            Assert.NotNull(UiFixture.Field(screen, "m_CustomerAndAnimalSearchHandler"))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub RefreshShowsAppointmentsStoredSinceTheScreenOpened()
        Dim emp = AppointmentsFixture.RosteredEmployee(Date.Today)
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Date.Today.AddHours(11), Sub(a) a.col_EmployeeID = ResourceIds(emp))
            Assert.Null(ShownAppointment(screen, aptId))
            CType(UiFixture.Field(screen, "BarButtonItemRefresh"), BarButtonItem).PerformClick()
            ' Pump lets the queued window messages of the click run before the assert.
            UiFixture.Pump()
            Assert.NotNull(ShownAppointment(screen, aptId))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MyScheduleShowsOnlyTheUsersEmployeeAndDelegees()
        AppointmentsFixture.RosteredEmployee(Date.Today)
        Dim delegee = AppointmentsFixture.RosteredEmployee(Date.Today, False)
        Dim other = AppointmentsFixture.RosteredEmployee(Date.Today, False)
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            ' mine is the admin's own resource id, found among the employees the screen loaded.
            Dim mine = Utility.GetCurrentUserResourceID(CType(UiFixture.Field(screen, "m_EmployeeList"), List(Of tbl_RosterEmployee)), AdminId())
            ' The grant is added after the screen opened. My Schedule must therefore read
            ' delegates when clicked, not at load.
            DbFixture.Insert(New tbl_RosterEmployeeDelegate With {.col_Delegator = mine, .col_Delegee = delegee, .col_CanViewPrivateAppointments = True})
            ' Rebuilt on each call so it reflects the view after every click.
            Dim visible = Function() UiFixture.Scheduler(screen).ActiveView.GetResources().Cast(Of Resource).Select(Function(r) CInt(r.Id)).ToList()
            Dim item = CType(UiFixture.Field(screen, "BarButtonItemMySchedule"), BarButtonItem)

            item.PerformClick()
            UiFixture.Pump()
            ' Rows from other tests may also be visible. Only the three ids of this test are kept,
            ' then both sides are ordered so the sequences compare equal.
            Assert.Equal({delegee, mine}.OrderBy(Function(i) i), visible().Where(Function(i) i = delegee OrElse i = mine OrElse i = other).OrderBy(Function(i) i))
            ' Every visible resource must be the admin's employee or one of its delegees, not just
            ' the two made here.
            Assert.All(visible(), Sub(i) Assert.True(i = mine OrElse Utility.GetCurrentUserDelegeeesList(mine).Contains(i)))

            ' A second click turns the filter off, so the unrelated employee is shown again.
            item.PerformClick()
            UiFixture.Pump()
            Assert.Contains(other, visible())
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub GroupsByDateOrResourceAndByFunctionOrEmployee()
        ' The function is used in appointments, so it becomes a resource once grouping switches to
        ' functions.
        Dim functionId = DbFixture.Insert(New tbl_RosterFunction With {.col_Name = "Surgery " & DbFixture.Unique(), .col_UseInAppointments = True}).col_ID
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            CType(UiFixture.Field(screen, "BarButtonItemGroupByDate"), BarButtonItem).PerformClick()
            Assert.Equal(SchedulerGroupType.Date, scheduler.GroupType)
            CType(UiFixture.Field(screen, "BarButtonItemGroupByResource"), BarButtonItem).PerformClick()
            Assert.Equal(SchedulerGroupType.Resource, scheduler.GroupType)

            Dim combo = CType(UiFixture.Field(screen, "ComboBoxEditResource"), DevExpress.XtraEditors.ComboBoxEdit)
            ' Index 0 selects grouping by function and index 1 by employee, as the GroupBy asserts
            ' that follow each change show.
            combo.SelectedIndex = 0
            UiFixture.Pump()
            Assert.Equal(Enumerators.GroupByEnum.Function, UiFixture.Field(screen, "GroupBy"))
            Assert.Contains(scheduler.Storage.Resources.Items, Function(r) r.Id.ToString = functionId.ToString)
            combo.SelectedIndex = 1
            UiFixture.Pump()
            Assert.Equal(Enumerators.GroupByEnum.Employee, UiFixture.Field(screen, "GroupBy"))
            ' After switching back, no resource is backed by a tbl_RosterFunction row. The
            ' function resources were replaced, not added to.
            Assert.DoesNotContain(scheduler.Storage.Resources.Items, Function(r) TypeOf r.GetSourceObject(scheduler.Storage) Is tbl_RosterFunction)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DragFromTheBookingPanelBooksTheAppointmentSilently()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        Dim phone = "07" & DbFixture.Unique()
        Dim customer = AppointmentsFixture.CustomerWithAnimal(phone)
        Dim screen = OpenAppointmentsOn(Tomorrow)
        ' With silent creation on, the drop books without a confirmation dialog. The Finally turns
        ' it off again for other tests.
        Settings.Enterprise.CreateAppointmentSilently = True
        Try
            CType(UiFixture.Field(screen, "ButtonEditPhone"), Control).Text = phone
            ' The screen's private search runs directly, as the phone field would trigger it. It
            ' fills the customer and the animals list.
            UiFixture.CallPrivate(screen, "SearchForCustomerByPhoneNumber", phone)
            UiFixture.Pump()
            Dim animals = CType(UiFixture.Field(screen, "ListViewAnimals"), ListView)
            ' Every animal of the found customer is ticked; there is one, so it goes into the
            ' booking.
            For Each item As ListViewItem In animals.Items
                item.Checked = True
            Next
            CType(UiFixture.Field(screen, "TextEditSubject"), Control).Text = "Vaccination " & customer.Item1
            Dim scheduler = UiFixture.Scheduler(screen)
            ' OpenAppointmentsOn shows tomorrow with all resources on one page, so the cell for
            ' the employee at 10:00 is on screen. Its client point is turned into the screen point
            ' DragEventArgs expects.
            Dim pt = scheduler.PointToScreen(UiFixture.CellPoint(scheduler, emp, Tomorrow.AddHours(10)))
            ' The dragged data is the booking panel itself, the layout control holding the
            ' customer, animal and subject fields.
            Dim data As New DataObject(UiFixture.Field(screen, "LayoutControlAppointment"))
            ' The DragDrop handler is called directly with key state 0 and Move both allowed and
            ' chosen. Answering would close any dialog with OK but records it.
            Dim shown = UiFixture.Answering(DialogResult.OK, Sub() UiFixture.CallPrivate(screen, "SchedulerControl1_DragDrop", scheduler,
                                                                          New DragEventArgs(data, 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.Move)))
            ' No dialog at all may appear. The message lists whatever was shown, to explain a
            ' failure.
            Assert.True(shown.Count = 0, String.Join("|", shown))
            Using ctx As New TorriTixDataContext
                ' Single proves exactly one row was booked for the new customer.
                Dim row = ctx.tbl_RosterAppointments.Single(Function(a) a.col_CustomerID = customer.Item1)
                Assert.Equal(Tomorrow.AddHours(10), row.col_StartDate)
                Assert.Equal("Vaccination " & customer.Item1, row.col_Subject)
                Assert.Contains(customer.Item2, Utility.AnimalXMLDeserializeToList(row.col_AnimalID))
                ' The employee id is read back from the serialized resource ids stored in
                ' col_EmployeeID.
                Assert.Contains(emp, Utility.DeserializeResourceIds(row.col_EmployeeID))
                CType(UiFixture.Field(screen, "BarButtonItemRefresh"), BarButtonItem).PerformClick()
                UiFixture.Pump()
                Assert.NotNull(ShownAppointment(screen, row.col_ID))
            End Using
        Finally
            Settings.Enterprise.CreateAppointmentSilently = False
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub MovingAnAppointmentSavesItAndIntoThePastIsRefused()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        ' One hour, 09:00 to 10:00, for an employee rostered 08:00 to 16:00.
        Dim aptId = AppointmentsFixture.CustomerAppointment(emp, Tomorrow.AddHours(9))
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            Dim apt = ShownAppointment(screen, aptId)
            ' Setting Start on the screen's appointment goes through the screen's change handling,
            ' which saves it. No dialog is expected.
            Dim moved = UiFixture.Answering(DialogResult.OK, Sub() apt.Start = Tomorrow.AddHours(13))
            Assert.True(moved.Count = 0, String.Join("|", moved))
            Assert.Equal(Tomorrow.AddHours(13), AppointmentsFixture.Row(aptId).col_StartDate)
            ' The length is kept. Start 09:00 to 13:00 moves End 10:00 to 14:00 in the stored row.
            Assert.Equal(Tomorrow.AddHours(14), AppointmentsFixture.Row(aptId).col_EndDate)

            ' A move to yesterday at 13:00 raises exactly one dialog. The stored start stays 13:00
            ' tomorrow, so nothing was saved.
            Dim shown = UiFixture.Answering(DialogResult.OK, Sub() apt.Start = Date.Today.AddDays(-1).AddHours(13))
            Assert.Single(shown)
            Assert.Equal(Tomorrow.AddHours(13), AppointmentsFixture.Row(aptId).col_StartDate)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnEmployeesOnlyAppointmentIsResizedWhileASecondOverlappingOneIsRefused()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        ' A half-hour appointment, 10:00 to 10:30.
        Dim aptId = AppointmentsFixture.CustomerAppointment(emp, Tomorrow.AddHours(10), Tomorrow.AddHours(10.5))
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            Dim apt = ShownAppointment(screen, aptId)
            ' Stretching the end to 11:00 is accepted without a dialog and stored.
            Dim resized = UiFixture.Answering(DialogResult.OK, Sub() apt.End = Tomorrow.AddHours(11))
            Assert.True(resized.Count = 0, String.Join("|", resized))
            Assert.Equal(Tomorrow.AddHours(11), AppointmentsFixture.Row(aptId).col_EndDate)

            ' The copy has its ID cleared, so adding it to storage counts as a new appointment.
            ' Starting at 10:15, it overlaps the first for an employee whose fixture allows one
            ' concurrent appointment.
            Dim second = apt.Copy()
            second.CustomFields("ID") = Nothing
            second.Start = Tomorrow.AddHours(10.25)
            ' The overlap raises exactly one dialog.
            Assert.Single(UiFixture.Answering(DialogResult.OK, Sub() UiFixture.Scheduler(screen).Storage.Appointments.Add(second)))
            Using ctx As New TorriTixDataContext
                ' The copy shares the customer of the first, so a count still at 1 shows it was
                ' never stored.
                Assert.Equal(1, ctx.tbl_RosterAppointments.Count(Function(a) a.col_CustomerID = AppointmentsFixture.Row(aptId).col_CustomerID))
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ASeriesEditedThroughItsFormIsSavedToThePatternsRow()
        Dim ui As New EditFormFixture
        Try
            ' Creates a new appointment through the fixture's edit form. The 13 is passed as
            ' given.
            Dim apt = ui.NewAppointment(13)
            ' Each dialog opened while editing, here the one behind the recurrence button, is
            ' closed through its OK button.
            ui.OnDialog = Sub(d) d.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()
            ui.Edit(apt, Sub(f)
                             f.CheckEditFreeTextAppointment.Checked = True
                             f.TextEditSubject.Text = "Staff meeting"
                             f.SimpleButtonRecurrence.PerformClick()
                             f.SimpleButtonOk.PerformClick()
                         End Sub)
            ' Saving gave the new series its row id in the ID custom field.
            Dim id = CInt(apt.CustomFields("ID"))
            Dim day2 = apt.Start.AddDays(1)
            ui.Stored(id, day2)
            ' A double-click on the second day's occurrence opens the series (RecurrentAppointmentEditAction = Series).
            Dim occurrence = ui.Scheduler.Storage.GetAppointments(day2, day2.AddMinutes(30)).Cast(Of Appointment).Single(Function(a) a.IsOccurrence)
            ' Edits a generated occurrence of the second day, not the pattern.
            ui.Edit(occurrence, Sub(f)
                                    f.TextEditSubject.Text = "Team meeting"
                                    f.SimpleButtonOk.PerformClick()
                                End Sub)
            ' The new subject lands on the pattern's row, so the whole series was saved rather
            ' than one occurrence.
            Assert.Equal("Team meeting", AppointmentsFixture.Row(id).col_Subject)
        Finally
            ui.Close()
        End Try
    End Sub

    ' A free-text series whose second day was changed, as its rows stand after a restart.
    <Fact>
    Public Sub AChangedOccurrenceLoadedFromTheDatabaseClosesWithOkAndIsSaved()
        Dim ui As New EditFormFixture
        Try
            Dim start = Tomorrow.AddHours(10)
            ' The recurrence info shared by both rows gets a fresh Id. It is left unclosed so each
            ' row can append its own ending.
            Dim info = String.Format("<RecurrenceInfo Id=""{0}"" Start=""{1:s}"" Range=""1"" Type=""0"" Periodicity=""1"" OccurrenceCount=""3"" WeekDays=""127""", Guid.NewGuid, start)
            ' Inserts a free-text row with the given col_Type and recurrence info for the
            ' fixture's employee.
            Dim row = Function(pType As Integer, pStart As Date, pInfo As String) DbFixture.Appointment(AppointmentTypes.FREE_TEXT, pStart, Sub(a)
                                                                                                                                                a.col_Type = pType
                                                                                                                                                a.col_RecurrenceInfo = pInfo
                                                                                                                                                a.col_EmployeeID = ResourceIds(ui.EmployeeID)
                                                                                                                                            End Sub)
            row(1, start, info & " />")
            Dim changed = row(3, start.AddDays(1).AddHours(3), info & " Index=""1"" />")
            ' The changed occurrence is loaded from its stored row and edited. Its subject must
            ' reach that row, not the pattern.
            Dim result = ui.Edit(ui.Stored(changed, start.AddDays(1)), Sub(f)
                                                                           f.TextEditSubject.Text = "Changed day"
                                                                           f.SimpleButtonOk.PerformClick()
                                                                       End Sub)
            ' Edit gives the form's result. OK shows the form closed normally.
            Assert.Equal(DialogResult.OK, result)
            Assert.Equal("Changed day", AppointmentsFixture.Row(changed).col_Subject)
        Finally
            ui.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingASeriesRemovesTheRowsOfItsDeletedOccurrences()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        Dim start = Tomorrow.AddHours(14)
        Dim info = String.Format("<RecurrenceInfo Id=""{0}"" Start=""{1:s}"" Range=""1"" Type=""0"" Periodicity=""1"" OccurrenceCount=""3"" WeekDays=""127""", Guid.NewGuid, start)
        Dim row = Function(pType As Integer, pStart As Date, pInfo As String) DbFixture.Appointment(AppointmentTypes.FREE_TEXT, pStart, Sub(a)
                                                                                                                                            a.col_Type = pType
                                                                                                                                            a.col_RecurrenceInfo = pInfo
                                                                                                                                            a.col_EmployeeID = ResourceIds(emp)
                                                                                                                                        End Sub)
        ' Pattern row (AppointmentType 1) three days long from 14:00.
        Dim pattern = row(1, start, info & " />")
        ' A deleted occurrence (AppointmentType 4) at Index 1, stored as its own row.
        Dim deleted = row(4, start.AddDays(1), info & " Index=""1"" />")
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            ' The confirmation is answered Yes and the pattern is deleted from the screen.
            UiFixture.Answering(DialogResult.Yes, Sub() ShownAppointment(screen, pattern).Delete())
            Using ctx As New TorriTixDataContext
                ' The occurrence's row is gone from the table, not flagged. This differs from a
                ' single appointment, which keeps its row with col_Deleted set (next test).
                Assert.False(ctx.tbl_RosterAppointments.Any(Function(a) a.col_ID = deleted))
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub DeletingAnAppointmentAsksAndMarksItDeleted()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        Dim aptId = AppointmentsFixture.CustomerAppointment(emp, Tomorrow.AddHours(9))
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            Dim apt = ShownAppointment(screen, aptId)
            Assert.Single(UiFixture.Answering(DialogResult.No, Sub() apt.Delete()))
            Assert.False(AppointmentsFixture.Row(aptId).col_Deleted)
            Assert.Single(UiFixture.Answering(DialogResult.Yes, Sub() apt.Delete()))
            Assert.True(AppointmentsFixture.Row(aptId).col_Deleted)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub OwnRemindersShowInTheRemindersFormWhateverTheirPlaceInTheBatch()
        Dim mine = AppointmentsFixture.RosteredEmployee(Tomorrow)
        ' Only mine is linked to the admin, so only its reminder counts as "own".
        Dim other = AppointmentsFixture.RosteredEmployee(Tomorrow, False)
        Dim withReminder = Function(pEmp As Integer, pHour As Integer) DbFixture.Appointment(AppointmentTypes.Client_Appointments, Tomorrow.AddHours(pHour), Sub(a)
                                                                                                                                                               a.col_EmployeeID = ResourceIds(pEmp)
                                                                                                                                                               ' Both appointments carry a reminder 15 minutes
                                                                                                                                                               ' before start.
                                                                                                                                                               a.col_ReminderInfo = "<Reminders><Reminder TimeBeforeStart=""00:15:00"" /></Reminders>"
                                                                                                                                                           End Sub)
        Dim own = withReminder(mine, 9)
        Dim foreign = withReminder(other, 10)
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            ' Restricts the reminders form to the admin's own reminders.
            CType(UiFixture.Field(screen, "BarCheckItemShowMyOwnReminders"), BarCheckItem).Checked = True
            ' One batch holds the own reminder first and the foreign one second.
            Dim alerts As New ReminderAlertNotificationCollection From {New ReminderAlertNotification(ShownAppointment(screen, own).Reminder),
                                                                        New ReminderAlertNotification(ShownAppointment(screen, foreign).Reminder)}
            Dim e As New RemindersFormEventArgs(alerts)
            ' The screen's handler is called directly with the batch instead of waiting for the
            ' scheduler's timer.
            UiFixture.CallPrivate(screen, "SchedulerControl1_RemindersFormShowing", UiFixture.Scheduler(screen), e)

            Dim shown = Application.OpenForms.OfType(Of DevExpress.XtraScheduler.Forms.RemindersForm).SingleOrDefault
            Assert.NotNull(shown)
            ' Handled is True because the screen showed its own RemindersForm. The scheduler must
            ' not show another.
            Assert.True(e.Handled)
            shown.Close()
            ' The screen's flag is back to False once the handler returns.
            Assert.False(screen.IgnoreValidationOnAppointmentChanges)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AChangeMadeOnAnotherConnectionIsNotifiedAndTheScreenReloads()
        Dim emp = AppointmentsFixture.RosteredEmployee(Date.Today)
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim raised = False
            Dim service = CType(UiFixture.Field(screen, "SqlChangeNotificationService1"), Torritix.SQLChangeNotificationServiceLib.SQLChangeNotificationService)
            ' Raised once the service reports a change to its subscription.
            AddHandler service.SubscriptionHasChanged, Sub() raised = True
            ' The row is written on the fixture's own connection, not the screen's. The screen can
            ' learn of it only through the notification.
            Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Date.Today.AddHours(12), Sub(a) a.col_EmployeeID = ResourceIds(emp))
            ' Pumps up to 15 seconds for the notification, then up to 5 more for the reload to
            ' show the row.
            Assert.True(AppointmentsFixture.WaitFor(Function() raised, 15))
            Assert.True(AppointmentsFixture.WaitFor(Function() ShownAppointment(screen, aptId) IsNot Nothing, 5))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AnAppointmentsSmsIsSentAndDeletedThroughTheGateway()
        Dim customer = AppointmentsFixture.CustomerWithAnimal("0701" & DbFixture.Unique())
        ' A client appointment three days ahead at 10:00, for a customer with a unique mobile
        ' number, with SmsIsSent set.
        Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Date.Today.AddDays(3).AddHours(10), Sub(a)
                                                                                                                        a.col_CustomerID = customer.Item1
                                                                                                                        a.col_AnimalID = Utility.AnimalXMLSerialize(customer.Item2)
                                                                                                                        a.col_SmsIsSent = True
                                                                                                                    End Sub)
        UiFixture.MainWindow()
        ' The gateway the host sets up at start (another test may have taken it away).
        Torritix.Journal.WebServiceClient.SendSms.Service = Torritix.Host.SmsGateway.Instance
        ' The gateway's answers come back on this thread (the windows' thread), as on the screen's.
        Dim gui As New WindowsFormsSynchronizationContext()
        ' Built with the windows' context so the gateway's answers come back on this thread.
        Dim handler As New Torritix.Communication.Appointments.SmsHandler(gui)
        Dim alerts As New List(Of String)
        ' Alerts are collected only to explain a failed wait.
        AddHandler handler.ShowAlertInfo, Sub(o, e) alerts.Add(e.AlertText)
        handler.SendSms(AppointmentsFixture.Row(aptId), SmsMessageType.Reminder)
        ' Reads the stored messages again on each call, so the waits see new and removed ones.
        Dim sent = Function() handler.GetExistingSmsMessagesForAppointment(AppointmentsFixture.Row(aptId))
        Assert.True(AppointmentsFixture.WaitFor(Function() sent().Count = 1), String.Join("|", alerts))
        Dim guid = sent()(0).MessageGuid
        Dim message = Torritix.Host.SmsGateway.Instance.Messages.Single(Function(m) m.Guid = guid)
        ' The reminder is due a day before the appointment. An appointment at today+3 10:00 gives
        ' DeliverAt today+2 10:00.
        Assert.Equal(Date.Today.AddDays(2).AddHours(10), message.DeliverAt)

        Assert.Equal(String.Empty, AppointmentService.DeleteAppointment(aptId, gui))
        Assert.True(AppointmentsFixture.Row(aptId).col_Deleted)
        Assert.True(AppointmentsFixture.WaitFor(Function() Not Torritix.Host.SmsGateway.Instance.Messages.Any(Function(m) m.Guid = guid)))
        Assert.Empty(sent())
    End Sub

    <Fact>
    Public Sub SearchByPhoneFillsTheCustomerOrAsksWhichOne()
        Dim phone = "08" & DbFixture.Unique()
        Dim first = AppointmentsFixture.CustomerWithAnimal(phone)
        Dim screen = UiFixture.Open(Of Appointments)()
        Try
            Dim customerEdit = CType(UiFixture.Field(screen, "SearchableGridLookUpEditCustomer"), DevExpress.XtraEditors.BaseEdit)
            ' One customer matches, so the customer editor gets its id and the animals list its
            ' single animal.
            UiFixture.CallPrivate(screen, "SearchForCustomerByPhoneNumber", phone)
            Assert.Equal(first.Item1, CInt(customerEdit.EditValue))
            Assert.Equal(1, CType(UiFixture.Field(screen, "ListViewAnimals"), ListView).Items.Count)

            ' A second customer with the same phone number makes the next search ambiguous.
            AppointmentsFixture.CustomerWithAnimal(phone)
            customerEdit.EditValue = Nothing
            Dim dialogs As New List(Of Type)
            ' The third argument records the type of each dialog shown. Cancel closes it without a
            ' choice.
            UiFixture.Answering(DialogResult.Cancel, Sub() UiFixture.CallPrivate(screen, "SearchForCustomerByPhoneNumber", phone), Sub(f) dialogs.Add(f.GetType()))
            ' Exactly one dialog, the duplicate-customers one. After Cancel, the customer stays
            ' empty.
            Assert.Equal({GetType(DuplicateCustomersFoundInDbDialog)}, dialogs)
            Assert.Null(customerEdit.EditValue)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>Ticks the department pDepartmentID in the editor's popup, as the user picks it, and closes the popup.</summary>
    Private Shared Sub PickDepartment(ByVal pScreen As Form, ByVal pEdit As CheckedComboBoxEdit, ByVal pDepartmentID As Integer)
        UiFixture.Scheduler(pScreen).Focus()
        pEdit.ShowPopup()
        UiFixture.Pump()
        ' The department list lives in the editor's private drop-down, as the first hosted
        ' control.
        Dim list = CType(CType(CType(UiFixture.Field(pEdit, "_dropDown"), ToolStripDropDown).Items(0), ToolStripControlHost).Control, CheckedListBox)
        For i = 0 To list.Items.Count - 1
            ' Toggles rather than sets the matching item. A second call with the same id undoes
            ' the first, which the Finally of the test relies on.
            If CInt(CType(list.Items(i), DevExpress.XtraEditors.Controls.CheckedListBoxItem).Value) = pDepartmentID Then list.SetItemChecked(i, Not list.GetItemChecked(i))
        Next
        ' Closing the popup commits the ticked items to the editor.
        pEdit.ClosePopup()
        UiFixture.Pump()
    End Sub

    <Fact>
    Public Sub ADepartmentTickedInTheFilterHidesTheEmployeesWorkingElsewhere()
        Dim day = Date.Today.AddDays(3)
        ' A second department of clinic 1, where the employee will work on that day.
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
            ' Before any department is ticked, the employee is shown.
            Assert.True(shown())
            ' Ticking department 1 hides the employee, whose function that day belongs elsewhere.
            PickDepartment(screen, departments, 1)
            Assert.False(shown())
            ' The ticked value is kept as the editor's saved control state, "1".
            Assert.Equal("1", Torritix.Security.ControlState.GetControlProperty(departments, "EditValue"))
        Finally
            ' The same pick again unticks department 1, so later screens start without the filter.
            PickDepartment(screen, departments, 1)
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ADeletedAppointmentIsNotShownAfterTheScreenReloads()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Tomorrow.AddHours(9), Sub(a) a.col_EmployeeID = ResourceIds(emp))
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            Dim apt = ShownAppointment(screen, aptId)
            ' Deleting with Yes only flags the row. The flagged row must then stay out of the
            ' reloaded storage.
            UiFixture.Answering(DialogResult.Yes, Sub() apt.Delete())
            Assert.True(AppointmentsFixture.Row(aptId).col_Deleted)
            CType(UiFixture.Field(screen, "BarButtonItemRefresh"), BarButtonItem).PerformClick()
            UiFixture.Pump()
            Assert.Null(ShownAppointment(screen, aptId))
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AReminderTypeWithoutAutobookingGetsNoSlot()
        ' The main window is opened first, as for the screen tests.
        UiFixture.MainWindow()
        Dim animal = AppointmentsFixture.CustomerWithAnimal().Item2
        Dim journal = Insert(New tbl_Journal With {.col_AnimalID = animal, .col_DepartmentID = 1}).col_ID
        ' Autobooking is off for this reminder type.
        Dim type = Insert(New tbl_ReminderType With {.col_MeetingDays = 5, .col_BookingIntervalDaysAhead = 7, .col_UseAutobooking = False}).col_ID
        Dim reminder = Insert(New tbl_Reminder With {.col_DepartmentID = 1, .col_ReminderTypeID = type, .col_JournalID = journal}).col_ID

        ' With autobooking off, the preview finds no slot: it gives the no-veterinarian message
        ' and no Start.
        Dim result = New BookingService().PreviewReminderBooking(reminder, Date.Today.AddDays(3), Guid.NewGuid)

        Assert.Equal(StringsRes.NoAvailableVeterinarian, result.Message)
        Assert.Null(result.Start)
    End Sub

    <Fact>
    Public Sub ABackwardBookingFindsASlotOnARosterDayBeforeThePreferredDate()
        UiFixture.MainWindow()
        ' A function in department 1 with a 30-minute default duration.
        Dim fn = Insert(New tbl_RosterFunction With {.col_Name = "Function " & DbFixture.Unique(), .col_DepartmentID = 1, .col_UseInAppointments = True, .col_DefaultAppointmentDuration = 30}).col_ID
        Dim emp = AppointmentsFixture.RosteredEmployee(Date.Today.AddDays(60))
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = emp, .col_FunctionID = fn})
        Dim day = Date.Today.AddDays(61)
        ' Day 61 is the roster day with the function, where the slot must be found.
        DbFixture.Appointment(AppointmentTypes.Roster, day.AddHours(8), Sub(a)
                                                                            a.col_EndDate = day.AddHours(16)
                                                                            a.col_EmployeeID = ResourceIds(emp)
                                                                            a.col_FunctionID = ResourceIds(fn)
                                                                        End Sub)
        Dim animal = AppointmentsFixture.CustomerWithAnimal().Item2
        Dim journal = Insert(New tbl_Journal With {.col_AnimalID = animal, .col_DepartmentID = 1}).col_ID
        ' The reminder type names fn as its responsible function. Autobooking is on.
        Dim type = Insert(New tbl_ReminderType With {.col_MeetingDays = 5, .col_BookingIntervalDaysAhead = 7, .col_UseAutobooking = True, .col_ResponsibleFunctions = CStr(fn)}).col_ID
        Dim reminder = Insert(New tbl_Reminder With {.col_DepartmentID = 1, .col_ReminderTypeID = type, .col_JournalID = journal}).col_ID

        ' The roster cache holds these days and these rows, as after a screen showed the days and saved them.
        DataCache.SetAppointmentCacheStart(day, day.AddDays(3))
        ' Fills the roster cache for the days set on the line before, so the preview sees these
        ' rows.
        DataCache.UpdateAppointmentsCache()

        ' The preferred date is day 64, three days after the roster day.
        Dim result = New BookingService().PreviewReminderBooking(reminder, day.AddDays(3), Guid.NewGuid, False)

        ' The slot's date is day 61, found by looking back from the preferred date.
        Assert.Equal(day, result.Start.Value.Date)
    End Sub

End Class

Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Resources
Imports Torritix.Data

' CustomerAppointmentEditForm, opened by the Appointments screen's EditAppointmentFormShowing: the user acts on the
' open form (its buttons, editors and handlers); the rows of tbl_RosterAppointments show what was stored.
<Collection("Database")>
Public Class CustomerAppointmentEditFormTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so each test gets its own fixture,
    ''' closed by Dispose.
    ''' </summary>
    Private ReadOnly ui As New EditFormFixture

    Public Sub Dispose() Implements IDisposable.Dispose
        ui.Close()
    End Sub

    Private Shared Function Animal(ByVal pCustomerID As Integer) As Integer
        Return DbFixture.Insert(New tbl_Animal With {.col_Name = "Rex", .col_CustomerID = pCustomerID, .col_Species = "Dog", .col_AnimalStatusID = 1}).col_ID
    End Function

    ''' <summary>
    ''' Reads through a fresh context on each call, so values come from the database rather than
    ''' cached entities; Single fails if the row is gone.
    ''' </summary>
    Private Shared Function Row(ByVal pId As Integer) As tbl_RosterAppointment
        Using ctx As New TorriTixDataContext
            Return ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = pId)
        End Using
    End Function

    ''' <summary>A stored customer appointment of the fixture's employee.</summary>
    Private Function Visit(ByVal pCustomer As Integer, ByVal pAnimal As Integer, ByVal pStart As Date) As Integer
        ' The animal goes in as an XML list holding one Animal element and the employee as a
        ' resource id list; user and creator are both 1.
        Return DbFixture.Appointment(AppointmentTypes.Customer, pStart, Sub(a)
                                                                            a.col_Subject = "Visit"
                                                                            a.col_CustomerID = pCustomer
                                                                            a.col_AnimalID = "<Animals><Animal AnimalID=""" & pAnimal & """/></Animals>"
                                                                            a.col_EmployeeID = ResourceIds(ui.EmployeeID)
                                                                            a.col_UserID = 1
                                                                            a.col_CreatedByID = 1
                                                                        End Sub)
    End Function

    Private Shared Sub PickCustomer(ByVal f As CustomerAppointmentEditForm, ByVal pCustomer As Integer)
        ' Sets the lookup's value directly; the tests rely on this triggering the form's reaction
        ' to a customer change, such as the SMS box and the referral banner.
        UiFixture.Field(f, "SearchableLookUpEditCustomer").EditValue = pCustomer
    End Sub

    Private Shared Function IdOf(ByVal pApt As Appointment) As Integer
        ' Gives 0 while the appointment has no ID field, which the tests read as never stored.
        Return If(pApt.CustomFields("ID") Is Nothing, 0, CInt(pApt.CustomFields("ID")))
    End Function

    <Fact>
    Public Sub OkOnANewAppointmentWithCustomerAndAnimalInsertsIt()
        Dim customer = DbFixture.Customer()
        Dim animal = CustomerAppointmentEditFormTests.Animal(customer)
        Dim apt = ui.NewAppointment()
        Dim inserted = 0
        ' Captures the id the screen reports on insert, compared below with the stored row.
        ui.Screen.OnAppointmentInserted = Sub(id) inserted = id

        Dim result = ui.Edit(apt, Sub(f)
                                      PickCustomer(f, customer)
                                      f.SimpleButtonOk.PerformClick()
                                  End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Empty(ui.Messages)
        Dim stored = Row(IdOf(apt))
        Assert.Equal(inserted, stored.col_ID)
        Assert.Equal(CInt(AppointmentTypes.Customer), stored.col_AppointmentTypeID)
        Assert.Equal(customer, stored.col_CustomerID)
        ' The stored XML holds exactly the customer's one animal, and the employee list holds
        ' exactly the fixture's employee.
        Assert.Equal({animal}, Torritix.Roster.Utility.AnimalXMLDeserializeToList(stored.col_AnimalID))
        Assert.Equal({ui.EmployeeID}, Torritix.Roster.Utility.DeserializeResourceIds(stored.col_EmployeeID))
        Assert.Equal(apt.Start, stored.col_StartDate)
        ' The stored subject starts with the word Customer and names the animal.
        Assert.Equal("Customer", stored.col_Subject.Substring(0, 8))
        Assert.Contains("Rex", stored.col_Subject)
    End Sub

    <Fact>
    Public Sub CancelChangesNothingAndOkUpdatesAnExistingAppointment()
        Dim customer = DbFixture.Customer()
        Dim start = Date.Today.AddDays(2).AddHours(9)
        Dim id = Visit(customer, Animal(customer), start)

        ' Cancel after editing the subject must leave the stored subject as Visit.
        ui.Edit(ui.Stored(id, start), Sub(f)
                                          f.TextEditSubject.Text = "Changed"
                                          f.SimpleButtonCancel.PerformClick()
                                      End Sub)
        Assert.Equal("Visit", Row(id).col_Subject)

        Dim result = ui.Edit(ui.Stored(id, start), Sub(f)
                                                       ' A stored appointment's customer lookup is
                                                       ' read-only, so only the subject and description
                                                       ' change here.
                                                       Assert.True(UiFixture.Field(f, "SearchableLookUpEditCustomer").ReadOnly)
                                                       f.TextEditSubject.Text = "Changed"
                                                       f.MemoEditDescription.Text = "Limping"
                                                       f.SimpleButtonOk.PerformClick()
                                                   End Sub)
        Assert.Equal(DialogResult.OK, result)
        Dim stored = Row(id)
        Assert.Equal("Changed", stored.col_Subject)
        Assert.Equal("Limping", stored.col_Description)
        Assert.Equal(customer, stored.col_CustomerID)
        Assert.Equal(start, stored.col_StartDate)
    End Sub

    <Fact>
    Public Sub DeleteSoftDeletesTheAppointmentOnceConfirmed()
        Dim customer = DbFixture.Customer()
        Dim start = Date.Today.AddDays(2).AddHours(11)
        Dim id = Visit(customer, Animal(customer), start)
        ' Answers the delete confirmation, which is the one message counted below.
        ui.Answer = DialogResult.Yes

        Dim result = ui.Edit(ui.Stored(id, start), Sub(f) f.SimpleButtonDelete.PerformClick())

        Assert.Equal(DialogResult.OK, result)
        Assert.Single(ui.Messages)
        ' This is a soft delete: the row still exists for Single to find, with the deleted flag
        ' set.
        Assert.True(Row(id).col_Deleted)
    End Sub

    <Fact>
    Public Sub ADeleteAnsweredNoKeepsTheFormOpenAndTheAppointmentStored()
        Dim customer = DbFixture.Customer()
        Dim start = Date.Today.AddDays(2).AddHours(13)
        Dim id = Visit(customer, Animal(customer), start)
        ui.Answer = DialogResult.No

        Dim result = ui.Edit(ui.Stored(id, start), Sub(f)
                                                       f.SimpleButtonDelete.PerformClick()
                                                       ' With the confirmation answered No, the form is
                                                       ' still shown inside the action.
                                                       Assert.True(f.Visible)
                                                   End Sub)

        Assert.NotEqual(DialogResult.OK, result)
        Assert.False(Row(id).col_Deleted)
    End Sub

    <Fact>
    Public Sub AnAppointmentWithARegisteredVisitIsSavedOnceTheVisitQuestionIsAnsweredYes()
        Dim customer = DbFixture.Customer()
        Dim animal = CustomerAppointmentEditFormTests.Animal(customer)
        Dim start = Date.Today.AddDays(2).AddHours(15)
        Dim id = Visit(customer, animal, start)
        ' A registered visit for the appointment's animal makes OK ask a question first; answering
        ' Yes lets the save go through.
        DbFixture.Insert(New tbl_AppointmentVisit With {.col_AppointmentID = id, .col_AnimalID = animal, .col_JournalID = 5})
        ui.Answer = DialogResult.Yes

        Dim result = ui.Edit(ui.Stored(id, start), Sub(f)
                                                       f.TextEditSubject.Text = "Changed"
                                                       f.SimpleButtonOk.PerformClick()
                                                   End Sub)

        Assert.Equal(DialogResult.OK, result)
        Assert.Single(ui.Messages)
        Assert.Equal("Changed", Row(id).col_Subject)
    End Sub

    <Fact>
    Public Sub ACustomerGivenToAStoredAppointmentWithoutOneIsSentItsSms()
        ' A customer with one animal and a phone number unique to this test; Item1 is the customer
        ' id and Item2 the animal id.
        Dim customer = AppointmentsFixture.CustomerWithAnimal("0702" & DbFixture.Unique())
        Dim start = Date.Today.AddDays(2).AddHours(17)
        Dim id = Visit(customer.Item1, customer.Item2, start)
        Using ctx As New TorriTixDataContext
            Dim stored = ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = id)
            ' The row loses its customer and is flagged as already sent, so the SMS checked below
            ' comes from this edit.
            stored.col_CustomerID = Nothing
            stored.col_SmsIsSent = True
            ctx.SubmitChanges()
        End Using
        ' The gateway the host sets up at start (another test may have taken it away).
        Torritix.Journal.WebServiceClient.SendSms.Service = Torritix.Host.SmsGateway.Instance

        ui.Edit(ui.Stored(id, start), Sub(f)
                                          PickCustomer(f, customer.Item1)
                                          f.SimpleButtonOk.PerformClick()
                                      End Sub)

        Assert.Equal(customer.Item1, Row(id).col_CustomerID)
        Dim handler As New Torritix.Communication.Appointments.SmsHandler(New WindowsFormsSynchronizationContext())
        ' WaitFor polls until exactly one message is found for the row, and the assert fails if
        ' that never happens.
        Assert.True(AppointmentsFixture.WaitFor(Function() handler.GetExistingSmsMessagesForAppointment(Row(id)).Count = 1))
    End Sub

    <Fact>
    Public Sub APrivateAppointmentIsStoredAsType2WithoutCustomer()
        Dim apt = ui.NewAppointment(12)

        ui.Edit(apt, Sub(f)
                         ' Checking Private disables the customer lookup, so the appointment is
                         ' stored without a customer.
                         UiFixture.Field(f, "CheckEditPrivate").Checked = True
                         Assert.False(UiFixture.Field(f, "SearchableLookUpEditCustomer").Enabled)
                         f.TextEditSubject.Text = "Dentist"
                         f.SimpleButtonOk.PerformClick()
                     End Sub)

        Dim stored = Row(IdOf(apt))
        Assert.Equal(CInt(AppointmentTypes.PRIVATE_EVENT), stored.col_AppointmentTypeID)
        ' A missing customer may come back as Nothing, which If maps to 0.
        Assert.Equal(0, If(stored.col_CustomerID, 0))
        Assert.Equal("Dentist", stored.col_Subject)
    End Sub

    <Fact>
    Public Sub AFreeTextAppointmentWithRecurrenceIsStoredAsASeries()
        Dim apt = ui.NewAppointment(13)
        ' The recurrence dialog opened below is confirmed with its OK button, keeping its default
        ' pattern.
        ui.OnDialog = Sub(d) d.Controls.OfType(Of Button).Single(Function(b) b.Text = "OK").PerformClick()

        ui.Edit(apt, Sub(f)
                         ' The recurrence button stays hidden until the appointment is made free
                         ' text.
                         Assert.False(f.SimpleButtonRecurrence.Visible)
                         f.CheckEditFreeTextAppointment.Checked = True
                         f.TextEditSubject.Text = "Staff meeting"
                         f.SimpleButtonRecurrence.PerformClick()
                         f.SimpleButtonOk.PerformClick()
                     End Sub)

        Dim id = IdOf(apt)
        Dim stored = Row(id)
        Assert.Equal(CInt(AppointmentTypes.FREE_TEXT), stored.col_AppointmentTypeID)
        Assert.Equal(CInt(AppointmentType.Pattern), stored.col_Type)
        Assert.False(String.IsNullOrEmpty(stored.col_RecurrenceInfo))
        ' The series is expanded in the storage: one occurrence a day.
        ui.Stored(id, apt.Start)
        ' Three days from the start date yield the occurrences on the start day and the two days
        ' after, each at the same time of day.
        Dim days = ui.Scheduler.Storage.GetAppointments(apt.Start.Date, apt.Start.Date.AddDays(3)).Cast(Of Appointment).
            Where(Function(a) IdOf(a) = id).Select(Function(a) a.Start).ToList
        Assert.Equal({apt.Start, apt.Start.AddDays(1), apt.Start.AddDays(2)}, days)
    End Sub

    <Fact>
    Public Sub AReminderIsStoredWithTheAppointment()
        Dim customer = DbFixture.Customer()
        Animal(customer)
        Dim apt = ui.NewAppointment(14)

        ui.Edit(apt, Sub(f)
                         PickCustomer(f, customer)
                         f.CheckEditReminder.Checked = True
                         ' The duration is set on the form's private reminder editor; the checks
                         ' cover both the in-memory appointment and the stored reminder info.
                         UiFixture.Field(f, "DurationEdit1").Duration = TimeSpan.FromMinutes(30)
                         f.SimpleButtonOk.PerformClick()
                     End Sub)

        Assert.True(apt.HasReminder)
        Assert.Equal(TimeSpan.FromMinutes(30), apt.Reminder.TimeBeforeStart)
        Assert.False(String.IsNullOrEmpty(Row(IdOf(apt)).col_ReminderInfo))
    End Sub

    <Fact>
    Public Sub TheTimesSpinByAQuarterAndAnEndBeforeTheStartIsPutBack()
        Dim customer = DbFixture.Customer()
        Animal(customer)
        Dim apt = ui.NewAppointment(15)
        Dim start = apt.Start

        ui.Edit(apt, Sub(f)
                         PickCustomer(f, customer)
                         ' Two upward spins move the start 15 minutes each, to start + 30; one
                         ' downward spin on the end follows.
                         UiFixture.CallPrivate(f, "TimeEditStart_Spin", f.TimeEditStart, New SpinEventArgs(True))
                         UiFixture.CallPrivate(f, "TimeEditStart_Spin", f.TimeEditStart, New SpinEventArgs(True))
                         UiFixture.CallPrivate(f, "TimeEditEndTime_Spin", f.TimeEditEndTime, New SpinEventArgs(False))
                         ' An end two hours before the start is refused; the end shows start + 45
                         ' again, and that value is stored.
                         f.TimeEditEndTime.EditValue = start.AddHours(-2)
                         Assert.Equal(start.AddMinutes(45).TimeOfDay, f.TimeEditEndTime.Time.TimeOfDay)
                         f.SimpleButtonOk.PerformClick()
                     End Sub)

        Dim stored = Row(IdOf(apt))
        Assert.Equal(start.AddMinutes(30), stored.col_StartDate)
        Assert.Equal(start.AddMinutes(45), stored.col_EndDate)
    End Sub

    <Fact>
    Public Sub TheCustomerDecidesTheSmsBoxAndTheReferralBannerAndAReferralMustBeConfirmed()
        ' The referred customer gets a contact of type 2; the plain customer has neither the
        ' referral nor the contact.
        Dim referred = DbFixture.Customer(pIsReferred:=1)
        Animal(referred)
        DbFixture.Insert(New tbl_ContactCustomer With {.col_CustomerID = referred, .col_ContactTypeID = 2, .col_ContactValue = "91234567"})
        Dim plain = DbFixture.Customer()
        Animal(plain)
        Dim apt = ui.NewAppointment(16)
        ' No comes first, so the referral confirmation refuses the first OK.
        ui.Answer = DialogResult.No
        Torritix.Journal.WebServiceClient.SendSms.Service = Torritix.Host.SmsGateway.Instance

        Try
            ui.Edit(apt, Sub(f)
                         Dim info = UiFixture.Field(f, "SimpleLabelItemInfo")
                         PickCustomer(f, referred)
                         ' Picking the referred customer enables and checks Send SMS and shows the
                         ' info banner; the plain customer reverses both, and the referred one
                         ' brings them back.
                         Assert.True(f.CheckEditSendSMS.Enabled AndAlso f.CheckEditSendSMS.Checked)
                         Assert.Equal(DevExpress.XtraLayout.Utils.LayoutVisibility.Always, info.Visibility)
                         PickCustomer(f, plain)
                         Assert.False(f.CheckEditSendSMS.Enabled OrElse f.CheckEditSendSMS.Checked)
                         Assert.Equal(DevExpress.XtraLayout.Utils.LayoutVisibility.Never, info.Visibility)
                         PickCustomer(f, referred)
                         f.SimpleButtonOk.PerformClick()
                         ' The first OK raises one confirmation, answered No, and the form stays
                         ' open; the second OK is answered Yes and saves.
                         Assert.True(f.Visible)
                         Assert.Single(ui.Messages)
                         ui.Answer = DialogResult.Yes
                         f.SimpleButtonOk.PerformClick()
                     End Sub)
        Finally
            ' Reset to Nothing so later tests start without a gateway.
            Torritix.Journal.WebServiceClient.SendSms.Service = Nothing
        End Try

        Dim stored = Row(IdOf(apt))
        Assert.Equal(referred, stored.col_CustomerID)
    End Sub

    <Fact>
    Public Sub ANewAppointmentTakesTheVisitAddressOfTheEmployeesDepartment()
        Dim address = "Farm road " & Unique()
        ' A new department with a unique visit address is linked to the fixture's employee; the
        ' new appointment's address box shows it and col_Location stores it.
        Dim department = DbFixture.Insert(New tbl_Department With {.col_Department = "Mobile unit", .col_ClinicID = 1, .col_VisitAddress = address}).col_ID
        DbFixture.Insert(New tbl_RosterEmployeeDepartment With {.col_EmployeeID = ui.EmployeeID, .col_DepartmentID = department})
        Dim customer = DbFixture.Customer()
        Animal(customer)
        Dim apt = ui.NewAppointment(17)

        ui.Edit(apt, Sub(f)
                         Assert.Equal(address, f.ComboBoxEditVisitAddress.Text)
                         PickCustomer(f, customer)
                         f.SimpleButtonOk.PerformClick()
                     End Sub)

        Assert.Equal(address, Row(IdOf(apt)).col_Location)
    End Sub

    <Fact>
    Public Sub OkIsRefusedWithoutSubjectAnimalOrAFutureStart()
        Dim customer = DbFixture.Customer()
        Dim apt = ui.NewAppointment(18)
        Dim past = ui.NewAppointment(9)
        past.Start = Date.Today.AddDays(-1).AddHours(9)

        ' The first OK, with neither subject nor customer, yields only the subject error; the
        ' second has a subject, but the customer owns no animal yet.
        Dim result = ui.Edit(apt, Sub(f)
                                      f.SimpleButtonOk.PerformClick()
                                      Assert.Equal({ErrorsRes.SubjectRequired}, ui.Messages)
                                      PickCustomer(f, customer)
                                      f.TextEditSubject.Text = "Check-up"
                                      f.SimpleButtonOk.PerformClick()
                                      Assert.StartsWith(StringsRes.AppointmentValidationCustomerAndAnimalMissing, ui.Messages.Last)
                                      Assert.True(f.Visible)
                                  End Sub)
        ' Both refusals keep the form open, and the edit ends by Cancel without storing an ID.
        Assert.Equal(DialogResult.Cancel, result)
        Assert.Equal(0, IdOf(apt))

        ' With an animal added, only the past start, yesterday at 9:00, remains to be refused.
        Animal(customer)
        ui.Edit(past, Sub(f)
                          PickCustomer(f, customer)
                          f.SimpleButtonOk.PerformClick()
                          Assert.StartsWith(StringsRes.AppointmentValidationNoPassedAppointments, ui.Messages.Single)
                      End Sub)
        Assert.Equal(0, IdOf(past))
    End Sub

    <Fact>
    Public Sub AnAnimalPickedKeepsTheCustomerAndBuildsTheSubject()
        Dim name = "Hansen " & Unique()
        Dim customer = Insert(New tbl_Customer With {.col_Customer = name}).col_ID
        Insert(New tbl_Animal With {.col_Name = "Xena", .col_CustomerID = customer, .col_AnimalStatusID = 1})
        Insert(New tbl_Animal With {.col_Name = "Rex", .col_CustomerID = customer, .col_AnimalStatusID = 1})
        ' This test uses its own fixture, shadowing the field, and closes it in Finally.
        Dim ui As New EditFormFixture
        Dim shown As String = Nothing, subject As String = Nothing
        Try
            ui.Edit(ui.NewAppointment(), Sub(f)
                                             Dim lookup = UiFixture.Field(f, "SearchableLookUpEditCustomer")
                                             Dim box = CType(UiFixture.Field(lookup, "Box"), TextBox)
                                             ' Types the name into the lookup's inner text box one
                                             ' character more each time, as typing would.
                                             For i = 1 To name.Length
                                                 box.Text = name.Substring(0, i)
                                             Next
                                             lookup.EditValue = customer
                                             ' Only Xena, of the customer's two animals, is
                                             ' checked before the popup is confirmed.
                                             CType(UiFixture.Field(f, "ListViewAnimals"), ListView).Items.Cast(Of ListViewItem).
                                                 Single(Function(item) CType(item.Tag, ShortAnimal).col_Name = "Xena").Checked = True
                                             CType(UiFixture.Field(f, "SimpleButtonPopupOK"), SimpleButton).PerformClick()
                                             shown = lookup.Text
                                             subject = f.TextEditSubject.Text
                                             ' Values are captured inside the edit and asserted
                                             ' after it; Cancel leaves nothing stored.
                                             f.SimpleButtonCancel.PerformClick()
                                         End Sub)
        Finally
            ui.Close()
        End Try
        Assert.Equal(name, shown)
        ' The subject is the customer name and the checked animal joined by a dash.
        Assert.Equal(name & " - Xena", subject)
    End Sub

    <Fact>
    Public Sub AWeeklySeriesEndingAfterSixIsShownFourWeeksOn()
        Dim ui As New EditFormFixture
        Try
            Dim start = New Date(2031, 1, 10, 15, 0, 0)
            ' A roster shift from 8 to 16 for the fixture's employee and function on the series'
            ' first day, loaded by RefreshControls before the appointment is created.
            DbFixture.Appointment(AppointmentTypes.Roster, start.Date.AddHours(8), Sub(a)
                                                                                      a.col_EndDate = start.Date.AddHours(16)
                                                                                      a.col_EmployeeID = ResourceIds(ui.EmployeeID)
                                                                                      a.col_FunctionID = ResourceIds(ui.FunctionID)
                                                                                  End Sub)
            ui.Scheduler.GoToDate(start.Date)
            UiFixture.CallPrivate(ui.Screen, "RefreshControls")
            ' A weekly series on the start's weekday, 15:00–15:30, ending after six occurrences:
            ' days 0, 7, 14, 21, 28 and 35.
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
            ' The fixture is closed before the screen is reopened, hence the IsDisposed check in
            ' Finally.
            ui.Close()
            Dim id = CInt(apt.CustomFields("ID"))
            ' 28 days on is the fifth of the six occurrences, which a freshly opened screen must
            ' load from the database.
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

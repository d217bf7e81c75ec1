Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Torritix.Common.DevTypes
Imports Torritix.Common.Resources
Imports Torritix.Data

' A deleted appointment after a reload, an animal picked in the edit form, the import wizard's review text and
' the booking of a reminder type without autobooking, each through the program's own code.
<Collection("Database")>
Public Class DeletedAnimalWizardBookingTests

    Private Shared ReadOnly Tomorrow As Date = Date.Today.AddDays(1)

    <Fact>
    Public Sub ADeletedAppointmentIsNotShownAfterTheScreenReloads()
        Dim emp = AppointmentsFixture.RosteredEmployee(Tomorrow)
        Dim aptId = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Tomorrow.AddHours(9), Sub(a) a.col_EmployeeID = ResourceIds(emp))
        Dim screen = OpenAppointmentsOn(Tomorrow)
        Try
            Dim apt = ShownAppointment(screen, aptId)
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
    Public Sub AnAnimalPickedKeepsTheCustomerAndBuildsTheSubject()
        Dim name = "Hansen " & Unique()
        Dim customer = Insert(New tbl_Customer With {.col_Customer = name}).col_ID
        Insert(New tbl_Animal With {.col_Name = "Xena", .col_CustomerID = customer, .col_AnimalStatusID = 1})
        Insert(New tbl_Animal With {.col_Name = "Rex", .col_CustomerID = customer, .col_AnimalStatusID = 1})
        Dim ui As New EditFormFixture
        Dim shown As String = Nothing, subject As String = Nothing
        Try
            ui.Edit(ui.NewAppointment(), Sub(f)
                                             Dim lookup = UiFixture.Field(f, "SearchableLookUpEditCustomer")
                                             Dim box = CType(UiFixture.Field(lookup, "Box"), TextBox)
                                             For i = 1 To name.Length
                                                 box.Text = name.Substring(0, i)
                                             Next
                                             lookup.EditValue = customer
                                             CType(UiFixture.Field(f, "ListViewAnimals"), ListView).Items.Cast(Of ListViewItem).
                                                 Single(Function(item) CType(item.Tag, ShortAnimal).col_Name = "Xena").Checked = True
                                             CType(UiFixture.Field(f, "SimpleButtonPopupOK"), SimpleButton).PerformClick()
                                             shown = lookup.Text
                                             subject = f.TextEditSubject.Text
                                             f.SimpleButtonCancel.PerformClick()
                                         End Sub)
        Finally
            ui.Close()
        End Try
        Assert.Equal(name, shown)
        Assert.Equal(name & " - Xena", subject)
    End Sub

    <Fact>
    Public Sub TheImportWizardsReviewHoldsTheCounts()
        Dim dept = ListsFixture.Department()
        Dim users = {"Ada", "Bo", "Cy"}.Select(Function(n)
                                                  Dim u = Insert(New tbl_User With {.col_Name = n & " Import" & Unique()})
                                                  Insert(New tbl_UserAccountClient With {.col_UserID = u.col_ID, .col_DepartmentID = dept.col_ID})
                                                  Return u.col_ID
                                              End Function).ToArray
        Dim oldUser = Unique()
        ListsFixture.Employee(Sub(e) e.col_OldID = oldUser)
        Dim from = New Date(2040, 1, 1)
        For d = 1 To 3
            Insert(New tbl_TimeReservation With {.col_Start = from.AddDays(d).AddHours(9), .col_End = from.AddDays(d).AddHours(10), .col_TimeReservationUserID = oldUser})
        Next

        Dim wizard = ListsFixture.Shown(New ImportWizard())
        Try
            Dim control = CType(UiFixture.Field(wizard, "WizardControl1"), DevExpress.XtraWizard.WizardControl)
            control.SelectedPageIndex = 1
            Dim view = CType(UiFixture.Field(wizard, "GridViewUserSelect"), DevExpress.XtraGrid.Views.Grid.GridView)
            Dim handleOf = Function(id As Integer) Enumerable.Range(0, view.DataRowCount).Single(Function(h) CInt(view.GetRowCellValue(h, "UserID")) = id)
            view.SetRowCellValue(handleOf(users(0)), "IsEmployee", True)
            view.SetRowCellValue(handleOf(users(1)), "IsEmployee", True)
            view.SetRowCellValue(handleOf(users(2)), "IsFunction", True)
            control.SelectedPageIndex = 2
            CType(UiFixture.Field(wizard, "DateEditImportDataFrom"), DateEdit).DateTime = from
            control.SelectedPageIndex = 3
            Assert.Equal("Functions to import: 1. Employees to import: 2. Their appointments are imported from " & from.ToShortDateString & "." & vbLf &
                         "Functions with a department: 1. Employees with a department: 2." & vbLf & "Appointments to import: 3.",
                         CType(UiFixture.Field(wizard, "LabelControlReview"), LabelControl).Text)
        Finally
            wizard.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub AReminderTypeWithoutAutobookingGetsNoSlot()
        UiFixture.MainWindow()
        Dim animal = AppointmentsFixture.CustomerWithAnimal().Item2
        Dim journal = Insert(New tbl_Journal With {.col_AnimalID = animal, .col_DepartmentID = 1}).col_ID
        Dim type = Insert(New tbl_ReminderType With {.col_MeetingDays = 5, .col_BookingIntervalDaysAhead = 7, .col_UseAutobooking = False}).col_ID
        Dim reminder = Insert(New tbl_Reminder With {.col_DepartmentID = 1, .col_ReminderTypeID = type, .col_JournalID = journal}).col_ID

        Dim result = New BookingService().PreviewReminderBooking(reminder, Date.Today.AddDays(3), Guid.NewGuid)

        Assert.Equal(StringsRes.NoAvailableVeterinarian, result.Message)
        Assert.Null(result.Start)
    End Sub

End Class

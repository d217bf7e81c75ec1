Imports DevExpress.XtraNavBar
Imports DevExpress.XtraScheduler
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The Administration screen (roster, work time, public holidays, EOC rates) opened as the program opens it,
' driven through its own handlers.
<Collection("Database")>
Public Class AdministrationScreenTests

    ' A Monday of its own for each test, so that only its staff work that day.
    Private Shared Function NewDay() As Date
        Dim n = Unique()
        ' Because * binds tighter than \ in Visual Basic, the week offset is n \ 7000 plus n Mod
        ' 1000, taken Mod 3000. For n = 12345 that is 1 + 345 = 346 weeks, 2422 days after 7 March
        ' 2033. Adding whole weeks keeps the weekday, so each result is a Monday between 0 and
        ' 2999 weeks after that date.
        Return New Date(2033, 3, 7).AddDays(7 * ((n \ 1000 * 7 + n Mod 1000) Mod 3000))
    End Function

    ''' <summary>
    ''' Switches the ribbon of an open screen to the page held in the field named pPage. Both the
    ''' ribbon and the page are read through UiFixture.Field by their field names, so a renamed
    ''' designer field breaks these tests at run time, not at compile time. The Pump call lets the
    ''' screen handle the page change before the caller checks its result.
    ''' </summary>
    Private Shared Sub SelectPage(ByVal pScreen As Administration, ByVal pPage As String)
        Dim ribbon = CType(UiFixture.Field(pScreen, "RibbonControl1"), DevExpress.XtraBars.Ribbon.RibbonControl)
        ribbon.SelectedPage = CType(UiFixture.Field(pScreen, pPage), DevExpress.XtraBars.Ribbon.RibbonPage)
        UiFixture.Pump(100)
    End Sub

    <Fact>
    Public Sub RibbonPagesSwapTheCentrePanelAndTheStorage()
        ' Follows the ribbon through every page and back to the roster. Each scheduler page must
        ' put its own storage into the one shared scheduler, while the employees page puts the
        ' employee list in place of the centre panel's first control.
        Dim screen = UiFixture.Open(Of Administration)()
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            Dim panel = CType(UiFixture.Field(screen, "PanelContainer"), Control)
            Assert.Same(Storage(screen, "StorageRoster"), scheduler.Storage)
            SelectPage(screen, "RibbonPageWorkTime")
            Assert.Same(Storage(screen, "StorageEmployeesWorktime"), scheduler.Storage)
            SelectPage(screen, "RibbonPageEmployees")
            Assert.Same(UiFixture.Field(screen, "m_EmployeeListUC"), panel.Controls(0))
            SelectPage(screen, "RibbonPagePublicHolidays")
            Assert.Same(Storage(screen, "StoragePublicHolidays"), scheduler.Storage)
            ' After the employees page, switching to a scheduler page must put the scheduler back
            ' as the panel's first control.
            Assert.Same(scheduler, panel.Controls(0))
            SelectPage(screen, "RibbonPageEOCRates")
            Assert.Same(Storage(screen, "StorageEOCRates"), scheduler.Storage)
            SelectPage(screen, "RibbonPageRoster")
            Assert.Same(Storage(screen, "StorageRoster"), scheduler.Storage)
        Finally
            ' Closing in Finally keeps a failed assertion from leaving the screen open for the
            ' tests that follow.
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFunctionDroppedOnAnEmployeeCellBecomesARosterEntry()
        Dim Day = NewDay()
        Dim s = Staff(Day)
        Dim screen = OpenAdministrationOn(Day)
        Try
            ' The point is the cell of the employee's column at 10:00 on the test's day.
            ' DoDropFunction is called with it directly instead of a real drag, and its result
            ' must be an Appointment.
            Dim pt = UiFixture.CellPoint(Scheduler(screen), s.Emp.col_ID, Day.AddHours(10))
            Dim apt = CType(UiFixture.CallPrivate(screen, "DoDropFunction", pt, s.Fn), Appointment)
            Assert.NotNull(apt)
            ' The row is looked up from the employee's side, and Assert.Single fails if the drop
            ' wrote no roster entry or more than one. The function must be stored in
            ' col_FunctionID in the form ResourceIds gives for its id.
            Dim row = Assert.Single(RowsOf("E", s.Emp.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
            Assert.Equal(ResourceIds(s.Fn.col_ID), row.col_FunctionID)
            Assert.Equal(Day.AddHours(10), row.col_StartDate)
        Finally
            screen.Close()
        End Try
    End Sub

    ' An employee dragged from the nav bar (grouped by function) and dropped on a function's cell.
    <Fact>
    Public Sub AnEmployeeDroppedFromTheNavBarOnAFunctionCellBecomesARosterEntry()
        Dim day = NewDay()
        Dim s = Staff(day)
        Dim screen = OpenAdministrationOn(day)
        Try
            ' grouped by function, the nav bar lists each function's employees
            UiFixture.CallPrivate(screen, "RosterResourceFilter1_SelectedResourceHasChanged", Enumerators.GroupByEnum.[Function])
            UiFixture.Pump()
            Dim navBar = CType(UiFixture.Field(screen, "NavBarControlEmployees"), NavBarControl)
            ' All item links of all groups are flattened and their Tags cast with TryCast, so a
            ' Tag of another type becomes Nothing and is skipped. First throws, and the test
            ' fails, if the employee is not listed.
            Dim employee = navBar.Groups.SelectMany(Function(g) g.ItemLinks).Select(Function(l) TryCast(l.Item.Tag, tbl_RosterEmployee)).
                First(Function(emp) emp IsNot Nothing AndAlso emp.col_ID = s.Emp.col_ID)
            Dim scheduler = UiFixture.Scheduler(screen)
            ' CellPoint gives a point in the scheduler's own coordinates, while DragEventArgs
            ' carries screen coordinates, hence PointToScreen before the event is built.
            Dim pt = scheduler.PointToScreen(UiFixture.CellPoint(scheduler, s.Fn.col_ID, day.AddHours(10)))
            ' The drag-drop handler is called directly. The employee object is the dragged data,
            ' with no modifier keys, every effect allowed and Move as the effect.
            UiFixture.CallPrivate(screen, "SchedulerControl1_DragDrop", scheduler,
                                  New DragEventArgs(New DataObject(employee), 0, pt.X, pt.Y, DragDropEffects.All, DragDropEffects.Move))
            ' Mirror of the previous test: the row is found under the function and must name the
            ' employee in col_EmployeeID.
            Dim row = Assert.Single(RowsOf("F", s.Fn.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
            Assert.Equal(ResourceIds(s.Emp.col_ID), row.col_EmployeeID)
            Assert.Equal(day.AddHours(10), row.col_StartDate)
        Finally
            screen.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates an appointment from a selection, as the scheduler does for a user. The interval and
    ''' resource are selected through the scheduler's private SetSelection, then
    ''' CreateNewAppointment is called. A pResourceID of 0 selects ResourceEmpty.Resource, for pages
    ''' whose entries have no resource. Callers register AdminFixture.WhenShown first, because the
    ''' edit form is filled and confirmed by that handler while this runs.
    ''' </summary>
    Private Shared Sub NewAppointmentAt(ByVal pScreen As Administration, ByVal pStart As Date, ByVal pEnd As Date, ByVal pResourceID As Integer)
        Dim scheduler = UiFixture.Scheduler(pScreen)
        Dim resource = If(pResourceID = 0, ResourceEmpty.Resource, scheduler.Storage.Resources.GetResourceById(pResourceID))
        UiFixture.CallPrivate(scheduler, "SetSelection", New TimeInterval(pStart, pEnd), resource)
        UiFixture.CallPrivate(scheduler, "CreateNewAppointment", False, False)
    End Sub

    <Fact>
    Public Sub ANewShiftSavedInTheRosterFormHoldsFunctionAndEmployee()
        Dim Day = NewDay()
        Dim s = Staff(Day)
        Dim screen = OpenAdministrationOn(Day)
        Try
            ' The handler must be registered before the appointment is created. It picks the
            ' function in the form's lookup and presses OK through the button's handler.
            AdminFixture.WhenShown(Function(f) TypeOf f Is RosterAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "LookUpEditFunctions"), DevExpress.XtraEditors.LookUpEdit).EditValue = s.Fn.col_ID
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            NewAppointmentAt(screen, Day.AddHours(9), Day.AddHours(11), s.Emp.col_ID)
            ' The new shift was created on the employee's column. So the employee side must hold
            ' one roster entry carrying the function chosen in the form and the selection's end of
            ' 11:00.
            Dim row = Assert.Single(RowsOf("E", s.Emp.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
            Assert.Equal(ResourceIds(s.Fn.col_ID), row.col_FunctionID)
            Assert.Equal(Day.AddHours(11), row.col_EndDate)
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AHolidaySavedInTheHolidayFormIsAllDayWithoutResources()
        Dim Day = NewDay()
        ' A subject of its own lets the row be found in the whole table without knowing its id.
        Dim name = "Holiday " & Unique()
        Dim screen = OpenAdministrationOn(Day)
        Try
            SelectPage(screen, "RibbonPagePublicHolidays")
            AdminFixture.WhenShown(Function(f) TypeOf f Is HolidayAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "TextEditSubject"), Control).Text = name
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            ' 0 gives no resource. The selection covers only 9:00 to 10:00, yet the saved row must
            ' be all day.
            NewAppointmentAt(screen, Day.AddHours(9), Day.AddHours(10), 0)
            Using ctx As New TorriTixDataContext
                Dim row = Assert.Single(ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = name))
                Assert.Equal(CInt(AppointmentTypes.PublicHolidays), row.col_AppointmentTypeID)
                Assert.True(row.col_AllDay)
                ' IsNullOrEmpty accepts both Nothing and an empty string, so either way of storing
                ' no resource passes.
                Assert.True(String.IsNullOrEmpty(row.col_EmployeeID) AndAlso String.IsNullOrEmpty(row.col_FunctionID))
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AWorktimeSavedInTheWorktimeFormIsTheEmployeesWorktime()
        Dim Day = NewDay()
        Dim s = Staff(Day)
        Dim name = "Worktime " & Unique()
        Dim screen = OpenAdministrationOn(Day)
        Try
            SelectPage(screen, "RibbonPageWorkTime")
            AdminFixture.WhenShown(Function(f) TypeOf f Is WorktimeAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "TextEditSubject"), Control).Text = name
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            ' The worktime is placed on the day after the test's Monday, 9:00 to 12:00, in the
            ' employee's column.
            NewAppointmentAt(screen, Day.AddDays(1).AddHours(9), Day.AddDays(1).AddHours(12), s.Emp.col_ID)
            Using ctx As New TorriTixDataContext
                Dim row = Assert.Single(ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = name))
                Assert.Equal(CInt(AppointmentTypes.EmployeeWorktime), row.col_AppointmentTypeID)
                ' The employee must be stored as the resource id list that ResourceIds builds, and
                ' the end as the selection's end.
                Assert.Equal(ResourceIds(s.Emp.col_ID), row.col_EmployeeID)
                Assert.Equal(Day.AddDays(1).AddHours(12), row.col_EndDate)
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AGeneralEOCRateIsSavedAsTypeEightWithItsPercentage()
        Dim Day = NewDay()
        Dim s = Staff(Day)
        Dim name = "Rate " & Unique()
        Dim screen = OpenAdministrationOn(Day)
        Try
            SelectPage(screen, "RibbonPageEOCRates")
            ' Whatever resource comes first in the EOC rates storage is used; the test only needs
            ' the rate to be saved on some resource.
            Dim resource = Scheduler(screen).Storage.Resources.Items(0)
            AdminFixture.WhenShown(Function(f) TypeOf f Is EOCRateEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "TextEditSubject"), Control).Text = name
                                       ' The rate is typed as text, as a user would type it, and
                                       ' must arrive as the decimal 12.5 in col_PricePercentage.
                                       CType(UiFixture.Field(f, "TextEditRate"), Control).Text = "12.5"
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            NewAppointmentAt(screen, Day.AddHours(9), Day.AddHours(12), CInt(resource.Id))
            Using ctx As New TorriTixDataContext
                Dim row = Assert.Single(ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = name))
                ' The type is checked against the literal 8, as the test's name states, not
                ' against an AppointmentTypes member.
                Assert.Equal(8, row.col_AppointmentTypeID)
                Assert.Equal(12.5D, row.col_PricePercentage.Value)
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ADefaultWorktimeIsSavedWithoutAResource()
        ' This date is not tied to a weekday: it is 1 May 2034 plus Unique() Mod 2000 days. The
        ' subject below takes a second Unique value.
        Dim day = New Date(2034, 5, 1).AddDays(Unique() Mod 2000)
        Dim name = "Default " & Unique()
        ' Stays Nothing unless a message box appears; the timer below records its caption here.
        Dim refused As String = Nothing
        Dim screen = AdminFixture.OpenAdministrationOn(day)
        ' A Windows Forms timer ticks on the UI thread through whatever message loop is running,
        ' including a modal form's. So every 50 ms it can find a visible modal MessageBoxForm,
        ' note its text and close it with OK. Without it, an unexpected message box would block
        ' the test.
        Dim boxes As New Timer With {.Interval = 50}
        AddHandler boxes.Tick, Sub()
                                   ' ToList takes a copy first, because setting DialogResult
                                   ' closes the box and changes Application.OpenForms while it
                                   ' would be enumerated.
                                   For Each box In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f.Modal AndAlso f.GetType().Name = "MessageBoxForm").ToList
                                       refused = box.Text
                                       box.DialogResult = DialogResult.OK
                                   Next
                               End Sub
        Try
            SelectPage(screen, "RibbonPageWorkTime")
            ' The selection of 8:00 to 16:00 on the empty resource is made before the
            ' default-worktime handler runs, and the saved row must end at 16:00.
            UiFixture.CallPrivate(UiFixture.Scheduler(screen), "SetSelection", New TimeInterval(day.AddHours(8), day.AddHours(16)), ResourceEmpty.Resource)
            AdminFixture.WhenShown(Function(f) TypeOf f Is WorktimeAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "TextEditSubject"), Control).Text = name
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                       ' If OK left the form open, it is closed so that the test
                                       ' does not stay blocked in it.
                                       If f.Visible Then f.Close()
                                   End Sub)
            ' The timer starts only now, just before the handler that may show a message box.
            boxes.Start()
            UiFixture.CallPrivate(screen, "DefaultWorktimeEditAppointmentFormShowing", screen, EventArgs.Empty)
            ' A caption here means a message box was shown and answered by the timer; the default
            ' worktime must be saved without one.
            Assert.Null(refused)
            Using ctx As New TorriTixDataContext
                Dim row = Assert.Single(ctx.tbl_RosterAppointments.Where(Function(a) a.col_Subject = name))
                Assert.Equal(CInt(AppointmentTypes.EmployeeWorktime), row.col_AppointmentTypeID)
                Assert.True(String.IsNullOrEmpty(row.col_EmployeeID))
                Assert.Equal(day.AddHours(16), row.col_EndDate)
            End Using
        Finally
            ' Disposing the timer stops its ticks before the screen is closed.
            boxes.Dispose()
            screen.Close()
        End Try
    End Sub

    ' Right-click > Edit Series on a roster series' entry opens the form on the series pattern.
    <Fact>
    Public Sub ARosterSeriesEditedThroughItsFormIsSaved()
        Dim day = NewDay()
        Dim s = Staff(day)
        ' The row is created as a recurring series starting at 9:00 on the test's day. It has a
        ' fresh Guid as the recurrence id and its start written in the sortable s format.
        Dim id = Appointment(AppointmentTypes.RosterEntry, day.AddHours(9), Sub(a)
                                                                               a.col_EmployeeID = ResourceIds(s.Emp.col_ID)
                                                                               a.col_FunctionID = ResourceIds(s.Fn.col_ID)
                                                                               a.col_Type = 1
                                                                               a.col_RecurrenceInfo = String.Format("<RecurrenceInfo Id=""{0}"" Start=""{1:s}"" Range=""1"" Type=""0"" Periodicity=""1"" OccurrenceCount=""2"" WeekDays=""127"" />", Guid.NewGuid, day.AddHours(9))
                                                                           End Sub)
        Dim screen = OpenAdministrationOn(day)
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            ' Single requires exactly one occurrence of the series within the test's day.
            Dim occurrence = scheduler.Storage.GetAppointments(day, day.AddDays(1)).Cast(Of Appointment).Single(Function(a) a.IsOccurrence)
            AdminFixture.WhenShown(Function(f) TypeOf f Is RosterAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "MemoEditDescription"), Control).Text = "series edited"
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            ' The occurrence is selected first, then the form is opened on its RecurrencePattern.
            ' The edit therefore applies to the series and must be saved on the row with the
            ' series' id.
            UiFixture.CallPrivate(scheduler, "SelectAppointment", occurrence, Nothing)
            scheduler.ShowEditAppointmentForm(occurrence.RecurrencePattern)
            Using ctx As New TorriTixDataContext
                Assert.Equal("series edited", ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = id).col_Description)
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ARosterEntryEditedThroughItsFormKeepsItsStatus()
        Dim day = NewDay()
        Dim s = Staff(day)
        ' The row starts with a col_Status of 2 that the form must not overwrite.
        Dim id = Appointment(AppointmentTypes.RosterEntry, day.AddHours(9), Sub(a)
                                                                               a.col_EmployeeID = ResourceIds(s.Emp.col_ID)
                                                                               a.col_FunctionID = ResourceIds(s.Fn.col_ID)
                                                                               a.col_Status = 2
                                                                           End Sub)
        Dim screen = OpenAdministrationOn(day)
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            ' The custom field ID carries the row's id, which finds the storage appointment loaded
            ' from that row.
            Dim entry = scheduler.Storage.GetAppointments(day, day.AddDays(1)).Cast(Of Appointment).Single(Function(a) CInt(a.CustomFields("ID")) = id)
            AdminFixture.WhenShown(Function(f) TypeOf f Is RosterAppointmentEditForm,
                                   Sub(f)
                                       CType(UiFixture.Field(f, "MemoEditDescription"), Control).Text = "status kept"
                                       UiFixture.CallPrivate(f, "SimpleButtonOk_Click", f, EventArgs.Empty)
                                   End Sub)
            UiFixture.CallPrivate(scheduler, "SelectAppointment", entry, Nothing)
            scheduler.ShowEditAppointmentForm(entry)
            Using ctx As New TorriTixDataContext
                Dim row = ctx.tbl_RosterAppointments.Single(Function(a) a.col_ID = id)
                ' Description and status are compared as one string array, so a failure shows both
                ' values.
                Assert.Equal({"status kept", "2"}, {row.col_Description, CStr(row.col_Status)})
            End Using
        Finally
            screen.Close()
        End Try
    End Sub

    ' The user unticks an employee in the resources list, then moves the roster a day on.
    <Fact>
    Public Sub AnUntickedEmployeeStaysUntickedAndHiddenAfterADateChange()
        Dim day = NewDay()
        Dim s = Staff(day)
        ' A second employee on the same day shows that only the unticked one is affected.
        Dim other = Staff(day)
        For Each emp In {s.Emp, other.Emp}
            ' Each employee gets a worktime on the following day from 8:00 to 16:00, the day the
            ' scheduler moves to below.
            Appointment(AppointmentTypes.EmployeeWorktime, day.AddDays(1).AddHours(8), Sub(a)
                                                                                          a.col_EndDate = day.AddDays(1).AddHours(16)
                                                                                          a.col_EmployeeID = ResourceIds(emp.col_ID)
                                                                                      End Sub)
        Next
        Dim screen = OpenAdministrationOn(day)
        Try
            Dim list = CType(UiFixture.Field(screen, "ResourcesCheckedListBoxControl1"), DevExpress.XtraEditors.CheckedListBoxControl)
            ' Finds a list item by comparing its Value as text with the id; First throws if the
            ' employee is not listed.
            Dim item = Function(pId As Integer) list.Items.Cast(Of DevExpress.XtraEditors.Controls.CheckedListBoxItem).First(Function(i) i.Value.ToString = CStr(pId))
            item(s.Emp.col_ID).CheckState = CheckState.Unchecked
            UiFixture.Pump()
            Dim scheduler = UiFixture.Scheduler(screen)
            ' Moving the scheduler's start is the date change after which the ticks and the shown
            ' resources are checked.
            scheduler.Start = day.AddDays(1)
            UiFixture.Pump()
            Assert.Equal(CheckState.Unchecked, item(s.Emp.col_ID).CheckState)
            Assert.Equal(CheckState.Checked, item(other.Emp.col_ID).CheckState)
            ' ShownResources is read through the private method, and the unticked employee must
            ' not be among its resources.
            Assert.DoesNotContain(CType(UiFixture.CallPrivate(scheduler, "ShownResources"), List(Of Resource)), Function(r) CInt(r.Id) = s.Emp.col_ID)
        Finally
            screen.Close()
        End Try
    End Sub

    ' Two shifts deleted one after the other (Delete key on each), the question answered Yes.
    <Fact>
    Public Sub EachSingleRosterDeleteAsks()
        Dim day = NewDay()
        Dim s = Staff(day)
        ' ToList makes both rows exist before the screen opens. Select alone is lazy: it would
        ' insert rows only when enumerated, and again on each enumeration.
        Dim ids = {9, 12}.Select(Function(h) Appointment(AppointmentTypes.RosterEntry, day.AddHours(h), Sub(a)
                                                                                                          a.col_EmployeeID = ResourceIds(s.Emp.col_ID)
                                                                                                          a.col_FunctionID = ResourceIds(s.Fn.col_ID)
                                                                                                      End Sub)).ToList
        Dim screen = OpenAdministrationOn(day)
        Try
            Dim scheduler = UiFixture.Scheduler(screen)
            For Each id In ids
                ' The appointment is found by the row id in its ID custom field.
                Dim apt = scheduler.Storage.Appointments.Items.First(Function(a) CInt(a.CustomFields("ID")) = id)
                UiFixture.CallPrivate(scheduler, "SelectAppointment", apt, Nothing)
                ' Each deletion goes through the scheduler's private DeleteSelectedAppointments
                ' with the question answered Yes. Assert.Single requires Answering to return
                ' exactly one item for each deletion.
                Assert.Single(UiFixture.Answering(DialogResult.Yes, Sub() UiFixture.CallPrivate(scheduler, "DeleteSelectedAppointments")))
            Next
            ' Both answered questions must have removed the employee's roster entries.
            Assert.Empty(RowsOf("E", s.Emp.col_ID).Where(Function(a) a.col_AppointmentTypeID = AppointmentTypes.RosterEntry))
        Finally
            screen.Close()
        End Try
    End Sub

End Class

Imports DevExpress.XtraEditors
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' EmployeeForm and FunctionForm as the Administration screen opens them (Add: New Form(); a list row
' double-clicked: New Form(id)), driven through their own bar-item handlers.
<Collection("Database")>
Public Class EmployeeFunctionFormTests

    ''' <summary>
    ''' Calls the form's private bar-item handler by name with no sender and no event args, the way
    ''' a click reaches it. It then calls UiFixture.Pump(50) before the test reads any result.
    ''' </summary>
    Private Shared Sub Click(ByVal pForm As Form, ByVal pHandler As String)
        UiFixture.CallPrivate(pForm, pHandler, Nothing, Nothing)
        UiFixture.Pump(50)
    End Sub

    ''' <summary>
    ''' Editors are private fields, so they are fetched by name; setting Text on the BaseEdit stands
    ''' in for typing.
    ''' </summary>
    Private Shared Function Text(ByVal pForm As Form, ByVal pEditor As String) As BaseEdit
        Return CType(UiFixture.Field(pForm, pEditor), BaseEdit)
    End Function

    <Fact>
    Public Sub NewEmployeeIsSavedWithItsDepartmentsAndFunctions()
        Dim dept = Department()
        Dim fn = RosterFunction(dept.col_ID)
        ' This function is listed in the form but left unticked, so the assertion on functions
        ' shows that only ticked functions are saved.
        Dim otherFn = RosterFunction(dept.col_ID)
        Dim lastName = "New" & Unique()
        Dim form = ListsFixture.Shown(New EmployeeForm())
        Text(form, "TextEditEmployeeFirstName").Text = "Eva"
        Text(form, "TextEditEmployeeLastName").Text = lastName
        Text(form, "TextEditMaxConcurrentFunctions").Text = "2"
        Text(form, "TextEditMaxConcurrentApts").Text = "3"
        ' The checked combo is given the department's name as its edit value, not its id.
        CType(UiFixture.Field(form, "CheckedComboBoxEditDepartments"), CheckedComboBoxEdit).SetEditValue(dept.col_Department)
        Dim list = CType(UiFixture.Field(form, "ListViewEmployeesFunctions"), ListView)
        ' List items carry their tbl_RosterFunction in Tag. Single fails if the function is
        ' missing from the list or listed twice.
        list.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, tbl_RosterFunction).col_ID = fn).Checked = True

        Click(form, "SaveEmployeeBarButtonItem_ItemClick")

        ' Saving must either dispose the form or hide it.
        Assert.True(form.IsDisposed OrElse Not form.Visible)
        Using ctx As New TorriTixDataContext
            ' The last name is unique to this run, so Single finds exactly the saved row and fails
            ' if the employee was stored twice.
            Dim saved = ctx.tbl_RosterEmployees.Single(Function(e) e.col_LastName = lastName)
            ' The two counts are compared as strings so that one array assertion covers all three
            ' typed values.
            Assert.Equal({"Eva", "2", "3"}, {saved.col_FirstName, CStr(saved.col_ConcurrentFunctions), CStr(saved.col_ConcurrentAppointments)})
            Assert.Equal({dept.col_ID}, saved.tbl_RosterEmployeeDepartments.Select(Function(d) d.col_DepartmentID).ToArray)
            Assert.Equal({fn}, saved.tbl_RosterEmployeeFunctions.Select(Function(f) f.col_FunctionID).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub EditedEmployeeIsSavedWithItsNewFunctions()
        Dim dept = Department()
        Dim oldFn = RosterFunction(dept.col_ID)
        Dim newFn = RosterFunction(dept.col_ID)
        Dim id = Employee()
        Insert(New tbl_RosterEmployeeDepartment With {.col_EmployeeID = id, .col_DepartmentID = dept.col_ID, .col_UserID = 1})
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = oldFn})

        Dim form = ListsFixture.Shown(New EmployeeForm(id))
        Dim list = CType(UiFixture.Field(form, "ListViewEmployeesFunctions"), ListView)
        ' Opening by id must tick the functions already stored for the employee before anything is
        ' changed.
        Assert.Equal({oldFn}, list.CheckedItems.Cast(Of ListViewItem).Select(Function(i) CType(i.Tag, tbl_RosterFunction).col_ID).ToArray)
        For Each item As ListViewItem In list.Items
            ' Every item is set, not just one, so newFn ends up as the only ticked function.
            item.Checked = (CType(item.Tag, tbl_RosterFunction).col_ID = newFn)
        Next
        Text(form, "TextEditEmployeeFirstName").Text = "Edited"
        Click(form, "SaveEmployeeBarButtonItem_ItemClick")

        Using ctx As New TorriTixDataContext
            Dim saved = ctx.tbl_RosterEmployees.Single(Function(e) e.col_ID = id)
            Assert.Equal("Edited", saved.col_FirstName)
            Assert.Equal({newFn}, saved.tbl_RosterEmployeeFunctions.Select(Function(f) f.col_FunctionID).ToArray)
            Assert.Equal({dept.col_ID}, saved.tbl_RosterEmployeeDepartments.Select(Function(d) d.col_DepartmentID).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmployeeSavedWithOneOfTwoFunctionsUntickedKeepsOnlyTheOther()
        Dim dept = Department()
        Dim keptFn = RosterFunction(dept.col_ID)
        Dim droppedFn = RosterFunction(dept.col_ID)
        Dim id = Employee()
        Insert(New tbl_RosterEmployeeDepartment With {.col_EmployeeID = id, .col_DepartmentID = dept.col_ID, .col_UserID = 1})
        For Each fn In {keptFn, droppedFn}
            Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = id, .col_FunctionID = fn})
        Next

        Dim form = ListsFixture.Shown(New EmployeeForm(id))
        Dim list = CType(UiFixture.Field(form, "ListViewEmployeesFunctions"), ListView)
        list.Items.Cast(Of ListViewItem).Single(Function(i) CType(i.Tag, tbl_RosterFunction).col_ID = droppedFn).Checked = False
        Click(form, "SaveEmployeeBarButtonItem_ItemClick")

        Using ctx As New TorriTixDataContext
            ' Reading the link table directly shows that the unticked function's row was removed
            ' on save, not merely hidden in the form.
            Assert.Equal({keptFn}, ctx.tbl_RosterEmployeeFunctions.Where(Function(f) f.col_EmployeeID = id).Select(Function(f) f.col_FunctionID).ToArray)
        End Using
    End Sub

    <Fact>
    Public Sub AnEmployeeWithAppointmentsIsNotDeletedOneWithoutIsDeletedWithItsLinks()
        Dim dept = Department()
        Dim busy = Employee()
        ' The appointment names busy through the serialized resource-id list, which is what makes
        ' the employee undeletable.
        Appointment(AppointmentTypes.Roster, New Date(2032, 3, 1, 9, 0, 0), Sub(a) a.col_EmployeeID = ResourceIds(busy))
        Dim free As Integer
        Do ' an employee that no other test's appointment names by a fixed id
            free = Employee()
        Loop While SchedulerService.Instance.CheckIfEmployeeHasAppointments(free)
        Insert(New tbl_RosterEmployeeDepartment With {.col_EmployeeID = free, .col_DepartmentID = dept.col_ID, .col_UserID = 1})
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = free, .col_FunctionID = RosterFunction(dept.col_ID)})
        ' A delegate row from busy to free, which must vanish together with the free employee.
        Insert(New tbl_RosterEmployeeDelegate With {.col_Delegator = busy, .col_Delegee = free, .col_UserID = 1})

        Dim busyForm = ListsFixture.Shown(New EmployeeForm(busy))
        ' Answering replies OK to each message box and returns their texts. Exactly one "not
        ' permitted" message is expected, and the form stays open.
        Assert.Equal({Res("DeleteNotPermitted")}, UiFixture.Answering(DialogResult.OK, Sub() Click(busyForm, "DeleteBarButtonItem_ItemClick")))
        Assert.True(busyForm.Visible)
        busyForm.Dispose()

        Dim freeForm = ListsFixture.Shown(New EmployeeForm(free))
        ' Confirming with Yes must delete the employee together with its department, function and
        ' delegate rows.
        Assert.Equal({Res("_Delete")}, UiFixture.Answering(DialogResult.Yes, Sub() Click(freeForm, "DeleteBarButtonItem_ItemClick")))
        Using ctx As New TorriTixDataContext
            Assert.True(ctx.tbl_RosterEmployees.Any(Function(e) e.col_ID = busy))
            Assert.False(ctx.tbl_RosterEmployees.Any(Function(e) e.col_ID = free))
            Assert.False(ctx.tbl_RosterEmployeeDepartments.Any(Function(d) d.col_EmployeeID = free))
            Assert.False(ctx.tbl_RosterEmployeeFunctions.Any(Function(f) f.col_EmployeeID = free))
            Assert.False(ctx.tbl_RosterEmployeeDelegates.Any(Function(d) d.col_Delegee = free))
        End Using
    End Sub

    <Fact>
    Public Sub AddAllDelegatesAddsEveryOtherActiveEmployeeOnceAndClearRemovesThemOnSave()
        Dim id = Employee()
        Dim active = Employee()
        Dim inactive = Employee(Sub(e) e.col_Inactivated = True)
        Dim form = ListsFixture.Shown(New EmployeeForm(id))

        ' The handler runs twice to show that a second run adds no duplicates. The rows are read
        ' before any save, so the handler writes them itself.
        Click(form, "BarButtonItemAddAllDelegees_ItemClick")
        Click(form, "BarButtonItemAddAllDelegees_ItemClick")
        Using ctx As New TorriTixDataContext
            Dim delegees = ctx.tbl_RosterEmployeeDelegates.Where(Function(d) d.col_Delegator = id).Select(Function(d) d.col_Delegee).ToList
            Assert.Equal(1, delegees.Where(Function(d) d = active).Count)
            Assert.DoesNotContain(inactive, delegees)
            Assert.DoesNotContain(id, delegees)
            ' The database is shared, so the expected count covers every active employee in the
            ' table except the one being edited, including those made by other tests.
            Assert.Equal(ctx.tbl_RosterEmployees.Where(Function(e) e.col_ID <> id AndAlso Not e.col_Inactivated).Count, delegees.Count)
        End Using

        Click(form, "BarButtonItemClearAllDelegees_ItemClick")
        ' Clearing must take effect on save, and afterwards no delegate row of this employee may
        ' remain.
        Click(form, "SaveEmployeeBarButtonItem_ItemClick")
        Using ctx As New TorriTixDataContext
            Assert.False(ctx.tbl_RosterEmployeeDelegates.Any(Function(d) d.col_Delegator = id))
        End Using
    End Sub

    <Fact>
    Public Sub NewFunctionIsSavedAndTheSchedulesAreTold()
        Dim dept = Department()
        Dim name = "Function " & Unique()
        Dim told = 0
        Dim handler As FunctionListHasChangedHandler = Sub() told += 1
        ' The handler is removed in Finally so that the count of this test never leaks into later
        ' tests that raise the same event.
        AddHandler InterScheduleCommunication.FunctionListHasChangedHandler, handler
        Try
            Dim form = ListsFixture.Shown(New FunctionForm())
            Text(form, "TextEditFunctionName").Text = name
            Text(form, "TextEditAllowConcurrentEmployees").Text = "2"
            Text(form, "TextEditMaxStaffing").Text = "3"
            Text(form, "TextEditMaxApts").Text = "4"
            Text(form, "TextEditDefAppDuration").Text = "20"
            Dim lookup = CType(UiFixture.Field(form, "LookUpEditDepartment"), LookUpEdit)
            ' The lookup takes the tbl_Department object from its own data source as its value,
            ' not the department id.
            lookup.EditValue = CType(lookup.Properties.DataSource, IEnumerable).Cast(Of tbl_Department).Single(Function(d) d.col_ID = dept.col_ID)
            Click(form, "SaveBarButtonItem_ItemClick")
        Finally
            RemoveHandler InterScheduleCommunication.FunctionListHasChangedHandler, handler
        End Try

        Assert.Equal(1, told)
        Using ctx As New TorriTixDataContext
            Dim saved = ctx.tbl_RosterFunctions.Single(Function(f) f.col_Name = name)
            ' As asserted, the editors map 2 to col_StaffingRequirement, 3 to
            ' col_MaxConcurrentEmployees, 4 to col_ConcurrentAppointments and 20 to
            ' col_DefaultAppointmentDuration.
            Assert.Equal({dept.col_ID, 2, 3, 4, 20}, {saved.col_DepartmentID, saved.col_StaffingRequirement, saved.col_MaxConcurrentEmployees, saved.col_ConcurrentAppointments, saved.col_DefaultAppointmentDuration.Value})
        End Using
    End Sub

    <Fact>
    Public Sub AFunctionIsNotSavedWithoutItsRequiredValuesOrWithMinimumAboveMaximumStaffing()
        Dim name = "Function " & Unique()
        Dim form = ListsFixture.Shown(New FunctionForm())
        Text(form, "TextEditFunctionName").Text = name
        Text(form, "TextEditAllowConcurrentEmployees").Text = "3"
        Text(form, "TextEditMaxStaffing").Text = "2"
        Text(form, "TextEditMaxApts").Text = "1"
        Text(form, "TextEditDefAppDuration").Text = "15"
        ' The first save is refused because the minimum (3) is above the maximum (2), and the
        ' second because the default duration is empty. Neither attempt may store the name.
        Click(form, "SaveBarButtonItem_ItemClick")
        Text(form, "TextEditMaxStaffing").Text = "3"
        Text(form, "TextEditDefAppDuration").Text = ""
        Click(form, "SaveBarButtonItem_ItemClick")

        Assert.True(form.Visible)
        Using ctx As New TorriTixDataContext
            Assert.False(ctx.tbl_RosterFunctions.Any(Function(f) f.col_Name = name))
        End Using
        form.Dispose()
    End Sub

    <Fact>
    Public Sub AFunctionWithAppointmentsIsNotDeletedOneWithoutIsDeletedWithItsLinks()
        Dim dept = Department()
        Dim busy = RosterFunction(dept.col_ID)
        ' A fixed 2032 date keeps this roster appointment apart from the dated appointments of
        ' other tests.
        Appointment(AppointmentTypes.Roster, New Date(2032, 3, 2, 9, 0, 0), Sub(a) a.col_FunctionID = ResourceIds(busy))
        Dim free As Integer
        Do ' a function that no other test's appointment names by a fixed id
            free = RosterFunction(dept.col_ID)
        Loop While SchedulerService.Instance.CheckIfFunctionHasAppointments(free)
        Dim emp = Employee()
        Insert(New tbl_RosterEmployeeFunction With {.col_EmployeeID = emp, .col_FunctionID = free})
        ' An employee link and a delegate link, which must both be deleted with the free function.
        Insert(New tbl_RosterFunctionDelegate With {.col_FunctionID = free, .col_Delegee = emp, .col_UserID = 1})

        Dim busyForm = ListsFixture.Shown(New FunctionForm(busy))
        ' As with employees, an attempt to delete a function named by an appointment shows one
        ' "not permitted" message.
        Assert.Equal({Res("DeleteNotPermitted")}, UiFixture.Answering(DialogResult.OK, Sub() Click(busyForm, "BarButtonItemDelete_ItemClick")))
        busyForm.Dispose()
        Dim freeForm = ListsFixture.Shown(New FunctionForm(free))
        Assert.Equal({Res("_Delete")}, UiFixture.Answering(DialogResult.Yes, Sub() Click(freeForm, "BarButtonItemDelete_ItemClick")))

        Using ctx As New TorriTixDataContext
            Assert.True(ctx.tbl_RosterFunctions.Any(Function(f) f.col_ID = busy))
            Assert.False(ctx.tbl_RosterFunctions.Any(Function(f) f.col_ID = free))
            Assert.False(ctx.tbl_RosterEmployeeFunctions.Any(Function(f) f.col_FunctionID = free))
            Assert.False(ctx.tbl_RosterFunctionDelegates.Any(Function(f) f.col_FunctionID = free))
        End Using
    End Sub

    <Fact>
    Public Sub AddAllDelegeesOfAFunctionAddsEveryActiveEmployeeOnce()
        Dim fn = RosterFunction(Department().col_ID)
        Dim active = Employee()
        Dim inactive = Employee(Sub(e) e.col_Inactivated = True)
        Dim form = ListsFixture.Shown(New FunctionForm(fn))
        ' Clicked twice to show that no employee is added a second time. Unlike the employee form,
        ' no employee is excluded, so every active employee counts.
        Click(form, "BarButtonItemAddDelegees_ItemClick")
        Click(form, "BarButtonItemAddDelegees_ItemClick")
        ' The delegate rows are checked after disposing without any save, so the add handler must
        ' have stored them itself.
        form.Dispose()

        Using ctx As New TorriTixDataContext
            Dim delegees = ctx.tbl_RosterFunctionDelegates.Where(Function(d) d.col_FunctionID = fn).Select(Function(d) d.col_Delegee).ToList
            Assert.Equal(1, delegees.Where(Function(d) d = active).Count)
            Assert.DoesNotContain(inactive, delegees)
            Assert.Equal(ctx.tbl_RosterEmployees.Where(Function(e) Not e.col_Inactivated).Count, delegees.Count)
        End Using
    End Sub

End Class

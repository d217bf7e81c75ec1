Imports DevExpress.XtraScheduler
Imports Torritix.AppConfig
Imports Torritix.Common.DevTypes
Imports Torritix.Data

' The access rules of AppointmentValidation that the Appointments screen's checks rest on, for the seed's admin.
<Collection("Database")>
Public Class AppointmentValidationTests

    ''' <summary>
    ''' One shared one-hour slot, 09:00 to 10:00 two days after today. Being Shared ReadOnly, it is
    ''' fixed once, when the class is first used.
    ''' </summary>
    Private Shared ReadOnly Interval As New TimeInterval(Date.Today.AddDays(2).AddHours(9), Date.Today.AddDays(2).AddHours(10))

    ''' <summary>
    ''' Inserts a roster employee in department 1 and returns the saved row, so its col_ID is known.
    ''' Unique() keeps each last name apart. When no pUserID is given, the employee is linked to no
    ''' user.
    ''' </summary>
    Private Shared Function Employee(Optional ByVal pUserID As Integer? = Nothing) As tbl_RosterEmployee
        Return Insert(New tbl_RosterEmployee With {.col_FirstName = "Val", .col_LastName = "Id" & Unique(), .col_DepartmentID = 1, .col_RefUserID = pUserID})
    End Function

    <Fact>
    Public Sub PrivateAppointmentsOfAnotherEmployeeAreViewedAndOpenedOnlyThroughAGrantToOneOfTheUsersEmployees()
        Dim mine = Employee(AdminId())
        Dim owner = Employee()
        ' A grant to an employee that is not the admin's changes nothing for the admin. Both
        ' checks still answer "not permitted" (True).
        Insert(New tbl_RosterEmployeeDelegate With {.col_Delegator = owner.col_ID, .col_Delegee = Employee().col_ID, .col_CanViewPrivateAppointments = True})
        Assert.True(AppointmentValidation.UserIsNotPermittedToViewPrivateAppointmentsForEmployee(owner.col_ID, AdminId()))
        Assert.True(AppointmentValidation.UserIsNotPermittedToOpenPrivateAppointmentsForEmployee(owner.col_ID, AdminId()))

        ' This is the same grant, now to the admin's own employee. The two asserts that follow
        ' flip to False, so the order matters: the negative case must be checked before this row
        ' exists.
        Insert(New tbl_RosterEmployeeDelegate With {.col_Delegator = owner.col_ID, .col_Delegee = mine.col_ID, .col_CanViewPrivateAppointments = True})
        Assert.False(AppointmentValidation.UserIsNotPermittedToViewPrivateAppointmentsForEmployee(owner.col_ID, AdminId()))
        Assert.False(AppointmentValidation.UserIsNotPermittedToOpenPrivateAppointmentsForEmployee(owner.col_ID, AdminId()))
    End Sub

    <Fact>
    Public Sub WithDelegeesOffAPrivateAppointmentOfAnotherEmployeeMayBeDeleted()
        Dim owner = Employee()
        ' This is a global setting, so the Finally puts it back to True. Otherwise later tests in
        ' the same "Database" collection would run with delegees off.
        Settings.Enterprise.IsUsingDelegeesInRoster = False
        Try
            ' False means the access check did not fail. The admin may delete another employee's
            ' appointment while delegee handling is off.
            Assert.False(AppointmentValidation.EmployeeAppointmentAccessValidationFailed(Nothing, owner, Interval, True, Nothing, Nothing, Nothing, Enumerators.GroupByEnum.Employee,
                                                                                         AppointmentValidation.CRUDSOperation.Delete, AdminId(), AppointmentValidation.ValidationFeedback.Silent, False))
        Finally
            Settings.Enterprise.IsUsingDelegeesInRoster = True
        End Try
    End Sub

    <Fact>
    Public Sub WithoutEmployeeOrFunctionTheCheckFailsSilentlyOrPassesWhenOffRosterIsPermitted()
        Dim failed As Boolean
        ' Answering replies OK to any dialog raised inside the lambda and returns what was shown.
        ' With neither employee nor function given, the check fails (True). Because feedback is
        ' Silent, the list stays empty.
        Dim shown = UiFixture.Answering(DialogResult.OK, Sub() failed = AppointmentValidation.EmployeeAppointmentAccessValidationFailed(Nothing, Nothing, Interval, False, Nothing, Nothing, Nothing, Enumerators.GroupByEnum.Employee,
                                                                                                                                         AppointmentValidation.CRUDSOperation.Insert, AdminId(), AppointmentValidation.ValidationFeedback.Silent, False))
        Assert.True(failed)
        Assert.Empty(shown)

        ' The function-based check, given the same empty resource, returns False and passes even
        ' though Feedback is requested.
        Assert.False(AppointmentValidation.FunctionAppointmentAccessValidationFailed(Nothing, Interval, Nothing, Nothing, Nothing, Enumerators.GroupByEnum.Function, True, AdminId(),
                                                                                     AppointmentValidation.CRUDSOperation.Insert, AppointmentValidation.ValidationFeedback.Feedback))
    End Sub

    <Fact>
    Public Sub AClientAppointmentWithARegisteredVisitIsNotDeletedEvenWithoutFeedback()
        Dim animal = AppointmentsFixture.CustomerWithAnimal().Item2
        Dim id = DbFixture.Appointment(AppointmentTypes.Client_Appointments, Interval.Start)
        Insert(New tbl_AppointmentVisit With {.col_AppointmentID = id, .col_AnimalID = animal, .col_JournalID = 5})
        ' This is an unsaved scheduler appointment that mirrors the stored row. Its custom fields
        ' carry the row's ID, the client type and the serialized animal, as the screen's own
        ' appointments do.
        Dim apt = New SchedulerStorage().CreateAppointment(AppointmentType.Normal, Interval.Start, Interval.End)
        apt.CustomFields("ID") = id
        apt.CustomFields("AppointmentTypeID") = AppointmentTypes.Client_Appointments
        apt.CustomFields("AnimalID") = Utility.AnimalXMLSerialize(animal)

        ' The delete is refused (True = validation failed) because of the registered visit. This
        ' holds even with Silent feedback, so the refusal does not depend on a user answering a
        ' dialog.
        Assert.True(AppointmentValidation.BasicAppointmentValidationFailed(apt, AppointmentValidation.CRUDSOperation.Delete, AppointmentValidation.ValidationFeedback.Silent))
    End Sub

End Class

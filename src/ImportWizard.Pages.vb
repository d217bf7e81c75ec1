' Runs the page-by-page steps of a wizard that moves users and old time reservations into roster
' tables. The work happens in the page-change handler. The date page saves the grid list. The
' review page counts the chosen users and the pending reservations. The progress page calls
' ImportUsers, submits, then copies reservations into roster appointments in batches. All database
' work goes through the shared m_Context, which GetNumberOfAppointmentsForImport replaces, so the
' later pages use the new context. Employee and function lookups by old user ID use lists loaded
' once on first use.
Imports System.ComponentModel
Imports Torritix.Controls.usrUserControlScheduler
Imports Torritix.Data
Imports Torritix.Security
Imports Torritix.Utility
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraWizard

Partial Public Class ImportWizard
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' Builds a roster function from one import row and queues it on m_Context; nothing is written
    ''' until SubmitChanges. The department is the first entry of the semicolon-separated
    ''' Departments, so "A;B" gives A. The function stays active only when the user is active and
    ''' has a non-empty Departments string.
    ''' </summary>
    Private Sub ImportUserToFunction(ByVal pImportUser As ImportUser)
        Dim newFunction As New tbl_RosterFunction
        With newFunction
            .col_ConcurrentAppointments = 1
            .col_DefaultAppointmentDuration = 15
            .tbl_Department = GetDepartmentByName(pImportUser.Departments.Split(";"c)(0))
            .col_Description = pImportUser.UserName
            .tbl_User = m_Context.tbl_Users.FirstOrDefault(Function(u) u.col_ID = pImportUser.UserID)
            .col_MaxConcurrentEmployees = 1
            .col_Name = pImportUser.UserName
            ' The staffing and concurrency values from the row replace the defaults of 1 set
            ' above.
            .col_StaffingRequirement = pImportUser.FunctionMinStaffing
            .col_MaxConcurrentEmployees = pImportUser.FunctionMaxStaffing
            .col_ConcurrentAppointments = pImportUser.FunctionMaxConcurrentApp
            .col_UserID = User.UserId
            .col_UseInAppointments = True
            If pImportUser.IsActive And pImportUser.Departments.Length > 0 Then
                .col_Inactivated = False
            Else
                .col_Inactivated = True
            End If
        End With
        m_Context.tbl_RosterFunctions.InsertOnSubmit(newFunction)
    End Sub

    ''' <summary>
    ''' Does the work for each page as it is entered. The Finally resets the cursor after every
    ''' page, including when the import throws.
    ''' </summary>
    Private Sub WizardControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As WizardPageChangedEventArgs) Handles WizardControl1.SelectedPageChanged
        Try
            Dim currentPage As String = e.Page.Name
            Select Case currentPage
                Case WizardPage_ImportEmployees.Name
                    ' Going back restores the list saved when the date page was entered, keeping
                    ' edits made in the grid. Going forward clears both check boxes and rebinds
                    ' from scratch.
                    If e.Direction = Direction.Backward Then
                        GridControlSelectEmployees.DataSource = m_tempList
                    Else
                        CheckBoxSelectAll.Checked = False
                        CheckBoxShowInactive.Checked = False
                        BindSelectEmployeesGrid(False)
                    End If

                Case WizardPage_ImportAfterDate.Name
                    If DateEditImportDataFrom.EditValue Is Nothing Then
                        ' Goes back by the length of the current month, so in a 31-day month the
                        ' default is 31 days before today.
                        DateEditImportDataFrom.DateTime = Now.Date.AddDays(-DateTime.DaysInMonth(Now.Year, Now.Month))
                    End If
                    ' Saved so the employee page can restore it when the user goes back.
                    m_tempList = CType(GridControlSelectEmployees.DataSource, List(Of ImportUser))

                    LabelControlReview.Visible = False
                Case WizardPage_StartImportingData.Name
                    Me.Cursor = Cursors.WaitCursor
                    m_NumberOfEmployees = 0
                    m_NumberOfFunctions = 0
                    m_NumberOfEmployeesWithDept = 0
                    m_NumberOfFunctionsWithDept = 0
                    ' A row flagged as both employee and function counts only as an employee; a
                    ' row flagged as neither is not counted.
                    For Each importUser In ListOfUsersToImport
                        If importUser.IsEmployee Then
                            m_NumberOfEmployees += 1
                            If importUser.Departments.Length > 0 Then
                                m_NumberOfEmployeesWithDept += 1
                            End If
                        ElseIf importUser.IsFunction Then
                            m_NumberOfFunctions += 1
                            If importUser.Departments.Length > 0 Then
                                m_NumberOfFunctionsWithDept += 1
                            End If
                        End If
                    Next
                    LabelControlReview.Visible = True
                    ' Fills placeholders {0} to {5} of the review text by plain string
                    ' replacement. The appointment count scans all pending reservations and
                    ' replaces m_Context.
                    LabelControlReview.Text = m_LabelControlReviewText.Replace("{0}", m_NumberOfFunctions.ToString).Replace("{1}", m_NumberOfEmployees.ToString).Replace("{2}", DateEditImportDataFrom.DateTime.ToShortDateString).Replace("{3}", m_NumberOfFunctionsWithDept.ToString).Replace("{4}", m_NumberOfEmployeesWithDept.ToString).Replace("{5}", GetNumberOfAppointmentsForImport().ToString)
                Case WizardPage_ImportProgress.Name
                    ' This maximum covers the users; the reservation import later resets the same
                    ' bar to its own count.
                    ProgressBarControl1.Properties.Maximum = m_NumberOfEmployees + m_NumberOfFunctions
                    ProgressBarControl1.EditValue = 0

                    ImportUsers()

                    ' Pending user rows are written here in one call; the reservation import then
                    ' submits its own batches.
                    SubmitChanges()
                    LabelControlImportAction.Text = My.Resources.ImportTimeReservation
                    LabelControlImportAction.Refresh()
                    ImportTimeReservationToRosterAppointments()

                    DataImported = True

                    LabelControlResult.Text = My.Resources.AppointmentsImported & " " & m_NumberOfAppointmentsImported.ToString
                    WizardPage_ImportProgress.Text = My.Resources.Completed
                Case CompletionWizardPage.Name
                    ' Stacked navigation is set once the completion page is reached.
                    WizardControl1.NavigationMode = NavigationMode.Stacked
            End Select
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub SubmitChanges()
        m_Context.SubmitChanges()
    End Sub

    Private Sub SimpleButtonChangeFirstAndLastName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonChangeFirstAndLastName.Click
        ' Applies to every selected row. RefreshDataSource makes the grid redraw the changed
        ' ImportUser objects, and focus goes back to the grid.
        Dim rows = GridViewUserSelect.GetSelectedRows

        For Each dataRowHandl In rows
            Dim selUser = CType(GridViewUserSelect.GetRow(dataRowHandl), ImportUser)
            SwapFirstAndLastNames(selUser)
        Next
        GridControlSelectEmployees.RefreshDataSource()
        GridControlSelectEmployees.Focus()
    End Sub

    Private Sub SimpleButtonMoveLastNameFromFirstName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonMoveLastNameFromFirstName.Click

        ' Same pattern as the name swap, applied to each selected row.
        Dim rows = GridViewUserSelect.GetSelectedRows

        For Each dataRowHandl In rows
            Dim selUser = CType(GridViewUserSelect.GetRow(dataRowHandl), ImportUser)
            SurnameInFirstName(selUser)

        Next
        GridControlSelectEmployees.RefreshDataSource()
        GridControlSelectEmployees.Focus()
    End Sub

    ''' <summary>
    ''' Counts the reservations the import would copy. It uses the same filter and skip rules as
    ''' ImportTimeReservationToRosterAppointments and steps the calculation progress bar for each
    ''' row. Rows with out-of-range dates, no user ID, or no employee or function for that old ID
    ''' are not counted.
    ''' </summary>
    Private Function GetNumberOfAppointmentsForImport() As Integer
        ProgressBarControlCalculateImport.EditValue = 0
        Dim allEmployees = m_Context.tbl_RosterEmployees
        Dim allFunctions = m_Context.tbl_RosterFunctions
        ' The shared context is replaced here, so every later step of the wizard works with this
        ' new instance.
        m_Context = New TorriTixDataContext
        Dim allAppointments = From tr In m_Context.tbl_TimeReservations _
                                   Where tr.col_Start >= DateEditImportDataFrom.DateTime And (tr.col_IsImportedToRoster Is Nothing _
                                         Or tr.col_IsImportedToRoster = False)
        ' Count runs the query once to set the maximum, and the loop runs it again.
        ProgressBarControlCalculateImport.Properties.Maximum = allAppointments.Count()
        Dim tmpCount As Integer = 0
        For Each timeAppointment In allAppointments
            ProgressBarControlCalculateImport.Increment(1)
            ProgressBarControlCalculateImport.Refresh()
            If Not ValidateSmallDateTime(timeAppointment.col_Start) Or Not ValidateSmallDateTime(timeAppointment.col_End) Then Continue For

            If Not timeAppointment.col_TimeReservationUserID.HasValue Then Continue For

            Dim tmpID = GetEmployeeIDByOldUserID(timeAppointment.col_TimeReservationUserID.Value)
            ' An employee match counts at once. Otherwise a function ID of 0, which is what =
            ' Nothing tests on an Integer, means there is no target.
            If tmpID > 0 Then
            ElseIf GetFunctionIDByOldUserID(timeAppointment.col_TimeReservationUserID.Value) = Nothing Then
                Continue For
            End If
            tmpCount += 1
        Next
        Return tmpCount
    End Function

    ''' <summary>
    ''' Copies each pending reservation from the chosen date on into a roster appointment and marks
    ''' the source as imported. It submits after every 2000 inserts and once more at the end.
    ''' m_NumberOfAppointmentsImported is not reset here and adds to any earlier value.
    ''' </summary>
    Private Sub ImportTimeReservationToRosterAppointments()
        ProgressBarControl1.EditValue = 0
        Dim allAppointments = From tr In m_Context.tbl_TimeReservations _
                                   Where tr.col_Start >= DateEditImportDataFrom.DateTime And (tr.col_IsImportedToRoster Is Nothing _
                                         Or tr.col_IsImportedToRoster = False)
        ProgressBarControl1.Properties.Maximum = allAppointments.Count()
        Dim tmpCount As Integer = 0
        For Each timeAppointment In allAppointments
            ' An exception here stops the import and is passed on to the caller.
            Try
                ProgressBarControl1.Increment(1)
                ProgressBarControl1.Refresh()
                Dim newRosterAppointment As New tbl_RosterAppointment
                ' Subject and description are set before the skip checks; a skipped appointment is
                ' never inserted, so the object is simply dropped.
                newRosterAppointment.col_Subject = timeAppointment.col_Subject
                newRosterAppointment.col_Description = timeAppointment.col_Description
                If Not ValidateSmallDateTime(timeAppointment.col_Start) Or Not ValidateSmallDateTime(timeAppointment.col_End) Then Continue For

                If Not timeAppointment.col_TimeReservationUserID.HasValue Then Continue For

                newRosterAppointment.col_StartDate = timeAppointment.col_Start
                newRosterAppointment.col_EndDate = timeAppointment.col_End

                newRosterAppointment.col_SmsIsSent = Convert.ToBoolean(timeAppointment.col_IsSendSms)
                If timeAppointment.col_AnimalID.HasValue Then
                    ' Animal 42, for example, becomes <Animals><Animal AnimalID="42" /></Animals>.
                    Dim animalsString = String.Concat("<Animals><Animal AnimalID=""", timeAppointment.col_AnimalID.ToString, """ /></Animals>")
                    newRosterAppointment.col_AnimalID = animalsString
                End If

                ' Reservations that started before now are marked as ended visits.
                If timeAppointment.col_Start < Date.Now() Then
                    newRosterAppointment.col_VisitEnded = True
                Else
                    newRosterAppointment.col_VisitEnded = False
                End If
                If timeAppointment.col_CustomerID.HasValue Then
                    newRosterAppointment.col_CustomerID = timeAppointment.col_CustomerID
                End If
                ' Type 5 needs both an animal and a customer, else 7. A reservation that maps to a
                ' function is set to 5 below in either case.
                If timeAppointment.col_AnimalID.HasValue AndAlso timeAppointment.col_CustomerID.HasValue Then
                    newRosterAppointment.col_AppointmentTypeID = 5
                Else
                    newRosterAppointment.col_AppointmentTypeID = 7
                End If
                ' An employee match wins over a function; a result of 0 means no employee has that
                ' old user ID.
                Dim tmpID = GetEmployeeIDByOldUserID(timeAppointment.col_TimeReservationUserID.Value)
                If tmpID > 0 Then
                    'Employee
                    Dim employeeIDs = New DevExpress.XtraScheduler.AppointmentResourceIdCollection
                    employeeIDs.Add(tmpID)
                    newRosterAppointment.col_EmployeeID = SerializeScheduleResourceIds(employeeIDs)
                Else
                    newRosterAppointment.col_AppointmentTypeID = 5
                    tmpID = GetFunctionIDByOldUserID(timeAppointment.col_TimeReservationUserID.Value)
                    If tmpID = Nothing Then
                        Continue For
                    End If
                    Dim functionIDs = New DevExpress.XtraScheduler.AppointmentResourceIdCollection
                    functionIDs.Add(tmpID)
                    newRosterAppointment.col_FunctionID = SerializeScheduleResourceIds(functionIDs)
                End If
                newRosterAppointment.col_UserID = timeAppointment.col_UserID

                m_Context.tbl_RosterAppointments.InsertOnSubmit(newRosterAppointment)
                ' Once submitted, the flag keeps this reservation out of the query filter on any
                ' later run.
                timeAppointment.col_IsImportedToRoster = True
                m_NumberOfAppointmentsImported += 1
                tmpCount += 1
                ' Batches of 2000 bound the pending changes held by the context, and the count
                ' restarts after each batch.
                If tmpCount = 2000 Then
                    SubmitChanges()
                    tmpCount = 0
                End If
            Catch ex As Exception
                Throw
            End Try
        Next
        ' Writes the last partial batch; for example, 4500 inserts leave 500 for this call.
        SubmitChanges()

        ' Errors from the change notifications are swallowed, so they cannot fail an import whose
        ' data is already saved.
        Try
            InterScheduleCommunication.RaiseEmployeeListHasChanged()
            InterScheduleCommunication.RaiseFunctionListHasChanged()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads all roster employees into m_EmployeeList on the first call and reuses that list
    ''' afterwards, so rows added later are not seen while the field holds a list. SingleOrDefault
    ''' gives 0 when no employee has the old ID and throws when more than one does.
    ''' </summary>
    Private Function GetEmployeeIDByOldUserID(poldUserID As Integer) As Integer
        If m_EmployeeList Is Nothing Then
            m_EmployeeList = m_Context.tbl_RosterEmployees.ToList
        End If
        Return m_EmployeeList.Where(Function(e) e.col_OldID.Equals(poldUserID)).Select(Function(e) e.col_ID).SingleOrDefault

    End Function

    ''' <summary>
    ''' Same lookup as for employees, over the roster functions cached in m_FunctionList.
    ''' </summary>
    Private Function GetFunctionIDByOldUserID(poldUserID As Integer) As Integer
        If m_FunctionList Is Nothing Then
            m_FunctionList = m_Context.tbl_RosterFunctions.ToList
        End If
        Return m_FunctionList.Where(Function(e) e.col_OldID.Equals(poldUserID)).Select(Function(e) e.col_ID).SingleOrDefault

    End Function

    ''' <summary>
    ''' Cancel and Finish both just close the form.
    ''' </summary>
    Private Sub WizardControl1_CancelClick(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl1.CancelClick

        Me.Close()
    End Sub

    Private Sub WizardControl1_FinishClick(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WizardControl1.FinishClick

        Me.Close()
    End Sub

    ''' <summary>
    ''' Accepts only values inside the SQL Server smalldatetime range, both ends inclusive. A day
    ''' before the lower bound or after the upper bound returns False, and both callers skip such
    ''' reservations.
    ''' </summary>
    Private Function ValidateSmallDateTime(pDate As DateTime) As Boolean
        Dim beginDate As New DateTime(1900, 01, 01, 0, 0, 0)
        Dim endDate As New DateTime(2079, 06, 06, 23, 59, 0)
        If pDate < beginDate Or pDate > endDate Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' PostEditor commits the check box value to the row before the other cells are set. Checking
    ''' makes the row an employee: IsFunction is cleared, the function fields are emptied and the
    ''' employee limits are set to 1. Unchecking only fills the function fields with 1 and leaves
    ''' IsFunction as it was.
    ''' </summary>
    Private Sub RepositoryItemCheckEditIsEmployee_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RepositoryItemCheckEditIsEmployee.CheckedChanged
        Dim lEdit As CheckEdit
        lEdit = CType(sender, CheckEdit)

        GridViewUserSelect.PostEditor()
        If lEdit.Checked Then
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("IsFunction"), 0)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMinStaffing"), Nothing)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxStaffing"), Nothing)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxConcurrentApp"), Nothing)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentApp"), 1)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("EmployeeMaxConcurrentFnc"), 1)

        Else
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMinStaffing"), 1)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxStaffing"), 1)
            GridViewUserSelect.SetRowCellValue(GridViewUserSelect.FocusedRowHandle, GridViewUserSelect.Columns("FunctionMaxConcurrentApp"), 1)
        End If
    End Sub
End Class

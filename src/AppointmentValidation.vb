' Validates scheduler appointments before they are created, changed or removed, for both employee
' and function resources of a roster. The checks fall into four groups: basic content and date
' rules, working or opening hours checked against worktime and roster storages, limits on
' concurrent appointments per resource, and delegate permissions read through the shared data
' context. Each public check returns a flag and, when feedback is requested, shows a message box.
' Most checks return True to mean the check failed, but FunctionAppointmentWorktimeValidation
' returns True when it passes. The checks do not call one another across groups, so the caller
' picks which ones to run and passes the CRUD operation that selects the rules.
Imports Torritix.Common
Imports Torritix.Common.Resources
Imports Torritix.Common.VisualControls
Imports Torritix.Data
Imports DevExpress.XtraScheduler
Imports System.Text
Imports Torritix.AppConfig
Public Class AppointmentValidation
    ''' <summary>
    ''' One data context serves every delegate and employee query in this class. It is created when
    ''' the class is first used and is never replaced here, so all permission checks share its
    ''' state.
    ''' </summary>
    Private Shared m_Context As TorriTixDataContext = New TorriTixDataContext()
    ''' <summary>
    ''' Reads the same "IsValidated" custom field that SetAppointmentIsValid writes. The stored
    ''' object is converted implicitly to Boolean on return.
    ''' </summary>
    Public Shared Function AppointmentIsValidated(ByVal pApt As Appointment) As Boolean
        Return pApt.CustomFields.Item("IsValidated")
    End Function
    ''' <summary>
    ''' Writes the flag that AppointmentIsValidated reads back from the appointment's custom fields.
    ''' </summary>
    Public Shared Sub SetAppointmentIsValid(ByVal pApt As Appointment, ByVal pIsValid As Boolean)
        pApt.CustomFields.Item("IsValidated") = pIsValid
    End Sub
    ''' <summary>
    ''' Selects which rules a check applies. No Select Case below has a Read case, so with Read only
    ''' the tests made before a Select Case can fail.
    ''' </summary>
    Public Enum CRUDSOperation
        Read = 1
        Insert = 2
        Update = 3
        Delete = 4
    End Enum

    ''' <summary>
    ''' Silent suppresses every message box and normally leaves the result unchanged. The exceptions
    ''' are the registered-visit question in the Update rules and the missing-function branch of the
    ''' function access check.
    ''' </summary>
    Public Enum ValidationFeedback
        Silent = 0
        Feedback = 1
    End Enum

    ''' <summary>
    ''' Returns True when a Client appointment breaks a content or date rule; appointments of any
    ''' other AppointmentTypeID return False. Insert checks customer and animal, then subject, then
    ''' start date. Update checks customer and animal, then registered visit, then start date.
    ''' Delete checks registered visit, then start date. Each sequence stops at the first failure.
    ''' </summary>
    Public Shared Function BasicAppointmentValidationFailed(ByVal pApt As Appointment, ByVal pCRUDOperation As CRUDSOperation, Optional ByVal pFeedback As ValidationFeedback = ValidationFeedback.Feedback) As Boolean
        ' The custom field object is converted implicitly to the appointment type enum, so the
        ' field must hold a value of that enum.
        Dim vAppointmentType As Common.DevTypes.AppointmentTypes = pApt.CustomFields("AppointmentTypeID")
        Select Case pCRUDOperation
            Case CRUDSOperation.Insert
                If vAppointmentType = Common.DevTypes.AppointmentTypes.Client Then
                    ' Not applies only to the parenthesised group. The rule fails when either
                    ' field is missing or the customer ID is 0, or when the AnimalID XML yields an
                    ' empty list. OrElse short-circuits, so the XML is deserialized only when both
                    ' fields are present and the customer ID is non-zero.
                    If Not (pApt.CustomFields("CustomerID") IsNot Nothing AndAlso pApt.CustomFields("AnimalID") IsNot Nothing AndAlso CInt(pApt.CustomFields("CustomerID")) <> 0) OrElse Utility.AnimalXMLDeserializeToList(pApt.CustomFields("AnimalID")).Count = 0 Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationCustomerAndAnimalMissing + vbCrLf + StringsRes.AppointmentValidationCustomerAndAnimalMissing2, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    ElseIf pApt.Subject = String.Empty Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationMissingSubject, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    ElseIf pApt.Start.Date < Now.Date OrElse pApt.Start < Now.Date Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationNoPassedAppointments + vbCrLf + StringsRes.AppointmentValiationSelectDateAfter + " " + Now.Date.ToShortDateString + " " + Now.Date.ToShortTimeString, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
            Case CRUDSOperation.Update
                If vAppointmentType = Common.DevTypes.AppointmentTypes.Client Then
                    ' Same customer and animal rule as for Insert, including the short-circuit
                    ' before the XML is deserialized.
                    If Not (pApt.CustomFields("CustomerID") IsNot Nothing AndAlso pApt.CustomFields("AnimalID") IsNot Nothing AndAlso CInt(pApt.CustomFields("CustomerID")) <> 0) OrElse Utility.AnimalXMLDeserializeToList(pApt.CustomFields("AnimalID")).Count = 0 Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationCustomerAndAnimalMissing + vbCrLf + StringsRes.AppointmentValidationCustomerAndAnimalMissing2, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                    ' With feedback, the user decides the outcome: Yes returns False at once and
                    ' skips the past-date check, No fails the update. In Silent mode a registered
                    ' visit does not fail the update, and the date check below still runs.
                    If AppointmentHasRegisteredVisit(pApt) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            If DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.AppointmentHasVisitRegistered, My.Resources.WarningMessage, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                                Return False
                            End If
                            Return True
                        End If
                    End If
                    ' Same rule as for Insert: only starts on a day before today fail.
                    If pApt.Start.Date < Now.Date OrElse pApt.Start < Now.Date Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationNoPassedAppointments + vbCrLf + StringsRes.AppointmentValiationSelectDateAfter + " " + Now.Date.ToShortDateString + " " + Now.Date.ToShortTimeString, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
            Case CRUDSOperation.Delete
                If vAppointmentType = Common.DevTypes.AppointmentTypes.Client Then
                    ' A client appointment with a registered visit cannot be deleted in either
                    ' feedback mode, unlike Update, where the user may confirm the change.
                    If AppointmentHasRegisteredVisit(pApt) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationChangeWithVisitNotAllowed, My.Resources.WarningMessage, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                        Return True
                    End If
                    ' Deletion of an appointment that started on an earlier day is refused with
                    ' its own message.
                    If pApt.Start.Date < Now.Date OrElse pApt.Start < Now.Date Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationNoPassedAppointmentDelete, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Turns a result from EmployeeHasConcurrencyViolation into a message. The conflicting
    ''' appointments collected into vApts are not listed in the message, unlike
    ''' FunctionAppointmentHasConcurrencyViolation, which lists them.
    ''' </summary>
    Public Shared Function EmployeeAppointmentHasConcurrencyViolation(ByVal pAppointment As Appointment, ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pIsPrivate As Boolean, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageEmployeeWorktime As SchedulerStorage, ByVal pWorkTimeApt As AppointmentBaseCollection, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pIssNewAppointment As Boolean, ByVal pUserID As Integer, ByVal pFeedback As ValidationFeedback) As Boolean
        Dim vApts As AppointmentBaseCollection = New AppointmentBaseCollection
        If EmployeeHasConcurrencyViolation(pAppointment, pEmployee, pInterval, pStorageClientAppointments, pIssNewAppointment, vApts) Then
            If (pFeedback = ValidationFeedback.Feedback) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationAboveMaxAppointments, StringsRes.AppointmentValidationEmployee), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Returns True when a non-private Insert or Update falls outside the employee's roster.
    ''' Private appointments, Delete and Read always pass. It uses the five-argument
    ''' EmployeeIsNotWorking overload, so when pPermitOffRosterAppointments is True every request
    ''' passes.
    ''' </summary>
    Public Shared Function EmployeeAppointmentWorktimeValidation(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pIsPrivate As Boolean, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageEmployeeWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByEmployee As SchedulerStorage, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pPermitOffRosterAppointments As Boolean, ByVal pCRUDOperation As CRUDSOperation, ByVal pUserID As Integer, ByVal pFeedback As ValidationFeedback) As Boolean
        Select Case pCRUDOperation
            Case CRUDSOperation.Insert
                If Not (pIsPrivate) Then
                    If EmployeeIsNotWorking(pEmployee, pInterval, pStorageEmployeeWorktime, pStorageRosterAppointmentsByEmployee, pPermitOffRosterAppointments) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationNotOnNonWorkingHours, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
            Case CRUDSOperation.Update
                If Not (pIsPrivate) Then
                    If EmployeeIsNotWorking(pEmployee, pInterval, pStorageEmployeeWorktime, pStorageRosterAppointmentsByEmployee, pPermitOffRosterAppointments) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(StringsRes.AppointmentValidationNotOnNonWorkingHours, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If

        End Select
        Return False
    End Function

    ''' <summary>
    ''' Returns True when the current user may not perform the operation on the employee's
    ''' appointments. A missing employee fails unless off-roster appointments are permitted; in that
    ''' case no permission check runs and the result is False. Otherwise the private flag chooses
    ''' between the private and the customer delegate right for the operation. The message names the
    ''' verb, the kind of appointment and the employee.
    ''' </summary>
    Public Shared Function EmployeeAppointmentAccessValidationFailed(ByVal pAppointment As Appointment, ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pIsPrivate As Boolean, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageEmployeeWorktime As SchedulerStorage, ByVal pWorkTimeApt As AppointmentBaseCollection, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pCRUDOperation As CRUDSOperation, ByVal pUserID As Integer, ByVal pFeedback As ValidationFeedback, ByVal pPermitOffRosterAppointments As Boolean) As Boolean
        If pEmployee Is Nothing And Not (pPermitOffRosterAppointments) Then
            If (pFeedback = ValidationFeedback.Feedback) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Message_EmployeeNonWorkingHoursPart2, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        ElseIf pEmployee Is Nothing And pPermitOffRosterAppointments Then
            Return False
        End If
        Select Case pCRUDOperation
            Case CRUDSOperation.Insert
                If pIsPrivate Then
                    If UserIsNotPermittedToAddPrivateAppointmentsToEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Add.ToLower, StringsRes.AppointmentValidationPrivateType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                Else
                    If UserIsNotPermittedToAddAppointmentsToEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Add.ToLower, StringsRes.AppointmentValidationCustomerType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
            Case CRUDSOperation.Update
                If pIsPrivate Then
                    If UserIsNotPermittedToUpdatePrivateAppointmentsForEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Update.ToLower, StringsRes.AppointmentValidationPrivateType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                Else
                    If UserIsNotPermittedToUpdateAppointmentsForEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Update.ToLower, StringsRes.AppointmentValidationCustomerType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
            Case CRUDSOperation.Delete
                If pIsPrivate Then
                    If UserIsNotPermittedToDeletePrivateAppointmentsForEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Delete.ToLower, StringsRes.AppointmentValidationPrivateType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                Else
                    If UserIsNotPermittedToDeleteAppointmentsForEmployee(pEmployee, pUserID) Then
                        If (pFeedback = ValidationFeedback.Feedback) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotADelegee, StringsRes.Delete.ToLower, StringsRes.AppointmentValidationCustomerType, pEmployee.FullName), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Return True
                    End If
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Permitted when delegees are off or the employee belongs to the user. Otherwise it is
    ''' permitted only if a delegate row of the employee grants one of the user's employees a
    ''' private-appointment right.
    ''' </summary>
    Public Shared Function UserIsNotPermittedToViewPrivateAppointmentsForEmployee(ByVal pEmployeeId As Integer, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        ' These are the IDs of all employees linked to the user. They serve both the own-employee
        ' shortcut and the match against each delegate row's col_Delegee.
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If vEmployeeID.Contains(pEmployeeId) Then Return False
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployeeId)
        ' Any one of the four private rights is enough. For example, a delegate allowed only to
        ' delete private appointments also passes this view check.
        vEmployeeDelegates = From d In vEmployeeDelegates
                         Where _
                                      (d.col_CanViewPrivateAppointments = True Or d.col_CanAddPrivateAppointments = True Or d.col_CanEditPrivateAppointments = True Or d.col_CanDeletePrivateAppointments = True) And vEmployeeID.Contains(d.col_Delegee)
                          Select d
        ' Count executes the filtered query. Zero matching rows means the user is not permitted.
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Applies the same test as the view check, by employee ID. It is permitted when delegees are
    ''' off, when the employee is one of the user's own, or when a delegate row gives one of the
    ''' user's employees any of the four private rights.
    ''' </summary>
    Public Shared Function UserIsNotPermittedToOpenPrivateAppointmentsForEmployee(ByVal pEmployeeId As Integer, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If vEmployeeID.Contains(pEmployeeId) Then Return False
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployeeId)
        vEmployeeDelegates = From d In vEmployeeDelegates
                          Where _
  (d.col_CanViewPrivateAppointments = True Or d.col_CanAddPrivateAppointments = True Or d.col_CanEditPrivateAppointments = True Or d.col_CanDeletePrivateAppointments = True) And vEmployeeID.Contains(d.col_Delegee)
                          Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Entity-based check for adding private appointments. The own-employee shortcut is skipped
    ''' when col_RefUserID is Nothing. A delegate row with col_CanAddPrivateAppointments for one of
    ''' the user's employees is then required.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToAddPrivateAppointmentsToEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanAddPrivateAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern as the private add check, but it tests col_CanAddCustomerAppointments for
    ''' customer appointments.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToAddAppointmentsToEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanAddCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern as the add checks; a matching delegate row must carry
    ''' col_CanEditPrivateAppointments.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToUpdatePrivateAppointmentsForEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False

        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanEditPrivateAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern with col_CanEditCustomerAppointments. Unlike its siblings it returns permitted
    ''' for a Nothing employee, after the user's employees have already been loaded.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToUpdateAppointmentsForEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee Is Nothing Then Return False
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanEditCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same pattern; a matching delegate row must carry col_CanDeletePrivateAppointments.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToDeletePrivateAppointmentsForEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanDeletePrivateAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' ID-based delete check for customer appointments. The own-employee shortcut needs only the ID
    ''' to be among the user's employees, with no col_RefUserID test.
    ''' </summary>
    Public Shared Function UserIsNotPermittedToDeleteAppointmentsForEmployee(ByVal pEmployeeID As Integer, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If vEmployeeID.Contains(pEmployeeID) Then Return False
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployeeID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanDeleteCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Entity overload of the delegate check for deleting customer appointments. Here the
    ''' own-employee shortcut applies only when col_RefUserID is set; otherwise a delegate row with
    ''' col_CanDeleteCustomerAppointments is needed.
    ''' </summary>
    Public Shared Function UserIsNotPermittedToDeleteAppointmentsForEmployee(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        If pEmployee.col_RefUserID IsNot Nothing Then
            If vEmployeeID.Contains(pEmployee.col_ID) Then Return False
        End If
        Dim vEmployeeDelegates As IQueryable(Of tbl_RosterEmployeeDelegate) = m_Context.RosterEmployeeRepository.Instance.GetEmployeeDelegates(pEmployee.col_ID)
        vEmployeeDelegates = From d In vEmployeeDelegates
                             Where d.col_CanDeleteCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vEmployeeDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True when any visit deserialized from the appointment's AnimalID XML has a journal
    ''' ID other than -1; a value of -1 counts as no registered visit. It returns False when
    ''' CustomFields is Nothing, when reading it throws, or when AnimalID is missing.
    ''' </summary>
    Public Shared Function AppointmentHasRegisteredVisit(ByVal vApt As Appointment) As Boolean
        Try
            If vApt.CustomFields Is Nothing Then Return False
        Catch ex As Exception
            Return False
        End Try
        If vApt.CustomFields.Item("AnimalID") IsNot Nothing Then
            ' The appointment's ID custom field goes to the deserializer together with the XML
            ' text.
            Dim vVisits As List(Of tbl_AppointmentVisit) = Utility.AnimalXMLDeserializeToAppointmentVisit(vApt.CustomFields.Item("AnimalID").ToString, vApt.CustomFields.Item("ID"))
            If (From v In vVisits Where v.col_JournalID <> -1).ToList.Count > 0 Then Return True
        End If
        Return False
    End Function
    'Availability - Concurrency
    Private Shared Function EmployeeHasConcurrencyViolation(ByVal pAppointment As Appointment, ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pStorageClientAppointments As SchedulerStorage, Optional ByVal pIsCreatingNewAppointment As Boolean = False, Optional ByRef pConflictAppointments As AppointmentBaseCollection = Nothing) As Boolean
        Dim vCollTime As AppointmentBaseCollection = New AppointmentBaseCollection 'For the Apts found in the clientAppointment storage
        Dim vAvailability As Integer = 0
        If pEmployee Is Nothing Then Return False
        If pEmployee.col_ConcurrentAppointments.HasValue Then
            vAvailability = pEmployee.col_ConcurrentAppointments
        End If
        ' The storage query supplies the appointments in the interval, and ResourceIds decides
        ' which of them belong to this employee.
        For Each vClientApt As Appointment In pStorageClientAppointments.GetAppointments(pInterval, False)
            If vClientApt.ResourceIds.Contains(pEmployee.col_ID) Then
                vCollTime.Add(vClientApt)
            End If
        Next
        ' When editing, the appointment's current start and end are counted once if they overlap the
        ' requested interval.
        If pIsCreatingNewAppointment = False Then
            Dim vOwnAppointmentInterval As New TimeInterval(pAppointment.Start, pAppointment.End)
            ' The Contains test keeps the edited appointment from being counted twice when the
            ' storage query already returned it.
            If vOwnAppointmentInterval.IntersectsWith(pInterval) AndAlso Not vCollTime.Contains(pAppointment) Then
                vCollTime.Add(pAppointment)
            End If
        End If

        ' A new appointment conflicts once the existing count reaches the limit; an edit conflicts
        ' only when the count exceeds it. With a limit of 2, two existing appointments block a new
        ' one because 2 < 2 is false, but editing one of them passes because 2 > 2 is false. With
        ' no limit set, availability is 0, so a new appointment always conflicts, even when none
        ' exists.
        If pIsCreatingNewAppointment Then
            If vCollTime.Count < vAvailability Then
                Return False
            Else
                pConflictAppointments = vCollTime
                Return True
            End If
        Else
            If vCollTime.Count > vAvailability Then
                pConflictAppointments = vCollTime
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Function counterpart of the access check. Without a function the check fails, unless
    ''' off-roster appointments are permitted, which skips the permission checks as for employees.
    ''' </summary>
    Public Shared Function FunctionAppointmentAccessValidationFailed(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageFunctionWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByFunction As SchedulerStorage, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pPermitOffRosterAppointments As Boolean, ByVal pUserID As Integer, ByVal pCRUDOperation As CRUDSOperation, ByVal pFeedback As ValidationFeedback) As Boolean
        ' In Silent mode this branch does not return. Execution then reaches the Select Case,
        ' where the function permission helpers report a missing function as not permitted for
        ' Insert, Update and Delete, while Read returns False.
        If pFunction Is Nothing And Not (pPermitOffRosterAppointments) Then
            If (pFeedback = ValidationFeedback.Feedback) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(My.Resources.Message_FunctionNonWorkingHoursPart2, StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If
        ElseIf pFunction Is Nothing Then
            Return False
        End If
        ' For Insert, Update and Delete the operation picks one function delegate right. All three
        ' share the same message, which names the function.
        Select Case pCRUDOperation
            Case CRUDSOperation.Insert
                If UserIsNotPermittedToAddAppointmentsToFunction(pFunction, pUserID) Then
                    If (pFeedback = ValidationFeedback.Feedback) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotAFunctionDelegee, pFunction.col_Name), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Return True
                End If
            Case CRUDSOperation.Update
                If UserIsNotPermittedToUpdateAppointmentsForFunction(pFunction, pUserID) Then
                    If (pFeedback = ValidationFeedback.Feedback) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotAFunctionDelegee, pFunction.col_Name), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Return True
                End If
            Case CRUDSOperation.Delete
                If UserIsNotPermittedToDeleteAppointmentsForFunction(pFunction, pUserID) Then
                    If (pFeedback = ValidationFeedback.Feedback) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNotAFunctionDelegee, pFunction.col_Name), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Return True
                End If
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Function counterpart of the employee concurrency wrapper. The message also lists every
    ''' conflicting appointment, formatted by BuildConflictAppointmentString.
    ''' </summary>
    Public Shared Function FunctionAppointmentHasConcurrencyViolation(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageFunctionWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByFunction As SchedulerStorage, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pPermitOffRosterAppointments As Boolean, ByVal pUserID As Integer, ByVal pIsNewAppointment As Boolean, ByVal pFeedback As ValidationFeedback) As Boolean
        Dim vAppts As AppointmentBaseCollection = New AppointmentBaseCollection
        If FunctionHasConcurrencyViolation(pFunction, pInterval, pStorageClientAppointments, pIsNewAppointment, vAppts) Then
            If (pFeedback = ValidationFeedback.Feedback) Then
                DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationAboveMaxAppointments, StringsRes.AppointmentValidationFunction) + vbCrLf +
                                                           BuildConflictAppointmentString(vAppts, pGroupedBy, pStorageClientAppointments), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds one entry per conflicting appointment: "Assignment - " and the subject on one line,
    ''' then the start and end times of day and the resource caption. Each entry after the first
    ''' begins with AppendLine(""), which ends the previous entry's last line, so entries are
    ''' separated by a single line break, not a blank line. A line reads, for example, "09:00:00
    ''' until 09:30:00 in " followed by the caption.
    ''' </summary>
    Private Shared Function BuildConflictAppointmentString(ByVal pConflictAppointments As AppointmentBaseCollection, ByVal pGroupBy As Enumerators.GroupByEnum, ByVal pStorageClientAppointments As SchedulerStorage) As String
        Dim vStringBuilder As StringBuilder = New StringBuilder
        For Each vApt As Appointment In pConflictAppointments
            With vStringBuilder
                If vStringBuilder.Length > 0 Then
                    .AppendLine("")
                End If
                .AppendLine("Assignment - " & vApt.Subject)
                .Append(vApt.Start.TimeOfDay.ToString)
                .Append(" until ")
                .Append(vApt.End.TimeOfDay.ToString)
                ' The connecting word is "in" when the view is grouped by function and "for"
                ' otherwise.
                If (pGroupBy = Enumerators.GroupByEnum.Function) Then
                    .Append(" in ")
                Else
                    .Append(" for ")
                End If
                ' The caption is looked up in the client storage by the appointment's single
                ' ResourceId.
                .Append(pStorageClientAppointments.Resources.GetResourceById(vApt.ResourceId).Caption)
            End With
        Next
        Return vStringBuilder.ToString
    End Function

    'Availability --- Working/Open; Concurrency; Permitted components
    Public Shared Function EmployeeIsNotWorking(ByVal pEmployee As Resource, ByVal pWorktimeAptColl As AppointmentBaseCollection, ByVal pSelectedDateStart As DateTime, ByVal pSelectedDateEnd As DateTime) As Boolean
        If pWorktimeAptColl Is Nothing Then
            Return False
        End If
        For Each vApt As Appointment In pWorktimeAptColl
            If vApt.ResourceIds.Contains(pEmployee.Id) And vApt.Start.Date >= pSelectedDateStart And vApt.End.Date <= pSelectedDateEnd Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The employee counts as working when any worktime appointment returned for the interval is
    ''' assigned to them. Partial overlap is enough here, unlike the roster overload below. A
    ''' Nothing employee counts as working.
    ''' </summary>
    Public Shared Function EmployeeIsNotWorking(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pStorageEmployeeWorktime As SchedulerStorage) As Boolean
        If pEmployee Is Nothing Then
            Return False
        End If
        For Each vApt As Appointment In pStorageEmployeeWorktime.GetAppointments(pInterval, False)
            If vApt.ResourceIds.Contains(pEmployee.col_ID) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Stricter overload used by EmployeeAppointmentWorktimeValidation. When off-roster
    ''' appointments are permitted it always reports working; otherwise a single roster appointment
    ''' of the employee must cover the whole interval.
    ''' </summary>
    Public Shared Function EmployeeIsNotWorking(ByVal pEmployee As Torritix.Data.tbl_RosterEmployee, ByVal pInterval As TimeInterval, ByVal pStorageEmployeeWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByEmployee As SchedulerStorage, ByVal pPermitOffRosterAppointments As Boolean) As Boolean
        If pPermitOffRosterAppointments Then Return False
        For Each vApt As Appointment In pStorageRosterAppointmentsByEmployee.GetAppointments(pInterval, False)
            If vApt.ResourceIds.Contains(pEmployee.col_ID) Then
                ' For example, with roster blocks 08:00-12:00 and 12:00-17:00 and a request for
                ' 11:00-13:00, neither block covers the request alone, so the employee counts as
                ' not working.
                If vApt.Start <= pInterval.Start AndAlso (vApt.End >= pInterval.End) Then
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Function counterpart of the date-range check with the same rules: a Nothing collection
    ''' counts as working, and any worktime appointment inside the range by date counts as open.
    ''' </summary>
    Public Shared Function FunctionIsNotWorking(ByVal pFunction As Resource, ByVal pWorktimeAptColl As AppointmentBaseCollection, ByVal pSelectedDateStart As DateTime, ByVal pSelectedDateEnd As DateTime) As Boolean
        If pWorktimeAptColl Is Nothing Then
            Return False
        End If
        For Each vApt As Appointment In pWorktimeAptColl
            If vApt.ResourceIds.Contains(pFunction.Id) And vApt.Start.Date >= pSelectedDateStart And vApt.End.Date <= pSelectedDateEnd Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' When off-roster appointments are permitted, opening hours come from the function worktime
    ''' storage. They apply only when resource planning is on and the storage has an appointment
    ''' collection; otherwise the function counts as open. Without that permission, a roster
    ''' appointment is used instead. In both branches a single appointment must cover the whole
    ''' interval, and falling through means not open.
    ''' </summary>
    Public Shared Function FunctionIsNotWorking(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pStorageFunctionWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByFunction As SchedulerStorage, ByVal pPermitOffRosterAppointments As Boolean) As Boolean
        If pPermitOffRosterAppointments Then
            If Not (Settings.Enterprise.IsUsingRosterResourcePlanning) Then Return False
            If pStorageFunctionWorktime.Appointments Is Nothing Then Return False
            For Each vApt As Appointment In pStorageFunctionWorktime.GetAppointments(pInterval, False)
                If vApt.ResourceIds.Contains(pFunction.col_ID) Then
                    If vApt.Start <= pInterval.Start AndAlso (vApt.End >= pInterval.End) Then
                        Return False
                    End If
                End If
            Next
        Else
            For Each vRosterApt As Appointment In pStorageRosterAppointmentsByFunction.GetAppointments(pInterval, False)
                If vRosterApt.ResourceIds.Contains(pFunction.col_ID) Then
                    If vRosterApt.Start <= pInterval.Start AndAlso (vRosterApt.End >= pInterval.End) Then
                        Return False
                    End If
                End If
            Next
        End If
        Return True
    End Function


    ''' <summary>
    ''' Returns False when the function is not open for an Insert or Update, and True otherwise,
    ''' Read and Delete included. The sense is the reverse of EmployeeAppointmentWorktimeValidation.
    ''' The message uses the exclamation icon and names the function.
    ''' </summary>
    Public Shared Function FunctionAppointmentWorktimeValidation(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pStorageClientAppointments As SchedulerStorage, ByVal pStorageFunctionWorktime As SchedulerStorage, ByVal pStorageRosterAppointmentsByFunction As SchedulerStorage, ByVal pGroupedBy As Enumerators.GroupByEnum, ByVal pPermitOffRosterAppointments As Boolean, ByVal pUserID As Integer, ByVal pCRUDOperation As CRUDSOperation, ByVal pFeedback As ValidationFeedback) As Boolean
        Select Case pCRUDOperation
            Case CRUDSOperation.Insert
                If FunctionIsNotWorking(pFunction, pInterval, pStorageFunctionWorktime, pStorageRosterAppointmentsByFunction, pPermitOffRosterAppointments) Then
                    If (pFeedback = ValidationFeedback.Feedback) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNonOnNonOpeningHours, pFunction.col_Name), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return False
                End If
            Case CRUDSOperation.Update
                If FunctionIsNotWorking(pFunction, pInterval, pStorageFunctionWorktime, pStorageRosterAppointmentsByFunction, pPermitOffRosterAppointments) Then
                    If (pFeedback = ValidationFeedback.Feedback) Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format(StringsRes.AppointmentValidationNonOnNonOpeningHours, pFunction.col_Name), StringsRes.AppointmentValidationFailed, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    Return False
                End If
        End Select
        Return True
    End Function
    'Availability --- Concurrency; Permitted components
    Private Shared Function FunctionHasConcurrencyViolation(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pInterval As TimeInterval, ByVal pStorageClientAppointments As SchedulerStorage, Optional ByVal pIsCreatingNewAppointment As Boolean = False, Optional ByRef pConflictAppointments As AppointmentBaseCollection = Nothing) As Boolean
        If pFunction Is Nothing Then Return False
        Dim vCollTime As AppointmentBaseCollection = New AppointmentBaseCollection
        Dim vAvailability As Integer = 0
        If pFunction.col_ConcurrentAppointments.HasValue Then
            vAvailability = pFunction.col_ConcurrentAppointments
        End If
        For Each vClientApt As Appointment In pStorageClientAppointments.GetAppointments(pInterval, False)
            If vClientApt.ResourceIds.Contains(pFunction.col_ID) Then
                vCollTime.Add(vClientApt)
            End If
        Next
        ' Same thresholds as for employees: a new appointment conflicts once the count reaches the
        ' limit, an edit only once the count passes it.
        If pIsCreatingNewAppointment Then
            If vCollTime.Count < vAvailability Then
                Return False
            Else
                pConflictAppointments = vCollTime
                Return True
            End If
        Else
            If vCollTime.Count > vAvailability Then
                pConflictAppointments = vCollTime
                Return True
            Else
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Unlike the employee checks, there is no own-resource shortcut: with delegees on, a delegate
    ''' row of the function must give one of the user's employees col_CanAddCustomerAppointments.
    ''' The Nothing test comes before the delegees setting, so a missing function is refused even
    ''' when delegees are off.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToAddAppointmentsToFunction(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pUserID As Integer) As Boolean
        If pFunction Is Nothing Then Return True
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        Dim vFunctionDelegates As IQueryable(Of tbl_RosterFunctionDelegate) = m_Context.RosterFunctionRepository.Instance.GetFunctionDelegates(pFunction.col_ID)
        vFunctionDelegates = From d In vFunctionDelegates
                             Where d.col_CanAddCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vFunctionDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same order as the add check, requiring col_CanEditCustomerAppointments on a delegate row of
    ''' the function.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToUpdateAppointmentsForFunction(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pUserID As Integer) As Boolean
        If pFunction Is Nothing Then Return True
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        Dim vFunctionDelegates As IQueryable(Of tbl_RosterFunctionDelegate) = m_Context.RosterFunctionRepository.Instance.GetFunctionDelegates(pFunction.col_ID)
        vFunctionDelegates = From d In vFunctionDelegates
                             Where d.col_CanEditCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vFunctionDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Same order as the add check, requiring col_CanDeleteCustomerAppointments on a delegate row
    ''' of the function.
    ''' </summary>
    Private Shared Function UserIsNotPermittedToDeleteAppointmentsForFunction(ByVal pFunction As Torritix.Data.tbl_RosterFunction, ByVal pUserID As Integer) As Boolean
        If pFunction Is Nothing Then Return True
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        Dim vFunctionDelegates As IQueryable(Of tbl_RosterFunctionDelegate) = m_Context.RosterFunctionRepository.Instance.GetFunctionDelegates(pFunction.col_ID)
        vFunctionDelegates = From d In vFunctionDelegates
                             Where d.col_CanDeleteCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vFunctionDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' ID overload of the function delete check. Since it takes an ID there is no Nothing test, and
    ''' with delegees off it always permits.
    ''' </summary>
    Public Shared Function UserIsNotPermittedToDeleteAppointmentsForFunction(ByVal pFunctionID As Integer, ByVal pUserID As Integer) As Boolean
        If Not (Settings.Enterprise.IsUsingDelegeesInRoster) Then Return False
        Dim vEmployeeID As List(Of Integer) = m_Context.RosterEmployeeRepository.Instance.GetEmployeesAssociatedWithUser(pUserID).Select(Function(e) e.col_ID).ToList
        Dim vFunctionDelegates As IQueryable(Of tbl_RosterFunctionDelegate) = m_Context.RosterFunctionRepository.Instance.GetFunctionDelegates(pFunctionID)
        vFunctionDelegates = From d In vFunctionDelegates
                             Where d.col_CanDeleteCustomerAppointments = True And (vEmployeeID.Contains(d.col_Delegee))
                             Select d
        If vFunctionDelegates.Count < 1 Then
            Return True
        End If
        Return False
    End Function


End Class

' Handles the scheduler's context-menu actions on appointments: registering visits, sending SMS,
' printing confirmations, showing an animal's record history, and quickly creating medical
' records. Quick registration first finds the appointment's responsible employee and that
' employee's linked user. It then either opens the visit registration form or calls
' CreateMedicalRecord. CreateMedicalRecord calls CreateNewMedicalRecord, which may reuse an
' own-department record via UseExistingRecord before asking AppointmentService for a new one.
' Domain exceptions from the service become dialogs, and some of them offer to close open records
' or to use the hospitalization record instead. Across these functions a returned journal id of 0
' means no record was made or chosen.
Imports DevExpress.XtraScheduler.Drawing
Imports Torritix.Data
Imports Torritix.Common
Imports Torritix.Common.Bll.Exceptions
Imports Torritix.Utility
Imports Torritix.Interop
Imports DevExpress.XtraEditors
Imports Torritix.Common.DevTypes
Imports System.Data.SqlClient
Imports DevExpress.XtraScheduler
Imports Torritix.Common.Bll
Imports Torritix.Journal.Bll
Imports Torritix.Security
Imports Torritix.Journal
Imports Torritix.Data.MedicalRecords
Imports Torritix.Common.Resources
Imports Torritix.Communication
Imports Torritix.AppConfig
Imports Torritix.Communication.Appointments
Imports Torritix.Common.Bll.Extensions

Partial Public Class Appointments
    Inherits BaseForm

    ''' <summary>
    ''' For each selected appointment, reads the customer id, the animal ids and the appointment id
    ''' from its custom fields and passes them with the description to Main.RegisterVisit.
    ''' </summary>
    Private Sub RegisterVisit(sender As Object, e As System.EventArgs)

        Dim customerId As Integer
        Dim animalIDs As New List(Of Integer)
        Dim journalId As Integer = 0
        SchedulerControl1.MenuManager = Nothing

        For i As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1

            Dim app As DevExpress.XtraScheduler.Appointment = SchedulerControl1.SelectedAppointments(i)

            customerId = app.CustomFields("CustomerID")

            If Not app.CustomFields("AnimalID") Is Nothing Then
                ' The AnimalID custom field holds an XML-serialized list of animal ids, which is
                ' turned back into a list here.
                animalIDs = Utility.AnimalXMLDeserializeToList(app.CustomFields("AnimalID").ToString)
            Else
                ' animalIDs is declared outside the loop, so resetting it keeps an appointment
                ' without animals from reusing the previous appointment's list.
                animalIDs = New List(Of Integer)
            End If

            Dim RostherRegistrationID As Integer = app.CustomFields("ID")
            ' Appointments whose customer id fails IsEditValueValid are skipped without a message.
            If IsEditValueValid(customerId) Then
                Main.RegisterVisit(customerId, animalIDs, app.Description, RostherRegistrationID)
            End If

        Next


    End Sub

    ''' <summary>
    ''' Does nothing unless SubscribesToSMSService is true. Otherwise it opens one send-SMS form for
    ''' each selected appointment whose customer has an SMS number, prefilled with that
    ''' appointment's SMS text.
    ''' </summary>
    Private Sub SendSMS(sender As Object, e As System.EventArgs)
        If SubscribesToSMSService() Then
            Dim customerId As Integer
            Dim app As DevExpress.XtraScheduler.Appointment

            For i As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1
                app = SchedulerControl1.SelectedAppointments(i)
                customerId = app.CustomFields("CustomerID")

                If Not IsNothing(customerId) Then
                    If m_SmsHandler.CheckCustomerHasSmsNumber(customerId, False, Nothing) Then

                        ' Gets the roster appointment row behind the scheduler appointment, which
                        ' is where the SMS text is stored.
                        Dim appVisit As tbl_RosterAppointment = CType(app.GetSourceObject(StorageClientAppointments), tbl_RosterAppointment)

                        ' An appointment with no source row is skipped; the following selected
                        ' appointments are still handled.
                        If appVisit Is Nothing Then
                            Continue For
                        End If

                        ' The dataset is only needed to load the customer's mobile numbers, so it
                        ' is disposed once the form has been opened.
                        Using customerDs As New CustomerDataSet
                            Dim customerMobileInfos As List(Of MobileInfo) = _
                                customerDs.GetCustomerMobileInfosForCustomer(customerId, Nothing)
                            Dim sendSmsParameters As New SendSmsFormParameter(customerMobileInfos, True)
                            sendSmsParameters.OpenedFrom = TorriTixForm.Main
                            sendSmsParameters.Message = appVisit.col_SMSText
                            Main.OpenSendSmsForm(sendSmsParameters)
                        End Using
                    End If
                End If

            Next
        End If

    End Sub


    ''' <summary>
    ''' Returns True only when the employee is linked to a user and that user's
    ''' col_IsResponsiblePersonal flag is nonzero. The user is looked up in the cached user list,
    ''' not read from the database.
    ''' </summary>
    Private Function IsEmployeeResponsible(ByVal vEmployee As tbl_RosterEmployee) As Boolean

        If vEmployee Is Nothing OrElse vEmployee.col_RefUserID Is Nothing Then
            Return False
        End If


        Dim vUser As tbl_User = (From u In DataCache.GetUsers() _
                       Where u.col_ID = vEmployee.col_RefUserID).FirstOrDefault()

        If vUser.col_IsResponsiblePersonal <> 0 Then

            Return True
        Else

            Return False
        End If

    End Function

    ''' <summary>
    ''' Wraps CreateNewMedicalRecord. When the result is positive and pRegisterVisit is set, it also
    ''' registers the visit, linking the animal, the appointment and that journal. The id may belong
    ''' to an existing or hospitalization record rather than a new one, and the visit is then
    ''' registered against that record.
    ''' </summary>
    Private Function CreateMedicalRecord(ByVal pAnimalId As Integer, _
                                         ByVal pCustomerId As Integer, _
                                         ByVal pRegisterVisit As Boolean, _
                                         ByVal pAnamnesis As String, _
                                         ByVal pAppointmentId As Integer, _
                                         ByVal pResponsibleUserID As Integer, _
                                         ByVal pRegistrationDate As Date) As Integer

        Dim journalID As Integer

        journalID = CreateNewMedicalRecord(pAnimalId, pResponsibleUserID, pRegistrationDate)

        If journalID > 0 Then
            If pRegisterVisit Then
                Me.Main.RegisterVisit(pAnimalId, pAppointmentId, journalID, pResponsibleUserID)
            End If
        End If

        Return journalID
    End Function

    ''' <summary>
    ''' Offers to reuse the animal's newest record from the current user's department, and returns
    ''' its id or 0. It returns 0 when the user has no department, when the animal is not found,
    ''' when the user declines, or when the animal has no records in any other department.
    ''' </summary>
    Private Function UseExistingRecord(ByVal pAnimalId As Integer) As Integer

        Using context = New TorriTixDataContext

            Dim currentDepartment = (From d In context.tbl_Departments _
                                                Where d.col_ID = User.DepartmentId).FirstOrDefault
            ' If user do not belong to a department, do not search
            If currentDepartment Is Nothing Then
                Return 0
            End If

            Dim currentAnimal = (From a In context.tbl_Animals _
                                                Where a.col_ID = pAnimalId).FirstOrDefault
            If currentAnimal Is Nothing Then
                Return 0
            End If

            ' Own-department records are only offered when records from another department exist.
            ' Example: a user in department 3 and an animal with records only in department 3
            ' gives 0 here, so a new record is created. Records in departments 3 and 5 make the
            ' newest department-3 record the one offered.
            Dim anotherDepartmentRecord = (From mr In currentAnimal.tbl_Journals _
                                                Where mr.col_DepartmentID <> currentDepartment.col_ID _
                                                ).Any
            If anotherDepartmentRecord Then
                ' If other-department records exist, only load your own-department ones
                Dim possibleMedRecord = (From mr In currentAnimal.tbl_Journals _
                                                Where mr.col_DepartmentID = currentDepartment.col_ID _
                                                Order By mr.col_Date Descending).FirstOrDefault()

                If possibleMedRecord IsNot Nothing AndAlso _
                   XtraMessageBox.Show(String.Format(StringsRes.OpenAnimalsOpenRecord, _
                                                      currentAnimal.col_Name, _
                                                      possibleMedRecord.JournalNumber, _
                                                      possibleMedRecord.col_Date.Value.ToShortDateString), _
                                    My.Application.Info.ProductName, _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Before the accepted record is reused, the applicable general and one-time
                    ' charges are added to it at the current time for its responsible user.
                    JournalService.Instance.AddApplicableGeneralAndOneTimeCharges(possibleMedRecord.col_ID, Date.Now, possibleMedRecord.col_ResponsibleUserID.Value)
                    Return possibleMedRecord.col_ID
                End If


            End If

            Return 0

        End Using
    End Function

    ''' <summary>
    ''' Opens the referrals dialog for the record when its animal has a referral that is still
    ''' unanswered and not yet attached to any journal. Nothing happens if the record id is not
    ''' found.
    ''' </summary>
    Private Sub CheckForReferrals(ByVal pMedicalRecordId As Integer)

        Using context = New TorriTixDataContext

            Dim journal = (From j In context.tbl_Journals _
                                Where j.col_ID = pMedicalRecordId).FirstOrDefault
            If journal IsNot Nothing Then
                Dim animal = journal.col_AnimalID
                Dim referral = (From r In context.tbl_Referrals _
                                    Where r.col_AnimalID = animal And _
                                    (r.col_Answered Is Nothing) And _
                                    r.col_JournalID Is Nothing _
                                    ).Any
                If referral Then

                    Main.ShowReferralsDialog(pMedicalRecordId)

                End If
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Creates a new medical record, handling application of a one time charge and warning the user of open records.
    ''' </summary>
    ''' <param name="pAnimalId"></param>
    ''' <param name="pResponsibleUserId"></param>
    ''' <param name="pRegistrationDate"></param>
    ''' <remarks></remarks>
    Private Function CreateNewMedicalRecord(ByVal pAnimalId As Integer, ByVal pResponsibleUserId As Integer, ByVal pRegistrationDate As Date) As Integer

        ' Returns the opened existing record, a newly registered record, the hospitalization
        ' record the user chose, or 0.
        Dim journalId As Integer

        journalId = UseExistingRecord(pAnimalId)

        ' The Integer is tested as a Boolean, so any nonzero id from UseExistingRecord counts as
        ' found.
        If journalId Then
            ' Do not create a new record; open the available one
            Main.OpenMedicalRecord(journalId)
            Return journalId
        End If

        Try
            ' The service signals rule violations by throwing the exceptions caught below, so
            ' journalId keeps its 0 from UseExistingRecord whenever one is thrown.
            journalId = AppointmentService.RegisterNewMedicalRecord(pAnimalId, pResponsibleUserId, pRegistrationDate)
            ' check for referrals
            CheckForReferrals(journalId)
        Catch ex As AnimalIsInactiveException

            ResumeLayout()
            XtraMessageBox.Show(ex.Message & vbCrLf & vbCrLf & StringsRes.MedicalRecordReActivateAnimal, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return 0

        Catch ex As AnimalIsHospitalizedException
            ResumeLayout()
            Using context As New TorriTixDataContext
                ' The query returns -1 when no hospitalization journal is found.
                Dim hospitalizedJournal = context.MedicalRecords.MedicalRecord.GetJournalIdUnderWhichTheAnimalIsHospitalized(pAnimalId)
                ' journalId is still 0 here, so the first branch is taken for any found journal
                ' other than 0. Example: hospitalized under journal 812, the user answers Yes,
                ' journalId becomes 812 and is returned at the end without being opened in this
                ' method.
                If hospitalizedJournal <> -1 AndAlso hospitalizedJournal <> journalId Then
                    If XtraMessageBox.Show(ex.Message & vbCrLf & _
                                           StringsRes.MedicalRecordCannotCreateNewIfHospitalized & vbCrLf & vbCrLf & _
                                           StringsRes.MedicalRecordOpenHospitalizedRecordInsteadQuestion, _
                                           My.Application.Info.ProductName, _
                                           MessageBoxButtons.YesNo, _
                                           MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Yes Then
                        journalId = hospitalizedJournal
                    Else
                        Return 0
                    End If
                ElseIf hospitalizedJournal <> -1 Then
                    XtraMessageBox.Show(ex.Message & vbCrLf & _
                                  StringsRes.MedicalRecordCannotCreateNewIfHospitalized & vbCrLf & vbCrLf & _
                                  StringsRes.MedicalRecordDischargeBeforeAddingNewRecord, _
                                  My.Application.Info.ProductName, _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Exclamation)
                    Return 0
                Else
                    XtraMessageBox.Show(ex.Message & vbCrLf & _
                                  StringsRes.MedicalRecordCannotCreateNewIfHospitalized & vbCrLf & vbCrLf & _
                                  StringsRes.MedicalRecordHospitalizationRecordCouldNotBeRetrieved, _
                                  My.Application.Info.ProductName, _
                                  MessageBoxButtons.OK, _
                                  MessageBoxIcon.Exclamation)

                    Return 0
                End If
            End Using


        Catch ex As AnimalHasOpenRecordsException

            ResumeLayout()
            ' Only Yes tries to close the open records. No and Cancel both lead to the second
            ' question below.
            If XtraMessageBox.Show(ex.Message & vbCrLf & _
                StringsRes.MedicalRecordCannotCreateNewWithOpenRecords & vbCrLf & vbCrLf & _
                StringsRes.MedicalRecordAllowAppToCloseOpenRecordsQuestion, _
                My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, _
                MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                Using context As New TorriTixDataContext

                    ' If the open records are closed, registration is tried once more. An error in
                    ' that retry is shown, and journalId then stays 0.
                    If context.MedicalRecords.MedicalRecord.AttemptToCloseOpenRecordsForAnimal(pAnimalId) Then
                        Try
                            journalId = AppointmentService.RegisterNewMedicalRecord(pAnimalId, pResponsibleUserId, pRegistrationDate)
                            ' check for referrals
                            CheckForReferrals(journalId)
                        Catch or_ex As Exception
                            XtraMessageBox.Show(or_ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    Else
                        XtraMessageBox.Show(StringsRes.MedicalRecordCouldNotCloseOpenRecords, _
                                            My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return 0
                    End If

                End Using

            Else

                ' On Yes the same registration call is repeated, and any exception it throws is
                ' shown as an error, leaving journalId at 0.
                If XtraMessageBox.Show(StringsRes.MedicalRecordCreateNewDespiteOpenRecordsQuestion, _
                               My.Application.Info.ProductName, MessageBoxButtons.YesNoCancel, _
                               MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    Try
                        journalId = AppointmentService.RegisterNewMedicalRecord(pAnimalId, pResponsibleUserId, pRegistrationDate)
                        ' check for referrals
                        CheckForReferrals(journalId)
                    Catch or_ex As Exception
                        XtraMessageBox.Show(or_ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                Else
                    Return 0
                End If

            End If


        Catch nr As NotResponsibleUserException

            ' The warning is shown and the method falls through to return 0.
            XtraMessageBox.Show(nr.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Catch mf As MissingFieldException
            If XtraMessageBox.Show(mf.Message & vbCrLf & vbCrLf & ErrorsRes.SendExceptionToTorriTix, _
              My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = System.Windows.Forms.DialogResult.Yes Then
                ' The exception is rethrown when the user answers Yes. A plain Throw keeps the
                ' original stack trace, and after a No the method returns 0.
                Throw
            End If
        End Try


        Return journalId

    End Function

    ''' <summary>
    ''' Context-menu handler. The animal comes from the clicked menu item's Tag (a
    ''' tbl_AppointmentVisit), so the same animal is used for every selected appointment. The cursor
    ''' is reset in Finally even when the loop ends early.
    ''' </summary>
    Private Sub QuickJournalRegister(sender As Object, e As EventArgs)
        Dim customerId As Integer
        Dim animalIDs As New List(Of Integer)
        Dim journalId As Integer = 0
        Dim restoUSE As Integer = 0
        SchedulerControl1.MenuManager = Nothing

        Me.Cursor = Cursors.WaitCursor
        Try
            For i As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1

                Dim app As DevExpress.XtraScheduler.Appointment = SchedulerControl1.SelectedAppointments(i)

                customerId = app.CustomFields("CustomerID")

                Dim rawmenuitem As DevExpress.Utils.Menu.DXMenuItem = sender
                Dim visit As tbl_AppointmentVisit = rawmenuitem.Tag
                Dim animalID As Integer = visit.col_AnimalID

                Dim empsched = GetResponsibleEmployee(app)


                ' Returning here stops handling the remaining selected appointments, not just this
                ' one.
                If empsched Is Nothing Then
                    Return
                End If


                If empsched.col_RefUserID.HasValue Then

                    restoUSE = empsched.col_RefUserID.Value
                Else
                    ' When the responsible employee has no linked user, the dialog asks for one.
                    ' Its UserID is used as the responsible user and stored on that employee
                    ' object. The dialog result is not checked.
                    Using dlg = New AssociateEmployeeAndUserDialog(empsched)

                        dlg.ShowDialog(Me, False)
                        restoUSE = dlg.UserID
                        empsched.col_RefUserID = dlg.UserID

                    End Using

                End If

                Dim RostherRegistrationID As Integer = app.CustomFields("ID")
                If IsEditValueValid(customerId) Then
                    ' The enterprise setting chooses between the visit registration form and
                    ' direct record creation. The form is sent to the back so the opened form
                    ' stays in front.
                    If AppConfig.Settings.Enterprise.AlwaysUseVistRegistration Then

                        Me.Main.OpenVisitRegistrationForm(animalID, RostherRegistrationID, restoUSE, Me)
                        Me.SendToBack()
                    Else
                        ' The appointment start becomes the record's registration date, and True
                        ' makes CreateMedicalRecord register the visit too.
                        journalId = CreateMedicalRecord(animalID, customerId, True, app.Description, RostherRegistrationID, restoUSE, app.Start)
                        ' Only a positive id is opened and announced to the patient record list,
                        ' so the 0 returned for declined or failed cases opens nothing.
                        If journalId > 0 Then

                            Me.Main.OpenMedicalRecord(journalId)
                            Me.Main.NotifyPatientRecordListUpdated(journalId)
                        End If
                    End If

                End If

            Next
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Overload for one appointment. It creates or registers a record for each animal in the
    ''' appointment's XML animal list. Appointments without animals do nothing.
    ''' </summary>
    Private Sub QuickJournalRegister(pAppointment As Appointment)
        Dim customerId As Integer
        Dim animalIDs As New List(Of Integer)
        Dim journalId As Integer = 0
        Dim restoUSE As Integer = 0

        customerId = pAppointment.CustomFields("CustomerID")

        If pAppointment.CustomFields("AnimalID") IsNot Nothing Then
            animalIDs = Utility.AnimalXMLDeserializeToList(pAppointment.CustomFields("AnimalID").ToString)
        End If

        Dim empsched = GetResponsibleEmployee(pAppointment)


        If empsched Is Nothing Then
            Return
        End If

        customerId = pAppointment.CustomFields("CustomerID")

        Me.Cursor = Cursors.WaitCursor

        Try
            For Each animal In animalIDs

                If empsched Is Nothing Then
                    Return
                End If

                ' The first animal sets col_RefUserID from the dialog, so HasValue is then true
                ' and the dialog is shown at most once per call.
                If empsched.col_RefUserID.HasValue Then

                    restoUSE = empsched.col_RefUserID.Value
                Else
                    Using dlg = New AssociateEmployeeAndUserDialog(empsched)

                        dlg.ShowDialog(Me, False)
                        restoUSE = dlg.UserID
                        empsched.col_RefUserID = dlg.UserID

                    End Using

                End If

                Dim RostherRegistrationID As Integer = pAppointment.CustomFields("ID")
                If IsEditValueValid(customerId) Then
                    If AppConfig.Settings.Enterprise.AlwaysUseVistRegistration Then

                        Me.Main.OpenVisitRegistrationForm(animal, RostherRegistrationID, restoUSE, Me)
                        Me.SendToBack()
                    Else
                        ' Records for all of the appointment's animals share its customer,
                        ' description, appointment id, responsible user and start time.
                        journalId = CreateMedicalRecord(animal, customerId, True, pAppointment.Description, RostherRegistrationID, restoUSE, pAppointment.Start)
                        If journalId > 0 Then

                            Me.Main.OpenMedicalRecord(journalId)
                            Me.Main.NotifyPatientRecordListUpdated(journalId)
                        End If
                    End If

                End If
            Next

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Context-menu handler that reads the animal from the menu item's Tag and shows its history.
    ''' Drawing is suspended and a wait cursor is shown while that runs.
    ''' </summary>
    Private Sub ViewJournalHistory(sender As Object, e As EventArgs)
        Me.SuspendDrawing()
        Dim rawmenuitem As DevExpress.Utils.Menu.DXMenuItem = sender
        Dim visit As tbl_AppointmentVisit = rawmenuitem.Tag
        Dim animalID As Integer = visit.col_AnimalID

        Me.Cursor = Cursors.WaitCursor
        ViewJournalHistory(animalID)
        Me.ResumeDrawing()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows the animal's medical history only when the id passes IsEditValueValid.
    ''' </summary>
    Private Sub ViewJournalHistory(ByVal pAnimalId As Integer)
        If IsEditValueValid(pAnimalId) Then
            Main.ShowMedicalHistoryForAnimal(pAnimalId)
        End If
    End Sub

    ''' <summary>
    ''' Prints one confirmation for each selected appointment, in selection order.
    ''' </summary>
    Private Sub PrintConfirmation(sender As Object, e As EventArgs)
        Dim app As Appointment
        For i As Integer = 0 To SchedulerControl1.SelectedAppointments.Count - 1
            app = SchedulerControl1.SelectedAppointments(i)
            Utility.PrintConfirmation(app, Me)
        Next

    End Sub
    Private Sub TextEditSubject_Enter(sender As Object, e As EventArgs) Handles TextEditSubject.Enter

    End Sub

End Class

' Keeps appointment reminder SMS messages on a remote SMS server in step with roster appointments,
' and with the customer contact-log rows that record those messages. A public call such as SendSms
' reads the appointment's existing messages from the contact log and then deletes, creates or
' updates them. Each server request is started asynchronously through the SendSms client and
' finished in the matching completion handler further down. Four dictionaries keyed by message
' Guid carry state from a request to its completion: the appointment id to write onto a new log
' row, the messages whose log rows go once deleted, the appointment an update applies, and a retry
' count for concurrency failures. Failures are logged and raised as ShowAlertInfo, carrying a
' SmsHandlerAlertEventArgs built from the exception.
Imports System.ServiceModel
Imports TorriTix.Common.Bll
Imports TorriTix.Common.DevTypes
Imports TorriTix.Journal.Bll
Imports TorriTix.Common
Imports TorriTix.Journal.WebServiceClient
Imports TorriTix.Journal.bll.CustomerDataSet
Imports TorriTix.Data
Imports Torritix.Security

Namespace Global.Torritix.Communication.Appointments

Public Class SmsHandler
    Implements IDisposable

    ''' <summary>
    ''' Raised for every logged failure and for the message-missing notice. Handlers get the alert
    ''' text, a warning image when built from an exception, and an optional click action.
    ''' </summary>
    Public Event ShowAlertInfo As EventHandler(Of SmsHandlerAlertEventArgs)

    Private m_Main As IFormControl
    ''' <summary>
    ''' Used by SetSmsMessagePropertiesForAppointment for every message built from now on. It
    ''' changes only through SendSms(appointment, type), so a later SendSms(appointment) keeps the
    ''' last type set.
    ''' </summary>
    Private m_MessageType As SmsMessageType = SmsMessageType.ReminderOfAppointment
    ''' <summary>
    ''' Declared WithEvents so that the Handles clauses of the completion handlers below receive the
    ''' client's events.
    ''' </summary>
    Private WithEvents m_SendSms As SendSms

    ''' <summary>
    ''' Maps a sent message's Guid to its appointment id. It is filled before each SendSmsAsync and
    ''' read in SendSms_CreateContactLogSmsCompleted to link the new contact-log row to that
    ''' appointment.
    ''' </summary>
    Private m_AppointmentIdsForSmsMessages As New Dictionary(Of Guid, Integer)
    ''' <summary>
    ''' Messages whose deletion was requested, added once per Guid by DeleteSmsMessages.
    ''' SendSms_DeleteSmsCompleted removes the contact-log row only for Guids found here.
    ''' </summary>
    Private m_ContactLogsForSmsMessages As New Dictionary(Of Guid, ExistingSmsMessage)
    ''' <summary>
    ''' The appointment each pending update must apply, keyed by the existing message Guid. Each new
    ''' edit replaces the entry, so the latest appointment data is used when the server's copy
    ''' arrives.
    ''' </summary>
    Private m_SmsMessagesToUpdate As New Dictionary(Of Guid, tbl_RosterAppointment)
    ''' <summary>
    ''' Concurrency failures seen so far per message Guid. A fresh update of that message resets the
    ''' count.
    ''' </summary>
    Private m_ConcurrencyExceptionForSmsCounter As New Dictionary(Of Guid, Integer)

    ''' <summary>
    ''' SMS handling in Time reservation form (send SMS when saving appointments etc.)
    ''' </summary>
    Public ReadOnly Property HandleSmsInTimeReservationForm As Boolean
        Get
            ' Both the SMS feature and its use for appointments must be on. When this returns
            ' False, new messages are created without checking the appointment's SMS flag, and
            ' deletions only unlink log rows without contacting the server.
            If Not m_SendSms.IsSmsActive OrElse Not m_SendSms.IsUsingSmsForAppointment Then
                Return False
            End If

            Return True
        End Get
    End Property

    ''' <summary>
    ''' The constructors differ only in what they keep: this one stores pMain, the parameterless one
    ''' stores nothing extra, and the third hands a synchronization context to the client. All build
    ''' the client for Kalendar use.
    ''' </summary>
    Public Sub New(ByVal pMain As IFormControl)

        m_Main = pMain

        m_SendSms = New SendSms(SmsServiceClientUsedFor.Kalendar)
    End Sub
    Public Sub New()
        m_SendSms = New SendSms(SmsServiceClientUsedFor.Kalendar)
    End Sub
    ''' <summary>
    ''' The gateway's answers are handled on pSynchronizationContext (the caller's GUI thread).
    ''' </summary>
    Public Sub New(ByVal pSynchronizationContext As Threading.SynchronizationContext)
        m_SendSms = New SendSms(SmsServiceClientUsedFor.Kalendar, pSynchronizationContext)
    End Sub

    ''' <summary>
    ''' As SendSms(pAppointment), the messages being of pMessageType from now on.
    ''' </summary>
    Public Sub SendSms(ByVal pAppointment As tbl_RosterAppointment, ByVal pMessageType As SmsMessageType)
        ' The type is stored before delegating so the messages built by SendSms(pAppointment)
        ' already use it.
        m_MessageType = pMessageType
        SendSms(pAppointment)
    End Sub

    ''' <summary>
    ''' As DeletePossibleSmsMessagesForAppointment(pAppointment); a failure is thrown as an
    ''' InvalidOperationException when pThrowException is True, else logged and raised as ShowAlertInfo.
    ''' </summary>
    Public Sub DeletePossibleSmsMessagesForAppointment(ByVal pAppointment As tbl_RosterAppointment, ByVal pThrowException As Boolean)
        Try
            DeletePossibleSmsMessagesForAppointment(pAppointment)
        Catch ex As Exception When pThrowException
            ' Keeps the original message text and passes the original exception as the inner
            ' exception.
            Throw New InvalidOperationException(ex.Message, ex)
        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Chooses the action from the appointment's current state. No customer deletes the existing
    ''' messages. A different customer deletes them and creates new ones. The same customer updates
    ''' them in place. No existing messages creates new ones. Example: messages for customer 7 while
    ''' the appointment now has customer 9 gives a delete and then a create.
    ''' </summary>
    Public Sub SendSms(ByVal pAppointment As tbl_RosterAppointment)
        Dim existingSmsMessages As List(Of ExistingSmsMessage) = GetExistingSmsMessagesForAppointment(pAppointment)
        If existingSmsMessages IsNot Nothing AndAlso existingSmsMessages.Count > 0 Then
            'delete the exising messages when the appointment has no customer
            If Not pAppointment.col_CustomerID.HasValue Then
                DeleteSmsMessages(existingSmsMessages)
            Else
                ' The first message's customer stands for the whole list, because all messages of
                ' one appointment are created for one customer.
                Dim existingCustomerId As Integer = existingSmsMessages(0).CustomerId
                'delete all existing smsMessages for appointment and create new ones with new customerId
                If Not pAppointment.col_CustomerID = existingCustomerId Then
                    DeleteSmsMessages(existingSmsMessages)
                    CreateNewSmsMessagesForAppointment(pAppointment)
                Else
                    UpdateExistingSmsMessagesForAppointment(pAppointment, existingSmsMessages)
                End If
            End If
        Else
            CreateNewSmsMessagesForAppointment(pAppointment)
        End If
    End Sub

    ''' <summary>
    ''' Deletes all smsMessages for the given appointment
    ''' </summary>
    ''' <param name="pAppointment">The Appointment to check for smsMessages</param>
    ''' <remarks></remarks>
    Public Sub DeletePossibleSmsMessagesForAppointment(ByVal pAppointment As tbl_RosterAppointment)
        ' The empty list is replaced at once by the returned one, which is never Nothing.
        Dim existingSmsMessages As New List(Of ExistingSmsMessage)
        existingSmsMessages = GetExistingSmsMessagesForAppointment(pAppointment)
        'delete all existing smsMessages for appointment
        If existingSmsMessages IsNot Nothing AndAlso existingSmsMessages.Count > 0 Then
            DeleteSmsMessages(existingSmsMessages)
        End If
    End Sub

    ''' <summary>
    ''' Gets all the smsMessages for the given appointment
    ''' </summary>
    ''' <param name="pAppointment">The Appointment to check for smsMessages</param>
    ''' <remarks></remarks>
    Public Function GetExistingSmsMessagesForAppointment(ByVal pAppointment As tbl_RosterAppointment) As List(Of ExistingSmsMessage)
        ' Only log rows that carry a message Guid become entries, because only those have a
        ' counterpart on the SMS server. An empty result therefore means there is nothing to
        ' update or delete.
        Dim existingSmsMessages As New List(Of ExistingSmsMessage)
        Using customerDs As New CustomerDataSet
            Dim comunicationLogRows As tbl_CustomerContactLogDataTable = customerDs.GetCustomerContactLogByTimeReservationId(pAppointment.col_ID)

            If comunicationLogRows IsNot Nothing AndAlso comunicationLogRows.Rows.Count > 0 Then
                For Each commRow As tbl_CustomerContactLogRow In comunicationLogRows.Rows
                    'if there is a messageGuid on the commlog we shall try to delete the message on the sms server
                    If Not commRow.Iscol_MessageGuidNull Then
                        ' Keeps the server message Guid, the customer it was sent to, and the id
                        ' of the log row.
                        existingSmsMessages.Add(New ExistingSmsMessage(commRow.col_MessageGuid, commRow.col_CustomerID, commRow.col_ID))
                    End If
                Next
            End If
        End Using
        Return existingSmsMessages
    End Function

    ''' <summary>
    ''' Delegates to the client. pThrowException and the optional transaction are passed through
    ''' unchanged.
    ''' </summary>
    Public Function CheckCustomerHasSmsNumber(pCustomerId As Integer, pThrowException As Boolean, Optional pTransaction As System.Data.SqlClient.SqlTransaction = Nothing) As Boolean
        Return m_SendSms.CheckCustomerHasSmsNumber(pCustomerId, pThrowException, pTransaction)
    End Function

    ''' <summary>
    ''' Applies only to appointments that had SMS enabled and that start after now. Activating
    ''' resynchronises each one through SendSms; inactivating deletes its messages. A Nothing list
    ''' does nothing.
    ''' </summary>
    Public Sub HandleSmsMessagesWhenActivatingOrInactivatingAnimal(ByVal pAppointments As List(Of tbl_RosterAppointment), ByVal pAnimalIsActive As Boolean)
        If pAppointments Is Nothing Then
            Return
        End If

        For Each appointment As tbl_RosterAppointment In pAppointments
            ' Only send sms if the appointment had sms active, is not expired and if its animal is active
            If appointment.col_SmsIsSent AndAlso appointment.col_StartDate > Date.Now Then
                If pAnimalIsActive Then
                    SendSms(appointment)
                Else
                    'delete all existing smsMessages for appointment
                    DeletePossibleSmsMessagesForAppointment(appointment)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sends one new message per mobile number of the customer. It returns early when the SMS flag
    ''' is off while time-reservation SMS handling is on, or when the start is less than 25 hours
    ''' away. Example: at 10:00, a start at 10:30 tomorrow is 24.5 hours away and gets no message; a
    ''' start at 11:30 tomorrow does.
    ''' </summary>
    Private Sub CreateNewSmsMessagesForAppointment(ByVal pAppointment As tbl_RosterAppointment)

        Dim startDate As Date = pAppointment.col_StartDate

        ' Dont create messageObject on server if HasSms is not selected
        If HandleSmsInTimeReservationForm AndAlso Not pAppointment.col_SmsIsSent Then
            Return
        End If

        ' The 25-hour margin leaves room for the delivery time, which
        ' SetSmsMessagePropertiesForAppointment sets one day before start.
        If startDate < Date.Now.AddDays(1).AddHours(1) Then
            Return
        End If

        Try
            Dim customerMobileInfos As List(Of MobileInfo) = m_SendSms.GetCustomerMobileInfos(pAppointment.col_CustomerID, True)
            For Each customerMobileInfo As MobileInfo In customerMobileInfos
                Dim smsMessage As New Journal.WebServiceClient.SmsService_v1_1.Message

                SetSmsMessagePropertiesForAppointment(pAppointment, smsMessage)

                ' The fresh Guid identifies the message both on the server and in the contact log.
                ' It is mapped to the appointment before sending, so the completion handler can
                ' link the log row.
                smsMessage.Guid = Guid.NewGuid
                If m_AppointmentIdsForSmsMessages.ContainsKey(smsMessage.Guid) Then
                    m_AppointmentIdsForSmsMessages.Remove(smsMessage.Guid)
                End If
                m_AppointmentIdsForSmsMessages.Add(smsMessage.Guid, pAppointment.col_ID)

                m_SendSms.SendSmsAsync(customerMobileInfo, smsMessage)
            Next
        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try

    End Sub
    ''' <summary>
    ''' Called when the server reports that a message being updated no longer exists. It builds a
    ''' new message from the appointment recorded for the update and sends it to the number saved on
    ''' the old log row. It then unlinks the old row from the appointment, so
    ''' GetExistingSmsMessagesForAppointment no longer returns it. It does nothing when the Guid has
    ''' no pending update.
    ''' </summary>
    Private Sub CreateReplacementMessageForAppointment(pMessageGuidNotUpdateable As Guid)
        If m_SmsMessagesToUpdate.ContainsKey(pMessageGuidNotUpdateable) Then
            Dim appointmnet As tbl_RosterAppointment = m_SmsMessagesToUpdate(pMessageGuidNotUpdateable)
            Dim smsMessage As New Journal.WebServiceClient.SmsService_v1_1.Message()
            SetSmsMessagePropertiesForAppointment(appointmnet, smsMessage)
            smsMessage.Guid = Guid.NewGuid()
            If m_AppointmentIdsForSmsMessages.ContainsKey(smsMessage.Guid) Then
                m_AppointmentIdsForSmsMessages.Remove(smsMessage.Guid)
            End If
            m_AppointmentIdsForSmsMessages.Add(smsMessage.Guid, appointmnet.col_ID)

            ' The number is looked up by the old Guid, because the new message has no log row yet.
            Dim mobileInfo As MobileInfo = GetCustomerMobileInfoForMessage(pMessageGuidNotUpdateable)
            m_SendSms.SendSmsAsync(mobileInfo, smsMessage)

            Using ds As New CustomerDataSet
                Dim crow As tbl_CustomerContactLogRow = ds.GetCustomerContactLogByMessageGuid(pMessageGuidNotUpdateable)
                If crow IsNot Nothing Then
                    'Update CustomerContactLog
                    crow.col_UserID = User.UserId
                    ' Clearing the appointment link and stamping the current user keeps the row as
                    ' history while detaching it from the appointment.
                    crow.Setcol_TimeReservationIDNull()
                    ds.UpdateCustomerContactLog2(crow)
                End If

            End Using
        End If
    End Sub

    ''' <summary>
    ''' Within 25 hours of the start the messages are deleted instead of updated. Otherwise each
    ''' message is fetched from the server, and the update finishes in SendSms_GetSmsByGuidCompleted
    ''' with the appointment recorded here.
    ''' </summary>
    Private Sub UpdateExistingSmsMessagesForAppointment(ByVal pAppointment As tbl_RosterAppointment, ByVal pExistingSmsMessages As List(Of ExistingSmsMessage))

        If pAppointment.col_StartDate < Date.Now.AddDays(1).AddHours(1) Then
            DeleteSmsMessages(pExistingSmsMessages)
            Return
        End If

        For Each message As ExistingSmsMessage In pExistingSmsMessages
            ' Delete message on MessageToUpdate list if it is there. The user could have updated the appointment before the OnGetSmsByGuidAsyncCompleted was triggerd, and the list if then not cleared array yet
            'delete all messages with that guid if existing
            If m_SmsMessagesToUpdate.ContainsKey(message.MessageGuid) Then
                m_SmsMessagesToUpdate.Remove(message.MessageGuid)
            End If
            'delete  exception counter for message with that guid if existing
            If m_ConcurrencyExceptionForSmsCounter.ContainsKey(message.MessageGuid) Then
                m_ConcurrencyExceptionForSmsCounter.Remove(message.MessageGuid)
            End If

            'add new appointment with new start
            m_SmsMessagesToUpdate.Add(message.MessageGuid, pAppointment)

            ' Only starts the fetch; the appointment stays in m_SmsMessagesToUpdate until it is
            ' replaced by a later edit.
            m_SendSms.GetSmsByGuidAsync(message.MessageGuid)
        Next

    End Sub

    ''' <summary>
    ''' Per message, the first request unlinks its log row from the appointment and records it for
    ''' removal. The server deletion is requested only when time-reservation SMS handling is on. The
    ''' row itself is deleted later, in SendSms_DeleteSmsCompleted. A Guid already recorded skips
    ''' the unlinking but still requests the server deletion again.
    ''' </summary>
    Private Sub DeleteSmsMessages(ByVal pExistingSmsMessages As List(Of ExistingSmsMessage))
        Using dsCustomer As New CustomerDataSet
            For Each message As ExistingSmsMessage In pExistingSmsMessages
                If Not m_ContactLogsForSmsMessages.ContainsKey(message.MessageGuid) Then
                    m_ContactLogsForSmsMessages.Add(message.MessageGuid, message)

                    'Log message to CommunicationLog
                    Dim cRow As CustomerDataSet.tbl_CustomerContactLogRow = dsCustomer.GetCustomerContactLogByMessageGuid(message.MessageGuid)
                    If cRow IsNot Nothing Then
                        cRow.col_UserID = User.UserId
                        cRow.Setcol_TimeReservationIDNull()
                        dsCustomer.UpdateCustomerContactLog2(cRow)
                    End If
                End If

                'delete the sms in timeReservationForm only if HandleSmsInTimeReservationForm = True (not animals)
                If HandleSmsInTimeReservationForm Then
                    m_SendSms.DeleteSmsAsync(ContactFrom.KaledarForm, message.MessageGuid)
                End If
            Next
        End Using
    End Sub
    ''' <summary>
    ''' Fills text, delivery window and type from the appointment. Example: for a start at 14:00,
    ''' DeliverAt is 14:00 the day before and LastDeliverAt is the start itself.
    ''' </summary>
    Private Sub SetSmsMessagePropertiesForAppointment(ByVal pAppointment As tbl_RosterAppointment, ByVal pMessage As Journal.WebServiceClient.SmsService_v1_1.Message)
        Dim animalId As Integer = 0

        ' col_AnimalID holds an XML list of animal ids. More than one id selects the text that
        ' names several animals in a single SMS.
        Dim animalIds As List(Of Integer) = Roster.Utility.AnimalXMLDeserializeToList(pAppointment.col_AnimalID)
        'set the message text depending on if the customer has multiple selected animals to print in one sms
        If animalIds.Count > 1 Then
            pMessage.MessageMember = m_SendSms.CreateTextForAppoinmentMessageWithMultiAnimalSelection(pAppointment.col_CustomerID, animalIds, pAppointment.col_StartDate, pAppointment.col_SMSText)
        Else
            pMessage.MessageMember = m_SendSms.CreateTextForAppoinmentMessage(pAppointment.col_CustomerID, animalIds(0), pAppointment.col_StartDate, pAppointment.col_SMSText)
        End If
        
        pMessage.DeliverAt = pAppointment.col_StartDate.AddDays(-1)
        pMessage.LastDeliverAt = pAppointment.col_StartDate

        pMessage.MessageType = m_SendSms.GetMessageType(m_MessageType)

    End Sub
    ''' <summary>
    ''' Looks up by the message's own Guid, so it suits only messages that already have a log row,
    ''' such as updates and retries.
    ''' </summary>
    Private Function GetCustomerMobileInfoForMessage(pMessage As Journal.WebServiceClient.SmsService_v1_1.Message) As MobileInfo
        Return GetCustomerMobileInfoForMessage(pMessage.Guid)

    End Function
    ''' <summary>
    ''' Rebuilds the recipient from the contact-log row: the number saved on it (empty when null),
    ''' the customer's name and id, and the matching contact-customer id. It returns Nothing when
    ''' either the log row or the customer is missing.
    ''' </summary>
    Private Function GetCustomerMobileInfoForMessage(pMessageGuid As Guid) As MobileInfo
        Using ds As New CustomerDataSet
            Dim commRow As tbl_CustomerContactLogRow = ds.GetCustomerContactLogByMessageGuid(pMessageGuid)
            If commRow IsNot Nothing Then
                Dim customerRow As tbl_CustomerRow = ds.GetCustomerById(commRow.col_CustomerID)
                If customerRow IsNot Nothing Then
                    Dim contactValue As String = String.Empty
                    If Not commRow.Iscol_ContactValueNull Then
                        contactValue = commRow.col_ContactValue
                    End If
                    Return New CustomerMobileInfo(contactValue, customerRow.col_Customer, customerRow.col_ID, Me.GetContactCustomerIdByValue(contactValue, customerRow.col_ID))
                End If
            End If
        End Using
        Return Nothing
    End Function
    ''' <summary>
    ''' Returns 0 when no contact-customer row matches the value for that customer.
    ''' </summary>
    Private Function GetContactCustomerIdByValue(ByVal pContactValue As String, ByVal pCustomerId As Integer) As Integer
        Using dsCustomer As New CustomerDataSet
            Dim contactCustomerRow As CustomerDataSet.tbl_ContactCustomerRow = dsCustomer.GetContactCustomerByValueOnlyOne(pContactValue, pCustomerId)
            If Not contactCustomerRow Is Nothing Then
                Return contactCustomerRow.col_ID
            End If
        End Using
        Return 0
    End Function
    ''' <summary>
    ''' Resends an update that failed because the message changed elsewhere, up to a limit. The
    ''' first failure stores 1 and each later one adds 1 while the count is below 5. Trace: failures
    ''' 1 to 5 each resend, and the sixth finds 5, sets pIgnoreError False and gives up, so the
    ''' caller shows the result form.
    ''' </summary>
    Private Sub HandleConcurrenyExceptionWhenUpdatingAnSmsMessage(ByRef pIgnoreError As Boolean, ByVal pMessage As Journal.WebServiceClient.SmsService_v1_1.Message)
        If m_ConcurrencyExceptionForSmsCounter.ContainsKey(pMessage.Guid) Then
            Dim counter As Integer = m_ConcurrencyExceptionForSmsCounter(pMessage.Guid)
            ' Limit the number of retries if continuing to get an exception
            Const numberOfRetries As Integer = 5
            If counter < numberOfRetries Then
                counter = counter + 1
                ' Remove followed by Add replaces the stored count.
                m_ConcurrencyExceptionForSmsCounter.Remove(pMessage.Guid)
                m_ConcurrencyExceptionForSmsCounter.Add(pMessage.Guid, counter)
            Else
                pIgnoreError = False
                Exit Sub
            End If
        Else
            m_ConcurrencyExceptionForSmsCounter.Add(pMessage.Guid, 1)
        End If

        ' Set before resending so the caller hides the failure; it is reset to False if the resend
        ' throws.
        pIgnoreError = True
        Try
            Dim appointmnet As New tbl_RosterAppointment
            ' Throws when no update is pending for the Guid; the catch below turns that into an
            ' alert and a shown error.
            appointmnet = m_SmsMessagesToUpdate(pMessage.Guid)

            ' Reapplies the current appointment data to the message returned with the failure and
            ' resends it with the same Guid.
            SetSmsMessagePropertiesForAppointment(appointmnet, pMessage)

            If m_AppointmentIdsForSmsMessages.ContainsKey(pMessage.Guid) Then
                m_AppointmentIdsForSmsMessages.Remove(pMessage.Guid)
            End If
            m_AppointmentIdsForSmsMessages.Add(pMessage.Guid, appointmnet.col_ID)

            Dim mobileInfo As MobileInfo = GetCustomerMobileInfoForMessage(pMessage)
            m_SendSms.SendSmsAsync(mobileInfo, pMessage)
        Catch ex As Exception
            pIgnoreError = False
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the main GUI thread. A transport error is only alerted. For a server failure, a
    ''' concurrency conflict is retried, a missing message is alerted and replaced, and any other
    ''' code is alerted with its text. The result form opens unless ignoreError was set.
    ''' </summary>
    Private Sub SendSms_SendSmsCompleted(ByVal sender As Object, ByVal e As SendSmsCompletedEventArgs) Handles m_SendSms.SendSmsCompleted
        Try
            StdLib.EnsureMainGuiThread()

            If e.Error IsNot Nothing Then
                ExceptionHandler.LogError(e.Error)
                RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(e.Error))
                Exit Sub
            End If

            'hide error in commlog form when concurrencyMessage is handled
            Dim ignoreError As Boolean
            ' A successful send needs nothing here; its log row is linked in
            ' SendSms_CreateContactLogSmsCompleted.
            If Not e.SendSmsResult.Success Then
                ignoreError = False
                If e.SendSmsResult.FailureCode IsNot Nothing Then
                    Select Case e.SendSmsResult.FailureCode
                        Case CrudSmsMessageFailureCodes.ConcurrencyException
                            '
                            ' The appointment has been changed in another client
                            '
                            HandleConcurrenyExceptionWhenUpdatingAnSmsMessage(ignoreError, e.SendSmsResult.SmsMessage)
                        Case CrudSmsMessageFailureCodes.SmsMessageNotExist
                            Dim exception2 As New TorriTixException(LanguageLib.GetErrorResText(ErrorsResKeys.SmsError_SmsMessageDoNotExistOnServer))
                            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(exception2))
                            ignoreError = True
                            CreateReplacementMessageForAppointment(e.SendSmsResult.MessageGuid)
                        Case Else
                            '
                            ' Unknown object reference or error, must be confirmed by user
                            '
                            Dim exception3 As New TorriTixException(String.Format(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorXMarkedMessage), m_SendSms.GetErrorMessageForFailureCode(e.SendSmsResult.FailureCode)))
                            ExceptionHandler.LogError(exception3)
                            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(exception3))
                    End Select
                Else
                    Dim exception2 As New TorriTixException(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorXMarkedMessage))
                    ExceptionHandler.LogError(exception2)
                    RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(exception2))
                End If
                If Not ignoreError Then
                    Dim param As New SendSmsResultFormParameter(e.SendSmsResult)
                    ' The open form named "Main" is cast to iMDIParent so it can show the full
                    ' send result.
                    CType(Application.OpenForms("Main"), iMDIParent).OpenSendSmsResultForm(Nothing, param)
                End If
            End If

        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' A missing message counts as deleted, so its local log row is still removed. Other failures
    ''' are alerted and return early, leaving the row unlinked but present. Only rows recorded by
    ''' DeleteSmsMessages are deleted.
    ''' </summary>
    Private Sub SendSms_DeleteSmsCompleted(ByVal sender As Object, ByVal e As DeleteSmsCompletedEventArgs) Handles m_SendSms.DeleteSmsCompleted
        Try
            StdLib.EnsureMainGuiThread()

            If e.Error IsNot Nothing Then
                ExceptionHandler.LogError(e.Error)
                RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(e.Error))
                Exit Sub
            End If

            'hide error in commlog form when concurrencyMessage is handled
            Dim ignoreError As Boolean
            If Not e.DeleteSmsResult.Success Then
                ignoreError = False
                If e.DeleteSmsResult.FailureCode IsNot Nothing Then
                    Select Case e.DeleteSmsResult.FailureCode
                        Case CrudSmsMessageFailureCodes.SmsMessageNotExist
                            ignoreError = True
                        Case Else
                            Dim exception As New TorriTixException(String.Format(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorXOccuredWhenDeletingSmsOn), m_SendSms.GetErrorMessageForFailureCode(e.DeleteSmsResult.FailureCode)))
                            ExceptionHandler.LogError(exception)
                            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(exception))
                    End Select
                Else
                    Dim exception As New TorriTixException(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorOccuredWhenDeletingSmsOnServer))
                    ExceptionHandler.LogError(exception)
                    RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(exception))
                End If
                If Not ignoreError Then
                    Exit Sub
                End If
            End If

            'try to delete the contactLog 
            If m_ContactLogsForSmsMessages.ContainsKey(e.DeleteSmsResult.MessageGuid) Then
                Dim existingSmsMessage As ExistingSmsMessage = m_ContactLogsForSmsMessages(e.DeleteSmsResult.MessageGuid)
                Using dsComLog As New CustomerDataSet
                    Dim commentRowToLog As CustomerDataSet.tbl_CustomerContactLogRow = dsComLog.GetCustomerContactLogByMessageGuid(e.DeleteSmsResult.MessageGuid)
                    If commentRowToLog IsNot Nothing Then
                        ' Delete only marks the row; the update call then writes the deletion to
                        ' the database.
                        commentRowToLog.Delete()
                        dsComLog.UpdateCustomerContactLog2(commentRowToLog)
                    End If
                End Using
            End If

        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try

    End Sub

    ''' <summary>
    ''' Completes an update started by UpdateExistingSmsMessagesForAppointment. An unsuccessful
    ''' result is ignored silently. The Guid must still be pending. The latest appointment data is
    ''' applied to the server's copy, and it is sent back with the same Guid. The pending entry is
    ''' kept so a concurrency retry or a replacement can still find the appointment.
    ''' </summary>
    Private Sub SendSms_GetSmsByGuidCompleted(ByVal sender As Object, ByVal e As GetSmsByGuidCompletedEventArgs) Handles m_SendSms.GetSmsByGuidCompleted
        Try
            StdLib.EnsureMainGuiThread()

            If e.Error IsNot Nothing Then
                ExceptionHandler.LogError(e.Error)
                RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(e.Error))
                Exit Sub
            End If

            If Not e.GetSmsResult.Success Then
                Exit Sub
            End If

            If Not m_SmsMessagesToUpdate.ContainsKey(e.GetSmsResult.SmsMessage.Guid) Then
                Dim ex As New TorriTixException(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorRetrievedMessageFromServerDoNotMatch))
                ExceptionHandler.LogError(ex)
                RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
                Exit Sub
            End If

            Dim appointment As tbl_RosterAppointment = m_SmsMessagesToUpdate(e.GetSmsResult.SmsMessage.Guid)
            Dim smsMessage As Journal.WebServiceClient.SmsService_v1_1.Message = e.GetSmsResult.SmsMessage

            SetSmsMessagePropertiesForAppointment(appointment, smsMessage)

            If m_AppointmentIdsForSmsMessages.ContainsKey(smsMessage.Guid) Then
                m_AppointmentIdsForSmsMessages.Remove(smsMessage.Guid)
            End If
            m_AppointmentIdsForSmsMessages.Add(smsMessage.Guid, appointment.col_ID)

            Dim mobileInfo As MobileInfo = GetCustomerMobileInfoForMessage(smsMessage)
            m_SendSms.SendSmsAsync(mobileInfo, smsMessage)

        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' For messages this handler sent, writes the appointment id onto the newly created log row.
    ''' That link is what GetExistingSmsMessagesForAppointment later relies on to find the message.
    ''' </summary>
    Private Sub SendSms_CreateContactLogSmsCompleted(ByVal sender As Object, ByVal e As CreateContactLogSmsCompletedEventArgs) Handles m_SendSms.CreateContactLogSmsCompleted
        Try
            StdLib.EnsureMainGuiThread()
            If e.Error IsNot Nothing Then
                ExceptionHandler.LogError(e.Error)
                RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(e.Error))
                Exit Sub
            End If

            If m_AppointmentIdsForSmsMessages.ContainsKey(e.MessageGuid) Then
                Using ds As New CustomerDataSet
                    Dim commentRow As tbl_CustomerContactLogRow = ds.GetCustomerContactLogByMessageGuid(e.MessageGuid)

                    commentRow.col_TimeReservationID = m_AppointmentIdsForSmsMessages(e.MessageGuid)
                    ds.UpdateCustomerContactLog2(commentRow)
                End Using
            End If

        Catch ex As Exception
            ExceptionHandler.LogError(ex)
            RaiseEvent ShowAlertInfo(Me, New SmsHandlerAlertEventArgs(ex))
        End Try
    End Sub

    ''' <summary>
    ''' Lets derived classes raise the alert.
    ''' </summary>
    Protected Sub OnShowAlertInfo(ByVal e As SmsHandlerAlertEventArgs)
        RaiseEvent ShowAlertInfo(Me, e)
    End Sub


    ''' <summary>
    ''' The text constructor sets only the text. The exception constructor also sets the warning
    ''' image and derives the text, switching to a settings hint for connection faults.
    ''' </summary>
    Public Class SmsHandlerAlertEventArgs : Inherits EventArgs

        Public Sub New(ByVal pAlertText As String)
            m_AlertText = pAlertText
        End Sub

        Public Sub New(ByVal pException As Exception)
            Me.New(String.Empty)
            m_Image = Roster.My.Resources.Resources.warning
            SetAlertTextByException(pException)
        End Sub

        Private m_AlertText As String = Nothing
        Public ReadOnly Property AlertText() As String
            Get
                Return m_AlertText
            End Get
        End Property

        Private Sub SetAlertTextByException(ByVal pException As Exception)
            Dim ex As Exception = ProvideUserFriendlyExceptionMessage(pException)
            m_AlertText = ex.Message
        End Sub

        ''' <summary>
        ''' A faulted channel or an unreachable endpoint becomes a settings message that embeds the
        ''' full exception text, and sets the action that opens the system settings form. Any other
        ''' exception is returned unchanged, so its own Message is shown.
        ''' </summary>
        Private Function ProvideUserFriendlyExceptionMessage(pException As Exception) As Exception
            If TypeOf pException Is System.ServiceModel.CommunicationObjectFaultedException Then
                m_AlertClickAction = AlertClickActionType.OpenSystemSettingsForm
                Return New TorriTixException(
                    String.Format(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorCheckSettingsForSmsServer), pException.ToString), pException)
            ElseIf TypeOf pException Is System.ServiceModel.EndpointNotFoundException Then
                m_AlertClickAction = AlertClickActionType.OpenSystemSettingsForm
                Return New TorriTixException(
                    String.Format(LanguageLib.GetErrorResText(ErrorsResKeys.SmsErrorCheckSettingsForSmsServer), pException.ToString), pException)
            Else
                Return pException
            End If

        End Function

        Private m_Image As Image = Nothing
        Public ReadOnly Property Image() As Image
            Get
                Return m_Image
            End Get
        End Property

        Public Enum AlertClickActionType
            OpenSystemSettingsForm
        End Enum

        ''' <summary>
        ''' Stays Nothing unless one of the two connection faults was seen.
        ''' </summary>
        Private m_AlertClickAction As AlertClickActionType? = Nothing
        Public ReadOnly Property AlertClickAction() As AlertClickActionType?
            Get
                Return m_AlertClickAction
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Holds the values read from one contact-log row; they are set once in the constructor and
    ''' only read afterwards.
    ''' </summary>
    Public Class ExistingSmsMessage

        Private m_MessageGuid As Guid
        Public ReadOnly Property MessageGuid() As Guid
            Get
                Return Me.m_MessageGuid
            End Get
        End Property
        Private m_CustomerId As Integer
        Public ReadOnly Property CustomerId() As Integer
            Get
                Return Me.m_CustomerId
            End Get
        End Property
        Private m_ContactLogId As Integer
        Public ReadOnly Property ContactLogId() As Integer
            Get
                Return Me.m_ContactLogId
            End Get
        End Property

        Public Sub New(ByVal pMessageGuid As Guid, ByVal pCustomerId As Integer, ByVal pContactLogId As Integer)
            m_MessageGuid = pMessageGuid
            m_CustomerId = pCustomerId
            m_ContactLogId = pContactLogId
        End Sub
    End Class

#Region "IDisposable Support"

    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Repeated calls do nothing. Assigning Nothing to the WithEvents field also detaches the
        ' completion handlers from the client.
        If Not Me.disposedValue Then
            If disposing Then
                ' free other state (managed objects).
                If m_SendSms IsNot Nothing Then
                    m_SendSms.Dispose()
                End If
            End If

            ' free your own state (unmanaged objects).
            ' set large fields to null.
            m_SendSms = Nothing
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class

End Namespace

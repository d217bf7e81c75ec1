Imports System.Threading
Imports Torritix.Common.DevTypes
Imports Torritix.Data
Imports Torritix.Journal.WebServiceClient
Imports Torritix.Journal.WebServiceClient.SmsService_v1_1

Namespace Torritix.Communication.Reminders

    ''' <summary>
    ''' Sends the SMS of an appointment booked for a reminder: one message to each mobile number of the
    ''' customer, delivered at once and until the appointment starts, whose contact log row is then
    ''' linked to the appointment (col_TimeReservationID) like the appointment messages of SmsHandler.
    ''' </summary>
    Public Class ReminderSmsHandler

        Private WithEvents m_SendSms As SendSms
        Private ReadOnly m_AppointmentIdsForSmsMessages As New Dictionary(Of Guid, Integer)

        ''' <summary>The gateway's answers are handled on pSynchronizationContext.</summary>
        Public Sub New(ByVal pSynchronizationContext As SynchronizationContext)
            m_SendSms = New SendSms(SmsServiceClientUsedFor.Reminder, pSynchronizationContext)
        End Sub

        Public Function CheckCustomerHasSmsNumber(ByVal pCustomerId As Integer, ByVal pThrowException As Boolean) As Boolean
            Return m_SendSms.CheckCustomerHasSmsNumber(pCustomerId, pThrowException)
        End Function

        ''' <summary>The text is the appointment's col_SMSText (else the clinic's appointment text), filled in.</summary>
        Public Sub SendSms(ByVal pAppointment As tbl_RosterAppointment)
            Dim animalIds = If(String.IsNullOrEmpty(pAppointment.col_AnimalID), New List(Of Integer),
                XElement.Parse(pAppointment.col_AnimalID).Elements("Animal").Select(Function(a) CInt(a.Attribute("AnimalID"))).ToList())
            Dim text = m_SendSms.CreateTextForAppoinmentMessageWithMultiAnimalSelection(pAppointment.col_CustomerID, animalIds, pAppointment.col_StartDate, pAppointment.col_SMSText)
            For Each mobileInfo In m_SendSms.GetCustomerMobileInfos(pAppointment.col_CustomerID, True)
                Dim message As New Message With {.Guid = Guid.NewGuid, .MessageMember = text, .DeliverAt = Date.Now,
                    .LastDeliverAt = pAppointment.col_StartDate, .MessageType = m_SendSms.GetMessageType(SmsMessageType.Reminder)}
                SyncLock m_AppointmentIdsForSmsMessages
                    m_AppointmentIdsForSmsMessages(message.Guid) = pAppointment.col_ID
                End SyncLock
                m_SendSms.SendSmsAsync(mobileInfo, message)
            Next
        End Sub

        Private Sub SendSms_CreateContactLogSmsCompleted(ByVal sender As Object, ByVal e As CreateContactLogSmsCompletedEventArgs) Handles m_SendSms.CreateContactLogSmsCompleted
            Dim appointmentId As Integer
            SyncLock m_AppointmentIdsForSmsMessages
                If e.Error IsNot Nothing OrElse Not m_AppointmentIdsForSmsMessages.TryGetValue(e.MessageGuid, appointmentId) Then Return
                m_AppointmentIdsForSmsMessages.Remove(e.MessageGuid)
            End SyncLock
            Dim guidText = e.MessageGuid.ToString()
            Using ctx As New TorriTixDataContext
                Dim log = ctx.tbl_CustomerContactLogs.SingleOrDefault(Function(l) l.col_MessageGuid = guidText)
                If log IsNot Nothing Then
                    log.col_TimeReservationID = appointmentId
                    ctx.SubmitChanges()
                End If
            End Using
        End Sub

    End Class

End Namespace

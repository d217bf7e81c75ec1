Imports System.ComponentModel
Imports System.ServiceModel
Imports System.Threading
Imports Torritix.AppConfig
Imports Torritix.Common
Imports Torritix.Common.DevTypes
Imports Torritix.Communication
Imports Torritix.Data
Imports Torritix.Journal.Bll
Imports Torritix.Journal.WebServiceClient.SmsService_v1_1
Imports Torritix.Security

Namespace Torritix.Journal.WebServiceClient

    ''' <summary>
    ''' The program's client of the SMS gateway. Each *Async call runs on a worker thread and raises its
    ''' Completed event on the synchronization context given to the constructor, or else on the one of
    ''' the thread that made the call. A message the gateway accepts as new gets a contact log row
    ''' (tbl_CustomerContactLogs) holding its Guid, then CreateContactLogSmsCompleted.
    ''' </summary>
    Public Class SendSms
        Implements IDisposable

        ''' <summary>The gateway's endpoint; the program sets it at start. Without it SMS is not active.</summary>
        Public Shared Property Service As ISmsService

        Private ReadOnly m_Context As SynchronizationContext

        Public Event SendSmsCompleted As EventHandler(Of SendSmsCompletedEventArgs)
        Public Event GetSmsByGuidCompleted As EventHandler(Of GetSmsByGuidCompletedEventArgs)
        Public Event DeleteSmsCompleted As EventHandler(Of DeleteSmsCompletedEventArgs)
        Public Event CreateContactLogSmsCompleted As EventHandler(Of CreateContactLogSmsCompletedEventArgs)

        Public Sub New()
            Me.New(SmsServiceClientUsedFor.Kalendar)
        End Sub

        ''' <param name="pUsedFor">The part of the program that sends; one gateway serves them all.</param>
        Public Sub New(ByVal pUsedFor As SmsServiceClientUsedFor, Optional ByVal pContext As SynchronizationContext = Nothing)
            m_Context = pContext
        End Sub

        Public ReadOnly Property IsSmsActive As Boolean
            Get
                Return Service IsNot Nothing
            End Get
        End Property

        ''' <summary>True when the clinic has a text for appointment messages.</summary>
        Public ReadOnly Property IsUsingSmsForAppointment As Boolean
            Get
                Return Not String.IsNullOrEmpty(Settings.Clinic.SmsContentAppointment)
            End Get
        End Property

        ''' <summary>True when the customer has a mobile number; else throws a TorriTixException when asked to.</summary>
        ''' <param name="pTransaction">Not used: the numbers are read on a connection of their own.</param>
        Public Function CheckCustomerHasSmsNumber(ByVal pCustomerId As Integer, ByVal pThrowException As Boolean, Optional ByVal pTransaction As System.Data.SqlClient.SqlTransaction = Nothing) As Boolean
            Return GetCustomerMobileInfos(pCustomerId, pThrowException).Count > 0
        End Function

        Public Function GetCustomerMobileInfos(ByVal pCustomerId As Integer?, ByVal pThrowException As Boolean) As List(Of MobileInfo)
            Dim infos As New List(Of MobileInfo)
            If pCustomerId.HasValue Then
                Using ds As New CustomerDataSet
                    infos = ds.GetCustomerMobileInfosForCustomer(pCustomerId.Value, Nothing)
                End Using
            End If
            If infos.Count = 0 AndAlso pThrowException Then
                Throw New TorriTixException("The customer has no mobile number to send an SMS to.")
            End If
            Return infos
        End Function

        ''' <summary>
        ''' The text of an appointment message: pTemplate (else the clinic's appointment text) with
        ''' {Customer}, {Animal}, {Date} and {Time} filled in; the date and time are added at the end
        ''' when the text names neither.
        ''' </summary>
        Public Function CreateTextForAppoinmentMessage(ByVal pCustomerId As Integer?, ByVal pAnimalId As Integer, ByVal pStart As Date, Optional ByVal pTemplate As String = Nothing) As String
            Return CreateTextForAppoinmentMessageWithMultiAnimalSelection(pCustomerId, New List(Of Integer) From {pAnimalId}, pStart, pTemplate)
        End Function

        Public Function CreateTextForAppoinmentMessageWithMultiAnimalSelection(ByVal pCustomerId As Integer?, ByVal pAnimalIds As List(Of Integer), ByVal pStart As Date, Optional ByVal pTemplate As String = Nothing) As String
            Dim text = If(String.IsNullOrEmpty(pTemplate), Settings.Clinic.SmsContentAppointment, pTemplate)
            If Not text.Contains("{Date}") AndAlso Not text.Contains("{Time}") Then text &= " {Date} {Time}"
            Dim customer As String = String.Empty
            Dim animals As String
            Using ctx As New TorriTixDataContext
                If pCustomerId.HasValue Then customer = ctx.tbl_Customers.Where(Function(c) c.col_ID = pCustomerId.Value).Select(Function(c) c.col_Customer).FirstOrDefault()
                animals = String.Join(", ", ctx.tbl_Animals.Where(Function(a) pAnimalIds.Contains(a.col_ID)).Select(Function(a) a.col_Name).ToList())
            End Using
            Return text.Replace("{Customer}", customer).Replace("{Animal}", animals) _
                .Replace("{Date}", pStart.ToShortDateString()).Replace("{Time}", pStart.ToShortTimeString()).Trim()
        End Function

        Public Function GetMessageType(ByVal pType As SmsMessageType) As String
            Return pType.ToString()
        End Function

        Public Function GetErrorMessageForFailureCode(ByVal pCode As CrudSmsMessageFailureCodes?) As String
            Select Case pCode
                Case CrudSmsMessageFailureCodes.ConcurrencyException : Return "The message was changed by someone else."
                Case CrudSmsMessageFailureCodes.SmsMessageNotExist : Return "The message does not exist on the SMS server."
                Case CrudSmsMessageFailureCodes.InvalidMessage : Return "The message has no recipient or no text."
                Case Else : Return "Unknown error."
            End Select
        End Function

        ''' <summary>Sends pMessage to pMobileInfo's number (or, without one, to the number it holds).</summary>
        Public Sub SendSmsAsync(ByVal pMobileInfo As MobileInfo, ByVal pMessage As Message)
            If pMobileInfo IsNot Nothing Then
                pMessage.Recipient = pMobileInfo.MobileNumber
                pMessage.RecipientName = pMobileInfo.Name
            End If
            Dim message = pMessage.Clone()
            Dim customer = TryCast(pMobileInfo, CustomerMobileInfo)
            Dim isNew = message.Id = 0
            Run(Function()
                    Dim result = Service.SendSms(message)
                    Dim logged = result.Success AndAlso isNew AndAlso customer IsNot Nothing
                    If logged Then
                        Using ctx As New TorriTixDataContext
                            ctx.tbl_CustomerContactLogs.InsertOnSubmit(New tbl_CustomerContactLog With {.col_CustomerID = customer.CustomerId,
                                .col_UserID = User.UserId, .col_ContactValue = message.Recipient, .col_MessageGuid = message.Guid.ToString()})
                            ctx.SubmitChanges()
                        End Using
                    End If
                    Return Tuple.Create(result, logged)
                End Function,
                Sub(r, err)
                    RaiseEvent SendSmsCompleted(Me, New SendSmsCompletedEventArgs(r?.Item1, err))
                    If r IsNot Nothing AndAlso r.Item2 Then RaiseEvent CreateContactLogSmsCompleted(Me, New CreateContactLogSmsCompletedEventArgs(message.Guid, Nothing))
                End Sub)
        End Sub

        Public Sub GetSmsByGuidAsync(ByVal pMessageGuid As Guid)
            Run(Function() Service.GetSmsByGuid(pMessageGuid),
                Sub(r, err) RaiseEvent GetSmsByGuidCompleted(Me, New GetSmsByGuidCompletedEventArgs(r, err)))
        End Sub

        ''' <param name="pFrom">The form the delete was asked from; the gateway deletes alike for all.</param>
        Public Sub DeleteSmsAsync(ByVal pFrom As ContactFrom, ByVal pMessageGuid As Guid)
            Run(Function() Service.DeleteSms(pMessageGuid),
                Sub(r, err) RaiseEvent DeleteSmsCompleted(Me, New DeleteSmsCompletedEventArgs(r, err)))
        End Sub

        Private Sub Run(Of T)(ByVal pCall As Func(Of T), ByVal pCompleted As Action(Of T, Exception))
            Dim context = If(m_Context, If(SynchronizationContext.Current, New SynchronizationContext))
            ThreadPool.QueueUserWorkItem(
                Sub()
                    Dim result As T = Nothing
                    Dim err As Exception = Nothing
                    Try
                        If Service Is Nothing Then Throw New EndpointNotFoundException("No SMS gateway is set up.")
                        result = pCall()
                    Catch ex As Exception
                        err = ex
                    End Try
                    context.Post(Sub() pCompleted(result, err), Nothing)
                End Sub)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

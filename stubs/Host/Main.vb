' Stand-in for the practice program's main window (the MDI parent named "Main"): opens this
' module's screens for real and answers the calls into the program's other modules with plain
' windows (RequestWindow, RecordWindow) that say what was asked; the SMS template editor is a
' plain text box over tbl_SmsTemplates. It is the program's Interop.Interfaces.Main. It leaves the
' clinic without an SMS subscription: SendSms is connected to the gateway stand-in only by a test's
' own call (SendSms.Service = SmsGateway.Instance).
Imports Torritix.Common.Bll
Imports Torritix.Common.DevTypes
Imports Torritix.Communication
Imports Torritix.Interop
Imports Torritix.Journal
Imports Torritix.Journal.WebServiceClient

Namespace Torritix.Host

    Public Class Main
        Inherits Form
        Implements IFormControl, IMainHandler, iMDIParent, IMain

        Private ReadOnly m_Screens As New Dictionary(Of Type, Form)
        Private ReadOnly m_Status As New ToolStripStatusLabel
        Private m_WaitWindow As RequestWindow

        Public Sub New()
            Name = "Main"
            Text = "Torritix"
            IsMdiContainer = True
            Bounds = Screen.PrimaryScreen.WorkingArea
            WindowState = FormWindowState.Maximized
            Dim statusStrip As New StatusStrip
            statusStrip.Items.Add(m_Status)
            Controls.Add(statusStrip)
            Interfaces.Main = Me
        End Sub

        Public ReadOnly Property MainHandler As IMainHandler Implements IFormControl.MainHandler
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Creates the screen (with New(IFormControl) when it has one, else New()) and shows it as a
        ''' maximized child, or brings its open instance to the front. A numeric pArgument is the
        ''' record to go to.
        ''' </summary>
        Public Function OpenSingleInstance(ByVal pFormType As Type, ByVal pArgument As String, ByVal pModal As Boolean, ByVal pHidden As Boolean, ByVal pNewInstance As Boolean) As Form Implements IMainHandler.OpenSingleInstance
            Dim form As Form = Nothing
            If pNewInstance OrElse Not m_Screens.TryGetValue(pFormType, form) OrElse form.IsDisposed Then
                Dim withMain = pFormType.GetConstructor({GetType(IFormControl)})
                form = DirectCast(If(withMain IsNot Nothing, withMain.Invoke({Me}), Activator.CreateInstance(pFormType)), Form)
                If TypeOf form Is BaseForm Then DirectCast(form, BaseForm).Main = Me
                If Not pNewInstance Then m_Screens(pFormType) = form
            End If
            Dim id As Long
            If Long.TryParse(pArgument, id) AndAlso TypeOf form Is IPVForm Then DirectCast(form, IPVForm).GotoRec(id)
            If pHidden Then Return form
            If pModal Then
                form.ShowDialog(Me)
                Return form
            End If
            If Not form.Visible Then
                form.MdiParent = Me
                form.WindowState = FormWindowState.Maximized
                form.Show()
            ElseIf form.WindowState = FormWindowState.Minimized Then
                form.WindowState = FormWindowState.Normal
            End If
            form.BringToFront()
            form.Activate()
            Return form
        End Function

#Region " Calls into the program's other modules "

        Private Sub Asked(ByVal pTitle As String, ByVal ParamArray pLines As String())
            m_Status.Text = "Asked: " & pTitle & " (" & String.Join("; ", pLines) & ")"
            Dim window As New RequestWindow(pTitle, pLines)
            window.Show(Me)
        End Sub

        Private Shared Function Line(ByVal pName As String, ByVal pValue As Object) As String
            Return pName & ": " & RequestWindow.Describe(pValue)
        End Function

        Public Sub RegisterVisit(ByVal pCustomerId As Integer, ByVal pAnimalIds As List(Of Integer), ByVal pDescription As String, ByVal pAppointmentId As Integer) Implements IFormControl.RegisterVisit
            Asked("Register visit", Line("Customer", pCustomerId), Line("Animals", pAnimalIds), Line("Description", pDescription), Line("Appointment", pAppointmentId))
        End Sub

        Public Sub RegisterVisit(ByVal pAnimalId As Integer, ByVal pAppointmentId As Integer, ByVal pMedicalRecordId As Integer, ByVal pResponsibleUserId As Integer) Implements IFormControl.RegisterVisit
            Asked("Register visit", Line("Animal", pAnimalId), Line("Appointment", pAppointmentId), Line("Medical record", pMedicalRecordId), Line("Responsible user", pResponsibleUserId))
        End Sub

        Public Sub OpenVisitRegistrationForm(ByVal pAnimalId As Integer, ByVal pAppointmentId As Integer, ByVal pReuseMedicalRecordId As Integer, ByVal pOwner As Form) Implements IFormControl.OpenVisitRegistrationForm
            Asked("Visit registration", Line("Animal", pAnimalId), Line("Appointment", pAppointmentId), Line("Medical record to reuse", pReuseMedicalRecordId))
        End Sub

        Public Sub OpenMedicalRecord(ByVal pMedicalRecordId As Integer) Implements IFormControl.OpenMedicalRecord
            Asked("Medical record", Line("Medical record", pMedicalRecordId))
        End Sub

        Public Sub NotifyPatientRecordListUpdated(ByVal pMedicalRecordId As Integer) Implements IFormControl.NotifyPatientRecordListUpdated
            m_Status.Text = "Asked: patient record list updated (medical record " & pMedicalRecordId & ")"
        End Sub

        Public Sub ShowMedicalHistoryForAnimal(ByVal pAnimalId As Integer) Implements IFormControl.ShowMedicalHistoryForAnimal
            Asked("Medical history", Line("Animal", pAnimalId))
        End Sub

        Public Sub ShowReferralsDialog(ByVal pMedicalRecordId As Integer) Implements IFormControl.ShowReferralsDialog
            Asked("Referrals", Line("Medical record", pMedicalRecordId))
        End Sub

        Public Sub OpenBill(ByVal pBillId As Integer) Implements IFormControl.OpenBill
            Asked("Bill", Line("Bill", pBillId))
        End Sub

        Public Sub OpenSendSmsForm(ByVal pParameter As Object) Implements IFormControl.OpenSendSmsForm
            Dim p = DirectCast(pParameter, SendSmsFormParameter)
            Asked("Send SMS", Line("To", p.MobileInfos), Line("All chosen", p.SelectAll), Line("Opened from", p.OpenedFrom), Line("Text", p.Message))
        End Sub

        Public Sub OpenSendSmsResultForm(ByVal pOwner As Form, ByVal pParameter As Object) Implements iMDIParent.OpenSendSmsResultForm
            Dim r = DirectCast(pParameter, SendSmsResultFormParameter).Result
            Asked("SMS not sent", Line("Failure", r.FailureCode), Line("Message", r.MessageGuid),
                  Line("To", If(r.SmsMessage Is Nothing, Nothing, r.SmsMessage.Recipient)), Line("Text", If(r.SmsMessage Is Nothing, Nothing, r.SmsMessage.MessageMember)))
        End Sub

        Public Sub RaiseEOCRatesWereUpdated() Implements IFormControl.RaiseEOCRatesWereUpdated
            m_Status.Text = "Asked: EOC rates were updated"
        End Sub

        Public Sub SetMergeMenu(ByVal pStyle As iMDIParent.MenuMergeStyleEnum) Implements IFormControl.SetMergeMenu
            m_Status.Text = "Asked: merge menu " & pStyle.ToString()
        End Sub

        Public Sub ShowWaitForm(ByVal pOwner As Form) Implements IFormControl.ShowWaitForm
            HideWaitForm()
            m_WaitWindow = New RequestWindow("Please wait", "Working ...")
            m_WaitWindow.Show(If(pOwner, Me))
            m_WaitWindow.Refresh()
        End Sub

        Public Sub HideWaitForm() Implements IFormControl.HideWaitForm
            If m_WaitWindow IsNot Nothing Then m_WaitWindow.Close()
            m_WaitWindow = Nothing
        End Sub

        ''' <summary>A plain alert; when it names a screen, its Open button says which screen and record it would open.</summary>
        Public Sub ShowAlert(ByVal pText As String, ByVal pAlertType As iMDIParent.AlertTypeEnums, ByVal pFormType As Type, ByVal pRecordId As Integer, ByVal pArgument As String) Implements IFormControl.ShowAlert
            m_Status.Text = pAlertType.ToString() & ": " & pText
            Dim window As New RequestWindow(pAlertType.ToString(), pText, Line("Form", If(pFormType Is Nothing, Nothing, pFormType.Name)), Line("Record", pRecordId), Line("Argument", pArgument))
            If pFormType IsNot Nothing Then
                window.AddButton("Open", Sub() Call New RecordWindow(pFormType.Name, pRecordId, pArgument).Show(Me))
            End If
            window.Show(Me)
        End Sub

        Public Sub ShowAlert(ByVal pText As String, ByVal pAlertType As iMDIParent.AlertTypeEnums, ByVal pFormType As Type, ByVal pRecordId As Integer) Implements IMain.ShowAlert
            ShowAlert(pText, pAlertType, pFormType, pRecordId, String.Empty)
        End Sub

        Public Function GetCustomerForm() As Form Implements IMain.GetCustomerForm
            Return New RecordWindow("Customer", 0)
        End Function

        Public Function GetCustomerForm(ByVal pOwner As Form, ByVal ParamArray pFactoryArgs() As Object) As Form Implements IMain.GetCustomerForm
            Return New RecordWindow("Customer", 0, pFactoryArgs)
        End Function

        Public Function GetAnimalForm(ByVal pOwner As Form, ByVal pAnimalId As Integer) As Form Implements IMain.GetAnimalForm
            Return New RecordWindow("Animal", pAnimalId)
        End Function

        Public Sub SearchInitiate(ByVal pText As String, ByVal pEditor As Control) Implements IMain.SearchInitiate
            Asked("Search", Line("Text", pText), Line("Field", pEditor.Name))
        End Sub

        ''' <summary>
        ''' A plain editor of the template's text (tbl_SmsTemplates, pTemplateId; empty when none):
        ''' OK stores it (in a new row when none is given) and returns its id, Cancel returns 0.
        ''' </summary>
        Public Function OpenSMSLabelContentEditorDialog(ByVal pOwner As Form, ByVal pMessageType As ReminderMessageType, ByVal pTemplateId As Object) As Integer Implements IMain.OpenSMSLabelContentEditorDialog
            Using ctx As New Torritix.Data.TorriTixDataContext(), window As New Form With {.Text = "SMS template", .Size = New Size(420, 240), .StartPosition = FormStartPosition.CenterParent}
                Dim id As Integer = If(pTemplateId Is Nothing OrElse TypeOf pTemplateId Is DBNull, 0, CInt(pTemplateId))
                Dim template = ctx.tbl_SmsTemplates.FirstOrDefault(Function(t) t.col_ID = id)
                Dim editor As New TextBox With {.Multiline = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical, .Text = If(template Is Nothing, "", template.col_MessageText)}
                Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}
                Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
                buttons.Controls.AddRange({cancel, New Button With {.Text = "OK", .DialogResult = DialogResult.OK}})
                window.Controls.AddRange({editor, buttons})
                window.CancelButton = cancel
                If window.ShowDialog(If(pOwner, Me)) <> DialogResult.OK Then Return 0
                If template Is Nothing Then
                    template = New Torritix.Data.tbl_SmsTemplate
                    ctx.tbl_SmsTemplates.InsertOnSubmit(template)
                End If
                template.col_MessageText = editor.Text
                ctx.SubmitChanges()
                Return template.col_ID
            End Using
        End Function

#End Region

    End Class

End Namespace

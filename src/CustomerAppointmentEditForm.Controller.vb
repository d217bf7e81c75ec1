' Partial form code that turns the form's type checkboxes and customer and label controls into
' values on a scheduler appointment, and looks up SMS template data for labels. The nested
' controller extends the DevExpress appointment form controller. Its public Custom* properties
' read and write the CustomFields of EditedAppointmentCopy, the copy the form edits. Its private
' Source* properties read and write the same keys on SourceAppointment. IsAppointmentChanged
' compares the two sets, and ApplyCustomFieldsValues copies the edited values back onto the
' source. SetAppointmentType must run before saving so that the type field reflects the
' checkboxes.
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.Utils
Imports Torritix.Common.DevTypes
Imports Torritix.Data
Imports System.ComponentModel
Imports Torritix.Common
Imports Torritix.Common.XpertStaticFields
Imports Torritix.Utility
Imports Torritix.Common.Strings

Partial Public Class CustomerAppointmentEditForm
    Inherits Journal.BaseForm

    ''' <summary>
    ''' Writes the appointment type chosen by the checkboxes into the controller. Free text is
    ''' tested first, so it wins if both boxes are checked. The flag setters only write when given
    ''' True, so the Else branch must also assign RDV to reset the shared type field.
    ''' </summary>
    Private Sub SetAppointmentType()
        If Me.CheckEditFreeTextAppointment.Checked Then
            controller.CustomIsFreeText = True
            controller.CustomAppointmentTypeID = AppointmentTypes.FREE_TEXT
        ElseIf Me.CheckEditPrivate.Checked Then
            controller.CustomIsPrivate = True
            controller.CustomAppointmentTypeID = AppointmentTypes.PRIVATE_EVENT
        Else
            controller.CustomIsPrivate = False
            controller.CustomIsFreeText = False
            controller.CustomAppointmentTypeID = AppointmentTypes.RDV
        End If
    End Sub

    ''' <summary>
    ''' Before the action drop-down opens on a new appointment, the appointment is validated and
    ''' saved. If validation fails it returns without saving. Existing appointments skip both steps.
    ''' </summary>
    Private Sub DropDownButtonActions_ArrowButtonClick(sender As Object, e As EventArgs) Handles DropDownButtonActions.ArrowButtonClick
        If controller.IsNewAppointment Then
            If Not ValidateData() Then
                Return
            End If
            SaveAppointment()
        End If
    End Sub

    ''' <summary>
    ''' Cancelling the query keeps the lookup popup closed while the editor is read-only, so the
    ''' customer cannot be changed through the list.
    ''' </summary>
    Private Sub SearchableLookUpEditCustomer_QueryPopUp(sender As Object, e As CancelEventArgs) Handles SearchableLookUpEditCustomer.QueryPopUp
        e.Cancel = SearchableLookUpEditCustomer.ReadOnly
    End Sub

    Private Sub SimpleButtonSendSMS_Click(sender As Object, e As EventArgs) Handles SimpleButtonSendSMS.Click

    End Sub

    ''' <summary>
    ''' Returns the SMS template ID tied to a label, or 0 when the label ID is 0, when no cached
    ''' label matches, or when the matching label has no template (GetValueOrDefault yields 0).
    ''' </summary>
    Private Function GetCustomLabelSMStemplateID(pLabelID As Integer) As Integer
        If pLabelID = 0 Then
            Return 0
        End If

        ' Labels are loaded lazily into m_labels and reused on later calls. If the service returns
        ' an empty list, the load repeats on each call.
        If Not m_labels.Any Then
            m_labels = AppointmentService.GetLabels()
        End If

        Dim label As tbl_RosterLabel = m_labels.Where(Function(l) l.col_LabelID.Value = pLabelID).FirstOrDefault
        If label IsNot Nothing Then
            Return label.col_SmsTemplateID.GetValueOrDefault()
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Opens a fresh data context for each call and returns the template's message text, or an
    ''' empty string when no template has that ID. The Using block disposes the context even on the
    ''' early Return.
    ''' </summary>
    Private Function GetCustomLabelText(pSMSTemplateID As Integer) As String
        Dim smsTemplate As tbl_SmsTemplate

        Using context As New TorriTixDataContext
            smsTemplate = context.tbl_SmsTemplates.Where(Function(l) l.col_ID = pSMSTemplateID).FirstOrDefault
            If smsTemplate IsNot Nothing Then
                Return smsTemplate.col_MessageText
            End If
        End Using

        Return String.Empty
    End Function

    Private Sub ImageComboBoxEditLabels_EditValueChanged(sender As Object, e As EventArgs) Handles ImageComboBoxEditLabels.EditValueChanged

    End Sub

    ''' <summary>
    ''' Every custom value lives in the appointment's CustomFields under a string key:
    ''' AppointmentTypeID, LinkedAppointments, AnimalID, CustomerID, SmsSent, ID, UserID and TaskID.
    ''' The same key names are used on both the edited copy and the source.
    ''' </summary>
    Class MyAppointmentFormController : Inherits AppointmentFormController

        ''' <summary>
        ''' Returns RDV when the copy has no type stored yet, so a fresh appointment counts as a
        ''' regular one. The value must be a boxed Integer for DirectCast to succeed.
        ''' </summary>
        Public Shadows Property CustomAppointmentTypeID() As Integer
            Get
                If EditedAppointmentCopy.CustomFields("AppointmentTypeID") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("AppointmentTypeID"), Integer)
                End If
                Return AppointmentTypes.RDV
            End Get
            Set(ByVal value As Integer)
                EditedAppointmentCopy.CustomFields("AppointmentTypeID") = value
            End Set
        End Property
        ''' <summary>
        ''' Derived from the shared type field rather than stored on its own. Setting True
        ''' overwrites the type with PRIVATE_EVENT, while setting False leaves the field as it was.
        ''' </summary>
        Public Property CustomIsPrivate() As Boolean
            Get
                If EditedAppointmentCopy.CustomFields("AppointmentTypeID") IsNot Nothing AndAlso CInt(EditedAppointmentCopy.CustomFields("AppointmentTypeID")) = AppointmentTypes.PRIVATE_EVENT Then
                    Return True
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    EditedAppointmentCopy.CustomFields("AppointmentTypeID") = AppointmentTypes.PRIVATE_EVENT
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same pattern as CustomIsPrivate, but for FREE_TEXT. Both flags write the one
        ''' AppointmentTypeID key, so at most one of them reads True at a time.
        ''' </summary>
        Public Property CustomIsFreeText() As Boolean
            Get
                If EditedAppointmentCopy.CustomFields("AppointmentTypeID") IsNot Nothing AndAlso CInt(EditedAppointmentCopy.CustomFields("AppointmentTypeID")) = AppointmentTypes.FREE_TEXT Then
                    Return True
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    EditedAppointmentCopy.CustomFields("AppointmentTypeID") = AppointmentTypes.FREE_TEXT
                End If
            End Set
        End Property

        ''' <summary>
        ''' DirectCast of an absent field gives Nothing, so this returns Nothing when no linked
        ''' appointments are stored.
        ''' </summary>
        Public Shadows Property CustomLinkedAppointments() As String
            Get
                Return DirectCast(EditedAppointmentCopy.CustomFields("LinkedAppointments"), String)
            End Get
            Set(ByVal value As String)
                EditedAppointmentCopy.CustomFields("LinkedAppointments") = value
            End Set
        End Property

        Public Shadows Property CustomAnimalIDs() As String
            Get
                If EditedAppointmentCopy.CustomFields("AnimalID") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("AnimalID"), String)
                End If
                Return Nothing
            End Get
            Set(ByVal value As String)
                EditedAppointmentCopy.CustomFields("AnimalID") = value
            End Set
        End Property

        ''' <summary>
        ''' Absent customer reads as 0, which is also the value compared in IsAppointmentChanged.
        ''' </summary>
        Public Shadows Property CustomCustomerID() As Integer
            Get
                If EditedAppointmentCopy.CustomFields("CustomerID") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("CustomerID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                EditedAppointmentCopy.CustomFields("CustomerID") = value
            End Set
        End Property

        Public Shadows Property CustomSmsSent() As Boolean
            Get
                If EditedAppointmentCopy.CustomFields("SmsSent") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("SmsSent"), Boolean)
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                EditedAppointmentCopy.CustomFields("SmsSent") = value
            End Set
        End Property

        ''' <summary>
        ''' Both a missing field and DBNull read as Nothing, since records loaded from a database
        ''' may carry DBNull here.
        ''' </summary>
        Public Property CustomAppointmentID() As Integer?
            Get
                Dim value As Object
                value = EditedAppointmentCopy.CustomFields("ID")
                If value Is Nothing OrElse value.Equals(DBNull.Value) Then
                    Return Nothing
                End If

                Return CType(value, Integer)
            End Get
            Set(ByVal value As Integer?)
                ' 0 and Nothing are both stored as Nothing, so an unsaved appointment never holds
                ' an ID of 0. For example, setting 0 and then reading gives Nothing.
                If Not value.HasValue OrElse value.HasValue AndAlso value = 0 Then
                    EditedAppointmentCopy.CustomFields("ID") = Nothing
                Else
                    EditedAppointmentCopy.CustomFields("ID") = value
                End If
            End Set
        End Property

        Public Shadows Property CustomUserID() As Integer
            Get
                If EditedAppointmentCopy.CustomFields("UserID") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("UserID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                EditedAppointmentCopy.CustomFields("UserID") = value
            End Set
        End Property

        Public Shadows Property CustomTaskID() As Integer
            Get
                If EditedAppointmentCopy.CustomFields("TaskID") IsNot Nothing Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("TaskID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                EditedAppointmentCopy.CustomFields("TaskID") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the copy's getter, this one applies no RDV default and casts the stored value
        ''' directly.
        ''' </summary>
        Private Shadows Property SourceCustomAppointmentTypeID() As Integer
            Get
                Return DirectCast(SourceAppointment.CustomFields("AppointmentTypeID"), Integer)
            End Get
            Set(ByVal value As Integer)
                SourceAppointment.CustomFields("AppointmentTypeID") = value
            End Set
        End Property
        ''' <summary>
        ''' The setter writes the type in both cases, storing RDV for False. This matters for the
        ''' order of steps in ApplyCustomFieldsValues.
        ''' </summary>
        Private Shadows Property SourceCustomIsPrivate() As Boolean
            Get
                If SourceAppointment.CustomFields("AppointmentTypeID") IsNot Nothing AndAlso CInt(SourceAppointment.CustomFields("AppointmentTypeID")) = AppointmentTypes.PRIVATE_EVENT Then
                    Return True
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    SourceAppointment.CustomFields("AppointmentTypeID") = AppointmentTypes.PRIVATE_EVENT
                Else
                    SourceAppointment.CustomFields("AppointmentTypeID") = AppointmentTypes.RDV
                End If
            End Set
        End Property
        Private Shadows Property SourceCustomIsFreeText() As Boolean
            Get
                If SourceAppointment.CustomFields("AppointmentTypeID") IsNot Nothing AndAlso CInt(SourceAppointment.CustomFields("AppointmentTypeID")) = AppointmentTypes.FREE_TEXT Then
                    Return True
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                If value Then
                    SourceAppointment.CustomFields("AppointmentTypeID") = AppointmentTypes.FREE_TEXT
                End If
            End Set
        End Property

        Private Shadows Property SourceCustomLinkedAppointments() As String
            Get
                Return DirectCast(SourceAppointment.CustomFields("LinkedAppointments"), String)
            End Get
            Set(ByVal value As String)
                SourceAppointment.CustomFields("LinkedAppointments") = value
            End Set
        End Property
        Private Shadows Property SourceCustomAnimalID() As String
            Get
                If SourceAppointment.CustomFields("AnimalID") IsNot Nothing Then
                    Return DirectCast(SourceAppointment.CustomFields("AnimalID"), String)
                End If
                Return Nothing
            End Get
            Set(ByVal value As String)
                SourceAppointment.CustomFields("AnimalID") = value
            End Set
        End Property
        Private Shadows Property SourceCustomCustomerID() As Integer
            Get
                If SourceAppointment.CustomFields("CustomerID") IsNot Nothing Then
                    Return DirectCast(SourceAppointment.CustomFields("CustomerID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                SourceAppointment.CustomFields("CustomerID") = value
            End Set
        End Property
        Private Shadows Property SourceCustomSmsSent() As Boolean
            Get
                If SourceAppointment.CustomFields("SmsSent") IsNot Nothing Then
                    Return DirectCast(SourceAppointment.CustomFields("SmsSent"), Boolean)
                End If
                Return False
            End Get
            Set(ByVal value As Boolean)
                SourceAppointment.CustomFields("SmsSent") = value
            End Set
        End Property
        ''' <summary>
        ''' Besides Nothing and DBNull, a stored 0 also reads as Nothing. A source holding 0
        ''' therefore compares equal to a copy holding Nothing, since two empty Integer? values are
        ''' Equal.
        ''' </summary>
        Private Shadows Property SourceCustomAppointmentID() As Integer?
            Get
                Dim value As Object = SourceAppointment.CustomFields("ID")
                If value Is Nothing OrElse value.Equals(DBNull.Value) OrElse CType(value, Integer) = 0 Then
                    Return Nothing
                End If
                Return CType(value, Integer)
            End Get
            Set(ByVal value As Integer?)
                If Not value.HasValue OrElse value.HasValue AndAlso value = 0 Then
                    SourceAppointment.CustomFields("ID") = Nothing
                Else
                    SourceAppointment.CustomFields("ID") = value
                End If
            End Set
        End Property
        Private Property SourceUserID() As Integer
            Get
                If SourceAppointment.CustomFields("UserID") IsNot Nothing Then
                    Return DirectCast(SourceAppointment.CustomFields("UserID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                SourceAppointment.CustomFields("UserID") = value
            End Set
        End Property

        Private Property SourceCustomCustomTaskID() As Integer
            Get
                If SourceAppointment.CustomFields("TaskID") IsNot Nothing Then
                    Return DirectCast(SourceAppointment.CustomFields("TaskID"), Integer)
                End If
                Return 0
            End Get
            Set(ByVal value As Integer)
                SourceAppointment.CustomFields("TaskID") = value
            End Set
        End Property

        Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment)
            MyBase.New(control, apt)
        End Sub
        ''' <summary>
        ''' Reports a change if the base controller sees one, or if any custom field differs between
        ''' the copy and the source. The free-text flag is not compared directly, but any change to
        ''' it shows up through the AppointmentTypeID comparison.
        ''' </summary>
        Public Overrides Function IsAppointmentChanged() As Boolean
            If MyBase.IsAppointmentChanged() Then
                Return True
            End If
            ' String.Equals is used for the string fields so that Nothing on either side does not
            ' throw and two Nothings count as equal.
            If Not String.Equals(SourceCustomAnimalID, CustomAnimalIDs) OrElse Not SourceCustomCustomerID.Equals(CustomCustomerID) OrElse Not String.Equals(SourceCustomLinkedAppointments, CustomLinkedAppointments) OrElse Not SourceCustomIsPrivate.Equals(CustomIsPrivate) OrElse Not SourceCustomSmsSent.Equals(CustomSmsSent) _
                OrElse Not SourceCustomAppointmentID.Equals(CustomAppointmentID) OrElse Not SourceUserID.Equals(CustomUserID) OrElse Not SourceCustomAppointmentTypeID.Equals(Me.CustomAppointmentTypeID) OrElse Not SourceCustomCustomTaskID.Equals(CustomTaskID) Then
                Return True
            End If
            Return False
        End Function

        ''' <summary>
        ''' Called by the base controller as an override to copy the edited custom values onto the
        ''' source appointment.
        ''' </summary>
        Protected Overrides Sub ApplyCustomFieldsValues()
            SourceCustomAnimalID = CustomAnimalIDs
            SourceCustomCustomerID = CustomCustomerID
            SourceCustomLinkedAppointments = CustomLinkedAppointments
            ' This assignment always rewrites the source type, to PRIVATE_EVENT or RDV. For a
            ' free-text appointment it first stores RDV, and the type assignment two lines later
            ' then restores FREE_TEXT, so that line must stay after this one.
            SourceCustomIsPrivate = CustomIsPrivate
            SourceCustomSmsSent = CustomSmsSent
            ' A copy ID of Nothing is written as Nothing, and the source setter turns 0 into
            ' Nothing too, so the source never receives 0.
            SourceCustomAppointmentID = CustomAppointmentID
            SourceUserID = CustomUserID
            SourceCustomAppointmentTypeID = CustomAppointmentTypeID
            SourceCustomCustomTaskID = CustomTaskID
        End Sub
    End Class
End Class

' Edits one scheduler appointment as a rate entry. A nested controller subclass holds the
' appointment, UpdateForm fills the editors from it, and on OK SaveAppointment writes the editor
' values back and calls ApplyChanges. The controller keeps four extra values in the edited copy's
' custom fields: type id, appointment id, one-time charge price and price percentage. It copies
' them to the source appointment when changes are applied and counts them when deciding whether
' the appointment changed. A counter-based suspend flag shared by the date and time handlers stops
' the form's own editor writes from being pushed back into the controller. Two check editors pick
' one of two exclusive modes, a one-time price from a grid lookup or a typed percentage, and
' choosing an existing rate in the search lookup fills them and locks them.
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Common.Resources
Imports Torritix.Data

''' <summary>
''' Only the three-argument constructor sets controller and control, which UpdateForm, the Load
''' handler and the button handlers all use.
''' </summary>
Public Class EOCRateEditForm

#Region "Fields"
    ''' <summary>
    ''' Set in the constructor to True when LicenseManager reports design-time use.
    ''' </summary>
    Private m_IsDesignMode As Boolean = False

    Private control As DevExpress.XtraScheduler.SchedulerControl
    Private apt As Appointment
    ''' <summary>
    ''' When True, the first Activated event opens the recurrence dialog once and then clears the
    ''' flag.
    ''' </summary>
    Private openRecurrenceForm As Boolean = False
    ''' <summary>
    ''' Nesting depth of SuspendUpdate calls; while above zero, the date and time handlers leave the
    ''' controller alone and UpdateIntervalControls does nothing.
    ''' </summary>
    Private suspendUpdateCount As Integer
    Private controller As MyAppointmentFormController
    ''' <summary>
    ''' Caption captured on the first non-empty SetFormTitle call, so later titles are built from
    ''' the original caption and don't stack: subject A then B gives "B - Base", not "B - A - Base".
    ''' </summary>
    Private m_BaseTitle As String = Nothing
#End Region

#Region "Properties"

    ''' <summary>
    ''' Custom* properties read and write the edited copy, Source* properties the original
    ''' appointment; IsAppointmentChanged compares the two sides and ApplyCustomFieldsValues copies
    ''' copy to source.
    ''' </summary>
    Public Class MyAppointmentFormController
        Inherits DevExpress.XtraScheduler.UI.AppointmentFormController

        ''' <summary>
        ''' Reads 8 when the copy has no AppointmentTypeID value; SaveAppointment also always stores
        ''' 8.
        ''' </summary>
        Public Property CustomAppointmentTypeID As Int32
            Get
                If (Me.EditedAppointmentCopy.CustomFields("AppointmentTypeID") IsNot Nothing) Then
                    Return DirectCast(Me.EditedAppointmentCopy.CustomFields("AppointmentTypeID"), Int32)
                Else
                    Return 8
                End If
            End Get
            Set(ByVal value As Int32)
                Me.EditedAppointmentCopy.CustomFields("AppointmentTypeID") = value
            End Set
        End Property

        ''' <summary>
        ''' Reads 0 when the copy has no AppointmentID value.
        ''' </summary>
        Public Property CustomAppointmentID As Int32
            Get
                If (Me.EditedAppointmentCopy.CustomFields("AppointmentID") IsNot Nothing) Then
                    Return DirectCast(Me.EditedAppointmentCopy.CustomFields("AppointmentID"), Int32)
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Int32)
                Me.EditedAppointmentCopy.CustomFields("AppointmentID") = value
            End Set
        End Property

        ''' <summary>
        ''' Nothing means no one-time price; UpdateForm uses HasValue to choose one-time mode over
        ''' general mode.
        ''' </summary>
        Public Property CustomOneTimeChargePrice As Nullable(Of Int32)
            Get
                If (Me.EditedAppointmentCopy.CustomFields("OneTimeChargePrice") IsNot Nothing) Then
                    Return DirectCast(Me.EditedAppointmentCopy.CustomFields("OneTimeChargePrice"), Nullable(Of Int32))
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Int32))
                Me.EditedAppointmentCopy.CustomFields("OneTimeChargePrice") = value
            End Set
        End Property

        Public Property CustomPricePercentage As Nullable(Of Decimal)
            Get
                If (Me.EditedAppointmentCopy.CustomFields("PricePercentage") IsNot Nothing) Then
                    Return DirectCast(Me.EditedAppointmentCopy.CustomFields("PricePercentage"), Nullable(Of Decimal))
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                Me.EditedAppointmentCopy.CustomFields("PricePercentage") = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike the Custom* getters, the type id and appointment id getters on the source cast
        ''' without checking for Nothing.
        ''' </summary>
        Private Property SourceCustomAppointmentTypeID As Int32
            Get
                Return DirectCast(Me.SourceAppointment.CustomFields("AppointmentTypeID"), Int32)
            End Get
            Set(ByVal value As Int32)
                Me.SourceAppointment.CustomFields("AppointmentTypeID") = value
            End Set
        End Property

        Private Property SourceCustomAppointmentID As Int32
            Get
                Return DirectCast(Me.SourceAppointment.CustomFields("AppointmentID"), Int32)
            End Get
            Set(ByVal value As Int32)
                Me.SourceAppointment.CustomFields("AppointmentID") = value
            End Set
        End Property

        Private Property SourceOneTimeChargePrice As Nullable(Of Int32)
            Get
                If (Me.SourceAppointment.CustomFields("OneTimeChargePrice") IsNot Nothing) Then
                    Return DirectCast(Me.SourceAppointment.CustomFields("OneTimeChargePrice"), Nullable(Of Int32))
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Int32))
                Me.SourceAppointment.CustomFields("OneTimeChargePrice") = value
            End Set
        End Property


        Private Property SourcePricePercentage As Nullable(Of Decimal)
            Get
                If (Me.SourceAppointment.CustomFields("PricePercentage") IsNot Nothing) Then
                    Return DirectCast(Me.SourceAppointment.CustomFields("PricePercentage"), Nullable(Of Decimal))
                Else
                    Return Nothing
                End If
            End Get
            Set(ByVal value As Nullable(Of Decimal))
                Me.SourceAppointment.CustomFields("PricePercentage") = value
            End Set
        End Property

        Private Property SourcePriceCode As String
            Get
                Return DirectCast(Me.SourceAppointment.CustomFields("PriceCode"), String)
            End Get
            Set(ByVal value As String)
                Me.SourceAppointment.CustomFields("PriceCode") = value
            End Set
        End Property

        Public Sub New(ByVal control As SchedulerControl, ByVal apt As Appointment)
            MyBase.New(control, apt)
        End Sub

        ''' <summary>
        ''' Reports a change if the base comparison does, or if any of the four custom values
        ''' differs between source and copy. Nullable Equals treats two empty values as equal and
        ''' empty against set as different, so Nothing against 5 counts as changed.
        ''' </summary>
        Public Overrides Function IsAppointmentChanged() As Boolean
            If (MyBase.IsAppointmentChanged()) Then
                Return True
            End If

            Return Not (
                Me.SourceCustomAppointmentTypeID.Equals(Me.CustomAppointmentTypeID) AndAlso
                Me.SourceCustomAppointmentID.Equals(Me.CustomAppointmentID) AndAlso
                Me.SourceOneTimeChargePrice.Equals(Me.CustomOneTimeChargePrice) AndAlso
                Me.SourcePricePercentage.Equals(Me.CustomPricePercentage)
                )
        End Function

        ''' <summary>
        ''' The base controller calls this while applying changes; it copies the four custom values
        ''' from the edited copy onto the source appointment.
        ''' </summary>
        Protected Overrides Sub ApplyCustomFieldsValues()
            Me.SourceCustomAppointmentTypeID = Me.CustomAppointmentTypeID
            Me.SourceCustomAppointmentID = Me.CustomAppointmentID
            Me.SourceOneTimeChargePrice = Me.CustomOneTimeChargePrice
            Me.SourcePricePercentage = Me.CustomPricePercentage
        End Sub

    End Class

    Protected ReadOnly Property StorageAppointments As AppointmentStorage
        Get
            Return Me.control.Storage.Appointments
        End Get
    End Property

    Protected ReadOnly Property IsUpdateSuspended As Boolean
        Get
            ' Counts above zero mean at least one SuspendUpdate is still unmatched.
            Return Me.suspendUpdateCount > 0
        End Get
    End Property

#End Region

    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

    End Sub

    ''' <summary>
    ''' The controller is created before InitializeComponent, and updates are suspended across it,
    ''' so editor change events raised during designer setup find a controller but don't write into
    ''' it. UpdateForm runs only after the count is back to zero, so its final
    ''' UpdateIntervalControls call isn't skipped.
    ''' </summary>
    Public Sub New(
            ByVal control As DevExpress.XtraScheduler.SchedulerControl,
            ByVal apt As Appointment,
            ByVal openRecurrenceForm As Boolean)
        MyBase.New()
        Me.openRecurrenceForm = openRecurrenceForm
        Me.controller = New MyAppointmentFormController(control, apt)
        Me.apt = apt
        Me.control = control

        Me.SuspendUpdate()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        Me.m_IsDesignMode = (System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime)

        Me.ResumeUpdate()
        Me.UpdateForm()

    End Sub

    Private Sub SimpleButtonRecurrence_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonRecurrence.Click
        Me.OnRecurrenceButton()
    End Sub

    Private Sub OnRecurrenceButton()
        Me.ShowRecurrenceForm()
    End Sub

    ''' <summary>
    ''' Does nothing when the scheduler lacks recurrence support. Otherwise it runs the recurrence
    ''' dialog on a copy prepared by the controller. Abort removes the recurrence, and OK applies
    ''' the edited copy and refreshes the form only if the appointment copy changed. Interval
    ''' editors and enabled states are refreshed whatever the dialog result.
    ''' </summary>
    Private Sub ShowRecurrenceForm()
        Dim isSchedulerSupportsRecurrence As Boolean = Me.control.SupportsRecurrence
        If Not isSchedulerSupportsRecurrence Then
            Return
        End If

        ' Captured before PrepareToRecurrenceEdit so the OK branch can tell whether the
        ' controller's edited copy changed.
        Dim sourceCopy As Appointment = Me.controller.EditedAppointmentCopy
        Dim pattern As Appointment = Me.controller.EditedPattern
        Dim editedCopy As Appointment = Me.controller.PrepareToRecurrenceEdit()

        Dim form As AppointmentRecurrenceForm = New AppointmentRecurrenceForm(editedCopy, Me.control.OptionsView.FirstDayOfWeek, Me.controller)
        form.LookAndFeel.ParentLookAndFeel = Me.LookAndFeel.ParentLookAndFeel

        Dim result As DialogResult = form.ShowDialog(Me)
        ' Disposed before the result is acted on; only the DialogResult value is used afterwards.
        form.Dispose()
        If (result = DialogResult.Abort) Then
            Me.controller.RemoveRecurrence()
        ElseIf (result = DialogResult.OK) Then
            Me.controller.ApplyRecurrence(editedCopy)

            If (Not Me.controller.EditedAppointmentCopy.Equals(sourceCopy)) Then
                Me.UpdateForm()
            End If
        End If
        Me.UpdateIntervalControls()
        Me.SetControlVisibility()
    End Sub

    ''' <summary>
    ''' Start is the date editor's date plus the time editor's time of day, so 2 March plus 09:30
    ''' gives 2 March 09:30. UpdateIntervalControls is still called while suspended, but it returns
    ''' at once in that state.
    ''' </summary>
    Private Sub DateEditStartDate_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateEditStartDate.EditValueChanged
        If Not Me.IsUpdateSuspended Then
            Me.controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If
        Me.UpdateIntervalControls()
    End Sub

    Private Sub TimeEditStart_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeEditStart.EditValueChanged
        If Not Me.IsUpdateSuspended Then
            Me.controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If
        Me.UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' A new end is accepted only if it isn't before the start. Otherwise the editor is reset to
    ''' the controller's end date, and that assignment raises this handler again.
    ''' </summary>
    Private Sub DateEditEnd_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateEditEnd.EditValueChanged
        If Me.IsUpdateSuspended Then
            Return
        End If

        If (Me.IsIntervalValid()) Then
            Me.controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            DateEditEnd.EditValue = Me.controller.DisplayEnd.Date
        End If

    End Sub

    Private Sub TimeEditEndTime_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TimeEditEndTime.EditValueChanged
        If Me.IsUpdateSuspended Then
            Return
        End If

        If (Me.IsIntervalValid()) Then
            Me.controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            ' The time editor holds a Date; New Date(ticks) puts the controller's time of day on
            ' the minimum date.
            TimeEditEndTime.EditValue = New Date(Me.controller.DisplayEnd.TimeOfDay.Ticks)
        End If

    End Sub

    ''' <summary>
    ''' Uses the date editors' full DateTime rather than only its Date part, and an end equal to the
    ''' start counts as valid.
    ''' </summary>
    Private Function IsIntervalValid() As Boolean

        Dim s As DateTime = DateEditStartDate.DateTime + TimeEditStart.Time.TimeOfDay
        Dim e As DateTime = DateEditEnd.DateTime + TimeEditEndTime.Time.TimeOfDay

        Return (e >= s)

    End Function

    Protected Sub SuspendUpdate()
        Me.suspendUpdateCount += 1
    End Sub

    ''' <summary>
    ''' Clamped at zero, so a surplus ResumeUpdate can't push the count negative.
    ''' </summary>
    Protected Sub ResumeUpdate()
        If (Me.suspendUpdateCount > 0) Then
            Me.suspendUpdateCount -= 1
        End If
    End Sub

    ''' <summary>
    ''' Loads every editor and lookup source under suspension, so change events raised by these
    ''' assignments don't write back to the controller. It runs at construction and again after a
    ''' recurrence edit changes the appointment. UpdateIntervalControls comes after ResumeUpdate
    ''' because it returns immediately while suspended.
    ''' </summary>
    Private Sub UpdateForm()

        Me.SuspendUpdate()
        Try
            Me.SetFormTitle(Me.controller.Subject)

            LayoutControlItemSearch.Text = Common.Resources.StringsRes.Search

            Me.SetCustomerLookUpProperties()
            SearchableGridLookUpEditPrices.Properties.DataSource = Data.DataCache.GetJournalPrices()

            ' Keeps one search entry per rate name: GroupBy on Name takes the first rate of each
            ' group, so two rates named X leave only the first returned. The selected value is its
            ' AppointmentId.
            LookUpEditSearch.Properties.DataSource = SchedulerService.Instance.GetEOCRates().GroupBy(Function(s) s.Name).Select(Function(g) g.FirstOrDefault()).ToList()

            LookUpEditSearch.Properties.Columns.Clear()
            LookUpEditSearch.Properties.DisplayMember = "Name"
            LookUpEditSearch.Properties.ValueMember = "AppointmentId"


            LookUpEditSearch.Properties.Columns.Add(New LookUpColumnInfo("Name", Common.Resources.StringsRes.Name, 40, FormatType.Numeric, "", True, HorzAlignment.Near))
            LookUpEditSearch.Properties.Columns.Add(New LookUpColumnInfo("PricePercentage", My.Resources.GeneralRateEOC, 20, FormatType.Numeric, "", True, HorzAlignment.Far))
            LookUpEditSearch.Properties.Columns.Add(New LookUpColumnInfo("OneTimeChargePriceName", My.Resources.OneTimeRateEOC, 40, FormatType.None, "", True, HorzAlignment.Near))


            MemoEditDescription.Text = Me.controller.Description
            DateEditStartDate.DateTime = Me.controller.DisplayStart.Date
            DateEditEnd.DateTime = Me.controller.DisplayEnd.Date
            TimeEditStart.Time = New Date(Me.controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.Time = New Date(Me.controller.DisplayEnd.TimeOfDay.Ticks)


            Me.AppointmentResourcesEdit1.SchedulerControl = Me.control
            Me.AppointmentResourcesEdit1.ResourceIds.Clear()
            Me.AppointmentResourcesEdit1.ResourceIds.AddRange(Me.controller.ResourceIds)

            ' A stored one-time price selects one-time mode, otherwise general mode. Each check is
            ' set before its value because the CheckedChanged handlers clear editors: checking
            ' one-time empties the rate text, and checking general sets the price lookup to
            ' Nothing.
            If (Me.controller.CustomOneTimeChargePrice.HasValue) Then
                Me.CheckEditOneTimeRate.Checked = True
                SearchableGridLookUpEditPrices.EditValue = controller.CustomOneTimeChargePrice
            Else
                Me.CheckEditGeneralRate.Checked = True
                If Me.controller.CustomPricePercentage.HasValue Then TextEditRate.Text = Me.controller.CustomPricePercentage.Value
            End If


            TextEditSubject.Text = Me.controller.Subject
        Finally
            Me.ResumeUpdate()
        End Try

        Me.UpdateIntervalControls()

    End Sub

    ''' <summary>
    ''' Rebuilds the price lookup's grid columns in code between BeginUpdate and EndUpdate. Its
    ''' value member is col_ID, so the one-time price saved on the appointment is a col_ID value,
    ''' while col_PriceText is what the user sees.
    ''' </summary>
    Private Sub SetCustomerLookUpProperties()
        'I cant set column properties through designer, because control Is inheritance.
        SearchableGridLookUpEditPrices.Properties.BeginUpdate()
        Try
            With SearchableGridLookUpEditPrices.Properties
                .View.Columns.Clear()
                Dim column_PriceText = .View.Columns.AddField("col_PriceText")
                With column_PriceText
                    .VisibleIndex = 0
                    .Width = 250
                    .Caption = GlossaryRes.Name
                    .SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                    .SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                End With

                Dim column_PriceTotalWithTax = .View.Columns.AddField("ClinicPriceTotalWithTax")
                With column_PriceTotalWithTax
                    .VisibleIndex = 1
                    .Width = 100
                    .Caption = GlossaryRes.PriceIncludingTax
                    .SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                    .DisplayFormat.FormatString = "N2"
                    .DisplayFormat.FormatType = DevExpress.Utils.FormatType.Custom
                End With

                .ValueMember = "col_ID"
                .DisplayMember = "col_PriceText"
            End With

        Finally
            SearchableGridLookUpEditPrices.Properties.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' A Nothing or empty subject leaves the caption unchanged.
    ''' </summary>
    Private Sub SetFormTitle(ByVal Title As String)
        If (String.IsNullOrEmpty(Title) = False) Then
            If (Me.m_BaseTitle Is Nothing) Then Me.m_BaseTitle = Me.Text
            Me.Text = String.Format("{0} - {1}", Title, Me.m_BaseTitle)
        End If
    End Sub

    ''' <summary>
    ''' Copies the controller's start and end into the four editors under suspension so their
    ''' handlers don't write back, then hides and disables the time editors for all-day
    ''' appointments. Returns at once when already suspended, so calls made during UpdateForm do
    ''' nothing.
    ''' </summary>
    Protected Overridable Sub UpdateIntervalControls()
        If Me.IsUpdateSuspended Then
            Return
        End If

        Me.SuspendUpdate()
        Try
            DateEditStartDate.EditValue = Me.controller.DisplayStart.Date
            DateEditEnd.EditValue = Me.controller.DisplayEnd.Date
            TimeEditStart.EditValue = New Date(Me.controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.EditValue = New Date(Me.controller.DisplayEnd.TimeOfDay.Ticks)

            TimeEditStart.Visible = (Not Me.controller.AllDay)
            TimeEditEndTime.Visible = (Not Me.controller.AllDay)

            TimeEditStart.Enabled = (Not Me.controller.AllDay)
            TimeEditEndTime.Enabled = (Not Me.controller.AllDay)
        Finally
            Me.ResumeUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' The form stays open if validation or the conflict check fails; SaveAppointment repeats the
    ''' conflict check before writing.
    ''' </summary>
    Private Sub SimpleButtonOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonOk.Click
        If Not Me.AppointmentFormInputValidates() Then
            Return
        End If
        If Not Me.controller.IsConflictResolved() Then
            Return
        End If
        Me.SaveAppointment()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes every editor back into the controller and then applies the changes. Dates are rebuilt
    ''' from the date part plus the time of day, as in the change handlers, and resources replace
    ''' the controller's list rather than adding to it.
    ''' </summary>
    Private Sub SaveAppointment()
        Dim isConflictResolved As Boolean = Me.controller.IsConflictResolved()
        If Not isConflictResolved Then
            Return
        End If

        Me.controller.Subject = TextEditSubject.Text
        Me.controller.Description = MemoEditDescription.Text
        Me.controller.StatusKey = 0
        Me.controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        Me.controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Me.controller.ResourceIds.Clear()
        Me.controller.ResourceIds.AddRange(Me.AppointmentResourcesEdit1.ResourceIds)
        ' Stored in both modes; in general mode the general-rate handler has already set the
        ' lookup to Nothing, so Nothing is stored.
        Me.controller.CustomOneTimeChargePrice = SearchableGridLookUpEditPrices.EditValue
        ' One-time mode stores a percentage of 1. In general mode the typed separator is changed
        ' to the current culture's, so "1.5" under a comma culture becomes "1,5" and converts to
        ' 1.5. Empty text stores Nothing.
        If CheckEditOneTimeRate.CheckState = CheckState.Checked Then
            Me.controller.CustomPricePercentage = 1
        Else
            If System.Globalization.NumberFormatInfo.CurrentInfo.NumberDecimalSeparator = "," Then
                Me.controller.CustomPricePercentage = If(Not String.IsNullOrEmpty(TextEditRate.Text), CType(TextEditRate.Text.Replace(".", ","), Decimal?), Nothing)
            Else
                Me.controller.CustomPricePercentage = If(Not String.IsNullOrEmpty(TextEditRate.Text), CType(TextEditRate.Text.Replace(",", "."), Decimal?), Nothing)
            End If
        End If
        ' Always 8, matching the fallback in the CustomAppointmentTypeID getter.
        Me.controller.CustomAppointmentTypeID = 8
        Me.controller.ApplyChanges()
    End Sub

    ''' <summary>
    ''' Checks in order: a non-empty subject, an end not before the start (times are compared only
    ''' when the dates are equal), and a resource list that is not just the single empty resource.
    ''' Each failure shows a message, focuses the editor at fault and returns False.
    ''' </summary>
    Private Function AppointmentFormInputValidates() As Boolean
        If String.IsNullOrEmpty(TextEditSubject.Text) Then
            XtraMessageBox.Show(Common.Resources.ErrorsRes.SubjectRequired, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextEditSubject.Focus()
            Return False
        End If


        If DateEditEnd.DateTime < DateEditStartDate.DateTime Or (DateEditEnd.DateTime = DateEditStartDate.DateTime And TimeEditStart.Time > TimeEditEndTime.Time) Then
            XtraMessageBox.Show(My.Resources.Message_StartEndDate, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            DateEditEnd.Focus()
            Return False
        End If

        If AppointmentResourcesEdit1.ResourceIds.Count = 1 Then

            If TypeOf (AppointmentResourcesEdit1.ResourceIds(0)) Is EmptyResourceId Then
                XtraMessageBox.Show(My.Resources.ResourceMissing, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                AppointmentResourcesEdit1.Focus()
                Return False
            End If
        End If
        Return True
    End Function

    Private Sub SimpleButtonCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes through the controller and closes without setting DialogResult.
    ''' </summary>
    Private Sub SimpleButtonDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleButtonDelete.Click
        Me.controller.DeleteAppointment()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Linear scan of storage comparing each appointment's ID custom field to Id; returns Nothing
    ''' when none match.
    ''' </summary>
    Private Function FindAppointmentById(ByVal Id As Integer) As Appointment
        For Each existingAppointment As Appointment In control.Storage.Appointments.Items
            Dim intID = CInt(existingAppointment.CustomFields("ID"))
            If intID = Id Then
                Return existingAppointment
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Hides the info label together with the label that closes it.
    ''' </summary>
    Private Sub SimpleLabelItemCloseInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SimpleLabelItemCloseInfo.Click
        SimpleLabelItemInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
    End Sub

    ''' <summary>
    ''' Each activation focuses the search lookup. The flag is cleared before the dialog opens, so
    ''' activation after the dialog closes does not open it again.
    ''' </summary>
    Private Sub WorktimeAppointmentEditForm_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        LookUpEditSearch.Focus()
        If Me.openRecurrenceForm Then
            Me.openRecurrenceForm = False
            Me.OnRecurrenceButton()
        End If
    End Sub

    ''' <summary>
    ''' Spinning steps the time by 15 minutes in either direction, and Handled stops the editor
    ''' applying its own step too.
    ''' </summary>
    Private Sub TimeEditStart_Spin(sender As Object, e As SpinEventArgs) Handles TimeEditStart.Spin
        Dim timeEdit = CType(sender, DevExpress.XtraEditors.TimeEdit)
        Try
            If e.IsSpinUp Then
                timeEdit.Time = timeEdit.Time.AddMinutes(15)
            Else
                timeEdit.Time = timeEdit.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same 15-minute spin step as the start time editor.
    ''' </summary>
    Private Sub TimeEditEndTime_Spin(sender As Object, e As SpinEventArgs) Handles TimeEditEndTime.Spin
        Dim timeEdit = CType(sender, DevExpress.XtraEditors.TimeEdit)
        Try
            If e.IsSpinUp Then
                timeEdit.Time = timeEdit.Time.AddMinutes(15)
            Else
                timeEdit.Time = timeEdit.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub SearchableGridLookUpEditPrices_EditValueChanged(sender As Object, e As EventArgs) Handles SearchableGridLookUpEditPrices.EditValueChanged

    End Sub

    ''' <summary>
    ''' Checking one-time mode unchecks general mode, enables the price lookup, and disables, greys
    ''' and empties the rate text. Unchecking does nothing here; switching back is handled by the
    ''' general-rate handler.
    ''' </summary>
    Private Sub CheckEditOneTimeRate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditOneTimeRate.CheckedChanged
        If CheckEditOneTimeRate.Checked = True Then
            CheckEditGeneralRate.Checked = False
            LayoutControlItemPrices.Enabled = True
            LayoutControlItemRate.Enabled = False
            TextEditRate.BackColor = CommonSkins.GetSkin(TextEditRate.LookAndFeel).TranslateColor(SystemColors.ControlDark)
            TextEditRate.Text = String.Empty

        End If
    End Sub

    ''' <summary>
    ''' Checking general mode unchecks one-time mode, enables the rate text with its default back
    ''' colour, disables the price lookup and clears its value.
    ''' </summary>
    Private Sub CheckEditGeneralRate_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEditGeneralRate.CheckedChanged
        If CheckEditGeneralRate.Checked = True Then
            CheckEditOneTimeRate.Checked = False
            LayoutControlItemRate.Enabled = True
            LayoutControlItemPrices.Enabled = False
            TextEditRate.BackColor = Nothing
            SearchableGridLookUpEditPrices.EditValue = Nothing

        End If
    End Sub

    ''' <summary>
    ''' Enabled states depend on the controller, so they are applied on load.
    ''' </summary>
    Private Sub EOCRateEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        SetControlVisibility()
    End Sub

    ''' <summary>
    ''' Only disables controls; nothing in this form re-enables them, so date, time and recurrence
    ''' controls disabled here stay disabled.
    ''' </summary>
    Private Sub SetControlVisibility()
        If (Not Me.controller.IsDateTimeEditable) Then
            Me.LayoutControlItemStartDate.Enabled = False
            Me.LayoutControlItemTimeEditStart.Enabled = False
            Me.LayoutControlItemEndDate.Enabled = False
            Me.LayoutControlItemEndTime.Enabled = False
        End If

        If (Not Me.controller.ShouldShowRecurrenceButton) Then Me.SimpleButtonRecurrence.Enabled = False
    End Sub

    ''' <summary>
    ''' Picking an existing rate looks it up again by AppointmentId in GetEOCRates and copies its
    ''' name and rate mode into the editors, in the same check-then-value order as UpdateForm. It
    ''' then disables both mode checks and both rate editors so the copied rate can't be changed.
    ''' </summary>
    Private Sub LookupEditSubject_EditValueChanged(sender As Object, e As EventArgs) Handles LookUpEditSearch.EditValueChanged
        If LookUpEditSearch.EditValue IsNot Nothing Then
            Dim item = (From s As Data.EOCRate In Torritix.Data.SchedulerService.Instance.GetEOCRates()
                        Where s.AppointmentId = CInt(LookUpEditSearch.EditValue)).FirstOrDefault
            If item IsNot Nothing Then
                TextEditSubject.Text = item.Name
                If item.OneTimeChargePrice.HasValue = True Then
                    CheckEditOneTimeRate.Checked = True
                    SearchableGridLookUpEditPrices.EditValue = item.OneTimeChargePrice
                Else
                    CheckEditGeneralRate.Checked = True
                    If item.PricePercentage.HasValue Then TextEditRate.Text = item.PricePercentage.Value
                End If
                CheckEditOneTimeRate.Enabled = False
                CheckEditGeneralRate.Enabled = False
                LayoutControlItemRate.Enabled = False
                LayoutControlItemPrices.Enabled = False


            End If

        End If
    End Sub

End Class

' Edits one roster shift appointment of a DevExpress scheduler in a dialog, binding subject,
' description, status, label, start and end, and an employee and function pair to a nested
' controller that works on a copy of the appointment. The hosting Administration form's GroupBy
' setting decides which of the two IDs is the appointment's resource and which is kept serialized
' in a custom field. It also decides the order in which the two lookups are filled and which one
' filters the other. Editor values are written under a nesting suspend counter so the date and
' time change handlers don't write them back into the controller. OK validates the input, pushes
' the editors into the controller and applies the copy.
Option Explicit On 
Option Strict On
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Common.Bll
Imports DevExpress.XtraEditors

Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraBars
Imports Torritix.Common.Resources


Partial Public Class RosterAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' Adds three custom values to the scheduler's form controller. The Custom* properties read and
    ''' write EditedAppointmentCopy and the Source* properties read and write SourceAppointment with
    ''' the same mapping, so comparing or copying one pair against the other lines up field for
    ''' field.
    ''' </summary>
    Public Class MyAppointmentFormController
        Inherits AppointmentFormController

        ''' <summary>
        ''' In function grouping the employee is the first entry of the "EmployeeID" custom field, a
        ''' serialized resource id list. In employee grouping it is the appointment's ResourceId.
        ''' Return Nothing from an Integer property yields 0, so 0 means no employee. Example: a
        ''' field holding the single id 7 deserializes to a one-item list and the getter returns 7.
        ''' </summary>
        Public Property CustomEmployeeID() As Integer

            Get
                ' The grouping is read from the scheduler's form on every get and set, and the
                ' cast requires that form to be an Administration.
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    If (EditedAppointmentCopy.CustomFields("EmployeeID") IsNot Nothing) Then
                        Dim lDeserializedResourceIds = Utility.DeserializeResourceIds(CType(EditedAppointmentCopy.CustomFields("EmployeeID"), String))
                        If lDeserializedResourceIds.Count > 0 Then
                            Return lDeserializedResourceIds.Item(0)
                        Else
                            Return Nothing
                        End If
                    End If
                Else
                    'Employees
                    If (Not TypeOf EditedAppointmentCopy.ResourceId Is EmptyResourceId) Then
                        Return CType(EditedAppointmentCopy.ResourceId, Integer)
                    Else
                        Return Nothing
                    End If
                End If
                ' Reached in function grouping when the "EmployeeID" field is absent, and returns
                ' 0.
                Return Nothing
            End Get
            Set(value As Integer)
                ' The single value is wrapped in a one-item collection so the stored string has
                ' the serialized shape the getter's deserializer reads back. Any earlier ids in
                ' the field are replaced.
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    Dim lResourceIds = New AppointmentResourceIdCollection
                    lResourceIds.Add(value)
                    EditedAppointmentCopy.CustomFields("EmployeeID") = Utility.SerializeScheduleResourceIds(lResourceIds)
                Else
                    'Employees
                    EditedAppointmentCopy.ResourceId = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Mirrors CustomEmployeeID with the roles swapped. The function is the ResourceId in
        ''' function grouping and the first id in the "FunctionID" custom field in employee
        ''' grouping, with 0 meaning none.
        ''' </summary>
        Public Property CustomFunctionID() As Integer
            Get
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    If (Not TypeOf EditedAppointmentCopy.ResourceId Is EmptyResourceId) Then
                        Return CType(EditedAppointmentCopy.ResourceId, Integer)
                    Else
                        Return Nothing
                    End If
                Else
                    'Employees
                    If (EditedAppointmentCopy.CustomFields("FunctionID") IsNot Nothing) Then
                        Dim lDeserializedResourceIds = Utility.DeserializeResourceIds(CType(EditedAppointmentCopy.CustomFields("FunctionID"), String))
                        If lDeserializedResourceIds.Count > 0 Then
                            Return lDeserializedResourceIds.Item(0)
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Integer)
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    EditedAppointmentCopy.ResourceId = value

                Else
                    'Employees
                    Dim lResourceIds = New AppointmentResourceIdCollection
                    lResourceIds.Add(value)
                    EditedAppointmentCopy.CustomFields("FunctionID") = Utility.SerializeScheduleResourceIds(lResourceIds)
                End If
            End Set
        End Property

        ''' <summary>
        ''' An absent "SmsSent" field reads as False. The value is stored as a plain Boolean rather
        ''' than serialized, and DirectCast requires the stored object to be exactly a Boolean.
        ''' </summary>
        Public Property CustomSmsSent() As Boolean
            Get
                If (EditedAppointmentCopy.CustomFields("SmsSent") IsNot Nothing) Then
                    Return DirectCast(EditedAppointmentCopy.CustomFields("SmsSent"), Boolean)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                EditedAppointmentCopy.CustomFields("SmsSent") = value
            End Set
        End Property

        ''' <summary>
        ''' Same mapping as CustomEmployeeID but against SourceAppointment. It is only used to
        ''' detect changes and to copy values back.
        ''' </summary>
        Private Property SourceCustomEmployeeID() As Integer

            Get
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    If (SourceAppointment.CustomFields("EmployeeID") IsNot Nothing) Then
                        Dim lDeserializedResourceIds = Utility.DeserializeResourceIds(CType(SourceAppointment.CustomFields("EmployeeID"), String))
                        If lDeserializedResourceIds.Count > 0 Then
                            Return lDeserializedResourceIds.Item(0)
                        Else
                            Return Nothing
                        End If
                    End If
                Else
                    'Employees
                    If (Not TypeOf SourceAppointment.ResourceId Is EmptyResourceId) Then
                        Return CType(SourceAppointment.ResourceId, Integer)
                    End If
                End If
                Return Nothing
            End Get
            Set(value As Integer)
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    Dim lResourceIds = New AppointmentResourceIdCollection
                    lResourceIds.Add(value)
                    SourceAppointment.CustomFields("EmployeeID") = Utility.SerializeScheduleResourceIds(lResourceIds)
                Else
                    'Employees
                    SourceAppointment.ResourceId = value
                End If

            End Set
        End Property

        ''' <summary>
        ''' Same mapping as CustomFunctionID against SourceAppointment. In function grouping the
        ''' ResourceId is cast straight to Integer.
        ''' </summary>
        Private Property SourceCustomFunctionID() As Integer
            Get
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    Return CType(SourceAppointment.ResourceId, Integer)
                Else
                    'Employees
                    If (SourceAppointment.CustomFields("FunctionID") IsNot Nothing) Then
                        Dim lDeserializedResourceIds = Utility.DeserializeResourceIds(CType(SourceAppointment.CustomFields("FunctionID"), String))
                        If lDeserializedResourceIds.Count > 0 Then
                            Return lDeserializedResourceIds.Item(0)
                        Else
                            Return Nothing
                        End If
                    Else
                        Return Nothing
                    End If
                End If
            End Get
            Set(value As Integer)
                If CType(Control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                    'Functions
                    SourceAppointment.ResourceId = value

                Else
                    'Employees
                    Dim lResourceIds = New AppointmentResourceIdCollection
                    lResourceIds.Add(value)
                    SourceAppointment.CustomFields("FunctionID") = Utility.SerializeScheduleResourceIds(lResourceIds)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Source-side counterpart of CustomSmsSent, with an absent field read as False.
        ''' </summary>
        Private Property SourceCustomSmsSent() As Boolean
            Get
                If (SourceAppointment.CustomFields("SmsSent") IsNot Nothing) Then
                    Return DirectCast(SourceAppointment.CustomFields("SmsSent"), Boolean)
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                SourceAppointment.CustomFields("SmsSent") = value
            End Set
        End Property

        Public Sub New(control As SchedulerControl, apt As Appointment)
            MyBase.New(control, apt)

        End Sub

        ''' <summary>
        ''' When the base finds no change in the standard fields, any difference in the three custom
        ''' values still counts. Example: source employee 7 and copy employee 9 return True even if
        ''' the times are unchanged.
        ''' </summary>
        Public Overrides Function IsAppointmentChanged() As Boolean
            If MyBase.IsAppointmentChanged() Then
                Return True
            Else
                Return Not SourceCustomEmployeeID.Equals(Me.CustomEmployeeID) OrElse
                       Not SourceCustomFunctionID.Equals(Me.CustomFunctionID) OrElse
                       Not SourceCustomSmsSent.Equals(Me.CustomSmsSent)

            End If

        End Function

        ''' <summary>
        ''' Copies the custom values from the edited copy back to the source. In each grouping the
        ''' function and employee setters write different members (one the ResourceId, the other a
        ''' custom field), so the order of these two lines doesn't matter.
        ''' </summary>
        Protected Overrides Sub ApplyCustomFieldsValues()
            Me.SourceCustomFunctionID = Me.CustomFunctionID
            Me.SourceCustomEmployeeID = Me.CustomEmployeeID
            Me.SourceCustomSmsSent = Me.CustomSmsSent

        End Sub

    End Class
    Private m_IsDesignMode As Boolean = False
    Private control As SchedulerControl
    Private apt As Appointment
    ''' <summary>
    ''' When True, the first Activated event opens the recurrence dialog once and then clears this
    ''' flag.
    ''' </summary>
    Private openRecurrenceForm As Boolean = False
    ''' <summary>
    ''' The controller is created before InitializeComponent because the handlers raised during
    ''' initialization use it. Initialization runs inside a suspension so date and time change
    ''' events don't write into the controller. Lookups and label items are built before UpdateForm
    ''' so that UpdateForm's lookup values and SetLabel have items to match. Subject is disabled
    ''' because the lookup handlers compose it.
    ''' </summary>
    Public Sub New(control As SchedulerControl, apt As Appointment, openRecurrenceForm As Boolean)
        Me.openRecurrenceForm = openRecurrenceForm

        Me.controller = New MyAppointmentFormController(control, apt)
        Me.apt = apt
        Me.control = control
        SuspendUpdate()
        InitializeComponent()
        m_IsDesignMode = System.ComponentModel.LicenseManager.UsageMode = System.ComponentModel.LicenseUsageMode.Designtime

        ResumeUpdate()
        Me.SetControlProperties()
        Me.InitLookups()
        CreateCustomLabels()

        UpdateForm()
        Me.TextEditSubject.Enabled = False

    End Sub

    ''' <summary>
    ''' The scheduler's appointment storage. UpdateForm uses it to resolve the controller's status
    ''' key into a status object.
    ''' </summary>
    Protected ReadOnly Property StorageAppointments() As AppointmentStorage
        Get
            Return control.Storage.Appointments
        End Get
    End Property

    ''' <summary>
    ''' True while the suspend counter is above zero. The date and time handlers and
    ''' UpdateIntervalControls check it.
    ''' </summary>
    Protected ReadOnly Property IsUpdateSuspended() As Boolean
        Get
            Return suspendUpdateCount > 0
        End Get
    End Property

    ''' <summary>
    ''' One data context for the life of the form, shared by the lookup loaders and the
    ''' subject-building queries.
    ''' </summary>
    Private m_Context As New Data.TorriTixDataContext

#Region "Form Properties"

    ''' <summary>
    ''' For an occurrence of a recurring series, both lookups are locked so employee and function
    ''' can't be changed from this form.
    ''' </summary>
    Private Sub SetControlProperties()
        If apt.IsRecurring AndAlso apt.IsOccurrence Then
            LookUpEditEmployee.Enabled = False
            LookUpEditFunctions.Enabled = False
        End If
        

    End Sub


#End Region


    Private Sub SimpleButtonRecurrence_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonRecurrence.Click
        OnRecurrenceButton()

    End Sub


    ''' <summary>
    ''' Also reached from the Activated handler when the form was opened with openRecurrenceForm
    ''' set.
    ''' </summary>
    Private Sub OnRecurrenceButton()
        ShowRecurrenceForm()
    End Sub

    ''' <summary>
    ''' Does nothing when the scheduler doesn't support recurrence. PrepareToRecurrenceEdit hands
    ''' the dialog a pattern appointment. Abort removes the recurrence, OK applies the edited
    ''' pattern, and any other result leaves the controller as it was. The interval editors are
    ''' refreshed in every case, because applying or removing a pattern can move start and end.
    ''' </summary>
    Private Sub ShowRecurrenceForm()
        If Not control.SupportsRecurrence Then
            Return
        End If

        ' Captured before the dialog so the copy held afterwards can be compared with it, and the
        ' whole form refreshed only when they differ.
        Dim lOriginalAppointment = Me.controller.EditedAppointmentCopy
        Dim lOriginalEditedPattern = Me.controller.EditedPattern

        Dim recurrenceInfo As Appointment = controller.PrepareToRecurrenceEdit()

        Dim dialog As New AppointmentRecurrenceForm(recurrenceInfo, control.OptionsView.FirstDayOfWeek, controller)
        dialog.LookAndFeel.ParentLookAndFeel = Me.LookAndFeel.ParentLookAndFeel
        Dim result As DialogResult = dialog.ShowDialog(Me)
        ' The result is already held locally, so disposing the dialog before testing it is fine.
        dialog.Dispose()

        If result = DialogResult.Abort Then
            Me.controller.RemoveRecurrence()
        ElseIf result = DialogResult.OK Then
            controller.ApplyRecurrence(recurrenceInfo)

            If (Not Me.controller.EditedAppointmentCopy.Equals(lOriginalAppointment)) Then
                Me.UpdateForm()
            End If

        End If
        UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' Combines the date part of the date editor with the time of day of the time editor. Example:
    ''' day D and time 08:30 give D at 08:30. UpdateIntervalControls then re-reads both ends from
    ''' the controller so the editors show what the controller actually holds.
    ''' </summary>
    Private Sub DateEditStartDate_EditValueChanged(sender As Object, e As System.EventArgs) Handles DateEditStartDate.EditValueChanged
        If Not IsUpdateSuspended Then
            controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If

        UpdateIntervalControls()
    End Sub

    Private Sub TimeEditStart_EditValueChanged(sender As Object, e As System.EventArgs) Handles TimeEditStart.EditValueChanged
        If Not IsUpdateSuspended Then
            controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
        End If

        UpdateIntervalControls()
    End Sub

    ''' <summary>
    ''' An end before the start is rejected by putting the controller's current end date back into
    ''' the editor. That assignment raises this handler again, which then validates the restored
    ''' value.
    ''' </summary>
    Private Sub DateEditEnd_EditValueChanged(sender As Object, e As System.EventArgs) Handles DateEditEnd.EditValueChanged
        If IsUpdateSuspended Then
            Return
        End If

        If IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            DateEditEnd.EditValue = controller.DisplayEnd.Date
        End If

    End Sub

    Private Sub TimeEditEndTime_EditValueChanged(sender As Object, e As System.EventArgs) Handles TimeEditEndTime.EditValueChanged
        If IsUpdateSuspended Then
            Return
        End If

        If IsIntervalValid() Then
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay
        Else
            ' New DateTime(ticks) places the controller's end time of day on the minimum date, the
            ' form in which these time editors are filled. Example: an end at 17:45 becomes 17:45
            ' on that date.
            TimeEditEndTime.EditValue = New DateTime(controller.DisplayEnd.TimeOfDay.Ticks)
        End If

    End Sub

    ''' <summary>
    ''' Equal start and end count as valid. Example: start 09:00 and end 09:00 on the same day pass,
    ''' while an end of 08:45 fails.
    ''' </summary>
    Private Function IsIntervalValid() As Boolean
        Dim lStartDateTime As DateTime = DateEditStartDate.DateTime + TimeEditStart.Time.TimeOfDay
        Dim lEndDateTime As DateTime = DateEditEnd.DateTime + TimeEditEndTime.Time.TimeOfDay

        Return lEndDateTime >= lStartDateTime

    End Function

#Region "Editors"
    Private Sub TextEditSubject_TextChanged(sender As Object, e As System.EventArgs) Handles TextEditSubject.TextChanged

    End Sub


#End Region


#Region "Lookups"

    ''' <summary>
    ''' The handler writes the employee to the controller at once (CType of Nothing gives 0) and
    ''' reloads the functions list. In employee grouping that list is filtered to this employee.
    ''' When both lookups hold a value, the subject becomes the function name and the employee's
    ''' full name joined by " - ". Single throws if either id is not found.
    ''' </summary>
    Private Sub LookUpEditEmployee_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles LookUpEditEmployee.EditValueChanged
        Me.controller.CustomEmployeeID = CType(Me.LookUpEditEmployee.EditValue, Integer)
        Me.LoadFunctions()

        If LookUpEditEmployee.EditValue IsNot Nothing AndAlso LookUpEditFunctions.EditValue IsNot Nothing Then
            TextEditSubject.Text = String.Format("{0} - {1}", (From f In m_Context.tbl_RosterFunctions Where f.col_ID = CType(LookUpEditFunctions.EditValue, Integer)).Single.col_Name, (From m In m_Context.tbl_RosterEmployees Where m.col_ID = CType(LookUpEditEmployee.EditValue, Integer)).Single.FullName)

        End If
    End Sub

    ''' <summary>
    ''' Mirror of the employee handler: it stores the function, reloads the employee list (filtered
    ''' to this function in function grouping) and rebuilds the subject when both are set.
    ''' </summary>
    Private Sub LookUpEditFunctions_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles LookUpEditFunctions.EditValueChanged
        Me.controller.CustomFunctionID = CType(Me.LookUpEditFunctions.EditValue, Integer)
        Me.LoadEmployees()
        If LookUpEditEmployee.EditValue IsNot Nothing AndAlso LookUpEditFunctions.EditValue IsNot Nothing Then
            TextEditSubject.Text = String.Format("{0} - {1}", (From f In m_Context.tbl_RosterFunctions Where f.col_ID = CType(LookUpEditFunctions.EditValue, Integer)).Single.col_Name, (From m In m_Context.tbl_RosterEmployees Where m.col_ID = CType(LookUpEditEmployee.EditValue, Integer)).Single.FullName)

        End If
    End Sub

#End Region

#Region "Data Changed Events"

    ''' <summary>
    ''' The counter nests, so an inner Suspend and Resume pair inside an outer one doesn't end the
    ''' outer suspension. ResumeUpdate never lets it go below zero.
    ''' </summary>
    Protected Sub SuspendUpdate()
        suspendUpdateCount += 1
    End Sub

    Protected Sub ResumeUpdate()
        If suspendUpdateCount > 0 Then
            suspendUpdateCount -= 1
        End If
    End Sub

    Private OriginalAppointment As Appointment
#End Region

#Region "Load"
    ''' <summary>
    ''' Copies the controller's values into every editor inside a suspension, and Finally drops the
    ''' counter even on an exception. UpdateIntervalControls is called only after the resume because
    ''' it returns at once while suspended.
    ''' </summary>
    Private Sub UpdateForm()


        SuspendUpdate()

        Try
            SetFormTitle(controller.Subject)
            TextEditSubject.Text = controller.Subject

            MemoEditDescription.Text = controller.Description


            ' The status editor shows the status held by the edited appointment.
            AppointmentStatusEdit1.Status = StorageAppointments.Statuses.GetById(controller.StatusKey)
            ' SetLabel turns the controller's LabelKey into the label object stored as the
            ' matching item's value. With no match the editor gets Nothing.
            Me.ImageComboBoxEditLabels.EditValue = Me.SetLabel(controller.LabelKey)
            
            DateEditStartDate.DateTime = controller.DisplayStart.Date
            DateEditEnd.DateTime = controller.DisplayEnd.Date

            TimeEditStart.Time = New DateTime(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.Time = New DateTime(controller.DisplayEnd.TimeOfDay.Ticks)

            AppointmentStatusEdit1.Storage = control.Storage

            ' Comparing an Integer with Nothing compares it with 0, so an id of 0 leaves the
            ' lookup unset. The lookup change handlers don't check the suspend counter, so each
            ' assignment here runs them: they write the same id back, reload the other lookup and
            ' rebuild the subject.
            If controller.CustomFunctionID <> Nothing Then
                LookUpEditFunctions.EditValue = Me.controller.CustomFunctionID
            End If

            If controller.CustomEmployeeID <> Nothing Then
                LookUpEditEmployee.EditValue = Me.controller.CustomEmployeeID
            End If


        Finally
            ResumeUpdate()
        End Try

        UpdateIntervalControls()


    End Sub

    Private suspendUpdateCount As Integer
    ''' <summary>
    ''' Returns Nothing for a key that isn't a boxed Integer, otherwise does a linear search of the
    ''' combo items by col_LabelID. An item whose col_LabelID has no value never matches, because
    ''' the lifted comparison yields Nothing and If treats that as False.
    ''' </summary>
    Private Function SetLabel(vLabelID As [Object]) As Data.tbl_RosterLabel
        If Not TypeOf (vLabelID) Is Integer Then
            Return Nothing
        End If
        For Each item As ImageComboBoxItem In Me.ImageComboBoxEditLabels.Properties.Items
            If CType(item.Value, Data.tbl_RosterLabel).col_LabelID = CInt(vLabelID) Then
                Return CType(item.Value, Data.tbl_RosterLabel)
            End If
        Next
        Return Nothing
    End Function

    Private m_BaseTitle As String

    ''' <summary>
    ''' The first call keeps the designer title as the base, so repeated calls replace the prefix
    ''' instead of stacking it. Example: subject S over base B gives "S - B". An empty subject
    ''' leaves the title unchanged.
    ''' </summary>
    Private Sub SetFormTitle(Title As String)
        If m_BaseTitle Is Nothing Then
            m_BaseTitle = Me.Text
        End If
        If Not [String].IsNullOrEmpty(Title) Then
            Me.Text = [String].Format("{0} - {1}", Title, m_BaseTitle)
        End If
    End Sub


    ''' <summary>
    ''' The grouping dimension is loaded first because the other list is filtered on its selection.
    ''' At this point no value is usually selected, and CInt turns a Nothing EditValue into 0.
    ''' </summary>
    Private Sub InitLookups()


        If CType(control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
            LoadFunctions()
            LoadEmployees()
        Else
            LoadEmployees()
            LoadFunctions()
        End If
    End Sub

    ''' <summary>
    ''' In function grouping only the employees linked to the selected function come from the
    ''' repository; otherwise all employees are shown, ordered by first name. col_ID and FullName
    ''' are the same members the subject query relies on.
    ''' </summary>
    Private Sub LoadEmployees()
        If CType(control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
            Me.LookUpEditEmployee.Properties.DataSource = Nothing
            Me.LookUpEditEmployee.Properties.DataSource = (From e In m_Context.RosterFunctionRepository.Instance.GetEmployeesByFunctionID(CInt(Me.LookUpEditFunctions.EditValue))).ToArray()
        Else
            Me.LookUpEditEmployee.Properties.DataSource = ((From e In m_Context.tbl_RosterEmployees Order By e.col_FirstName)).ToArray
        End If
        Me.LookUpEditEmployee.Properties.ValueMember = "col_ID"
        Me.LookUpEditEmployee.Properties.DisplayMember = "FullName"
    End Sub

    ''' <summary>
    ''' In function grouping all functions are listed by name. In employee grouping the selected
    ''' employee's function ids are first read from the link table into a list, and then the
    ''' functions are filtered with Contains. With no employee selected the method returns early,
    ''' leaving the previous data source and member settings in place.
    ''' </summary>
    Private Sub LoadFunctions()

        If CType(control.FindForm(), Administration).GroupBy = Enumerators.GroupByEnum.Function Then
            Me.LookUpEditFunctions.Properties.DataSource = ((From f In m_Context.tbl_RosterFunctions Order By f.col_Name).ToArray)
        Else

            Dim lEmployeeFunctionIDs As List(Of Integer)
            If Me.LookUpEditEmployee.EditValue Is Nothing Then
                Return
            End If

            lEmployeeFunctionIDs = (From e In m_Context.tbl_RosterEmployeeFunctions
                                    Where e.col_EmployeeID = CInt(Me.LookUpEditEmployee.EditValue)).Select(Function(e) e.col_FunctionID).ToList

            Me.LookUpEditFunctions.Properties.DataSource = ((From f In m_Context.tbl_RosterFunctions Where lEmployeeFunctionIDs.Contains(f.col_ID) Order By f.col_Name Select f).ToArray)
        End If
        Me.LookUpEditFunctions.Properties.DisplayMember = "col_Name"
        Me.LookUpEditFunctions.Properties.ValueMember = "col_ID"
    End Sub

    ''' <summary>
    ''' Writes the controller's start and end back into the four editors inside a suspension so
    ''' their change handlers don't feed the values back. For an all-day appointment it hides and
    ''' disables both time editors. If called while already suspended it does nothing.
    ''' </summary>
    Protected Overridable Sub UpdateIntervalControls()
        If IsUpdateSuspended Then
            Return
        End If
        SuspendUpdate()
        Try
            DateEditStartDate.EditValue = controller.DisplayStart.Date
            DateEditEnd.EditValue = controller.DisplayEnd.Date

            TimeEditStart.EditValue = New DateTime(controller.DisplayStart.TimeOfDay.Ticks)
            TimeEditEndTime.EditValue = New DateTime(controller.DisplayEnd.TimeOfDay.Ticks)

            TimeEditStart.Visible = Not controller.AllDay
            TimeEditEndTime.Visible = Not controller.AllDay
            TimeEditStart.Enabled = Not controller.AllDay
            TimeEditEndTime.Enabled = Not controller.AllDay

        Finally
            ResumeUpdate()
        End Try
    End Sub




    ''' <summary>
    ''' Lets the controller reconcile the chosen status and updates the editor only when the
    ''' controller returns a different one.
    ''' </summary>
    Private Sub UpdateAppointmentStatus()
        Dim selStatus As AppointmentStatus = AppointmentStatusEdit1.Status
        Dim status As AppointmentStatus = controller.UpdateAppointmentStatus(selStatus)
        If Not status.Equals(selStatus) Then
            AppointmentStatusEdit1.Status = status
        End If
    End Sub

#End Region


    Private controller As MyAppointmentFormController

#Region "Save"
    ''' <summary>
    ''' The form closes with OK only when both validation and save succeed; otherwise it stays open.
    ''' </summary>
    Private Sub SimpleButtonOk_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonOk.Click
        If AppointmentFormInputValidates() Then
            If SaveAppointment() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If

        End If
    End Sub

    ''' <summary>
    ''' The conflict check runs on the copy as the change handlers left it, before this method
    ''' copies the editors in. A failed check returns False without applying anything. Any exception
    ''' while saving is shown to the user and reported as False.
    ''' </summary>
    Private Function SaveAppointment() As Boolean
        Try



            If Not controller.IsConflictResolved() Then
                Return False
            End If
            controller.Subject = TextEditSubject.Text

            controller.Description = MemoEditDescription.Text

            controller.SetStatus(TryCast(AppointmentStatusEdit1.Status, IAppointmentStatus))

            If ImageComboBoxEditLabels.SelectedItem IsNot Nothing Then
                controller.LabelKey = CType(CType(ImageComboBoxEditLabels.SelectedItem, ImageComboBoxItem).Value, Data.tbl_RosterLabel).col_LabelID.Value
            End If

            controller.DisplayStart = DateEditStartDate.DateTime.Date + TimeEditStart.Time.TimeOfDay
            controller.DisplayEnd = DateEditEnd.DateTime.Date + TimeEditEndTime.Time.TimeOfDay


            ' Clearing first means the single ResourceId set next is the only resource: the
            ' function in function grouping, the employee otherwise.
            controller.ResourceIds.Clear()


            If CType(Me.control.FindForm, Administration).GroupBy = Enumerators.GroupByEnum.Function Then
                controller.ResourceId = Me.LookUpEditFunctions.EditValue
            Else
                controller.ResourceId = Me.LookUpEditEmployee.EditValue
            End If



            ' Both custom ids are set again from the lookups, skipping DBNull and Nothing, so
            ' ApplyChanges sees the current selection.
            If Not IsDBNull(LookUpEditEmployee.EditValue) Then
 
                If Me.LookUpEditEmployee.EditValue IsNot Nothing Then
                    Me.controller.CustomEmployeeID = CInt(Me.LookUpEditEmployee.EditValue)
                End If
            End If
            If Not IsDBNull(LookUpEditFunctions.EditValue) Then
                If Me.LookUpEditFunctions.EditValue IsNot Nothing Then
                    Me.controller.CustomFunctionID = CInt(Me.LookUpEditFunctions.EditValue)
                End If
            End If

            controller.ApplyChanges()


            Return True
        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try


    End Function


    ''' <summary>
    ''' Checks run in order: subject, employee, function, then dates. The first failure warns and
    ''' focuses the offending editor. The subject is normally filled only once both lookups are set.
    ''' </summary>
    Private Function AppointmentFormInputValidates() As Boolean

        If [String].IsNullOrEmpty(TextEditSubject.Text) Then
            XtraMessageBox.Show(ErrorsRes.SubjectRequired, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            TextEditSubject.Focus()
            Return False
        End If

        If Me.LookUpEditEmployee.EditValue Is Nothing Then
            XtraMessageBox.Show(My.Resources.Employee_Select, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.LookUpEditEmployee.Focus()
            Return False
        End If
        If Me.LookUpEditFunctions.EditValue Is Nothing Then
            XtraMessageBox.Show(My.Resources.Function_Select, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.LookUpEditFunctions.Focus()
            Return False

        End If

        ' In VB And binds tighter than Or, so the test reads as "end date before start date, or
        ' same date with start time after end time". Example: same date, start 10:00 and end 09:00
        ' fails.
        If DateEditEnd.DateTime < DateEditStartDate.DateTime Or _
            DateEditEnd.DateTime = DateEditStartDate.DateTime And TimeEditStart.Time > TimeEditEndTime.Time Then

            XtraMessageBox.Show(My.Resources.Message_StartEndDate, LanguageLib.AppName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.DateEditEnd.Focus()
            Return False
        End If

        Return True
    End Function


    Private Sub SimpleButtonCancel_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonCancel.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Deletes through the controller and closes without setting a DialogResult.
    ''' </summary>
    Private Sub SimpleButtonDelete_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButtonDelete.Click
        controller.DeleteAppointment()

        Me.Close()

    End Sub
#End Region

#Region "Finders"
    ''' <summary>
    ''' Linear search of the storage by the "ID" custom field. CInt turns a missing field into 0,
    ''' and Nothing is returned when no appointment matches.
    ''' </summary>
    Private Function FindAppointmentById(Id As Integer) As Appointment
        For Each itemApt In control.Storage.Appointments.Items
            If CInt(itemApt.CustomFields("ID")) = Id Then
                Return itemApt
            End If
        Next
        Return Nothing
    End Function
#End Region


#Region "InfoMessages"
    ''' <summary>
    ''' Shows the info label together with its close item. Clicking the close item hides both again.
    ''' </summary>
    Private Sub ShowInfoMessage(pMessage As String)
        SimpleLabelItemInfo.Text = pMessage
        SimpleLabelItemInfo.Visibility = LayoutVisibility.Always
        SimpleLabelItemCloseInfo.Visibility = LayoutVisibility.Always
    End Sub

    Private Sub SimpleLabelItemCloseInfo_Click(sender As System.Object, e As System.EventArgs) Handles SimpleLabelItemCloseInfo.Click
        SimpleLabelItemInfo.Visibility = LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = LayoutVisibility.Never

    End Sub

#End Region

#Region "Popup menu"

    ''' <summary>
    ''' Both menu items only save. The result is ignored and the form stays open.
    ''' </summary>
    Private Sub BarButtonItemCreateJournal_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles BarButtonItemCreateJournal.ItemClick
        SaveAppointment()
    End Sub

    Private Sub BarButtonItemPrintConfirmation_ItemClick(sender As System.Object, e As ItemClickEventArgs) Handles BarButtonItemPrintConfirmation.ItemClick
        SaveAppointment()
    End Sub


#End Region

#Region "CustomLabels"
    ''' <summary>
    ''' The empty label always takes item and image index 0, so each stored label i uses index i + 1
    ''' to stay aligned with its image. Example: three roster labels give items and images 0 to 3.
    ''' Index 0 is only the default until UpdateForm sets the label from the controller.
    ''' </summary>
    Private Sub CreateCustomLabels()
        Dim imglist As New ImageList
        Dim lLabels = LabelHandler.GetCustomLabels(Enumerators.LabelType.Roster)
        'Add the first empty label
        Dim lEmptyLabel = LabelHandler.CreateEmptyLabel()
        Dim item As ImageComboBoxItem = New ImageComboBoxItem(lEmptyLabel.col_DisplayName, lEmptyLabel, 0)
        imglist.Images.Add(LabelHandler.GetLabelImage(lEmptyLabel))
        ImageComboBoxEditLabels.Properties.Items.Add(item)

        For i As Integer = 0 To lLabels.Count - 1
            Dim lLabel = lLabels(i)
            item = New ImageComboBoxItem(lLabel.col_DisplayName, lLabel, i + 1)
            imglist.Images.Add(LabelHandler.GetLabelImage(lLabel))
            ImageComboBoxEditLabels.Properties.Items.Add(item)
        Next
        ImageComboBoxEditLabels.Properties.SmallImages = imglist
        ImageComboBoxEditLabels.SelectedIndex = 0
    End Sub
#End Region

#Region "Activated"
    ''' <summary>
    ''' The flag is cleared before the dialog opens because closing the dialog activates this form
    ''' again, which would otherwise reopen it.
    ''' </summary>
    Private Sub RosterAppointmentEditForm_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ImageComboBoxEditLabels.Focus()
        If Me.openRecurrenceForm Then
            Me.openRecurrenceForm = False
            OnRecurrenceButton()
        End If
    End Sub

#End Region

#Region "Spin"
    ''' <summary>
    ''' Steps the time in 15-minute increments, and Handled stops the editor's own spin step.
    ''' Example: spinning up from 08:50 gives 09:05. If the assignment throws, the exception is
    ''' dropped and Handled stays unset.
    ''' </summary>
    Private Sub TimeEditStart_Spin(sender As Object, e As SpinEventArgs) Handles TimeEditStart.Spin
        Dim te = CType(sender, TimeEdit)
        Try
            If e.IsSpinUp Then
                te.Time = te.Time.AddMinutes(15)
            Else
                te.Time = te.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same 15-minute stepping for the end time. The new value then goes through the end-time
    ''' change handler, which validates it against the start.
    ''' </summary>
    Private Sub TimeEditEndTime_Spin(sender As Object, e As SpinEventArgs) Handles TimeEditEndTime.Spin
        Dim te = CType(sender, TimeEdit)
        Try
            If e.IsSpinUp Then
                te.Time = te.Time.AddMinutes(15)
            Else
                te.Time = te.Time.AddMinutes(-15)
            End If
            e.Handled = True
        Catch ex As Exception

        End Try
    End Sub
#End Region

    Private Sub RosterAppointmentEditForm_Load(sender As Object, e As System.EventArgs) Handles Me.Load
       
    End Sub
End Class

' Backs the customer appointment edit dialog: it switches customer, animal, SMS and visit-address
' controls on and off for private and free-text appointments, builds the subject line and label
' list, and fills the Actions popup menu with journal, visit, history and print entries. Menu
' handlers store the requested medical-record action, journal ID or animal ID on the form and then
' close it. The flag m_ShowMessageOnSendSmsChanged is shared state: code that changes the Send SMS
' box sets it False and restores it True in a Finally block. Event handlers attached elsewhere are
' detached in FormClosing, and the context and SMS service are disposed in Disposed.
Imports System.ComponentModel
Imports Torritix.Data
Imports Torritix.Utility
Imports pvBaseForm.BaseForm
Imports DevExpress.XtraBars
Imports DevExpress.XtraScheduler.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout
Imports Torritix.Common
Imports Torritix.Common.Resources
Imports Torritix.Provider
Imports CommonBll.Proxy
Imports Torritix.Controls
Imports Torritix.AppConfig
Imports Torritix.Common.ErrorHandler

Partial Public Class CustomerAppointmentEditForm
    Inherits Torritix.Journal.BaseForm

    ''' <summary>
    ''' Builds a fresh collection that starts with the current appointment's own row ID, followed by
    ''' every ID deserialized from its LinkedAppointments custom field, and returns it serialized.
    ''' For example, own ID 10 and stored IDs 11 and 12 give a collection ordered 10, 11, 12.
    ''' </summary>
    Private Function SetLinkedAppointments() As String
        LinkedAppointmentsCollection = New AppointmentResourceIdCollection
        LinkedAppointmentsCollection.Add(CType(apt.GetRow(control.Storage), tbl_RosterAppointment).col_ID)
        Dim LinkedAppointmentsList As List(Of Integer) = Utility.DeserializeResourceIds(CStr(apt.CustomFields("LinkedAppointments")))
        For Each appointmentID As Integer In LinkedAppointmentsList
            LinkedAppointmentsCollection.Add(appointmentID)
        Next
        Return Utility.SerializeScheduleResourceIds(LinkedAppointmentsCollection)

    End Function

    ''' <summary>
    ''' Makes GUI components invisible that are only used for
    ''' entering extra information for appointments with a customer and
    ''' animal. These components are made invisible when 
    ''' a private appointment is created.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HidePublicAppointmentControls()
        Me.LayoutControlItemCustomer.Control.Enabled = False
        Me.LayoutControlItemAnimal.Control.Enabled = False
        Me.DropDownButtonLinkedAppointments.Visible = False
        Me.LayoutControlItemSendSMS.Control.Enabled = False
        Me.DropDownButtonActions.Visible = False
        Me.LayoutControlItemVisitAddress.Control.Enabled = False
        Me.LayoutControlItemSendSMS.Control.Enabled = False
        ' Besides disabling the controls, the visit address text is cleared, so a private
        ' appointment keeps no address.
        Me.ComboBoxEditVisitAddress.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Enables the GUI components that are used for entering
    ''' information about a customer and animal.
    ''' These components are shown again when 
    ''' an appointment is not private.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShowPublicAppointmentControls()

        Me.LayoutControlItemCustomer.Control.Enabled = True
        Me.LayoutControlItemAnimal.Control.Enabled = True
        ' The linked-appointments button is hidden in this method and in
        ' HidePublicAppointmentControls alike.
        Me.DropDownButtonLinkedAppointments.Visible = False
        ' The Send SMS box is enabled only when SMS is active and also used for appointments; in
        ' every other case it stays disabled.
        If Not SubscribesToSMSService() Then
            Me.LayoutControlItemSendSMS.Control.Enabled = False
        Else
            If SubscribesToSMSService() Then Me.LayoutControlItemSendSMS.Control.Enabled = True
        End If
        Me.DropDownButtonActions.Visible = True
        Me.LayoutControlItemVisitAddress.Control.Enabled = True
        Me.LayoutControlItemPrivate.Control.Enabled = True
    End Sub

    ''' <summary>
    ''' If the roster show All functions then it is not possible
    ''' to create a private appointment. And private appointments can
    ''' only be made for the user's own resource
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CanMakeAppointmentPrivate() As Boolean
        ' True only when the parent Appointments form groups by employee; any other grouping
        ' returns False.
        If CType(control.FindForm, Appointments).GroupBy = Enumerators.GroupByEnum.Employee Then Return True
        Return False
    End Function

    Private Function SubscribesToSMSService() As Boolean
        If m_SmsService.IsSmsActive AndAlso m_SmsService.IsUsingSmsForAppointment Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs only for an appointment that already has an ID. If any contact log entry exists for it,
    ''' Send SMS is checked.
    ''' </summary>
    Private Sub CheckIfAppointmentHasRelatedSmsMessages()
        If controller.CustomAppointmentID.HasValue Then
            Dim smsList = m_Context.CustomerContactLogRepository.Instance.GetCustomerContactLogEntriesByRosterAppointmentID(controller.CustomAppointmentID.Value)
            If smsList.Count <= 0 Then Return
            Try
                ' The flag is False while the box is checked from code, so the change does not
                ' raise the SMS message. Finally sets it back to True even if setting Checked
                ' throws.
                m_ShowMessageOnSendSmsChanged = False
                CheckEditSendSMS.Checked = True
            Catch
                Throw
            Finally
                m_ShowMessageOnSendSmsChanged = True
            End Try
        End If
    End Sub

    ''' <summary>
    ''' If the roster show All functions then it is not possible
    ''' to create Linked appointments
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CanMakeLinkedAppointments() As Boolean
        ' The opposite of CanMakeAppointmentPrivate: False when grouped by employee, True for any
        ' other grouping.
        If CType(control.FindForm, Appointments).GroupBy = Enumerators.GroupByEnum.Employee Then Return False Else Return True
    End Function

    ''' <summary>
    ''' A message is displayed in the upper left corner of the form
    ''' </summary>
    ''' <param name="pMessage"></param>
    ''' <remarks></remarks>
    Private Sub ShowInfoMessage(ByVal pMessage As String)
        ' The close label is shown together with the text, and HideInfoMessage resets the text and
        ' hides both again.
        SimpleLabelItemInfo.Text = pMessage
        SimpleLabelItemInfo.Visibility = Utils.LayoutVisibility.Always
        SimpleLabelItemCloseInfo.Visibility = Utils.LayoutVisibility.Always
    End Sub

    ''' <summary>
    ''' Hide the postoned message
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HideInfoMessage()
        SimpleLabelItemInfo.Text = ""
        SimpleLabelItemInfo.Visibility = Utils.LayoutVisibility.Never
        SimpleLabelItemCloseInfo.Visibility = Utils.LayoutVisibility.Never
    End Sub

    ''' <summary>
    ''' When 'Send SMS' is checked the checkbox is validated and can only be checked
    ''' when the customer has a SMS number.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub CheckEditSendSMS_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim hasSMSNumber As Boolean
        Dim newEditValue As Integer = 0
        ' Nothing is checked unless the customer editor holds an Integer. In that case the box
        ' keeps whatever state the user gave it.
        If TypeOf (SearchableLookUpEditCustomer.EditValue) Is Integer Then

            Try
                If CheckEditSendSMS.Checked Then
                    If Integer.TryParse(SearchableLookUpEditCustomer.EditValue.ToString, newEditValue) Then
                        ' hasSMSNumber holds the negated service result, so it is True when the
                        ' customer has no SMS number, and that unchecks the box below. Unchecking
                        ' always leaves the flag False, so no check is made.
                        hasSMSNumber = Not m_SmsService.CheckCustomerHasSmsNumber(CType(SearchableLookUpEditCustomer.EditValue, Integer), m_ShowMessageOnSendSmsChanged, Nothing)
                    Else
                        hasSMSNumber = False
                    End If
                Else
                    hasSMSNumber = False
                End If
                If hasSMSNumber = True Then
                    CheckEditSendSMS.Checked = False
                End If
            Catch ex As TorriTixException
                ' A TorriTixException from the check unchecks the box and shows its message as a
                ' warning. Any other exception is rethrown.
                CheckEditSendSMS.Checked = False
                XtraMessageBox.Show(ex.Message, "No SMS Number", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                Throw
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The appointment's name is set 
    ''' When the appointment is private it gets the employee's name when
    '''  it belongs to the employee, otherwise
    ''' the function's name is used as subject.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillSubject()
        ' With a customer but no animal text, the subject is the customer text alone. With both,
        ' GetSubjectDetails builds it. Without a customer the subject is left unchanged.
        If SearchableLookUpEditCustomer.Text.Length > 0 And PopupContainerEditAnimal.Text.Length = 0 Then
            TextEditSubject.Text = SearchableLookUpEditCustomer.Text
        ElseIf SearchableLookUpEditCustomer.Text.Length > 0 And PopupContainerEditAnimal.Text.Length > 0 Then
            TextEditSubject.Text = GetSubjectDetails()
        End If
    End Sub

    ''' <summary>
    ''' If subjectformat is animal-customer and only some animals are selected, then
    ''' the format will be divided with a comma named animal(breed/species) - customer. 
    ''' </summary>
    Private Function GetSubjectDetails() As String
        Dim subject As String = String.Empty
        Dim animals As String = String.Empty
        Dim customer As String = SearchableLookUpEditCustomer.Text
        ' Only checked items whose Tag is a ShortAnimal add text. Each adds "Name (Breed/Species),
        ' " and leaves out missing parts.
        For Each item As ListViewItem In ListViewAnimals.Items
            If item.Checked Then
                If TypeOf (item.Tag) Is ShortAnimal Then
                    If CType(item.Tag, ShortAnimal).col_Name IsNot Nothing Then
                        animals += CType(item.Tag, ShortAnimal).col_Name
                    End If
                    animals += " ("
                    If CType(item.Tag, ShortAnimal).Breed IsNot Nothing Then
                        animals += CType(item.Tag, ShortAnimal).Breed
                    End If
                    If CType(item.Tag, ShortAnimal).Species IsNot Nothing Then
                        animals += "/" & CType(item.Tag, ShortAnimal).Species
                    End If
                    animals += ")"
                    animals += ", "
                End If
            End If
        Next
        If animals IsNot "" Then
            ' The trailing comma is removed and empty or one-sided brackets are tidied. For
            ' example, "Rex (Lab/Dog), Tom (/Cat), " becomes "Rex (Lab/Dog), Tom (Cat)", and "Rex
            ' (), " becomes "Rex".
            animals = animals.Remove(animals.TrimEnd(New Char() {}).Length - 1, 1).Replace("()", "").Replace("/)", ")").Replace("(/", "(").Trim
        Else
            ' Otherwise the animal editor's text is used unchanged.
            animals = PopupContainerEditAnimal.Text
        End If

        ' Format 501 gives "animals - customer", 502 gives the animals alone, and any other value
        ' gives "customer - animals".
        If Settings.Enterprise.AppointmentSubjectFormat = 501 Then
            subject = animals & " - " & customer
        ElseIf Settings.Enterprise.AppointmentSubjectFormat = 502 Then
            subject = animals
        Else
            subject = customer & " - " & animals
        End If

        Return subject
    End Function

    ''' <summary>
    ''' Sets permissions for the current appointment's ResourceID
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetPermissions()
        Try
            ' An empty resource leaves the Delete button as it is. The check uses employee
            ' permissions when grouped by employee and function permissions otherwise.
            If TypeOf apt.ResourceId Is ResourceEmpty Then Return
            If CType(control.FindForm, Appointments).GroupBy = Enumerators.GroupByEnum.Employee Then
                'load bll and check permission for appointments resource
                If AppointmentValidation.UserIsNotPermittedToDeleteAppointmentsForEmployee(CInt(apt.ResourceId), Utility.GetCurrentUserID) Then
                    ' This method only ever disables Delete and never enables it again, so a
                    ' permitted user keeps whatever state the button already had.
                    SimpleButtonDelete.Enabled = False
                End If

            Else
                If AppointmentValidation.UserIsNotPermittedToDeleteAppointmentsForFunction(CInt(apt.ResourceId), Utility.GetCurrentUserID) Then
                    SimpleButtonDelete.Enabled = False
                End If
            End If
        Catch ex As Exception
            'Do nothing
        End Try 'Undefined ResourceId does not need to throw an exception
    End Sub

    ''' <summary>
    ''' Creates custom labels that are stored in the database and not only page labels
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateCustomLabels()
        ' The empty label is item 0 and custom label i is item i + 1. Each image is added in the
        ' same order, so item n uses image n. With three custom labels there are four items, using
        ' images 0 to 3.
        Dim optimageList As New System.Windows.Forms.ImageList
        Dim customlabels As List(Of tbl_RosterLabel) = LabelHandler.GetCustomLabels(Enumerators.LabelType.Customer)
        'The emptylabel does not contain any data, its just empty
        Dim emptylabel As tbl_RosterLabel = LabelHandler.CreateEmptyLabel
        Dim emptylComboBoxItem As ImageComboBoxItem = New ImageComboBoxItem(emptylabel.col_DisplayName, emptylabel, 0)
        optimageList.Images.Add(LabelHandler.GetLabelImage(emptylabel))
        Me.ImageComboBoxEditLabels.Properties.Items.Add(emptylComboBoxItem)
        For i = 0 To customlabels.Count - 1
            Dim customlabel As tbl_RosterLabel = customlabels.Item(i)
            Dim comboBoxItem As ImageComboBoxItem = New ImageComboBoxItem(customlabel.col_DisplayName, customlabel, i + 1)
            optimageList.Images.Add(LabelHandler.GetLabelImage(customlabel))
            Me.ImageComboBoxEditLabels.Properties.Items.Add(comboBoxItem)
        Next
        Me.ImageComboBoxEditLabels.Properties.SmallImages = optimageList
        ' Index 0 is the empty label, so a new list starts with no label chosen.
        Me.ImageComboBoxEditLabels.SelectedIndex = 0

    End Sub

    Private Sub PopupMenuActions_BeforePopup(ByVal sender As Object, ByVal e As CancelEventArgs) Handles PopupMenuActions.BeforePopup
        ' The menu is rebuilt each time it opens, starting from an empty BarManager1 item set.
        BarManager1.Items.Clear()
        Try
            ' If reading the custom fields throws, the menu stays empty.
            If (apt.CustomFields Is Nothing) Then Return

        Catch ex As Exception
            'This means that the appointment is linked to a practicebooking
            Return
        End Try

        ' Entries are added only when the AppointmentTypeID custom field equals 5 and an AnimalID
        ' field is present.
        If CInt(apt.CustomFields("AppointmentTypeID")) = 5 Then
            If apt.CustomFields("AnimalID") IsNot Nothing Then
                ' The AnimalID field is deserialized into one visit per animal for this
                ' appointment ID. With no visits, no menu entries are added, not even Print.
                Dim list As List(Of tbl_AppointmentVisit) = Utility.AnimalXMLDeserializeToAppointmentVisit(apt.CustomFields("AnimalID").ToString, CInt(apt.CustomFields("ID")))
                If list.Count = 0 Then Return
                ' Print confirmation is always the first entry once at least one visit exists.
                Dim printitem = New BarButtonItem
                printitem.Caption = My.Resources.Resources.PrintConfirmation
                AddHandler printitem.ItemClick, New ItemClickEventHandler(AddressOf PrintConfirmation)
                Me.PopupMenuActions.AddItem(printitem)
                BarManager1.Items.Add(printitem)

                ' With several visits, each animal gets its own entry in a submenu. A visit with a
                ' journal ID above 0 opens that journal, and any other visit registers a visit,
                ' either quick or full depending on the clinic setting.
                If list.Count > 1 Then
                    Dim item As BarSubItem
                    item = New BarSubItem
                    Me.PopupMenuActions.AddItem(item)
                    BarManager1.Items.Add(item)

                    For Each appointmentVisit As tbl_AppointmentVisit In list
                        Dim itemchild = New BarButtonItem
                        BarManager1.Items.Add(itemchild)
                        If appointmentVisit.col_JournalID > 0 Then
                            itemchild.Tag = appointmentVisit
                            ' Each caption looks up the animal by ID to add its name in brackets,
                            ' so this costs one repository call per visit.
                            itemchild.Caption = StringsRes.ViewJournal & " (" & m_Context.AnimalRepository.Instance.GetAnimal(appointmentVisit.col_AnimalID).col_Name & ")"
                            AddHandler itemchild.ItemClick, New ItemClickEventHandler(AddressOf OpenJournal)
                            item.AddItem(itemchild)
                        Else
                            itemchild.Tag = appointmentVisit
                            If Settings.Clinic.IsUsingQuickJournalRegistration Then
                                itemchild.Caption = GlossaryRes.QuickJournalRegistration & " (" & m_Context.AnimalRepository.Instance.GetAnimal(appointmentVisit.col_AnimalID).col_Name & ")"
                            Else
                                itemchild.Caption = GlossaryRes.RegisterVisit & " (" & m_Context.AnimalRepository.Instance.GetAnimal(appointmentVisit.col_AnimalID).col_Name & ")"
                            End If
                            AddHandler itemchild.ItemClick, New ItemClickEventHandler(AddressOf RegisterVisit)
                            item.AddItem(itemchild)
                        End If
                    Next

                    'If all journals is closed then say ViewJournal as caption, else GlossaryRes.RegisterVisit
                    If list.Where(Function(a) a.col_JournalID > 0).Count = list.Count Then
                        item.Caption = StringsRes.ViewJournal
                    Else
                        If Settings.Clinic.IsUsingQuickJournalRegistration Then
                            item.Caption = GlossaryRes.QuickJournalRegistration
                        Else
                            item.Caption = GlossaryRes.RegisterVisit
                        End If
                    End If

                    'Let user view all animals diseasehistories
                    Dim elist = New BarSubItem
                    elist.Caption = My.Resources.Resources.DiseaseHistory
                    Me.PopupMenuActions.AddItem(elist)
                    BarManager1.Items.Add(elist)

                    For Each animal As tbl_AppointmentVisit In list
                        Dim itemg = New BarButtonItem

                        'for each animal
                        itemg.Tag = animal
                        itemg.Caption = My.Resources.Resources.DiseaseHistory & " (" & m_Context.AnimalRepository.Instance.GetAnimal(animal.col_AnimalID).col_Name & ")"
                        AddHandler itemg.ItemClick, New ItemClickEventHandler(AddressOf ViewJournalHistory)
                        elist.AddItem(itemg)
                    Next
                Else
                    ' With exactly one visit there are flat entries, and no submenus. Here the
                    ' test is journal ID not equal to -1, not greater than 0.
                    Dim appointmentVisit As tbl_AppointmentVisit = list(0)
                    Dim itema = New BarButtonItem
                    Me.PopupMenuActions.AddItem(itema)
                    BarManager1.Items.Add(itema)
                    If Not appointmentVisit.col_JournalID = -1 Then
                        itema.Tag = appointmentVisit
                        itema.Caption = StringsRes.ViewJournal
                        AddHandler itema.ItemClick, New ItemClickEventHandler(AddressOf OpenJournal)
                    Else
                        If Settings.Clinic.IsUsingQuickJournalRegistration Then
                            itema.Caption = GlossaryRes.QuickJournalRegistration
                        Else
                            itema.Caption = GlossaryRes.RegisterVisit
                        End If
                        itema.Tag = appointmentVisit
                        AddHandler itema.ItemClick, New ItemClickEventHandler(AddressOf RegisterVisit)
                    End If

                    'Let user view single animals
                    Dim itemd = New BarButtonItem
                    itemd.Caption = My.Resources.Resources.DiseaseHistory
                    Me.PopupMenuActions.AddItem(itemd)
                    BarManager1.Items.Add(itemd)
                    itemd.Tag = appointmentVisit
                    AddHandler itemd.ItemClick, New ItemClickEventHandler(AddressOf ViewJournalHistory)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The visit comes from the clicked item's Tag. If its journal ID passes IsEditValueValid, the
    ''' form records ShowMedicalRecord and the journal ID and closes, leaving the caller to act on
    ''' them.
    ''' </summary>
    Private Sub OpenJournal(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim clickedButtonItem As BarItem = CType(e, ItemClickEventArgs).Item
        Dim appointmentVisit As tbl_AppointmentVisit
        appointmentVisit = CType(CType(clickedButtonItem, BarButtonItem).Tag, tbl_AppointmentVisit)
        If IsEditValueValid(appointmentVisit.col_JournalID) Then
            Me.MedicalRecordAction = Enumerators.MedicalRecordAction.ShowMedicalRecord
            Me.JournalId = appointmentVisit.col_JournalID
            Me.Close()
        End If
    End Sub

    Private Sub RegisterVisit(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim customerID As Integer
        ' The customer ID is read from the appointment's custom fields rather than from the
        ' clicked item's Tag.
        customerID = CInt(apt.CustomFields("CustomerID"))
        If IsEditValueValid(customerID) Then
            ' The action chosen here follows the same quick-registration setting that chose the
            ' menu caption.
            If Settings.Clinic.IsUsingQuickJournalRegistration Then
                Me.MedicalRecordAction = Enumerators.MedicalRecordAction.QuickJournalRegistration
            Else
                Me.MedicalRecordAction = Enumerators.MedicalRecordAction.RegisterVisit
            End If

            Me.Close()
        End If
    End Sub


    ''' <summary>
    ''' Works like OpenJournal, but records ShowHistory and the visit's animal ID.
    ''' </summary>
    Private Sub ViewJournalHistory(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim clickedButtonItem As BarItem = CType(e, ItemClickEventArgs).Item
        Dim appointmentVisit As tbl_AppointmentVisit
        appointmentVisit = CType(CType(clickedButtonItem, BarButtonItem).Tag, tbl_AppointmentVisit)
        Dim animalID As Integer = appointmentVisit.col_AnimalID
        If IsEditValueValid(animalID) Then
            Me.MedicalRecordAction = Enumerators.MedicalRecordAction.ShowHistory
            Me.AnimalId = animalID
            Me.Close()
        End If
    End Sub

    Private Sub PrintConfirmation(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The appointment is saved first. Only when the save succeeds is the form hidden and the
        ' confirmation printed for apt; on failure nothing is printed.
        If SaveAppointment() Then
            Me.Hide()
            Utility.PrintConfirmation(apt, Me)
        End If
    End Sub

    Private Sub PopupContainerEditAnimal_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles PopupContainerEditAnimal.ButtonClick
        'When ok button is clicked in the animalsearch form, the I clear the owner in 
        'order not to get access to the closed form
        If Owner IsNot Nothing Then
            Me.Owner.RemoveOwnedForm(Me)
        End If
    End Sub

    Private Sub LookUpEditCustomer_ButtonClick(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs)
        If Me.Owner IsNot Nothing Then
            Me.Owner.RemoveOwnedForm(Me)
        End If
    End Sub

    Private Sub SearchableLookUpEditCustomer_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SearchableLookUpEditCustomer.EditValueChanged

        ' An empty customer value is ignored completely, including the referred-customer check.
        If SearchableLookUpEditCustomer.EditValue Is Nothing OrElse String.IsNullOrEmpty(SearchableLookUpEditCustomer.EditValue.ToString) Then
            Return
        End If

        ' The SMS check runs only while the box is enabled. A box disabled here for a customer
        ' without a number is not re-checked by this handler when the customer changes.
        If CheckEditSendSMS.Enabled Then
            Dim hasSMSNumber As Boolean = False
            Try
                If TypeOf (SearchableLookUpEditCustomer.EditValue) Is Integer Then
                    ' The flag stays False while Checked and Enabled are changed from code, and
                    ' the service is asked without showing a message. Finally sets the flag back
                    ' to True.
                    m_ShowMessageOnSendSmsChanged = False
                    Dim newEditValue As Integer = 0
                    If Integer.TryParse(SearchableLookUpEditCustomer.EditValue.ToString, newEditValue) Then
                        hasSMSNumber = m_SmsService.CheckCustomerHasSmsNumber(CType(SearchableLookUpEditCustomer.EditValue, Integer), False, Nothing)
                    End If

                    ' Enabled always follows the result. Checked follows it only for new
                    ' appointments, so an existing appointment keeps its saved choice.
                    CheckEditSendSMS.Enabled = hasSMSNumber
                    If controller.IsNewAppointment Then
                        CheckEditSendSMS.Checked = hasSMSNumber
                    End If
                End If
            Catch
                ' On any exception both properties take the current hasSMSNumber, which is False
                ' unless the service call had already succeeded.
                CheckEditSendSMS.Checked = hasSMSNumber
                CheckEditSendSMS.Enabled = hasSMSNumber
            Finally
                m_ShowMessageOnSendSmsChanged = True
            End Try
        End If

        CheckIfCustomerIsReferred()
    End Sub

    Private Sub CheckIfCustomerIsReferred()
        ' Sends the selected customer ID to the customer service. A referred customer shows the
        ' info banner, and any other customer clears it.
        Dim selectedCustomerID As Integer = SearchableLookUpEditCustomer.AsInteger
        Dim isReferredCustomer As Boolean = m_CustomerService.IsReferredCustomer(selectedCustomerID)
        If isReferredCustomer Then
            ShowInfoMessage(My.Resources.Resources.MessageCustomerIsReferred)
        Else
            HideInfoMessage()
        End If
    End Sub

    Private Sub SimpleButtonOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SimpleButtonOk.Click
        Dim selectedCustomerID As Integer = SearchableLookUpEditCustomer.AsInteger
        Dim isReferredCustomer As Boolean = m_CustomerService.IsReferredCustomer(selectedCustomerID)
        If isReferredCustomer Then
            ' For a referred customer the user must confirm before validation and saving.
            ' Declining leaves the form open.
            If Torritix.Utility.Dialogs.ShowConfirm(My.Resources.Resources.MessageCustomerIsReferredConfirmation) = False Then
                Return
            End If
        End If
        If Not ValidateData() Then Return
        ' The ID is reset to 0 first, so a positive value after saving means this save inserted a
        ' row. For example, if the save inserts ID 57, the callback gets 57 once and is then
        ' cleared, so it cannot fire a second time.
        AppointmentService.InsertedAppointmentID = 0
        If SaveAppointment() Then
            If AppointmentService.InsertedAppointmentID > 0 Then
                If OnAppointmentInserted IsNot Nothing Then
                    OnAppointmentInserted.Invoke(AppointmentService.InsertedAppointmentID)
                    OnAppointmentInserted = Nothing
                End If
            End If
            ' If the save fails, the form stays open with no DialogResult set.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub SimpleButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonCancel.Click
        Me.Close()
    End Sub

    Private Sub SimpleButtonDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SimpleButtonDelete.Click
        ' The form closes only if m_IsDeleted is already True after DeleteAppointment returns.
        ' Then m_IsDeleted is set True whatever happened.
        controller.DeleteAppointment()
        If m_IsDeleted Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        End If
        m_IsDeleted = True
    End Sub

    Private Sub CheckEditPrivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEditPrivate.CheckedChanged
        ' Checking Private sets the controller flag, hides the customer controls, disables Free
        ' text and clears the banner. Unchecking shows the controls again before the flag is
        ' cleared.
        If Me.CheckEditPrivate.Checked Then
            controller.CustomIsPrivate = True
            Me.SetPrivateAppointmentProperties(False)
            HideInfoMessage()
        Else
            Me.SetPrivateAppointmentProperties(True)
            controller.CustomIsPrivate = False
        End If
    End Sub

    ''' <summary>
    ''' Mirrors SetPrivateAppointmentProperties: each one disables the other's checkbox while hiding
    ''' the public controls, so the form never lets Private and Free text be turned on together.
    ''' </summary>
    Private Sub SetFreeTextAppointmentProperties(ByVal pShowPublicControls As Boolean)
        If pShowPublicControls Then
            Me.ShowPublicAppointmentControls()
            Me.LayoutControlItemPrivate.Control.Enabled = True
        Else
            Me.HidePublicAppointmentControls()
            Me.LayoutControlItemPrivate.Control.Enabled = False
        End If

    End Sub


    Private Sub SetPrivateAppointmentProperties(ByVal pShowPublicControls As Boolean)
        If pShowPublicControls Then
            Me.ShowPublicAppointmentControls()
            Me.LayoutControlItemFreeTextAppointment.Control.Enabled = True
        Else
            Me.HidePublicAppointmentControls()
            Me.LayoutControlItemFreeTextAppointment.Control.Enabled = False
        End If
    End Sub

    Private Sub CustomerAppointmentEditForm_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        SearchableLookUpEditCustomer.Focus()
    End Sub

    Private Sub AppointmentResourcesEdit1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AppointmentResourcesEdit1.EditValueChanged
        ' Changes made while the form is hidden, such as during setup, do not recompute the visit
        ' address.
        If Not Visible Then Return

        If EmployeeRosterAppointmentStorage IsNot Nothing Then
            SetVisitAddress()
        End If
    End Sub

    Private Sub CustomerAppointmentEditForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' The context is disposed only if it is not already disposed, and the SMS service only if
        ' it exists.
        If m_Context IsNot Nothing AndAlso Not m_Context.IsDisposed Then
            m_Context.Dispose()
        End If
        If m_SmsService IsNot Nothing Then
            m_SmsService.Dispose()
        End If
    End Sub

    Private Sub CustomerAppointmentEditForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Detaching these handlers stops CustomerAndAnimalSearchHandler and
        ' InterScheduleCommunication from calling into this form after it closes.
        RemoveHandler CustomerAndAnimalSearchHandler.FillSubject, AddressOf FillSubject
        RemoveHandler InterScheduleCommunication.IsAppointmentDeleted, AddressOf SetIsDeletedProperty
    End Sub

    Private Sub CustomerAppointmentEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A new appointment gets a computed visit address. An existing one shows its stored
        ' location instead.
        If controller.IsNewAppointment Then
            SetVisitAddress()
        Else
            Me.ComboBoxEditVisitAddress.Text = controller.Location
        End If

        DisableControls()
        CheckIfCustomerIsReferred()
    End Sub

    Private Sub CheckEditFreeTextAppointment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckEditFreeTextAppointment.CheckedChanged
        ' The recurrence button is visible only for free-text appointments. The local flag and the
        ' controller flag are always set together.
        If Me.CheckEditFreeTextAppointment.Checked Then
            SetFreeTextAppointmentProperties(False)
            Me.SimpleButtonRecurrence.Visible = True
            m_IsFreeTextAppointment = True
            controller.CustomIsFreeText = True
        Else
            SetFreeTextAppointmentProperties(True)
            Me.SimpleButtonRecurrence.Visible = False
            m_IsFreeTextAppointment = False
            controller.CustomIsFreeText = False
        End If
    End Sub

    Private Sub TextEditCreatedBy_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextEditCreatedBy.KeyDown
        ' Every key press is suppressed, which makes these audit fields read-only for the
        ' keyboard.
        e.SuppressKeyPress = True
    End Sub

    Private Sub TextEditLastEditedBy_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextEditLastEditedBy.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub TextEditVisitRegistered_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextEditVisitRegistered.KeyDown
        e.SuppressKeyPress = True
    End Sub

    Private Sub AppointmentStatusEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles AppointmentStatusEdit1.EditValueChanged
        ' Every status change, from the user or from code, is passed on to
        ' UpdateAppointmentStatus.
        UpdateAppointmentStatus()
    End Sub

    Private Sub AppointmentStatusEdit1_QueryPopUp(sender As Object, e As CancelEventArgs) Handles AppointmentStatusEdit1.QueryPopUp
        ' The status dropdown never opens, so its value can only be changed from code.
        e.Cancel = True
    End Sub
End Class

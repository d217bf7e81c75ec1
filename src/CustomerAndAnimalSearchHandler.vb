Imports Torritix.Common.Bll
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports Torritix.Controls
Imports Torritix.Security
Imports Torritix.Utility
Imports DevExpress.XtraEditors

Public Class CustomerAndAnimalSearchHandler
    Implements IDisposable
    ''' <summary>
    ''' Long-lived context used for every lookup query of this handler. It is disposed in Dispose,
    ''' and methods that can still run from late control events check IsDisposed first and then do
    ''' nothing. New animals are saved through a separate short-lived context instead.
    ''' </summary>
    Private m_Context As New TorriTixDataContext
    Private WithEvents m_SearchableLookUpEditCustomer As MultiColumnGridLookupEditBase.SearchableGridLookUpEdit = Nothing
    Private WithEvents m_SearchableGridViewCustomer As SearchableGridView = Nothing
    Private WithEvents m_PopupContainerEditAnimal As DevExpress.XtraEditors.PopupContainerEdit = Nothing
    Private WithEvents m_PopupContainerControlAnimal As DevExpress.XtraEditors.PopupContainerControl = Nothing
    Private WithEvents m_ListViewAnimals As ListView = Nothing
    Private WithEvents m_SimpleButtonPopupOK As DevExpress.XtraEditors.SimpleButton = Nothing
    Private WithEvents m_SimpleButtonPopupCancel As DevExpress.XtraEditors.SimpleButton = Nothing
    ''' <summary>
    ''' Set while ProcessNewAnimal runs. The animal editor's Leave event can fire again when the
    ''' message boxes and the customer form take focus, and this flag stops it from starting a
    ''' second run.
    ''' </summary>
    Private m_ProcessingNewAnimal As Boolean = False
    Private m_ProcessingNewCustomer As Boolean = False
    ''' <summary>
    ''' Set for the span of StartSearch, so both Leave handlers skip their add-new prompts and
    ''' auto-selection while an external search or form has focus.
    ''' </summary>
    Private m_ProcessingSearch As Boolean = False
    Private m_ParentForm As Form
    ''' <summary>
    ''' The first checked animal, remembered by SetAnimalforCustomer so that the OK handler can
    ''' check it again after the customer change reloads the list.
    ''' </summary>
    Private m_SelectedAnimal As ShortAnimal
    ''' <summary>
    ''' Cleared only during the OK click, so that setting the customer from the chosen animal does
    ''' not reopen the animal popup in EditValueChanged.
    ''' </summary>
    Private m_ShowPopup As Boolean = True


    ''' <summary>
    ''' Shared events: every subscriber receives them, whichever handler instance raises them.
    ''' </summary>
    Public Shared Event FillSubject()
    Public Shared Event ClearControls()
    ''' <summary>
    ''' Zero means no customer is chosen. In that state the animal editor searches by name across
    ''' all customers, and the list keeps at most one check.
    ''' </summary>
    Public Property CustomerID As Integer
    Private m_BindingSourceCustomers As New BindingSource
    ''' <summary>
    ''' True only while LoadCustomer sets the edit value, so EditValueChanging does not treat that
    ''' change as typed search text.
    ''' </summary>
    Private m_CustomerSelected As Boolean
    ''' <summary>
    ''' The last text typed into the customer lookup while results were shown. ProcessNewCustomer
    ''' offers it as the name of a new customer and then clears it.
    ''' </summary>
    Private m_CustomerLookUpText As String
    ''' <summary>
    ''' When False, choosing a customer neither checks a lone animal nor opens the popup for
    ''' several.
    ''' </summary>
    Public m_IsNew As Boolean = True

    Public Sub New(ByVal pLookUpEditCustomer As MultiColumnGridLookupEditBase.SearchableGridLookUpEdit,
                   ByVal pGridViewCustomer As SearchableGridView,
                   ByVal pPopupContainerEditAnimal As DevExpress.XtraEditors.PopupContainerEdit,
                   ByVal pPopupContainerControlAnimal As DevExpress.XtraEditors.PopupContainerControl,
                   ByVal pListViewAnimals As ListView,
                   ByVal pSimpleButtonPopupOK As DevExpress.XtraEditors.SimpleButton,
                   ByVal pSimpleButtonPopupCancel As DevExpress.XtraEditors.SimpleButton,
                   ByVal pParentForm As Form)
        m_SearchableLookUpEditCustomer = pLookUpEditCustomer
        m_SearchableGridViewCustomer = pGridViewCustomer
        m_PopupContainerEditAnimal = pPopupContainerEditAnimal
        m_PopupContainerControlAnimal = pPopupContainerControlAnimal
        m_ListViewAnimals = pListViewAnimals
        m_SimpleButtonPopupOK = pSimpleButtonPopupOK
        m_SimpleButtonPopupCancel = pSimpleButtonPopupCancel
        m_ParentForm = pParentForm
        ' The list view is moved into the popup container here, and the container becomes the
        ' editor's popup, so the list is what opens from the animal editor.
        m_PopupContainerControlAnimal.Controls.Add(m_ListViewAnimals)
        m_PopupContainerEditAnimal.Properties.PopupControl = m_PopupContainerControlAnimal
        ' Starts bound to an empty binding source, which EditValueChanging fills once three
        ' characters are typed.
        m_SearchableLookUpEditCustomer.Properties.DataSource = m_BindingSourceCustomers
        AddSearchButtonToLookups()
        SetCustomerLookUpProperties()


    End Sub

    ''' <summary>
    ''' Lets outside code raise the shared FillSubject event, because an event can only be raised
    ''' from inside its declaring class.
    ''' </summary>
    Public Shared Sub FillSubjectHandler()
        RaiseEvent FillSubject()
    End Sub
    ''' <summary>
    ''' Set the search button on customer lookup and animal popupedit.
    ''' </summary>
    Public Sub AddSearchButtonToLookups()
        Dim searchButtonCustomer As New DevExpress.XtraEditors.Controls.EditorButton
        ' StartSearch treats Glyph buttons as search and Close-kind buttons as add/edit, then
        ' tells customer from animal by the Tag strings set below. Changing a Tag here needs the
        ' same change there.
        searchButtonCustomer.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph
        searchButtonCustomer.Image = My.Resources.Fglas
        Dim addButtonCustomer As New DevExpress.XtraEditors.Controls.EditorButton
        addButtonCustomer.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Close
        If Not m_SearchableLookUpEditCustomer Is Nothing Then
            searchButtonCustomer.Tag = "CustomerSearch"
            addButtonCustomer.Tag = "CustomerAdd"
            m_SearchableLookUpEditCustomer.Tag = "Customer"

            m_SearchableLookUpEditCustomer.Properties.Buttons.Add(searchButtonCustomer)
            m_SearchableLookUpEditCustomer.Properties.Buttons.Add(addButtonCustomer)

        End If

        Dim searchButtonAnimal As New DevExpress.XtraEditors.Controls.EditorButton
        searchButtonAnimal.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph
        searchButtonAnimal.Image = My.Resources.Fglas
        Dim addButtonAnimal As New DevExpress.XtraEditors.Controls.EditorButton
        addButtonAnimal.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Close
        If Not m_PopupContainerEditAnimal Is Nothing Then
            searchButtonAnimal.Tag = "AnimalSearch"
            addButtonAnimal.Tag = "AnimalAdd"
            m_PopupContainerEditAnimal.Tag = "Animal"
            m_PopupContainerEditAnimal.Properties.Buttons.Add(searchButtonAnimal)
            m_PopupContainerEditAnimal.Properties.Buttons.Add(addButtonAnimal)
        End If
    End Sub

    Public Sub InitAnimalCombo()
        If m_Context.IsDisposed Then
            Exit Sub
        End If
        ' Lists every animal of the current CustomerID without the customer column. It clears the
        ' items but not the editor text.
        m_ListViewAnimals.Items.Clear()
        Dim animals As List(Of ShortAnimal) = m_Context.AnimalRepository.Instance.GetAnimalsLookupList(CustomerID)
        CreateListviewColumns(False)
        For Each animal As ShortAnimal In animals
            m_ListViewAnimals.Items.Add(MaterilizeShortAnimal(animal, False))
        Next
    End Sub

    ''' <summary>
    ''' Builds one row. The item's own text stays empty under the 20-pixel checkbox column.
    ''' Sub-items follow in the same order, and under the same country and customer-column
    ''' conditions, as CreateListviewColumns, which keeps each value under its header. The
    ''' ShortAnimal is kept in Tag, which the rest of the class reads back.
    ''' </summary>
    Private Function MaterilizeShortAnimal(ByVal pAnimal As ShortAnimal, ByVal pShowCustomerColumn As Boolean) As ListViewItem
        Dim lvi As New ListViewItem
        If Torritix.AppConfig.Settings.Enterprise.CountryCode = "se" Then lvi.SubItems.Add(pAnimal.AnimalRegistrationNo)
        lvi.SubItems.Add(pAnimal.col_Name)
        lvi.SubItems.Add(pAnimal.Breed)
        lvi.SubItems.Add(pAnimal.Species)
        If pShowCustomerColumn = True Then lvi.SubItems.Add(pAnimal.col_CustomerName)
        lvi.Tag = pAnimal
        Return lvi
    End Function

    ''' <summary>
    ''' Rebuilds the columns for one of two layouts and sizes the popup to fit them.
    ''' </summary>
    Private Sub CreateListviewColumns(ByVal pShowCustomerColumn As Boolean)
        Dim listviewWidth As Integer = 0
        m_ListViewAnimals.Columns.Clear()
        m_ListViewAnimals.View = View.Details
        m_ListViewAnimals.FullRowSelect = True
        m_ListViewAnimals.CheckBoxes = True
        m_ListViewAnimals.Columns.Add("", 20, HorizontalAlignment.Left)
        If Torritix.AppConfig.Settings.Enterprise.CountryCode = "se" Then m_ListViewAnimals.Columns.Add(My.Resources.AnimalRegNo, 50, HorizontalAlignment.Left)
        m_ListViewAnimals.Columns.Add(StringsRes.Name, 100, HorizontalAlignment.Left)
        m_ListViewAnimals.Columns.Add(StringsRes.Breed, 120, HorizontalAlignment.Left)
        m_ListViewAnimals.Columns.Add(StringsRes.Species, 100, HorizontalAlignment.Left)
        If pShowCustomerColumn Then m_ListViewAnimals.Columns.Add(StringsRes.Customer, 140, HorizontalAlignment.Left)
        For Each column As ColumnHeader In m_ListViewAnimals.Columns
            listviewWidth += column.Width
        Next
        ' The popup width is the column total plus 30. Without the registration and customer
        ' columns, 20+100+120+100 = 340 gives 370; with both columns, 530 gives 560.
        m_PopupContainerControlAnimal.Width = listviewWidth + 30
    End Sub

    ''' <summary>
    ''' Leaving the animal editor treats typed names as possible new animals, except while
    ''' ProcessNewAnimal is already running or a search is in progress.
    ''' </summary>
    Private Sub PopupContainerEditAnimal_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles m_PopupContainerEditAnimal.Leave
        If m_ProcessingNewAnimal = False And m_ProcessingSearch = False Then ProcessNewAnimal()
    End Sub

    Private Sub SetCustomerLookUpProperties()
        With m_SearchableLookUpEditCustomer.Properties
            ' BeginUpdate is paired with EndUpdate in Finally, so the editor leaves update mode
            ' even if a column setup throws.
            .BeginUpdate()
            Try
                ' These field names must match the bound customer objects. ValueMember col_ID
                ' makes a picked row's EditValue an Integer, which is what EditValueChanged and
                ' StartSearch test for.
                Dim columnCustomer As DevExpress.XtraGrid.Columns.GridColumn = .View.Columns.AddField("col_Customer")
                columnCustomer.VisibleIndex = 0
                columnCustomer.Width = 150
                columnCustomer.Caption = GlossaryRes.Name
                columnCustomer.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                columnCustomer.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending
                Dim columnAddress As DevExpress.XtraGrid.Columns.GridColumn = .View.Columns.AddField("col_Address")
                columnAddress.VisibleIndex = 1
                columnAddress.Width = 150
                columnAddress.Caption = GlossaryRes.Address
                columnAddress.SortMode = DevExpress.XtraGrid.ColumnSortMode.Custom
                Dim columnBirthDate As DevExpress.XtraGrid.Columns.GridColumn = .View.Columns.AddField("col_BirthDate")
                columnBirthDate.VisibleIndex = 2
                columnBirthDate.Width = 80
                columnBirthDate.Caption = GlossaryRes.DateOfBirth
                ' The width fits the three columns (150+150+80) plus the width of a vertical
                ' scrollbar.
                .PopupFormSize = New Drawing.Size(384 + System.Windows.Forms.SystemInformation.VerticalScrollBarWidth, 200)
                .ValueMember = "col_ID"
                .DisplayMember = "col_Customer"
                .ShowFooter = True
            Finally
                .EndUpdate()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Blocks the dropdown while nothing is loaded and fewer than three characters are typed, so an
    ''' empty list never opens.
    ''' </summary>
    Private Sub LookUpEditCustomer_QueryPopUp(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles m_SearchableLookUpEditCustomer.QueryPopUp
        If m_BindingSourceCustomers.DataSource Is Nothing Then
            If m_SearchableLookUpEditCustomer.AutoSearchText.Length < 3 Then
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub LookUpEditCustomer_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles m_SearchableLookUpEditCustomer.EditValueChanging
        ' Integer new values are selections from the list, and LoadCustomer sets
        ' m_CustomerSelected; only other changes count as typing.
        If m_CustomerSelected = False And Not TypeOf e.NewValue Is Integer Then
            Dim lookupText As String = m_SearchableLookUpEditCustomer.AutoSearchText
            ' Matching customers are queried once, the first time the text reaches three
            ' characters (for example "and"). Further typing does not query again until the text
            ' drops under three characters and the source is reset to Nothing.
            If m_BindingSourceCustomers.DataSource Is Nothing Then
                If lookupText.Length > 2 Then
                    m_BindingSourceCustomers.DataSource = m_Context.CustomerRepository.Instance.GetCustomersBySearchText(lookupText.Trim).ToList
                Else
                    ' Puts the binding source back as the data source, because LoadCustomer
                    ' replaces it with a plain list.
                    m_SearchableLookUpEditCustomer.Properties.DataSource = m_BindingSourceCustomers
                End If
            ElseIf Not m_BindingSourceCustomers.DataSource Is Nothing And lookupText.Trim.Length < 3 Then
                ' Below three characters the results are discarded and the dropdown closes, so the
                ' next qualifying text triggers a fresh query.
                m_BindingSourceCustomers.DataSource = Nothing
                m_SearchableLookUpEditCustomer.ClosePopup()
            ElseIf Not m_BindingSourceCustomers.DataSource Is Nothing Then
                ' While results are shown, the typed text is kept for ProcessNewCustomer.
                m_CustomerLookUpText = m_SearchableLookUpEditCustomer.AutoSearchText
            End If
        End If
    End Sub

    Private Sub LookUpEditCustomer_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_SearchableLookUpEditCustomer.EditValueChanged
        If m_Context.IsDisposed Then
            Exit Sub
        End If
        ' Only an Integer edit value is a chosen customer ID; text or Nothing leaves the animal
        ' state untouched.
        If TypeOf m_SearchableLookUpEditCustomer.EditValue Is Integer Then
            CustomerID = m_SearchableLookUpEditCustomer.EditValue
            If Not m_SearchableLookUpEditCustomer.Properties.DataSource Is Nothing Then
                If TypeOf m_SearchableLookUpEditCustomer.Properties.DataSource Is BindingSource Then
                    ' An empty binding source means the chosen ID did not come from the search
                    ' results, so LoadCustomer loads that single customer into the lookup.
                    If CType(m_SearchableLookUpEditCustomer.Properties.DataSource, BindingSource).Count = 0 Then
                        LoadCustomer(CustomerID)
                    End If
                End If
            End If
            ' Reloads the new customer's animals and clears the previous animal text before
            ' auto-selection.
            InitAnimalCombo()
            m_PopupContainerEditAnimal.EditValue = Nothing
            SetCustomerPid()
            If m_IsNew Then
                ' A single animal is checked and named in the editor at once. With several, the
                ' popup opens for a choice, unless the OK handler has set m_ShowPopup to False.
                If m_ListViewAnimals.Items.Count = 1 Then
                    For Each item As ListViewItem In m_ListViewAnimals.Items
                        item.Checked = True
                    Next
                    m_PopupContainerEditAnimal.EditValue = CType(m_ListViewAnimals.Items(0).Tag, ShortAnimal).col_Name
                    RaiseEvent FillSubject()
                ElseIf m_ListViewAnimals.Items.Count > 1 Then
                    If m_ShowPopup Then
                        If Not m_PopupContainerEditAnimal.IsPopupOpen() Then
                            m_PopupContainerEditAnimal.ShowPopup()
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub SetCustomerPid()
        ' Searches the parent form recursively for a control named ButtonEditPID. If there is no
        ' such control, or the customer is not found, nothing changes.
        Dim funct As Control = m_ParentForm.Controls.Find("ButtonEditPID", True).FirstOrDefault
        If funct IsNot Nothing Then
            Dim customer As tbl_Customer = m_Context.CustomerRepository.Instance.GetCustomerByID(CustomerID).FirstOrDefault
            If customer IsNot Nothing Then funct.Text = customer.col_PersonalNumber
        End If
    End Sub

    ''' <summary>
    ''' Confirms the popup in order: close it, derive the customer from the checked animal, select
    ''' that customer, then check the remembered animal again after the customer change reloads the
    ''' list. Last, it updates the text fields and raises FillSubject.
    ''' </summary>
    Private Sub SimpleButtonPopupOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_SimpleButtonPopupOK.Click
        m_ShowPopup = False
        Dim clkdButton As Control = sender
        Try
            ' The button must sit directly in the PopupContainerControl, whose OwnerEdit is the
            ' editor to close; with any other parent this cast throws.
            CType(CType(clkdButton.Parent, DevExpress.XtraEditors.PopupContainerControl).OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).ClosePopup()
            Dim customer As CustomerCompact = SetAnimalforCustomer()
            If customer IsNot Nothing Then
                ' The single customer object becomes the binding source's only item so that the
                ' lookup can display it. Setting EditValue then runs EditValueChanged, which
                ' reloads the animal list and clears its checks.
                m_BindingSourceCustomers.DataSource = customer
                m_SearchableLookUpEditCustomer.EditValue = customer.col_ID
            End If
            If Not m_SelectedAnimal Is Nothing Then
                For Each item As ListViewItem In m_ListViewAnimals.Items
                    If CType(item.Tag, ShortAnimal).col_ID = m_SelectedAnimal.col_ID Then item.Checked = True
                Next
            End If
            SetAnimalLookUpText()
            SetCustomerPid()
            RaiseEvent FillSubject()
        Finally
            ' Restored in Finally, so later customer changes open the popup again even if the
            ' steps above throw.
            m_ShowPopup = True
        End Try
    End Sub

    ''' <summary>
    ''' Joins the checked animal names with "; " and removes the trailing separator. For example,
    ''' "Rex; Bo; " trims to length 8, and Remove(7, 2) drops "; " to leave "Rex; Bo". With nothing
    ''' checked, the text is left as it was.
    ''' </summary>
    Public Sub SetAnimalLookUpText()
        Dim selectedAnimals As String = ""
        For Each item As ListViewItem In m_ListViewAnimals.Items
            If item.Checked Then selectedAnimals &= CType(item.Tag, ShortAnimal).col_Name & "; "
        Next
        If Not selectedAnimals.Equals(String.Empty) Then m_PopupContainerEditAnimal.Text = selectedAnimals.Remove(selectedAnimals.TrimEnd.Length - 1, 2)
    End Sub

    ''' <summary>
    ''' Cancel restores the editor's previous value through CancelPopup, but still rewrites the text
    ''' from the current checks and raises FillSubject.
    ''' </summary>
    Private Sub SimpleButtonPopupCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_SimpleButtonPopupCancel.Click
        Dim clkdButton As Control = sender
        CType(CType(clkdButton.Parent, DevExpress.XtraEditors.PopupContainerControl).OwnerEdit, DevExpress.XtraEditors.PopupBaseEdit).CancelPopup()
        SetAnimalLookUpText()
        RaiseEvent FillSubject()
    End Sub

    ''' <summary>
    ''' Gets the animal selected by the user and returns the corresponding customer.
    ''' </summary>
    Public Function SetAnimalforCustomer() As CustomerCompact
        ' No checks, a chosen customer and text in the editor mean the text names animals that are
        ' not in the list. Those names go to ProcessNewAnimal, and no customer is returned.
        If m_ListViewAnimals.CheckedItems.Count < 1 And Not CustomerID = 0 And Not m_PopupContainerEditAnimal.EditValue Is "" Then
            m_SelectedAnimal = Nothing
            ProcessNewAnimal()
            Return Nothing
        ElseIf m_ListViewAnimals.CheckedItems.Count > 0 Then
            ' Only the first checked animal decides the customer; with no customer chosen,
            ' ItemCheck keeps at most one animal checked.
            m_SelectedAnimal = CType(m_ListViewAnimals.CheckedItems(0).Tag, ShortAnimal)
            Return m_Context.CustomerRepository.Instance.GetCustomerByAnimalID(CType(m_ListViewAnimals.CheckedItems(0).Tag, ShortAnimal).col_ID)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Restore the animal selection after adding new animal. This is because the customer animal list is reloaded after a new animal is added.
    ''' </summary>
    Private Sub RestoreAnimalSelection()
        ' Names are split on ";", trimmed and matched case-insensitively against the reloaded
        ' list, so "rex; Bo" checks Rex and Bo again. This method only adds checks and never
        ' clears them.
        If m_PopupContainerEditAnimal.EditValue Is Nothing OrElse m_PopupContainerEditAnimal.EditValue.Equals(String.Empty) Then Return
        Dim oldSelections As String = m_PopupContainerEditAnimal.EditValue
        Dim tmpList() As String = oldSelections.Split(";")
        Dim selectedAnimalNames As List(Of String) = Array.ConvertAll(tmpList, Function(p) p.Trim).ToList
        For Each item As ListViewItem In m_ListViewAnimals.Items
            If selectedAnimalNames.FirstOrDefault(Function(n) n.ToLower = CType(item.Tag, ShortAnimal).col_Name.ToLower) IsNot Nothing Then item.Checked = True
        Next
    End Sub
    ''' <summary>
    ''' Adds a new animal if needed.
    ''' </summary>
    Public Sub ProcessNewAnimal()
        ' The flag is set first and cleared in Finally, which covers every early Exit Sub below.
        m_ProcessingNewAnimal = True
        Try
            Dim newAnimals As New List(Of ShortAnimal)
            Dim showNew As Boolean = True
            Dim animalNames As String = String.Empty
            If Not m_PopupContainerEditAnimal.EditValue Is Nothing Then
                ' Nothing happens for empty text or when no customer is chosen, because a new
                ' animal needs an owner.
                If CType(m_PopupContainerEditAnimal.EditValue, String) = String.Empty Or CustomerID = 0 Then Exit Sub
                animalNames = CType(m_PopupContainerEditAnimal.EditValue, String)
            Else
                Exit Sub
            End If
            Dim newAnimalsList As List(Of String) = Nothing
            Dim separator As Char = ";"
            ' Names are separated by semicolons; commas are used only when no semicolon appears.
            ' So "Rex, Bo" becomes ["Rex", "Bo"], but "Rex; Bo, Jr" becomes ["Rex", "Bo, Jr"].
            If animalNames.IndexOf(";") = -1 AndAlso animalNames.IndexOf(",") > -1 Then separator = ","
            Dim tmpAnimals() As String = animalNames.Split(separator)
            newAnimalsList = Array.ConvertAll(tmpAnimals, Function(p) p.Trim).ToList
            For Each animal In newAnimalsList
                ' A single name over 50 characters aborts the whole batch with an error, and
                ' nothing is inserted.
                If animal.Trim.Length > 50 Then
                    XtraMessageBox.Show(String.Format(ErrorsRes.ValueTooLongWithFieldNameAndMaxLengthParameters, animal.Trim, 50), My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            Next
            ' Drops typed names that already exist for the customer, compared in lowercase. If the
            ' whole text equals an existing name, nothing is added at all. Each existing animal
            ' removes at most one matching typed entry.
            For Each item In m_ListViewAnimals.Items
                Dim studAnimalName As String = CType(CType(item, ListViewItem).Tag, ShortAnimal).col_Name.ToLower.Trim
                If studAnimalName = animalNames.ToLower Then Exit Sub
                If Not newAnimalsList.FirstOrDefault(Function(n) n.ToLower = studAnimalName) Is Nothing Then newAnimalsList.RemoveAt(newAnimalsList.IndexOf(newAnimalsList.FirstOrDefault(Function(n) n.ToLower = studAnimalName)))
            Next
            ' Every typed name already exists, so there is nothing to add.
            If newAnimalsList.Count = 0 Then Exit Sub
            If XtraMessageBox.Show(String.Format(StringsRes.AddToList & vbCrLf & vbCrLf & StringsRes.InactiveAnimalNote, String.Join(",", newAnimalsList.ToArray)), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim insertCount As Integer = 0
                ' A separate context handles the inserts. Each new animal gets the active status
                ' from that same context, the current customer, the capitalized name and the
                ' current user.
                Using context As New TorriTixDataContext
                    For Each new_name As String In newAnimalsList
                        Dim animal As New tbl_Animal With {.tbl_AnimalStatus = context.tbl_AnimalStatus.Where(Function(s) s.col_StatusTypeEnumID.Value = TorriTixDataContext.AnimalStatusTypeEnum.active).FirstOrDefault,
                                              .col_CustomerID = CustomerID,
                                              .col_Name = new_name.Capitalize,
                                              .col_UserID = User.UserId}
                        context.tbl_Animals.InsertOnSubmit(animal)
                        insertCount += 1
                    Next
                    If insertCount > 0 Then
                        Try
                            ' After the save, the customer form opens modally on this customer.
                            ' Then the list is reloaded and the typed names are checked again, so
                            ' the new animals appear selected.
                            context.SubmitChanges()
                            Using f As Form = Torritix.Interop.Interfaces.Main.GetCustomerForm
                                CType(f, Torritix.Common.Bll.IPVForm).GotoRec(CustomerID)
                                DirectCast(f, Torritix.Journal.BaseForm).ShowDialog()
                            End Using
                            InitAnimalCombo()
                            RestoreAnimalSelection()
                            RaiseEvent FillSubject()
                        Catch ex As Exception
                            XtraMessageBox.Show(ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End Using
            Else
                ' Declining clears the typed names from the editor.
                m_PopupContainerEditAnimal.Text = String.Empty
                m_PopupContainerEditAnimal.EditValue = Nothing
            End If
        Finally
            m_ProcessingNewAnimal = False
        End Try
    End Sub

    ''' <summary>
    ''' Offers to create a customer from the text typed into the lookup. Nothing happens when no
    ''' text was remembered or a customer is already chosen.
    ''' </summary>
    Public Sub ProcessNewCustomer()
        m_ProcessingNewCustomer = True
        Try
            If m_CustomerLookUpText = String.Empty Or CustomerID <> 0 Then Exit Sub
            If XtraMessageBox.Show(String.Format(StringsRes.AddToList, m_CustomerLookUpText), My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                LoadCustomerForm(False)
            End If
        Finally
            ' The remembered text is cleared whatever the answer, so the offer is made once per
            ' typed text.
            m_CustomerLookUpText = String.Empty
            m_ProcessingNewCustomer = False
        End Try
    End Sub

    ''' <summary>
    ''' Escape clears the text, and the arrow keys move focus into the list. With a customer chosen,
    ''' other keys do nothing; with no customer, each key rebuilds the list from a name search
    ''' across all customers.
    ''' </summary>
    Private Sub PopupContainerEditAnimal_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_PopupContainerEditAnimal.KeyUp
        Dim editBoxText As String = CType(CType(sender, DevExpress.XtraEditors.PopupContainerEdit), DevExpress.XtraEditors.TextEdit).Text
        If e.KeyCode = Keys.Escape Then
            m_PopupContainerEditAnimal.Text = String.Empty
        ElseIf e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
            m_ListViewAnimals.Focus()
        ElseIf Not CustomerID = 0 Then
            Exit Sub
        Else
            m_ListViewAnimals.Items.Clear()
            ' Under three characters the list stays empty and the popup closes.
            If editBoxText = "" Or editBoxText.Length < 3 Then
                If m_PopupContainerEditAnimal.IsPopupOpen Then m_PopupContainerEditAnimal.ClosePopup()
            Else
                Dim animals As IEnumerable(Of ShortAnimal) = m_Context.AnimalRepository.Instance.GetAnimalsByName(editBoxText).Select(Function(a) (a))
                ' Search results show the customer column, because they can belong to different
                ' customers.
                CreateListviewColumns(True)
                For Each animal In animals
                    m_ListViewAnimals.Items.Add(MaterilizeShortAnimal(animal, True))
                Next
                If animals.Count > 0 And Not m_PopupContainerEditAnimal.IsPopupOpen Then
                    m_PopupContainerEditAnimal.ShowPopup()
                    m_ListViewAnimals.MultiSelect = False
                End If
                ' Focus and the typed text are put back in the editor after the popup opens, so
                ' typing can go on.
                m_PopupContainerEditAnimal.Focus()
                m_PopupContainerEditAnimal.Text = editBoxText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the buttons of both editors. m_ProcessingSearch keeps the Leave handlers quiet while
    ''' dialogs have focus, and the Finally block resets the cursor and the flag even when a dialog
    ''' throws.
    ''' </summary>
    Private Sub StartSearch(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles m_PopupContainerEditAnimal.ButtonClick, m_SearchableLookUpEditCustomer.ButtonClick
        m_ParentForm.Cursor = Cursors.WaitCursor
        m_ProcessingSearch = True
        Try
            Select Case e.Button.Kind
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph
                    If e.Button.Tag.ToString = "AnimalSearch" Then
                        Torritix.Interop.Interfaces.Main.SearchInitiate(m_PopupContainerEditAnimal.Text, m_PopupContainerEditAnimal)
                    ElseIf e.Button.Tag.ToString = "CustomerSearch" Then
                        Torritix.Interop.Interfaces.Main.SearchInitiate(m_SearchableLookUpEditCustomer.Text, m_SearchableLookUpEditCustomer)
                        If TypeOf (m_SearchableLookUpEditCustomer.EditValue) Is Int32 Then m_SearchableLookUpEditCustomer.Focus() 'mouse click shows on textbox bug
                    End If
                Case DevExpress.XtraEditors.Controls.ButtonPredefines.Close
                    If e.Button.Tag.ToString = "CustomerAdd" Then
                        ' For a chosen customer, the add button opens that customer's form for
                        ' editing. It then reloads the animals and checks the typed names again,
                        ' since animals may have been added in the form.
                        If TypeOf (m_SearchableLookUpEditCustomer.EditValue) Is Int32 Then
                            LoadCustomerForm(True)
                            InitAnimalCombo()
                            RestoreAnimalSelection()
                            m_SearchableLookUpEditCustomer.Focus()
                        Else
                            ' With no customer chosen, the typed text is passed on as the name of
                            ' a new customer.
                            If Not String.IsNullOrEmpty(m_SearchableLookUpEditCustomer.Text) Then
                                m_CustomerLookUpText = m_SearchableLookUpEditCustomer.Text
                                LoadCustomerForm(False)
                            End If
                        End If
                    ElseIf e.Button.Tag.ToString = "AnimalAdd" Then
                        LoadAnimalForm(GetSelectedAnimalId)
                    End If
            End Select
        Finally
            ' With no customer chosen, the remembered lookup text is discarded so that
            ' ProcessNewCustomer does not offer it again.
            If CustomerID = 0 Then m_CustomerLookUpText = String.Empty
            m_ParentForm.Cursor = Cursors.Default
            m_ProcessingSearch = False
        End Try
    End Sub

    ''' <summary>
    ''' True edits the chosen customer. False opens the form in add mode, prefilled with
    ''' m_CustomerLookUpText, then takes the new record's ID into CustomerID and loads that customer
    ''' when the ID is not zero.
    ''' </summary>
    Private Sub LoadCustomerForm(ByVal pEditCustomer As Boolean)
        If pEditCustomer Then
            If Not TypeOf (m_SearchableLookUpEditCustomer.EditValue) Is Integer Then Exit Sub
            Using f As Form = Torritix.Interop.Interfaces.Main.GetCustomerForm
                CType(f, Torritix.Common.Bll.IPVForm).GotoRec(CType(m_SearchableLookUpEditCustomer.EditValue, Int32))
                CType(f, Torritix.Journal.BaseForm).ShowDialog(m_ParentForm)
            End Using
        Else
            Using f As Form = Torritix.Interop.Interfaces.Main.GetCustomerForm(Nothing, "AddContact", m_CustomerLookUpText)
                CType(f, Torritix.Journal.BaseForm).ShowDialog(m_ParentForm)
                CustomerID = CType(f, Torritix.Common.Bll.IPVForm).GetID
            End Using
            If CustomerID <> 0 Then LoadCustomer(CustomerID)
        End If
    End Sub

    ''' <summary>
    ''' -1 from GetSelectedAnimalId means that not exactly one animal is checked, so no form opens.
    ''' After the form closes, the animal is loaded again to pick up any edits.
    ''' </summary>
    Private Sub LoadAnimalForm(ByVal pAnimalId As Integer)
        If pAnimalId = -1 Then Exit Sub
        Using f As Form = Torritix.Interop.Interfaces.Main.GetAnimalForm(Nothing, pAnimalId)
            CType(f, Torritix.Journal.BaseForm).ShowDialog(m_ParentForm)
        End Using
        LoadAnimal(pAnimalId)
    End Sub

    Public Sub LoadCustomer(ByVal pCustomerId As Integer)
        If m_Context.IsDisposed Then
            Exit Sub
        End If
        m_CustomerSelected = True
        Try
            ' The value is cleared first, so setting the ID below is a change from Nothing and
            ' runs EditValueChanged, which loads that customer's animals.
            m_SearchableLookUpEditCustomer.EditValue = Nothing
            Dim customers As List(Of tbl_Customer) = m_Context.CustomerRepository.Instance.GetCustomerByID(pCustomerId)
            ' The lookup's source is replaced by a list holding only this customer, which detaches
            ' the search binding source until EditValueChanging assigns it again.
            m_SearchableLookUpEditCustomer.Properties.DataSource = customers
            m_SearchableLookUpEditCustomer.EditValue = pCustomerId
            Dim overdue As Decimal = m_Context.tbl_Customers.Where(Function(c) c.col_ID = pCustomerId).Select(Function(c) c.AmountOverdue).FirstOrDefault
            ' An overdue amount above 0.01 raises a warning alert shown with two decimals, so
            ' 125.5 appears as "125.50".
            If overdue > 0.01 Then
                Torritix.Interop.Interfaces.Main.ShowAlert(StringsRes.BillOverdueAmount & ": " & overdue.ToString("F2"), iMDIParent.AlertTypeEnums.Warning, GetType(Economics.AccountsReceivablesOverdue), pCustomerId)
            End If
        Finally
            m_CustomerSelected = False
        End Try
    End Sub

    ''' <summary>
    ''' Selects an animal's owner and checks that animal. For an unknown animal, the list is
    ''' reloaded for the current customer and the editor is cleared.
    ''' </summary>
    Public Sub LoadAnimal(ByVal pAnimalId As Integer)
        If m_Context.IsDisposed Then Exit Sub
        Dim customer As CustomerCompact = m_Context.CustomerRepository.Instance.GetCustomerByAnimalID(pAnimalId)
        If customer Is Nothing Then
            InitAnimalCombo()
            m_PopupContainerEditAnimal.EditValue = Nothing
        Else
            LoadCustomer(customer.col_ID)
            ' The list is rebuilt here, after LoadCustomer, so that the given animal can be
            ' checked; this replaces any auto-selection made by EditValueChanged.
            Dim animals As List(Of ShortAnimal) = m_Context.AnimalRepository.Instance.GetAnimalsLookupList(customer.col_ID)
            CreateListviewColumns(False)
            m_ListViewAnimals.Items.Clear()
            For Each animal In animals
                m_ListViewAnimals.Items.Add(MaterilizeShortAnimal(animal, False))
            Next
            For Each item As ListViewItem In m_ListViewAnimals.Items
                If CType(item.Tag, ShortAnimal).col_ID = pAnimalId Then item.Checked = True
            Next
            SetAnimalLookUpText()
            RaiseEvent FillSubject()
            m_PopupContainerEditAnimal.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Used to set data and the listview from a list of animal ids.
    ''' </summary>
    ''' <remarks>
    ''' The customerid property is set to the selected animals customer.
    ''' This is technically not correct, but if there are animals belonging to several customers the property is set to the customer of the first.
    ''' </remarks>
    Public Sub LoadAnimals(ByVal pAnimalIds As List(Of Integer))
        ' Rebuilds the list for the owner of the first ID and checks each listed ID that appears
        ' in it; IDs of other customers' animals are simply not found. An empty ID list, or an
        ' unknown first animal, leaves the list empty. Unlike LoadAnimal, this neither raises
        ' FillSubject nor touches the customer lookup.
        m_ListViewAnimals.Items.Clear()
        If pAnimalIds.Count < 1 Then Exit Sub
        Dim customer As CustomerCompact = m_Context.CustomerRepository.Instance.GetCustomerByAnimalID(pAnimalIds.Item(0))
        If customer Is Nothing Then Exit Sub
        CustomerID = customer.col_ID
        Dim animals As List(Of ShortAnimal) = m_Context.AnimalRepository.Instance.GetAnimalsLookupList(CustomerID)
        CreateListviewColumns(False)
        For Each animal In animals
            m_ListViewAnimals.Items.Add(MaterilizeShortAnimal(animal, False))
        Next
        For Each item As ListViewItem In m_ListViewAnimals.Items
            For Each id In pAnimalIds
                If CType(item.Tag, ShortAnimal).col_ID = id Then item.Checked = True
            Next
        Next
        SetAnimalLookUpText()
    End Sub

    ''' <summary>
    ''' Leaving the customer lookup first offers a new customer for unmatched text. Then, if the
    ''' animal editor is empty, it checks a lone animal or opens the popup for several. Unlike
    ''' EditValueChanged, this ignores m_IsNew and m_ShowPopup.
    ''' </summary>
    Private Sub LookUpEditCustomer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_SearchableLookUpEditCustomer.Leave
        If m_ProcessingNewCustomer = False And m_ProcessingSearch = False Then ProcessNewCustomer()
        If m_ProcessingSearch = False And m_PopupContainerEditAnimal.Text = String.Empty Then
            If m_ListViewAnimals.Items.Count = 1 Then
                For Each item As ListViewItem In m_ListViewAnimals.Items
                    item.Checked = True
                Next
                m_PopupContainerEditAnimal.EditValue = CType(m_ListViewAnimals.Items(0).Tag, ShortAnimal).col_Name
                RaiseEvent FillSubject()
            ElseIf m_ListViewAnimals.Items.Count > 1 Then
                If Not m_PopupContainerEditAnimal.IsPopupOpen() Then
                    m_PopupContainerEditAnimal.ShowPopup()
                End If
                m_PopupContainerEditAnimal.Focus()
            End If
        End If
    End Sub

    Private Sub PopupContainerEditAnimal_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_PopupContainerEditAnimal.EditValueChanged
        ' An Integer value in the animal editor is read as an animal ID, which loads that animal
        ' together with its owner.
        If TypeOf (m_PopupContainerEditAnimal.EditValue) Is Integer Then
            LoadAnimal(CType(m_PopupContainerEditAnimal.EditValue, Integer))
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck runs before the clicked item's state changes. With no customer chosen, the earlier
    ''' check is removed first, so at most one animal stays checked across customers.
    ''' </summary>
    Private Sub ListViewAnimals_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles m_ListViewAnimals.ItemCheck
        If CustomerID = 0 Then
            If m_ListViewAnimals.CheckedItems.Count > 0 Then
                m_ListViewAnimals.CheckedItems.Item(0).Checked = False
            End If
        End If
    End Sub

    Private Sub LookUpEditCustomer_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles m_SearchableLookUpEditCustomer.KeyUp
        ' Deleting the last character raises the shared ClearControls event and forgets the
        ' remembered text. Enter with a value calls ProcessNewCustomer, which acts only when no
        ' customer is chosen.
        If m_SearchableLookUpEditCustomer.Text = String.Empty And (e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back) Then
            RaiseEvent ClearControls()
            m_CustomerLookUpText = String.Empty
        ElseIf e.KeyCode = Keys.Enter AndAlso m_SearchableLookUpEditCustomer.EditValue IsNot Nothing AndAlso Not String.IsNullOrEmpty(m_SearchableLookUpEditCustomer.EditValue.ToString) Then
            ProcessNewCustomer()
        End If
    End Sub

    ''' <summary>
    ''' A double-click opens the form of the single checked animal; otherwise nothing happens.
    ''' </summary>
    Private Sub PopupContainerEditAnimal_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_PopupContainerEditAnimal.DoubleClick
        LoadAnimalForm(GetSelectedAnimalId)
    End Sub

    ''' <summary>
    ''' Returns the ID only when exactly one item is checked and its Tag is a ShortAnimal; otherwise
    ''' it returns -1.
    ''' </summary>
    Private Function GetSelectedAnimalId() As Integer
        If m_ListViewAnimals.CheckedItems.Count = 1 Then If TypeOf m_ListViewAnimals.CheckedItems(0).Tag Is ShortAnimal Then Return CType(m_ListViewAnimals.CheckedItems(0).Tag, ShortAnimal).col_ID
        Return -1
    End Function
    ''' <summary>
    ''' If customerlookup is an int, ie an existing customer, clicking on this will open the customer form.
    ''' </summary>
    Private Sub LookUpEditCustomer_DoubleClick(sender As Object, e As System.EventArgs) Handles m_SearchableLookUpEditCustomer.DoubleClick
        If TypeOf (m_SearchableLookUpEditCustomer.EditValue) Is Int32 Then
            LoadCustomerForm(True)
        End If
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls
    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' The binding source and the context are released only on an explicit Dispose, and
                ' the IsDisposed check keeps the context from being disposed twice.
                m_BindingSourceCustomers.Dispose()
                If m_Context IsNot Nothing AndAlso Not m_Context.IsDisposed Then
                    m_Context.Dispose()
                End If
            End If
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

' Searches roster appointments by user, subject, description, label, function or employee, animal
' and owner, and date and time criteria, then lists the matches in a grid from which one can be
' opened in the scheduler for editing. On Load the form creates m_Context, formats the date and
' time editors, fills the lookups through InitBindings and only then attaches the grid helper that
' handles double clicks. Search collects every editor value into ids and two DateCriteria objects
' and hands them to the repository, binding the result straight to the grid. The animal and owner
' lookup loads its rows lazily into m_BindingSourceAnimal once more than two characters are typed.
' SetAnimal reads m_Context, so SearchAnimalAppoitments only works after Load has run.
Imports System.ComponentModel
Imports System.Linq.Expressions
Imports System.Net.Mail
Imports Torritix.Common
Imports Torritix.Common.Bll
Imports Torritix.Common.Bll.TorriTixXtraGridHelper
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraScheduler
Imports Torritix.Data
Imports Torritix.Data.SchedulerService
Imports Torritix.Journal
Imports Torritix.Printing
Imports Torritix.Utility
Imports Torritix.Utility.DevExpressExtensions
Public Class FormSearch

    Inherits BaseForm

    ''' <summary>
    ''' Created at the end of Load; WithEvents lets its DoubleClick open the clicked appointment.
    ''' </summary>
    Private WithEvents m_XtraHelp As TorriTixXtraGridHelper

    ''' <summary>
    ''' Its RosterAppointmentRepository runs the actual search query in Search.
    ''' </summary>
    Private m_SchedulerService As SchedulerService = ServiceFactory.GetSchedulerService()
    Private m_Debouncer As New DebounceDispatcher

    ''' <summary>
    ''' Animal chosen in the animal and owner lookup, or Nothing; Search takes the customer and
    ''' animal ids from it and LoadAnimalAndOwner takes its name.
    ''' </summary>
    Private m_Animal As tbl_Animal
    ''' <summary>
    ''' Holds the rows from usp_ActiveAnimalAndOwnerByName; a DataSource of Nothing marks "no list
    ''' loaded", the state EditValueChanging and QueryPopUp test.
    ''' </summary>
    Private m_BindingSourceAnimal As New BindingSource
    ''' <summary>
    ''' Created in Load and used only by SetAnimal.
    ''' </summary>
    Private m_Context As TorriTixDataContext
    Private m_CustomerLookUpText As String = String.Empty
    Private m_DateComparationTorriTixLookUpEditController As New TorriTixLookUpEditController
    ''' <summary>
    ''' Feeds the function, employee and animal lists; disposed together with the form.
    ''' </summary>
    Private m_DbContext As New TorriTixDataContext
    Private m_SchedulerControl As SchedulerControl
    ''' <summary>
    ''' True takes the id from the function lookup, False from the employee lookup;
    ''' SetResourceFilter keeps it in step with the radio buttons and Search passes it on to the
    ''' repository.
    ''' </summary>
    Private m_SearchByFunction As Boolean = True
    Private m_SearchString As String = String.Empty
    Private m_TimeComparationTorriTixLookUpEditController As New TorriTixLookUpEditController
    Private m_UserGridTorriTixLookupEditController As New TorriTixLookUpEditController
    Private m_UserTorriTixLookupEditController As New TorriTixLookUpEditController


    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Keeps the given scheduler in m_SchedulerControl.
    ''' </summary>
    Public Sub New(pSchedulerControl As SchedulerControl)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_SchedulerControl = pSchedulerControl

    End Sub

#Region "Binding"

    ''' <summary>
    ''' Called once from Load; AddCustomLabels adds items without clearing, so a second call would
    ''' list every label twice.
    ''' </summary>
    Public Sub InitBindings()

        ' Grid rows are tbl_RosterAppointment objects, so the field names are that type's property
        ' names.
        col_End.FieldName = "col_EndDate"
        col_Start.FieldName = "col_StartDate"
        col_Subject.FieldName = "col_Subject"
        col_TimeReservationUserID.FieldName = "col_UserID"

        m_UserTorriTixLookupEditController.Init(UserLookUpEdit,
                                               TorriTixLookupEditType.AllUsers,
                                               False,
                                               Nothing, True, False, True, Nothing, Nothing, False)

        m_DateComparationTorriTixLookUpEditController.Init(ComparationDateLookUpEdit,
                                                          TorriTixLookupEditType.DateCriteria,
                                                          False,
                                                          Nothing, True, False, True, Nothing, Nothing, False)

        ' The time comparison uses the same DateCriteria list as the date comparison.
        m_TimeComparationTorriTixLookUpEditController.Init(ComparationTimeLookUpEdit,
                                                          TorriTixLookupEditType.DateCriteria,
                                                          False,
                                                          Nothing, True, False, True, Nothing, Nothing, False)

        ' Sorted by name; the value member col_ID is what Search reads as functionId.
        LookUpEditFunction.Properties.DataSource = (From f In m_DbContext.tbl_RosterFunctions Order By f.col_Name)
        LookUpEditFunction.Properties.DisplayMember = "col_Name"
        LookUpEditFunction.Properties.ValueMember = "col_ID"
        LookUpEditFunction.Properties.Columns.Clear()
        LookUpEditFunction.Properties.Columns.Add(New LookUpColumnInfo("col_Name", ""))
        LookUpEditFunction.Properties.TextEditStyle = TextEditStyles.Standard

        LookUpEditEmployee.Properties.DataSource = (From e In m_DbContext.tbl_RosterEmployees Order By e.col_FirstName, e.col_LastName)
        LookUpEditEmployee.Properties.DisplayMember = "FullName"
        LookUpEditEmployee.Properties.ValueMember = "col_ID"
        LookUpEditEmployee.Properties.Columns.Clear()
        LookUpEditEmployee.Properties.Columns.Add(New LookUpColumnInfo("FullName", ""))
        LookUpEditEmployee.Properties.TextEditStyle = TextEditStyles.Standard

        AddCustomLabels()

        m_UserGridTorriTixLookupEditController.Init(TimeReservationUserGridLookUpEdit,
                                                   TorriTixLookupEditType.AllUsers,
                                                   Nothing,
                                                   True, False, True, Nothing, Nothing, False)

    End Sub

#End Region

    ''' <summary>
    ''' Needs m_Animal already set, since the list is queried by that animal's name before the id is
    ''' selected in it.
    ''' </summary>
    Public Sub LoadAnimalAndOwner(pAnimalId As Integer)

        SearchableGridLookUpEditAnimalAndOwner.Properties.DataSource = m_DbContext.usp_ActiveAnimalAndOwnerByName(m_Animal.col_Name)
        SearchableGridLookUpEditAnimalAndOwner.EditValue = pAnimalId

    End Sub

    ''' <summary>
    ''' For id 42: SetAnimal loads animal 42, the lookup lists animals with its name and selects 42,
    ''' the date criterion becomes Today with the current date, and Search runs with that animal's
    ''' customer and animal ids.
    ''' </summary>
    Public Sub SearchAnimalAppoitments(pAnimalId As Integer)

        SetAnimal(pAnimalId)
        LoadAnimalAndOwner(pAnimalId)

        Date1DateEdit.EditValue = DateTime.Now
        ComparationDateLookUpEdit.EditValue = Convert.ToInt32(DateCriteriaType.Today)

        Search()

    End Sub

    ''' <summary>
    ''' Builds the label picker with the empty label first at image index 0; custom label i gets
    ''' image index i + 1 because its image is added in the same order, so three labels give items
    ''' and images 0 to 3.
    ''' </summary>
    Private Sub AddCustomLabels()

        Dim labelImages As New ImageList

        Dim customLabels = LabelHandler.GetCustomLabels(Enumerators.LabelType.Customer)
        Dim emptyLabel = LabelHandler.CreateEmptyLabel

        Dim emptyItem As New ImageComboBoxItem(emptyLabel.col_DisplayName, emptyLabel, 0)
        labelImages.Images.Add(LabelHandler.GetLabelImage(emptyLabel))
        ImageComboBoxEditLabels.Properties.Items.Add(emptyItem)

        For i = 0 To (customLabels.Count - 1)

            Dim customLabel = customLabels(i)
            ' Each item carries the label object itself, which Search casts back to
            ' tbl_RosterLabel.
            Dim comboboxItem As New ImageComboBoxItem(customLabel.col_DisplayName, customLabel, i + 1)
            labelImages.Images.Add(LabelHandler.GetLabelImage(customLabel))
            ImageComboBoxEditLabels.Properties.Items.Add(comboboxItem)

        Next

        ImageComboBoxEditLabels.Properties.SmallImages = labelImages
        ' Selects the empty label as the starting value.
        ImageComboBoxEditLabels.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The second date editor is only enabled for Between; a value of Nothing leaves its state as
    ''' it was.
    ''' </summary>
    Private Sub ComparationDateLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles ComparationDateLookUpEdit.EditValueChanged


        If ComparationDateLookUpEdit.EditValue Is Nothing Then
            Return
        Else
            LayoutControlItemDate2.Control.Enabled = (ComparationDateLookUpEdit.AsInteger(0) = DateCriteriaType.Between)
        End If

    End Sub

    Private Sub ComparationTimeLookUpEdit_EditValueChanged(sender As Object, e As EventArgs) Handles ComparationTimeLookUpEdit.EditValueChanged

        If ComparationTimeLookUpEdit.EditValue Is Nothing Then
            Return
        Else
            ' Same rule as for the date: the second time editor is only used for Between.
            LayoutControlItemTime2.Control.Enabled = (ComparationTimeLookUpEdit.AsInteger(0) = DateCriteriaType.Between)
        End If

    End Sub

    Private Sub Control_EditValueChanged(sender As Object, e As EventArgs) Handles UserLookUpEdit.EditValueChanged, DescriptionTextEdit.EditValueChanged, SubjectTextEdit.EditValueChanged, LookUpEditEmployee.EditValueChanged, LookUpEditFunction.EditValueChanged, ImageComboBoxEditLabels.EditValueChanged, Time1TimeEdit.EditValueChanged, Date1DateEdit.EditValueChanged, Date2DateEdit.EditValueChanged, ComparationTimeLookUpEdit.EditValueChanged, Time2TimeEdit.EditValueChanged, ComparationDateLookUpEdit.EditValueChanged, SearchableGridLookUpEditAnimalAndOwner.EditValueChanged

    End Sub

    ''' <summary>
    ''' Releases the lookup controllers and m_DbContext when the form goes away.
    ''' </summary>
    Private Sub FormSearch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        Helpers.Dispose(m_TimeComparationTorriTixLookUpEditController,
                        m_UserGridTorriTixLookupEditController,
                        m_UserTorriTixLookupEditController,
                        m_DateComparationTorriTixLookUpEditController,
                        m_DbContext)

    End Sub

    ''' <summary>
    ''' Scans the scheduler's appointments in the row's time span and matches the custom field "ID"
    ''' against the row's col_ID; the loop does not stop early, so the last match wins, and Nothing
    ''' comes back when none matches.
    ''' </summary>
    Private Function GetSelectedAppointment(pSchedulerControl As SchedulerControl, pStartDate As DateTime, pEndDate As DateTime, pRowHandle As Integer) As Appointment

        Dim foundAppointment As Appointment = Nothing
        Dim appointments = pSchedulerControl.Storage.GetAppointments(pStartDate, pEndDate, False)
        For Each currentAppointment In appointments
            If CInt(currentAppointment.CustomFields("ID")) = DirectCast(GridViewSearchList.GetRow(pRowHandle), tbl_RosterAppointment).col_ID Then
                foundAppointment = currentAppointment
            End If
        Next
        Return foundAppointment

    End Function

    ''' <summary>
    ''' Cancelling every editor keeps the result grid read-only.
    ''' </summary>
    Private Sub GridViewSearchList_ShowingEditor(sender As Object, e As CancelEventArgs) Handles GridViewSearchList.ShowingEditor

        e.Cancel = True

    End Sub

    ''' <summary>
    ''' When the whole text is selected, Back or Delete clears the chosen employee instead of
    ''' editing the text, and the key is swallowed.
    ''' </summary>
    Private Sub LookUpEditEmployee_KeyDown(sender As Object, e As KeyEventArgs) Handles LookUpEditEmployee.KeyDown

        If LookUpEditEmployee.SelectionLength = LookUpEditEmployee.Text.Length AndAlso (e.KeyData = Keys.Back OrElse e.KeyData = Keys.Delete) Then
            LookUpEditEmployee.EditValue = Nothing
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same clearing rule for the function lookup.
    ''' </summary>
    Private Sub LookUpEditFunction_KeyDown(sender As Object, e As KeyEventArgs) Handles LookUpEditFunction.KeyDown

        If LookUpEditFunction.SelectionLength = LookUpEditFunction.Text.Length AndAlso (e.KeyData = Keys.Back OrElse e.KeyData = Keys.Delete) Then
            LookUpEditFunction.EditValue = Nothing
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Negative row handles are not data rows, so clicks on them are ignored.
    ''' </summary>
    Private Sub m_XtraHelp_DoubleClick(sender As Object, rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn) Handles m_XtraHelp.DoubleClick
        If rowHandle < 0 Then Return

        Me.Cursor = Cursors.WaitCursor

        Try

            Dim selectedAppointment As Appointment = Nothing

            Dim scheduler As SchedulerControl = Nothing

            Main.ShowWaitForm(Me)
            ' Opens or reuses the single Appointments window and works on its scheduler.
            Dim appControl = DirectCast(Main.MainHandler.OpenSingleInstance(GetType(Appointments), "", False, False, False), Appointments)
            scheduler = appControl.SchedulerControl1()

            Main.HideWaitForm()

            ' Moves the scheduler and the date navigator to the row's start date so the
            ' appointment can be found there.
            scheduler.GoToDate(DirectCast(GridViewSearchList.GetRow(rowHandle), tbl_RosterAppointment).col_StartDate)
            appControl.DateNavigatorSelectDates.DateTime = DirectCast(GridViewSearchList.GetRow(rowHandle), tbl_RosterAppointment).col_StartDate

            selectedAppointment = GetSelectedAppointment(scheduler, DirectCast(GridViewSearchList.GetRow(rowHandle), tbl_RosterAppointment).col_StartDate, DirectCast(GridViewSearchList.GetRow(rowHandle), tbl_RosterAppointment).col_EndDate, rowHandle)

            If (appControl.WindowState = FormWindowState.Minimized) Then appControl.WindowState = FormWindowState.Normal

            scheduler.ActiveView.SelectAppointment(selectedAppointment)

            ' The edit dialog is modal over the appointments window and is disposed when closed.
            Using f As New CustomerAppointmentEditForm(scheduler, selectedAppointment, False)
                f.ShowDialog(appControl)
            End Using

            ' After editing, this form goes behind and the scheduler comes to the front.
            SendToBack()
            scheduler.BringToFront()

        Finally

            ' The cursor is restored even when opening the appointment fails.
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    Private Sub PrintBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles PrintBarButtonItem.ItemClick

        ' Prints the result grid through a preview.
        Dim job = New PrintJob(GridControlSearchResults, Me, "", Nothing, Nothing, True, 1, True)
        job.Preview()

    End Sub

    ''' <summary>
    ''' Both radio buttons route to SetResourceFilter, which reads the current choice.
    ''' </summary>
    Private Sub RadioButtonEmployeeResource_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonEmployeeResource.CheckedChanged

        SetResourceFilter()

    End Sub

    Private Sub RadioButtonFunctionResource_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonFunctionResource.CheckedChanged

        SetResourceFilter()

    End Sub

    Private Sub ResetBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles ResetBarButtonItem.ItemClick

        ClearControls(Me, Nothing)

        ' Leaves no label selected, unlike the empty label chosen at start-up.
        ImageComboBoxEditLabels.SelectedIndex = -1

        ' Focus auf Mitarbeiter setzen
        UserLookUpEdit.Focus()

        ' Daten verwerfen
        GridControlSearchResults.DataSource = Nothing

        ' The date and time editors are cleared here explicitly.
        Date1DateEdit.EditValue = Nothing
        Date2DateEdit.EditValue = Nothing
        Time1TimeEdit.EditValue = Nothing
        Time2TimeEdit.EditValue = Nothing

        ' Also forgets the chosen animal, so Search sends 0 for customer and animal afterwards.
        ResetCustomerAndAnimalLookUp()


    End Sub

    ''' <summary>
    ''' A fresh BindingSource has no DataSource, which puts the lazy animal list back into its "not
    ''' loaded" state so the next three typed characters query again.
    ''' </summary>
    Private Sub ResetCustomerAndAnimalLookUp()

        SearchableGridLookUpEditAnimalAndOwner.Text = String.Empty
        m_BindingSourceAnimal = New BindingSource
        m_CustomerLookUpText = String.Empty
        m_Animal = Nothing
        SearchableGridLookUpEditAnimalAndOwner.EditValue = Nothing
        SearchableGridLookUpEditAnimalAndOwner.Properties.View = SearchableGridLookUpEdit1View

    End Sub

    ''' <summary>
    ''' Ids left unset stay 0, the Integer default, which is what the repository receives when
    ''' nothing is chosen.
    ''' </summary>
    Private Sub Search()

        Dim customerId As Integer
        Dim animalId As Integer
        Dim functionId As Integer

        If m_Animal IsNot Nothing Then
            customerId = m_Animal.tbl_Customer.col_ID
            animalId = m_Animal.col_ID
        End If

        ' Function and employee share one argument; m_SearchByFunction tells the repository which
        ' of the two the id means, for example 5 is a function id in function mode and an employee
        ' id otherwise.
        If m_SearchByFunction Then
            functionId = LookUpEditFunction.AsInteger(0)
        Else
            functionId = LookUpEditEmployee.AsInteger(0)
        End If

        Dim labelId As Integer
        ' A label whose col_LabelID has no value gives 0.
        If ImageComboBoxEditLabels.HasValue Then labelId = DirectCast(ImageComboBoxEditLabels.EditValue, tbl_RosterLabel).col_LabelID.GetValueOrDefault

        Dim userID = UserLookUpEdit.AsInteger(0)
        Dim subject = SubjectTextEdit.AsString("")
        Dim description = DescriptionTextEdit.AsString("")

        ' Each criterion carries the comparison type and both values; the second value only
        ' matters for Between, the only case whose second editor is enabled.
        Dim dateFilter As New DateCriteria(ComparationDateLookUpEdit.AsInteger(0), Date1DateEdit.AsNullableDate, Date2DateEdit.AsNullableDate)
        Dim timeFilter As New DateCriteria(ComparationTimeLookUpEdit.AsInteger(0), Time1TimeEdit.AsNullableDate, Time2TimeEdit.AsNullableDate)

        Dim ret = m_SchedulerService.RosterAppointmentRepository.GetAppointmentsByCriteria(customerId, userID, animalId, labelId, functionId, subject, description, dateFilter, timeFilter, False, m_SearchByFunction)

        GridControlSearchResults.DataSource = ret

    End Sub

    ''' <summary>
    ''' Every change first drops the chosen animal and then reloads it by id, so only positive ids
    ''' select one.
    ''' </summary>
    Private Sub SearchableGridLookUpEdit1_EditValueChanged(sender As Object, e As EventArgs) Handles SearchableGridLookUpEditAnimalAndOwner.EditValueChanged

        Dim animalId = SearchableGridLookUpEditAnimalAndOwner.AsInteger(0)

        m_Animal = Nothing

        If animalId > 0 Then

            SetAnimal(animalId)

            ' A typed number that is no animal's id leaves m_Animal empty, and there is nothing to load.
            If m_Animal IsNot Nothing AndAlso SearchableGridLookUpEditAnimalAndOwner.Properties.DataSource IsNot Nothing Then
                ' When the attached BindingSource is still empty, the list is loaded by the
                ' animal's name so the selected value has a row to show.
                If TypeOf SearchableGridLookUpEditAnimalAndOwner.Properties.DataSource Is BindingSource Then
                    If CType(SearchableGridLookUpEditAnimalAndOwner.Properties.DataSource, BindingSource).Count = 0 Then
                        LoadAnimalAndOwner(animalId)
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Three states: no list and more than two characters loads the list, no list and shorter text
    ''' attaches the empty binding source, and a loaded list with trimmed text under three
    ''' characters is dropped and the popup closed. Typing "Ma" attaches the empty source; "Max"
    ''' then fills it.
    ''' </summary>
    Private Sub SearchableGridLookUpEdit1_EditValueChanging(sender As Object, e As ChangingEventArgs) Handles SearchableGridLookUpEditAnimalAndOwner.EditValueChanging

        Dim searchText = SearchableGridLookUpEditAnimalAndOwner.AutoSearchText

        If m_BindingSourceAnimal.DataSource Is Nothing Then

            If searchText.Length > 2 Then

                m_BindingSourceAnimal.DataSource = m_DbContext.usp_ActiveAnimalAndOwnerByName(searchText.Trim)

            Else

                SearchableGridLookUpEditAnimalAndOwner.Properties.DataSource = m_BindingSourceAnimal

            End If

        ElseIf Not m_BindingSourceAnimal.DataSource Is Nothing AndAlso searchText.Trim.Length < 3 Then

            m_CustomerLookUpText = SearchableGridLookUpEditAnimalAndOwner.Text
            m_BindingSourceAnimal.DataSource = Nothing
            SearchableGridLookUpEditAnimalAndOwner.ClosePopup()

        ElseIf Not m_BindingSourceAnimal.DataSource Is Nothing Then

            ' With a list loaded, only the typed text is remembered.
            m_CustomerLookUpText = SearchableGridLookUpEditAnimalAndOwner.AutoSearchText

        End If

    End Sub

    Private Sub SearchableGridLookUpEdit1_QueryPopUp(sender As Object, e As CancelEventArgs) Handles SearchableGridLookUpEditAnimalAndOwner.QueryPopUp

        ' Keeps the popup shut while no list is loaded and fewer than three characters are typed.
        If m_BindingSourceAnimal.DataSource Is Nothing AndAlso SearchableGridLookUpEditAnimalAndOwner.AutoSearchText.Length < 3 Then e.Cancel = True

    End Sub

    Private Sub SearchableGridLookUpEditAnimalAndOwner_KeyDown(sender As Object, e As KeyEventArgs) Handles SearchableGridLookUpEditAnimalAndOwner.KeyDown

        If SearchableGridLookUpEditAnimalAndOwner.SelectionLength = SearchableGridLookUpEditAnimalAndOwner.Text.Length AndAlso (e.KeyData = Keys.Back OrElse e.KeyData = Keys.Delete) Then
            SearchableGridLookUpEditAnimalAndOwner.EditValue = Nothing
            e.Handled = True
        ElseIf e.KeyData = Keys.Tab Then
            e.Handled = True
        End If

    End Sub

    Private Sub SearchBarButtonItem_ItemClick(sender As Object, e As ItemClickEventArgs) Handles SearchBarButtonItem.ItemClick

        Search()

    End Sub

    Private Sub SetAnimal(pAnimalId As Integer)

        ' FirstOrDefault leaves m_Animal as Nothing when no animal has this id.
        m_Animal = (From a In m_Context.tbl_Animals Where a.col_ID = pAnimalId).FirstOrDefault

    End Sub

    ''' <summary>
    ''' Only one of the two lookups is active at a time; the disabled one is cleared so it shows no
    ''' stale value.
    ''' </summary>
    Private Sub SetResourceFilter()

        If RadioButtonEmployeeResource.Checked Then

            LookUpEditEmployee.Enabled = True
            LookUpEditFunction.Enabled = False
            LookUpEditFunction.EditValue = Nothing
            m_SearchByFunction = False

        Else

            LookUpEditFunction.Enabled = True
            LookUpEditEmployee.Enabled = False
            LookUpEditEmployee.EditValue = Nothing
            m_SearchByFunction = True


        End If

    End Sub

    Private Sub TimeReservationSearchForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Created first, because SetAnimal needs it.
        m_Context = New TorriTixDataContext

        FormatDateEdit(Date1DateEdit)
        FormatDateEdit(Date2DateEdit)
        FormatTimeEdit(Time1TimeEdit)
        FormatTimeEdit(Time2TimeEdit)

        ' The second date and time editors start disabled until Between is chosen.
        LayoutControlItemDate2.Control.Enabled = False
        LayoutControlItemTime2.Control.Enabled = False

        InitBindings()

        ' Attached after the bindings, so double clicks work on the filled grid.
        m_XtraHelp = New TorriTixXtraGridHelper(GridControlSearchResults, GridViewSearchList)

        UserLookUpEdit.Focus()

    End Sub

End Class

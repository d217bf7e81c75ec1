' Finds customers by phone number on the appointments form and wires the form's load and close
' lifecycle. SearchForCustomerOnTheWebAsync starts a fresh BackgroundWorker whose DoWork runs
' SearchForCustomerOnWeb off the UI thread. Completion comes back to PhoneSearchCompleted on the
' UI thread, which stores the result in m_vCard and either shows the info bar or passes it to
' HandleReturnedVCardFromYellowPageLookup. m_vCard is the state shared by GetInternetSearchInfo,
' CheckVCardAlternatePhoneNumberMatchesInDb and the info bar double-click. Event handlers added in
' CustomerAppointments_Load are removed again in CustomerAppointments_FormClosing.
Imports System.Collections.Generic
Imports DevExpress.XtraScheduler
Imports System.Data.Linq
Imports System.Linq
Imports System.Text
Imports System.ComponentModel
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports System.Drawing
Imports DevExpress.XtraEditors.Repository
Imports Torritix.Common.Resources
Imports System.ComponentModel.Design
Imports System.Windows.Forms
Imports Torritix.Data
Imports Torritix.Common.Bll
Imports Torritix.Common
Imports Torritix.Common.Bll.CrudOperations
Imports Torritix.Utility
Imports Torritix.YellowPages
Imports Torritix.AppConfig
Imports Torritix.Communication.Appointments
Imports Torritix.CommunicationCommon
Imports Torritix.Communication.Reminders
Imports Torritix.Security
Imports Torritix.SQLChangeNotificationServiceLib
Imports Torritix.Interop

Imports Torritix.Journal
Imports Torritix.Economics

Imports Torritix.Controls
Imports Torritix.Common.Bll.InterModuleMessaging

Partial Public Class Appointments
    Inherits BaseForm
    Implements IPVForm

#Region " Yellow Pages Cache Lookups (Allowng for manual Caching to avoid unnecessary web-service calls) "


    ''' <summary>
    ''' Checks each contact detail of m_vCard against stored customer contacts and stops at the
    ''' first detail that matches exactly one row. m_vCard must be set before the call, because its
    ''' ContactDetails is read without a null check. pPhoneNo is used only as the value of the
    ''' contact row that may be inserted.
    ''' </summary>
    Private Function CheckVCardAlternatePhoneNumberMatchesInDb(ByVal pPhoneNo As String) As Boolean

        Using dataContext As New TorriTixDataContext

            For lNo As Integer = 0 To m_vCard.ContactDetails.Count - 1
                Dim lPhoneNo As String = NumberHelper.CastPhoneNo(m_vCard.ContactDetails(lNo).ContactValue)

                ' CastPhoneNo can reduce a detail to an empty string, and such details are skipped
                ' rather than matched against the table.
                If lPhoneNo = String.Empty Then Continue For

                ' The stored value has spaces, dashes and the +47 and +46 prefixes removed before
                ' the comparison. For example, a stored "+46 70-123" compares as "70123".
                Dim lMatches As List(Of tbl_ContactCustomer) = (From c In dataContext.tbl_ContactCustomers Where c.col_ContactValue.Replace(" ", "").Replace("-", "").Replace("+47", "").Replace("+46", "") Like NumberHelper.CastPhoneNo(lPhoneNo) Select c).ToList()

                ' Zero matches, or more than one, lead to no prompt, and the loop goes on to the
                ' next detail.
                If lMatches.Count = 1 Then 'IF ONLY ONE MATCHING CUSTOMER IS FOUND, ASK IF YOU HAVE CALLED START TYPING WITH A NEW NUMBER

                    If XtraMessageBox.Show(StringsRes.YellowPageMatchFoundThroughOtherPhoneNo, StringsRes.YellowPageNewNumber,
                                           Windows.Forms.MessageBoxButtons.YesNo, Windows.Forms.MessageBoxIcon.Question, Windows.Forms.MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        m_CustomerAndAnimalSearchHandler.LoadCustomer(lMatches(0).col_CustomerID)

                        ' Builds a new telephone contact row for the matched customer. Customer
                        ' and contact type are looked up with FirstOrDefault, so either is Nothing
                        ' if no row exists.
                        Dim contactCustomer As New tbl_ContactCustomer With {.tbl_Customer = (From c In dataContext.tbl_Customers Where c.col_ID = lMatches(0).col_CustomerID).FirstOrDefault(),
                                                                        .tbl_ContactType = (From t In dataContext.tbl_ContactTypes Where t.col_ContactTypeEnumID = Enums.ContactType.TelePhoneNumber).FirstOrDefault(),
                                                                        .col_ContactValue = pPhoneNo}

                        ' The comment holds the vCard name, in the order set by the enterprise
                        ' setting. FirstLast is used when the setting says so or is DBNull,
                        ' LastFirst otherwise.
                        If Settings.Enterprise.FirstLastNameOrderEnumID = Enums.NameDisplaySequence.FirstLast OrElse IsDBNull(Settings.Enterprise.FirstLastNameOrderEnumID) Then
                            contactCustomer.col_Comment = m_vCard.GetFullName(VCard.NameSequence.FirstLast)
                        Else
                            contactCustomer.col_Comment = m_vCard.GetFullName(VCard.NameSequence.LastFirst)
                        End If

                        dataContext.tbl_ContactCustomers.InsertOnSubmit(contactCustomer)
                        ' Saved inside the same data context that found the match, before the
                        ' Using block disposes it.
                        dataContext.SubmitChanges()

                    End If

                    ' Returns False after the first single match whether the user answered Yes or
                    ' No, so later contact details are never checked.
                    Return False

                End If

            Next

        End Using

        ' True means no contact detail produced exactly one match, which includes a vCard with no
        ' contact details at all.
        Return True

    End Function

#End Region

    ''' <summary>
    ''' Joins the vCard fields into one search string such as "First Middle Last, Address, Postal
    ''' City". In VB a Nothing string equals String.Empty, so unset fields are skipped like empty
    ''' ones. For example, first "Ann", last "Lee", address "NA", postal "1234" and city "Town" give
    ''' "Ann Lee, 1234 Town".
    ''' </summary>
    Private Function GetInternetSearchInfo() As String
        Dim sb As New StringBuilder()
        With sb
            ' The first name is always appended, so an empty first name leaves a leading space
            ' before the middle or last name.
            .Append(m_vCard.FirstName)
            If m_vCard.MiddleName <> String.Empty Then
                .Append(" ")
                .Append(m_vCard.MiddleName)
            End If
            If m_vCard.LastName <> String.Empty Then
                .Append(" ")
                .Append(m_vCard.LastName)
            End If
            If m_vCard.Address <> String.Empty AndAlso m_vCard.Address <> "NA" Then
                .Append(", ")
                .Append(m_vCard.Address)
            End If
            If m_vCard.PostalCode <> String.Empty Then
                .Append(", ")
                .Append(m_vCard.PostalCode)
            End If
            If m_vCard.City <> String.Empty AndAlso m_vCard.City <> "NA" Then
                .Append(" ")
                .Append(m_vCard.City)
            End If
        End With
        Return sb.ToString()
    End Function

#Region " Data not found on web InfoBar "

    Private Sub PanelControlCloseInfoBar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelControlCloseInfoBar.Click
        HideInfo()
    End Sub

    ''' <summary>
    ''' Opens the customer form, prefilled with the looked-up vCard, or else with a new vCard
    ''' holding only the typed phone number. It then loads whichever customer that form reports.
    ''' m_SearchStarted stays True for the whole dialog, and the Finally block resets it and the
    ''' cursor even if the form throws.
    ''' </summary>
    Private Sub LabelInfo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelInfo.DoubleClick

        Cursor = Cursors.WaitCursor
        m_SearchStarted = True
        Try
            Dim lV As VCard
            Dim lFactoryArgs As Object()
            If m_vCard IsNot Nothing Then
                lFactoryArgs = {m_vCard}
            Else
                lV = New VCard
                lFactoryArgs = {lV}
                ' Without a looked-up vCard the phone text is the only data passed on, and it is
                ' added only when not empty.
                If Not String.IsNullOrEmpty(ButtonEditPhone.Text) Then lV.AddContactDetail(VCard.ContactType.Phone, ButtonEditPhone.Text)
            End If
            ' The factory result must be both a BaseForm and an IPVForm, or the DirectCasts below
            ' throw. Using disposes the form after its ID is read.
            Using f As Form = Interfaces.Main.GetCustomerForm(Nothing, lFactoryArgs)
                DirectCast(f, BaseForm).ShowDialog(Me)
                DirectCast(f, IPVForm).CloseForm()
                ' CInt turns a Nothing ID into 0, and that value is passed to LoadCustomer
                ' unchanged.
                Dim lC As Integer = CInt(DirectCast(f, IPVForm).GetID())
                m_CustomerAndAnimalSearchHandler.LoadCustomer(lC)
                ' Focus goes to the description when animals are already checked for the loaded
                ' customer, otherwise to the animal picker.
                If ListViewAnimals.CheckedItems.Count > 0 Then
                    MemoEditDescription.Focus()
                Else
                    PopupContainerEditAnimal.Focus()
                End If
            End Using
            ' Reached only when no exception was thrown, so a failure leaves the info bar showing.
            PanelControlHeaderInfo.Visible = False
        Finally
            Cursor = Cursors.Default
            m_SearchStarted = False
        End Try

    End Sub

    ''' <summary>
    ''' The text is set first because both panel heights are taken from LabelInfo.Height, plus 5
    ''' pixels. The width stays that of PanelControlInfoBar.
    ''' </summary>
    Private Sub ShowInfo(ByVal pInfo As String)
        LabelInfo.Text = pInfo
        PanelControlHeaderInfo.Size = New Size(PanelControlInfoBar.Width, LabelInfo.Height + 5)
        PanelControlInfoBar.Size = New Size(PanelControlInfoBar.Width, LabelInfo.Height + 5)
        PanelControlHeaderInfo.Visible = True
    End Sub

    Private Sub HideInfo()
        PanelControlHeaderInfo.Visible = False
    End Sub
#End Region

#Region "Internet search"


    ''' <summary>
    ''' Does nothing when the enterprise country code is "dk". A busy earlier worker is only asked
    ''' to cancel. DoWork never reads CancellationPending, so the old search runs on, and
    ''' RunWorkerCompleted discards its result by comparing sender with the current field.
    ''' </summary>
    Private Sub SearchForCustomerOnTheWebAsync()

        If Settings.Enterprise.CountryCode = "dk" Then Exit Sub

        HideInfo()
        ShowInfo(StringsRes.SearchingTheWeb & "...")

        If BackgroundWorkerPhoneSearch IsNot Nothing AndAlso BackgroundWorkerPhoneSearch.IsBusy Then
            BackgroundWorkerPhoneSearch.CancelAsync()
        End If
        ' A new worker is created on each call. The RemoveHandler calls leave the new worker with
        ' exactly one DoWork and one RunWorkerCompleted handler.
        BackgroundWorkerPhoneSearch = New BackgroundWorker
        BackgroundWorkerPhoneSearch.WorkerSupportsCancellation = True
        RemoveHandler BackgroundWorkerPhoneSearch.DoWork, AddressOf BackgroundWorkerPhoneSearch_DoWork
        RemoveHandler BackgroundWorkerPhoneSearch.RunWorkerCompleted, AddressOf BackgroundWorkerPhoneSearch_RunWorkerCompleted
        AddHandler BackgroundWorkerPhoneSearch.DoWork, AddressOf BackgroundWorkerPhoneSearch_DoWork
        AddHandler BackgroundWorkerPhoneSearch.RunWorkerCompleted, AddressOf BackgroundWorkerPhoneSearch_RunWorkerCompleted
        BackgroundWorkerPhoneSearch.RunWorkerAsync()

    End Sub

    Private Sub BackgroundWorkerPhoneSearch_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        ' Runs on a pool thread. The result is the first vCard found, or Nothing.
        e.Result = SearchForCustomerOnWeb()
    End Sub

    ''' <summary>
    ''' Checks run in order: cancelled, stale worker, then error. In each of these cases the
    ''' "searching" message stays on the info bar.
    ''' </summary>
    Private Sub BackgroundWorkerPhoneSearch_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        If e.Cancelled Then Exit Sub
        ' Results from a worker that is no longer the current one are dropped.
        If sender IsNot BackgroundWorkerPhoneSearch Then Exit Sub
        If e.Error IsNot Nothing Then Exit Sub
        ' Without a window handle the form is gone or not yet shown, so the result is dropped.
        ' Invoke is used only when the event arrives on another thread.
        If IsHandleCreated Then
            If InvokeRequired Then
                Invoke(New PhoneSearchCallback(AddressOf PhoneSearchCompleted), e.Result)
            Else
                PhoneSearchCompleted(e.Result)
            End If
        End If
    End Sub

    Private Sub PhoneSearchCompleted(ByVal pResult As Object)
        ' Implicit Object-to-VCard assignment. A Nothing result also clears any vCard from an
        ' earlier search.
        m_vCard = pResult
        If m_vCard Is Nothing OrElse m_vCard.Empty Then
            ' A Nothing or empty vCard both show the not-found message formatted with
            ' m_LookedUpPhoneNumber.
            ShowInfo(String.Format(StringsRes.YellowPageNotFoundMessage, m_LookedUpPhoneNumber))
        Else
            HandleReturnedVCardFromYellowPageLookup()
        End If

    End Sub

    Private Function SearchForCustomerOnWeb() As VCard

        Dim vCard As VCard = Nothing
        ' The phone text is read through Invoke because this runs on the worker thread. Invoke
        ' blocks until the UI thread has returned the text.
        Dim lText As String = CStr(Invoke(New System.Func(Of String)(Function() ButtonEditPhone.Text)))
        Dim lNo As String = lText.Trim()

        Using ypService As New YellowPagesService
            ' The search uses the untrimmed text. Only the first result is kept, and a Nothing or
            ' empty list returns Nothing.
            Dim lList = ypService.SearchByFreetext(lText)
            If lList IsNot Nothing AndAlso lList.Any() Then
                vCard = lList(0)
            End If
        End Using

        Return vCard

    End Function

#End Region

#Region "Init and misc methods "


    Private Sub Appointments_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' The flag is cleared before the refresh click, so one set of pending updates triggers a
        ' single refresh. Focus then returns to the phone field on every activation.
        If m_PendingUpdates Then
            m_PendingUpdates = False
            BarButtonItemRefresh.PerformClick()
        End If
        ButtonEditPhone.Focus()
        Cursor = Cursors.Default
    End Sub


    Private Sub CustomerAppointments_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While m_DisableClose is set, every close attempt is cancelled before any cleanup runs.
        If m_DisableClose Then
            e.Cancel = True
            Exit Sub
        End If

        Me.SuspendDrawing()
        SchedulerControl1.SuspendDrawing()

        ' m_IsClosing is set before the notification subscription is cancelled and before state is
        ' saved.
        m_IsClosing = True

        If SqlChangeNotificationService1 IsNot Nothing Then SqlChangeNotificationService1.CancelSubscription()

        ' A NullReferenceException while saving control state is swallowed so the rest of the
        ' cleanup still runs. Other exception types are not caught.
        Try
            SaveControlState()
        Catch ex As NullReferenceException
            'KEEP CLOSING!!!
        End Try

        ' These removals mirror the AddHandler calls in CustomerAppointments_Load. Left in place,
        ' the publishers would keep calling into the closed form.
        RemoveHandler InterScheduleCommunication.RosterScheduleHasChanged, AddressOf HandleRosterScheduleHasChanged
        RemoveHandler InterScheduleCommunication.WorkTimeScheduleHasChanged, AddressOf HandleWorkTimeHasChanged
        RemoveHandler InterScheduleCommunication.EmployeeListHasChangedHandler, AddressOf HandleEmployeeListHasChanged
        RemoveHandler InterScheduleCommunication.FunctionListHasChangedHandler, AddressOf HandleFunctionListHasChanged
        RemoveHandler InterScheduleCommunication.CustomLabelsHaveChangedHandler, AddressOf HandleCustomLabelsChanged
        RemoveHandler InterScheduleCommunication.PublicHolidayHasChangedHandler, AddressOf HandlePublicHolidayHasChanged

        RemoveHandler InterModuleMessaging.OnAppointmentStatusHasBeenUpdated, AddressOf HandleExternalUpdatesToCustomerAndEmployeeSchedules

        RemoveHandler Me.SchedulerControl1.SelectedAppointments.CollectionChanged, AddressOf SelectedAppointmentChanged

        ' Each appointment storage is disposed only if it was created.
        If StorageClientAppointments IsNot Nothing Then StorageClientAppointments.Dispose()
        If StorageEmployeeWorktime IsNot Nothing Then StorageEmployeeWorktime.Dispose()
        If StorageFunctionWorktime IsNot Nothing Then StorageFunctionWorktime.Dispose()
        If StoragePublicHolidays IsNot Nothing Then StoragePublicHolidays.Dispose()
        If StorageRosterAppointmentsByEmployee IsNot Nothing Then StorageRosterAppointmentsByEmployee.Dispose()
        If StorageRosterAppointmentsByFunction IsNot Nothing Then StorageRosterAppointmentsByFunction.Dispose()

    End Sub

    ''' <summary>
    ''' Hides the navigation buttons in the day, month, work week, week and timeline views.
    ''' </summary>
    Private Sub ResetNavigationButtons()
        SchedulerControl1.Views(SchedulerViewType.Day).NavigationButtonVisibility = NavigationButtonVisibility.Never
        SchedulerControl1.Views(SchedulerViewType.Month).NavigationButtonVisibility = NavigationButtonVisibility.Never
        SchedulerControl1.Views(SchedulerViewType.WorkWeek).NavigationButtonVisibility = NavigationButtonVisibility.Never
        SchedulerControl1.Views(SchedulerViewType.Week).NavigationButtonVisibility = NavigationButtonVisibility.Never
        SchedulerControl1.Views(SchedulerViewType.Timeline).NavigationButtonVisibility = NavigationButtonVisibility.Never
    End Sub

    ''' <summary>
    ''' Hides start and end times and sets text time display in the day, work week, week and month
    ''' views. The timeline view is not changed here.
    ''' </summary>
    Private Sub SetSchedulerProperties()
        With SchedulerControl1
            .Views.DayView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Never
            .Views.DayView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Never
            .Views.DayView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text
            .Views.WorkWeekView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Never
            .Views.WorkWeekView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Never
            .Views.WorkWeekView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text
            .Views.WeekView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Never
            .Views.WeekView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Never
            .Views.WeekView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text
            .Views.MonthView.AppointmentDisplayOptions.EndTimeVisibility = AppointmentTimeVisibility.Never
            .Views.MonthView.AppointmentDisplayOptions.StartTimeVisibility = AppointmentTimeVisibility.Never
            .Views.MonthView.AppointmentDisplayOptions.TimeDisplayType = AppointmentTimeDisplayType.Text
            ResetNavigationButtons()
        End With
    End Sub

    ''' <summary>
    ''' The SMS handler gets the form's m_SynchronizationContext. Nothing is created in design mode.
    ''' </summary>
    Private Sub InitSmsService()
        If Not m_IsDesignMode Then
            m_SmsHandler = New SmsHandler(m_SynchronizationContext)
        End If
    End Sub

    ''' <summary>
    ''' All setup is skipped in design mode. Event handlers are added here and removed in
    ''' FormClosing. Docking preferences load between BeginUpdate and EndUpdate.
    ''' SetSchedulerProperties runs after RestoreControlState.
    ''' </summary>
    Private Sub CustomerAppointments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not m_IsDesignMode Then

            MyReloader.ReloadAll()
            Data.DataCache.ClearAppointmentsCache()

            InitSmsService()

            AddHandler Me.SchedulerControl1.SelectedAppointments.CollectionChanged, AddressOf SelectedAppointmentChanged

            InitMouseHandlerService()

            ' Delegee bar items are hidden unless the enterprise uses delegees in the roster.
            If Not Settings.Enterprise.IsUsingDelegeesInRoster Then
                BarButtonItemDelegees.Visibility = BarItemVisibility.Never
                BarCheckItemMyOwnAndMyDelegatorsReminders.Visibility = BarItemVisibility.Never
            End If

            ' The PID layout item is shown only when the enterprise country code is "se".
            If Settings.Enterprise.CountryCode = "se" Then
                LayoutControlItemPID.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
            Else
                LayoutControlItemPID.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            End If

            AddHandler InterScheduleCommunication.RosterScheduleHasChanged, AddressOf HandleRosterScheduleHasChanged
            AddHandler InterScheduleCommunication.WorkTimeScheduleHasChanged, AddressOf HandleWorkTimeHasChanged
            AddHandler InterScheduleCommunication.EmployeeListHasChangedHandler, AddressOf HandleEmployeeListHasChanged
            AddHandler InterScheduleCommunication.FunctionListHasChangedHandler, AddressOf HandleFunctionListHasChanged
            AddHandler InterScheduleCommunication.CustomLabelsHaveChangedHandler, AddressOf HandleCustomLabelsChanged
            AddHandler InterScheduleCommunication.PublicHolidayHasChangedHandler, AddressOf HandlePublicHolidayHasChanged

            AddHandler InterModuleMessaging.OnAppointmentStatusHasBeenUpdated, AddressOf HandleExternalUpdatesToCustomerAndEmployeeSchedules

            InitControls()

            DockManager1.BeginUpdate()
            User.Layouts.LoadDockingPreferences(DockManager1, Me)
            DockManager1.EndUpdate()

            RestoreControlState()
            SetSchedulerProperties()

        End If

    End Sub

    ''' <summary>
    ''' Attaches the mouse down and up handlers to every vertical scroll bar among the scheduler's
    ''' child controls. Each call adds another pair of handlers.
    ''' </summary>
    Private Sub GetScrollBar()
        For Each lC As Control In SchedulerControl1.Controls
            If TypeOf lC Is DevExpress.XtraEditors.VScrollBar Then
                AddHandler DirectCast(lC, DevExpress.XtraEditors.VScrollBar).MouseDown, AddressOf SchedulerControl1_ScrollMouseDown
                AddHandler DirectCast(lC, DevExpress.XtraEditors.VScrollBar).MouseUp, AddressOf SchedulerControl1_ScrollMouseUp
            End If
        Next
    End Sub

    Private Sub SubscribeToChangeNotification()
        ' Replaces the field that FormClosing uses to cancel the subscription.
        SqlChangeNotificationService1 = New SQLChangeNotificationService("tbl_RosterAppointments", 0, 5000)
    End Sub

    ''' <summary>
    ''' Lookups and the change subscription are set up while layout is suspended and the scheduler
    ''' is inside BeginUpdate. The Finally block resumes both and sets m_LoadCompleted even if setup
    ''' throws.
    ''' </summary>
    Private Sub Appointments_LoadCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LoadCompleted
        Me.SuspendLayout()
        Me.SchedulerControl1.SuspendLayout()
        SchedulerControl1.BeginUpdate()
        Try
            InitLookups()
            SubscribeToChangeNotification()
            Undockable = True
        Finally
            Me.ResumeLayout()
            Me.SchedulerControl1.ResumeLayout()
            SchedulerControl1.EndUpdate()
            Me.ResumeDrawing()
            m_LoadCompleted = True
        End Try

        ' The deferred steps run only after m_LoadCompleted is set and the scheduler update has
        ' ended.
        DeferAppointmentRequest()

        HandleDeferredLookupCall()
        MapPublicHolidays()

        ' The top row moves to the earliest work time only when no date was set by an external
        ' call.
        If Not mDateSetByExternalCall.HasValue Then SetTopRowTimeToEarliestWorkTime()

        Cursor = Cursors.Default

    End Sub

#End Region


End Class

' Switches the Administration form between its ribbon pages, fills the shared PanelContainer with
' either a grid list or the scheduler, and builds the function and employee nav bars that feed
' drag and drop onto the scheduler. The nav bars are filtered by the form's shared state:
' m_SelectedDepartmentsIds, m_FunctionList, m_EmployeeList and the m_EmployeeFunctionList links
' between employees and functions. Dragging depends on call order: MouseDown on a nav bar stores
' m_DragBox, and a later MouseMove outside that box calls DoDrag. DoDrag refreshes the custom draw
' collections, hands the pressed item's tagged entity to the scheduler, and then clears m_DragBox.
Imports DevExpress.XtraBars
Imports DevExpress.XtraBars.Docking
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Reporting
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraScheduler.UI
Imports Torritix.Data
Imports System.Net.Mail
Imports System.Drawing
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources.StringsRes

Partial Public Class Administration
    Inherits Torritix.Journal.BaseForm


#Region "EventsBarItems"

    ''' <summary>
    ''' The preview target depends on the selected ribbon page. The roster, work time and EOC rates
    ''' pages preview the scheduler, and the employee and function pages preview their grid through
    ''' a PrintJob. The public holidays and settings pages match no case and show nothing. The
    ''' cursor is reset in Finally, so it is restored even if a preview throws.
    ''' </summary>
    Private Sub BarButtonItemPreviewScheduler_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPreviewScheduler.ItemClick
        SetCursor(True)
        Try
            Select Case RibbonControl1.SelectedPage.Name
                Case RibbonPageRoster.Name
                    SchedulerControl1.ShowPrintPreview()
                Case RibbonPageWorkTime.Name
                    SchedulerControl1.ShowPrintPreview()
                Case RibbonPageEmployees.Name
                    Dim PrintJob1 As New Printing.PrintJob(m_EmployeeListUC.GridControlEmployee, Me, "", Nothing, Nothing, True, 1, True)
                    PrintJob1.Preview()
                Case RibbonPageFunctions.Name
                    Dim PrintJob1 As New Printing.PrintJob(m_FunctionListUC.GridControlFunctions, Me, "", Nothing, Nothing, True, 1, True)
                    PrintJob1.Preview()
                Case RibbonPageEOCRates.Name
                    SchedulerControl1.ShowPrintPreview()
            End Select
        Finally
            SetCursor(False)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only recurring appointments in the collection being validated. For example, five
    ''' appointments with two recurring leave two, and none recurring leaves the collection empty.
    ''' The kept ones are first copied to a separate collection and the original is then cleared and
    ''' refilled, so nothing is removed while the indexed loop is still reading it.
    ''' </summary>
    Private Sub SchedulerAdapter_ValidateAppointments(ByVal sender As System.Object, ByVal e As DevExpress.XtraScheduler.Reporting.AppointmentsValidationEventArgs)
        Dim count As Integer = e.Appointments.Count
        Dim appointments As New AppointmentBaseCollection()

        For i As Integer = 0 To count - 1
            Dim apt As Appointment = e.Appointments(i)
            If (apt.IsRecurring) Then
                appointments.Add(apt)
            End If
        Next i

        e.Appointments.Clear()
        e.Appointments.AddRange(appointments)
    End Sub

    ''' <summary>
    ''' Opens the report as a modal dialog owned by this form, and the Using block disposes it once
    ''' the dialog closes.
    ''' </summary>
    Private Sub BarButtonItemTotalTimeReport_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemTotalTimeReport.ItemClick
        Using dlg As New EmployeesTotalHoursReportForm
            dlg.ShowDialog(Me)
        End Using
    End Sub

#End Region

#Region "RibbonEvents"
    ''' <summary>
    ''' Does nothing while m_SuspendLayout is set. The title is rebuilt from the roster prefix on
    ''' each call, so captions do not pile up across page changes. The EOC rates case appends
    ''' nothing, so on that page the title is only the prefix. Form layout is suspended for all the
    ''' visibility changes and resumed in Finally, even if a Show or Open call throws.
    ''' </summary>
    Private Sub RibbonControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RibbonControl1.SelectedPageChanged
        If m_SuspendLayout = True Then Return
        HideFreeTimeSearchBar()
        SuspendLayout()
        Try
            Me.Text = AppointmentRoster & ": "
            Select Case RibbonControl1.SelectedPage.Name
                Case RibbonPageEmployees.Name
                    Me.Text = Me.Text & AppointmentEmployees
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Hidden
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    ShowEmployeeList()
                Case RibbonPageFunctions.Name
                    Me.Text = Me.Text & AppointmentFunctions
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Hidden
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    ShowFunctionList()
                Case RibbonPageRoster.Name
                    ' m_SkipLoading is True while the roster panels and the scheduler are being
                    ' shown and is cleared just before MapStorages. Any code that reads it during
                    ' these steps therefore sees it set.
                    m_SkipLoading = True
                    Me.Text = Me.Text & AppointmentRoster
                    Me.DockPanelRight.Text = AppointmentRoster
                    Me.DockPanelLeft.Visibility = DockVisibility.Visible
                    Me.DockPanelRight.Visibility = DockVisibility.Visible
                    Me.LayoutControlItemFilterCtrl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemResourceCombo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemShowHideSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.DockPanelLeft.Dock = DevExpress.XtraBars.Docking.DockingStyle.Left
                    Me.SplitterItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    ' The conflicts panel appears, auto-hidden, only when there is at least one
                    ' conflict and the enterprise setting enables the conflict manager. Its
                    ' caption carries the count, for example three conflicts gives the conflicts
                    ' text followed by "(3)".
                    If m_ConflictsCount > 0 AndAlso AppConfig.Settings.Enterprise.IsUsingRosterConflictManager = True Then
                        Me.DockPanelConflicts.Visibility = DevExpress.XtraBars.Docking.DockVisibility.AutoHide
                        Me.DockPanelConflicts.Text = AppointmentConflicts & "(" & m_ConflictsCount.ToString & ")"
                    Else
                        Me.DockPanelConflicts.Visibility = DevExpress.XtraBars.Docking.DockVisibility.Hidden
                    End If
                    Me.RosterResourceFilter1.LayoutControlItemEditResource.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.SetDefaultTimeVisibility()
                    ShowSchedulerControl()
                    m_SkipLoading = False
                    Me.MapStorages()
                ' Same layout as the roster page except that the left dock panel is hidden.
                ' OpenWorkTime runs after the scheduler is already placed in PanelContainer.
                Case RibbonPageWorkTime.Name
                    Me.Text = Me.Text & AppointmentWorktime
                    Me.DockPanelRight.Text = AppointmentWorktime
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Visible
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    Me.RosterResourceFilter1.LayoutControlItemEditResource.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemFilterCtrl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemResourceCombo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemShowHideSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.SplitterItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.SetDefaultTimeVisibility()
                    ShowSchedulerControl()
                    OpenWorkTime()
                ' The holiday calendar hides the filter, resource combo, show/hide item and
                ' splitter, and shows only the right dock panel next to the scheduler.
                Case RibbonPagePublicHolidays.Name
                    Me.Text = Me.Text & AppointmentPublicHolidays
                    Me.DockPanelRight.Text = AppointmentHolidayCalendar
                    Me.LayoutControlItemFilterCtrl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    Me.LayoutControlItemResourceCombo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    Me.LayoutControlItemShowHideSpecial.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    Me.SplitterItem1.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Visible
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    Me.RosterResourceFilter1.LayoutControlItemEditResource.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.SetDefaultTimeVisibility()
                    ShowSchedulerControl()
                    OpenPublicHolidays()
                Case RibbonPageSettings.Name
                    Me.Text = Me.Text & AppointmentSettings
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Hidden
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    ShowLabelList()
                ' The EOC rates page keeps the filter and resource combo but hides the resource
                ' edit item inside RosterResourceFilter1.
                Case RibbonPageEOCRates.Name
                    Me.DockPanelLeft.Visibility = DockVisibility.Hidden
                    Me.DockPanelRight.Visibility = DockVisibility.Visible
                    Me.DockPanelConflicts.Visibility = DockVisibility.Hidden
                    Me.LayoutControlItemFilterCtrl.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.LayoutControlItemResourceCombo.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
                    Me.RosterResourceFilter1.LayoutControlItemEditResource.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
                    ShowSchedulerControl()
                    OpenEOCRates()
            End Select
        Finally
            ResumeLayout()
        End Try
    End Sub

#End Region

#Region "GridControls / Labels"
    ''' <summary>
    ''' Each Show method clears PanelContainer before adding one docked control, so the container
    ''' holds exactly one view at a time. Here the employee list refreshes its data after it is
    ''' added. The function list refreshes before it is added.
    ''' </summary>
    Private Sub ShowEmployeeList()
        PanelContainer.Controls.Clear()
        m_EmployeeListUC.Dock = DockStyle.Fill
        PanelContainer.Controls.Add(m_EmployeeListUC)
        m_EmployeeListUC.RefreshData()
    End Sub

    Private Sub ShowFunctionList()
        PanelContainer.Controls.Clear()
        m_FunctionListUC.Dock = DockStyle.Fill
        m_FunctionListUC.RefreshData()
        PanelContainer.Controls.Add(m_FunctionListUC)
    End Sub

    ''' <summary>
    ''' Unlike the two grid lists, the labels control gets Refresh rather than RefreshData.
    ''' </summary>
    Private Sub ShowLabelList()
        PanelContainer.Controls.Clear()
        m_LabelsUC.Dock = DockStyle.Fill
        PanelContainer.Controls.Add(m_LabelsUC)
        m_LabelsUC.Refresh()
    End Sub

    ''' <summary>
    ''' Adds the scheduler itself, not a copy, so the page handlers that follow it act on the
    ''' control now being shown.
    ''' </summary>
    Private Sub ShowSchedulerControl()
        PanelContainer.Controls.Clear()
        SchedulerControl1.Dock = DockStyle.Fill
        PanelContainer.Controls.Add(SchedulerControl1)
    End Sub

#End Region

#Region "FunctionsEmploeesLists"

    ''' <summary>
    ''' Refreshes the date navigator first so that its StartDate and EndDate match what it shows,
    ''' and reads them through the IDateNavigatorControllerOwner interface. The visible range is
    ''' padded by five days on each side: a navigator range from day S to day E becomes S-5 to E+5.
    ''' m_VisibleTime is created when missing and rewritten only when either padded bound differs
    ''' from its stored values.
    ''' </summary>
    Private Sub GetVisibleInterval()
        Dim interval1 As New TimeInterval()
        DateNavigator1.Refresh()
        If (m_VisibleTime Is Nothing) Then m_VisibleTime = New TimeInterval()
        Dim navigator As DevExpress.XtraScheduler.Native.IDateNavigatorControllerOwner = Me.DateNavigator1

        interval1.Start = navigator.StartDate.AddDays(-5)
        interval1.End = navigator.EndDate.AddDays(5)

        If (interval1.Start <> m_VisibleTime.Start) Or (interval1.End <> m_VisibleTime.End) Then
            m_VisibleTime.Start = navigator.StartDate.AddDays(-5)
            m_VisibleTime.End = navigator.EndDate.AddDays(5)
        End If

    End Sub

    ''' <summary>
    ''' Functions with no department are skipped. A function is kept when its department is in
    ''' m_SelectedDepartmentsIds, so an empty selection returns an empty list. Order follows
    ''' m_FunctionList.
    ''' </summary>
    Private Function GetFunctionsBySelectedDepartments() As Generic.List(Of tbl_RosterFunction)
        Dim RosterFunctionList As New Generic.List(Of tbl_RosterFunction)
        For Each RosterFunction As tbl_RosterFunction In m_FunctionList
            If Not RosterFunction.col_DepartmentID.HasValue() Then
                Continue For
            Else
                If m_SelectedDepartmentsIds.Contains(RosterFunction.col_DepartmentID.Value) Then
                    RosterFunctionList.Add(RosterFunction)
                End If
            End If
        Next
        Return RosterFunctionList
    End Function

    ''' <summary>
    ''' Projects the department-filtered functions to their IDs and keeps their order.
    ''' </summary>
    Private Function GetFunctionIDsBySelectedDepartments() As Generic.List(Of Integer)
        Dim RosterFunctionIDs As New Generic.List(Of Integer)
        For Each RosterFunction As tbl_RosterFunction In GetFunctionsBySelectedDepartments()
            RosterFunctionIDs.Add(RosterFunction.col_ID)
        Next
        Return RosterFunctionIDs
    End Function

    ''' <summary>
    ''' Walks every employee-function link whose function belongs to a selected department and looks
    ''' up that link's employee in m_EmployeeList. The employee is added when at least one of its
    ''' departments is selected and it is not already listed, so the result is built in link order
    ''' with no duplicates. The inner scan stops only after an add, and it calls
    ''' GetEmployeeDepartmentIds for each employee it visits.
    ''' </summary>
    Private Function GetEmployeesByFunctionListAndDepartmentList() As Generic.List(Of tbl_RosterEmployee)
        Dim RosterEmployeeList As New Generic.List(Of tbl_RosterEmployee)
        Dim RosterFunctionIDs As New Generic.List(Of Integer)
        RosterFunctionIDs = GetFunctionIDsBySelectedDepartments()

        For Each RosterEmployeeFunction As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
            If RosterFunctionIDs.Contains(RosterEmployeeFunction.col_FunctionID) Then
                For Each RosterEmployee As tbl_RosterEmployee In m_EmployeeList
                    Dim EmployeeDeptIDs = AppointmentService.GetEmployeeDepartmentIds(RosterEmployee)
                    If RosterEmployeeFunction.col_EmployeeID = RosterEmployee.col_ID AndAlso m_SelectedDepartmentsIds.Intersect(EmployeeDeptIDs).Any Then
                        If Not RosterEmployeeList.Contains(RosterEmployee) Then
                            RosterEmployeeList.Add(RosterEmployee)
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        Return RosterEmployeeList
    End Function

    ''' <summary>
    ''' Returns an empty list when nothing matches, and passes on any exception raised while
    ''' scanning.
    ''' </summary>
    Private Function GetEmployeesByFunctionAndDepartmentList(ByVal pFunctionID As Integer, ByVal vSelectedDepts As Generic.List(Of Integer)) As Generic.List(Of tbl_RosterEmployee)
        ' Goes through the employees in m_EmployeeList order. An employee is added once when it
        ' shares a department with vSelectedDepts and at least one link ties it to pFunctionID.
        ' Exit For stops a second matching link from adding the same employee again. The condition
        ' uses And, not AndAlso, so both comparisons are always evaluated.
        Try
            Dim tmplst As New Generic.List(Of tbl_RosterEmployee)
            For Each RosterEmployee As tbl_RosterEmployee In m_EmployeeList
                Dim DepartmentIDs As List(Of Integer) = AppointmentService.GetEmployeeDepartmentIds(RosterEmployee)

                If vSelectedDepts.Intersect(DepartmentIDs).Any Then
                    For Each RosterEmployeeFunction As tbl_RosterEmployeeFunction In m_EmployeeFunctionList
                        If RosterEmployeeFunction.col_FunctionID = pFunctionID And RosterEmployee.col_ID = RosterEmployeeFunction.col_EmployeeID Then
                            tmplst.Add(RosterEmployee)
                            Exit For
                        End If
                    Next
                End If
            Next
            Return tmplst
        Catch ex As Exception

            Throw
        End Try

    End Function

    ''' <summary>
    ''' Hides the employee nav bar and brings up the function nav bar, then rebuilds it inside
    ''' BeginUpdate/EndUpdate so it is not redrawn item by item. All functions go into a single
    ''' group. A function flagged by FunctionIsNotWorking is left out unless
    ''' CheckEditShowFunctionsOff is checked. Each item's Tag holds its tbl_RosterFunction, which
    ''' DoDrag later drags.
    ''' </summary>
    Private Sub LoadFunctions()
        NavBarControlEmployees.SendToBack()
        NavBarControlEmployees.Visible = False

        NavBarControlFunctions.BringToFront()
        NavBarControlFunctions.Visible = True

        Try
            NavBarControlFunctions.BeginUpdate()
            NavBarControlFunctions.Items.Clear()
            NavBarControlFunctions.Groups.Clear()

            Dim navBarGroup1 As New NavBarGroup()
            navBarGroup1.Name = "Functions"
            navBarGroup1.Caption = AppointmentFunctions
            NavBarControlFunctions.Groups.Add(navBarGroup1)
            Dim ItemMain2 As NavBarItem

            For Each RosterFunction As tbl_RosterFunction In GetFunctionsBySelectedDepartments()
                If FunctionIsNotWorking(RosterFunction.col_ID) AndAlso CheckEditShowFunctionsOff.Checked = False Then Continue For
                ItemMain2 = New NavBarItem()
                ItemMain2.Tag = RosterFunction
                ItemMain2.SmallImage = ImageCollectionRoster16x16.Images("category-16x16.png")
                ItemMain2.Caption = RosterFunction.col_Name
                ItemMain2.Hint = RosterFunction.col_Name
                navBarGroup1.ItemLinks.Add(ItemMain2)
            Next


            'EmptyItem
            If navBarGroup1.ItemLinks.Count < 1 Then
                ' When nothing passed the filters, a warning item is added instead. Its string tag
                ' "EmptyItem" is what DoDrag checks in order to refuse dragging it.
                ItemMain2 = New NavBarItem()
                ItemMain2.SmallImage = ImageCollectionRoster16x16.Images("warning.png")
                ItemMain2.Caption = My.Resources.Function_NoWorkTimeSet
                ItemMain2.Hint = My.Resources.Function_NoWorkTimeSet
                ItemMain2.Tag = "EmptyItem"
                navBarGroup1.ItemLinks.Add(ItemMain2)
            End If

            navBarGroup1.Expanded = True
        Finally
            NavBarControlFunctions.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Builds one group per checked entry in ResourcesCheckedListBoxControl1 and uses the resource
    ''' Id as the function ID for the employee lookup. The group's Tag holds the Resource, which
    ''' RemoveEmployeeGroup reads back. Employees flagged by EmployeeIsNotWorking are left out
    ''' unless CheckEditShowEmployeesOff is checked. A group with no items gets its own "EmptyItem"
    ''' placeholder.
    ''' </summary>
    Private Sub LoadEmployees()
        NavBarControlFunctions.SendToBack()
        NavBarControlFunctions.Visible = False

        NavBarControlEmployees.BringToFront()
        NavBarControlEmployees.Visible = True

        Try
            NavBarControlEmployees.BeginUpdate()
            NavBarControlEmployees.Items.Clear()
            NavBarControlEmployees.Groups.Clear()
            For I As Integer = 0 To ResourcesCheckedListBoxControl1.Items.Count - 1
                Dim lbItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem = ResourcesCheckedListBoxControl1.Items.Item(I)
                If lbItem.CheckState = CheckState.Checked Then
                    Dim res As Resource = CType(lbItem.Value, ResourceCheckedListBoxItem).Resource
                    Dim navBarGroup1 As New NavBarGroup()
                    navBarGroup1.Name = CStr(res.Id) & "_" & res.Caption
                    navBarGroup1.Caption = res.Caption
                    navBarGroup1.Tag = res
                    navBarGroup1.DragDropFlags = NavBarDragDrop.AllowDrag Or NavBarDragDrop.AllowDrop
                    NavBarControlEmployees.Groups.Add(navBarGroup1)
                    Dim ItemMain2 As NavBarItem

                    For Each RosterEmployee As tbl_RosterEmployee In GetEmployeesByFunctionAndDepartmentList(CInt(res.Id), m_SelectedDepartmentsIds)
                        If EmployeeIsNotWorking(RosterEmployee.col_ID) AndAlso CheckEditShowEmployeesOff.Checked = False Then Continue For
                        ItemMain2 = New NavBarItem()
                        ItemMain2.Tag = RosterEmployee
                        ' Stored employee images are converted from bytes and scaled to 24 by 24
                        ' pixels. Employees without an image get the default customer icon.
                        If RosterEmployee.col_Image Is Nothing Then
                            ItemMain2.SmallImage = ImageCollectionRoster16x16.Images("customer-16x16.png")
                        Else
                            Dim XImage As Image = Nothing
                            Byte2Image(XImage, RosterEmployee.col_Image.ToArray)
                            ItemMain2.SmallImage = SizeImage(24, 24, XImage)
                        End If

                        ItemMain2.Caption = RosterEmployee.col_FirstName & " " & RosterEmployee.col_LastName
                        ItemMain2.Hint = RosterEmployee.col_FirstName & " " & RosterEmployee.col_LastName
                        navBarGroup1.ItemLinks.Add(ItemMain2)
                    Next

                    'EmptyItem
                    If navBarGroup1.ItemLinks.Count < 1 Then
                        ItemMain2 = New NavBarItem()
                        ItemMain2.SmallImage = ImageCollectionRoster16x16.Images("warning.png")
                        ItemMain2.Caption = My.Resources.Employee_NoWorkTimeSet
                        ItemMain2.Hint = My.Resources.Employee_NoWorkTimeSet
                        ItemMain2.Tag = "EmptyItem"
                        navBarGroup1.ItemLinks.Add(ItemMain2)
                    End If

                    navBarGroup1.Expanded = True
                End If
            Next
        Finally
            NavBarControlEmployees.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Removes the first group whose tagged Resource Id equals pFunctionID. Exit For is needed
    ''' because removal shifts the later groups down while the loop's upper bound was fixed when the
    ''' loop began. Each group must carry a Resource tag, as the groups built by LoadEmployees do.
    ''' </summary>
    Private Sub RemoveEmployeeGroup(ByVal pFunctionID As Integer)
        For I As Integer = 0 To NavBarControlEmployees.Groups.Count - 1
            If CInt(CType(NavBarControlEmployees.Groups(I).Tag, Resource).Id) = pFunctionID Then
                NavBarControlEmployees.Groups.RemoveAt(I)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' pFunctionID is not used. The call rebuilds every group from the currently checked resources.
    ''' </summary>
    Private Sub AddEmployeeGroup(ByVal pFunctionID As Integer)
        LoadEmployees()
    End Sub

#End Region

#Region "DragAndDropOperations"

    ''' <summary>
    ''' The drag starts only once the pointer leaves the box stored at MouseDown. The dragged fields
    ''' are cleared and the scheduler repainted only after DoDrag returns, because DoDragDrop blocks
    ''' until the drop finishes or is cancelled.
    ''' </summary>
    Private Sub NavBarControlEmployees_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavBarControlEmployees.MouseMove
        Dim p As New Point(e.X, e.Y)

        If ((m_DragBox <> Rectangle.Empty) AndAlso (Not m_DragBox.Contains(p))) Then
            DoDrag()
            m_DraggedEmployee = Nothing
            m_DraggedFunction = Nothing
            SchedulerControl1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same threshold logic as the employee nav bar, and it shares the same m_DragBox, so a press
    ''' on either bar arms dragging for both.
    ''' </summary>
    Private Sub NavBarControlFunctions_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavBarControlFunctions.MouseMove
        Dim p As New Point(e.X, e.Y)

        If ((m_DragBox <> Rectangle.Empty) AndAlso (Not m_DragBox.Contains(p))) Then
            DoDrag()
            m_DraggedEmployee = Nothing
            m_DraggedFunction = Nothing
            SchedulerControl1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Example: with a drag size of 4 by 4 and the mouse at (100, 50), the box is (98, 48, 4, 4).
    ''' The division produces a Double and CInt rounds it to even, so a width of 5 gives a
    ''' half-width of 2.
    ''' </summary>
    Private Sub NavBarControlEmployees_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavBarControlEmployees.MouseDown
        ' Remember the point where the mouse down occurred. 
        Dim dragSize As Size = SystemInformation.DragSize()

        ' Create a rectangle using the DragSize, with the mouse position being
        ' at the center of the rectangle.
        m_DragBox = New Rectangle(CInt(e.X - (dragSize.Width / 2)), CInt(e.Y - (dragSize.Height / 2)), dragSize.Width, dragSize.Height)
    End Sub

    Private Sub NavBarControlFunctions_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NavBarControlFunctions.MouseDown
        ' Remember the point where the mouse down occurred. 
        Dim dragSize As Size = SystemInformation.DragSize()

        ' Create a rectangle using the DragSize, with the mouse position being
        ' at the center of the rectangle.
        m_DragBox = New Rectangle(CInt(e.X - (dragSize.Width / 2)), CInt(e.Y - (dragSize.Height / 2)), dragSize.Width, dragSize.Height)
    End Sub

    ''' <summary>
    ''' The employee nav bar is checked before the function nav bar, so a pressed employee link
    ''' takes priority. Whichever entity is dragged is also stored in m_DraggedEmployee or
    ''' m_DraggedFunction while the drop is in progress. Clearing m_DragBox afterwards stops further
    ''' mouse moves from starting another drag until the next MouseDown.
    ''' </summary>
    Private Sub DoDrag()
        SetCustomDrawCollections()
        If NavBarControlEmployees.PressedLink IsNot Nothing Then
            If NavBarControlEmployees.PressedLink.Item.Tag.ToString() = "EmptyItem" Then
                Return
            Else
                m_DraggedEmployee = CType(NavBarControlEmployees.PressedLink.Item.Tag, tbl_RosterEmployee)
                SchedulerControl1.DoDragDrop(m_DraggedEmployee, DragDropEffects.All)
            End If


        ElseIf NavBarControlFunctions.PressedLink IsNot Nothing Then
            If NavBarControlFunctions.PressedLink.Item.Tag.ToString() = "EmptyItem" Then
                Return
            Else
                m_DraggedFunction = CType(NavBarControlFunctions.PressedLink.Item.Tag, tbl_RosterFunction)
                SchedulerControl1.DoDragDrop(m_DraggedFunction, DragDropEffects.All)
            End If
        End If
        m_DragBox = Rectangle.Empty

    End Sub

    ''' <summary>
    ''' Rebuilds the custom draw collections when no cached interval exists yet, or when either
    ''' bound differs from the active view's visible interval. Otherwise the existing collections
    ''' are reused. The interval is read from ActiveView, so switching views can also trigger a
    ''' rebuild.
    ''' </summary>
    Private Sub SetCustomDrawCollections()
        If m_CustomDrawVisibleInteval Is Nothing Then
            RefreshCustomDrawCollections()
            Exit Sub
        End If
        If m_CustomDrawVisibleInteval.Start <> SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.Start Or m_CustomDrawVisibleInteval.End <> SchedulerControl1.ActiveView.GetVisibleIntervals.Interval.End Then
            RefreshCustomDrawCollections()
            Exit Sub
        End If
    End Sub

#End Region

End Class

' Builds a staff work-assignment report with a cascade of filters: clinic, then departments, then
' functions, then employees. Each level is reloaded from the shared data context based on what is
' checked one level above. GetEmployeeWorkAssignment passes the date range and the checked
' functions and employees to EmployeesWorkAssignmentsReport. It binds the first returned table to
' the grid, rebuilds the columns, hides columns for unchecked functions and adds sum footers.
' m_SuspendEvent blocks the editors' change handlers while Load or FilterChanged fill the filters,
' so each user change regenerates the grid only once. The grid can be printed with a centred title
' drawn once per document.
Imports System.Linq
Imports CommonBll
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Torritix.Data
Imports System.ComponentModel
Imports Torritix.Printing
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.UI
Imports System.Collections.Generic
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports Torritix.Journal
Imports CommonRes
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports Torritix.YellowPages
Imports pvDevExLib

Public Class EmployeesWorkAssignmentsReportForm

#Region "Private"

    ''' <summary>
    ''' Cache of every department with its clinic id, filled on the first LoadDepartments call and
    ''' then filtered in memory on each clinic change.
    ''' </summary>
    Private m_Departments As List(Of ShortDepartment)
    ''' <summary>
    ''' Cache of all clinics, filled once by LoadClinics.
    ''' </summary>
    Private m_Clinics As List(Of tbl_Consern)
    Private m_Employees As List(Of tbl_RosterEmployee)
    Private m_Functions As List(Of tbl_RosterFunction)
    ''' <summary>
    ''' Guard that keeps the print title from being drawn more than once per document; the print
    ''' handler resets it before each document is built.
    ''' </summary>
    Private m_HeaderAdded As Boolean = False
    ''' <summary>
    ''' Selects the report layout, toggled by ChangeGroupingOptions; when True, grid columns are
    ''' named after functions and unselected ones are hidden.
    ''' </summary>
    Private m_GroupByFunction As Boolean = True
    ''' <summary>
    ''' Starts True so that edit-value events raised while Load sets dates and fills the filters are
    ''' ignored until Load finishes.
    ''' </summary>
    Private m_SuspendEvent As Boolean = True
    ''' <summary>
    ''' Created in Load and disposed when the form is disposed; every Load* query and the entity
    ''' navigation in GetSelectedFunctionEmployees use it.
    ''' </summary>
    Private m_Context As TorriTixDataContext


    Private Sub GetEmployeeWorkAssignment()

        Try
            ' The wait cursor is restored in Finally, whether the report succeeds or fails.
            Cursor = Cursors.WaitCursor

            Dim loReport = New EmployeesWorkAssignmentsReport(CDate(DateEditDateFrom.EditValue),
                                                              CDate(DateEditDateTo.EditValue),
                                                              GetSelectedEmployeeIds(),
                                                              GetSelectedFunctions())
            ' The grouping flag decides which column layout the returned table has, so the grid
            ' columns cannot be reused between calls.
            Dim loDataSet = loReport.GetEmployeeWorkAssignment(m_GroupByFunction)


            GridControlWorkAssignment.DataSource = loDataSet.Tables(0)

            ' Columns are cleared and regenerated from the new table, because its columns change
            ' with the grouping mode and the selected functions.
            GridViewEmployees.Columns.Clear()
            GridViewEmployees.PopulateColumns()

            GridViewEmployees.OptionsDetail.ShowDetailTabs = False

            ' Hiding must follow PopulateColumns, since the regenerated columns all start visible.
            HideUnselectedFunctions()
            ShowGridSummary()

        Catch ex As Exception
            ' Any failure, including an empty date editor that CDate cannot convert, is shown as a
            ' message box and the grid keeps its previous data.
            XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try


    End Sub

    ''' <summary>
    ''' Adds a Sum footer to every column except FullName, so all other columns of the bound table
    ''' are expected to hold numbers.
    ''' </summary>
    Private Sub ShowGridSummary()

        'Add summary
        GridViewEmployees.OptionsView.ShowFooter = True
        For i As Integer = 0 To GridViewEmployees.Columns.Count - 1
            Dim loFieldName = GridViewEmployees.Columns(i).FieldName

            If loFieldName <> "FullName" Then

                GridViewEmployees.Columns(i).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                GridViewEmployees.Columns(i).SummaryItem.FieldName = loFieldName

            End If

        Next

    End Sub

    ''' <summary>
    ''' Reloads only the filter levels below the one that changed, then regenerates the grid. For
    ''' example, "Department" reloads functions and then employees, because each reads the checked
    ''' items of the level before it. "Employee" matches no case and only regenerates the grid.
    ''' Events stay suspended while this runs, so the CheckAll calls in the loaders do not trigger
    ''' further handlers.
    ''' </summary>
    Private Sub FilterChanged(ByVal pFilterOption As String)


        m_SuspendEvent = True
        Select Case pFilterOption
            Case "Clinic"
                LoadDepartments()
                LoadFunctions()
                LoadEmployees()
            Case "Department"
                LoadFunctions()
                LoadEmployees()
            Case "Function"
                LoadEmployees()
        End Select
        GetEmployeeWorkAssignment()
        m_SuspendEvent = False

    End Sub

    ''' <summary>
    ''' The printing system may raise this event more than once while building a document, so
    ''' m_HeaderAdded limits drawing to the first call. It draws the resource title in bold 14-point
    ''' Tahoma, centred in a band 50 units tall across the full printable width.
    ''' </summary>
    Private Sub CreateReportHeaderArea(ByVal sender As Object, ByVal e As CreateAreaEventArgs)

        If m_HeaderAdded Then

            Return

        End If

        Dim lReportHeader As String = My.Resources.EmployeeWorkAssignment

        'Set the font for the text
        e.Graph.StringFormat = New BrickStringFormat(StringAlignment.Center)
        e.Graph.Font = New Font("Tahoma", 14, FontStyle.Bold)

        Dim lRec As RectangleF = New RectangleF(0, 0, e.Graph.ClientPageSize.Width, 50)

        e.Graph.DrawString(lReportHeader, Color.Black, lRec, BorderSide.None)

        'Add the header for the report
        m_HeaderAdded = True

    End Sub

    Private Sub LoadEmployees()

        CheckedComboBoxEditEmployees.Properties.Items.Clear()

        ' Despite its name, this variable holds employee ids: the distinct employees linked to
        ' every checked function.
        Dim lSelectedFunctionIds = GetSelectedFunctionEmployees()

        m_Employees = New List(Of tbl_RosterEmployee)
        ' Keeps only active employees whose id belongs to a checked function, sorted by first name
        ' and then last name. After reloading, all of them are checked.
        m_Employees.AddRange(From e In (From f In m_Context.tbl_RosterEmployees
                                        Where lSelectedFunctionIds.Contains(f.col_ID)
                                        Order By f.col_FirstName, f.col_LastName)
                             Where e.col_Inactivated = False)

        CheckedComboBoxEditEmployees.Properties.DataSource = m_Employees
        CheckedComboBoxEditEmployees.CheckAll()

    End Sub

    ''' <summary>
    ''' Runs only from Load; it adds the cached clinics in name order and selects the first, which
    ''' sets EditValue used later by LoadDepartments.
    ''' </summary>
    Private Sub LoadClinics()

        If m_Clinics Is Nothing Then

            m_Clinics = New List(Of tbl_Consern)
            m_Clinics.AddRange(From c In m_Context.tbl_Conserns
                               Order By c.col_Consern
                               Select c)

        End If

        For Each Clinic As tbl_Consern In (m_Clinics.AsQueryable())
            ComboBoxEditClinics.Properties.Items.Add(Clinic)
        Next

        If ComboBoxEditClinics.Properties.Items.Count > 0 Then
            ComboBoxEditClinics.SelectedIndex = 0
        End If

    End Sub

    Private Sub LoadDepartments()

        CheckedComboBoxEditDepartments.Properties.Items.Clear()

        If m_Departments Is Nothing Then

            m_Departments = New List(Of ShortDepartment)
            ' The projection keeps only id, name and owning clinic id, reached through the
            ' department's clinic to its tbl_Consern.
            m_Departments.AddRange(From d In m_Context.tbl_Departments
                                   Order By d.col_Department
                                   Select New ShortDepartment With {
                                    .col_ID = d.col_ID,
                                    .col_Name = d.col_Department,
                                    .col_ClinicID = d.tbl_Clinic.tbl_Consern.col_ID}
                                  )

        End If


        Dim lDepartments As List(Of ShortDepartment)
        ' When a clinic is selected, only its departments are offered; otherwise, for example with
        ' an empty clinic list, all cached departments are shown.
        If TypeOf (ComboBoxEditClinics.EditValue()) Is tbl_Consern Then

            lDepartments = (From d In m_Departments
                            Where d.col_ClinicID = CType(ComboBoxEditClinics.EditValue, tbl_Consern).col_ID
                            Select d).ToList()

        Else

            lDepartments = m_Departments

        End If

        CheckedComboBoxEditDepartments.Properties.DataSource = lDepartments
        CheckedComboBoxEditDepartments.CheckAll()

    End Sub

    Private Sub LoadFunctions()

        CheckedComboBoxEditFunctions.Properties.Items.Clear()

        ' If no department is checked, this list is empty and so are the function and employee
        ' lists that follow.
        Dim lSelectedDepartmentIds = GetSelectedDepartmentIds()

        m_Functions = New List(Of tbl_RosterFunction)
        ' Active functions of the checked departments, ordered by name, all checked after loading.
        m_Functions.AddRange(From e In (From f In m_Context.tbl_RosterFunctions
                                        Where lSelectedDepartmentIds.Contains(f.col_DepartmentID)
                                        Order By f.col_Name)
                             Where e.col_Inactivated = False)

        CheckedComboBoxEditFunctions.Properties.DataSource = m_Functions
        CheckedComboBoxEditFunctions.CheckAll()
    End Sub

    ''' <summary>
    ''' Returns the col_ID of every checked department, in list order.
    ''' </summary>
    Private Function GetSelectedDepartmentIds() As List(Of Integer)

        Dim lDepartmentIds As List(Of Integer) = New List(Of Integer)

        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CheckedComboBoxEditDepartments.Properties.GetItems

            If item.CheckState = CheckState.Checked Then

                lDepartmentIds.Add(CType(item.Value, ShortDepartment).col_ID)

            End If

        Next

        Return lDepartmentIds

    End Function

    ''' <summary>
    ''' Collects the employee ids of every checked function through its tbl_RosterEmployeeFunctions
    ''' links. Distinct removes employees that hold several functions: checked functions with
    ''' employees {1,2} and {2,3} give {1,2,3}.
    ''' </summary>
    Private Function GetSelectedFunctionEmployees() As List(Of Integer)
        Dim lFunctionEmployees As List(Of Integer) = New List(Of Integer)

        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CheckedComboBoxEditFunctions.Properties.GetItems

            If item.CheckState = CheckState.Checked Then

                lFunctionEmployees.AddRange(CType(item.Value, tbl_RosterFunction).tbl_RosterEmployeeFunctions.Select(Function(f) f.col_EmployeeID))

            End If

        Next

        Return lFunctionEmployees.Distinct().ToList
    End Function

    ''' <summary>
    ''' Returns the checked function entities themselves; their col_Name values are matched against
    ''' grid column field names when hiding columns.
    ''' </summary>
    Private Function GetSelectedFunctions() As List(Of tbl_RosterFunction)
        Dim lSelectedFunctions As List(Of tbl_RosterFunction) = New List(Of tbl_RosterFunction)

        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CheckedComboBoxEditFunctions.Properties.GetItems

            If item.CheckState = CheckState.Checked Then

                lSelectedFunctions.Add(CType(item.Value, tbl_RosterFunction))

            End If

        Next

        Return lSelectedFunctions

    End Function

    ''' <summary>
    ''' Returns the checked employee entities, not their ids, as the report constructor receives
    ''' them.
    ''' </summary>
    Private Function GetSelectedEmployeeIds() As List(Of tbl_RosterEmployee)
        Dim lSelectedEmployeeIds As List(Of tbl_RosterEmployee) = New List(Of tbl_RosterEmployee)

        For Each item As DevExpress.XtraEditors.Controls.CheckedListBoxItem In CheckedComboBoxEditEmployees.Properties.GetItems

            If item.CheckState = CheckState.Checked Then

                lSelectedEmployeeIds.Add(CType(item.Value, tbl_RosterEmployee))

            End If

        Next

        Return lSelectedEmployeeIds

    End Function


    ''' <summary>
    ''' Integer.TryParse writes its output even on failure, so an unparsable string yields 0 rather
    ''' than the -1 initial value.
    ''' </summary>
    Private Function ConvertStringToInt(ByVal pString As String) As Integer

        Dim liInt As Integer = -1

        Integer.TryParse(pString, liInt)

        Return liInt

    End Function

    ''' <summary>
    ''' Sets the range to the whole current month; the last day comes from DaysInMonth, so a
    ''' leap-year February ends on the 29th.
    ''' </summary>
    Private Sub SetCurrentMonth()

        Dim lDateNow As DateTime = DateTime.Now

        DateEditDateFrom.EditValue = New DateTime(lDateNow.Year, lDateNow.Month, 1)
        DateEditDateTo.EditValue = New DateTime(lDateNow.Year, lDateNow.Month, DateTime.DaysInMonth(lDateNow.Year, lDateNow.Month))

    End Sub

    ''' <summary>
    ''' In function-grouped mode, each column other than FullName is named after a function; any
    ''' column whose name matches no checked function gets VisibleIndex -1, which hides it. In the
    ''' other mode all columns stay visible.
    ''' </summary>
    Private Sub HideUnselectedFunctions()
        'Hide unselected functions

        Dim lSelectedFunctions As List(Of tbl_RosterFunction) = GetSelectedFunctions()

        If m_GroupByFunction Then

            For Each column As GridColumn In GridViewEmployees.Columns

                If Not lSelectedFunctions.Select(Function(f) f.col_Name).Contains(column.FieldName) And Not column.FieldName.Equals("FullName") Then
                    column.VisibleIndex = -1
                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Flips the grouping flag and sets the button caption from the resource for the other mode.
    ''' The caller must regenerate the report afterwards for the change to show.
    ''' </summary>
    Private Sub ChangeGroupingOptions()

        If m_GroupByFunction Then

            BarButtonItemGroupBy.Caption = My.Resources.GroupByFunction
            m_GroupByFunction = False

        Else

            BarButtonItemGroupBy.Caption = My.Resources.GroupByDate
            m_GroupByFunction = True

        End If

    End Sub

    Private Sub BarButtonItemPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPrint.ItemClick

        ' Prints the detail views of expanded master rows together with the grid.
        GridViewEmployees.OptionsPrint.PrintDetails = True

        'Clear the boolean that signifies that we have added the header section
        m_HeaderAdded = False

        'Create the report link
        Using lPrintingSystem As New PrintingSystem()
            Using lRep As New PrintableComponentLink(lPrintingSystem)

                'Event to create the header part, before the report is printed
                AddHandler lRep.CreateReportHeaderArea, AddressOf CreateReportHeaderArea

                'Set the link component to be the gridcontrol
                lRep.Component = GridControlWorkAssignment
                lRep.Landscape = True

                lRep.Margins.Top = 30
                lRep.Margins.Bottom = 40

                'Show the report with a preview window
                lRep.CreateDocument()
                ' The preview is modal, so the handler is removed only after it closes, and the
                ' link and printing system are then disposed by the Using blocks.
                lRep.ShowPreviewDialog()

                RemoveHandler lRep.CreateReportHeaderArea, AddressOf CreateReportHeaderArea
            End Using
        End Using


    End Sub


#End Region

#Region "GridEvents"

    ''' <summary>
    ''' Each detail view is created when its row is expanded, so hiding and footers are applied per
    ''' expansion. In function-grouped mode, unchecked function columns are hidden except Date,
    ''' Function and SUM. Every column other than Function and Date then gets a Sum footer.
    ''' </summary>
    Private Sub GridViewEmployees_MasterRowExpanded(sender As Object, e As DevExpress.XtraGrid.Views.Grid.CustomMasterRowEventArgs) Handles GridViewEmployees.MasterRowExpanded

        Dim hitView As GridView = CType(sender, GridView)
        Dim detailView As GridView = CType(hitView.GetDetailView(e.RowHandle, e.RelationIndex), GridView)

        If m_GroupByFunction Then

            'Get selected functions
            Dim lSelectedFunctions As List(Of tbl_RosterFunction) = GetSelectedFunctions()

            If Not detailView Is Nothing Then

                'Hide unselected functions for employee's function distribution
                For Each column As GridColumn In detailView.Columns

                    If Not lSelectedFunctions.Select(Function(f) f.col_Name).Contains(column.FieldName) And Not column.FieldName.Equals("Date") And Not column.FieldName.Equals("Function") And Not column.FieldName.Equals("SUM") Then
                        column.VisibleIndex = -1
                    End If

                Next

            End If

        End If

        'Show summary function for employees' functions distribution
        detailView.OptionsView.ShowFooter = True
        For i As Integer = 0 To detailView.Columns.Count - 1
            Dim loFieldName = detailView.Columns(i).FieldName

            If loFieldName <> "Function" And loFieldName <> "Date" Then

                detailView.Columns(i).SummaryItem.SummaryType = DevExpress.Data.SummaryItemType.Sum
                detailView.Columns(i).SummaryItem.FieldName = loFieldName

            End If

        Next
  
    End Sub

#End Region

#Region "ControlEvents"

    ''' <summary>
    ''' The date editors only regenerate the grid; the filter lists do not depend on the dates.
    ''' </summary>
    Private Sub DateEditDateTo_EditValueChanged(sender As Object, e As EventArgs) Handles DateEditDateTo.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        GetEmployeeWorkAssignment()

    End Sub

    Private Sub DateEditDateFrom_EditValueChanged(sender As Object, e As EventArgs) Handles DateEditDateFrom.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        GetEmployeeWorkAssignment()

    End Sub

    ''' <summary>
    ''' Changing the clinic reloads departments, functions and employees, in that order.
    ''' </summary>
    Private Sub ComboBoxEditClinics_EditValueChanged(sender As Object, e As EventArgs) Handles ComboBoxEditClinics.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        FilterChanged("Clinic")

    End Sub

    Private Sub CheckedComboBoxEditDepartments_EditValueChanged(sender As Object, e As EventArgs) Handles CheckedComboBoxEditDepartments.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        FilterChanged("Department")

    End Sub

    Private Sub CheckedComboBoxEditFunctions_EditValueChanged(sender As Object, e As EventArgs) Handles CheckedComboBoxEditFunctions.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        FilterChanged("Function")

    End Sub

    ''' <summary>
    ''' Employee changes reload no filter list; FilterChanged only regenerates the grid.
    ''' </summary>
    Private Sub CheckedComboBoxEditEmployees_EditValueChanged(sender As Object, e As EventArgs) Handles CheckedComboBoxEditEmployees.EditValueChanged

        If m_SuspendEvent Then
            Return
        End If

        FilterChanged("Employee")

    End Sub

#End Region

#Region "Toolbar"

    ''' <summary>
    ''' The flag must be toggled before regenerating, because GetEmployeeWorkAssignment passes it to
    ''' the report.
    ''' </summary>
    Private Sub BarButtonItemGroupBy_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemGroupBy.ItemClick

        ChangeGroupingOptions()
        GetEmployeeWorkAssignment()

    End Sub

#End Region

    ''' <summary>
    ''' Releases the data context created in Load, skipping it if it is already disposed or was
    ''' never created.
    ''' </summary>
    Private Sub EmployeesWorkAssignmentsReportForm_Disposed(sender As Object, e As EventArgs) Handles MyBase.Disposed
        If m_Context IsNot Nothing AndAlso Not m_Context.IsDisposed Then
            m_Context.Dispose()
        End If

    End Sub


    ''' <summary>
    ''' Order matters: the context must exist before any query, and each loader reads the checked
    ''' state of the one before it. Events are re-enabled only after the first report is built, so
    ''' filling the editors does not regenerate the grid repeatedly.
    ''' </summary>
    Private Sub EmployeesWorkAssignmentsReportForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        m_Context = New TorriTixDataContext
        m_SuspendEvent = True
        SetCurrentMonth()

        LoadClinics()
        LoadDepartments()
        LoadFunctions()
        LoadEmployees()

        GetEmployeeWorkAssignment()
        m_SuspendEvent = False
    End Sub
End Class

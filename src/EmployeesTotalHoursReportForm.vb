' Builds a per-employee total-hours report for a chosen date range and set of departments, and
' shows it in a grid that can be print-previewed. On load the form opens one data context,
' defaults the range to the current month, and fills the clinic and department pickers from it.
' Choosing a clinic narrows the department list and clears the department selection. Refresh reads
' the checked department IDs back out of the editor's text value and passes them with the dates to
' EmployeesTotalHoursReport. The context lives as long as the form and is disposed with it.
Imports DevExpress.XtraEditors
Imports Torritix.Data
Imports DevExpress.XtraEditors.Controls
Imports System.Windows.Forms

Public Class EmployeesTotalHoursReportForm

    Private Sub BarButtonItemRefresh_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemRefresh.ItemClick
        ' GetSelectedDepartmentIds always returns a list, so an empty selection is what stops the
        ' query here.
        If GetSelectedDepartmentIds() Is Nothing Or GetSelectedDepartmentIds().Count = 0 Then
            XtraMessageBox.Show("Please select departments.", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' The Finally block restores the cursor even when the query throws.
            Cursor = Cursors.WaitCursor

            Dim r As New EmployeesTotalHoursReport

            Dim l As List(Of EmployeesTotalHoursReport.EmployeeWitTotalHours)
            l = r.GetEmployeeTotalHours(CDate(BarEditItemFrom.EditValue),
                                         CDate(BarEditItemTo.EditValue),
                                         GetSelectedDepartmentIds)

            GridControlTotalHours.DataSource = l

        Catch ex As Exception
            XtraMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub BarButtonItemPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItemPrint.ItemClick
        GridControlTotalHours.ShowPrintPreview()
    End Sub

#Region "Form Data"
    Private m_Departments As List(Of ShortDepartment) = Nothing
    Private m_Clinics As List(Of tbl_Consern) = Nothing
    Private m_Context As TorriTixDataContext
#End Region

    Private Sub EmployeesTotalHoursReportForm_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The context is created in Load, so it can still be Nothing if the form is disposed
        ' before loading.
        If m_Context IsNot Nothing AndAlso Not m_Context.IsDisposed Then
            m_Context.Dispose()
        End If
    End Sub

    Private Sub EmployeesTotalHoursReportForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        m_Context = New TorriTixDataContext

        SetCurrentMonth()
        LoadClinics()
        LoadDepartments()
    End Sub

    Private Sub SetCurrentMonth()
        Dim d As Date = Date.Now

        BarEditItemFrom.EditValue = New Date(d.Year, d.Month, 1)
        ' DaysInMonth gives the last day, e.g. 30 for a 30-day month, so the range covers the
        ' whole month.
        BarEditItemTo.EditValue = New Date(d.Year, d.Month, Date.DaysInMonth(d.Year, d.Month))
    End Sub

    Private Sub LoadClinics()
        ' Clinics are read from the database only once per form and reused afterwards.
        If m_Clinics Is Nothing Then
            m_Clinics = New List(Of tbl_Consern)
            m_Clinics.AddRange(From c In m_Context.tbl_Conserns Order By c.col_Consern Select c)
        End If

        For Each c In m_Clinics.AsQueryable
            RepositoryItemComboBoxClinic.Items.Add(c)
        Next
    End Sub

    Private Sub LoadDepartments()
        RepositoryItemCheckedComboBoxEditDepartment.Items.Clear()

        If m_Departments Is Nothing Then
            m_Departments = New List(Of ShortDepartment)
            ' col_ClinicID holds the ID of the department's clinic's tbl_Consern, which is the ID
            ' the clinic filter below compares against.
            m_Departments.AddRange(From d In m_Context.tbl_Departments Order By d.col_Department Select New Data.ShortDepartment With {.col_ID = d.col_ID, .col_Name = d.col_Department, .col_ClinicID = d.tbl_Clinic.tbl_Consern.col_ID})
        End If

        Dim dbl As List(Of ShortDepartment)
        If TypeOf BarEditItemClinic.EditValue Is tbl_Consern Then
            dbl = (From d In m_Departments Where d.col_ClinicID = DirectCast(BarEditItemClinic.EditValue, tbl_Consern).col_ID).ToList
        Else
            dbl = m_Departments
        End If

        RepositoryItemCheckedComboBoxEditDepartment.DataSource = dbl
        RepositoryItemCheckedComboBoxEditDepartment.DisplayMember = "col_Name"
        RepositoryItemCheckedComboBoxEditDepartment.ValueMember = "col_ID"
        ' The old selection is cleared because its IDs may not exist in the newly filtered list.
        BarEditItemDepartments.EditValue = ""
    End Sub

    Private Function GetSelectedDepartmentIds() As List(Of Integer)
        Dim l As New List(Of Integer)
        ' The editor value is the checked IDs joined by SeparatorChar; with a comma, "3, 7" splits
        ' and trims to 3 and 7, and Nothing becomes an empty string and an empty list.
        For Each part As String In Convert.ToString(BarEditItemDepartments.EditValue).Split(New Char() {RepositoryItemCheckedComboBoxEditDepartment.SeparatorChar}, StringSplitOptions.RemoveEmptyEntries)
            If part.Trim() <> "" Then
                l.Add(ConvertStringToInt(part.Trim()))
            End If
        Next

        Return l
    End Function

    Private Function ConvertStringToInt(ByVal pString As String) As Integer
        Dim i As Integer = -1
        ' TryParse leaves 0 when the text is not an integer.
        Integer.TryParse(pString, i)
        Return i
    End Function

    Private Sub BarEditItemClinic_EditValueChanged(sender As Object, e As EventArgs) Handles BarEditItemClinic.EditValueChanged
        LoadDepartments()
    End Sub
End Class

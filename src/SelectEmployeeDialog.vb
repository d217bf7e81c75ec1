' Lets the user pick one of the employees passed to the constructor, narrowed on load to those
' linked to a cached user flagged as responsible, with the first one preselected; OK copies the
' choice into SelectedEmployee and Cancel closes without setting it, so callers read that property
' after the dialog closes.
Imports DevExpress.XtraEditors.Controls
Imports Torritix.Data

Public Class SelectEmployeeDialog

    Private mEmployeeList As List(Of tbl_RosterEmployee)
    Public Property SelectedEmployee As tbl_RosterEmployee

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Sub New(pListOfEmployees As List(Of tbl_RosterEmployee))
        MyClass.New
        mEmployeeList = pListOfEmployees
    End Sub

    Private Sub SelectEmployeeDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        With LookUpEditEmployee
            .Properties.DataSource = GetResponsibleEmployees()
            .Properties.DisplayMember = "FullName"
        End With
        ' FirstOrDefault gives Nothing when no employee qualifies, leaving the editor empty.
        LookUpEditEmployee.EditValue = CType(LookUpEditEmployee.Properties.DataSource, List(Of tbl_RosterEmployee)).FirstOrDefault
    End Sub

    Private Function GetResponsibleEmployees() As List(Of tbl_RosterEmployee)
            Dim users = DataCache.GetUsers
            Dim result As New List(Of tbl_RosterEmployee)
            For Each e In mEmployeeList
                ' Employees without a linked user ID are never offered; for example, an employee
                ' whose col_RefUserID is 7 is kept only if a cached user with col_ID 7 has
                ' col_IsResponsiblePersonal equal to 1.
                If e.col_RefUserID IsNot Nothing Then
                    If users.Any(Function(u) u.col_ID = e.col_RefUserID.Value AndAlso u.col_IsResponsiblePersonal = 1) Then result.Add(e)
                End If
            Next
            Return result
    End Function

    Private Sub LookUpEditEmployee_CustomDisplayText(sender As Object, e As CustomDisplayTextEventArgs) Handles LookUpEditEmployee.CustomDisplayText
        If TypeOf e.Value Is tbl_RosterEmployee Then
            Dim lEmployee As tbl_RosterEmployee = e.Value
            e.DisplayText = lEmployee.col_FirstName + " " + lEmployee.col_LastName
        End If
    End Sub

    Private Sub SimpleButtonOk_Click(sender As Object, e As EventArgs) Handles SimpleButtonOk.Click
        ' Only an actual employee value is copied, so an empty selection leaves SelectedEmployee
        ' unchanged.
        If TypeOf LookUpEditEmployee.EditValue Is tbl_RosterEmployee Then
            SelectedEmployee = LookUpEditEmployee.EditValue
        End If
        Me.Close()
    End Sub

    Private Sub SimpleButtonCancel_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancel.Click
        Me.Close()
    End Sub
    
End Class

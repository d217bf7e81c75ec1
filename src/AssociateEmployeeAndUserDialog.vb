' Links a roster employee to an application user account. The employee given to the constructor is
' read on Load to fill the memo and to pre-select a user whose name contains both of the
' employee's names. OK then saves the chosen user onto that employee's record and closes.
Imports Torritix.Data
Imports Torritix.Common.Resources
Public Class AssociateEmployeeAndUserDialog
    Private m_Employee As tbl_RosterEmployee
    Public ReadOnly Property UserID As Integer
        Get
            Dim selectedUserId As Integer
            If LookUpEditUsers.EditValue IsNot Nothing Then
                selectedUserId = DirectCast(LookUpEditUsers.EditValue, tbl_User).col_ID
            Else
            End If
            ' With nothing selected this returns 0, the Integer default.
            Return selectedUserId
        End Get
    End Property
    
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal pEmployee As tbl_RosterEmployee)
        Me.New()
        Me.m_Employee = pEmployee
    End Sub
    Private Sub AssociateEmployeeAndUserDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        esiMemo.Text = String.Format(StringsRes.MatchEmployeeAndUserMemo, m_Employee.col_FirstName & " " & m_Employee.col_LastName)
        BindUsersLookup()
    End Sub
    Private Sub BindUsersLookup()
        With LookUpEditUsers
            .Properties.DataSource = DataCache.GetUsers().OrderBy(Function(u) u.col_Name)
            .Properties.DisplayMember = "col_Name"
        End With
        ' Picks the first user in cache order, not display order, whose name contains both names;
        ' for example, employee Ann Lee matches user Ann Lee-Smith.
        Dim matchedUser = DataCache.GetUsers().Where(Function(u) u.col_Name.Contains(m_Employee.col_FirstName) _
                                                     And u.col_Name.Contains(m_Employee.col_LastName)).FirstOrDefault()
        If Not matchedUser Is Nothing Then LookUpEditUsers.EditValue = matchedUser
    End Sub
    Private Sub SimpleButtonOk_Click(sender As Object, e As EventArgs) Handles SimpleButtonOk.Click
        Dim selectedUser As tbl_User = DirectCast(LookUpEditUsers.EditValue, tbl_User)
        ' If no user is selected, the dialog closes without saving.
        If selectedUser Is Nothing Then
            Me.Close()
            Return
        End If
        Using ctx As New TorriTixDataContext()
            ' Both rows are reloaded in this context so that SubmitChanges tracks and saves the
            ' new link.
            Dim employee = ctx.tbl_RosterEmployees.First(Function(emp) emp.col_ID = m_Employee.col_ID)
            employee.tbl_User = ctx.tbl_Users.First(Function(u) u.col_ID = selectedUser.col_ID)
            ctx.SubmitChanges()
        End Using
        Me.Close()
    End Sub
End Class

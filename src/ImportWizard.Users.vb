Imports System.Linq
Imports DevExpress.XtraEditors.Repository
Imports Torritix.Data
Imports Torritix.Journal
Imports Torritix.Security

Partial Public Class ImportWizard
    Inherits BaseForm

    ''' <summary>
    ''' Holds true after data was imported.
    ''' </summary>
    ''' <value>True or False</value>
    ''' <returns>Boolean</returns>
    Public Property DataImported As Boolean
        Get
            Return m_DataImported
        End Get
        Set(value As Boolean)
            m_DataImported = value
        End Set
    End Property

    ''' <summary>
    ''' form LOAD handler
    ''' </summary>
    Private Sub ImportWizard_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' store the standard "Review" text
        m_LabelControlReviewText = LabelControlReview.Text

        ' create the db context
        Me.m_Context = New TorriTixDataContext()

        ' update the data source of department
        ' editor with the latest data from the database
        Me.RepositoryItemLookUpEditDepartment.DataSource = (From d In Me.m_Context.tbl_Departments
                                                            Select d.col_ID, d.col_Department).ToList()
    End Sub

    ''' <summary>
    ''' Binds the employee data all users info 
    ''' ie both employees (if any) and functions (if any)
    ''' </summary>
    ''' <param name="pShowInactive">True to include inactive users</param>
    Private Sub BindSelectEmployeesGrid(ByVal pShowInactive As Boolean)

        ' A new list is built on every bind, so selections and edits made in the grid are dropped.
        ListOfUsersToImport = New List(Of ImportUser)()

        ' find all the users that have not yet been imported as employees or functions

        Dim usersToImport As IQueryable(Of tbl_User)
        ' These queries are not run on their own. They are composed into the user query below, so
        ' the "not yet imported" filter runs in the database.
        Dim importedEmployeeIds = From e In Me.m_Context.tbl_RosterEmployees
                                  Select e.col_RefUserID
        Dim importedFunctionIds = From f In Me.m_Context.tbl_RosterFunctions
                                  Select f.col_ImportedUserID

        If pShowInactive Then

            usersToImport = From u In Me.m_Context.tbl_Users
                            Where Not importedEmployeeIds.Contains(u.col_ID) AndAlso
                                  Not importedFunctionIds.Contains(u.col_ID)
                            Select u
                            Order By u.col_Name

        Else

            usersToImport = From u In Me.m_Context.tbl_Users
                            Where Not importedEmployeeIds.Contains(u.col_ID) AndAlso
                                  Not importedFunctionIds.Contains(u.col_ID) AndAlso
                                  u.col_EndDate Is Nothing
                            Select u
                            Order By u.col_Name

        End If

        ' clear the items in the department 
        ' checked combo box editor
        RepositoryItemCheckedComboBoxEditDepartments.Items.Clear()
        ' fill departments in the checked combo box editor
        For Each dept As tbl_Department In (From f In Me.m_Context.tbl_Departments
                                            Order By f.col_Department)
            ' add department to the combo box
            RepositoryItemCheckedComboBoxEditDepartments.Items.Add(dept)
        Next
        ' set the delimiter for the departments
        RepositoryItemCheckedComboBoxEditDepartments.SeparatorChar = ";"c

        ' [0, *] loop
        For Each usr In usersToImport

            ' Every staffing and concurrency limit defaults to 1 until it is edited in the grid.
            Dim iu As New ImportUser() With {.UserID = usr.col_ID,
                                             .UserName = usr.col_Name,
                                             .FunctionMinStaffing = 1,
                                             .FunctionMaxStaffing = 1,
                                             .FunctionMaxConcurrentApp = 1,
                                             .EmployeeMaxConcurrentApp = 1,
                                             .EmployeeMaxConcurrentFnc = 1}
            ' pre-populate department
            If usr.tbl_UserAccountClients.FirstOrDefault IsNot Nothing Then
                ' Only the department of the first account client is proposed, even when the user
                ' has several.
                iu.Departments = usr.tbl_UserAccountClients.FirstOrDefault.tbl_Department.col_Department
            Else
                ' user is not associated with any department so try this approach:
                If Me.m_Context.tbl_Departments.Count = 1 Then
                    iu.Departments = Me.m_Context.tbl_Departments.FirstOrDefault.col_Department
                End If
            End If
            iu.FirstName = GetFirstName(usr.col_Name)
            iu.LastName = GetLastName(usr.col_Name)
            If usr.col_EndDate Is Nothing Then
                ' user is active
                iu.IsActive = True
            Else
                ' user is inactive
                iu.IsActive = False
            End If

            ' add user to the list
            ListOfUsersToImport.Add(iu)

        Next

        ' assign list to grid control
        GridControlSelectEmployees.DataSource = ListOfUsersToImport

    End Sub

    ''' <summary>
    ''' Returns the first name (and middle name, if any)
    ''' for the given full name
    ''' </summary>
    ''' <param name="pName">Full name</param>
    ''' <returns>String</returns>
    Private Function GetFirstName(ByVal pName As String) As String

        ' In Visual Basic, Nothing compares equal to String.Empty, so a null name is returned
        ' unchanged.
        If pName = String.Empty Then
            Return pName
        End If

        Dim ss() = pName.Trim.Split(" "c)
        ' "Anna Maria Berg" gives "Anna Maria" and "Jan Berg" gives "Jan". Splitting on a single
        ' space means doubled spaces produce empty words.
        If ss.Length >= 3 Then
            Return ss(0) & " " & ss(1)
        End If

        Return ss(0)

    End Function

    ''' <summary>
    ''' Returns the family name from the full name.
    ''' </summary>
    ''' <param name="pName">Full name</param>
    ''' <returns>String</returns>
    Private Function GetLastName(ByVal pName As String) As String

        If pName = String.Empty Then
            Return pName
        End If

        Dim res As String = String.Empty
        Dim i As Integer

        ' split the name
        Dim ss() = pName.Trim.Split(" "c)

        ' This split point must match GetFirstName. With three or more words the first two go to
        ' FirstName and the rest here, e.g. "Anna Maria van Berg" gives "van Berg". With two
        ' words, only the second word goes here.
        If ss.Length >= 3 Then
            i = 2
        Else
            i = 1
        End If

        ' The loop does not run for a one-word name, so LastName comes back empty.
        For iMult As Integer = i To ss.Length - 1
            If res.Length > 0 Then
                res &= " "
            End If
            res &= ss(iMult)
        Next

        Return res

    End Function

    ''' <summary>
    ''' Moves the surname at FirstName into LastName
    ''' </summary>
    ''' <param name="pImportUser">User to update</param>
    Private Sub SurnameInFirstName(ByVal pImportUser As ImportUser)

        ' Surname inside FirstName
        Dim ss() = pImportUser.FirstName.Trim.Split(" "c)
        ' FirstName shall have 2 words
        If ss.Length = 2 Then
            ' Only a two-word FirstName is changed. "Jan de" with "Vries" becomes "Jan" and "de
            ' Vries".
            pImportUser.LastName = ss(1) & " " & pImportUser.LastName
            pImportUser.FirstName = ss(0)
        End If

    End Sub

    ''' <summary>
    ''' Swaps the first name and the last name
    ''' </summary>
    ''' <param name="pImportUser">User to update</param>
    Private Sub SwapFirstAndLastNames(ByVal pImportUser As ImportUser)

        ' store family name
        Dim tempName = pImportUser.LastName
        ' analyse FirstName
        Dim ss() = pImportUser.FirstName.Trim.Split(" "c)
        ' "Anna Maria" with "Berg" becomes LastName "Anna" and FirstName "Maria Berg". One-word or
        ' three-plus-word first names are swapped whole.
        If ss.Length = 2 Then
            pImportUser.LastName = ss(0)
            pImportUser.FirstName = ss(1) & " " & tempName
        Else
            ' one word first name; 
            pImportUser.LastName = pImportUser.FirstName
            pImportUser.FirstName = tempName
        End If

    End Sub

    ''' <summary>
    ''' Imports users to employees or functions based on their
    ''' IsFunction flag
    ''' </summary>
    Private Sub ImportUsers()

        ' A fresh context is created here, so the user and department lookups and every queued
        ' insert belong to this one context. Nothing is written until SubmitChanges is called on
        ' it.
        Me.m_Context = New TorriTixDataContext()

        ' Users flagged as neither employee nor function are skipped and do not advance the
        ' progress bar. IsEmployee is checked first, so it wins when both flags are set.
        For Each usr In Me.ListOfUsersToImport
            If usr.IsEmployee Then
                ' only for employees perform this
                ' update the progress bar
                Me.ProgressBarControl1.Increment(1)
                ' import employee
                ImportUserToEmployee(usr)
            ElseIf usr.IsFunction Then
                ' only for functions perform this
                ' update the progress bar
                Me.ProgressBarControl1.Increment(1)
                ' import function
                ImportUserToFunction(usr)
            End If
        Next usr

    End Sub

    ''' <summary>
    ''' Imports a new roster employee based on the given staff member
    ''' </summary>
    ''' <param name="pImportUser">User to import</param>
    Private Sub ImportUserToEmployee(ByVal pImportUser As ImportUser)

        ' import employees even if there is no function defined
        Dim newRosterEmployee As New tbl_RosterEmployee() With {
            .col_ConcurrentAppointments = pImportUser.EmployeeMaxConcurrentApp,
            .col_ConcurrentFunctions = pImportUser.EmployeeMaxConcurrentFnc,
            .col_FirstName = pImportUser.FirstName,
            .col_LastName = pImportUser.LastName,
            .tbl_User = (From u In Me.m_Context.tbl_Users
                         Where u.col_ID = pImportUser.UserID
                         Select u).FirstOrDefault,
            .col_UserID = User.UserId, ' set the user ID of the current user
            .col_UseInAppointments = True
        }

        ' set mandatory inactive status
        If pImportUser.IsActive And pImportUser.Departments.Length > 0 Then
            ' An employee starts active only when the user is active and at least one department
            ' was chosen. Otherwise they are imported inactive.
            newRosterEmployee.col_Inactivated = False
        Else
            newRosterEmployee.col_Inactivated = True
        End If

        ' add new employee
        Me.m_Context.tbl_RosterEmployees.InsertOnSubmit(newRosterEmployee)

        ' associate employee with department(s)
        For Each dept In pImportUser.Departments.Split(";"c)

            If dept.Trim.Length = 0 Then Continue For

            Dim d As New tbl_RosterEmployeeDepartment()
            d.tbl_RosterEmployee = newRosterEmployee
            ' Names come from the checked combo text, so Trim in the lookup removes spaces left
            ' around each name after splitting on the separator.
            d.tbl_Department = GetDepartmentByName(dept)
            ' Records the current application user, not the imported user.
            d.col_UserID = User.UserId
            Me.m_Context.tbl_RosterEmployeeDepartments.InsertOnSubmit(d)

        Next

    End Sub

    ''' <summary>
    ''' Returns the department object based on the given department name
    ''' </summary>
    ''' <param name="pDeptartmentName">Department name</param>
    ''' <returns>tbl_Department</returns>
    Private Function GetDepartmentByName(ByVal pDeptartmentName As String) As tbl_Department

        ' Returns Nothing when no department has that name. If several share the name, the first
        ' one found is used.
        Dim dept = (From d In Me.m_Context.tbl_Departments
                    Where d.col_Department = pDeptartmentName.Trim
                    Select d).FirstOrDefault

        Return dept

    End Function

End Class

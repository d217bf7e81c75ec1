' Builds LINQ queries over the roster data context's tables to look up employee functions,
' employees by department, delegates, employees linked to a user, label usage, clinic departments
' and customers by personal number. Most methods return deferred queries, so the database is read
' only when the caller enumerates the result. Errors raised at that point fall outside these Try
' blocks. IsLabelUsed and GetDepartmentIdsInClinic run their queries at once.
Option Strict On
Option Explicit On 

Imports System.Linq.Expressions
Imports DevExpress.Utils

Imports TorriTix.Data


Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

#Region "Get Data"

    ''' <summary>
    ''' Returns list of roster functions assigned to the employee
    ''' </summary>
    ''' <returns>List of roster functions</returns>
    ''' <remarks></remarks>
    Public Function GetEmployeeFunctionsList(ByVal pEmployeeID As Integer) _
        As IEnumerable(Of tbl_RosterFunction)
        Try
            ' Reaches functions through their employee-function links, so a function linked to the
            ' same employee more than once is returned once per link.
            Return (From f In tbl_RosterFunctions _
                    From ef In f.tbl_RosterEmployeeFunctions _
                    Where ef.col_EmployeeID = pEmployeeID _
                    Select f).AsEnumerable
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetEmployeesByDepartmentList(ByVal pDepartmentIDs As List(Of Integer)) As IEnumerable(Of tbl_RosterEmployee)
        Try
            ' An empty department list matches no employees; results are sorted by first name.
            Return (From d As tbl_RosterEmployee In tbl_RosterEmployees
                    Where pDepartmentIDs.Contains(CInt(d.col_DepartmentID))
                    Order By d.col_FirstName)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetEmployeeDelegates(ByVal pEmployeeID As Integer) As IQueryable(Of tbl_RosterEmployeeDelegate)
        Try
            ' Only errors while building the query reach this Catch, so callers must handle both
            ' Nothing and errors raised during enumeration.
            Return From d As tbl_RosterEmployeeDelegate In tbl_RosterEmployeeDelegates
                   Where d.col_Delegator = pEmployeeID
                   Select d
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Return roster employees that associated with user
    ''' </summary>
    ''' <param name="pUserID">r_torritix user id</param>
    ''' <returns>List of employees</returns>
    ''' <remarks></remarks>
    Public Function GetEmployeesAssociatedWithUser(ByVal pUserID As Integer) As IQueryable(Of tbl_RosterEmployee)
        Try
            ' The comparison with a nullable reference ID yields Nothing when no user is linked,
            ' and If maps that to False, so unlinked employees are excluded.
            Return From e In tbl_RosterEmployees _
                   Where CBool(If(e.col_RefUserID = CInt(pUserID), False)) _
                   Select e

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Checks whether a label is used by any roster appointment
    ''' </summary>
    ''' <param name="pLabelID">Label ID</param>
    ''' <returns>True if any label id exists in roster schedule table</returns>
    ''' <remarks></remarks>
    Public Function IsLabelUsed(ByVal pLabelID As Integer) As Boolean

        Try
            Dim query = From a In tbl_RosterAppointments _
                        Where a.col_Label = pLabelID _
                        Select a

            ' Count runs the query; any count of one or more means the label is used.
            If query.Count < 1 Then
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    Public Function GetDepartmentsByClinic(ByVal pClinic As Object) As IQueryable(Of tbl_Department)
        Return From d As tbl_Department In tbl_Departments
               Where d.tbl_Clinic.tbl_Consern.Equals(pClinic)
               Select d
    End Function

    Public Function GetDepartmentIdsInClinic(ByVal pClinic As Object) As Integer()
        ' ToArray runs the query now and returns only the department IDs.
        Return (From d As tbl_Department In tbl_Departments
                Where d.tbl_Clinic.tbl_Consern.Equals(pClinic)
                Select d.col_ID).ToArray

    End Function

    Public Function GetCustomersByPID(ByVal pPID As String) As IEnumerable(Of tbl_Customer)
        ' Spaces and hyphens are stripped from both sides, so "123 45-6" and a stored "12345-6"
        ' both become "123456"; pPID acts as a Like pattern.
        pPID = pPID.Replace(" ", "").Replace("-", "")
        Return (From c As tbl_Customer In tbl_Customers
                Where CType(c.col_PersonalNumber.Replace(" ", "").Replace("-", ""), String) Like pPID
                Select c).AsEnumerable
    End Function


#End Region


End Class

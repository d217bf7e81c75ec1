' Builds LINQ queries over roster employees, their function assignments, function delegates and
' appointments for the data context this class inherits. Most methods return deferred queries, so
' their filters and orderings run only when the caller enumerates the result. Exceptions raised
' while a query is built are rethrown to the caller, except in GetFunctionDelegates.
Imports TorriTix.Data
Imports Torritix.Roster.Utility

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

    ' provides a list of employees that satisfy BOTH conditions
    Public Function GetEmployeesByFunctionListAndDepartmentList(ByVal pFunctionList As List(Of Integer), ByVal pDepartmentList As List(Of Integer)) As IEnumerable(Of tbl_RosterEmployee)
        Dim resultList As IQueryable(Of tbl_RosterEmployee)
        Try
            ' The second From yields one row per function assignment. For example, an employee
            ' holding functions 3 and 5, with pFunctionList {3, 5} and a department in
            ' pDepartmentList, produces two rows, and Distinct reduces them to one. An empty list
            ' on either side matches nobody.
            resultList = From e In Me.tbl_RosterEmployees
                         From ef In e.tbl_RosterEmployeeFunctions
                         Where pFunctionList.Contains(ef.col_FunctionID) And pDepartmentList.Contains(e.col_DepartmentID)
                         Select e
                         Distinct
                         Order By e.col_FirstName, e.col_LastName
        Catch ex As Exception
            Throw ex
        End Try
        Return resultList.AsEnumerable
    End Function

    ' Gives a list of employees who satisfy BOTH conditions (employee category == pFunctionID && 
    ' employee department in pDepartmentsList
    Public Function GetEmployeesByFunctionAndDepartmentList(ByVal pFunctionID As Integer, ByVal pDepartmentsList As List(Of Integer)) As IEnumerable(Of tbl_RosterEmployee)
        Dim resultList As IEnumerable(Of tbl_RosterEmployee)
        Try
            ' Takes the result of GetEmployeesByFunctionID and keeps only employees whose
            ' department is in pDepartmentsList. The filter runs when the result is enumerated,
            ' not here.
            resultList = From e In GetEmployeesByFunctionID(pFunctionID)
                         Where pDepartmentsList.Contains(e.col_DepartmentID)
                         Select e
        Catch ex As Exception
            Throw ex
        End Try
        Return resultList
    End Function

    Public Function LinkedAppointments(ByVal pAppointment As tbl_RosterAppointment) As IEnumerable(Of tbl_RosterAppointment)
        ' The ids come from the appointment's col_LinkedAppointments via
        ' Utility.DeserializeResourceIds. Ids with no matching appointment row are simply absent
        ' from the result.
        Dim linkedApps = Utility.DeserializeResourceIds(pAppointment.col_LinkedAppointments)
        Dim resultList = From a In Me.tbl_RosterAppointments
                         Where linkedApps.Contains(a.col_ID)
                         Select a
        Return resultList.AsEnumerable
    End Function

    Public Function GetFunctionDelegates(ByVal pFunctionID As Integer) As IQueryable(Of TorriTix.Data.tbl_RosterFunctionDelegate)
        Dim query As IQueryable(Of TorriTix.Data.tbl_RosterFunctionDelegate)

        Try
            Dim sub_query = From d In Me.tbl_RosterFunctionDelegates
                             Where d.col_FunctionID = pFunctionID
            ' Return sits inside the Try. If the query cannot be built, the catch sets query to
            ' Nothing and control reaches End Function, so the caller receives Nothing instead of
            ' an exception.
            query = From d In sub_query
                        Select d
            Return query

        Catch ex As Exception
            query = Nothing
        End Try
    End Function

    Public Function GetEmployeeList() As IEnumerable(Of tbl_RosterEmployee)
        Dim query As IQueryable(Of tbl_RosterEmployee)
        Try
            ' Sorted by ShortName, unlike the other employee lists, which sort by first name.
            query = From e In Me.tbl_RosterEmployees
                        Select e
                        Order By e.ShortName
        Catch ex As Exception
            Throw ex
        End Try
        Return query.AsEnumerable
    End Function

    Public Function GetEmployeeQList() As IQueryable(Of tbl_RosterEmployee)
        Dim query As IQueryable(Of tbl_RosterEmployee)
        Try
            ' Sorting uses col_FirstName only, so employees sharing a first name come back in no
            ' defined order.
            Dim sub_query = From e In Me.tbl_RosterEmployees
                            Order By e.col_FirstName
            query = From e In sub_query
                        Select e
        Catch ex As Exception
            Throw ex
        End Try
        Return query
    End Function

    Public Function GetActiveEmployeeQList() As IQueryable(Of tbl_RosterEmployee)
        Dim query As IQueryable(Of tbl_RosterEmployee)
        Try
            ' Keeps only employees whose col_Inactivated flag is False.
            Dim sub_query = From e In Me.tbl_RosterEmployees
                            Where e.col_Inactivated = False
                            Order By e.col_FirstName
                            Select e
            query = From e In sub_query
        Catch ex As Exception
            Throw ex
        End Try
        Return query
    End Function

    Public Function GetActiveEmployeeFunctionsReadOnly() As IQueryable(Of tbl_RosterEmployeeFunction)
        Dim query As IQueryable(Of tbl_RosterEmployeeFunction)
        Try
            ' Filters through each function row's employee, so only assignments of active
            ' employees remain.
            Dim sub_query = From F In Me.tbl_RosterEmployeeFunctions
                            Where F.tbl_RosterEmployee.col_Inactivated = False

            query = From f In sub_query
        Catch ex As Exception
            Throw ex
        End Try
        Return query
    End Function

    Public Function GetEmployeeByID(ByVal pID As Integer) As tbl_RosterEmployee
        Dim query As tbl_RosterEmployee
        Try
            Dim sub_query = From e In Me.tbl_RosterEmployees
                            Where e.col_ID = pID
            ' Single throws if no employee, or more than one, has pID, and the catch passes that
            ' exception on to the caller.
            query = (From e In sub_query).Single
        Catch ex As Exception
            Throw ex
        End Try
        Return query
    End Function
End Class

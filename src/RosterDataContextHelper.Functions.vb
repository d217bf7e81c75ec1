' Adds LINQ to SQL queries over roster functions and the employees linked to them to the data
' context. The list methods return deferred queries, so SQL runs only when the caller enumerates
' them and any failure then falls outside these Try blocks, while GetFunctionByID and
' IsBelongToFunction run at once.
Option Strict On
Imports System
Imports System.Collections.Generic
Imports System.Data.Linq
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient

Imports TorriTix.Data
Imports TorriTix.Common.Bll

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

#Region "Functions"

    Public Function GetFunctions() As IEnumerable(Of tbl_RosterFunction)
        Try
            Return (From f In Me.tbl_RosterFunctions Select f Order By f.col_Name)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetFunctionsList() As IQueryable(Of tbl_RosterFunction)
        Try
            Dim lFunctions = (From f In Me.tbl_RosterFunctions Order By f.col_Name Select f)

            Return lFunctions
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetActiveFunctionsReadOnly() As IQueryable(Of tbl_RosterFunction)
        Try
            ' Keeps only functions whose col_Inactivated flag is False, ordered by name.
            Dim lFunctions = (From f In Me.tbl_RosterFunctions Where f.col_Inactivated = False Order By f.col_Name Select f)

            Return lFunctions
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetFunctionByID(ByVal pID As Integer) As tbl_RosterFunction
        Try
            ' SingleOrDefault returns Nothing when no row has this ID and throws if more than one
            ' does.
            Dim lFunctions = (From f In Me.tbl_RosterFunctions Where f.col_ID = pID Select f).SingleOrDefault

            Return lFunctions
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetEmployeesByFunctionID(ByVal pFunctionID As Integer) As IEnumerable(Of tbl_RosterEmployee)
        Try

            ' Joins each employee to its function link rows, so an employee with two links to the
            ' same function appears twice.
            Dim lEmployee = From e In Me.tbl_RosterEmployees _
                                  From ef In e.tbl_RosterEmployeeFunctions _
                                  Where ef.col_FunctionID = pFunctionID _
                                  Select e
            ' Sets the log on this context instance, so every later query it runs is logged,
            ' including this deferred one once enumerated.
            Me.Log = New LinqToSqlDebugWriter

            Return lEmployee
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function IsBelongToFunction(ByVal pEmployeeID As Integer, ByVal pFunctionID As Integer) As Boolean
        Try

            Dim lEmployee = From e In Me.tbl_RosterEmployees _
                                  From ef In e.tbl_RosterEmployeeFunctions _
                                  Where ef.col_FunctionID = pFunctionID _
                                  And e.col_ID = pEmployeeID _
                                  Select e

            ' Count sends a COUNT query immediately; any matching link row gives True.
            If lEmployee.Count < 1 Then Return False

            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function


#End Region


End Class

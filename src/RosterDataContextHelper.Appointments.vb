' Adds roster-appointment queries by type or ID, plus a command that grants or denies the current
' user SQL Server query-notification subscription.
Imports System.Text
Imports Torritix.Roster.Enumerators
Imports System.ServiceModel
Imports TorriTix.Data

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

#Region "Methods"
#Region "notification service"
    Public Sub SetChangeNotificationPermissionForUser(ByVal pPermission As ChangeNotificationPermission)
        Dim lSQLCommand As New StringBuilder
        With lSQLCommand
            ' Doubling ']' keeps the database and user names valid as bracketed identifiers.
            .AppendLine("USE [" & Connection.Database.Replace("]", "]]") & "];")
            ' The enum value's name becomes the verb placed before SUBSCRIBE.
            .AppendLine(pPermission.ToString & " SUBSCRIBE QUERY NOTIFICATIONS TO [" & My.User.Name.Replace("]", "]]") & "];")
        End With
        Try
            ' Failures are swallowed, so callers get no sign that the permission was left
            ' unchanged.
            ExecuteCommand(lSQLCommand.ToString)
        Catch ex As Exception
            'dát èistora musí mít práva dát uživateli práva
        End Try
    End Sub
#End Region

#Region "Selects for Audit"

#End Region
#End Region

#Region "Functions"

    Public Function GetAppointmentsByTypes(ByVal pTypes As List(Of AppointmentTypes)) As IQueryable(Of tbl_RosterAppointment)
        Try
            ' The query is deferred, so database errors surface on enumeration, outside this Try.
            Return From a In tbl_RosterAppointments Where pTypes.Contains(a.col_AppointmentTypeID) Order By a.col_ID Select a
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetOriginalRecurrenceInfo(ByVal pAppointmentID As Integer) As String
        ' Single throws unless exactly one row has this ID.
        Return (From a In tbl_RosterAppointments Where a.col_ID = pAppointmentID Select a).Single.col_RecurrenceInfo
    End Function

#End Region
End Class

' Extends the LINQ to SQL data context with roster appointment queries and a SQL Server
' change-notification hookup. The query functions build deferred queries that filter by
' appointment type. The date-ranged overloads also keep rows whose start date falls in the range
' or whose recurrence window overlaps it. AddQueryNotification re-runs a given command on a new
' SqlConnection with a SqlDependency attached, restarting the listener on the "AppointmentsQueue"
' queue first. When the server reports a change, the handler reloads the tracked appointment
' entities from the database.
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient
Imports System.Linq.Expressions
Imports System.Security.Permissions
Imports TorriTix.Data

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext


    Public Function GetAppointments() As IEnumerable(Of tbl_RosterAppointment)
        Try
            ' The query is only built here; it runs against the database when the caller
            ' enumerates the result.
            Return From a In Me.tbl_RosterAppointments _
                       Select a
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetAppointmentsByType(ByVal pAppointmentType As AppointmentTypes) As IEnumerable(Of tbl_RosterAppointment)
        Try
            Dim aAppointments As IQueryable(Of tbl_RosterAppointment) = From a In Me.tbl_RosterAppointments _
            Where (a.col_AppointmentTypeID = CInt(pAppointmentType)) _
            Select a

            ' AsEnumerable makes any further LINQ operators the caller applies run in memory
            ' instead of being translated to SQL.
            Return aAppointments.AsEnumerable
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Same filter as GetAppointmentsByType, returned as IQueryable so callers can add operators
    ''' that are still translated to SQL.
    ''' </summary>
    Public Function GetAppointmentsByTypeReadOnly(ByVal pAppointmentType As AppointmentTypes) As IQueryable(Of tbl_RosterAppointment)
        Dim aAppointments As IQueryable(Of tbl_RosterAppointment) = From a In Me.tbl_RosterAppointments _
            Where (a.col_AppointmentTypeID = CInt(pAppointmentType)) _
            Select a
        Return aAppointments
    End Function

    Public Function GetAppointmentsByType(ByVal pAppointmentType As AppointmentTypes, ByVal pFromDate As Date, ByVal pToDate As Date) As IQueryable(Of tbl_RosterAppointment)
        Try
            ' AndAlso binds tighter than Or in VB, so a row matches on type plus start-in-range,
            ' or on type plus overlapping recurrence. Example: for 1 Mar to 31 Mar, a row starting
            ' 10 Jan with RecurrenceStart 10 Jan and no RecurrenceEnd matches through the second
            ' branch.
            Dim aAppointments As IQueryable(Of tbl_RosterAppointment) = From a In Me.tbl_RosterAppointments _
            Where (a.col_AppointmentTypeID = CInt(pAppointmentType) AndAlso a.col_StartDate >= pFromDate AndAlso a.col_StartDate <= pToDate Or _
                       (a.col_AppointmentTypeID = CInt(pAppointmentType) AndAlso (a.col_RecurrenceStart <= pToDate) AndAlso (a.col_RecurrenceEnd Is Nothing OrElse a.col_RecurrenceEnd >= pFromDate))) _
            Select a

            Return aAppointments
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function GetAppointmentsByTypes(ByVal pTypes As List(Of AppointmentTypes), ByVal pFromDate As Date, ByVal pToDate As Date) As IQueryable(Of tbl_RosterAppointment)
        Try
            ' pTypes.Contains becomes an IN list in SQL, and ordering by col_ID gives callers a
            ' stable row order.
            Dim aAppointments As IQueryable(Of tbl_RosterAppointment) = From a In Me.tbl_RosterAppointments _
            Where (pTypes.Contains(a.col_AppointmentTypeID) AndAlso a.col_StartDate >= pFromDate AndAlso a.col_StartDate <= pToDate Or _
                       (pTypes.Contains(a.col_AppointmentTypeID) AndAlso (a.col_RecurrenceStart <= pToDate) AndAlso (a.col_RecurrenceEnd Is Nothing OrElse a.col_RecurrenceEnd >= pFromDate))) _
            Order By a.col_ID Ascending _
            Select a

            Return aAppointments
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Copies only the SQL text and each parameter's name, DbType and value from dc, with every
    ''' parameter set to Input.
    ''' </summary>
    Public Sub AddQueryNotification(ByVal dc As System.Data.Common.DbCommand)

        SetChangeNotificationPermissionForUser(ChangeNotificationPermission.GRANT)

        If Not DoesUserHavePermission() Then
            SetChangeNotificationPermissionForUser(ChangeNotificationPermission.GRANT)
        End If
        ' Stopping and then starting the listener for this connection string and queue leaves one
        ' active listener to receive the notifications.
        SqlDependency.Stop(Me.Connection.ConnectionString, "AppointmentsQueue")
        SqlDependency.Start(Me.Connection.ConnectionString, "AppointmentsQueue")
        Using connection As New SqlConnection(Me.Connection.ConnectionString)
            Using command As SqlCommand = connection.CreateCommand
                command.CommandType = CommandType.Text
                command.CommandText = dc.CommandText
                Dim count As Integer = dc.Parameters.Count
                For s As Integer = 0 To count - 1
                    Dim toAdd As SqlParameter = New SqlParameter(dc.Parameters(s).ParameterName, dc.Parameters(s).DbType)
                    toAdd.Direction = ParameterDirection.Input
                    toAdd.DbType = dc.Parameters(s).DbType
                    toAdd.Value = dc.Parameters(s).Value
                    command.Parameters.Add(toAdd)

                Next
                ' Clearing Notification lets the SqlDependency built next attach its own
                ' notification request to the command.
                command.Notification = Nothing
                Dim dependency As New SqlDependency(command)
                ' Add our event handler.
                RemoveHandler dependency.OnChange, AddressOf AppointmentList_ServerChangesDetected
                AddHandler dependency.OnChange, AddressOf AppointmentList_ServerChangesDetected
                connection.Open()
                ' Executing the command registers the subscription on the server; the rows are not
                ' needed, so the reader is closed at once.
                command.ExecuteReader().Close()


            End Using
        End Using

    End Sub

    ''' <summary>
    ''' SqlDependency fires once per subscription, so a further change is only seen after
    ''' AddQueryNotification runs again.
    ''' </summary>
    Private Sub AppointmentList_ServerChangesDetected(ByVal Sender As Object, ByVal e As EventArgs)
        Me.Refresh(System.Data.Linq.RefreshMode.OverwriteCurrentValues, Me.tbl_RosterAppointments)
    End Sub

    ''' <summary>
    ''' Returns False when the demand for unrestricted SqlClientPermission throws, and True
    ''' otherwise.
    ''' </summary>
    Private Function DoesUserHavePermission() As Boolean
        Try
            Dim permission As SqlClientPermission = New SqlClientPermission(PermissionState.Unrestricted)
            permission.Demand()
            SetChangeNotificationPermissionForUser(ChangeNotificationPermission.GRANT)

            Return True
        Catch e As Exception
            Return False
        End Try
    End Function

End Class

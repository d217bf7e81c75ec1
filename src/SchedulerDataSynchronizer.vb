Imports System.Linq.Expressions
Imports DevExpress.Cpa.DevUtils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.Native
Imports DevExpress.XtraScheduler.Internal
Imports System.Runtime.CompilerServices
Imports Torritix.Common
Imports Torritix.Data
Imports System.Data.SqlClient
Imports System.Data.Common
Imports Torritix.Interop
Imports Torritix.Security


''' <summary>
''' Keeps the in-memory appointment list in step with roster changes made by other users.
''' </summary>
Public Class SchedulerDataSynchronizer

#Region "Declarations"

    Dim m_SchedulerAppointments As DBAppointmentList = Nothing
    Dim m_UserID As Integer = Nothing
    Dim m_AppointmentType As DevTypes.AppointmentTypes
    ''' <summary>
    ''' An Integer set to Nothing starts at 0, so every change log row with a positive ID passes the
    ''' ID filter.
    ''' </summary>
    Dim m_LastChangeLogRowID As Integer = Nothing
    Dim m_AppointmentID As Integer
    Dim m_DeleteList As List(Of Integer)

#End Region

#Region "Public"
    Public Sub UpdateSchedulerStorage(SchedulerCtrl As SchedulerControl, pRunEveryNoOfMinutes As Integer,
                                      pGetAppointmentType As DevTypes.AppointmentTypes, pUserID As Integer)

        m_UserID = pUserID

        ' Check if there are changes first
        Dim changeCount As Integer

        Using l_Context As New TorriTixDataContext
            ' The count only reads rows, so entity tracking is switched off.
            l_Context.ObjectTrackingEnabled = False
            ' Counts rows newer than the last seen row that were written by another user and carry
            ' a timestamp up to Now.
            changeCount = l_Context.tbl_RosterAppointmentsChangelogs.Where(Function(l) (l.col_ID > m_LastChangeLogRowID AndAlso
                l.col_UserID <> User.UserId AndAlso l.col_Timestamp <= Now)).Select(Function(l) l).Count
        End Using

        If (changeCount > 0) Then
        End If

    End Sub

    Private Sub StartUpdate()

    End Sub

    Private Sub UpdateStorageEntries(ByVal pUpdateAppointments As DBAppointmentList)

        For Each a As tbl_RosterAppointment In pUpdateAppointments
            'Link Database Appointments with Scheduler Storage appointments
            'loop though all given appointments and update info
#Disable Warning BC42016 ' Conversion from 'Integer' to 'Boolean' is not valid. Consider using one of the 'CBool', 'To', or 'IsTrue' operators instead.
            ' Find takes a predicate with only the item, so the wanted ID is handed over in this
            ' field and calls on one instance must not interleave.
            m_AppointmentID = a.col_ID

            Dim a_Select = m_SchedulerAppointments.Find(AddressOf MatchAppointmentID)
            If a_Select IsNot Nothing Then
                m_SchedulerAppointments(m_SchedulerAppointments.IndexOf(a_Select)) = a
            End If

#Enable Warning BC42016 ' Conversion from 'Integer' to 'Boolean' is not valid. Consider using one of the 'CBool', 'To', or 'IsTrue' operators instead.
        Next
    End Sub


    Private Sub InsertStorageEntries(ByVal pInsertAppointments As DBAppointmentList)

        'New Database Appointment has to be added to Scheduler Appointment List
        m_SchedulerAppointments.AddRange(pInsertAppointments)
    End Sub

    Private Sub DeleteStorageEntries(ByVal pDeleteAppointments As List(Of Integer))
        ' RemoveAll reads this field through MatchAppointmentIDs.
        m_DeleteList = pDeleteAppointments
        'Remove Scheduler Appointments, that were deleted from the Database Appointments List - they are not in Scheduler anymore
        'Loop though all ScheduleAppointments and check whether ID is contained in pDeletedAppointment list
        m_SchedulerAppointments.RemoveAll(AddressOf MatchAppointmentIDs)
    End Sub

    Private Function MatchAppointmentIDs(pAppointment As tbl_RosterAppointment) As Boolean
        If m_DeleteList.Contains(pAppointment.col_ID) Then Return True
        Return False
    End Function

    Private Function MatchAppointmentID(pAppointment As tbl_RosterAppointment) As Boolean
        If pAppointment.col_ID = m_AppointmentID Then Return True
        Return False
    End Function

#End Region

#Region "Public"

    ''' <summary>
    ''' Starts at the earliest start date and rises to the latest change by another user. For
    ''' example, start dates of 1 and 3 March and a foreign change on 2 March return 2 March. An
    ''' empty list makes Min throw.
    ''' </summary>
    Public Function GetLastUpdateDate() As Date
        Dim l_LastUpdate = (From a As tbl_RosterAppointment In m_SchedulerAppointments
                            Select a.col_StartDate).Min

        For Each a In m_SchedulerAppointments.Select(Function(s) s)
            Dim l_ChangeLogDate = Date.MinValue
            ' Max over no rows throws, so the count is checked first and appointments without
            ' foreign changes keep MinValue.
            If (From l In a.tbl_RosterAppointmentsChangelogs Where l.col_UserID <> m_UserID Select l).Count > 0 Then
                l_ChangeLogDate = (From l In a.tbl_RosterAppointmentsChangelogs Where l.col_UserID <> m_UserID Select l).Max(Function(t) t.col_Timestamp)
            End If
            If l_ChangeLogDate > l_LastUpdate Then l_LastUpdate = l_ChangeLogDate
        Next
        Return l_LastUpdate
    End Function

#End Region

End Class

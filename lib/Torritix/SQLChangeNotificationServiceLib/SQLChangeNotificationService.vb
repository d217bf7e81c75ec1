Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Torritix.Data

Namespace Torritix.SQLChangeNotificationServiceLib

    ''' <summary>
    ''' Tells when the rows of a table change, by polling: every PollInterval milliseconds it reads a
    ''' fingerprint of the table's rows (only of the row whose col_ID is RowID, when RowID is above 0)
    ''' through TorriTixDataContext's connection, and raises SubscriptionHasChanged when it differs
    ''' from the one before. The event comes on the synchronization context of the thread that
    ''' subscribed (the form's thread), else on a worker thread. The designer's constructor only holds
    ''' the settings; the subscription starts with New(tableName, rowId, pollInterval).
    ''' </summary>
    Public Class SQLChangeNotificationService
        Inherits Component

        Public Event SubscriptionHasChanged()

        Public Property TableName As String
        Public Property RowID As Integer
        Public Property PollInterval As Integer

        Private m_Timer As Timer
        Private m_Context As SynchronizationContext
        Private m_Fingerprint As Long?
        Private m_Polling As Integer

        Public Sub New(ByVal container As IContainer)
            container.Add(Me)
        End Sub

        Public Sub New(ByVal pTableName As String, ByVal pRowId As Integer, ByVal pPollInterval As Integer)
            If Not Regex.IsMatch(If(pTableName, ""), "^\w+$") Then Throw New ArgumentException("Not a table name: " & pTableName, NameOf(pTableName))
            TableName = pTableName
            RowID = pRowId
            PollInterval = pPollInterval
            m_Context = SynchronizationContext.Current
            Try
                m_Fingerprint = ReadFingerprint()
            Catch ex As Exception
                ' The database is out of reach: the first poll that reaches it takes the fingerprint.
                Trace.TraceWarning("SQLChangeNotificationService: " & ex.Message)
            End Try
            m_Timer = New Timer(AddressOf Poll, Nothing, pPollInterval, pPollInterval)
        End Sub

        Public Sub CancelSubscription()
            Dim timer = Interlocked.Exchange(m_Timer, Nothing)
            If timer IsNot Nothing Then timer.Dispose()
        End Sub

        Private Sub Poll(ByVal state As Object)
            ' A poll that is still running when the timer fires again lets that turn pass.
            If Interlocked.Exchange(m_Polling, 1) = 1 Then Return
            Try
                Dim fingerprint = ReadFingerprint()
                Dim changed = m_Fingerprint.HasValue AndAlso m_Fingerprint.Value <> fingerprint
                m_Fingerprint = fingerprint
                If changed AndAlso m_Timer IsNot Nothing Then
                    If m_Context Is Nothing Then
                        RaiseEvent SubscriptionHasChanged()
                    Else
                        m_Context.Post(Sub() If m_Timer IsNot Nothing Then RaiseEvent SubscriptionHasChanged(), Nothing)
                    End If
                End If
            Catch ex As Exception
                Trace.TraceWarning("SQLChangeNotificationService: " & ex.Message)
            Finally
                m_Polling = 0
            End Try
        End Sub

        ''' <summary>The row count and a sum of row hashes, so that the order the rows come in does not matter.</summary>
        Private Function ReadFingerprint() As Long
            Const modulus As Long = 1000000000000037L
            Dim total As Long = 0
            Dim count As Long = 0
            Using ctx As New TorriTixDataContext
                Dim connection = ctx.Connection
                connection.Open()
                Using command = connection.CreateCommand()
                    command.CommandText = "SELECT * FROM [" & TableName & "]"
                    If RowID > 0 Then
                        command.CommandText &= " WHERE [col_ID] = @RowID"
                        Dim parameter = command.CreateParameter()
                        parameter.ParameterName = "@RowID"
                        parameter.Value = RowID
                        command.Parameters.Add(parameter)
                    End If
                    Using reader = command.ExecuteReader()
                        While reader.Read()
                            Dim row As Long = 17
                            For i = 0 To reader.FieldCount - 1
                                Dim value = reader.GetValue(i)
                                Dim text = If(TypeOf value Is Byte(), Convert.ToBase64String(DirectCast(value, Byte())), Convert.ToString(value, Globalization.CultureInfo.InvariantCulture))
                                row = (row * 31 + text.GetHashCode() + 2147483648L) Mod modulus
                            Next
                            total = (total + row) Mod modulus
                            count += 1
                        End While
                    End Using
                End Using
            End Using
            Return (total * 31 + count) Mod modulus
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            CancelSubscription()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

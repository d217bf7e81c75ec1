' Stand-in for Microsoft SQL Server: a command (System.Data.SqlClient.SqlCommand's part) that rewrites its T-SQL
' into MariaDB SQL (TSqlRewriter) and runs it through MySqlConnector. Parameters are MySqlConnector's.
Imports System.Data.Common
Imports MySqlConnector

Namespace SqlServer

    Public NotInheritable Class SqlServerCommand
        Inherits DbCommand

        Private mConnection As SqlServerConnection
        Private mTransaction As SqlServerTransaction
        Private ReadOnly mParameters As New SqlServerParameterCollection

        Public Overrides Property CommandText As String
        Public Overrides Property CommandTimeout As Integer = 30
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return mConnection
            End Get
            Set(value As DbConnection)
                mConnection = DirectCast(value, SqlServerConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return mTransaction
            End Get
            Set(value As DbTransaction)
                mTransaction = DirectCast(value, SqlServerTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New MySqlParameter
        End Function

        ''' <summary>
        ''' Does nothing, whereas SqlCommand.Prepare prepares the statement on the server.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub

        ''' <summary>
        ''' Does nothing, whereas SqlCommand.Cancel tries to stop a command that is running.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim result As TSqlRewriter.Result = Nothing
            Using cmd = ToMariaDb(result)
                Dim count = cmd.ExecuteNonQuery()
                Finish(result)
                Return count
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim result As TSqlRewriter.Result = Nothing
            Using cmd = ToMariaDb(result)
                Dim value = cmd.ExecuteScalar()
                Finish(result)
                Return value
            End Using
        End Function

        Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
            Dim result As TSqlRewriter.Result = Nothing
            Dim cmd = ToMariaDb(result)
            Dim reader = cmd.ExecuteReader(behavior)
            Finish(result)
            Return reader
        End Function

        ' The MariaDB command for this T-SQL command: rewritten text, the input parameters, the same transaction.
        Private Function ToMariaDb(ByRef result As TSqlRewriter.Result) As MySqlCommand
            If mConnection Is Nothing Then Throw New InvalidOperationException("The command has no connection.")
            If CommandType <> CommandType.Text Then
                Throw New NotSupportedException("SqlServer stand-in: only CommandType.Text is rewritten for MariaDB; call a stored procedure with EXEC.")
            End If
            result = TSqlRewriter.Rewrite(CommandText, New Schema(Me))
            Dim cmd As New MySqlCommand(result.Text, mConnection.Inner) With {.CommandTimeout = CommandTimeout}
            If mTransaction IsNot Nothing Then cmd.Transaction = mTransaction.Inner
            For Each p As MySqlParameter In mParameters
                Select Case p.Direction
                    Case ParameterDirection.Input
                        Dim escape As String = Nothing
                        If result.LikePatterns.TryGetValue(p.ParameterName, escape) AndAlso TypeOf p.Value Is String Then
                            Dim copy = p.Clone()
                            copy.Value = TSqlRewriter.LikePattern(CStr(p.Value), escape)
                            cmd.Parameters.Add(copy)
                        ElseIf TypeOf p.Value Is Date AndAlso CDate(p.Value).Ticks Mod TimeSpan.TicksPerMillisecond <> 0 Then
                            ' As SQL Server's datetime, the DATETIME(3) columns keep milliseconds: a parameter is
                            ' compared and stored at that precision.
                            Dim copy = p.Clone()
                            Dim d = CDate(p.Value)
                            copy.Value = New Date(d.Ticks - d.Ticks Mod TimeSpan.TicksPerMillisecond, d.Kind)
                            cmd.Parameters.Add(copy)
                        Else
                            cmd.Parameters.Add(p.Clone())
                        End If
                    ' SqlCommand passes back Output, InputOutput and ReturnValue parameters. Here
                    ' only the one the rewriter names as the return value is accepted, it is never
                    ' sent to MariaDB, and Finish fills it in afterwards.
                    Case Else
                        ' LINQ to SQL passes EXEC @RETURN_VALUE = ... an output parameter; no other has a counterpart.
                        If Not String.Equals(p.ParameterName, result.ReturnValue, StringComparison.OrdinalIgnoreCase) Then
                            Throw New NotSupportedException("SqlServer stand-in: MariaDB has no counterpart for the output parameter " & p.ParameterName & ".")
                        End If
                End Select
            Next
            Return cmd
        End Function

        ' A stored procedure of MariaDB returns no status: the T-SQL return value of a procedure that ends normally is 0.
        Private Sub Finish(result As TSqlRewriter.Result)
            ' SqlCommand gives the status the procedure actually returns. Here it is 0 even when
            ' the procedure would RETURN another value.
            If result.ReturnValue Is Nothing Then Return
            For Each p As MySqlParameter In mParameters
                If String.Equals(p.ParameterName, result.ReturnValue, StringComparison.OrdinalIgnoreCase) Then p.Value = 0
            Next
        End Sub

        Private NotInheritable Class Schema
            Implements TSqlRewriter.ISchema

            Private ReadOnly mCommand As SqlServerCommand

            Public Sub New(command As SqlServerCommand)
                mCommand = command
            End Sub

            Public Function ProcedureParameters(name As String) As List(Of String) Implements TSqlRewriter.ISchema.ProcedureParameters
                Return mCommand.mConnection.ProcedureParameters(name, mCommand.mTransaction)
            End Function

            Public Function ColumnType(table As String, column As String) As Char Implements TSqlRewriter.ISchema.ColumnType
                Return mCommand.mConnection.ColumnType(table, column, mCommand.mTransaction)
            End Function

            Public Function ParameterType(name As String) As Char Implements TSqlRewriter.ISchema.ParameterType
                Dim i = mCommand.mParameters.IndexOf(name)
                Dim value = If(i < 0, Nothing, mCommand.mParameters(i).Value)
                If TypeOf value Is String OrElse TypeOf value Is Char Then Return "S"c
                If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Short OrElse TypeOf value Is Byte Then Return "I"c
                Return "?"c
            End Function

        End Class

    End Class

    Public NotInheritable Class SqlServerParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly mItems As New List(Of MySqlParameter)

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return mItems.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return mItems
            End Get
        End Property

        Public Overrides Function Add(value As Object) As Integer
            ' Anything but a MySqlParameter throws InvalidCastException. Unlike
            ' SqlParameterCollection, this does not refuse Nothing or a parameter that already
            ' belongs to another collection.
            mItems.Add(DirectCast(value, MySqlParameter))
            Return mItems.Count - 1
        End Function

        Public Overrides Sub AddRange(values As Array)
            For Each v In values
                Add(v)
            Next
        End Sub

        Public Overrides Sub Clear()
            mItems.Clear()
        End Sub

        Public Overrides Function Contains(value As Object) As Boolean
            Return mItems.Contains(TryCast(value, MySqlParameter))
        End Function

        Public Overrides Function Contains(value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(array As Array, index As Integer)
            DirectCast(mItems, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return mItems.GetEnumerator()
        End Function

        Public Overrides Function IndexOf(value As Object) As Integer
            Return mItems.IndexOf(TryCast(value, MySqlParameter))
        End Function

        Public Overrides Function IndexOf(parameterName As String) As Integer
            Return mItems.FindIndex(Function(p) String.Equals(p.ParameterName.TrimStart("@"c), parameterName.TrimStart("@"c), StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(index As Integer, value As Object)
            mItems.Insert(index, DirectCast(value, MySqlParameter))
        End Sub

        Public Overrides Sub Remove(value As Object)
            mItems.Remove(TryCast(value, MySqlParameter))
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            mItems.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(parameterName As String)
            ' For a name not in the collection, IndexOf gives -1, and List.RemoveAt throws
            ' ArgumentOutOfRangeException, where SqlParameterCollection throws
            ' IndexOutOfRangeException.
            RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Function GetParameter(index As Integer) As DbParameter
            Return mItems(index)
        End Function

        Protected Overrides Function GetParameter(parameterName As String) As DbParameter
            Dim i = IndexOf(parameterName)
            If i < 0 Then Throw New IndexOutOfRangeException("No parameter " & parameterName & ".")
            Return mItems(i)
        End Function

        Protected Overrides Sub SetParameter(index As Integer, value As DbParameter)
            mItems(index) = DirectCast(value, MySqlParameter)
        End Sub

        Protected Overrides Sub SetParameter(parameterName As String, value As DbParameter)
            mItems(IndexOf(parameterName)) = DirectCast(value, MySqlParameter)
        End Sub

    End Class

End Namespace

' Stand-in for Microsoft SQL Server: a connection (System.Data.SqlClient.SqlConnection's part) over a
' MySqlConnector connection to the local MariaDB server.
Imports System.Data.Common
Imports MySqlConnector

Namespace SqlServer

    Public NotInheritable Class SqlServerConnection
        Inherits DbConnection

        Friend ReadOnly Inner As MySqlConnection

        Public Sub New()
            Inner = New MySqlConnection
            AddHandler Inner.StateChange, Sub(s, e) OnStateChange(e)
        End Sub

        Public Sub New(connectionString As String)
            Me.New()
            Me.ConnectionString = connectionString
        End Sub

        Private mConnectionString As String = ""

        Public Overrides Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(value As String)
                ' The session runs with NO_BACKSLASH_ESCAPES (see Open), so parameter values are sent unescaped too.
                Dim builder As New MySqlConnectionStringBuilder(If(value, "")) With {.NoBackslashEscapes = True}
                Inner.ConnectionString = builder.ConnectionString
                mConnectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return Inner.Database
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return Inner.DataSource
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return Inner.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return Inner.State
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(databaseName As String)
            Inner.ChangeDatabase(databaseName)
        End Sub

        Public Overrides Sub Open()
            Inner.Open()
            ' T-SQL knows no backslash escapes: a backslash in a literal or a LIKE pattern is a plain character.
            Using cmd As New MySqlCommand("SET SESSION sql_mode = CONCAT(@@SESSION.sql_mode, ',NO_BACKSLASH_ESCAPES')", Inner)
                ' Unlike SqlConnection.Open, this sends one statement on the new session before
                ' returning, so an error from it makes Open throw with the connection already
                ' open.
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Overrides Sub Close()
            Inner.Close()
        End Sub

        Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
            Return New SqlServerTransaction(Me, Inner.BeginTransaction(isolationLevel))
        End Function

        Public Overrides Sub EnlistTransaction(transaction As System.Transactions.Transaction)
            Inner.EnlistTransaction(transaction)
        End Sub

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New SqlServerCommand With {.Connection = Me}
        End Function

        Protected Overrides ReadOnly Property DbProviderFactory As DbProviderFactory
            Get
                Return SqlServerFactory.Instance
            End Get
        End Property

        ' Stored procedures' parameters and tables' column types, per connection string.
        Private Shared ReadOnly Procedures As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
        ''' <summary>
        ''' Both caches are Shared by every connection and filled once per connection string and
        ''' name, so a procedure or table altered later keeps its first answer for the life of the
        ''' process; SqlConnection keeps nothing of the kind.
        ''' </summary>
        Private Shared ReadOnly Columns As New Dictionary(Of String, Dictionary(Of String, Char))(StringComparer.OrdinalIgnoreCase)

        ' The parameter names of a stored procedure in the order of its declaration, for EXEC with named arguments.
        Friend Function ProcedureParameters(name As String, transaction As SqlServerTransaction) As List(Of String)
            Dim key = mConnectionString & "|" & name
            Dim names As List(Of String) = Nothing
            SyncLock Procedures
                If Procedures.TryGetValue(key, names) Then Return names
            End SyncLock
            names = New List(Of String)
            For Each row In Query("SELECT PARAMETER_NAME FROM information_schema.PARAMETERS WHERE SPECIFIC_SCHEMA = DATABASE() " &
                                  "AND SPECIFIC_NAME = @name AND ROUTINE_TYPE = 'PROCEDURE' AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", name, transaction)
                names.Add(row(0))
            Next
            SyncLock Procedures
                Procedures(key) = names
            End SyncLock
            Return names
        End Function

        ' "S" for a text column, "I" for an integer one (BOOLEAN, T-SQL's bit, is neither), "?" otherwise.
        Friend Function ColumnType(table As String, column As String, transaction As SqlServerTransaction) As Char
            Dim key = mConnectionString & "|" & table
            Dim types As Dictionary(Of String, Char) = Nothing
            SyncLock Columns
                Columns.TryGetValue(key, types)
            End SyncLock
            If types Is Nothing Then
                types = New Dictionary(Of String, Char)(StringComparer.OrdinalIgnoreCase)
                For Each row In Query("SELECT COLUMN_NAME, DATA_TYPE FROM information_schema.COLUMNS WHERE TABLE_SCHEMA = DATABASE() AND TABLE_NAME = @name", table, transaction)
                    Select Case row(1).ToLowerInvariant
                        Case "char", "varchar", "tinytext", "text", "mediumtext", "longtext", "enum", "set"
                            types(row(0)) = "S"c
                        Case "int", "bigint", "smallint", "mediumint"
                            types(row(0)) = "I"c
                    End Select
                Next
                SyncLock Columns
                    Columns(key) = types
                End SyncLock
            End If
            Dim type As Char
            Return If(types.TryGetValue(column, type), type, "?"c)
        End Function

        Private Function Query(sql As String, name As String, transaction As SqlServerTransaction) As List(Of String())
            Dim rows As New List(Of String())
            Using cmd As New MySqlCommand(sql, Inner)
                cmd.Transaction = If(transaction Is Nothing, Nothing, transaction.Inner)
                cmd.Parameters.AddWithValue("@name", name)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        Dim row(r.FieldCount - 1) As String
                        For i = 0 To r.FieldCount - 1
                            row(i) = Convert.ToString(r.GetValue(i))
                        Next
                        rows.Add(row)
                    End While
                End Using
            End Using
            Return rows
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

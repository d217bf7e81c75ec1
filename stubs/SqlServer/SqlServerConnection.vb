' Stand-in for Microsoft SQL Server: a connection (System.Data.SqlClient.SqlConnection's part) over a
' MySqlConnector connection to the local MariaDB server.
Imports System.Data.Common
Imports MySqlConnector

Namespace SqlServer

    Public NotInheritable Class SqlServerConnection
        Inherits DbConnection

        Friend ReadOnly Inner As MySqlConnection
        Private ReadOnly mProcedures As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
            Inner = New MySqlConnection
            AddHandler Inner.StateChange, Sub(s, e) OnStateChange(e)
        End Sub

        Public Sub New(connectionString As String)
            Me.New()
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Inner.ConnectionString
            End Get
            Set(value As String)
                Inner.ConnectionString = value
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

        ' The parameter names of a stored procedure in the order of its declaration, for EXEC with named arguments.
        Friend Function ProcedureParameters(name As String, transaction As SqlServerTransaction) As List(Of String)
            Dim names As List(Of String) = Nothing
            If mProcedures.TryGetValue(name, names) Then Return names
            names = New List(Of String)
            Using cmd As New MySqlCommand("SELECT PARAMETER_NAME FROM information_schema.PARAMETERS " &
                    "WHERE SPECIFIC_SCHEMA = DATABASE() AND SPECIFIC_NAME = @name AND ROUTINE_TYPE = 'PROCEDURE' " &
                    "AND ORDINAL_POSITION > 0 ORDER BY ORDINAL_POSITION", Inner)
                cmd.Transaction = If(transaction Is Nothing, Nothing, transaction.Inner)
                cmd.Parameters.AddWithValue("@name", name)
                Using r = cmd.ExecuteReader()
                    While r.Read()
                        names.Add(r.GetString(0))
                    End While
                End Using
            End Using
            mProcedures(name) = names
            Return names
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

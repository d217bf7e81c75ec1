' Stand-in for Microsoft SQL Server: a transaction (System.Data.SqlClient.SqlTransaction's part) over a
' MySqlConnector transaction.
Imports System.Data.Common
Imports MySqlConnector

Namespace SqlServer

    Public NotInheritable Class SqlServerTransaction
        Inherits DbTransaction

        Private ReadOnly mConnection As SqlServerConnection
        Friend ReadOnly Inner As MySqlTransaction

        Friend Sub New(connection As SqlServerConnection, inner As MySqlTransaction)
            mConnection = connection
            Me.Inner = inner
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                ' Still gives the connection after Commit or Rollback, where
                ' SqlTransaction.Connection gives null once the transaction completes.
                Return mConnection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Inner.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Inner.Commit()
        End Sub

        Public Overrides Sub Rollback()
            Inner.Rollback()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Inner.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace

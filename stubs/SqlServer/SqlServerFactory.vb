' Stand-in for Microsoft SQL Server: the ADO.NET provider factory that App.config registers (invariant name
' "SqlServer"); its connections hand the T-SQL they are given, rewritten for MariaDB, to MySqlConnector.
Imports System.Data.Common

Namespace SqlServer

    Public NotInheritable Class SqlServerFactory
        Inherits DbProviderFactory

        ' DbProviderFactories.GetFactory reads this field.
        Public Shared ReadOnly Instance As New SqlServerFactory

        Private Sub New()
        End Sub

        Public Overrides Function CreateConnection() As DbConnection
            Return New SqlServerConnection
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New SqlServerCommand
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            Return New MySqlConnector.MySqlParameter
        End Function

        Public Overrides Function CreateConnectionStringBuilder() As DbConnectionStringBuilder
            Return New MySqlConnector.MySqlConnectionStringBuilder
        End Function

    End Class

End Namespace

' Defines grant and revoke choices for changing a notification permission, numbered 0 and 1.
Option Infer On

Imports TorriTix.Data
Imports System.Data.Linq.SqlClient
Imports System.Data.Linq


Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext

    Public Enum ChangeNotificationPermission As Integer
        GRANT = 0
        REVOKE = 1
    End Enum

End Class

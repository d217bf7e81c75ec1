' Builds LINQ to SQL queries over the data context for customers, their contact logs, users and
' clinics. Most methods return queries that run only when enumerated, so the context must still be
' open at that point.
Imports TorriTix.Data
Imports System.Data.Linq

Partial Public Class RosterDataContextHelper
    Inherits TorriTixDataContext


#Region " Customers "
    Public Function GetCustomerByID(ByVal pCustomerID As Integer) As IEnumerable(Of tbl_Customer)
        Return From c In Me.tbl_Customers _
         Where c.col_ID = pCustomerID _
         Select c
    End Function

    Public Function GetCustomerByAnimalID(ByVal pAnimalID As Integer) As tbl_Customer
        ' SingleOrDefault gives Nothing when no animal has this ID and throws if more than one row
        ' matches.
        Return (From a In Me.tbl_Animals Where a.col_ID = pAnimalID Select a.tbl_Customer).SingleOrDefault
    End Function

    Public Function GetCustomersByPhoneNumber(ByVal pPhoneNo As String) As IEnumerable(Of tbl_Customer)
        Dim lPhoneNo As String
        ' Spaces, dashes and the two prefixes are stripped, so "+47 123-45" becomes "12345";
        ' stored contact values get the same stripping before comparison.
        lPhoneNo = pPhoneNo.Replace(" ", "").Replace("-", "").Replace("+47", "").Replace("+46", "")
        Dim CustomerIDs = From c In tbl_ContactCustomers _
                Where c.col_ContactValue.Replace(" ", "").Replace("-", "").Replace("+47", "").Replace("+46", "") Like lPhoneNo _
                Select c.col_CustomerID

        ' Count runs the ID query once here. When nothing matches, the caller gets Nothing rather
        ' than an empty sequence.
        If CustomerIDs.Count > 0 Then
            Return From c In tbl_Customers.Where(Function(c) CustomerIDs.Contains(c.col_ID)).Select(Function(c) c)
        Else
            Return Nothing
        End If
    End Function

    Public Function GetCustomerContactLogEntriesByRosterAppointmentID(ByVal pAppointmentID As Integer) As IQueryable(Of tbl_CustomerContactLog)
        Return From t In tbl_CustomerContactLogs _
         Where (t.col_TimeReservationID = pAppointmentID) _
         Select t


    End Function

    Public Function GetCustomersBySearchText(ByVal pSearchText As String) As IQueryable(Of tbl_Customer)
        Return From t In tbl_Customers
                Where t.col_Customer.Contains(pSearchText) Or t.col_Address.Contains(pSearchText)
    End Function

    Public Sub ValidateCustomerAppointment(ByVal pApt As tbl_RosterAppointment)

    End Sub

#End Region


    Public Function GetCreatedByUser(ByVal pUserID As Integer) As String
        Try
            ' Single throws when no user matches or several do; the catch turns both cases into
            ' Nothing.
            Return (From u In Me.tbl_Users Where u.col_ID = pUserID Select u).Single.col_Name
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Function GetClinicList() As IQueryable(Of tbl_Clinic)
        Return From c In Me.tbl_Clinics Select c
    End Function

End Class

' Returns True only when a customer with the given ID exists and its referral flag equals 1; a
' missing customer gives False.
Imports Torritix.Data
Public Class CustomerService
    Public Function IsReferredCustomer(ByVal pId As Integer) As Boolean
        Using ctx As New TorriTixDataContext()
            Dim customer = ctx.tbl_Customers.FirstOrDefault(Function(e) e.col_ID = pId)
            If customer IsNot Nothing Then Return customer.col_IsReferred = 1
        End Using
        Return False
    End Function
End Class

Namespace Torritix.Communication

    ''' <summary>A mobile number an SMS can go to, with the name of its holder.</summary>
    Public Class MobileInfo
        Public Sub New(ByVal pMobileNumber As String, ByVal pName As String)
            MobileNumber = pMobileNumber
            Name = pName
        End Sub
        Public ReadOnly Property MobileNumber As String
        Public ReadOnly Property Name As String
        Public Overrides Function ToString() As String
            Return Name & " (" & MobileNumber & ")"
        End Function
    End Class

    ''' <summary>A customer's mobile number, from the customer's contacts (tbl_ContactCustomers).</summary>
    Public Class CustomerMobileInfo : Inherits MobileInfo
        Public Sub New(ByVal pMobileNumber As String, ByVal pCustomerName As String, ByVal pCustomerId As Integer, ByVal pContactCustomerId As Integer)
            MyBase.New(pMobileNumber, pCustomerName)
            CustomerId = pCustomerId
            ContactCustomerId = pContactCustomerId
        End Sub
        Public ReadOnly Property CustomerId As Integer
        ''' <summary>0 when no contact of the customer holds the number.</summary>
        Public ReadOnly Property ContactCustomerId As Integer
    End Class

End Namespace

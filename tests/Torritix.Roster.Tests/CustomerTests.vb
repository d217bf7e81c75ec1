Imports Torritix.Data

' Finding customers as the appointment form does (ctx.CustomerRepository.Instance, tracking off) and
' CustomerService.IsReferredCustomer.
<Collection("Database")>
Public Class CustomerTests

    Private Shared Function ByPhone(ByVal pPhoneNo As String) As IEnumerable(Of tbl_Customer)
        Using ctx As New TorriTixDataContext With {.ObjectTrackingEnabled = False}
            Return ctx.CustomerRepository.Instance.GetCustomersByPhoneNumber(pPhoneNo)
        End Using
    End Function

    Private Shared Function ByPID(ByVal pPID As String) As IEnumerable(Of tbl_Customer)
        Using ctx As New TorriTixDataContext With {.ObjectTrackingEnabled = False}
            Return ctx.CustomerRepository.Instance.GetCustomersByPID(pPID)
        End Using
    End Function

    ''' <summary>An eight-digit phone number no other test uses, as "9dddd ddd".</summary>
    Private Shared Function NewNumber() As String
        ' Mod binds tighter than +, so the result is 90000000 plus a remainder from 0 to 9999999,
        ' which is always eight digits starting with 9. For example, Unique() = 123456789 leaves
        ' 3456789 and gives 93456789.
        Return CStr(90000000 + Unique() Mod 10000000)
    End Function

    <Fact>
    Public Sub ACustomerIsFoundByPhoneNumberWhateverSpacesDashesAndCountryCode()
        Dim number = NewNumber()
        Dim id = Customer()
        ' For 93456789 this stores "+47 934 56-789" and searches for "9345 6789", so the lookup
        ' has to ignore the country code, spaces, dashes and where they fall.
        Phone(id, "+47 " & number.Substring(0, 3) & " " & number.Substring(3, 2) & "-" & number.Substring(5))

        Assert.Equal({id}, ByPhone(number.Substring(0, 4) & " " & number.Substring(4)).Select(Function(c) c.col_ID))
    End Sub

    <Fact>
    Public Sub ACustomerWithTwoMatchingContactsIsFoundOnce()
        Dim number = NewNumber()
        Dim id = Customer()
        Phone(id, number)
        ' Both contacts match the searched number once the country code is dropped, yet the
        ' customer must come back only once.
        Phone(id, "+46" & number)

        Assert.Equal({id}, ByPhone(number).Select(Function(c) c.col_ID))
    End Sub

    <Fact>
    Public Sub AnUnknownPhoneNumberGivesNothing()
        ' Nine digits match no stored number. An unknown phone number gives Nothing, while an
        ' unknown personal number gives an empty sequence.
        Assert.Null(ByPhone("1" & NewNumber()))
    End Sub

    <Fact>
    Public Sub ACustomerIsFoundByPersonalNumberWhateverSpacesAndDashes()
        Dim pid = CStr(Unique())
        Dim id = Customer("01 01-" & pid)
        ' This second customer differs only in its leading digits, so "0101 " & pid must match on
        ' every digit once separators are removed.
        Customer("02 01-" & pid)

        Assert.Equal({id}, ByPID("0101 " & pid).Select(Function(c) c.col_ID))
    End Sub

    <Fact>
    Public Sub AnUnknownPersonalNumberGivesNoCustomer()
        Assert.Empty(ByPID("99-" & Unique()))
    End Sub

    <Fact>
    Public Sub OnlyOneCountsAsReferred()
        Dim service As New CustomerService
        Assert.True(service.IsReferredCustomer(Customer(pIsReferred:=1)))
        Assert.False(service.IsReferredCustomer(Customer(pIsReferred:=0)))
        ' Both 0 and 2 give False, so only the value 1 counts, not any nonzero value.
        Assert.False(service.IsReferredCustomer(Customer(pIsReferred:=2)))
    End Sub

    <Fact>
    Public Sub AnUnknownCustomerIsNotReferred()
        ' This is an id a million past a customer just inserted, and it is expected to have no
        ' row.
        Assert.False(New CustomerService().IsReferredCustomer(Customer() + 1000000))
    End Sub

End Class

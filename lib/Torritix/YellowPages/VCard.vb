Namespace Torritix.YellowPages

    ''' <summary>
    ''' A person's card as the yellow pages return it: name, postal address and contact details.
    ''' </summary>
    Public Class VCard

        ' The files name the kinds of contact in three generations of the API: one value, several names.
        Public Enum ContactType
            BusinessPhoneNo
            Phone = BusinessPhoneNo
            CellularPhoneNo
            CarPhone = CellularPhoneNo
            EmailAddress
            Email = EmailAddress
            PriveatePhoneNo
            Fax
        End Enum

        Public Enum NameSequence
            FirstLastName
            FirstLast = FirstLastName
            NameSequence_FirstName_LastName = FirstLastName
            LastFirstName
            LastFirst = LastFirstName
            NameSequence_LastName_FirstName = LastFirstName
        End Enum

        Public Class ContactDetail
            Public Sub New(ByVal pContactType As ContactType, ByVal pContactValue As String)
                ContactType = pContactType
                ContactValue = pContactValue
            End Sub
            Public ReadOnly Property ContactType As ContactType
            Public ReadOnly Property ContactValue As String
        End Class

        Public Property FirstName As String = String.Empty
        Public Property MiddleName As String = String.Empty
        Public Property LastName As String = String.Empty
        Public Property Address As String = String.Empty
        Public Property PostalCode As String = String.Empty
        Public Property City As String = String.Empty
        Public ReadOnly Property ContactDetails As New List(Of ContactDetail)

        ''' <summary>True when the card holds neither a name, an address nor a contact detail.</summary>
        Public ReadOnly Property Empty As Boolean
            Get
                Return String.IsNullOrEmpty(FirstName & MiddleName & LastName & Address & PostalCode & City) AndAlso ContactDetails.Count = 0
            End Get
        End Property

        Public Sub AddContactDetail(ByVal pContactType As ContactType, ByVal pContactValue As String)
            ContactDetails.Add(New ContactDetail(pContactType, pContactValue))
        End Sub

        ''' <summary>The first, middle and last names in the order asked, single-spaced.</summary>
        Public Function GetFullName(ByVal pSequence As NameSequence) As String
            Dim names = If(pSequence = NameSequence.LastFirstName, {LastName, FirstName, MiddleName}, {FirstName, MiddleName, LastName})
            Return String.Join(" ", names.Where(Function(n) Not String.IsNullOrEmpty(n)))
        End Function

    End Class

End Namespace

' Stand-in for the yellow-pages web service (Torritix.YellowPages.YellowPagesService): searches the
' directory file YellowPages.txt that ships beside this assembly.
Imports System.IO
Imports Torritix.YellowPages.Common

Namespace Torritix.YellowPages

    Public Class YellowPagesService
        Implements IDisposable

        ''' <summary>
        ''' A query of digits (spaces, dashes, brackets and + ignored) finds the cards with a number
        ''' ending in those digits; any other query finds the cards holding every word of it.
        ''' </summary>
        Public Function SearchByFreetext(ByVal pText As String) As List(Of VCard)
            Dim result As New List(Of VCard)
            If String.IsNullOrWhiteSpace(pText) Then Return result
            Dim digits = New String(pText.Where(Function(c) Not " -+()".Contains(c)).ToArray())
            Dim isNumber = digits.All(AddressOf Char.IsDigit)
            Dim words = pText.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim file = Path.Combine(Path.GetDirectoryName(GetType(YellowPagesService).Assembly.Location), "YellowPages.txt")
            For Each line In System.IO.File.ReadAllLines(file)
                If line.Trim() = String.Empty OrElse line.StartsWith("#") Then Continue For
                Dim f = line.Split(ControlChars.Tab)
                Dim numbers = f.Skip(6).Take(2).Select(Function(n) New String(n.Where(AddressOf Char.IsDigit).ToArray()))
                If If(isNumber, numbers.Any(Function(n) n <> "" AndAlso n.EndsWith(digits)),
                      words.All(Function(w) line.IndexOf(w, StringComparison.CurrentCultureIgnoreCase) >= 0)) Then
                    result.Add(ToVCard(f))
                End If
            Next
            Return result
        End Function

        ' Columns: first name, middle name, last name, address, postal code, city, phone, mobile, e-mail.
        Private Shared Function ToVCard(ByVal f As String()) As VCard
            Dim field = Function(i As Integer) If(i < f.Length, f(i).Trim(), String.Empty)
            Dim card As New VCard With {.FirstName = field(0), .MiddleName = field(1), .LastName = field(2),
                .Address = If(field(3) = "", DefaultValues.NotAvailable, field(3)), .PostalCode = field(4),
                .City = If(field(5) = "", DefaultValues.NotAvailable, field(5))}
            If field(6) <> "" Then card.AddContactDetail(VCard.ContactType.PriveatePhoneNo, field(6))
            If field(7) <> "" Then card.AddContactDetail(VCard.ContactType.CellularPhoneNo, field(7))
            If field(8) <> "" Then card.AddContactDetail(VCard.ContactType.EmailAddress, field(8))
            Return card
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace

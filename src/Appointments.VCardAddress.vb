' Adds the contact details of a fetched vCard to an existing customer who has the same postal
' address, once the user confirms. The vCard address and each stored customer address are stripped
' of spaces, hyphens and a few street abbreviations, then compared for equality. Only the first
' customer found is offered. The prompt differs depending on whether that customer's first and
' last names match the card. The Boolean result tells the caller whether the card was left
' unhandled (True) or not (False).
Option Explicit On
Imports System.Linq
Imports System.ComponentModel
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraEditors
Imports DevExpress.XtraNavBar
Imports DevExpress.XtraReports
Imports DevExpress.Scheduler.Tools
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources
Imports Torritix.Data
Imports Torritix.AppConfig
Imports Torritix.AppConfig.Enums
Imports Torritix.ScheduleTools
Imports Torritix.Appointments
Imports System.Windows.Forms
Imports Torritix.Common
Imports System.Data.Linq.SqlClient
Imports DevExpress.XtraScheduler.Reporting
Imports DevExpress.XtraScheduler.Drawing
Imports DevExpress.XtraBars
Imports Torritix.Communication.Reminders
Imports Torritix.Utility
Imports Torritix.YellowPages
Imports Torritix.YellowPages.VCard

Partial Public Class Appointments
    Inherits Torritix.Journal.BaseForm
    Implements IPVForm

    'vCard
#If False Then ' left out: the WithEvents field in Appointments.vb serves the Handles clauses
    Private Property m_CustomerAndAnimalSearchHandler As CustomerAndAnimalSearchHandler
#End If

    ''' <summary>
    ''' Returns False when there is no usable vCard, or when the user accepted a match and the
    ''' card's contact details were added. Returns True when the address is missing, nothing
    ''' matches, or the user declined, so the card still needs handling.
    ''' </summary>
    Private Function CheckVCardAddressMatchesInDb() As Boolean

        ' m_vCard must be checked before Empty is read, because reading it on Nothing would throw.
        If m_vCard Is Nothing Then Return False
        If m_vCard.Empty Then Return False

        ' One data context serves the lookup, the contact type queries and every insert, so fnd
        ' stays tracked by the same context that submits the new rows.
        Using ctx As New TorritixDataContext


            ' Removals run in a fixed order, so "vn." and "pl." go before "v.", and "gt." before
            ' "g.". For example, " Kirke gt. 4-B" becomes "Kirkegt.4-B", then "Kirkegt.4B", then
            ' "Kirke4B".
            Dim vcardAddress = m_vCard.Address.Replace(" ", "") _
                .Replace("-", "") _
                .Replace("gt.", "") _
                .Replace("vn.", "") _
                .Replace("pl.", "") _
                .Replace("v.", "") _
                .Replace("g.", "")

            ' An address of only spaces, hyphens or abbreviations normalises to empty and is
            ' treated as missing. Both conditions are evaluated, since Or does not short-circuit.
            If String.IsNullOrEmpty(vcardAddress) Or vcardAddress = "NA" Then
                'No need to search the database if address for the 
                'fetched vcard container is missing.
                Return True
            End If

            ' The card's address is compared for equality with each normalised customer
            ' address, so no character in it acts as a wildcard.
            Dim q = From c In ctx.tbl_Customers _
            Where (c.col_Address.Replace(" ", "") _
                .Replace("-", "") _
                .Replace("gt.", "") _
                .Replace("vn.", "") _
                .Replace("pl.", "") _
                .Replace("v.", "") _
                .Replace("g.", "") = vcardAddress) _
            Select c

            ' The query is sent to the database here. Every customer whose normalised address
            ' equals the card's is loaded.
            Dim lst = q.ToList

            'Siekiam rasti klientą kuriam vienodas adresas
            '2. Klientas buvo irašytas į įrašų kantaktus anksčiau.
            If lst.Any Then

                ' Only the first matching customer is considered. Any other customers with the
                ' same address are ignored.
                Dim fnd = lst(0)

                ' Names are compared with plain string equality, so a difference in case or
                ' spacing sends control to the address-only branch below.
                If fnd.col_FirstName = m_vCard.FirstName And _
                    fnd.col_LastName = m_vCard.LastName Then

                    ' Builds a customer summary such as "Name, Address, City" for the prompt. The
                    ' address and city parts are left out when they are empty or absent.
                    Dim sCustomer As String = fnd.col_Customer
                    If Not String.IsNullOrEmpty(fnd.col_Address) Then
                        sCustomer &= ", " & fnd.col_Address
                    End If

                    ' The customer may have no zip code row, so the city is appended only when one
                    ' is linked.
                    If Not fnd.tbl_ZipCode Is Nothing Then
                        sCustomer &= ", " & fnd.tbl_ZipCode.col_ZipCodeCity
                    End If

                    Dim sh = XtraMessageBox.Show(StringsRes.YellowPageMatchFoundThroughOtherPhoneNo &
                                         Environment.NewLine & Environment.NewLine &
                                         "(" & sCustomer & ")" & _
                                         Environment.NewLine & Environment.NewLine,
                                         StringsRes.YellowPageNewNumber,
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                         MessageBoxDefaultButton.Button1)

                    ' If the user answers No, control falls through to the final Return True.
                    If sh = Windows.Forms.DialogResult.Yes Then

                        'Found a match with the same address and same
                        'first/last name.
                        m_CustomerAndAnimalSearchHandler.LoadCustomer(fnd.col_ID)

                        ' Each contact detail on the card becomes its own tbl_ContactCustomer row
                        ' for the matched customer.
                        For i As Integer = 0 To m_vCard.ContactDetails.Count - 1
                            Dim contactDetails As New tbl_ContactCustomer

                            ' Only these four card contact types are mapped. For any other type,
                            ' tbl_ContactType stays unset.
                            Select Case m_vCard.ContactDetails(i).ContactType
                                Case VCard.ContactType.BusinessPhoneNo
                                    contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.BusinessPhoneNo).FirstOrDefault
                                Case VCard.ContactType.CellularPhoneNo
                                    contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.CellularPhoneNo).FirstOrDefault
                                Case VCard.ContactType.EmailAddress
                                    contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.EmailAddress).FirstOrDefault
                                Case VCard.ContactType.PriveatePhoneNo
                                    contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.PrivatePhoneNo).FirstOrDefault
                            End Select

                            contactDetails.col_ContactValue = m_vCard.ContactDetails(i).ContactValue
                            ' The contact's comment holds the card holder's full name. Last-first
                            ' order is used when the enterprise setting asks for it or holds
                            ' DBNull; otherwise first-last order is used.
                            If AppConfig.Settings.Enterprise.FirstLastNameOrderEnumID = AppConfig.Enums.NameDisplaySequence.LastFirstName _
                            OrElse IsDBNull(AppConfig.Settings.Enterprise.FirstLastNameOrderEnumID) Then
                                contactDetails.col_Comment = m_vCard.GetFullName(VCard.NameSequence.LastFirstName)
                            Else
                                contactDetails.col_Comment = m_vCard.GetFullName(VCard.NameSequence.FirstLastName)
                            End If

                            ' Setting the association links the new row to the matched customer,
                            ' so no customer ID needs to be copied.
                            contactDetails.tbl_Customer = fnd

                            ' Changes are submitted once per contact detail, so a failure affects
                            ' only that row. Rows saved earlier in the loop stay saved.
                            Try
                                ctx.tbl_ContactCustomers.InsertOnSubmit(contactDetails)
                                ctx.SubmitChanges()
                            Catch ex As Exception
                                ' Clearing the associations and calling DeleteOnSubmit withdraws
                                ' the failed pending insert. Without this, the next SubmitChanges
                                ' in the loop would try to insert it again.
                                contactDetails.tbl_Customer = Nothing
                                contactDetails.tbl_ContactType = Nothing
                                ctx.tbl_ContactCustomers.DeleteOnSubmit(contactDetails)
                                XtraMessageBox.Show(ex.Message, StringsRes.YellowPageNewNumber,
                                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try

                        Next

                        ' Returned after the user accepted, even if some inserts failed and were
                        ' reported.
                        Return False

                    End If

                Else

                    'Did not find a match, but we have one with the same
                    'address.
                    If Not fnd.col_Address.Trim = String.Empty Then 'Do not look for a match for "n/a" etc

                        ' The stored address must be non-blank and must not be "n/a" (compared
                        ' case-insensitively) before a customer with a different name is offered.
                        If Not fnd.col_Address.ToLower = "n/a" Then

                            ' The prompt names both the card holder and the stored customer, so
                            ' the user can judge whether they belong together.
                            Dim sh = XtraMessageBox.Show(String.Format(StringsRes.YellowPageMatchFoundThroughAddess,
                                                 m_vCard.FirstName & " " & m_vCard.LastName, fnd.col_Customer),
                                                 StringsRes.YellowPageNewNumber,
                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                                 MessageBoxDefaultButton.Button1)

                            ' On No, control falls through to Return True, the same as when no
                            ' match was found.
                            If sh = Windows.Forms.DialogResult.Yes Then

                                m_CustomerAndAnimalSearchHandler.LoadCustomer(fnd.col_ID)

                                ' Same insertion loop as above, except that no comment with the
                                ' card holder's name is written on these rows.
                                For i As Integer = 0 To m_vCard.ContactDetails.Count - 1
                                    Dim contactDetails As New tbl_ContactCustomer

                                    Select Case m_vCard.ContactDetails(i).ContactType
                                        Case VCard.ContactType.BusinessPhoneNo
                                            contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.BusinessPhoneNo).FirstOrDefault
                                        Case VCard.ContactType.CellularPhoneNo
                                            contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.CellularPhoneNo).FirstOrDefault
                                        Case VCard.ContactType.EmailAddress
                                            contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.EmailAddress).FirstOrDefault
                                        Case VCard.ContactType.PriveatePhoneNo
                                            contactDetails.tbl_ContactType = ctx.tbl_ContactTypes _
                                        .Where(Function(t) t.col_ContactTypeEnumID = ContactTypes.PrivatePhoneNo).FirstOrDefault
                                    End Select
                                    contactDetails.col_ContactValue = m_vCard.ContactDetails(i).ContactValue
                                    contactDetails.tbl_Customer = fnd

                                    Try
                                        ctx.tbl_ContactCustomers.InsertOnSubmit(contactDetails)
                                        ctx.SubmitChanges()
                                    Catch ex As Exception
                                        contactDetails.tbl_Customer = Nothing
                                        contactDetails.tbl_ContactType = Nothing
                                        ctx.tbl_ContactCustomers.DeleteOnSubmit(contactDetails)
                                        XtraMessageBox.Show(ex.Message, StringsRes.YellowPageNewNumber,
                                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End Try

                                Next
                                ' Returned once the card's details have been attached to the
                                ' customer with the differing name.
                                Return False

                            End If
                        End If

                    End If

                End If

            End If

        End Using


        ' Reached when no customer matched, when the user declined, or when the stored address was
        ' blank or "n/a".
        Return True

    End Function

End Class

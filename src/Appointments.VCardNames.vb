' Looks up the current vCard's first and last name among existing customers and, if the user
' confirms a match, attaches the card's contact details to that customer. Names are compared with
' spaces and hyphens removed, in either first/last order. Only the first match is offered. The
' result is False when there is no card or the user accepted a match, and True when the names are
' blank, nothing matches, or the user declines.
#Region "Imports"

Imports System.Linq
Imports System.Data.Linq.SqlClient
Imports System.Data.SqlClient
Imports System.Timers


Imports DevExpress
Imports DevExpress.Charts.Native
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraRichEdit.API.Native

Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Control
Imports DevExpress.XtraReports.UI

Imports Torritix.Data
Imports Torritix.Common
Imports Torritix.Common.Bll
Imports Torritix.Common.Resources
Imports Torritix.SQLChangeNotificationServiceLib
Imports Torritix.AppConfig
Imports Torritix.Utility
Imports Torritix.Journal
Imports Torritix.YellowPages
Imports Torritix.Economics

Imports pvWSClient.Utils

Imports ComDef = Torritix.YellowPages.Common.DefaultValues

#End Region

Partial Public Class Appointments
    Inherits BaseForm

    Implements IPVForm

#Region "Member & Interface Variables"

#End Region

#Region "Roster Only - Help Functions"

    Private Function CheckVCardNamesForMatchesInDB() As Boolean
        If m_vCard Is Nothing OrElse m_vCard.Empty Then
            Return False
        End If
        Using vDB As New TorriTixDataContext
            ' Spaces and hyphens are stripped so that, for example, "Van-Der Berg" and "VanDer
            ' Berg" both become "VanDerBerg".
            Dim sLastName As String = m_vCard.LastName.Replace(" ", "").Replace("-", "")
            Dim sFirstName As String = m_vCard.FirstName.Replace(" ", "").Replace("-", "")
            ' If either name is empty after stripping, no lookup is made and the method returns
            ' True.
            If String.IsNullOrEmpty(sLastName) Or String.IsNullOrEmpty(sFirstName) Then
                Return True
            End If

            ' The same stripping is applied to the database columns, and swapped names also match.
            ' A card with first name "Anna" and last name "Berg" matches a customer stored with
            ' last name "Anna" and first name "Berg".
            Dim lCust = (From c In vDB.tbl_Customers
                Where (c.col_LastName.Replace(" ", "").Replace("-", "") = sLastName And c.col_FirstName.Replace(" ", "").Replace("-", "") = sFirstName) OrElse
                   (c.col_LastName.Replace(" ", "").Replace("-", "") = sFirstName And c.col_FirstName.Replace(" ", "").Replace("-", "") = sLastName)
                Select c).ToList

            If lCust.Any Then
                ' The query has no ordering, so which of several matching customers comes first is
                ' not fixed.
                Dim cust = lCust(0)
                Dim sText As String = cust.col_Customer
                If Not String.IsNullOrEmpty(cust.col_Address) Then sText = sText & ", " & cust.col_Address
                If cust.tbl_ZipCode IsNot Nothing Then sText = sText & ", " & cust.tbl_ZipCode.col_ZipCodeCity

                ' The prompt shows the customer text plus the address and zip code city when they
                ' exist, and Yes is the default button.
                If XtraMessageBox.Show(StringsRes.YellowPageMatchFoundThroughOtherPhoneNo & Environment.NewLine & Environment.NewLine & "(" & sText & ")" & Environment.NewLine & Environment.NewLine, StringsRes.YellowPageNewNumber, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    ' The customer is loaded here and loaded again after all contacts are
                    ' inserted.
                    m_CustomerAndAnimalSearchHandler.LoadCustomer(cust.col_ID)

                    For i As Integer = 0 To m_vCard.ContactDetails.Count - 1
                        Dim contact As New tbl_ContactCustomer
                        contact.tbl_Customer = cust
                        ' CarPhone maps to the Mobile contact type. Contact types not listed here
                        ' leave tbl_ContactType unset, and FirstOrDefault gives Nothing when no
                        ' matching type row exists.
                        Select Case m_vCard.ContactDetails(i).ContactType
                            Case VCard.ContactType.Phone
                                contact.tbl_ContactType = (From co In vDB.tbl_ContactTypes
                                                                 Where co.col_ContactTypeEnumID = ContactTypeEnum.Phone
                                                                 Select co).FirstOrDefault
                            Case VCard.ContactType.Fax
                                contact.tbl_ContactType = (From co In vDB.tbl_ContactTypes
                                                                 Where co.col_ContactTypeEnumID = ContactTypeEnum.Fax
                                                                 Select co).FirstOrDefault
                            Case VCard.ContactType.CarPhone
                                contact.tbl_ContactType = (From co In vDB.tbl_ContactTypes
                                                                 Where co.col_ContactTypeEnumID = ContactTypeEnum.Mobile
                                                                 Select co).FirstOrDefault
                            Case VCard.ContactType.Email
                                contact.tbl_ContactType = (From co In vDB.tbl_ContactTypes
                                                                 Where co.col_ContactTypeEnumID = ContactTypeEnum.EMail
                                                                 Select co).FirstOrDefault
                        End Select
                        contact.col_ContactValue = m_vCard.ContactDetails(i).ContactValue
                        ' The comment holds the card's full name, first-last when the enterprise
                        ' order setting is None or DBNull, otherwise last-first.
                        If Settings.Enterprise.FirstLastNameOrderEnumID = Enums.NameDisplaySequence.SequenceNone OrElse IsDBNull(Settings.Enterprise.FirstLastNameOrderEnumID) Then
                            contact.col_Comment = m_vCard.GetFullName(VCard.NameSequence.NameSequence_FirstName_LastName)
                        Else
                            contact.col_Comment = m_vCard.GetFullName(VCard.NameSequence.NameSequence_LastName_FirstName)
                        End If
                        vDB.tbl_ContactCustomers.InsertOnSubmit(contact)
                        ' Changes are submitted once per contact, so if a later insert fails, the
                        ' earlier ones are already saved.
                        vDB.SubmitChanges()
                    Next
                    m_CustomerAndAnimalSearchHandler.LoadCustomer(cust.col_ID)
                    ' False tells the caller that the card was merged into an existing customer.
                    Return False
                End If
            End If
        End Using

        ' Reached when nothing matched or the user answered No.
        Return True
    End Function

#End Region

End Class

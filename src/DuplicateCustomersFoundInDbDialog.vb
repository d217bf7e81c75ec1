' A modal picker that lists customer records as radio options and returns the one the user
' chooses. The constructor that takes customers stores them and fills the radio group straight
' away, with each item's value being the record itself. OK copies the chosen value into
' SelectedCustomer, and Cancel sets it to Nothing.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports Torritix.Journal
Imports Torritix.Data

Public Class DuplicateCustomersFoundInDbDialog : Inherits Torritix.Journal.BaseForm

#Region "Events"

    Private Sub SimpleButtonOk_Click(sender As Object, e As EventArgs) Handles SimpleButtonOk.Click

        ' The cast holds because PopulateRadioControl stores each tbl_Customer object as its
        ' item's Value.
        m_SelectedCustomer = CType(Me.RadioGroupCustomerAlternatives.EditValue, tbl_Customer)

        Me.DialogResult = DialogResult.OK

        Me.Close()

    End Sub

    Private Sub SimpleButtonCancel_Click(sender As Object, e As EventArgs) Handles SimpleButtonCancel.Click

        m_SelectedCustomer = Nothing
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

#End Region

#Region "Procedures"

#End Region


#Region "Functions"


#End Region

#Region "Constructors"

    Private m_Customers As IEnumerable(Of tbl_Customer)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub New(ByVal pCustomers As IEnumerable(Of tbl_Customer))

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_Customers = pCustomers

        ' This must run after m_Customers is assigned, because PopulateRadioControl loops over it.
        ' The parameterless constructor adds no items.
        PopulateRadioControl()

    End Sub

#End Region

#Region "Properties"

    Private m_SelectedCustomer As tbl_Customer
    Public ReadOnly Property SelectedCustomer As tbl_Customer
        Get
            Return m_SelectedCustomer
        End Get
    End Property

#End Region

    Private Sub PopulateRadioControl()

        For Each cust As tbl_Customer In m_Customers

            Dim itm As New RadioGroupItem

            ' The visit address is shown when it is set, and otherwise the address is used.
            itm.Description = cust.col_Customer & ", " & If(IsNothing(cust.col_VisitAddress), cust.col_Address, cust.col_VisitAddress)
            itm.Value = cust
            RadioGroupCustomerAlternatives.Properties.Items.Add(itm)

        Next

    End Sub

End Class

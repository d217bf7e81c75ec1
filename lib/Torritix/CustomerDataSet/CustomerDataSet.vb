Imports System.Data
Imports System.Data.Linq
Imports Torritix.Common
Imports Torritix.Communication
Imports Torritix.Data

Namespace Torritix.Journal.Bll

    ''' <summary>
    ''' Typed DataSet over the customer tables the SMS code reads and writes: tbl_CustomerContactLogs,
    ''' tbl_Customers and tbl_ContactCustomers. Each Get reads the database (through
    ''' TorriTixDataContext) into a new table of its kind; UpdateCustomerContactLog2 writes a changed
    ''' or deleted contact log row back.
    ''' </summary>
    Partial Public Class CustomerDataSet
        Inherits DataSet

        Public Sub New()
            Tables.Add(New tbl_CustomerContactLogDataTable)
            Tables.Add(New tbl_CustomerDataTable)
            Tables.Add(New tbl_ContactCustomerDataTable)
        End Sub

        Public Function GetCustomerContactLogByTimeReservationId(ByVal pTimeReservationId As Integer) As tbl_CustomerContactLogDataTable
            Using ctx As New TorriTixDataContext
                Return DirectCast(Fill("tbl_CustomerContactLog", ctx.tbl_CustomerContactLogs.Where(Function(l) l.col_TimeReservationID = pTimeReservationId).ToList()), tbl_CustomerContactLogDataTable)
            End Using
        End Function

        ''' <summary>The contact log row of a sent message, or Nothing.</summary>
        Public Function GetCustomerContactLogByMessageGuid(ByVal pMessageGuid As Guid) As tbl_CustomerContactLogRow
            Dim guidText = pMessageGuid.ToString()
            Using ctx As New TorriTixDataContext
                Return DirectCast(FirstRow(Fill("tbl_CustomerContactLog", ctx.tbl_CustomerContactLogs.Where(Function(l) l.col_MessageGuid = guidText).ToList())), tbl_CustomerContactLogRow)
            End Using
        End Function

        Public Function GetCustomerById(ByVal pCustomerId As Integer) As tbl_CustomerRow
            Using ctx As New TorriTixDataContext
                Return DirectCast(FirstRow(Fill("tbl_Customer", ctx.tbl_Customers.Where(Function(c) c.col_ID = pCustomerId).ToList())), tbl_CustomerRow)
            End Using
        End Function

        ''' <summary>The first contact of the customer holding the value, or Nothing.</summary>
        Public Function GetContactCustomerByValueOnlyOne(ByVal pContactValue As String, ByVal pCustomerId As Integer) As tbl_ContactCustomerRow
            Using ctx As New TorriTixDataContext
                Return DirectCast(FirstRow(Fill("tbl_ContactCustomer", ctx.tbl_ContactCustomers.Where(Function(c) c.col_CustomerID = pCustomerId AndAlso c.col_ContactValue = pContactValue).Take(1).ToList())), tbl_ContactCustomerRow)
            End Using
        End Function

        ''' <summary>The customer's mobile numbers (contacts of type ContactTypeEnum.Mobile).</summary>
        ''' <param name="pTransaction">Not used: the numbers are read on a connection of their own.</param>
        Public Function GetCustomerMobileInfosForCustomer(ByVal pCustomerId As Integer, ByVal pTransaction As System.Data.SqlClient.SqlTransaction) As List(Of MobileInfo)
            Dim mobile = CInt(ContactTypeEnum.Mobile)
            Using ctx As New TorriTixDataContext
                Return (From c In ctx.tbl_ContactCustomers
                        Where c.col_CustomerID = pCustomerId AndAlso c.tbl_ContactType.col_ContactTypeEnumID = mobile AndAlso c.col_ContactValue <> ""
                        Select New With {c.col_ID, c.col_ContactValue, c.tbl_Customer.col_Customer}).ToList() _
                        .Select(Function(c) DirectCast(New CustomerMobileInfo(c.col_ContactValue, c.col_Customer, pCustomerId, c.col_ID), MobileInfo)).ToList()
            End Using
        End Function

        ''' <summary>Writes a changed contact log row to the database, or deletes a deleted one.</summary>
        Public Sub UpdateCustomerContactLog2(ByVal pRow As tbl_CustomerContactLogRow)
            Using ctx As New TorriTixDataContext
                Dim id = CInt(pRow("col_ID", If(pRow.RowState = DataRowState.Deleted, DataRowVersion.Original, DataRowVersion.Current)))
                Dim entity = ctx.tbl_CustomerContactLogs.SingleOrDefault(Function(l) l.col_ID = id)
                If entity IsNot Nothing Then
                    If pRow.RowState = DataRowState.Deleted Then
                        ctx.tbl_CustomerContactLogs.DeleteOnSubmit(entity)
                    Else
                        For Each column As DataColumn In pRow.Table.Columns
                            If column.ColumnName <> "col_ID" Then
                                GetType(tbl_CustomerContactLog).GetProperty(column.ColumnName).SetValue(entity, If(pRow.IsNull(column), Nothing, pRow(column)))
                            End If
                        Next
                    End If
                    ctx.SubmitChanges()
                End If
            End Using
            pRow.AcceptChanges()
        End Sub

        ''' <summary>A new table of the named table's kind holding the entities' values (columns match properties by name).</summary>
        Private Function Fill(Of T)(ByVal pTableName As String, ByVal pEntities As List(Of T)) As DataTable
            Dim table = Tables(pTableName).Clone()
            For Each entity In pEntities
                Dim row = table.NewRow()
                For Each column As DataColumn In table.Columns
                    row(column) = If(GetType(T).GetProperty(column.ColumnName).GetValue(entity), DBNull.Value)
                Next
                table.Rows.Add(row)
            Next
            table.AcceptChanges()
            Return table
        End Function

        Private Shared Function FirstRow(ByVal pTable As DataTable) As DataRow
            Return If(pTable.Rows.Count > 0, pTable.Rows(0), Nothing)
        End Function

    End Class

End Namespace

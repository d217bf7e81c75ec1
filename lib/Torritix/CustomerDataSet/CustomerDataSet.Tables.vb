Imports System.Data

Namespace Torritix.Journal.Bll

    Partial Public Class CustomerDataSet

        ''' <summary>A table whose rows are of type TRow.</summary>
        Public MustInherit Class TypedTable(Of TRow As DataRow)
            Inherits DataTable

            ''' <summary>
            ''' pColumns holds pairs of a column name and its Type, so its length must be even. For
            ''' example, tbl_Customer passes four items and gets two columns, made at i = 0 and i =
            ''' 2.
            ''' </summary>
            Protected Sub New(ByVal pName As String, ByVal ParamArray pColumns As Object())
                MyBase.New(pName)
                For i = 0 To pColumns.Length - 1 Step 2
                    Columns.Add(CStr(pColumns(i)), DirectCast(pColumns(i + 1), Type))
                Next
                ' Every derived table must declare a col_ID column, because it becomes the primary
                ' key. Adding a second row with the same col_ID, such as in CustomerDataSet.Fill,
                ' throws a ConstraintException.
                PrimaryKey = {Columns("col_ID")}
            End Sub

            ''' <summary>
            ''' Builds each new row through TRow's non-public constructor that takes a
            ''' DataRowBuilder. Every row class therefore needs that Friend constructor. This is
            ''' also why the rows CustomerDataSet reads can be cast with DirectCast to their typed
            ''' class.
            ''' </summary>
            Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
                Return DirectCast(Activator.CreateInstance(GetType(TRow), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {builder}, Nothing), DataRow)
            End Function

            ''' <summary>
            ''' Tells the DataTable which row class it holds, so the rows it creates and returns are
            ''' of type TRow.
            ''' </summary>
            Protected Overrides Function GetRowType() As Type
                Return GetType(TRow)
            End Function
        End Class

        ''' <summary>
        ''' col_MessageGuid is kept as text here and turned into a Guid only by the row's property.
        ''' </summary>
        Public Class tbl_CustomerContactLogDataTable : Inherits TypedTable(Of tbl_CustomerContactLogRow)
            Public Sub New()
                MyBase.New("tbl_CustomerContactLog", "col_ID", GetType(Integer), "col_CustomerID", GetType(Integer), "col_UserID", GetType(Integer),
                           "col_ContactValue", GetType(String), "col_MessageGuid", GetType(String), "col_TimeReservationID", GetType(Integer))
            End Sub
        End Class

        Public Class tbl_CustomerDataTable : Inherits TypedTable(Of tbl_CustomerRow)
            Public Sub New()
                MyBase.New("tbl_Customer", "col_ID", GetType(Integer), "col_Customer", GetType(String))
            End Sub
        End Class

        Public Class tbl_ContactCustomerDataTable : Inherits TypedTable(Of tbl_ContactCustomerRow)
            Public Sub New()
                MyBase.New("tbl_ContactCustomer", "col_ID", GetType(Integer), "col_CustomerID", GetType(Integer), "col_ContactValue", GetType(String))
            End Sub
        End Class

        Public Class tbl_CustomerContactLogRow : Inherits DataRow
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub
            ''' <summary>
            ''' Getters of nullable columns use CInt or CStr directly, so they throw on DBNull. Call
            ''' the matching Is...Null function first where a value may be missing.
            ''' </summary>
            Public ReadOnly Property col_ID As Integer
                Get
                    Return CInt(Me("col_ID"))
                End Get
            End Property
            Public Property col_CustomerID As Integer
                Get
                    Return CInt(Me("col_CustomerID"))
                End Get
                Set(value As Integer)
                    Me("col_CustomerID") = value
                End Set
            End Property
            Public Property col_UserID As Integer
                Get
                    Return CInt(Me("col_UserID"))
                End Get
                Set(value As Integer)
                    Me("col_UserID") = value
                End Set
            End Property
            Public Property col_ContactValue As String
                Get
                    Return CStr(Me("col_ContactValue"))
                End Get
                Set(value As String)
                    Me("col_ContactValue") = value
                End Set
            End Property
            Public Function Iscol_ContactValueNull() As Boolean
                Return IsNull("col_ContactValue")
            End Function
            ''' <summary>
            ''' Stores the Guid as its ToString text. This is the same form CustomerDataSet and
            ''' ReminderSmsHandler compare against when they look up a log by message. Reading a
            ''' null value throws, so check Iscol_MessageGuidNull first.
            ''' </summary>
            Public Property col_MessageGuid As Guid
                Get
                    Return New Guid(CStr(Me("col_MessageGuid")))
                End Get
                Set(value As Guid)
                    Me("col_MessageGuid") = value.ToString()
                End Set
            End Property
            Public Function Iscol_MessageGuidNull() As Boolean
                Return IsNull("col_MessageGuid")
            End Function
            ''' <summary>
            ''' Links the log row to a roster appointment; ReminderSmsHandler sets it once the SMS's
            ''' log row exists. The getter throws when the column is null.
            ''' </summary>
            Public Property col_TimeReservationID As Integer
                Get
                    Return CInt(Me("col_TimeReservationID"))
                End Get
                Set(value As Integer)
                    Me("col_TimeReservationID") = value
                End Set
            End Property
            ''' <summary>
            ''' Clears the appointment link by writing DBNull, since the Integer property cannot
            ''' hold a missing value.
            ''' </summary>
            Public Sub Setcol_TimeReservationIDNull()
                Me("col_TimeReservationID") = DBNull.Value
            End Sub
        End Class

        Public Class tbl_CustomerRow : Inherits DataRow
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub
            Public ReadOnly Property col_ID As Integer
                Get
                    Return CInt(Me("col_ID"))
                End Get
            End Property
            Public ReadOnly Property col_Customer As String
                Get
                    ' Unlike the other getters, this one returns an empty string for a null name
                    ' instead of throwing.
                    Return If(IsNull("col_Customer"), String.Empty, CStr(Me("col_Customer")))
                End Get
            End Property
        End Class

        ''' <summary>
        ''' Only col_ID has a typed property; the columns col_CustomerID and col_ContactValue are
        ''' read through the row's indexer.
        ''' </summary>
        Public Class tbl_ContactCustomerRow : Inherits DataRow
            Friend Sub New(ByVal builder As DataRowBuilder)
                MyBase.New(builder)
            End Sub
            Public ReadOnly Property col_ID As Integer
                Get
                    Return CInt(Me("col_ID"))
                End Get
            End Property
        End Class

    End Class

End Namespace

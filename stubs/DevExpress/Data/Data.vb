' Stand-in for DevExpress.Data (DevExpress WinForms): the enums that grid columns and summaries take.
Namespace DevExpress.Data

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        Custom
        None
    End Enum

    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        DateTime
        [String]
        [Boolean]
        [Object]
    End Enum

End Namespace

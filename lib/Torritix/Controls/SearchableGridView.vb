Namespace Torritix.Controls

    ''' <summary>The grid view of a SearchableGridLookUpEdit's drop-down.</summary>
    Public Class SearchableGridView
        Inherits DevExpress.XtraGrid.Views.Grid.GridView

        ''' <summary>The data-source row of the focused row.</summary>
        Public Property DataSourceRowHandle As Integer
        ''' <summary>How many rows pass the search.</summary>
        Public Property FilteredRowsCount As Integer
    End Class

End Namespace

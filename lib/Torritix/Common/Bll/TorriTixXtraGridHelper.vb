Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Namespace Torritix.Common.Bll

    ''' <summary>Turns a double-click on a grid into the row and column that were double-clicked.</summary>
    Public Class TorriTixXtraGridHelper

        Public Delegate Sub RowDoubleClickEventHandler(sender As Object, rowHandle As Integer, column As GridColumn)

        ''' <summary>Raised on a double-click on the grid, with the focused row and column.</summary>
        Public Event DoubleClick As RowDoubleClickEventHandler

        Private ReadOnly m_View As GridView

        Public Sub New(pGrid As GridControl, pView As GridView)
            m_View = pView
            AddHandler pGrid.DoubleClick, AddressOf Grid_DoubleClick
        End Sub

        Private Sub Grid_DoubleClick(sender As Object, e As EventArgs)
            RaiseEvent DoubleClick(m_View, m_View.FocusedRowHandle, m_View.FocusedColumn)
        End Sub
    End Class

End Namespace

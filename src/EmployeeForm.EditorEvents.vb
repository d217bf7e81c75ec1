' Marks the employee editor as having unsaved changes by setting the shared m_Dirty flag whenever
' the name, concurrency-limit, function-check or inactive controls change. The clear-delegates
' command also sets that flag after queuing deletion of the current employee's delegate rows on
' the shared LINQ to SQL context and detaching the delegate grid from its data.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.XtraWizard
Imports DevExpress.XtraScheduler
Imports DevExpress.XtraScheduler.iCalendar.Components
Imports sw = System.Windows
Imports System.Data.Linq.SqlClient
Imports Torritix.Data

Partial Public Class EmployeeForm
    Inherits Torritix.Journal.BaseForm

#Region " Members "

#End Region ' Members

    Private Sub BarButtonItemClearAllDelegees_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        ' DeleteAllOnSubmit only marks these rows for deletion on m_Context, and nothing leaves
        ' the database until that context submits its changes.
        m_Context.tbl_RosterEmployeeDelegates.DeleteAllOnSubmit(m_Employee.tbl_RosterEmployeeDelegates)
        ' Detaching the grid stops it from showing rows that are now queued for deletion.
        Me.GridControlDelegates.DataSource = Nothing
        m_Dirty = True
    End Sub

    Private Sub TextEditEmployeeFirstName_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TextEditEmployeeFirstName.EditValueChanged
        m_Dirty = True
    End Sub

    Private Sub TextEditEmployeeLastName_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TextEditEmployeeLastName.EditValueChanged
        m_Dirty = True
    End Sub

    Private Sub TextEditMaxConcurrentFunctions_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TextEditMaxConcurrentFunctions.EditValueChanged
        m_Dirty = True
    End Sub

    Private Sub TextEditMaxConcurrentApts_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles TextEditMaxConcurrentApts.EditValueChanged
        m_Dirty = True
    End Sub

    Private Sub GridControlDelegates_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles GridControlDelegates.MouseClick

    End Sub

    ''' <summary>
    ''' ItemCheck is raised before the new check state is applied, which is harmless here because
    ''' only the flag is set.
    ''' </summary>
    Private Sub ListViewEmployeesFunctions_ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs) Handles ListViewEmployeesFunctions.ItemCheck
        m_Dirty = True
    End Sub

    Private Sub CheckEditInactivated_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckEditInactivated.CheckedChanged
        m_Dirty = True
    End Sub

End Class

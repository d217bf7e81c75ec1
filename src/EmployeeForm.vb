' Holds the designer-side half of the employee form. It disposes the form's component container,
' declares the grid, layout, bar and editor controls, and keeps the private fields for one roster
' employee record and its editing state. The controls are declared WithEvents so Handles clauses
' elsewhere in the class can bind to their events.
Imports System.ComponentModel
Imports DevExpress.LookAndFeel
Imports DevExpress.Data.Filtering
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports Torritix.Data
Imports Torritix.Utility
Imports Torritix.BaseBll
Imports Torritix.YellowPages
Imports Torritix.Journal.CommonJournalBll

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class EmployeeForm
    Inherits Torritix.Journal.BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the component container throws.
        Try
            ' Components are released only on an explicit Dispose, not from a finalizer.
            ' components stays Nothing when no component needed the container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' With WithEvents, assigning a new control to one of these fields moves any Handles-bound
    ''' handlers to the new instance.
    ''' </summary>
    Friend WithEvents RepositoryItemLookUpEditEmployee As DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit
    Friend WithEvents FunctionsView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colColor As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colMaxConcurrentUses As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_StaffingRequirement As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents gcDefaultAppointmentDuration As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents col_DepartmentID As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colConcurrentAppts As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControlItemDelegeesList As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItemAddImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemDeleteImage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItemDelegee As DevExpress.XtraBars.BarSubItem
    Friend WithEvents BarButtonItemAddAllDelegees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItemClearAllDelegees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents CheckedComboBoxEditDepartments As DevExpress.XtraEditors.CheckedComboBoxEdit
    Friend WithEvents LayoutControlItemDepartments As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckEditUseInAppointments As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents LayoutControlItemUseInAppointments As DevExpress.XtraLayout.LayoutControlItem

#Region "Member Fields..."

    ''' <summary>
    ''' The single tbl_RosterEmployee record this form works on. It is Nothing until assigned.
    ''' </summary>
    Private m_Employee As tbl_RosterEmployee
    ''' <summary>
    ''' These Boolean flags start as False, so a fresh form counts as not deleted, not new, not
    ''' saved, unchanged and clean until code sets them.
    ''' </summary>
    Private IsDeleted As Boolean
    Private IsNew As Boolean
    Private m_Image As System.Drawing.Image
    Private IsSaved As Boolean
    Private vListHasChanged As Boolean
    Private m_Dirty As Boolean
    ''' <summary>
    ''' Starts as Nothing, so a list must be created before any delegee is added.
    ''' </summary>
    Private vTempDelegeeList As List(Of tbl_RosterEmployeeDelegate)
#End Region


#Region "Private Variables..."

    ''' <summary>
    ''' Starts as Nothing and must be assigned before any data access through it.
    ''' </summary>
    Private m_Context As TorriTixDataContext

#End Region

End Class

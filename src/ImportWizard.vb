' Declares the controls of the ImportWizard form (layout items, a select-all check box, a reset
' button, a result label, a progress bar and a checked combo repository item) and the fields that
' hold its import state: users to import, a TorriTixDataContext, roster employee and function
' lists, and counts. The constructor only calls InitializeComponent, which in designer-generated
' forms creates these controls.
Imports DevExpress.Utils.Menu
Imports Torritix.Utility
Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ImportWizard
    Inherits Journal.BaseForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LayoutControlItemShowInactive As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CheckBoxSelectAll As CheckBox
    Friend WithEvents EmptySpaceItem10 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItemSelectAll As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem12 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LabelControlResult As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LayoutControlItemResult As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem14 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents ButtonresetSelection As Button
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' Private, unlike the Friend controls above, so only this class can reach the progress bar.
    ''' </summary>
    Private WithEvents ProgressBarControlCalculateImport As DevExpress.XtraEditors.ProgressBarControl
    Private WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents RepositoryItemCheckedComboBoxEditDepartments As DevExpress.XtraEditors.Repository.RepositoryItemCheckedComboBoxEdit

    ''' <summary>
    ''' Stays Nothing until assigned, so code reading it must assign it first.
    ''' </summary>
    Private ListOfUsersToImport As List(Of ImportUser)
    Private m_Context As Data.TorriTixDataContext
    Private m_LabelControlReviewText As String
    ''' <summary>
    ''' These counts start at zero for each new form, and m_DataImported starts False.
    ''' </summary>
    Private m_NumberOfEmployees As Integer = 0
    Private m_NumberOfFunctions As Integer = 0
    Private m_NumberOfEmployeesWithDept As Integer = 0
    Private m_NumberOfFunctionsWithDept As Integer = 0
    Private m_DataImported As Boolean = False
    Private m_NumberOfAppointmentsImported As Integer = 0
    Private m_EmployeeList As List(Of Data.tbl_RosterEmployee)
    Private m_FunctionList As List(Of Data.tbl_RosterFunction)
    ''' <summary>
    ''' Unlike the other lists, this one is created with the form, so it is never Nothing at first.
    ''' </summary>
    Private m_tempList As New List(Of ImportUser)

    Public Sub New()
        InitializeComponent()
    End Sub

End Class

' Lets the user list, add, edit and soft-delete custom roster labels in a DevExpress grid bound to
' LINQ to SQL rows. On Load one data context is created, two lookup editors are filled
' (appointment types from the LabelType enum, SMS templates from the database), and the
' non-predefined labels are bound to the grid. Each change of focused row commits pending edits
' through SubmitChanges. m_IsAddNew, set by InitNewRow and cleared after the insert or on Escape,
' decides whether the row gets an id and defaults and is inserted first. Deleting only sets
' col_Deleted, and both save and delete raise a cross-schedule change notification.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraTab
Imports Torritix.Data
Imports System.Data.Linq.SqlClient
Imports System.ComponentModel
Imports Torritix.Common
Imports Torritix.WSClient
Public Class LabelsUserControl
    ''' <summary>
    ''' Set when the grid starts a new row; FocusedRowChanged reads it so the new row is inserted
    ''' into the context once, after which it is cleared.
    ''' </summary>
    Private m_IsAddNew As Boolean = False
    ''' <summary>
    ''' Lookup item for the appointment-type column: ID holds the enum's integer value and Name is
    ''' looked up from resources.
    ''' </summary>
    Public Class AppointmentTypeLabel
        'member variables
        Public m_ID As Nullable(Of Integer)
        Public m_Name As String
        Public Property ID() As Nullable(Of Integer)
            Get
                Return m_ID
            End Get
            Set(ByVal value As Nullable(Of Integer))
                m_ID = value
            End Set
        End Property
        Public Property Name() As String
            Get
                ' The getter returns the resource stored under "LabelType_" plus the raw name,
                ' while the setter stores the raw name, so reading Name back does not return the
                ' value that was set; with no matching resource, GetObject returns Nothing and the
                ' lookup shows blank.
                Return My.Resources.ResourceManager.GetObject("LabelType_" & m_Name)
            End Get
            Set(ByVal value As String)
                m_Name = value
            End Set
        End Property
        Public Overrides Function ToString() As String
            Return Name
        End Function
        Public Sub New(ByVal Name As String, ByVal Id As Nullable(Of Integer))
            m_Name = Name
            m_ID = Id
        End Sub
    End Class
#Region "database interface"

    ' this code is an interface between the DB and the grid.

    Friend Class DBLabelsList
        Inherits List(Of tbl_RosterLabel)
        Implements IBindingList
        Public Sub AddIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.AddIndex
        End Sub
        ''' <summary>
        ''' Called by the grid when the user starts a new row; the empty tbl_RosterLabel is only
        ''' appended to this list and is not attached to the context until FocusedRowChanged calls
        ''' InsertOnSubmit.
        ''' </summary>
        Public Function AddNew() As Object Implements IBindingList.AddNew
            Dim NewItem As New tbl_RosterLabel
            Me.Add(NewItem)
            Return NewItem
        End Function
        Public ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
            Get
                Return True
            End Get
        End Property
        Public ReadOnly Property AllowRemove() As Boolean Implements IBindingList.AllowRemove
            Get
                Return True
            End Get
        End Property
        Public Sub ApplySort(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection) Implements IBindingList.ApplySort
        End Sub
        Public Function Find(ByVal [property] As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
        End Function
        Public ReadOnly Property IsSorted() As Boolean Implements IBindingList.IsSorted
            Get
            End Get
        End Property
        Public Event ListChanged As ListChangedEventHandler Implements IBindingList.ListChanged
        Public Sub RemoveIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.RemoveIndex
        End Sub
        Public Sub RemoveSort() Implements IBindingList.RemoveSort
        End Sub
        Public ReadOnly Property SortDirection() As ListSortDirection Implements IBindingList.SortDirection
            Get
                Return ListSortDirection.Ascending
            End Get
        End Property
        Public ReadOnly Property SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
            Get
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' With change notification reported as unsupported, the grid does not depend on
        ''' ListChanged, which this class never raises.
        ''' </summary>
        Public ReadOnly Property SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property SupportsSearching() As Boolean Implements IBindingList.SupportsSearching
            Get
                Return False
            End Get
        End Property
        Public ReadOnly Property SupportsSorting() As Boolean Implements IBindingList.SupportsSorting
            Get
                Return False
            End Get
        End Property
    End Class
#End Region
    ''' <summary>
    ''' Grid data source, replaced with a fresh list on each LoadLabelDataGrid call.
    ''' </summary>
    Private m_LabelList As DBLabelsList
    ''' <summary>
    ''' Single context shared by every query and save in this control; the rows in m_LabelList are
    ''' tracked by it, so SubmitChanges persists edits made in the grid. It lives until the control
    ''' is disposed.
    ''' </summary>
    Private m_Context As TorriTixDataContext

    Private Sub LabelsUserControl_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If m_Context IsNot Nothing Then m_Context.Dispose()
    End Sub

    Private Sub LabelsUserControl_Leave(sender As Object, e As EventArgs) Handles Me.Leave
      
    End Sub

    Private Sub CustomLabelForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The context must exist before LoadLabelDataGrid, because both the label query and
        ' AddSMSTemplates use it.
        m_Context = New TorriTixDataContext
        LoadLabelDataGrid()
    End Sub
    Public Sub LoadLabelDataGrid()

        AddCustomLabelTypes()
        AddSMSTemplates()
        m_LabelList = New DBLabelsList

        ' Only labels with a LabelID that are not predefined are shown; ordering by col_Deleted
        ' first puts False before True, so soft-deleted labels sink to the bottom, each group
        ' sorted by display name.
        m_LabelList.AddRange(From l In m_Context.tbl_RosterLabels Where l.col_LabelID IsNot Nothing AndAlso l.col_Predefined = False Order By l.col_Deleted, l.col_DisplayName)

        GridControlLabels.DataSource = m_LabelList

        ' Makes the color editor write an Integer ARGB value, the same form FocusedRowChanged
        ' stores with ToArgb.
        RepositoryItemColorEditLabelColor.StoreColorAsInteger = True
    End Sub
    Private Sub AddCustomLabelTypes()
        Dim lLabelTypeCollection As New List(Of AppointmentTypeLabel)

        Dim lValue As Enumerators.LabelType
        For Each lValue In [Enum].GetValues(GetType(Enumerators.LabelType))
            'do not add other label type to list.
            If lValue < 0 Then Continue For
            ' ID is the enum's integer value, matching col_AppointmentTypeID, which defaults to 0
            ' for new rows.
            Dim lLabel As New AppointmentTypeLabel(lValue.ToString(), lValue)
            lLabelTypeCollection.Add(lLabel)
        Next
        ' + add the ordinary appointment type  (0)
        RepositoryItemLookUpEdit1.DataSource = lLabelTypeCollection.AsEnumerable
        RepositoryItemLookUpEdit1.DisplayMember = "Name"
        RepositoryItemLookUpEdit1.ValueMember = "ID"
        ' + added also the columns
        RepositoryItemLookUpEdit1.Columns.Clear()
        ' A single Name column with an empty caption, so the popup shows only the localized names.
        RepositoryItemLookUpEdit1.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo("Name", ""))
    End Sub
    Private Sub AddSMSTemplates()
        ' Projects only id and text; this is rebuilt after EditLabel so newly created templates
        ' appear in the lookup.
        RepositoryItemLookUpEditSMSTemplate.DataSource = From t In m_Context.tbl_SmsTemplates Select New With {t.col_ID, t.col_MessageText}
        ' probably the next two row are redundant in this context .but are important in other circumstances.
        RepositoryItemLookUpEditSMSTemplate.DisplayMember = "col_MessageText"
        RepositoryItemLookUpEditSMSTemplate.ValueMember = "col_ID"
    End Sub

    Private Sub GridViewLabels_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles GridViewLabels.FocusedRowChanged
        Dim View As ColumnView = CType(sender, ColumnView)
        ' The row is taken at index RowCount - 2 rather than the focused handle, and it is used
        ' only in the add-new branch; for example, with 5 rows it reads index 3.
        Dim label As tbl_RosterLabel = CType(View.GetRow(View.RowCount - 2), tbl_RosterLabel)
        If m_IsAddNew Then
            ' handle add new
            If label Is Nothing Then
                Return
            End If

            ' + handle no color selected
            If label.col_Color Is Nothing Then
                label.col_Color = Color.White.ToArgb
            End If
            ' + assign the label id 
            label.col_LabelID = (From l In m_Context.tbl_RosterLabels Select l.col_LabelID).Max().GetValueOrDefault() + 1
            'handle not deleted.
            label.col_Deleted = False
            'handle no appointment type selected.
            If label.col_AppointmentTypeID Is Nothing Then
                label.col_AppointmentTypeID = 0
            End If
            ' Posts pending editor values into the row object before it is attached.
            View.UpdateCurrentRow()
            ' Only attached here; the write to the database happens in the SubmitChanges below.
            m_Context.tbl_RosterLabels.InsertOnSubmit(label)

            m_IsAddNew = False
        Else
            View.UpdateCurrentRow()
        End If
        ' Runs on every focus change and saves everything the context tracks, not only this row.
        m_Context.SubmitChanges()

        'INTER PROCESS COMMUNICATION TO UPDATE THE VIEWMODELS
        Try
            ' The save above has already completed, so a failed notification is ignored rather
            ' than reported.
            InterScheduleCommunication.RaiseCustomLabelsHaveChanged()
        Catch ex As Exception
            ' do not show error message. 
        End Try
    End Sub
    Private Sub DeleteLabel()
        Dim lView As ColumnView = GridViewLabels
        ' A negative handle means no data row is focused, so there is nothing to delete.
        If lView.FocusedRowHandle < 0 Then Return
        Dim lLabel As tbl_RosterLabel = CType(lView.GetRow(lView.FocusedRowHandle), tbl_RosterLabel)

        'handle delete of predefined label.
        If lLabel.col_Predefined Then
            XtraMessageBox.Show(My.Resources.PredefinedLabelDeleteWarning, My.Resources.WarningMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        'Handle user deleting a label, it must not be already in use!
        If IsLabelUsedInAppointments(lLabel.col_LabelID) Then
            XtraMessageBox.Show(My.Resources.UsedLabelDeleteWarning, My.Resources.WarningMessage, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If XtraMessageBox.Show(My.Resources.DeleteLabelConfirm, My.Application.Info.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

            ' Soft delete: the row stays in the list, is restyled by RowStyle and moves to the
            ' bottom on the next load.
            lLabel.col_Deleted = True

            m_Context.SubmitChanges()
            lView.UpdateCurrentRow()
            Try
                InterScheduleCommunication.RaiseCustomLabelsHaveChanged()
            Catch ex As Exception
                ' do not show error message. 
            End Try

        End If
    End Sub
    ''' <summary>
    ''' Requires a display name of 1 to 50 characters; for example, a 51-character name fails. An
    ''' invalid row keeps focus, so FocusedRowChanged does not save it.
    ''' </summary>
    Private Sub GridViewLabels_ValidateRow(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.ValidateRowEventArgs) Handles GridViewLabels.ValidateRow
        Dim View As ColumnView = CType(sender, ColumnView)
        Dim labelCol As GridColumn = View.Columns("col_DisplayName")

        If e.Row Is Nothing Then Return

        If (CType(e.Row, tbl_RosterLabel).col_DisplayName Is Nothing) Or (CType(e.Row, tbl_RosterLabel).col_DisplayName = "") Then
            e.Valid = False
            ' Put a corresponding error message into the Error Message column
            View.SetColumnError(labelCol, My.Resources.DisplayNameMissing)
        Else

            If CType(e.Row, tbl_RosterLabel).col_DisplayName.Length > 50 Then
                e.Valid = False
                View.SetColumnError(labelCol, My.Resources.DisplayNameLenght)
            Else

            End If

        End If
    End Sub

    Private Sub GridViewLabels_InvalidRowException(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.InvalidRowExceptionEventArgs) Handles GridViewLabels.InvalidRowException
        ' A simple way of avoiding error messages on each validation failure
        e.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.NoAction
    End Sub

    Private Function IsLabelUsedInAppointments(ByVal pLabelID As Nullable(Of Integer)) As Boolean
        Dim tn As Nullable(Of Integer) = pLabelID
        ' True when at least one appointment references the label id.
        If (From a In m_Context.tbl_RosterAppointments Where a.col_Label = tn).Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub GridViewLabels_RowStyle(sender As Object, e As RowStyleEventArgs) Handles GridViewLabels.RowStyle
        Dim lView As GridView = sender
        If e.RowHandle < 0 Then Return
        Dim lRow As tbl_RosterLabel = CType(lView.GetRow(e.RowHandle), tbl_RosterLabel)
        ' A null col_Deleted is treated as not deleted.
        If lRow.col_Deleted.GetValueOrDefault = True Then
            e.Appearance.BackColor = Color.Silver
            e.Appearance.BackColor2 = Color.White
        End If

    End Sub

    Private Sub GridControlLabels_KeyDown(sender As Object, e As KeyEventArgs) Handles GridControlLabels.KeyDown
        ' Escape clears the flag so an abandoned new row is not inserted on the next focus change.
        If e.KeyCode = Keys.Delete Then
            DeleteLabel()
        ElseIf e.KeyCode = Keys.Escape Then
            m_IsAddNew = False
        End If
    End Sub

    Private Sub GridViewLabels_InitNewRow(sender As Object, e As InitNewRowEventArgs) Handles GridViewLabels.InitNewRow
        ' Runs when the user starts a new row in the grid.
        If GridViewLabels.ActiveEditor IsNot Nothing Then GridViewLabels.ActiveEditor.BackColor = Color.Yellow
        m_IsAddNew = True
    End Sub

    Private Sub RepositoryItemLookUpEditSMSTemplate_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles RepositoryItemLookUpEditSMSTemplate.ButtonClick
        ' The ellipsis button is one of the two ways to choose a template, the other being a
        ' double-click.
        If e.Button.Kind = DevExpress.XtraEditors.Controls.ButtonPredefines.Ellipsis Then ' the user clicked on a edit label dialog open button.
            EditLabel()
        End If

    End Sub
    Private Sub RepositoryItemLookUpEditSMSTemplate_DoubleClick(sender As Object, e As EventArgs) Handles RepositoryItemLookUpEditSMSTemplate.DoubleClick
        EditLabel()
    End Sub
    ''' <summary>
    ''' Opens the template editor for the focused label's current template. A positive return is
    ''' taken as the chosen template id: the lookup is reloaded, the focused label is linked to that
    ''' template, and the row is committed.
    ''' </summary>
    Private Sub EditLabel()
        Dim [to] As Integer = Interop.Interfaces.Main.OpenSMSLabelContentEditorDialog(Me.ParentForm, Common.DevTypes.ReminderMessageType.CustomLabel, GridViewLabels.GetFocusedRowCellValue(GridColumnSmsTemplate))
        Dim changes As Boolean = [to] > 0
        If changes Then
            AddSMSTemplates()
            Dim l As tbl_RosterLabel = TryCast(GridViewLabels.GetFocusedRow, tbl_RosterLabel)
            If l IsNot Nothing Then
                ' Assigns the association entity; FirstOrDefault yields Nothing if no template has
                ' that id.
                l.tbl_SmsTemplate = (From t In m_Context.tbl_SmsTemplates Where t.col_ID = [to]).FirstOrDefault
            End If
            If m_IsAddNew = False Then
                ' Existing rows are saved at once through the focus handler, which does not read
                ' its event args. New rows wait for the add-new path on the next focus change.
                GridViewLabels_FocusedRowChanged(GridViewLabels, Nothing)
            End If
            GridViewLabels.UpdateCurrentRow()
            GridViewLabels.CloseEditor()
        End If
    End Sub

    Private Sub RepositoryItemLookUpEditSMSTemplate_QueryPopUp(sender As Object, e As CancelEventArgs) Handles RepositoryItemLookUpEditSMSTemplate.QueryPopUp
        ' The dropdown never opens, so the template can be changed only through the editor dialog.
        e.Cancel = True

    End Sub
End Class

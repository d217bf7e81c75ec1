' Stand-in for DevExpress.XtraGrid.Views (BaseView, ColumnView, GridView and their events) (DevExpress WinForms), drawn by the GridControl's DataGridView.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo

Namespace DevExpress.XtraGrid.Views.Base

    ''' <summary>
    ''' Views keep their own list of the grid control's source rows and show them on a WinForms
    ''' DataGridView. BaseView passes on the DataGridView's mouse, key and focus events while it is
    ''' the grid control's main view. ColumnView copies the source list, skipping nulls and any row
    ''' object already taken (compared by reference), and sorts it by SortInfo. It then builds one
    ''' DataGridView column per visible GridColumn and fills the cells with display text, check
    ''' states or images. Cell edits go back into the row objects through property descriptors or
    ''' CustomUnboundColumnData, and leaving a modified row raises ValidateRow.
    ''' </summary>
    Public Enum ScrollVisibility
        Never
        Always
        [Auto]
    End Enum

    Public Enum ShowButtonModeEnum
        [Default]
        ShowAlways
        ShowForFocusedCell
        ShowForFocusedRow
        ShowOnlyInEditor
    End Enum

    Public Class FocusedRowChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal prevFocusedRowHandle As Integer, ByVal focusedRowHandle As Integer)
            Me.PrevFocusedRowHandle = prevFocusedRowHandle
            Me.FocusedRowHandle = focusedRowHandle
        End Sub
        Public ReadOnly Property PrevFocusedRowHandle As Integer
        Public ReadOnly Property FocusedRowHandle As Integer
    End Class
    Public Delegate Sub FocusedRowChangedEventHandler(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)

    Public Class FocusedColumnChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal prevFocusedColumn As GridColumn, ByVal focusedColumn As GridColumn)
            Me.PrevFocusedColumn = prevFocusedColumn
            Me.FocusedColumn = focusedColumn
        End Sub
        Public ReadOnly Property PrevFocusedColumn As GridColumn
        Public ReadOnly Property FocusedColumn As GridColumn
    End Class
    Public Delegate Sub FocusedColumnChangedEventHandler(ByVal sender As Object, ByVal e As FocusedColumnChangedEventArgs)

    Public Class CellValueChangedEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal value As Object)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Value = value
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
    End Class
    Public Delegate Sub CellValueChangedEventHandler(ByVal sender As Object, ByVal e As CellValueChangedEventArgs)

    Public Class RowObjectEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal row As Object)
            Me.RowHandle = rowHandle
            Me.Row = row
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
    End Class

    Public Class ValidateRowEventArgs
        Inherits RowObjectEventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal row As Object)
            MyBase.New(rowHandle, row)
        End Sub
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class
    Public Delegate Sub ValidateRowEventHandler(ByVal sender As Object, ByVal e As ValidateRowEventArgs)

    Public Class ExceptionEventArgs
        Inherits EventArgs
        Public Sub New(ByVal errorText As String, ByVal exception As Exception)
            Me.ErrorText = errorText
            Me.Exception = exception
        End Sub
        Public Property ErrorText As String
        Public ReadOnly Property Exception As Exception
        Public Property WindowCaption As String = ""
        Public Property ExceptionMode As DevExpress.XtraEditors.Controls.ExceptionMode = DevExpress.XtraEditors.Controls.ExceptionMode.DisplayError
    End Class

    Public Class InvalidRowExceptionEventArgs
        Inherits ExceptionEventArgs
        Public Sub New(ByVal errorText As String, ByVal rowHandle As Integer, ByVal row As Object)
            MyBase.New(errorText, Nothing)
            Me.RowHandle = rowHandle
            Me.Row = row
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
    End Class
    Public Delegate Sub InvalidRowExceptionEventHandler(ByVal sender As Object, ByVal e As InvalidRowExceptionEventArgs)

    Public Class CustomColumnDataEventArgs
        Inherits EventArgs
        Public Sub New(ByVal column As GridColumn, ByVal listSourceRowIndex As Integer, ByVal row As Object, ByVal value As Object, ByVal isGetData As Boolean)
            Me.Column = column
            Me.ListSourceRowIndex = listSourceRowIndex
            Me.Row = row
            Me.Value = value
            Me.IsGetData = isGetData
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property ListSourceRowIndex As Integer
        Public ReadOnly Property Row As Object
        Public Property Value As Object
        Public ReadOnly Property IsGetData As Boolean
        Public ReadOnly Property IsSetData As Boolean
            Get
                Return Not IsGetData
            End Get
        End Property
    End Class
    Public Delegate Sub CustomColumnDataEventHandler(ByVal sender As Object, ByVal e As CustomColumnDataEventArgs)

    Public Class CustomColumnSortEventArgs
        Inherits EventArgs
        Friend Sub New(ByVal column As GridColumn, ByVal value1 As Object, ByVal value2 As Object, ByVal row1 As Object, ByVal row2 As Object, ByVal sortOrder As DevExpress.Data.ColumnSortOrder, ByVal index1 As Integer, ByVal index2 As Integer)
            Me.Column = column
            Me.Value1 = value1
            Me.Value2 = value2
            Me.RowObject1 = row1
            Me.RowObject2 = row2
            Me.SortOrder = sortOrder
            Me.ListSourceRowIndex1 = index1
            Me.ListSourceRowIndex2 = index2
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value1 As Object
        Public ReadOnly Property Value2 As Object
        Public ReadOnly Property RowObject1 As Object
        Public ReadOnly Property RowObject2 As Object
        Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
        Public ReadOnly Property ListSourceRowIndex1 As Integer
        Public ReadOnly Property ListSourceRowIndex2 As Integer
        Public Property Result As Integer
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub CustomColumnSortEventHandler(ByVal sender As Object, ByVal e As CustomColumnSortEventArgs)

    Public Class CustomColumnDisplayTextEventArgs
        Inherits EventArgs
        Friend Sub New(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal value As Object, ByVal displayText As String)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Value = value
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class
    Public Delegate Sub CustomColumnDisplayTextEventHandler(ByVal sender As Object, ByVal e As CustomColumnDisplayTextEventArgs)

    ''' <summary>A view of a grid's data. Only ColumnView and its descendants show rows.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public MustInherit Class BaseView
        Inherits Component
        Implements ISupportInitialize

        Private m_GridControl As GridControl
        Friend Initializing As Boolean

        Public Event DoubleClick As EventHandler
        Public Event Click As EventHandler
        Public Event MouseDown As MouseEventHandler
        Public Event MouseUp As MouseEventHandler
        Public Event MouseMove As MouseEventHandler
        Public Event KeyDown As KeyEventHandler
        Public Event GotFocus As EventHandler
        Public Event LostFocus As EventHandler

        Public Property Name As String = ""
        Public Property Tag As Object

        Public Property GridControl As GridControl
            Get
                Return m_GridControl
            End Get
            Set(ByVal value As GridControl)
                m_GridControl = value
            End Set
        End Property

        Public ReadOnly Property DataSource As Object
            Get
                Return If(m_GridControl Is Nothing, Nothing, m_GridControl.DataSource)
            End Get
        End Property

        Public ReadOnly Property IsDetailView As Boolean
            Get
                Return ParentView IsNot Nothing
            End Get
        End Property

        Public Property ParentView As BaseView
        Public Property SourceRowHandle As Integer = GridControl.InvalidRowHandle

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Initializing = False
            If IsAttached Then RefreshData()
        End Sub

        Friend ReadOnly Property IsAttached As Boolean
            Get
                Return m_GridControl IsNot Nothing AndAlso m_GridControl.MainView Is Me
            End Get
        End Property

        Friend Overridable Sub Attach()
            Dim g As DataGridView = m_GridControl.Grid
            AddHandler g.DoubleClick, AddressOf OnGridDoubleClick
            AddHandler g.Click, AddressOf OnGridClick
            AddHandler g.MouseDown, AddressOf OnGridMouseDown
            AddHandler g.MouseUp, AddressOf OnGridMouseUp
            AddHandler g.MouseMove, AddressOf OnGridMouseMove
            AddHandler g.KeyDown, AddressOf OnGridKeyDown
            AddHandler g.GotFocus, AddressOf OnGridGotFocus
            AddHandler g.LostFocus, AddressOf OnGridLostFocus
            If Not Initializing Then RefreshData()
        End Sub

        Friend Overridable Sub Detach()
            If m_GridControl Is Nothing Then Return
            Dim g As DataGridView = m_GridControl.Grid
            RemoveHandler g.DoubleClick, AddressOf OnGridDoubleClick
            RemoveHandler g.Click, AddressOf OnGridClick
            RemoveHandler g.MouseDown, AddressOf OnGridMouseDown
            RemoveHandler g.MouseUp, AddressOf OnGridMouseUp
            RemoveHandler g.MouseMove, AddressOf OnGridMouseMove
            RemoveHandler g.KeyDown, AddressOf OnGridKeyDown
            RemoveHandler g.GotFocus, AddressOf OnGridGotFocus
            RemoveHandler g.LostFocus, AddressOf OnGridLostFocus
        End Sub

        Private Sub OnGridDoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent DoubleClick(Me, e)
        End Sub
        Private Sub OnGridClick(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent Click(Me, e)
        End Sub
        Protected Overridable Sub OnGridMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub
        Private Sub OnGridMouseUp(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseUp(Me, e)
        End Sub
        Private Sub OnGridMouseMove(ByVal sender As Object, ByVal e As MouseEventArgs)
            RaiseEvent MouseMove(Me, e)
        End Sub
        Private Sub OnGridKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            RaiseEvent KeyDown(Me, e)
        End Sub
        Private Sub OnGridGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent GotFocus(Me, e)
        End Sub
        Private Sub OnGridLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent LostFocus(Me, e)
        End Sub

        Public MustOverride Sub RefreshData()

        Public Sub LayoutChanged()
            If IsAttached Then m_GridControl.Grid.Invalidate()
        End Sub

        Public Sub Invalidate()
            LayoutChanged()
        End Sub

        Public Sub Focus()
            If IsAttached Then m_GridControl.Grid.Focus()
        End Sub
    End Class

    ''' <summary>A view with columns: keeps the rows of the data source (sorted) and shows them on the grid.</summary>
    Public MustInherit Class ColumnView
        Inherits BaseView

        Private ReadOnly m_Columns As GridColumnCollection
        Private ReadOnly m_SortInfo As GridColumnSortInfoCollection
        Private ReadOnly m_ColumnErrors As New Dictionary(Of GridColumn, String)
        Private m_Rows As New List(Of Object)
        Private m_SourceIndex As New Dictionary(Of Object, Integer)
        Private m_FocusedRowHandle As Integer = GridControl.InvalidRowHandle
        Private m_Filling As Boolean
        Private m_ColumnsDirty As Boolean = True
        Private m_SortCount As Integer
        Private m_RowModified As Boolean
        Private m_ActiveEditor As Control

        Public Event FocusedRowChanged As FocusedRowChangedEventHandler
        Public Event FocusedColumnChanged As FocusedColumnChangedEventHandler
        Public Event CellValueChanged As CellValueChangedEventHandler
        Public Event CellValueChanging As CellValueChangedEventHandler
        Public Event ShowingEditor As CancelEventHandler
        Public Event ShownEditor As EventHandler
        Public Event HiddenEditor As EventHandler
        Public Event ValidateRow As ValidateRowEventHandler
        Public Event InvalidRowException As InvalidRowExceptionEventHandler
        Public Event InitNewRow As InitNewRowEventHandler
        Public Event CustomUnboundColumnData As CustomColumnDataEventHandler
        Public Event CustomColumnSort As CustomColumnSortEventHandler
        Public Event CustomColumnDisplayText As CustomColumnDisplayTextEventHandler
        Public Event RowUpdated As EventHandler
        Public Event DataSourceChanged As EventHandler

        Public Sub New()
            m_Columns = New GridColumnCollection(Me)
            m_SortInfo = New GridColumnSortInfoCollection(Me)
        End Sub

        Public ReadOnly Property Columns As GridColumnCollection
            Get
                Return m_Columns
            End Get
        End Property

        Public ReadOnly Property SortInfo As GridColumnSortInfoCollection
            Get
                Return m_SortInfo
            End Get
        End Property

        ''' <summary>
        ''' Only stored: RefreshData shows every row of the source list, so neither the filter
        ''' string nor ActiveFilterEnabled hides a row here, unlike DevExpress, where the view's
        ''' rows are filtered by the active filter.
        ''' </summary>
        Public Property ActiveFilterString As String = ""
        Public Property ActiveFilterEnabled As Boolean = True

        ' A grid view's new item row shown at the bottom counts as one more row.
        Public ReadOnly Property RowCount As Integer
            Get
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView = TryCast(Me, DevExpress.XtraGrid.Views.Grid.GridView)
                Return m_Rows.Count + If(view IsNot Nothing AndAlso view.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.Bottom, 1, 0)
            End Get
        End Property

        Public ReadOnly Property DataRowCount As Integer
            Get
                Return m_Rows.Count
            End Get
        End Property

        ''' <summary>
        ''' Typed as Control in this stub and holding the DataGridView's editing control for a plain
        ''' cell or the editor opened over a lookup cell; DevExpress types ActiveEditor as BaseEdit.
        ''' </summary>
        Public ReadOnly Property ActiveEditor As Control
            Get
                Return m_ActiveEditor
            End Get
        End Property

        Public ReadOnly Property IsEditing As Boolean
            Get
                Return m_ActiveEditor IsNot Nothing
            End Get
        End Property

        Protected ReadOnly Property Grid As DataGridView
            Get
                Return If(GridControl Is Nothing, Nothing, GridControl.Grid)
            End Get
        End Property

        ' ---- rows and values ----

        Public Function IsValidRowHandle(ByVal rowHandle As Integer) As Boolean
            Return rowHandle >= 0 AndAlso rowHandle < m_Rows.Count
        End Function

        Public Function GetRow(ByVal rowHandle As Integer) As Object
            If Not IsValidRowHandle(rowHandle) Then Return Nothing
            Return m_Rows(rowHandle)
        End Function

        Public Function GetDataRow(ByVal rowHandle As Integer) As DataRow
            Dim drv As DataRowView = TryCast(GetRow(rowHandle), DataRowView)
            Return If(drv Is Nothing, Nothing, drv.Row)
        End Function

        Public Function GetFocusedRow() As Object
            Return GetRow(FocusedRowHandle)
        End Function

        Public Function GetFocusedDataRow() As DataRow
            Return GetDataRow(FocusedRowHandle)
        End Function

        Public Function GetRowHandle(ByVal dataSourceIndex As Integer) As Integer
            Dim list As IList = SourceListOrNothing()
            If list Is Nothing OrElse dataSourceIndex < 0 OrElse dataSourceIndex >= list.Count Then Return GridControl.InvalidRowHandle
            Return m_Rows.IndexOf(list(dataSourceIndex))
        End Function

        Public Function GetDataSourceRowIndex(ByVal rowHandle As Integer) As Integer
            Dim row As Object = GetRow(rowHandle)
            Dim i As Integer
            If row IsNot Nothing AndAlso m_SourceIndex.TryGetValue(row, i) Then Return i
            Return -1
        End Function

        Public Function GetRowCellValue(ByVal rowHandle As Integer, ByVal column As GridColumn) As Object
            If column Is Nothing Then Return Nothing
            Return GetValue(GetRow(rowHandle), column)
        End Function

        Public Function GetRowCellValue(ByVal rowHandle As Integer, ByVal fieldName As String) As Object
            Dim column As GridColumn = m_Columns.ColumnByFieldName(fieldName)
            If column IsNot Nothing Then Return GetRowCellValue(rowHandle, column)
            Return ReadMember(GetRow(rowHandle), fieldName)
        End Function

        Public Function GetFocusedRowCellValue(ByVal column As GridColumn) As Object
            Return GetRowCellValue(FocusedRowHandle, column)
        End Function

        Public Function GetFocusedRowCellValue(ByVal fieldName As String) As Object
            Return GetRowCellValue(FocusedRowHandle, fieldName)
        End Function

        Public Function GetRowCellDisplayText(ByVal rowHandle As Integer, ByVal column As GridColumn) As String
            Return DisplayText(rowHandle, column, GetRowCellValue(rowHandle, column))
        End Function

        Public Function GetRowCellDisplayText(ByVal rowHandle As Integer, ByVal fieldName As String) As String
            Return GetRowCellDisplayText(rowHandle, m_Columns.ColumnByFieldName(fieldName))
        End Function

        Public Function GetFocusedDisplayText() As String
            Return GetRowCellDisplayText(FocusedRowHandle, FocusedColumn)
        End Function

        Public Sub SetRowCellValue(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal value As Object)
            If column Is Nothing Then Return
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return
            RaiseEvent CellValueChanging(Me, New CellValueChangedEventArgs(rowHandle, column, value))
            SetValue(row, column, value)
            m_RowModified = True
            RefreshRowCells(rowHandle)
            RaiseEvent CellValueChanged(Me, New CellValueChangedEventArgs(rowHandle, column, value))
        End Sub

        Public Sub SetRowCellValue(ByVal rowHandle As Integer, ByVal fieldName As String, ByVal value As Object)
            SetRowCellValue(rowHandle, m_Columns.ColumnByFieldName(fieldName), value)
        End Sub

        Public Sub SetFocusedRowCellValue(ByVal column As GridColumn, ByVal value As Object)
            SetRowCellValue(FocusedRowHandle, column, value)
        End Sub

        Public Sub SetFocusedRowCellValue(ByVal fieldName As String, ByVal value As Object)
            SetRowCellValue(FocusedRowHandle, fieldName, value)
        End Sub

        Public Sub SetFocusedValue(ByVal value As Object)
            SetRowCellValue(FocusedRowHandle, FocusedColumn, value)
        End Sub

        Public Function GetFocusedValue() As Object
            Return GetRowCellValue(FocusedRowHandle, FocusedColumn)
        End Function

        Friend Function GetColumnType(ByVal column As GridColumn) As Type
            Dim prop As PropertyDescriptor = FindProperty(If(m_Rows.Count > 0, m_Rows(0), Nothing), column.FieldName)
            If prop IsNot Nothing Then Return prop.PropertyType
            Return GetType(Object)
        End Function

        Private Function FindProperty(ByVal row As Object, ByVal member As String) As PropertyDescriptor
            If row Is Nothing OrElse String.IsNullOrEmpty(member) Then Return Nothing
            Return TypeDescriptor.GetProperties(row).Find(member, True)
        End Function

        ''' <summary>A member of a row; "A.B" reads B of A.</summary>
        Private Function ReadMember(ByVal row As Object, ByVal member As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(member) Then Return Nothing
            Dim prop As PropertyDescriptor = FindProperty(row, member)
            If prop IsNot Nothing Then Return prop.GetValue(row)
            Dim dot As Integer = member.IndexOf("."c)
            If dot > 0 Then Return ReadMember(ReadMember(row, member.Substring(0, dot)), member.Substring(dot + 1))
            Return Nothing
        End Function

        Private Function GetValue(ByVal row As Object, ByVal column As GridColumn) As Object
            If row Is Nothing Then Return Nothing
            Dim prop As PropertyDescriptor = FindProperty(row, column.FieldName)
            If prop Is Nothing AndAlso column.FieldName.Contains(".") Then Return ReadMember(row, column.FieldName)
            If prop Is Nothing OrElse column.UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then
                Dim index As Integer = -1
                m_SourceIndex.TryGetValue(row, index)
                Dim e As New CustomColumnDataEventArgs(column, index, row, Nothing, True)
                RaiseEvent CustomUnboundColumnData(Me, e)
                Return e.Value
            End If
            Dim v As Object = prop.GetValue(row)
            If TypeOf v Is DBNull Then Return Nothing
            Return v
        End Function

        Private Sub SetValue(ByVal row As Object, ByVal column As GridColumn, ByVal value As Object)
            Dim prop As PropertyDescriptor = FindProperty(row, column.FieldName)
            If prop Is Nothing OrElse column.UnboundType <> DevExpress.Data.UnboundColumnType.Bound Then
                Dim index As Integer = -1
                m_SourceIndex.TryGetValue(row, index)
                RaiseEvent CustomUnboundColumnData(Me, New CustomColumnDataEventArgs(column, index, row, value, False))
                Return
            End If
            If prop.IsReadOnly Then Return
            prop.SetValue(row, ConvertTo(value, prop.PropertyType))
        End Sub

        Private Shared Function ConvertTo(ByVal value As Object, ByVal target As Type) As Object
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                If target.IsValueType AndAlso Nullable.GetUnderlyingType(target) Is Nothing Then Return Activator.CreateInstance(target)
                If target Is GetType(Object) Then Return value
                Return Nothing
            End If
            If target.IsInstanceOfType(value) Then Return value
            Dim t As Type = If(Nullable.GetUnderlyingType(target), target)
            If TypeOf value Is String AndAlso CStr(value) = "" AndAlso t IsNot GetType(String) Then Return ConvertTo(Nothing, target)
            If t.IsEnum Then Return [Enum].ToObject(t, value)
            Try
                Return Convert.ChangeType(value, t)
            Catch ex As Exception
                Dim conv As TypeConverter = TypeDescriptor.GetConverter(t)
                If conv.CanConvertFrom(value.GetType()) Then Return conv.ConvertFrom(value)
                Throw
            End Try
        End Function

        Friend Function DisplayText(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal value As Object) As String
            If column Is Nothing Then Return ""
            Dim text As String
            If column.ColumnEdit IsNot Nothing Then
                text = column.ColumnEdit.GetDisplayText(value)
            ElseIf value Is Nothing Then
                text = ""
            ElseIf column.DisplayFormat.FormatString <> "" Then
                text = column.DisplayFormat.GetDisplayText(value)
            Else
                text = Convert.ToString(value)
            End If
            Dim e As New CustomColumnDisplayTextEventArgs(rowHandle, column, value, text)
            RaiseEvent CustomColumnDisplayText(Me, e)
            Return e.DisplayText
        End Function

        ' ---- focus and selection ----

        Public Property FocusedRowHandle As Integer
            Get
                Return m_FocusedRowHandle
            End Get
            Set(ByVal value As Integer)
                If value <> GridControl.InvalidRowHandle AndAlso value <> GridControl.NewItemRowHandle AndAlso Not IsValidRowHandle(value) Then
                    value = If(m_Rows.Count = 0, GridControl.InvalidRowHandle, Math.Max(0, Math.Min(value, m_Rows.Count - 1)))
                End If
                If IsAttached AndAlso IsValidRowHandle(value) AndAlso Grid.Columns.Count > 0 AndAlso Not m_Filling Then
                    Dim col As Integer = If(Grid.CurrentCell IsNot Nothing, Grid.CurrentCell.ColumnIndex, FirstVisibleColumnIndex())
                    If col >= 0 AndAlso Grid.Rows.Count > value Then
                        Try
                            Grid.CurrentCell = Grid.Rows(value).Cells(col)
                        Catch ex As InvalidOperationException
                        End Try
                    End If
                End If
                SetFocusedHandle(value)
            End Set
        End Property

        Private Function FirstVisibleColumnIndex() As Integer
            For Each c As DataGridViewColumn In Grid.Columns
                If c.Visible Then Return c.Index
            Next
            Return -1
        End Function

        Private Sub SetFocusedHandle(ByVal value As Integer)
            If value = m_FocusedRowHandle Then Return
            Dim prev As Integer = m_FocusedRowHandle
            m_FocusedRowHandle = value
            RaiseEvent FocusedRowChanged(Me, New FocusedRowChangedEventArgs(prev, value))
        End Sub

        Public Property FocusedColumn As GridColumn
            Get
                If Not IsAttached OrElse Grid.CurrentCell Is Nothing Then Return VisibleColumnsInOrder().FirstOrDefault()
                Return TryCast(Grid.Columns(Grid.CurrentCell.ColumnIndex).Tag, GridColumn)
            End Get
            Set(ByVal value As GridColumn)
                If Not IsAttached OrElse value Is Nothing Then Return
                For Each c As DataGridViewColumn In Grid.Columns
                    If c.Tag Is value AndAlso Grid.CurrentCell IsNot Nothing Then
                        Grid.CurrentCell = Grid.Rows(Grid.CurrentCell.RowIndex).Cells(c.Index)
                    End If
                Next
            End Set
        End Property

        Public Function GetSelectedRows() As Integer()
            If Not IsAttached Then Return New Integer() {}
            Dim sel = Grid.SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) r.Index).Where(Function(i) IsValidRowHandle(i)).OrderBy(Function(i) i).ToArray()
            If sel.Length = 0 AndAlso IsValidRowHandle(m_FocusedRowHandle) Then sel = New Integer() {m_FocusedRowHandle}
            Return sel
        End Function

        Public ReadOnly Property SelectedRowsCount As Integer
            Get
                Return GetSelectedRows().Length
            End Get
        End Property

        Public Sub SelectRow(ByVal rowHandle As Integer)
            If IsAttached AndAlso IsValidRowHandle(rowHandle) Then Grid.Rows(rowHandle).Selected = True
        End Sub

        Public Sub UnselectRow(ByVal rowHandle As Integer)
            If IsAttached AndAlso IsValidRowHandle(rowHandle) Then Grid.Rows(rowHandle).Selected = False
        End Sub

        Public Sub ClearSelection()
            If IsAttached Then Grid.ClearSelection()
        End Sub

        Public Sub SelectAll()
            If IsAttached Then Grid.SelectAll()
        End Sub

        Public Sub MoveFirst()
            FocusedRowHandle = 0
        End Sub

        Public Sub MoveLast()
            FocusedRowHandle = m_Rows.Count - 1
        End Sub

        Public Sub MoveNext()
            FocusedRowHandle = m_FocusedRowHandle + 1
        End Sub

        Public Sub MovePrev()
            FocusedRowHandle = m_FocusedRowHandle - 1
        End Sub

        ' ---- editing ----

        Public Sub DeleteRow(ByVal rowHandle As Integer)
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim list As IList = SourceListOrNothing()
            If list IsNot Nothing AndAlso Not list.IsReadOnly AndAlso Not list.IsFixedSize Then
                Dim drv As DataRowView = TryCast(row, DataRowView)
                If drv IsNot Nothing Then drv.Delete() Else list.Remove(row)
            End If
            m_Rows.RemoveAt(rowHandle)
            If IsAttached AndAlso rowHandle < Grid.Rows.Count AndAlso Not Grid.Rows(rowHandle).IsNewRow Then
                m_Filling = True
                Try
                    Grid.Rows.RemoveAt(rowHandle)
                Finally
                    m_Filling = False
                End Try
            End If
            If m_FocusedRowHandle >= m_Rows.Count Then SetFocusedHandle(If(m_Rows.Count = 0, GridControl.InvalidRowHandle, m_Rows.Count - 1))
        End Sub

        Public Sub DeleteSelectedRows()
            For Each h In GetSelectedRows().OrderByDescending(Function(i) i)
                DeleteRow(h)
            Next
        End Sub

        Public Sub AddNewRow()
            Dim handle As Integer = AddSourceRow()
            If handle >= 0 Then
                RefreshData()
                FocusedRowHandle = handle
            End If
        End Sub

        Public Sub ShowEditor()
            If Not IsAttached OrElse Grid.CurrentCell Is Nothing Then Return
            If EditsThroughRepository(Grid.CurrentCell.ColumnIndex) Then
                ShowRepositoryEditor(Grid.CurrentCell.RowIndex, Grid.CurrentCell.ColumnIndex)
            Else
                Grid.BeginEdit(True)
            End If
        End Sub

        Public Sub HideEditor()
            CloseRepositoryEditor()
            If IsAttached AndAlso Grid.IsCurrentCellInEditMode Then Grid.CancelEdit()
        End Sub

        Public Sub CloseEditor()
            CloseRepositoryEditor()
            PostEditor()
            If IsAttached AndAlso Grid.IsCurrentCellInEditMode Then Grid.EndEdit()
        End Sub

        ''' <summary>
        ''' The result of CommitEdit is ignored and True comes back in every case, unlike
        ''' DevExpress, where PostEditor returns False when the editor's value could not be posted.
        ''' </summary>
        Public Function PostEditor() As Boolean
            If IsAttached AndAlso Grid.IsCurrentCellDirty Then Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Return True
        End Function

        Public Function UpdateCurrentRow() As Boolean
            CloseEditor()
            If m_RowModified Then
                If Not ValidateCurrentRow(m_FocusedRowHandle) Then Return False
                m_RowModified = False
                RaiseEvent RowUpdated(Me, EventArgs.Empty)
            End If
            Return True
        End Function

        Public Sub CancelUpdateCurrentRow()
            HideEditor()
            m_RowModified = False
        End Sub

        Public Sub SetColumnError(ByVal column As GridColumn, ByVal errorText As String)
            ' A null column does nothing in this stub, whereas DevExpress assigns the error text
            ' to the whole row when no column is given.
            If column Is Nothing Then Return
            m_ColumnErrors(column) = errorText
            If IsAttached AndAlso IsValidRowHandle(m_FocusedRowHandle) Then
                For Each c As DataGridViewColumn In Grid.Columns
                    If c.Tag Is column Then Grid.Rows(m_FocusedRowHandle).Cells(c.Index).ErrorText = errorText
                Next
            End If
        End Sub

        Public Sub ClearColumnErrors()
            m_ColumnErrors.Clear()
            If Not IsAttached Then Return
            For Each r As DataGridViewRow In Grid.Rows
                For Each cell As DataGridViewCell In r.Cells
                    If cell.ErrorText <> "" Then cell.ErrorText = ""
                Next
            Next
        End Sub

        Public Function GetColumnError(ByVal column As GridColumn) As String
            Dim t As String = ""
            If column IsNot Nothing Then m_ColumnErrors.TryGetValue(column, t)
            Return t
        End Function

        Public ReadOnly Property HasColumnErrors As Boolean
            Get
                Return m_ColumnErrors.Count > 0
            End Get
        End Property

        ' ---- sorting ----

        Public Sub BeginSort()
            m_SortCount += 1
        End Sub

        Public Sub EndSort()
            If m_SortCount > 0 Then m_SortCount -= 1
            If m_SortCount = 0 Then RefreshData()
        End Sub

        Public Sub BeginDataUpdate()
            BeginSort()
        End Sub

        Public Sub EndDataUpdate()
            EndSort()
        End Sub

        ''' <summary>
        ''' BeginUpdate shares the BeginSort counter here, so the matching EndUpdate reads and sorts
        ''' the data again; in DevExpress this pair only holds back repainting.
        ''' </summary>
        Public Sub BeginUpdate()
            BeginSort()
        End Sub

        Public Sub EndUpdate()
            EndSort()
        End Sub

        Public Sub ClearSorting()
            m_SortInfo.ClearSorting()
        End Sub

        Friend Sub SortChanged(ByVal column As GridColumn)
            If column IsNot Nothing Then
                m_SortInfo.RemoveAll(Function(s) s.Column Is column)
                If column.SortOrder <> DevExpress.Data.ColumnSortOrder.None Then m_SortInfo.Insert(0, New GridColumnSortInfo(column, column.SortOrder))
            End If
            If IsAttached AndAlso Not Initializing AndAlso m_SortCount = 0 Then RefreshData()
        End Sub

        Private Function CompareRows(ByVal a As Object, ByVal b As Object) As Integer
            For Each s In m_SortInfo
                If s.SortOrder = DevExpress.Data.ColumnSortOrder.None OrElse s.Column Is Nothing Then Continue For
                Dim va As Object = GetValue(a, s.Column)
                Dim vb As Object = GetValue(b, s.Column)
                Dim r As Integer
                Dim handled As Boolean = False
                If s.Column.SortMode = ColumnSortMode.Custom Then
                    Dim ia As Integer = -1, ib As Integer = -1
                    m_SourceIndex.TryGetValue(a, ia)
                    m_SourceIndex.TryGetValue(b, ib)
                    Dim e As New CustomColumnSortEventArgs(s.Column, va, vb, a, b, s.SortOrder, ia, ib)
                    RaiseEvent CustomColumnSort(Me, e)
                    If e.Handled Then
                        r = e.Result
                        handled = True
                    End If
                End If
                If Not handled Then
                    If s.Column.SortMode = ColumnSortMode.DisplayText Then
                        r = String.Compare(DisplayText(-1, s.Column, va), DisplayText(-1, s.Column, vb), StringComparison.CurrentCultureIgnoreCase)
                    Else
                        r = CompareValues(va, vb)
                    End If
                End If
                If s.SortOrder = DevExpress.Data.ColumnSortOrder.Descending Then r = -r
                If r <> 0 Then Return r
            Next
            Dim x As Integer = 0, y As Integer = 0
            m_SourceIndex.TryGetValue(a, x)
            m_SourceIndex.TryGetValue(b, y)
            Return x.CompareTo(y)
        End Function

        Private Shared Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            If a Is Nothing Then Return If(b Is Nothing, 0, -1)
            If b Is Nothing Then Return 1
            If TypeOf a Is String OrElse TypeOf b Is String Then Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
            Dim ca As IComparable = TryCast(a, IComparable)
            If ca IsNot Nothing AndAlso a.GetType() Is b.GetType() Then Return ca.CompareTo(b)
            Return String.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCultureIgnoreCase)
        End Function

        ' ---- columns ----

        ''' <summary>Creates a visible column for every public member of the rows.</summary>
        Public Sub PopulateColumns()
            PopulateColumns(SourceListOrNothing())
        End Sub

        Public Sub PopulateColumns(ByVal dataSource As Object)
            Dim props As PropertyDescriptorCollection = Nothing
            Dim typed As ITypedList = TryCast(dataSource, ITypedList)
            If typed IsNot Nothing Then
                props = typed.GetItemProperties(Nothing)
            Else
                Dim list As IList = TryCast(dataSource, IList)
                If list IsNot Nothing AndAlso list.Count > 0 Then props = TypeDescriptor.GetProperties(list(0))
            End If
            If props Is Nothing Then Return
            BeginSort()
            m_Columns.Clear()
            Dim i As Integer = 0
            For Each p As PropertyDescriptor In props
                If Not p.IsBrowsable Then Continue For
                If GetType(IList).IsAssignableFrom(p.PropertyType) AndAlso p.PropertyType IsNot GetType(Byte()) Then Continue For
                Dim c As New GridColumn() With {.FieldName = p.Name, .Name = "col" & p.Name, .Caption = p.DisplayName}
                c.VisibleIndex = i
                i += 1
                m_Columns.Add(c)
            Next
            EndSort()
        End Sub

        Public Function VisibleColumnsInOrder() As List(Of GridColumn)
            Return m_Columns.Where(Function(c) c.Visible).OrderBy(Function(c) c.VisibleIndex).ToList()
        End Function

        Public ReadOnly Property VisibleColumns As List(Of GridColumn)
            Get
                Return VisibleColumnsInOrder()
            End Get
        End Property

        Public Function GetVisibleColumn(ByVal visibleIndex As Integer) As GridColumn
            Dim cols = VisibleColumnsInOrder()
            Return If(visibleIndex >= 0 AndAlso visibleIndex < cols.Count, cols(visibleIndex), Nothing)
        End Function

        Friend Sub ColumnsChanged()
            m_ColumnsDirty = True
            If IsAttached AndAlso Not Initializing AndAlso m_SortCount = 0 AndAlso Not m_Filling Then RefreshData()
        End Sub

        Friend Sub BestFitColumn(ByVal column As GridColumn)
            If Not IsAttached Then Return
            For Each c As DataGridViewColumn In Grid.Columns
                If c.Tag Is column Then c.Width = c.GetPreferredWidth(DataGridViewAutoSizeColumnMode.AllCells, True)
            Next
        End Sub

        Public Sub BestFitColumns()
            If IsAttached Then Grid.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
        End Sub

        ' ---- the data grid view ----

        Protected Overridable ReadOnly Property AllowEdit As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overridable ReadOnly Property AllowAddRows As Boolean
            Get
                Return False
            End Get
        End Property

        Private Function SourceListOrNothing() As IList
            If GridControl Is Nothing Then Return Nothing
            Return GridControl.SourceList()
        End Function

        Friend Overrides Sub Attach()
            Dim g As DataGridView = Grid
            AddHandler g.CurrentCellChanged, AddressOf OnCurrentCellChanged
            AddHandler g.CellValueChanged, AddressOf OnCellValueChanged
            AddHandler g.CellBeginEdit, AddressOf OnCellBeginEdit
            AddHandler g.CellEndEdit, AddressOf OnCellEndEdit
            AddHandler g.EditingControlShowing, AddressOf OnEditingControlShowing
            AddHandler g.RowValidating, AddressOf OnRowValidating
            AddHandler g.DataError, AddressOf OnDataError
            AddHandler g.CellFormatting, AddressOf OnCellFormatting
            AddHandler g.CellClick, AddressOf OnCellClick
            AddHandler g.CellClick, AddressOf OnRepositoryCellClick
            AddHandler g.Scroll, AddressOf OnGridScroll
            AddHandler g.ColumnHeaderMouseClick, AddressOf OnColumnHeaderMouseClick
            AddHandler g.CurrentCellDirtyStateChanged, AddressOf OnCurrentCellDirtyStateChanged
            AddHandler g.CellContentClick, AddressOf OnCellContentClick
            AddHandler g.MouseDown, AddressOf OnRowHeaderMouseDown
            m_ColumnsDirty = True
            MyBase.Attach()
        End Sub

        Friend Overrides Sub Detach()
            If GridControl IsNot Nothing Then
                Dim g As DataGridView = Grid
                RemoveHandler g.CurrentCellChanged, AddressOf OnCurrentCellChanged
                RemoveHandler g.CellValueChanged, AddressOf OnCellValueChanged
                RemoveHandler g.CellBeginEdit, AddressOf OnCellBeginEdit
                RemoveHandler g.CellEndEdit, AddressOf OnCellEndEdit
                RemoveHandler g.EditingControlShowing, AddressOf OnEditingControlShowing
                RemoveHandler g.RowValidating, AddressOf OnRowValidating
                RemoveHandler g.DataError, AddressOf OnDataError
                RemoveHandler g.CellFormatting, AddressOf OnCellFormatting
                RemoveHandler g.CellClick, AddressOf OnCellClick
                RemoveHandler g.CellClick, AddressOf OnRepositoryCellClick
                RemoveHandler g.Scroll, AddressOf OnGridScroll
                RemoveHandler g.ColumnHeaderMouseClick, AddressOf OnColumnHeaderMouseClick
                RemoveHandler g.CurrentCellDirtyStateChanged, AddressOf OnCurrentCellDirtyStateChanged
                RemoveHandler g.CellContentClick, AddressOf OnCellContentClick
                RemoveHandler g.MouseDown, AddressOf OnRowHeaderMouseDown
            End If
            MyBase.Detach()
        End Sub

        Private Sub OnGridScroll(ByVal sender As Object, ByVal e As ScrollEventArgs)
            CloseRepositoryEditor()
        End Sub

        ''' <summary>Reads the rows of the data source again, sorts them and fills the grid.</summary>
        Public Overrides Sub RefreshData()
            If Not IsAttached OrElse Initializing OrElse m_SortCount > 0 OrElse m_Filling Then Return
            CloseRepositoryEditor()
            Dim list As IList = SourceListOrNothing()
            If m_Columns.Count = 0 AndAlso list IsNot Nothing Then
                PopulateColumns(list)
                If m_SortCount > 0 Then Return
            End If
            m_Filling = True
            Try
                m_SourceIndex = New Dictionary(Of Object, Integer)(New ReferenceComparer())
                Dim rows As New List(Of Object)
                If list IsNot Nothing Then
                    For i As Integer = 0 To list.Count - 1
                        Dim r As Object = list(i)
                        If r Is Nothing OrElse m_SourceIndex.ContainsKey(r) Then Continue For
                        m_SourceIndex(r) = i
                        rows.Add(r)
                    Next
                End If
                If m_SortInfo.Count > 0 Then
                    Try
                        rows.Sort(AddressOf CompareRows)
                    Catch ex As InvalidOperationException
                    End Try
                End If
                m_Rows = rows
                If m_ColumnsDirty Then BuildGridColumns()
                FillGridRows()
            Finally
                m_Filling = False
            End Try
            Dim focus As Integer = m_FocusedRowHandle
            If m_Rows.Count = 0 Then
                SetFocusedHandle(GridControl.InvalidRowHandle)
            Else
                If focus < 0 Then focus = 0
                If focus >= m_Rows.Count Then focus = m_Rows.Count - 1
                FocusedRowHandle = focus
            End If
            ' Raised after every refresh in this stub, including the one a header click or EndSort
            ' causes, while DevExpress raises DataSourceChanged when the view's data source itself
            ' changes.
            RaiseEvent DataSourceChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub RefreshRow(ByVal rowHandle As Integer)
            RefreshRowCells(rowHandle)
        End Sub

        Private Sub BuildGridColumns()
            m_ColumnsDirty = False
            Dim g As DataGridView = Grid
            g.Columns.Clear()
            For Each c In VisibleColumnsInOrder()
                Dim dc As DataGridViewColumn
                Dim edit As RepositoryItem = c.ColumnEdit
                If TypeOf edit Is RepositoryItemCheckEdit Then
                    dc = New DataGridViewCheckBoxColumn()
                ElseIf TypeOf edit Is RepositoryItemPictureEdit OrElse TypeOf edit Is RepositoryItemImageEdit Then
                    dc = New DataGridViewImageColumn() With {.ImageLayout = DataGridViewImageCellLayout.Zoom}
                Else
                    ' its cells hold display text, also a value typed into the new item row
                    dc = New DataGridViewTextBoxColumn() With {.ValueType = GetType(String)}
                End If
                dc.Tag = c
                If edit IsNot Nothing Then
                    RemoveHandler edit.PropertiesChanged, AddressOf OnColumnEditChanged
                    AddHandler edit.PropertiesChanged, AddressOf OnColumnEditChanged
                End If
                dc.Name = If(c.Name <> "", c.Name, c.FieldName)
                dc.HeaderText = c.GetCaption()
                dc.Width = Math.Max(20, c.Width)
                dc.SortMode = DataGridViewColumnSortMode.Programmatic
                ' a lookup cell is not typed into: its repository item's editor opens over it (ShowRepositoryEditor)
                dc.ReadOnly = Not AllowEdit OrElse Not c.OptionsColumn.AllowEdit OrElse c.OptionsColumn.ReadOnly OrElse
                    (edit IsNot Nothing AndAlso edit.ReadOnly) OrElse TypeOf dc Is DataGridViewImageColumn OrElse
                    TypeOf edit Is RepositoryItemLookUpEditBase
                g.Columns.Add(dc)
            Next
            g.ReadOnly = Not AllowEdit
            g.AllowUserToAddRows = AllowAddRows AndAlso AllowEdit
        End Sub

        ''' <summary>A column's repository item changed (a lookup's list set after the grid filled): the cells show
        ''' their text again, as DevExpress draws them from the item.</summary>
        Private Sub OnColumnEditChanged(ByVal sender As Object, ByVal e As EventArgs)
            If m_Filling OrElse Not IsAttached Then Return
            For h As Integer = 0 To m_Rows.Count - 1
                RefreshRowCells(h)
            Next
        End Sub

        Private Function CellValue(ByVal rowHandle As Integer, ByVal dc As DataGridViewColumn) As Object
            Dim c As GridColumn = CType(dc.Tag, GridColumn)
            Dim v As Object = GetRowCellValue(rowHandle, c)
            If TypeOf dc Is DataGridViewCheckBoxColumn Then
                Dim chk As RepositoryItemCheckEdit = TryCast(c.ColumnEdit, RepositoryItemCheckEdit)
                If chk IsNot Nothing AndAlso chk.ValueChecked IsNot Nothing AndAlso TypeOf chk.ValueChecked IsNot Boolean Then Return Object.Equals(v, chk.ValueChecked)
                Return If(TypeOf v Is Boolean, v, False)
            End If
            If TypeOf dc Is DataGridViewImageColumn Then Return ToImage(v)
            Return DisplayText(rowHandle, c, v)
        End Function

        Private Shared Function ToImage(ByVal v As Object) As Image
            If TypeOf v Is Image Then Return CType(v, Image)
            Dim bytes As Byte() = TryCast(v, Byte())
            If bytes Is Nothing AndAlso v IsNot Nothing AndAlso v.GetType().Name = "Binary" Then bytes = CType(v.ToArray(), Byte())
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return Nothing
            Try
                Return Image.FromStream(New IO.MemoryStream(bytes))
            Catch ex As ArgumentException
                Return Nothing
            End Try
        End Function

        Private Sub FillGridRows()
            Dim g As DataGridView = Grid
            g.SuspendLayout()
            g.Rows.Clear()
            If g.Columns.Count > 0 Then
                For h As Integer = 0 To m_Rows.Count - 1
                    Dim values(g.Columns.Count - 1) As Object
                    For Each dc As DataGridViewColumn In g.Columns
                        values(dc.Index) = CellValue(h, dc)
                    Next
                    g.Rows.Add(values)
                Next
            End If
            g.ResumeLayout()
        End Sub

        Private Sub RefreshRowCells(ByVal rowHandle As Integer)
            If Not IsAttached OrElse Not IsValidRowHandle(rowHandle) OrElse rowHandle >= Grid.Rows.Count Then Return
            Dim wasFilling As Boolean = m_Filling
            m_Filling = True
            Try
                For Each dc As DataGridViewColumn In Grid.Columns
                    Dim cell As DataGridViewCell = Grid.Rows(rowHandle).Cells(dc.Index)
                    If cell.IsInEditMode Then Continue For
                    cell.Value = CellValue(rowHandle, dc)
                Next
            Finally
                m_Filling = wasFilling
            End Try
        End Sub

        ' ---- lookup cells: edited by the editor that their repository item creates ----

        Private m_RepositoryEditor As DevExpress.XtraEditors.BaseEdit
        Private m_EditorShownAt As Date

        ''' <summary>Whether a grid column's cells are edited through their repository item's own editor.</summary>
        Private Function EditsThroughRepository(ByVal columnIndex As Integer) As Boolean
            Dim c As GridColumn = TryCast(Grid.Columns(columnIndex).Tag, GridColumn)
            Return c IsNot Nothing AndAlso TypeOf c.ColumnEdit Is RepositoryItemLookUpEditBase AndAlso AllowEdit AndAlso
                c.OptionsColumn.AllowEdit AndAlso Not c.OptionsColumn.ReadOnly AndAlso Not c.ColumnEdit.ReadOnly
        End Function

        Private Sub OnRepositoryCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.ColumnIndex >= 0 AndAlso (IsValidRowHandle(e.RowIndex) OrElse IsNewItemRow(e.RowIndex)) AndAlso EditsThroughRepository(e.ColumnIndex) Then ShowRepositoryEditor(e.RowIndex, e.ColumnIndex)
        End Sub

        ''' <summary>Whether a grid row is the new item row (shown below the data rows).</summary>
        Private Function IsNewItemRow(ByVal index As Integer) As Boolean
            Return index = m_Rows.Count AndAlso index < Grid.Rows.Count AndAlso Grid.Rows(index).IsNewRow
        End Function

        ''' <summary>A value chosen in the new item row's editor adds the row, as a value typed there does
        ''' (StartNewRow): the grid gets a data row in place of the new item row.</summary>
        Private Function AddNewItemRow(ByVal columnIndex As Integer) As Integer
            Dim handle As Integer = m_Rows.Count
            m_Filling = True
            Try
                Grid.Rows.Insert(handle, 1)
            Finally
                m_Filling = False
            End Try
            StartNewRow()
            ' the focus moves onto the added row; its editor stays open
            m_Filling = True
            Try
                If IsValidRowHandle(handle) Then Grid.CurrentCell = Grid.Rows(handle).Cells(columnIndex) Else Grid.Rows.RemoveAt(handle)
            Finally
                m_Filling = False
            End Try
            Return If(IsValidRowHandle(handle), handle, GridControl.InvalidRowHandle)
        End Function

        ''' <summary>Opens the column's editor over the cell: its value goes into the row as it changes, and its
        ''' events are the repository item's. A click on it just after the opening click is a double-click.</summary>
        Private Sub ShowRepositoryEditor(ByVal rowHandle As Integer, ByVal columnIndex As Integer)
            CloseRepositoryEditor()
            If Not IsValidRowHandle(rowHandle) AndAlso Not IsNewItemRow(rowHandle) Then Return
            Dim ce As New CancelEventArgs()
            RaiseEvent ShowingEditor(Me, ce)
            If ce.Cancel Then Return
            Dim c As GridColumn = CType(Grid.Columns(columnIndex).Tag, GridColumn)
            Dim item As RepositoryItem = c.ColumnEdit
            Dim edit As DevExpress.XtraEditors.BaseEdit = item.CreateInplaceEditor()
            edit.EditValue = GetRowCellValue(rowHandle, c)
            edit.Bounds = Grid.GetCellDisplayRectangle(columnIndex, rowHandle, False)
            AddHandler edit.EditValueChanged, Sub()
                                                  If Not IsValidRowHandle(rowHandle) Then rowHandle = AddNewItemRow(columnIndex)
                                                  SetRowCellValue(rowHandle, c, edit.EditValue)
                                              End Sub
            AddHandler edit.MouseDown, Sub(s, e)
                                           If (Date.Now - m_EditorShownAt).TotalMilliseconds > SystemInformation.DoubleClickTime Then Return
                                           m_EditorShownAt = Date.MinValue
                                           item.RaiseDoubleClick(edit, EventArgs.Empty)
                                       End Sub
            AddHandler edit.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Escape OrElse e.KeyCode = Keys.Enter Then CloseEditor()
                                     End Sub
            m_RepositoryEditor = edit
            m_ActiveEditor = edit
            m_EditorShownAt = Date.Now
            Grid.Controls.Add(edit)
            edit.Focus()
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub CloseRepositoryEditor()
            Dim edit As DevExpress.XtraEditors.BaseEdit = m_RepositoryEditor
            If edit Is Nothing Then Return
            m_RepositoryEditor = Nothing
            m_ActiveEditor = Nothing
            Dim hadFocus As Boolean = edit.ContainsFocus
            edit.Visible = False
            Grid.Controls.Remove(edit)
            ' the editor may be closed from its own event: it is disposed once that has run
            Grid.BeginInvoke(New MethodInvoker(AddressOf edit.Dispose))
            If hadFocus Then Grid.Focus()
            RefreshRowCells(m_FocusedRowHandle)
            RaiseEvent HiddenEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub OnCurrentCellChanged(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_Filling Then CloseRepositoryEditor()
            ' Without a data source no row takes the focus (the grid's own binding moves its current cell).
            If m_Filling OrElse SourceListOrNothing() Is Nothing Then Return
            Dim cell As DataGridViewCell = Grid.CurrentCell
            If cell Is Nothing Then Return
            Dim h As Integer = cell.RowIndex
            If Grid.Rows(h).IsNewRow Then h = GridControl.NewItemRowHandle
            Static lastColumn As GridColumn
            Dim col As GridColumn = TryCast(Grid.Columns(cell.ColumnIndex).Tag, GridColumn)
            ' Leaving a modified row validates it first; a row that fails keeps the focus.
            If h <> m_FocusedRowHandle AndAlso m_RowModified Then
                Dim left As Integer = m_FocusedRowHandle
                If Not ValidateCurrentRow(left) Then
                    If Grid.IsHandleCreated AndAlso Not Grid.Disposing Then Grid.BeginInvoke(New MethodInvoker(Sub() FocusedRowHandle = left))
                    Return
                End If
                m_RowModified = False
                RaiseEvent RowUpdated(Me, EventArgs.Empty)
            End If
            SetFocusedHandle(h)
            If col IsNot lastColumn Then
                Dim prev As GridColumn = lastColumn
                lastColumn = col
                RaiseEvent FocusedColumnChanged(Me, New FocusedColumnChangedEventArgs(prev, col))
            End If
        End Sub

        Private Sub OnCellBeginEdit(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            Dim ce As New CancelEventArgs()
            RaiseEvent ShowingEditor(Me, ce)
            e.Cancel = ce.Cancel
        End Sub

        Private Sub OnEditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs)
            m_ActiveEditor = e.Control
            RaiseEvent ShownEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub OnCellEndEdit(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            m_ActiveEditor = Nothing
            RaiseEvent HiddenEditor(Me, EventArgs.Empty)
        End Sub

        Private Sub OnCurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
            ' a check box takes its new value at once
            If Grid.IsCurrentCellDirty AndAlso TypeOf Grid.CurrentCell Is DataGridViewCheckBoxCell Then Grid.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End Sub

        Private Sub OnRowHeaderMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            ' A row header click focuses its row (the new item row too), as a click on one of its cells does.
            Dim hit As DataGridView.HitTestInfo = Grid.HitTest(e.X, e.Y)
            Dim col As Integer = If(Grid.CurrentCell IsNot Nothing, Grid.CurrentCell.ColumnIndex, FirstVisibleColumnIndex())
            If hit.Type = DataGridViewHitTestType.RowHeader AndAlso hit.RowIndex >= 0 AndAlso col >= 0 Then Grid.CurrentCell = Grid.Rows(hit.RowIndex).Cells(col)
        End Sub

        Private Sub OnCellContentClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            ' Mono's check box cell only changes its edited value (the cell is not marked dirty): the click ends the edit
            If e.RowIndex >= 0 AndAlso TypeOf Grid.CurrentCell Is DataGridViewCheckBoxCell AndAlso Grid.IsCurrentCellInEditMode Then Grid.EndEdit()
        End Sub

        ''' <summary>A check cell's new value goes through the column's check editor, as in DevExpress: the
        ''' repository item's CheckedChanged (and EditValueChanged) come with that editor as sender.</summary>
        Private Sub RaiseCheckEditorChanged(ByVal item As RepositoryItemCheckEdit, ByVal oldValue As Object, ByVal newValue As Object)
            Dim owner As DevExpress.XtraEditors.BaseEdit = item.OwnerEdit
            Dim edit As New DevExpress.XtraEditors.CheckEdit() With {.EditValue = oldValue}
            edit.UseProperties(item)
            m_ActiveEditor = edit
            Try
                edit.EditValue = newValue
            Finally
                m_ActiveEditor = Nothing
                item._owner = owner
                edit.Dispose()
            End Try
        End Sub

        Private Sub OnCellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If m_Filling OrElse e.RowIndex < 0 Then Return
            Dim dc As DataGridViewColumn = Grid.Columns(e.ColumnIndex)
            Dim c As GridColumn = CType(dc.Tag, GridColumn)
            Dim v As Object = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            If e.RowIndex = m_Rows.Count AndAlso Grid.AllowUserToAddRows Then
                ' the grid's new row shows its default value until the edit ends: take what was entered
                v = Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).EditedFormattedValue
                StartNewRow()
            End If
            If Not IsValidRowHandle(e.RowIndex) Then Return
            Dim chk As RepositoryItemCheckEdit = Nothing
            If TypeOf dc Is DataGridViewCheckBoxColumn Then
                chk = TryCast(c.ColumnEdit, RepositoryItemCheckEdit)
                Dim isOn As Boolean = CBool(If(v, False))
                If chk IsNot Nothing Then v = If(isOn, chk.ValueChecked, chk.ValueUnchecked) Else v = isOn
            End If
            Dim old As Object = GetRowCellValue(e.RowIndex, c)
            Try
                SetRowCellValue(e.RowIndex, c, v)
            Catch ex As Exception
                Grid.Rows(e.RowIndex).Cells(e.ColumnIndex).ErrorText = ex.Message
                Return
            End Try
            If chk IsNot Nothing Then RaiseCheckEditorChanged(chk, old, v)
        End Sub

        Private Function AddSourceRow() As Integer
            Dim list As IList = SourceListOrNothing()
            If list Is Nothing Then Return -1
            Dim row As Object = Nothing
            Dim bl As IBindingList = TryCast(list, IBindingList)
            If bl IsNot Nothing AndAlso bl.AllowNew Then
                row = bl.AddNew()
                Dim ieo As IEditableObject = TryCast(row, IEditableObject)
                If TypeOf row Is DataRowView Then CType(row, DataRowView).EndEdit()
            ElseIf Not list.IsFixedSize AndAlso Not list.IsReadOnly Then
                Dim itemType As Type = Nothing
                Dim lt = list.GetType().GetInterfaces().FirstOrDefault(Function(i) i.IsGenericType AndAlso i.GetGenericTypeDefinition() Is GetType(IList(Of )))
                If lt IsNot Nothing Then itemType = lt.GetGenericArguments()(0)
                If itemType Is Nothing AndAlso list.Count > 0 Then itemType = list(0).GetType()
                If itemType Is Nothing OrElse itemType.IsAbstract OrElse itemType.GetConstructor(Type.EmptyTypes) Is Nothing Then Return -1
                row = Activator.CreateInstance(itemType)
                list.Add(row)
            End If
            If row Is Nothing Then Return -1
            m_SourceIndex(row) = list.Count - 1
            m_Rows.Add(row)
            Return m_Rows.Count - 1
        End Function

        ''' <summary>A value entered in the new item row adds the row: InitNewRow, its editor still open, then
        ''' the value goes in. The focus stays on the row, which now has a data handle.</summary>
        Private Sub StartNewRow()
            Dim handle As Integer = AddSourceRow()
            If handle < 0 Then Return
            m_FocusedRowHandle = handle
            RaiseEvent InitNewRow(Me, New InitNewRowEventArgs(handle))
            m_RowModified = True
            RefreshRowCells(handle)
        End Sub

        Private Sub OnRowValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs)
            If m_Filling OrElse Not m_RowModified Then Return
            If Not ValidateCurrentRow(e.RowIndex) Then
                e.Cancel = True
            Else
                m_RowModified = False
                RaiseEvent RowUpdated(Me, EventArgs.Empty)
            End If
        End Sub

        Private Function ValidateCurrentRow(ByVal rowHandle As Integer) As Boolean
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return True
            Dim e As New ValidateRowEventArgs(rowHandle, row)
            RaiseEvent ValidateRow(Me, e)
            If e.Valid Then Return True
            Dim ie As New InvalidRowExceptionEventArgs(e.ErrorText, rowHandle, row)
            RaiseEvent InvalidRowException(Me, ie)
            Select Case ie.ExceptionMode
                Case DevExpress.XtraEditors.Controls.ExceptionMode.Ignore
                    Return True
                Case DevExpress.XtraEditors.Controls.ExceptionMode.NoAction
                    Return False
                Case DevExpress.XtraEditors.Controls.ExceptionMode.ThrowException
                    Throw New Exception(ie.ErrorText)
                Case Else
                    ' The default DisplayError mode shows only an OK box and keeps the row as it
                    ' is, unlike DevExpress, which asks whether to correct the value and discards
                    ' the row's changes on No.
                    MessageBox.Show(If(ie.ErrorText, ""), ie.WindowCaption, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
            End Select
        End Function

        Private Sub OnDataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
            e.ThrowException = False
        End Sub

        Private Sub OnColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If e.Button <> MouseButtons.Left OrElse Not AllowSortByHeader Then Return
            Dim c As GridColumn = TryCast(Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            If c Is Nothing Then Return
            Dim current = m_SortInfo.FirstOrDefault(Function(s) s.Column Is c)
            Dim order As DevExpress.Data.ColumnSortOrder = If(current IsNot Nothing AndAlso current.SortOrder = DevExpress.Data.ColumnSortOrder.Ascending, DevExpress.Data.ColumnSortOrder.Descending, DevExpress.Data.ColumnSortOrder.Ascending)
            ' Every left click replaces all sorting with this one column, and the column's own
            ' SortOrder is left unchanged; DevExpress adds the column to the existing sort when
            ' Shift is held.
            m_SortInfo.Clear()
            m_SortInfo.Add(New GridColumnSortInfo(c, order))
            RefreshData()
            Grid.Columns(e.ColumnIndex).HeaderCell.SortGlyphDirection = If(order = DevExpress.Data.ColumnSortOrder.Ascending, SortOrder.Ascending, SortOrder.Descending)
        End Sub

        Protected Overridable ReadOnly Property AllowSortByHeader As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overridable Sub OnCellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
        End Sub

        Protected Overridable Sub OnCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        End Sub

        Private Class ReferenceComparer
            Implements IEqualityComparer(Of Object)
            Public Overloads Function Equals(ByVal x As Object, ByVal y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
                Return x Is y
            End Function
            Public Overloads Function GetHashCode(ByVal obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
                Return Runtime.CompilerServices.RuntimeHelpers.GetHashCode(obj)
            End Function
        End Class
    End Class

End Namespace

' Stand-in for DevExpress.XtraGrid.Views.Grid (GridView, its options, appearances, events and hit info) (DevExpress WinForms).
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Views.Grid

    Public Enum DrawFocusRectStyle
        None
        CellFocus
        RowFocus
        RowFullFocus
    End Enum

    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    Public Enum GroupDrawMode
        [Default]
        Standard
        Office2003
        Office
    End Enum

    Public Class InitNewRowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer)
            Me.RowHandle = rowHandle
        End Sub
        Public ReadOnly Property RowHandle As Integer
    End Class
    Public Delegate Sub InitNewRowEventHandler(ByVal sender As Object, ByVal e As InitNewRowEventArgs)

    Public Class RowStyleEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Appearance As AppearanceObject
        Public Property HighPriority As Boolean
    End Class
    Public Delegate Sub RowStyleEventHandler(ByVal sender As Object, ByVal e As RowStyleEventArgs)

    Public Class RowCellStyleEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal appearance As AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property Appearance As AppearanceObject
    End Class
    Public Delegate Sub RowCellStyleEventHandler(ByVal sender As Object, ByVal e As RowCellStyleEventArgs)

    Public Class RowCellCustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(ByVal graphics As Graphics, ByVal bounds As Rectangle, ByVal appearance As AppearanceObject, ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal cellValue As Object, ByVal displayText As String)
            Me.Graphics = graphics
            Me.Bounds = bounds
            Me.Appearance = appearance
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.CellValue = cellValue
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property Appearance As AppearanceObject
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property DisplayText As String
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RowCellCustomDrawEventHandler(ByVal sender As Object, ByVal e As RowCellCustomDrawEventArgs)

    Public Class RowCellClickEventArgs
        Inherits MouseEventArgs
        Public Sub New(ByVal e As MouseEventArgs, ByVal rowHandle As Integer, ByVal column As GridColumn, ByVal cellValue As Object)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.CellValue = cellValue
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property CellValue As Object
        Public Property Handled As Boolean
    End Class
    Public Delegate Sub RowCellClickEventHandler(ByVal sender As Object, ByVal e As RowCellClickEventArgs)

    Public Class CustomMasterRowEventArgs
        Inherits EventArgs
        Public Sub New(ByVal rowHandle As Integer, ByVal relationIndex As Integer)
            Me.RowHandle = rowHandle
            Me.RelationIndex = relationIndex
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property RelationIndex As Integer
    End Class
    Public Delegate Sub CustomMasterRowEventHandler(ByVal sender As Object, ByVal e As CustomMasterRowEventArgs)

    Public Class GridOptionsView
        Friend Owner As GridView
        Private m_NewItemRowPosition As NewItemRowPosition
        Private m_ShowColumnHeaders As Boolean = True
        Private m_ShowIndicator As Boolean = True
        ''' <summary>
        ''' Of the view options, only ShowColumnHeaders, ShowIndicator, ColumnAutoWidth and
        ''' NewItemRowPosition do anything in this stub; the rest, such as ShowGroupPanel and
        ''' ShowFooter, are only stored, unlike DevExpress, where they change what the grid draws.
        ''' </summary>
        Public Property ShowGroupPanel As Boolean = True
        Public Property ShowFooter As Boolean
        Public Property ShowAutoFilterRow As Boolean
        Public Property ShowDetailButtons As Boolean = True
        Public Property ShowHorizontalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowVerticalLines As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property ShowButtonMode As ShowButtonModeEnum
        Public Property RowAutoHeight As Boolean
        Private m_ColumnAutoWidth As Boolean = True
        Public Property ColumnAutoWidth As Boolean
            Get
                Return m_ColumnAutoWidth
            End Get
            Set(ByVal value As Boolean)
                m_ColumnAutoWidth = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property
        Public Property EnableAppearanceEvenRow As Boolean
        Public Property EnableAppearanceOddRow As Boolean
        Public Property GroupDrawMode As GroupDrawMode
        Public Property ShowGroupedColumns As Boolean
        Public Property ShowFilterPanelMode As Object
        Public Property AllowCellMerge As Boolean
        Public Property ShowPreview As Boolean
        Public Property ShowViewCaption As Boolean

        Public Property NewItemRowPosition As NewItemRowPosition
            Get
                Return m_NewItemRowPosition
            End Get
            Set(ByVal value As NewItemRowPosition)
                m_NewItemRowPosition = value
                If Owner IsNot Nothing Then Owner.ColumnsChanged()
            End Set
        End Property

        Public Property ShowColumnHeaders As Boolean
            Get
                Return m_ShowColumnHeaders
            End Get
            Set(ByVal value As Boolean)
                m_ShowColumnHeaders = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property

        Public Property ShowIndicator As Boolean
            Get
                Return m_ShowIndicator
            End Get
            Set(ByVal value As Boolean)
                m_ShowIndicator = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property

        ''' <summary>
        ''' BeginUpdate does nothing here, so each option setter still reapplies at once; in
        ''' DevExpress, change notifications are held back until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub

        Public Sub EndUpdate()
            If Owner IsNot Nothing Then Owner.ApplyOptions()
        End Sub
    End Class

    Public Class GridOptionsBehavior
        Friend Owner As GridView
        Private m_Editable As Boolean = True
        Private m_ReadOnly As Boolean
        Public Property Editable As Boolean
            Get
                Return m_Editable
            End Get
            Set(ByVal value As Boolean)
                m_Editable = value
                If Owner IsNot Nothing Then Owner.ColumnsChanged()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return m_ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_ReadOnly = value
                If Owner IsNot Nothing Then Owner.ColumnsChanged()
            End Set
        End Property
        Public Property AllowAddRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowDeleteRows As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AutoPopulateColumns As Boolean = True
        Public Property AllowIncrementalSearch As Boolean
        Public Property AutoSelectAllInEditor As Boolean = True
        Public Property EditorShowMode As Object
        Public Property ImmediateUpdateRowPosition As Boolean = True
        Public Property CopyToClipboardWithColumnHeaders As Boolean
    End Class

    Public Class GridOptionsSelection
        Friend Owner As GridView
        Private m_MultiSelect As Boolean
        Public Property EnableAppearanceFocusedCell As Boolean = True
        Public Property EnableAppearanceFocusedRow As Boolean = True
        Public Property EnableAppearanceHideSelection As Boolean = True
        Public Property InvertSelection As Boolean
        Public Property UseIndicatorForSelection As Boolean = True
        Public Property MultiSelectMode As Object
        Public Property MultiSelect As Boolean
            Get
                Return m_MultiSelect
            End Get
            Set(ByVal value As Boolean)
                m_MultiSelect = value
                If Owner IsNot Nothing Then Owner.ApplyOptions()
            End Set
        End Property
    End Class

    Public Class GridOptionsCustomization
        Public Property AllowFilter As Boolean = True
        Public Property AllowSort As Boolean = True
        Public Property AllowGroup As Boolean = True
        Public Property AllowColumnMoving As Boolean = True
        Public Property AllowColumnResizing As Boolean = True
        Public Property AllowQuickHideColumns As Boolean = True
        Public Property AllowRowSizing As Boolean
    End Class

    Public Class GridOptionsNavigation
        Public Property EnterMoveNextColumn As Boolean
        Public Property AutoFocusNewRow As Boolean
        Public Property UseTabKey As Boolean = True
        Public Property AutoMoveRowFocus As Boolean = True
    End Class

    Public Class GridOptionsDetail
        Public Property ShowDetailTabs As Boolean = True
        Public Property EnableMasterViewMode As Boolean = True
        Public Property AllowZoomDetail As Boolean = True
        Public Property SmartDetailExpand As Boolean = True
        Public Property AllowExpandEmptyDetails As Boolean
        Public Property AutoZoomDetail As Boolean
    End Class

    Public Class GridOptionsPrint
        Public Property PrintDetails As Boolean
        Public Property PrintHeader As Boolean = True
        Public Property PrintFooter As Boolean = True
        Public Property AutoWidth As Boolean = True
        Public Property PrintHorzLines As Boolean = True
        Public Property PrintVertLines As Boolean = True
        Public Property ExpandAllDetails As Boolean
        Public Property UsePrintStyles As Boolean
    End Class

    Public Class GridOptionsMenu
        Public Property EnableColumnMenu As Boolean = True
        Public Property EnableFooterMenu As Boolean = True
        Public Property EnableGroupPanelMenu As Boolean = True
    End Class

    Public Class GridOptionsFilter
        Public Property AllowFilterEditor As Boolean = True
        Public Property AllowColumnMRUFilterList As Boolean = True
        Public Property AllowMRUFilterList As Boolean = True
    End Class

    Public Class GridOptionsHint
        Public Property ShowCellHints As Boolean = True
        Public Property ShowColumnHeaderHints As Boolean = True
    End Class

    Public Class GridViewAppearances
        Public ReadOnly Property Row As New AppearanceObject()
        Public ReadOnly Property OddRow As New AppearanceObject()
        Public ReadOnly Property EvenRow As New AppearanceObject()
        Public ReadOnly Property FocusedRow As New AppearanceObject()
        Public ReadOnly Property FocusedCell As New AppearanceObject()
        Public ReadOnly Property SelectedRow As New AppearanceObject()
        Public ReadOnly Property HideSelectionRow As New AppearanceObject()
        Public ReadOnly Property HeaderPanel As New AppearanceObject()
        Public ReadOnly Property FooterPanel As New AppearanceObject()
        Public ReadOnly Property GroupRow As New AppearanceObject()
        Public ReadOnly Property GroupPanel As New AppearanceObject()
        Public ReadOnly Property GroupFooter As New AppearanceObject()
        Public ReadOnly Property FilterPanel As New AppearanceObject()
        Public ReadOnly Property FilterCloseButton As New AppearanceObject()
        Public ReadOnly Property Empty As New AppearanceObject()
        Public ReadOnly Property Preview As New AppearanceObject()
        Public ReadOnly Property ViewCaption As New AppearanceObject()
        Public ReadOnly Property TopNewRow As New AppearanceObject()
        Public ReadOnly Property HorzLine As New AppearanceObject()
        Public ReadOnly Property VertLine As New AppearanceObject()
    End Class

    ''' <summary>A table view: columns as grid columns, one grid row per data row.</summary>
    Public Class GridView
        Inherits ColumnView

        Private ReadOnly m_OptionsView As New GridOptionsView()
        Private ReadOnly m_OptionsBehavior As New GridOptionsBehavior()
        Private ReadOnly m_OptionsSelection As New GridOptionsSelection()
        Private ReadOnly m_Appearance As New GridViewAppearances()
        Private ReadOnly m_GroupSummary As New GridSummaryItemCollection()
        Private ReadOnly m_Details As New Dictionary(Of String, GridView)
        Private m_DetailForm As Form

        Public Event RowStyle As RowStyleEventHandler
        Public Event RowCellStyle As RowCellStyleEventHandler
        Public Event CustomDrawCell As RowCellCustomDrawEventHandler
        Public Event RowCellClick As RowCellClickEventHandler
        Public Event MasterRowExpanded As CustomMasterRowEventHandler
        Public Event MasterRowCollapsed As CustomMasterRowEventHandler

        Public Sub New()
            m_OptionsView.Owner = Me
            m_OptionsBehavior.Owner = Me
            m_OptionsSelection.Owner = Me
        End Sub

        Public Sub New(ByVal grid As GridControl)
            Me.New()
            GridControl = grid
        End Sub

        Public ReadOnly Property OptionsView As GridOptionsView
            Get
                Return m_OptionsView
            End Get
        End Property

        Public ReadOnly Property OptionsBehavior As GridOptionsBehavior
            Get
                Return m_OptionsBehavior
            End Get
        End Property

        Public ReadOnly Property OptionsSelection As GridOptionsSelection
            Get
                Return m_OptionsSelection
            End Get
        End Property

        Public ReadOnly Property OptionsCustomization As New GridOptionsCustomization()
        Public ReadOnly Property OptionsNavigation As New GridOptionsNavigation()
        Public ReadOnly Property OptionsDetail As New GridOptionsDetail()
        Public ReadOnly Property OptionsPrint As New GridOptionsPrint()
        Public ReadOnly Property OptionsMenu As New GridOptionsMenu()
        Public ReadOnly Property OptionsFilter As New GridOptionsFilter()
        Public ReadOnly Property OptionsHint As New GridOptionsHint()

        Public ReadOnly Property Appearance As GridViewAppearances
            Get
                Return m_Appearance
            End Get
        End Property

        Public ReadOnly Property GroupSummary As GridSummaryItemCollection
            Get
                Return m_GroupSummary
            End Get
        End Property

        Public Property FocusRectStyle As DrawFocusRectStyle = DrawFocusRectStyle.CellFocus
        Public Property VertScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property HorzScrollVisibility As ScrollVisibility = ScrollVisibility.Auto
        Public Property RowHeight As Integer = -1
        Public Property ViewCaption As String = ""
        Public Property GroupPanelText As String = ""
        Public Property PreviewFieldName As String = ""
        Public Property LevelIndent As Integer = -1
        Public Property PaintStyleName As String = ""

        Public Property GroupCount As Integer

        Protected Overrides ReadOnly Property AllowEdit As Boolean
            Get
                Return m_OptionsBehavior.Editable AndAlso Not m_OptionsBehavior.ReadOnly
            End Get
        End Property

        Protected Overrides ReadOnly Property AllowAddRows As Boolean
            Get
                Return m_OptionsView.NewItemRowPosition <> NewItemRowPosition.None OrElse m_OptionsBehavior.AllowAddRows = DefaultBoolean.True
            End Get
        End Property

        Protected Overrides ReadOnly Property AllowSortByHeader As Boolean
            Get
                Return OptionsCustomization.AllowSort
            End Get
        End Property

        Friend Overrides Sub Attach()
            MyBase.Attach()
            AddHandler GridControl.Grid.RowHeaderMouseDoubleClick, AddressOf OnRowHeaderDoubleClick
            ApplyOptions()
        End Sub

        ''' <summary>A double-click on a row's indicator opens its first detail, as the expand button does.</summary>
        Private Sub OnRowHeaderDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs)
            If OptionsDetail.EnableMasterViewMode AndAlso IsValidRowHandle(e.RowIndex) Then ExpandMasterRow(e.RowIndex, 0)
        End Sub

        Friend Sub ApplyOptions()
            If Not IsAttached Then Return
            Dim g As DataGridView = GridControl.Grid
            g.ColumnHeadersVisible = m_OptionsView.ShowColumnHeaders
            g.RowHeadersVisible = m_OptionsView.ShowIndicator
            g.MultiSelect = m_OptionsSelection.MultiSelect
            g.AllowUserToDeleteRows = False
            If RowHeight > 0 Then g.RowTemplate.Height = RowHeight
            g.AutoSizeColumnsMode = If(m_OptionsView.ColumnAutoWidth, DataGridViewAutoSizeColumnsMode.Fill, DataGridViewAutoSizeColumnsMode.None)
        End Sub

        ''' <summary>
        ''' This stub raises RowStyle, RowCellStyle and CustomDrawCell while the cell is being
        ''' formatted, and all three share one appearance object. CustomDrawCell gets no Graphics
        ''' and empty bounds, and its Handled flag is ignored. In DevExpress, the handler gets a
        ''' real drawing surface and bounds, and Handled suppresses default painting.
        ''' </summary>
        Protected Overrides Sub OnCellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse Not IsValidRowHandle(e.RowIndex) Then Return
            Dim column As GridColumn = TryCast(GridControl.Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            Dim look As New AppearanceObject()
            If column IsNot Nothing Then CopyAppearance(column.AppearanceCell, look)
            If m_OptionsView.EnableAppearanceOddRow AndAlso e.RowIndex Mod 2 = 1 Then CopyAppearance(m_Appearance.OddRow, look)
            If m_OptionsView.EnableAppearanceEvenRow AndAlso e.RowIndex Mod 2 = 0 Then CopyAppearance(m_Appearance.EvenRow, look)
            RaiseEvent RowStyle(Me, New RowStyleEventArgs(e.RowIndex, look))
            RaiseEvent RowCellStyle(Me, New RowCellStyleEventArgs(e.RowIndex, column, look))
            Dim draw As New RowCellCustomDrawEventArgs(Nothing, Rectangle.Empty, look, e.RowIndex, column, GetRowCellValue(e.RowIndex, column), TryCast(e.Value, String))
            RaiseEvent CustomDrawCell(Me, draw)
            If look.Options.UseBackColor AndAlso Not look.BackColor.IsEmpty Then e.CellStyle.BackColor = look.BackColor
            If look.Options.UseForeColor AndAlso Not look.ForeColor.IsEmpty Then e.CellStyle.ForeColor = look.ForeColor
            If look.Options.UseFont AndAlso look.Font IsNot Nothing Then e.CellStyle.Font = look.Font
            If draw.DisplayText IsNot Nothing AndAlso TypeOf e.Value Is String AndAlso draw.DisplayText <> CStr(e.Value) Then
                e.Value = draw.DisplayText
                e.FormattingApplied = True
            End If
        End Sub

        Private Shared Sub CopyAppearance(ByVal source As AppearanceObject, ByVal target As AppearanceObject)
            If source.Options.UseBackColor AndAlso Not source.BackColor.IsEmpty Then target.BackColor = source.BackColor
            If source.Options.UseForeColor AndAlso Not source.ForeColor.IsEmpty Then target.ForeColor = source.ForeColor
            If source.Options.UseFont AndAlso source.Font IsNot Nothing Then target.Font = source.Font
        End Sub

        Protected Overrides Sub OnCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
            If e.RowIndex < 0 OrElse Not IsValidRowHandle(e.RowIndex) OrElse e.ColumnIndex < 0 Then Return
            Dim column As GridColumn = TryCast(GridControl.Grid.Columns(e.ColumnIndex).Tag, GridColumn)
            Dim p As Point = GridControl.Grid.PointToClient(Control.MousePosition)
            Dim me2 As New MouseEventArgs(Control.MouseButtons Or MouseButtons.Left, 1, p.X, p.Y, 0)
            RaiseEvent RowCellClick(Me, New RowCellClickEventArgs(me2, e.RowIndex, column, GetRowCellValue(e.RowIndex, column)))
        End Sub

        Protected Overrides Sub OnGridMouseDown(ByVal sender As Object, ByVal e As MouseEventArgs)
            MyBase.OnGridMouseDown(sender, e)
            If e.Button = MouseButtons.Right Then
                Dim hit As DataGridView.HitTestInfo = GridControl.Grid.HitTest(e.X, e.Y)
                If hit.RowIndex >= 0 AndAlso hit.ColumnIndex >= 0 Then
                    GridControl.Grid.CurrentCell = GridControl.Grid.Rows(hit.RowIndex).Cells(hit.ColumnIndex)
                End If
            End If
        End Sub

        ''' <summary>What is at a point of the grid control.</summary>
        Public Function CalcHitInfo(ByVal pt As Point) As ViewInfo.GridHitInfo
            Dim info As New ViewInfo.GridHitInfo()
            If Not IsAttached Then Return info
            Dim g As DataGridView = GridControl.Grid
            Dim p As Point = g.PointToClient(GridControl.PointToScreen(pt))
            Dim hit As DataGridView.HitTestInfo = g.HitTest(p.X, p.Y)
            info.HitPoint = pt
            Select Case hit.Type
                Case DataGridViewHitTestType.Cell
                    info.RowHandle = hit.RowIndex
                    info.Column = TryCast(g.Columns(hit.ColumnIndex).Tag, GridColumn)
                    info.HitTest = ViewInfo.GridHitTest.RowCell
                Case DataGridViewHitTestType.RowHeader
                    info.RowHandle = hit.RowIndex
                    info.HitTest = ViewInfo.GridHitTest.RowIndicator
                Case DataGridViewHitTestType.ColumnHeader
                    info.Column = TryCast(g.Columns(hit.ColumnIndex).Tag, GridColumn)
                    info.HitTest = ViewInfo.GridHitTest.Column
                Case Else
                    info.HitTest = ViewInfo.GridHitTest.EmptyRow
            End Select
            If info.RowHandle >= 0 AndAlso info.RowHandle < g.Rows.Count AndAlso g.Rows(info.RowHandle).IsNewRow Then info.RowHandle = GridControl.NewItemRowHandle
            Return info
        End Function

        Public Function CalcHitInfo(ByVal x As Integer, ByVal y As Integer) As ViewInfo.GridHitInfo
            Return CalcHitInfo(New Point(x, y))
        End Function

        ' ---- details: a row's child list is shown in a window of its own ----

        Private Function DetailNodes() As List(Of GridLevelNode)
            If GridControl Is Nothing Then Return New List(Of GridLevelNode)
            Return GridControl.LevelTree.Nodes
        End Function

        ''' <summary>
        ''' rowHandle is ignored: the count is the number of level-tree nodes, the same for every
        ''' row. In DevExpress, it comes from the relations the row's data offers.
        ''' </summary>
        Public Function GetRelationCount(ByVal rowHandle As Integer) As Integer
            Return DetailNodes().Count
        End Function

        Public Function GetRelationName(ByVal rowHandle As Integer, ByVal relationIndex As Integer) As String
            Dim nodes = DetailNodes()
            Return If(relationIndex >= 0 AndAlso relationIndex < nodes.Count, nodes(relationIndex).RelationName, "")
        End Function

        Public Function GetDetailView(ByVal rowHandle As Integer, ByVal relationIndex As Integer) As BaseView
            Dim key As String = rowHandle & ":" & relationIndex
            Dim v As GridView = Nothing
            If m_Details.TryGetValue(key, v) Then Return v
            Return Nothing
        End Function

        ''' <summary>
        ''' This stub opens the detail list in a separate window and closes any detail already open,
        ''' so at most one master row is expanded at a time. DevExpress shows the detail inside the
        ''' grid under its master row, and several rows can be expanded at once.
        ''' </summary>
        Public Sub ExpandMasterRow(ByVal rowHandle As Integer, Optional ByVal relationIndex As Integer = 0)
            Dim row As Object = GetRow(rowHandle)
            If row Is Nothing Then Return
            Dim nodes = DetailNodes()
            Dim relation As String = If(relationIndex < nodes.Count, nodes(relationIndex).RelationName, "")
            Dim children As Object = Nothing
            Dim drv As DataRowView = TryCast(row, DataRowView)
            If drv IsNot Nothing Then
                Dim rels = drv.Row.Table.ChildRelations
                If relation = "" AndAlso relationIndex < rels.Count Then relation = rels(relationIndex).RelationName
                If rels.Contains(relation) Then children = drv.CreateChildView(relation)
            ElseIf relation <> "" Then
                Dim prop As PropertyDescriptor = TypeDescriptor.GetProperties(row).Find(relation, True)
                If prop IsNot Nothing Then children = prop.GetValue(row)
            End If
            If children Is Nothing Then Return
            Dim template As GridView = If(relationIndex < nodes.Count, TryCast(nodes(relationIndex).LevelTemplate, GridView), Nothing)
            Dim detailGrid As New GridControl() With {.Dock = DockStyle.Fill}
            Dim detail As New GridView() With {.ParentView = Me, .SourceRowHandle = rowHandle}
            If template IsNot Nothing Then
                For Each c In template.Columns
                    detail.Columns.Add(New GridColumn() With {.FieldName = c.FieldName, .Name = c.Name, .Caption = c.Caption, .VisibleIndex = c.VisibleIndex, .Width = c.Width, .ColumnEdit = c.ColumnEdit})
                Next
            End If
            detail.OptionsBehavior.Editable = False
            detailGrid.MainView = detail
            detailGrid.DataSource = children
            m_Details(rowHandle & ":" & relationIndex) = detail
            RaiseEvent MasterRowExpanded(Me, New CustomMasterRowEventArgs(rowHandle, relationIndex))
            detail.RefreshData()
            If m_DetailForm IsNot Nothing Then m_DetailForm.Close()
            m_DetailForm = New Form() With {.Text = relation, .Size = New Size(600, 300), .StartPosition = FormStartPosition.CenterParent, .ShowInTaskbar = False}
            m_DetailForm.Controls.Add(detailGrid)
            Dim key As String = rowHandle & ":" & relationIndex
            AddHandler m_DetailForm.FormClosed, Sub()
                                                    m_Details.Remove(key)
                                                    RaiseEvent MasterRowCollapsed(Me, New CustomMasterRowEventArgs(rowHandle, relationIndex))
                                                End Sub
            m_DetailForm.Show(GridControl.FindForm())
        End Sub

        Public Sub CollapseMasterRow(ByVal rowHandle As Integer)
            ' rowHandle is ignored: whichever detail window is open gets closed. In DevExpress,
            ' only the given row is collapsed.
            If m_DetailForm IsNot Nothing Then m_DetailForm.Close()
        End Sub

        Public Function GetMasterRowExpanded(ByVal rowHandle As Integer) As Boolean
            Return m_Details.Keys.Any(Function(k) k.StartsWith(rowHandle & ":"))
        End Function

        Friend Overrides Sub Detach()
            If GridControl IsNot Nothing Then RemoveHandler GridControl.Grid.RowHeaderMouseDoubleClick, AddressOf OnRowHeaderDoubleClick
            MyBase.Detach()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_DetailForm IsNot Nothing Then m_DetailForm.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraGrid.Views.Grid.ViewInfo

    Public Enum GridHitTest
        None
        EmptyRow
        Row
        RowCell
        RowIndicator
        Column
        ColumnButton
        GroupPanel
        Footer
        RowDetail
    End Enum

    Public Class GridHitInfo
        Public Property HitTest As GridHitTest = GridHitTest.None
        Public Property RowHandle As Integer = GridControl.InvalidRowHandle
        Public Property Column As GridColumn
        Public Property HitPoint As Point

        Public ReadOnly Property InRow As Boolean
            Get
                Return HitTest = GridHitTest.Row OrElse HitTest = GridHitTest.RowCell OrElse HitTest = GridHitTest.RowIndicator
            End Get
        End Property

        Public ReadOnly Property InRowCell As Boolean
            Get
                Return HitTest = GridHitTest.RowCell
            End Get
        End Property

        Public ReadOnly Property InColumn As Boolean
            Get
                Return HitTest = GridHitTest.Column
            End Get
        End Property

        ''' <summary>
        ''' Only a hit on a column header counts here, the same as InColumn; in DevExpress, the rest
        ''' of the column header panel also counts.
        ''' </summary>
        Public ReadOnly Property InColumnPanel As Boolean
            Get
                Return HitTest = GridHitTest.Column
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return HitTest <> GridHitTest.None
            End Get
        End Property
    End Class

End Namespace

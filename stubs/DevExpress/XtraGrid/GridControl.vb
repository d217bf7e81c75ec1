' Stand-in for DevExpress.XtraGrid (GridControl, level tree, summaries) (DevExpress WinForms), on a System.Windows.Forms DataGridView.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid

Namespace DevExpress.XtraGrid

    Public Enum ColumnSortMode
        [Default]
        Value
        DisplayText
        Custom
    End Enum

    Public Class GridLevelNode
        Private ReadOnly m_Nodes As GridLevelNodeCollection
        Public Sub New()
            m_Nodes = New GridLevelNodeCollection()
        End Sub
        Public Property LevelTemplate As BaseView
        Public Property RelationName As String = ""
        Public ReadOnly Property Nodes As GridLevelNodeCollection
            Get
                Return m_Nodes
            End Get
        End Property
    End Class

    Public Class GridLevelNodeCollection
        Inherits List(Of GridLevelNode)
        Public Overloads Sub AddRange(ByVal nodes As GridLevelNode())
            MyBase.AddRange(nodes)
        End Sub
    End Class

    Public Class GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal summaryType As DevExpress.Data.SummaryItemType, ByVal fieldName As String, ByVal displayFormat As String)
            Me.SummaryType = summaryType
            Me.FieldName = fieldName
            Me.DisplayFormat = displayFormat
        End Sub
        Public Property SummaryType As DevExpress.Data.SummaryItemType
        Public Property FieldName As String = ""
        Public Property DisplayFormat As String = ""
        Public Property Tag As Object
    End Class

    Public Class GridColumnSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal summaryType As DevExpress.Data.SummaryItemType, ByVal fieldName As String, ByVal displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
        End Sub
    End Class

    Public Class GridGroupSummaryItem
        Inherits GridSummaryItem
        Public Sub New()
        End Sub
        Public Sub New(ByVal summaryType As DevExpress.Data.SummaryItemType, ByVal fieldName As String, ByVal showInColumn As Columns.GridColumn, ByVal displayFormat As String)
            MyBase.New(summaryType, fieldName, displayFormat)
            Me.ShowInGroupColumnFooter = showInColumn
        End Sub
        Public Property ShowInGroupColumnFooter As Columns.GridColumn
    End Class

    Public Class GridSummaryItemCollection
        Inherits List(Of GridSummaryItem)
        Public Overloads Sub AddRange(ByVal items As GridSummaryItem())
            MyBase.AddRange(items)
        End Sub
    End Class

    Public Class ViewRepositoryCollection
        Inherits List(Of BaseView)
        Public Overloads Sub AddRange(ByVal views As BaseView())
            MyBase.AddRange(views)
        End Sub
    End Class

    ''' <summary>A grid: its main view shows the rows of DataSource on a DataGridView.</summary>
    <ToolboxItem(False)>
    Public Class GridControl
        Inherits UserControl
        Implements ISupportInitialize

        Public Const InvalidRowHandle As Integer = Integer.MinValue
        Public Const NewItemRowHandle As Integer = Integer.MinValue + 1
        Public Const AutoFilterRowHandle As Integer = Integer.MinValue + 2

        Friend ReadOnly Grid As DataGridView
        Private ReadOnly m_LevelTree As New GridLevelNode()
        Private ReadOnly m_Views As New ViewRepositoryCollection()
        Private ReadOnly m_RepositoryItems As New List(Of RepositoryItem)
        Private m_MainView As BaseView
        Private m_DataSource As Object
        Private m_DataMember As String = ""
        Private m_Initializing As Boolean
        Private m_UpdateCount As Integer

        Public Sub New()
            Grid = New DataGridView() With {
                .Dock = DockStyle.Fill,
                .AllowUserToAddRows = False,
                .AllowUserToDeleteRows = False,
                .AllowUserToResizeRows = False,
                .RowHeadersWidth = 24,
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                .BackgroundColor = SystemColors.Window,
                .BorderStyle = BorderStyle.None,
                .AutoGenerateColumns = False}
            Controls.Add(Grid)
            AddHandler Grid.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler Grid.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler Grid.KeyPress, Sub(s, e) OnKeyPress(e)
            ' A click puts the keyboard focus on the grid, also where Mono left it on a closed dialog.
            AddHandler Grid.MouseDown, Sub(s, e)
                                           If Not Grid.Focused Then Grid.Focus()
                                           OnMouseDown(e)
                                       End Sub
            AddHandler Grid.MouseUp, Sub(s, e) OnMouseUp(e)
            AddHandler Grid.MouseMove, Sub(s, e) OnMouseMove(e)
            AddHandler Grid.MouseClick, Sub(s, e) OnMouseClick(e)
            AddHandler Grid.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            AddHandler Grid.Click, Sub(s, e) OnClick(e)
            AddHandler Grid.DoubleClick, Sub(s, e) OnDoubleClick(e)
        End Sub

        Public Property MainView As BaseView
            Get
                Return m_MainView
            End Get
            Set(ByVal value As BaseView)
                If m_MainView Is value Then Return
                If m_MainView IsNot Nothing Then m_MainView.Detach()
                m_MainView = value
                If value IsNot Nothing Then
                    value.GridControl = Me
                    If Not m_Views.Contains(value) Then m_Views.Add(value)
                    value.Attach()
                End If
            End Set
        End Property

        Public ReadOnly Property FocusedView As BaseView
            Get
                ' Always gives the main view here. In DevExpress, this is whichever view has
                ' focus, which can be an opened detail view.
                Return m_MainView
            End Get
        End Property

        Public Property DefaultView As BaseView
            Get
                Return m_MainView
            End Get
            Set(ByVal value As BaseView)
                MainView = value
            End Set
        End Property

        Public ReadOnly Property ViewCollection As ViewRepositoryCollection
            Get
                Return m_Views
            End Get
        End Property

        Public ReadOnly Property Views As ViewRepositoryCollection
            Get
                Return m_Views
            End Get
        End Property

        Public ReadOnly Property LevelTree As GridLevelNode
            Get
                Return m_LevelTree
            End Get
        End Property

        Public ReadOnly Property RepositoryItems As List(Of RepositoryItem)
            Get
                Return m_RepositoryItems
            End Get
        End Property

        Public Property ShowOnlyPredefinedDetails As Boolean
        Public Property UseEmbeddedNavigator As Boolean
        Public Property MenuManager As Object
        Public Property ToolTipController As Object

        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                m_DataSource = value
                RefreshDataSource()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return m_DataMember
            End Get
            Set(ByVal value As String)
                m_DataMember = If(value, "")
                RefreshDataSource()
            End Set
        End Property

        ''' <summary>Reads the rows of DataSource again; may be called from another thread.</summary>
        Public Sub RefreshDataSource()
            If m_Initializing OrElse m_UpdateCount > 0 Then Return
            If InvokeRequired Then
                BeginInvoke(New MethodInvoker(AddressOf RefreshDataSource))
                Return
            End If
            If m_MainView IsNot Nothing Then m_MainView.RefreshData()
        End Sub

        Public Sub BeginUpdate()
            m_UpdateCount += 1
        End Sub

        Public Sub EndUpdate()
            If m_UpdateCount > 0 Then m_UpdateCount -= 1
            If m_UpdateCount = 0 Then RefreshDataSource()
        End Sub

        Public Sub ForceInitialize()
            If m_MainView IsNot Nothing AndAlso Not m_Initializing Then m_MainView.RefreshData()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            If m_MainView IsNot Nothing Then m_MainView.RefreshData()
        End Sub

        ''' <summary>The rows of the data source, in source order.</summary>
        Friend Function SourceList() As IList
            Dim ds As Object = m_DataSource
            If ds Is Nothing Then Return Nothing
            Dim dataSet As DataSet = TryCast(ds, DataSet)
            If dataSet IsNot Nothing Then
                If m_DataMember <> "" AndAlso dataSet.Tables.Contains(m_DataMember) Then Return dataSet.Tables(m_DataMember).DefaultView
                If dataSet.Tables.Count > 0 Then Return dataSet.Tables(0).DefaultView
                Return Nothing
            End If
            Dim ls As IListSource = TryCast(ds, IListSource)
            If ls IsNot Nothing Then Return ls.GetList()
            Dim list As IList = TryCast(ds, IList)
            If list IsNot Nothing Then Return list
            Dim en As IEnumerable = TryCast(ds, IEnumerable)
            If en IsNot Nothing AndAlso TypeOf ds IsNot String Then
                Dim copy As New List(Of Object)
                For Each o In en
                    copy.Add(o)
                Next
                Return copy
            End If
            Return New List(Of Object) From {ds}
        End Function

        Public Sub ShowPrintPreview()
            Dim link As New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = Me}
            link.ShowPreview()
        End Sub

        Public Sub Print()
            Dim link As New DevExpress.XtraPrinting.PrintableComponentLink() With {.Component = Me}
            link.Print()
        End Sub

        Public Sub ExportToXls(ByVal path As String)
            ' Writes plain tab-separated text to the path, not the Excel workbook that DevExpress
            ' writes.
            ExportToText(path, vbTab)
        End Sub

        Public Sub ExportToCsv(ByVal path As String)
            ExportToText(path, ";")
        End Sub

        Private Sub ExportToText(ByVal path As String, ByVal sep As String)
            Dim view As ColumnView = TryCast(m_MainView, ColumnView)
            If view Is Nothing Then Return
            Dim cols = view.VisibleColumnsInOrder()
            Dim lines As New List(Of String) From {String.Join(sep, cols.Select(Function(c) c.GetCaption()))}
            For r As Integer = 0 To view.DataRowCount - 1
                Dim handle As Integer = r
                lines.Add(String.Join(sep, cols.Select(Function(c) view.GetRowCellDisplayText(handle, c))))
            Next
            IO.File.WriteAllLines(path, lines)
        End Sub
    End Class

End Namespace

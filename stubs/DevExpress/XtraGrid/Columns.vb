' Stand-in for DevExpress.XtraGrid.Columns (GridColumn, its options and sort info) (DevExpress WinForms).
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base

Namespace DevExpress.XtraGrid.Columns

    Public Class OptionsColumn
        Private ReadOnly m_Column As GridColumn
        Private m_AllowEdit As Boolean = True
        Private m_ReadOnly As Boolean
        Friend Sub New(ByVal column As GridColumn)
            m_Column = column
        End Sub
        Public Property AllowEdit As Boolean
            Get
                Return m_AllowEdit
            End Get
            Set(ByVal value As Boolean)
                m_AllowEdit = value
                m_Column.Changed()
            End Set
        End Property
        Public Property [ReadOnly] As Boolean
            Get
                Return m_ReadOnly
            End Get
            Set(ByVal value As Boolean)
                m_ReadOnly = value
                m_Column.Changed()
            End Set
        End Property
        Public Property AllowFocus As Boolean = True
        Public Property AllowSort As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowGroup As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property AllowMove As Boolean = True
        Public Property AllowSize As Boolean = True
        Public Property AllowIncrementalSearch As Boolean = True
        Public Property FixedWidth As Boolean
        Public Property ShowCaption As Boolean = True
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property TabStop As Boolean = True
    End Class

    Public Class OptionsColumnFilter
        Public Property AllowFilter As Boolean = True
        Public Property AllowAutoFilter As Boolean = True
        Public Property FilterPopupMode As Object
    End Class

    ''' <summary>A grid column: shows the FieldName member of each row, with ColumnEdit's display text.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class GridColumn
        Inherits Component

        Private m_Caption As String = ""
        Private m_FieldName As String = ""
        Private m_Visible As Boolean
        Private m_VisibleIndex As Integer = -1
        Private m_Width As Integer = 75
        Private m_ColumnEdit As RepositoryItem
        Private m_SortOrder As DevExpress.Data.ColumnSortOrder
        Private ReadOnly m_Options As OptionsColumn
        Private ReadOnly m_AppearanceCell As New DevExpress.Utils.AppearanceObject()
        Private ReadOnly m_AppearanceHeader As New DevExpress.Utils.AppearanceObject()
        Private ReadOnly m_DisplayFormat As New DevExpress.Utils.FormatInfo()
        Private ReadOnly m_Summary As New GridSummaryItemCollection()
        Private m_SummaryItem As GridColumnSummaryItem
        Friend View As ColumnView

        Public Sub New()
            m_Options = New OptionsColumn(Me)
        End Sub

        Public Property Name As String = ""
        Public Property Tag As Object
        Public Property ToolTip As String
        Public Property UnboundType As DevExpress.Data.UnboundColumnType
        Public Property UnboundExpression As String
        Public Property SortMode As ColumnSortMode
        Public Property SortIndex As Integer = -1
        Public Property GroupIndex As Integer = -1
        Public Property MinWidth As Integer
        Public Property ImageIndex As Integer = -1
        Public Property ImageAlignment As StringAlignment
        Public Property Fixed As FixedStyle
        Public Property ShowButtonMode As ShowButtonModeEnum

        Public ReadOnly Property OptionsColumn As OptionsColumn
            Get
                Return m_Options
            End Get
        End Property

        Public ReadOnly Property OptionsFilter As New OptionsColumnFilter()

        Public ReadOnly Property AppearanceCell As DevExpress.Utils.AppearanceObject
            Get
                Return m_AppearanceCell
            End Get
        End Property

        Public ReadOnly Property AppearanceHeader As DevExpress.Utils.AppearanceObject
            Get
                Return m_AppearanceHeader
            End Get
        End Property

        Public ReadOnly Property DisplayFormat As DevExpress.Utils.FormatInfo
            Get
                Return m_DisplayFormat
            End Get
        End Property

        Public ReadOnly Property Summary As GridSummaryItemCollection
            Get
                Return m_Summary
            End Get
        End Property

        Public ReadOnly Property SummaryItem As GridColumnSummaryItem
            Get
                If m_SummaryItem Is Nothing Then
                    m_SummaryItem = New GridColumnSummaryItem()
                    m_Summary.Add(m_SummaryItem)
                End If
                Return m_SummaryItem
            End Get
        End Property

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = If(value, "")
                Changed()
            End Set
        End Property

        Public Property FieldName As String
            Get
                Return m_FieldName
            End Get
            Set(ByVal value As String)
                m_FieldName = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                If m_Visible = value Then Return
                m_Visible = value
                If value AndAlso m_VisibleIndex < 0 Then
                    m_VisibleIndex = If(View Is Nothing, 0, View.Columns.Where(Function(c) c IsNot Me AndAlso c.Visible).Count())
                ElseIf Not value Then
                    m_VisibleIndex = -1
                End If
                Changed()
            End Set
        End Property

        Public Property VisibleIndex As Integer
            Get
                Return m_VisibleIndex
            End Get
            Set(ByVal value As Integer)
                ' Only this column's VisibleIndex changes here, so another visible column can end
                ' up with the same index. DevExpress instead moves the column and renumbers the
                ' other visible columns.
                m_VisibleIndex = value
                m_Visible = value >= 0
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return m_Width
            End Get
            Set(ByVal value As Integer)
                m_Width = value
                Changed()
            End Set
        End Property

        Public Property ColumnEdit As RepositoryItem
            Get
                Return m_ColumnEdit
            End Get
            Set(ByVal value As RepositoryItem)
                m_ColumnEdit = value
                Changed()
            End Set
        End Property

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
            Get
                Return m_SortOrder
            End Get
            Set(ByVal value As DevExpress.Data.ColumnSortOrder)
                m_SortOrder = value
                If View IsNot Nothing Then View.SortChanged(Me)
            End Set
        End Property

        Public ReadOnly Property AbsoluteIndex As Integer
            Get
                Return If(View Is Nothing, -1, View.Columns.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property ColumnType As Type
            Get
                If View Is Nothing Then Return GetType(Object)
                Return View.GetColumnType(Me)
            End Get
        End Property

        Public Function GetCaption() As String
            Return If(m_Caption <> "", m_Caption, m_FieldName)
        End Function

        Public Sub BestFit()
            If View IsNot Nothing Then View.BestFitColumn(Me)
        End Sub

        Friend Sub Changed()
            If View IsNot Nothing Then View.ColumnsChanged()
        End Sub
    End Class

    Public Enum FixedStyle
        None
        Left
        Right
    End Enum

    Public Class GridColumnCollection
        Inherits System.Collections.ObjectModel.Collection(Of GridColumn)
        Private ReadOnly m_View As ColumnView

        Friend Sub New(ByVal view As ColumnView)
            m_View = view
        End Sub

        Public Sub AddRange(ByVal columns As GridColumn())
            For Each c In columns
                Add(c)
            Next
        End Sub

        Public Overloads Function Add() As GridColumn
            Dim c As New GridColumn()
            Add(c)
            Return c
        End Function

        Public Function AddField(ByVal fieldName As String) As GridColumn
            Dim c As New GridColumn() With {.FieldName = fieldName, .Name = "col" & fieldName}
            Add(c)
            Return c
        End Function

        Public Function AddVisible(ByVal fieldName As String, Optional ByVal caption As String = "") As GridColumn
            Dim c = AddField(fieldName)
            c.Caption = caption
            c.Visible = True
            Return c
        End Function

        Public Function ColumnByFieldName(ByVal fieldName As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) String.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function ColumnByName(ByVal name As String) As GridColumn
            Return Me.FirstOrDefault(Function(c) c.Name = name)
        End Function

        ''' <summary>The column by field name, else by name.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal fieldName As String) As GridColumn
            Get
                Dim c = ColumnByFieldName(fieldName)
                If c Is Nothing Then c = ColumnByName(fieldName)
                Return c
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal column As GridColumn)
            column.View = m_View
            MyBase.InsertItem(index, column)
            m_View.ColumnsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).View = Nothing
            MyBase.RemoveItem(index)
            m_View.ColumnsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each c In Me
                c.View = Nothing
            Next
            MyBase.ClearItems()
            m_View.ColumnsChanged()
        End Sub
    End Class

    Public Class GridColumnSortInfo
        Public Sub New(ByVal column As GridColumn, ByVal sortOrder As DevExpress.Data.ColumnSortOrder)
            Me.Column = column
            Me.SortOrder = sortOrder
        End Sub
        Public ReadOnly Property Column As GridColumn
        Public ReadOnly Property SortOrder As DevExpress.Data.ColumnSortOrder
    End Class

    Public Class GridColumnSortInfoCollection
        Inherits List(Of GridColumnSortInfo)
        Private ReadOnly m_View As ColumnView
        Friend Sub New(ByVal view As ColumnView)
            m_View = view
        End Sub
        Public Overloads Sub AddRange(ByVal infos As GridColumnSortInfo())
            MyBase.AddRange(infos)
            m_View.SortChanged(Nothing)
        End Sub
        Public Overloads Sub ClearSorting()
            Clear()
            m_View.SortChanged(Nothing)
        End Sub
    End Class

End Namespace

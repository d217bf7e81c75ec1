' Stand-in for DevExpress.XtraNavBar (DevExpress WinForms): a side bar of groups (captions that fold) and their item links,
' drawn on a scrolling panel; pressing a link makes it PressedLink, so a drag can start from it.
Imports System.ComponentModel
Imports DevExpress.XtraNavBar.ViewInfo

Namespace DevExpress.XtraNavBar.ViewInfo
    Public Class NavBarViewInfo
        Friend Sub New(owner As NavBarControl)
            Me.NavBar = owner
        End Sub
        Public ReadOnly Property NavBar As NavBarControl
    End Class

    Public Class ExplorerBarNavGroupPainter
    End Class
End Namespace

Namespace DevExpress.XtraNavBar

    Public Enum LinkSelectionModeType
        None
        OneInGroup
        OneInControl
    End Enum

    Public Enum SkinExplorerBarViewScrollStyle
        [Default]
        Buttons
        ScrollBar
        ItemHeight
    End Enum

    <Flags>
    Public Enum NavBarDragDrop
        None = 0
        [Default] = 1
        AllowDrag = 2
        AllowDrop = 4
        AllowOuterDrop = 8
    End Enum

    Public Class NavBarItem
        Inherits Component

        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property Hint As String = ""
        Public Property SmallImage As Image
        Public Property LargeImage As Image
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
    End Class

    Public Class NavBarItemLink
        Friend Sub New(item As NavBarItem, group As NavBarGroup)
            Me.Item = item
            Me.Group = group
        End Sub
        Public ReadOnly Property Item As NavBarItem
        Public ReadOnly Property Group As NavBarGroup
        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
        Friend Bounds As Rectangle
    End Class

    Public Class NavLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItemLink)

        Private ReadOnly _group As NavBarGroup

        Friend Sub New(group As NavBarGroup)
            _group = group
        End Sub

        Public Overloads Function Add(item As NavBarItem) As NavBarItemLink
            Dim link As New NavBarItemLink(item, _group)
            Add(link)
            If _group.NavBar IsNot Nothing Then
                If Not _group.NavBar.Items.Contains(item) Then _group.NavBar.Items.Add(item)
                _group.NavBar.Relayout()
            End If
            Return link
        End Function
    End Class

    Public Class NavBarGroup
        Inherits Component

        Private _expanded As Boolean
        Friend NavBar As NavBarControl
        Friend HeaderBounds As Rectangle

        Public Sub New()
            ItemLinks = New NavLinkCollection(Me)
        End Sub

        Public Sub New(caption As String)
            Me.New()
            Me.Caption = caption
        End Sub

        Public Property Name As String = ""
        Public Property Caption As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        ''' <summary>
        ''' DragDropFlags is only stored here. This stub drags and drops no links itself; a drag has
        ''' to be started by the caller from PressedLink, whereas DevExpress moves links by itself
        ''' when the flags allow it.
        ''' </summary>
        Public Property DragDropFlags As NavBarDragDrop = NavBarDragDrop.Default
        Public ReadOnly Property ItemLinks As NavLinkCollection

        Public Property Expanded As Boolean
            Get
                Return _expanded
            End Get
            Set(value As Boolean)
                _expanded = value
                If NavBar IsNot Nothing Then NavBar.Relayout()
            End Set
        End Property
    End Class

    Public Class NavGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarGroup)

        Private ReadOnly _owner As NavBarControl

        Friend Sub New(owner As NavBarControl)
            _owner = owner
        End Sub

        Public Overloads Function Add(group As NavBarGroup) As NavBarGroup
            MyBase.Add(group)
            Return group
        End Function

        Public Overloads Function Add() As NavBarGroup
            Return Add(New NavBarGroup())
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As NavBarGroup)
            MyBase.InsertItem(index, item)
            item.NavBar = _owner
            _owner.Relayout()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Item(index).NavBar = Nothing
            MyBase.RemoveItem(index)
            _owner.Relayout()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each g In Me
                g.NavBar = Nothing
            Next
            MyBase.ClearItems()
            _owner.Relayout()
        End Sub
    End Class

    Public Class NavItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of NavBarItem)
    End Class

    Public Class OptionsNavPane
        Public Property ExpandedWidth As Integer
    End Class

    Public Class NavBarControl
        Inherits ScrollableControl
        Implements ISupportInitialize

        Private Const HeaderHeight As Integer = 24
        Private Const LinkHeight As Integer = 26
        Private ReadOnly viewInfo As NavBarViewInfo
        Private ReadOnly groupPainter As New ExplorerBarNavGroupPainter()
        Private ReadOnly _tip As New ToolTip()
        Private _updating As Integer
        Private _hintLink As NavBarItemLink
        Private _selectedLink As NavBarItemLink
        Private _inMouseMove As Boolean

        Public Sub New()
            viewInfo = New NavBarViewInfo(Me)
            Groups = New NavGroupCollection(Me)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            AutoScroll = True
            BackColor = SystemColors.Window
        End Sub

        Public ReadOnly Property Groups As NavGroupCollection
        Public ReadOnly Property Items As New NavItemCollection()
        Public Property ActiveGroup As NavBarGroup
        ''' <summary>
        ''' LargeImages and SmallImages are only stored here. The stub draws each item's own
        ''' SmallImage and never a large image, whereas DevExpress takes link images from these
        ''' collections.
        ''' </summary>
        Public Property LargeImages As Object
        Public Property SmallImages As Object
        Public Property LinkSelectionMode As LinkSelectionModeType
        ''' <summary>
        ''' NavigationPaneGroupClientHeight, SkinExplorerBarViewScrollStyle and
        ''' OptionsNavPane.ExpandedWidth are only stored here. Whatever they hold, Relayout stacks
        ''' the headers and links as one plain list.
        ''' </summary>
        Public Property NavigationPaneGroupClientHeight As Integer
        Public Property ShowHintInterval As Integer = 500
        Public Property SkinExplorerBarViewScrollStyle As SkinExplorerBarViewScrollStyle
        Public ReadOnly Property OptionsNavPane As New OptionsNavPane()
        Public ReadOnly Property PressedLink As NavBarItemLink

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            Relayout()
        End Sub

        Friend Sub Relayout()
            If _updating > 0 Then Return
            Dim y = 0
            For Each g In Groups.Where(Function(x) x.Visible)
                g.HeaderBounds = New Rectangle(0, y, ClientSize.Width, HeaderHeight)
                y += HeaderHeight
                For Each l In g.ItemLinks
                    If g.Expanded AndAlso l.Item.Visible Then
                        l.Bounds = New Rectangle(0, y, ClientSize.Width, LinkHeight)
                        y += LinkHeight
                    Else
                        l.Bounds = Rectangle.Empty
                    End If
                Next
            Next
            AutoScrollMinSize = New Size(0, y)
            Invalidate()
        End Sub

        Private Function ToView(pt As Point) As Point
            Return New Point(pt.X - AutoScrollPosition.X, pt.Y - AutoScrollPosition.Y)
        End Function

        Private Function LinkAt(pt As Point) As NavBarItemLink
            Dim p = ToView(pt)
            For Each g In Groups
                For Each l In g.ItemLinks
                    If l.Bounds.Contains(p) Then Return l
                Next
            Next
            Return Nothing
        End Function

        Private Function GroupAt(pt As Point) As NavBarGroup
            Dim p = ToView(pt)
            Return Groups.FirstOrDefault(Function(g) g.Visible AndAlso g.HeaderBounds.Contains(p))
        End Function

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Relayout()
        End Sub

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            _PressedLink = LinkAt(e.Location)
            ' OneInGroup and OneInControl act alike here: a single link across the whole bar is
            ' highlighted. DevExpress instead keeps one selected link in each group under
            ' OneInGroup.
            If _PressedLink IsNot Nothing AndAlso LinkSelectionMode <> LinkSelectionModeType.None Then
                _selectedLink = _PressedLink
                Invalidate()
            End If
            MyBase.OnMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            _PressedLink = Nothing
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim g = GroupAt(e.Location)
            If g IsNot Nothing Then
                ActiveGroup = g
                g.Expanded = Not g.Expanded
            End If
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            ' A drag started from a MouseMove handler runs until the drop; as on Windows, the bar gets no mouse
            ' moves meanwhile (Mono's drag loop would hand them on and start a drag within the drag).
            If _inMouseMove Then Return
            _inMouseMove = True
            Try
                MyBase.OnMouseMove(e)
            Finally
                _inMouseMove = False
            End Try
            ' A drag's drop takes the button's release, so the press ends here once the button is up.
            If (Control.MouseButtons And System.Windows.Forms.MouseButtons.Left) = 0 Then _PressedLink = Nothing
            Dim l = LinkAt(e.Location)
            If l Is _hintLink Then Return
            _hintLink = l
            _tip.InitialDelay = ShowHintInterval
            _tip.SetToolTip(Me, If(l Is Nothing, Nothing, l.Item.Hint))
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g = e.Graphics
            g.TranslateTransform(AutoScrollPosition.X, AutoScrollPosition.Y)
            Using bold As New Font(Font, FontStyle.Bold)
                For Each grp In Groups.Where(Function(x) x.Visible)
                    g.FillRectangle(SystemBrushes.ControlLight, grp.HeaderBounds)
                    TextRenderer.DrawText(g, If(grp.Expanded, "▾ ", "▸ ") & grp.Caption, bold, New Rectangle(grp.HeaderBounds.X + 4, grp.HeaderBounds.Y, grp.HeaderBounds.Width - 8, grp.HeaderBounds.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    For Each l In grp.ItemLinks
                        If l.Bounds.IsEmpty Then Continue For
                        If l Is _selectedLink Then g.FillRectangle(SystemBrushes.GradientInactiveCaption, l.Bounds)
                        Dim x = l.Bounds.X + 8
                        Dim img = l.Item.SmallImage
                        If img IsNot Nothing Then
                            g.DrawImage(img, x, l.Bounds.Y + (l.Bounds.Height - img.Height) \ 2, img.Width, img.Height)
                            x += img.Width + 6
                        End If
                        TextRenderer.DrawText(g, l.Item.Caption, Font, New Rectangle(x, l.Bounds.Y, l.Bounds.Right - x, l.Bounds.Height), If(l.Item.Enabled, SystemColors.ControlText, SystemColors.GrayText), TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                    Next
                Next
            End Using
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

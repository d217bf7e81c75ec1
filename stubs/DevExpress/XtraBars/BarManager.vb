' Stand-in for DevExpress.XtraBars.BarManager, Bar, BarDockControl and PopupMenu (DevExpress WinForms), on System.Windows.Forms tool strips.
Imports System.ComponentModel

Namespace DevExpress.XtraBars

    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum

    <Flags()> Public Enum BarCanDockStyle
        Floating = 1
        Left = 2
        Top = 4
        Right = 8
        Bottom = 16
        Standalone = 32
        All = 63
    End Enum

    <Serializable()> Public Class BarManagerCategory
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal guid As Guid)
            Me.Name = name
            Me.Guid = guid
        End Sub
        Public Property Name As String
        Public Property Guid As Guid
    End Class

    Public Class BarManagerCategoryCollection
        Inherits List(Of BarManagerCategory)
        Public Overloads Sub AddRange(ByVal categories As BarManagerCategory())
            MyBase.AddRange(categories.Where(Function(c) c IsNot Nothing))
        End Sub
    End Class

    ''' <summary>The items of a manager or ribbon; removing an item removes its links.</summary>
    Public Class BarItems
        Inherits System.Collections.ObjectModel.Collection(Of BarItem)
        Private ReadOnly m_Manager As BarManager
        Friend Sub New(ByVal manager As BarManager)
            m_Manager = manager
        End Sub
        Public Sub AddRange(ByVal items As BarItem())
            For Each i In items
                If i IsNot Nothing Then Add(i)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As BarItem)
            If m_Manager IsNot Nothing Then item.Manager = m_Manager
            MyBase.InsertItem(index, item)
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).RemoveLinks()
            MyBase.RemoveItem(index)
        End Sub
        Protected Overrides Sub ClearItems()
            For Each i In Me.ToArray()
                i.RemoveLinks()
            Next
            MyBase.ClearItems()
        End Sub
        Public Function FindById(ByVal id As Integer) As BarItem
            Return Me.FirstOrDefault(Function(i) i.Id = id)
        End Function
    End Class

    ''' <summary>
    ''' These options are only stored in this stub and nothing reads them, so settings such as
    ''' MultiLine, UseWholeRow or DrawSizeGrip change no layout, unlike DevExpress, which applies
    ''' them to the bar.
    ''' </summary>
    Public Class BarOptions
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
        Public Property DrawDragBorder As Boolean = True
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
        Public Property RotateWhenVertical As Boolean = True
        Public Property AllowRename As Boolean
        Public Property DrawSizeGrip As Boolean
    End Class

    ''' <summary>A toolbar: shown as a ToolStrip in the manager's dock control for its DockStyle.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class Bar
        Inherits Component

        Private ReadOnly m_ItemLinks As BarItemLinkCollection
        Private ReadOnly m_LinksPersistInfo As LinksInfo
        Private ReadOnly m_Options As New BarOptions()
        Private m_Visible As Boolean = True
        Private m_Text As String = ""
        Friend Strip As ToolStrip

        Public Sub New()
            m_ItemLinks = New BarItemLinkCollection(Me)
            m_LinksPersistInfo = New LinksInfo(m_ItemLinks)
            AddHandler m_ItemLinks.Changed, Sub() Rebuild()
        End Sub

        Public Sub New(ByVal manager As BarManager, ByVal name As String)
            Me.New()
            BarName = name
            If manager IsNot Nothing Then manager.Bars.Add(Me)
        End Sub

        Public Property Manager As BarManager
        Public Property BarName As String = ""
        ''' <summary>
        ''' DockCol, DockRow, Offset, FloatLocation, FloatSize and CanDockStyle are stored but never
        ''' read in this stub: bars never float and stack in the order they are placed, unlike
        ''' DevExpress, which orders docked bars by row and column.
        ''' </summary>
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
        Public Property FloatLocation As Point
        Public Property FloatSize As Size
        Public Property Offset As Integer
        Public Property StandaloneBarDockControl As StandaloneBarDockControl

        Public Property Text As String
            Get
                Return If(m_Text = "", BarName, m_Text)
            End Get
            Set(ByVal value As String)
                m_Text = If(value, "")
            End Set
        End Property

        Public ReadOnly Property OptionsBar As BarOptions
            Get
                Return m_Options
            End Get
        End Property

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return m_ItemLinks
            End Get
        End Property

        Public ReadOnly Property LinksPersistInfo As LinksInfo
            Get
                Return m_LinksPersistInfo
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                If Strip IsNot Nothing Then Strip.Visible = value
                If Manager IsNot Nothing Then Manager.LayoutDockControls()
            End Set
        End Property

        Public Function AddItem(ByVal item As BarItem) As BarItemLink
            Return m_ItemLinks.Add(item)
        End Function

        Public Sub AddItems(ByVal items As BarItem())
            For Each i In items
                m_ItemLinks.Add(i)
            Next
        End Sub

        Friend Sub EnsureStrip()
            If Strip IsNot Nothing Then Return
            If DockStyle = BarDockStyle.Bottom AndAlso Manager IsNot Nothing AndAlso Manager.StatusBar Is Me Then
                Strip = New StatusStrip() With {.SizingGrip = False}
            Else
                Strip = New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden}
            End If
            Strip.Name = BarName
            Strip.Visible = m_Visible
            Strip.ImageScalingSize = New Size(16, 16)
            If DockStyle = BarDockStyle.Left OrElse DockStyle = BarDockStyle.Right Then
                Strip.Dock = System.Windows.Forms.DockStyle.Fill
                Strip.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            Else
                Strip.Dock = System.Windows.Forms.DockStyle.Top
            End If
            Rebuild()
        End Sub

        Private Sub Rebuild()
            If Strip Is Nothing Then Return
            Strip.SuspendLayout()
            m_ItemLinks.Fill(Strip.Items, False)
            Strip.ResumeLayout()
            If Manager IsNot Nothing Then Manager.LayoutDockControls()
        End Sub
    End Class

    Public Class Bars
        Inherits System.Collections.ObjectModel.Collection(Of Bar)
        Private ReadOnly m_Manager As BarManager
        Friend Sub New(ByVal manager As BarManager)
            m_Manager = manager
        End Sub
        Public Sub AddRange(ByVal bars As Bar())
            For Each b In bars
                Add(b)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal bar As Bar)
            bar.Manager = m_Manager
            MyBase.InsertItem(index, bar)
            If m_Manager.IsBuilt Then m_Manager.Build()
        End Sub
        Public Overloads ReadOnly Property Item(ByVal name As String) As Bar
            Get
                Return Me.FirstOrDefault(Function(b) b.BarName = name)
            End Get
        End Property
    End Class

    ''' <summary>The strip of a form's edge where the manager's bars of that edge are shown.</summary>
    <ToolboxItem(False)>
    Public Class BarDockControl
        Inherits Panel

        Private m_Manager As BarManager

        Public Sub New()
            TabStop = False
            Size = New Size(0, 0)
        End Sub

        Public Property Manager As BarManager
            Get
                Return m_Manager
            End Get
            Set(ByVal value As BarManager)
                m_Manager = value
                If value IsNot Nothing AndAlso Not value.DockControls.Contains(Me) Then value.DockControls.Add(Me)
            End Set
        End Property

        Friend Overridable ReadOnly Property BarDock As BarDockStyle
            Get
                Select Case Dock
                    Case DockStyle.Left : Return BarDockStyle.Left
                    Case DockStyle.Right : Return BarDockStyle.Right
                    Case DockStyle.Bottom : Return BarDockStyle.Bottom
                    Case Else : Return BarDockStyle.Top
                End Select
            End Get
        End Property

        ''' <summary>Sizes the control to the strips in it.</summary>
        Friend Sub FitStrips()
            Dim strips = Controls.OfType(Of ToolStrip)().Where(Function(s) s.Visible OrElse Not s.IsHandleCreated).ToList()
            strips = strips.Where(Function(s) s.Items.Count > 0).ToList()
            Dim vertical As Boolean = (Dock = DockStyle.Left OrElse Dock = DockStyle.Right)
            If vertical Then
                Width = If(strips.Count = 0, 0, strips.Max(Function(s) s.PreferredSize.Width))
            ElseIf Dock = DockStyle.Top OrElse Dock = DockStyle.Bottom Then
                Height = strips.Sum(Function(s) s.PreferredSize.Height)
            End If
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            If m_Manager IsNot Nothing Then m_Manager.Build()
        End Sub
    End Class

    Public Class StandaloneBarDockControl
        Inherits BarDockControl
        Public Property AutoSizeInLayoutControl As Boolean
        Friend Overrides ReadOnly Property BarDock As BarDockStyle
            Get
                Return BarDockStyle.Standalone
            End Get
        End Property
    End Class

    Public Class BarDockControls
        Inherits List(Of BarDockControl)
        Public Overloads Sub AddRange(ByVal controls As BarDockControl())
            For Each c In controls
                If Not Contains(c) Then Add(c)
            Next
        End Sub
    End Class

    ''' <summary>Holds the bars and items of a form; shows each bar in the dock control of its edge.</summary>
    <ToolboxItem(False)>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Bars As Bars
        Private ReadOnly m_Items As BarItems
        Private ReadOnly m_DockControls As New BarDockControls()
        Private ReadOnly m_Categories As New BarManagerCategoryCollection()
        Private ReadOnly m_PopupMenus As New Dictionary(Of Control, PopupMenu)
        Private m_Initializing As Boolean
        Friend IsBuilt As Boolean

        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
            m_Bars = New Bars(Me)
            m_Items = New BarItems(Me)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public ReadOnly Property Bars As Bars
            Get
                Return m_Bars
            End Get
        End Property

        Public ReadOnly Property Items As BarItems
            Get
                Return m_Items
            End Get
        End Property

        Public ReadOnly Property DockControls As BarDockControls
            Get
                Return m_DockControls
            End Get
        End Property

        Public ReadOnly Property Categories As BarManagerCategoryCollection
            Get
                Return m_Categories
            End Get
        End Property

        Public ReadOnly Property RepositoryItems As New List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
        ''' <summary>
        ''' Form is only stored in this stub, and bars appear only in dock controls registered in
        ''' DockControls, unlike DevExpress, which uses Form as the host of its dock controls.
        ''' </summary>
        Public Property Form As Control
        Public Property DockManager As Docking.DockManager
        Public Property MainMenu As Bar
        Public Property StatusBar As Bar
        Public Property MaxItemId As Integer
        ''' <summary>
        ''' Images, LargeImages, ToolTipController and Controller are only stored in this stub and
        ''' never read, and every strip scales its images to 16 by 16, unlike DevExpress, which
        ''' takes item glyphs, tooltips and painting from them.
        ''' </summary>
        Public Property Images As Object
        Public Property LargeImages As Object
        ''' <summary>
        ''' AllowCustomization, AllowQuickCustomization, AllowShowToolbarsPopup and ShowFullMenus
        ''' have no effect in this stub: no customization window or toolbar list popup is ever
        ''' offered, as DevExpress does when they are set.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public Property AllowQuickCustomization As Boolean = True
        Public Property AllowShowToolbarsPopup As Boolean = True
        Public Property ShowFullMenus As Boolean
        Public Property ToolTipController As Object
        Public Property Controller As Object

        Friend Sub RaiseItemClick(ByVal e As ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        Public Sub SetPopupContextMenu(ByVal control As Control, ByVal menu As PopupMenu)
            If control Is Nothing Then Return
            If m_PopupMenus.ContainsKey(control) Then
                m_PopupMenus(control) = menu
                Return
            End If
            m_PopupMenus(control) = menu
            AddHandler control.MouseUp, Sub(s, e)
                                            Dim m As PopupMenu = Nothing
                                            If e.Button = MouseButtons.Right AndAlso m_PopupMenus.TryGetValue(control, m) AndAlso m IsNot Nothing Then
                                                m.ShowPopup(control.PointToScreen(e.Location))
                                            End If
                                        End Sub
        End Sub

        Public Function GetPopupContextMenu(ByVal control As Control) As PopupMenu
            Dim m As PopupMenu = Nothing
            m_PopupMenus.TryGetValue(control, m)
            Return m
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            Build()
        End Sub

        ''' <summary>Puts every bar's strip into the dock control of its edge.</summary>
        Friend Sub Build()
            If m_Initializing Then Return
            IsBuilt = True
            ' Dock controls come in the order top, bottom, left, right when their Dock is not set.
            Dim defaults = {DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right}
            Dim n As Integer = 0
            For Each dc In m_DockControls
                If dc.Dock = DockStyle.None AndAlso Not TypeOf dc Is StandaloneBarDockControl AndAlso n < 4 Then dc.Dock = defaults(n)
                If Not TypeOf dc Is StandaloneBarDockControl Then n += 1
                If dc.Manager Is Nothing Then dc.Manager = Me
            Next
            For Each b In m_Bars
                b.EnsureStrip()
                Dim target As BarDockControl
                If b.DockStyle = BarDockStyle.Standalone Then
                    target = b.StandaloneBarDockControl
                Else
                    target = m_DockControls.FirstOrDefault(Function(d) d.BarDock = b.DockStyle)
                End If
                If target Is Nothing Then target = m_DockControls.FirstOrDefault(Function(d) d.BarDock = BarDockStyle.Top)
                If target IsNot Nothing AndAlso b.Strip.Parent IsNot target Then
                    target.Controls.Add(b.Strip)
                    b.Strip.BringToFront()
                End If
            Next
            LayoutDockControls()
        End Sub

        Friend Sub LayoutDockControls()
            For Each dc In m_DockControls
                dc.FitStrips()
            Next
        End Sub
    End Class

    ''' <summary>A context menu of links, shown by ShowPopup as a ContextMenuStrip.</summary>
    <ToolboxItem(False)>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private ReadOnly m_ItemLinks As BarItemLinkCollection
        Private ReadOnly m_LinksPersistInfo As LinksInfo
        Private m_Strip As ContextMenuStrip

        Public Event BeforePopup As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event CloseUp As EventHandler

        Public Sub New()
            m_ItemLinks = New BarItemLinkCollection(Me)
            m_LinksPersistInfo = New LinksInfo(m_ItemLinks)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Sub New(ByVal manager As BarManager)
            Me.New()
            Me.Manager = manager
        End Sub

        Public Property Manager As BarManager
        Public Property Name As String = ""
        Public Property Ribbon As Object
        ''' <summary>
        ''' MenuCaption and ShowCaption are ignored in this stub, so no caption header is drawn
        ''' above the popup's items, unlike DevExpress when ShowCaption is True.
        ''' </summary>
        Public Property MenuCaption As String
        Public Property ShowCaption As Boolean

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return m_ItemLinks
            End Get
        End Property

        Public ReadOnly Property LinksPersistInfo As LinksInfo
            Get
                Return m_LinksPersistInfo
            End Get
        End Property

        Public ReadOnly Property Visible As Boolean
            Get
                Return m_Strip IsNot Nothing AndAlso m_Strip.Visible
            End Get
        End Property

        Public Function AddItem(ByVal item As BarItem) As BarItemLink
            Return m_ItemLinks.Add(item)
        End Function

        Public Sub AddItems(ByVal items As BarItem())
            For Each i In items
                m_ItemLinks.Add(i)
            Next
        End Sub

        Public Sub ClearLinks()
            m_ItemLinks.Clear()
        End Sub

        Friend Sub Fill(ByVal items As ToolStripItemCollection)
            Dim e As New CancelEventArgs()
            RaiseEvent BeforePopup(Me, e)
            m_ItemLinks.Fill(items, True)
            RaiseEvent Popup(Me, EventArgs.Empty)
        End Sub

        Public Sub ShowPopup(ByVal screenPoint As Point)
            Dim e As New CancelEventArgs()
            RaiseEvent BeforePopup(Me, e)
            If e.Cancel Then Return
            If m_Strip Is Nothing Then
                m_Strip = New ContextMenuStrip()
                AddHandler m_Strip.Closed, Sub() RaiseEvent CloseUp(Me, EventArgs.Empty)
            End If
            m_ItemLinks.Fill(m_Strip.Items, True)
            If m_Strip.Items.Count = 0 Then Return
            RaiseEvent Popup(Me, EventArgs.Empty)
            m_Strip.Show(screenPoint)
        End Sub

        Public Sub ShowPopup(ByVal manager As BarManager, ByVal screenPoint As Point)
            If manager IsNot Nothing Then Me.Manager = manager
            ShowPopup(screenPoint)
        End Sub

        Public Sub HidePopup()
            If m_Strip IsNot Nothing Then m_Strip.Close()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso m_Strip IsNot Nothing Then m_Strip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

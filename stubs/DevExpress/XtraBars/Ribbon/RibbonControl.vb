' Stand-in for DevExpress.XtraBars.Ribbon (RibbonControl, pages, groups, status bar) (DevExpress WinForms), on System.Windows.Forms tool strips.
Imports System.ComponentModel

Namespace DevExpress.XtraBars.Ribbon

    <Flags()> Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
        SmallWithText = 2
        SmallWithoutText = 4
        All = 7
    End Enum

    Public Enum RibbonMdiMergeStyle
        [Default]
        OnlyWhenMaximized
        Always
        Never
    End Enum

    Public Enum RibbonQuickAccessToolbarLocation
        [Default]
        Above
        Below
        Hidden
    End Enum

    ''' <summary>The bar manager behind a ribbon: holds its items and images.</summary>
    Public Class RibbonBarManager
        Inherits BarManager
        Friend Sub New(ByVal ribbon As RibbonControl)
            Me.Ribbon = ribbon
        End Sub
        Public ReadOnly Property Ribbon As RibbonControl
    End Class

    ''' <summary>
    ''' This stub holds the quick access toolbar's links but never shows them, and ToolbarLocation
    ''' is never read. DevExpress draws these links above or below the ribbon.
    ''' </summary>
    Public Class RibbonQuickAccessToolbar
        Private ReadOnly m_ItemLinks As New BarItemLinkCollection(Me)
        Public Property ShowCustomizeItem As Boolean = True
        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return m_ItemLinks
            End Get
        End Property
    End Class

    ''' <summary>A ribbon group: a run of item links on its page.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class RibbonPageGroup
        Inherits Component

        Private ReadOnly m_ItemLinks As BarItemLinkCollection
        Private m_Visible As Boolean = True
        Private m_Text As String = ""
        Friend Page As RibbonPage

        Public Sub New()
            m_ItemLinks = New BarItemLinkCollection(Me)
            AddHandler m_ItemLinks.Changed, Sub() Changed()
        End Sub

        Public Sub New(ByVal text As String)
            Me.New()
            m_Text = text
        End Sub

        Public Property Name As String = ""
        Public Property AllowMinimize As Boolean = True
        Public Property AllowTextClipping As Boolean = True
        Public Property ShowCaptionButton As Boolean = True
        Public Property ImageIndex As Integer = -1
        Public Property Glyph As Image
        Public Property Tag As Object

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = If(value, "")
                Changed()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return m_ItemLinks
            End Get
        End Property

        Public ReadOnly Property Ribbon As RibbonControl
            Get
                Return If(Page Is Nothing, Nothing, Page.Ribbon)
            End Get
        End Property

        Private Sub Changed()
            If Page IsNot Nothing AndAlso Page.Ribbon IsNot Nothing Then Page.Ribbon.PageChanged(Page)
        End Sub
    End Class

    Public Class RibbonPageGroupCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPageGroup)
        Private ReadOnly m_Page As RibbonPage
        Friend Sub New(ByVal page As RibbonPage)
            m_Page = page
        End Sub
        Public Sub AddRange(ByVal groups As RibbonPageGroup())
            For Each g In groups
                Add(g)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal group As RibbonPageGroup)
            group.Page = m_Page
            MyBase.InsertItem(index, group)
            m_Page.Changed()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Page = Nothing
            MyBase.RemoveItem(index)
            m_Page.Changed()
        End Sub
        Public Function GetGroupByName(ByVal name As String) As RibbonPageGroup
            Return Me.FirstOrDefault(Function(g) g.Name = name)
        End Function
    End Class

    ''' <summary>A ribbon page: a tab of the ribbon holding groups.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class RibbonPage
        Inherits Component

        Private ReadOnly m_Groups As RibbonPageGroupCollection
        Private m_Visible As Boolean = True
        Private m_Text As String = ""
        Friend Ribbon As RibbonControl

        Public Sub New()
            m_Groups = New RibbonPageGroupCollection(Me)
        End Sub

        Public Sub New(ByVal text As String)
            Me.New()
            m_Text = text
        End Sub

        Public Property Name As String = ""
        Public Property ImageIndex As Integer = -1
        Public Property Tag As Object

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = If(value, "")
                If Ribbon IsNot Nothing Then Ribbon.PagesChanged()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                If m_Visible = value Then Return
                m_Visible = value
                If Ribbon IsNot Nothing Then Ribbon.PagesChanged()
            End Set
        End Property

        Public ReadOnly Property Groups As RibbonPageGroupCollection
            Get
                Return m_Groups
            End Get
        End Property

        Friend Sub Changed()
            If Ribbon IsNot Nothing Then Ribbon.PageChanged(Me)
        End Sub
    End Class

    Public Class RibbonPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of RibbonPage)
        Private ReadOnly m_Ribbon As RibbonControl
        Friend Sub New(ByVal ribbon As RibbonControl)
            m_Ribbon = ribbon
        End Sub
        Public Sub AddRange(ByVal pages As RibbonPage())
            For Each p In pages
                Add(p)
            Next
        End Sub
        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal page As RibbonPage)
            page.Ribbon = m_Ribbon
            MyBase.InsertItem(index, page)
            m_Ribbon.PagesChanged()
        End Sub
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Ribbon = Nothing
            MyBase.RemoveItem(index)
            m_Ribbon.PagesChanged()
        End Sub
    End Class

    ''' <summary>A ribbon: a row of page tabs and, under it, the items of the selected page's groups.</summary>
    <ToolboxItem(False)>
    Public Class RibbonControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Manager As RibbonBarManager
        Private ReadOnly m_Pages As RibbonPageCollection
        Private ReadOnly m_Toolbar As New RibbonQuickAccessToolbar()
        ''' <summary>
        ''' This item is not wired to Minimized in this stub, whereas DevExpress uses it to collapse
        ''' and expand the ribbon.
        ''' </summary>
        Private ReadOnly m_ExpandCollapseItem As New BarButtonItem()
        Private ReadOnly m_Tabs As New ToolStrip()
        Private ReadOnly m_Content As New ToolStrip()
        Private m_SelectedPage As RibbonPage
        Private m_Initializing As Boolean
        Private m_Minimized As Boolean

        Public Event SelectedPageChanged As EventHandler
        Public Event SelectedPageChanging As RibbonPageChangingEventHandler
        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
            m_Manager = New RibbonBarManager(Me)
            m_Pages = New RibbonPageCollection(Me)
            AddHandler m_Manager.ItemClick, Sub(s, e) RaiseEvent ItemClick(Me, e)
            Dock = DockStyle.Top
            m_Tabs.GripStyle = ToolStripGripStyle.Hidden
            m_Tabs.Dock = DockStyle.Top
            m_Content.GripStyle = ToolStripGripStyle.Hidden
            m_Content.Dock = DockStyle.Top
            m_Content.ImageScalingSize = New Size(16, 16)
            Controls.Add(m_Content)
            Controls.Add(m_Tabs)
            FitHeight()
        End Sub

        Public ReadOnly Property Manager As RibbonBarManager
            Get
                Return m_Manager
            End Get
        End Property

        Public ReadOnly Property Items As BarItems
            Get
                Return m_Manager.Items
            End Get
        End Property

        Public ReadOnly Property RepositoryItems As List(Of DevExpress.XtraEditors.Repository.RepositoryItem)
            Get
                Return m_Manager.RepositoryItems
            End Get
        End Property

        Public ReadOnly Property Categories As BarManagerCategoryCollection
            Get
                Return m_Manager.Categories
            End Get
        End Property

        Public ReadOnly Property Pages As RibbonPageCollection
            Get
                Return m_Pages
            End Get
        End Property

        Public ReadOnly Property Toolbar As RibbonQuickAccessToolbar
            Get
                Return m_Toolbar
            End Get
        End Property

        Public ReadOnly Property ExpandCollapseItem As BarButtonItem
            Get
                Return m_ExpandCollapseItem
            End Get
        End Property

        Public Property Images As Object
            Get
                Return m_Manager.Images
            End Get
            Set(ByVal value As Object)
                m_Manager.Images = value
            End Set
        End Property

        Public Property LargeImages As Object
            Get
                Return m_Manager.LargeImages
            End Get
            Set(ByVal value As Object)
                m_Manager.LargeImages = value
            End Set
        End Property

        Public Property MaxItemId As Integer
            Get
                Return m_Manager.MaxItemId
            End Get
            Set(ByVal value As Integer)
                m_Manager.MaxItemId = value
            End Set
        End Property

        ''' <summary>
        ''' This stub stores these settings but never acts on them. No child-form ribbon merging
        ''' happens and no application button is drawn, unlike DevExpress.
        ''' </summary>
        Public Property MdiMergeStyle As RibbonMdiMergeStyle
        Public Property ShowToolbarCustomizeItem As Boolean = True
        Public Property ToolbarLocation As RibbonQuickAccessToolbarLocation
        Public Property ToolTipController As Object
        Public Property TransparentEditors As Boolean
        Public Property ShowPageHeadersMode As Object
        Public Property ApplicationButtonDropDownControl As Object
        Public Property StatusBar As RibbonStatusBar

        Public Property Minimized As Boolean
            Get
                Return m_Minimized
            End Get
            Set(ByVal value As Boolean)
                m_Minimized = value
                ' Minimizing here only hides the content strip, and clicking a tab afterwards just
                ' selects the page. DevExpress instead shows the page's groups in a popup over the
                ' form.
                m_Content.Visible = Not value
                FitHeight()
            End Set
        End Property

        Public Property SelectedPage As RibbonPage
            Get
                Return m_SelectedPage
            End Get
            Set(ByVal value As RibbonPage)
                If value Is m_SelectedPage Then Return
                Dim e As New RibbonPageChangingEventArgs(value)
                RaiseEvent SelectedPageChanging(Me, e)
                If e.Cancel Then Return
                m_SelectedPage = value
                BuildTabs()
                BuildContent()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
            PagesChanged()
        End Sub

        Friend Sub PagesChanged()
            If m_Initializing Then Return
            Dim visiblePages = m_Pages.Where(Function(p) p.Visible).ToList()
            If m_SelectedPage Is Nothing OrElse Not visiblePages.Contains(m_SelectedPage) Then
                Dim first As RibbonPage = visiblePages.FirstOrDefault()
                If m_SelectedPage Is Nothing Then
                    ' the first page is selected without a change event, as when the ribbon is first shown
                    m_SelectedPage = first
                Else
                    SelectedPage = first
                    Return
                End If
            End If
            BuildTabs()
            BuildContent()
        End Sub

        Friend Sub PageChanged(ByVal page As RibbonPage)
            If m_Initializing Then Return
            If m_SelectedPage Is Nothing Then
                PagesChanged()
            ElseIf page Is m_SelectedPage Then
                BuildContent()
            End If
        End Sub

        Private Sub BuildTabs()
            m_Tabs.SuspendLayout()
            Dim old = m_Tabs.Items.Cast(Of ToolStripItem)().ToArray()
            m_Tabs.Items.Clear()
            For Each o In old
                o.Dispose()
            Next
            For Each p In m_Pages
                If Not p.Visible Then Continue For
                Dim page As RibbonPage = p
                Dim tab As New ToolStripButton(If(page.Text <> "", page.Text, page.Name))
                tab.Checked = page Is m_SelectedPage
                tab.Font = New Font(tab.Font, If(tab.Checked, FontStyle.Bold, FontStyle.Regular))
                AddHandler tab.Click, Sub() SelectedPage = page
                m_Tabs.Items.Add(tab)
            Next
            m_Tabs.ResumeLayout()
            FitHeight()
        End Sub

        Private Sub BuildContent()
            m_Content.SuspendLayout()
            Dim old = m_Content.Items.Cast(Of ToolStripItem)().ToArray()
            m_Content.Items.Clear()
            For Each o In old
                o.Dispose()
            Next
            If m_SelectedPage IsNot Nothing Then
                For Each g In m_SelectedPage.Groups
                    If Not g.Visible OrElse g.ItemLinks.Count = 0 Then Continue For
                    ' Groups are set apart only by separators in this stub. Group captions, Glyph
                    ' and caption buttons are not drawn, whereas DevExpress labels each group
                    ' beneath its items.
                    If m_Content.Items.Count > 0 Then m_Content.Items.Add(New ToolStripSeparator())
                    For Each v In g.ItemLinks.CreateViews(False)
                        StyleView(v)
                        m_Content.Items.Add(v)
                    Next
                Next
            End If
            m_Content.ResumeLayout()
            FitHeight()
        End Sub

        Private Sub StyleView(ByVal view As ToolStripItem)
            Dim link As BarItemLink = TryCast(view.Tag, BarItemLink)
            If link Is Nothing Then Return
            Dim item As BarItem = link.Item
            If (item.RibbonStyle And RibbonItemStyles.Large) = RibbonItemStyles.Large AndAlso item.RibbonStyle <> RibbonItemStyles.All Then
                Dim large As Image = item.LargeGlyph
                If large Is Nothing Then large = BarItem.ImageAt(LargeImages, item.LargeImageIndex)
                If large IsNot Nothing Then
                    view.Image = large
                    view.ImageScaling = ToolStripItemImageScaling.None
                End If
                view.TextImageRelation = TextImageRelation.ImageAboveText
            End If
            If view.Image IsNot Nothing AndAlso view.Text <> "" AndAlso TypeOf view IsNot ToolStripMenuItem Then
                view.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
        End Sub

        Private Sub FitHeight()
            Dim h As Integer = m_Tabs.PreferredSize.Height
            If m_Content.Visible Then h += m_Content.PreferredSize.Height
            Height = h
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            FitHeight()
        End Sub
    End Class

    Public Delegate Sub RibbonPageChangingEventHandler(ByVal sender As Object, ByVal e As RibbonPageChangingEventArgs)

    Public Class RibbonPageChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(ByVal page As RibbonPage)
            Me.Page = page
        End Sub
        Public ReadOnly Property Page As RibbonPage
    End Class

    ''' <summary>The ribbon's status bar: its links on a StatusStrip at the bottom.</summary>
    <ToolboxItem(False)>
    Public Class RibbonStatusBar
        Inherits Control

        Private ReadOnly m_ItemLinks As BarItemLinkCollection
        Private ReadOnly m_Strip As New StatusStrip()

        Public Sub New()
            m_ItemLinks = New BarItemLinkCollection(Me)
            AddHandler m_ItemLinks.Changed, Sub()
                                                m_ItemLinks.Fill(m_Strip.Items, False)
                                                Height = m_Strip.PreferredSize.Height
                                            End Sub
            m_Strip.SizingGrip = False
            m_Strip.Dock = DockStyle.Fill
            Controls.Add(m_Strip)
            Dock = DockStyle.Bottom
            Height = m_Strip.PreferredSize.Height
        End Sub

        Public Property Ribbon As RibbonControl

        Public ReadOnly Property ItemLinks As BarItemLinkCollection
            Get
                Return m_ItemLinks
            End Get
        End Property
    End Class

End Namespace

' Stand-in for DevExpress.XtraBars bar items and links (DevExpress WinForms), on System.Windows.Forms tool strips.
Imports System.ComponentModel

Namespace DevExpress.XtraBars

    ''' <summary>
    ''' Shows bar items as System.Windows.Forms tool strip items. Adding a BarItem to a
    ''' BarItemLinkCollection wraps it in a BarItemLink, records the link in the item's Links and
    ''' raises Changed. Fill and CreateViews then ask each item for one ToolStripItem per link: a
    ''' separator goes before a link that begins a group after earlier items, and a BarButtonGroup
    ''' is flattened outside menus. Setters that call UpdateViews re-apply caption, hint, image,
    ''' enabled and visible state to every existing view, while removing a link or disposing its
    ''' item disposes those views. A click on a view goes through OnClick, which ignores disabled
    ''' items, sets or clears Down for check buttons and raises ItemClick.
    ''' </summary>
    Public Delegate Sub ItemClickEventHandler(ByVal sender As Object, ByVal e As ItemClickEventArgs)

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Private ReadOnly m_Item As BarItem
        Private ReadOnly m_Link As BarItemLink
        Public Sub New(ByVal item As BarItem, ByVal link As BarItemLink)
            m_Item = item
            m_Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
            Get
                Return m_Item
            End Get
        End Property
        Public ReadOnly Property Link As BarItemLink
            Get
                Return m_Link
            End Get
        End Property
    End Class

    Public Enum BarItemVisibility
        Always
        Never
        OnlyInCustomizing
        OnlyInRuntime
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Enum BarButtonStyle
        [Default]
        Check
        DropDown
        CheckDropDown
    End Enum

    <Flags()> Public Enum BarLinkUserDefines
        None = 0
        Caption = 1
        Glyph = 2
        PaintStyle = 4
        Width = 8
    End Enum

    Public Enum BarItemLinkAlignment
        [Default]
        Left
        Right
    End Enum

    Public Enum BarStaticItemSize
        None
        Content
        Spring
    End Enum

    Public Class BarItemImageOptions
        Friend Owner As BarItem
        Private m_Image As Image
        Private m_ImageIndex As Integer = -1
        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(ByVal value As Image)
                m_Image = value
                If Owner IsNot Nothing Then Owner.UpdateViews()
            End Set
        End Property
        Public Property LargeImage As Image
        Public Property ImageIndex As Integer
            Get
                Return m_ImageIndex
            End Get
            Set(ByVal value As Integer)
                m_ImageIndex = value
                If Owner IsNot Nothing Then Owner.UpdateViews()
            End Set
        End Property
        Public Property LargeImageIndex As Integer = -1
    End Class

    ''' <summary>A bar item: shown by every link to it as a tool strip item; a click raises ItemClick.</summary>
    <DesignTimeVisible(False), ToolboxItem(False)>
    Public Class BarItem
        Inherits Component

        Private m_Caption As String = ""
        Private m_Enabled As Boolean = True
        Private m_Visibility As BarItemVisibility = BarItemVisibility.Always
        Private m_PaintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard
        Private m_Hint As String = ""
        Private ReadOnly m_ImageOptions As New BarItemImageOptions()
        Friend ReadOnly Links As New List(Of BarItemLink)

        Public Event ItemClick As ItemClickEventHandler

        Public Sub New()
            m_ImageOptions.Owner = Me
        End Sub

        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property Tag As Object
        Public Property CategoryGuid As Guid
        Public Property Description As String
        Public Property Manager As BarManager
        Public Property RibbonStyle As Ribbon.RibbonItemStyles = Ribbon.RibbonItemStyles.All
        Public Property CausesValidation As Boolean

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(ByVal value As String)
                m_Caption = If(value, "")
                UpdateViews()
            End Set
        End Property

        Public Property Hint As String
            Get
                Return m_Hint
            End Get
            Set(ByVal value As String)
                m_Hint = If(value, "")
                UpdateViews()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
                UpdateViews()
            End Set
        End Property

        Public Property Visibility As BarItemVisibility
            Get
                Return m_Visibility
            End Get
            Set(ByVal value As BarItemVisibility)
                m_Visibility = value
                UpdateViews()
            End Set
        End Property

        Public Property PaintStyle As BarItemPaintStyle
            Get
                Return m_PaintStyle
            End Get
            Set(ByVal value As BarItemPaintStyle)
                m_PaintStyle = value
                UpdateViews()
            End Set
        End Property

        Public ReadOnly Property ImageOptions As BarItemImageOptions
            Get
                Return m_ImageOptions
            End Get
        End Property

        Public Property Glyph As Image
            Get
                Return m_ImageOptions.Image
            End Get
            Set(ByVal value As Image)
                m_ImageOptions.Image = value
            End Set
        End Property

        Public Property LargeGlyph As Image
            Get
                Return m_ImageOptions.LargeImage
            End Get
            Set(ByVal value As Image)
                m_ImageOptions.LargeImage = value
            End Set
        End Property

        Public Property ImageIndex As Integer
            Get
                Return m_ImageOptions.ImageIndex
            End Get
            Set(ByVal value As Integer)
                m_ImageOptions.ImageIndex = value
            End Set
        End Property

        Public Property LargeImageIndex As Integer
            Get
                Return m_ImageOptions.LargeImageIndex
            End Get
            Set(ByVal value As Integer)
                m_ImageOptions.LargeImageIndex = value
            End Set
        End Property

        ''' <summary>The image list of the manager or ribbon that holds this item (ImageList or ImageCollection).</summary>
        Friend Overridable Function ImagesSource() As Object
            If Manager IsNot Nothing Then Return Manager.Images
            Return Nothing
        End Function

        Friend Function CurrentImage() As Image
            If m_ImageOptions.Image IsNot Nothing Then Return m_ImageOptions.Image
            If m_ImageOptions.LargeImage IsNot Nothing Then Return m_ImageOptions.LargeImage
            If m_ImageOptions.ImageIndex >= 0 Then Return ImageAt(ImagesSource(), m_ImageOptions.ImageIndex)
            Return Nothing
        End Function

        Friend Shared Function ImageAt(ByVal images As Object, ByVal index As Integer) As Image
            If images Is Nothing OrElse index < 0 Then Return Nothing
            Try
                Dim list As ImageList = TryCast(images, ImageList)
                If list IsNot Nothing Then Return If(index < list.Images.Count, list.Images(index), Nothing)
                Dim col As Object = images.Images
                If index < col.Count Then Return CType(col(index), Image)
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Public Sub PerformClick()
            OnClick(Nothing)
        End Sub

        Protected Friend Overridable Sub OnClick(ByVal link As BarItemLink)
            If Not m_Enabled Then Return
            Dim e As New ItemClickEventArgs(Me, link)
            RaiseEvent ItemClick(Me, e)
            If Manager IsNot Nothing Then Manager.RaiseItemClick(e)
        End Sub

        ' ---- views: one tool strip item for every shown link ----

        Friend Overridable Function CreateView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            Dim view As ToolStripItem
            If inMenu Then view = New ToolStripMenuItem() Else view = New ToolStripButton()
            AddHandler view.Click, Sub() OnClick(link)
            Return view
        End Function

        Friend Function GetView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            Dim view As ToolStripItem = CreateView(link, inMenu)
            view.Tag = link
            link.Views.Add(view)
            AddHandler view.Disposed, Sub() link.Views.Remove(view)
            ApplyView(link, view)
            Return view
        End Function

        Friend Overridable Sub ApplyView(ByVal link As BarItemLink, ByVal view As ToolStripItem)
            view.Text = m_Caption
            ' A sub-menu with an empty hint shows no tooltip (it would lie over its drop-down).
            view.AutoToolTip = False
            view.ToolTipText = If(m_Hint <> "" OrElse TypeOf view Is ToolStripDropDownItem, m_Hint, m_Caption)
            view.Image = CurrentImage()
            view.Enabled = m_Enabled
            view.Visible = IsShown AndAlso link.Visible
            If TypeOf view Is ToolStripMenuItem Then
                view.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            ElseIf m_PaintStyle = BarItemPaintStyle.Standard OrElse m_PaintStyle = BarItemPaintStyle.CaptionInMenu Then
                view.DisplayStyle = If(view.Image IsNot Nothing, ToolStripItemDisplayStyle.Image, ToolStripItemDisplayStyle.Text)
            Else
                view.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText
            End If
            If link.Alignment = BarItemLinkAlignment.Right Then view.Alignment = ToolStripItemAlignment.Right
        End Sub

        Friend ReadOnly Property IsShown As Boolean
            Get
                Return m_Visibility <> BarItemVisibility.Never AndAlso m_Visibility <> BarItemVisibility.OnlyInCustomizing
            End Get
        End Property

        Protected Friend Sub UpdateViews()
            For Each link In Links.ToArray()
                For Each v In link.Views.ToArray()
                    ApplyView(link, v)
                Next
            Next
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then RemoveLinks()
            MyBase.Dispose(disposing)
        End Sub

        Friend Sub RemoveLinks()
            For Each link In Links.ToArray()
                If link.Owner IsNot Nothing Then link.Owner.Remove(link)
            Next
        End Sub
    End Class

    ''' <summary>Common part of BarButtonItem and BarCheckItem: the Down (checked) state.</summary>
    Public Class BarBaseButtonItem
        Inherits BarItem

        Private m_Down As Boolean
        Public Event DownChanged As ItemClickEventHandler

        Public Property ButtonStyle As BarButtonStyle = BarButtonStyle.Default
        Public Property GroupIndex As Integer
        Public Property AllowAllUp As Boolean = True
        Public Property ActAsDropDown As Boolean
        Public Property DropDownControl As Object
        Public Property DropDownEnabled As Boolean = True

        Protected Overridable ReadOnly Property IsCheckButton As Boolean
            Get
                Return ButtonStyle = BarButtonStyle.Check OrElse ButtonStyle = BarButtonStyle.CheckDropDown
            End Get
        End Property

        Public Property Down As Boolean
            Get
                Return m_Down
            End Get
            Set(ByVal value As Boolean)
                If m_Down = value Then Return
                m_Down = value
                If value AndAlso GroupIndex <> 0 AndAlso Manager IsNot Nothing Then
                    For Each other In Manager.Items.OfType(Of BarBaseButtonItem)()
                        If other IsNot Me AndAlso other.GroupIndex = GroupIndex Then other.Down = False
                    Next
                End If
                UpdateViews()
                OnDownChanged(New ItemClickEventArgs(Me, Nothing))
            End Set
        End Property

        Protected Overridable Sub OnDownChanged(ByVal e As ItemClickEventArgs)
            RaiseEvent DownChanged(Me, e)
        End Sub

        Protected Friend Overrides Sub OnClick(ByVal link As BarItemLink)
            If Not Enabled Then Return
            If IsCheckButton Then
                If Not m_Down Then
                    Down = True
                ElseIf GroupIndex = 0 OrElse AllowAllUp Then
                    Down = False
                End If
            End If
            MyBase.OnClick(link)
        End Sub

        Friend Overrides Function CreateView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            Dim popup As PopupMenu = TryCast(DropDownControl, PopupMenu)
            If popup Is Nothing OrElse inMenu Then Return MyBase.CreateView(link, inMenu)
            Dim split As New ToolStripSplitButton()
            AddHandler split.ButtonClick, Sub() OnClick(link)
            AddHandler split.DropDownOpening, Sub() popup.Fill(split.DropDownItems)
            split.DropDownItems.Add(New ToolStripMenuItem(""))
            Return split
        End Function

        Friend Overrides Sub ApplyView(ByVal link As BarItemLink, ByVal view As ToolStripItem)
            MyBase.ApplyView(link, view)
            Dim b As ToolStripButton = TryCast(view, ToolStripButton)
            If b IsNot Nothing Then b.Checked = m_Down
            Dim m As ToolStripMenuItem = TryCast(view, ToolStripMenuItem)
            If m IsNot Nothing Then m.Checked = m_Down
        End Sub
    End Class

    Public Class BarButtonItem
        Inherits BarBaseButtonItem

        Public Property Alignment As BarItemLinkAlignment
        Public Sub New()
        End Sub
        Public Sub New(ByVal manager As BarManager, ByVal caption As String)
            Me.Caption = caption
            If manager IsNot Nothing Then manager.Items.Add(Me)
        End Sub
    End Class

    Public Class BarCheckItem
        Inherits BarBaseButtonItem

        Public Event CheckedChanged As ItemClickEventHandler

        Protected Overrides ReadOnly Property IsCheckButton As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property Checked As Boolean
            Get
                Return Down
            End Get
            Set(ByVal value As Boolean)
                Down = value
            End Set
        End Property

        Public Property BindableChecked As Boolean
            Get
                Return Down
            End Get
            Set(ByVal value As Boolean)
                Down = value
            End Set
        End Property

        Public Property CheckBoxVisibility As Object

        Protected Overrides Sub OnDownChanged(ByVal e As ItemClickEventArgs)
            MyBase.OnDownChanged(e)
            RaiseEvent CheckedChanged(Me, e)
        End Sub
    End Class

    Public Class BarStaticItem
        Inherits BarItem
        Public Property TextAlignment As StringAlignment = StringAlignment.Near
        Public Property AutoSize As BarStaticItemSize = BarStaticItemSize.Content
        Public Property Width As Integer
        Public Property LeftIndent As Integer
        Public Property RightIndent As Integer
        Public Property Alignment As BarItemLinkAlignment

        Friend Overrides Function CreateView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            If inMenu Then Return MyBase.CreateView(link, inMenu)
            Dim label As New ToolStripLabel()
            AddHandler label.Click, Sub() OnClick(link)
            Return label
        End Function

        Friend Overrides Sub ApplyView(ByVal link As BarItemLink, ByVal view As ToolStripItem)
            MyBase.ApplyView(link, view)
            If Alignment = BarItemLinkAlignment.Right Then view.Alignment = ToolStripItemAlignment.Right
        End Sub
    End Class

    ''' <summary>An item holding links: shown as a drop-down of its links.</summary>
    Public Class BarLinkContainerItem
        Inherits BarItem
        Private ReadOnly m_ItemLinks As BarItemLinkCollection
        Private ReadOnly m_LinksPersistInfo As LinksInfo

        Public Event Popup As EventHandler
        Public Event GetItemData As EventHandler

        Public Sub New()
            m_ItemLinks = New BarItemLinkCollection(Me)
            m_LinksPersistInfo = New LinksInfo(m_ItemLinks)
            AddHandler m_ItemLinks.Changed, AddressOf OnLinksChanged
        End Sub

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

        Public Function AddItem(ByVal item As BarItem) As BarItemLink
            Return m_ItemLinks.Add(item)
        End Function

        Public Sub AddItems(ByVal items As BarItem())
            For Each i In items
                m_ItemLinks.Add(i)
            Next
        End Sub

        Friend Overrides Function CreateView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            Dim drop As ToolStripDropDownItem
            If inMenu Then drop = New ToolStripMenuItem() Else drop = New ToolStripDropDownButton()
            AddHandler drop.DropDownOpening, Sub()
                                                 RaiseEvent GetItemData(Me, EventArgs.Empty)
                                                 RaiseEvent Popup(Me, EventArgs.Empty)
                                             End Sub
            m_ItemLinks.Fill(drop.DropDownItems, True)
            Return drop
        End Function

        Private Sub OnLinksChanged(ByVal sender As Object, ByVal e As EventArgs)
            For Each link In Links
                For Each v In link.Views.OfType(Of ToolStripDropDownItem)()
                    m_ItemLinks.Fill(v.DropDownItems, True)
                Next
            Next
        End Sub
    End Class

    Public Class BarSubItem
        Inherits BarLinkContainerItem
        Public Property MenuDrawMode As Object
    End Class

    ''' <summary>A ribbon group of buttons: its links are shown in a row.</summary>
    Public Class BarButtonGroup
        Inherits BarLinkContainerItem
    End Class

    Public Class BarItemLink
        Friend Owner As BarItemLinkCollection
        Friend ReadOnly Views As New List(Of ToolStripItem)
        Private ReadOnly m_Item As BarItem
        Private m_Visible As Boolean = True

        Friend Sub New(ByVal item As BarItem)
            m_Item = item
        End Sub

        Public ReadOnly Property Item As BarItem
            Get
                Return m_Item
            End Get
        End Property

        Public Property BeginGroup As Boolean
        Public Property Alignment As BarItemLinkAlignment
        Public Property UserPaintStyle As BarItemPaintStyle

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
                For Each v In Views
                    m_Item.ApplyView(Me, v)
                Next
            End Set
        End Property

        ''' <summary>
        ''' Setting a link's Caption here renames the item itself, so every link to that item
        ''' changes; in DevExpress it sets a caption for this link only and leaves the item's
        ''' Caption as it was.
        ''' </summary>
        Public Property Caption As String
            Get
                Return m_Item.Caption
            End Get
            Set(ByVal value As String)
                m_Item.Caption = value
            End Set
        End Property
    End Class

    Public Class BarItemLinkCollection
        Inherits System.Collections.ObjectModel.Collection(Of BarItemLink)

        Friend ReadOnly OwnerObject As Object
        Friend Event Changed As EventHandler

        Friend Sub New(ByVal owner As Object)
            OwnerObject = owner
        End Sub

        Public Overloads Function Add(ByVal item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function

        Public Overloads Function Add(ByVal item As BarItem, ByVal beginGroup As Boolean) As BarItemLink
            Dim link As New BarItemLink(item)
            link.BeginGroup = beginGroup
            MyBase.Add(link)
            Return link
        End Function

        Public Overloads Sub Remove(ByVal item As BarItem)
            For Each link In Me.Where(Function(l) l.Item Is item).ToArray()
                Remove(link)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal link As BarItemLink)
            link.Owner = Me
            link.Item.Links.Add(link)
            MyBase.InsertItem(index, link)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim link As BarItemLink = Me(index)
            Detach(link)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each link In Me.ToArray()
                Detach(link)
            Next
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal link As BarItemLink)
            Detach(Me(index))
            link.Owner = Me
            link.Item.Links.Add(link)
            MyBase.SetItem(index, link)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Private Shared Sub Detach(ByVal link As BarItemLink)
            link.Owner = Nothing
            link.Item.Links.Remove(link)
            For Each v In link.Views.ToArray()
                v.Dispose()
            Next
        End Sub

        ''' <summary>Puts a tool strip item for every link into items, in place of what was there.</summary>
        Friend Sub Fill(ByVal items As ToolStripItemCollection, ByVal inMenu As Boolean)
            Dim old = items.Cast(Of ToolStripItem)().ToArray()
            items.Clear()
            For Each v In old
                v.Dispose()
            Next
            items.AddRange(CreateViews(inMenu).ToArray())
        End Sub

        ''' <summary>A tool strip item for every link, with separators where a group begins.</summary>
        Friend Function CreateViews(ByVal inMenu As Boolean) As List(Of ToolStripItem)
            Dim views As New List(Of ToolStripItem)
            For Each link In Me
                If link.BeginGroup AndAlso views.Count > 0 Then views.Add(New ToolStripSeparator())
                Dim group As BarButtonGroup = TryCast(link.Item, BarButtonGroup)
                If group IsNot Nothing AndAlso Not inMenu Then
                    For Each inner In group.ItemLinks
                        views.Add(inner.Item.GetView(inner, False))
                    Next
                Else
                    views.Add(link.Item.GetView(link, inMenu))
                End If
            Next
            Return views
        End Function
    End Class

    ''' <summary>The designer's list of links; each entry becomes a link at once.</summary>
    Public Class LinkPersistInfo
        Public Sub New(ByVal item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(ByVal item As BarItem, ByVal beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        ''' <summary>
        ''' The userDefine argument is ignored by both constructors that take it; DevExpress's
        ''' LinkPersistInfo keeps it in its UserDefine property.
        ''' </summary>
        Public Sub New(ByVal userDefine As BarLinkUserDefines, ByVal item As BarItem, ByVal paintStyle As BarItemPaintStyle)
            Me.Item = item
            Me.PaintStyle = paintStyle
        End Sub
        Public Sub New(ByVal userDefine As BarLinkUserDefines, ByVal visible As Boolean, ByVal item As BarItem, ByVal beginGroup As Boolean)
            Me.Item = item
            Me.Visible = visible
            Me.BeginGroup = beginGroup
        End Sub
        Public Property Item As BarItem
        Public Property BeginGroup As Boolean
        Public Property Visible As Boolean = True
        Public Property PaintStyle As BarItemPaintStyle
    End Class

    Public Class LinksInfo
        Inherits List(Of LinkPersistInfo)
        Private ReadOnly m_Links As BarItemLinkCollection
        Friend Sub New(ByVal links As BarItemLinkCollection)
            m_Links = links
        End Sub
        Public Overloads Sub AddRange(ByVal infos As LinkPersistInfo())
            MyBase.AddRange(infos)
            For Each info In infos
                If info.Item Is Nothing Then Continue For
                Dim link = m_Links.Add(info.Item, info.BeginGroup)
                If Not info.Visible Then link.Visible = False
            Next
        End Sub
    End Class

End Namespace

Namespace DevExpress.XtraBars

    ''' <summary>An editor on a bar: each link shows an editor made from Edit; EditValue is shared by them.</summary>
    Public Class BarEditItem
        Inherits BarItem

        Private m_EditValue As Object
        Private m_Edit As DevExpress.XtraEditors.Repository.RepositoryItem
        Private m_Syncing As Boolean

        Public Event EditValueChanged As EventHandler
        ''' <summary>
        ''' Nothing in this stub raises ShowingEditor, ShownEditor or HiddenEditor, so a handler can
        ''' never cancel an editor; DevExpress raises them as the in-place editor is shown and
        ''' hidden.
        ''' </summary>
        Public Event ShowingEditor As ItemCancelEventHandler
        Public Event ShownEditor As ItemClickEventHandler
        Public Event HiddenEditor As ItemClickEventHandler

        Public Property EditWidth As Integer = 100
        Public Property Width As Integer
        Public Property EditHeight As Integer = -1

        Public Property Edit As DevExpress.XtraEditors.Repository.RepositoryItem
            Get
                Return m_Edit
            End Get
            Set(ByVal value As DevExpress.XtraEditors.Repository.RepositoryItem)
                m_Edit = value
                For Each link In Links.ToArray()
                    If link.Owner IsNot Nothing Then
                        For Each v In link.Views.ToArray()
                            v.Dispose()
                        Next
                    End If
                Next
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return m_EditValue
            End Get
            Set(ByVal value As Object)
                If Object.Equals(m_EditValue, value) Then Return
                m_EditValue = value
                UpdateViews()
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Overrides Function CreateView(ByVal link As BarItemLink, ByVal inMenu As Boolean) As ToolStripItem
            If m_Edit Is Nothing Then Return MyBase.CreateView(link, inMenu)
            Dim editor As DevExpress.XtraEditors.BaseEdit = m_Edit.CreateEditor()
            editor.Width = If(Width > 0, Width, EditWidth)
            editor.EditValue = m_EditValue
            AddHandler editor.EditValueChanged, Sub()
                                                    If m_Syncing Then Return
                                                    EditValue = editor.EditValue
                                                End Sub
            Return New ToolStripControlHost(editor) With {.AutoSize = False, .Width = editor.Width}
        End Function

        Friend Overrides Sub ApplyView(ByVal link As BarItemLink, ByVal view As ToolStripItem)
            Dim host As ToolStripControlHost = TryCast(view, ToolStripControlHost)
            If host Is Nothing Then
                MyBase.ApplyView(link, view)
                Return
            End If
            host.ToolTipText = Hint
            host.Enabled = Enabled
            host.Visible = IsShown AndAlso link.Visible
            Dim editor As DevExpress.XtraEditors.BaseEdit = TryCast(host.Control, DevExpress.XtraEditors.BaseEdit)
            If editor IsNot Nothing AndAlso Not Object.Equals(editor.EditValue, m_EditValue) Then
                m_Syncing = True
                Try
                    editor.EditValue = m_EditValue
                Finally
                    m_Syncing = False
                End Try
            End If
        End Sub
    End Class

    Public Class ItemCancelEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public Sub New(ByVal item As BarItem, ByVal link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class
    Public Delegate Sub ItemCancelEventHandler(ByVal sender As Object, ByVal e As ItemCancelEventArgs)

End Namespace

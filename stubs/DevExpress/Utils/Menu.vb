' Stand-in for DevExpress.Utils.Menu (DXMenuItem, DXSubMenuItem, DXPopupMenu...), shown as a System.Windows.Forms.ContextMenuStrip.
Namespace DevExpress.Utils.Menu

    Public Enum DXMenuItemPriority
        Low
        Normal
        High
    End Enum

    Public Class DXMenuItem
        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub

        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            If click IsNot Nothing Then AddHandler Me.Click, click
        End Sub

        Public Sub New(caption As String, click As EventHandler, image As Image)
            Me.New(caption, click)
            Me.Image = image
        End Sub

        Public Property Caption As String = ""
        Public Property Image As Image
        Public Property Tag As Object
        Public Property BeginGroup As Boolean
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True

        Public Event Click As EventHandler

        Public Overridable Sub OnClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend Overridable Function CreateToolStripItem() As ToolStripItem
            Dim item As New ToolStripMenuItem(Caption, Image) With {.Enabled = Enabled}
            AddHandler item.Click, Sub() OnClick()
            Return item
        End Function
    End Class

    ''' A separator before the items that follow it.
    Public Class DXMenuItemBeginGroup
        Inherits DXMenuItem

        Public Sub New()
            BeginGroup = True
            Visible = False
        End Sub
    End Class

    Public Class DXMenuCheckItem
        Inherits DXMenuItem

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        Public Sub New(caption As String, check As Boolean)
            MyBase.New(caption)
            Checked = check
        End Sub

        Public Property Checked As Boolean
        Public Event CheckedChanged As EventHandler

        Public Overrides Sub OnClick()
            Checked = Not Checked
            RaiseEvent CheckedChanged(Me, EventArgs.Empty)
            MyBase.OnClick()
        End Sub

        Friend Overrides Function CreateToolStripItem() As ToolStripItem
            Dim item = DirectCast(MyBase.CreateToolStripItem(), ToolStripMenuItem)
            item.Checked = Checked
            Return item
        End Function
    End Class

    Public Class DXMenuItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of DXMenuItem)
    End Class

    Public Class DXSubMenuItem
        Inherits DXMenuItem

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        Public ReadOnly Property Items As New DXMenuItemCollection()

        Public Event BeforePopup As EventHandler

        ''' <summary>
        ''' Only ShowPopup raises this, so a nested DXSubMenuItem never gets BeforePopup here and
        ''' its items are built together with the parent menu, unlike DevExpress, which raises
        ''' BeforePopup as each submenu opens.
        ''' </summary>
        Friend Sub OnBeforePopup()
            RaiseEvent BeforePopup(Me, EventArgs.Empty)
        End Sub

        Friend Sub FillToolStrip(target As ToolStripItemCollection)
            Dim pendingGroup = False
            For Each mi In Items
                If mi.BeginGroup AndAlso target.Count > 0 Then pendingGroup = True
                If Not mi.Visible Then Continue For
                If pendingGroup Then target.Add(New ToolStripSeparator())
                pendingGroup = False
                target.Add(mi.CreateToolStripItem())
            Next
        End Sub

        Friend Overrides Function CreateToolStripItem() As ToolStripItem
            Dim item = DirectCast(MyBase.CreateToolStripItem(), ToolStripMenuItem)
            FillToolStrip(item.DropDownItems)
            Return item
        End Function
    End Class

    Public Class DXPopupMenu
        Inherits DXSubMenuItem

        Public Sub New()
        End Sub

        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        ''' Shows the menu at a point of a control (used by the stand-in controls that own a popup menu).
        Friend Sub ShowPopup(control As Control, pos As Point)
            OnBeforePopup()
            Dim strip As New ContextMenuStrip()
            FillToolStrip(strip.Items)
            If strip.Items.Count = 0 Then
                strip.Dispose()
                Return
            End If
            strip.Show(control, pos)
            If s_Shown IsNot Nothing Then s_Shown.Dispose()
            s_Shown = strip
        End Sub

        ' The menu shown last. Mono's message loop still holds a menu after it closes (one freed as it closed ended the
        ' program), so each is freed when the next one has taken its place.
        Private Shared s_Shown As ContextMenuStrip
    End Class

End Namespace

' Stand-in for DevExpress.XtraBars.Docking (DockManager, DockPanel, ControlContainer, AutoHideContainer) (DevExpress WinForms), on docked System.Windows.Forms panels.
Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Linq

Namespace DevExpress.XtraBars.Docking

    Public Enum DockingStyle
        Float
        Top
        Bottom
        Left
        Right
        Fill
    End Enum

    Public Enum DockVisibility
        Visible
        Hidden
        AutoHide
    End Enum

    Public Class DockPanelEventArgs
        Inherits EventArgs
        Public Sub New(ByVal panel As DockPanel)
            Me.Panel = panel
        End Sub
        Public ReadOnly Property Panel As DockPanel
    End Class

    Public Class DockPanelCancelEventArgs
        Inherits DockPanelEventArgs
        Public Sub New(ByVal panel As DockPanel)
            MyBase.New(panel)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class DockingEventArgs
        Inherits DockPanelCancelEventArgs
        Public Sub New(ByVal panel As DockPanel, ByVal dock As DockingStyle)
            MyBase.New(panel)
            Me.Dock = dock
        End Sub
        Public ReadOnly Property Dock As DockingStyle
    End Class

    Public Class EndDockingEventArgs
        Inherits DockPanelEventArgs
        Public Sub New(ByVal panel As DockPanel, ByVal canceled As Boolean)
            MyBase.New(panel)
            Me.Canceled = canceled
        End Sub
        Public ReadOnly Property Canceled As Boolean
    End Class

    Public Class EndSizingEventArgs
        Inherits DockPanelEventArgs
        Public Sub New(ByVal panel As DockPanel, ByVal canceled As Boolean)
            MyBase.New(panel)
            Me.Canceled = canceled
        End Sub
        Public ReadOnly Property Canceled As Boolean
    End Class

    Public Delegate Sub DockPanelEventHandler(ByVal sender As Object, ByVal e As DockPanelEventArgs)
    Public Delegate Sub DockPanelCancelEventHandler(ByVal sender As Object, ByVal e As DockPanelCancelEventArgs)
    Public Delegate Sub DockingEventHandler(ByVal sender As Object, ByVal e As DockingEventArgs)
    Public Delegate Sub EndDockingEventHandler(ByVal sender As Object, ByVal e As EndDockingEventArgs)
    Public Delegate Sub EndSizingEventHandler(ByVal sender As Object, ByVal e As EndSizingEventArgs)

    ''' <summary>
    ''' This stub stores every option here but never reads any of them. Captions draw no close,
    ''' maximize or auto-hide buttons, and panels cannot be floated or redocked by dragging.
    ''' DevExpress, by contrast, applies these settings to the caption buttons and to docking.
    ''' </summary>
    Public Class DockPanelOptions
        Public Property AllowFloating As Boolean = True
        Public Property FloatOnDblClick As Boolean = True
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowMaximizeButton As Boolean = True
        Public Property ShowAutoHideButton As Boolean = True
        Public Property AllowDockAsTabbedDocument As Boolean = True
        Public Property AllowDockFill As Boolean = True
        Public Property AllowDockTop As Boolean = True
        Public Property AllowDockBottom As Boolean = True
        Public Property AllowDockLeft As Boolean = True
        Public Property AllowDockRight As Boolean = True
    End Class

    Public Class DockPanelAppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseForeColor As Boolean
    End Class

    Public Class DockPanelAppearance
        Private ReadOnly m_Panel As DockPanel
        Private ReadOnly m_Options As New DockPanelAppearanceOptions()
        Friend Sub New(ByVal panel As DockPanel)
            m_Panel = panel
        End Sub
        Public Property BackColor As Color
            Get
                Return m_Panel.BackColor
            End Get
            Set(ByVal value As Color)
                If Not value.IsEmpty Then m_Panel.BackColor = value
            End Set
        End Property
        Public ReadOnly Property Options As DockPanelAppearanceOptions
            Get
                Return m_Options
            End Get
        End Property
    End Class

    ''' <summary>The client area of a dock panel; holds the panel's controls.</summary>
    <ToolboxItem(False)>
    Public Class ControlContainer
        Inherits Panel
        Public Sub New()
            Dock = DockStyle.Fill
        End Sub
    End Class

    ''' <summary>The strip along a form's edge that holds auto-hidden panels as their captions.</summary>
    <ToolboxItem(False)>
    Public Class AutoHideContainer
        Inherits Panel

        Public Sub New()
            Dock = DockStyle.Bottom
            Height = DockPanel.CaptionHeight
        End Sub

        Friend Sub FitPanels()
            Dim panels = Controls.OfType(Of DockPanel)().Where(Function(p) p.Visibility = DockVisibility.AutoHide).ToList()
            Dim size As Integer = 0
            For Each p In panels
                Dim h As Integer = If(p.Collapsed, DockPanel.CaptionHeight, Math.Max(p.OriginalSize.Height, 120))
                If Dock = DockStyle.Left OrElse Dock = DockStyle.Right Then
                    p.SetBaseDock(DockStyle.Top)
                Else
                    p.SetBaseDock(DockStyle.Bottom)
                    p.Height = h
                End If
                size += h
            Next
            If Dock = DockStyle.Left OrElse Dock = DockStyle.Right Then
                Width = If(panels.Count = 0, 0, If(panels.All(Function(p) p.Collapsed), DockPanel.CaptionHeight, panels.Max(Function(p) Math.Max(p.OriginalSize.Width, 120))))
            Else
                Height = size
            End If
            Visible = panels.Count > 0
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            Dim p As DockPanel = TryCast(e.Control, DockPanel)
            If p IsNot Nothing Then
                p.SetCollapsed(True)
                FitPanels()
            End If
        End Sub
    End Class

    Public Class AutoHideContainerCollection
        Inherits List(Of AutoHideContainer)
        Public Overloads Sub AddRange(ByVal containers As AutoHideContainer())
            MyBase.AddRange(containers)
        End Sub
    End Class

    ''' <summary>A dock panel: a docked panel with a caption; panels docked Fill inside another share its space.</summary>
    <ToolboxItem(False)>
    Public Class DockPanel
        Inherits Panel

        Friend Const CaptionHeight As Integer = 20

        Private ReadOnly m_Options As New DockPanelOptions()
        Private ReadOnly m_Appearance As DockPanelAppearance
        Private m_Dock As DockingStyle = DockingStyle.Float
        Private m_Visibility As DockVisibility = DockVisibility.Visible
        Private m_OriginalSize As Size
        Private m_Collapsed As Boolean
        Friend Manager As DockManager

        Public Event ClosingPanel As DockPanelCancelEventHandler
        Public Event ClosedPanel As DockPanelEventHandler
        Public Event VisibilityChanged As EventHandler

        Public Sub New()
            m_Appearance = New DockPanelAppearance(Me)
            Padding = New Padding(0, CaptionHeight, 0, 0)
            SetStyle(ControlStyles.ResizeRedraw, True)
        End Sub

        Public ReadOnly Property Options As DockPanelOptions
            Get
                Return m_Options
            End Get
        End Property

        Public ReadOnly Property Appearance As DockPanelAppearance
            Get
                Return m_Appearance
            End Get
        End Property

        Public Property ID As Guid
        Public Property FloatVertical As Boolean
        Public Property FloatLocation As Point
        Public Property FloatSize As Size
        Public Property SavedDock As DockingStyle
        Public Property SavedIndex As Integer
        Public Property SavedParent As DockPanel
        Public Property Tabbed As Boolean
        Public Property TabText As String
        Public Property Hint As String
        Public Property ImageIndex As Integer = -1

        Public ReadOnly Property DockManager As DockManager
            Get
                If Manager IsNot Nothing Then Return Manager
                Dim p As DockPanel = TryCast(Parent, DockPanel)
                If p IsNot Nothing Then Return p.DockManager
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property ControlContainer As ControlContainer
            Get
                Return Controls.OfType(Of ControlContainer)().FirstOrDefault()
            End Get
        End Property

        Public ReadOnly Property ParentPanel As DockPanel
            Get
                Return TryCast(Parent, DockPanel)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return ChildPanels.Count
            End Get
        End Property

        Private ReadOnly Property ChildPanels As List(Of DockPanel)
            Get
                Return Controls.OfType(Of DockPanel)().ToList()
            End Get
        End Property

        Private ReadOnly Property IsContainerPanel As Boolean
            Get
                Return Controls.OfType(Of DockPanel)().Any()
            End Get
        End Property

        Public Shadows Property Dock As DockingStyle
            Get
                Return m_Dock
            End Get
            Set(ByVal value As DockingStyle)
                m_Dock = value
                If m_Visibility <> DockVisibility.AutoHide Then ApplyDock()
            End Set
        End Property

        Friend Sub SetBaseDock(ByVal value As DockStyle)
            MyBase.Dock = value
        End Sub

        Private Sub ApplyDock()
            Select Case m_Dock
                Case DockingStyle.Left : MyBase.Dock = DockStyle.Left
                Case DockingStyle.Right : MyBase.Dock = DockStyle.Right
                Case DockingStyle.Top : MyBase.Dock = DockStyle.Top
                Case DockingStyle.Bottom : MyBase.Dock = DockStyle.Bottom
                Case DockingStyle.Fill
                    If TypeOf Parent Is DockPanel Then MyBase.Dock = DockStyle.None Else MyBase.Dock = DockStyle.Fill
                ' Float here only undocks the panel inside its current parent, and FloatLocation
                ' and FloatSize are never read. DevExpress instead moves a floating panel into its
                ' own floating window at that location and size.
                Case Else : MyBase.Dock = DockStyle.None
            End Select
            ApplyOriginalSize()
        End Sub

        Public Property OriginalSize As Size
            Get
                Return m_OriginalSize
            End Get
            Set(ByVal value As Size)
                m_OriginalSize = value
                ApplyOriginalSize()
            End Set
        End Property

        Private Sub ApplyOriginalSize()
            If m_OriginalSize.IsEmpty OrElse TypeOf Parent Is DockPanel OrElse m_Visibility = DockVisibility.AutoHide Then Return
            Select Case m_Dock
                Case DockingStyle.Left, DockingStyle.Right : Width = m_OriginalSize.Width
                Case DockingStyle.Top, DockingStyle.Bottom : Height = m_OriginalSize.Height
            End Select
        End Sub

        Public Property Visibility As DockVisibility
            Get
                Return m_Visibility
            End Get
            Set(ByVal value As DockVisibility)
                If m_Visibility = value Then Return
                Dim old As DockVisibility = m_Visibility
                m_Visibility = value
                Select Case value
                    Case DockVisibility.Hidden
                        MyBase.Visible = False
                        Dim ahc As AutoHideContainer = TryCast(Parent, AutoHideContainer)
                        If ahc IsNot Nothing Then ahc.FitPanels()
                    Case DockVisibility.Visible
                        Dim ahc As AutoHideContainer = TryCast(Parent, AutoHideContainer)
                        If ahc IsNot Nothing Then
                            ' leaves the auto-hide strip and docks at its side of the form
                            Dim host As Control = ahc.Parent
                            ahc.Controls.Remove(Me)
                            ahc.FitPanels()
                            If host IsNot Nothing Then
                                host.Controls.Add(Me)
                                host.Controls.SetChildIndex(Me, host.Controls.GetChildIndex(ahc))
                            End If
                        End If
                        m_Collapsed = False
                        ApplyDock()
                        MyBase.Visible = True
                    Case DockVisibility.AutoHide
                        Dim ahc As AutoHideContainer = TryCast(Parent, AutoHideContainer)
                        If ahc Is Nothing AndAlso DockManager IsNot Nothing Then
                            ahc = DockManager.AutoHideContainerFor(Me)
                            If ahc IsNot Nothing Then ahc.Controls.Add(Me)
                        End If
                        MyBase.Visible = True
                        SetCollapsed(True)
                        If ahc IsNot Nothing Then ahc.FitPanels()
                End Select
                RaiseEvent VisibilityChanged(Me, EventArgs.Empty)
                If DockManager IsNot Nothing Then DockManager.RaiseVisibilityChanged(Me)
            End Set
        End Property

        Public ReadOnly Property Collapsed As Boolean
            Get
                Return m_Collapsed
            End Get
        End Property

        Friend Sub SetCollapsed(ByVal value As Boolean)
            m_Collapsed = value
            For Each c As Control In Controls
                c.Visible = Not value
            Next
            Invalidate()
        End Sub

        Public Sub Show()
            Visibility = DockVisibility.Visible
        End Sub

        Public Shadows Sub Hide()
            Visibility = DockVisibility.Hidden
        End Sub

        Public Sub Close()
            Dim e As New DockPanelCancelEventArgs(Me)
            RaiseEvent ClosingPanel(Me, e)
            If e.Cancel Then Return
            Visibility = DockVisibility.Hidden
            RaiseEvent ClosedPanel(Me, New DockPanelEventArgs(Me))
        End Sub

        Public Sub ShowSliding()
            If m_Visibility = DockVisibility.AutoHide Then ToggleCollapsed()
        End Sub

        Public Sub HideSliding()
            If m_Visibility = DockVisibility.AutoHide AndAlso Not m_Collapsed Then ToggleCollapsed()
        End Sub

        Private Sub ToggleCollapsed()
            Dim mgr As DockManager = DockManager
            If m_Collapsed Then
                If mgr IsNot Nothing AndAlso Not mgr.RaiseExpanding(Me) Then Return
                SetCollapsed(False)
            Else
                If mgr IsNot Nothing Then mgr.RaiseCollapsing(Me)
                SetCollapsed(True)
            End If
            Dim ahc As AutoHideContainer = TryCast(Parent, AutoHideContainer)
            If ahc IsNot Nothing Then ahc.FitPanels()
        End Sub

        Protected Overrides Sub OnParentChanged(ByVal e As EventArgs)
            MyBase.OnParentChanged(e)
            If m_Visibility <> DockVisibility.AutoHide Then ApplyDock()
            Padding = New Padding(0, If(IsContainerPanel, 0, CaptionHeight), 0, 0)
        End Sub

        Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
            MyBase.OnControlAdded(e)
            If TypeOf e.Control Is DockPanel Then Padding = New Padding(0)
            If m_Collapsed Then e.Control.Visible = False
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            If IsContainerPanel Then Return
            Dim r As New Rectangle(0, 0, Width, CaptionHeight)
            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, r)
            Dim t As String = Text
            If m_Visibility = DockVisibility.AutoHide Then t = If(m_Collapsed, "▲ ", "▼ ") & t
            TextRenderer.DrawText(e.Graphics, t, Font, New Rectangle(4, 0, Width - 8, CaptionHeight), SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis)
        End Sub

        Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Y < CaptionHeight AndAlso m_Visibility = DockVisibility.AutoHide Then ToggleCollapsed()
        End Sub

        ''' <summary>Panels docked Fill inside this one are stacked, each sized by its OriginalSize.</summary>
        Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
            MyBase.OnLayout(e)
            ' Child panels are always stacked side by side here, whatever Tabbed says. DevExpress
            ' shows the children of a tabbed panel as tabs, one at a time.
            Dim children = ChildPanels.Where(Function(p) p.Visible OrElse Not p.IsHandleCreated).Where(Function(p) p.Visibility = DockVisibility.Visible).ToList()
            If children.Count = 0 Then Return
            Dim horizontal As Boolean = (m_Dock = DockingStyle.Top OrElse m_Dock = DockingStyle.Bottom)
            Dim total As Integer = If(horizontal, ClientSize.Width, ClientSize.Height)
            Dim weights = children.Select(Function(p) Math.Max(1, If(horizontal, p.OriginalSize.Width, p.OriginalSize.Height))).ToList()
            Dim sum As Integer = weights.Sum()
            Dim pos As Integer = 0
            For i As Integer = 0 To children.Count - 1
                Dim size As Integer = If(i = children.Count - 1, total - pos, CInt(total * weights(i) / sum))
                children(i).SetBaseDock(DockStyle.None)
                If horizontal Then
                    children(i).SetBounds(pos, 0, size, ClientSize.Height)
                Else
                    children(i).SetBounds(0, pos, ClientSize.Width, size)
                End If
                pos += size
            Next
        End Sub
    End Class

    Public Class DockPanelCollection
        Inherits List(Of DockPanel)
        Public Overloads Sub AddRange(ByVal panels As DockPanel())
            MyBase.AddRange(panels)
        End Sub
        Public Overloads ReadOnly Property Item(ByVal id As Guid) As DockPanel
            Get
                Return Me.FirstOrDefault(Function(p) p.ID = id)
            End Get
        End Property
    End Class

    Public Class DockManagerSerializationOptions
        Public Property RestoreDockPanelsText As Boolean = True
    End Class

    ''' <summary>Holds a form's dock panels; saves and restores where they are and how big.</summary>
    <ToolboxItem(False)>
    Public Class DockManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_RootPanels As New DockPanelCollection()
        Private ReadOnly m_AutoHideContainers As New AutoHideContainerCollection()
        Private ReadOnly m_Serialization As New DockManagerSerializationOptions()
        Private ReadOnly m_TopZIndexControls As New List(Of String)
        Private m_Form As ContainerControl
        Private m_UpdateCount As Integer

        ''' <summary>
        ''' Of these events, this stub raises only Collapsing, Expanding, VisibilityChanged,
        ''' RegisterDockPanel and EndSizing. Collapsed, Expanded, the docking events, StartSizing,
        ''' ClosingPanel and ClosedPanel are never raised here. DevExpress raises them around
        ''' collapsing, expanding, drag-docking, sizing and closing.
        ''' </summary>
        Public Event Collapsing As DockPanelEventHandler
        Public Event Collapsed As DockPanelEventHandler
        Public Event Expanding As DockPanelCancelEventHandler
        Public Event Expanded As DockPanelEventHandler
        Public Event RegisterDockPanel As DockPanelEventHandler
        Public Event StartDocking As DockPanelCancelEventHandler
        Public Event Docking As DockingEventHandler
        Public Event EndDocking As EndDockingEventHandler
        Public Event StartSizing As DockPanelCancelEventHandler
        Public Event EndSizing As EndSizingEventHandler
        Public Event VisibilityChanged As DockPanelEventHandler
        Public Event ClosingPanel As DockPanelCancelEventHandler
        Public Event ClosedPanel As DockPanelEventHandler

        Public Sub New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property Form As ContainerControl
            Get
                Return m_Form
            End Get
            Set(ByVal value As ContainerControl)
                m_Form = value
            End Set
        End Property

        Public Property MenuManager As Object
        Public Property Images As Object
        Public Property DockingOptions As Object

        Public ReadOnly Property RootPanels As DockPanelCollection
            Get
                Return m_RootPanels
            End Get
        End Property

        Public ReadOnly Property AutoHideContainers As AutoHideContainerCollection
            Get
                Return m_AutoHideContainers
            End Get
        End Property

        Public ReadOnly Property SerializationOptions As DockManagerSerializationOptions
            Get
                Return m_Serialization
            End Get
        End Property

        Public ReadOnly Property TopZIndexControls As List(Of String)
            Get
                Return m_TopZIndexControls
            End Get
        End Property

        ''' <summary>Every dock panel: the root panels, those inside them and the auto-hidden ones.</summary>
        Public ReadOnly Property Panels As DockPanelCollection
            Get
                Dim all As New DockPanelCollection()
                Dim walk As Action(Of Control) = Nothing
                walk = Sub(c As Control)
                           For Each child As Control In c.Controls
                               If TypeOf child Is DockPanel Then all.Add(CType(child, DockPanel))
                               If TypeOf child Is DockPanel OrElse TypeOf child Is AutoHideContainer Then walk(child)
                           Next
                       End Sub
                For Each p In m_RootPanels
                    If Not all.Contains(p) Then all.Add(p)
                    walk(p)
                Next
                For Each a In m_AutoHideContainers
                    walk(a)
                Next
                If m_Form IsNot Nothing Then walk(m_Form)
                Return all
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each p In Panels
                p.Manager = Me
                RaiseEvent RegisterDockPanel(Me, New DockPanelEventArgs(p))
            Next
            AddSplitters()
        End Sub

        Public Sub BeginUpdate()
            m_UpdateCount += 1
            If m_Form IsNot Nothing Then m_Form.SuspendLayout()
        End Sub

        Public Sub EndUpdate()
            If m_UpdateCount > 0 Then m_UpdateCount -= 1
            If m_Form IsNot Nothing Then m_Form.ResumeLayout(True)
        End Sub

        ''' <summary>Puts a splitter beside every root panel docked at an edge, so that it can be resized.</summary>
        Private Sub AddSplitters()
            For Each p In m_RootPanels
                Dim host As Control = p.Parent
                If host Is Nothing OrElse TypeOf host Is AutoHideContainer Then Continue For
                Dim d As DockStyle
                Select Case p.Dock
                    Case DockingStyle.Left : d = DockStyle.Left
                    Case DockingStyle.Right : d = DockStyle.Right
                    Case DockingStyle.Top : d = DockStyle.Top
                    Case DockingStyle.Bottom : d = DockStyle.Bottom
                    Case Else : Continue For
                End Select
                Dim panel As DockPanel = p
                Dim splitter As New Splitter() With {.Dock = d, .MinSize = 40}
                host.Controls.Add(splitter)
                host.Controls.SetChildIndex(splitter, host.Controls.GetChildIndex(panel))
                AddHandler panel.VisibleChanged, Sub() splitter.Visible = panel.Visible
                splitter.Visible = panel.Visible OrElse panel.Visibility = DockVisibility.Visible
                AddHandler splitter.SplitterMoved, Sub()
                                                       panel.OriginalSize = panel.Size
                                                       RaiseEvent EndSizing(Me, New EndSizingEventArgs(panel, False))
                                                   End Sub
            Next
        End Sub

        Friend Function AutoHideContainerFor(ByVal panel As DockPanel) As AutoHideContainer
            Dim want As DockStyle = DockStyle.Bottom
            Select Case panel.Dock
                Case DockingStyle.Left : want = DockStyle.Left
                Case DockingStyle.Right : want = DockStyle.Right
                Case DockingStyle.Top : want = DockStyle.Top
            End Select
            Dim ahc As AutoHideContainer = m_AutoHideContainers.FirstOrDefault(Function(a) a.Dock = want)
            If ahc Is Nothing AndAlso m_Form IsNot Nothing Then
                ahc = New AutoHideContainer() With {.Dock = want}
                m_AutoHideContainers.Add(ahc)
                m_Form.Controls.Add(ahc)
            End If
            Return ahc
        End Function

        Friend Sub RaiseCollapsing(ByVal panel As DockPanel)
            RaiseEvent Collapsing(Me, New DockPanelEventArgs(panel))
        End Sub

        Friend Function RaiseExpanding(ByVal panel As DockPanel) As Boolean
            Dim e As New DockPanelCancelEventArgs(panel)
            RaiseEvent Expanding(Me, e)
            Return Not e.Cancel
        End Function

        Friend Sub RaiseVisibilityChanged(ByVal panel As DockPanel)
            RaiseEvent VisibilityChanged(Me, New DockPanelEventArgs(panel))
        End Sub

        ' ---- layout: each panel's ID, dock, visibility and size as XML ----

        Public Sub SaveLayoutToStream(ByVal stream As Stream)
            LayoutXml().Save(stream)
        End Sub

        Public Sub SaveLayoutToXml(ByVal path As String)
            LayoutXml().Save(path)
        End Sub

        Public Sub RestoreLayoutFromStream(ByVal stream As Stream)
            ApplyLayout(XDocument.Load(stream))
        End Sub

        Public Sub RestoreLayoutFromXml(ByVal path As String)
            If File.Exists(path) Then ApplyLayout(XDocument.Load(path))
        End Sub

        ''' <summary>
        ''' Each saved entry is flat and holds only the ID, name, text, dock, visibility and size.
        ''' Floating position, tabbing and which panel holds which are not saved, so a restore here
        ''' cannot move a panel into another container. DevExpress layouts keep that structure.
        ''' </summary>
        Private Function LayoutXml() As XDocument
            Dim root As New XElement("DockLayout")
            For Each p In Panels
                root.Add(New XElement("Panel",
                    New XAttribute("ID", p.ID.ToString()),
                    New XAttribute("Name", If(p.Name, "")),
                    New XAttribute("Text", If(p.Text, "")),
                    New XAttribute("Dock", p.Dock.ToString()),
                    New XAttribute("Visibility", p.Visibility.ToString()),
                    New XAttribute("Width", p.OriginalSize.Width),
                    New XAttribute("Height", p.OriginalSize.Height)))
            Next
            Return New XDocument(root)
        End Function

        Private Sub ApplyLayout(ByVal doc As XDocument)
            Dim all = Panels
            For Each el In doc.Root.Elements("Panel")
                Dim id As Guid
                Guid.TryParse(CStr(el.Attribute("ID")), id)
                Dim p As DockPanel = all.FirstOrDefault(Function(x) x.ID = id AndAlso id <> Guid.Empty)
                If p Is Nothing Then p = all.FirstOrDefault(Function(x) x.Name = CStr(el.Attribute("Name")))
                If p Is Nothing Then Continue For
                If TypeOf p.Parent IsNot DockPanel Then
                    p.Dock = CType([Enum].Parse(GetType(DockingStyle), CStr(el.Attribute("Dock"))), DockingStyle)
                End If
                p.OriginalSize = New Size(CInt(el.Attribute("Width")), CInt(el.Attribute("Height")))
                If m_Serialization.RestoreDockPanelsText Then p.Text = CStr(el.Attribute("Text"))
                p.Visibility = CType([Enum].Parse(GetType(DockVisibility), CStr(el.Attribute("Visibility"))), DockVisibility)
            Next
        End Sub
    End Class

End Namespace

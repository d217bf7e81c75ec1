' Stand-in for DevExpress.XtraLayout (DevExpress WinForms): LayoutControl places the controls of its items where the designer put them,
' stretching the items that can grow when the control is larger than designed; item captions are drawn beside their controls.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils

    Public Structure Padding
        Public Sub New(all As Integer)
            Me.New(all, all, all, all)
        End Sub

        Public Sub New(left As Integer, right As Integer, top As Integer, bottom As Integer)
            Me.Left = left
            Me.Right = right
            Me.Top = top
            Me.Bottom = bottom
        End Sub

        Public Property Left As Integer
        Public Property Right As Integer
        Public Property Top As Integer
        Public Property Bottom As Integer
    End Structure

    Public Enum LayoutVisibility
        Always
        Never
        OnlyInCustomization
        OnlyInRuntime
    End Enum

    Public Enum InsertType
        Left
        Right
        Top
        Bottom
    End Enum

End Namespace

Namespace DevExpress.XtraLayout.Converter
    Public Class LayoutConverter
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraLayout

    Public Enum SizeConstraintsType
        [Default]
        SupportHorzAlignment
        Custom
    End Enum

    Public Enum TextAlignModeItem
        UseParentOptions
        AutoSize
        CustomSize
    End Enum

    Public Enum TextAlignModeGroup
        UseParentOptions
        AlignLocal
        AlignWithChildren
        AutoSize
        CustomSize
    End Enum

    Public Class OptionsItemText
        Public Property TextAlignMode As TextAlignModeGroup
        Public Property TextToControlDistance As Integer = 5
    End Class

    Public Class BaseLayoutItemOptionsToolTip
        Public Property IconToolTipIconType As ToolTipIconType
        Public Property IconToolTipTitle As String
        Public Property ToolTip As String
        Public Property ToolTipTitle As String
    End Class

    Public Class OptionsView
        Public Property UseDefaultDragAndDropRendering As Boolean = True
    End Class

    Public Class OptionsCustomizationForm
        Public Property DesignTimeCustomizationFormPositionAndSize As Rectangle?
        Public Property ShowPropertyGrid As Boolean
    End Class

    Public Class OptionsFocus
        Public Property EnableAutoTabOrder As Boolean = True
    End Class

    Public Class LayoutAppearanceCollection
        Public ReadOnly Property DisabledLayoutGroupCaption As New AppearanceObject()
        Public ReadOnly Property DisabledLayoutItem As New AppearanceObject()
    End Class

    ''' A rectangle of a layout: where the designer put it (Location, Size, relative to its group's content) and where it is now.
    Public MustInherit Class BaseLayoutItem
        Inherits Component
        Implements ISupportInitialize

        Private _text As String = ""
        Private _location As Point
        Private _size As Size
        Private _visibility As LayoutVisibility
        Private _textVisible As Boolean = True
        Friend _parent As LayoutControlGroup
        Friend Bounds As Rectangle
        Friend MovedOver As BaseLayoutItem

        Public Property Name As String = ""
        Public Property CustomizationFormText As String = ""
        ''' <summary>
        ''' MinSize and MaxSize are only read by FixedHeight and FixedWidth in this stub, which
        ''' never keeps an item within them. DevExpress holds items within these limits when
        ''' SizeConstraintsType is Custom.
        ''' </summary>
        Public Property MinSize As Size
        Public Property MaxSize As Size
        Private _padding As New Utils.Padding(2)
        Friend PaddingSet As Boolean

        Public Property Padding As Utils.Padding
            Get
                Return _padding
            End Get
            Set(value As Utils.Padding)
                _padding = value
                PaddingSet = True
                Changed()
            End Set
        End Property

        ''' <summary>
        ''' Spacing is stored but never applied in this stub, so items get no outer indent.
        ''' DevExpress adds Spacing around an item outside its Padding.
        ''' </summary>
        Public Property Spacing As New Utils.Padding(0)
        Public Property SizeConstraintsType As SizeConstraintsType
        Public Property TextSize As Size
        Public Property TextLocation As Locations
        ''' <summary>
        ''' TextAlignMode, here and in a group's OptionsItemText, is only stored in this stub.
        ''' Caption room is always the given TextSize. DevExpress works out caption widths from the
        ''' texts under its auto-size and alignment modes.
        ''' </summary>
        Public Property TextAlignMode As TextAlignModeItem
        Public Property TextToControlDistance As Integer = 5
        Public Property AllowHide As Boolean = True
        Public Property AllowHotTrack As Boolean = True
        Public Property ShowInCustomizationForm As Boolean = True
        Public Property StartNewLine As Boolean
        Public Property TrimClientAreaToControl As Boolean = True
        Public Property ImageToTextDistance As Integer = 5
        Public Property Image As Image
        Public Property Tag As Object
        Public ReadOnly Property AppearanceItemCaption As New AppearanceObject()
        ''' <summary>
        ''' OptionsToolTip is only stored in this stub, and hovering an item shows nothing.
        ''' DevExpress shows these tooltips when the item's caption is hovered.
        ''' </summary>
        Public ReadOnly Property OptionsToolTip As New BaseLayoutItemOptionsToolTip()

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Changed()
            End Set
        End Property

        Public Property TextVisible As Boolean
            Get
                Return _textVisible
            End Get
            Set(value As Boolean)
                _textVisible = value
                Changed()
            End Set
        End Property

        Public Property Location As Point
            Get
                Return _location
            End Get
            Set(value As Point)
                _location = value
                Changed()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return _size
            End Get
            Set(value As Size)
                Dim dh = value.Height - _size.Height
                _size = value
                ' An item put over another (Move) takes its height from that one.
                If MovedOver IsNot Nothing AndAlso dh <> 0 Then
                    MovedOver._location = New Point(MovedOver._location.X, MovedOver._location.Y + dh)
                    MovedOver._size = New Size(MovedOver._size.Width, MovedOver._size.Height - dh)
                End If
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return _size.Width
            End Get
            Set(value As Integer)
                Size = New Size(value, _size.Height)
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return _size.Height
            End Get
            Set(value As Integer)
                Size = New Size(_size.Width, value)
            End Set
        End Property

        Public Property Visibility As LayoutVisibility
            Get
                Return _visibility
            End Get
            Set(value As LayoutVisibility)
                If value = _visibility Then Return
                _visibility = value
                ' A hidden item that was put over another gives its height back.
                If MovedOver IsNot Nothing AndAlso IsHidden() Then
                    MovedOver._location = New Point(MovedOver._location.X, MovedOver._location.Y - _size.Height)
                    MovedOver._size = New Size(MovedOver._size.Width, MovedOver._size.Height + _size.Height)
                    MovedOver = Nothing
                End If
                Changed()
            End Set
        End Property

        Public ReadOnly Property Parent As LayoutControlGroup
            Get
                Return _parent
            End Get
        End Property

        Public ReadOnly Property Owner As LayoutControl
            Get
                Dim g = TryCast(Me, LayoutControlGroup)
                If g IsNot Nothing AndAlso g._owner IsNot Nothing Then Return g._owner
                Return If(_parent Is Nothing, Nothing, _parent.Owner)
            End Get
        End Property

        Friend Function IsHidden() As Boolean
            Return _visibility = LayoutVisibility.Never OrElse _visibility = LayoutVisibility.OnlyInCustomization
        End Function

        Protected Sub Changed()
            Dim o = Owner
            If o IsNot Nothing Then o.RequestLayout()
        End Sub

        ''' Puts this item beside another one of the same group; Top/Bottom take part of the other's height.
        Public Sub Move(baseItem As BaseLayoutItem, insertType As InsertType)
            If baseItem Is Nothing Then Return
            Dim b = baseItem
            Dim h = If(_size.Height > 0, _size.Height, 30)
            Select Case insertType
                Case InsertType.Top
                    _location = b._location
                    _size = New Size(b._size.Width, h)
                    b._location = New Point(b._location.X, b._location.Y + h)
                    b._size = New Size(b._size.Width, b._size.Height - h)
                    MovedOver = b
                Case InsertType.Bottom
                    b._size = New Size(b._size.Width, b._size.Height - h)
                    _location = New Point(b._location.X, b._location.Y + b._size.Height)
                    _size = New Size(b._size.Width, h)
                Case InsertType.Left, InsertType.Right
                    Dim w = If(_size.Width > 0, _size.Width, 100)
                    b._size = New Size(b._size.Width - w, b._size.Height)
                    If insertType = InsertType.Left Then
                        _location = b._location
                        b._location = New Point(b._location.X + w, b._location.Y)
                    Else
                        _location = New Point(b._location.X + b._size.Width, b._location.Y)
                    End If
                    _size = New Size(w, b._size.Height)
            End Select
            Changed()
        End Sub

        Friend Function FixedHeight() As Boolean
            Return SizeConstraintsType = SizeConstraintsType.Custom AndAlso MaxSize.Height > 0 AndAlso MaxSize.Height <= MinSize.Height + 1
        End Function

        Friend Function FixedWidth() As Boolean
            Return SizeConstraintsType = SizeConstraintsType.Custom AndAlso MaxSize.Width > 0 AndAlso MaxSize.Width <= MinSize.Width + 1
        End Function

        Friend Overridable Function StretchesVertically() As Boolean
            Return Not FixedHeight()
        End Function

        Friend Overridable Function StretchesHorizontally() As Boolean
            Return Not FixedWidth()
        End Function

        ''' Places this item (and what it holds) in the given rectangle of the layout control.
        Friend Overridable Sub Arrange(r As Rectangle)
            Bounds = r
        End Sub

        Friend Overridable Sub SetShown(shown As Boolean)
        End Sub

        Friend Overridable Sub Paint(g As Graphics, font As Font)
        End Sub

        Protected Function Inner(r As Rectangle) As Rectangle
            Return New Rectangle(r.X + Padding.Left, r.Y + Padding.Top, Math.Max(0, r.Width - Padding.Left - Padding.Right), Math.Max(0, r.Height - Padding.Top - Padding.Bottom))
        End Function

        Protected Sub DrawCaption(g As Graphics, font As Font, r As Rectangle, flags As TextFormatFlags)
            Dim a = AppearanceItemCaption
            If a.Options.UseBackColor AndAlso Not a.BackColor.IsEmpty Then
                Using b As New SolidBrush(a.BackColor)
                    g.FillRectangle(b, r)
                End Using
            End If
            Dim x = r.X
            If Image IsNot Nothing Then
                g.DrawImage(Image, x, r.Y + (r.Height - Image.Height) \ 2)
                x += Image.Width + ImageToTextDistance
            End If
            If a.Options.UseTextOptions Then
                Select Case a.TextOptions.HAlignment
                    Case HorzAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                    Case HorzAlignment.Far : flags = flags Or TextFormatFlags.Right
                End Select
                If a.TextOptions.WordWrap = WordWrap.Wrap Then flags = flags Or TextFormatFlags.WordBreak
            End If
            Dim color = If(a.Options.UseForeColor AndAlso Not a.ForeColor.IsEmpty, a.ForeColor, SystemColors.ControlText)
            Dim f = If(a.Options.UseFont AndAlso a.Font IsNot Nothing, a.Font, font)
            ' Every line of the text is shown: a text taller than the item takes the height it needs, centred where it can be.
            Dim need = TextRenderer.MeasureText(g, Text, f).Height
            If need > r.Height Then r = New Rectangle(r.X, Math.Max(Bounds.Y, r.Y - (need - r.Height) \ 2), r.Width, need)
            TextRenderer.DrawText(g, Text, f, New Rectangle(x, r.Y, r.Right - x, r.Height), color, flags Or TextFormatFlags.EndEllipsis)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Changed()
        End Sub
    End Class

    Public Class LayoutControlItem
        Inherits BaseLayoutItem

        Private _control As Control
        Private _contentVisible As Boolean = True
        Private _enabled As Boolean = True

        Public Sub New()
        End Sub

        Public Sub New(layout As LayoutControl, control As Control)
            Me.Control = control
            If layout IsNot Nothing AndAlso layout.Root IsNot Nothing Then layout.Root.Items.Add(Me)
        End Sub

        Public Property Control As Control
            Get
                Return _control
            End Get
            Set(value As Control)
                _control = value
                Dim o = Owner
                If value IsNot Nothing AndAlso o IsNot Nothing AndAlso value.Parent IsNot o Then o.Controls.Add(value)
                Changed()
            End Set
        End Property

        Public Property ContentVisible As Boolean
            Get
                Return _contentVisible
            End Get
            Set(value As Boolean)
                _contentVisible = value
                Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                If _control IsNot Nothing Then _control.Enabled = value
            End Set
        End Property

        Friend Overrides Function StretchesVertically() As Boolean
            If Not MyBase.StretchesVertically() Then Return False
            Dim c = _control
            If c Is Nothing Then Return False
            If TypeOf c Is MemoEdit OrElse TypeOf c Is PictureEdit OrElse TypeOf c Is RadioGroup Then Return True
            If TypeOf c Is BaseEdit OrElse TypeOf c Is ButtonBase OrElse TypeOf c Is Label OrElse TypeOf c Is ComboBox OrElse TypeOf c Is DateTimePicker Then Return False
            Dim tb = TryCast(c, TextBox)
            If tb IsNot Nothing Then Return tb.Multiline
            Return Size.Height > 40
        End Function

        Friend Overrides Sub SetShown(shown As Boolean)
            If _control IsNot Nothing Then _control.Visible = shown AndAlso _contentVisible
        End Sub

        Private Function TextShown() As Boolean
            Return TextVisible AndAlso Text <> ""
        End Function

        Private Function TextArea(r As Rectangle) As Rectangle
            Dim inner = Me.Inner(r)
            If Not TextVisible Then Return Rectangle.Empty
            Dim w = TextSize.Width
            Dim h = Math.Max(TextSize.Height, 14)
            Select Case TextLocation
                Case Locations.Top : Return New Rectangle(inner.X, inner.Y, inner.Width, h)
                Case Locations.Bottom : Return New Rectangle(inner.X, inner.Bottom - h, inner.Width, h)
                Case Locations.Right : Return New Rectangle(inner.Right - w, inner.Y, w, Math.Min(inner.Height, 20))
                Case Else : Return New Rectangle(inner.X, inner.Y, w, Math.Min(inner.Height, 20))
            End Select
        End Function

        Friend Overrides Sub Arrange(r As Rectangle)
            MyBase.Arrange(r)
            If _control Is Nothing Then Return
            Dim inner = Me.Inner(r)
            If TextVisible AndAlso (TextSize.Width > 0 OrElse TextSize.Height > 0) Then
                Dim d = TextToControlDistance
                Select Case TextLocation
                    Case Locations.Top
                        Dim h = TextSize.Height + d
                        inner = New Rectangle(inner.X, inner.Y + h, inner.Width, inner.Height - h)
                    Case Locations.Bottom
                        inner = New Rectangle(inner.X, inner.Y, inner.Width, inner.Height - TextSize.Height - d)
                    Case Locations.Right
                        inner = New Rectangle(inner.X, inner.Y, inner.Width - TextSize.Width - d, inner.Height)
                    Case Else
                        Dim w = TextSize.Width + d
                        inner = New Rectangle(inner.X + w, inner.Y, inner.Width - w, inner.Height)
                End Select
            End If
            ' A label is at least one line of its font high, centred on its place, so that its text shows.
            Dim lb = TryCast(_control, Label)
            If lb IsNot Nothing AndAlso lb.PreferredHeight > inner.Height Then inner = New Rectangle(inner.X, inner.Y - (lb.PreferredHeight - inner.Height) \ 2, inner.Width, lb.PreferredHeight)
            _control.Bounds = New Rectangle(inner.X, inner.Y, Math.Max(0, inner.Width), Math.Max(0, inner.Height))
        End Sub

        Friend Overrides Sub Paint(g As Graphics, font As Font)
            If Not TextShown() Then Return
            Dim flags = TextFormatFlags.VerticalCenter
            If TextLocation = Locations.Right Then flags = flags Or TextFormatFlags.Right
            DrawCaption(g, font, TextArea(Bounds), flags)
        End Sub
    End Class

    Public Class EmptySpaceItem
        Inherits BaseLayoutItem

        Public Sub New()
            TextVisible = False
        End Sub

        Friend Overrides Sub Paint(g As Graphics, font As Font)
            If TextVisible AndAlso Text <> "" Then DrawCaption(g, font, Inner(Bounds), TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    Public Class SplitterItem
        Inherits EmptySpaceItem

        Friend Overrides Function StretchesVertically() As Boolean
            Return Size.Height > Size.Width
        End Function

        Friend Overrides Function StretchesHorizontally() As Boolean
            Return Size.Width > Size.Height
        End Function

        Friend Overrides Sub Paint(g As Graphics, font As Font)
            g.FillRectangle(SystemBrushes.ControlLight, Bounds)
        End Sub
    End Class

    ''' A caption that takes a place of its own in the layout; clicking it raises Click.
    Public Class SimpleLabelItem
        Inherits BaseLayoutItem

        Public Property FillControlToClientArea As Boolean = True

        Public Event Click As EventHandler
        Public Event MouseDown As MouseEventHandler

        Friend Sub RaiseMouseDown(e As MouseEventArgs)
            RaiseEvent MouseDown(Me, e)
        End Sub

        Friend Sub RaiseClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        Friend Overrides Function StretchesVertically() As Boolean
            Return False
        End Function

        Friend Overrides Sub Paint(g As Graphics, font As Font)
            DrawCaption(g, font, Inner(Bounds), TextFormatFlags.VerticalCenter)
        End Sub
    End Class

    Public Class LayoutGroupItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseLayoutItem)

        Private ReadOnly _group As LayoutControlGroup

        Friend Sub New(group As LayoutControlGroup)
            _group = group
        End Sub

        Public Sub AddRange(items As BaseLayoutItem())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As BaseLayoutItem)
            MyBase.InsertItem(index, item)
            item._parent = _group
            _group.ResetInsets()
            Dim ci = TryCast(item, LayoutControlItem)
            Dim o = _group.Owner
            If ci IsNot Nothing AndAlso ci.Control IsNot Nothing AndAlso o IsNot Nothing AndAlso ci.Control.Parent IsNot o Then o.Controls.Add(ci.Control)
            If o IsNot Nothing Then o.RequestLayout()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Item(index)._parent = Nothing
            MyBase.RemoveItem(index)
        End Sub
    End Class

    ''' A group of items; its content is laid out by mapping the designed coordinates onto the present size.
    Public Class LayoutControlGroup
        Inherits BaseLayoutItem

        Friend _owner As LayoutControl
        Private _insets As System.Windows.Forms.Padding?
        Private _designContent As Size

        Public Sub New()
            Items = New LayoutGroupItemCollection(Me)
        End Sub

        Public ReadOnly Property Items As LayoutGroupItemCollection
        Public Property GroupBordersVisible As Boolean = True
        Public Property EnableIndentsWithoutBorders As DefaultBoolean = DefaultBoolean.Default
        Public Property AllowCustomizeChildren As Boolean = True
        Public ReadOnly Property OptionsItemText As New OptionsItemText()

        Friend Sub ResetInsets()
            _insets = Nothing
        End Sub

        Public Function AddItem() As LayoutControlItem
            Dim item As New LayoutControlItem()
            Items.Add(item)
            Return item
        End Function

        Public Function AddItem(item As BaseLayoutItem) As BaseLayoutItem
            Items.Add(item)
            Return item
        End Function

        Public Function AddItem(text As String, control As Control) As LayoutControlItem
            Dim item As New LayoutControlItem() With {.Text = text}
            Items.Add(item)
            item.Control = control
            Return item
        End Function

        Private Function Visible() As IEnumerable(Of BaseLayoutItem)
            Return Items.Where(Function(i) Not i.IsHidden())
        End Function

        Friend Overrides Function StretchesVertically() As Boolean
            Return MyBase.StretchesVertically() AndAlso Visible().Any(Function(i) i.StretchesVertically())
        End Function

        Friend Overrides Function StretchesHorizontally() As Boolean
            Return MyBase.StretchesHorizontally() AndAlso Visible().Any(Function(i) i.StretchesHorizontally())
        End Function

        Private Function ShowsFrame() As Boolean
            Return GroupBordersVisible AndAlso _owner Is Nothing
        End Function

        ''' The space between the group's edge and its items, read from the designed sizes once.
        Private Function Insets() As System.Windows.Forms.Padding
            If _insets Is Nothing Then
                Dim w = 0, h = 0
                For Each i In Items
                    w = Math.Max(w, i.Location.X + i.Size.Width)
                    h = Math.Max(h, i.Location.Y + i.Size.Height)
                Next
                If PaddingSet AndAlso Not ShowsFrame() Then
                    _insets = New System.Windows.Forms.Padding(Padding.Left, Padding.Top, Padding.Right, Padding.Bottom)
                ElseIf Size.Width <= 0 OrElse Size.Height <= 0 OrElse Items.Count = 0 Then
                    _insets = If(ShowsFrame(), New System.Windows.Forms.Padding(5, 24, 5, 5), New System.Windows.Forms.Padding(Padding.Left, Padding.Top, Padding.Right, Padding.Bottom))
                Else
                    Dim side = Math.Max(0, (Size.Width - w) \ 2)
                    Dim bottom = Math.Min(side, Math.Max(0, Size.Height - h))
                    _insets = New System.Windows.Forms.Padding(side, Math.Max(0, Size.Height - h - bottom), Math.Max(0, Size.Width - w - side), bottom)
                End If
                _designContent = New Size(Math.Max(w, 1), Math.Max(h, 1))
            End If
            Return _insets.Value
        End Function

        Friend Overrides Sub Arrange(r As Rectangle)
            MyBase.Arrange(r)
            Dim pad = Insets()
            Dim content As New Rectangle(r.X + pad.Left, r.Y + pad.Top, Math.Max(0, r.Width - pad.Horizontal), Math.Max(0, r.Height - pad.Vertical))
            Dim shown = Visible().ToList()
            Dim hidden = Items.Where(Function(i) i.IsHidden()).ToList()
            Dim spanX = Function(i As BaseLayoutItem) (i.Location.X, i.Location.X + i.Size.Width)
            Dim spanY = Function(i As BaseLayoutItem) (i.Location.Y, i.Location.Y + i.Size.Height)
            ' The room that only hidden items take is closed up: the items after them move in, as in DevExpress.
            Dim cX = AxisMap.Closing(hidden.Select(spanX), shown.Select(spanX)), cY = AxisMap.Closing(hidden.Select(spanY), shown.Select(spanY))
            Dim mapX = AxisMap.Build(shown.Where(Function(i) i.StretchesHorizontally()).Select(Function(i) (cX.Map(i.Location.X), cX.Map(i.Location.X + i.Size.Width))), content.Width - cX.Map(_designContent.Width))
            Dim mapY = AxisMap.Build(shown.Where(Function(i) i.StretchesVertically()).Select(Function(i) (cY.Map(i.Location.Y), cY.Map(i.Location.Y + i.Size.Height))), content.Height - cY.Map(_designContent.Height))
            For Each i In shown
                Dim x1 = mapX.Map(cX.Map(i.Location.X)), y1 = mapY.Map(cY.Map(i.Location.Y))
                Dim x2 = If(i.StretchesHorizontally(), mapX.Map(cX.Map(i.Location.X + i.Size.Width)), x1 + i.Size.Width)
                Dim y2 = If(i.StretchesVertically(), mapY.Map(cY.Map(i.Location.Y + i.Size.Height)), y1 + i.Size.Height)
                i.Arrange(New Rectangle(content.X + x1, content.Y + y1, x2 - x1, y2 - y1))
            Next
        End Sub

        Friend Overrides Sub SetShown(shown As Boolean)
            For Each i In Items
                i.SetShown(shown AndAlso Not i.IsHidden())
            Next
        End Sub

        ''' <summary>
        ''' This stub draws a plain rectangle with a bold caption in system colours. DevExpress
        ''' paints the group frame and caption in the current skin.
        ''' </summary>
        Friend Overrides Sub Paint(g As Graphics, font As Font)
            If ShowsFrame() AndAlso Bounds.Width > 0 Then
                g.DrawRectangle(SystemPens.ControlDark, Bounds.X + 1, Bounds.Y + 1, Bounds.Width - 3, Bounds.Height - 3)
                If TextVisible AndAlso Text <> "" Then
                    TextRenderer.DrawText(g, Text, New Font(font, FontStyle.Bold), New Rectangle(Bounds.X + 6, Bounds.Y + 3, Bounds.Width - 12, 18), SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                End If
            End If
            For Each i In Visible()
                i.Paint(g, font)
            Next
        End Sub

        Friend Function FindAt(pt As Point) As BaseLayoutItem
            For Each i In Visible()
                Dim grp = TryCast(i, LayoutControlGroup)
                If grp IsNot Nothing Then
                    Dim hit = grp.FindAt(pt)
                    If hit IsNot Nothing Then Return hit
                ElseIf i.Bounds.Contains(pt) Then
                    Return i
                End If
            Next
            Return Nothing
        End Function
    End Class

    ''' Maps designed coordinates of one axis onto the present size: extra (or missing) space is shared by the stretches
    ''' that growable items cover.
    Friend Class AxisMap
        Private ReadOnly _spans As New List(Of (A As Integer, B As Integer))
        Private _total As Integer
        Private _delta As Integer

        Public Shared Function Build(spans As IEnumerable(Of (Integer, Integer)), delta As Integer) As AxisMap
            Dim m As New AxisMap()
            For Each s In spans.OrderBy(Function(t) t.Item1)
                If s.Item2 <= s.Item1 Then Continue For
                If m._spans.Count > 0 AndAlso s.Item1 <= m._spans(m._spans.Count - 1).B Then
                    Dim last = m._spans(m._spans.Count - 1)
                    m._spans(m._spans.Count - 1) = (last.A, Math.Max(last.B, s.Item2))
                Else
                    m._spans.Add((s.Item1, s.Item2))
                End If
            Next
            m._total = m._spans.Sum(Function(s) s.B - s.A)
            m._delta = Math.Max(delta, -m._total \ 2)
            Return m
        End Function

        ''' Takes out the spans of the hidden items that no shown item shares.
        Public Shared Function Closing(hidden As IEnumerable(Of (Integer, Integer)), shown As IEnumerable(Of (Integer, Integer))) As AxisMap
            Dim m = Build(hidden, 0)
            m._spans.RemoveAll(Function(h) shown.Any(Function(t) t.Item1 < h.B AndAlso h.A < t.Item2))
            m._total = m._spans.Sum(Function(t) t.B - t.A)
            m._delta = -m._total
            Return m
        End Function

        Public Function Map(v As Integer) As Integer
            If _total = 0 OrElse _delta = 0 Then Return v
            Dim covered = 0
            For Each s In _spans
                If v <= s.A Then Exit For
                covered += Math.Min(v, s.B) - s.A
            Next
            Return v + CInt(Math.Round(_delta * covered / _total))
        End Function
    End Class

    ''' Places the controls of the items of Root; implements IStyleController for the editors that name it.
    Public Class LayoutControl
        Inherits ContainerControl
        Implements IStyleController, ISupportInitialize

        Private _root As LayoutControlGroup
        Private _initializing As Boolean
        Private _updating As Integer
        Private _arranging As Boolean
        Private _toolTipController As ToolTipController

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            AutoScroll = True
            Root = New LayoutControlGroup() With {.Name = "Root", .GroupBordersVisible = False, .TextVisible = False}
        End Sub

        ''' <summary>
        ''' AllowCustomization is only stored in this stub, and no customization menu or form ever
        ''' opens. In DevExpress, when it is true, end users can right-click the control to
        ''' customize the layout.
        ''' </summary>
        Public Property AllowCustomization As Boolean = True
        Public ReadOnly Property OptionsView As New OptionsView()
        Public ReadOnly Property OptionsCustomizationForm As New OptionsCustomizationForm()
        ''' <summary>
        ''' EnableAutoTabOrder is only stored in this stub, so tab order stays as the controls set
        ''' it. DevExpress orders tab stops by the items' places in the layout when it is true.
        ''' </summary>
        Public ReadOnly Property OptionsFocus As New OptionsFocus()
        Public ReadOnly Property Appearance As New LayoutAppearanceCollection()
        ''' <summary>
        ''' LookAndFeel is only stored in this stub, and painting uses system colours and pens.
        ''' DevExpress paints the layout with the chosen skin.
        ''' </summary>
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()

        Public Property ToolTipController As ToolTipController
            Get
                Return _toolTipController
            End Get
            Set(value As ToolTipController)
                If _toolTipController IsNot Nothing Then _toolTipController.RemoveClientControl(Me)
                _toolTipController = value
                If value IsNot Nothing Then value.AddClientControl(Me)
            End Set
        End Property

        Public Property Root As LayoutControlGroup
            Get
                Return _root
            End Get
            Set(value As LayoutControlGroup)
                If _root IsNot Nothing Then _root._owner = Nothing
                _root = value
                If value IsNot Nothing Then value._owner = Me
                RequestLayout()
            End Set
        End Property

        Public Sub BeginUpdate()
            _updating += 1
        End Sub

        Public Sub EndUpdate()
            _updating = Math.Max(0, _updating - 1)
            RequestLayout()
        End Sub

        Friend Sub RequestLayout()
            If _initializing OrElse _updating > 0 OrElse _arranging Then Return
            ArrangeItems()
        End Sub

        Private Sub ArrangeItems()
            If _root Is Nothing Then Return
            _arranging = True
            Try
                ' Until it is shown the layout keeps its designed size: the form scales itself meanwhile, and Mono then takes
                ' the right anchors of what a panel holds (OK and Cancel) from the panel's size at that moment.
                Dim design = _root.Size
                Dim least = If(IsHandleCreated, 2, 1)
                Dim w = If(design.Width > 0, Math.Max(ClientSize.Width, design.Width \ least), ClientSize.Width)
                Dim h = If(design.Height > 0, Math.Max(ClientSize.Height, design.Height \ least), ClientSize.Height)
                AutoScrollMinSize = New Size(If(w > ClientSize.Width, w, 0), If(h > ClientSize.Height, h, 0))
                Dim origin = AutoScrollPosition
                _root.SetShown(True)
                _root.Arrange(New Rectangle(origin.X, origin.Y, w, h))
            Finally
                _arranging = False
            End Try
            Invalidate()
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            RequestLayout()
        End Sub

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            RequestLayout()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If _root IsNot Nothing Then _root.Paint(e.Graphics, Font)
        End Sub

        Private Function LabelAt(pt As Point) As SimpleLabelItem
            If _root Is Nothing Then Return Nothing
            Return TryCast(_root.FindAt(pt), SimpleLabelItem)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim item = LabelAt(e.Location)
            If item IsNot Nothing Then item.RaiseMouseDown(e)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            Dim item = LabelAt(e.Location)
            If item IsNot Nothing Then item.RaiseClick()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            RequestLayout()
        End Sub
    End Class

End Namespace

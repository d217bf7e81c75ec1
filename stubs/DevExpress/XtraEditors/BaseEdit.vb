' Stand-in for DevExpress.XtraEditors.BaseControl, BaseEdit, TextEdit, ButtonEdit and PopupBaseEdit (DevExpress WinForms), on System.Windows.Forms.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    ''' Implemented by the controls (LayoutControl) that an editor names as its StyleController.
    Public Interface IStyleController
    End Interface

    Public Class BaseControl
        Inherits Control

        Private _toolTipController As ToolTipController
        Private _toolTip As String
        Private _tip As ToolTip

        ''' <summary>
        ''' StyleController is only stored in this stub, and assigning one changes nothing about how
        ''' the editor looks. In DevExpress, the editor takes its appearance and look-and-feel from
        ''' the assigned controller.
        ''' </summary>
        Public Property StyleController As IStyleController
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

        Public Property ToolTip As String
            Get
                Return _toolTip
            End Get
            Set(value As String)
                _toolTip = value
                If _tip Is Nothing Then _tip = New ToolTip()
                _tip.SetToolTip(Me, value)
                For Each c As Control In Controls
                    _tip.SetToolTip(c, value)
                Next
            End Set
        End Property

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _tip IsNot Nothing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' An editor: holds EditValue, shows it through an inner control and raises EditValueChanging/EditValueChanged.
    Public Class BaseEdit
        Inherits BaseControl

        Private _properties As RepositoryItem
        Private _editValue As Object
        Private _inner As Control
        Private _innerBackColor As Color
        Protected Updating As Integer

        Public Sub New()
            _properties = CreateRepositoryItem()
            _properties._owner = Me
            SetStyle(ControlStyles.Selectable, True)
            Size = New Size(100, 20)
        End Sub

        Protected Overridable Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItem()
        End Function

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Properties As RepositoryItem
            Get
                Return _properties
            End Get
        End Property

        ''' Makes this editor use the settings of a standalone repository item (RepositoryItem.CreateEditor).
        Friend Sub UseProperties(item As RepositoryItem)
            _properties = item
            item._owner = Me
            OnPropertiesChanged()
            UpdateDisplay()
        End Sub

        ''' Puts the settings of Properties onto the inner controls.
        Friend Overridable Sub OnPropertiesChanged()
            If _inner Is Nothing Then Return
            _properties.Appearance.ApplyTo(_inner)
            _innerBackColor = _inner.BackColor
        End Sub

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler

        Public Property EnterMoveNextControl As Boolean
        Public Property MenuManager As Object
        Public Property IsModified As Boolean
        ''' <summary>
        ''' ErrorText is a plain stored string in this stub, so setting it shows no error icon or
        ''' message. In DevExpress, a non-empty ErrorText marks the editor with an error icon and
        ''' shows the text as its hint.
        ''' </summary>
        Public Property ErrorText As String
        ''' <summary>
        ''' BorderStyle is stored but never read, so the inner text box always keeps its fixed
        ''' single border. In DevExpress, the editor draws its border according to this setting.
        ''' </summary>
        Public Property BorderStyle As BorderStyles
        Public ReadOnly Property OldEditValue As Object

        <Bindable(True)>
        Public Overridable Property EditValue As Object
            Get
                Return _editValue
            End Get
            Set(value As Object)
                SetEditValueCore(value, True)
            End Set
        End Property

        ''' Sets the value; updateDisplay is False when the value comes from what the user typed.
        Protected Sub SetEditValueCore(value As Object, updateDisplay As Boolean)
            If TypeOf value Is DBNull Then value = Nothing
            If Object.Equals(_editValue, value) Then
                If updateDisplay Then Me.UpdateDisplay()
                Return
            End If
            Dim args As New ChangingEventArgs(_editValue, value)
            OnEditValueChanging(args)
            If args.Cancel Then
                Me.UpdateDisplay()
                Return
            End If
            _OldEditValue = _editValue
            _editValue = args.NewValue
            IsModified = True
            If updateDisplay Then Me.UpdateDisplay()
            OnEditValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnEditValueChanging(e As ChangingEventArgs)
            RaiseEvent EditValueChanging(Me, e)
            _properties.RaiseEditValueChanging(Me, e)
        End Sub

        Protected Overridable Sub OnEditValueChanged(e As EventArgs)
            RaiseEvent EditValueChanged(Me, e)
            _properties.RaiseEditValueChanged(Me, e)
        End Sub

        ''' Shows EditValue in the inner control.
        Protected Overridable Sub UpdateDisplay()
        End Sub

        Public Overrides Property Text As String
            Get
                Return _properties.GetDisplayText(_editValue)
            End Get
            Set(value As String)
                EditValue = value
            End Set
        End Property

        Public Overridable Function DoValidate() As Boolean
            Dim e As New CancelEventArgs()
            OnValidating(e)
            If e.Cancel Then Return False
            OnValidated(EventArgs.Empty)
            Return True
        End Function

        Public Overridable Sub SelectAll()
        End Sub

        ''' Hosts the control that shows the value and passes its keyboard and mouse events on as this editor's.
        Protected Sub SetInnerControl(c As Control)
            _inner = c
            Controls.Add(c)
            AddHandler c.KeyDown, Sub(s, e) InnerKeyDown(e)
            AddHandler c.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler c.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler c.Click, Sub(s, e) OnClick(e)
            AddHandler c.DoubleClick, Sub(s, e) OnDoubleClick(e)
            AddHandler c.MouseDown, Sub(s, e) OnMouseDown(TranslateMouse(c, e))
            AddHandler c.MouseUp, Sub(s, e) OnMouseUp(TranslateMouse(c, e))
            AddHandler c.GotFocus, AddressOf InnerGotFocus
            AddHandler c.LostFocus, AddressOf InnerLostFocus
            OnPropertiesChanged()
        End Sub

        Protected ReadOnly Property InnerControl As Control
            Get
                Return _inner
            End Get
        End Property

        Private Function TranslateMouse(c As Control, e As MouseEventArgs) As MouseEventArgs
            Return New MouseEventArgs(e.Button, e.Clicks, e.X + c.Left, e.Y + c.Top, e.Delta)
        End Function

        Private Sub InnerKeyDown(e As KeyEventArgs)
            OnKeyDown(e)
            If Not e.Handled AndAlso e.KeyCode = Keys.Enter AndAlso EnterMoveNextControl AndAlso Not (TypeOf _inner Is TextBox AndAlso DirectCast(_inner, TextBox).Multiline) Then
                e.Handled = True
                e.SuppressKeyPress = True
                Dim container = If(CType(FindForm(), Control), Parent)
                If container IsNot Nothing Then container.SelectNextControl(Me, True, True, True, True)
            End If
        End Sub

        Private Sub InnerGotFocus(sender As Object, e As EventArgs)
            Dim f = _properties.AppearanceFocused
            If f.Options.UseBackColor AndAlso Not f.BackColor.IsEmpty Then
                _innerBackColor = _inner.BackColor
                _inner.BackColor = f.BackColor
            End If
        End Sub

        Private Sub InnerLostFocus(sender As Object, e As EventArgs)
            Dim f = _properties.AppearanceFocused
            If f.Options.UseBackColor AndAlso Not f.BackColor.IsEmpty Then _inner.BackColor = _innerBackColor
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            If _inner IsNot Nothing AndAlso _inner.CanFocus Then _inner.Focus()
        End Sub

        ''' True while the editor or its inner control has the keyboard, as in DevExpress.
        Public Overrides ReadOnly Property Focused As Boolean
            Get
                Return MyBase.Focused OrElse (_inner IsNot Nothing AndAlso _inner.Focused)
            End Get
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            _properties.RaiseClick(Me, e)
        End Sub

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            _properties.RaiseDoubleClick(Me, e)
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            OnPropertiesChanged()
            UpdateDisplay()
        End Sub
    End Class

    Public Class TextEdit
        Inherits BaseEdit

        Protected ReadOnly Box As TextBox
        Private _dirty As Boolean

        Public Sub New()
            Box = New TextBox() With {.Dock = DockStyle.Fill, .BorderStyle = Windows.Forms.BorderStyle.FixedSingle}
            SetInnerControl(Box)
            AddHandler Box.TextChanged, AddressOf BoxTextChanged
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTextEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemTextEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Box.ReadOnly = Properties.ReadOnly
            ' In this stub, a MaxLength of zero or less caps the text box at 32767 characters. In
            ' DevExpress, a MaxLength of zero means the length is not limited.
            Box.MaxLength = If(Properties.MaxLength > 0, Properties.MaxLength, 32767)
            If Properties.Appearance.Options.UseTextOptions Then Box.TextAlign = Properties.Appearance.TextOptions.HorizontalAlignment()
        End Sub

        ''' Whether typing sets EditValue at once (plain and numeric text) or when the editor is left (dates, lookups).
        Protected Overridable ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Dim t = Properties.Mask.MaskType
                Return t <> Mask.MaskType.DateTime AndAlso t <> Mask.MaskType.DateTimeAdvancingCaret
            End Get
        End Property

        Private Sub BoxTextChanged(sender As Object, e As EventArgs)
            If Updating > 0 Then Return
            If ParsesWhileTyping Then
                SetEditValueCore(Properties.ParseText(Box.Text), False)
            Else
                _dirty = True
                OnTextTyped()
            End If
            OnTextChanged(EventArgs.Empty)
        End Sub

        ''' Called as the user types into an editor that takes the value when it is left.
        Protected Overridable Sub OnTextTyped()
        End Sub

        ''' Takes what the user typed as the new value.
        Protected Overridable Sub CommitText()
            If Not _dirty Then Return
            _dirty = False
            SetEditValueCore(Properties.ParseText(Box.Text), True)
        End Sub

        Protected Overrides Sub UpdateDisplay()
            _dirty = False
            Dim text = Properties.GetDisplayText(EditValue)
            If Box.Text = text Then Return
            Updating += 1
            Try
                Box.Text = text
            Finally
                Updating -= 1
            End Try
            OnTextChanged(EventArgs.Empty)
        End Sub

        Public Overrides Property Text As String
            Get
                Return Box.Text
            End Get
            Set(value As String)
                EditValue = If(ParsesWhileTyping, Properties.ParseText(If(value, "")), value)
                If Not ParsesWhileTyping Then UpdateDisplay()
            End Set
        End Property

        Public Property SelectionStart As Integer
            Get
                Return Box.SelectionStart
            End Get
            Set(value As Integer)
                Box.SelectionStart = value
            End Set
        End Property

        Public Property SelectionLength As Integer
            Get
                Return Box.SelectionLength
            End Get
            Set(value As Integer)
                Box.SelectionLength = value
            End Set
        End Property

        Public Overrides Sub SelectAll()
            Box.SelectAll()
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Enter Then CommitText()
            MyBase.OnKeyDown(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            CommitText()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnValidating(e As CancelEventArgs)
            CommitText()
            MyBase.OnValidating(e)
        End Sub
    End Class

    Public Class ButtonEdit
        Inherits TextEdit

        Private _buttons As List(Of Button)

        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemButtonEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemButtonEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If Properties.TextEditStyle <> TextEditStyles.Standard Then Box.ReadOnly = True
            Box.Visible = Properties.TextEditStyle <> TextEditStyles.HideTextEditor
            RebuildButtons()
        End Sub

        Private Sub RebuildButtons()
            If _buttons Is Nothing Then _buttons = New List(Of Button)
            For Each b In _buttons
                Controls.Remove(b)
                b.Dispose()
            Next
            _buttons.Clear()
            Dim list As IEnumerable(Of EditorButton) = Properties.Buttons
            If Properties.Buttons.Count = 0 Then list = {New EditorButton(Properties.DefaultButtonKind())}
            For Each eb In list.Reverse()
                If Not eb.Visible Then Continue For
                Dim btn As New Button() With {.Dock = DockStyle.Right, .Width = If(eb.Width > 0, eb.Width, 20), .Enabled = eb.Enabled,
                    .FlatStyle = FlatStyle.Flat, .Image = eb.Image, .Text = If(eb.Image Is Nothing, ButtonText(eb), ""), .TabStop = False,
                    .Margin = Padding.Empty, .Padding = Padding.Empty, .Tag = eb}
                btn.FlatAppearance.BorderSize = 1
                Dim target = eb
                AddHandler btn.Click, Sub() OnButtonClick(target)
                Controls.Add(btn)
                _buttons.Add(btn)
            Next
            Box.BringToFront()
        End Sub

        Protected Overridable Function ButtonText(b As EditorButton) As String
            Select Case b.Kind
                Case ButtonPredefines.Combo, ButtonPredefines.DropDown, ButtonPredefines.Down : Return "▾"
                Case ButtonPredefines.Up : Return "▴"
                Case ButtonPredefines.Close, ButtonPredefines.Delete, ButtonPredefines.Clear : Return "✕"
                Case ButtonPredefines.Plus : Return "+"
                Case ButtonPredefines.Minus : Return "−"
                Case ButtonPredefines.OK : Return "✓"
                Case ButtonPredefines.Search : Return "⌕"
                Case ButtonPredefines.Left, ButtonPredefines.SpinLeft : Return "◂"
                Case ButtonPredefines.Right, ButtonPredefines.SpinRight : Return "▸"
                Case ButtonPredefines.SpinUp : Return "▴"
                Case ButtonPredefines.SpinDown : Return "▾"
                Case ButtonPredefines.Glyph : Return If(b.Caption <> "", b.Caption, "…")
                Case Else : Return If(b.Caption <> "", b.Caption, "…")
            End Select
        End Function

        Protected Overridable Sub OnButtonClick(button As EditorButton)
            If Properties.ReadOnly Then Return
            Dim e As New ButtonPressedEventArgs(button)
            RaiseEvent ButtonPressed(Me, e)
            ' ButtonPressed and ButtonClick both fire here on the button's click, one right after
            ' the other and with the same arguments. DevExpress raises ButtonPressed when the
            ' button is pressed down and ButtonClick only once it is released.
            RaiseEvent ButtonClick(Me, e)
            Properties.RaiseButtonClick(Me, e)
        End Sub
    End Class

    ''' A button editor with a drop-down: the Combo/DropDown button (or the first, plain one) opens the popup.
    Public Class PopupBaseEdit
        Inherits ButtonEdit

        ' One drop-down per editor, freed with the editor: one freed as it closes ended Mono's message loop, which still held it.
        Private _dropDown As PopupDropDown
        Private _content As Control
        Private _contentHome As Control

        Public Event QueryPopUp As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event Closed As EventHandler

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPopupBase()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPopupBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupBase)
            End Get
        End Property

        Private _typed As Boolean

        Protected Overrides Sub OnTextTyped()
            _typed = True
            MyBase.OnTextTyped()
        End Sub

        Public ReadOnly Property IsPopupOpen As Boolean
            Get
                Return _dropDown IsNot Nothing AndAlso _dropDown.Visible
            End Get
        End Property

        Protected Overrides Function ButtonText(b As EditorButton) As String
            If IsPopupButton(b) Then Return "▾"
            Return MyBase.ButtonText(b)
        End Function

        Protected Function IsPopupButton(b As EditorButton) As Boolean
            If b.Kind = ButtonPredefines.Combo OrElse b.Kind = ButtonPredefines.DropDown Then Return True
            Return b.Kind = ButtonPredefines.Glyph AndAlso b.Caption = "" AndAlso b.Image Is Nothing AndAlso
                (Properties.Buttons.Count = 0 OrElse Properties.Buttons(0) Is b)
        End Function

        Protected Overrides Sub OnButtonClick(button As EditorButton)
            If Properties.ReadOnly Then Return
            If IsPopupButton(button) Then
                If IsPopupOpen Then ClosePopup() Else ShowPopup()
            End If
            MyBase.OnButtonClick(button)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If (e.Alt AndAlso e.KeyCode = Keys.Down) OrElse e.KeyCode = Keys.F4 Then
                ShowPopup()
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Public Overridable Sub ShowPopup()
            If IsPopupOpen OrElse Properties.ReadOnly Then Return
            Dim e As New CancelEventArgs()
            RaiseEvent QueryPopUp(Me, e)
            Properties.RaiseQueryPopUp(Me, e)
            If e.Cancel Then Return
            Dim content = CreatePopupContent()
            If content Is Nothing Then Return
            If _dropDown Is Nothing Then
                _dropDown = New PopupDropDown() With {.Padding = Padding.Empty, .AutoSize = True}
                AddHandler _dropDown.Closed, AddressOf DropDownClosed
                AddHandler _dropDown.Closing, AddressOf DropDownClosing
            End If
            ReleaseContent()
            _content = content
            _contentHome = content.Parent
            content.Visible = True
            _dropDown.Items.Add(New ToolStripControlHost(content) With {.Margin = Padding.Empty, .Padding = Padding.Empty, .AutoSize = False,
                .Size = content.Size, .Font = content.Font})
            _dropDown.Show(Me, New Point(0, Height))
            ' The open popup's editor holds the focus: the one that had it leaves now, not when the popup closes.
            If CanFocus AndAlso Not ContainsFocus Then Focus()
            ' A popup opened by typing leaves the keyboard with the text box, so that the typing goes on there
            ' (Mono's drop-down would take every key while it is open).
            If _typed AndAlso Box.Focused Then
                GetType(ToolStrip).GetProperty("KeyboardActive", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.SetValue(_dropDown, False)
            Else
                content.Focus()
            End If
            _typed = False
            RaiseEvent Popup(Me, EventArgs.Empty)
            Properties.RaisePopup(Me, EventArgs.Empty)
        End Sub

        ''' A press on the popup's own button leaves it open: the click that follows closes it.
        Private Sub DropDownClosing(sender As Object, e As ToolStripDropDownClosingEventArgs)
            Dim b = TryCast(GetChildAtPoint(PointToClient(MousePosition)), Button)
            If e.CloseReason = ToolStripDropDownCloseReason.AppClicked AndAlso TypeOf b?.Tag Is EditorButton Then e.Cancel = IsPopupButton(b.Tag)
        End Sub

        Private Sub DropDownClosed(sender As Object, e As ToolStripDropDownClosedEventArgs)
            ' A pick from the popup is the user's edit: the editor has the focus when it sets the value.
            If CanFocus Then Focus()
            OnPopupClosed(_content)
            If _contentHome IsNot Nothing Then
                _content.Visible = False
                _contentHome.Controls.Add(_content)
            End If
            RaiseEvent Closed(Me, EventArgs.Empty)
            Properties.RaiseClosed(Me, EventArgs.Empty)
        End Sub

        ''' Takes the last popup's content out of the drop-down; a control made for that popup alone is freed.
        Private Sub ReleaseContent()
            _dropDown.Items.Clear()
            If _content IsNot Nothing AndAlso _contentHome Is Nothing Then _content.Dispose()
            _content = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso _dropDown IsNot Nothing Then
                ReleaseContent()
                _dropDown.Dispose()
                _dropDown = Nothing
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' Leaves the arrow keys and Enter to the list it shows (Mono's drop-down would take them to move between its items),
        ''' and the keyboard when it closes (Mono keeps a closed drop-down as the target of every key until the next click).
        Private Class PopupDropDown
            Inherits ToolStripDropDown

            Protected Overrides Sub OnClosed(e As ToolStripDropDownClosedEventArgs)
                OnItemClicked(New ToolStripItemClickedEventArgs(Nothing))
                MyBase.OnClosed(e)
            End Sub

            ''' Closes as Escape does: Mono's Close leaves a closed drop-down holding the keyboard.
            Friend Sub Dismiss()
                If Not ProcessDialogKey(Keys.Escape) Then Close(ToolStripDropDownCloseReason.CloseCalled)
            End Sub

            Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
                Select Case keyData And Keys.KeyCode
                    Case Keys.Up, Keys.Down, Keys.Left, Keys.Right, Keys.PageUp, Keys.PageDown, Keys.Home, Keys.End, Keys.Enter
                        Return False
                End Select
                Return MyBase.ProcessDialogKey(keyData)
            End Function
        End Class

        Public Overridable Sub ClosePopup()
            If IsPopupOpen Then _dropDown.Dismiss()
        End Sub

        ''' Closes the popup as the user's cancel would.
        Public Sub CancelPopup()
            ' CancelPopup closes the popup exactly as ClosePopup does and runs the same closed
            ' handling. In DevExpress, CancelPopup discards the changes made in the popup, while
            ' ClosePopup accepts them.
            ClosePopup()
        End Sub

        ''' The control shown in the popup; Nothing shows no popup.
        Protected Overridable Function CreatePopupContent() As Control
            Return Nothing
        End Function

        Protected Overridable Sub OnPopupClosed(content As Control)
        End Sub
    End Class

End Namespace

' Stand-in for the DevExpress.XtraEditors buttons, labels, panels, forms, list box and message box (DevExpress WinForms), on System.Windows.Forms.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls

Namespace DevExpress.XtraEditors

    ''' <summary>
    ''' Imitates the DevExpress buttons, labels, panels, forms, list box and message box by
    ''' subclassing the standard Windows Forms controls. Most of the extra DevExpress properties are
    ''' kept only as stored values.
    ''' </summary>
    Public Class SimpleButton
        Inherits Button

        Public Property StyleController As IStyleController
        Public Property MenuManager As Object
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        ''' <summary>
        ''' This Appearance is stored but never applied to the button in this stub. In DevExpress,
        ''' its colors and font change how the button looks.
        ''' </summary>
        Public ReadOnly Property Appearance As New AppearanceObject()
        ''' <summary>
        ''' The image set here is never drawn by this stub, whereas DevExpress shows it on the
        ''' button.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New SimpleButtonImageOptions()
    End Class

    Public Class SimpleButtonImageOptions
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ImageList As Object
    End Class

    ''' A button with an arrow part at its right: the arrow raises ArrowButtonClick and shows DropDownControl (a popup menu).
    Public Class DropDownButton
        Inherits SimpleButton

        Private Const ArrowWidth As Integer = 16

        Public Property DropDownControl As Object
        Public Event ArrowButtonClick As EventHandler

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso e.X >= Width - ArrowWidth AndAlso ClientRectangle.Contains(e.Location) Then
                RaiseEvent ArrowButtonClick(Me, EventArgs.Empty)
                If DropDownControl IsNot Nothing Then DropDownControl.ShowPopup(PointToScreen(New Point(0, Height)))
                Capture = False
                Return
            End If
            MyBase.OnMouseUp(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim x = Width - ArrowWidth
            e.Graphics.DrawLine(SystemPens.ControlDark, x, 4, x, Height - 5)
            Dim cx = x + ArrowWidth \ 2, cy = Height \ 2
            e.Graphics.FillPolygon(SystemBrushes.ControlText, {New Point(cx - 4, cy - 2), New Point(cx + 4, cy - 2), New Point(cx, cy + 2)})
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Public Sub New()
            AddHandler Appearance.Changed, Sub() ApplyAppearance()
        End Sub

        Public Property StyleController As IStyleController
        Public Property AllowHtmlString As Boolean
        Public ReadOnly Property Appearance As New AppearanceObject()

        Private Sub ApplyAppearance()
            Appearance.ApplyTo(Me)
            If Appearance.Options.UseTextOptions Then TextAlign = Appearance.TextOptions.ContentAlignment()
            If Appearance.Options.UseImage AndAlso Appearance.Image IsNot Nothing Then
                Image = Appearance.Image
                ImageAlign = ContentAlignment.MiddleLeft
            End If
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ApplyAppearance()
        End Sub

        ''' Html strings show their plain text.
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                ' The tags are removed before storing, so Text later returns the stripped string
                ' and no formatting is drawn. DevExpress keeps the markup in Text and renders it.
                If AllowHtmlString AndAlso value IsNot Nothing Then value = System.Text.RegularExpressions.Regex.Replace(value, "<[^>]+>", "")
                MyBase.Text = value
            End Set
        End Property
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize

        Private _border As BorderStyles

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
            MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        Public Property ContentImage As Image

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                ' Every style except NoBorder becomes the same single flat line here. DevExpress
                ' draws each style differently, or the skin border for Default.
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If ContentImage IsNot Nothing Then e.Graphics.DrawImage(ContentImage, 0, 0)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' A panel with its caption drawn at the top.
    Public Class GroupControl
        Inherits PanelControl

        Public Sub New()
            Padding = New Padding(2, 22, 2, 2)
        End Sub

        Public ReadOnly Property AppearanceCaption As New AppearanceObject()

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width, 20)
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, r)
            TextRenderer.DrawText(e.Graphics, Text, If(AppearanceCaption.Font, Font), New Rectangle(6, 0, Width - 8, 20), ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub
    End Class

    Public Class XtraForm
        Inherits Form

        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        Public ReadOnly Property Appearance As New AppearanceObject()

        ' As on Windows, a modal form that is hidden ends its ShowDialog (Cancel); Mono's modal loop would go on unseen.
        Protected Overrides Sub OnVisibleChanged(e As EventArgs)
            MyBase.OnVisibleChanged(e)
            If Not Visible AndAlso Modal AndAlso DialogResult = DialogResult.None Then DialogResult = DialogResult.Cancel
        End Sub
    End Class

    Public Class XtraUserControl
        Inherits UserControl

        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()
        Public ReadOnly Property Appearance As New AppearanceObject()
    End Class

    Public Class VScrollBar
        Inherits Windows.Forms.VScrollBar
    End Class

    Public Class HScrollBar
        Inherits Windows.Forms.HScrollBar
    End Class

    Public NotInheritable Class XtraMessageBox
        ''' <summary>
        ''' Each overload passes straight to the standard Windows Forms MessageBox, so the system
        ''' dialog appears rather than the skinned DevExpress message box.
        ''' </summary>
        Public Shared Function Show(text As String) As DialogResult
            Return MessageBox.Show(text)
        End Function

        Public Shared Function Show(text As String, caption As String) As DialogResult
            Return MessageBox.Show(text, caption)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(text, caption, buttons)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon)
        End Function

        Public Shared Function Show(text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(text, caption, buttons, icon, defaultButton)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String) As DialogResult
            Return MessageBox.Show(owner, text)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String) As DialogResult
            Return MessageBox.Show(owner, text, caption)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon)
        End Function

        Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon, defaultButton As MessageBoxDefaultButton) As DialogResult
            Return MessageBox.Show(owner, text, caption, buttons, icon, defaultButton)
        End Function
    End Class

    ''' A checked list whose Items are CheckedListBoxItem (value, description, check state); ItemCheck is raised after a state changed.
    Public Class CheckedListBoxControl
        Inherits CheckedListBox
        Implements ISupportInitialize

        Private _syncing As Boolean
        Private _toolTipController As ToolTipController

        Public Shadows Event ItemCheck As ItemCheckEventHandler

        Public Sub New()
            IntegralHeight = False
            AddHandler Items.CollectionChanged, Sub() SyncItems()
            AddHandler Items.CheckStateChanged, AddressOf ItemCheckStateChanged
        End Sub

        Public Shadows ReadOnly Property Items As New CheckedListBoxItemCollection()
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

        Private Sub SyncItems()
            If _syncing Then Return
            _syncing = True
            Try
                BeginUpdate()
                MyBase.Items.Clear()
                For Each i In Items
                    MyBase.Items.Add(i, i.CheckState)
                Next
                EndUpdate()
            Finally
                _syncing = False
            End Try
        End Sub

        ''' A state set in code on an item is drawn and raises ItemCheck, as a click does.
        Private Sub ItemCheckStateChanged(item As CheckedListBoxItem)
            Dim index = Items.IndexOf(item)
            If _syncing OrElse index < 0 OrElse index >= MyBase.Items.Count Then Return
            MyBase.SetItemCheckState(index, item.CheckState)
        End Sub

        Public Sub SetItemCheckState(index As Integer, state As CheckState)
            MyBase.SetItemCheckState(index, state)
        End Sub

        Protected Overrides Sub OnItemCheck(ice As Windows.Forms.ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            If _syncing OrElse ice.Index < 0 OrElse ice.Index >= Items.Count Then Return
            Items(ice.Index).CheckState = ice.NewValue
            RaiseEvent ItemCheck(Me, New Controls.ItemCheckEventArgs(ice.Index, ice.NewValue))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

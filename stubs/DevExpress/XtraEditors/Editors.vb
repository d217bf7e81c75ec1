' Stand-in for the DevExpress.XtraEditors editors (MemoEdit, DateEdit, TimeEdit, SpinEdit, LookUpEdit, ComboBoxEdit, CheckEdit...), on System.Windows.Forms.
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors

    Public Class MemoEdit
        Inherits TextEdit

        Public Sub New()
            Box.Multiline = True
            Box.AcceptsReturn = True
            Size = New Size(100, 96)
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemMemoEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemMemoEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemMemoEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Dim p = TryCast(MyBase.Properties, RepositoryItemMemoEdit)
            If p Is Nothing Then Return
            Box.ScrollBars = p.ScrollBars
            Box.WordWrap = p.WordWrap
        End Sub
    End Class

    Public Class DateEdit
        Inherits PopupBaseEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemDateEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemDateEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemDateEdit)
            End Get
        End Property

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property DateTime As Date
            Get
                Return If(TypeOf EditValue Is Date, CDate(EditValue), Date.MinValue)
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        Protected Overrides Function CreatePopupContent() As Control
            Dim cal As New MonthCalendar() With {.MaxSelectionCount = 1}
            If TypeOf EditValue Is Date Then cal.SetDate(CDate(EditValue))
            AddHandler cal.DateSelected, Sub(s, e)
                                             Dim time = If(TypeOf EditValue Is Date, CDate(EditValue).TimeOfDay, TimeSpan.Zero)
                                             EditValue = e.Start.Date.Add(time)
                                             ClosePopup()
                                         End Sub
            Return cal
        End Function
    End Class

    Public Class BaseSpinEdit
        Inherits ButtonEdit

        Public Event Spin As SpinEventHandler

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSpinEdit()
        End Function

        ' The editor's own button (the designer's, or the default one) is its spin pair, one above the other in one button's width.
        Protected Overrides Function ButtonText(b As EditorButton) As String
            Return If(b.Kind = ButtonPredefines.Ellipsis, "↕", MyBase.ButtonText(b))
        End Function

        Protected Overrides Sub OnButtonClick(button As EditorButton)
            Select Case button.Kind
                Case ButtonPredefines.SpinUp, ButtonPredefines.Up, ButtonPredefines.Plus
                    DoSpin(True)
                Case ButtonPredefines.SpinDown, ButtonPredefines.Down, ButtonPredefines.Minus
                    DoSpin(False)
                Case ButtonPredefines.Glyph, ButtonPredefines.Ellipsis
                    DoSpin(PointToClient(MousePosition).Y < Height \ 2)
            End Select
            MyBase.OnButtonClick(button)
        End Sub

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            If e.KeyCode = Keys.Up OrElse e.KeyCode = Keys.Down Then
                DoSpin(e.KeyCode = Keys.Up)
                e.Handled = True
            End If
            MyBase.OnKeyDown(e)
        End Sub

        Private Sub DoSpin(up As Boolean)
            If MyBase.Properties.ReadOnly Then Return
            CommitText()
            Dim e As New SpinEventArgs(up)
            RaiseEvent Spin(Me, e)
            Dim p = TryCast(MyBase.Properties, RepositoryItemSpinEdit)
            If p IsNot Nothing Then p.RaiseSpin(Me, e)
            If Not e.Handled Then SpinDefault(up)
        End Sub

        Protected Overridable Sub SpinDefault(up As Boolean)
        End Sub
    End Class

    Public Class SpinEdit
        Inherits BaseSpinEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemSpinEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemSpinEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemSpinEdit)
            End Get
        End Property

        Public Property Value As Decimal
            Get
                If EditValue Is Nothing Then Return 0D
                Dim d As Decimal
                Decimal.TryParse(Convert.ToString(EditValue), d)
                Return d
            End Get
            Set(value As Decimal)
                EditValue = Properties.Clamp(value)
            End Set
        End Property

        Protected Overrides Sub SpinDefault(up As Boolean)
            Value = Value + If(up, Properties.Increment, -Properties.Increment)
        End Sub
    End Class

    Public Class TimeEdit
        Inherits BaseSpinEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemTimeEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemTimeEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemTimeEdit)
            End Get
        End Property

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property Time As Date
            Get
                If TypeOf EditValue Is Date Then Return CDate(EditValue)
                If TypeOf EditValue Is TimeSpan Then Return Date.MinValue.Add(CType(EditValue, TimeSpan))
                Return Date.MinValue
            End Get
            Set(value As Date)
                EditValue = value
            End Set
        End Property

        ''' <summary>
        ''' Spinning always changes the hour, wherever the caret stands in the text; DevExpress
        ''' TimeEdit spins the part of the time under the caret, such as the minutes or seconds.
        ''' </summary>
        Protected Overrides Sub SpinDefault(up As Boolean)
            ' The hour turns within the day, as on a clock: 00:00 down is 23:00 (a time on the first day had no hour before it).
            Time = Time.Date.AddHours((Time.Hour + If(up, 1, 23)) Mod 24).Add(Time.TimeOfDay - TimeSpan.FromHours(Time.Hour))
        End Sub
    End Class

    Public Class LookUpEditBase
        Inherits PopupBaseEdit

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEditBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemLookUpEditBase)
            End Get
        End Property

        Public ReadOnly Property ItemIndex As Integer
            Get
                Dim row = Properties.GetDataSourceRowByKeyValue(EditValue)
                Return If(row Is Nothing, -1, Properties.Rows().IndexOf(row))
            End Get
        End Property

        Public Function GetSelectedDataRow() As Object
            Return Properties.GetDataSourceRowByKeyValue(EditValue)
        End Function

        ''' Typed text selects the first row whose text starts with it.
        Protected Overrides Sub CommitText()
            Dim text = Box.Text
            If text = Properties.GetDisplayText(EditValue) Then Return
            If text = "" Then
                EditValue = Nothing
                Return
            End If
            For Each row In Properties.Rows()
                If Properties.RowText(row).StartsWith(text, StringComparison.CurrentCultureIgnoreCase) Then
                    EditValue = Properties.RowValue(row)
                    Return
                End If
            Next
            UpdateDisplay()
        End Sub

        Protected Overrides Function CreatePopupContent() As Control
            Dim list As New ListView() With {.View = View.Details, .FullRowSelect = True, .MultiSelect = False, .HideSelection = False,
                .HeaderStyle = If(ShowsHeader(), ColumnHeaderStyle.Nonclickable, ColumnHeaderStyle.None)}
            Dim cols = PopupColumns()
            For Each c In cols
                list.Columns.Add(c.Caption, Math.Max(60, c.Width * 3))
            Next
            Dim rows = Properties.Rows()
            For Each row In rows
                Dim cells = cols.Select(Function(c)
                                            Dim v = Repository.DataSourceHelper.GetValue(row, c.FieldName)
                                            If v Is Nothing Then Return ""
                                            If c.FormatString <> "" AndAlso TypeOf v Is IFormattable Then Return DirectCast(v, IFormattable).ToString(c.FormatString, Nothing)
                                            Return v.ToString()
                                        End Function).ToArray()
                Dim item As New ListViewItem(cells) With {.Tag = row}
                list.Items.Add(item)
                If Repository.DataSourceHelper.SameValue(Properties.RowValue(row), EditValue) Then item.Selected = True
            Next
            Dim w = Math.Max(Width, list.Columns.Cast(Of ColumnHeader)().Sum(Function(h) h.Width) + 24)
            If Properties.PopupWidth > 0 Then w = Properties.PopupWidth
            list.Size = New Size(w, Math.Min(Math.Max(rows.Count, 1), Math.Max(Properties.DropDownRows, 7)) * 18 + 28)
            Dim pick = Sub()
                           If list.SelectedItems.Count = 0 Then Return
                           ' The popup closes before the value is set, so the editor has the focus when its value changes.
                           Dim value = Properties.RowValue(list.SelectedItems(0).Tag)
                           ClosePopup()
                           EditValue = value
                       End Sub
            AddHandler list.ItemActivate, Sub() pick()
            AddHandler list.MouseClick, Sub() pick()
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter Then pick()
                                     End Sub
            Return list
        End Function

        Protected Overridable Function ShowsHeader() As Boolean
            Return False
        End Function

        Protected Overridable Function PopupColumns() As List(Of LookUpColumnInfo)
            Return New List(Of LookUpColumnInfo) From {New LookUpColumnInfo(Properties.DisplayMember, Properties.DisplayMember, 60)}
        End Function
    End Class

    Public Class LookUpEdit
        Inherits LookUpEditBase

        Public Event CustomDisplayText As CustomDisplayTextEventHandler

        Public Sub New()
            AddHandler MyBase.Properties.CustomDisplayText, Sub(s, e)
                                                                If s Is Me Then RaiseEvent CustomDisplayText(Me, e)
                                                            End Sub
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemLookUpEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemLookUpEdit)
            End Get
        End Property

        Protected Overrides Function ShowsHeader() As Boolean
            Return Properties.ShowHeader AndAlso Properties.Columns.Count > 1
        End Function

        Protected Overrides Function PopupColumns() As List(Of LookUpColumnInfo)
            Dim cols = Properties.Columns.Where(Function(c) c.Visible AndAlso Not String.IsNullOrEmpty(c.FieldName)).ToList()
            If cols.Count = 0 Then Return MyBase.PopupColumns()
            Return cols
        End Function
    End Class

    Public Class ComboBoxEdit
        Inherits PopupBaseEdit

        Public Event SelectedIndexChanged As EventHandler
        Public Event SelectedValueChanged As EventHandler

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemComboBox()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemComboBox)
            End Get
        End Property

        ''' The items the list shows.
        Protected Overridable Function ListItems() As IList
            Return Properties.Items
        End Function

        ''' The value that picking an item sets.
        Protected Overridable Function ItemValue(item As Object) As Object
            Return item
        End Function

        Public Property SelectedIndex As Integer
            Get
                Dim items = ListItems()
                For i = 0 To items.Count - 1
                    If Object.Equals(ItemValue(items(i)), EditValue) Then Return i
                Next
                Return -1
            End Get
            Set(value As Integer)
                Dim items = ListItems()
                EditValue = If(value >= 0 AndAlso value < items.Count, ItemValue(items(value)), Nothing)
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Dim i = SelectedIndex
                Return If(i < 0, Nothing, ListItems()(i))
            End Get
            Set(value As Object)
                SelectedIndex = ListItems().IndexOf(value)
            End Set
        End Property

        ' Without its text editor a combo still shows its value (read-only) beside its button.
        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            If Properties.TextEditStyle = TextEditStyles.HideTextEditor Then Box.Visible = True
        End Sub

        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            RaiseEvent SelectedValueChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Function CreatePopupContent() As Control
            Dim items = ListItems()
            Dim list As New ListBox() With {.IntegralHeight = False}
            For Each i In items
                list.Items.Add(i)
            Next
            list.SelectedIndex = SelectedIndex
            list.Size = New Size(Width, Math.Min(Math.Max(items.Count, 1), Math.Max(Properties.DropDownRows, 7)) * list.ItemHeight + 6)
            Dim pick = Sub()
                           If list.SelectedIndex < 0 Then Return
                           SelectedIndex = list.SelectedIndex
                           ClosePopup()
                       End Sub
            AddHandler list.MouseClick, Sub() pick()
            AddHandler list.KeyDown, Sub(s, e)
                                         If e.KeyCode = Keys.Enter Then pick()
                                     End Sub
            Return list
        End Function
    End Class

    Public Class ImageComboBoxEdit
        Inherits ComboBoxEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemImageComboBox()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemImageComboBox
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemImageComboBox)
            End Get
        End Property

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub CommitText()
            UpdateDisplay()
        End Sub

        ''' <summary>
        ''' The list shows each item's text only; DevExpress ImageComboBoxEdit also draws the item's
        ''' image from the editor's image list, both in the drop-down and in the edit box.
        ''' </summary>
        Protected Overrides Function ListItems() As IList
            Return Properties.Items
        End Function

        Protected Overrides Function ItemValue(item As Object) As Object
            Return DirectCast(item, ImageComboBoxItem).Value
        End Function

        Public Shadows Property SelectedItem As ImageComboBoxItem
            Get
                Return DirectCast(MyBase.SelectedItem, ImageComboBoxItem)
            End Get
            Set(value As ImageComboBoxItem)
                MyBase.SelectedItem = value
            End Set
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Box.ReadOnly = True
        End Sub
    End Class

    Public Class CheckedComboBoxEdit
        Inherits PopupBaseEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckedComboBoxEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckedComboBoxEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckedComboBoxEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Box.ReadOnly = True
            If Properties IsNot Nothing AndAlso EditValue IsNot Nothing Then Properties.CheckFromValue(EditValue)
        End Sub

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub CommitText()
            UpdateDisplay()
        End Sub

        Public Sub SetEditValue(value As Object)
            EditValue = value
        End Sub

        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            Properties.CheckFromValue(EditValue)
            MyBase.OnEditValueChanged(e)
        End Sub

        Public Sub CheckAll()
            For Each i In Properties.Items
                i.CheckState = CheckState.Checked
            Next
            EditValue = Properties.JoinChecked()
        End Sub

        Protected Overrides Function CreatePopupContent() As Control
            Dim list As New CheckedListBox() With {.CheckOnClick = True, .IntegralHeight = False}
            For Each i In Properties.Items
                list.Items.Add(i, i.CheckState = CheckState.Checked)
            Next
            list.Size = New Size(Math.Max(Width, 150), Math.Min(Math.Max(Properties.Items.Count, 1), 12) * 18 + 8)
            Return list
        End Function

        Protected Overrides Sub OnPopupClosed(content As Control)
            Dim list = DirectCast(content, CheckedListBox)
            For i = 0 To list.Items.Count - 1
                DirectCast(list.Items(i), CheckedListBoxItem).CheckState = list.GetItemCheckState(i)
            Next
            EditValue = Properties.JoinChecked()
        End Sub
    End Class

    Public Class PopupContainerEdit
        Inherits PopupBaseEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPopupContainerEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPopupContainerEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPopupContainerEdit)
            End Get
        End Property

        Protected Overrides Function CreatePopupContent() As Control
            If Properties.PopupControl IsNot Nothing Then Properties.PopupControl.OwnerEdit = Me
            Return Properties.PopupControl
        End Function
    End Class

    ''' The panel a PopupContainerEdit shows as its popup; hidden where the designer put it.
    Public Class PopupContainerControl
        Inherits PanelControl

        Public Sub New()
            Visible = False
        End Sub

        ''' The editor whose popup shows this panel; set when it opens.
        Public Property OwnerEdit As PopupContainerEdit
    End Class

    Public Class CheckEdit
        Inherits BaseEdit

        Private ReadOnly _box As New CheckBox() With {.Dock = DockStyle.Fill, .AutoEllipsis = True}
        Private Shared ReadOnly _radioGroups As New Dictionary(Of Integer, List(Of WeakReference))

        Public Event CheckedChanged As EventHandler
        Public Event CheckStateChanged As EventHandler

        Public Sub New()
            Size = New Size(75, 19)
            SetInnerControl(_box)
            AddHandler _box.CheckStateChanged, Sub()
                                                   If Updating > 0 Then Return
                                                   SetEditValueCore(ValueOf(_box.CheckState), False)
                                               End Sub
            EditValue = Properties.ValueUnchecked
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemCheckEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemCheckEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemCheckEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            _box.Text = Properties.Caption
            _box.AutoCheck = Not Properties.ReadOnly
            _box.ThreeState = Properties.AllowGrayed
        End Sub

        Private Function ValueOf(state As CheckState) As Object
            Select Case state
                Case CheckState.Checked : Return Properties.ValueChecked
                Case CheckState.Indeterminate : Return Properties.ValueGrayed
                Case Else : Return Properties.ValueUnchecked
            End Select
        End Function

        Public Property Checked As Boolean
            Get
                Return CheckState = CheckState.Checked
            End Get
            Set(value As Boolean)
                CheckState = If(value, CheckState.Checked, CheckState.Unchecked)
            End Set
        End Property

        Public Property CheckState As CheckState
            Get
                Return Properties.StateOf(EditValue)
            End Get
            Set(value As CheckState)
                EditValue = ValueOf(value)
            End Set
        End Property

        Protected Overrides Sub UpdateDisplay()
            Updating += 1
            Try
                _box.CheckState = Properties.StateOf(EditValue)
            Finally
                Updating -= 1
            End Try
        End Sub

        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            If Properties.CheckStyle = CheckStyles.Radio AndAlso Checked AndAlso Parent IsNot Nothing Then
                For Each other In Parent.Controls.OfType(Of CheckEdit)()
                    If other IsNot Me AndAlso other.Properties.CheckStyle = CheckStyles.Radio AndAlso
                       other.Properties.RadioGroupIndex = Properties.RadioGroupIndex AndAlso other.Checked Then other.Checked = False
                Next
            End If
            MyBase.OnEditValueChanged(e)
            RaiseEvent CheckedChanged(Me, e)
            RaiseEvent CheckStateChanged(Me, e)
            Properties.RaiseCheckedChanged(Me, e)
        End Sub

        Public Overrides Property Text As String
            Get
                Return Properties.Caption
            End Get
            Set(value As String)
                Properties.Caption = value
            End Set
        End Property
    End Class

    Public Class PictureEdit
        Inherits BaseEdit

        Private ReadOnly _picture As New PictureBox() With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}

        Public Sub New()
            SetInnerControl(_picture)
            ' The menu offers only Load and Clear; DevExpress PictureEdit's built-in context menu
            ' also has Cut, Copy, Paste, Delete and Save.
            Dim menu As New ContextMenuStrip()
            menu.Items.Add("Load...", Nothing, Sub() LoadImage())
            menu.Items.Add("Clear", Nothing, Sub() EditValue = Nothing)
            AddHandler menu.Opening, Sub(s, e) e.Cancel = Not Properties.ShowMenu OrElse Properties.ReadOnly
            _picture.ContextMenuStrip = menu
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemPictureEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemPictureEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemPictureEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Select Case Properties.SizeMode
                Case PictureSizeMode.Stretch : _picture.SizeMode = PictureBoxSizeMode.StretchImage
                Case PictureSizeMode.Clip : _picture.SizeMode = PictureBoxSizeMode.Normal
                Case Else : _picture.SizeMode = PictureBoxSizeMode.Zoom
            End Select
        End Sub

        ''' The shown image; EditValue may hold an Image or its bytes (a byte array or a LINQ Binary).
        Public Property Image As Image
            Get
                Return _picture.Image
            End Get
            Set(value As Image)
                If Properties.PictureStoreMode = PictureStoreMode.ByteArray AndAlso value IsNot Nothing Then
                    Using ms As New IO.MemoryStream()
                        value.Save(ms, Imaging.ImageFormat.Png)
                        EditValue = ms.ToArray()
                    End Using
                    _picture.Image = value
                Else
                    EditValue = value
                End If
            End Set
        End Property

        Protected Overrides Sub UpdateDisplay()
            Dim v = EditValue
            If v Is Nothing OrElse TypeOf v Is Image Then
                _picture.Image = DirectCast(v, Image)
                Return
            End If
            Dim bytes = TryCast(v, Byte())
            If bytes Is Nothing Then
                Dim toArray = v.GetType().GetMethod("ToArray", Type.EmptyTypes)
                If toArray IsNot Nothing Then bytes = TryCast(toArray.Invoke(v, Nothing), Byte())
            End If
            _picture.Image = Nothing
            If bytes Is Nothing OrElse bytes.Length = 0 Then Return
            Try
                _picture.Image = Image.FromStream(New IO.MemoryStream(bytes))
            Catch ex As ArgumentException
            End Try
        End Sub

        Public Sub LoadImage()
            Using dlg As New OpenFileDialog() With {.Filter = "Images|*.bmp;*.gif;*.jpg;*.jpeg;*.png;*.tif;*.tiff|All files|*.*"}
                If dlg.ShowDialog(FindForm()) <> DialogResult.OK Then Return
                Using fs = IO.File.OpenRead(dlg.FileName)
                    Image = New Bitmap(Image.FromStream(fs))
                End Using
            End Using
        End Sub
    End Class

    Public Class RadioGroup
        Inherits BaseEdit

        Private ReadOnly _panel As New FlowLayoutPanel() With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .AutoScroll = True}

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            SetInnerControl(_panel)
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemRadioGroup()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemRadioGroup
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemRadioGroup)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            _panel.Controls.Clear()
            For Each item In Properties.Items
                Dim rb As New RadioButton() With {.Text = item.ToString(), .AutoSize = True, .Tag = item, .Enabled = item.Enabled}
                AddHandler rb.CheckedChanged, Sub(s, e)
                                                  Dim r = DirectCast(s, RadioButton)
                                                  If Updating = 0 AndAlso r.Checked Then SetEditValueCore(DirectCast(r.Tag, RadioGroupItem).Value, False)
                                              End Sub
                _panel.Controls.Add(rb)
            Next
            UpdateDisplay()
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return Properties.Items.GetItemIndexByValue(EditValue)
            End Get
            Set(value As Integer)
                EditValue = If(value >= 0 AndAlso value < Properties.Items.Count, Properties.Items(value).Value, Nothing)
            End Set
        End Property

        Protected Overrides Sub UpdateDisplay()
            Updating += 1
            Try
                For Each rb In _panel.Controls.OfType(Of RadioButton)()
                    rb.Checked = Repository.DataSourceHelper.SameValue(DirectCast(rb.Tag, RadioGroupItem).Value, EditValue)
                Next
            Finally
                Updating -= 1
            End Try
        End Sub

        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            MyBase.OnEditValueChanged(e)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub
    End Class

    Public Class ColorEdit
        Inherits PopupBaseEdit

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemColorEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemColorEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemColorEdit)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            Box.ReadOnly = True
        End Sub

        Protected Overrides ReadOnly Property ParsesWhileTyping As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Sub CommitText()
            UpdateDisplay()
        End Sub

        Friend Shared Function ToColor(value As Object) As Color
            If TypeOf value Is Color Then Return CType(value, Color)
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return Color.Empty
            Return Color.FromArgb(Convert.ToInt32(value))
        End Function

        Public Property Color As Color
            Get
                Return ToColor(EditValue)
            End Get
            Set(value As Color)
                EditValue = If(Properties.StoreColorAsInteger, CObj(value.ToArgb()), value)
            End Set
        End Property

        Protected Overrides Sub UpdateDisplay()
            MyBase.UpdateDisplay()
            Dim c = Color
            Box.BackColor = If(c.IsEmpty OrElse c.A = 0, SystemColors.Window, Color.FromArgb(255, c))
            Box.ForeColor = If(c.IsEmpty OrElse c.GetBrightness() > 0.5, Color.Black, Color.White)
        End Sub

        ''' <summary>
        ''' A modal ColorDialog opens in place of a drop-down; DevExpress ColorEdit drops down a
        ''' popup with color palette tabs below the editor.
        ''' </summary>
        Public Overrides Sub ShowPopup()
            Using dlg As New ColorDialog() With {.Color = Color, .FullOpen = True}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then Color = dlg.Color
            End Using
        End Sub
    End Class

    Public Class ProgressBarControl
        Inherits BaseEdit

        Private ReadOnly _bar As New ProgressBar() With {.Dock = DockStyle.Fill}

        Public Sub New()
            SetInnerControl(_bar)
            EditValue = 0
        End Sub

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemProgressBar()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemProgressBar
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemProgressBar)
            End Get
        End Property

        Friend Overrides Sub OnPropertiesChanged()
            MyBase.OnPropertiesChanged()
            _bar.Minimum = Properties.Minimum
            _bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum)
            UpdateDisplay()
        End Sub

        Public Property Position As Integer
            Get
                Return If(EditValue Is Nothing, 0, Convert.ToInt32(EditValue))
            End Get
            Set(value As Integer)
                EditValue = Math.Max(Properties.Minimum, Math.Min(Properties.Maximum, value))
            End Set
        End Property

        Public Sub Increment(value As Integer)
            Position += value
        End Sub

        Public Sub PerformStep()
            Position += Properties.Step
        End Sub

        Public Sub Reset()
            Position = Properties.Minimum
        End Sub

        Protected Overrides Sub UpdateDisplay()
            _bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum)
            _bar.Value = Math.Max(_bar.Minimum, Math.Min(_bar.Maximum, Position))
        End Sub
    End Class

End Namespace

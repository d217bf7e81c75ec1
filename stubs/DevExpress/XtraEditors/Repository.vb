' Stand-in for DevExpress.XtraEditors.Repository (DevExpress WinForms): the settings objects (RepositoryItem*) behind each editor.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask

Namespace DevExpress.XtraEditors.Repository

    Public Enum ScrollThumbStyle
        [Default]
        Rectangle
        ArrowDownRight
        ArrowUpLeft
    End Enum

    ''' Reads rows and row members from the data sources that lookups and lists are given.
    Friend NotInheritable Class DataSourceHelper
        Public Shared Function GetRows(dataSource As Object) As IList
            If dataSource Is Nothing Then Return New ArrayList()
            Dim ls = TryCast(dataSource, IListSource)
            If ls IsNot Nothing Then Return ls.GetList()
            Dim list = TryCast(dataSource, IList)
            If list IsNot Nothing Then Return list
            Dim en = TryCast(dataSource, IEnumerable)
            If en IsNot Nothing Then
                Dim copy As New ArrayList()
                For Each o In en
                    copy.Add(o)
                Next
                Return copy
            End If
            Return New ArrayList()
        End Function

        Public Shared Function GetValue(row As Object, member As String) As Object
            If row Is Nothing OrElse String.IsNullOrEmpty(member) Then Return row
            Dim prop = TypeDescriptor.GetProperties(row).Find(member, True)
            If prop Is Nothing Then Return Nothing
            Return prop.GetValue(row)
        End Function

        Public Shared Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse TypeOf a Is DBNull Then Return b Is Nothing OrElse TypeOf b Is DBNull
            If b Is Nothing OrElse TypeOf b Is DBNull Then Return False
            If a.Equals(b) Then Return True
            If a.GetType() IsNot b.GetType() AndAlso TypeOf a Is IConvertible AndAlso TypeOf b Is IConvertible Then
                Return String.Equals(Convert.ToString(a), Convert.ToString(b))
            End If
            Return False
        End Function
    End Class

    ''' Settings of an editor. An editor has its own; a standalone one (grid column, bar item) is the template of the
    ''' editors that CreateEditor makes, and its events are raised by them.
    Public Class RepositoryItem
        Inherits Component
        Implements ISupportInitialize

        Private _readOnly As Boolean
        Friend _owner As BaseEdit

        Public Sub New()
            AddHandler Appearance.Changed, AddressOf OnPropertiesChanged
        End Sub

        Public Property Name As String = ""
        Public Property AutoHeight As Boolean = True
        Public Property AllowFocused As Boolean = True
        Public Property AccessibleName As String
        Public Property AccessibleDescription As String
        Public Property UseReadOnlyAppearance As Boolean = True
        Public Property BorderStyle As BorderStyles
        Public Property NullText As String = ""
        Public Property EditValueChangedFiringMode As EditValueChangedFiringMode
        Public ReadOnly Property Appearance As New AppearanceObject()
        Public ReadOnly Property AppearanceFocused As New AppearanceObject()
        Public ReadOnly Property AppearanceDisabled As New AppearanceObject()
        Public ReadOnly Property AppearanceReadOnly As New AppearanceObject()
        Public ReadOnly Property DisplayFormat As New FormatInfo()
        Public ReadOnly Property EditFormat As New FormatInfo()

        Public Property [ReadOnly] As Boolean
            Get
                Return _readOnly
            End Get
            Set(value As Boolean)
                _readOnly = value
                OnPropertiesChanged()
            End Set
        End Property

        Public ReadOnly Property OwnerEdit As BaseEdit
            Get
                Return _owner
            End Get
        End Property

        Public Event EditValueChanged As EventHandler
        Public Event EditValueChanging As ChangingEventHandler
        Public Event Click As EventHandler
        Public Event DoubleClick As EventHandler
        Public Event CustomDisplayText As CustomDisplayTextEventHandler
        ''' A setting changed (a grid shows its cells' text again).
        Public Event PropertiesChanged As EventHandler

        Friend Sub RaiseEditValueChanged(sender As Object, e As EventArgs)
            RaiseEvent EditValueChanged(sender, e)
        End Sub

        Friend Sub RaiseEditValueChanging(sender As Object, e As ChangingEventArgs)
            RaiseEvent EditValueChanging(sender, e)
        End Sub

        Friend Sub RaiseClick(sender As Object, e As EventArgs)
            RaiseEvent Click(sender, e)
        End Sub

        Friend Sub RaiseDoubleClick(sender As Object, e As EventArgs)
            RaiseEvent DoubleClick(sender, e)
        End Sub

        Friend Sub RaiseCustomDisplayText(sender As Object, e As CustomDisplayTextEventArgs)
            RaiseEvent CustomDisplayText(sender, e)
        End Sub

        ''' The text shown for a value, as a grid cell or an editor shows it.
        Public Overridable Function GetDisplayText(editValue As Object) As String
            Dim text = FormatValue(editValue)
            Dim e As New CustomDisplayTextEventArgs(editValue, text)
            RaiseEvent CustomDisplayText(If(CObj(_owner), Me), e)
            Return e.DisplayText
        End Function

        Protected Overridable Function FormatValue(editValue As Object) As String
            If editValue Is Nothing OrElse TypeOf editValue Is DBNull Then Return ""
            Return DisplayFormat.GetDisplayText(editValue)
        End Function

        ''' A new editor that uses these settings.
        Public Function CreateEditor() As BaseEdit
            Dim edit = CreateEditorInstance()
            edit.UseProperties(Me)
            Return edit
        End Function

        ''' A grid's in-place editor: it works on a copy of these settings (a list given to it leaves the column's cells as they
        ''' are) and raises their events.
        Friend Function CreateInplaceEditor() As BaseEdit
            Dim edit = CreateEditorInstance()
            edit.UseProperties(CType(MemberwiseClone(), RepositoryItem))
            Return edit
        End Function

        Protected Overridable Function CreateEditorInstance() As BaseEdit
            Return New TextEdit()
        End Function

        Protected Sub OnPropertiesChanged()
            If _owner IsNot Nothing Then _owner.OnPropertiesChanged()
            RaiseEvent PropertiesChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub OnPropertiesChanged(sender As Object, e As EventArgs)
            OnPropertiesChanged()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            OnPropertiesChanged()
        End Sub
    End Class

    Public Class RepositoryItemTextEdit
        Inherits RepositoryItem

        Private _maxLength As Integer

        Public ReadOnly Property Mask As New MaskProperties()
        Public Property NullValuePrompt As String = ""
        Public Property NullValuePromptShowForEmptyValue As Boolean
        Public Property ValidateOnEnterKey As Boolean
        Public Property AllowNullInput As DefaultBoolean = DefaultBoolean.Default

        Public Property MaxLength As Integer
            Get
                Return _maxLength
            End Get
            Set(value As Integer)
                _maxLength = value
                OnPropertiesChanged()
            End Set
        End Property

        Protected Overrides Function FormatValue(editValue As Object) As String
            If editValue Is Nothing OrElse TypeOf editValue Is DBNull Then Return ""
            If DisplayFormat.FormatString = "" AndAlso Mask.EditMask <> "" AndAlso TypeOf editValue Is IFormattable AndAlso
               (Mask.MaskType = MaskType.DateTime OrElse Mask.MaskType = MaskType.Numeric) Then
                Try
                    Return DirectCast(editValue, IFormattable).ToString(Mask.EditMask, Nothing)
                Catch ex As FormatException
                End Try
            End If
            Return MyBase.FormatValue(editValue)
        End Function

        ''' The value that a typed text stands for.
        Friend Overridable Function ParseText(text As String) As Object
            Select Case Mask.MaskType
                Case MaskType.Numeric
                    If text.Trim() = "" Then Return Nothing
                    Dim d As Decimal
                    If Decimal.TryParse(text, d) Then Return d
                    Return Nothing
                Case MaskType.DateTime, MaskType.DateTimeAdvancingCaret
                    If text.Trim() = "" Then Return Nothing
                    Dim dt As Date
                    If Mask.EditMask <> "" AndAlso Date.TryParseExact(text, Mask.EditMask, Nothing, Globalization.DateTimeStyles.None, dt) Then Return dt
                    If Date.TryParse(text, dt) Then Return dt
                    Return Nothing
                Case Else
                    Return text
            End Select
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New TextEdit()
        End Function
    End Class

    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Public Property ScrollBars As ScrollBars = ScrollBars.Vertical
        Public Property WordWrap As Boolean = True

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New MemoEdit()
        End Function
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit

        Private _textEditStyle As TextEditStyles

        Public Sub New()
            AddHandler Buttons.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Buttons As New EditorButtonCollection()

        Public Property TextEditStyle As TextEditStyles
            Get
                Return _textEditStyle
            End Get
            Set(value As TextEditStyles)
                _textEditStyle = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler

        ''' <summary>
        ''' This stub raises ButtonPressed and then ButtonClick together in one call, unlike
        ''' DevExpress, which raises ButtonPressed when the button is pushed down and ButtonClick
        ''' only after it is released.
        ''' </summary>
        Friend Sub RaiseButtonClick(sender As Object, e As ButtonPressedEventArgs)
            RaiseEvent ButtonPressed(sender, e)
            RaiseEvent ButtonClick(sender, e)
        End Sub

        ''' The button an editor shows when none was added.
        Friend Overridable Function DefaultButtonKind() As ButtonPredefines
            Return ButtonPredefines.Ellipsis
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New ButtonEdit()
        End Function
    End Class

    Public Class RepositoryItemPopupBase
        Inherits RepositoryItemButtonEdit

        Public Property ShowPopupCloseButton As Boolean = True
        Public Property ImmediatePopup As Boolean
        Public Property PopupFormMinSize As Size

        Public Event QueryPopUp As CancelEventHandler
        Public Event Popup As EventHandler
        Public Event Closed As EventHandler

        Friend Sub RaiseQueryPopUp(sender As Object, e As CancelEventArgs)
            RaiseEvent QueryPopUp(sender, e)
        End Sub

        Friend Sub RaisePopup(sender As Object, e As EventArgs)
            RaiseEvent Popup(sender, e)
        End Sub

        Friend Sub RaiseClosed(sender As Object, e As EventArgs)
            RaiseEvent Closed(sender, e)
        End Sub

        Friend Overrides Function DefaultButtonKind() As ButtonPredefines
            Return ButtonPredefines.Combo
        End Function
    End Class

    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemPopupBase

        Public Property PopupControl As PopupContainerControl

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New PopupContainerEdit()
        End Function
    End Class

    Public Class RepositoryItemDateEdit
        Inherits RepositoryItemPopupBase

        Public Sub New()
            Mask.MaskType = MaskType.DateTime
        End Sub

        Public ReadOnly Property CalendarTimeProperties As New RepositoryItemTimeEdit()
        Public ReadOnly Property VistaTimeProperties As New RepositoryItemTimeEdit()
        Public Property MinValue As Date = Date.MinValue
        Public Property MaxValue As Date = Date.MinValue

        Friend Function DateFormat() As String
            If DisplayFormat.FormatString <> "" Then Return DisplayFormat.FormatString
            If Mask.EditMask <> "" Then Return Mask.EditMask
            Return "d"
        End Function

        Protected Overrides Function FormatValue(editValue As Object) As String
            If TypeOf editValue Is Date Then
                Dim f = DateFormat()
                Return If(f.Contains("{"), String.Format(f, editValue), CDate(editValue).ToString(f))
            End If
            Return MyBase.FormatValue(editValue)
        End Function

        Friend Overrides Function ParseText(text As String) As Object
            If text.Trim() = "" Then Return Nothing
            Dim d As Date
            Dim f = DateFormat()
            If f.Length > 1 AndAlso Not f.Contains("{") AndAlso Date.TryParseExact(text, f, Nothing, Globalization.DateTimeStyles.None, d) Then Return d
            If Date.TryParse(text, d) Then Return d
            Return Nothing
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New DateEdit()
        End Function
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItemButtonEdit

        Public Sub New()
            Mask.MaskType = MaskType.Numeric
        End Sub

        Public Property MinValue As Decimal
        Public Property MaxValue As Decimal
        Public Property Increment As Decimal = 1D
        Public Property IsFloatValue As Boolean = True

        Public Event Spin As SpinEventHandler

        Friend Sub RaiseSpin(sender As Object, e As SpinEventArgs)
            RaiseEvent Spin(sender, e)
        End Sub

        Friend Function Clamp(value As Decimal) As Decimal
            If MaxValue > MinValue Then value = Math.Max(MinValue, Math.Min(MaxValue, value))
            Return value
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New SpinEdit()
        End Function
    End Class

    Public Class RepositoryItemTimeEdit
        Inherits RepositoryItemSpinEdit

        Public Sub New()
            Mask.MaskType = MaskType.DateTime
        End Sub

        Friend Function TimeFormat() As String
            If Mask.EditMask <> "" Then Return Mask.EditMask
            If DisplayFormat.FormatString <> "" Then Return DisplayFormat.FormatString
            Return "t"
        End Function

        Protected Overrides Function FormatValue(editValue As Object) As String
            If TypeOf editValue Is Date Then Return CDate(editValue).ToString(TimeFormat())
            If TypeOf editValue Is TimeSpan Then Return Date.Today.Add(CType(editValue, TimeSpan)).ToString(TimeFormat())
            Return MyBase.FormatValue(editValue)
        End Function

        Friend Overrides Function ParseText(text As String) As Object
            If text.Trim() = "" Then Return Nothing
            Dim d As Date
            If Date.TryParseExact(text, TimeFormat(), Nothing, Globalization.DateTimeStyles.NoCurrentDateDefault, d) Then Return d
            If Date.TryParse(text, d) Then Return d
            Return Nothing
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New TimeEdit()
        End Function
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemPopupBase

        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Items As New ComboBoxItemCollection()
        Public Property AutoComplete As Boolean = True
        Public Property Sorted As Boolean
        Public Property DropDownRows As Integer = 7

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New ComboBoxEdit()
        End Function
    End Class

    Public Class RepositoryItemImageComboBox
        Inherits RepositoryItemComboBox

        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public Shadows ReadOnly Property Items As New ImageComboBoxItemCollection()
        Public Property SmallImages As Object
        Public Property LargeImages As Object

        Protected Overrides Function FormatValue(editValue As Object) As String
            Dim item = Items.GetItem(editValue)
            If item IsNot Nothing Then Return item.ToString()
            Return MyBase.FormatValue(editValue)
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New ImageComboBoxEdit()
        End Function
    End Class

    Public Class RepositoryItemLookUpEditBase
        Inherits RepositoryItemPopupBase

        Private _dataSource As Object
        Private _rows As IList
        Private _displayMember As String = ""
        Private _valueMember As String = ""

        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                _rows = Nothing
                OnPropertiesChanged()
            End Set
        End Property

        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = If(value, "")
                OnPropertiesChanged()
            End Set
        End Property

        Public Property SearchMode As SearchMode = SearchMode.AutoComplete
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property DropDownRows As Integer = 7
        Public Property PopupWidth As Integer

        ''' The rows of the data source (a query is read once, when it is set).
        Friend Function Rows() As IList
            If _rows Is Nothing Then _rows = DataSourceHelper.GetRows(_dataSource)
            Return _rows
        End Function

        Friend Function RowValue(row As Object) As Object
            Return DataSourceHelper.GetValue(row, _valueMember)
        End Function

        Friend Function RowText(row As Object) As String
            Dim v = DataSourceHelper.GetValue(row, _displayMember)
            Return If(v Is Nothing, "", v.ToString())
        End Function

        Public Function GetDataSourceRowByKeyValue(keyValue As Object) As Object
            If keyValue Is Nothing Then Return Nothing
            For Each row In Rows()
                If DataSourceHelper.SameValue(RowValue(row), keyValue) Then Return row
            Next
            Return Nothing
        End Function

        Public Function GetDataSourceRowByDisplayValue(displayValue As Object) As Object
            Dim text = If(displayValue Is Nothing, "", displayValue.ToString())
            For Each row In Rows()
                If RowText(row) = text Then Return row
            Next
            Return Nothing
        End Function

        Public Function GetDisplayValueByKeyValue(keyValue As Object) As Object
            Dim row = GetDataSourceRowByKeyValue(keyValue)
            If row Is Nothing Then Return Nothing
            Return DataSourceHelper.GetValue(row, _displayMember)
        End Function

        Protected Overrides Function FormatValue(editValue As Object) As String
            If editValue Is Nothing OrElse TypeOf editValue Is DBNull Then Return NullText
            Dim row = GetDataSourceRowByKeyValue(editValue)
            If row Is Nothing Then Return NullText
            Return RowText(row)
        End Function
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItemLookUpEditBase

        Public Sub New()
            NullText = "[EditValue is null]"
            AddHandler Columns.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Columns As New LookUpColumnInfoCollection()

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New LookUpEdit()
        End Function
    End Class

    Public Class RepositoryItemCheckedComboBoxEdit
        Inherits RepositoryItemPopupBase

        Private _dataSource As Object

        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Items As New CheckedListBoxItemCollection()
        Private _displayMember As String = ""
        Private _valueMember As String = ""
        Public Property SeparatorChar As Char = ","c

        ''' The members may be set after the data source: the items are made again from its rows.
        Public Property DisplayMember As String
            Get
                Return _displayMember
            End Get
            Set(value As String)
                _displayMember = value
                If _dataSource IsNot Nothing Then DataSource = _dataSource
            End Set
        End Property

        Public Property ValueMember As String
            Get
                Return _valueMember
            End Get
            Set(value As String)
                _valueMember = value
                If _dataSource IsNot Nothing Then DataSource = _dataSource
            End Set
        End Property

        ''' Setting a data source makes one item a row (ValueMember as value, DisplayMember as text).
        Public Property DataSource As Object
            Get
                Return _dataSource
            End Get
            Set(value As Object)
                _dataSource = value
                Items.Clear()
                For Each row In DataSourceHelper.GetRows(value)
                    Dim text = DataSourceHelper.GetValue(row, DisplayMember)
                    Items.Add(New CheckedListBoxItem(DataSourceHelper.GetValue(row, ValueMember), If(text Is Nothing, "", text.ToString())))
                Next
            End Set
        End Property

        Public Function GetItems() As CheckedListBoxItemCollection
            Return Items
        End Function

        ''' The values of the checked items, as EditValue holds them ("1, 5").
        Friend Function JoinChecked() As String
            Return String.Join(SeparatorChar & " ", Items.Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) Convert.ToString(i.Value)))
        End Function

        Friend Sub CheckFromValue(value As Object)
            Dim parts = Convert.ToString(value).Split(SeparatorChar).Select(Function(p) p.Trim()).Where(Function(p) p <> "").ToList()
            For Each i In Items
                i.CheckState = If(parts.Contains(Convert.ToString(i.Value)), CheckState.Checked, CheckState.Unchecked)
            Next
        End Sub

        Protected Overrides Function FormatValue(editValue As Object) As String
            If editValue Is Nothing Then Return ""
            Dim parts = Convert.ToString(editValue).Split(SeparatorChar).Select(Function(p) p.Trim()).Where(Function(p) p <> "").ToList()
            Return String.Join(SeparatorChar & " ", parts.Select(Function(p)
                                                                        Dim item = Items.FirstOrDefault(Function(i) Convert.ToString(i.Value) = p)
                                                                        Return If(item Is Nothing, p, item.ToString())
                                                                    End Function))
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New CheckedComboBoxEdit()
        End Function
    End Class

    Public Class RepositoryItemCheckEdit
        Inherits RepositoryItem

        Private _caption As String = ""

        Public Property Caption As String
            Get
                Return _caption
            End Get
            Set(value As String)
                _caption = value
                OnPropertiesChanged()
            End Set
        End Property

        Public Property CheckStyle As CheckStyles
        Public Property RadioGroupIndex As Integer = -1
        Public Property ValueChecked As Object = True
        Public Property ValueUnchecked As Object = False
        Public Property ValueGrayed As Object
        Public Property AllowGrayed As Boolean

        Public Event CheckedChanged As EventHandler

        Friend Sub RaiseCheckedChanged(sender As Object, e As EventArgs)
            RaiseEvent CheckedChanged(sender, e)
        End Sub

        Friend Function StateOf(value As Object) As CheckState
            If DataSourceHelper.SameValue(value, ValueChecked) Then Return CheckState.Checked
            If AllowGrayed AndAlso DataSourceHelper.SameValue(value, ValueGrayed) Then Return CheckState.Indeterminate
            Return CheckState.Unchecked
        End Function

        Protected Overrides Function FormatValue(editValue As Object) As String
            Return If(StateOf(editValue) = CheckState.Checked, "☑", "☐")
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New CheckEdit()
        End Function
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem

        Public Property SizeMode As PictureSizeMode
        Public Property ShowMenu As Boolean = True
        Public Property PictureStoreMode As PictureStoreMode
        Public Property CustomHeight As Integer
        Public Property InitialImage As Image

        Protected Overrides Function FormatValue(editValue As Object) As String
            Return ""
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New PictureEdit()
        End Function
    End Class

    ''' <summary>
    ''' No CreateEditorInstance override here, so CreateEditor gives the ButtonEdit inherited from
    ''' RepositoryItemButtonEdit, unlike DevExpress, which creates an ImageEdit.
    ''' </summary>
    Public Class RepositoryItemImageEdit
        Inherits RepositoryItemPopupBase

        Protected Overrides Function FormatValue(editValue As Object) As String
            Return ""
        End Function
    End Class

    ''' <summary>
    ''' CreateEditor gives a MemoEdit in this stub, unlike DevExpress, which creates a MemoExEdit
    ''' with a drop-down memo.
    ''' </summary>
    Public Class RepositoryItemMemoExEdit
        Inherits RepositoryItemPopupBase

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New MemoEdit()
        End Function
    End Class

    Public Class RepositoryItemColorEdit
        Inherits RepositoryItemPopupBase

        Public Property StoreColorAsInteger As Boolean

        Protected Overrides Function FormatValue(editValue As Object) As String
            If editValue Is Nothing OrElse TypeOf editValue Is DBNull Then Return NullText
            Dim c = ColorEdit.ToColor(editValue)
            Return If(c.IsNamedColor, c.Name, $"{c.R}, {c.G}, {c.B}")
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New ColorEdit()
        End Function
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItem

        Public Property Minimum As Integer
        Public Property Maximum As Integer = 100
        Public Property [Step] As Integer = 10

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New ProgressBarControl()
        End Function
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem

        Public Sub New()
            AddHandler Items.CollectionChanged, Sub() OnPropertiesChanged()
        End Sub

        Public ReadOnly Property Items As New RadioGroupItemCollection()

        Protected Overrides Function FormatValue(editValue As Object) As String
            Dim i = Items.GetItemIndexByValue(editValue)
            Return If(i < 0, "", Items(i).ToString())
        End Function

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New RadioGroup()
        End Function
    End Class

    ''' <summary>
    ''' No CreateEditorInstance override here or in RepositoryItemZoomTrackBar, so CreateEditor
    ''' gives the TextEdit of RepositoryItem, unlike DevExpress, which creates a TrackBarControl or
    ''' ZoomTrackBarControl.
    ''' </summary>
    Public Class RepositoryItemTrackBar
        Inherits RepositoryItem

        Public Property Minimum As Integer
        Public Property Maximum As Integer = 10
        Public Property Middle As Integer = 5
        Public Property Alignment As HorzAlignment
        Public Property ScrollThumbStyle As ScrollThumbStyle
    End Class

    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItemTrackBar
    End Class

    ''' <summary>
    ''' No CreateEditorInstance override, so CreateEditor gives a TextEdit in this stub, unlike
    ''' DevExpress, which creates a RichTextEdit.
    ''' </summary>
    Public Class RepositoryItemRichTextEdit
        Inherits RepositoryItem

        Public Property DocumentFormat As XtraRichEdit.DocumentFormat
        Public Property ShowCaretInReadOnly As Boolean = True

        ''' Rich text and HTML cells show their plain text.
        Protected Overrides Function FormatValue(editValue As Object) As String
            Dim s = Convert.ToString(editValue)
            If s.StartsWith("{\rtf") Then
                Using box As New RichTextBox()
                    Try
                        box.Rtf = s
                        Return box.Text
                    Catch ex As ArgumentException
                    End Try
                End Using
            End If
            Return System.Text.RegularExpressions.Regex.Replace(s, "<[^>]+>", "")
        End Function
    End Class

End Namespace

' Stand-in for DevExpress.XtraEditors.Controls, .Mask and .Calendar (DevExpress WinForms): editor buttons, items, event arguments and enums.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports DevExpress.Utils

Namespace DevExpress.XtraEditors.Controls

    ''' <summary>
    ''' Imitates DevExpress editor types as plain data holders: enums, editor buttons, list items
    ''' and their collections, and event arguments. The item collections raise CollectionChanged on
    ''' insert, remove, replace and clear.
    ''' </summary>
    Public Enum ButtonPredefines
        Glyph
        Close
        Right
        Left
        Up
        Down
        Ellipsis
        Combo
        DropDown
        OK
        Plus
        Minus
        Redo
        Undo
        Delete
        Search
        Clear
        Separator
        SpinUp
        SpinDown
        SpinRight
        SpinLeft
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
        Simple
        Flat
        HotFlat
        UltraFlat
        Style3D
        Office2003
    End Enum

    Public Enum PictureSizeMode
        Clip
        Stretch
        Zoom
        StretchHorizontal
        StretchVertical
        Squeeze
    End Enum

    Public Enum PictureStoreMode
        [Default]
        [Object]
        ByteArray
        Image
    End Enum

    Public Enum ExceptionMode
        [Default]
        DisplayError
        ThrowException
        NoAction
        Ignore
    End Enum

    Public Enum EditValueChangedFiringMode
        [Default]
        Buffered
    End Enum

    Public Enum CheckStyles
        Standard
        Radio
    End Enum

    Public Enum SearchMode
        OnlyInPopup
        AutoComplete
        AutoFilter
        AutoSearch
    End Enum

    Public Enum ResizeMode
        [Default]
        FrameResize
        LiveResize
    End Enum

    Public Class EditorButtonImageOptions
        Public Property Image As Image
        Public Property ImageIndex As Integer = -1
        Public Property ImageList As Object
    End Class

    Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        ''' <summary>
        ''' The shortcut argument is ignored, and this stub has no Shortcut property, while
        ''' DevExpress keeps it on the button.
        ''' </summary>
        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean,
                       imageOptions As EditorButtonImageOptions, shortcut As KeyShortcut, toolTip As String)
            Me.Kind = kind
            Me.Caption = If(caption, "")
            Me.Width = width
            Me.Enabled = enabled
            Me.Visible = visible
            Me.IsLeft = isLeft
            If imageOptions IsNot Nothing Then Me.ImageOptions = imageOptions
            Me.ToolTip = toolTip
        End Sub

        Public Property Kind As ButtonPredefines
        Public Property Caption As String = ""
        Public Property Width As Integer = -1
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property IsLeft As Boolean
        Public Property ToolTip As String
        Public Property Tag As Object
        Public Property ImageOptions As New EditorButtonImageOptions()

        Public Property Image As Image
            Get
                Return ImageOptions.Image
            End Get
            Set(value As Image)
                ImageOptions.Image = value
            End Set
        End Property
    End Class

    Public Class EditorButtonCollection
        Inherits Collection(Of EditorButton)

        Public Event CollectionChanged As EventHandler

        Public Sub AddRange(buttons As EditorButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            MyBase.InsertItem(index, item)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub
        Public ReadOnly Property Button As EditorButton
    End Class

    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class ChangingEventArgs
        Inherits CancelEventArgs
        Public Sub New(oldValue As Object, newValue As Object)
            Me.OldValue = oldValue
            Me.NewValue = newValue
        End Sub
        Public ReadOnly Property OldValue As Object
        Public Property NewValue As Object
    End Class

    Public Delegate Sub ChangingEventHandler(sender As Object, e As ChangingEventArgs)

    Public Class SpinEventArgs
        Inherits EventArgs
        Public Sub New(isSpinUp As Boolean)
            Me.IsSpinUp = isSpinUp
        End Sub
        Public Property IsSpinUp As Boolean
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub SpinEventHandler(sender As Object, e As SpinEventArgs)

    Public Class ItemCheckEventArgs
        Inherits EventArgs
        Public Sub New(index As Integer, state As CheckState)
            Me.Index = index
            Me.State = state
        End Sub
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property State As CheckState
    End Class

    Public Delegate Sub ItemCheckEventHandler(sender As Object, e As ItemCheckEventArgs)

    Public Class CustomDisplayTextEventArgs
        Inherits EventArgs
        Public Sub New(value As Object, displayText As String)
            Me.Value = value
            Me.DisplayText = displayText
        End Sub
        Public ReadOnly Property Value As Object
        Public Property DisplayText As String
    End Class

    Public Delegate Sub CustomDisplayTextEventHandler(sender As Object, e As CustomDisplayTextEventArgs)

    ''' An item with a value and a text, shown by the list editors.
    Public Class ListItemBase
        Public Property Value As Object
        Public Property Description As String

        Public Overrides Function ToString() As String
            If Not String.IsNullOrEmpty(Description) Then Return Description
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    Public Class ListItemCollectionBase(Of T)
        Inherits Collection(Of T)

        Public Event CollectionChanged As EventHandler

        Public Sub AddRange(items As T())
            For Each i In items
                Add(i)
            Next
        End Sub

        Protected Sub OnCollectionChanged()
            RaiseEvent CollectionChanged(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            OnCollectionChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            OnCollectionChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            MyBase.SetItem(index, item)
            OnCollectionChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            OnCollectionChanged()
        End Sub
    End Class

    Public Class CheckedListBoxItem
        Inherits ListItemBase

        Public Sub New()
        End Sub

        Public Sub New(value As Object)
            Me.Value = value
        End Sub

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Sub New(value As Object, isChecked As Boolean)
            Me.Value = value
            CheckState = If(isChecked, CheckState.Checked, CheckState.Unchecked)
        End Sub

        Public Sub New(value As Object, description As String, checkState As CheckState)
            Me.Value = value
            Me.Description = description
            Me.CheckState = checkState
        End Sub

        Private _checkState As CheckState
        Friend Owner As CheckedListBoxItemCollection

        ''' A state set in code is told to the list that holds the item, as a click is.
        Public Property CheckState As CheckState
            Get
                Return _checkState
            End Get
            Set(value As CheckState)
                If _checkState = value Then Return
                _checkState = value
                If Owner IsNot Nothing Then Owner.NotifyCheckStateChanged(Me)
            End Set
        End Property
        ''' <summary>
        ''' Enabled is only stored here, and CheckedListBoxControl in this stub never reads it, so a
        ''' disabled item can still be checked. DevExpress prevents the user from checking a
        ''' disabled item.
        ''' </summary>
        Public Property Enabled As Boolean = True
    End Class

    Public Class CheckedListBoxItemCollection
        Inherits ListItemCollectionBase(Of CheckedListBoxItem)

        Public Overloads Function Add(value As Object) As CheckedListBoxItem
            Dim item = TryCast(value, CheckedListBoxItem)
            If item Is Nothing Then item = New CheckedListBoxItem(value)
            MyBase.Add(item)
            Return item
        End Function

        Public Overloads Function Add(value As Object, description As String) As CheckedListBoxItem
            Return Add(CObj(New CheckedListBoxItem(value, description)))
        End Function

        Public Overloads Function Add(value As Object, isChecked As Boolean) As CheckedListBoxItem
            Return Add(CObj(New CheckedListBoxItem(value, isChecked)))
        End Function

        Public Overloads Function Add(value As Object, description As String, state As CheckState, enabled As Boolean) As CheckedListBoxItem
            Return Add(CObj(New CheckedListBoxItem(value, description, state) With {.Enabled = enabled}))
        End Function

        Public Function GetCheckedValues() As List(Of Object)
            Return (From i In Me Where i.CheckState = CheckState.Checked Select i.Value).ToList()
        End Function

        ''' Tells the owner that a check state changed.
        Friend Sub NotifyChanged()
            OnCollectionChanged()
        End Sub

        Friend Event CheckStateChanged As Action(Of CheckedListBoxItem)

        Friend Sub NotifyCheckStateChanged(item As CheckedListBoxItem)
            RaiseEvent CheckStateChanged(item)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As CheckedListBoxItem)
            item.Owner = Me
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As CheckedListBoxItem)
            item.Owner = Me
            MyBase.SetItem(index, item)
        End Sub
    End Class

    Public Class ComboBoxItemCollection
        Inherits ListItemCollectionBase(Of Object)

        ''' <summary>
        ''' BeginUpdate and EndUpdate are empty here, so each Add between them still raises
        ''' CollectionChanged at once. DevExpress holds change notifications until EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub

        Public Sub EndUpdate()
        End Sub
    End Class

    Public Class ComboBoxItem
        Inherits ListItemBase

        Public Sub New()
        End Sub

        Public Sub New(value As Object)
            Me.Value = value
        End Sub
    End Class

    Public Class ImageComboBoxItem
        Inherits ComboBoxItem

        Public Sub New()
        End Sub

        Public Sub New(description As String, value As Object, imageIndex As Integer)
            Me.Description = description
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub

        Public Sub New(description As String, value As Object)
            Me.New(description, value, -1)
        End Sub

        Public Property ImageIndex As Integer = -1
    End Class

    Public Class ImageComboBoxItemCollection
        Inherits ListItemCollectionBase(Of ImageComboBoxItem)

        Public Function GetItem(value As Object) As ImageComboBoxItem
            For Each i In Me
                If Object.Equals(i.Value, value) Then Return i
            Next
            Return Nothing
        End Function
    End Class

    Public Class RadioGroupItem
        Inherits ListItemBase

        Public Sub New()
        End Sub

        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub

        Public Property Enabled As Boolean = True
    End Class

    Public Class RadioGroupItemCollection
        Inherits ListItemCollectionBase(Of RadioGroupItem)

        Public Function GetItemIndexByValue(value As Object) As Integer
            For i = 0 To Count - 1
                If Object.Equals(Item(i).Value, value) Then Return i
            Next
            Return -1
        End Function
    End Class

    Public Class LookUpColumnInfo
        Public Sub New()
        End Sub

        Public Sub New(fieldName As String)
            Me.FieldName = fieldName
        End Sub

        Public Sub New(fieldName As String, caption As String)
            Me.FieldName = fieldName
            Me.Caption = caption
        End Sub

        Public Sub New(fieldName As String, caption As String, width As Integer)
            Me.New(fieldName, caption)
            Me.Width = width
        End Sub

        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As FormatType, formatString As String, visible As Boolean, alignment As HorzAlignment)
            Me.New(fieldName, caption, width)
            Me.FormatType = formatType
            Me.FormatString = formatString
            Me.Visible = visible
            Me.Alignment = alignment
        End Sub

        Public Sub New(fieldName As String, caption As String, width As Integer, formatType As FormatType, formatString As String, visible As Boolean, alignment As HorzAlignment, sortOrder As DevExpress.Data.ColumnSortOrder)
            Me.New(fieldName, caption, width, formatType, formatString, visible, alignment)
            Me.SortOrder = sortOrder
        End Sub

        Public Property SortOrder As DevExpress.Data.ColumnSortOrder
        Public Property FieldName As String = ""
        Public Property Caption As String = ""
        Public Property Width As Integer = 20
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""
        Public Property Visible As Boolean = True
        Public Property Alignment As HorzAlignment
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits ListItemCollectionBase(Of LookUpColumnInfo)
    End Class

    Public Class DateRange
        Public Sub New(startDate As Date, endDate As Date)
            Me.StartDate = startDate
            Me.EndDate = endDate
        End Sub
        Public Property StartDate As Date
        Public Property EndDate As Date
    End Class

    Public Class CalendarCellStyle
        Public Sub New([date] As Date, state As Utils.Drawing.ObjectState)
            Me.Date = [date]
            Me.State = state
        End Sub
        Public ReadOnly Property [Date] As Date
        Public ReadOnly Property State As Utils.Drawing.ObjectState
        Public ReadOnly Property Appearance As New AppearanceObject()
    End Class

    Public Interface ICalendarCellStyleProvider
        Sub UpdateAppearance(cell As CalendarCellStyle)
    End Interface

End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        DateTime
        DateTimeAdvancingCaret
        Numeric
        RegEx
        Regular
        Simple
        Custom
        TimeSpan
    End Enum

    Public Enum AutoCompleteType
        [Default]
        None
        Strong
        Optimistic
    End Enum

    Public Class MaskProperties
        Public Property EditMask As String = ""
        Public Property MaskType As MaskType
        Public Property IgnoreMaskBlank As Boolean = True
        Public Property SaveLiteral As Boolean = True
        Public Property ShowPlaceHolders As Boolean = True
        Public Property UseMaskAsDisplayFormat As Boolean
        Public Property AutoComplete As AutoCompleteType
        Public Property PlaceHolder As Char = "_"c
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Calendar
    Public Class CalendarHitInfo
        Public Sub New(pt As Point, hitDate As Date, hitObject As Object)
            Me.HitPoint = pt
            Me.HitDate = hitDate
            Me.HitObject = hitObject
        End Sub
        Public ReadOnly Property HitPoint As Point
        Public ReadOnly Property HitDate As Date
        Public ReadOnly Property HitObject As Object
    End Class

    Public Class CustomDrawDayNumberCellEventArgs
        Inherits EventArgs
        Public Sub New(g As Graphics, bounds As Rectangle, [date] As Date, selected As Boolean)
            Graphics = g
            Me.Bounds = bounds
            Me.Date = [date]
            Me.Selected = selected
        End Sub
        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Bounds As Rectangle
        Public ReadOnly Property [Date] As Date
        Public ReadOnly Property Selected As Boolean
        Public Property Handled As Boolean
        Public ReadOnly Property Style As New AppearanceObject()
    End Class

    Public Delegate Sub CustomDrawDayNumberCellEventHandler(sender As Object, e As CustomDrawDayNumberCellEventArgs)
End Namespace

Namespace DevExpress.XtraEditors
    Public Enum PopupFilterMode
        [Default]
        StartsWith
        Contains
    End Enum
End Namespace

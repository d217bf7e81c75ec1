Imports DevExpress.XtraEditors.Controls

Namespace Torritix.Controls.MultiColumnGridLookupEditBase

    ''' <summary>
    ''' A grid lookup that searches as the user types: the typed text (AutoSearchText) becomes the
    ''' editor's value while the user types, so that EditValueChanging and EditValueChanged see
    ''' it, and the drop-down opens (ImmediatePopup) with only the rows whose text starts with it
    ''' (DevExpress.XtraEditors.PopupFilterMode.Contains: holds it). Picking a row sets the row's value.
    ''' </summary>
    Public Class SearchableGridLookUpEdit
        Inherits DevExpress.XtraEditors.GridLookUpEdit

        Private m_AutoSearchText As String = String.Empty
        Private m_Typing As Boolean

        ''' <summary>The text the user typed to search; empty once a value is chosen or set.</summary>
        Public ReadOnly Property AutoSearchText As String
            Get
                Return m_AutoSearchText
            End Get
        End Property

        ''' <summary>True: the value can be seen but not changed.</summary>
        Public Property [ReadOnly] As Boolean
            Get
                Return Properties.ReadOnly
            End Get
            Set(value As Boolean)
                Properties.ReadOnly = value
            End Set
        End Property

        Protected Overrides Sub OnTextTyped()
            MyBase.OnTextTyped()
            m_AutoSearchText = Box.Text
            m_Typing = True
            Try
                EditValue = If(m_AutoSearchText.Length = 0, Nothing, m_AutoSearchText)
            Finally
                m_Typing = False
            End Try
            If Properties.ImmediatePopup AndAlso m_AutoSearchText.Length > 0 AndAlso Not IsPopupOpen AndAlso Me.Focused Then
                ShowPopup()
            End If
        End Sub

        Protected Overrides Sub UpdateDisplay()
            ' While the user types, the box keeps the typed text.
            If m_Typing Then Return
            m_AutoSearchText = String.Empty
            MyBase.UpdateDisplay()
        End Sub

        Protected Overrides Function CreatePopupContent() As Control
            Dim content As Control = MyBase.CreatePopupContent()
            Dim list = TryCast(content, ListView)
            If list Is Nothing OrElse m_AutoSearchText.Trim.Length = 0 Then Return content
            Dim search As String = m_AutoSearchText.Trim
            Dim contains As Boolean = Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.Contains
            For i As Integer = list.Items.Count - 1 To 0 Step -1
                Dim matches As Boolean = False
                For Each cell As ListViewItem.ListViewSubItem In list.Items(i).SubItems
                    If If(contains, cell.Text.IndexOf(search, StringComparison.CurrentCultureIgnoreCase) >= 0,
                          cell.Text.StartsWith(search, StringComparison.CurrentCultureIgnoreCase)) Then
                        matches = True
                        Exit For
                    End If
                Next
                If Not matches Then list.Items.RemoveAt(i)
            Next
            Dim view = TryCast(Properties.View, SearchableGridView)
            If view IsNot Nothing Then view.FilteredRowsCount = list.Items.Count
            Return content
        End Function
    End Class

End Namespace

Imports System.ComponentModel

Namespace Torritix.Common.Controls

    ''' <summary>
    ''' Moves the focus with the Enter key: Enter in a control with an enter index above 0 goes to
    ''' the control with the next higher index (after the last, to the first when GotoFirst).
    ''' The focused control is painted in EnterColor unless it is Empty.
    ''' </summary>
    Public Class EnterKeyHelper
        Inherits Component

        ''' <summary>
        ''' Each registered control and its enter index. A key being present also means the three
        ''' handlers are attached. Index 0 or below keeps the control registered but outside the
        ''' Enter chain.
        ''' </summary>
        Private ReadOnly m_Indexes As New Dictionary(Of Control, Long)
        ''' <summary>
        ''' Back colors saved on Enter while EnterColor is shown, so Leave can put them back.
        ''' </summary>
        Private ReadOnly m_BackColors As New Dictionary(Of Control, Color)

        Public Property Enabled As Boolean = True
        Public Property EnterColor As Color = Color.Empty
        Public Property GotoFirst As Boolean
        Public Property SearchFieldColor As Color = Color.Empty
        ''' <summary>Enter in an open combo box list selects the item instead of moving on.</summary>
        Public Property SkipComboSelectIndex As Boolean
        ''' <summary>
        ''' Controls with this Name are left out of the chain. With the default empty string,
        ''' controls whose Name is empty are left out as well.
        ''' </summary>
        Public Property SkipNextControlName As String = String.Empty

        Public Sub New()
        End Sub

        Public Sub SetEnterIndex(pControl As Control, pIndex As Long)
            If pControl Is Nothing Then Return
            ' Handlers are attached only on the first registration. A second call just changes the
            ' index, so no key press is handled twice.
            If Not m_Indexes.ContainsKey(pControl) Then
                AddHandler pControl.KeyDown, AddressOf Control_KeyDown
                AddHandler pControl.Enter, AddressOf Control_Enter
                AddHandler pControl.Leave, AddressOf Control_Leave
            End If
            m_Indexes(pControl) = pIndex
        End Sub

        Private Function GetEnterIndex(pControl As Control) As Long
            Dim index As Long
            ' An unknown control leaves index at 0, which the callers treat as outside the chain.
            m_Indexes.TryGetValue(pControl, index)
            Return index
        End Function

        Private Sub Control_KeyDown(sender As Object, e As KeyEventArgs)
            ' Only plain Enter moves the focus; Shift+Enter, Ctrl+Enter and all other keys pass
            ' through unchanged.
            If Not Enabled OrElse e.KeyCode <> Keys.Enter OrElse e.Modifiers <> Keys.None Then Return
            Dim control As Control = DirectCast(sender, Control)
            Dim textBox = TryCast(control, TextBoxBase)
            ' Multiline text boxes keep Enter for starting a new line.
            If textBox IsNot Nothing AndAlso textBox.Multiline Then Return
            Dim combo = TryCast(control, ComboBox)
            If SkipComboSelectIndex AndAlso combo IsNot Nothing AndAlso combo.DroppedDown Then Return
            Dim nextControl As Control = GetNextControl(GetEnterIndex(control))
            If nextControl Is Nothing Then Return
            nextControl.Focus()
            e.Handled = True
            ' Suppressing the key press stops the Enter from also reaching the control that just
            ' lost the focus.
            e.SuppressKeyPress = True
        End Sub

        Private Function GetNextControl(pIndex As Long) As Control
            ' The candidates are rebuilt on each press, so controls that are disposed, hidden or
            ' disabled at that moment drop out without being unregistered.
            Dim ordered = m_Indexes.Where(Function(p) p.Value > 0 AndAlso p.Key.CanFocus AndAlso Not p.Key.IsDisposed AndAlso p.Key.Name <> SkipNextControlName).OrderBy(Function(p) p.Value).ToList()
            If pIndex <= 0 OrElse ordered.Count = 0 Then Return Nothing
            ' The next control must have a strictly higher index. With indexes 1, 2, 2, 5, Enter
            ' in either control with index 2 goes to 5. When nothing is higher, the default pair
            ' has a Nothing key.
            Dim after = ordered.FirstOrDefault(Function(p) p.Value > pIndex)
            If after.Key IsNot Nothing Then Return after.Key
            ' With indexes 10, 20, 30, Enter in 30 goes to 10 when GotoFirst is set. Otherwise it
            ' returns Nothing and the Enter key acts as usual.
            Return If(GotoFirst, ordered(0).Key, Nothing)
        End Function

        Private Sub Control_Enter(sender As Object, e As EventArgs)
            If Not Enabled OrElse EnterColor.IsEmpty Then Return
            Dim control As Control = DirectCast(sender, Control)
            ' Only controls in the chain get EnterColor.
            If GetEnterIndex(control) <= 0 Then Return
            m_BackColors(control) = control.BackColor
            control.BackColor = EnterColor
        End Sub

        Private Sub Control_Leave(sender As Object, e As EventArgs)
            Dim control As Control = DirectCast(sender, Control)
            Dim color As Color
            ' Leave restores the color even after Enabled was turned off, so a control never keeps
            ' EnterColor.
            If m_BackColors.TryGetValue(control, color) Then
                control.BackColor = color
                m_BackColors.Remove(control)
            End If
        End Sub

        ''' <summary>
        ''' Unhooks every registered control, so the controls no longer call back into a disposed
        ''' helper.
        ''' </summary>
        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then
                For Each control In m_Indexes.Keys
                    RemoveHandler control.KeyDown, AddressOf Control_KeyDown
                    RemoveHandler control.Enter, AddressOf Control_Enter
                    RemoveHandler control.Leave, AddressOf Control_Leave
                Next
                m_Indexes.Clear()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

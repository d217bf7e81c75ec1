Imports Torritix.Common.Bll

Namespace Torritix.Journal

    ''' <summary>
    ''' The base of the program's screens and dialogs. The main window sets Main when it opens a
    ''' screen. LoadCompleted is raised once, after the form has loaded and is shown; window state
    ''' changes are announced by WindowStateChanging and WindowsStateChanged (always in pairs).
    ''' </summary>
    Public Class BaseForm
        Inherits DevExpress.XtraEditors.XtraForm
        Implements IPVForm

        Private Const WM_SYSCOMMAND As Integer = &H112
        Private Const SC_MASK As Integer = &HFFF0
        Private Const SC_MINIMIZE As Integer = &HF020
        Private Const SC_MAXIMIZE As Integer = &HF030
        Private Const SC_RESTORE As Integer = &HF120

        Private m_LoadCompleted As Boolean
        Private m_IsChangingWindowState As Boolean
        Private m_LastWindowState As FormWindowState = FormWindowState.Normal
        Private m_DrawingSuspended As Integer

        Public Event LoadCompleted As EventHandler
        Public Event WindowStateChanging As EventHandler
        Public Event WindowsStateChanged As EventHandler(Of WindowsStateChangedEventArgs)

        Public Class WindowsStateChangedEventArgs
            Inherits EventArgs

            Public ReadOnly Property OldState As FormWindowState
            Public ReadOnly Property NewState As FormWindowState

            Public Sub New(pOldState As FormWindowState, pNewState As FormWindowState)
                OldState = pOldState
                NewState = pNewState
            End Sub
        End Class

        ''' <summary>The main window that opened this form.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property Main As IFormControl

        ''' <summary>The bounds and size the form had in its normal (not maximized, not docked) state; kept for the main window.</summary>
        Public Property NormalBounds As Rectangle
        Public Property NormalSize As Size

        ''' <summary>True when the main window may show this screen in a window of its own.</summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
        Public Property Undockable As Boolean

        ''' <summary>True while the form is the active form of the program (or the active child of its MDI parent).</summary>
        Public ReadOnly Property IsActive As Boolean
            Get
                If Me.IsDisposed OrElse Not Me.Visible Then Return False
                If Me.MdiParent IsNot Nothing Then Return Me.MdiParent.ActiveMdiChild Is Me
                Return Form.ActiveForm Is Me
            End Get
        End Property

        ''' <summary>True between WindowStateChanging and WindowsStateChanged.</summary>
        Public ReadOnly Property IsChangingWindowState As Boolean
            Get
                Return m_IsChangingWindowState
            End Get
        End Property

#Region " Load "

        Protected Overrides Sub OnLoad(e As EventArgs)
            MyBase.OnLoad(e)
            m_LastWindowState = Me.WindowState
        End Sub

        Protected Overrides Sub OnShown(e As EventArgs)
            MyBase.OnShown(e)
            If Not m_LoadCompleted Then
                m_LoadCompleted = True
                RaiseEvent LoadCompleted(Me, EventArgs.Empty)
            End If
        End Sub

#End Region

#Region " Window state "

        Protected Overrides Sub WndProc(ByRef m As Message)
            If m.Msg = WM_SYSCOMMAND AndAlso Not m_IsChangingWindowState Then
                Dim command As Integer = CInt(m.WParam.ToInt64() And SC_MASK)
                If command = SC_MINIMIZE OrElse command = SC_MAXIMIZE OrElse command = SC_RESTORE Then
                    BeginWindowStateChange()
                    Try
                        MyBase.WndProc(m)
                    Finally
                        EndWindowStateChange()
                    End Try
                    Return
                End If
            End If
            MyBase.WndProc(m)
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            ' A change made in code (WindowState = ...) comes here without a system command.
            If Not m_IsChangingWindowState AndAlso Me.WindowState <> m_LastWindowState AndAlso Me.IsHandleCreated Then
                BeginWindowStateChange()
                Try
                    MyBase.OnSizeChanged(e)
                Finally
                    EndWindowStateChange()
                End Try
                Return
            End If
            MyBase.OnSizeChanged(e)
        End Sub

        Private Sub BeginWindowStateChange()
            m_IsChangingWindowState = True
            RaiseEvent WindowStateChanging(Me, EventArgs.Empty)
        End Sub

        Private Sub EndWindowStateChange()
            Dim oldState As FormWindowState = m_LastWindowState
            m_LastWindowState = Me.WindowState
            m_IsChangingWindowState = False
            RaiseEvent WindowsStateChanged(Me, New WindowsStateChangedEventArgs(oldState, m_LastWindowState))
        End Sub

#End Region

#Region " Drawing "

        ''' <summary>Stops layout and painting until the matching ResumeDrawing. Calls nest.</summary>
        Public Sub SuspendDrawing()
            m_DrawingSuspended += 1
            If m_DrawingSuspended = 1 Then Me.SuspendLayout()
        End Sub

        Public Sub ResumeDrawing()
            If m_DrawingSuspended = 0 Then Return
            m_DrawingSuspended -= 1
            If m_DrawingSuspended = 0 Then
                Me.ResumeLayout(True)
                Me.Invalidate(True)
            End If
        End Sub

#End Region

#Region " Records "

        ''' <summary>Called when the main window moves the screen to a record: brings the screen to the front.</summary>
        Protected Overridable Sub OnGotoRecord(id As Long)
            If Me.IsDisposed Then Return
            If Me.WindowState = FormWindowState.Minimized Then Me.WindowState = FormWindowState.Normal
            If Me.Visible Then Me.Activate()
        End Sub

        ''' <summary>True when the value names a record: not empty and, when numeric, above 0.</summary>
        Public Shared Function IsEditValueValid(pValue As Object) As Boolean
            Return Torritix.Common.StdLib.IsEditValueValid(pValue)
        End Function

        ''' <summary>The screen and record that a task made from this form points at; Nothing when the form has none.</summary>
        Public Overridable Function GetTaskTargetForm() As FormTypeInfo
            Return Nothing
        End Function

        Public Overridable Sub CloseForm() Implements IPVForm.CloseForm
            Me.Close()
        End Sub

        Public Overridable Function GetID() As Long Implements IPVForm.GetID
            Return 0
        End Function

        Public Overridable Sub GotoRec(id As Long) Implements IPVForm.GotoRec
            OnGotoRecord(id)
        End Sub

        Public Overridable Sub Requery() Implements IPVForm.Requery
        End Sub

        Public Overridable Sub SaveRec() Implements IPVForm.SaveRec
        End Sub

        Public Overridable Sub FormValue(ByRef values() As Object, Optional setValue As Boolean = True) Implements IPVForm.FormValue
        End Sub

#End Region

#Region " Editors "

        ''' <summary>Shows and edits the date in the user's short date format.</summary>
        Protected Sub FormatDateEdit(pEdit As DevExpress.XtraEditors.DateEdit)
            SetFormat(pEdit.Properties, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
        End Sub

        ''' <summary>Shows and edits the time in the user's short time format.</summary>
        Protected Sub FormatTimeEdit(pEdit As DevExpress.XtraEditors.TimeEdit)
            SetFormat(pEdit.Properties, Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortTimePattern)
        End Sub

        Private Shared Sub SetFormat(pProperties As DevExpress.XtraEditors.Repository.RepositoryItem, pPattern As String)
            pProperties.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            pProperties.DisplayFormat.FormatString = pPattern
            pProperties.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
            pProperties.EditFormat.FormatString = pPattern
        End Sub

        ''' <summary>Empties every editor in pContainer and its children, except those in pExcept.</summary>
        Protected Sub ClearControls(pContainer As Control, pExcept As IEnumerable(Of Control))
            For Each child As Control In pContainer.Controls
                If pExcept IsNot Nothing AndAlso pExcept.Contains(child) Then Continue For
                Dim edit = TryCast(child, DevExpress.XtraEditors.BaseEdit)
                If edit IsNot Nothing Then
                    edit.EditValue = Nothing
                ElseIf TypeOf child Is TextBoxBase Then
                    child.Text = String.Empty
                ElseIf TypeOf child Is CheckBox Then
                    DirectCast(child, CheckBox).Checked = False
                End If
                If edit Is Nothing AndAlso child.HasChildren Then ClearControls(child, pExcept)
            Next
        End Sub

#End Region

#Region " Dialogs "

        ''' <summary>Shows the form modally over pOwner; pShowInTaskbar says whether it gets a button in the taskbar.</summary>
        Public Overloads Function ShowDialog(pOwner As IWin32Window, pShowInTaskbar As Boolean) As DialogResult
            Me.ShowInTaskbar = pShowInTaskbar
            If Me.StartPosition = FormStartPosition.WindowsDefaultLocation Then Me.StartPosition = FormStartPosition.CenterParent
            Return MyBase.ShowDialog(pOwner)
        End Function

#End Region

    End Class

End Namespace

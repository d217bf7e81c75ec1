' Stand-in for DevExpress.XtraWizard (DevExpress WinForms): a wizard that shows one page at a time with Back, Next/Finish and Cancel buttons.
Imports System.ComponentModel

Namespace DevExpress.XtraWizard

    ''' <summary>
    ''' Imitates the wizard with one panel per page. WizardControl shows only the selected page,
    ''' docked to fill, sets the header from that page's Text, and enables Back, Next/Finish and
    ''' Cancel from the page's Allow flags. Pages must already be in Pages when EndInit runs,
    ''' because EndInit hides them all and opens the first one. Back and Next step by index, and
    ''' Next on the last page raises FinishClick instead of moving.
    ''' </summary>
    Public Enum Direction
        Forward
        Backward
    End Enum

    Public Enum NavigationMode
        Sequential
        Stacked
    End Enum

    Public Class WizardPageChangedEventArgs
        Inherits EventArgs
        Public Sub New(prevPage As BaseWizardPage, page As BaseWizardPage, direction As Direction)
            Me.PrevPage = prevPage
            Me.Page = page
            Me.Direction = direction
        End Sub
        Public ReadOnly Property PrevPage As BaseWizardPage
        Public ReadOnly Property Page As BaseWizardPage
        Public ReadOnly Property Direction As Direction
    End Class

    Public Delegate Sub WizardPageChangedEventHandler(sender As Object, e As WizardPageChangedEventArgs)

    Public Class BaseWizardPage
        Inherits Panel

        <Browsable(True), EditorBrowsable(EditorBrowsableState.Always), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                MyBase.Text = value
                Dim w = TryCast(Parent, WizardControl)
                If w IsNot Nothing Then w.UpdateHeader()
            End Set
        End Property

        Public Property DescriptionText As String = ""
        Public Property AllowNext As Boolean = True
        Public Property AllowBack As Boolean = True
        Public Property AllowCancel As Boolean = True
    End Class

    Public Class WizardPage
        Inherits BaseWizardPage
    End Class

    Public Class WelcomeWizardPage
        Inherits BaseWizardPage

        Public Property IntroductionText As String = ""
        Public Property ProceedText As String = ""

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, IntroductionText & Environment.NewLine & Environment.NewLine & ProceedText, Font,
                                  New Rectangle(10, 10, Width - 20, Height - 20), ForeColor, TextFormatFlags.WordBreak)
        End Sub
    End Class

    Public Class CompletionWizardPage
        Inherits BaseWizardPage

        Public Property FinishText As String = ""
        Public Property ProceedText As String = ""

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextRenderer.DrawText(e.Graphics, FinishText & Environment.NewLine & Environment.NewLine & ProceedText, Font,
                                  New Rectangle(10, 10, Width - 20, Height - 20), ForeColor, TextFormatFlags.WordBreak)
        End Sub
    End Class

    Public Class WizardPageCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseWizardPage)

        Public Sub AddRange(pages As BaseWizardPage())
            For Each p In pages
                Add(p)
            Next
        End Sub
    End Class

    Public Class WizardControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _header As New Label() With {.Dock = DockStyle.Top, .Height = 40, .Font = New Font(SystemFonts.DefaultFont.FontFamily, 11, FontStyle.Bold), .Padding = New Padding(10, 0, 0, 0), .TextAlign = ContentAlignment.MiddleLeft, .BackColor = SystemColors.Window}
        Private ReadOnly _bar As New FlowLayoutPanel() With {.Dock = DockStyle.Bottom, .Height = 40, .FlowDirection = FlowDirection.RightToLeft, .Padding = New Padding(6)}
        Private ReadOnly _cancel As New Button() With {.Text = "Cancel", .AutoSize = True}
        Private ReadOnly _next As New Button() With {.Text = "Next >", .AutoSize = True}
        Private ReadOnly _back As New Button() With {.Text = "< Back", .AutoSize = True}
        Private _selected As BaseWizardPage

        Public Event SelectedPageChanged As WizardPageChangedEventHandler
        Public Event CancelClick As CancelEventHandler
        Public Event FinishClick As CancelEventHandler
        Public Event NextClick As EventHandler
        Public Event PrevClick As EventHandler

        Public Sub New()
            Dock = DockStyle.Fill
            _bar.Controls.AddRange({_cancel, _next, _back})
            MyBase.Controls.Add(_header)
            MyBase.Controls.Add(_bar)
            AddHandler _cancel.Click, Sub() RaiseEvent CancelClick(Me, New CancelEventArgs())
            AddHandler _back.Click, Sub() Navigate(-1)
            AddHandler _next.Click, Sub() Navigate(1)
        End Sub

        Public ReadOnly Property Pages As New WizardPageCollection()
        Public Property NavigationMode As NavigationMode
        Public ReadOnly Property LookAndFeel As New LookAndFeel.UserLookAndFeel()

        Public Property SelectedPage As BaseWizardPage
            Get
                Return _selected
            End Get
            Set(value As BaseWizardPage)
                ShowPage(value, If(_selected IsNot Nothing AndAlso Pages.IndexOf(value) < Pages.IndexOf(_selected), Direction.Backward, Direction.Forward))
            End Set
        End Property

        Public Property SelectedPageIndex As Integer
            Get
                Return Pages.IndexOf(_selected)
            End Get
            Set(value As Integer)
                If value >= 0 AndAlso value < Pages.Count Then SelectedPage = Pages(value)
            End Set
        End Property

        Private Sub Navigate(stepBy As Integer)
            Dim i = Pages.IndexOf(_selected) + stepBy
            If stepBy > 0 AndAlso i >= Pages.Count Then
                RaiseEvent FinishClick(Me, New CancelEventArgs())
                Return
            End If
            ' NextClick and PrevClick pass EventArgs.Empty in this stub, so a handler cannot stop
            ' the move. In DevExpress, setting Handled in these events keeps the current page.
            If stepBy > 0 Then RaiseEvent NextClick(Me, EventArgs.Empty) Else RaiseEvent PrevClick(Me, EventArgs.Empty)
            If i >= 0 AndAlso i < Pages.Count Then ShowPage(Pages(i), If(stepBy < 0, Direction.Backward, Direction.Forward))
        End Sub

        Private Sub ShowPage(page As BaseWizardPage, dir As Direction)
            If page Is Nothing OrElse page Is _selected Then Return
            Dim prev = _selected
            _selected = page
            For Each p In Pages
                p.Visible = p Is page
            Next
            page.Dock = DockStyle.Fill
            page.BringToFront()
            UpdateHeader()
            RaiseEvent SelectedPageChanged(Me, New WizardPageChangedEventArgs(prev, page, dir))
        End Sub

        Friend Sub UpdateHeader()
            If _selected Is Nothing Then Return
            _header.Text = _selected.Text
            Dim last = Pages.IndexOf(_selected) = Pages.Count - 1
            _back.Enabled = Pages.IndexOf(_selected) > 0 AndAlso _selected.AllowBack AndAlso NavigationMode = NavigationMode.Sequential
            _next.Enabled = _selected.AllowNext
            _next.Text = If(last, "Finish", "Next >")
            _cancel.Enabled = _selected.AllowCancel
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            For Each p In Pages
                p.Visible = False
            Next
            If _selected Is Nothing AndAlso Pages.Count > 0 Then ShowPage(Pages(0), Direction.Forward)
        End Sub
    End Class

End Namespace

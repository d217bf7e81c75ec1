' Stand-in for the windows of the practice program's other modules (medical record, visit
' registration, bill, SMS form, search, alerts, wait form): a plain window that says what was asked.
Namespace Torritix.Host

    Public Class RequestWindow
        Inherits Form

        Private ReadOnly m_Text As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical}
        Protected ReadOnly Buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .AutoSize = True}

        ''' <param name="pLines">What was asked: one line a value ("Animal: 12").</param>
        Public Sub New(ByVal pTitle As String, ByVal ParamArray pLines As String())
            Text = pTitle
            Size = New Size(420, 240)
            StartPosition = FormStartPosition.CenterParent
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
            AddHandler ok.Click, Sub() Close()
            Buttons.Controls.Add(ok)
            AcceptButton = ok
            Controls.Add(m_Text)
            Controls.Add(Buttons)
            SetLines(pLines)
        End Sub

        Public Sub SetLines(ByVal ParamArray pLines As String())
            m_Text.Text = String.Join(Environment.NewLine, {Text & ":"}.Concat(pLines))
        End Sub

        ''' <summary>Adds a button that runs pAction.</summary>
        Public Sub AddButton(ByVal pText As String, ByVal pAction As Action)
            Dim button As New Button With {.Text = pText, .AutoSize = True}
            AddHandler button.Click, Sub() pAction()
            Buttons.Controls.Add(button)
        End Sub

        ''' <summary>Names a value for a line: Nothing as "(none)", lists item by item.</summary>
        Public Shared Function Describe(ByVal pValue As Object) As String
            If pValue Is Nothing OrElse TypeOf pValue Is DBNull Then Return "(none)"
            If TypeOf pValue Is String Then Return CStr(pValue)
            Dim card = TryCast(pValue, Global.Torritix.YellowPages.VCard)
            If card IsNot Nothing Then Return "vCard " & card.GetFullName(YellowPages.VCard.NameSequence.FirstLastName) & " " & Describe(card.ContactDetails.Select(Function(c) c.ContactValue))
            If TypeOf pValue Is IEnumerable Then Return "[" & String.Join(", ", DirectCast(pValue, IEnumerable).Cast(Of Object)().Select(AddressOf Describe)) & "]"
            Return pValue.ToString()
        End Function

    End Class

End Namespace

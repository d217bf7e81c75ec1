' Stand-in for the record forms of the practice program's other modules (customer card, animal card,
' the screen an alert names): a plain BaseForm that says which record it was opened on; GetID gives that id, or 0.
Imports Torritix.Journal

Namespace Torritix.Host

    Public Class RecordWindow
        Inherits BaseForm

        Private ReadOnly m_Title As String
        Private ReadOnly m_Arguments As Object()
        Private ReadOnly m_Label As New Label With {.Dock = DockStyle.Fill, .Padding = New Padding(8)}
        Private m_Id As Long

        Public Sub New(ByVal pTitle As String, ByVal pId As Long, ByVal ParamArray pArguments As Object())
            m_Title = pTitle
            m_Arguments = pArguments
            m_Id = pId
            Text = pTitle
            Size = New Size(420, 220)
            StartPosition = FormStartPosition.CenterParent
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
            Controls.Add(m_Label)
            Controls.Add(ok)
            AcceptButton = ok
            ShowRecord()
        End Sub

        Private Sub ShowRecord()
            m_Label.Text = m_Title & ": record " & If(m_Id = 0, "(none)", m_Id.ToString()) &
                If(m_Arguments.Length = 0, "", Environment.NewLine & "Arguments: " & RequestWindow.Describe(m_Arguments))
        End Sub

        Public Overrides Function GetID() As Long
            Return m_Id
        End Function

        Public Overrides Sub GotoRec(ByVal id As Long)
            m_Id = id
            ShowRecord()
        End Sub

        Public Overrides Sub CloseForm()
            Close()
        End Sub

    End Class

End Namespace

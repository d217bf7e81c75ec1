Imports DevExpress.XtraPrinting

Namespace Torritix.Printing

    ''' <summary>
    ''' Prints or previews a printable control (a grid) with a title over it: the given title, or
    ''' the caption of the owner form.
    ''' </summary>
    Public Class PrintJob
        Private ReadOnly m_Link As PrintableComponentLink
        Private ReadOnly m_Title As String

        ''' <param name="pComponent">The control to print.</param>
        ''' <param name="pOwner">The form it is printed from (its caption is the default title).</param>
        ''' <param name="pTitle">The title; empty takes the owner's caption.</param>
        ''' <param name="pHeaderText">A line under the title; Nothing for none.</param>
        ''' <param name="pFooterText">A line at the foot of each page; Nothing for none.</param>
        ''' <param name="pLandscape">True to print across the page.</param>
        ''' <param name="pCopies">The copies the caller means to print; Print(n) prints n.</param>
        ''' <param name="pPrintDate">True to print today's date under the title.</param>
        Public Sub New(pComponent As Object, pOwner As Form, pTitle As String, pHeaderText As Object, pFooterText As Object, pLandscape As Boolean, pCopies As Integer, pPrintDate As Boolean)
            m_Title = If(String.IsNullOrEmpty(pTitle), If(pOwner Is Nothing, String.Empty, pOwner.Text), pTitle)
            If pHeaderText IsNot Nothing Then m_Title &= Environment.NewLine & pHeaderText.ToString()
            If pPrintDate Then m_Title &= Environment.NewLine & Date.Today.ToLongDateString()
            m_Link = New PrintableComponentLink() With {.Component = pComponent, .Landscape = pLandscape}
            AddHandler m_Link.CreateReportHeaderArea, AddressOf Link_CreateReportHeaderArea
            If pFooterText IsNot Nothing Then
                Dim footer As String = pFooterText.ToString()
                AddHandler m_Link.CreateMarginalFooterArea, Sub(s, e) DrawText(e.Graph, footer)
            End If
        End Sub

        Private Sub Link_CreateReportHeaderArea(sender As Object, e As CreateAreaEventArgs)
            DrawText(e.Graph, m_Title)
        End Sub

        Private Shared Sub DrawText(pGraph As BrickGraphics, pText As String)
            If String.IsNullOrEmpty(pText) Then Return
            Dim lines As Integer = pText.Split(ControlChars.Lf).Length
            pGraph.DrawString(pText, Color.Black, New RectangleF(0, 0, pGraph.ClientPageSize.Width, 20 * lines), BorderSide.None)
        End Sub

        ''' <summary>Prints pCopies copies without asking.</summary>
        Public Sub Print(pCopies As Integer)
            For i As Integer = 1 To Math.Max(1, pCopies)
                m_Link.Print()
            Next
        End Sub

        Public Sub Preview()
            m_Link.ShowPreview()
        End Sub
    End Class

End Namespace

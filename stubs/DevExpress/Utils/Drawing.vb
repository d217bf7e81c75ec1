' Stand-in for DevExpress.Utils.Drawing.GraphicsCache (DevExpress WinForms): a Graphics with cached brushes, on System.Drawing.
Namespace DevExpress.Utils.Drawing

    Public Class XPaint
        Public Sub DrawImage(g As Graphics, image As Image, r As Rectangle)
            If g IsNot Nothing AndAlso image IsNot Nothing Then g.DrawImage(image, r)
        End Sub
    End Class

    Public Class GraphicsCache
        Implements IDisposable

        Private ReadOnly m_Brushes As New Dictionary(Of Color, SolidBrush)

        Public Sub New(graphics As Graphics)
            Me.Graphics = graphics
        End Sub

        Public ReadOnly Property Graphics As Graphics
        Public ReadOnly Property Paint As New XPaint()

        Public Function GetSolidBrush(color As Color) As Brush
            Dim b As SolidBrush = Nothing
            If Not m_Brushes.TryGetValue(color, b) Then
                b = New SolidBrush(color)
                m_Brushes(color) = b
            End If
            Return b
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            For Each b In m_Brushes.Values
                b.Dispose()
            Next
            m_Brushes.Clear()
        End Sub
    End Class

End Namespace

' Stand-in for DevExpress.XtraBars.Alerter.AlertInfo (DevExpress WinForms): the caption, text and image of an alert.
Namespace DevExpress.XtraBars.Alerter

    ''' <summary>
    ''' Stores values only; the constructors set caption, text and image.
    ''' </summary>
    Public Class AlertInfo
        Public Sub New(ByVal caption As String, ByVal text As String)
            Me.Caption = caption
            Me.Text = text
        End Sub
        Public Sub New(ByVal caption As String, ByVal text As String, ByVal image As Image)
            Me.New(caption, text)
            Me.Image = image
        End Sub
        Public Property Caption As String
        Public Property Text As String
        Public Property HotTrackedText As String
        Public Property Image As Image
        Public Property Tag As Object
    End Class

End Namespace

' Stand-in for DevExpress.Utils (DevExpress WinForms): enums, appearance and format objects, image collection, on System.Windows.Forms.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace DevExpress.Utils

    ''' <summary>
    ''' Formats values and holds appearance settings and images for controls built on
    ''' System.Windows.Forms and System.Drawing. FormatInfo decides by its format string alone. A
    ''' string with a brace is used as a composite pattern, and any other string is passed as an
    ''' IFormattable format; FormatType is never read. Setting BackColor, ForeColor or Font on an
    ''' AppearanceObject turns on the matching Use flag and raises Changed, and ApplyTo copies only
    ''' flagged, non-empty values onto a control. ImageCollection copies its images in and out
    ''' through ImageStream and gives them out as a 32-bit ImageList. Its BeginInit and EndInit do
    ''' nothing.
    ''' </summary>
    Public Enum DefaultBoolean
        [True] = 0
        [False] = 1
        [Default] = 2
    End Enum

    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum WordWrap
        [Default]
        [NoWrap]
        Wrap
    End Enum

    Public Enum Trimming
        [Default]
        None
        Character
        Word
        EllipsisCharacter
        EllipsisWord
        EllipsisPath
    End Enum

    Public Enum Locations
        [Default]
        Left
        Top
        Right
        Bottom
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Class FormatInfo
        Public Property FormatType As FormatType
        Public Property FormatString As String = ""

        Public Function GetDisplayText(value As Object) As String
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
            If FormatString <> "" AndAlso TypeOf value Is IFormattable Then
                If FormatString.Contains("{") Then Return String.Format(FormatString, value)
                Return DirectCast(value, IFormattable).ToString(FormatString, Nothing)
            End If
            Return value.ToString()
        End Function
    End Class

    Public Class KeyShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Keys
    End Class

    Public Class TextOptions
        Public Property HAlignment As HorzAlignment
        Public Property VAlignment As VertAlignment
        Public Property WordWrap As WordWrap
        Public Property Trimming As Trimming

        Friend Function ContentAlignment() As ContentAlignment
            Select Case HAlignment
                Case HorzAlignment.Center : Return Global.System.Drawing.ContentAlignment.MiddleCenter
                Case HorzAlignment.Far : Return Global.System.Drawing.ContentAlignment.MiddleRight
                Case Else : Return Global.System.Drawing.ContentAlignment.MiddleLeft
            End Select
        End Function

        Friend Function HorizontalAlignment() As HorizontalAlignment
            Select Case HAlignment
                Case HorzAlignment.Center : Return Global.System.Windows.Forms.HorizontalAlignment.Center
                Case HorzAlignment.Far : Return Global.System.Windows.Forms.HorizontalAlignment.Right
                Case Else : Return Global.System.Windows.Forms.HorizontalAlignment.Left
            End Select
        End Function
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseTextOptions As Boolean
        Public Property UseImage As Boolean
        Public Property UseBorderColor As Boolean
    End Class

    ''' Colours, font and text options of a part of a control; the control reads them when it paints or applies them.
    Public Class AppearanceObject
        Private _backColor As Color = Color.Empty
        Private _foreColor As Color = Color.Empty
        Private _font As Font

        Public Event Changed As EventHandler

        Public Property BackColor As Color
            Get
                Return _backColor
            End Get
            Set(value As Color)
                _backColor = value
                Options.UseBackColor = True
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return _foreColor
            End Get
            Set(value As Color)
                _foreColor = value
                Options.UseForeColor = True
                OnChanged()
            End Set
        End Property

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                Options.UseFont = value IsNot Nothing
                OnChanged()
            End Set
        End Property

        Public Property BackColor2 As Color = Color.Empty
        Public Property BorderColor As Color = Color.Empty
        Public Property GradientMode As LinearGradientMode
        Public Property Image As Image
        Public ReadOnly Property Options As New AppearanceOptions()
        Public ReadOnly Property TextOptions As New TextOptions()

        Private Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' Draws text turned by angle degrees (e.g. -90: bottom to top), centred in bounds.
        Public Sub DrawVString(cache As DevExpress.Utils.Drawing.GraphicsCache, text As String, font As Font, foreBrush As Brush, bounds As Rectangle, format As StringFormat, angle As Integer)
            Dim g = cache.Graphics
            If g Is Nothing OrElse String.IsNullOrEmpty(text) Then Return
            Dim state = g.Save()
            Try
                g.TranslateTransform(bounds.X + bounds.Width / 2.0F, bounds.Y + bounds.Height / 2.0F)
                g.RotateTransform(angle)
                Dim w As Single = If(angle Mod 180 = 0, bounds.Width, bounds.Height)
                Dim h As Single = If(angle Mod 180 = 0, bounds.Height, bounds.Width)
                Dim f As New StringFormat(format)
                f.FormatFlags = f.FormatFlags And Not StringFormatFlags.DirectionRightToLeft
                f.LineAlignment = StringAlignment.Center
                g.DrawString(text, If(font, Me.Font), foreBrush, New RectangleF(-w / 2, -h / 2, w, h), f)
            Finally
                g.Restore(state)
            End Try
        End Sub

        ''' Puts the colours and font that are set onto a control.
        Friend Sub ApplyTo(c As Control)
            If Options.UseBackColor AndAlso Not _backColor.IsEmpty Then c.BackColor = _backColor
            If Options.UseForeColor AndAlso Not _foreColor.IsEmpty Then c.ForeColor = _foreColor
            If Options.UseFont AndAlso _font IsNot Nothing Then c.Font = _font
        End Sub
    End Class

    ''' The binary form in which a designer stores the images of an ImageCollection.
    <Serializable>
    Public Class ImageCollectionStreamer
        Public Property Images As New List(Of Image)
    End Class

    Public Class ImageCollectionImages
        Inherits System.Collections.ObjectModel.Collection(Of Image)

        Private ReadOnly _keys As New List(Of String)

        Public Sub SetKeyName(index As Integer, name As String)
            While _keys.Count <= index
                _keys.Add("")
            End While
            _keys(index) = name
        End Sub

        Default Public Overloads ReadOnly Property Item(key As String) As Image
            Get
                Dim i = _keys.IndexOf(key)
                If i < 0 OrElse i >= Count Then Return Nothing
                Return MyBase.Item(i)
            End Get
        End Property
    End Class

    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Images As New ImageCollectionImages()
        Public Property ImageSize As Size = New Size(16, 16)

        Public Property ImageStream As ImageCollectionStreamer
            Get
                Dim s As New ImageCollectionStreamer()
                s.Images.AddRange(Images)
                Return s
            End Get
            Set(value As ImageCollectionStreamer)
                Images.Clear()
                If value IsNot Nothing Then
                    For Each img In value.Images
                        Images.Add(img)
                    Next
                End If
            End Set
        End Property

        ''' The images as a System.Windows.Forms.ImageList, for the controls that show images.
        Friend Function ToImageList() As ImageList
            Dim list As New ImageList() With {.ImageSize = ImageSize, .ColorDepth = ColorDepth.Depth32Bit}
            For Each img In Images
                If img IsNot Nothing Then list.Images.Add(img)
            Next
            Return list
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace

Namespace DevExpress.Utils.Drawing
    Public Enum ObjectState
        Normal = 0
        Hot = 1
        Pressed = 2
        Disabled = 4
        Selected = 8
    End Enum
End Namespace

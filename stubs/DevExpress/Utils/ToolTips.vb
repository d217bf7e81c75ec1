' Stand-in for the tool tips of DevExpress.Utils (ToolTipController, SuperToolTip...), on System.Windows.Forms.ToolTip.
Imports System.ComponentModel

Namespace DevExpress.Utils

    Public Enum ToolTipIconType
        None
        Application
        Asterisk
        [Error]
        Exclamation
        Hand
        Information
        Question
        Warning
        WindLogo
    End Enum

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
    End Enum

    Public Enum ToolTipLocation
        [Default]
        BottomLeft
        BottomRight
        BottomCenter
        TopLeft
        TopRight
        TopCenter
        LeftTop
        LeftCenter
        LeftBottom
        RightTop
        RightCenter
        RightBottom
        Fixed
    End Enum

    Public Class BaseToolTipItem
        Public Property Text As String = ""
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipTitleItem
        Inherits BaseToolTipItem
    End Class

    Public Class ToolTipItemCollection
        Inherits System.Collections.ObjectModel.Collection(Of BaseToolTipItem)

        Public Overloads Function Add(text As String) As ToolTipItem
            Dim item As New ToolTipItem() With {.Text = text}
            Add(item)
            Return item
        End Function

        Public Function AddTitle(text As String) As ToolTipTitleItem
            Dim item As New ToolTipTitleItem() With {.Text = text}
            Add(item)
            Return item
        End Function
    End Class

    Public Class SuperToolTip
        Public ReadOnly Property Items As New ToolTipItemCollection()

        Friend Function Title() As String
            Return String.Join(Environment.NewLine, Items.OfType(Of ToolTipTitleItem)().Select(Function(i) i.Text).Where(Function(t) t <> ""))
        End Function

        Friend Function Body() As String
            Return String.Join(Environment.NewLine, Items.Where(Function(i) Not TypeOf i Is ToolTipTitleItem).Select(Function(i) i.Text).Where(Function(t) t <> ""))
        End Function
    End Class

    Public Class ToolTipControlInfo
        Public Sub New()
        End Sub

        Public Sub New(obj As Object, text As String)
            [Object] = obj
            Me.Text = text
        End Sub

        Public Property [Object] As Object
        Public Property Text As String = ""
        Public Property Title As String = ""
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipType As ToolTipType
        Public Property ToolTipPosition As Point = Point.Empty
        ''' <summary>
        ''' Never read here, so ShowHint shows the hint at once; in DevExpress Interval is the delay
        ''' before the tooltip appears.
        ''' </summary>
        Public Property Interval As Integer
        Public Property IconType As ToolTipIconType
    End Class

    Public Class ToolTipControllerShowEventArgs
        Inherits EventArgs

        Public Property SelectedControl As Control
        Public Property SelectedObject As Object
        Public Property ToolTip As String = ""
        Public Property Title As String = ""
        Public Property SuperTip As SuperToolTip
        Public Property ToolTipType As ToolTipType
        Public Property IconType As ToolTipIconType
        Public Property Show As Boolean = True
    End Class

    Public Delegate Sub ToolTipControllerBeforeShowEventHandler(sender As Object, e As ToolTipControllerShowEventArgs)

    ''' Shows hints for the controls that name it as their ToolTipController (on hover) and when asked through ShowHint.
    Public Class ToolTipController
        Inherits Component

        Private ReadOnly _tip As New ToolTip()
        Private ReadOnly _icons As New Dictionary(Of Control, ToolTipIconType)
        Private _shownOn As Control

        Public Event BeforeShow As ToolTipControllerBeforeShowEventHandler

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property AutoPopDelay As Integer = 5000
        ''' <summary>
        ''' Kept but never read here; DevExpress draws rounded tooltip corners when it is set.
        ''' </summary>
        Public Property Rounded As Boolean
        Public ReadOnly Property ActiveObject As Object

        Public Sub SetToolTipIconType(c As Control, value As ToolTipIconType)
            If c IsNot Nothing Then _icons(c) = value
        End Sub

        ''' Called by a control whose ToolTipController property is set to this controller.
        Friend Sub AddClientControl(c As Control)
            If c Is Nothing Then Return
            RemoveHandler c.MouseHover, AddressOf ClientHover
            AddHandler c.MouseHover, AddressOf ClientHover
            RemoveHandler c.MouseLeave, AddressOf ClientLeave
            AddHandler c.MouseLeave, AddressOf ClientLeave
        End Sub

        Friend Sub RemoveClientControl(c As Control)
            If c Is Nothing Then Return
            RemoveHandler c.MouseHover, AddressOf ClientHover
            RemoveHandler c.MouseLeave, AddressOf ClientLeave
        End Sub

        Private Sub ClientHover(sender As Object, e As EventArgs)
            Dim c = DirectCast(sender, Control)
            Dim args As New ToolTipControllerShowEventArgs() With {.SelectedControl = c, .SuperTip = New SuperToolTip()}
            If _icons.ContainsKey(c) Then args.IconType = _icons(c)
            Show(args, c, c.PointToClient(Control.MousePosition))
        End Sub

        Private Sub ClientLeave(sender As Object, e As EventArgs)
            HideHint()
        End Sub

        Public Sub ShowHint(info As ToolTipControlInfo)
            _ActiveObject = info.Object
            Dim args As New ToolTipControllerShowEventArgs() With {
                .SelectedObject = info.Object, .ToolTip = info.Text, .Title = info.Title, .IconType = info.IconType,
                .ToolTipType = info.ToolTipType, .SuperTip = If(info.SuperTip, New SuperToolTip())}
            Dim screenPos = If(info.ToolTipPosition.IsEmpty, Control.MousePosition, info.ToolTipPosition)
            ShowAtScreen(args, screenPos)
        End Sub

        ''' <summary>
        ''' The location argument is ignored and the hint always appears by the mouse pointer,
        ''' unlike DevExpress, which places it by the given ToolTipLocation.
        ''' </summary>
        Public Sub ShowHint(text As String, location As ToolTipLocation)
            Dim args As New ToolTipControllerShowEventArgs() With {.ToolTip = text, .SuperTip = New SuperToolTip()}
            ShowAtScreen(args, Control.MousePosition)
        End Sub

        Public Sub HideHint()
            If _shownOn IsNot Nothing AndAlso Not _shownOn.IsDisposed Then _tip.Hide(_shownOn)
            _shownOn = Nothing
        End Sub

        Private Sub ShowAtScreen(args As ToolTipControllerShowEventArgs, screenPos As Point)
            Dim owner = Form.ActiveForm
            ' With no active form BeforeShow still fires but no hint appears, unlike DevExpress,
            ' whose hint does not need an active form.
            If owner Is Nothing Then
                RaiseEvent BeforeShow(Me, args)
                Return
            End If
            Show(args, owner, owner.PointToClient(screenPos))
        End Sub

        Private Sub Show(args As ToolTipControllerShowEventArgs, c As Control, pos As Point)
            RaiseEvent BeforeShow(Me, args)
            If Not args.Show Then Return
            Dim title = args.Title
            Dim text = args.ToolTip
            ' A SuperToolTip is flattened to plain text, and args.ToolTipType is never read, while
            ' DevExpress draws super tips with their own layout and uses ToolTipType to choose the
            ' kind.
            If args.SuperTip IsNot Nothing AndAlso args.SuperTip.Items.Count > 0 Then
                If title = "" Then title = args.SuperTip.Title()
                Dim body = args.SuperTip.Body()
                If body <> "" Then text = If(text = "", body, text & Environment.NewLine & body)
            End If
            If text = "" AndAlso title = "" Then Return
            If text = "" Then
                text = title
                title = ""
            End If
            HideHint()
            _tip.ToolTipTitle = title
            _tip.ToolTipIcon = ToIcon(args.IconType)
            _tip.Show(text, c, pos.X + 12, pos.Y + 18, AutoPopDelay)
            _shownOn = c
        End Sub

        ''' <summary>
        ''' Application and WindLogo, which DevExpress shows as icons, give no icon here.
        ''' </summary>
        Private Shared Function ToIcon(t As ToolTipIconType) As ToolTipIcon
            Select Case t
                Case ToolTipIconType.Error, ToolTipIconType.Hand : Return ToolTipIcon.Error
                Case ToolTipIconType.Exclamation, ToolTipIconType.Warning : Return ToolTipIcon.Warning
                Case ToolTipIconType.Information, ToolTipIconType.Asterisk, ToolTipIconType.Question : Return ToolTipIcon.Info
                Case Else : Return ToolTipIcon.None
            End Select
        End Function

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then _tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
    End Class

End Namespace

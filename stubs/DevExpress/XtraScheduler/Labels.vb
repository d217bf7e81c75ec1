' Stand-in for DevExpress.XtraScheduler appointment labels and statuses (AppointmentLabel(Collection), AppointmentStatus(Collection)).
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    Public Enum AppointmentStatusType
        Free = 0
        Tentative = 1
        Busy = 2
        OutOfOffice = 3
        WorkingElsewhere = 4
        Custom = 5
    End Enum

    Public Class UserInterfaceObject
        Public Property Id As Object
        Public Property DisplayName As String = ""
        Public Property MenuCaption As String = ""
        Public Property Color As Color
        Public Overrides Function ToString() As String
            Return DisplayName
        End Function
    End Class

    Public Class AppointmentLabel
        Inherits UserInterfaceObject
        Public Sub New()
        End Sub
        Public Sub New(color As Color, displayName As String, Optional menuCaption As String = Nothing)
            Me.Color = color
            Me.DisplayName = displayName
            Me.MenuCaption = If(menuCaption, displayName)
        End Sub
        Public Sub SetColor(color As Color)
            Me.Color = color
        End Sub
    End Class

    Public Interface IAppointmentStatus
        ReadOnly Property Id As Object
        ReadOnly Property Type As AppointmentStatusType
    End Interface

    Public Class AppointmentStatus
        Inherits UserInterfaceObject
        Implements IAppointmentStatus
        Private ReadOnly Property StatusId As Object Implements IAppointmentStatus.Id
            Get
                Return Id
            End Get
        End Property
        Public Sub New()
        End Sub
        Public Sub New(type As AppointmentStatusType, color As Color, displayName As String, Optional menuCaption As String = Nothing)
            Me.Type = type
            Me.Color = color
            Me.DisplayName = displayName
            Me.MenuCaption = If(menuCaption, displayName)
        End Sub
        Public Property Type As AppointmentStatusType = AppointmentStatusType.Custom Implements IAppointmentStatus.Type
        Public ReadOnly Property Brush As Brush
            Get
                Return New SolidBrush(Color)
            End Get
        End Property
    End Class

    Public Class UserInterfaceObjectCollection(Of T As UserInterfaceObject)
        Inherits Collection(Of T)
        Private m_UpdateLevel As Integer
        ''' <summary>
        ''' Only a nesting count is kept, and this stub raises no change notifications at all, so
        ''' batching has no effect here, whereas the DevExpress collections hold their change events
        ''' until the outermost EndUpdate.
        ''' </summary>
        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub
        Public Sub EndUpdate()
            If m_UpdateLevel > 0 Then m_UpdateLevel -= 1
        End Sub
        Public Function GetById(id As Object) As T
            For Each i In Items
                If Object.Equals(i.Id, id) OrElse (i.Id IsNot Nothing AndAlso id IsNot Nothing AndAlso i.Id.ToString() = id.ToString()) Then Return i
            Next
            Return Nothing
        End Function
        Public Function GetByIndex(index As Integer) As T
            If index < 0 OrElse index >= Count Then Return Nothing
            Return Items(index)
        End Function
        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item.Id Is Nothing Then item.Id = NextId()
            MyBase.InsertItem(index, item)
        End Sub
        Private Function NextId() As Integer
            Dim n = 0
            For Each i In Items
                If TypeOf i.Id Is Integer AndAlso CInt(i.Id) >= n Then n = CInt(i.Id) + 1
            Next
            Return n
        End Function
    End Class

    Public Class AppointmentLabelCollection
        Inherits UserInterfaceObjectCollection(Of AppointmentLabel)
        Public Sub New()
            Dim names = {"None", "Important", "Business", "Personal", "Vacation", "Must Attend", "Travel Required", "Needs Preparation", "Birthday", "Anniversary", "Phone Call"}
            Dim colors = {Color.White, Color.FromArgb(255, 194, 190), Color.FromArgb(168, 213, 255), Color.FromArgb(193, 244, 156), Color.FromArgb(243, 228, 199), Color.FromArgb(244, 206, 147), Color.FromArgb(199, 244, 255), Color.FromArgb(207, 219, 152), Color.FromArgb(224, 207, 233), Color.FromArgb(141, 233, 223), Color.FromArgb(255, 247, 165)}
            For i = 0 To names.Length - 1
                Add(New AppointmentLabel(colors(i), names(i)) With {.Id = i})
            Next
        End Sub
        Public Overloads Function Add(color As Color, displayName As String) As Integer
            Add(New AppointmentLabel(color, displayName))
            Return Count - 1
        End Function
        Public Overloads Function Add(color As Color, displayName As String, menuCaption As String) As Integer
            Add(New AppointmentLabel(color, displayName, menuCaption))
            Return Count - 1
        End Function
        ' A label that is not yet in the collection.
        Public Function CreateNewLabel(id As Object, displayName As String, menuCaption As String) As AppointmentLabel
            Return New AppointmentLabel(Color.White, displayName, menuCaption) With {.Id = id}
        End Function
        Public Overloads Function Add(id As Object, displayName As String, menuCaption As String, color As Color) As AppointmentLabel
            Dim l = New AppointmentLabel(color, displayName, menuCaption) With {.Id = id}
            Add(l)
            Return l
        End Function
    End Class

    Public Class AppointmentStatusCollection
        Inherits UserInterfaceObjectCollection(Of AppointmentStatus)
        Public Sub New()
            Add(New AppointmentStatus(AppointmentStatusType.Free, Color.White, "Free"))
            Add(New AppointmentStatus(AppointmentStatusType.Tentative, Color.FromArgb(128, 128, 255), "Tentative"))
            Add(New AppointmentStatus(AppointmentStatusType.Busy, Color.Blue, "Busy"))
            Add(New AppointmentStatus(AppointmentStatusType.OutOfOffice, Color.Purple, "Out Of Office"))
            Add(New AppointmentStatus(AppointmentStatusType.WorkingElsewhere, Color.Gold, "Working Elsewhere"))
        End Sub
        Public Overloads Function Add(color As Color, displayName As String) As Integer
            Add(New AppointmentStatus(AppointmentStatusType.Custom, color, displayName))
            Return Count - 1
        End Function
        Public Overloads Function Add(color As Color, displayName As String, menuCaption As String) As Integer
            Add(New AppointmentStatus(AppointmentStatusType.Custom, color, displayName, menuCaption))
            Return Count - 1
        End Function
        Public Overloads Function Add(id As Object, displayName As String, menuCaption As String, color As Color) As AppointmentStatus
            Dim s = New AppointmentStatus(AppointmentStatusType.Custom, color, displayName, menuCaption) With {.Id = id}
            Add(s)
            Return s
        End Function
    End Class

End Namespace

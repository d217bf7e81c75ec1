' Stand-in for DevExpress.XtraScheduler.Resource, ResourceEmpty and the resource collections.
Imports System.Collections.ObjectModel

Namespace DevExpress.XtraScheduler

    Public Class Resource
        Implements IPersistentObject

        Friend Source As Object
        Private m_Id As Object

        Public Sub New()
        End Sub
        Public Sub New(id As Object, caption As String)
            m_Id = id
            Me.Caption = caption
        End Sub

        Public Property Id As Object Implements IPersistentObject.Id
            Get
                Return m_Id
            End Get
            Friend Set(value As Object)
                m_Id = value
            End Set
        End Property
        Public Property Caption As String = ""
        Public Property Color As Color = Color.Empty
        Public Property Image As Image
        Public Property Visible As Boolean = True
        Public Property ParentId As Object
        Public ReadOnly Property CustomFields As New CustomFieldCollection

        Public Shared ReadOnly Property Empty As Resource
            Get
                Return ResourceEmpty.Resource
            End Get
        End Property
        Public Function GetSourceObject(storage As SchedulerStorage) As Object Implements IPersistentObject.GetSourceObject
            Return Source
        End Function
        Public Function GetRow(storage As SchedulerStorage) As Object
            Return Source
        End Function
        Public Function GetColor() As Color
            Return Color
        End Function
        Public Function GetImage() As Image
            Return Image
        End Function
        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    ' The empty resource is one object, that is also its own id: ResourceEmpty.Id, ResourceEmpty.Resource,
    ' Resource.Empty and the id of an appointment without a resource are all it, as the callers compare them
    ' (TypeOf .. Is ResourceEmpty, TypeOf .. Is EmptyResourceId, ResourceId Is ResourceEmpty.Resource).
    Public MustInherit Class EmptyResourceId
        Inherits Resource
    End Class

    Public NotInheritable Class ResourceEmpty
        Inherits EmptyResourceId
        Private Shared ReadOnly m_Resource As New ResourceEmpty
        Private Sub New()
            MyBase.Id = Me
        End Sub
        Public Shared Shadows ReadOnly Property Id As Object
            Get
                Return m_Resource
            End Get
        End Property
        Public Shared ReadOnly Property Resource As Resource
            Get
                Return m_Resource
            End Get
        End Property
    End Class

    Public Class ResourceBaseCollection
        Inherits Collection(Of Resource)
        Public Sub AddRange(items As IEnumerable)
            For Each r As Resource In items
                Add(r)
            Next
        End Sub
        Public Function GetResourceById(id As Object) As Resource
            For Each r In Items
                If Object.Equals(r.Id, id) OrElse (r.Id IsNot Nothing AndAlso id IsNot Nothing AndAlso r.Id.ToString() = id.ToString()) Then Return r
            Next
            Return ResourceEmpty.Resource
        End Function
    End Class

    Public Class ResourceCollection
        Inherits ResourceBaseCollection
    End Class

End Namespace

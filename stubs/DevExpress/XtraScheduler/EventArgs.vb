' Stand-in for the storage event arguments of DevExpress.XtraScheduler (PersistentObject(s)EventArgs and their handlers).
Imports System.ComponentModel

Namespace DevExpress.XtraScheduler

    Public Class PersistentObjectEventArgs
        Inherits EventArgs
        Public Sub New(obj As IPersistentObject)
            [Object] = obj
        End Sub
        Public ReadOnly Property [Object] As IPersistentObject
    End Class

    Public Class PersistentObjectCancelEventArgs
        Inherits PersistentObjectEventArgs
        Public Sub New(obj As IPersistentObject)
            MyBase.New(obj)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class PersistentObjectsEventArgs
        Inherits EventArgs
        Public Sub New(objects As IList)
            Me.Objects = objects
        End Sub
        Public ReadOnly Property Objects As IList
    End Class

    Public Delegate Sub PersistentObjectCancelEventHandler(sender As Object, e As PersistentObjectCancelEventArgs)
    Public Delegate Sub PersistentObjectsEventHandler(sender As Object, e As PersistentObjectsEventArgs)

End Namespace

Namespace DevExpress.Utils
    ' Stand-in for DevExpress.Utils.CollectionChangedEventArgs(Of T), raised by the scheduler's appointment collections.
    Public Enum CollectionChangedAction
        Add
        Remove
        Changed
        Clear
        EndBatchUpdate
    End Enum

    Public Class CollectionChangedEventArgs(Of T)
        Inherits EventArgs
        Public Sub New(action As CollectionChangedAction, element As T)
            Me.Action = action
            Me.Element = element
        End Sub
        Public ReadOnly Property Action As CollectionChangedAction
        Public ReadOnly Property Element As T
    End Class

    Public Delegate Sub CollectionChangedEventHandler(Of T)(sender As Object, e As CollectionChangedEventArgs(Of T))
End Namespace

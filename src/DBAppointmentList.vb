Imports System.ComponentModel
Imports Torritix.Data
''' <summary>
''' Adds and removes go straight to List, so no ListChanged is raised. Bound grids see changes only
''' after a rebind or refresh.
''' </summary>
Public Class DBAppointmentList

    Inherits List(Of tbl_RosterAppointment)
    Implements IBindingList


#Region "  Constructor  "

#End Region

#Region "  Methods  "

    ''' <summary>
    ''' Add an index to the binding list
    ''' </summary>
    Public Sub AddIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.AddIndex
    End Sub

    ''' <summary>
    ''' Get new appointment object
    ''' </summary>
    Public Function AddNew() As Object Implements IBindingList.AddNew
        Dim oNewAppointment = New tbl_RosterAppointment
        ' The new appointment is appended before it is returned, so the grid edits the same
        ' instance that sits at the end of the list.
        Me.Add(oNewAppointment)
        Return oNewAppointment
    End Function


    ''' <summary>
    ''' Should be seen as always true
    ''' </summary>
    ''' <remarks>FAKE Property</remarks>
    Public ReadOnly Property AllowEdit() As Boolean Implements IBindingList.AllowEdit
        Get
            ' This is fixed regardless of the appointments held.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Always new row can be created
    ''' </summary>
    ''' <remarks>FAKE Property</remarks>
    Public ReadOnly Property AllowNew() As Boolean Implements IBindingList.AllowNew
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Always to delete a appointment from binding list
    ''' </summary>
    ''' <remarks>FAKE Property</remarks>
    Public ReadOnly Property [AllowRemove]() As Boolean Implements IBindingList.AllowRemove
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Apply List sort
    ''' </summary>
    Public Sub ApplySort(ByVal [property] As PropertyDescriptor, ByVal direction As ListSortDirection) Implements IBindingList.ApplySort

    End Sub

    ''' <summary>
    ''' Find is not implemented
    ''' </summary>
    Public Function Find(ByVal [property] As PropertyDescriptor, ByVal key As Object) As Integer Implements IBindingList.Find
        ' -1 is the usual not-found index. Searching is reported as unsupported.
        Return -1
    End Function

    ''' <summary>
    ''' Is the binding List sorted
    ''' </summary>
    Public ReadOnly Property IsSorted() As Boolean Implements IBindingList.IsSorted
        Get
            ' This stays False because ApplySort never reorders the list.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Triggert when List has changed
    ''' </summary>
    Public Event ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Implements System.ComponentModel.IBindingList.ListChanged

    ''' <summary>
    ''' Remove an Index from the List
    ''' </summary>
    Public Sub RemoveIndex(ByVal [property] As PropertyDescriptor) Implements IBindingList.RemoveIndex
    End Sub

    ''' <summary>
    ''' Remove the sort
    ''' </summary>
    Public Sub RemoveSort() Implements IBindingList.RemoveSort
    End Sub

    ''' <summary>
    ''' Sort direction
    ''' </summary>
    Public ReadOnly Property SortDirection() As ListSortDirection Implements IBindingList.SortDirection
        Get
            Return ListSortDirection.Ascending
        End Get
    End Property

    ''' <summary>
    ''' sort property
    ''' </summary>
    Public ReadOnly Property SortProperty() As PropertyDescriptor Implements IBindingList.SortProperty
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Does it support change notification
    ''' </summary>
    Public ReadOnly Property SupportsChangeNotification() As Boolean Implements IBindingList.SupportsChangeNotification
        Get
            ' False tells bound controls not to expect ListChanged. The event is declared but
            ' never raised in this class.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Does list support searching
    ''' </summary>
    Public ReadOnly Property SupportsSearching() As Boolean Implements IBindingList.SupportsSearching
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Does the List support sorting
    ''' </summary>
    Public ReadOnly Property SupportsSorting() As Boolean Implements IBindingList.SupportsSorting
        Get
            ' With sorting unsupported, ApplySort, RemoveSort, SortDirection and SortProperty are
            ' no-op placeholders.
            Return False
        End Get
    End Property


#End Region

End Class

' Stand-in for the scheduler editors of DevExpress.XtraScheduler.UI: AppointmentStatusEdit, AppointmentResourcesEdit, DurationEdit
' with RepositoryItemDuration, and ResourcesCheckedListBoxControl (shows or hides the scheduler's resources), on the XtraEditors stand-ins.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraScheduler.UI

    Public Class AppointmentStatusEdit
        Inherits ImageComboBoxEdit
        Private m_Storage As SchedulerStorage
        Public Property Storage As SchedulerStorage
            Get
                Return m_Storage
            End Get
            Set(value As SchedulerStorage)
                m_Storage = value
                FillStatuses()
            End Set
        End Property
        Public Sub FillStatuses()
            Properties.Items.Clear()
            If m_Storage Is Nothing Then Return
            For Each s In m_Storage.Appointments.Statuses
                ' Items get no image, so no status colour shows beside the names; the DevExpress
                ' editor shows each status with its colour.
                Properties.Items.Add(New ImageComboBoxItem(s.DisplayName, s.Id))
            Next
        End Sub
        Public Property Status As AppointmentStatus
            Get
                If m_Storage Is Nothing Then Return Nothing
                Return m_Storage.Appointments.Statuses.GetById(EditValue)
            End Get
            Set(value As AppointmentStatus)
                If value IsNot Nothing AndAlso m_Storage IsNot Nothing AndAlso Properties.Items.Count <> m_Storage.Appointments.Statuses.Count Then FillStatuses()
                EditValue = If(value Is Nothing, Nothing, value.Id)
            End Set
        End Property
    End Class

    Public Class AppointmentResourcesEdit
        Inherits CheckedComboBoxEdit
        Private m_Control As SchedulerControl
        Private ReadOnly m_Ids As New AppointmentResourceIdCollection
        Private m_Syncing As Boolean

        Public Sub New()
            m_Ids.Changed = AddressOf IdsChanged
        End Sub
        Public ReadOnly Property ResourcesCheckedListBoxControl As New ResourcesCheckedListBoxControl
        Public Property SchedulerControl As SchedulerControl
            Get
                Return m_Control
            End Get
            Set(value As SchedulerControl)
                m_Control = value
                FillResources()
            End Set
        End Property
        Public ReadOnly Property ResourceIds As AppointmentResourceIdCollection
            Get
                Return m_Ids
            End Get
        End Property
        Private Sub FillResources()
            m_Syncing = True
            Properties.Items.Clear()
            If m_Control IsNot Nothing AndAlso m_Control.Storage IsNot Nothing Then
                For Each r In m_Control.Storage.Resources.Items
                    Properties.Items.Add(New CheckedListBoxItem(r.Id, r.Caption, If(m_Ids.Contains(r.Id), CheckState.Checked, CheckState.Unchecked)))
                Next
            End If
            m_Syncing = False
            IdsChanged()
        End Sub
        Private Sub IdsChanged()
            If m_Syncing Then Return
            m_Syncing = True
            Try
                If Properties.Items.Count = 0 AndAlso m_Control IsNot Nothing AndAlso m_Control.Storage IsNot Nothing AndAlso m_Control.Storage.Resources.Count > 0 Then
                    m_Syncing = False
                    FillResources()
                    Return
                End If
                For Each i In Properties.Items
                    i.CheckState = If(m_Ids.Contains(i.Value), CheckState.Checked, CheckState.Unchecked)
                Next
                EditValue = Properties.JoinChecked()
            Finally
                m_Syncing = False
            End Try
        End Sub
        Protected Overrides Sub OnEditValueChanged(e As EventArgs)
            If Not m_Syncing Then
                m_Syncing = True
                Try
                    MyBase.OnEditValueChanged(e)
                    m_Ids.SetSilently(Properties.Items.Where(Function(i) i.CheckState = CheckState.Checked).Select(Function(i) i.Value).ToList())
                Finally
                    m_Syncing = False
                End Try
                Return
            End If
            MyBase.OnEditValueChanged(e)
        End Sub
    End Class

    Public Class DurationItem
        Public Sub New(d As TimeSpan, text As String)
            Duration = d
            Me.Text = text
        End Sub
        Public ReadOnly Property Duration As TimeSpan
        Public ReadOnly Property Text As String
        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    Public Class RepositoryItemDuration
        Inherits RepositoryItemComboBox
        Public Sub New()
            For Each m In {0, 5, 10, 15, 30, 60, 120, 180, 240, 480, 720, 1440, 2880, 4320, 10080, 20160}
                Dim d = TimeSpan.FromMinutes(m)
                Dim text = If(m < 60, m & " minutes", If(m < 1440, (m \ 60) & " hours", If(m < 10080, (m \ 1440) & " days", (m \ 10080) & " weeks")))
                Items.Add(New DurationItem(d, text))
            Next
        End Sub
        ''' <summary>
        ''' ShowEmptyItem and DisabledStateText are only stored in this stub, so the list never
        ''' gains an empty item and no text replaces the value while the editor is disabled; in
        ''' DevExpress these properties do both.
        ''' </summary>
        Public Property ShowEmptyItem As Boolean
        Public Property DisabledStateText As String
        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New DurationEdit()
        End Function
    End Class

    Public Class DurationEdit
        Inherits ComboBoxEdit
        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemDuration()
        End Function
        Public Shadows ReadOnly Property Properties As RepositoryItemDuration
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemDuration)
            End Get
        End Property
        Protected Overrides Function ItemValue(item As Object) As Object
            Dim d = TryCast(item, DurationItem)
            Return If(d Is Nothing, item, CObj(d.Duration))
        End Function
        Public Property Duration As TimeSpan
            Get
                If TypeOf EditValue Is TimeSpan Then Return CType(EditValue, TimeSpan)
                Dim t As TimeSpan
                If EditValue IsNot Nothing AndAlso TimeSpan.TryParse(EditValue.ToString(), t) Then Return t
                Return TimeSpan.Zero
            End Get
            Set(value As TimeSpan)
                EditValue = value
            End Set
        End Property
    End Class

    ' Lists the scheduler's resources with a check box each; an unchecked resource is not shown in the scheduler.
    Public Class ResourcesCheckedListBoxControl
        Inherits CheckedListBoxControl
        Private m_Control As SchedulerControl

        Public Sub New()
            DisplayMember = "Description"
        End Sub

        Public Property SchedulerControl As SchedulerControl
            Get
                Return m_Control
            End Get
            Set(value As SchedulerControl)
                If m_Control IsNot Nothing Then
                    m_Control.ResourceFilters.Remove(Me)
                    RemoveHandler m_Control.ResourcesChanged, AddressOf Rebuild
                End If
                m_Control = value
                If m_Control IsNot Nothing Then
                    m_Control.ResourceFilters.Add(Me)
                    AddHandler m_Control.ResourcesChanged, AddressOf Rebuild
                End If
                Rebuild(Nothing, EventArgs.Empty)
            End Set
        End Property

        Private Sub Rebuild(sender As Object, e As EventArgs)
            If m_Control Is Nothing OrElse m_Control.Storage Is Nothing Then Return
            Follow(m_Control.VisibleResources())
        End Sub

        ' The list follows the scheduler's resources when they change, when the form reads the list (a remap inside
        ' BeginUpdate changes what FilterResource answers) and when the scheduler is laid out (and FilterResource
        ' asked) again; a resource keeps its check state while it is the same resource object.
        Public Shadows ReadOnly Property Items As CheckedListBoxItemCollection
            Get
                Rebuild(Nothing, EventArgs.Empty)
                Return MyBase.Items
            End Get
        End Property

        Friend Sub Follow(resources As List(Of Resource))
            Dim current = MyBase.Items.OfType(Of ResourceCheckedListBoxItem)().ToList()
            If current.Count = MyBase.Items.Count AndAlso resources.SequenceEqual(current.Select(Function(i) i.Resource)) Then Return
            MyBase.Items.Clear()
            For Each r In resources
                Dim old = current.FirstOrDefault(Function(i) i.Resource Is r)
                MyBase.Items.Add(New ResourceCheckedListBoxItem(r, If(old Is Nothing, CheckState.Checked, old.CheckState)))
            Next
        End Sub

        Friend Function IsChecked(r As Resource) As Boolean
            For Each i In MyBase.Items.OfType(Of ResourceCheckedListBoxItem)()
                If i.Resource Is r OrElse Object.Equals(i.Resource.Id, r.Id) Then Return i.CheckState <> CheckState.Unchecked
            Next
            Return True
        End Function

        Protected Overrides Sub OnItemCheck(ice As System.Windows.Forms.ItemCheckEventArgs)
            MyBase.OnItemCheck(ice)
            ' The scheduler is laid out and painted again once the check has changed (one paint for many checks).
            If m_Control IsNot Nothing Then m_Control.LayoutChanged()
        End Sub

        Public Sub CheckAll()
            For Each i As CheckedListBoxItem In Items
                i.CheckState = CheckState.Checked
            Next
            If m_Control IsNot Nothing Then m_Control.Refresh()
        End Sub
        Public Sub UnCheckAll()
            For Each i As CheckedListBoxItem In Items
                i.CheckState = CheckState.Unchecked
            Next
            If m_Control IsNot Nothing Then m_Control.Refresh()
        End Sub
    End Class

    ' An item of the resources list: its Value is the item itself, which names its resource and reads as the
    ' resource's id (Value.ToString); the list shows its Description, the caption.
    Public Class ResourceCheckedListBoxItem
        Inherits CheckedListBoxItem
        Public Sub New(resource As Resource, checkState As CheckState)
            MyBase.New(Nothing, resource.Caption, checkState)
            Me.Resource = resource
            Value = Me
        End Sub
        Public ReadOnly Property Resource As Resource
        Public Overrides Function ToString() As String
            Return Convert.ToString(Resource.Id)
        End Function
    End Class

End Namespace

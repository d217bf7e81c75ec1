' Stand-in for DevExpress.XtraEditors.GridLookUpEdit and its repository item (DevExpress WinForms): a lookup whose drop-down lists the
' visible columns of its View.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors.Repository

    Public Class RepositoryItemGridLookUpEditBase
        Inherits RepositoryItemLookUpEditBase

        Public Property AutoComplete As Boolean = True
        Public Property PopupFilterMode As PopupFilterMode
        Public Property PopupFormSize As Size
        Public Property PopupResizeMode As ResizeMode

        ''' <summary>
        ''' Empty in this stub, as is EndUpdate, unlike DevExpress, where BeginUpdate holds back
        ''' change notifications until the matching EndUpdate; here each setting that raises
        ''' PropertiesChanged still does so at once.
        ''' </summary>
        Public Sub BeginUpdate()
        End Sub

        Public Sub EndUpdate()
        End Sub

        ''' The grid view (DevExpress.XtraGrid.Views.Grid.GridView) whose visible columns the drop-down shows.
        Public Property View As DevExpress.XtraGrid.Views.Grid.GridView = New DevExpress.XtraGrid.Views.Grid.GridView()

        ''' The drop-down columns: the View's visible columns (FieldName, Caption), else DisplayMember.
        Friend Function PopupColumns() As List(Of LookUpColumnInfo)
            Dim list As New List(Of LookUpColumnInfo)
            If View IsNot Nothing Then
                Try
                    For Each c In View.Columns
                        If c.Visible AndAlso Not String.IsNullOrEmpty(CStr(c.FieldName)) Then list.Add(New LookUpColumnInfo(CStr(c.FieldName), If(CStr(c.Caption), CStr(c.FieldName)), 40))
                    Next
                Catch ex As MissingMemberException
                End Try
            End If
            If list.Count = 0 Then list.Add(New LookUpColumnInfo(DisplayMember, DisplayMember, 60))
            Return list
        End Function
    End Class

    Public Class RepositoryItemGridLookUpEdit
        Inherits RepositoryItemGridLookUpEditBase

        Protected Overrides Function CreateEditorInstance() As BaseEdit
            Return New GridLookUpEdit()
        End Function
    End Class

End Namespace

Namespace DevExpress.XtraEditors

    Public Class GridLookUpEditBase
        Inherits LookUpEditBase

        Public Shadows ReadOnly Property Properties As RepositoryItemGridLookUpEditBase
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemGridLookUpEditBase)
            End Get
        End Property

        Protected Overrides Function ShowsHeader() As Boolean
            Return True
        End Function

        Protected Overrides Function PopupColumns() As List(Of LookUpColumnInfo)
            Return Properties.PopupColumns()
        End Function
    End Class

    Public Class GridLookUpEdit
        Inherits GridLookUpEditBase

        Protected Overrides Function CreateRepositoryItem() As RepositoryItem
            Return New RepositoryItemGridLookUpEdit()
        End Function

        Public Shadows ReadOnly Property Properties As RepositoryItemGridLookUpEdit
            Get
                Return DirectCast(MyBase.Properties, RepositoryItemGridLookUpEdit)
            End Get
        End Property
    End Class

End Namespace

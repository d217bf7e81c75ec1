Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports Torritix.Data

Namespace Torritix.Common.Bll

    ''' <summary>The lists that a TorriTixLookUpEditController fills a lookup with.</summary>
    Public Enum TorriTixLookupEditType
        ''' <summary>The users of the program (tbl_Users): value col_ID, text col_Name.</summary>
        AllUsers
        ''' <summary>How a date or time is compared (Data.DateCriteriaType): value the criterion, text its name.</summary>
        DateCriteria
    End Enum

    ''' <summary>
    ''' Fills a lookup editor (or a grid column's lookup) with one of the program's lists and keeps
    ''' it set up: data source, value and display members, one column, header, clear button.
    ''' </summary>
    Public Class TorriTixLookUpEditController
        Implements IDisposable

        Private Class Item
            Public Property Value As Object
            Public Property Text As String
        End Class

        Private m_Edit As LookUpEdit
        Private m_Type As TorriTixLookupEditType

        ''' <param name="pReadOnly">True: the editor only shows its value.</param>
        ''' <param name="pFilter">Ids of the rows to show (IEnumerable of Integer); Nothing shows all.</param>
        ''' <param name="pAllowNullInput">True: the value can be cleared (Delete, clear button).</param>
        ''' <param name="pShowHeader">True: the drop-down shows its column header.</param>
        ''' <param name="pShowClearButton">True: the editor gets a button that clears the value.</param>
        ''' <param name="pDefaultValue">The value set now; Nothing leaves the value.</param>
        ''' <param name="pNullText">The text shown without a value; Nothing shows none.</param>
        ''' <param name="pIncludeInactive">True: users who have left are listed too.</param>
        Public Sub Init(pEdit As LookUpEdit, pType As TorriTixLookupEditType, pReadOnly As Boolean, pFilter As Object, pAllowNullInput As Boolean, pShowHeader As Boolean, pShowClearButton As Boolean, pDefaultValue As Object, pNullText As Object, pIncludeInactive As Boolean)
            m_Edit = pEdit
            m_Type = pType
            Setup(pEdit.Properties, pType, pFilter, pAllowNullInput, pShowHeader, pShowClearButton, pNullText, pIncludeInactive)
            pEdit.Properties.ReadOnly = pReadOnly
            If pType = TorriTixLookupEditType.DateCriteria Then AddHandler pEdit.EditValueChanged, AddressOf Edit_EditValueChanged
            If pDefaultValue IsNot Nothing Then pEdit.EditValue = pDefaultValue
        End Sub

        ''' <summary>Sets up the lookup of a grid column; see the other Init for the arguments.</summary>
        Public Sub Init(pItem As RepositoryItemLookUpEdit, pType As TorriTixLookupEditType, pFilter As Object, pAllowNullInput As Boolean, pShowHeader As Boolean, pShowClearButton As Boolean, pDefaultValue As Object, pNullText As Object, pIncludeInactive As Boolean)
            m_Type = pType
            Setup(pItem, pType, pFilter, pAllowNullInput, pShowHeader, pShowClearButton, pNullText, pIncludeInactive)
        End Sub

        Private Sub Setup(pItem As RepositoryItemLookUpEdit, pType As TorriTixLookupEditType, pFilter As Object, pAllowNullInput As Boolean, pShowHeader As Boolean, pShowClearButton As Boolean, pNullText As Object, pIncludeInactive As Boolean)
            Dim items As List(Of Item) = GetItems(pType, pIncludeInactive)
            Dim ids = TryCast(pFilter, IEnumerable(Of Integer))
            If ids IsNot Nothing Then items = items.Where(Function(i) ids.Contains(CInt(i.Value))).ToList()
            With pItem
                .DataSource = items
                .ValueMember = "Value"
                .DisplayMember = "Text"
                .Columns.Clear()
                .Columns.Add(New LookUpColumnInfo("Text", ""))
                .ShowHeader = pShowHeader
                .ShowFooter = False
                .AllowNullInput = If(pAllowNullInput, DevExpress.Utils.DefaultBoolean.True, DevExpress.Utils.DefaultBoolean.False)
                .NullText = If(pNullText Is Nothing, String.Empty, pNullText.ToString())
                If pShowClearButton Then
                    Dim clear As New EditorButton(ButtonPredefines.Delete)
                    .Buttons.Add(clear)
                    AddHandler pItem.ButtonClick, AddressOf Item_ButtonClick
                End If
            End With
        End Sub

        Private Shared Function GetItems(pType As TorriTixLookupEditType, pIncludeInactive As Boolean) As List(Of Item)
            Select Case pType
                Case TorriTixLookupEditType.AllUsers
                    Using context As New TorriTixDataContext
                        context.ObjectTrackingEnabled = False
                        Dim users = context.tbl_Users.AsEnumerable()
                        If Not pIncludeInactive Then users = users.Where(Function(u) Not u.col_EndDate.HasValue OrElse u.col_EndDate.Value >= Date.Today)
                        Return users.OrderBy(Function(u) u.col_Name).Select(Function(u) New Item With {.Value = u.col_ID, .Text = u.col_Name}).ToList()
                    End Using
                Case Else
                    Return [Enum].GetValues(GetType(DateCriteriaType)).Cast(Of DateCriteriaType)().
                        Where(Function(c) c <> DateCriteriaType.None).
                        Select(Function(c) New Item With {.Value = c, .Text = c.ToString()}).ToList()
            End Select
        End Function

        Private Sub Item_ButtonClick(sender As Object, e As ButtonPressedEventArgs)
            If e.Button.Kind = ButtonPredefines.Delete Then DirectCast(sender, BaseEdit).EditValue = Nothing
        End Sub

        ''' <summary>A criterion set as its number is turned into the criterion, so that the list shows it.</summary>
        Private Sub Edit_EditValueChanged(sender As Object, e As EventArgs)
            Dim value As Object = m_Edit.EditValue
            If value IsNot Nothing AndAlso Not TypeOf value Is DateCriteriaType AndAlso IsNumeric(value) Then
                m_Edit.EditValue = CType(CInt(value), DateCriteriaType)
            End If
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If m_Edit IsNot Nothing AndAlso m_Type = TorriTixLookupEditType.DateCriteria Then RemoveHandler m_Edit.EditValueChanged, AddressOf Edit_EditValueChanged
            m_Edit = Nothing
        End Sub
    End Class

End Namespace

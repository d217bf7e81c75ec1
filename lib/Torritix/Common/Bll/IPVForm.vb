Namespace Torritix.Common.Bll

    ''' <summary>A screen that shows records: the main window moves it to a record and reads its id.</summary>
    Public Interface IPVForm
        Sub CloseForm()
        Function GetID() As Long
        Sub GotoRec(id As Long)
        Sub Requery()
        Sub SaveRec()
        Sub FormValue(ByRef values() As Object, Optional setValue As Boolean = True)
    End Interface

End Namespace

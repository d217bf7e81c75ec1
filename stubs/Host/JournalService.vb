' Stand-in for the medical-record (journal) module's service of the practice program: the charges
' that module would add to a record are only reported, through the main window, with the values given.
Imports Torritix.Interop

Namespace Torritix.Journal.Bll

    Public Class JournalService
        Public Shared ReadOnly Property Instance As New JournalService

        Public Sub AddApplicableGeneralAndOneTimeCharges(ByVal pJournalId As Integer, ByVal pDate As Date, ByVal pResponsibleUserId As Integer)
            Interfaces.Main?.ShowAlert(String.Format("Journal module: add the general and one-time charges to medical record {0} at {1:g}, responsible user {2}.", pJournalId, pDate, pResponsibleUserId),
                                       Torritix.Common.Bll.iMDIParent.AlertTypeEnums.Information, Nothing, pJournalId)
        End Sub
    End Class

End Namespace

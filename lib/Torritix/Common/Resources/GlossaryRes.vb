Namespace Torritix.Common.Resources

    ''' <summary>The program's words for its things (in English).</summary>
    Public NotInheritable Class GlossaryRes
        Private Sub New()
        End Sub

        Public Shared ReadOnly Property Address As String = "Address"
        Public Shared ReadOnly Property DateOfBirth As String = "Date of birth"
        Public Shared ReadOnly Property Name As String = "Name"
        Public Shared ReadOnly Property PriceIncludingTax As String = "Price incl. tax"
        Public Shared ReadOnly Property QuickJournalRegistration As String = "Quick medical record"
        Public Shared ReadOnly Property RegisterVisit As String = "Register visit"
    End Class

End Namespace

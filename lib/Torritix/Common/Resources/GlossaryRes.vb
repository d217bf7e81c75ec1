Namespace Torritix.Common.Resources

    ''' <summary>The program's words for its things (in English).</summary>
    Public NotInheritable Class GlossaryRes
        ''' <summary>
        ''' Only shared words, so the class is never instantiated.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' These first six have no GlossaryResKeys member, so GetGlossaryResText cannot reach them;
        ''' they are read as properties directly.
        ''' </summary>
        Public Shared ReadOnly Property Address As String = "Address"
        Public Shared ReadOnly Property DateOfBirth As String = "Date of birth"
        Public Shared ReadOnly Property Name As String = "Name"
        Public Shared ReadOnly Property PriceIncludingTax As String = "Price incl. tax"
        Public Shared ReadOnly Property QuickJournalRegistration As String = "Quick medical record"
        Public Shared ReadOnly Property RegisterVisit As String = "Register visit"
        ''' <summary>
        ''' Animals through User are found by name with GetProperty from GlossaryResKeys. Renaming
        ''' one makes GetGlossaryResText return the key name instead of the word.
        ''' </summary>
        Public Shared ReadOnly Property Animals As String = "Animals"
        Public Shared ReadOnly Property Customers As String = "Customers"
        Public Shared ReadOnly Property Description As String = "Description"
        Public Shared ReadOnly Property ResourceLabel As String = "Resource"
        Public Shared ReadOnly Property Subject As String = "Subject"
        Public Shared ReadOnly Property User As String = "User"
    End Class

End Namespace

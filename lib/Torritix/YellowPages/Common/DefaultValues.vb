Namespace Torritix.YellowPages.Common

    ''' <summary>Values the yellow pages put in a card's fields.</summary>
    Public NotInheritable Class DefaultValues
        ''' <summary>An address or city the directory does not know.</summary>
        Public Const NotAvailable As String = "NA"
    End Class

End Namespace

Namespace Torritix.Economics

    ''' <summary>
    ''' The screen of the economics module that lists a customer's overdue bills. It is not part of
    ''' this module: an alert about an overdue amount names it as the screen to open, and the main
    ''' window opens it for the customer.
    ''' </summary>
    Public Class AccountsReceivablesOverdue
        Inherits Torritix.Journal.BaseForm
    End Class

End Namespace

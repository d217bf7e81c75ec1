''' <summary>
''' Nests two exception types: one names a field left without a value, the other gives a fixed
''' database-submission message.
''' </summary>
Public Class Exceptions

    Public Class MissingDataException
        Inherits ApplicationException
        Private Const ErrorMessage = _
        "{0} must contain a value. Set the value and resubmit."

        Public Sub New(ByVal pFieldName As String)
            ' Fills {0} with the field name, so "Email" gives "Email must contain a value. Set the
            ' value and resubmit."
            MyBase.New(String.Format(ErrorMessage, pFieldName))
        End Sub
    End Class

    ''' <summary>
    ''' Inside Exceptions this name hides System.Exception, so the base type is fully qualified.
    ''' </summary>
    Public Class Exception
        Inherits System.Exception

        Private Const ErrorMessage = _
            "There was a problem submitting your data to the database. Please try again."

        Public Sub New()
            MyBase.New(ErrorMessage)
        End Sub
    End Class

End Class

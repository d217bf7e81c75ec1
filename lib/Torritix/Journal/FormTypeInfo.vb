Namespace Torritix.Journal

    ''' <summary>Names a screen and the record in it, e.g. the target of a task.</summary>
    Public Class FormTypeInfo
        Public Property RecordType As Torritix.Interop.TaskRecordType
        Public Property FormType As Type
        Public Property FormArgs As Object()
        Public Property RecordID As Integer

        Public Shared Function From(pRecordType As Torritix.Interop.TaskRecordType, pFormType As Type, pFormArgs As Object()) As FormTypeInfo
            Return New FormTypeInfo With {.RecordType = pRecordType, .FormType = pFormType, .FormArgs = pFormArgs}
        End Function
    End Class

End Namespace

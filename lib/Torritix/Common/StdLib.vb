Namespace Torritix.Common

    Public NotInheritable Class StdLib
        Private Sub New()
        End Sub

        ''' <summary>True when the value names a record or holds an entry: not empty and, when numeric, above 0.</summary>
        Public Shared Function IsEditValueValid(pValue As Object) As Boolean
            If pValue Is Nothing OrElse IsDBNull(pValue) Then Return False
            If TypeOf pValue Is String Then Return CStr(pValue).Trim.Length > 0
            If TypeOf pValue Is Date Then Return True
            If IsNumeric(pValue) Then Return CDec(pValue) > 0
            Return True
        End Function

        ''' <summary>Throws when called off the thread of the program's windows.</summary>
        Public Shared Sub EnsureMainGuiThread()
            If Application.OpenForms.Count > 0 AndAlso Application.OpenForms(0).InvokeRequired Then
                Throw New InvalidOperationException("This must run on the thread of the program's windows.")
            End If
        End Sub
    End Class

End Namespace

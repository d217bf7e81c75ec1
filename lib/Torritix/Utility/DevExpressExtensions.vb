Imports System.Runtime.CompilerServices
Imports DevExpress.XtraEditors

Namespace Torritix.Utility

    ''' <summary>The value of an editor as a plain type.</summary>
    Public Module DevExpressExtensions

        ''' <summary>True when the editor holds a value (not Nothing, not DBNull, not empty text).</summary>
        <Extension>
        Public Function HasValue(pEdit As BaseEdit) As Boolean
            Dim value As Object = pEdit.EditValue
            Return Not (value Is Nothing OrElse IsDBNull(value) OrElse (TypeOf value Is String AndAlso CStr(value).Length = 0))
        End Function

        ''' <summary>The value as an Integer; pDefault when it is empty or not a number.</summary>
        <Extension>
        Public Function AsInteger(pEdit As BaseEdit, Optional pDefault As Integer = 0) As Integer
            Dim value As Object = pEdit.EditValue
            If value Is Nothing OrElse IsDBNull(value) Then Return pDefault
            If TypeOf value Is [Enum] Then Return Convert.ToInt32(value)
            Dim result As Integer
            Return If(Integer.TryParse(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture), result), result, pDefault)
        End Function

        ''' <summary>The value as text; pDefault when it is empty.</summary>
        <Extension>
        Public Function AsString(pEdit As BaseEdit, Optional pDefault As String = Nothing) As String
            Dim value As Object = pEdit.EditValue
            If value Is Nothing OrElse IsDBNull(value) Then Return pDefault
            Return value.ToString()
        End Function

        ''' <summary>The value as a date; Nothing when it is empty or not a date.</summary>
        <Extension>
        Public Function AsNullableDate(pEdit As BaseEdit) As Date?
            Dim value As Object = pEdit.EditValue
            If TypeOf value Is Date Then Return CDate(value)
            If TypeOf value Is TimeSpan Then Return Date.MinValue.Add(CType(value, TimeSpan))
            Return Nothing
        End Function

        ''' <summary>True when the date fits a SQL Server datetime (1753-01-01 to 9999-12-31).</summary>
        <Extension>
        Public Function IsValidSqlDateTime(pDate As Date) As Boolean
            Return pDate >= New Date(1753, 1, 1) AndAlso pDate <= New Date(9999, 12, 31, 23, 59, 59)
        End Function

    End Module

End Namespace

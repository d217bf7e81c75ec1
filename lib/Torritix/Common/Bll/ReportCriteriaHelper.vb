Imports System.Text

Namespace Torritix.Common.Bll

    ''' <summary>How a date or time criterion of a search compares.</summary>
    Public Enum DateComparation
        IsEqualTo = 1
        IsBefore = 2
        IsAfter = 3
        IsNotBetween = 4
    End Enum

    ''' <summary>Collects the criteria of a search as lines "caption: value" for the head of its report (ToString).</summary>
    Public Class ReportCriteriaHelper
        Private ReadOnly m_Text As New StringBuilder

        Public Sub AddCriteria(pCaption As String, pValue As String)
            ' Each call adds one line ending in Environment.NewLine, in call order, and the same
            ' caption can appear more than once.
            m_Text.AppendLine(pCaption & ": " & pValue)
        End Sub

        Public Sub AddDateCriteria(pComparation As String, pDate1 As Object, pDate2 As Object)
            AddRange(pComparation, pDate1, pDate2, "d")
        End Sub

        Public Sub AddTimeCriteria(pComparation As String, pTime1 As Object, pTime2 As Object)
            AddRange(pComparation, pTime1, pTime2, "t")
        End Sub

        Private Sub AddRange(pComparation As String, pValue1 As Object, pValue2 As Object, pFormat As String)
            Dim comparation As DateComparation
            ' Enum.TryParse is case-sensitive and also takes numbers: "IsBefore" gives the caption
            ' "IsBefore", "4" gives "IsNotBetween", and "later than" fails, so that text stays the
            ' caption and comparation stays 0, which matches no member.
            Dim caption As String = If([Enum].TryParse(pComparation, comparation), comparation.ToString(), pComparation)
            Dim text As String = FormatValue(pValue1, pFormat)
            ' Only IsNotBetween shows both ends, e.g. "IsNotBetween: 01/02 - 03/04"; the other
            ' comparisons, and any unparsed text, show only the first value.
            If comparation = DateComparation.IsNotBetween Then text &= " - " & FormatValue(pValue2, pFormat)
            AddCriteria(caption, text)
        End Sub

        Private Shared Function FormatValue(pValue As Object, pFormat As String) As String
            ' "d" and "t" are the current culture's short date and short time. Other values use
            ' their own ToString, and Nothing gives an empty value.
            If TypeOf pValue Is Date Then Return CDate(pValue).ToString(pFormat)
            Return If(pValue Is Nothing, String.Empty, pValue.ToString())
        End Function

        Public Overrides Function ToString() As String
            Return m_Text.ToString()
        End Function
    End Class

End Namespace

' Stand-in for DevExpress.XtraScheduler.Xml: the XML form of an appointment's resource ids.
Imports System.Xml.Linq

Namespace DevExpress.XtraScheduler.Xml

    ' <ResourceIds><ResourceId Type="System.Int32" Value="5" /></ResourceIds>
    Public Class AppointmentResourceIdCollectionXmlPersistenceHelper
        ''' <summary>
        ''' Writes an appointment's resource ids as ResourceIds XML with type and value attributes,
        ''' and reads such XML, or a bare id, back into typed values. Values that cannot be
        ''' converted fall back to strings, and XML that cannot be parsed gives the ids read so far.
        ''' </summary>
        Private ReadOnly m_Ids As ResourceIdCollection
        Public Sub New(ids As ResourceIdCollection)
            m_Ids = ids
        End Sub
        Public Function ToXml() As String
            Dim x As New XElement("ResourceIds")
            If m_Ids IsNot Nothing Then
                For Each id In m_Ids
                    If id Is Nothing OrElse TypeOf id Is EmptyResourceId Then Continue For
                    x.Add(New XElement("ResourceId", New XAttribute("Type", id.GetType().FullName), New XAttribute("Value", Convert.ToString(id, Globalization.CultureInfo.InvariantCulture))))
                Next
            End If
            Return x.ToString(SaveOptions.DisableFormatting)
        End Function
        Public Shared Function ObjectFromXml(xml As String) As AppointmentResourceIdCollection
            Dim c As New AppointmentResourceIdCollection
            c.AddRange(ParseIds(xml))
            Return c
        End Function
        Friend Shared Function ParseIds(xml As String) As List(Of Object)
            Dim result As New List(Of Object)
            If String.IsNullOrWhiteSpace(xml) Then Return result
            If Not xml.TrimStart().StartsWith("<") Then
                Dim i As Integer
                result.Add(If(Integer.TryParse(xml, i), CObj(i), xml))
                Return result
            End If
            Try
                For Each e In XElement.Parse(xml).DescendantsAndSelf("ResourceId")
                    Dim v = CStr(e.Attribute("Value"))
                    If v Is Nothing Then Continue For
                    Dim t = If(CStr(e.Attribute("Type")), "System.Int32")
                    Dim tt = System.Type.GetType(t)
                    Try
                        result.Add(If(tt Is Nothing, v, If(tt Is GetType(Guid), CObj(Guid.Parse(v)), Convert.ChangeType(v, tt, Globalization.CultureInfo.InvariantCulture))))
                    Catch ex As Exception
                        result.Add(v)
                    End Try
                Next
            Catch ex As Exception
            End Try
            Return result
        End Function
    End Class

End Namespace

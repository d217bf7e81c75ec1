Imports System.Xml.Linq

Namespace Torritix.Security

    ''' <summary>
    ''' Values of controls that a user set (a view, a check box, a selected index ...), kept per
    ''' user in ControlState.xml in the user's folder so that a screen opens as it was left.
    ''' A control is known by the name of its form and its own name; a string names a setting of
    ''' its own.
    ''' </summary>
    Public NotInheritable Class ControlState
        Private Sub New()
        End Sub

        Private Const FileName As String = "ControlState.xml"
        Private Shared ReadOnly s_Lock As New Object
        Private Shared s_Values As Dictionary(Of String, String)

        ''' <summary>The stored value, or Nothing when none was stored.</summary>
        Public Shared Function GetControlProperty(pControl As Object, pProperty As String) As String
            Dim value As String = Nothing
            SyncLock s_Lock
                Values.TryGetValue(GetKey(pControl, pProperty), value)
            End SyncLock
            Return value
        End Function

        Public Shared Sub SetControlProperty(pControl As Object, pProperty As String, pValue As String)
            SyncLock s_Lock
                Dim key As String = GetKey(pControl, pProperty)
                Dim old As String = Nothing
                If Values.TryGetValue(key, old) AndAlso old = pValue Then Return
                Values(key) = pValue
                Save()
            End SyncLock
        End Sub

        ''' <summary>Drops the values in memory; the next call reads the signed-in user's file.</summary>
        Friend Shared Sub Reload()
            SyncLock s_Lock
                s_Values = Nothing
            End SyncLock
        End Sub

        Private Shared Function GetKey(pControl As Object, pProperty As String) As String
            Dim name As String
            Dim control As Control = TryCast(pControl, Control)
            If control IsNot Nothing Then
                Dim form As Form = control.FindForm()
                name = If(form IsNot Nothing AndAlso form IsNot control, form.Name & "." & control.Name, control.Name)
            Else
                name = Convert.ToString(pControl, Globalization.CultureInfo.InvariantCulture)
            End If
            Return name & "|" & pProperty
        End Function

        Private Shared ReadOnly Property Values As Dictionary(Of String, String)
            Get
                If s_Values Is Nothing Then s_Values = Load()
                Return s_Values
            End Get
        End Property

        Private Shared Function FilePath() As String
            Return IO.Path.Combine(User.GetUserFolder(), FileName)
        End Function

        Private Shared Function Load() As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)
            Dim path As String = FilePath()
            If Not IO.File.Exists(path) Then Return result
            Try
                For Each item In XDocument.Load(path).Root.Elements("Property")
                    result(CStr(item.Attribute("Key"))) = CStr(item.Attribute("Value"))
                Next
            Catch ex As Xml.XmlException
                ' A damaged file is started afresh.
                result.Clear()
            End Try
            Return result
        End Function

        Private Shared Sub Save()
            Dim root As New XElement("ControlState")
            For Each pair In s_Values
                If pair.Value IsNot Nothing Then root.Add(New XElement("Property", New XAttribute("Key", pair.Key), New XAttribute("Value", pair.Value)))
            Next
            Dim path As String = FilePath()
            Dim temp As String = path & ".tmp"
            root.Save(temp)
            If IO.File.Exists(path) Then IO.File.Delete(path)
            IO.File.Move(temp, path)
        End Sub
    End Class

End Namespace

Imports DevExpress.XtraBars.Docking

Namespace Torritix.Security

    ''' <summary>
    ''' The signed-in user's layouts of the screens' dock panels (User.Layouts), one file a screen
    ''' in the Layouts folder of the user's folder.
    ''' </summary>
    Public Class UserLayouts

        ''' <summary>Puts the dock panels of the screen where the user left them; without a saved layout nothing changes.</summary>
        Public Sub LoadDockingPreferences(pDockManager As DockManager, pForm As Form)
            Dim path As String = GetPath(pForm)
            If Not IO.File.Exists(path) Then Return
            Try
                pDockManager.RestoreLayoutFromXml(path)
            Catch ex As Xml.XmlException
                ' A damaged layout is dropped; the screen keeps its designed layout.
                IO.File.Delete(path)
            End Try
        End Sub

        Public Sub SaveDockingPreferences(pDockManager As DockManager, pForm As Form)
            pDockManager.SaveLayoutToXml(GetPath(pForm))
        End Sub

        Private Shared Function GetPath(pForm As Form) As String
            Dim folder As String = IO.Path.Combine(User.GetUserFolder(), "Layouts")
            IO.Directory.CreateDirectory(folder)
            Return IO.Path.Combine(folder, pForm.GetType().FullName & ".xml")
        End Function
    End Class

End Namespace

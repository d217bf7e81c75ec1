Imports Torritix.Data
Imports Torritix.Security

''' <summary>
''' The start: signs in the user named in App.config (the plain stand-in for the program's login),
''' creates the main window and opens the screen named on the command line, Appointments when none is.
''' </summary>
Module Start

    <STAThread>
    Public Sub Main(ByVal pArgs As String())
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)

        Dim userName As String = Configuration.ConfigurationManager.AppSettings("UserName")
        Using ctx As New TorriTixDataContext()
            Dim account As tbl_User = ctx.tbl_Users.FirstOrDefault(Function(u) u.col_Name = userName)
            If account Is Nothing Then
                MessageBox.Show("The user '" & userName & "' named in the configuration is not in tbl_Users.", "Roster", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            Dim department As tbl_UserAccountClient = account.tbl_UserAccountClients.FirstOrDefault()
            User.SignIn(account.col_ID, If(department Is Nothing, 0, department.col_DepartmentID), account.col_Name)
        End Using

        Dim screen As Type = GetType(Appointments)
        If pArgs.Length > 0 AndAlso String.Equals(pArgs(0), "Administration", StringComparison.OrdinalIgnoreCase) Then screen = GetType(Administration)

        AddHandler Application.ThreadException, AddressOf ShowThreadException

        Dim mainWindow As New Torritix.Host.Main()
        AddHandler mainWindow.Shown, Sub() mainWindow.MainHandler.OpenSingleInstance(screen, "", False, False, False)
        Application.Run(mainWindow)
    End Sub

    ''' <summary>
    ''' A fault in a handler: the ThreadExceptionDialog (Details / Continue / Quit), as .NET Framework shows it; Quit ends
    ''' the program. Under Mono Application.Exit closes the windows, but from within a dialog's loop (e.g. the EOC rate
    ''' form) Application.Run goes on: the process then ends with Environment.Exit.
    ''' </summary>
    Private Sub ShowThreadException(ByVal sender As Object, ByVal e As Threading.ThreadExceptionEventArgs)
        Using dialog As New ThreadExceptionDialog(e.Exception)
            If dialog.ShowDialog() = DialogResult.Abort Then
                Application.Exit()
                Environment.Exit(0)
            End If
        End Using
    End Sub

End Module

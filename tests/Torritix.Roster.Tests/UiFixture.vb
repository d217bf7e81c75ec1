Imports System.Reflection
Imports Torritix.Data

' The screens as the program opens them: the user of the seed signed in, the main-window stand-in
' shown, a screen opened through Main.MainHandler.OpenSingleInstance; their own handlers called by name.
' UI tests belong to <Collection("Database")> too, so that one form runs at a time.
Module UiFixture

    Private s_Main As Torritix.Host.Main

    ''' <summary>The main window, created and shown once, with the seed's user signed in.</summary>
    Function MainWindow() As Torritix.Host.Main
        If s_Main Is Nothing OrElse s_Main.IsDisposed Then
            Using ctx As New TorriTixDataContext()
                Dim user = ctx.tbl_Users.First(Function(u) u.col_Name = "admin")
                Torritix.Security.User.SignIn(user.col_ID, user.tbl_UserAccountClients.First().col_DepartmentID, user.col_Name)
            End Using
            s_Main = New Torritix.Host.Main()
            s_Main.Show()
            Pump()
        End If
        Return s_Main
    End Function

    ''' <summary>Opens the screen as the program does (a fresh instance) and lets it load.</summary>
    Function Open(Of T As Form)() As T
        Dim form = CType(MainWindow().MainHandler.OpenSingleInstance(GetType(T), "", False, False, True), T)
        Pump()
        Return form
    End Function

    ''' <summary>Lets the form handle what is queued (timers, invokes, paints).</summary>
    Sub Pump(Optional ByVal pMilliseconds As Integer = 200)
        Dim until = Date.Now.AddMilliseconds(pMilliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Date.Now < until
    End Sub

    ''' <summary>Calls a member of the form's own code (a handler or a private method) by name.</summary>
    Function CallPrivate(ByVal pTarget As Object, ByVal pName As String, ByVal ParamArray pArgs() As Object) As Object
        Dim method = pTarget.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).
            First(Function(m) m.Name = pName AndAlso m.GetParameters().Length = pArgs.Length)
        Try
            Return method.Invoke(pTarget, pArgs)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    ''' <summary>A field of the form's own code (a designer control or private state) by name.</summary>
    Function Field(ByVal pTarget As Object, ByVal pName As String) As Object
        Dim t = pTarget.GetType()
        Do
            Dim f = t.GetField(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(pTarget)
            ' A WithEvents field is a property over a field named with a leading underscore.
            Dim p = t.GetProperty(pName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(pTarget)
            t = t.BaseType
        Loop While t IsNot Nothing
        Throw New MissingFieldException(pTarget.GetType().Name, pName)
    End Function

    Function Scheduler(ByVal pScreen As Form) As DevExpress.XtraScheduler.SchedulerControl
        Return CType(Field(pScreen, "SchedulerControl1"), DevExpress.XtraScheduler.SchedulerControl)
    End Function

    Function CellPoint(ByVal pScheduler As DevExpress.XtraScheduler.SchedulerControl, ByVal pResourceId As Integer, ByVal pStart As Date) As Drawing.Point
        For y = 2 To pScheduler.Height - 2 Step 4
            For x = 2 To pScheduler.Width - 2 Step 8
                Dim hit = pScheduler.ActiveView.ViewInfo.CalcHitInfo(New Drawing.Point(x, y), True)
                If hit.HitTest = Global.DevExpress.XtraScheduler.Drawing.SchedulerHitTest.Cell AndAlso hit.ViewInfo.Interval.Start = pStart AndAlso
                    hit.ViewInfo.Resource.Id.ToString = pResourceId.ToString Then Return New Drawing.Point(x, y)
            Next
        Next
        Throw New InvalidOperationException("No cell of resource " & pResourceId & " at " & pStart.ToString)
    End Function

    ''' <summary>Runs pAct; each form shown meanwhile is handed once to pOnForm, which tells whether it took it.</summary>
    Sub WhileModal(ByVal pAct As Action, ByVal pOnForm As Func(Of Form, Boolean))
        Dim seen As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick, Sub()
                                       For Each f In Application.OpenForms.Cast(Of Form).ToList
                                           If f.Visible AndAlso Not seen.Contains(f) AndAlso pOnForm(f) Then seen.Add(f)
                                       Next
                                   End Sub
            timer.Start()
            pAct()
            Pump()
        End Using
    End Sub

    ''' <summary>
    ''' Runs pAct; each modal dialog (message box or form) it opens is handed to pOnDialog (when given) and then
    ''' closed with pAnswer. Gives the dialogs' captions.
    ''' </summary>
    Function Answering(ByVal pAnswer As DialogResult, ByVal pAct As Action, Optional ByVal pOnDialog As Action(Of Form) = Nothing) As List(Of String)
        Dim captions As New List(Of String)
        WhileModal(pAct, Function(f)
                             If Not f.Modal Then Return False
                             captions.Add(f.Text)
                             If pOnDialog IsNot Nothing Then pOnDialog(f)
                             f.DialogResult = pAnswer
                             Return True
                         End Function)
        Return captions
    End Function

End Module

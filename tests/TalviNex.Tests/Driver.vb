Imports TalviNex

''' <summary>
''' Runs frmMain in a process of its own, for the jobs that end the program with End, which would
''' end the test runner too. Arguments: "options" (fill in the first start's Options dialog, then
''' File > Exit), "exit" or "run" (what to click once the window is shown), then Setting=Value pairs.
''' </summary>
Module Driver
    Sub Main(args As String())
        Dim settings As Global.TalviNex.My.MySettings = Global.TalviNex.My.MySettings.Default
        For Each pair In args.Skip(1)
            Dim name As String = pair.Substring(0, pair.IndexOf("="c))
            settings(name) = Convert.ChangeType(pair.Substring(name.Length + 1), settings.Properties(name).PropertyType)
        Next
        If args(0) = "options" Then
            Ui.WhenOpen(Of frmSetup)(Sub(f)
                                         f.txtFTPUsername.Text = "abc"
                                         f.btnSave.PerformClick()
                                     End Sub)
        End If
        Dim main As New frmMain
        AddHandler main.Shown, Sub()
                                   If args(0) <> "run" Then main.ExitToolStripMenuItem.PerformClick() Else main.btnRunNow.PerformClick()
                                   Console.WriteLine("still running")
                               End Sub
        Application.Run(main)
    End Sub

    ''' <summary>
    ''' Starts the driver, with its own home folder where one is given (a new user's settings), and
    ''' tells whether it ended within the time, and what it printed.
    ''' </summary>
    Function Ends(seconds As Integer, home As String, ParamArray args As String()) As Tuple(Of Boolean, String)
        Dim info As New ProcessStartInfo("mono", """" & GetType(Driver).Assembly.Location & """ " & String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        If home IsNot Nothing Then info.EnvironmentVariables("HOME") = home
        Using p As Process = Process.Start(info)
            Dim output As Task(Of String) = p.StandardOutput.ReadToEndAsync()
            Dim errors As Task(Of String) = p.StandardError.ReadToEndAsync()
            Dim ended As Boolean = p.WaitForExit(seconds * 1000)
            If Not ended Then p.Kill()
            Return Tuple.Create(ended, output.Result & errors.Result)
        End Using
    End Function
End Module

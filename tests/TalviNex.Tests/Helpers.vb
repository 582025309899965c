Imports System.Net.Sockets
Imports TalviNex

' Test helpers: the UI thread, the local servers and a fresh user's folders and settings.

<CollectionDefinition("Servers", DisableParallelization:=True)>
Public Class ServersCollection
    Implements ICollectionFixture(Of Servers)
End Class

''' <summary>
''' The local FTP server (pyftpdlib, user abc, password secret, on 127.0.0.1:21, as Connected
''' always uses port 21) and the web service stand-in on localhost:8732, for all tests.
''' </summary>
Public Class Servers
    Implements IDisposable

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "talvinex-tests-" & Guid.NewGuid.ToString("N"))
    Public ReadOnly FtpRoot As String = Path.Combine(Root, "ftp")
    Public ReadOnly ServiceData As String = Path.Combine(Root, "service")
    Private ReadOnly Started As New List(Of Process)

    Public Sub New()
        Directory.CreateDirectory(FtpRoot)
        Start("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p 21 -d " & FtpRoot & " -u abc -P secret -w", 21)
        Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WebServiceStandIn.exe") & " 8732 " & ServiceData, 8732)
    End Sub

    Private Sub Start(program As String, arguments As String, port As Integer)
        Dim info As New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Dim p As Process = Process.Start(info)
        p.BeginOutputReadLine()
        p.BeginErrorReadLine()
        Started.Add(p)
        Dim until As Date = Now.AddSeconds(20)
        Do
            Try
                Using c As New TcpClient("127.0.0.1", port)
                    Return
                End Using
            Catch ex As SocketException
                If Now > until OrElse p.HasExited Then Throw New InvalidOperationException(program & " did not start listening on port " & port)
                Thread.Sleep(200)
            End Try
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In Started
            If Not p.HasExited Then p.Kill()
        Next
    End Sub
End Class

Friend Module Ui
    Private ReadOnly Work As New Concurrent.BlockingCollection(Of Action)
    Private UiThread As Thread

    ''' <summary>
    ''' Runs a test body on the one STA thread that all tests share, as a Windows Forms program's
    ''' main thread: Mono's WindowsFormsSynchronizationContext posts to the first UI thread only.
    ''' </summary>
    Sub Run(body As Action)
        SyncLock Work
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each action In Work.GetConsumingEnumerable()
                                              action()
                                          Next
                                      End Sub) With {.IsBackground = True}
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim()
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         Finally
                             done.Set()
                         End Try
                     End Sub)
            done.Wait()
        End Using
        If failure IsNot Nothing Then Throw New Exception(failure.ToString(), failure)
    End Sub

    ''' <summary>
    ''' Pumps the message loop until the condition holds or the time is up.
    ''' </summary>
    Function WaitFor(condition As Func(Of Boolean), seconds As Double) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Runs the action on the form of type T once it is open: a modal dialog blocks its caller,
    ''' while this timer still ticks in the dialog's message loop.
    ''' </summary>
    Sub WhenOpen(Of T As Form)(action As Action(Of T))
        Dim timer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault()
                                   If f IsNot Nothing AndAlso f.Visible Then
                                       timer.Stop()
                                       action(f)
                                   End If
                               End Sub
        timer.Start()
    End Sub
End Module

''' <summary>
''' A user's folders under a new work folder, the FTP host emptied but for /ABC/IN, and the
''' settings of user abc on localhost.
''' </summary>
Friend Class User
    Public ReadOnly Work As String
    Public ReadOnly LogMark As Long

    Public Sub New(servers As Servers)
        Work = Path.Combine(servers.Root, Guid.NewGuid.ToString("N"))
        For Each name In {"Out", "StagingOut", "In", "StagingIn", "Arch/Out", "Arch/in"}
            Directory.CreateDirectory(Path.Combine(Work, name))
        Next
        For Each entry In Directory.GetFileSystemEntries(servers.FtpRoot)
            If Directory.Exists(entry) Then Directory.Delete(entry, True) Else File.Delete(entry)
        Next
        Directory.CreateDirectory(Path.Combine(servers.FtpRoot, "ABC/IN"))
        With Global.TalviNex.My.MySettings.Default
            .FTPUsername = "abc"
            .FTPPassword = ""
            .HostURL = "1"
            .HostUploadPath = "/{FTPUSERNAME}/in"
            .HostDownloadPath = "/{FTPUSERNAME}/out"
            .OutPath = Folder("Out")
            .StagingOut = Folder("StagingOut")
            .InPath = Folder("In")
            .StagingIn = Folder("StagingIn")
            .ArchPath = Folder("Arch")
            .FileType = "EDI Files"
            .ConnectFrequency = 0
            .FileRefreshRate = 5
            .FTPConnectMode = 0
            .DoInbound = True
            .RunOnce = False
        End With
        LogMark = If(File.Exists(LogFile), New FileInfo(LogFile).Length, 0)
    End Sub

    Public Function Folder(name As String) As String
        Return Path.Combine(Work, name)
    End Function

    ''' <summary>
    ''' Password and host as Options stores them: encrypted with the machine key, which frmMain
    ''' reads when it loads.
    ''' </summary>
    Public Sub SignIn(password As String)
        Global.TalviNex.My.MySettings.Default.FTPPassword = New Simple3Des(Key).EncryptData(password)
        Global.TalviNex.My.MySettings.Default.HostURL = New Simple3Des(Key).EncryptData("localhost")
    End Sub

    ''' <summary>
    ''' What the program logged since this user was made.
    ''' </summary>
    Public Function NewLog() As String
        Using s As New FileStream(LogFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            s.Seek(LogMark, SeekOrigin.Begin)
            Return New StreamReader(s).ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' A file written a minute ago, so outbound staging does not wait for it.
    ''' </summary>
    Public Shared Sub Put(file As String, text As String)
        IO.File.WriteAllText(file, text)
        IO.File.SetLastWriteTime(file, Now.AddMinutes(-1))
    End Sub
End Class

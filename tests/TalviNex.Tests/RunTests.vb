Imports System.Reflection
Imports TalviNex

' Run Now, auto run and Run Once against the local FTP server, and the rules a run rests on.
<Collection("Servers")>
Public Class RunTests
    ''' <summary>
    ''' Fixture handed in by xUnit; Remote and every test read the FTP root and service data folder
    ''' from it.
    ''' </summary>
    Private ReadOnly Servers As Servers

    Public Sub New(servers As Servers)
        Me.Servers = servers
    End Sub

    ''' <summary>
    ''' Maps a name to its place under the FTP server's root folder, so tests set up and inspect the
    ''' host side with plain file I/O, e.g. "ABC/IN" gives FtpRoot joined with ABC/IN.
    ''' </summary>
    Private Function Remote(name As String) As String
        Return Path.Combine(Servers.FtpRoot, name)
    End Function

    ''' <summary>
    ''' Opens the main window, signs user abc in with the password and hands the window on.
    ''' </summary>
    Private Shared Sub WithMain(user As User, password As String, action As Action(Of frmMain))
        ' SignIn comes after Show and before the action, so every run the action starts uses the
        ' password given here; the window is disposed once the action returns.
        Ui.Run(Sub()
                   Using main As New frmMain
                       main.Show()
                       user.SignIn(password)
                       action(main)
                   End Using
               End Sub)
    End Sub

    ''' <summary>
    ''' Moves the last run back, as if that much time had passed.
    ''' </summary>
    Friend Shared Sub LastRunAgo(main As frmMain, minutes As Integer)
        ' Writes the private LastFTPRun field by reflection; with minutes=1 and ConnectFrequency=1
        ' the next auto run is due at once. If the field were renamed, GetField would return
        ' Nothing and SetValue would throw.
        GetType(frmMain).GetField("LastFTPRun", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(main, Now.AddMinutes(-minutes))
    End Sub

    <Fact>
    Public Sub RunNowDownloadsArchivesAndUploads()
        Dim user As New User(Servers)
        File.WriteAllText(Remote("A.edi"), "inbound A")
        User.Put(user.Folder("Out/PO1.edi"), "outbound PO1")
        WithMain(user, "secret", Sub(main)
                                     ' The lists are asserted right after the click, so Run Now
                                     ' must finish the whole run before the click returns.
                                     main.btnRunNow.PerformClick()
                                     Assert.Equal("A.edi", main.ListViewInPath.Items(0).Text)
                                     Assert.Empty(main.ListViewOutPath.Items)
                                 End Sub)
        ' The inbound file is removed from the host and kept twice locally, in Arch/in and In; the
        ' outbound one is archived and lands in ABC/IN, the upload folder for user abc.
        Assert.False(File.Exists(Remote("A.edi")))
        Assert.Equal("inbound A", File.ReadAllText(user.Folder("Arch/in/A.edi")))
        Assert.Equal("inbound A", File.ReadAllText(user.Folder("In/A.edi")))
        Assert.Equal("outbound PO1", File.ReadAllText(user.Folder("Arch/Out/PO1.edi")))
        Assert.Equal({"PO1.edi"}, Directory.GetFiles(Remote("ABC/IN")).Select(Function(f) Path.GetFileName(f)))
        Assert.Equal("outbound PO1", File.ReadAllText(Remote("ABC/IN/PO1.edi")))
        ' Out and both staging folders end empty, so files only pass through staging during a
        ' successful run.
        For Each folder In {"Out", "StagingOut", "StagingIn"}
            Assert.Empty(Directory.GetFiles(user.Folder(folder)))
        Next
        ' The server side records each login as user name, product name and version joined by
        ' tabs.
        Dim connections As String = File.ReadAllText(Path.Combine(Servers.ServiceData, "ClientConnected.log"))
        Assert.Contains(String.Join(vbTab, "abc", "Renvetec FTP Client", "1.0.0.0"), connections)
        Dim log As String = user.NewLog()
        ' The log masks the password and never holds it, and shows the upload went first to
        ' PO1.tmp.
        Assert.Contains("PASS ********", log)
        Assert.DoesNotContain("secret", log)
        Assert.Contains("STOR PO1.tmp", log)
        Assert.Contains("230 Login successful.", log)
    End Sub

    <Fact>
    Public Sub RunSkipsFoldersTmpNonEdiAndFreshFilesAndStampsTakenNames()
        Dim user As New User(Servers)
        File.WriteAllText(Remote("A.edi"), "inbound A")
        ' B.tmp, notes.txt, the folder D.edi and the new FRESH.edi are the cases a run must skip;
        ' StagingIn/A.edi forces the download to take another name.
        File.WriteAllText(Remote("B.tmp"), "still uploading")
        File.WriteAllText(Remote("notes.txt"), "not EDI")
        Directory.CreateDirectory(Remote("D.edi"))
        File.WriteAllText(user.Folder("StagingIn/A.edi"), "earlier A")
        File.WriteAllText(user.Folder("Out/FRESH.edi"), "still being written")
        WithMain(user, "secret", Sub(main) main.btnRunNow.PerformClick())
        Assert.True(File.Exists(Remote("B.tmp")))
        Assert.True(File.Exists(Remote("notes.txt")))
        Assert.True(Directory.Exists(Remote("D.edi")))
        Assert.True(File.Exists(user.Folder("Out/FRESH.edi")))
        ' FRESH.edi was written moments ago, so nothing is uploaded and ABC/IN stays empty.
        Assert.Empty(Directory.GetFileSystemEntries(Remote("ABC/IN")))
        ' The download did not overwrite the earlier A.edi: it took a stamped name.
        Assert.Equal("earlier A", File.ReadAllText(user.Folder("In/A.edi")))
        ' The one file in In other than A.edi must be A followed by digits, holding the downloaded
        ' text.
        Dim stamped As String = Directory.GetFiles(user.Folder("In")).Single(Function(f) Path.GetFileName(f) <> "A.edi")
        Assert.Matches("^A\d+\.edi$", Path.GetFileName(stamped))
        Assert.Equal("inbound A", File.ReadAllText(stamped))
        ' Arch/in ends with two files, so both copies of A are archived.
        Assert.Equal(2, Directory.GetFiles(user.Folder("Arch/in")).Length)
    End Sub

    <Fact>
    Public Sub AWrongPasswordGivesFourTriesAndMovesNoFile()
        Dim user As New User(Servers)
        File.WriteAllText(Remote("A.edi"), "inbound A")
        User.Put(user.Folder("Out/PO1.edi"), "outbound PO1")
        WithMain(user, "wrong", Sub(main) main.btnRunNow.PerformClick())
        Dim log As String = user.NewLog()
        ' One "USER abc" line per login attempt gives four; splitting on LF alone still counts
        ' CRLF lines once.
        Assert.Equal(4, log.Split({vbLf}, StringSplitOptions.None).Count(Function(l) l.Contains("USER abc")))
        Assert.Contains("FTP Failed to connect, maximum retry cound exceeded!", log)
        ' After the failed logins nothing has moved: A.edi stays on the host, PO1.edi in Out, and
        ' Arch/Out is empty.
        Assert.True(File.Exists(Remote("A.edi")))
        Assert.True(File.Exists(user.Folder("Out/PO1.edi")))
        Assert.Empty(Directory.GetFiles(user.Folder("Arch/Out")))
    End Sub

    <Fact>
    Public Sub AMissingArchiveFolderStopsTheUpload()
        Dim user As New User(Servers)
        ' With Arch/Out gone, moving Out to staging fails and the run stops before any upload, so
        ' even the already staged S1.edi is not sent.
        Directory.Delete(user.Folder("Arch/Out"))
        File.WriteAllText(user.Folder("StagingOut/S1.edi"), "staged earlier")
        WithMain(user, "secret", Sub(main) main.btnRunNow.PerformClick())
        Assert.Contains("Failed move of files to Staging Out", user.NewLog())
        Assert.Empty(Directory.GetFileSystemEntries(Remote("ABC/IN")))
        Assert.True(File.Exists(user.Folder("StagingOut/S1.edi")))
    End Sub

    <Fact>
    Public Sub ARejectedRenameKeepsTheStagedFileAndTheNextRunDeliversIt()
        Dim user As New User(Servers)
        ' A folder of the same name makes the host refuse the rename of PO1.tmp to PO1.edi.
        Directory.CreateDirectory(Remote("ABC/IN/PO1.edi"))
        User.Put(user.Folder("Out/PO1.edi"), "outbound PO1")
        WithMain(user, "secret", Sub(main) main.btnRunNow.PerformClick())
        Assert.Contains("Unable to rename File", user.NewLog())
        ' A refused rename leaves the file in StagingOut rather than losing it.
        Assert.Equal("outbound PO1", File.ReadAllText(user.Folder("StagingOut/PO1.edi")))

        ' The folder PO1.edi still blocks that name, so the second run has to deliver under a
        ' stamped name; the *.edi filter returns files only, leaving out that folder.
        WithMain(user, "secret", Sub(main) main.btnRunNow.PerformClick())
        Dim delivered As String = Directory.GetFiles(Remote("ABC/IN"), "*.edi").Single()
        Assert.Matches("^PO1\d+\.edi$", Path.GetFileName(delivered))
        Assert.Equal("outbound PO1", File.ReadAllText(delivered))
        Assert.Empty(Directory.GetFiles(user.Folder("StagingOut")))
    End Sub

    <Fact>
    Public Sub APlainHostNumberIsReadPlainlyWhenSendingAndFetching()
        Dim user As New User(Servers)
        File.WriteAllText(Remote("A.edi"), "inbound A")
        User.Put(user.Folder("Out/PO1.edi"), "outbound PO1")
        WithMain(user, "secret", Sub(main)
                                     ' Connected has taken the host; the transfers then find the plain number 1.
                                     AddHandler main.lblStatus1.TextChanged, Sub()
                                                                                 If main.lblStatus1.Text = "Connected-SuccessAudit" Then Global.TalviNex.My.MySettings.Default.HostURL = "1"
                                                                             End Sub
                                     main.btnRunNow.PerformClick()
                                 End Sub)
        Assert.Equal("inbound A", File.ReadAllText(user.Folder("In/A.edi")))
        Assert.Equal("outbound PO1", File.ReadAllText(Remote("ABC/IN/PO1.edi")))
    End Sub

    <Fact>
    Public Sub AutoRunStartsARunEveryIntervalUntilUnticked()
        Dim user As New User(Servers)
        ' A one-minute interval lets LastRunAgo(main, 1) make the next auto run due at once.
        Global.TalviNex.My.MySettings.Default.ConnectFrequency = 1
        File.WriteAllText(Remote("A.edi"), "inbound A")
        WithMain(user, "secret", Sub(main)
                                     Assert.True(main.chkAutoRun.Checked)
                                     ' With a one-minute interval the countdown label starts "Next
                                     ' Auto FTP in 00:0".
                                     Assert.True(Ui.WaitFor(Function() main.lblAutoRun.Text.StartsWith("Next Auto FTP in 00:0"), 3))
                                     LastRunAgo(main, 1)
                                     Assert.True(Ui.WaitFor(Function() File.Exists(user.Folder("In/A.edi")), 20))

                                     ' Unticking must change the label at once, and B.edi stays on
                                     ' the host even though LastRunAgo made a run due.
                                     main.chkAutoRun.Checked = False
                                     Assert.Equal("Auto FTP Disabled", main.lblAutoRun.Text)
                                     File.WriteAllText(Remote("B.edi"), "inbound B")
                                     LastRunAgo(main, 1)
                                     Ui.WaitFor(Function() False, 2)
                                 End Sub)
        Assert.True(File.Exists(Remote("B.edi")))
        ' This entry comes from the first, timer-started run.
        Assert.Contains("Launching AutoFTP", user.NewLog())
    End Sub

    <Fact>
    Public Sub RunOnceEndsTheProgramAfterARunAndTheMenuTogglesIt()
        Dim user As New User(Servers)
        Global.TalviNex.My.MySettings.Default.RunOnce = True
        WithMain(user, "secret", Sub(main)
                                     Assert.Equal("Disable Run Once", main.DisableRunOnceToolStripMenuItem.Text)
                                     main.DisableRunOnceToolStripMenuItem.PerformClick()
                                     ' The menu item flips its text between Disable and Enable
                                     ' with each click.
                                     Assert.Equal("Enable Run Once", main.DisableRunOnceToolStripMenuItem.Text)
                                     ' With Run Once off this run leaves the program (and this test runner) running.
                                     main.btnRunNow.PerformClick()
                                 End Sub)
        ' After the menu toggle and the run, the RunOnce setting still reads True.
        Assert.True(Global.TalviNex.My.MySettings.Default.RunOnce)

        File.WriteAllText(Remote("A.edi"), "inbound A")
        ' The nine settings go to the separate program run as name=value strings, so it uses the
        ' same user, host and folders as this test.
        Dim settings As String() = {"FTPUsername", "FTPPassword", "HostURL", "OutPath", "StagingOut", "InPath", "StagingIn", "ArchPath", "RunOnce"}.
            Select(Function(name) name & "=" & CStr(Global.TalviNex.My.MySettings.Default(name))).ToArray()
        ' No home folder this time; Item1 True means the program ended on its own after the run,
        ' and the downloaded file proves the run happened.
        Dim result As Tuple(Of Boolean, String) = Driver.Ends(60, Nothing, {"run"}.Concat(settings).ToArray())
        Assert.True(result.Item1, "the program went on after the run: " & result.Item2)
        Assert.Equal("inbound A", File.ReadAllText(user.Folder("In/A.edi")))
    End Sub
End Class

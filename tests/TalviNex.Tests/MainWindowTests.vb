Imports TalviNex

' Start, Options, the file lists, About and Exit, through frmMain as the program opens it.
<Collection("Servers")>
Public Class MainWindowTests
    ''' <summary>
    ''' Fixture handed in by xUnit; every test in this class builds its User from it.
    ''' </summary>
    Private ReadOnly Servers As Servers

    Public Sub New(servers As Servers)
        Me.Servers = servers
    End Sub

    ''' <summary>
    ''' Collects the first-column text of every item and sorts it, so asserts ignore the order the
    ''' ListView holds, e.g. items PO2.edi, PO1.edi give {"PO1.edi", "PO2.edi"}; an empty list gives
    ''' an empty array.
    ''' </summary>
    Private Shared Function Names(view As ListView) As String()
        Return view.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).OrderBy(Function(n) n).ToArray()
    End Function

    <Fact>
    Public Sub StartReadsTheKeyShowsTheSettingsAndLogsTheStart()
        Dim user As New User(Servers)
        ' These settings are set before frmMain is created: 15 must reappear in the auto-run
        ' caption and RunOnce=True in the menu text asserted below.
        Global.TalviNex.My.MySettings.Default.ConnectFrequency = 15
        Global.TalviNex.My.MySettings.Default.RunOnce = True
        Ui.Run(Sub()
                   Using main As New frmMain
                       main.Show()
                       ' The bounds go into the failure message, so a layout change shows where
                       ' the control ended up outside Panel1's client area.
                       Assert.True(main.Panel1.ClientRectangle.Contains(main.btnRunNow.Bounds), "Run Now at " & main.btnRunNow.Bounds.ToString())
                       Assert.True(main.Panel1.ClientRectangle.Contains(main.chkAutoRun.Bounds), "auto-run box at " & main.chkAutoRun.Bounds.ToString())
                       ' Key must be filled once the window is open, because the Options test
                       ' later passes it to Simple3Des to read the stored password and host.
                       Assert.False(String.IsNullOrEmpty(Key))
                       Assert.True(main.btnRunNow.Enabled)
                       Assert.True(main.chkAutoRun.Checked)
                       Assert.Equal("Run Automatically every 15 minutes", main.chkAutoRun.Text)
                       Assert.Equal("Disable Run Once", main.DisableRunOnceToolStripMenuItem.Text)
                   End Using
               End Sub)
        ' Checked after the Using block has disposed the window, so the start entry has to be
        ' written while the window opens.
        Assert.Contains("Application Started", user.NewLog())
    End Sub

    <Fact>
    Public Sub WithNoUserNameOptionsOpensFirstAndRunNowStaysDisabled()
        Dim user As New User(Servers)
        ' A blank user name is the case under test: the asserts expect Options to open during Show
        ' and both run controls to stay disabled.
        Global.TalviNex.My.MySettings.Default.FTPUsername = ""
        Ui.Run(Sub()
                   Dim optionsOpened As Boolean
                   ' The callback is registered before frmMain exists, and optionsOpened is
                   ' asserted right after Show, so the dialog has to appear while Show runs;
                   ' Cancel leaves the user name blank.
                   Ui.WhenOpen(Of frmSetup)(Sub(f)
                                                optionsOpened = True
                                                f.btnCancel.PerformClick()
                                            End Sub)
                   Using main As New frmMain
                       main.Show()
                       Assert.True(optionsOpened)
                       Assert.False(main.btnRunNow.Enabled)
                       Assert.False(main.chkAutoRun.Enabled)
                       ' The condition is never true, so this only lets 1.5 seconds pass; Run Now
                       ' is checked again afterwards so a delayed enable would be caught.
                       Ui.WaitFor(Function() False, 1.5)
                       Assert.False(main.btnRunNow.Enabled)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub OptionsShowsAndSavesEverySettingWithPasswordAndHostEncrypted()
        Dim user As New User(Servers)
        ' NEW.edi is the only file in the new Out folder, so the Out list can show exactly that
        ' name only if the saved OutPath is the one in use.
        Dim newOut As String = user.Folder("NewOut")
        Directory.CreateDirectory(newOut)
        File.WriteAllText(Path.Combine(newOut, "NEW.edi"), "x")
        Global.TalviNex.My.MySettings.Default.FTPUsername = ""
        Ui.Run(Sub()
                   ' The first callback cancels the Options dialog that opens on start, so the
                   ' menu click below opens the dialog that saves.
                   Ui.WhenOpen(Of frmSetup)(Sub(f) f.btnCancel.PerformClick())
                   Using main As New frmMain
                       main.Show()
                       Ui.WhenOpen(Of frmSetup)(Sub(f)
                                                    f.txtFTPUsername.Text = "abc"
                                                    f.txtFTPPassword.Text = "secret"
                                                    f.cboHostURL.Text = "localhost"
                                                    f.cboFTPConnectMode.SelectedIndex = 1
                                                    f.txtHostUploadPath.Text = "/{FTPUSERNAME}/up"
                                                    f.txtOutPath.Text = newOut
                                                    ' Index 1 of each combo is saved as shown in the
                                                    ' asserted array: 1 for FTPConnectMode and "All
                                                    ' Files" for FileType.
                                                    f.cboFileType.SelectedIndex = 1
                                                    ' As typing does: into each box's own edit field, Auto Run's from 0.
                                                    f.nudConnectFrequency.Controls.OfType(Of TextBox).Single().Text = "7"
                                                    f.nudFileRefreshRate.Controls.OfType(Of TextBox).Single().Text = "2"
                                                    f.chkDoInbound.Checked = False
                                                    f.chkRunOnce.Checked = True
                                                    ' Save has to store every field set above, including
                                                    ' the values typed into the two numeric boxes' edit
                                                    ' fields.
                                                    f.btnSave.PerformClick()
                                                End Sub)
                       main.OptionsToolStripMenuItem.PerformClick()
                       ' Run Now stays disabled while the user name is blank, so its turning on
                       ' within 1.5 seconds shows the saved name reached the main window.
                       Assert.True(Ui.WaitFor(Function() main.btnRunNow.Enabled, 1.5))
                       main.RefreshAllFileListsToolStripMenuItem.PerformClick()
                       ' After Refresh All, the Out list must hold exactly NEW.edi, proving it now
                       ' reads the folder saved in OutPath.
                       Assert.True(Ui.WaitFor(Function() Names(main.ListViewOutPath).SequenceEqual({"NEW.edi"}), 3))

                       With Global.TalviNex.My.MySettings.Default
                           ' Reload rereads the stored settings, so the asserts check what Save
                           ' persisted rather than values still held in memory.
                           .Reload()
                           Assert.Equal("abc", .FTPUsername)
                           ' Password and host are stored encrypted: the stored password differs
                           ' from "secret", and Simple3Des built on Key turns both back into what
                           ' was typed.
                           Assert.NotEqual("secret", .FTPPassword)
                           Assert.Equal("secret", New Simple3Des(Key).DecryptData(.FTPPassword))
                           Assert.Equal("localhost", New Simple3Des(Key).DecryptData(.HostURL))
                           ' All remaining settings are compared as strings in one array, so a
                           ' single failure shows every field; position pairs each expected value
                           ' with a setting, e.g. "7" with ConnectFrequency.
                           Assert.Equal({"1", "/{FTPUSERNAME}/up", newOut, "All Files", "7", "2", "False", "True"},
                                        {CStr(.FTPConnectMode), .HostUploadPath, .OutPath, .FileType, CStr(.ConnectFrequency), CStr(.FileRefreshRate), CStr(.DoInbound), CStr(.RunOnce)})
                       End With

                       ' A second opening shows the saved values, and Cancel keeps them.
                       Dim shown As String = Nothing
                       Ui.WhenOpen(Of frmSetup)(Sub(f)
                                                    ' The four fields are joined into one string, so a
                                                    ' single assert checks that the reopened dialog
                                                    ' shows the plain password and host, not the stored
                                                    ' encrypted text.
                                                    shown = String.Join("|", f.txtFTPUsername.Text, f.txtFTPPassword.Text, f.cboHostURL.Text, f.txtOutPath.Text)
                                                    f.txtFTPUsername.Text = "changed"
                                                    f.txtFTPPassword.Text = "changed"
                                                    ' Cancel after editing must discard "changed", which
                                                    ' the two asserts after the menu click confirm
                                                    ' against the stored settings.
                                                    f.btnCancel.PerformClick()
                                                End Sub)
                       main.OptionsToolStripMenuItem.PerformClick()
                       Assert.Equal(String.Join("|", "abc", "secret", "localhost", newOut), shown)
                       Assert.Equal("abc", Global.TalviNex.My.MySettings.Default.FTPUsername)
                       Assert.Equal("secret", New Simple3Des(Key).DecryptData(Global.TalviNex.My.MySettings.Default.FTPPassword))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub FileListsShowTheFoldersWithDatesAndRefresh()
        Dim user As New User(Servers)
        ' One file goes into each of four folders, so each list must show only its own folder's
        ' file.
        For Each file In {"Out/PO1.edi", "StagingOut/S1.edi", "In/I1.edi", "StagingIn/SI1.edi"}
            IO.File.WriteAllText(user.Folder(file), "x")
        Next
        Ui.Run(Sub()
                   Using main As New frmMain
                       main.Show()
                       ' The staging-in count is the condition here; the other lists are read once
                       ' it holds.
                       Assert.True(Ui.WaitFor(Function() main.ListViewStagingIN.Items.Count = 1, 3))
                       Assert.Equal({"PO1.edi"}, Names(main.ListViewOutPath))
                       Assert.Equal({"S1.edi"}, Names(main.ListViewStagingOut))
                       Assert.Equal({"I1.edi"}, Names(main.ListViewInPath))
                       Assert.Equal({"SI1.edi"}, Names(main.ListViewStagingIN))
                       ' Both sides use the default DateTime.ToString of the last write time, so
                       ' the date column matches whatever culture the test runs under.
                       Assert.Equal(File.GetLastWriteTime(user.Folder("Out/PO1.edi")).ToString, main.ListViewOutPath.Items(0).SubItems(1).Text)
                       ' The regex accepts 00:04:00 through 00:05:59, so the countdown may have
                       ' ticked a little since the window opened.
                       Assert.Matches("^File Lists will refresh in 00:0[45]:[0-5][0-9]$", main.lblFileRefresh.Text)

                       ' "Refresh This File List" refills the list the menu was opened on, and only that one.
                       File.WriteAllText(user.Folder("Out/PO2.edi"), "x")
                       ' I2.edi goes into In so the single-list refresh can be shown to leave
                       ' other lists alone: In keeps only I1.edi until Refresh All.
                       File.WriteAllText(user.Folder("In/I2.edi"), "x")
                       ' A right-click on the list opens the menu; Mono then sets SourceControl itself,
                       ' which Show alone does not do there.
                       Dim rightClick = GetType(ContextMenuStrip).GetMethod("SetSourceControl", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                       ' GetMethod gives Nothing where no such private method exists, and the call
                       ' is then skipped.
                       If rightClick IsNot Nothing Then rightClick.Invoke(main.ContextMenuStripFiles, {main.ListViewOutPath})
                       main.ContextMenuStripFiles.Show(main.ListViewOutPath, New Point(0, 0))
                       ' The menu item refills whichever list is the menu's source control, here
                       ' the Out list, which gains PO2.edi.
                       main.RefreshThisListToolStripMenuItem.PerformClick()
                       ' The menu is closed before the asserts so it does not stay open over the
                       ' rest of the test.
                       main.ContextMenuStripFiles.Close()
                       Assert.Equal({"PO1.edi", "PO2.edi"}, Names(main.ListViewOutPath))
                       Assert.Equal({"I1.edi"}, Names(main.ListViewInPath))

                       main.RefreshAllFileListsToolStripMenuItem.PerformClick()
                       ' Refresh All also reaches the In list, which then grows to I1.edi and
                       ' I2.edi.
                       Assert.True(Ui.WaitFor(Function() main.ListViewInPath.Items.Count = 2, 3))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheProductVersionCopyrightCompanyAndDescription()
        Dim user As New User(Servers)
        Ui.Run(Sub()
                   Dim shown As String() = Nothing
                   Dim about As AboutBox1 = Nothing
                   ' The dialog and its six texts are captured inside the callback, before OK
                   ' closes it, because the asserts run after the Using block.
                   Ui.WhenOpen(Of AboutBox1)(Sub(f)
                                                 about = f
                                                 shown = {f.Text, f.LabelProductName.Text, f.LabelVersion.Text, f.LabelCopyright.Text, f.LabelCompanyName.Text, f.TextBoxDescription.Text}
                                                 f.OKButton.PerformClick()
                                             End Sub)
                   Using main As New frmMain
                       main.Show()
                       main.AboutTalviNexToolStripMenuItem.PerformClick()
                   End Using
                   Assert.Equal({"About Renvetec FTP Client", "Renvetec FTP Client", "Version 1.0.0.0", "Copyright © Renvetec 2026", "Renvetec",
                                 "Moves EDI files between local folders and the Renvetec FTP host, archives them and reports each connection."}, shown)
                   ' OK must leave the dialog hidden, not just return from the callback.
                   Assert.False(about.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub ExitEndsTheProgramOptionsSavedOnTheFirstStartStayAndClosingLogsTheShutdown()
        Dim user As New User(Servers)
        Dim home As String = user.Folder("home")
        ' A new user's first start: Options opens, the user name is saved, then File > Exit.
        Dim first As Tuple(Of Boolean, String) = Driver.Ends(30, home, "options")
        Assert.True(first.Item1, "the first start did not end: " & first.Item2)
        ' The second start finds the user name, so Options does not open before Exit.
        Dim second As Tuple(Of Boolean, String) = Driver.Ends(30, home, "exit")
        Assert.True(second.Item1, "the second start did not end: " & second.Item2)
        Ui.Run(Sub()
                   ' No Using here, because Close on a shown form also disposes it; closing must
                   ' write the shutdown entry checked below.
                   Dim main As New frmMain
                   main.Show()
                   main.Close()
               End Sub)
        Assert.Contains("Application Shutdown due to user request", user.NewLog())
    End Sub
End Class

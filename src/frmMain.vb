' Runs a Windows Forms front end that moves files between local folders and an FTP host, either on
' demand or on a timer. A run (FTPRun) connects with retries and can download host files into a
' staging-in folder, then archive them and move them to the inbound folder. It then archives
' outbound files into a staging-out folder and uploads them under temporary names that are renamed
' once complete. Two timers drive the form: one reloads four ListViews showing the out,
' staging-out, in and staging-in folders, and the other launches runs every ConnectFrequency
' minutes. The InProcess and Refreshing flags stop those timers and the menus from starting
' overlapping work while DoEvents calls let the UI repaint mid-run. Each step reports through
' MyLog, which updates two status labels and forwards to Log.
Imports System.IO
Imports System.Management
Imports EnterpriseDT.Net.Ftp
Imports System.Security.Cryptography

Public Class frmMain
    ''' <summary>
    ''' Set while TimerRefreshFiles_Tick is reloading the four lists, so a tick raised during its
    ''' DoEvents call is ignored instead of nesting a second refresh.
    ''' </summary>
    Dim Refreshing As Boolean
    ''' <summary>
    ''' Starts 60 minutes in the past so the first tick already finds the refresh interval elapsed
    ''' whenever FileRefreshRate is 60 or less.
    ''' </summary>
    Dim LastRefresh As Date = DateAdd(DateInterval.Minute, -60, Now)
    ''' <summary>
    ''' True from the start to the end of FTPRun and while the log upload dialog is open. The auto
    ''' timer, Run Now, log upload and Exit all check it and do nothing while it is set, because the
    ''' DoEvents calls inside a run let those events fire.
    ''' </summary>
    Dim InProcess As Boolean = False
    ''' <summary>
    ''' Time the last run ended, or auto-run was switched on. TimerAutoFTP_Tick starts the next run
    ''' once ConnectFrequency minutes have passed since then. Starting at Now means no run begins
    ''' the moment the form opens.
    ''' </summary>
    Dim LastFTPRun As Date = Now

    Private Sub OptionsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OptionsToolStripMenuItem.Click
        Dim frmOptions As New frmSetup
        frmOptions.ShowDialog(Me)
        frmOptions = Nothing
    End Sub

    Private Sub TimerRefreshFiles_Tick(sender As Object, e As EventArgs) Handles TimerRefreshFiles.Tick
        ' Run Now is usable only once a non-blank FTP user name is saved. Checking on every tick
        ' picks up a name entered later through the Options dialog.
        If My.Settings.FTPUsername.Trim.Length > 0 Then
            btnRunNow.Enabled = True
        Else
            btnRunNow.Enabled = False
        End If
        If Not Refreshing Then
            ' Example: with FileRefreshRate = 5, the first tick at least 5 minutes after
            ' LastRefresh reloads the lists; earlier ticks only update the countdown.
            If DateDiff(DateInterval.Minute, LastRefresh, Now) >= My.Settings.FileRefreshRate Then
                Refreshing = True
                GetFileList(My.Settings.OutPath, ListViewOutPath)
                GetFileList(My.Settings.StagingOut, ListViewStagingOut)
                GetFileList(My.Settings.InPath, ListViewInPath)
                GetFileList(My.Settings.StagingIn, ListViewStagingIN)
                LastRefresh = Now
                ' Right after a refresh the remaining time is about the full interval, for example
                ' 5 * 60 - 0 = 300 seconds, shown as 00:05:00.
                lblFileRefresh.Text = "File Lists will refresh in " & TimeSpan.FromSeconds((My.Settings.FileRefreshRate * 60) - DateDiff(DateInterval.Second, LastRefresh, Now)).ToString
                My.Application.DoEvents()
                Refreshing = False
            Else
                ' Countdown: with FileRefreshRate = 5 and 90 seconds since LastRefresh, 300 - 90 =
                ' 210 seconds, which TimeSpan prints as 00:03:30.
                lblFileRefresh.Text = "File Lists will refresh in " & TimeSpan.FromSeconds((My.Settings.FileRefreshRate * 60) - DateDiff(DateInterval.Second, LastRefresh, Now)).ToString
                My.Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds a ListView with one row per file directly in Path. The file name is the first
    ''' column and the item key, and its last write time is the second column; subfolders are not
    ''' listed. Every exception is swallowed. If the folder cannot be read, GetFiles throws after
    ''' Clear has run, so the view is left empty.
    ''' </summary>
    Private Sub GetFileList(ByVal Path As String, ByRef view As System.Windows.Forms.ListView)
        Try
            Dim DInfo As New DirectoryInfo(Path)
            Dim FInfo As FileInfo
            Dim oLVitem As ListViewItem
            view.Items.Clear()
            For Each FInfo In DInfo.GetFiles
                oLVitem = New ListViewItem
                ' Using the file name as the item Name makes it the key, so items can be looked up
                ' by the same string.
                oLVitem.Name = FInfo.Name
                oLVitem.SubItems(0).Text = FInfo.Name
                oLVitem.SubItems.Add(FInfo.LastWriteTime.ToString)

                view.Items.Add(oLVitem)
            Next
            DInfo = Nothing
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Exit is ignored while a run or a log upload is in progress; otherwise End stops the
        ' process at once.
        If Not InProcess Then
            End
        End If
    End Sub

    Private Sub RefreshThisListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshThisListToolStripMenuItem.Click
        ' sender is the menu item, its Owner is the context menu, and SourceControl is the
        ' ListView the menu was opened on. These late-bound calls need Option Strict off. Matching
        ' that control's name picks the folder whose list is reloaded.
        Select Case sender.owner.sourcecontrol.name
            Case ListViewOutPath.Name
                GetFileList(My.Settings.OutPath, sender.owner.sourcecontrol)
            Case ListViewInPath.Name
                GetFileList(My.Settings.InPath, sender.owner.sourcecontrol)
            Case ListViewStagingIN.Name
                GetFileList(My.Settings.StagingIn, sender.owner.sourcecontrol)
            Case ListViewStagingOut.Name
                GetFileList(My.Settings.StagingOut, sender.owner.sourcecontrol)
        End Select
    End Sub

    Private Sub RefreshAllFileListsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RefreshAllFileListsToolStripMenuItem.Click
        ' Only backdates LastRefresh by one full FileRefreshRate. The lists are reloaded by the
        ' next TimerRefreshFiles tick, whose elapsed-minutes test then succeeds.
        LastRefresh = DateAdd(DateInterval.Minute, My.Settings.FileRefreshRate * -1, Now)
    End Sub

    Private Sub AboutTalviNexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutTalviNexToolStripMenuItem.Click
        Dim frmAbout As New AboutBox1
        frmAbout.ShowDialog(Me)
        frmAbout = Nothing
    End Sub

    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Log("frmMain_FormClosed", EventLogEntryType.Warning, "Application Shutdown due to user request")
    End Sub

    ''' <summary>
    ''' Reads the operating system serial number through WMI (Win32_OperatingSystem) and stores it
    ''' in Key. Every Simple3Des in this form is built from Key before DecryptData is called on the
    ''' saved host and password. If the query returns several instances the last one wins; if it
    ''' returns none, Key is left unchanged. frmMain_Load calls this first, before any run can
    ''' start.
    ''' </summary>
    Private Sub GetKey()
        Dim objQuery As SelectQuery = New SelectQuery("Win32_OperatingSystem")
        Dim objSearcher As ManagementObjectSearcher = New ManagementObjectSearcher(objQuery)

        Dim objItem As ManagementObject
        For Each objItem In objSearcher.Get()
            Key = objItem("serialnumber").ToString ' get the Serial Number
        Next
    End Sub

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles Me.Load
        GetKey()
        ' With no saved user name the setup dialog opens modally before anything else. The check
        ' repeats afterwards because the dialog may close without a name being entered.
        If My.Settings.FTPUsername.Trim.Length = 0 Then
            Dim frmSetup As New frmSetup
            frmSetup.ShowDialog()
            frmSetup = Nothing
        End If
        If My.Settings.FTPUsername.Trim.Length = 0 Then
            btnRunNow.Enabled = False
        End If
        Log("frmMain_Load", EventLogEntryType.Information, "Application Started")
        ' When this changes Checked, chkAutoRun_CheckedChanged runs and starts TimerAutoFTP at
        ' startup. A frequency below 1 leaves auto-run off and the checkbox disabled.
        chkAutoRun.Checked = IIf(My.Settings.ConnectFrequency > 0, True, False)
        If My.Settings.ConnectFrequency < 1 Then
            chkAutoRun.Enabled = False
        Else
            chkAutoRun.Text = "Run Automatically every " & My.Settings.ConnectFrequency.ToString & " minutes"
        End If
        RunOnce = My.Settings.RunOnce

        ' With RunOnce set, FTPRun ends the application after its first run. The menu caption
        ' always offers the opposite of the current state.
        If RunOnce Then
            DisableRunOnceToolStripMenuItem.Text = "Disable Run Once"
        Else
            DisableRunOnceToolStripMenuItem.Text = "Enable Run Once"
        End If
        Application.DoEvents()
    End Sub

    Private Sub chkAutoRun_CheckedChanged(sender As Object, e As EventArgs) Handles chkAutoRun.CheckedChanged
        If chkAutoRun.Checked Then
            ' Resetting LastFTPRun means the first automatic run comes a full ConnectFrequency
            ' after the box is ticked, not immediately.
            LastFTPRun = Now
            TimerAutoFTP.Enabled = True
            lblAutoRun.ForeColor = Color.Black
            Log("frmMain.chkAutoRun_CheckedChanged", EventLogEntryType.Information, "User Enabled Auto FTP")
        Else
            TimerAutoFTP.Enabled = False
            lblAutoRun.Text = "Auto FTP Disabled"
            lblAutoRun.ForeColor = Color.Red
            Log("frmMain.chkAutoRun_CheckedChanged", EventLogEntryType.Warning, "User Disabled Auto FTP")
        End If
    End Sub

    ''' <summary>
    ''' Each tick either starts a run or refreshes the countdown label. For example,
    ''' ConnectFrequency = 15 with 600 seconds elapsed gives 900 - 600 = 300 seconds, shown as
    ''' 00:05:00. Ticks during a run are dropped. Since LastFTPRun is set at the end of FTPRun, each
    ''' interval is measured from when the previous run finished.
    ''' </summary>
    Private Sub TimerAutoFTP_Tick(sender As Object, e As EventArgs) Handles TimerAutoFTP.Tick
        If InProcess Then
            'ignoring request, we're running
        Else
            If DateDiff(DateInterval.Minute, LastFTPRun, Now) >= My.Settings.ConnectFrequency Then
                MyLog("AutoFTP", EventLogEntryType.Information, "Launching AutoFTP")
                FTPRun()
            Else
                lblAutoRun.Text = "Next Auto FTP in " & TimeSpan.FromSeconds((My.Settings.ConnectFrequency * 60) - DateDiff(DateInterval.Second, LastFTPRun, Now)).ToString
                My.Application.DoEvents()
            End If
        End If
    End Sub

#Region "RenvetecConnectionandTransfer"
    '############This Section Contains the FT Commands for Connecting and Sending/Receive Files
    Private Function StageOutboundFiles() As Boolean
        ' Moves finished files from OutPath into StagingOut, first copying each one into
        ' ArchPath\Out. Returns True when the three folders pass ValidateFolder and the loop
        ' completes, even if some files were skipped or failed to move, since those are only
        ' logged. Returns False when a folder fails validation or an exception escapes the loop.
        StageOutboundFiles = False
        Dim ProcedureName As String = "StageOutboundFiles"
        MyLog("StagingOutboundFiles", EventLogEntryType.Information, "Staging Outbound Files for Transmit...")

        Try
            ' And, unlike AndAlso, evaluates all three checks. The Else branch checks each folder
            ' again only to log which ones failed.
            If ValidateFolder(My.Settings.OutPath) And ValidateFolder(My.Settings.StagingOut) And ValidateFolder(My.Settings.ArchPath & "\Out") Then
                Dim DInfo As New DirectoryInfo(My.Settings.OutPath)
                Dim FInfo As FileInfo
                Dim TMStr As String
                Dim FileName As String
                Dim BaseName As String
                ' With FileType set to EDI FILES in any case, only *.edi files are picked up; any
                ' other value takes every file.
                For Each FInfo In DInfo.GetFiles(IIf(My.Settings.FileType.ToUpper = "EDI FILES", "*.edi", "*.*"))
                    ' Files written less than 10 seconds ago are left for a later run, so files
                    ' still being written stay out of staging.
                    If DateDiff(DateInterval.Second, FInfo.LastWriteTime, Now) > 10 Then
                        FileName = FInfo.Name
                        BaseName = FInfo.Name
                        'Archive File
                        If File.Exists(My.Settings.ArchPath & "\Out\" & FInfo.Name) Then
                            ' Stamp that makes a clashing name unique: two-digit month and day,
                            ' four-digit year, then hour, minute, second, three-digit milliseconds
                            ' and the current tick count, all joined. ORDER.edi becomes ORDER
                            ' followed by that digit string and then .edi.
                            TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                            ' A name without an extension just gets the stamp appended at the end.
                            If FInfo.Extension.Length > 0 Then
                                BaseName = FInfo.Name.Replace(FInfo.Extension, "") & TMStr & FInfo.Extension
                            Else
                                BaseName = FInfo.Name & TMStr & FInfo.Extension
                            End If
                        End If
                        ' CopyTo with overwrite False throws rather than replace an archive file,
                        ' and a throw here ends the whole pass through the outer Catch with False.
                        ' The file is moved to staging only after its archive copy exists.
                        If FInfo.CopyTo(My.Settings.ArchPath & "\Out\" & BaseName, False).Exists Then
                            MyLog(ProcedureName, EventLogEntryType.Information, "File Archived", FileName, My.Settings.ArchPath & "\Out\" & BaseName)
                            Try
                                ' Reset to the plain name so the staging name is chosen on its
                                ' own, regardless of any stamp added for the archive copy.
                                BaseName = FInfo.Name
                                If File.Exists(My.Settings.StagingOut & "\" & FInfo.Name) Then
                                    TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                                    BaseName = FInfo.Name.Replace(FInfo.Extension, "") & TMStr & FInfo.Extension
                                End If
                                ' MoveTo removes the file from OutPath, so it is not staged twice.
                                ' If the move fails, the file stays in OutPath and is archived
                                ' again on the next run.
                                FInfo.MoveTo(My.Settings.StagingOut & "\" & BaseName)
                                MyLog(ProcedureName, EventLogEntryType.Information, "File Moved to StagingOut", FileName, My.Settings.StagingOut & "\" & BaseName)
                            Catch ex As Exception
                                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed to Move File to StagingOut - " & ex.Message, FileName, My.Settings.StagingOut & "\" & BaseName)
                            End Try
                        Else
                            'failed to archive outbound file
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Unable to Archive File", FileName, My.Settings.ArchPath & "\Out\" & BaseName)
                        End If
                    Else
                        MyLog(ProcedureName, EventLogEntryType.Information, "Lastwrite time on file was within 10 seconds, skipping", FInfo.Name)
                    End If
                Next
                StageOutboundFiles = True
            Else
                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "One or more of the Folders are not available...")
                If Not ValidateFolder(My.Settings.OutPath) Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Outbound File Path is not accessible", My.Settings.OutPath)
                End If
                If Not ValidateFolder(My.Settings.StagingOut) Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "StagingOut File Path is not accessible", My.Settings.StagingOut)
                End If
                If Not ValidateFolder(My.Settings.ArchPath & "\out") Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "ArchPath File Path is not accessible", My.Settings.ArchPath & "\Out")
                End If
                StageOutboundFiles = False
            End If
        Catch ex As Exception
            StageOutboundFiles = False
            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Inbound counterpart of StageOutboundFiles: each file in StagingIn is copied to ArchPath\in
    ''' and then moved to InPath, with a stamp added wherever the target name already exists. There
    ''' is no 10-second age check; in FTPRun this runs only after GetInboundFiles has finished
    ''' writing to StagingIn. The return value follows the same rules as the outbound side.
    ''' </summary>
    Private Function UnStagingInbound() As Boolean
        UnStagingInbound = False
        Dim ProcedureName As String = "UnStageInbound"
        MyLog(ProcedureName, EventLogEntryType.Information, "UnStaging Inbound Files for Transmit...")

        Try
            If ValidateFolder(My.Settings.InPath) And ValidateFolder(My.Settings.ArchPath & "\in") And ValidateFolder(My.Settings.StagingIn) Then
                Dim DInfo As New DirectoryInfo(My.Settings.StagingIn)
                Dim FInfo As FileInfo
                Dim TMStr As String
                Dim FileName As String
                Dim BaseName As String
                ' Uses the same file-type filter as the download, so with EDI FILES set only *.edi
                ' names are archived and moved.
                For Each FInfo In DInfo.GetFiles(IIf(My.Settings.FileType.ToUpper = "EDI FILES", "*.edi", "*.*"))
                    FileName = FInfo.Name
                    BaseName = FInfo.Name
                    If File.Exists(My.Settings.ArchPath & "\in\" & FInfo.Name) Then
                        TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                        BaseName = FInfo.Name.Replace(FInfo.Extension, "") & TMStr & FInfo.Extension
                    End If
                    ' A copy that throws goes to the outer Catch, leaving this file and any later
                    ' ones in StagingIn for the next run.
                    If FInfo.CopyTo(My.Settings.ArchPath & "\in\" & BaseName, False).Exists Then
                        MyLog(ProcedureName, EventLogEntryType.Information, "File Archived", FileName, My.Settings.ArchPath & "\in\" & BaseName)
                        Try
                            BaseName = FInfo.Name
                            If File.Exists(My.Settings.InPath & "\" & FInfo.Name) Then
                                TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                                BaseName = FInfo.Name.Replace(FInfo.Extension, "") & TMStr & FInfo.Extension
                            End If
                            FInfo.MoveTo(My.Settings.InPath & "\" & BaseName)
                            MyLog(ProcedureName, EventLogEntryType.Information, "File Moved to InPath", FileName, My.Settings.InPath & "\" & BaseName)
                        Catch ex As Exception
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed to Move File to InPath - " & ex.Message, FileName, My.Settings.InPath & "\" & BaseName)
                        End Try
                    Else
                        'failed to archive inbound file
                        MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Unable to Archive File", FileName, My.Settings.ArchPath & "\in\" & BaseName)
                    End If
                Next
                UnStagingInbound = True
            Else
                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "One or more of the Folders are not available...")
                If Not ValidateFolder(My.Settings.InPath) Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Inbound File Path is not accessible", My.Settings.InPath)
                End If
                If Not ValidateFolder(My.Settings.StagingIn) Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "StagingIn File Path is not accessible", My.Settings.StagingIn)
                End If
                If Not ValidateFolder(My.Settings.ArchPath & "\in") Then
                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "ArchPath File Path is not accessible", My.Settings.ArchPath & "\in")
                End If
                UnStagingInbound = False
            End If
        Catch ex As Exception
            UnStagingInbound = False
            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Replaced with a new instance on every connection attempt in Connected. The transfer methods
    ''' and FTPRun use whichever instance Connected left here, so Connected must run first.
    ''' </summary>
    Friend WithEvents FTPConnection1 As FTPConnection

    ''' <summary>
    ''' Setting Value above Maximum would throw, so the bar moves only while the reported byte count
    ''' fits the size set from the file being transferred. Every event is also logged.
    ''' </summary>
    Private Sub BytesTransferredHandler(sender As Object, e As BytesTransferredEventArgs)
        Try
            If ProgressBarTransfer.Maximum >= e.ByteCount Then
                ProgressBarTransfer.Value = e.ByteCount
                My.Application.DoEvents()
            End If
            Log("FTP-BytesTransferred", EventLogEntryType.Information, e.ByteCount.ToString & " of ")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any command beginning with PASS is logged with its argument masked, so the decrypted
    ''' password never reaches the log.
    ''' </summary>
    Private Sub CommandSentEventHandler(sender As Object, e As FTPMessageEventArgs)
        Try
            Dim CommandText As String = e.Message
            If CommandText IsNot Nothing AndAlso CommandText.ToUpper.StartsWith("PASS") Then
                CommandText = "PASS ********"
            End If
            Log("FTP Command Sent", EventLogEntryType.Information, CommandText)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ReplyReceivedeventHandler(sender As Object, e As FTPMessageEventArgs)
        Try
            Log("FTP Reply Received", EventLogEntryType.Information, e.Message)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Calls Close until the connection reports closed, then returns IsConnected, so a normal close
    ''' returns False. A swallowed exception also leaves the result False.
    ''' </summary>
    Private Function Disconnected() As Boolean
        Try
            While FTPConnection1.IsConnected
                FTPConnection1.Close()
            End While
            Disconnected = FTPConnection1.IsConnected
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Builds a fresh FTPConnection for each attempt, configures server, user name, decrypted
    ''' password and transfer mode from the settings, and calls Connect, with up to 4 attempts.
    ''' AllowedAttempts is decremented only when Connect throws. The result is IsConnected of the
    ''' last instance; on success the connection is reported through RecordServerConnection.
    ''' </summary>
    Private Function Connected() As Boolean
        Dim AllowedAttempts As Integer = 4
        Dim ProcedureName As String = "Connected"
        Connected = False
        Try
            ' Created before the loop so the While condition has an instance to test.
            FTPConnection1 = New FTPConnection
            Dim decrypt As Simple3Des = New Simple3Des(Key)
            While Not FTPConnection1.IsConnected And AllowedAttempts > 0
                ' AllowedAttempts is 4 only on the first pass, so the retry warning appears from
                ' the second attempt on.
                If AllowedAttempts < 4 Then  'don't log the first pass through
                    MyLog(ProcedureName, EventLogEntryType.Warning, "Retrying FTP Connection")
                End If
                ' Each attempt gets a new instance with its own three handlers, so nothing from a
                ' failed attempt carries over.
                FTPConnection1 = New FTPConnection
                AddHandler FTPConnection1.BytesTransferred, AddressOf BytesTransferredHandler
                AddHandler FTPConnection1.CommandSent, AddressOf CommandSentEventHandler
                AddHandler FTPConnection1.ReplyReceived, AddressOf ReplyReceivedeventHandler

                With FTPConnection1
                    ' A numeric HostURL selects a host by code. Codes 1 and 2 differ in the server
                    ' and in whether a suffix is added to the user name. Codes 3 and 4 log in as
                    ' the server address, a pipe, then the user name. Any other text is passed to
                    ' DecryptData, and the result is used as the address.
                    If IsNumeric(My.Settings.HostURL) Then
                        .ServerAddress = IIf(My.Settings.HostURL = 1, "ftp.edihub.example", "ftp-ca.edihub.example")
                        Select Case My.Settings.HostURL
                            Case 1
                                .ServerAddress = "ftp.edihub.example"
                                .UserName = My.Settings.FTPUsername
                            Case 2
                                .ServerAddress = "ftp-ca.edihub.example"
                                .UserName = My.Settings.FTPUsername & "@edihub.example"
                            Case 3
                                .ServerAddress = "stageftp.edihub.example"
                                ' ServerAddress was set on the line above, so the login name takes
                                ' the form server|user.
                                .UserName = .ServerAddress & "|" & My.Settings.FTPUsername
                            Case 4
                                .ServerAddress = "prodftp.edihub.example"
                                .UserName = .ServerAddress & "|" & My.Settings.FTPUsername
                        End Select
                    Else
                        ' The decrypted host is lower-cased before matching, and an unrecognised
                        ' host logs in with the plain user name.
                        .ServerAddress = decrypt.DecryptData(My.Settings.HostURL).ToLower
                        Select Case .ServerAddress
                            Case "ftp.edihub.example", "ftptest.edihub.example"
                                .UserName = My.Settings.FTPUsername
                            Case "ftp-ca.edihub.example"
                                .UserName = My.Settings.FTPUsername & "@edihub.example"
                            Case "stageftp.edihub.example", "prodftp.edihub.example"
                                .UserName = .ServerAddress & "|" & My.Settings.FTPUsername
                            Case Else
                                .UserName = My.Settings.FTPUsername
                        End Select
                    End If
                    .ServerPort = 21
                    ' The saved password is decrypted with the same Key as the host. AutoLogin
                    ' makes Connect also send the user name and password.
                    .Password = decrypt.DecryptData(My.Settings.FTPPassword)
                    .AccountInfo = String.Empty
                    .AutoLogin = True


                    'Retrieve the ConnectMode from the Server / Workstation Setting and Insert into the class via if statement.
                    Select Case My.Settings.FTPConnectMode
                        ' A setting of 1 selects active mode; any other value, including 0,
                        ' selects passive mode.
                        Case 1
                            .ConnectMode = FTPConnectMode.ACTIVE
                        Case Else
                            .ConnectMode = FTPConnectMode.PASV
                    End Select

                End With

                ' Both handlers only count down and log. The loop then tries again with a new
                ' instance until it connects or the attempts run out.
                Try
                    FTPConnection1.Connect()
                Catch fex As FTPException
                    AllowedAttempts -= 1
                    Log(ProcedureName, EventLogEntryType.Error, fex.Message)
                Catch ex As Exception
                    AllowedAttempts -= 1
                    Log(ProcedureName, EventLogEntryType.Error, ex.Message)
                End Try
            End While
            Connected = FTPConnection1.IsConnected 'Return Value
            If FTPConnection1.IsConnected Then
                MyLog(ProcedureName, EventLogEntryType.SuccessAudit, "FTP Connected Successfully")
                ' Reported only after the connection is up. RecordServerConnection swallows its
                ' own errors, so reporting cannot change the result.
                RecordServerConnection()
            Else
                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "FTP Failed to connect, maximum retry cound exceeded!")
            End If
        Catch ex As Exception
            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
            Connected = False
        End Try
    End Function

    ''' <summary>
    ''' Calls ClientConnected on FTPClients.Service1 with the FTP user name and the application's
    ''' product name and version. Every exception is swallowed, so a reporting failure never stops a
    ''' run.
    ''' </summary>
    Private Sub RecordServerConnection()
        Dim ConnectResult As Boolean
        Try
            Dim cComService As FTPClients.Service1 = New FTPClients.Service1
            cComService.ClientConnected(My.Settings.FTPUsername, Application.ProductName, Application.ProductVersion, ConnectResult, ConnectResult)
            cComService = Nothing
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Uploads each staged file from StagingOut to the host's upload folder, then deletes the local
    ''' copy. Each file goes up under a .tmp name not yet used on the host and is renamed to its
    ''' real extension only after the upload finishes. The final name therefore appears on the host
    ''' only for complete files. An FTP or other error during a file's upload ends the method with
    ''' False, leaving that file and the rest in StagingOut for the next run.
    ''' </summary>
    Private Function SendOutboundFiles() As Boolean
        SendOutboundFiles = False
        Dim CurentDirectory As String = String.Empty
        Dim ProcedureName As String = "SendOutboundFiles"
        Try
            Dim decrypt As Simple3Des = New Simple3Des(Key)

            FTPConnection1.TransferType = FTPTransferType.BINARY

            CurentDirectory = FTPConnection1.ServerDirectory

            ' The target folder is HostUploadPath with {FTPUSERNAME} replaced. For host codes 3
            ' and 4, and for decrypted hosts with the prefixes tested below, the placeholder is
            ' removed and the first character dropped. Otherwise it becomes the upper-cased user
            ' name. The folder is changed only when the current one differs, compared in upper
            ' case.
            If IsNumeric(My.Settings.HostURL) Then
                Select Case My.Settings.HostURL
                    Case 3, 4
                        ' For example, an upload path of {FTPUSERNAME}@OUT becomes @OUT once the
                        ' placeholder is removed, and OUT after Substring(1).
                        If CurentDirectory.ToUpper <> My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1) Then
                            MyLog(ProcedureName, EventLogEntryType.Information, "Changing Working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1))
                            If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1)) Then
                                SendOutboundFiles = False
                                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1))
                                'abort and go to next transmission
                                Exit Function
                            End If
                        End If
                    Case Else
                        ' Example: HostUploadPath /{FTPUSERNAME}/in with user abc gives /ABC/IN,
                        ' because the whole path is upper-cased before the replace.
                        If CurentDirectory.ToUpper <> My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper) Then
                            MyLog(ProcedureName, EventLogEntryType.Information, "Changing Working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper))
                            If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper)) Then
                                SendOutboundFiles = False
                                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper))
                                'abort and go to next transmission
                                Exit Function
                            End If
                        End If
                End Select
            Else
                If decrypt.DecryptData(My.Settings.HostURL).ToLower.StartsWith("stageftp.") Or decrypt.DecryptData(My.Settings.HostURL).ToLower.StartsWith("prodftp.") Then
                    'ignoring the username forces the first character to be the At symbol, remove it.
                    If CurentDirectory.ToUpper <> My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1) Then
                        MyLog(ProcedureName, EventLogEntryType.Information, "Changing Working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1))
                        If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1)) Then
                            SendOutboundFiles = False
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", "").Substring(1))
                            Exit Function
                            'abort and go to next transmission
                        End If
                    End If
                Else
                    If CurentDirectory.ToUpper <> My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper) Then
                        MyLog(ProcedureName, EventLogEntryType.Information, "Changing Working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper))
                        If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper)) Then
                            SendOutboundFiles = False
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostUploadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper))
                            Exit Function
                            'abort and go to next transmission
                        End If
                    End If
                End If
            End If

            Dim DInfo As New DirectoryInfo(My.Settings.StagingOut)
            ' FileCount only sizes ProgressBarOutbound; the upload loop lists the folder again.
            Dim FileCount As Long = DInfo.GetFiles(IIf(My.Settings.FileType.ToUpper = "EDI FILES", "*.edi", "*.*")).Length

            If FileCount > 0 Then
                ProgressBarOutbound.Visible = True
                ProgressBarOutbound.Maximum = FileCount
                ProgressBarOutbound.Minimum = 0
                ProgressBarOutbound.Value = 0
                My.Application.DoEvents()
            End If

            Dim FInfo As FileInfo
            Dim DestinationFile As String
            Dim SourceFile As String
            Dim TMStr As String
            'Upload Files
            DInfo = New DirectoryInfo(My.Settings.StagingOut)
            For Each FInfo In DInfo.GetFiles(IIf(My.Settings.FileType.ToUpper = "EDI FILES", "*.edi", "*.*"))
                'Once Process Has Begun, Display progressbarTransfer and reset values
                ProgressBarTransfer.Visible = True 'Change the visibility
                ' The file length becomes Maximum so that BytesTransferredHandler can move the bar
                ' within range.
                ProgressBarTransfer.Maximum = FInfo.Length
                ProgressBarTransfer.Minimum = 0
                ProgressBarTransfer.Value = 0
                My.Application.DoEvents()

                'Gets the Name from the File and appends it to the the .tmp
                SourceFile = FInfo.Name
                DestinationFile = String.Empty
                ' order.edi becomes order.tmp, and a name with no extension such as order also
                ' becomes order.tmp.
                If FInfo.Extension.Length > 0 Then
                    DestinationFile = FInfo.Name.Replace(FInfo.Extension, ".tmp")
                Else
                    DestinationFile = FInfo.Name & ".tmp"
                End If
                ' While the temp name is already taken on the host, a stamp is inserted before
                ' .tmp, as in order<stamp>.tmp. The loop repeats until an unused name is found.
                While FTPConnection1.Exists(DestinationFile)
                    'file exists rename and try again
                    TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                    If FInfo.Extension.Length > 0 Then
                        DestinationFile = FInfo.Name.Replace(FInfo.Extension, "") & TMStr & ".tmp"
                    Else
                        DestinationFile = FInfo.Name & TMStr & ".tmp"
                    End If
                End While
                'If File do not know exists Upload it.
                MyLog(ProcedureName, EventLogEntryType.Information, "Uploading ", FInfo.FullName, DestinationFile)

                Try 'this line stops the software from getting stuck in a loop after the application is forced to close ftp
                    FTPConnection1.UploadFile(FInfo.FullName, DestinationFile)
                    ' Counted right after the upload and before the rename, so the outbound bar
                    ' counts uploaded files even when the rename then fails.
                    ProgressBarOutbound.Value += 1
                    My.Application.DoEvents()
                    MyLog(ProcedureName, EventLogEntryType.SuccessAudit, "Successfully Uploaded file", FInfo.FullName, DestinationFile)

                    MyLog(ProcedureName, EventLogEntryType.Information, "Renaming file", DestinationFile, DestinationFile.Replace(".tmp", FInfo.Extension))
                    ' After a failed rename the staged copy is kept, so the next run sends it again.
                    If FTPConnection1.RenameFile(DestinationFile, DestinationFile.Replace(".tmp", FInfo.Extension)) Then
                        MyLog(ProcedureName, EventLogEntryType.SuccessAudit, "Successfully Renamed File", DestinationFile, DestinationFile.Replace(".tmp", FInfo.Extension))
                    Else
                        MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Unable to rename File", DestinationFile, DestinationFile.Replace(".tmp", FInfo.Extension))
                        Continue For
                    End If
                    Try
                        ' The staged file is deleted only after a successful rename. A failed
                        ' delete is only logged, and the file stays in StagingOut to be uploaded
                        ' again on the next run.
                        FInfo.Delete()
                    Catch ex As Exception
                        MyLog(ProcedureName, EventLogEntryType.Error, ex.Message, FInfo.FullName)
                        MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed to Delete", FInfo.FullName)
                    End Try
                Catch fex As FTPException
                    MyLog(ProcedureName, EventLogEntryType.Error, fex.Message, FInfo.FullName, DestinationFile)
                    ' An FTPException ends the whole batch, and the function keeps the False set
                    ' at its start.
                    Exit Function
                Catch ex As Exception
                    MyLog(ProcedureName, EventLogEntryType.Error, ex.Message, FInfo.FullName, DestinationFile)
                    Exit Function
                End Try


            Next
            SendOutboundFiles = True
        Catch ex As Exception
            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
            SendOutboundFiles = False
        End Try
    End Function

    ''' <summary>
    ''' Switches to the host download folder, lists it, and downloads each eligible file into
    ''' StagingIn, then deletes it on the host. A file is kept only if it exists in StagingIn after
    ''' the download and was deleted from the host. Per-file download errors are logged and the loop
    ''' moves on. A failed directory change or listing returns False, and FTPRun then skips
    ''' UnStagingInbound.
    ''' </summary>
    Private Function GetInboundFiles() As Boolean
        Dim CurentDirectory As String = String.Empty
        Dim ProcedureName As String = "GetInboundFiles"
        Try
            Dim decrypt As Simple3Des = New Simple3Des(Key)

            FTPConnection1.TransferType = FTPTransferType.BINARY

            CurentDirectory = FTPConnection1.ServerDirectory

            'Tests the Address it is connected to and then makes sure it is directed at the correct directory
            If IsNumeric(My.Settings.HostURL) Then
                ' Only codes 2, 3 and 4 have a Case here; for any other code the session stays in
                ' the folder it started in after login.
                Select Case My.Settings.HostURL
                    Case 3, 4
                        'prod and stage ignore the username
                        If CurentDirectory.ToUpper <> My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", "") Then
                            MyLog(ProcedureName, EventLogEntryType.Information, "Changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", ""))
                            If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", "")) Then
                                GetInboundFiles = False
                                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", ""))
                                Exit Function
                                'abort and go to next transmission
                            End If
                        End If
                    Case 2
                        ' The comparison uses the upper-cased user name, while the directory
                        ' change uses the name as saved.
                        If CurentDirectory.ToUpper <> My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper) Then
                            MyLog(ProcedureName, EventLogEntryType.Information, "Changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername))
                            If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername)) Then
                                GetInboundFiles = False
                                MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername))
                                Exit Function
                                'abort and go to next transmission
                            End If
                        End If
                End Select
            Else
                Dim HostName As String = decrypt.DecryptData(My.Settings.HostURL).ToLower
                ' Decrypted hosts are matched by prefix for the first branch and by exact name for
                ' the second. Any other host stays in its login folder.
                If HostName.StartsWith("stageftp.") Or HostName.StartsWith("prodftp.") Then
                    'the prod and stage hosts ignore the username
                    If CurentDirectory.ToUpper <> My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", "") Then
                        MyLog(ProcedureName, EventLogEntryType.Information, "Changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", ""))
                        If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", "")) Then
                            GetInboundFiles = False
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", ""))
                            Exit Function
                            'abort and go to next transmission
                        End If
                    End If
                ElseIf HostName.ToLower.Trim = "ftp-ca.edihub.example" Then
                    If CurentDirectory.ToUpper <> My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername.ToUpper) Then
                        MyLog(ProcedureName, EventLogEntryType.Information, "Changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername))
                        If Not FTPConnection1.ChangeWorkingDirectory(My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername)) Then
                            GetInboundFiles = False
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Failed changing working directory on Host", CurentDirectory, My.Settings.HostDownloadPath.ToUpper.Replace("{FTPUSERNAME}", My.Settings.FTPUsername))
                            Exit Function
                            'abort and go to next transmission
                        End If
                    End If
                End If
            End If

            Dim ftpFiles As FTPFile()
            Dim ftpFile As FTPFile
            Try
                ' Lists every entry with *.*, including folders; the filtering happens per entry
                ' below.
                ftpFiles = FTPConnection1.GetFileInfos("*.*")
                MyLog(ProcedureName, EventLogEntryType.Information, "Found " & ftpFiles.Length.ToString & " files for download ")
                If ftpFiles.Length > 0 Then
                    ProgressBarInbound.Visible = True
                    ProgressBarInbound.Value = 0
                    ProgressBarInbound.Maximum = ftpFiles.Length
                    My.Application.DoEvents()
                End If

                'Download Files
                Dim SourceFile As String
                Dim DestinationFile As String
                Dim TmpFileExt As String
                Dim TMStr As String
                For Each ftpFile In ftpFiles
                    ' Folders, names ending in .TMP, names that would resolve outside StagingIn
                    ' and, in EDI FILES mode, names not ending in .EDI are all skipped. With any
                    ' other FileType every remaining file downloads. Skipped entries still advance
                    ' ProgressBarInbound so the bar reaches its Maximum.
                    If ftpFile.Dir Then
                        ProgressBarInbound.Value += 1
                        My.Application.DoEvents()
                    ElseIf ftpFile.Name.ToUpper.EndsWith(".TMP") Then
                        ProgressBarInbound.Value += 1
                        My.Application.DoEvents()
                    ElseIf Not IsInsideFolder(My.Settings.StagingIn, ftpFile.Name) Then
                        ' Rejects host-supplied names that would leave StagingIn once joined to
                        ' it, such as ..\other.edi.
                        MyLog(ProcedureName, EventLogEntryType.Warning, "File name does not resolve inside StagingIn, skipping", ftpFile.Name)
                        ProgressBarInbound.Value += 1
                        My.Application.DoEvents()
                    ElseIf My.Settings.FileType.ToUpper <> "EDI FILES" Or (My.Settings.FileType.ToUpper = "EDI FILES" And ftpFile.Name.ToUpper.EndsWith(".EDI")) Then
                        'Display transfer Progress bar with new values
                        ProgressBarTransfer.Visible = True 'Change the visibility
                        ' Sized from the host's reported file size so BytesTransferredHandler
                        ' stays within range.
                        ProgressBarTransfer.Maximum = ftpFile.Size
                        ProgressBarTransfer.Value = 0
                        My.Application.DoEvents()

                        SourceFile = ftpFile.Name
                        DestinationFile = ftpFile.Name
                        TmpFileExt = String.Empty
                        ' TmpFileExt is everything from the last dot, so data.edi gives .edi. A
                        ' dot at position 0, as in .profile, is not taken as an extension, and a
                        ' name without a dot gets none.
                        If ftpFile.Name.LastIndexOf(".") > 0 Then
                            TmpFileExt = ftpFile.Name.Substring(ftpFile.Name.LastIndexOf("."), ftpFile.Name.Length - ftpFile.Name.LastIndexOf("."))
                        End If

                        ' A name already present in StagingIn gets a stamp before its extension,
                        ' for example data.edi becomes data<stamp>.edi. This repeats until the
                        ' name is unused, so a pending file is never overwritten.
                        While File.Exists(My.Settings.StagingIn & "\" & DestinationFile)
                            TMStr = Now.Month.ToString("00") & Now.Day.ToString("00") & Now.Year.ToString("0000") & Now.Hour.ToString("00") & Now.Minute.ToString("00") & Now.Second.ToString("00") & Now.Millisecond.ToString("000") & Now.Ticks.ToString("0000")
                            If ftpFile.Name.LastIndexOf(".") > 0 Then
                                DestinationFile = ftpFile.Name.Substring(0, ftpFile.Name.LastIndexOf(".")) & TMStr & TmpFileExt
                            Else
                                DestinationFile = ftpFile.Name & TMStr & TmpFileExt
                            End If
                        End While
                        MyLog(ProcedureName, EventLogEntryType.Information, "Downloading " & ftpFile.Name, ftpFile.Name, DestinationFile)
                        Try
                            ' The first argument is the local path and the second the host name. A
                            ' failure is only logged; the File.Exists check below decides what
                            ' happens next.
                            FTPConnection1.DownloadFile(My.Settings.StagingIn & "\" & DestinationFile, SourceFile)
                        Catch fex As FTPException
                            MyLog(ProcedureName, EventLogEntryType.Error, fex.Message, ftpFile.Name, DestinationFile)
                        Catch ex As Exception
                            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message, ftpFile.Name, DestinationFile)
                        End Try
                        If File.Exists(My.Settings.StagingIn & "\" & DestinationFile) Then
                            MyLog(ProcedureName, EventLogEntryType.SuccessAudit, "Successfully downloaded file.", ftpFile.Name, DestinationFile)
                            Try
                                'delete file from host
                                MyLog(ProcedureName, EventLogEntryType.Information, "Deleting File from Host", ftpFile.Name)
                                ' Deleting the file on the host stops it from being listed and
                                ' downloaded again on the next run.
                                If FTPConnection1.DeleteFile(ftpFile.Name) Then
                                    MyLog(ProcedureName, EventLogEntryType.SuccessAudit, "Successfully Deleted File on Host", ftpFile.Name)
                                Else
                                    MyLog(ProcedureName, EventLogEntryType.FailureAudit, "Unable to delete File from Host", ftpFile.Name)
                                    Try
                                        ' Without this the file would sit in staging while still
                                        ' listed on the host, and the next run would bring a
                                        ' second copy.
                                        File.Delete(My.Settings.StagingIn & "\" & DestinationFile)
                                    Catch ex As Exception
                                        MyLog(ProcedureName, EventLogEntryType.Error, ex.Message, , DestinationFile)
                                    End Try
                                    MyLog(ProcedureName, EventLogEntryType.Warning, "To prevent duplicate downloads, the downloaded file has been removed from staging", DestinationFile)
                                End If
                            Catch ex As Exception
                                MyLog(ProcedureName, EventLogEntryType.Error, ex.Message, ftpFile.Name, DestinationFile)
                            End Try
                        Else
                            MyLog(ProcedureName, EventLogEntryType.FailureAudit, "File not downloaded.", ftpFile.Name, DestinationFile)
                        End If
                        ProgressBarInbound.Value += 1
                        My.Application.DoEvents()
                    Else
                        ProgressBarInbound.Value += 1
                        My.Application.DoEvents()
                    End If
                Next
            Catch ex As Exception
                MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
                GetInboundFiles = False
                Exit Function
            End Try

            ' Reached once every entry has been processed without the listing or the loop
            ' throwing. Individual failed downloads still allow True.
            GetInboundFiles = True
        Catch ex As Exception
            MyLog(ProcedureName, EventLogEntryType.Error, ex.Message)
            GetInboundFiles = False
        End Try
    End Function

    ''' <summary>
    ''' Resolves Folder plus FileName to an absolute path and accepts it only if it lies strictly
    ''' below Folder, comparing case-insensitively. Examples with Folder C:\Stage: a.edi gives
    ''' C:\Stage\a.edi, True; ..\a.edi gives C:\a.edi, False. An empty name resolves to C:\Stage\
    ''' itself, which is not longer than the base, so False. Any exception from GetFullPath returns
    ''' False.
    ''' </summary>
    Private Function IsInsideFolder(ByVal Folder As String, ByVal FileName As String) As Boolean
        Try
            ' Trimming and then appending one separator leaves exactly one at the end, so
            ' C:\Stage\ and C:\Stage both become C:\Stage\. A sibling folder such as C:\Stage2
            ' then fails the StartsWith test.
            Dim BasePath As String = Path.GetFullPath(Folder & "\").TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
            Dim FullPath As String = Path.GetFullPath(Folder & "\" & FileName)
            Return FullPath.Length > BasePath.Length AndAlso FullPath.StartsWith(BasePath, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

#End Region

#Region "Logging"
    ''' <summary>
    ''' Shows the procedure and entry type in lblStatus1 and the message plus source file in
    ''' lblStatus2, then calls DoEvents so the labels repaint during long transfers. All five values
    ''' then go to Log. A type missing from the Select leaves the type text empty.
    ''' </summary>
    Private Sub MyLog(ByVal Procedure As String, ByVal Type As EventLogEntryType, ByVal Msg As String, Optional ByVal SrcFile As String = "", Optional ByVal DstFile As String = "")
        Dim EventDefinition As String = String.Empty
        Select Case Type
            Case EventLogEntryType.Information : EventDefinition = "Information"
            Case EventLogEntryType.Error : EventDefinition = "Error"
            Case EventLogEntryType.FailureAudit : EventDefinition = "FailureAudit"
            Case EventLogEntryType.SuccessAudit : EventDefinition = "SuccessAudit"
            Case EventLogEntryType.Warning : EventDefinition = "Warning"
        End Select
        lblStatus1.Text = Procedure & "-" & EventDefinition
        lblStatus2.Text = Msg & " " & SrcFile
        My.Application.DoEvents()

        Log(Procedure, Type, Msg, SrcFile, DstFile)
    End Sub
#End Region

    ''' <summary>
    ''' While UseHTTP is set the click has no effect; otherwise it starts an FTP run unless one is
    ''' already in progress.
    ''' </summary>
    Private Sub btnRunNow_Click(sender As Object, e As EventArgs) Handles btnRunNow.Click
        If InProcess Then
            'ignoring user request, we are running'
        Else
            If My.Settings.UseHTTP Then
            Else
                FTPRun()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles inbound first: the download pass, then archiving and the move to InPath, which
    ''' happens only if the download pass returned True. Outbound follows only while still
    ''' connected: archiving and staging from OutPath, then the upload, and then the disconnect.
    ''' Hiding the bars and reloading the lists happen whether or not the connection succeeded. An
    ''' exception skips them but still reaches the LastFTPRun and InProcess lines.
    ''' </summary>
    Private Sub FTPRun()
        InProcess = True
        Try
            If Connected() Then
                If My.Settings.DoInbound Then
                    If GetInboundFiles() Then
                        MyLog("FTP Run", EventLogEntryType.SuccessAudit, "Completed Download of Files")
                        If UnStagingInbound() Then
                            MyLog("FTP Run", EventLogEntryType.SuccessAudit, "Completed Move of downloaded files from Staging In", My.Settings.StagingIn, My.Settings.InPath)
                        Else
                            MyLog("FTP Run", EventLogEntryType.FailureAudit, "Failed to move downloaded files from Staging In", My.Settings.StagingIn, My.Settings.InPath)
                        End If
                    End If
                End If
                ' The connection state is checked again after the inbound pass, because outbound
                ' work needs a live session.
                If FTPConnection1.IsConnected Then
                    If StageOutboundFiles() Then
                        MyLog("FTP Run", EventLogEntryType.SuccessAudit, "Completed move of file to Staging Out", My.Settings.OutPath, My.Settings.StagingOut)
                        If SendOutboundFiles() Then
                            MyLog("FTP Run", EventLogEntryType.SuccessAudit, "Completed Upload of Files")
                        Else
                            MyLog("FTP Run", EventLogEntryType.FailureAudit, "Failed upload of Files")
                        End If
                    Else
                        MyLog("FTP Run", EventLogEntryType.FailureAudit, "Failed move of files to Staging Out", My.Settings.OutPath, My.Settings.StagingOut)
                    End If
                End If
                If FTPConnection1.IsConnected Then Disconnected()
            End If
            ' The bars are hidden here so they do not keep showing old values until the next run
            ' sets them again.
            ProgressBarTransfer.Visible = False
            ProgressBarInbound.Visible = False
            ProgressBarOutbound.Visible = False
            lblStatus1.Text = ""
            lblStatus2.Text = ""

            ' The lists are reloaded at once rather than on the next refresh tick, so moved files
            ' show up immediately.
            GetFileList(My.Settings.OutPath, ListViewOutPath)
            GetFileList(My.Settings.StagingOut, ListViewStagingOut)
            GetFileList(My.Settings.InPath, ListViewInPath)
            GetFileList(My.Settings.StagingIn, ListViewStagingIN)
        Catch ex As Exception
            MyLog("FTP Run", EventLogEntryType.Error, ex.Message)
        End Try
        ' Set after the run, so TimerAutoFTP measures the next interval from the end of this one.
        ' A failed connection also counts as a run.
        LastFTPRun = Now
        InProcess = False

        ' With RunOnce set, the process ends right after this run.
        If RunOnce Then End
    End Sub

    Private Sub UploadLogFileToRenvetecToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UploadLogFileToRenvetecToolStripMenuItem.Click
        If InProcess Then
            'menu option is not available
        Else
            ' Marked in progress while the dialog is open, so the auto timer and Run Now do not
            ' start a transfer meanwhile.
            InProcess = True
            Dim frmLogUpload As New frmLogFileUpload
            frmLogUpload.ShowDialog(Me)
            frmLogUpload = Nothing
            InProcess = False
        End If
    End Sub

    Private Sub lblStatus2_Click(sender As Object, e As EventArgs) Handles lblStatus2.Click

    End Sub

    Private Sub DisableRunOnceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisableRunOnceToolStripMenuItem.Click
        ' Flips RunOnce and the menu text, which always names the action the next click will
        ' perform.
        If RunOnce Then
            RunOnce = False
            DisableRunOnceToolStripMenuItem.Text = "Enable Run Once"
            My.Application.DoEvents()
        Else
            RunOnce = True
            DisableRunOnceToolStripMenuItem.Text = "Disable Run Once"
            My.Application.DoEvents()
        End If
    End Sub
End Class

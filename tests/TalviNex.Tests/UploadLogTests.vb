Imports TalviNex

' Tools > Upload Log File to Renvetec, through the web service stand-in.
<Collection("Servers")>
Public Class UploadLogTests
    ''' <summary>
    ''' Fixture handed in by xUnit; the first test reads the service's posted folder from it.
    ''' </summary>
    Private ReadOnly Servers As Servers

    Public Sub New(servers As Servers)
        Me.Servers = servers
    End Sub

    ''' <summary>
    ''' Opens the dialog from the Tools menu, presses Upload and gives back what the dialog showed.
    ''' </summary>
    Private Shared Function Upload(main As frmMain) As String()
        Dim shown As String() = Nothing
        ' The condition after the click is a non-empty reply with Upload enabled again, and only
        ' then are the three labels read and Close pressed.
        Ui.WhenOpen(Of frmLogFileUpload)(Sub(f)
                                             f.btnUpload.PerformClick()
                                             Ui.WaitFor(Function() f.lblReply.Text <> "" AndAlso f.btnUpload.Enabled, 15)
                                             shown = {f.lblLogFile.Text, f.lblLogSize.Text, f.lblReply.Text}
                                             f.btnClose.PerformClick()
                                         End Sub)
        ' The menu click opens the dialog the callback above handles; shown stays Nothing if that
        ' dialog never opens.
        main.UploadLogFileToRenvetecToolStripMenuItem.PerformClick()
        Return shown
    End Function

    <Fact>
    Public Sub UploadSendsTheLogFileAndShowsTheReply()
        Dim user As New User(Servers)
        Dim posted As String = Path.Combine(Servers.ServiceData, "posted")
        ' Files posted earlier are noted, so Except leaves exactly the one this upload created,
        ' and Single fails on none or several.
        Dim before As String() = If(Directory.Exists(posted), Directory.GetFiles(posted), {})
        Ui.Run(Sub()
                   Using main As New frmMain
                       main.Show()
                       ' The log is read before the upload, so the posted copy must equal the log
                       ' as it stood then.
                       Dim logText As String = File.ReadAllText(LogFile)
                       Dim shown As String() = Upload(main)
                       Dim sent As String = Directory.GetFiles(posted).Except(before).Single()
                       Assert.Equal(logText, File.ReadAllText(sent))
                       Assert.Equal(LogFile, shown(0))
                       ' The size is shown with group separators ("N0"), e.g. 12345 bytes as
                       ' "12,345" in en-US.
                       Assert.Contains(New FileInfo(LogFile).Length.ToString("N0"), shown(1))
                       Assert.Equal("Upload complete: " & Path.GetFileName(sent), shown(2))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub WithTheServiceUnreachableTheErrorShowsAndNoRunStartsMeanwhile()
        Dim user As New User(Servers)
        Global.TalviNex.My.MySettings.Default.ConnectFrequency = 1
        Dim address As String = Global.TalviNex.My.MySettings.Default.TalviNex_RenvetecDataLink_DataLink
        ' Port 1 on localhost is expected to have nothing listening; Finally puts the address back
        ' so later tests reach the service again.
        Global.TalviNex.My.MySettings.Default("TalviNex_RenvetecDataLink_DataLink") = "http://localhost:1/RenvetecDataLink/DataLink.asmx"
        Try
            Ui.Run(Sub()
                       Using main As New frmMain
                           main.Show()
                           ' An auto run is due, but none starts while the dialog is open.
                           RunTests.LastRunAgo(main, 1)
                           Dim shown As String() = Upload(main)
                           ' An unreachable service must show non-empty error text instead of the
                           ' success message.
                           Assert.DoesNotContain("Upload complete", shown(2))
                           Assert.NotEqual("", shown(2))
                       End Using
                   End Sub)
            ' Though LastRunAgo made a run due, no auto run may launch while the dialog was open.
            Assert.DoesNotContain("Launching AutoFTP", user.NewLog())
        Finally
            Global.TalviNex.My.MySettings.Default("TalviNex_RenvetecDataLink_DataLink") = address
        End Try
    End Sub
End Class

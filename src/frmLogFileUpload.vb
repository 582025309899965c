Imports System.IO

Public Class frmLogFileUpload
    Private WithEvents DataLink1 As RenvetecDataLink.DataLink

    Private Sub frmLogFileUpload_Load(sender As Object, e As EventArgs) Handles Me.Load
        lblLogFile.Text = LogFile
        ' The "N0" format groups thousands and shows no decimals, so 12345 bytes reads "12,345
        ' bytes" under an English culture.
        lblLogSize.Text = New FileInfo(LogFile).Length.ToString("N0") & " bytes"
    End Sub

    Private Sub btnUpload_Click(sender As Object, e As EventArgs) Handles btnUpload.Click
        ' Enabled again by DataLink1_PostDataCompleted when the service replies.
        btnUpload.Enabled = False
        ' Assigning the WithEvents field hooks DataLink1_PostDataCompleted to this new instance. A
        ' new instance is made on every click.
        DataLink1 = New RenvetecDataLink.DataLink
        ' The whole log is read into one string and sent in a single asynchronous call, with the
        ' FTP user name from settings.
        DataLink1.PostDataAsync(My.Settings.FTPUsername, File.ReadAllText(LogFile))
    End Sub

    Private Sub DataLink1_PostDataCompleted(sender As Object, e As RenvetecDataLink.PostDataCompletedEventArgs) Handles DataLink1.PostDataCompleted
        ' e.Result throws when e.Error is set, so it is read only on success.
        If e.Error Is Nothing Then
            lblReply.Text = "Upload complete: " & e.Result
        Else
            lblReply.Text = e.Error.Message
        End If
        ' Runs after both success and failure, so another upload can always be tried.
        btnUpload.Enabled = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class

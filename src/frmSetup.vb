Public Class frmSetup

    Private Sub frmSetup_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim crypt As New Simple3Des(Key)
        txtFTPUsername.Text = My.Settings.FTPUsername
        ' DecryptData throws on "", so an empty password stays empty.
        If My.Settings.FTPPassword.Length > 0 Then
            txtFTPPassword.Text = crypt.DecryptData(My.Settings.FTPPassword)
        End If
        ' A plain number is one of the fixed hosts used by frmMain.Connected; anything else is an
        ' encrypted host name.
        If IsNumeric(My.Settings.HostURL) Then
            Select Case My.Settings.HostURL
                Case 1
                    cboHostURL.Text = "ftp.edihub.example"
                Case 2
                    cboHostURL.Text = "ftp-ca.edihub.example"
                Case 3
                    cboHostURL.Text = "stageftp.edihub.example"
                Case 4
                    cboHostURL.Text = "prodftp.edihub.example"
            End Select
        ElseIf My.Settings.HostURL.Length > 0 Then
            cboHostURL.Text = crypt.DecryptData(My.Settings.HostURL)
        End If
        ' frmMain treats any value other than 1 as passive.
        cboFTPConnectMode.SelectedIndex = IIf(My.Settings.FTPConnectMode = 1, 1, 0)
        txtHostUploadPath.Text = My.Settings.HostUploadPath
        txtHostDownloadPath.Text = My.Settings.HostDownloadPath
        txtOutPath.Text = My.Settings.OutPath
        txtStagingOut.Text = My.Settings.StagingOut
        txtInPath.Text = My.Settings.InPath
        txtStagingIn.Text = My.Settings.StagingIn
        txtArchPath.Text = My.Settings.ArchPath
        cboFileType.SelectedIndex = cboFileType.FindStringExact(My.Settings.FileType)
        nudConnectFrequency.Value = My.Settings.ConnectFrequency
        nudFileRefreshRate.Value = My.Settings.FileRefreshRate
        chkDoInbound.Checked = My.Settings.DoInbound
        chkRunOnce.Checked = My.Settings.RunOnce
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim crypt As New Simple3Des(Key)
        My.Settings.FTPUsername = txtFTPUsername.Text
        My.Settings.FTPPassword = crypt.EncryptData(txtFTPPassword.Text)
        My.Settings.HostURL = crypt.EncryptData(cboHostURL.Text)
        My.Settings.FTPConnectMode = cboFTPConnectMode.SelectedIndex
        My.Settings.HostUploadPath = txtHostUploadPath.Text
        My.Settings.HostDownloadPath = txtHostDownloadPath.Text
        My.Settings.OutPath = txtOutPath.Text
        My.Settings.StagingOut = txtStagingOut.Text
        My.Settings.InPath = txtInPath.Text
        My.Settings.StagingIn = txtStagingIn.Text
        My.Settings.ArchPath = txtArchPath.Text
        My.Settings.FileType = cboFileType.Text
        ' Mono's NumericUpDown can keep its old Value after a number is typed, so the number shown is
        ' stored, kept within the box's Minimum and Maximum as the control does.
        My.Settings.ConnectFrequency = CInt(Math.Min(Math.Max(Val(nudConnectFrequency.Text), nudConnectFrequency.Minimum), nudConnectFrequency.Maximum))
        My.Settings.FileRefreshRate = CInt(Math.Min(Math.Max(Val(nudFileRefreshRate.Text), nudFileRefreshRate.Minimum), nudFileRefreshRate.Maximum))
        My.Settings.DoInbound = chkDoInbound.Checked
        My.Settings.RunOnce = chkRunOnce.Checked
        My.Settings.Save()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblFTPUsername = New System.Windows.Forms.Label()
        Me.txtFTPUsername = New System.Windows.Forms.TextBox()
        Me.lblFTPPassword = New System.Windows.Forms.Label()
        Me.txtFTPPassword = New System.Windows.Forms.TextBox()
        Me.lblHostURL = New System.Windows.Forms.Label()
        Me.cboHostURL = New System.Windows.Forms.ComboBox()
        Me.lblFTPConnectMode = New System.Windows.Forms.Label()
        Me.cboFTPConnectMode = New System.Windows.Forms.ComboBox()
        Me.lblHostUploadPath = New System.Windows.Forms.Label()
        Me.txtHostUploadPath = New System.Windows.Forms.TextBox()
        Me.lblHostDownloadPath = New System.Windows.Forms.Label()
        Me.txtHostDownloadPath = New System.Windows.Forms.TextBox()
        Me.lblOutPath = New System.Windows.Forms.Label()
        Me.txtOutPath = New System.Windows.Forms.TextBox()
        Me.lblStagingOut = New System.Windows.Forms.Label()
        Me.txtStagingOut = New System.Windows.Forms.TextBox()
        Me.lblInPath = New System.Windows.Forms.Label()
        Me.txtInPath = New System.Windows.Forms.TextBox()
        Me.lblStagingIn = New System.Windows.Forms.Label()
        Me.txtStagingIn = New System.Windows.Forms.TextBox()
        Me.lblArchPath = New System.Windows.Forms.Label()
        Me.txtArchPath = New System.Windows.Forms.TextBox()
        Me.lblFileType = New System.Windows.Forms.Label()
        Me.cboFileType = New System.Windows.Forms.ComboBox()
        Me.lblConnectFrequency = New System.Windows.Forms.Label()
        Me.nudConnectFrequency = New System.Windows.Forms.NumericUpDown()
        Me.lblFileRefreshRate = New System.Windows.Forms.Label()
        Me.nudFileRefreshRate = New System.Windows.Forms.NumericUpDown()
        Me.chkDoInbound = New System.Windows.Forms.CheckBox()
        Me.chkRunOnce = New System.Windows.Forms.CheckBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.nudConnectFrequency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFileRefreshRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblFTPUsername
        '
        Me.lblFTPUsername.AutoSize = True
        Me.lblFTPUsername.Location = New System.Drawing.Point(12, 15)
        Me.lblFTPUsername.Name = "lblFTPUsername"
        Me.lblFTPUsername.Size = New System.Drawing.Size(80, 13)
        Me.lblFTPUsername.TabIndex = 0
        Me.lblFTPUsername.Text = "FTP Username:"
        '
        'txtFTPUsername
        '
        Me.txtFTPUsername.Location = New System.Drawing.Point(170, 12)
        Me.txtFTPUsername.Name = "txtFTPUsername"
        Me.txtFTPUsername.Size = New System.Drawing.Size(280, 20)
        Me.txtFTPUsername.TabIndex = 1
        '
        'lblFTPPassword
        '
        Me.lblFTPPassword.AutoSize = True
        Me.lblFTPPassword.Location = New System.Drawing.Point(12, 42)
        Me.lblFTPPassword.Name = "lblFTPPassword"
        Me.lblFTPPassword.Size = New System.Drawing.Size(78, 13)
        Me.lblFTPPassword.TabIndex = 2
        Me.lblFTPPassword.Text = "FTP Password:"
        '
        'txtFTPPassword
        '
        Me.txtFTPPassword.Location = New System.Drawing.Point(170, 39)
        Me.txtFTPPassword.Name = "txtFTPPassword"
        Me.txtFTPPassword.Size = New System.Drawing.Size(280, 20)
        Me.txtFTPPassword.TabIndex = 3
        Me.txtFTPPassword.UseSystemPasswordChar = True
        '
        'lblHostURL
        '
        Me.lblHostURL.AutoSize = True
        Me.lblHostURL.Location = New System.Drawing.Point(12, 69)
        Me.lblHostURL.Name = "lblHostURL"
        Me.lblHostURL.Size = New System.Drawing.Size(52, 13)
        Me.lblHostURL.TabIndex = 4
        Me.lblHostURL.Text = "FTP Host:"
        '
        'cboHostURL
        '
        Me.cboHostURL.FormattingEnabled = True
        Me.cboHostURL.Items.AddRange(New Object() {"ftp.edihub.example", "ftp-ca.edihub.example", "ftptest.edihub.example", "stageftp.edihub.example", "prodftp.edihub.example"})
        Me.cboHostURL.Location = New System.Drawing.Point(170, 66)
        Me.cboHostURL.Name = "cboHostURL"
        Me.cboHostURL.Size = New System.Drawing.Size(280, 21)
        Me.cboHostURL.TabIndex = 5
        '
        'lblFTPConnectMode
        '
        Me.lblFTPConnectMode.AutoSize = True
        Me.lblFTPConnectMode.Location = New System.Drawing.Point(12, 96)
        Me.lblFTPConnectMode.Name = "lblFTPConnectMode"
        Me.lblFTPConnectMode.Size = New System.Drawing.Size(77, 13)
        Me.lblFTPConnectMode.TabIndex = 6
        Me.lblFTPConnectMode.Text = "Connect Mode:"
        '
        'cboFTPConnectMode
        '
        Me.cboFTPConnectMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFTPConnectMode.FormattingEnabled = True
        Me.cboFTPConnectMode.Items.AddRange(New Object() {"Passive", "Active"})
        Me.cboFTPConnectMode.Location = New System.Drawing.Point(170, 93)
        Me.cboFTPConnectMode.Name = "cboFTPConnectMode"
        Me.cboFTPConnectMode.Size = New System.Drawing.Size(120, 21)
        Me.cboFTPConnectMode.TabIndex = 7
        '
        'lblHostUploadPath
        '
        Me.lblHostUploadPath.AutoSize = True
        Me.lblHostUploadPath.Location = New System.Drawing.Point(12, 123)
        Me.lblHostUploadPath.Name = "lblHostUploadPath"
        Me.lblHostUploadPath.Size = New System.Drawing.Size(94, 13)
        Me.lblHostUploadPath.TabIndex = 8
        Me.lblHostUploadPath.Text = "Host Upload Path:"
        '
        'txtHostUploadPath
        '
        Me.txtHostUploadPath.Location = New System.Drawing.Point(170, 120)
        Me.txtHostUploadPath.Name = "txtHostUploadPath"
        Me.txtHostUploadPath.Size = New System.Drawing.Size(280, 20)
        Me.txtHostUploadPath.TabIndex = 9
        '
        'lblHostDownloadPath
        '
        Me.lblHostDownloadPath.AutoSize = True
        Me.lblHostDownloadPath.Location = New System.Drawing.Point(12, 150)
        Me.lblHostDownloadPath.Name = "lblHostDownloadPath"
        Me.lblHostDownloadPath.Size = New System.Drawing.Size(108, 13)
        Me.lblHostDownloadPath.TabIndex = 10
        Me.lblHostDownloadPath.Text = "Host Download Path:"
        '
        'txtHostDownloadPath
        '
        Me.txtHostDownloadPath.Location = New System.Drawing.Point(170, 147)
        Me.txtHostDownloadPath.Name = "txtHostDownloadPath"
        Me.txtHostDownloadPath.Size = New System.Drawing.Size(280, 20)
        Me.txtHostDownloadPath.TabIndex = 11
        '
        'lblOutPath
        '
        Me.lblOutPath.AutoSize = True
        Me.lblOutPath.Location = New System.Drawing.Point(12, 177)
        Me.lblOutPath.Name = "lblOutPath"
        Me.lblOutPath.Size = New System.Drawing.Size(87, 13)
        Me.lblOutPath.TabIndex = 12
        Me.lblOutPath.Text = "Outbound Folder:"
        '
        'txtOutPath
        '
        Me.txtOutPath.Location = New System.Drawing.Point(170, 174)
        Me.txtOutPath.Name = "txtOutPath"
        Me.txtOutPath.Size = New System.Drawing.Size(280, 20)
        Me.txtOutPath.TabIndex = 13
        '
        'lblStagingOut
        '
        Me.lblStagingOut.AutoSize = True
        Me.lblStagingOut.Location = New System.Drawing.Point(12, 204)
        Me.lblStagingOut.Name = "lblStagingOut"
        Me.lblStagingOut.Size = New System.Drawing.Size(100, 13)
        Me.lblStagingOut.TabIndex = 14
        Me.lblStagingOut.Text = "Staging Out Folder:"
        '
        'txtStagingOut
        '
        Me.txtStagingOut.Location = New System.Drawing.Point(170, 201)
        Me.txtStagingOut.Name = "txtStagingOut"
        Me.txtStagingOut.Size = New System.Drawing.Size(280, 20)
        Me.txtStagingOut.TabIndex = 15
        '
        'lblInPath
        '
        Me.lblInPath.AutoSize = True
        Me.lblInPath.Location = New System.Drawing.Point(12, 231)
        Me.lblInPath.Name = "lblInPath"
        Me.lblInPath.Size = New System.Drawing.Size(79, 13)
        Me.lblInPath.TabIndex = 16
        Me.lblInPath.Text = "Inbound Folder:"
        '
        'txtInPath
        '
        Me.txtInPath.Location = New System.Drawing.Point(170, 228)
        Me.txtInPath.Name = "txtInPath"
        Me.txtInPath.Size = New System.Drawing.Size(280, 20)
        Me.txtInPath.TabIndex = 17
        '
        'lblStagingIn
        '
        Me.lblStagingIn.AutoSize = True
        Me.lblStagingIn.Location = New System.Drawing.Point(12, 258)
        Me.lblStagingIn.Name = "lblStagingIn"
        Me.lblStagingIn.Size = New System.Drawing.Size(92, 13)
        Me.lblStagingIn.TabIndex = 18
        Me.lblStagingIn.Text = "Staging In Folder:"
        '
        'txtStagingIn
        '
        Me.txtStagingIn.Location = New System.Drawing.Point(170, 255)
        Me.txtStagingIn.Name = "txtStagingIn"
        Me.txtStagingIn.Size = New System.Drawing.Size(280, 20)
        Me.txtStagingIn.TabIndex = 19
        '
        'lblArchPath
        '
        Me.lblArchPath.AutoSize = True
        Me.lblArchPath.Location = New System.Drawing.Point(12, 285)
        Me.lblArchPath.Name = "lblArchPath"
        Me.lblArchPath.Size = New System.Drawing.Size(79, 13)
        Me.lblArchPath.TabIndex = 20
        Me.lblArchPath.Text = "Archive Folder:"
        '
        'txtArchPath
        '
        Me.txtArchPath.Location = New System.Drawing.Point(170, 282)
        Me.txtArchPath.Name = "txtArchPath"
        Me.txtArchPath.Size = New System.Drawing.Size(280, 20)
        Me.txtArchPath.TabIndex = 21
        '
        'lblFileType
        '
        Me.lblFileType.AutoSize = True
        Me.lblFileType.Location = New System.Drawing.Point(12, 312)
        Me.lblFileType.Name = "lblFileType"
        Me.lblFileType.Size = New System.Drawing.Size(53, 13)
        Me.lblFileType.TabIndex = 22
        Me.lblFileType.Text = "File Type:"
        '
        'cboFileType
        '
        Me.cboFileType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFileType.FormattingEnabled = True
        Me.cboFileType.Items.AddRange(New Object() {"EDI Files", "All Files"})
        Me.cboFileType.Location = New System.Drawing.Point(170, 309)
        Me.cboFileType.Name = "cboFileType"
        Me.cboFileType.Size = New System.Drawing.Size(120, 21)
        Me.cboFileType.TabIndex = 23
        '
        'lblConnectFrequency
        '
        Me.lblConnectFrequency.AutoSize = True
        Me.lblConnectFrequency.Location = New System.Drawing.Point(12, 339)
        Me.lblConnectFrequency.Name = "lblConnectFrequency"
        Me.lblConnectFrequency.Size = New System.Drawing.Size(146, 13)
        Me.lblConnectFrequency.TabIndex = 24
        Me.lblConnectFrequency.Text = "Auto Run (minutes, 0 = off):"
        '
        'nudConnectFrequency
        '
        Me.nudConnectFrequency.Location = New System.Drawing.Point(170, 337)
        Me.nudConnectFrequency.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudConnectFrequency.Name = "nudConnectFrequency"
        Me.nudConnectFrequency.Size = New System.Drawing.Size(70, 20)
        Me.nudConnectFrequency.TabIndex = 25
        '
        'lblFileRefreshRate
        '
        Me.lblFileRefreshRate.AutoSize = True
        Me.lblFileRefreshRate.Location = New System.Drawing.Point(12, 366)
        Me.lblFileRefreshRate.Name = "lblFileRefreshRate"
        Me.lblFileRefreshRate.Size = New System.Drawing.Size(146, 13)
        Me.lblFileRefreshRate.TabIndex = 26
        Me.lblFileRefreshRate.Text = "File List Refresh (minutes):"
        '
        'nudFileRefreshRate
        '
        Me.nudFileRefreshRate.Location = New System.Drawing.Point(170, 364)
        Me.nudFileRefreshRate.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.nudFileRefreshRate.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFileRefreshRate.Name = "nudFileRefreshRate"
        Me.nudFileRefreshRate.Size = New System.Drawing.Size(70, 20)
        Me.nudFileRefreshRate.TabIndex = 27
        Me.nudFileRefreshRate.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'chkDoInbound
        '
        Me.chkDoInbound.AutoSize = True
        Me.chkDoInbound.Location = New System.Drawing.Point(170, 392)
        Me.chkDoInbound.Name = "chkDoInbound"
        Me.chkDoInbound.Size = New System.Drawing.Size(140, 17)
        Me.chkDoInbound.TabIndex = 28
        Me.chkDoInbound.Text = "Download inbound files"
        Me.chkDoInbound.UseVisualStyleBackColor = True
        '
        'chkRunOnce
        '
        Me.chkRunOnce.AutoSize = True
        Me.chkRunOnce.Location = New System.Drawing.Point(170, 415)
        Me.chkRunOnce.Name = "chkRunOnce"
        Me.chkRunOnce.Size = New System.Drawing.Size(180, 17)
        Me.chkRunOnce.TabIndex = 29
        Me.chkRunOnce.Text = "Run once and exit"
        Me.chkRunOnce.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(294, 444)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 30
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(375, 444)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 31
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmSetup
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(464, 479)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkRunOnce)
        Me.Controls.Add(Me.chkDoInbound)
        Me.Controls.Add(Me.nudFileRefreshRate)
        Me.Controls.Add(Me.lblFileRefreshRate)
        Me.Controls.Add(Me.nudConnectFrequency)
        Me.Controls.Add(Me.lblConnectFrequency)
        Me.Controls.Add(Me.cboFileType)
        Me.Controls.Add(Me.lblFileType)
        Me.Controls.Add(Me.txtArchPath)
        Me.Controls.Add(Me.lblArchPath)
        Me.Controls.Add(Me.txtStagingIn)
        Me.Controls.Add(Me.lblStagingIn)
        Me.Controls.Add(Me.txtInPath)
        Me.Controls.Add(Me.lblInPath)
        Me.Controls.Add(Me.txtStagingOut)
        Me.Controls.Add(Me.lblStagingOut)
        Me.Controls.Add(Me.txtOutPath)
        Me.Controls.Add(Me.lblOutPath)
        Me.Controls.Add(Me.txtHostDownloadPath)
        Me.Controls.Add(Me.lblHostDownloadPath)
        Me.Controls.Add(Me.txtHostUploadPath)
        Me.Controls.Add(Me.lblHostUploadPath)
        Me.Controls.Add(Me.cboFTPConnectMode)
        Me.Controls.Add(Me.lblFTPConnectMode)
        Me.Controls.Add(Me.cboHostURL)
        Me.Controls.Add(Me.lblHostURL)
        Me.Controls.Add(Me.txtFTPPassword)
        Me.Controls.Add(Me.lblFTPPassword)
        Me.Controls.Add(Me.txtFTPUsername)
        Me.Controls.Add(Me.lblFTPUsername)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSetup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.nudConnectFrequency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFileRefreshRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblFTPUsername As System.Windows.Forms.Label
    Friend WithEvents txtFTPUsername As System.Windows.Forms.TextBox
    Friend WithEvents lblFTPPassword As System.Windows.Forms.Label
    Friend WithEvents txtFTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblHostURL As System.Windows.Forms.Label
    Friend WithEvents cboHostURL As System.Windows.Forms.ComboBox
    Friend WithEvents lblFTPConnectMode As System.Windows.Forms.Label
    Friend WithEvents cboFTPConnectMode As System.Windows.Forms.ComboBox
    Friend WithEvents lblHostUploadPath As System.Windows.Forms.Label
    Friend WithEvents txtHostUploadPath As System.Windows.Forms.TextBox
    Friend WithEvents lblHostDownloadPath As System.Windows.Forms.Label
    Friend WithEvents txtHostDownloadPath As System.Windows.Forms.TextBox
    Friend WithEvents lblOutPath As System.Windows.Forms.Label
    Friend WithEvents txtOutPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStagingOut As System.Windows.Forms.Label
    Friend WithEvents txtStagingOut As System.Windows.Forms.TextBox
    Friend WithEvents lblInPath As System.Windows.Forms.Label
    Friend WithEvents txtInPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStagingIn As System.Windows.Forms.Label
    Friend WithEvents txtStagingIn As System.Windows.Forms.TextBox
    Friend WithEvents lblArchPath As System.Windows.Forms.Label
    Friend WithEvents txtArchPath As System.Windows.Forms.TextBox
    Friend WithEvents lblFileType As System.Windows.Forms.Label
    Friend WithEvents cboFileType As System.Windows.Forms.ComboBox
    Friend WithEvents lblConnectFrequency As System.Windows.Forms.Label
    Friend WithEvents nudConnectFrequency As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblFileRefreshRate As System.Windows.Forms.Label
    Friend WithEvents nudFileRefreshRate As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkDoInbound As System.Windows.Forms.CheckBox
    Friend WithEvents chkRunOnce As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

End Class

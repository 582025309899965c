<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadLogFileToRenvetecToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutTalviNexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PanelControls = New System.Windows.Forms.Panel()
        Me.GroupBoxRunStatus = New System.Windows.Forms.GroupBox()
        Me.ProgressBarTransfer = New System.Windows.Forms.ProgressBar()
        Me.lblStatus2 = New System.Windows.Forms.Label()
        Me.lblStatus1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnRunNow = New System.Windows.Forms.Button()
        Me.chkAutoRun = New System.Windows.Forms.CheckBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.lblFileRefresh = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBarOutbound = New System.Windows.Forms.ToolStripProgressBar()
        Me.ProgressBarInbound = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblAutoRun = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.DisableRunOnceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.GroupBoxOutbound = New System.Windows.Forms.GroupBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.GroupBoxOutPath = New System.Windows.Forms.GroupBox()
        Me.ListViewOutPath = New System.Windows.Forms.ListView()
        Me.Filename = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ModifiedDate = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ContextMenuStripFiles = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshThisListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RefreshAllFileListsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBoxStagingOut = New System.Windows.Forms.GroupBox()
        Me.ListViewStagingOut = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.GroupBoxInPath = New System.Windows.Forms.GroupBox()
        Me.ListViewInPath = New System.Windows.Forms.ListView()
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBoxStagingIn = New System.Windows.Forms.GroupBox()
        Me.ListViewStagingIN = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TimerRefreshFiles = New System.Windows.Forms.Timer(Me.components)
        Me.TimerAutoFTP = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.PanelControls.SuspendLayout()
        Me.GroupBoxRunStatus.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBoxOutbound.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.GroupBoxOutPath.SuspendLayout()
        Me.ContextMenuStripFiles.SuspendLayout()
        Me.GroupBoxStagingOut.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        Me.GroupBoxInPath.SuspendLayout()
        Me.GroupBoxStagingIn.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.ToolsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(694, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(92, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolsToolStripMenuItem
        '
        Me.ToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UploadLogFileToRenvetecToolStripMenuItem, Me.ToolStripSeparator2, Me.OptionsToolStripMenuItem})
        Me.ToolsToolStripMenuItem.Name = "ToolsToolStripMenuItem"
        Me.ToolsToolStripMenuItem.Size = New System.Drawing.Size(47, 20)
        Me.ToolsToolStripMenuItem.Text = "Tools"
        '
        'UploadLogFileToRenvetecToolStripMenuItem
        '
        Me.UploadLogFileToRenvetecToolStripMenuItem.Name = "UploadLogFileToRenvetecToolStripMenuItem"
        Me.UploadLogFileToRenvetecToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.UploadLogFileToRenvetecToolStripMenuItem.Text = "Upload Log File to Renvetec"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(229, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.OptionsToolStripMenuItem.Text = "Options..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutTalviNexToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutTalviNexToolStripMenuItem
        '
        Me.AboutTalviNexToolStripMenuItem.Name = "AboutTalviNexToolStripMenuItem"
        Me.AboutTalviNexToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.AboutTalviNexToolStripMenuItem.Text = "About Renvetec FTP Client"
        '
        'PanelControls
        '
        Me.PanelControls.Controls.Add(Me.GroupBoxRunStatus)
        Me.PanelControls.Controls.Add(Me.Panel1)
        Me.PanelControls.Controls.Add(Me.StatusStrip1)
        Me.PanelControls.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControls.Location = New System.Drawing.Point(0, 452)
        Me.PanelControls.Name = "PanelControls"
        Me.PanelControls.Size = New System.Drawing.Size(694, 115)
        Me.PanelControls.TabIndex = 2
        '
        'GroupBoxRunStatus
        '
        Me.GroupBoxRunStatus.Controls.Add(Me.ProgressBarTransfer)
        Me.GroupBoxRunStatus.Controls.Add(Me.lblStatus2)
        Me.GroupBoxRunStatus.Controls.Add(Me.lblStatus1)
        Me.GroupBoxRunStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxRunStatus.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxRunStatus.Name = "GroupBoxRunStatus"
        Me.GroupBoxRunStatus.Size = New System.Drawing.Size(489, 93)
        Me.GroupBoxRunStatus.TabIndex = 5
        Me.GroupBoxRunStatus.TabStop = False
        '
        'ProgressBarTransfer
        '
        Me.ProgressBarTransfer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBarTransfer.Location = New System.Drawing.Point(3, 80)
        Me.ProgressBarTransfer.Name = "ProgressBarTransfer"
        Me.ProgressBarTransfer.Size = New System.Drawing.Size(483, 10)
        Me.ProgressBarTransfer.TabIndex = 2
        Me.ProgressBarTransfer.Visible = False
        '
        'lblStatus2
        '
        Me.lblStatus2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblStatus2.Location = New System.Drawing.Point(3, 35)
        Me.lblStatus2.Name = "lblStatus2"
        Me.lblStatus2.Size = New System.Drawing.Size(483, 55)
        Me.lblStatus2.TabIndex = 1
        Me.lblStatus2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStatus1
        '
        Me.lblStatus1.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblStatus1.Location = New System.Drawing.Point(3, 16)
        Me.lblStatus1.Name = "lblStatus1"
        Me.lblStatus1.Size = New System.Drawing.Size(483, 19)
        Me.lblStatus1.TabIndex = 0
        Me.lblStatus1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnRunNow)
        Me.Panel1.Controls.Add(Me.chkAutoRun)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(489, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(205, 93)
        Me.Panel1.TabIndex = 4
        '
        'btnRunNow
        '
        Me.btnRunNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunNow.Location = New System.Drawing.Point(12, 67)
        Me.btnRunNow.Name = "btnRunNow"
        Me.btnRunNow.Size = New System.Drawing.Size(187, 23)
        Me.btnRunNow.TabIndex = 5
        Me.btnRunNow.Text = "Run Now"
        Me.btnRunNow.UseVisualStyleBackColor = True
        '
        'chkAutoRun
        '
        Me.chkAutoRun.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAutoRun.AutoSize = True
        Me.chkAutoRun.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoRun.Location = New System.Drawing.Point(12, 44)
        Me.chkAutoRun.Name = "chkAutoRun"
        Me.chkAutoRun.Size = New System.Drawing.Size(187, 17)
        Me.chkAutoRun.TabIndex = 4
        Me.chkAutoRun.Text = "Run Automatically every x minutes"
        Me.chkAutoRun.UseVisualStyleBackColor = True
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblFileRefresh, Me.ProgressBarOutbound, Me.ProgressBarInbound, Me.lblAutoRun, Me.ToolStripDropDownButton1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 93)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(694, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'lblFileRefresh
        '
        Me.lblFileRefresh.Name = "lblFileRefresh"
        Me.lblFileRefresh.Size = New System.Drawing.Size(88, 17)
        Me.lblFileRefresh.Text = "File Refresh in ?"
        '
        'ProgressBarOutbound
        '
        Me.ProgressBarOutbound.AutoSize = False
        Me.ProgressBarOutbound.Name = "ProgressBarOutbound"
        Me.ProgressBarOutbound.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBarOutbound.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarOutbound.Visible = False
        '
        'ProgressBarInbound
        '
        Me.ProgressBarInbound.AutoSize = False
        Me.ProgressBarInbound.Name = "ProgressBarInbound"
        Me.ProgressBarInbound.Size = New System.Drawing.Size(200, 16)
        Me.ProgressBarInbound.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBarInbound.Visible = False
        '
        'lblAutoRun
        '
        Me.lblAutoRun.Name = "lblAutoRun"
        Me.lblAutoRun.Size = New System.Drawing.Size(562, 17)
        Me.lblAutoRun.Spring = True
        Me.lblAutoRun.Text = "Auto Run Disabled"
        Me.lblAutoRun.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableRunOnceToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(29, 20)
        Me.ToolStripDropDownButton1.Text = "ToolStripDropDownButton1"
        '
        'DisableRunOnceToolStripMenuItem
        '
        Me.DisableRunOnceToolStripMenuItem.Name = "DisableRunOnceToolStripMenuItem"
        Me.DisableRunOnceToolStripMenuItem.Size = New System.Drawing.Size(167, 22)
        Me.DisableRunOnceToolStripMenuItem.Text = "Disable Run Once"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBoxOutbound)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(694, 428)
        Me.SplitContainer1.SplitterDistance = 338
        Me.SplitContainer1.TabIndex = 3
        '
        'GroupBoxOutbound
        '
        Me.GroupBoxOutbound.Controls.Add(Me.SplitContainer2)
        Me.GroupBoxOutbound.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxOutbound.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxOutbound.Name = "GroupBoxOutbound"
        Me.GroupBoxOutbound.Size = New System.Drawing.Size(338, 428)
        Me.GroupBoxOutbound.TabIndex = 0
        Me.GroupBoxOutbound.TabStop = False
        Me.GroupBoxOutbound.Text = "Outbound Files"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.GroupBoxOutPath)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.GroupBoxStagingOut)
        Me.SplitContainer2.Size = New System.Drawing.Size(332, 409)
        Me.SplitContainer2.SplitterDistance = 189
        Me.SplitContainer2.TabIndex = 0
        '
        'GroupBoxOutPath
        '
        Me.GroupBoxOutPath.Controls.Add(Me.ListViewOutPath)
        Me.GroupBoxOutPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxOutPath.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxOutPath.Name = "GroupBoxOutPath"
        Me.GroupBoxOutPath.Size = New System.Drawing.Size(332, 189)
        Me.GroupBoxOutPath.TabIndex = 0
        Me.GroupBoxOutPath.TabStop = False
        '
        'ListViewOutPath
        '
        Me.ListViewOutPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Filename, Me.ModifiedDate})
        Me.ListViewOutPath.ContextMenuStrip = Me.ContextMenuStripFiles
        Me.ListViewOutPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewOutPath.Location = New System.Drawing.Point(3, 16)
        Me.ListViewOutPath.Name = "ListViewOutPath"
        Me.ListViewOutPath.Size = New System.Drawing.Size(326, 170)
        Me.ListViewOutPath.TabIndex = 0
        Me.ListViewOutPath.UseCompatibleStateImageBehavior = False
        Me.ListViewOutPath.View = System.Windows.Forms.View.Details
        '
        'Filename
        '
        Me.Filename.Text = "Filename"
        Me.Filename.Width = 200
        '
        'ModifiedDate
        '
        Me.ModifiedDate.Text = "Date Modified"
        Me.ModifiedDate.Width = 140
        '
        'ContextMenuStripFiles
        '
        Me.ContextMenuStripFiles.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshThisListToolStripMenuItem, Me.ToolStripSeparator1, Me.RefreshAllFileListsToolStripMenuItem})
        Me.ContextMenuStripFiles.Name = "ContextMenuStripFiles"
        Me.ContextMenuStripFiles.Size = New System.Drawing.Size(181, 54)
        Me.ContextMenuStripFiles.Text = "File List Options"
        '
        'RefreshThisListToolStripMenuItem
        '
        Me.RefreshThisListToolStripMenuItem.Name = "RefreshThisListToolStripMenuItem"
        Me.RefreshThisListToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RefreshThisListToolStripMenuItem.Text = "Refresh This File List"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'RefreshAllFileListsToolStripMenuItem
        '
        Me.RefreshAllFileListsToolStripMenuItem.Name = "RefreshAllFileListsToolStripMenuItem"
        Me.RefreshAllFileListsToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.RefreshAllFileListsToolStripMenuItem.Text = "Refresh All File Lists"
        '
        'GroupBoxStagingOut
        '
        Me.GroupBoxStagingOut.Controls.Add(Me.ListViewStagingOut)
        Me.GroupBoxStagingOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxStagingOut.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxStagingOut.Name = "GroupBoxStagingOut"
        Me.GroupBoxStagingOut.Size = New System.Drawing.Size(332, 216)
        Me.GroupBoxStagingOut.TabIndex = 0
        Me.GroupBoxStagingOut.TabStop = False
        '
        'ListViewStagingOut
        '
        Me.ListViewStagingOut.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListViewStagingOut.ContextMenuStrip = Me.ContextMenuStripFiles
        Me.ListViewStagingOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewStagingOut.Location = New System.Drawing.Point(3, 16)
        Me.ListViewStagingOut.Name = "ListViewStagingOut"
        Me.ListViewStagingOut.Size = New System.Drawing.Size(326, 197)
        Me.ListViewStagingOut.TabIndex = 1
        Me.ListViewStagingOut.UseCompatibleStateImageBehavior = False
        Me.ListViewStagingOut.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Filename"
        Me.ColumnHeader1.Width = 200
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Date Modified"
        Me.ColumnHeader2.Width = 140
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SplitContainer3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(352, 428)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Inbound Files"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.GroupBoxInPath)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.GroupBoxStagingIn)
        Me.SplitContainer3.Size = New System.Drawing.Size(346, 409)
        Me.SplitContainer3.SplitterDistance = 192
        Me.SplitContainer3.TabIndex = 0
        '
        'GroupBoxInPath
        '
        Me.GroupBoxInPath.Controls.Add(Me.ListViewInPath)
        Me.GroupBoxInPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxInPath.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxInPath.Name = "GroupBoxInPath"
        Me.GroupBoxInPath.Size = New System.Drawing.Size(346, 192)
        Me.GroupBoxInPath.TabIndex = 0
        Me.GroupBoxInPath.TabStop = False
        '
        'ListViewInPath
        '
        Me.ListViewInPath.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4})
        Me.ListViewInPath.ContextMenuStrip = Me.ContextMenuStripFiles
        Me.ListViewInPath.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewInPath.Location = New System.Drawing.Point(3, 16)
        Me.ListViewInPath.Name = "ListViewInPath"
        Me.ListViewInPath.Size = New System.Drawing.Size(340, 173)
        Me.ListViewInPath.TabIndex = 1
        Me.ListViewInPath.UseCompatibleStateImageBehavior = False
        Me.ListViewInPath.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Filename"
        Me.ColumnHeader3.Width = 200
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Date Modified"
        Me.ColumnHeader4.Width = 140
        '
        'GroupBoxStagingIn
        '
        Me.GroupBoxStagingIn.Controls.Add(Me.ListViewStagingIN)
        Me.GroupBoxStagingIn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxStagingIn.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxStagingIn.Name = "GroupBoxStagingIn"
        Me.GroupBoxStagingIn.Size = New System.Drawing.Size(346, 213)
        Me.GroupBoxStagingIn.TabIndex = 0
        Me.GroupBoxStagingIn.TabStop = False
        '
        'ListViewStagingIN
        '
        Me.ListViewStagingIN.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6})
        Me.ListViewStagingIN.ContextMenuStrip = Me.ContextMenuStripFiles
        Me.ListViewStagingIN.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewStagingIN.Location = New System.Drawing.Point(3, 16)
        Me.ListViewStagingIN.Name = "ListViewStagingIN"
        Me.ListViewStagingIN.Size = New System.Drawing.Size(340, 194)
        Me.ListViewStagingIN.TabIndex = 1
        Me.ListViewStagingIN.UseCompatibleStateImageBehavior = False
        Me.ListViewStagingIN.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Filename"
        Me.ColumnHeader5.Width = 200
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Date Modified"
        Me.ColumnHeader6.Width = 140
        '
        'TimerRefreshFiles
        '
        Me.TimerRefreshFiles.Enabled = True
        Me.TimerRefreshFiles.Interval = 1000
        '
        'TimerAutoFTP
        '
        Me.TimerAutoFTP.Interval = 1000
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(694, 567)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.PanelControls)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMain"
        Me.Text = "Renvetec FTP Client"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.PanelControls.ResumeLayout(False)
        Me.PanelControls.PerformLayout()
        Me.GroupBoxRunStatus.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBoxOutbound.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GroupBoxOutPath.ResumeLayout(False)
        Me.ContextMenuStripFiles.ResumeLayout(False)
        Me.GroupBoxStagingOut.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.GroupBoxInPath.ResumeLayout(False)
        Me.GroupBoxStagingIn.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutTalviNexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PanelControls As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBoxOutbound As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBoxOutPath As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxStagingOut As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents SplitContainer3 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBoxInPath As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxStagingIn As System.Windows.Forms.GroupBox
    Friend WithEvents ListViewOutPath As System.Windows.Forms.ListView
    Friend WithEvents Filename As System.Windows.Forms.ColumnHeader
    Friend WithEvents ModifiedDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents TimerRefreshFiles As System.Windows.Forms.Timer
    Friend WithEvents ListViewStagingOut As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewInPath As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListViewStagingIN As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ContextMenuStripFiles As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RefreshThisListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RefreshAllFileListsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblFileRefresh As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ProgressBarOutbound As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ProgressBarInbound As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lblAutoRun As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GroupBoxRunStatus As System.Windows.Forms.GroupBox
    Friend WithEvents lblStatus2 As System.Windows.Forms.Label
    Friend WithEvents lblStatus1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnRunNow As System.Windows.Forms.Button
    Friend WithEvents chkAutoRun As System.Windows.Forms.CheckBox
    Friend WithEvents TimerAutoFTP As System.Windows.Forms.Timer
    Friend WithEvents ProgressBarTransfer As System.Windows.Forms.ProgressBar
    Friend WithEvents UploadLogFileToRenvetecToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents DisableRunOnceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

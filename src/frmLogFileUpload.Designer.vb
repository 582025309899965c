<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogFileUpload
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
        Me.lblLogFile = New System.Windows.Forms.Label()
        Me.lblLogSize = New System.Windows.Forms.Label()
        Me.lblReply = New System.Windows.Forms.Label()
        Me.btnUpload = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLogFile
        '
        Me.lblLogFile.Location = New System.Drawing.Point(12, 12)
        Me.lblLogFile.Name = "lblLogFile"
        Me.lblLogFile.Size = New System.Drawing.Size(440, 30)
        Me.lblLogFile.TabIndex = 0
        Me.lblLogFile.Text = "Log File"
        '
        'lblLogSize
        '
        Me.lblLogSize.AutoSize = True
        Me.lblLogSize.Location = New System.Drawing.Point(12, 45)
        Me.lblLogSize.Name = "lblLogSize"
        Me.lblLogSize.Size = New System.Drawing.Size(39, 13)
        Me.lblLogSize.TabIndex = 1
        Me.lblLogSize.Text = "0 bytes"
        '
        'lblReply
        '
        Me.lblReply.Location = New System.Drawing.Point(12, 70)
        Me.lblReply.Name = "lblReply"
        Me.lblReply.Size = New System.Drawing.Size(440, 52)
        Me.lblReply.TabIndex = 2
        '
        'btnUpload
        '
        Me.btnUpload.Location = New System.Drawing.Point(296, 130)
        Me.btnUpload.Name = "btnUpload"
        Me.btnUpload.Size = New System.Drawing.Size(75, 23)
        Me.btnUpload.TabIndex = 3
        Me.btnUpload.Text = "Upload"
        Me.btnUpload.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Location = New System.Drawing.Point(377, 130)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmLogFileUpload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(464, 165)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.lblReply)
        Me.Controls.Add(Me.lblLogSize)
        Me.Controls.Add(Me.lblLogFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogFileUpload"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Upload Log File to Renvetec"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLogFile As System.Windows.Forms.Label
    Friend WithEvents lblLogSize As System.Windows.Forms.Label
    Friend WithEvents lblReply As System.Windows.Forms.Label
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

End Class

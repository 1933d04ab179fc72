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
        Me.pb = New CSUST.Data.TSmartProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCurrentVersion = New System.Windows.Forms.Label
        Me.llLatestVersion = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtChangeLogs = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.llUpdateSize = New System.Windows.Forms.Label
        Me.lblJobs = New System.Windows.Forms.Label
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.llDownloadURL = New System.Windows.Forms.LinkLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.PanelProgress = New System.Windows.Forms.Panel
        Me.GroupBox1.SuspendLayout()
        Me.PanelProgress.SuspendLayout()
        Me.SuspendLayout()
        '
        'pb
        '
        Me.pb.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pb.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pb.Location = New System.Drawing.Point(44, 8)
        Me.pb.Margin = New System.Windows.Forms.Padding(0)
        Me.pb.Name = "pb"
        Me.pb.Size = New System.Drawing.Size(157, 15)
        Me.pb.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 41)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 14)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Current version:"
        '
        'lblCurrentVersion
        '
        Me.lblCurrentVersion.AutoSize = True
        Me.lblCurrentVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentVersion.Location = New System.Drawing.Point(117, 41)
        Me.lblCurrentVersion.Name = "lblCurrentVersion"
        Me.lblCurrentVersion.Size = New System.Drawing.Size(126, 14)
        Me.lblCurrentVersion.TabIndex = 4
        Me.lblCurrentVersion.Text = "2.3.4 (Build 03/16/2010)"
        '
        'llLatestVersion
        '
        Me.llLatestVersion.AutoSize = True
        Me.llLatestVersion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llLatestVersion.Location = New System.Drawing.Point(117, 62)
        Me.llLatestVersion.Name = "llLatestVersion"
        Me.llLatestVersion.Size = New System.Drawing.Size(126, 14)
        Me.llLatestVersion.TabIndex = 6
        Me.llLatestVersion.Text = "2.3.5 (Build 03/17/2010)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(28, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 14)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Latest version:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(28, 103)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 14)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Change logs:"
        '
        'txtChangeLogs
        '
        Me.txtChangeLogs.Location = New System.Drawing.Point(28, 119)
        Me.txtChangeLogs.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.txtChangeLogs.Multiline = True
        Me.txtChangeLogs.Name = "txtChangeLogs"
        Me.txtChangeLogs.Size = New System.Drawing.Size(391, 62)
        Me.txtChangeLogs.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(28, 81)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 14)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Updae size:"
        '
        'llUpdateSize
        '
        Me.llUpdateSize.AutoSize = True
        Me.llUpdateSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llUpdateSize.Location = New System.Drawing.Point(117, 81)
        Me.llUpdateSize.Name = "llUpdateSize"
        Me.llUpdateSize.Size = New System.Drawing.Size(39, 14)
        Me.llUpdateSize.TabIndex = 10
        Me.llUpdateSize.Text = "756KB"
        '
        'lblJobs
        '
        Me.lblJobs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblJobs.AutoSize = True
        Me.lblJobs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblJobs.Location = New System.Drawing.Point(8, 9)
        Me.lblJobs.Name = "lblJobs"
        Me.lblJobs.Size = New System.Drawing.Size(28, 14)
        Me.lblJobs.TabIndex = 2
        Me.lblJobs.Text = "1 / 1"
        '
        'btnUpdate
        '
        Me.btnUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnUpdate.Location = New System.Drawing.Point(246, 237)
        Me.btnUpdate.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(77, 26)
        Me.btnUpdate.TabIndex = 11
        Me.btnUpdate.Text = "&Update"
        Me.btnUpdate.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(334, 237)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 26)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Gray
        Me.Label8.Location = New System.Drawing.Point(29, 197)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(333, 14)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "If you failed to updated, please download the full version from here:"
        '
        'llDownloadURL
        '
        Me.llDownloadURL.ActiveLinkColor = System.Drawing.Color.DarkGray
        Me.llDownloadURL.AutoSize = True
        Me.llDownloadURL.LinkColor = System.Drawing.Color.DarkGray
        Me.llDownloadURL.Location = New System.Drawing.Point(29, 213)
        Me.llDownloadURL.Name = "llDownloadURL"
        Me.llDownloadURL.Size = New System.Drawing.Size(316, 14)
        Me.llDownloadURL.TabIndex = 14
        Me.llDownloadURL.TabStop = True
        Me.llDownloadURL.Text = "http://www.downloads.example/full-version"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.llDownloadURL)
        Me.GroupBox1.Controls.Add(Me.lblCurrentVersion)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.llUpdateSize)
        Me.GroupBox1.Controls.Add(Me.llLatestVersion)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtChangeLogs)
        Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(-12, -27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 245)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        '
        'PanelProgress
        '
        Me.PanelProgress.Controls.Add(Me.pb)
        Me.PanelProgress.Controls.Add(Me.lblJobs)
        Me.PanelProgress.Location = New System.Drawing.Point(7, 235)
        Me.PanelProgress.Name = "PanelProgress"
        Me.PanelProgress.Size = New System.Drawing.Size(222, 30)
        Me.PanelProgress.TabIndex = 16
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(418, 275)
        Me.Controls.Add(Me.PanelProgress)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Streaming Video Recorder Update"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelProgress.ResumeLayout(False)
        Me.PanelProgress.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pb As CSUST.Data.TSmartProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblCurrentVersion As System.Windows.Forms.Label
    Friend WithEvents llLatestVersion As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtChangeLogs As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents llUpdateSize As System.Windows.Forms.Label
    Friend WithEvents lblJobs As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents llDownloadURL As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelProgress As System.Windows.Forms.Panel

End Class

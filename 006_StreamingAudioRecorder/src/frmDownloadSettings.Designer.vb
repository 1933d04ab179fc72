<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDownloadSettings))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDownloadOutputFolder = New System.Windows.Forms.TextBox
        Me.cbDownloadPlaySound = New System.Windows.Forms.CheckBox
        Me.GroupBox_Download = New System.Windows.Forms.GroupBox
        Me.cbDownloadRemoveConfirm = New System.Windows.Forms.CheckBox
        Me.btnCancel = New StreamingAudioRecorder.clsButton
        Me.btnOK = New StreamingAudioRecorder.clsButton
        Me.btnOpenFolder = New StreamingAudioRecorder.clsButton
        Me.btnBrowseDownloadFolder = New StreamingAudioRecorder.clsButton
        Me.MyForm1 = New StreamingAudioRecorder.myForm
        Me.GroupBox_Download.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Output folder:"
        '
        'txtDownloadOutputFolder
        '
        Me.txtDownloadOutputFolder.BackColor = System.Drawing.Color.White
        Me.txtDownloadOutputFolder.Location = New System.Drawing.Point(101, 22)
        Me.txtDownloadOutputFolder.Name = "txtDownloadOutputFolder"
        Me.txtDownloadOutputFolder.ReadOnly = True
        Me.txtDownloadOutputFolder.Size = New System.Drawing.Size(232, 21)
        Me.txtDownloadOutputFolder.TabIndex = 2
        '
        'cbDownloadPlaySound
        '
        Me.cbDownloadPlaySound.AutoSize = True
        Me.cbDownloadPlaySound.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbDownloadPlaySound.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDownloadPlaySound.Location = New System.Drawing.Point(16, 68)
        Me.cbDownloadPlaySound.Name = "cbDownloadPlaySound"
        Me.cbDownloadPlaySound.Size = New System.Drawing.Size(236, 17)
        Me.cbDownloadPlaySound.TabIndex = 11
        Me.cbDownloadPlaySound.Text = "Play sound when music finishes downloading"
        Me.cbDownloadPlaySound.UseVisualStyleBackColor = True
        '
        'GroupBox_Download
        '
        Me.GroupBox_Download.Controls.Add(Me.btnOpenFolder)
        Me.GroupBox_Download.Controls.Add(Me.cbDownloadRemoveConfirm)
        Me.GroupBox_Download.Controls.Add(Me.btnBrowseDownloadFolder)
        Me.GroupBox_Download.Controls.Add(Me.txtDownloadOutputFolder)
        Me.GroupBox_Download.Controls.Add(Me.Label1)
        Me.GroupBox_Download.Controls.Add(Me.cbDownloadPlaySound)
        Me.GroupBox_Download.Location = New System.Drawing.Point(17, 34)
        Me.GroupBox_Download.Name = "GroupBox_Download"
        Me.GroupBox_Download.Size = New System.Drawing.Size(456, 96)
        Me.GroupBox_Download.TabIndex = 115
        Me.GroupBox_Download.TabStop = False
        Me.GroupBox_Download.Text = "Download settings"
        '
        'cbDownloadRemoveConfirm
        '
        Me.cbDownloadRemoveConfirm.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cbDownloadRemoveConfirm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDownloadRemoveConfirm.Location = New System.Drawing.Point(16, 46)
        Me.cbDownloadRemoveConfirm.Name = "cbDownloadRemoveConfirm"
        Me.cbDownloadRemoveConfirm.Size = New System.Drawing.Size(245, 17)
        Me.cbDownloadRemoveConfirm.TabIndex = 119
        Me.cbDownloadRemoveConfirm.Text = "Confirm item removal in download queue"
        Me.cbDownloadRemoveConfirm.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.isAutoSize = True
        Me.btnCancel.Location = New System.Drawing.Point(406, 154)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 22)
        Me.btnCancel.TabIndex = 117
        Me.btnCancel.Title = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.isAutoSize = True
        Me.btnOK.Location = New System.Drawing.Point(324, 154)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 22)
        Me.btnOK.TabIndex = 116
        Me.btnOK.Title = "OK"
        '
        'btnOpenFolder
        '
        Me.btnOpenFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOpenFolder.isAutoSize = True
        Me.btnOpenFolder.Location = New System.Drawing.Point(371, 21)
        Me.btnOpenFolder.Name = "btnOpenFolder"
        Me.btnOpenFolder.Size = New System.Drawing.Size(73, 22)
        Me.btnOpenFolder.TabIndex = 120
        Me.btnOpenFolder.Title = "Open"
        '
        'btnBrowseDownloadFolder
        '
        Me.btnBrowseDownloadFolder.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowseDownloadFolder.isAutoSize = False
        Me.btnBrowseDownloadFolder.Location = New System.Drawing.Point(338, 21)
        Me.btnBrowseDownloadFolder.Name = "btnBrowseDownloadFolder"
        Me.btnBrowseDownloadFolder.Size = New System.Drawing.Size(28, 22)
        Me.btnBrowseDownloadFolder.TabIndex = 118
        Me.btnBrowseDownloadFolder.Title = "..."
        '
        'MyForm1
        '
        Me.MyForm1.BackColor = System.Drawing.Color.Transparent
        Me.MyForm1.BackgroundImage = CType(resources.GetObject("MyForm1.BackgroundImage"), System.Drawing.Image)
        Me.MyForm1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.MyForm1.CanClose = True
        Me.MyForm1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MyForm1.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.MyForm1.Form = Me
        Me.MyForm1.Location = New System.Drawing.Point(0, 0)
        Me.MyForm1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MyForm1.Name = "MyForm1"
        Me.MyForm1.Size = New System.Drawing.Size(491, 186)
        Me.MyForm1.TabIndex = 0
        Me.MyForm1.Title = "Download Settings"
        '
        'frmDownloadSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(491, 186)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox_Download)
        Me.Controls.Add(Me.MyForm1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmDownloadSettings"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Download Settings"
        Me.GroupBox_Download.ResumeLayout(False)
        Me.GroupBox_Download.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyForm1 As StreamingAudioRecorder.myForm
    Friend WithEvents txtDownloadOutputFolder As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbDownloadPlaySound As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_Download As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As StreamingAudioRecorder.clsButton
    Friend WithEvents btnOK As StreamingAudioRecorder.clsButton
    Friend WithEvents btnBrowseDownloadFolder As StreamingAudioRecorder.clsButton
    Friend WithEvents cbDownloadRemoveConfirm As System.Windows.Forms.CheckBox
    Friend WithEvents btnOpenFolder As StreamingAudioRecorder.clsButton
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWelcomeRecording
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWelcomeRecording))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPlaybackDevices = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbDontShow = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnTest = New StreamingAudioRecorder.clsButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbSystemSound = New System.Windows.Forms.RadioButton
        Me.rbDeviceSound = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbRecordingDevices = New System.Windows.Forms.ComboBox
        Me.lblStep1 = New System.Windows.Forms.Label
        Me.lblStep2 = New System.Windows.Forms.Label
        Me.lblStep3 = New System.Windows.Forms.Label
        Me.lblStep12 = New System.Windows.Forms.Label
        Me.lblStep23 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.audioSoundRecorder1 = New AudioSoundRecorder.AudioSoundRecorder
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lblRecordAudioFrom = New System.Windows.Forms.Label
        Me.lblPlaybackDevice = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnPre = New StreamingAudioRecorder.clsButton
        Me.btnNext = New StreamingAudioRecorder.clsButton
        Me.MyForm1 = New StreamingAudioRecorder.myForm
        Me.Label5 = New System.Windows.Forms.Label
        Me.llOpenSoundDialog = New System.Windows.Forms.LinkLabel
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(470, 37)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "To ensure a successful record, it is necessary to launch the program first and th" & _
            "en open the application you plan to use."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(10, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Playback Device:"
        '
        'cmbPlaybackDevices
        '
        Me.cmbPlaybackDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPlaybackDevices.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPlaybackDevices.FormattingEnabled = True
        Me.cmbPlaybackDevices.Location = New System.Drawing.Point(101, 73)
        Me.cmbPlaybackDevices.Name = "cmbPlaybackDevices"
        Me.cmbPlaybackDevices.Size = New System.Drawing.Size(294, 21)
        Me.cmbPlaybackDevices.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(10, 107)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(417, 13)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Click ""Test"", you will hear testing sound if the Playback Device was correctly se" & _
            "lected."
        '
        'cbDontShow
        '
        Me.cbDontShow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbDontShow.AutoSize = True
        Me.cbDontShow.Location = New System.Drawing.Point(15, 672)
        Me.cbDontShow.Name = "cbDontShow"
        Me.cbDontShow.Size = New System.Drawing.Size(177, 17)
        Me.cbDontShow.TabIndex = 7
        Me.cbDontShow.Text = "Don't show this message again."
        Me.cbDontShow.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnTest)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbPlaybackDevices)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(15, 107)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(501, 148)
        Me.GroupBox1.TabIndex = 47
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Step 1: Set the Default Playback Device"
        '
        'btnTest
        '
        Me.btnTest.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTest.isAutoSize = True
        Me.btnTest.Location = New System.Drawing.Point(401, 72)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(73, 22)
        Me.btnTest.TabIndex = 44
        Me.btnTest.Title = "Test"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbSystemSound)
        Me.GroupBox2.Controls.Add(Me.rbDeviceSound)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.cmbRecordingDevices)
        Me.GroupBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(15, 315)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(501, 148)
        Me.GroupBox2.TabIndex = 48
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Step 2: Select the Audio Recording Device."
        '
        'rbSystemSound
        '
        Me.rbSystemSound.AutoSize = True
        Me.rbSystemSound.Checked = True
        Me.rbSystemSound.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbSystemSound.Location = New System.Drawing.Point(22, 56)
        Me.rbSystemSound.Name = "rbSystemSound"
        Me.rbSystemSound.Size = New System.Drawing.Size(93, 17)
        Me.rbSystemSound.TabIndex = 7
        Me.rbSystemSound.TabStop = True
        Me.rbSystemSound.Text = "System Sound"
        Me.rbSystemSound.UseVisualStyleBackColor = True
        '
        'rbDeviceSound
        '
        Me.rbDeviceSound.AutoSize = True
        Me.rbDeviceSound.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbDeviceSound.Location = New System.Drawing.Point(22, 87)
        Me.rbDeviceSound.Name = "rbDeviceSound"
        Me.rbDeviceSound.Size = New System.Drawing.Size(90, 17)
        Me.rbDeviceSound.TabIndex = 6
        Me.rbDeviceSound.Text = "Device Sound"
        Me.rbDeviceSound.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(10, 30)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(339, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "You can choose to record audio from System Sound or Device Sound."
        '
        'cmbRecordingDevices
        '
        Me.cmbRecordingDevices.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRecordingDevices.Enabled = False
        Me.cmbRecordingDevices.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRecordingDevices.FormattingEnabled = True
        Me.cmbRecordingDevices.Location = New System.Drawing.Point(118, 85)
        Me.cmbRecordingDevices.Name = "cmbRecordingDevices"
        Me.cmbRecordingDevices.Size = New System.Drawing.Size(294, 21)
        Me.cmbRecordingDevices.TabIndex = 3
        '
        'lblStep1
        '
        Me.lblStep1.AutoSize = True
        Me.lblStep1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep1.Location = New System.Drawing.Point(8, 8)
        Me.lblStep1.Name = "lblStep1"
        Me.lblStep1.Size = New System.Drawing.Size(61, 19)
        Me.lblStep1.TabIndex = 49
        Me.lblStep1.Text = "Step 1"
        '
        'lblStep2
        '
        Me.lblStep2.AutoSize = True
        Me.lblStep2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep2.ForeColor = System.Drawing.Color.Silver
        Me.lblStep2.Location = New System.Drawing.Point(106, 8)
        Me.lblStep2.Name = "lblStep2"
        Me.lblStep2.Size = New System.Drawing.Size(61, 19)
        Me.lblStep2.TabIndex = 50
        Me.lblStep2.Text = "Step 2"
        '
        'lblStep3
        '
        Me.lblStep3.AutoSize = True
        Me.lblStep3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep3.ForeColor = System.Drawing.Color.Silver
        Me.lblStep3.Location = New System.Drawing.Point(204, 8)
        Me.lblStep3.Name = "lblStep3"
        Me.lblStep3.Size = New System.Drawing.Size(87, 19)
        Me.lblStep3.TabIndex = 51
        Me.lblStep3.Text = "Complete"
        '
        'lblStep12
        '
        Me.lblStep12.AutoSize = True
        Me.lblStep12.ForeColor = System.Drawing.Color.Silver
        Me.lblStep12.Location = New System.Drawing.Point(80, 12)
        Me.lblStep12.Name = "lblStep12"
        Me.lblStep12.Size = New System.Drawing.Size(15, 13)
        Me.lblStep12.TabIndex = 52
        Me.lblStep12.Text = ">"
        '
        'lblStep23
        '
        Me.lblStep23.AutoSize = True
        Me.lblStep23.ForeColor = System.Drawing.Color.Silver
        Me.lblStep23.Location = New System.Drawing.Point(178, 12)
        Me.lblStep23.Name = "lblStep23"
        Me.lblStep23.Size = New System.Drawing.Size(15, 13)
        Me.lblStep23.TabIndex = 53
        Me.lblStep23.Text = ">"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblStep3)
        Me.Panel1.Controls.Add(Me.lblStep23)
        Me.Panel1.Controls.Add(Me.lblStep1)
        Me.Panel1.Controls.Add(Me.lblStep12)
        Me.Panel1.Controls.Add(Me.lblStep2)
        Me.Panel1.Location = New System.Drawing.Point(15, 38)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 37)
        Me.Panel1.TabIndex = 54
        '
        'audioSoundRecorder1
        '
        Me.audioSoundRecorder1.EncodeAacCustomString = Nothing
        Me.audioSoundRecorder1.EncodeAacMode = AudioSoundRecorder.enumAacEncodeModes.Radio
        Me.audioSoundRecorder1.EncodeAacQuality = 0.0!
        Me.audioSoundRecorder1.EncodeAacWrapInMP4 = False
        Me.audioSoundRecorder1.EncodeFormatForCdRipping = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.audioSoundRecorder1.EncodeFormatForExporting = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.audioSoundRecorder1.EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Mp3
        Me.audioSoundRecorder1.EncodeMp3ABR = 0S
        Me.audioSoundRecorder1.EncodeMp3CBR = 0S
        Me.audioSoundRecorder1.EncodeMp3CustomString = Nothing
        Me.audioSoundRecorder1.EncodeMp3Downmix = False
        Me.audioSoundRecorder1.EncodeMp3Mode = AudioSoundRecorder.enumMp3EncodeModes.Constrained_Bit_Rate
        Me.audioSoundRecorder1.EncodeMp3Presets = AudioSoundRecorder.enumMp3EncodePresets.No_Preset
        Me.audioSoundRecorder1.EncodeOggBitrate = -1S
        Me.audioSoundRecorder1.EncodeOggCustomString = ""
        Me.audioSoundRecorder1.EncodeOggDownmix = False
        Me.audioSoundRecorder1.EncodeOggMode = AudioSoundRecorder.enumOggEncodeModes.Quality
        Me.audioSoundRecorder1.EncodeOggQuality = 3.0!
        Me.audioSoundRecorder1.EncodeOggResampleFreq = -1S
        Me.audioSoundRecorder1.EncodeWmaCBR = -1
        Me.audioSoundRecorder1.EncodeWmaMode = AudioSoundRecorder.enumWmaEncodeModes.VBR
        Me.audioSoundRecorder1.EncodeWmaVBRQuality = 100
        Me.audioSoundRecorder1.Location = New System.Drawing.Point(379, 70)
        Me.audioSoundRecorder1.Name = "audioSoundRecorder1"
        Me.audioSoundRecorder1.SilenceThreshold = CType(0, Short)
        Me.audioSoundRecorder1.Size = New System.Drawing.Size(48, 48)
        Me.audioSoundRecorder1.TabIndex = 55
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lblRecordAudioFrom)
        Me.GroupBox3.Controls.Add(Me.lblPlaybackDevice)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.audioSoundRecorder1)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(15, 478)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(501, 148)
        Me.GroupBox3.TabIndex = 56
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Step 3: Settings Completed."
        '
        'lblRecordAudioFrom
        '
        Me.lblRecordAudioFrom.AutoEllipsis = True
        Me.lblRecordAudioFrom.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRecordAudioFrom.Location = New System.Drawing.Point(133, 99)
        Me.lblRecordAudioFrom.Name = "lblRecordAudioFrom"
        Me.lblRecordAudioFrom.Size = New System.Drawing.Size(347, 13)
        Me.lblRecordAudioFrom.TabIndex = 59
        Me.lblRecordAudioFrom.Text = " "
        '
        'lblPlaybackDevice
        '
        Me.lblPlaybackDevice.AutoEllipsis = True
        Me.lblPlaybackDevice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlaybackDevice.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblPlaybackDevice.Location = New System.Drawing.Point(133, 76)
        Me.lblPlaybackDevice.Name = "lblPlaybackDevice"
        Me.lblPlaybackDevice.Size = New System.Drawing.Size(347, 13)
        Me.lblPlaybackDevice.TabIndex = 58
        Me.lblPlaybackDevice.Text = " "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 13)
        Me.Label8.TabIndex = 57
        Me.Label8.Text = "Record audio from:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(102, 13)
        Me.Label6.TabIndex = 56
        Me.Label6.Text = "Playback Device:"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(10, 30)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(470, 37)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "Operating system sound settings for recording audio of what you hear from speaker" & _
            "s have been completed."
        '
        'btnPre
        '
        Me.btnPre.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPre.isAutoSize = True
        Me.btnPre.Location = New System.Drawing.Point(348, 678)
        Me.btnPre.Name = "btnPre"
        Me.btnPre.Size = New System.Drawing.Size(89, 22)
        Me.btnPre.TabIndex = 58
        Me.btnPre.Title = "< Previous"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.isAutoSize = True
        Me.btnNext.Location = New System.Drawing.Point(443, 678)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(73, 22)
        Me.btnNext.TabIndex = 57
        Me.btnNext.Title = "Next >"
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
        Me.MyForm1.Size = New System.Drawing.Size(542, 716)
        Me.MyForm1.TabIndex = 45
        Me.MyForm1.Title = "Quick Settings"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 688)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(204, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "Reset from Settings->Recording Settings"
        '
        'llOpenSoundDialog
        '
        Me.llOpenSoundDialog.AutoSize = True
        Me.llOpenSoundDialog.Location = New System.Drawing.Point(17, 80)
        Me.llOpenSoundDialog.Name = "llOpenSoundDialog"
        Me.llOpenSoundDialog.Size = New System.Drawing.Size(151, 13)
        Me.llOpenSoundDialog.TabIndex = 60
        Me.llOpenSoundDialog.TabStop = True
        Me.llOpenSoundDialog.Text = "Click to open the Sound dialog"
        '
        'frmWelcomeRecording
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(209, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(542, 716)
        Me.Controls.Add(Me.llOpenSoundDialog)
        Me.Controls.Add(Me.cbDontShow)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnPre)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MyForm1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWelcomeRecording"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Set the Default Playback Device"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbPlaybackDevices As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbDontShow As System.Windows.Forms.CheckBox
    Friend WithEvents MyForm1 As StreamingAudioRecorder.myForm
    Friend WithEvents btnTest As StreamingAudioRecorder.clsButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRecordingDevices As System.Windows.Forms.ComboBox
    Friend WithEvents lblStep1 As System.Windows.Forms.Label
    Friend WithEvents lblStep3 As System.Windows.Forms.Label
    Friend WithEvents lblStep2 As System.Windows.Forms.Label
    Friend WithEvents lblStep12 As System.Windows.Forms.Label
    Friend WithEvents lblStep23 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents audioSoundRecorder1 As AudioSoundRecorder.AudioSoundRecorder
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnPre As StreamingAudioRecorder.clsButton
    Friend WithEvents btnNext As StreamingAudioRecorder.clsButton
    Friend WithEvents rbDeviceSound As System.Windows.Forms.RadioButton
    Friend WithEvents rbSystemSound As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblRecordAudioFrom As System.Windows.Forms.Label
    Friend WithEvents lblPlaybackDevice As System.Windows.Forms.Label
    Friend WithEvents llOpenSoundDialog As System.Windows.Forms.LinkLabel
End Class

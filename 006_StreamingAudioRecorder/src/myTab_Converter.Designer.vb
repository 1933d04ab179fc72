Imports System.ComponentModel
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTab_Converter
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myTab_Converter))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel_Converter = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnPlay = New System.Windows.Forms.Button()
        Me.buttonStartRecording = New System.Windows.Forms.Button()
        Me.buttonPauseRecording = New System.Windows.Forms.Button()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.PanelRecordingItems = New System.Windows.Forms.Panel()
        Me.audioSoundRecorder1 = New AudioSoundRecorder.AudioSoundRecorder()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.LabelStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.LabelTotalDuration = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1.SuspendLayout()
        Me.Panel_Converter.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(234, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.Panel1.Controls.Add(Me.Panel_Converter)
        Me.Panel1.Location = New System.Drawing.Point(1, 1)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(452, 370)
        Me.Panel1.TabIndex = 0
        '
        'Panel_Converter
        '
        Me.Panel_Converter.BackColor = System.Drawing.Color.White
        Me.Panel_Converter.Controls.Add(Me.Panel3)
        Me.Panel_Converter.Controls.Add(Me.PanelRecordingItems)
        Me.Panel_Converter.Controls.Add(Me.audioSoundRecorder1)
        Me.Panel_Converter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_Converter.Location = New System.Drawing.Point(0, 0)
        Me.Panel_Converter.Margin = New System.Windows.Forms.Padding(0)
        Me.Panel_Converter.Name = "Panel_Converter"
        Me.Panel_Converter.Size = New System.Drawing.Size(452, 370)
        Me.Panel_Converter.TabIndex = 23
        '
        'Panel3
        '
        Me.Panel3.BackgroundImage = My.Resources.Resources.myTab_Form_Controll_BG
        Me.Panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.btnOptions)
        Me.Panel3.Controls.Add(Me.btnEdit)
        Me.Panel3.Controls.Add(Me.btnPlay)
        Me.Panel3.Controls.Add(Me.buttonStartRecording)
        Me.Panel3.Controls.Add(Me.buttonPauseRecording)
        Me.Panel3.Controls.Add(Me.btnRemove)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(452, 43)
        Me.Panel3.TabIndex = 42
        '
        'btnOptions
        '
        Me.btnOptions.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnOptions.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOptions.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOptions.ImageIndex = 6
        Me.btnOptions.ImageList = Me.ImageList1
        Me.btnOptions.Location = New System.Drawing.Point(226, 9)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.btnOptions.Size = New System.Drawing.Size(88, 26)
        Me.btnOptions.TabIndex = 6
        Me.btnOptions.Text = "Settings..."
        Me.btnOptions.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "recording_pause.png")
        Me.ImageList1.Images.SetKeyName(1, "recording_play.png")
        Me.ImageList1.Images.SetKeyName(2, "recording_remove.png")
        Me.ImageList1.Images.SetKeyName(3, "recording_start.png")
        Me.ImageList1.Images.SetKeyName(4, "recording_stop.png")
        Me.ImageList1.Images.SetKeyName(5, "recording_edit.png")
        Me.ImageList1.Images.SetKeyName(6, "recording_options.png")
        '
        'btnEdit
        '
        Me.btnEdit.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnEdit.Enabled = False
        Me.btnEdit.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.ImageIndex = 5
        Me.btnEdit.ImageList = Me.ImageList1
        Me.btnEdit.Location = New System.Drawing.Point(383, 9)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.btnEdit.Size = New System.Drawing.Size(55, 26)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnPlay
        '
        Me.btnPlay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnPlay.Enabled = False
        Me.btnPlay.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnPlay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlay.ImageIndex = 1
        Me.btnPlay.ImageList = Me.ImageList1
        Me.btnPlay.Location = New System.Drawing.Point(320, 9)
        Me.btnPlay.Name = "btnPlay"
        Me.btnPlay.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.btnPlay.Size = New System.Drawing.Size(57, 26)
        Me.btnPlay.TabIndex = 5
        Me.btnPlay.Text = "Play"
        Me.btnPlay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnPlay.UseVisualStyleBackColor = True
        '
        'buttonStartRecording
        '
        Me.buttonStartRecording.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.buttonStartRecording.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.buttonStartRecording.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buttonStartRecording.ImageIndex = 3
        Me.buttonStartRecording.ImageList = Me.ImageList1
        Me.buttonStartRecording.Location = New System.Drawing.Point(6, 9)
        Me.buttonStartRecording.Name = "buttonStartRecording"
        Me.buttonStartRecording.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.buttonStartRecording.Size = New System.Drawing.Size(53, 26)
        Me.buttonStartRecording.TabIndex = 0
        Me.buttonStartRecording.Text = "On"
        Me.buttonStartRecording.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buttonStartRecording.UseVisualStyleBackColor = True
        '
        'buttonPauseRecording
        '
        Me.buttonPauseRecording.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.buttonPauseRecording.Enabled = False
        Me.buttonPauseRecording.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.buttonPauseRecording.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.buttonPauseRecording.ImageIndex = 0
        Me.buttonPauseRecording.ImageList = Me.ImageList1
        Me.buttonPauseRecording.Location = New System.Drawing.Point(65, 9)
        Me.buttonPauseRecording.Name = "buttonPauseRecording"
        Me.buttonPauseRecording.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.buttonPauseRecording.Size = New System.Drawing.Size(70, 26)
        Me.buttonPauseRecording.TabIndex = 2
        Me.buttonPauseRecording.Text = "Pause"
        Me.buttonPauseRecording.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.buttonPauseRecording.UseVisualStyleBackColor = True
        '
        'btnRemove
        '
        Me.btnRemove.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnRemove.Enabled = False
        Me.btnRemove.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.ImageIndex = 2
        Me.btnRemove.ImageList = Me.ImageList1
        Me.btnRemove.Location = New System.Drawing.Point(141, 9)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.btnRemove.Size = New System.Drawing.Size(79, 26)
        Me.btnRemove.TabIndex = 3
        Me.btnRemove.Text = "Remove"
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnRemove.UseVisualStyleBackColor = True
        '
        'PanelRecordingItems
        '
        Me.PanelRecordingItems.AutoScroll = True
        Me.PanelRecordingItems.Location = New System.Drawing.Point(3, 49)
        Me.PanelRecordingItems.Name = "PanelRecordingItems"
        Me.PanelRecordingItems.Padding = New System.Windows.Forms.Padding(5)
        Me.PanelRecordingItems.Size = New System.Drawing.Size(446, 316)
        Me.PanelRecordingItems.TabIndex = 41
        '
        'audioSoundRecorder1
        '
        Me.audioSoundRecorder1.EncodeAacCustomString = Nothing
        Me.audioSoundRecorder1.EncodeAacMode = AudioSoundRecorder.enumAacEncodeModes.aacEncodeModeVBR
        Me.audioSoundRecorder1.EncodeAacQuality = 0.0!
        Me.audioSoundRecorder1.EncodeAacWrapInMP4 = False
        Me.audioSoundRecorder1.EncodeFormatForCdRipping = AudioSoundRecorder.enumEncodingFormats.Encode_Wav
        Me.audioSoundRecorder1.EncodeFormatForExporting = AudioSoundRecorder.enumEncodingFormats.Encode_Wav
        Me.audioSoundRecorder1.EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Wav
        Me.audioSoundRecorder1.EncodeMp3ABR = 0
        Me.audioSoundRecorder1.EncodeMp3CBR = 0
        Me.audioSoundRecorder1.EncodeMp3CustomString = Nothing
        Me.audioSoundRecorder1.EncodeMp3Downmix = False
        Me.audioSoundRecorder1.EncodeMp3Mode = AudioSoundRecorder.enumMp3EncodeModes.mp3EncodeModeCBR
        Me.audioSoundRecorder1.EncodeMp3Presets = AudioSoundRecorder.enumMp3EncodePresets.mp3EncodePresetCustomCBR
        Me.audioSoundRecorder1.EncodeOggBitrate = -1
        Me.audioSoundRecorder1.EncodeOggCustomString = ""
        Me.audioSoundRecorder1.EncodeOggDownmix = False
        Me.audioSoundRecorder1.EncodeOggMode = AudioSoundRecorder.enumOggEncodeModes.oggEncodeModeVBR
        Me.audioSoundRecorder1.EncodeOggQuality = 3.0!
        Me.audioSoundRecorder1.EncodeOggResampleFreq = -1
        Me.audioSoundRecorder1.EncodeWmaCBR = -1
        Me.audioSoundRecorder1.EncodeWmaMode = AudioSoundRecorder.enumWmaEncodeModes.wmaEncodeModeVBR
        Me.audioSoundRecorder1.EncodeWmaVBRQuality = 100
        Me.audioSoundRecorder1.Location = New System.Drawing.Point(370, 231)
        Me.audioSoundRecorder1.Name = "audioSoundRecorder1"
        Me.audioSoundRecorder1.SilenceThreshold = CType(0, Short)
        Me.audioSoundRecorder1.Size = New System.Drawing.Size(48, 48)
        Me.audioSoundRecorder1.TabIndex = 40
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackgroundImage = My.Resources.Resources.myTab_Form_Controll_BG
        Me.Panel2.Controls.Add(Me.StatusStrip1)
        Me.Panel2.Location = New System.Drawing.Point(1, 372)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(452, 24)
        Me.Panel2.TabIndex = 1
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.Color.Transparent
        Me.StatusStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LabelStatus, Me.ToolStripStatusLabel1, Me.LabelTotalDuration})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 2)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(452, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 10
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'LabelStatus
        '
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(63, 17)
        Me.LabelStatus.Text = "Status: Idle"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Enabled = False
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.Color.Silver
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(17, 17)
        Me.ToolStripStatusLabel1.Text = " | "
        '
        'LabelTotalDuration
        '
        Me.LabelTotalDuration.Name = "LabelTotalDuration"
        Me.LabelTotalDuration.Size = New System.Drawing.Size(195, 17)
        Me.LabelTotalDuration.Text = "Recorded sound duration: 00:00:00.00"
        '
        'myTab_Converter
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(94, Byte), Integer), CType(CType(176, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTab_Converter"
        Me.Size = New System.Drawing.Size(454, 397)
        Me.Panel1.ResumeLayout(False)
        Me.Panel_Converter.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel_Converter As System.Windows.Forms.Panel
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LabelStatus As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents audioSoundRecorder1 As AudioSoundRecorder.AudioSoundRecorder
    Friend WithEvents LabelTotalDuration As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PanelRecordingItems As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents buttonStartRecording As System.Windows.Forms.Button
    Friend WithEvents buttonPauseRecording As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnPlay As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnOptions As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myMainForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(myMainForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pic_Top = New System.Windows.Forms.Panel
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.munSettings = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.RecordingSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.munTools = New System.Windows.Forms.ToolStripMenuItem
        Me.AudioRecorderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AudioConverterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.munTools_AudioEditor = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.munTools_CDRipper = New System.Windows.Forms.ToolStripMenuItem
        Me.munTools_CDBurner = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.ID3TagEditorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.munHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.munHelp_OnlineSupport = New System.Windows.Forms.ToolStripMenuItem
        Me.munHelp_Register = New System.Windows.Forms.ToolStripMenuItem
        Me.munHelp_Update = New System.Windows.Forms.ToolStripMenuItem
        Me.SupportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.munHelp_About = New System.Windows.Forms.ToolStripMenuItem
        Me.btnMin = New StreamingAudioRecorder.myButton
        Me.btnClose = New StreamingAudioRecorder.myButton
        Me.pic_Top.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackgroundImage = My.Resources.Resources.bottombg
        Me.Panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 571)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(464, 3)
        Me.Panel1.TabIndex = 0
        '
        'pic_Top
        '
        Me.pic_Top.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pic_Top.BackgroundImage = My.Resources.Resources.topbg
        Me.pic_Top.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pic_Top.Controls.Add(Me.MenuStrip1)
        Me.pic_Top.Controls.Add(Me.btnMin)
        Me.pic_Top.Controls.Add(Me.btnClose)
        Me.pic_Top.Location = New System.Drawing.Point(0, 0)
        Me.pic_Top.Name = "pic_Top"
        Me.pic_Top.Size = New System.Drawing.Size(464, 23)
        Me.pic_Top.TabIndex = 1
        '
        'MenuStrip1
        '
        Me.MenuStrip1.AutoSize = False
        Me.MenuStrip1.BackColor = System.Drawing.Color.Transparent
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.munSettings, Me.munTools, Me.munHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(256, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(155, 23)
        Me.MenuStrip1.TabIndex = 13
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'munSettings
        '
        Me.munSettings.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadSettingsToolStripMenuItem, Me.RecordingSettingsToolStripMenuItem})
        Me.munSettings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munSettings.Name = "munSettings"
        Me.munSettings.Size = New System.Drawing.Size(58, 19)
        Me.munSettings.Text = "&Settings"
        '
        'DownloadSettingsToolStripMenuItem
        '
        Me.DownloadSettingsToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.DownloadSettingsToolStripMenuItem.Image = My.Resources.Resources.options
        Me.DownloadSettingsToolStripMenuItem.Name = "DownloadSettingsToolStripMenuItem"
        Me.DownloadSettingsToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.DownloadSettingsToolStripMenuItem.Text = "&Download settings..."
        '
        'RecordingSettingsToolStripMenuItem
        '
        Me.RecordingSettingsToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.RecordingSettingsToolStripMenuItem.Image = My.Resources.Resources.options
        Me.RecordingSettingsToolStripMenuItem.Name = "RecordingSettingsToolStripMenuItem"
        Me.RecordingSettingsToolStripMenuItem.Size = New System.Drawing.Size(175, 22)
        Me.RecordingSettingsToolStripMenuItem.Text = "&Recording settings..."
        '
        'munTools
        '
        Me.munTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AudioRecorderToolStripMenuItem, Me.AudioConverterToolStripMenuItem, Me.munTools_AudioEditor, Me.ToolStripMenuItem1, Me.munTools_CDRipper, Me.munTools_CDBurner, Me.ToolStripMenuItem2, Me.ID3TagEditorToolStripMenuItem})
        Me.munTools.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munTools.Name = "munTools"
        Me.munTools.Size = New System.Drawing.Size(44, 19)
        Me.munTools.Text = "&Tools"
        '
        'AudioRecorderToolStripMenuItem
        '
        Me.AudioRecorderToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.AudioRecorderToolStripMenuItem.Image = CType(resources.GetObject("AudioRecorderToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AudioRecorderToolStripMenuItem.Name = "AudioRecorderToolStripMenuItem"
        Me.AudioRecorderToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.AudioRecorderToolStripMenuItem.Text = "Audio &Recorder"
        '
        'AudioConverterToolStripMenuItem
        '
        Me.AudioConverterToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.AudioConverterToolStripMenuItem.Image = My.Resources.Resources.menu_convert
        Me.AudioConverterToolStripMenuItem.Name = "AudioConverterToolStripMenuItem"
        Me.AudioConverterToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.AudioConverterToolStripMenuItem.Text = "Audio &Converter..."
        '
        'munTools_AudioEditor
        '
        Me.munTools_AudioEditor.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munTools_AudioEditor.Image = My.Resources.Resources.recording_edit
        Me.munTools_AudioEditor.Name = "munTools_AudioEditor"
        Me.munTools_AudioEditor.Size = New System.Drawing.Size(165, 22)
        Me.munTools_AudioEditor.Text = "Audio &Editor..."
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(162, 6)
        '
        'munTools_CDRipper
        '
        Me.munTools_CDRipper.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munTools_CDRipper.Image = My.Resources.Resources.audio_cd
        Me.munTools_CDRipper.Name = "munTools_CDRipper"
        Me.munTools_CDRipper.Size = New System.Drawing.Size(165, 22)
        Me.munTools_CDRipper.Text = "CD Ri&pper..."
        '
        'munTools_CDBurner
        '
        Me.munTools_CDBurner.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munTools_CDBurner.Image = My.Resources.Resources.menu_cd_burn
        Me.munTools_CDBurner.Name = "munTools_CDBurner"
        Me.munTools_CDBurner.Size = New System.Drawing.Size(165, 22)
        Me.munTools_CDBurner.Text = "CD &Burner..."
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(162, 6)
        '
        'ID3TagEditorToolStripMenuItem
        '
        Me.ID3TagEditorToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.ID3TagEditorToolStripMenuItem.Image = My.Resources.Resources.tag_blue_edit
        Me.ID3TagEditorToolStripMenuItem.Name = "ID3TagEditorToolStripMenuItem"
        Me.ID3TagEditorToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ID3TagEditorToolStripMenuItem.Text = "ID3 &Tag Editor..."
        '
        'munHelp
        '
        Me.munHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.munHelp_OnlineSupport, Me.munHelp_Register, Me.munHelp_Update, Me.SupportToolStripMenuItem, Me.munHelp_About})
        Me.munHelp.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munHelp.Name = "munHelp"
        Me.munHelp.Size = New System.Drawing.Size(40, 19)
        Me.munHelp.Text = "&Help"
        '
        'munHelp_OnlineSupport
        '
        Me.munHelp_OnlineSupport.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munHelp_OnlineSupport.Image = My.Resources.Resources.menu_help
        Me.munHelp_OnlineSupport.Name = "munHelp_OnlineSupport"
        Me.munHelp_OnlineSupport.Size = New System.Drawing.Size(174, 22)
        Me.munHelp_OnlineSupport.Text = "&Online support"
        '
        'munHelp_Register
        '
        Me.munHelp_Register.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munHelp_Register.Name = "munHelp_Register"
        Me.munHelp_Register.Size = New System.Drawing.Size(174, 22)
        Me.munHelp_Register.Text = "&Register..."
        '
        'munHelp_Update
        '
        Me.munHelp_Update.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munHelp_Update.Name = "munHelp_Update"
        Me.munHelp_Update.Size = New System.Drawing.Size(174, 22)
        Me.munHelp_Update.Text = "Check for &updates..."
        '
        'SupportToolStripMenuItem
        '
        Me.SupportToolStripMenuItem.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.SupportToolStripMenuItem.Name = "SupportToolStripMenuItem"
        Me.SupportToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.SupportToolStripMenuItem.Text = "Support"
        '
        'munHelp_About
        '
        Me.munHelp_About.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.munHelp_About.Image = My.Resources.Resources.menu_about
        Me.munHelp_About.Name = "munHelp_About"
        Me.munHelp_About.Size = New System.Drawing.Size(174, 22)
        Me.munHelp_About.Text = "&About..."
        '
        'btnMin
        '
        Me.btnMin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMin.BackColor = System.Drawing.Color.Transparent
        Me.btnMin.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnMin.Location = New System.Drawing.Point(422, 4)
        Me.btnMin.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnMin.MouseDown_Image = My.Resources.Resources.min3
        Me.btnMin.MouseNormal_Image = My.Resources.Resources.min1
        Me.btnMin.MouseOver_Image = My.Resources.Resources.min2
        Me.btnMin.Name = "btnMin"
        Me.btnMin.Size = New System.Drawing.Size(17, 16)
        Me.btnMin.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.Color.Transparent
        Me.btnClose.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnClose.Location = New System.Drawing.Point(441, 4)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.MouseDown_Image = My.Resources.Resources.close3
        Me.btnClose.MouseNormal_Image = My.Resources.Resources.close1
        Me.btnClose.MouseOver_Image = My.Resources.Resources.close2
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(17, 16)
        Me.btnClose.TabIndex = 0
        '
        'myMainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BackgroundImage = My.Resources.Resources.mainbg
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Controls.Add(Me.pic_Top)
        Me.Controls.Add(Me.Panel1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myMainForm"
        Me.Size = New System.Drawing.Size(464, 574)
        Me.pic_Top.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pic_Top As System.Windows.Forms.Panel
    Friend WithEvents btnMin As myButton
    Friend WithEvents btnClose As myButton
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents munTools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munTools_AudioEditor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munHelp_OnlineSupport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munHelp_Register As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munHelp_Update As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munHelp_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AudioConverterToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munTools_CDRipper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents munTools_CDBurner As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AudioRecorderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ID3TagEditorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents munSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RecordingSettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class

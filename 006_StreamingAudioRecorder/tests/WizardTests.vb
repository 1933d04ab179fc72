Imports System.IO
Imports StreamingAudioRecorder
Imports Xunit

<Collection("program")>
Public Class WizardTests
    ReadOnly standIns As StandIns

    Public Sub New(ByVal standIns As StandIns)
        Me.standIns = standIns
    End Sub

    <Fact>
    Public Sub TheWizardListsDevicesTestsAndRoutesOnFinish()
        ' No playback device chosen yet and system sound selected, so the wizard opens with the
        ' system-sound option on.
        Config.Recording_RealPlaybackDeviceName = ""
        Config.Recording_RecordFromType = Config.RecordFrom.SystemSound
        Using wizard As New frmWelcomeRecording
            wizard.Show()
            ' The third group box fits inside the window's width.
            Assert.True(wizard.GroupBox3.Right <= wizard.ClientSize.Width)
            Assert.Equal({"Speakers (High Definition Audio Device)", "Headphones (USB Audio Device)"}, wizard.cmbPlaybackDevices.Items.Cast(Of String))
            Assert.Equal({"Microphone (High Definition Audio Device)"}, wizard.cmbRecordingDevices.Items.Cast(Of String))
            ' Read from Config right after Show, because opening the wizard alone stores this
            ' name.
            Assert.Equal("Line 1 (Zenvitor_AudioDevice)", Config.Recording_ZenvitorAudioRecordingDeviceName)
            Assert.True(wizard.rbSystemSound.Checked)
            ' Test toggles: while testing the button reads Stop and the playback list is locked.
            wizard.btnTest.PerformClick()
            Assert.Equal("Stop", wizard.btnTest.Title)
            Assert.False(wizard.cmbPlaybackDevices.Enabled)
            wizard.btnTest.PerformClick()
            Assert.Equal("Test", wizard.btnTest.Title)
            ' Chooses the second device, which the summary page and Config then show.
            wizard.cmbPlaybackDevices.SelectedIndex = 1
            wizard.btnNext.PerformClick()
            Assert.True(wizard.GroupBox2.Visible)
            ' Back and Next move between group boxes; two more Next presses reach the last page,
            ' where the button reads Finish.
            wizard.btnPre.PerformClick()
            Assert.True(wizard.GroupBox1.Visible)
            wizard.btnNext.PerformClick()
            wizard.btnNext.PerformClick()
            Assert.Equal("Finish", wizard.btnNext.Title)
            Assert.Equal("Headphones (USB Audio Device)", wizard.lblPlaybackDevice.Text)
            ' Ticking "don't show" before Finish turns off the quick settings.
            wizard.cbDontShow.Checked = True
            wizard.btnNext.PerformClick()
        End Using
        Assert.False(Config.Recording_ShowQuickSettings)
        Assert.Equal("Headphones (USB Audio Device)", Config.Recording_RealPlaybackDeviceName)
        Assert.Equal(2S, Config.Recording_RealPlaybackDeviceID)
        Assert.Equal("1", File.ReadAllText(Path.Combine(standIns.Folder, "sound", "default-playback.txt")))
        ' The repeater starts in the background, so the test waits half a second before checking
        ' it.
        Threading.Thread.Sleep(500)
        Assert.True(Tools.CheckZenvitorAudioRepeaterIsRunning)
        ' The repeater's arguments name the chosen device as its output.
        Assert.Contains("/Output:""Headphones (USB Audio Device)""", Tools.Audio.LastArgsOfAudioRepeater)
    End Sub

    <Fact>
    Public Sub RecordingSettingsSaveOnOKOnly()
        ' Format 1 with silence discarding off, so the threshold box starts disabled.
        Config.Recording_OutputFormat = 1
        Config.Recording_DiscardSilence = False
        Using settings As New frmRecordSettings
            settings.Show()
            Assert.Equal("WAV - Wave PCM", settings.cmbFormat.Text)
            Assert.False(settings.numThreshold.Enabled)
            settings.cmbFormat.SelectedIndex = 2
            ' Cancel keeps format 1 despite the change to index 2.
            settings.btnCancel.PerformClick()
        End Using
        Assert.Equal(1, Config.Recording_OutputFormat)
        Using settings As New frmRecordSettings
            settings.Show()
            settings.cmbFormat.SelectedIndex = 0
            ' Ticking Discard silence enables the threshold, so 9 can be set.
            settings.cbDiscardSilence.Checked = True
            settings.numThreshold.Value = 9
            settings.btnOK.PerformClick()
        End Using
        Assert.Equal(0, Config.Recording_OutputFormat)
        Assert.True(Config.Recording_DiscardSilence)
        ' 9S: the threshold is stored as a Short.
        Assert.Equal(9S, Config.Recording_SilenceThreshold)
    End Sub
End Class

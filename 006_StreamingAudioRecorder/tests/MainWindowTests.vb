Imports System.IO
Imports StreamingAudioRecorder
Imports Xunit

<Collection("program")>
Public Class MainWindowTests
    ReadOnly standIns As StandIns

    Public Sub New(ByVal standIns As StandIns)
        Me.standIns = standIns
    End Sub

    <Fact>
    Public Sub TheWindowShowsTheRecorderAndMinimises()
        ' Uses the project's default frmMain instance, the same one RecorderTests reads the player
        ' from, and not a new window.
        Dim window As frmMain = StreamingAudioRecorder.My.MyProject.Forms.frmMain
        window.Show()
        Assert.Equal(FormBorderStyle.None, window.FormBorderStyle)
        Assert.Same(window, window.MyMainForm1.Form)
        Assert.True(window.MyTabControl1.Recorder.Visible)
        ' Reading Recorder creates the tab on first use and runs InitRecordingSystem, so this also
        ' checks that a device was found.
        Assert.True(window.MyTabControl1.Recorder.HasDevice)
        ' All three menus fit on the strip, and the strip leaves the title bar's buttons free.
        With window.MyMainForm1
            ' Placement Main means no menu was pushed into the overflow.
            Assert.All(.MenuStrip1.Items.Cast(Of ToolStripItem), Sub(item) Assert.Equal(ToolStripItemPlacement.Main, item.Placement))
            ' From left to right come the menu strip, then minimise, then close, and all of them
            ' lie within the top picture's width.
            Assert.True(.MenuStrip1.Right <= .btnMin.Left AndAlso .btnMin.Right <= .btnClose.Left AndAlso .btnClose.Right <= .pic_Top.Width)
        End With
        window.MyMainForm1.AudioRecorderToolStripMenuItem.PerformClick()
        Assert.Equal(Tab.Converter, window.MyTabControl1.MyTabSwitch1.TabStatus)
        Dim minimised As Boolean = False
        AddHandler window.MyMainForm1.Min, Sub() minimised = True
        ' OnClick is protected on Control, so it is called through reflection to raise btnMin's
        ' Click.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(window.MyMainForm1.btnMin, {EventArgs.Empty})
        Assert.True(minimised)
    End Sub

    <Fact>
    Public Sub DownloadSettingsSaveOnOKOnly()
        ' Known starting values, so the test can show that Cancel leaves them unchanged.
        Config.Download_OutputFolder = "/music"
        Config.Download_PlaySound = True
        Using settings As New frmDownloadSettings
            settings.Show()
            Assert.Equal("/music", settings.txtDownloadOutputFolder.Text)
            settings.txtDownloadOutputFolder.Text = "/elsewhere"
            settings.cbDownloadPlaySound.Checked = False
            ' Cancel must drop both the edited folder and the sound choice.
            settings.btnCancel.PerformClick()
        End Using
        Assert.Equal("/music", Config.Download_OutputFolder)
        Using settings As New frmDownloadSettings
            settings.Show()
            settings.txtDownloadOutputFolder.Text = standIns.Folder
            settings.cbDownloadPlaySound.Checked = False
            ' Open folder passes the folder text to the opener found on PATH, and WasOpened checks
            ' for it below.
            settings.btnOpenFolder.PerformClick()
            settings.btnOK.PerformClick()
        End Using
        Assert.Equal(standIns.Folder, Config.Download_OutputFolder)
        Assert.False(Config.Download_PlaySound)
        ' The opener runs as a separate process, so WasOpened polls 31 times at 100 ms, about 3
        ' seconds.
        Assert.True(standIns.WasOpened(standIns.Folder))
    End Sub

    <Fact>
    Public Sub HelpAddressesGoToTheOpener()
        Dim window As New frmMain
        window.MyMainForm1.munHelp_OnlineSupport.PerformClick()
        window.MyMainForm1.SupportToolStripMenuItem.PerformClick()
        Assert.True(standIns.WasOpened(Config.URL_OnlineHelp))
        Assert.True(standIns.WasOpened(Config.URL_Support))
    End Sub

    <Fact>
    Public Sub AboutShowsTheVersionAndTheTrialState()
        Using about As New frmAbout With {.ShowReg = True}
            about.Show()
            Assert.EndsWith("version " & My.Application.Info.Version.ToString, about.lblVersion.Text)
            Assert.Equal("Unregistered (trial version)", about.lblReg.Text)
        End Using
    End Sub

    <Fact>
    Public Sub RegisteringChecksTheAddressThenTheLicenceServerRefuses()
        Dim message As String = ""
        ' Checks run in order, each returning False with its own message: first the address
        ' format, then a blank code (a single space counts as blank), then the licence server.
        Assert.False(Reg.Register("no-address", "1234", message))
        Assert.Equal("Please enter a valid e-mail address.", message)
        Assert.False(Reg.Register("me@example.com", " ", message))
        Assert.Equal("Please enter your registration code.", message)
        Assert.False(Reg.Register("me@example.com", "ABCD-1234", message))
        Assert.Equal("The registration code is not valid for this e-mail address.", message)
        Assert.False(Reg.Registered)
        ' Spaces around an address are accepted, but a domain without a dot, such as b, is not.
        Assert.True(Reg.IsValidEmail(" a.b@c.org "))
        Assert.False(Reg.IsValidEmail("a@b"))
    End Sub

    <Fact>
    Public Sub TheUpdateCheckComparesVersions()
        Dim update As String = Path.Combine(standIns.Folder, "web", "update", "StreamingAudioRecorder", "update.xml")
        ' This program's version is the running program's (here the test runner's).
        Dim current As Version = My.Application.Info.Version
        ' & binds more loosely than +, so Minor + 1 is computed first; for a 1.1.x runner this
        ' writes 1.2, which must count as newer.
        File.WriteAllText(update, "<Zenvitor><AppVersion>" & current.Major & "." & current.Minor + 1 & "</AppVersion></Zenvitor>")
        Assert.True(Func.DetectedNewVersion)
        ' An equal version is not a new one.
        File.WriteAllText(update, "<Zenvitor><AppVersion>" & current.ToString & "</AppVersion></Zenvitor>")
        Assert.False(Func.DetectedNewVersion)
        ' With the file gone there is nothing to serve, and the check reports no update.
        File.Delete(update)
        Assert.False(Func.DetectedNewVersion)
    End Sub

    <Fact>
    Public Sub SettingsPersistAndSizesRead()
        Config.Recording_RecordFromType = Config.RecordFrom.DeviceSoud
        Config.Recording_SilenceThreshold = 12
        Assert.Equal(Config.RecordFrom.DeviceSoud, Config.Recording_RecordFromType)
        ' 12S: the threshold reads back as a Short.
        Assert.Equal(12S, Config.Recording_SilenceThreshold)
        ' 1536 bytes is 1.5 KB, and an exact 2 MB shows with no decimals.
        Assert.Equal("1.5 KB", Tools.FormatSize(1536, 2))
        Assert.Equal("2 MB", Tools.FormatSize(2 * 1024 * 1024, 2))
    End Sub
End Class

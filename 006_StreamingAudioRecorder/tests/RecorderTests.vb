Imports System.IO
Imports System.Threading
Imports StreamingAudioRecorder
Imports Xunit

' The recorder tab records from the stand-in sound system, its events coming through this
' thread's message loop; a timer answers the trial reminder with Continue.
<Collection("program")>
Public Class RecorderTests
    Implements IDisposable

    ReadOnly standIns As StandIns
    ''' <summary>
    ''' The tab sits in its own shown form so it gets a handle and lays out its controls; the main
    ''' window is not involved.
    ''' </summary>
    ReadOnly host As New Form With {.ClientSize = New Drawing.Size(460, 420)}
    ReadOnly tab As New myTab_Converter With {.Dock = DockStyle.Fill}
    ''' <summary>
    ''' A separate output folder for each test instance; Config sends the recordings here.
    ''' </summary>
    ReadOnly output As String = Path.Combine(Path.GetTempPath(), "recordings-" & Guid.NewGuid.ToString)
    ''' <summary>
    ''' Ticks every 100 ms on this thread, so it runs while Pump calls DoEvents or while a modal
    ''' dialog runs its own message loop.
    ''' </summary>
    WithEvents reminderTimer As New Windows.Forms.Timer With {.Interval = 100, .Enabled = True}
    ''' <summary>
    ''' Counts the trial reminders the timer answered.
    ''' </summary>
    Public RemindersSeen As Integer

    Public Sub New(ByVal standIns As StandIns)
        Me.standIns = standIns
        ' An xUnit thread has no WinForms context, so work the recorder posts back would otherwise
        ' not run here when Pump pumps messages.
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        Directory.CreateDirectory(output)
        ' Config is static and shared by every test in the collection, so each test starts from
        ' these values and then changes format or source as it needs.
        Config.Recording_OutputFolder = output
        Config.Recording_AutoName = True
        Config.Recording_DiscardSilence = False
        Config.Recording_AGC = False
        Config.Recording_RecordFromType = Config.RecordFrom.DeviceSoud
        Config.Recording_RecordFromDevice = "Microphone (High Definition Audio Device)"
        host.Controls.Add(tab)
        host.Show()
        ' The same call myTabControl's Recorder makes when it first creates the tab.
        tab.InitRecordingSystem()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        reminderTimer.Dispose()
        host.Dispose()
    End Sub

    Private Sub reminderTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles reminderTimer.Tick
        ' ToArray takes a copy because clicking Continue or closing a form changes
        ' Application.OpenForms while it is walked.
        For Each form As Form In Application.OpenForms.Cast(Of Form).ToArray
            If TypeOf form Is frmTrialVersionReminder AndAlso form.Visible Then
                RemindersSeen += 1
                ' Continue dismisses the reminder so the recording can go ahead.
                CType(form, frmTrialVersionReminder).btnContinue.PerformClick()
            End If
            ' The quick-setup wizard, which names the virtual recording device as it opens.
            If TypeOf form Is frmWelcomeRecording AndAlso form.Visible Then form.Close()
        Next
    End Sub

    Shared Sub Pump(ByVal milliseconds As Integer, Optional ByVal until As Func(Of Boolean) = Nothing)
        ' Stops at the deadline or as soon as the condition holds, whichever comes first; a
        ' timeout does not fail, and the caller's asserts catch that.
        Dim stopAt As DateTime = Now.AddMilliseconds(milliseconds)
        While Now < stopAt AndAlso (until Is Nothing OrElse Not until())
            ' DoEvents lets timer ticks, posted callbacks and UI updates run on this thread, and
            ' the 20 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Thread.Sleep(20)
        End While
    End Sub

    Function Rows() As myRecordingItem()
        ' The rows are the panel's child controls in collection order, and the tests treat the
        ' last one as the newest recording.
        Return tab.PanelRecordingItems.Controls.Cast(Of myRecordingItem).ToArray
    End Function

    ' Records for the given time with the On and Off buttons and returns the file.
    Function Record(ByVal milliseconds As Integer, Optional ByVal whilePaused As Integer = 0) As String
        ' The one button toggles: the first press starts and shows Off, the second stops and shows
        ' On.
        tab.buttonStartRecording.PerformClick()
        Pump(milliseconds)
        If whilePaused > 0 Then
            ' Pause also toggles: the first press pauses and the second resumes.
            tab.buttonPauseRecording.PerformClick()
            Pump(whilePaused)
            tab.buttonPauseRecording.PerformClick()
        End If
        tab.buttonStartRecording.PerformClick()
        ' Waits up to 15 s until the status is idle and the last row is completed, so the file is
        ' finished before its path is returned.
        Pump(15000, Function() tab.LabelStatus.Text = "Status: Idle" AndAlso Rows.Last.RecStatus = myRecordingItem.RecordingStatus.Completed)
        Return Rows.Last.FullName
    End Function

    ' The length in seconds, from ffprobe.
    Shared Function Seconds(ByVal file As String) As Double
        ' With csv=p=0 ffprobe prints only the duration number, e.g. 1.523000.
        Dim probe As Process = Process.Start(New ProcessStartInfo("ffprobe", "-v error -show_entries format=duration -of csv=p=0 """ & file & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim text As String = probe.StandardOutput.ReadToEnd.Trim
        probe.WaitForExit()
        ' Invariant culture, so the dot is read as the decimal point under any system culture.
        Return Double.Parse(text, Globalization.CultureInfo.InvariantCulture)
    End Function

    ' The loudest sample of a 16-bit WAV file that the recorder wrote.
    Shared Function Peak(ByVal file As String) As Integer
        Dim data As Byte() = IO.File.ReadAllBytes(file)
        ' Skips a 44-byte header and reads little-endian 16-bit samples, e.g. a 10044-byte file
        ' holds 5000 of them; the CInt before Abs keeps −32768 from overflowing a Short.
        Return Enumerable.Range(0, (data.Length - 44) \ 2).Max(Function(i) Math.Abs(CInt(BitConverter.ToInt16(data, 44 + 2 * i))))
    End Function

    <Fact>
    Public Sub OnRecordsAfterTheReminderAndOffFinalises()
        ' Format 1 is WAV, as the settings dialog test shows with "WAV - Wave PCM".
        Config.Recording_OutputFormat = 1
        tab.buttonStartRecording.PerformClick()
        ' The first press brings up the trial reminder, and the timer's Continue lets the
        ' recording start.
        Assert.Equal(1, RemindersSeen)
        Assert.Equal("Off", tab.buttonStartRecording.Text)
        Pump(1600)
        Dim row As myRecordingItem = Rows.Single
        Assert.Equal(myRecordingItem.RecordingStatus.Recording, row.RecStatus)
        ' After 1.6 s the running duration reads 1.x seconds in hh:mm:ss.fff form.
        Assert.StartsWith("00:00:01.", row.Duration)
        Assert.Contains("KB", row.FileSize)
        tab.buttonStartRecording.PerformClick()
        Pump(5000, Function() row.RecStatus = myRecordingItem.RecordingStatus.Completed)
        Assert.Equal("On", tab.buttonStartRecording.Text)
        ' The finished row is selected, which enables Play, Edit and Remove.
        Assert.True(row.Selected)
        Assert.True(tab.btnPlay.Enabled AndAlso tab.btnEdit.Enabled AndAlso tab.btnRemove.Enabled)
        ' Backslashes become slashes before the path is compared with the test's own folder.
        Assert.Equal(output, Path.GetDirectoryName(row.FullName.Replace("\", "/")))
        Assert.InRange(Seconds(row.FullName.Replace("\", "/")), 1.4, 2.2)
        ' The shown duration matches the file's length within 1.5 ms, that is, to the milliseconds
        ' it displays.
        Assert.InRange(Seconds(row.FullName.Replace("\", "/")) - TimeSpan.Parse(row.Duration).TotalSeconds, -0.0015, 0.0015)
    End Sub

    <Fact>
    Public Sub PauseLeavesOutThePausedTime()
        Config.Recording_OutputFormat = 1
        ' 1 s of recording, 1.5 s paused, then stop: the file should be about 1 s long, not 2.5.
        Dim file As String = Record(1000, 1500)
        Assert.InRange(Seconds(file.Replace("\", "/")), 0.8, 1.6)
    End Sub

    <Fact>
    Public Sub EachFormatGivesAFileOfTheRightLength()
        ' Each output format in turn; its extension is the first three letters of the format name
        ' in lower case, e.g. "WAV - Wave PCM" gives .wav.
        For format As Integer = 0 To Config.All_OutputFormat.Length - 1
            Config.Recording_OutputFormat = format
            Dim file As String = Record(1200).Replace("\", "/")
            Assert.EndsWith("." & Config.All_OutputFormat(format).Substring(0, 3).ToLower, file)
            Assert.InRange(Seconds(file), 1.0, 1.8)
            ' The row's size text must equal FormatSize of the file's real length, so it reflects
            ' the finished file.
            Assert.Equal(Tools.FormatSize(New FileInfo(file).Length, 2), Rows.Last.FileSize)
        Next
    End Sub

    <Fact>
    Public Sub GainControlIsSwitchedOnAndOffForEachSession()
        Config.Recording_OutputFormat = 1
        Config.Recording_AGC = True
        ' Names go by the second: a session of a second or more keeps the next one's apart.
        Dim raised As String = Record(1000).Replace("\", "/")
        Config.Recording_AGC = False
        Dim plain As String = Record(1000).Replace("\", "/")
        ' The input is the same and only gain control differs, so the raised recording's peak must
        ' be over 1.5 times the plain one's; on failure the message shows both peaks.
        Assert.True(Peak(raised) > 1.5 * Peak(plain), Peak(raised) & " " & Peak(plain))
    End Sub

    <Fact>
    Public Sub SystemSoundIsRoutedAndItsSilenceDiscarded()
        Config.Recording_OutputFormat = 1
        Config.Recording_RecordFromType = Config.RecordFrom.SystemSound
        Config.Recording_ZenvitorAudioRecordingDeviceName = ""
        Config.Recording_RealPlaybackDeviceName = "Speakers (High Definition Audio Device)"
        ' The repeater is stopped first so the check at the end shows that this recording started
        ' it again.
        Tools.Audio.KillZenvitorAudioRepeater()
        Config.Recording_DiscardSilence = True
        ' With discarding on and a threshold of 5, a 5 s session should leave about 3 s, so about
        ' 2 s of quiet input is dropped.
        Config.Recording_SilenceThreshold = 5
        Dim file As String = Record(5000).Replace("\", "/")
        Assert.InRange(Seconds(file), 2.6, 3.4)
        ' The file the sound system writes when the default playback device is set; the wizard
        ' test expects the same 1 after routing.
        Assert.Equal("1", IO.File.ReadAllText(Path.Combine(standIns.Folder, "sound", "default-playback.txt")))
        Assert.True(Tools.CheckZenvitorAudioRepeaterIsRunning)
    End Sub

    <Fact>
    Public Sub RowsAreSelectedPlayedAndRemoved()
        Config.Recording_OutputFormat = 1
        Dim older As String = Record(1000)
        Dim file As String = Record(1500).Replace("\", "/")
        ' After a recording ends only the newest row is selected.
        Assert.Equal({False, True}, Rows.Select(Function(row) row.Selected))
        tab.btnPlay.PerformClick()
        Dim player As MediaControl.AudioPlayer = StreamingAudioRecorder.My.MyProject.Forms.frmMain.player
        Assert.Equal("playing", player.Status())
        Assert.Equal(1, player.Duration())
        ' The editor closes the one player; the main window does not trip over it afterwards.
        Using editor As New frmEditor(file)
            editor.Show()
            editor.btnClose.PerformClick()
        End Using
        ' Pumps messages so any callbacks from closing the player run before Remove.
        Pump(300)
        tab.btnRemove.PerformClick()
        ' Remove takes only the selected newest row off the list: the older row stays, Remove
        ' stays enabled, and the file stays on disk.
        Assert.Equal({older}, Rows.Select(Function(row) row.FullName))
        Assert.True(tab.btnRemove.Enabled)
        Assert.True(IO.File.Exists(file))
    End Sub
End Class

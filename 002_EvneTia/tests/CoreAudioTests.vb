Imports System.IO
Imports EvneTia.EvneTia
Imports Xunit

' Every test runs on a fresh copy of the stand-in sound system (stubs/sound), with the stand-in
' controller and relay found beside the tests.
Public Class CoreAudioTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new GUID-named folder. Device state written by one test cannot leak into
    ''' another.
    ''' </summary>
    ReadOnly sound As String = Path.Combine(Path.GetTempPath(), "sound-" & Guid.NewGuid.ToString)
    ReadOnly recorder As New AudioSoundRecorder.AudioSoundRecorder

    Public Sub New()
        Dim root As String = Path.GetFullPath(Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "../../../.."))
        Directory.CreateDirectory(sound)
        File.Copy(Path.Combine(root, "stubs/sound/devices.txt"), Path.Combine(sound, "devices.txt"))
        ' The components read this variable to find where the device list and default-device state
        ' are kept.
        Environment.SetEnvironmentVariable("ZENVITOR_SOUND", sound)
        ' The current folder is set to the test assembly's folder, so the controller and relay
        ' executables are started from there.
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        ' The recording system is set up before any CoreAudio is built on this recorder.
        recorder.InitRecordingSystem()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Dim audio As New CoreAudio(recorder)
        ' Every relay is killed after each test, so none stays running into the next one.
        audio.KillZenvitorAudioRepeater()
    End Sub

    Function DefaultPlayback() As String
        ' An empty result means no default has been set yet, because the state file is only
        ' created when one is.
        Dim state As String = Path.Combine(sound, "default-playback.txt")
        Return If(File.Exists(state), File.ReadAllText(state), "")
    End Function

    ' The relays' windows, once count of them run (Start's result may come before the relay runs:
    ' under Mono, Shell returns before the new process has its name).
    Function Relays(Optional ByVal count As Integer = 0) As String()
        ' This polls up to 41 times, 50 ms apart (about 2 seconds), until at least count relays
        ' have written their relay-<pid>.txt file. With count 0 it returns at once.
        For i As Integer = 0 To 40
            If Process.GetProcessesByName("ZenvitorAudioRepeater.dll").Count(Function(p) File.Exists(Path.Combine(sound, "relay-" & p.Id & ".txt"))) >= count Then Exit For
            Threading.Thread.Sleep(50)
        Next
        ' The texts are trimmed and sorted, so assertions on several relays do not depend on
        ' process order.
        Return Process.GetProcessesByName("ZenvitorAudioRepeater.dll").Select(Function(p) File.ReadAllText(Path.Combine(sound, "relay-" & p.Id & ".txt")).Trim).OrderBy(Function(s) s).ToArray
    End Function

    ' Whether a relay still runs a little after it was killed (Kill does not wait for it to go).
    Shared Function StillRunning(ByVal audio As CoreAudio) As Boolean
        For i As Integer = 0 To 40
            ' This returns False as soon as a check finds no relay. It returns True only if the
            ' relay is still there after about 2 seconds of checks.
            If Not audio.CheckZenvitorAudioRepeaterIsRunning Then Return False
            Threading.Thread.Sleep(50)
        Next
        Return True
    End Function

    <Fact>
    Public Sub SystemSoundRoutesTheVirtualDeviceAndStopRestores()
        Dim audio As New CoreAudio(recorder)
        audio.Start(RecordFrom.SystemSound)
        ' Recording system sound makes device 1, the virtual line, the default playback device.
        Assert.Equal("1", DefaultPlayback)
        Assert.Equal({"Relaying ""Line 1 (Zenvitor_AudioDevice)"" to ""Speakers (High Definition Audio"""}, Relays(1))
        ' The relay's arguments carry the output name in the same shortened form the relay
        ' reports.
        Assert.Contains("/Output:""Speakers (High Definition Audio"" ", audio.LastArgsOfAudioRepeater)
        Dim relay As Integer = Process.GetProcessesByName("ZenvitorAudioRepeater.dll")(0).Id
        Assert.True(audio.Start(RecordFrom.SystemSound))
        ' A second Start in the same mode returns True and keeps the same relay process instead of
        ' starting a new one.
        Assert.Equal(relay, Process.GetProcessesByName("ZenvitorAudioRepeater.dll")(0).Id)
        audio.Stop()
        Assert.Equal("0", DefaultPlayback)
        ' Stop puts device 0 back as the default, and the relay must end within the polling
        ' window.
        Assert.False(StillRunning(audio))
    End Sub

    <Fact>
    Public Sub DevicesAreFoundAndTheVirtualOneIsNeverTheDefault()
        ' The state file says device 1 is the default. Yet DefaultPlaybackDevice_ID must still
        ' report 0, because the virtual device is never treated as the default.
        File.WriteAllText(Path.Combine(sound, "default-playback.txt"), "1")
        Dim audio As New CoreAudio(recorder)
        With audio.PlaybackDevice
            Assert.Equal({0, 1, 2}, .Devices.Select(Function(d) d.ID))
            Assert.Equal("Speakers (High Definition Audio Device)", .DefaultPlaybackDevice_Name)
            Assert.Equal(0, .DefaultPlaybackDevice_ID)
            Assert.Equal(1, .VirtualPlaybackDevice_ID)
            Assert.Equal("Line 1 (Zenvitor_AudioDevice)", .VirtualRecordingDevice_Name)
            Assert.Equal(AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_LINEIN, .VirtualRecordingDevice_Channel_Type)
        End With
        With audio.RecordingDevice
            Assert.Equal("Microphone (High Definition Audio Device)", .DefaultRecordingDevice_Name)
            Assert.True(.HasMicrophone)
            Assert.Equal(2, .Devices.Length)
        End With
        ' A controller that lists no device: the default still comes from the system.
        Dim quiet As String = Path.Combine(sound, "quiet")
        Directory.CreateDirectory(quiet)
        File.WriteAllText(Path.Combine(quiet, "ZenvitorEndPointController.dll"), "#!/bin/sh" & vbLf)
        Process.Start("chmod", "+x " & Path.Combine(quiet, "ZenvitorEndPointController.dll")).WaitForExit()
        ' Changing the current folder makes CoreAudio start this controller instead of the one
        ' beside the tests.
        Environment.CurrentDirectory = quiet
        File.WriteAllText(Path.Combine(sound, "default-playback.txt"), "0")
        With New CoreAudio(recorder).PlaybackDevice
            Assert.Empty(.Devices)
            Assert.Equal("Speakers (High Definition Audio Device)", .DefaultPlaybackDevice_Name)
        End With
        ' The test assembly's folder is restored, so Dispose and later tests find the usual
        ' executables.
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
    End Sub

    <Fact>
    Public Sub DeviceSoundAndBothModes()
        Dim audio As New CoreAudio(recorder)
        audio.Start(RecordFrom.DeviceSound, True)
        ' In device mode the virtual device is not made the default. The microphone is relayed
        ' straight to the speakers.
        Assert.NotEqual("1", DefaultPlayback)
        Assert.Equal({"Relaying ""Microphone (High Definition Aud"" to ""Speakers (High Definition Audio"""}, Relays(1))
        audio.Start(RecordFrom.BothSystemAndDevice)
        Assert.Equal("1", DefaultPlayback)
        ' Both mode runs two relays. The virtual line plays to the speakers, and the microphone
        ' feeds the virtual line, so it is mixed into the system sound.
        Assert.Equal({"Relaying ""Line 1 (Zenvitor_AudioDevice)"" to ""Speakers (High Definition Audio""",
                      "Relaying ""Microphone (High Definition Aud"" to ""Line 1 (Zenvitor_AudioDevice)"""}, Relays(2))
    End Sub

    <Fact>
    Public Sub ARelayThatShowsAnErrorIsKilled()
        Dim audio As New CoreAudio(recorder)
        ' An input name no device has makes SetAudioRepeater return False.
        Assert.False(audio.SetAudioRepeater(RecordFrom.SystemSound, "No Such Device", "Speakers (High Definition Audio Device)"))
        audio.KillZenvitorAudioRepeater()
        ' A relay is started directly with arguments naming no device, so its window shows an
        ' error.
        Process.Start("ZenvitorAudioRepeater.dll", "/Input:Line /Output:None")
        Assert.StartsWith("Error: no playback device", Relays(1).Single)
        Assert.False(audio.CheckZenvitorAudioRepeaterIsNoError)
        ' Once the check has reported the error, the failing relay must be gone.
        Assert.False(StillRunning(audio))
        audio.SetAudioRepeater(RecordFrom.SystemSound, "Line 1 (Zenvitor_AudioDevice)", "Headphones (USB Audio Device)")
        Assert.StartsWith("Relaying", Relays(1).Single)
        ' With a valid pair the relay runs, and the same check now reports no error.
        Assert.True(audio.CheckZenvitorAudioRepeaterIsNoError)
    End Sub

    <Fact>
    Public Sub MyTrimDropsNulBytes()
        Dim myTrim = GetType(CoreAudio).GetMethod("MyTrim", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        ' MyTrim removes the surrounding spaces and the trailing NUL characters.
        Assert.Equal("Line 1", myTrim.Invoke(Nothing, {" Line 1 " & ChrW(0) & ChrW(0)}))
    End Sub

    <Fact>
    Public Sub TheWindowRoutesOnLoadAndRestoresOnClose()
        Using window As New Global.EvneTia.Form1
            window.Show()
            ' Showing the window runs its load, which routes sound. This waits until the resulting
            ' relay runs.
            Relays(1)
            Assert.Contains("VirtualPlaybackDevice:" & vbTab & "1 : Line 1 (Zenvitor_AudioDevice)", window.RichTextBox1.Text)
            Assert.Contains("Desc:" & vbTab & vbTab & "Microphone (High Definition Audio Device)", window.RichTextBox1.Text)
            Assert.Equal("1", DefaultPlayback)
            window.Close()
        End Using
        ' Closing the window must restore device 0 and leave no relay. Relays() with count 0 does
        ' not wait.
        Assert.Equal("0", DefaultPlayback)
        Assert.Empty(Relays)
    End Sub
End Class

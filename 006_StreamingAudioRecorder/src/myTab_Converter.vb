''' <summary>
''' Runs a recording tab. The start button reads the saved configuration, picks an encoder and an
''' output path, creates a myRecordingItem row with its own spectrum display, finds the matching
''' input device and channel, and starts a file-only session on audioSoundRecorder1. While
''' recording, the recorder's events write duration, size and audible or silent state into
''' CurrentRecordingItem and the labels, and CurrentRecordingStatus turns Recording, Paused and
''' Stopped into button states. After finalization the whole sound is analyzed at a waveform
''' resolution chosen by its length. Row selection in PanelRecordingItems enables Edit, Play and
''' Remove, and each acts on a selected row.
''' </summary>
Public Class myTab_Converter
#Region "Declarations"
    Private m_strExportPathname As String
    ''' <summary>
    ''' Input device count that decides whether the start button is re-enabled once finalization is
    ''' done.
    ''' </summary>
    Private m_nInputDevices As Short
    Private m_hWndVuMeterLeft As IntPtr
    Private m_hWndVuMeterRight As IntPtr
    Private m_hWndVuMeter As IntPtr
    Private m_hWndSpectrum As IntPtr
    Private m_nCurrDeviceIndex As Short = 1
    Private m_nCurrChannelIndex As Short = 0

    Private m_recordingMode As AudioSoundRecorder.enumRecordingModes = AudioSoundRecorder.enumRecordingModes.modeFileOnly
    ''' <summary>
    ''' Path of the session being started; the new row's title and FullName are taken from it.
    ''' </summary>
    Private OutputFilename As String = ""
    ''' <summary>
    ''' Row for the session now recording; every recorder event handler writes into it, so it is
    ''' assigned before the session starts.
    ''' </summary>
    Private CurrentRecordingItem As myRecordingItem = Nothing
#End Region

#Region "Methods"
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub InitRecordingSystem()
        audioSoundRecorder1.InitRecordingSystem()
    End Sub

    ''' <summary>
    ''' Returns True when the recorder reports at least one input device; with zero devices it
    ''' returns False.
    ''' </summary>
    Public Function HasDevice() As Boolean
        If audioSoundRecorder1.GetInputDevicesCount() > 0 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Frees the previously recorded sound and zeroes the duration label; called before each new
    ''' session and when a finished recording has zero duration.
    ''' </summary>
    Private Sub Reset()
        audioSoundRecorder1.RecordedSound.FreeMemory()
        LabelTotalDuration.Text = "Recorded sound duration: 00:00:00.000"
    End Sub
#End Region

#Region "Eventhandlers methods"
    ''' <summary>
    ''' Maps a recorder state onto the buttons and the status label; Paused changes only texts, so
    ''' the other buttons keep the state Recording gave them.
    ''' </summary>
    Private Sub CurrentRecordingStatus(ByVal s As RecordingStatus)
        Select Case s
            Case RecordingStatus.Recording
                buttonPauseRecording.Enabled = True
                btnEdit.Enabled = False
                btnPlay.Enabled = False
                buttonPauseRecording.Text = "Pause"
                LabelStatus.Text = "Status: Recording ..."
                btnOptions.Enabled = False
            Case RecordingStatus.Paused
                buttonPauseRecording.Text = "Resume"
                LabelStatus.Text = "Status: Paused"
            Case RecordingStatus.Stopped
                buttonStartRecording.Text = "On"
                buttonStartRecording.ImageIndex = 3
                buttonPauseRecording.Enabled = False
                buttonPauseRecording.Text = "Pause"
                btnEdit.Enabled = False
                btnPlay.Enabled = False
                btnRemove.Enabled = False
                btnOptions.Enabled = True
                LabelStatus.Text = "Status: Idle"
                ' The cast assumes the panel holds only rows; the row that just stopped is
                ' reselected so Edit, Remove and Play become usable for it at once.
                For Each ctrl As myRecordingItem In PanelRecordingItems.Controls
                    If ctrl Is CurrentRecordingItem Then
                        ctrl.Selected = True
                        If ctrl.Selected Then
                            btnEdit.Enabled = True
                            btnRemove.Enabled = True
                            btnPlay.Enabled = True
                            Exit For
                        End If
                    End If
                Next
        End Select
    End Sub
    ''' <summary>
    ''' Audible and silent events switch the row between Recording and Mute, so the row shows
    ''' whether the incoming data is silent.
    ''' </summary>
    Private Sub audioSoundRecorder1_RecordingAudibleData(ByVal sender As Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingAudibleData
        CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Recording
    End Sub
    Private Sub audioSoundRecorder1_RecordingSilentData(ByVal sender As Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingSilentData
        CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Mute
    End Sub
    ''' <summary>
    ''' The same formatted time goes to the tab label and to the row.
    ''' </summary>
    Private Sub audioSoundRecorder1_RecordingDuration(ByVal sender As System.Object, ByVal e As AudioSoundRecorder.RecordingDurationEventArgs) Handles audioSoundRecorder1.RecordingDuration
        LabelTotalDuration.Text = "Recorded sound duration: " + audioSoundRecorder1.GetFormattedTime(e.nDuration, True, True)
        CurrentRecordingItem.Duration = audioSoundRecorder1.GetFormattedTime(e.nDuration, True, True)
    End Sub

    Private Sub audioSoundRecorder1_RecordingSize(ByVal sender As System.Object, ByVal e As AudioSoundRecorder.RecordingSizeEventArgs) Handles audioSoundRecorder1.RecordingSize
        ' Data size is formatted with two decimals and shown both in the status text and on the
        ' row.
        LabelStatus.Text = "Status: Recording... " + Tools.FormatSize(e.nDataSize, 2)
        CurrentRecordingItem.FileSize = Tools.FormatSize(e.nDataSize, 2)
    End Sub

    Private Sub audioSoundRecorder1_RecordingFinalizationStarted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingFinalizationStarted
        LabelStatus.Text = "Status: Finalizing recording session..."
    End Sub

    ''' <summary>
    ''' Runs after the file is closed; analysis happens only when the recorder reports no error.
    ''' </summary>
    Private Sub audioSoundRecorder1_RecordingFinalizationDone(ByVal sender As System.Object, ByVal e As AudioSoundRecorder.RecordingFinalizationDoneEventArgs) Handles audioSoundRecorder1.RecordingFinalizationDone
        LabelStatus.Text = "Status: Idle"
        If (e.nResult = AudioSoundRecorder.enumErrorCodes.errNoError) Then
            Dim duration As Integer = audioSoundRecorder1.RecordedSound.GetDuration()
            ' A zero duration means nothing was kept, so memory is freed and the method returns
            ' before the start button is re-enabled below.
            If duration = 0 Then
                Reset()
                Return
            End If
            LabelTotalDuration.Text = audioSoundRecorder1.RecordedSound.GetFormattedDuration(True, True)
            CurrentRecordingItem.Duration = audioSoundRecorder1.RecordedSound.GetFormattedDuration(True, True)
            'Set waveform analyzer
            Dim nAnalysisResolution As AudioSoundRecorder.enumAnalyzerResolutions
            ' Shorter sounds get finer resolution, and each upper bound is inclusive: 5000 gives
            ' very very high, 7000 gives very high, 300000 gives high and 400000 gives average.
            If duration <= 5000 Then nAnalysisResolution = AudioSoundRecorder.enumAnalyzerResolutions.analyzerResolutionVeryVeryHigh 'very very high res
            If duration > 5000 AndAlso duration <= 10000 Then nAnalysisResolution = AudioSoundRecorder.enumAnalyzerResolutions.analyzerResolutionVeryHigh 'very high res
            If duration > 10000 AndAlso duration <= 300000 Then nAnalysisResolution = AudioSoundRecorder.enumAnalyzerResolutions.analyzerResolutionHigh 'high res
            If duration > 300000 Then nAnalysisResolution = AudioSoundRecorder.enumAnalyzerResolutions.analyzerResolutionAverage 'average res
            Dim waveformAnalyzerSettings As New AudioSoundRecorder.WAVEFORM_ANALYZER_SETTINGS()
            ' Current settings are read first so only the resolution changes; they are written
            ' back before AnalyzeFullSound so the analysis uses the new value.
            audioSoundRecorder1.DisplayWaveformAnalyzer.GetGraphicalSettings(waveformAnalyzerSettings)
            waveformAnalyzerSettings.nResolution = nAnalysisResolution
            audioSoundRecorder1.DisplayWaveformAnalyzer.SetGraphicalSettings(waveformAnalyzerSettings)
            audioSoundRecorder1.DisplayWaveformAnalyzer.AnalyzeFullSound()
        End If

        ' The start button comes back only when input devices were counted, even after a failed
        ' finalization.
        If m_nInputDevices > 0 Then buttonStartRecording.Enabled = True
    End Sub

    ''' <summary>
    ''' A new session moves the UI to Recording and restarts the duration label at zero.
    ''' </summary>
    Private Sub audioSoundRecorder1_RecordingStarted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingStarted
        CurrentRecordingStatus(RecordingStatus.Recording)
        CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Recording
        LabelTotalDuration.Text = "Recorded sound duration: 00:00:00.000"
    End Sub

    Private Sub audioSoundRecorder1_RecordingPaused(ByVal sender As Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingPaused
        CurrentRecordingStatus(RecordingStatus.Paused)
    End Sub

    Private Sub audioSoundRecorder1_RecordingResumed(ByVal sender As Object, ByVal e As System.EventArgs) Handles audioSoundRecorder1.RecordingResumed
        CurrentRecordingStatus(RecordingStatus.Recording)
    End Sub

    ''' <summary>
    ''' On failure the recorder's last error is shown, but the UI still goes to Stopped and the row
    ''' is marked Completed in both cases.
    ''' </summary>
    Private Sub audioSoundRecorder1_RecordingStopped(ByVal sender As System.Object, ByVal e As AudioSoundRecorder.RecordingStoppedEventArgs) Handles audioSoundRecorder1.RecordingStopped

        If (Not e.bResult) Then
            Tools.MsgBox(Tools.GetRecorderError(audioSoundRecorder1.LastError), vbCritical, False)
        End If
        CurrentRecordingStatus(RecordingStatus.Stopped)
        CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Completed
    End Sub

    ''' <summary>
    ''' The button text acts as the state: "On" means idle, so a click starts a session; any other
    ''' text stops the running one.
    ''' </summary>
    Private Sub btnStartRecord_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buttonStartRecording.Click
        Try
            If Me.buttonStartRecording.Text = "On" Then

                ' With no source type configured nothing is started.
                If Config.Recording_RecordFromType = Config.RecordFrom.None Then
                    Tools.MsgBox("No input device detected and/or connected." + vbNewLine + "Please try to plug a microphone into the sound card or enable your speakers.", vbCritical, False)
                    Return
                End If
                With audioSoundRecorder1
                    ' Returns before any state changes when the recorder is not ready.
                    If .Status = AudioSoundRecorder.enumPlayerStatuses.statusNotReadyYet Then
                        Tools.MsgBox("The recorder is still not ready!", vbCritical, False)
                        Return
                    End If
                    If Not Reg.Registered Then
                        frmTrialVersionReminder.ShowDialog()
                    End If
                    Reset()

                    Dim filename As String
                    Dim format As String = Config.All_OutputFormat(Config.Recording_OutputFormat)
                    ' The format label is cut at its first hyphen, trimmed and lowercased, so "MP3
                    ' - 128 kbps" gives "mp3"; a label with no hyphen makes Substring throw, which
                    ' the outer Catch logs, and nothing starts.
                    format = format.Substring(0, format.IndexOf("-")).Trim.ToLower()
                    ' A format not listed here leaves the encoder as it was before.
                    Select Case format
                        Case "wav" 'WAV
                            .EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Wav
                        Case "mp3" 'MP3
                            .EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Mp3
                        Case "ogg" 'OGG
                            .EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Ogg
                        Case "wma" 'WMA
                            .EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Wma
                        Case "aac" 'AAC
                            .EncodeFormatForRecording = AudioSoundRecorder.enumEncodingFormats.Encode_Aac
                    End Select
                    filename = ""
                    ' Auto naming builds a time-based name with the format as extension inside the
                    ' output folder; otherwise a file dialog is shown with a filter such as "mp3
                    ' files|*.mp3".
                    If Config.Recording_AutoName Then
                        filename = Tools.GetAutoNameFromTime() & "." & format
                        filename = Config.Recording_OutputFolder & "\" & filename
                    Else
                        Dim filter As String = format & " files|*." & format
                        filename = Tools.GetFileName(filter, Config.Recording_OutputFolder)
                    End If

                    OutputFilename = filename
                    ' The row is built now but added to the panel only after the session starts,
                    ' so a failed start leaves no row behind.
                    Dim recItem As New myRecordingItem(Me.PanelRecordingItems)
                    With recItem
                        .Title = System.IO.Path.GetFileName(OutputFilename)
                        .FullName = OutputFilename
                        .Dock = DockStyle.Top
                        ' Selection changes drive the button states, and the row's own stop
                        ' request ends the session through StopRecording.
                        AddHandler .SelectedChanged, AddressOf Me.SelectedChanged
                        AddHandler .StopRecording, AddressOf Me.StopRecording
                    End With

                    ' The spectrum is drawn in the row's window handle with the row's background
                    ' color, so each session shows its spectrum inside its own row.
                    With .DisplaySpectrum
                        .Create(recItem.hWndSpectrum)
                        .SetHwnd(recItem.hWndSpectrum)
                        .ColorBackground = recItem.BackColor
                        .HasPeaks = True
                        .Show(True)
                    End With
                    ' Assigned before the start call so events raised during startup already reach
                    ' the new row.
                    CurrentRecordingItem = recItem
                    'Silence
                    If Config.Recording_DiscardSilence Then
                        .DiscardSilence = True
                        .SilenceThreshold = Config.Recording_SilenceThreshold
                    Else
                        .DiscardSilence = False
                    End If
                    'nsAGC
                    If Config.Recording_AGC Then
                        .EnableAutoGainController(True)
                    Else
                        .EnableAutoGainController(False)
                    End If
                    ' The mode is always file-only here; m_recordingMode is not consulted.
                    .SetRecordingMode(AudioSoundRecorder.enumRecordingModes.modeFileOnly)
                    Dim deviceName As String = Config.Recording_RecordFromDevice
                    ' For system sound, a missing recording device name opens the welcome dialog
                    ' first, and the name is read again after the dialog closes.
                    If Config.Recording_RecordFromType = Config.RecordFrom.SystemSound Then
                        If Config.Recording_ZenvitorAudioRecordingDeviceName = "" Then
                            frmWelcomeRecording.ShowDialog()
                        End If
                        deviceName = Config.Recording_ZenvitorAudioRecordingDeviceName

                        ' When the repeater is not running, the mixers are scanned for one whose
                        ' description contains the marker text; that mixer's master volume is set
                        ' to 100 and it becomes the default device, or index 0 is used when none
                        ' matches.
                        If Not Tools.CheckZenvitorAudioRepeaterIsRunning Then
                            Dim j0 As Short
                            Dim nMixerIndex As Short = 0
                            Dim nMixersCount As Short = audioSoundRecorder1.GetMixersCount()
                            For j0 = 0 To nMixersCount - 1
                                Dim strMixerDescription As String = audioSoundRecorder1.GetMixerDesc(j0)

                                If strMixerDescription.Contains("Zenvitor_AudioDevice") Then
                                    nMixerIndex = j0
                                    audioSoundRecorder1.SetMixerMasterVolume(nMixerIndex, 100)
                                    GoTo SET_DEFAULT_DEVICE
                                End If
                            Next
SET_DEFAULT_DEVICE:
                            Tools.SetDefaultDevice(nMixerIndex)
                            ' The repeater is set up with the configured recording device name and
                            ' the real playback device name.
                            Tools.SetAudioRepeater(Config.Recording_ZenvitorAudioRecordingDeviceName, Config.Recording_RealPlaybackDeviceName)
                        End If
                    End If

                    'Select the input device
                    Dim nCardIndex As Short = 0
                    Dim nChannelIndex As Short = 0
                    Dim i1 As Short
                    Dim j As Short
                    ' On XP each channel is matched as "channel(device)", for example "Line
                    ' In(Card A)"; elsewhere the device description alone is compared and channel
                    ' 0 is used. The loops never exit early, so the last match wins, and with no
                    ' match card 0 and channel 0 are used.
                    For i1 = 0 To .GetInputDevicesCount() - 1
                        Dim strInputDevice As String = .GetInputDeviceDesc(i1)
                        Dim deviceDes As String = ""
                        If Tools.isXP() Then
                            For j = 0 To .GetInputDeviceChannelsCount(i1) - 1
                                Dim channel As String = .GetInputDeviceChannelDesc(i1, j)
                                deviceDes = channel + "(" + strInputDevice + ")"
                                If deviceDes = deviceName Then
                                    nCardIndex = i1
                                    nChannelIndex = j
                                End If
                            Next
                        Else
                            deviceDes = strInputDevice
                            If deviceDes = deviceName Then
                                nCardIndex = i1
                                nChannelIndex = 0
                            End If
                        End If
                    Next
                    'Startsession
                    Dim nErrorCode As AudioSoundRecorder.enumErrorCodes
                    ' Opens the chosen card and channel and records straight to the output file.
                    nErrorCode = .StartFromDirectSoundDevice(nCardIndex, nChannelIndex, filename)
                    If nErrorCode = AudioSoundRecorder.enumErrorCodes.errNoError Then
                        ' Button text and icon change to the stop state only after a successful
                        ' start.
                        buttonStartRecording.Text = "Off"
                        buttonStartRecording.ImageIndex = 4
                        'New place for AddCOntrol, easier to make the panel appear scrolled to the bottom
                        With PanelRecordingItems
                            ' Layout is suspended around the add so the docked row is placed once.
                            .SuspendLayout()
                            .Controls.Add(recItem)
                            .ResumeLayout()
                        End With
                        ' The new row is marked recording and selected, which runs SelectedChanged
                        ' and keeps Edit and Play disabled.
                        CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Recording
                        CurrentRecordingItem.Selected = True
                    Else
                        ' On a failed start the error is shown and the row is never added.
                        Tools.MsgBox(Tools.GetRecorderError(audioSoundRecorder1.LastError), vbCritical, False)
                    End If
                End With
            Else
                ' The button resets at once; the RecordingStopped event later sets the rest of the
                ' stopped UI.
                buttonStartRecording.Text = "On"
                buttonStartRecording.ImageIndex = 3
                audioSoundRecorder1.Stop()
            End If
        Catch ex As Exception
            Tools.Log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The button text chooses pause or resume; the row status changes here, while the texts change
    ''' in the Paused and Resumed handlers.
    ''' </summary>
    Private Sub buttonPauseRecording_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles buttonPauseRecording.Click
        If Me.buttonPauseRecording.Text = "Pause" Then
            audioSoundRecorder1.Pause()
            CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Paused
        Else
            audioSoundRecorder1.Resume()
            CurrentRecordingItem.RecStatus = myRecordingItem.RecordingStatus.Recording
        End If
    End Sub

    ''' <summary>
    ''' Opens the editor as a modal dialog on the file of the first selected row.
    ''' </summary>
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try
            If Not Reg.Registered Then
                frmTrialVersionReminder.ShowDialog()
            End If
            For Each ctrl As myRecordingItem In PanelRecordingItems.Controls
                If ctrl.Selected Then
                    Dim editor As New frmEditor(ctrl.FullName)
                    editor.ShowDialog()
                    Exit For
                End If
            Next
        Catch ex As Exception
            Tools.Log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Clicking empty panel space clears the selection on every row.
    ''' </summary>
    Private Sub PanelRecordingItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelRecordingItems.Click
        For Each ctrl As myRecordingItem In PanelRecordingItems.Controls
            ctrl.Selected = False
        Next
    End Sub
    ''' <summary>
    ''' With no Exit For, each selected row is passed to the main form's player in turn.
    ''' </summary>
    Private Sub btnPlay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        Try
            For Each ctrl As myRecordingItem In PanelRecordingItems.Controls
                If ctrl.Selected Then
                    frmMain.PlayMusic(ctrl.FullName)
                End If
            Next
        Catch ex As Exception
            Tools.Log(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' A row that has not reached Completed is still recording, so the recorder is stopped before
    ''' the row is removed.
    ''' </summary>
    Public Sub btnRemove_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Try
            For Each ctrl As myRecordingItem In PanelRecordingItems.Controls
                If ctrl.Selected Then
                    If ctrl.RecStatus <> myRecordingItem.RecordingStatus.Completed Then
                        audioSoundRecorder1.Stop()
                    End If
                    PanelRecordingItems.Controls.Remove(ctrl)
                    btnEdit.Enabled = False
                    btnRemove.Enabled = False
                    btnPlay.Enabled = False
                    If PanelRecordingItems.Controls.Count > 0 Then
                        Dim ctr As myRecordingItem = PanelRecordingItems.Controls.Item(0)
                        ctr.Selected = True
                    End If
                    ' Leaving the loop right after Remove stops enumerating the collection that
                    ' was just changed; the first remaining row is selected so a row stays active.
                    Exit For
                End If
            Next
        Catch ex As Exception
            Tools.Log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Play follow the selection only for completed rows, while Remove follows it for any
    ''' row.
    ''' </summary>
    Private Sub SelectedChanged(ByVal item As myRecordingItem, ByVal selected As Boolean)
        Try
            If item.RecStatus <> myRecordingItem.RecordingStatus.Completed Then
                btnEdit.Enabled = False
                btnPlay.Enabled = False
            Else
                btnEdit.Enabled = selected
                btnPlay.Enabled = selected

            End If
            btnRemove.Enabled = selected
            ' For the recording row, the spectrum background follows the row panel's selected
            ' color.
            If Me.CurrentRecordingItem Is item Then audioSoundRecorder1.DisplaySpectrum.ColorBackground = item.Panel1.BackColor
        Catch ex As Exception
            Tools.Log(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Called from a row's StopRecording event; it ends the session just as the Off button does.
    ''' </summary>
    Private Sub StopRecording()
        audioSoundRecorder1.Stop()
    End Sub

    ''' <summary>
    ''' Opens the recording settings dialog modally; the button is disabled while a session is
    ''' recording.
    ''' </summary>
    Private Sub btnOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOptions.Click
        Dim recordSettings As New frmRecordSettings
        recordSettings.ShowDialog()
    End Sub
#End Region

End Class

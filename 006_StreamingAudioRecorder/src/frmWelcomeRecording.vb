''' <summary>
''' Runs a three-step setup wizard that lists the playback mixers and input devices reported by
''' audioSoundRecorder1 and preselects entries saved in Config. The user chooses between recording
''' system sound through a playback device and recording a device's sound directly. ChangeStep swaps
''' the visible group box and builds the step-3 summary, while CurrentStep keeps the position. Start
''' writes the choice back to Config and, for system sound, routes playback through the virtual
''' device. Start depends on PlaybackDevicesArray and VirtualDevice_PlaybackDeviceID, which the Load
''' handler fills, so Load must run before either the Test or Finish button is used.
''' </summary>
Public Class frmWelcomeRecording
    ''' <summary>
    ''' Holds every mixer description in mixer order, filtered virtual devices included, so a list
    ''' index equals the mixer index that Start stores. The list is created only when at least one
    ''' mixer exists.
    ''' </summary>
    Dim PlaybackDevicesArray As ArrayList
    ''' <summary>
    ''' Filled from the playback combo in Start and passed to SetAudioRepeater as the output target.
    ''' </summary>
    Dim RealDevice_PlaybackDeviceName As String = ""
    ''' <summary>
    ''' Stays -1 when no mixer contains "Zenvitor_AudioDevice", and Start then passes -1 to
    ''' SetDefaultDevice.
    ''' </summary>
    Dim VirtualDevice_PlaybackDeviceID As Short = -1
    ''' <summary>
    ''' Wizard position, kept between 1 and 3 by the Next and Previous handlers.
    ''' </summary>
    Dim CurrentStep As Short = 1
    Public Sub New()
        MyBase.New()

        'The Me.InitializeComponent call is required for Windows Forms designer support.
        Me.InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.Size = New Drawing.Size(542, 313)
    End Sub
    ''' <summary>
    ''' Step labels up to the current step turn black and later ones silver, and only the matching
    ''' group box is shown. The label for step 1 is never greyed, because every step is at least
    ''' step 1.
    ''' </summary>
    Private Sub ChangeStep(ByVal [step] As Short)
        Dim bColor As Color = Color.Black
        Dim dColor As Color = Color.Silver
        Select Case [step]
            Case 1
                Me.lblStep1.ForeColor = bColor
                Me.lblStep2.ForeColor = dColor
                Me.lblStep12.ForeColor = dColor
                Me.lblStep3.ForeColor = dColor
                Me.lblStep23.ForeColor = dColor
                Me.GroupBox1.Visible = True
                Me.GroupBox2.Visible = False
                Me.GroupBox3.Visible = False
                Me.btnNext.Title = "Next >"
                Me.btnPre.Enabled = False
            Case 2
                Me.lblStep2.ForeColor = bColor
                Me.lblStep12.ForeColor = bColor
                Me.lblStep3.ForeColor = dColor
                Me.lblStep23.ForeColor = dColor
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = True
                Me.GroupBox3.Visible = False
                Me.btnNext.Title = "Next >"
                Me.btnPre.Enabled = True
                ' Leaving step 1 stops any test sound that btnTest started there.
                My.Computer.Audio.Stop()
            Case 3
                Me.lblStep3.ForeColor = bColor
                Me.lblStep23.ForeColor = bColor
                Me.GroupBox1.Visible = False
                Me.GroupBox2.Visible = False
                Me.GroupBox3.Visible = True
                Me.btnNext.Title = "Finish"
                Me.btnPre.Enabled = True

                ' The playback label always takes the combo text, but "Record audio from" is built
                ' from whichever radio button is checked plus the matching combo's text.
                lblPlaybackDevice.Text = Me.cmbPlaybackDevices.Text.Trim
                Me.lblPlaybackDevice.ForeColor = Color.ForestGreen
                Me.lblRecordAudioFrom.ForeColor = lblPlaybackDevice.ForeColor
                If rbSystemSound.Checked Then
                    Me.lblRecordAudioFrom.Text = rbSystemSound.Text & " -> " & Me.cmbPlaybackDevices.Text.Trim
                End If
                If rbDeviceSound.Checked Then
                    Me.lblRecordAudioFrom.Text = rbDeviceSound.Text & " -> " & Me.cmbRecordingDevices.Text.Trim
                End If
                ' Neither radio button is checked after Load finds no devices at all, so the
                ' summary shows "None" in red.
                If rbSystemSound.Checked = False And rbDeviceSound.Checked = False Then
                    lblPlaybackDevice.Text = "None"
                    Me.lblRecordAudioFrom.Text = "None"
                    Me.lblPlaybackDevice.ForeColor = Color.Red
                    Me.lblRecordAudioFrom.ForeColor = Me.lblPlaybackDevice.ForeColor
                End If
        End Select
    End Sub

    Private Sub frmWelcomeRecording_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = My.Resources.logo
            ' Stacking the three group boxes at one location lets ChangeStep switch steps in place
            ' by toggling visibility.
            Me.GroupBox2.Location = Me.GroupBox1.Location
            Me.GroupBox3.Location = Me.GroupBox1.Location

            Me.cmbPlaybackDevices.Items.Clear()
            Me.cmbRecordingDevices.Items.Clear()

            Dim mixerCount As Short
            Dim s As Short
            Dim mixerDesc As String
            Dim count As Short
            Dim i As Short
            Dim inputDesc As String
            mixerCount = Me.audioSoundRecorder1.GetMixersCount()
            If mixerCount > 0 Then
                PlaybackDevicesArray = New ArrayList
                For i = 0 To mixerCount - 1
                    ' Descriptions are trimmed before they are stored, so later comparisons with
                    ' the trimmed combo text and with Config names match.
                    mixerDesc = Me.audioSoundRecorder1.GetMixerDesc(i).Trim
                    PlaybackDevicesArray.Add(mixerDesc)
                    'Filter Virtual Audio Device
                    If mixerDesc.Contains("Zenvitor_AudioDevice") = False And mixerDesc.Contains("Virtual Audio") = False Then
                        Me.cmbPlaybackDevices.Items.Add(mixerDesc)
                    End If
                    ' The loop does not stop, so if several mixers contain the marker, the last
                    ' index wins.
                    If mixerDesc.Contains("Zenvitor_AudioDevice") Then
                        VirtualDevice_PlaybackDeviceID = i
                        Log("### Virtual Deivce Name:" & mixerDesc)
                        Log("### Virtual Deivce ID:" & i)
                    End If
                Next

                With Me.cmbPlaybackDevices
                    If .Items.Count > 0 Then
                        ' Reselects the saved real playback device by exact text, or the first
                        ' item when nothing is saved.
                        If Config.Recording_RealPlaybackDeviceName = "" Then
                            .SelectedIndex = 0
                        Else
                            For i = 0 To .Items.Count - 1
                                If (.Items.Item(i).ToString = Config.Recording_RealPlaybackDeviceName) Then
                                    .SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        End If
                        ' If the saved name is not in the list, no index gets set, Text stays
                        ' empty, and the first item is chosen instead.
                        If (.Text.Trim = "") Then .SelectedIndex = 0
                    End If
                End With

            End If
            count = Me.audioSoundRecorder1.GetInputDevicesCount()
            If count > 0 Then
                For i = 0 To count - 1
                    inputDesc = Me.audioSoundRecorder1.GetInputDeviceDesc(i).Trim
                    ' Add more device for XP, Include WindowsXP Suports Multi-input Device for BUG:Display Incomplete Devices in Device Combo
                    If Not isXP() Then
                        If inputDesc.Contains("Zenvitor_AudioDevice") = False Then
                            Me.cmbRecordingDevices.Items.Add(inputDesc)
                        Else
                            ' The virtual input device is never offered to the user. Its
                            ' description is kept in Config so Start can hand it to
                            ' SetAudioRepeater.
                            Config.Recording_ZenvitorAudioRecordingDeviceName = inputDesc
                        End If
                    Else
                        Dim xp_channels As Integer
                        xp_channels = Me.audioSoundRecorder1.GetInputDeviceChannelsCount(i)
                        For s = 0 To xp_channels - 1
                            Dim channelName As String
                            channelName = Me.audioSoundRecorder1.GetInputDeviceChannelDesc(i, s).Trim
                            Dim deviceinfo As String
                            deviceinfo = channelName & "(" & inputDesc & ")"
                            If deviceinfo.Contains("Zenvitor_AudioDevice") = False Then
                                Me.cmbRecordingDevices.Items.Add(deviceinfo)
                            Else
                                ' Stores the plain device description, not the combined channel
                                ' text, so the value has the same form as in the other branch.
                                Config.Recording_ZenvitorAudioRecordingDeviceName = inputDesc
                            End If
                        Next
                    End If
                Next
                With Me.cmbRecordingDevices
                    If .Items.Count > 0 Then
                        ' Uses the same preselection and fallback rules as the playback combo,
                        ' keyed on the saved recording device text.
                        If Config.Recording_RecordFromDevice = "" Then
                            .SelectedIndex = 0
                        Else
                            For i = 0 To .Items.Count - 1
                                If (.Items.Item(i).ToString = Config.Recording_RecordFromDevice) Then
                                    .SelectedIndex = i
                                    Exit For
                                End If
                            Next
                        End If
                        If (.Text.Trim = "") Then .SelectedIndex = 0
                    End If
                End With
            End If

            ' Handles three availability cases. With only recording devices, device sound is
            ' forced. With only playback devices, system sound is forced. With neither, both radio
            ' buttons are disabled. When both lists have items, nothing is forced here.
            If Me.cmbPlaybackDevices.Items.Count <= 0 And Me.cmbRecordingDevices.Items.Count > 0 Then
                Me.cmbPlaybackDevices.Enabled = False
                Me.btnTest.Enabled = False
                Me.rbDeviceSound.Checked = True
                Me.rbDeviceSound.Enabled = True
                Me.rbSystemSound.Enabled = False
                Me.rbSystemSound.Checked = False
            End If
            If Me.cmbPlaybackDevices.Items.Count > 0 And Me.cmbRecordingDevices.Items.Count = 0 Then
                Me.cmbPlaybackDevices.Enabled = True
                Me.btnTest.Enabled = True
                Me.rbSystemSound.Checked = True
                Me.rbSystemSound.Enabled = True
                Me.rbDeviceSound.Enabled = False
                Me.rbDeviceSound.Checked = False
            End If
            If Me.cmbPlaybackDevices.Items.Count = 0 And Me.cmbRecordingDevices.Items.Count = 0 Then
                Me.cmbPlaybackDevices.Enabled = False
                Me.btnTest.Enabled = False
                Me.rbSystemSound.Checked = False
                Me.rbSystemSound.Enabled = False
                Me.rbDeviceSound.Enabled = False
                Me.rbDeviceSound.Checked = False
            End If
            ' The saved source type re-checks its radio button only when its device list is
            ' non-empty, so a saved choice cannot select an empty source.
            If Me.cmbPlaybackDevices.Items.Count > 0 Then
                If Config.Recording_RecordFromType = Config.RecordFrom.SystemSound Then
                    Me.rbSystemSound.Checked = True
                End If
            End If
            If Me.cmbRecordingDevices.Items.Count > 0 Then
                If Config.Recording_RecordFromType = Config.RecordFrom.DeviceSoud Then
                    Me.rbDeviceSound.Checked = True
                End If
            End If

            ' Runs after both lists are filled so that step 1 starts in a consistent state.
            ChangeStep(1)

        Catch ex As Exception
            ' Any failure is only logged, and the form stays open with whatever was filled before
            ' the exception.
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles on the button's Title text. Start runs first so the routing is in place before the
    ''' test sound plays, and the playback combo stays locked while the sound plays so the routed
    ''' device cannot change underneath it.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.myClick
        Try
            If Me.btnTest.Title = "Test" Then
                Start()
                Me.cmbPlaybackDevices.Enabled = False
                PlaySound(PlayWhatSound.SoundTest)
                Me.btnTest.Title = "Stop"
            Else
                Me.cmbPlaybackDevices.Enabled = True
                My.Computer.Audio.Stop()
                Me.btnTest.Title = "Test"
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes the chosen source to Config, and in system-sound mode redirects playback as well. It
    ''' is called both by the test button and by Finish.
    ''' </summary>
    Private Sub Start()
        Dim i As Short
        Try

            If rbDeviceSound.Checked Then
                Config.Recording_RecordFromType = Config.RecordFrom.DeviceSoud
                Config.Recording_RecordFromDevice = Me.cmbRecordingDevices.Text.Trim
            End If

            If rbSystemSound.Checked Then
                RealDevice_PlaybackDeviceName = Me.cmbPlaybackDevices.Text.Trim
                If Not isXP() Then
                    ' Only on systems other than XP, this finds the real device's mixer index by
                    ' exact or substring match. There is no early exit, so the last match wins.
                    ' For example, with mixers ["Speakers (A)", "Speakers"] and "Speakers"
                    ' selected, both match and the stored index is 1. On XP the stored ID is left
                    ' unchanged.
                    For i = 0 To PlaybackDevicesArray.Count - 1
                        If PlaybackDevicesArray.Item(i).ToString = RealDevice_PlaybackDeviceName Or PlaybackDevicesArray.Item(i).ToString.Contains(RealDevice_PlaybackDeviceName) Then
                            Config.Recording_RealPlaybackDeviceID = i
                            Log("1,Config.Recording_RealPlaybackDeviceID =" & Config.Recording_RealPlaybackDeviceID)
                        End If
                    Next
                End If

                ' Makes the virtual mixer the default output, then has the repeater forward the
                ' virtual recording device to the real playback device. This captures system sound
                ' while the user still hears it.
                SetDefaultDevice(VirtualDevice_PlaybackDeviceID)
                SetAudioRepeater(Config.Recording_ZenvitorAudioRecordingDeviceName, RealDevice_PlaybackDeviceName)
                Config.Recording_RecordFromType = Config.RecordFrom.SystemSound
                ' Only device-sound mode uses RecordFromDevice, so it is cleared here.
                Config.Recording_RecordFromDevice = ""
            End If
            If rbDeviceSound.Checked = False And rbSystemSound.Checked = False Then
                Config.Recording_RecordFromType = Config.RecordFrom.None
                Config.Recording_RecordFromDevice = ""
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Finish saves the quick-settings flag (the inverse of the checkbox) and the playback device
    ''' name, applies Start, and closes the form. Otherwise it advances one step, clamped at 3.
    ''' </summary>
    Private Sub btnNext_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.myClick
        Try

            If Me.btnNext.Title = "Finish" Then
                Config.Recording_ShowQuickSettings = Not Me.cbDontShow.Checked
                ' The Load handler compares against this saved name to preselect the playback
                ' device the next time the form opens.
                Config.Recording_RealPlaybackDeviceName = Me.cmbPlaybackDevices.Text.Trim
                Start()
                Me.Close()
            Else
                CurrentStep += 1
                If CurrentStep >= 3 Then CurrentStep = 3
                ChangeStep(CurrentStep)
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves back one step, clamped at 1, without touching any device settings.
    ''' </summary>
    Private Sub btnPre_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPre.myClick
        CurrentStep -= 1
        If CurrentStep <= 1 Then CurrentStep = 1
        ChangeStep(CurrentStep)
    End Sub

    Private Sub rbDeviceSound_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDeviceSound.CheckedChanged
        ' The recording device combo can be used only while device sound is selected.
        Me.cmbRecordingDevices.Enabled = Me.rbDeviceSound.Checked
    End Sub

    Private Sub llOpenSoundDialog_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llOpenSoundDialog.LinkClicked
        OpenSystemAudioControlPanl()
    End Sub
End Class

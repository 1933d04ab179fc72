' Discovers playback and recording devices, switches the system default output between a real
' device and a virtual device whose name contains Zenvitor_AudioDevice, and launches an external
' repeater program that copies audio from one device to another. Constructing CoreAudio stores the
' recorder object, the OS branch and the log settings in shared fields, then builds Playback and
' Recording, whose constructors read those fields to enumerate devices and pick the default and
' virtual ones. Start then calls SetDefaultDevice or ResetDefaultDevice and SetAudioRepeater with
' names taken from those two objects, and Stop restores the default and ends the repeater. Windows
' versions before major version 6 go through the AudioSoundRecorder object, the mixer and the
' registry; later versions go through NAudio Core Audio calls and an external endpoint-controller
' program.
Imports System.Diagnostics.Process

Namespace EvneTia
''' <summary>
''' The fields below are Shared, so they hold the recorder, OS branch and log settings for every
''' instance; constructing a second CoreAudio replaces them for the first one. The nested Playback
''' and Recording constructors read them directly, so they must only run after New has set them.
''' </summary>
Public Class CoreAudio

    ' user32.dll - > FindWindow()
    '--------------------------------------------------------------------------------------
    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpClassName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer

    ' Private Static String
    '--------------------------------------------------------------------------------------
    Private Shared AudioEndPointController As String = ""
    ''' <summary>
    ''' Both names are empty until New assigns them; GetAllPlaybackDevice and SetDefaultDevice run
    ''' AudioEndPointController, SetAudioRepeater uses AudioRepeater as its command prefix, and the
    ''' repeater checks look it up as a process name.
    ''' </summary>
    Private Shared AudioRepeater As String = ""

    ''' <summary>
    ''' Set once in New; while _debug is False, Log writes nothing, so the log path may stay empty
    ''' when debugging is off.
    ''' </summary>
    Private Shared _logfile As String = ""
    Private Shared _debug As Boolean = False

    ''' <summary>
    ''' Cuts a device name to its first 31 bytes in the system default encoding. Content of 31 bytes
    ''' or fewer is returned unchanged, untrimmed. Example: "Microphone (High Definition Audio
    ''' Device)" is 41 bytes in a single-byte encoding; bytes 0 to 30 decode to "Microphone (High
    ''' Definition Aud", which the pattern below keeps whole.
    ''' </summary>
    Private Shared Function Get31String(ByVal content As String) As String
        Dim result As String
        Dim d As Byte() = System.Text.Encoding.Default.GetBytes(content)
        Dim b As Byte() = Nothing
        If (d.Length > 31) Then
            Dim index As Short = 0
            Do
                ' ReDim Preserve grows b by one element per pass, so when index passes 30 b holds
                ' exactly 31 bytes.
                ReDim Preserve b(index)
                b(index) = d(index)
                index += 1
            Loop While (index <= 30)
            Dim s As String = System.Text.Encoding.Default.GetString(b)
            ' The match starts at the first allowed character and stops at the first character
            ' outside the class, so text after a quote, colon or similar character inside the
            ' first 31 bytes is dropped; with no allowed character at all the result is empty.
            result = System.Text.RegularExpressions.Regex.Match(s, "[\w\s\(\)\-\.\/]+").Value.Trim
        Else
            result = content
        End If
        Return result
    End Function

    ''' <summary>
    ''' Drops zero bytes and trims the decoded text. Because b is grown up to index i only when byte
    ''' i is non-zero, zero bytes at the end vanish, while a zero lying between two non-zero bytes
    ''' stays in place as the default value of the grown array. Example: the bytes of "Mic" followed
    ''' by two zero bytes decode to "Mic".
    ''' </summary>
    Private Shared Function MyTrim(ByVal content As String) As String
        Dim d As Byte() = System.Text.Encoding.Default.GetBytes(content)
        Dim b As Byte() = Nothing
        For i As Integer = 0 To d.Length - 1 Step 1
            If d(i) <> 0 Then
                ReDim Preserve b(i)
                b(i) = d(i)
            End If
        Next
        Return System.Text.Encoding.Default.GetString(b).Trim
    End Function

    ''' <summary>
    ''' True when the OS major version is below 6; set once in New and shared, it chooses between
    ''' the recorder, mixer and registry calls and the NAudio and endpoint-controller calls
    ''' throughout the class.
    ''' </summary>
    Private Shared Property isXP As Boolean

    'save log
    '--------------------------------------------------------------------------------------
    Private Shared Sub Log(ByVal content As String)
        ' Each call opens the file in append mode, writes one timestamped line and closes it, so
        ' every line is on disk before the next call; any error, such as an empty or unwritable
        ' path, is swallowed and does not reach the caller.
        Try
            If (_debug) Then
                Dim w As New IO.StreamWriter(_logfile, True)
                ' Concatenating the date with & formats it with the current culture's settings.
                Dim now As DateTime = Microsoft.VisualBasic.Now
                With w
                    .WriteLine(now & ": -> EvneTia ->  " & content)
                    .Flush()
                    .Close()
                End With
                w = Nothing
            End If
        Catch ex As Exception

        End Try
    End Sub

    'RemoveAllNonAlphanumeric
    '--------------------------------------------------------------------------------------
    Private Shared Function RemoveAllNonAlphanumeric(ByVal content As String) As String
        ' Normalizes device names for comparison: every non-word character is removed and the rest
        ' is lowercased. Example: "Speakers (USB Audio)" becomes "speakersusbaudio". Underscores
        ' are word characters, so "Zenvitor_AudioDevice" becomes "zenvitor_audiodevice". If nothing
        ' would remain, the original is returned, so two all-punctuation names do not both
        ' collapse to "" and compare equal.
        Dim newString As String = System.Text.RegularExpressions.Regex.Replace(content, "\W", "").ToLower()
        If newString = "" Then
            Return content
        Else
            Return newString
        End If
    End Function

    'GetEnumInputChannelTypes
    '--------------------------------------------------------------------------------------
    Private Shared Function GetEnumInputChannelTypes(ByVal t As AudioSoundRecorder.enumInputChannelTypes) As String
        ' Maps each known channel type to its member name for log lines. Case Else returns t
        ' itself, which Visual Basic converts to its numeric text, so a value such as 42 logs as
        ' "42".
        Select Case t
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_ANALOG
                Return "INPUT_CHANNEL_TYPE_ANALOG"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_ANALOG_AUDIO_CD
                Return "INPUT_CHANNEL_TYPE_ANALOG_AUDIO_CD"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_AUX
                Return "INPUT_CHANNEL_TYPE_AUX"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_DIGITAL_INTERFACE
                Return "INPUT_CHANNEL_TYPE_DIGITAL_INTERFACE"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_LINEIN
                Return "INPUT_CHANNEL_TYPE_LINEIN"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_MIC
                Return "INPUT_CHANNEL_TYPE_MIC"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_MIDI_SYNTH
                Return "INPUT_CHANNEL_TYPE_MIDI_SYNTH"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_PC_SPEAKER
                Return "INPUT_CHANNEL_TYPE_PC_SPEAKER"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_PHONE
                Return "INPUT_CHANNEL_TYPE_PHONE"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_UNDEF
                Return "INPUT_CHANNEL_TYPE_UNDEF"
            Case AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_WAVEMIX
                Return "INPUT_CHANNEL_TYPE_WAVEMIX"
            Case Else
                Return t
        End Select
    End Function
    
    ''' <summary>
    ''' Gives the log text for a RecordFrom value; any value outside the three handled members logs
    ''' as "Error".
    ''' </summary>
    Private Shared Function GetRecordFrom(ByVal f As RecordFrom) As String
        Select Case f
            Case RecordFrom.SystemSound
                Return "SystemSound"
            Case RecordFrom.DeviceSound
                Return "DeviceSound"
            Case RecordFrom.BothSystemAndDevice
                Return "BothSystemAndDevice"
            Case Else
                Return "Error"
        End Select
    End Function

    ''' <summary>
    ''' Assigned in New before Playback and Recording are built; both constructors call it directly,
    ''' so it must not be Nothing by then.
    ''' </summary>
    Private Shared ASR As AudioSoundRecorder.AudioSoundRecorder

    ''' <summary>
    ''' Filled by their constructors during New; Start, SetDefaultDevice and ResetDefaultDevice read
    ''' the names and IDs chosen there.
    ''' </summary>
    Public Property PlaybackDevice As Playback
    Public Property RecordingDevice As Recording

    ''' <summary>
    ''' Order matters: isXP, the log settings, ASR and the two program names must be in place before
    ''' Playback and Recording are constructed, because their constructors log, branch on isXP,
    ''' query ASR and run the endpoint controller. AudioRepeater_Args is created here too, so
    ''' callers can change its values before calling Start.
    ''' </summary>
    Sub New(ByVal AudioSoundRecorder As AudioSoundRecorder.AudioSoundRecorder, Optional ByVal LogFile As String = "", Optional ByVal Debug As Boolean = False)

        ' Example: major version 5 takes the XP branches everywhere; 6 or higher takes the Core
        ' Audio branches.
        If System.Environment.OSVersion.Version.Major < 6 Then
            isXP = True
        Else
            isXP = False
        End If

        _logfile = LogFile
        _debug = Debug
        Log("### [ New ] ###")

        If isXP Then
            Log("### [ XP ] ###")
        Else
            Log("### [ Not XP ] ###")
        End If

        ASR = AudioSoundRecorder
        AudioEndPointController = "ZenvitorEndPointController.dll"
        AudioRepeater = "ZenvitorAudioRepeater.dll"

        AudioRepeater_Args = New AudioRepeaterArgs()
        PlaybackDevice = New Playback()
        RecordingDevice = New Recording()
    End Sub

    ''' <summary>
    ''' Full command line of the repeater last launched for a single-source recording;
    ''' SetAudioRepeater relaunches only when a new command differs from it, and Start clears it
    ''' before a combined recording.
    ''' </summary>
    Public Property LastArgsOfAudioRepeater As String = ""

    Public AudioRepeater_Args As AudioRepeaterArgs
    ''' <summary>
    ''' Settings that SetAudioRepeater turns into command-line switches; with these defaults the
    ''' switches read /SamplingRate:44100 /BitsPerSample:16 /ChanCfg:"Stereo" /BufferMs:300
    ''' /Buffers:20 /Priority:Normal.
    ''' </summary>
    Public Class AudioRepeaterArgs
        Public Property SamplingRate As Integer = 44100
        Public Property BitsPerSample As Integer = 16
        Public Property Channels As AudioRepeaterChannelse = AudioRepeaterChannelse.Stereo
        Public Property BufferMs As Integer = 300
        Public Property Buffers As Integer = 20
        Public Property Priority As AudioRepeaterPriority = AudioRepeaterPriority.Normal
    End Class

    ''' <summary>
    ''' One entry per playback device or per recording device channel. ID is whatever number the
    ''' source gave: the controller's printed number, the recorder's output index or the recorder's
    ''' input index. The InputDeviceChannel fields are filled only for recording entries.
    ''' </summary>
    Public Class Device
        Public Property ID As Integer = 0
        Public Property Desc As String = ""
        Public Property InputDeviceChannelID As Integer = 0
        Public Property InputDeviceChannelName As String = ""
        Public Property InputDeviceChannelType As AudioSoundRecorder.enumInputChannelTypes = 0
    End Class

    ''' <summary>
    ''' All discovery runs in the constructor and the public properties are then read by CoreAudio.
    ''' Name fields start empty and ID fields at -1 or 0, and those values remain when nothing
    ''' matches.
    ''' </summary>
    Public Class Playback

        ''' <summary>
        ''' Collects entries while devices are enumerated, including from the controller's output
        ''' handler, before they are copied into Devices.
        ''' </summary>
        Private _arrDevices As ArrayList
        Public Property Devices As Device() = New Device() {}

        Public Property DefaultPlaybackDevice_Name As String = ""
        ''' <summary>
        ''' -1 means no entry of Devices was matched to the default playback name.
        ''' </summary>
        Public Property DefaultPlaybackDevice_ID As Integer = -1

        Public Property VirtualPlaybackDevice_Name As String = ""
        Public Property VirtualPlaybackDevice_ID As Integer = -1
        ''' <summary>
        ''' Endpoint ID of the active render endpoint whose friendly name normalizes to the virtual
        ''' device name; filled only on the non-XP path.
        ''' </summary>
        Public Property VirtualPlaybackDevice_RenderID As String = ""
        ''' <summary>
        ''' The VirtualRecording fields describe the capture device whose name contains the virtual
        ''' device name and the channel chosen on it; Start passes its name as the repeater input.
        ''' </summary>
        Public Property VirtualRecordingDevice_Name As String = ""
        Public Property VirtualRecordingDevice_ID As Integer = 0
        Public Property VirtualRecordingDevice_Channel_ID As Integer = 0
        Public Property VirtualRecordingDevice_Channel_Name As String = ""
        Public Property VirtualRecordingDevice_Channel_Type As AudioSoundRecorder.enumInputChannelTypes = 0
        ''' <summary>
        ''' False when the virtual device is the only playback device found, or on XP when the mixer
        ''' lists no device; set by GetDefaultPlaybakDevice.
        ''' </summary>
        Public Property HasPlaybackDevice As Boolean = False

        ''' <summary>
        ''' GetAllPlaybackDevice must run first, because GetDefaultPlaybakDevice falls back to the
        ''' first non-virtual entry of Devices. The default name is copied to the shared
        ''' Default_PlaybackDevice_FullName before the loop below may replace it with the matching
        ''' entry's own Desc.
        ''' </summary>
        Public Sub New()
            Log("Playback => New")
            Me.GetAllPlaybackDevice()
            Me.GetDefaultPlaybakDevice()
            Default_PlaybackDevice_FullName = Me.DefaultPlaybackDevice_Name

            If (Not (isXP)) Then
                ' Names are compared after normalization, so case and punctuation differences
                ' between the endpoint name and the controller's list still match. When no default
                ' name was found, the first non-virtual entry is taken; from then on the name is
                ' not empty, so later entries only pass through the matching branch and replace it
                ' only if they normalize to the same text.
                For Each Item As Device In Me.Devices
                    If Me.DefaultPlaybackDevice_Name <> "" Then
                        If (RemoveAllNonAlphanumeric(Item.Desc) = RemoveAllNonAlphanumeric(Me.DefaultPlaybackDevice_Name)) Then
                            Log("Playback => Item.Desc = DefaultPlaybackDevice_Name: " & Item.Desc & "=" & Me.DefaultPlaybackDevice_Name)
                            Me.DefaultPlaybackDevice_ID = Item.ID
                            Me.DefaultPlaybackDevice_Name = Item.Desc
                            Log("Playback => { DefaultPlaybackDevice_Name: " & Me.DefaultPlaybackDevice_Name & " }")
                            Log("Playback => { DefaultPlaybackDevice_ID: " & Me.DefaultPlaybackDevice_ID & " }")
                        End If
                    Else
                        If Not (Item.Desc.Contains(Zenvitor_AudioDevice)) Then
                            Me.DefaultPlaybackDevice_Name = Item.Desc
                            Me.DefaultPlaybackDevice_ID = Item.ID
                            Log("Playback => { DefaultPlaybackDevice_Name: " & Item.Desc & " }")
                            Log("Playback => { DefaultPlaybackDevice_ID: " & Item.ID & " }")
                        End If
                    End If


                    ' Only the first entry whose Desc contains the virtual name is used; later
                    ' ones are skipped because the name is no longer empty.
                    If Me.VirtualPlaybackDevice_Name = "" Then
                        If Item.Desc.Contains(Zenvitor_AudioDevice) Then

                            Me.VirtualPlaybackDevice_Name = Item.Desc
                            Me.VirtualPlaybackDevice_ID = Item.ID
                            Log("Playback => { VirtualPlaybackDevice_Name: " & Item.Desc & " }")
                            Log("Playback => { VirtualPlaybackDevice_ID: " & Item.ID & " }")

                            Try
                                Log("Playback => #Turn up the Virtual Playback Device Volume")

                                ' Turn up VirtualPlaybackDevice_Name
                                Dim enumerator As New NAudio.CoreAudioApi.MMDeviceEnumerator
                                Dim listOfDevices As NAudio.CoreAudioApi.MMDeviceCollection = enumerator.EnumerateAudioEndPoints(NAudio.CoreAudioApi.DataFlow.Render, NAudio.CoreAudioApi.DeviceState.Active)
                                Dim devices_count As Integer = listOfDevices.Count
                                For i As Integer = 0 To devices_count - 1
                                    Dim endpoint As NAudio.CoreAudioApi.MMDevice = listOfDevices(i)
                                    Dim _DeviceFriendlyName As String = endpoint.DeviceFriendlyName

                                    ' Only active render endpoints are searched, and the whole
                                    ' friendly name must normalize to the virtual name, not merely
                                    ' contain it. Example: "Zenvitor_AudioDevice" normalizes to
                                    ' "zenvitor_audiodevice" and matches, while a friendly name
                                    ' with extra words does not.
                                    If RemoveAllNonAlphanumeric(_DeviceFriendlyName) = RemoveAllNonAlphanumeric(Zenvitor_AudioDevice) Then
                                        Me.VirtualPlaybackDevice_RenderID = endpoint.ID
                                        Dim range As NAudio.CoreAudioApi.AudioEndpointVolumeVolumeRange = endpoint.AudioEndpointVolume.VolumeRange
                                        ' MaxDecibels is the top of the endpoint's own range, so
                                        ' the virtual device plays at full level; any failure here
                                        ' is logged and discovery continues.
                                        endpoint.AudioEndpointVolume.MasterVolumeLevel = range.MaxDecibels
                                        Log("Playback => #Turn up the Virtual Playback Device Volume to MAX")
                                        Exit For
                                    End If

                                Next

                            Catch ex As Exception
                                Log("Playback => #Turn up the Virtual Playback Device Volume Error: " & ex.Message)
                            End Try

                        End If
                    End If

                Next
            Else

                ' On XP, when no default name was found the first entry is taken without excluding
                ' the virtual device, and no endpoint volume is changed.
                For Each Item As Device In Me.Devices

                    With Item

                        If Me.DefaultPlaybackDevice_Name <> "" Then
                            If (RemoveAllNonAlphanumeric(.Desc) = RemoveAllNonAlphanumeric(Me.DefaultPlaybackDevice_Name)) Then
                                Me.DefaultPlaybackDevice_ID = .ID
                                Log("Playback => { DefaultPlaybackDevice_Name: " & .Desc & " }")
                                Log("Playback => { DefaultPlaybackDevice_ID: " & .ID & " }")
                            End If
                        Else
                            Me.DefaultPlaybackDevice_Name = .Desc
                            Me.DefaultPlaybackDevice_ID = .ID
                            Log("Playback => { DefaultPlaybackDevice_Name: " & .Desc & " }")
                            Log("Playback => { DefaultPlaybackDevice_ID: " & .ID & " }")
                        End If

                        If Me.VirtualPlaybackDevice_Name = "" Then
                            If .Desc.Contains(Zenvitor_AudioDevice) Then
                                Me.VirtualPlaybackDevice_Name = .Desc
                                Me.VirtualPlaybackDevice_ID = .ID
                                Log("Playback => { VirtualPlaybackDevice_Name: " & .Desc & " }")
                                Log("Playback => { VirtualPlaybackDevice_ID: " & .ID & " }")
                            End If
                        End If

                    End With

                Next

            End If


            
            ' Find correct Input Device
            '--------------------------------------------------------------------------------------------------------------------------
            With ASR
                ' The virtual capture device is looked up in the recorder's input list; only the
                ' first input whose name contains the virtual name is considered on either path.
                Dim device_count As Integer = .GetInputDevicesCount()
                Log("Playback => InputDevice> Count:" & device_count)
                For i As Integer = 0 To device_count - 1
                    Dim device_desc As String = MyTrim(.GetInputDeviceDesc(i))
                    Log("Playback => InputDevice => " & i & " , " & device_desc)
                    If isXP Then
                        If (device_desc.Contains(Zenvitor_AudioDevice)) Then
                            Log("Playback => InputDevice => device_desc.Contains(Zenvitor_AudioDevice)")
                            Dim channel_count As Integer = .GetInputDeviceChannelsCount(i)
                            Log("Playback => InputDevice => device_desc:" & device_desc)
                            Log("Playback => InputDevice => channel_count:" & channel_count)
                            ' On XP the channels are scanned for the first line-in channel. The
                            ' outer loop stops after this device whenever it has at least one
                            ' channel, even if none was line-in, leaving the VirtualRecording
                            ' fields at their defaults; a device with no channels lets the search
                            ' go on.
                            If channel_count > 0 Then
                                For j As Integer = 0 To channel_count - 1
                                    Dim channel_desc As String = MyTrim(.GetInputDeviceChannelDesc(i, j))
                                    Dim channel_type As AudioSoundRecorder.enumInputChannelTypes = .GetInputDeviceChannelType(i, j)
                                    Log("Playback => InputDevice => channel_desc:" & channel_desc & " , channel_type:" & channel_type.ToString)

                                    If channel_type = AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_LINEIN Then
                                        Me.VirtualRecordingDevice_Name = device_desc
                                        Me.VirtualRecordingDevice_ID = i
                                        Me.VirtualRecordingDevice_Channel_ID = j
                                        Me.VirtualRecordingDevice_Channel_Name = channel_desc
                                        Me.VirtualRecordingDevice_Channel_Type = channel_type
                                        Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Name: " & VirtualRecordingDevice_Name & " }")
                                        Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_ID: " & VirtualRecordingDevice_ID & " }")
                                        Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_ID: " & VirtualRecordingDevice_Channel_ID & " }")
                                        Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_Name: " & VirtualRecordingDevice_Channel_Name & " }")
                                        Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_Type: " & VirtualRecordingDevice_Channel_Type.ToString & " }")
                                        Exit For
                                    End If

                                Next
                                Exit For
                            End If

                        End If
                    Else

                        If (device_desc.Contains(Zenvitor_AudioDevice)) Then
                            Log("Playback => InputDevice => device_desc.Contains(Zenvitor_AudioDevice)")
                            ' Outside XP the device's default channel is taken without checking
                            ' its type.
                            Dim channel_id As Integer = .GetInputDeviceChannelDefault(i)
                            Dim channel_desc As String = MyTrim(.GetInputDeviceChannelDesc(i, channel_id))
                            Dim channel_type As AudioSoundRecorder.enumInputChannelTypes = .GetInputDeviceChannelType(i, channel_id)
                            Me.VirtualRecordingDevice_Name = device_desc
                            Me.VirtualRecordingDevice_ID = i
                            Me.VirtualRecordingDevice_Channel_ID = channel_id
                            Me.VirtualRecordingDevice_Channel_Name = channel_desc
                            Me.VirtualRecordingDevice_Channel_Type = channel_type
                            Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Name: " & VirtualRecordingDevice_Name & " }")
                            Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_ID: " & VirtualRecordingDevice_ID & " }")
                            Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_ID: " & VirtualRecordingDevice_Channel_ID & " }")
                            Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_Name: " & VirtualRecordingDevice_Channel_Name & " }")
                            Log("Playback => InputDevice =>    INPUT_CHANNEL_TYPE_LINEIN => { VirtualRecordingDevice_Channel_Type: " & VirtualRecordingDevice_Channel_Type.ToString & " }")
                            Exit For
                        End If
                    End If
                Next
            End With
            '--------------------------------------------------------------------------------------------------------------------------
        End Sub

        ''' <summary>
        ''' Decides HasPlaybackDevice and the name of the real default output. Only a name is chosen
        ''' here; the constructor later matches it against Devices to set DefaultPlaybackDevice_ID.
        ''' </summary>
        Private Sub GetDefaultPlaybakDevice()

            If Not isXP Then
                Dim enumerator As New NAudio.CoreAudioApi.MMDeviceEnumerator
                ' The active render count tells whether the virtual device is the only output.
                Dim deviceCountActive As Integer = enumerator.EnumerateAudioEndPoints(NAudio.CoreAudioApi.DataFlow.Render, NAudio.CoreAudioApi.DeviceState.Active).Count
                Dim DefaultDevice As NAudio.CoreAudioApi.MMDevice = enumerator.GetDefaultAudioEndpoint(NAudio.CoreAudioApi.DataFlow.Render, NAudio.CoreAudioApi.Role.Multimedia)
                Dim DefaultDeviceFriendlyName As String = DefaultDevice.FriendlyName
                Dim DefaultDeviceDeviceFriendlyName As String = DefaultDevice.DeviceFriendlyName.Trim
                ' When the device part of the name contains "Unknown", the property store is
                ' searched instead; only the property id is compared, so the first non-empty value
                ' with id 6 under any format id replaces that part.
                If DefaultDeviceDeviceFriendlyName.Contains("Unknown") Then
                    Log("Playback => GetDefaultPlaybakDevice => ### [ Special Case Start] ###")
                    Log("Playback => GetDefaultPlaybakDevice => DeviceFriendlyName: " & DefaultDeviceDeviceFriendlyName)
                    ' Deal With Special Case Start
                    Dim DefaultDeviceRenderID As String = DefaultDevice.ID
                    Log("Playback => GetDefaultPlaybakDevice => DefaultDevice Rende ID :" & DefaultDeviceRenderID)
                    Dim DefaultDeviceProperties As NAudio.CoreAudioApi.PropertyStore = DefaultDevice.Properties
                    For i = 0 To DefaultDeviceProperties.Count - 1
                        Dim key As NAudio.CoreAudioApi.PropertyStoreProperty = DefaultDeviceProperties(i)
                        Dim key_formatId As System.Guid = key.Key.formatId
                        Dim key_propertyId As Integer = key.Key.propertyId
                        Dim key_value As String = key.Value.ToString
                        If key_propertyId = 6 Then 'PKEY_DEVICE_FRIENDLY_NAME
                            Log("Playback => GetDefaultPlaybakDevice =>  DefaultDevice Properties key_formatId :" & key_formatId.ToString)
                            Log("Playback => GetDefaultPlaybakDevice =>  DefaultDevice Properties key_propertyId :" & key_propertyId.ToString)
                            Log("Playback => GetDefaultPlaybakDevice =>  DefaultDevice Properties key_value :" & key_value.ToString)
                            If key_value <> "" Then
                                DefaultDeviceDeviceFriendlyName = key_value
                                Log("Playback => GetDefaultPlaybakDevice => DeviceFriendlyName: " & DefaultDeviceDeviceFriendlyName)
                                Exit For
                            End If
                        End If
                    Next
                    Log("Playback => GetDefaultPlaybakDevice => ### [ Special Case End] ###")
                    ' Deal With Special Case End
                End If
                ' Example: FriendlyName "Speakers" and DeviceFriendlyName "USB Audio" give
                ' "Speakers (USB Audio)", which the constructor compares, after normalizing, with
                ' each Desc in Devices.
                Dim DefaultDeviceFullName As String = DefaultDeviceFriendlyName & " (" & DefaultDeviceDeviceFriendlyName & ")"
                Log("Playback => GetDefaultPlaybakDevice => FriendlyName: " & DefaultDeviceFriendlyName)
                Log("Playback => GetDefaultPlaybakDevice => DeviceFriendlyName: " & DefaultDeviceDeviceFriendlyName)
                Log("Playback => GetDefaultPlaybakDevice => FullDeviceName: " & DefaultDeviceFullName)
                ' The test is true only when exactly one active output exists and its full name
                ' contains the virtual name; then DefaultPlaybackDevice_Name is not assigned and
                ' keeps its previous value.
                If (deviceCountActive = 1) And (DefaultDeviceFullName.Contains(Zenvitor_AudioDevice)) Then
                    ' not have device playback 
                    Me.HasPlaybackDevice = False
                    Log("Playback => GetDefaultPlaybakDevice => * Could not find a correct playback device, set flag as NO_PLAYBACK_DEVICE *")
                Else
                    ' have device playback 
                    Me.HasPlaybackDevice = True
                    ' When the system default is the virtual device but other outputs exist, the
                    ' first non-virtual entry of Devices is used instead; if there is none, the
                    ' virtual full name is kept.
                    If DefaultDeviceFullName.Contains(Zenvitor_AudioDevice) Then
                        ' track DefaultDeviceFullName as Zenvitor_AudioDevice need to use first default device
                        Log("Playback => GetDefaultPlaybakDevice => * Incorrect default playback device, need to fix it! *")
                        For Each Item As Device In Me.Devices
                            If Not Item.Desc.Contains(Zenvitor_AudioDevice) Then
                                DefaultDeviceFullName = Item.Desc
                                Log("Playback => GetDefaultPlaybakDevice => * We use first playbak device. FullDeviceName: " & DefaultDeviceFullName & " *")
                                Exit For
                            End If
                        Next
                    End If
                    Me.DefaultPlaybackDevice_Name = DefaultDeviceFullName
                End If
            Else
                ' On XP the playback mixer's device list and default index decide the name; an
                ' empty list clears both the name and the flag.
                Dim MixerPlayback As New WaveLib.AudioMixer.Mixer(WaveLib.AudioMixer.MixerType.Playback)
                Dim MixerPlayback_Count As Integer = MixerPlayback.Devices.Count
                Log("Playback => GetDefaultPlaybakDevice => Mixer Devices Count: " & MixerPlayback_Count)

                If MixerPlayback_Count > 0 Then
                    If (MixerPlayback_Count = 1) And (MixerPlayback.Devices(0).ToString.Contains(Zenvitor_AudioDevice)) Then
                        ' not have device playback 
                        Me.HasPlaybackDevice = False
                        Log("Playback => GetDefaultPlaybakDevice => * Could not find a correct playback device, set flag as NO_PLAYBACK_DEVICE *")
                    Else
                        ' have device playback
                        Me.HasPlaybackDevice = True

                        ' DeviceIdDefault indexes the mixer's Devices directly; an empty or
                        ' virtual description falls back to the first non-virtual entry of
                        ' Devices, and if there is none the name is left unchanged.
                        Dim device_id As Integer = MixerPlayback.DeviceIdDefault
                        Dim device_desc As String = MixerPlayback.Devices(device_id).ToString
                        If String.IsNullOrEmpty(device_desc) Or (device_desc.Contains(Zenvitor_AudioDevice)) Then
                            ' mixer DefaultDevice is empty or virtual, need to do special case
                            Log("Playback => GetDefaultPlaybakDevice => * Incorrect default playback device, need to fix it! *")

                            For Each Item As Device In Me.Devices
                                If Not Item.Desc.Contains(Zenvitor_AudioDevice) Then
                                    Me.DefaultPlaybackDevice_Name = Item.Desc
                                    Log("Playback => GetDefaultPlaybakDevice => * We use first playbak device. FullDeviceName: " & Me.DefaultPlaybackDevice_Name & " *")
                                    Exit For
                                End If
                            Next
                        Else
                            ' mixer DefaultDevice is normal value use it
                            Me.DefaultPlaybackDevice_Name = device_desc
                            Log("Playback => GetDefaultPlaybakDevice => FullDeviceName: " & device_desc)
                        End If
                    End If
                Else
                    ' not have device playback 
                    Me.HasPlaybackDevice = False
                    Me.DefaultPlaybackDevice_Name = ""
                    Log("Playback => GetDefaultPlaybakDevice => * Could not find a correct playback device, set flag as NO_PLAYBACK_DEVICE *")
                End If
            End If

            ' Trimming here means the constructor's comparisons and later callers see no leading
            ' or trailing spaces.
            Me.DefaultPlaybackDevice_Name = Me.DefaultPlaybackDevice_Name.Trim
            Log("Playback => ### DefaultPlaybackDevice_Name: " & Me.DefaultPlaybackDevice_Name & " ###")

        End Sub

        ''' <summary>
        ''' Fills Devices either from the recorder's output list on XP or by running the endpoint
        ''' controller with no arguments and parsing the lines it prints.
        ''' </summary>
        Private Sub GetAllPlaybackDevice()

            Me._arrDevices = New ArrayList

            If isXP Then

                With CoreAudio.ASR
                    ' On XP the recorder's output index becomes ID, and each name passes through
                    ' MyTrim to drop zero bytes.
                    Dim device_count As Integer = .GetOutputDevicesCount()
                    For i = 0 To device_count - 1
                        Dim new_device As New Device
                        With new_device
                            .Desc = MyTrim(ASR.GetOutputDeviceDesc(i))
                            .ID = i
                        End With
                        _arrDevices.Add(new_device)
                    Next
                End With

            Else


                Dim Process_CoreAudio As New System.Diagnostics.Process()
                With Process_CoreAudio
                    .StartInfo.FileName = AudioEndPointController
                    ' UseShellExecute must be False for the output and error streams to be
                    ' redirected and read here.
                    .StartInfo.UseShellExecute = False
                    .StartInfo.RedirectStandardError = True
                    .StartInfo.RedirectStandardOutput = True
                    .StartInfo.CreateNoWindow = True
                End With

                ' Both streams feed the same handler, so a line on either one that starts with
                ' "Audio Device" becomes an entry.
                AddHandler Process_CoreAudio.ErrorDataReceived, AddressOf OutputDataHandler
                AddHandler Process_CoreAudio.OutputDataReceived, AddressOf OutputDataHandler
                Process_CoreAudio.Start()
                ' The priority is raised only after Start, since there is no running process to
                ' adjust before then.
                Process_CoreAudio.PriorityClass = ProcessPriorityClass.High

                Process_CoreAudio.BeginErrorReadLine()
                Process_CoreAudio.BeginOutputReadLine()
                ' The parameterless WaitForExit also waits for the asynchronous readers to reach
                ' the end of both streams, so every handler call has finished before _arrDevices
                ' is copied below.
                Process_CoreAudio.WaitForExit()

                Process_CoreAudio.Dispose()
                Process_CoreAudio = Nothing

            End If

            ' Devices stays empty when no device was found.
            If _arrDevices.Count > 0 Then
                ' ReDim Preserve grows Devices by one slot per entry; the New Device is replaced
                ' at once by the collected object, so Devices holds the same instances as
                ' _arrDevices.
                For j = 0 To _arrDevices.Count - 1
                    ReDim Preserve Devices(j)
                    Devices(j) = New Device
                    Devices(j) = _arrDevices.Item(j)
                    Log("Playback => GetAllPlaybackDevice => Device   ID: " & Devices(j).ID)
                    Log("Playback => GetAllPlaybackDevice => Device Desc: " & Devices(j).Desc)
                Next
            End If

        End Sub

        ''' <summary>
        ''' Parses one controller line: it is split on every colon, part 1 becomes ID and part 2
        ''' becomes Desc. Example: "Audio Device: 2: Speakers (USB Audio)" yields ID 2 and Desc
        ''' "Speakers (USB Audio)"; a description containing a colon keeps only the text before it,
        ''' and a null Data value at end of stream is ignored.
        ''' </summary>
        Private Sub OutputDataHandler(ByVal sendingProcess As Object, ByVal outLine As System.Diagnostics.DataReceivedEventArgs)

            If Not String.IsNullOrEmpty(outLine.Data) Then
                Dim AppOutput As String = outLine.Data.ToString()
                AppOutput = AppOutput.Trim
                If AppOutput.StartsWith("Audio Device") Then
                    Dim CurrLine As String = AppOutput
                    Dim CurrLineSplit() As String = CurrLine.Split(":")
                    Dim new_device As New Device
                    With new_device
                        .ID = CInt(CurrLineSplit(1).Trim)
                        .Desc = CurrLineSplit(2).Trim
                    End With
                    _arrDevices.Add(new_device)
                End If
            End If

        End Sub

    End Class

    ''' <summary>
    ''' Lists the input devices reported by the recorder and, all within the constructor, finds the
    ''' default recording device and whether it has a microphone.
    ''' </summary>
    Public Class Recording

        Public Property DefaultRecordingDevice_Name As String = ""
        Public Property DefaultRecordingDevice_ID As Integer = 0
        Public Property DefaultRecordingDevice_Channel_ID As Integer = 0
        Public Property DefaultRecordingDevice_Channel_Name As String = ""
        Public Property DefaultRecordingDevice_Channel_Type As AudioSoundRecorder.enumInputChannelTypes = 0

        ''' <summary>
        ''' Has no initializer, so unlike Playback.Devices it stays Nothing when the recorder
        ''' reports no input devices.
        ''' </summary>
        Public Property Devices As Device()
        ''' <summary>
        ''' Set True only when the default recording channel is a microphone whose endpoint volume
        ''' was set (non-XP) or a connected microphone mixer line (XP).
        ''' </summary>
        Public Property HasMicrophone As Boolean = False
        Private _arrDevices As ArrayList

        Public Sub New()

            Dim CoreAudio_ASR As AudioSoundRecorder.AudioSoundRecorder

            Log("Recording => New")

            Dim inputs_count As Integer
            ' The shared ASR is read through a local; CoreAudio.New must have assigned it before
            ' Recording is built.
            CoreAudio_ASR = ASR
            _arrDevices = New ArrayList

            inputs_count = CoreAudio_ASR.GetInputDevicesCount()
            Log("Recording => InputDevicesCount: " & inputs_count)

            For i = 0 To inputs_count - 1


                Dim device_desc As String = MyTrim(CoreAudio_ASR.GetInputDeviceDesc(i).Trim)
                Log("Recording => InputDevic => ### " & i & " , " & device_desc & " ###")

                ' Outside XP one entry is made per input device, using its default channel; on XP
                ' one entry is made per channel, all sharing the device index as ID. Example: an
                ' XP device at index 1 with 3 channels adds 3 entries with ID 1 and channel IDs 0,
                ' 1 and 2.
                If isXP = False Then


                    Dim device_channels_count As Integer = CoreAudio_ASR.GetInputDeviceChannelsCount(i)
                    Log("Recording => InputDevic =>  DeviceChannelsCount: " & device_channels_count)

                    Dim device_channels_def As Integer = CoreAudio_ASR.GetInputDeviceChannelDefault(i)
                    Dim device_channel_desc As String = MyTrim(CoreAudio_ASR.GetInputDeviceChannelDesc(i, device_channels_def))
                    Dim device_channel_type As AudioSoundRecorder.enumInputChannelTypes = CoreAudio_ASR.GetInputDeviceChannelType(i, device_channels_def)

                    Dim new_device As New Device()

                    With new_device
                        .Desc = device_desc
                        .ID = i
                        .InputDeviceChannelID = device_channels_def
                        .InputDeviceChannelName = device_channel_desc
                        .InputDeviceChannelType = device_channel_type
                        Log("Recording => InputDevic =>   ChannelID: " & .InputDeviceChannelID)
                        Log("Recording => InputDevic =>   ChannelName: " & .InputDeviceChannelName)
                        Log("Recording => InputDevic =>   ChannelType: " & GetEnumInputChannelTypes(.InputDeviceChannelType))
                    End With

                    _arrDevices.Add(new_device)
                Else

                    Dim device_channels_count As Integer = CoreAudio_ASR.GetInputDeviceChannelsCount(i)
                    Log("Recording => InputDevic =>  DeviceChannelsCount: " & device_channels_count)

                    For h As Short = 0 To device_channels_count - 1
                        Dim device_channel_desc As String = MyTrim(CoreAudio_ASR.GetInputDeviceChannelDesc(i, h))
                        Dim device_channel_type As AudioSoundRecorder.enumInputChannelTypes = CoreAudio_ASR.GetInputDeviceChannelType(i, h)

                        Dim new_device As New Device()

                        With new_device
                            .Desc = device_desc
                            .ID = i
                            .InputDeviceChannelID = h
                            .InputDeviceChannelName = device_channel_desc
                            .InputDeviceChannelType = device_channel_type
                            Log("Recording => InputDevic =>   ChannelID: " & .InputDeviceChannelID)
                            Log("Recording => InputDevic =>   ChannelName: " & .InputDeviceChannelName)
                            Log("Recording => InputDevic =>   ChannelType: " & GetEnumInputChannelTypes(.InputDeviceChannelType))
                        End With

                        _arrDevices.Add(new_device)
                    Next

                End If

                If Not (isXP) Then

                    ' The default is searched only until it is found; once
                    ' DefaultRecordingDevice_Name is set, later devices skip the endpoint query.
                    If Me.DefaultRecordingDevice_Name = "" Then
                        ' Do this, when DefaultRecordingDevice_Name is empty
                        Dim enumerator As New NAudio.CoreAudioApi.MMDeviceEnumerator
                        Dim DefaultDevice As NAudio.CoreAudioApi.MMDevice = enumerator.GetDefaultAudioEndpoint(NAudio.CoreAudioApi.DataFlow.Capture, NAudio.CoreAudioApi.Role.Multimedia)
                        Dim DefaultDeviceDeviceFriendlyName As String = DefaultDevice.DeviceFriendlyName.Trim
                        Dim DefaultDeviceFriendlyName As String = DefaultDevice.FriendlyName.Trim


                        ' Same property-store fallback as in GetDefaultPlaybakDevice: the first
                        ' non-empty value with property id 6 replaces a device name containing
                        ' "Unknown".
                        If DefaultDeviceDeviceFriendlyName.Contains("Unknown") Then
                            Log("Recording => InputDevic => ### [ Special Case Start] ###")
                            Log("Recording => InputDevic => DeviceFriendlyName: " & DefaultDeviceDeviceFriendlyName)
                            ' Deal With Special Case Start
                            Dim DefaultDeviceRenderID As String = DefaultDevice.ID
                            Log("Recording => InputDevic => DefaultDevice Rende ID :" & DefaultDeviceRenderID)
                            Dim DefaultDeviceProperties As NAudio.CoreAudioApi.PropertyStore = DefaultDevice.Properties
                            For i2 = 0 To DefaultDeviceProperties.Count - 1
                                Dim key As NAudio.CoreAudioApi.PropertyStoreProperty = DefaultDeviceProperties(i2)
                                Dim key_formatId As System.Guid = key.Key.formatId
                                Dim key_propertyId As Integer = key.Key.propertyId
                                Dim key_value As String = key.Value.ToString
                                If key_propertyId = 6 Then 'PKEY_DEVICE_FRIENDLY_NAME
                                    Log("Recording => InputDevic => DefaultDevice Properties key_formatId :" & key_formatId.ToString)
                                    Log("Recording => InputDevic => DefaultDevice Properties key_propertyId :" & key_propertyId.ToString)
                                    Log("Recording => InputDevic => DefaultDevice Properties key_value :" & key_value.ToString)
                                    If key_value <> "" Then
                                        DefaultDeviceDeviceFriendlyName = key_value
                                        Log("Recording => InputDevic => DeviceFriendlyName: " & DefaultDeviceDeviceFriendlyName)
                                        Exit For
                                    End If
                                End If
                            Next
                        End If

                        Dim DefaultDeviceFullName As String = DefaultDeviceFriendlyName & " (" & DefaultDeviceDeviceFriendlyName & ")"

                        Log("Recording => InputDevic => DefaultDeviceFullName:" & DefaultDeviceFullName)

                        ' Names are compared after normalization, so "Microphone (USB Audio)" and
                        ' "microphone usb audio" both become "microphoneusbaudio" and match. The
                        ' channel is queried again from the recorder here, and its name is stored
                        ' without MyTrim.
                        If (RemoveAllNonAlphanumeric(DefaultDeviceFullName) = RemoveAllNonAlphanumeric(device_desc)) Then
                            ' Set defalut input device info
                            Dim device_channel_type As AudioSoundRecorder.enumInputChannelTypes
                            Dim device_channel_id As Integer = CoreAudio_ASR.GetInputDeviceChannelDefault(i)
                            Dim device_channel_name As String = CoreAudio_ASR.GetInputDeviceChannelDesc(i, device_channel_id)
                            device_channel_type = CoreAudio_ASR.GetInputDeviceChannelType(i, device_channel_id)
                            Me.DefaultRecordingDevice_Name = device_desc
                            Me.DefaultRecordingDevice_ID = i
                            Me.DefaultRecordingDevice_Channel_ID = device_channel_id
                            Me.DefaultRecordingDevice_Channel_Name = device_channel_name
                            Me.DefaultRecordingDevice_Channel_Type = device_channel_type
                            Log("Recording => InputDevic =>     { DefaultDeviceFullName = InputDeviceDesc : " & DefaultDeviceFullName & " = " & device_desc & " }")
                            Log("Recording => InputDevic =>     { Default Recording Device: device_id = " & i & " }")
                            Log("Recording => InputDevic =>     { Default Recording Device: channel_id = " & device_channel_id & " }")
                            Log("Recording => InputDevic =>     { Default Recording Device: channel_name = " & device_channel_name & " }")
                            Log("Recording => InputDevic =>     { Default Recording Device: channel_type = " & GetEnumInputChannelTypes(device_channel_type) & " }")


                            ' Only a microphone-type default channel gets its endpoint raised to
                            ' MaxDecibels; HasMicrophone becomes True only when that assignment
                            ' succeeds, and a failure is logged without stopping enumeration.
                            If (device_channel_type = AudioSoundRecorder.enumInputChannelTypes.INPUT_CHANNEL_TYPE_MIC) Then
                                Try
                                    Dim range As NAudio.CoreAudioApi.AudioEndpointVolumeVolumeRange = DefaultDevice.AudioEndpointVolume.VolumeRange

                                    DefaultDevice.AudioEndpointVolume.MasterVolumeLevel = range.MaxDecibels
                                    Me.HasMicrophone = True
                                    Log("Recording => InputDevic => { HasMicrophone = True }")
                                    Log("Recording => InputDevic => +++ Recording Device: Change Microphone Volume => Success")
                                Catch ex As Exception
                                    Log("Recording => InputDevic => +++ Recording Device: Change Microphone Volume => Failed " & ex.Message)
                                End Try
                            Else
                                Log("Recording => InputDevic => { HasMicrophone = False }")
                            End If
                        End If

                    End If

                Else
                    
                    ' On XP the recording mixer's DeviceDetail text must equal the description
                    ' exactly, without normalization.
                    If Me.DefaultRecordingDevice_Name = "" Then
                        ' Do this, when DefaultRecordingDevice_Name is empty
                        Dim Mixer As New WaveLib.AudioMixer.Mixer(WaveLib.AudioMixer.MixerType.Recording)
                        Dim DefaultDeviceFullName As String = Mixer.DeviceDetail.ToString
                        Log("Recording => InputDevic => DefaultDeviceFullName:" & DefaultDeviceFullName)

                        If device_desc = DefaultDeviceFullName Then
                            ' Set defalut input device info
                            Log("Recording => InputDevic => { DefaultDeviceFullName = InputDeviceDesc : " & DefaultDeviceFullName & " = " & device_desc & " }")


                            ' The first microphone source line of the mixer decides the result; a
                            ' connected line is set to its maximum volume and selected as a
                            ' recording source, and its Source number is passed to the recorder as
                            ' the channel id for the type query.
                            Dim MixerLine_Microphone As WaveLib.AudioMixer.MixerLine = Mixer.Lines.GetMixerFirstLineByComponentType(WaveLib.AudioMixer.MIXERLINE_COMPONENTTYPE.SRC_MICROPHONE)
                            If Not (MixerLine_Microphone Is Nothing) Then
                                If (MixerLine_Microphone.Connected) Then
                                    MixerLine_Microphone.Volume = MixerLine_Microphone.VolumeMax ' Set  as Maximum volume

                                    If Not (MixerLine_Microphone.Selected) Then
                                        MixerLine_Microphone.Selected = True
                                    End If

                                    Dim channel_id As Integer = MixerLine_Microphone.Source
                                    Dim channel_type As AudioSoundRecorder.enumInputChannelTypes = CoreAudio_ASR.GetInputDeviceChannelType(i, channel_id)

                                    Me.DefaultRecordingDevice_Name = device_desc
                                    Me.DefaultRecordingDevice_ID = i
                                    Me.DefaultRecordingDevice_Channel_ID = channel_id
                                    Me.DefaultRecordingDevice_Channel_Name = MixerLine_Microphone.Name
                                    Me.DefaultRecordingDevice_Channel_Type = channel_type
                                    Me.HasMicrophone = True

                                    Log("Recording => InputDevic =>     { HasMicrophone = True }")
                                    Log("Recording => InputDevic =>     { Default Recording Device: device_id = " & i & " }")
                                    Log("Recording => InputDevic =>     { Default Recording Device: channel_id = " & channel_id & " }")
                                    Log("Recording => InputDevic =>     { Default Recording Device: channel_name = " & MixerLine_Microphone.Name & " }")
                                    Log("Recording => InputDevic =>     { Default Recording Device: channel_type = " & GetEnumInputChannelTypes(channel_type) & " }")
                                Else
                                    ' A present but disconnected line leaves HasMicrophone and the
                                    ' default fields unchanged, so the name stays empty and later
                                    ' devices are still compared.
                                    Log("Recording => InputDevic => { Has microphone, but not connected }")
                                End If

                            Else
                                Me.HasMicrophone = False
                                Log("Recording => InputDevic => { HasMicrophone = False }")
                            End If

                        End If
                    End If
                End If
            Next

            ' Entries are copied into Devices in the order collected and the list is then
            ' released; when none were collected, Devices stays Nothing.
            If _arrDevices.Count > 0 Then
                For j = 0 To _arrDevices.Count - 1
                    ReDim Preserve Devices(j)
                    Devices(j) = New Device
                    Devices(j) = _arrDevices.Item(j)
                Next
                Me._arrDevices = Nothing
            End If

            CoreAudio_ASR = Nothing

        End Sub

    End Class

    ''' <summary>
    ''' Looks for any top-level window whose title is exactly "Error", with no class filter; a
    ''' non-zero handle is taken as a repeater failure, so the repeater processes are killed and
    ''' False is returned.
    ''' </summary>
    Public Function CheckZenvitorAudioRepeaterIsNoError() As Boolean
        Dim FindWindowResult As Integer = FindWindow(vbNullString, "Error")
        If FindWindowResult <> 0 Then
            KillZenvitorAudioRepeater()
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True as soon as one process with the AudioRepeater name is found and False when none
    ''' is, while an exception during the lookup also yields True, so an error counts as running.
    ''' </summary>
    Public Function CheckZenvitorAudioRepeaterIsRunning() As Boolean
        Try
            Dim pp1() As Process = Process.GetProcessesByName(AudioRepeater)
            For Each p1 As Process In pp1
                Log("CheckZenvitorAudioRepeaterIsRunning = > Yes")
                Return True
            Next
            Log("CheckZenvitorAudioRepeaterIsRunning = > No")
            Return False
        Catch ex As Exception
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Kills each process with the AudioRepeater name; an exception, such as one from a process
    ''' that already exited, is swallowed and ends the loop, leaving the rest of the list untouched.
    ''' </summary>
    Public Sub KillZenvitorAudioRepeater()
        Try
            Dim pp1() As Process = Process.GetProcessesByName(AudioRepeater)
            For Each p1 As Process In pp1
                Log("KillZenvitorAudioRepeater = > Yes")
                p1.Kill()
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Holds the default playback name found when Playback was constructed, before the constructor
    ''' may replace it with a matching Desc.
    ''' </summary>
    Private Shared Default_PlaybackDevice_FullName As String = ""
    ''' <summary>
    ''' Substring that marks the virtual device in the name searches of this class; on XP
    ''' SetDefaultDevice writes the same text to the registry as a literal.
    ''' </summary>
    Private Shared Zenvitor_AudioDevice As String = "Zenvitor_AudioDevice"

    ''' <summary>
    ''' Makes the real playback device the default again. On XP the sound-mapper registry values get
    ''' the default name and PreferredOnly 1; otherwise the controller is run with
    ''' DefaultPlaybackDevice_ID, which is -1 when no entry was matched.
    ''' </summary>
    Public Sub ResetDefaultDevice()
        If isXP = True Then
            Dim sPath As String = "HKEY_CURRENT_USER\Software\Microsoft\Multimedia\Sound Mapper"
            My.Computer.Registry.SetValue(sPath, "Playback", PlaybackDevice.DefaultPlaybackDevice_Name, Microsoft.Win32.RegistryValueKind.String)
            My.Computer.Registry.SetValue(sPath, "PreferredOnly", 1, Microsoft.Win32.RegistryValueKind.DWord)
        Else
            SetDefaultDevice(PlaybackDevice.DefaultPlaybackDevice_ID)
        End If
    End Sub

    ''' <summary>
    ''' Makes the given playback device the system default; ResetDefaultDevice passes the real
    ''' default's ID through this same parameter. On XP the parameter is not used and the virtual
    ''' device name is written to the registry instead.
    ''' </summary>
    Public Sub SetDefaultDevice(ByVal VirtualPlaybackDevice_ID As Integer)
        If isXP = True Then
            Log("SetDefaultDevice = > XP Start")
            Dim sPath As String = "HKEY_CURRENT_USER\Software\Microsoft\Multimedia\Sound Mapper"
            My.Computer.Registry.SetValue(sPath, "Playback", "Zenvitor_AudioDevice", Microsoft.Win32.RegistryValueKind.String)
            Log("SetDefaultDevice = > Registry.SetValue Playback => Zenvitor_AudioDevice")
            My.Computer.Registry.SetValue(sPath, "PreferredOnly", 1, Microsoft.Win32.RegistryValueKind.DWord)
            Log("SetDefaultDevice = > Registry.SetValue PreferredOnly => 1")
            Log("SetDefaultDevice = > XP End")
        Else
            ' The controller gets the ID as its only argument: for ID 2 the command is
            ' AudioEndPointController, a space and 2.
            Dim app As String = AudioEndPointController & " " & VirtualPlaybackDevice_ID
            Log("SetDefaultDevice = > " & app)

            With PlaybackDevice
                Dim PlaybackDevice_enumerator As New NAudio.CoreAudioApi.MMDeviceEnumerator
                Dim PlaybackDevice_device As NAudio.CoreAudioApi.MMDevice = PlaybackDevice_enumerator.GetDefaultAudioEndpoint(NAudio.CoreAudioApi.DataFlow.Render, NAudio.CoreAudioApi.Role.Multimedia)
                Dim PlaybackDevice_DeviceFriendlyName As String = PlaybackDevice_device.DeviceFriendlyName
                Dim PlaybackDevice_FriendlyName As String = PlaybackDevice_device.FriendlyName
                Dim PlaybackDevice_FullName As String = PlaybackDevice_FriendlyName & " (" & PlaybackDevice_DeviceFriendlyName & ")"
                ' Nothing to do when the requested device is already the default one
                For j = 0 To .Devices.Length - 1
                    ' The comparison uses the array index j, not Device.ID, and the exact Desc
                    ' text, so a current default whose name differs only in case or spacing still
                    ' leads to a controller run.
                    If .Devices(j).Desc = PlaybackDevice_FullName Then
                        If j = VirtualPlaybackDevice_ID Then
                            Exit Sub
                        End If
                    End If
                Next
            End With

            With PlaybackDevice
                ' This loop only logs the Desc at the requested index.
                For j = 0 To .Devices.Length - 1
                    If j = VirtualPlaybackDevice_ID Then
                        Log("SetDefaultDevice = > " & .Devices(j).Desc)
                        Exit For
                    End If
                Next
            End With

            ' Shell waits with no time limit (Wait True, timeout -1), so the controller has
            ' finished before Start goes on to SetAudioRepeater.
            Shell(app, AppWinStyle.Hide, True, -1)

        End If

    End Sub

    ''' <summary>
    ''' Builds the repeater command for one input and one output, launches it as needed, then
    ''' reports whether a repeater process exists and no "Error" window is open. The result covers
    ''' any running repeater, not only one started by this call.
    ''' </summary>
    Public Function SetAudioRepeater(ByVal RFrom As RecordFrom, ByVal InputDevice As String, ByVal OutputDevice As String) As Boolean
        'Does not allow names longer than 31 bytes characters
        'Get31String
        Log("SetAudioRepeater = > Before InputDevice : " & InputDevice)
        Log("SetAudioRepeater = > Before OutputDevice: " & OutputDevice)

        ' Double quotes are removed because each name is wrapped in quotes on the command line,
        ' where an inner quote would end the argument early.
        InputDevice = Get31String(InputDevice).Trim.Replace("""", "")
        OutputDevice = Get31String(OutputDevice).Trim.Replace("""", "")

        Log("SetAudioRepeater = > After InputDevice  : " & InputDevice)
        Log("SetAudioRepeater = > After OutputDevice : " & OutputDevice)

        Dim app_args As String

        Dim CHANNELS_VALUE As String = "Stereo"
        ' Any value not listed keeps the default text "Stereo", and the priority below likewise
        ' keeps "Normal".
        Select Case AudioRepeater_Args.Channels
            Case AudioRepeaterChannelse.HomeTheater71
                CHANNELS_VALUE = "7.1 home theater"
            Case AudioRepeaterChannelse.Mono
                CHANNELS_VALUE = "Mono"
            Case AudioRepeaterChannelse.Stereo
                CHANNELS_VALUE = "Stereo"
            Case AudioRepeaterChannelse.Surround
                CHANNELS_VALUE = "Surround"
            Case AudioRepeaterChannelse.Surround51
                CHANNELS_VALUE = "5.1 surround"
        End Select

        Dim PRIORITY_VALUE As String = "Normal"
        Select Case AudioRepeater_Args.Priority
            Case AudioRepeaterPriority.High
                PRIORITY_VALUE = "High"
            Case AudioRepeaterPriority.Normal
                PRIORITY_VALUE = "Normal"
            Case AudioRepeaterPriority.Realtime
                PRIORITY_VALUE = "Realtime"
        End Select

        app_args = " /Input:""" & InputDevice _
                & """ /Output:""" & OutputDevice _
                & """ /SamplingRate:" & AudioRepeater_Args.SamplingRate _
                & " /BitsPerSample:" & AudioRepeater_Args.BitsPerSample _
                & " /ChanCfg:""" & CHANNELS_VALUE & """ /BufferMs:" & AudioRepeater_Args.BufferMs _
                & " /Buffers:" & AudioRepeater_Args.Buffers _
                & " /Priority:" & PRIORITY_VALUE _
                & " /AutoStart"

        ' The whole command, program name included, is what LastArgsOfAudioRepeater and both_args
        ' store and compare.
        Dim app As String = AudioRepeater & " " & app_args

        Log("SetAudioRepeater = > Args: " & app_args)

        ' Combined recording makes two calls after Start resets both_times to 0, and only the
        ' first decides. If a repeater runs and the first command equals both_args, both_skip
        ' becomes True and neither call launches; otherwise running repeaters are killed and each
        ' call launches its own, leaving two processes. both_args holds only the first call's
        ' command.
        If RFrom = RecordFrom.BothSystemAndDevice Then

            Me.both_times += 1
            If Me.both_times = 1 Then
                If CheckZenvitorAudioRepeaterIsRunning() = True Then
                    If app <> both_args Then
                        KillZenvitorAudioRepeater()
                        both_skip = False
                        both_args = app
                    Else
                        both_skip = True
                    End If
                Else
                    both_skip = False
                    both_args = app
                End If
            End If

            If both_skip = False Then
                ' With Wait False, Shell returns right after launching, so the checks below run
                ' while the repeater is starting.
                Shell(app, AppWinStyle.Hide, False, -1)
            End If

        Else
            ' A running repeater is left alone when the command equals LastArgsOfAudioRepeater; a
            ' different command kills each repeater and launches the new one; with none running
            ' the command is recorded and launched.
            If CheckZenvitorAudioRepeaterIsRunning() = True Then
                If LastArgsOfAudioRepeater <> app Then
                    LastArgsOfAudioRepeater = app
                    KillZenvitorAudioRepeater()
                    Dim ret2 As String = Shell(app, AppWinStyle.Hide, False, -1)
                End If
            Else
                LastArgsOfAudioRepeater = app
                Dim ret2 As String = Shell(app, AppWinStyle.Hide, False, -1)
            End If
        End If
        
        ' Both checks run right after the launch with no delay.
        If CheckZenvitorAudioRepeaterIsRunning() = True Then
            If CheckZenvitorAudioRepeaterIsNoError() Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' both_times counts combined calls since Start last reset it, both_args is the first combined
    ''' command and both_skip tells whether the combined calls launch; the single-source cases in
    ''' Start clear both_args and both_skip so the next combined start relaunches.
    ''' </summary>
    Dim both_times As Integer = 0
    Dim both_args As String = ""
    Dim both_skip As Boolean = False
    '--------------------------------------------------------------------------------------
    Public Function Start(ByVal RFrom As RecordFrom, Optional ByVal isTest As Boolean = False) As Boolean

        ' The names and IDs used below come from discovery during construction, so devices added
        ' afterwards are not seen.
        Dim result As Boolean = False

        Log("Start => Record from: " & GetRecordFrom(RFrom))

        Select Case RFrom
            Case RecordFrom.SystemSound
                ' Clearing both_args makes the next combined start kill and relaunch instead of
                ' skipping.
                Me.both_args = ""
                Me.both_skip = False

                Log("Start => DefaultPlaybackDevice_ID: " & PlaybackDevice.DefaultPlaybackDevice_ID)
                Log("Start => DefaultPlaybackDevice_Name: " & PlaybackDevice.DefaultPlaybackDevice_Name)

                Log("Start => VirtualRecordingDevice_ID: " & PlaybackDevice.VirtualRecordingDevice_ID)
                Log("Start => VirtualRecordingDevice_Name: " & PlaybackDevice.VirtualRecordingDevice_Name)

                Log("Start => VirtualRecordingDevice_Channel_ID: " & PlaybackDevice.VirtualRecordingDevice_Channel_ID)
                Log("Start => VirtualRecordingDevice_Channel_Name: " & PlaybackDevice.VirtualRecordingDevice_Channel_Name)
                Log("Start => VirtualRecordingDevice_Channel_Type: " & GetEnumInputChannelTypes(PlaybackDevice.VirtualRecordingDevice_Channel_Type))

                Log("Start => DefaultRecordingDevice_ID: " & RecordingDevice.DefaultRecordingDevice_ID)
                Log("Start => DefaultRecordingDevice_Name: " & RecordingDevice.DefaultRecordingDevice_Name)

                Log("Start => DefaultRecordingDevice_Channel_ID: " & RecordingDevice.DefaultRecordingDevice_Channel_ID)
                Log("Start => DefaultRecordingDevice_Channel_Name: " & RecordingDevice.DefaultRecordingDevice_Channel_Name)
                Log("Start => DefaultRecordingDevice_Channel_Type: " & GetEnumInputChannelTypes(RecordingDevice.DefaultRecordingDevice_Channel_Type))

                ' System sound: the virtual playback device becomes the default output, then a
                ' repeater copies from the virtual capture device to the real default playback
                ' device.
                Me.SetDefaultDevice(PlaybackDevice.VirtualPlaybackDevice_ID)
                result = SetAudioRepeater(RFrom, PlaybackDevice.VirtualRecordingDevice_Name, PlaybackDevice.DefaultPlaybackDevice_Name)
                Log("SetAudioRepeater = > Result: " & result)
            Case RecordFrom.DeviceSound

                Me.both_args = ""
                Me.both_skip = False

                ' Device sound: the real default output is restored first; only a test run starts
                ' a repeater from the default recording device to the default playback device,
                ' otherwise True is returned without launching or checking anything.
                Me.ResetDefaultDevice()

                If isTest Then
                    result = SetAudioRepeater(RFrom, RecordingDevice.DefaultRecordingDevice_Name, PlaybackDevice.DefaultPlaybackDevice_Name)
                Else
                    result = True
                End If

            Case RecordFrom.BothSystemAndDevice

                ' Resetting both_times lets the first of the two calls below decide both_skip, and
                ' clearing LastArgsOfAudioRepeater makes a later single-source start relaunch.
                Me.both_times = 0
                Me.both_skip = False

                LastArgsOfAudioRepeater = ""

                Me.SetDefaultDevice(PlaybackDevice.VirtualPlaybackDevice_ID)
                ' First repeater: virtual capture device to real playback device; second: default
                ' recording device to the virtual playback device. Both calls run before the
                ' results are combined, so a failed first call does not stop the second.
                Dim Result_Sqr1 As Boolean = SetAudioRepeater(RFrom, PlaybackDevice.VirtualRecordingDevice_Name, PlaybackDevice.DefaultPlaybackDevice_Name)
                Dim Result_Sqr2 As Boolean = SetAudioRepeater(RFrom, RecordingDevice.DefaultRecordingDevice_Name, PlaybackDevice.VirtualPlaybackDevice_Name)

                If Result_Sqr1 And Result_Sqr2 Then
                    result = True
                Else
                    result = False
                End If


        End Select

        Return result

    End Function

    Public Sub [Stop]()
        Log("SetAudioRepeater = > Stop")
        ' The real default output is restored before the repeater processes are killed; errors
        ' while killing are swallowed inside KillZenvitorAudioRepeater.
        Me.ResetDefaultDevice()
        Me.KillZenvitorAudioRepeater()
        Log("SetAudioRepeater = > Exit")
    End Sub

End Class
End Namespace

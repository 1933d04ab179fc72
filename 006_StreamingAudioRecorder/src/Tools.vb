Imports System.IO
Imports EvneTia.EvneTia

''' <summary>
''' Helpers shared by the windows. The sound-device members hand on to EvneTia's CoreAudio.
''' </summary>
Module Tools
    Private _audio As CoreAudio

    ''' <summary>
    ''' EvneTia's CoreAudio, made on first use with a recorder of its own.
    ''' </summary>
    Public ReadOnly Property Audio As CoreAudio
        Get
            If _audio Is Nothing Then
                Dim recorder As New AudioSoundRecorder.AudioSoundRecorder
                recorder.InitRecordingSystem()
                _audio = New CoreAudio(recorder)
            End If
            Return _audio
        End Get
    End Property

    Public ReadOnly Property LogFile As String
        Get
            Return Path.Combine(Application.UserAppDataPath, "log.txt")
        End Get
    End Property

    ''' <summary>
    ''' Opens an address or a folder with the system's opener.
    ''' </summary>
    Public Sub Open(ByVal target As String)
        Try
            Process.Start(target)
        Catch ex As Exception
            Try
                Process.Start(New ProcessStartInfo("xdg-open", """" & target & """") With {.UseShellExecute = False})
            Catch ex2 As Exception
                Log("Open " & target & ": " & ex2.Message)
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Shows a message box titled with the program's name; with writeLog the text is logged too.
    ''' </summary>
    Public Function MsgBox(ByVal text As String, ByVal style As MsgBoxStyle, ByVal writeLog As Boolean) As MsgBoxResult
        If writeLog Then Log(text)
        Return Interaction.MsgBox(text, style, My.Application.Info.ProductName)
    End Function

    ''' <summary>
    ''' The folder the user picks, or "" when cancelled.
    ''' </summary>
    Public Function GetFolder(ByVal description As String) As String
        Using dialog As New FolderBrowserDialog With {.Description = description}
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.SelectedPath
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' A file name to save to, in the folder, or "" when cancelled.
    ''' </summary>
    Public Function GetFileName(ByVal filter As String, ByVal folder As String) As String
        Using dialog As New SaveFileDialog With {.Filter = filter, .InitialDirectory = folder}
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' A file to open, or "" when cancelled.
    ''' </summary>
    Public Function GetOpenFileName(ByVal filter As String) As String
        Using dialog As New OpenFileDialog With {.Filter = filter}
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' 1536 with 2 decimals gives "1.5 KB".
    ''' </summary>
    Public Function FormatSize(ByVal nDataSize As Long, ByVal decimals As Integer) As String
        Dim units As String() = {"Bytes", "KB", "MB", "GB"}
        Dim size As Double = nDataSize
        Dim unit As Integer = 0
        While size >= 1024 AndAlso unit < units.Length - 1
            size /= 1024
            unit += 1
        End While
        Return Math.Round(size, decimals).ToString() & " " & units(unit)
    End Function

    Public Function GetRecorderError(ByVal code As AudioSoundRecorder.enumErrorCodes) As String
        Select Case code
            Case AudioSoundRecorder.enumErrorCodes.errNoError : Return "No error."
            Case AudioSoundRecorder.enumErrorCodes.errNotReady : Return "The recorder is not ready."
            Case AudioSoundRecorder.enumErrorCodes.errInvalidDevice : Return "The recording device is not available."
            Case AudioSoundRecorder.enumErrorCodes.errAlreadyRecording : Return "A recording is already running."
            Case AudioSoundRecorder.enumErrorCodes.errCannotCreateFile : Return "The output file cannot be created."
            Case AudioSoundRecorder.enumErrorCodes.errEncoding : Return "The recording could not be encoded."
        End Select
        Return "Recorder error " & CInt(code) & "."
    End Function

    Public Sub Log(ByVal content As String)
        Try
            File.AppendAllText(LogFile, Now & ": " & content & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    Public Function CheckZenvitorAudioRepeaterIsRunning() As Boolean
        Return Audio.CheckZenvitorAudioRepeaterIsRunning()
    End Function

    Public Sub SetDefaultDevice(ByVal mixerIndex As Short)
        Audio.SetDefaultDevice(mixerIndex)
    End Sub

    Public Sub SetAudioRepeater(ByVal recordingDeviceName As String, ByVal playbackDeviceName As String)
        Audio.SetAudioRepeater(EvneTia.EvneTia.RecordFrom.SystemSound, recordingDeviceName, playbackDeviceName)
    End Sub

    ''' <summary>
    ''' Windows XP and older (the same rule as CoreAudio's).
    ''' </summary>
    Public Function isXP() As Boolean
        Return Environment.OSVersion.Version.Major < 6
    End Function

    Public Function GetAutoNameFromTime() As String
        Return "Recording_" & Now.ToString("yyyyMMdd_HHmmss")
    End Function

    ''' <summary>
    ''' Plays the sound in the background until My.Computer.Audio.Stop.
    ''' </summary>
    Public Sub PlaySound(ByVal sound As PlayWhatSound)
        My.Computer.Audio.Play(GetType(Tools).Assembly.GetManifestResourceStream("soundtest.wav"), AudioPlayMode.BackgroundLoop)
    End Sub

    ''' <summary>
    ''' Windows' Sound control panel.
    ''' </summary>
    Public Sub OpenSystemAudioControlPanl()
        Try
            Process.Start("control", "mmsys.cpl")
        Catch ex As Exception
            Log("Sound control panel: " & ex.Message)
        End Try
    End Sub
End Module

''' <summary>
''' The program's settings. They persist between runs through VB's own settings store
''' (SaveSetting/GetSetting, the registry; under Mono, ~/.mono/registry).
''' </summary>
Module Config
    ''' <summary>
    ''' Recording_RecordFromType saves these as their integer values in declaration order (None 0,
    ''' SystemSound 1, DeviceSoud 2), so reordering or inserting members changes what a saved
    ''' setting means.
    ''' </summary>
    Public Enum RecordFrom
        None
        SystemSound
        DeviceSoud
    End Enum

    ''' <summary>
    ''' The recording formats; the text before "-" is the file extension.
    ''' </summary>
    Public ReadOnly All_OutputFormat As String() = {"MP3 - MPEG Layer-3", "WAV - Wave PCM", "OGG - Ogg Vorbis", "WMA - Windows Media Audio", "AAC - Advanced Audio Coding"}

    ''' <summary>
    ''' Every getter passes its own default, so a key that has never been written yields that
    ''' default; CStr turns a Boolean default into "True" or "False", which CBool in the getters
    ''' reads back.
    ''' </summary>
    Private Function Read(ByVal key As String, ByVal defaultValue As Object) As String
        Return GetSetting("StreamingAudioRecorder", "Settings", key, CStr(defaultValue))
    End Function

    ''' <summary>
    ''' Values are stored as text (True becomes "True", 5 becomes "5"), and the getters convert them
    ''' back with CBool, CInt or CShort; hand-edited text that does not convert makes the getter
    ''' throw an InvalidCastException.
    ''' </summary>
    Private Sub Write(ByVal key As String, ByVal value As Object)
        SaveSetting("StreamingAudioRecorder", "Settings", key, CStr(value))
    End Sub

    ''' <summary>
    ''' The user's music folder, made when missing (a new Linux home may have none).
    ''' </summary>
    Private ReadOnly Property MyMusic As String
        Get
            ' CreateDirectory returns the existing folder without error, so it is harmless when
            ' the folder exists; it runs on every read of the two output-folder settings, even
            ' when a saved folder exists, because Read's default argument is evaluated before the
            ' lookup.
            Return IO.Directory.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.MyMusic)).FullName
        End Get
    End Property

    ''' <summary>
    ''' Like every setting here, this one reads the store on each get and writes on each set;
    ''' nothing is cached, so a saved value is seen by the next reader at once.
    ''' </summary>
    Public Property URL_OnlineHelp As String
        Get
            Return Read("URL_OnlineHelp", "http://www.support-service.example/help/StreamingAudioRecorder/")
        End Get
        Set(ByVal value As String)
            Write("URL_OnlineHelp", value)
        End Set
    End Property

    Public Property URL_Support As String
        Get
            Return Read("URL_Support", "http://www.support-service.example/support/")
        End Get
        Set(ByVal value As String)
            Write("URL_Support", value)
        End Set
    End Property

    ''' <summary>
    ''' The update.xml of the newest version, on the update server.
    ''' </summary>
    Public Property URL_Update As String
        Get
            Return Read("URL_Update", "http://www.support-service.example/update/StreamingAudioRecorder/update.xml")
        End Get
        Set(ByVal value As String)
            Write("URL_Update", value)
        End Set
    End Property

    ''' <summary>
    ''' The licence server that checks a registration.
    ''' </summary>
    Public Property URL_Licence As String
        Get
            Return Read("URL_Licence", "http://www.support-service.example/licence/check.php")
        End Get
        Set(ByVal value As String)
            Write("URL_Licence", value)
        End Set
    End Property

    Public Property Download_OutputFolder As String
        Get
            ' Until a folder is saved, the user's music folder is returned.
            Return Read("Download_OutputFolder", MyMusic)
        End Get
        Set(ByVal value As String)
            Write("Download_OutputFolder", value)
        End Set
    End Property

    Public Property Download_PlaySound As Boolean
        Get
            ' Stored as "True" or "False"; missing means True.
            Return CBool(Read("Download_PlaySound", True))
        End Get
        Set(ByVal value As Boolean)
            Write("Download_PlaySound", value)
        End Set
    End Property

    Public Property Download_RemoveConfirm As Boolean
        Get
            Return CBool(Read("Download_RemoveConfirm", True))
        End Get
        Set(ByVal value As Boolean)
            Write("Download_RemoveConfirm", value)
        End Set
    End Property

    Public Property Recording_ShowQuickSettings As Boolean
        Get
            Return CBool(Read("Recording_ShowQuickSettings", True))
        End Get
        Set(ByVal value As Boolean)
            Write("Recording_ShowQuickSettings", value)
        End Set
    End Property

    Public Property Recording_OutputFolder As String
        Get
            Return Read("Recording_OutputFolder", MyMusic)
        End Get
        Set(ByVal value As String)
            Write("Recording_OutputFolder", value)
        End Set
    End Property

    ''' <summary>
    ''' The index into All_OutputFormat.
    ''' </summary>
    Public Property Recording_OutputFormat As Integer
        Get
            ' No range check is made here; frmCDRipper clamps the index, so a stored 7 selects
            ' entry 4, the last of the five formats.
            Return CInt(Read("Recording_OutputFormat", 0))
        End Get
        Set(ByVal value As Integer)
            Write("Recording_OutputFormat", value)
        End Set
    End Property

    Public Property Recording_AutoName As Boolean
        Get
            Return CBool(Read("Recording_AutoName", True))
        End Get
        Set(ByVal value As Boolean)
            Write("Recording_AutoName", value)
        End Set
    End Property

    Public Property Recording_DiscardSilence As Boolean
        Get
            Return CBool(Read("Recording_DiscardSilence", False))
        End Get
        Set(ByVal value As Boolean)
            Write("Recording_DiscardSilence", value)
        End Set
    End Property

    ''' <summary>
    ''' Sound below this share of full scale (in percent) counts as silence.
    ''' </summary>
    Public Property Recording_SilenceThreshold As Short
        Get
            ' A whole-number percent: the default 5 means sound under 5% of full scale is silence;
            ' CShort limits it to -32768..32767.
            Return CShort(Read("Recording_SilenceThreshold", 5))
        End Get
        Set(ByVal value As Short)
            Write("Recording_SilenceThreshold", value)
        End Set
    End Property

    Public Property Recording_AGC As Boolean
        Get
            Return CBool(Read("Recording_AGC", False))
        End Get
        Set(ByVal value As Boolean)
            Write("Recording_AGC", value)
        End Set
    End Property

    Public Property Recording_RecordFromType As RecordFrom
        Get
            ' Read and written as the enum's integer; the default is 1 (SystemSound), and choosing
            ' DeviceSoud stores "2".
            Return CInt(Read("Recording_RecordFromType", CInt(RecordFrom.SystemSound)))
        End Get
        Set(ByVal value As RecordFrom)
            Write("Recording_RecordFromType", CInt(value))
        End Set
    End Property

    Public Property Recording_RecordFromDevice As String
        Get
            ' An empty string means no device has been saved.
            Return Read("Recording_RecordFromDevice", "")
        End Get
        Set(ByVal value As String)
            Write("Recording_RecordFromDevice", value)
        End Set
    End Property

    Public Property Recording_RealPlaybackDeviceName As String
        Get
            Return Read("Recording_RealPlaybackDeviceName", "")
        End Get
        Set(ByVal value As String)
            Write("Recording_RealPlaybackDeviceName", value)
        End Set
    End Property

    Public Property Recording_RealPlaybackDeviceID As Short
        Get
            ' -1 is returned until a device ID has been saved.
            Return CShort(Read("Recording_RealPlaybackDeviceID", -1))
        End Get
        Set(ByVal value As Short)
            Write("Recording_RealPlaybackDeviceID", value)
        End Set
    End Property

    Public Property Recording_ZenvitorAudioRecordingDeviceName As String
        Get
            Return Read("Recording_ZenvitorAudioRecordingDeviceName", "")
        End Get
        Set(ByVal value As String)
            Write("Recording_ZenvitorAudioRecordingDeviceName", value)
        End Set
    End Property
End Module

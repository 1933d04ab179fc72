' Defines the option sets used by the audio code: the recording source, the repeater process
' priority, and the channel layout.
Namespace EvneTia
    Public Enum RecordFrom
        SystemSound
        DeviceSound
        BothSystemAndDevice
    End Enum
    Public Enum AudioRepeaterPriority
        Normal
        High
        Realtime
    End Enum
    Public Enum AudioRepeaterChannelse
        Mono
        Stereo
        Surround
        Surround51
        HomeTheater71
    End Enum
End Namespace

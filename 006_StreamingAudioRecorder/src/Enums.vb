''' <summary>
''' The main window's tabs; Converter is the recorder tab (myTab_Converter).
''' </summary>
Public Enum Tab
    Converter
End Enum

Public Enum RecordingStatus
    Recording
    Paused
    Stopped
End Enum

Public Enum PlayWhatSound
    SoundTest
End Enum

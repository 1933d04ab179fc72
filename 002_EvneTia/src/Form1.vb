' Connects a CoreAudio instance to the form's recorder control when the form loads, starts it on
' system sound, and writes the device details it exposes into the rich text box. The recorder's
' recording system is initialized before the recorder is handed to the constructor. The instance
' is kept in a field so the closing handler can stop the same object that was started.
Imports EvneTia.EvneTia

Public Class Form1
    Private aca As EvneTia.CoreAudio
    Private Sub Form1_Closing(sender As Object, e As EventArgs) Handles MyBase.FormClosing
        ' Stops the instance created in the load handler, which is the only place the field is
        ' assigned.
        aca.Stop()
    End Sub
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        AudioSoundRecorder1.InitRecordingSystem()
        aca = New CoreAudio(AudioSoundRecorder1, "c:\log.txt", True)
        aca.Start(RecordFrom.SystemSound, False)


        ' Writes one tab-separated line each for the default playback device, the virtual playback
        ' device and the virtual recording device, then the repeater's last arguments followed by
        ' an extra blank line.
        With aca.PlaybackDevice
            Debug("DefaultPlaybackDevice:" & vbTab & .DefaultPlaybackDevice_ID & " : " & .DefaultPlaybackDevice_Name)
            Debug("VirtualPlaybackDevice:" & vbTab & .VirtualPlaybackDevice_ID & " : " & .VirtualPlaybackDevice_Name)
            Debug("VirtualRecordingDevice:" & vbTab & .VirtualRecordingDevice_ID & " : " & .VirtualRecordingDevice_Name)
            Debug(aca.LastArgsOfAudioRepeater & vbCrLf)
        End With
        Debug("#############################################")
        With aca.RecordingDevice
            Debug("DefaultRecordingDevice -------------------" & vbCrLf & _
                  "DefaultRecordingDevice_ID:" & vbTab & vbTab & _
                      .DefaultRecordingDevice_ID & vbCrLf & _
                  "DefaultRecordingDevice_Name:" & vbTab & vbTab & _
                      .DefaultRecordingDevice_Name & vbCrLf & _
                  "DefaultRecordingDevice_Channel_ID:" & vbTab & vbTab & _
                      .DefaultRecordingDevice_Channel_ID & vbCrLf & _
                  "DefaultRecordingDevice_Channel_Name:" & vbTab & vbTab & _
                      .DefaultRecordingDevice_Channel_Name & vbCrLf & _
                  "DefaultRecordingDevice_Channel_Type:" & vbTab & vbTab & _
                      .DefaultRecordingDevice_Channel_Type.ToString() & vbCrLf)
            Debug("#############################################" & vbCrLf & vbCrLf)
            ' Writes one block per recording device, each preceded by a dashed separator, with one
            ' field per line.
            For Each d In .Devices
                Debug("-------------------------------------------" & vbCrLf)
                Debug(
                "ID:" & vbTab & vbTab & d.ID & vbCrLf & _
                "Desc:" & vbTab & vbTab & d.Desc & vbCrLf & _
                "InputDeviceChannelID:" & vbTab & vbTab & d.InputDeviceChannelID & vbCrLf & _
                "InputDeviceChannelName:" & vbTab & vbTab & d.InputDeviceChannelName & vbCrLf & _
                "InputDeviceChannelType:" & vbTab & vbTab & d.InputDeviceChannelType.ToString())
            Next
        End With


    End Sub
    ''' <summary>
    ''' Appends every message followed by a line break, so a message that already ends in vbCrLf
    ''' leaves a blank line after it.
    ''' </summary>
    Private Sub Debug(content As String)
        RichTextBox1.AppendText(content & vbCrLf)
    End Sub
End Class

''' <summary>
''' Holds a device, channel and selection index plus channel type for one list entry, and ToString
''' returns Text so list controls show that caption.
''' </summary>
Public Class clsComboxItem
    Public Property DeviceIndex As Integer
    Public Property ChannelIndex As Integer
    Public Property SelectedIndex As Integer
    Public Property ChannelType As AudioSoundRecorder.enumInputChannelTypes
    Public Property Text As String
    Public Overrides Function ToString() As String
        Return Text
    End Function
End Class

Imports System.IO

''' <summary>
''' Audio file helpers for identification: the file's type, a WAV copy of it, and its duration.
''' </summary>
Friend Class AudioHelp
    Public Enum audioType
        Unknown
        MP3
        AAC
        WAV
    End Enum

    ''' <summary>
    ''' The type by the file's extension; errorMsg tells why when it is Unknown.
    ''' </summary>
    Public Shared Function getAudioType(ByVal filePath As String, ByRef errorMsg As String) As audioType
        Select Case Path.GetExtension(filePath).ToLower
            Case ".mp3" : Return audioType.MP3
            Case ".aac" : Return audioType.AAC
            Case ".wav" : Return audioType.WAV
        End Select
        errorMsg = "unsupported audio type: " & Path.GetFileName(filePath)
        Return audioType.Unknown
    End Function

    ''' <summary>
    ''' A WAV file comes back as it is; an MP3 is decoded into a temporary 16-bit WAV file.
    ''' What cannot be decoded returns "" with the reason in errorMessage.
    ''' </summary>
    Public Shared Function get_wav_from_any_file(ByVal filePath As String, ByRef errorMessage As String) As String
        Try
            Select Case getAudioType(filePath, errorMessage)
                Case audioType.WAV
                    Return filePath
                Case audioType.MP3
                    Dim wavPath As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".wav")
                    Using mp3 As New NLayer.MpegFile(filePath), output As New BinaryWriter(File.Create(wavPath))
                        Dim samples(mp3.SampleRate * mp3.Channels - 1) As Single
                        output.Write(New Byte(43) {})
                        Dim count As Integer = mp3.ReadSamples(samples, 0, samples.Length)
                        While count > 0
                            For i As Integer = 0 To count - 1
                                output.Write(CShort(Math.Max(-1.0F, Math.Min(1.0F, samples(i))) * 32767))
                            Next
                            count = mp3.ReadSamples(samples, 0, samples.Length)
                        End While
                        WriteWavHeader(output, mp3.SampleRate, mp3.Channels, CInt(output.BaseStream.Length - 44))
                    End Using
                    Return wavPath
            End Select
            errorMessage = "cannot convert to wav: " & Path.GetFileName(filePath)
        Catch ex As Exception
            errorMessage = ex.Message
        End Try
        Return ""
    End Function

    Private Shared Sub WriteWavHeader(ByVal output As BinaryWriter, ByVal rate As Integer, ByVal channels As Short, ByVal dataSize As Integer)
        output.Seek(0, SeekOrigin.Begin)
        output.Write("RIFF".ToCharArray) : output.Write(36 + dataSize) : output.Write("WAVEfmt ".ToCharArray)
        output.Write(16) : output.Write(CShort(1)) : output.Write(channels) : output.Write(rate)
        output.Write(rate * channels * 2) : output.Write(CShort(channels * 2)) : output.Write(CShort(16))
        output.Write("data".ToCharArray) : output.Write(dataSize)
    End Sub

    ''' <summary>
    ''' The WAV file's duration in whole seconds, from its header; 0 when it cannot be read.
    ''' </summary>
    Public Shared Function getDuration(ByVal wavPath As String) As Integer
        Try
            Using input As New BinaryReader(File.OpenRead(wavPath))
                If New String(input.ReadChars(4)) <> "RIFF" Then Return 0
                input.ReadBytes(8)
                Dim byteRate As Integer = 0
                While input.BaseStream.Position + 8 <= input.BaseStream.Length
                    Dim chunk As New String(input.ReadChars(4))
                    Dim size As Integer = input.ReadInt32
                    If chunk = "fmt " Then
                        input.ReadBytes(8) : byteRate = input.ReadInt32 : input.ReadBytes(size - 12)
                    ElseIf chunk = "data" Then
                        Return If(byteRate > 0, size \ byteRate, 0)
                    Else
                        input.ReadBytes(size)
                    End If
                End While
            End Using
        Catch ex As Exception
        End Try
        Return 0
    End Function
End Class

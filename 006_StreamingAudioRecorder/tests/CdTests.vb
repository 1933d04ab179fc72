Imports System.IO
Imports StreamingAudioRecorder
Imports Xunit

' The stand-in CD drive's disc and burner's disc are folders of the stand-in sound system.
<Collection("program")>
Public Class CdTests
    ''' <summary>
    ''' Root of the sound system folder the fixture made; its cd/disc subfolder acts as the disc in
    ''' the drive and cd/burned receives what the burner writes.
    ''' </summary>
    ReadOnly sound As String
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so each test gets its own GUID-named output
    ''' folder.
    ''' </summary>
    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "cd-" & Guid.NewGuid.ToString)

    Public Sub New(ByVal standIns As StandIns)
        sound = Path.Combine(standIns.Folder, "sound")
        Directory.CreateDirectory(folder)
    End Sub

    Shared Sub Tone(ByVal file As String, ByVal seconds As Integer)
        ' Makes a sine tone of the given length at 22050 Hz with ffmpeg's lavfi source,
        ' overwriting with -y, and waits for ffmpeg to exit so the file is complete before it is
        ' read.
        Process.Start(New ProcessStartInfo("ffmpeg", "-y -loglevel error -f lavfi -i sine=d=" & seconds & " -ar 22050 """ & file & """") With {.UseShellExecute = False}).WaitForExit()
    End Sub

    <Fact>
    Public Sub RippingTwoTracksAndTheEmptyDrive()
        Using ripper As New frmCDRipper
            ripper.Show()
            ' Checked before the disc folder exists, so the empty-drive message comes first.
            Assert.Equal("There is no disc in the drive.", ripper.lblMessage.Text)
            Directory.CreateDirectory(Path.Combine(sound, "cd", "disc"))
            Tone(Path.Combine(sound, "cd", "disc", "01.wav"), 3)
            Tone(Path.Combine(sound, "cd", "disc", "02.wav"), 2)
            Tone(Path.Combine(sound, "cd", "disc", "03.wav"), 1)
            ripper.btnRefresh.PerformClick()
            ' The second column shows each track's length as mm:ss, in file order: 3, 2 and 1
            ' seconds.
            Assert.Equal({"00:03", "00:02", "00:01"}, ripper.lstTracks.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
            ripper.txtFolder.Text = folder
            ' First rip: only track 1 is checked with format 0, which gives the Track01.mp3
            ' checked at the end.
            ripper.lstTracks.Items(1).Checked = False
            ripper.lstTracks.Items(2).Checked = False
            ripper.cmbFormat.SelectedIndex = 0
            ripper.btnRip.PerformClick()
            ' Second rip: only track 2 with format 1 gives Track02.wav; the message counts just
            ' this rip's checked tracks, hence 1 of 1.
            ripper.lstTracks.Items(0).Checked = False
            ripper.lstTracks.Items(1).Checked = True
            ripper.cmbFormat.SelectedIndex = 1
            ripper.btnRip.PerformClick()
            Assert.Equal("1 of 1 tracks ripped.", ripper.lblMessage.Text)
        End Using
        ' The last argument is the number of decimal places both values are rounded to: whole
        ' seconds for the MP3, one decimal for the WAV.
        Assert.Equal(3.0, RecorderTests.Seconds(Path.Combine(folder, "Track01.mp3")), 0)
        Assert.Equal(2.0, RecorderTests.Seconds(Path.Combine(folder, "Track02.wav")), 1)
    End Sub

    <Fact>
    Public Sub BurningWritesCdAudioTracksInOrderUpToEightyMinutes()
        Dim mp3 As String = Path.Combine(folder, "b.mp3"), wav As String = Path.Combine(folder, "a.wav")
        Tone(mp3, 2)
        Tone(wav, 3)
        Using burner As New frmCDBurner({mp3, wav})
            burner.Show()
            Assert.Equal("Burner: DVD RW Drive (E:)", burner.lblBurner.Text)
            ' The tones add up to 2 + 3 = 5 seconds, which is 0.083 minutes and shows with one
            ' decimal as 0.1.
            Assert.Equal("Total: 0.1 of 80 minutes", burner.lblTotal.Text)
            burner.btnBurn.PerformClick()
            Assert.Equal("The disc is burned: 2 tracks.", burner.lblMessage.Text)
        End Using
        ' Sorted by name so Track01 comes before Track02; the burner numbers tracks in the order
        ' it was given, b.mp3 (2 s) before a.wav (3 s), not by file name.
        Dim tracks As String() = Directory.GetFiles(Path.Combine(sound, "cd", "burned")).OrderBy(Function(f) f).ToArray
        Assert.Equal({"Track01.wav", "Track02.wav"}, tracks.Select(Function(f) Path.GetFileName(f)))
        Assert.Equal(2.0, RecorderTests.Seconds(tracks(0)), 0)
        Assert.Equal(3.0, RecorderTests.Seconds(tracks(1)), 0)
        Dim header As Byte() = File.ReadAllBytes(tracks(0)).Take(36).ToArray
        ' In a WAV header, offsets 22, 24 and 34 hold channels, sample rate and bits per sample,
        ' so the burned track is 2-channel, 44100 Hz, 16-bit even though the tone was made at
        ' 22050 Hz.
        Assert.Equal({2, 44100, 16}, {BitConverter.ToInt16(header, 22), BitConverter.ToInt32(header, 24), BitConverter.ToInt16(header, 34)})
        Dim longWav As String = Path.Combine(folder, "long.wav")
        Using w As New BinaryWriter(File.Create(longWav))
            ' 8000 samples a second × 2 bytes × 60 seconds × 81 = 77,760,000 bytes, which is 81
            ' minutes of mono 16-bit sound and one minute more than a disc holds.
            Dim size As Integer = 8000 * 2 * 60 * 81
            ' A 44-byte PCM header: the RIFF size is 36 plus the data size, then a 16-byte fmt
            ' chunk with format 1 and one channel.
            w.Write("RIFF".ToCharArray) : w.Write(36 + size) : w.Write("WAVEfmt ".ToCharArray) : w.Write(16) : w.Write(CShort(1)) : w.Write(CShort(1))
            ' 8000 Hz, 16000 bytes a second, a block of 2 bytes and 16 bits a sample, then the
            ' size of the data chunk.
            w.Write(8000) : w.Write(16000) : w.Write(CShort(2)) : w.Write(CShort(16)) : w.Write("data".ToCharArray) : w.Write(size)
            ' Grows the file to header plus data size without writing each sample.
            w.BaseStream.SetLength(44 + size)
        End Using
        Using burner As New frmCDBurner({longWav})
            burner.Show()
            burner.btnBurn.PerformClick()
            Assert.Equal("The files take more than the 80 minutes a disc holds.", burner.lblMessage.Text)
        End Using
        File.Delete(longWav)
    End Sub
End Class

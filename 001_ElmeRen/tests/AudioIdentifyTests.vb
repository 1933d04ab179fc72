Imports System.Drawing
Imports System.IO
Imports ElmeRen
Imports Xunit

''' <summary>
''' Tests for reading, writing and clearing MP3 tags, for identifying audio through the recognition
''' service, and for the HTTP helper. Each test works on its own temporary copy or generated file,
''' so the tests do not share files.
''' </summary>
Public Class AudioIdentifyTests
    ''' <summary>
    ''' Root is four folders above the test assembly's folder. The sample MP3, the web server script
    ''' and README.md are all found from here.
    ''' </summary>
    Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "../../../.."))

    ' A copy of the sample MP3 (stubs/gnwrapper/sample.mp3, in the stand-in service's catalogue).
    Shared Function Mp3() As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".mp3")
        ' The sample is copied because the tests rewrite and strip tags in place. The shared
        ' sample itself stays unchanged between tests.
        IO.File.Copy(Path.Combine(Root, "stubs/gnwrapper/sample.mp3"), file)
        Return file
    End Function

    ' A 16-bit mono 8 kHz WAV whose samples come from sample(i).
    Shared Function Wav(ByVal seconds As Integer, ByVal sample As Func(Of Integer, Integer)) As String
        Dim file As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString & ".wav")
        Using w As New BinaryWriter(IO.File.Create(file))
            ' The data size is 8000 samples a second times 2 bytes times the seconds. For example,
            ' 4 seconds gives 64000 bytes, and the RIFF size written next is 36 + 64000.
            Dim size As Integer = 8000 * 2 * seconds
            w.Write("RIFF".ToCharArray) : w.Write(36 + size) : w.Write("WAVEfmt ".ToCharArray) : w.Write(16)
            ' These fields are PCM format 1, one channel, 8000 Hz, a byte rate of 16000 (8000 ×
            ' 2), block align 2 and 16 bits. getDuration divides the data size by that byte rate
            ' to get whole seconds.
            w.Write(CShort(1)) : w.Write(CShort(1)) : w.Write(8000) : w.Write(16000) : w.Write(CShort(2)) : w.Write(CShort(16))
            w.Write("data".ToCharArray) : w.Write(size)
            For i As Integer = 0 To 8000 * seconds - 1
                ' Each sample goes through CShort, so the generator must stay within the Short
                ' range. The ramp i reaches 15999 for 2 seconds, and the sawtooth stays between
                ' -1000 and 999.
                w.Write(CShort(sample(i)))
            Next
        End Using
        Return file
    End Function

    <Fact>
    Public Sub WrittenTagsAndCoverReadBack()
        Dim file As String = Mp3()
        Dim changed As GNTags = Nothing
        ' The handler captures the object the tag-changed event passes. Assert.Same then checks
        ' that it is the very GNTags instance that was written.
        Dim handler As AudioIdentify.eventID3TagsChangedEventHandler = Sub(f, t) changed = t
        AddHandler AudioIdentify.eventID3TagsChanged, handler
        Dim tags As New GNTags With {.m_title = "Night", .m_artist = "Band", .m_albumTitle = "Album", .m_year = "2011", .m_genre = "Rock",
                                     .m_coverImage = New Bitmap(600, 400)}
        Dim errorMessage As String = ""
        Assert.True(AudioIdentify.write_tags_to_file(file, tags, errorMessage), errorMessage)
        ' The event is shared, so the handler is removed at once. Otherwise it would keep catching
        ' writes made by later tests.
        RemoveHandler AudioIdentify.eventID3TagsChanged, handler
        Assert.Same(tags, changed)
        Dim read As GNTags = AudioIdentify.get_tags_from_File(file)
        Assert.Equal({"Night", "Band", "Album", "2011", "Rock"}, {read.m_title, read.m_artist, read.m_albumTitle, read.m_year, read.m_genre})
        ' The cover is written at 600×400 but read back at 300×200, half on each side. So the
        ' stored image is expected to be a smaller copy.
        Assert.Equal(New Size(300, 200), read.m_coverImage.Size)
    End Sub

    <Fact>
    Public Sub TheID3v1TagFillsWhatID3v2Lacks()
        Dim file As String = Mp3()
        Dim tags As New GNTags With {.m_title = "A title that is thirty characters", .m_artist = "Band", .m_year = "1999", .m_genre = "(8)"}
        AudioIdentify.write_tags_to_file(file, tags, "")
        Using tagFile = TagLib.File.Create(file)
            ' Removing the ID3v2 tag leaves only the ID3v1 tag. The read must then fall back to
            ' it. The album stays empty because none was written.
            tagFile.RemoveTags(TagLib.TagTypes.Id3v2)
            tagFile.Save()
        End Using
        Dim read As GNTags = AudioIdentify.get_tags_from_File(file)
        ' The title comes back as only its first 28 characters, cut by the ID3v1 field. The genre
        ' "(8)" comes back as "8".
        Assert.Equal({"A title that is thirty chara", "Band", "", "1999", "8"}, {read.m_title, read.m_artist, read.m_albumTitle, read.m_year, read.m_genre})
    End Sub

    <Fact>
    Public Sub WritingToAnID3v1OnlyFileKeepsNoOldValues()
        Dim file As String = Mp3()
        Using tagFile = TagLib.File.Create(file)
            tagFile.RemoveTags(TagLib.TagTypes.AllTags)
            ' Passing True makes TagLib create a fresh ID3v1 tag on a file with no tags. Old year,
            ' comment and track values are then planted in it.
            Dim old = CType(tagFile.GetTag(TagLib.TagTypes.Id3v1, True), TagLib.Id3v1.Tag)
            old.Year = 1987 : old.Comment = "Old comment" : old.Track = 4
            tagFile.Save()
        End Using
        Assert.True(AudioIdentify.write_tags_to_file(file, New GNTags With {.m_title = "New", .m_year = "2014"}, ""))
        Assert.Equal("2014", AudioIdentify.get_tags_from_File(file).m_year)
        Using tagFile = TagLib.File.Create(file)
            For Each tag As TagLib.Tag In {tagFile.GetTag(TagLib.TagTypes.Id3v1), tagFile.GetTag(TagLib.TagTypes.Id3v2)}
                ' Both tag kinds must hold the new year with an empty comment and track 0. This
                ' shows the old comment and track are not carried into the rewritten tags.
                Assert.Equal({"2014", "", "0"}, {tag.Year.ToString, If(tag.Comment, ""), tag.Track.ToString})
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ClearingAndEmptyTagsRemoveBothTags()
        Dim file As String = Mp3()
        AudioIdentify.write_tags_to_file(file, New GNTags With {.m_title = "x"}, "")
        ' Writing a GNTags with every field empty must leave no tag of any kind on disk.
        Assert.True(AudioIdentify.write_tags_to_file(file, New GNTags, ""))
        Using tagFile = TagLib.File.Create(file)
            Assert.Equal(TagLib.TagTypes.None, tagFile.TagTypesOnDisk)
        End Using
        AudioIdentify.write_tags_to_file(file, New GNTags With {.m_artist = "y"}, "")
        Assert.True(AudioIdentify.clear_tags_from_file(file))
        Assert.Equal("", AudioIdentify.get_tags_from_File(file).m_artist)
    End Sub

    <Fact>
    Public Sub OtherFileTypesAreLeftUntouched()
        Dim file As String = Wav(1, Function(i) i)
        Dim before As Byte() = IO.File.ReadAllBytes(file)
        ' For a WAV, writing still reports success while clearing reports failure. Either way the
        ' file's bytes must stay exactly as they were.
        Assert.True(AudioIdentify.write_tags_to_file(file, New GNTags With {.m_title = "x"}, ""))
        Assert.False(AudioIdentify.clear_tags_from_file(file))
        Assert.Equal(before, IO.File.ReadAllBytes(file))
    End Sub

    <Fact>
    Public Sub IdentifyFindsTheCataloguedMp3()
        ' A session that could not start (the service unreachable) is started again on the next call.
        GetType(AudioIdentify).GetField("GNSDKInitialized", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, False)
        ' Pointing the catalogue variable at a missing path makes the session fail to start. The
        ' lookup then gives an empty title.
        Environment.SetEnvironmentVariable("ZENVITOR_GN_CATALOGUE", "/nonexistent")
        Assert.Equal("", AudioIdentify.get_tags_from_Gracenote(Mp3(), "").m_title)
        Environment.SetEnvironmentVariable("ZENVITOR_GN_CATALOGUE", Nothing)
        Dim errorMessage As String = ""
        ' With the variable cleared, this call must start the session again and find the sample.
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(Mp3(), errorMessage)
        Assert.Equal("* [Identify]:  1, Tone in C *", errorMessage)
        Assert.Equal({"Evening Tones", "Tone in C", "The Sine Waves", "2014", "Ambient"}, {found.m_albumTitle, found.m_title, found.m_artist, found.m_year, found.m_genre})
    End Sub

    <Fact>
    Public Sub IdentifyTakesTheLabelWhenTheAlbumIsEmpty()
        ' This is a 4-second sawtooth WAV. Its match has an empty album, so the label name is
        ' expected in m_albumTitle.
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(Wav(4, Function(i) (i * 37 Mod 2000) - 1000), "")
        Assert.Equal("Sawtooth Label", found.m_albumTitle)
        Assert.Equal("Saw Pattern", found.m_title)
    End Sub

    <Fact>
    Public Sub IdentifyStopsAfterSixMissesAndRefusesShortFiles()
        Dim errorMessage As String = ""
        ' 100 seconds of silence never matches. The lookup appends one line per attempt and stops
        ' after six, leaving six lines split on vbNewLine.
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(Wav(100, Function(i) 0), errorMessage)
        Assert.Equal("", found.m_title)
        Assert.Equal(6, errorMessage.Split({vbNewLine}, StringSplitOptions.None).Length)
        Assert.EndsWith("* [Identify]: 6, no result *", errorMessage)
        errorMessage = ""
        ' A 2-second file is refused for its duration, while the 4-second WAV above is accepted.
        AudioIdentify.get_tags_from_Gracenote(Wav(2, Function(i) i), errorMessage)
        Assert.Equal("duration is incorrect", errorMessage)
        ' A text file is not a supported audio type, so the lookup returns Nothing rather than an
        ' empty GNTags.
        Assert.Null(AudioIdentify.get_tags_from_Gracenote(Path.Combine(Root, "README.md"), errorMessage))
    End Sub

    <Fact>
    Public Sub SendGetsAndPostsThroughTheStandInSites()
        ' A random port between 30000 and 39999 lowers the chance of clashing with another server.
        Dim port As Integer = New Random().Next(30000, 40000)
        Using server As Process = Process.Start(New ProcessStartInfo("python3", "stubs/websites/server.py " & port) With {.WorkingDirectory = Root, .UseShellExecute = False})
            ' The process-wide default proxy sends every request to the local server, whatever
            ' host the URL names.
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
            ' Connections are tried up to 51 times, 100 ms apart (about 5 seconds), until the
            ' server accepts one.
            For i As Integer = 0 To 50
                Try
                    Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Try
                Assert.Contains(">Moon River<", EasyHttp.Send("http://www.goear.com/search.php?q=river&p=0"))
                ' This POST sends the query as form data instead of in the URL. It must return the
                ' same kind of results page as the GET.
                Assert.Contains(">Summer Rain<", EasyHttp.Send("http://www.goear.com/search.php", "q=summer&p=0", EasyHttp.HTTPMethod.HTTP_POST))
                ' With its own content type, and with data beyond ASCII.
                Assert.Contains(">Summer Rain<", EasyHttp.Send("http://www.goear.com/search.php", "q=été&p=0", EasyHttp.HTTPMethod.HTTP_POST, "application/x-www-form-urlencoded"))
            Finally
                ' The server is killed in Finally, so a failed assertion does not leave the Python
                ' process running.
                server.Kill()
            End Try
        End Using
        ' Version is only checked by its prefix.
        Assert.StartsWith("ElmeRen Component, Version", AudioIdentify.Version)
    End Sub
End Class

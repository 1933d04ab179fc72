' Identifies audio files through a native recognition library and reads, writes or clears their
' ID3 tags. Identification converts the input to a WAV file and loads client license entries once
' from an embedded XML resource. It starts the native session once per process with a randomly
' chosen entry, then queries the library at 15-second steps until one attempt returns tag text,
' collecting the results and a cover-art temp file into a GNTags. Reading prefers ID3v2 frames and
' fills gaps from ID3v1. Writing rebuilds both tag versions with shortened v1 text and a resized
' JPEG cover, or clears them when every field is empty, and successful writes and clears raise
' eventID3TagsChanged.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Tags
Imports System.Xml

''' <summary>
''' This .Net Component's purpose is using an online database (Gracenote)
''' to recognize an audio music file
''' </summary>
Public Class AudioIdentify
    ''' <summary>
    ''' Public so the host application can end the native session that GNSDKInitialize starts.
    ''' </summary>
    <DllImport("ZenvitorGNWrapper.dll", EntryPoint:="Shutdown", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Public Shared Sub GNSDKShutdown()
    End Sub
    ''' <summary>
    ''' Starts the native session with a user-data directory and one license entry;
    ''' get_tags_from_Gracenote treats a return of 0 as success.
    ''' </summary>
    <DllImport("ZenvitorGNWrapper.dll", EntryPoint:="Initialize", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Private Shared Function GNSDKInitialize(ByVal userFilePath As String, ByVal clientId As String, ByVal clientTag As String, ByVal licenseData As String) As Integer

    End Function
    ''' <summary>
    ''' Fills each byte buffer with a zero-terminated string for the audio at seekIdx, which is on
    ''' the same scale as the duration, and may write cover art to coverartPath.
    ''' </summary>
    <DllImport("ZenvitorGNWrapper.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Private Shared Function GetTags(ByVal filePath As String, ByVal albumTitle As Byte(), ByVal albumLabel As Byte(), _
                                   ByVal trackTitle As Byte(), ByVal artist As Byte(), ByVal yearInfo As Byte(), _
                                   ByVal genreInfo As Byte(), ByVal seekIdx As Integer, ByVal coverartPath As String) As Integer
    End Function

    ''' <summary>
    ''' Native duration lookup, used only when AudioHelp.getDuration returns 0.
    ''' </summary>
    <DllImport("ZenvitorGNWrapper.dll", CharSet:=CharSet.Ansi, CallingConvention:=CallingConvention.Cdecl)> _
    Private Shared Function GetDuration(ByVal filePath As String) As Integer
    End Function

    Public Shared ReadOnly Property Version As String
        Get
            Return "ElmeRen Component, Version 2.0.0 (build 09/28/2014)"
        End Get
    End Property


    ''' <summary>
    ''' Set after the first successful initialization, so the native session is started once per
    ''' process with whichever license was picked on that call; a failed one is tried again.
    ''' </summary>
    Private Shared GNSDKInitialized As Boolean = False
    Public Shared IdentifyingKeyFrames As Integer() = {15, 60, 120}

    ''' <summary>
    ''' The id3Tag's event for a media to be written 
    ''' </summary>
    Public Shared Shadows Event eventID3TagsChanged(ByVal file As String, ByVal tag As GNTags)

    ''' <summary>
    ''' App DataPath 
    ''' </summary>
    Private Shared Property UserAppDataPath As String = Path.Combine(Directory.GetParent(Directory.GetParent(Directory.GetParent(Application.UserAppDataPath).ToString).ToString).ToString, "Zenvitor")

    ''' <summary>
    ''' This directory is used to save gracenote database website information
    ''' </summary>
    Public Shared ReadOnly Property GracenoteUserDataPath As String
        Get
            ' UserAppDataPath climbs three levels above Application.UserAppDataPath, past the
            ' version, product and company folders, before it appends Zenvitor; the native
            ' initializer receives this directory.
            Return String.Format("{0}\ZenvitorGNUserData", UserAppDataPath)
        End Get
    End Property
    ''' <summary>
    ''' this field to store the gracenote infos. from the xml file.
    ''' </summary>
    Private Shared Property GracenoteInfos As GracenoteInfo()
    ''' <summary>
    ''' Get gracenote infos. from the xml file.
    ''' </summary>
    Private Shared Function getGNLicenseXMLDocument() As XmlDocument
        Dim xmlDoc As New XmlDocument
        ' The license list comes from an embedded resource; a missing resource or malformed XML
        ' throws, and get_tags_from_Gracenote turns that into its error message.
        xmlDoc.Load(Tools.GetResource("ZenvitorGNLicense.xml"))
        Return xmlDoc
    End Function

    Private Shared Function GetStringFromStream(ByVal stream As Stream) As String
        Dim sr As New StreamReader(stream)
        Return sr.ReadToEnd
    End Function

    ''' <summary>
    ''' GracenoteInfos is null ,if called first time.
    ''' </summary>
    Public Shared Sub initGracenoteInfos()
        ' Runs only while the list is unset; if no item qualifies, the array stays Nothing, so the
        ' XML is parsed again on the next call and getGracenoteInfo returns Nothing.
        If GracenoteInfos Is Nothing Then
            Dim xmlDoc As XmlDocument
            xmlDoc = getGNLicenseXMLDocument()
            Dim nodes As XmlNodeList

            ' Each item needs clientID and clientTag attributes and a license child element; if
            ' one is missing, the loop throws instead of skipping that item.
            nodes = xmlDoc.SelectNodes("/Zenvitor/item")
            Dim index As Integer = 0
            For Each node As XmlNode In nodes
                Dim gninfo As New GracenoteInfo
                gninfo.clientID = node.Attributes("clientID").Value.Trim
                gninfo.clientTag = node.Attributes("clientTag").Value.Trim
                gninfo.clientLicenseData = node.Item("license").InnerText.Trim & "\0"
                If gninfo.clientID <> "" AndAlso gninfo.clientTag <> "" AndAlso gninfo.clientLicenseData <> "" Then
                    ' The array grows by one for each accepted item, so its Length equals the
                    ' number of usable entries.
                    ReDim Preserve GracenoteInfos(index)
                    GracenoteInfos(index) = gninfo
                    index += 1
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' get a random gracenote info. object from the GracenoteInfos
    ''' </summary>
    Private Shared Function getGracenoteInfo() As GracenoteInfo
        ' Random.Next excludes its upper bound, so with 3 entries the index is 0, 1 or 2; the
        ' choice matters only until a session has started.
        If Not GracenoteInfos Is Nothing Then
            Dim random As New Random
            Dim index As Integer = random.Next(0, GracenoteInfos.Length)
            Return GracenoteInfos(index)
        End If
        Return Nothing
    End Function

    Private Shared Function ReadCString(ByVal cString As Byte()) As String
        ' Bytes up to the first zero are decoded as UTF-8, and a buffer with no zero is decoded
        ' whole; with the first zero at index 5, the string comes from bytes 0 to 4.
        Dim zeroIndex As Integer = Array.IndexOf(cString, CByte(0))
        zeroIndex = If(zeroIndex = -1, cString.Length, zeroIndex)
        Return System.Text.Encoding.UTF8.GetString(cString, 0, zeroIndex)
    End Function

    ''' <summary>
    ''' Get tags from Gracenote
    ''' </summary>
    ''' <param name="filePath">the path of the audio music files</param>
    Public Shared Function get_tags_from_Gracenote(ByVal filePath As String, ByRef errorMessage As String) As GNTags
        Try
            ' An exception from here onward is caught at the end, where it becomes errorMessage
            ' and the result is Nothing.
            initGracenoteInfos()

            ' Each buffer holds 255 bytes (upper bound 254) for the native call to write into; the
            ' same buffers serve every seek attempt.
            Dim albumTitle(254) As Byte
            Dim albumLabel(254) As Byte
            Dim trackTitle(254) As Byte
            Dim artist(254) As Byte
            Dim yearInfo(254) As Byte
            Dim genInfo(254) As Byte
            ' GetTempFileName creates an empty file, so the cover-art checks below test its length
            ' as well as its existence.
            Dim coverartPath As String = System.IO.Path.GetTempFileName

            Dim counter As Integer
            ' The returned path may equal filePath; only a different path is treated as temporary
            ' and deleted.
            Dim wavPath As String = AudioHelp.get_wav_from_any_file(filePath, errorMessage)
            ' Any message from the conversion counts as failure and ends identification with
            ' Nothing.
            If errorMessage <> "" Then
                Return Nothing
            End If
            If wavPath = "" OrElse Not IO.File.Exists(wavPath) Then
                errorMessage = "wav path is null"
                Return Nothing
            End If
            Dim duration As Integer = AudioHelp.getDuration(wavPath)
            If duration = 0 Then
                duration = GetDuration(wavPath)
            End If
            counter = 0
            Dim gnTags As New GNTags
            ' Below 3, the caller gets an empty GNTags rather than Nothing, together with a
            ' message.
            If duration < 3 Then
                errorMessage = "duration is incorrect"
                If Not wavPath = filePath Then IO.File.Delete(wavPath)
                Return gnTags
            End If
            Dim seekIdxArray() As Integer = Nothing
            Dim idx As Integer = 0
            ' Offsets start at 0 and step by 15 while staying below the duration; a duration of 50
            ' gives 0, 15, 30 and 45.
            For i As Integer = 0 To duration - 1 Step 15
                ReDim Preserve seekIdxArray(idx)
                seekIdxArray(idx) = i
                idx += 1
            Next
            Dim gninfo = getGracenoteInfo()
            ' The loop below runs whether or not this start succeeds; the flag only decides
            ' whether the next call tries again.
            If Not GNSDKInitialized Then
                GNSDKInitialized = (GNSDKInitialize(GracenoteUserDataPath, gninfo.clientID, gninfo.clientTag, gninfo.clientLicenseData) = 0)
            End If
            For Each seekIdx In seekIdxArray
                ' Without a license entry, identification ends with Nothing and this message
                ' replaces any earlier text.
                If Not gninfo Is Nothing Then
                    Dim result As Short = GetTags(wavPath, albumTitle, albumLabel, trackTitle, artist, yearInfo, genInfo, seekIdx, coverartPath)
                    gnTags.m_albumTitle = ReadCString(albumTitle)
                    gnTags.m_albumName = ReadCString(albumLabel)
                    ' When the album title is empty, the album label returned by the library
                    ' stands in for it.
                    If Not (gnTags.m_albumTitle IsNot Nothing AndAlso gnTags.m_albumTitle <> "") Then
                        If Not gnTags.m_albumName Is Nothing AndAlso gnTags.m_albumName <> "" Then
                            gnTags.m_albumTitle = gnTags.m_albumName
                        End If
                    End If
                    gnTags.m_title = ReadCString(trackTitle)
                    gnTags.m_artist = ReadCString(artist)
                    gnTags.m_year = ReadCString(yearInfo)
                    gnTags.m_genre = ReadCString(genInfo)
                    ' A non-empty album, title, artist or year counts as a hit, but genre alone
                    ' does not; a hit appends a line naming the attempt number and title, so
                    ' errorMessage still holds text on success.
                    If gnTags.m_albumTitle.Length > 0 OrElse gnTags.m_title.Length > 0 OrElse gnTags.m_artist.Length > 0 OrElse gnTags.m_year.Length > 0 Then
                        errorMessage &= String.Format("* [Identify]:  {0}, {1} *", counter + 1, gnTags.m_title)
                        Exit For
                    End If
                    If errorMessage <> "" Then
                        errorMessage &= vbNewLine
                    End If
                    errorMessage &= String.Format("* [Identify]: {0}, no result *", counter + 1)
                    counter += 1
                    ' After the sixth miss, counter is 6 and the loop stops even if offsets
                    ' remain.
                    If counter > 5 Then
                        Exit For
                    End If
                Else
                    errorMessage = "License info is nothing"
                    Return Nothing
                End If
            Next
            ' The temp path is stored even when no art was written, so readers of it must check
            ' the file's length, as write_tags_to_file does.
            gnTags.m_coverArtImgPath = coverartPath
            If coverartPath <> "" AndAlso IO.File.Exists(coverartPath) Then
                Try
                    Dim fileInfo As New System.IO.FileInfo(coverartPath)
                    ' An empty temp file means no art; a load failure is ignored and leaves
                    ' m_coverImage unset.
                    If fileInfo.Length > 0 Then
                        gnTags.m_coverImage = Image.FromFile(coverartPath)
                    End If
                Catch ex As Exception

                End Try
            End If

            ' Deletion failures are ignored so that a found result is still returned.
            If Not wavPath = filePath Then
                Try
                    System.IO.File.Delete(wavPath)
                Catch ex As Exception

                End Try
            End If

            Return gnTags
        Catch e As Exception
            errorMessage = e.Message
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' get tags from file self
    ''' </summary>
    Public Shared Function get_tags_from_File(ByVal filePath As String) As GNTags
        ' This object is returned even when reading fails, so unreadable tags give empty fields
        ' instead of Nothing.
        Dim gnTags As New GNTags
        Try
            Dim info As Tags.ID3.ID3Info = New Tags.ID3.ID3Info(filePath, True)
            ''get tags from id3v2
            Try
                With info.ID3v2Info
                    If .HaveTag Then
                        Try
                            If .AttachedPictureFrames.Count > 0 Then
                                Dim frame As Tags.ID3.ID3v2Frames.BinaryFrames.AttachedPictureFrame
                                frame = .AttachedPictureFrames.Item(0)
                                gnTags.m_coverImage = frame.Picture
                            End If
                        Catch ex As Exception

                        End Try
                        ' TIT2, TPE1, TALB, TYER and TCON are the ID3v2 title, lead artist, album,
                        ' year and genre frames; TPE2 fills in when TPE1 is empty.
                        gnTags.m_title = .GetTextFrame("TIT2")
                        gnTags.m_artist = .GetTextFrame("TPE1")
                        If gnTags.m_artist = "" Then
                            gnTags.m_artist = .GetTextFrame("TPE2")
                        End If
                        gnTags.m_albumTitle = .GetTextFrame("TALB")
                        gnTags.m_year = .GetTextFrame("TYER")
                        gnTags.m_genre = .GetTextFrame("TCON")
                    End If
                End With
            Catch ex As Exception

            End Try
            '' get tags from id3v1
            Try
                ' ID3v1 fills only fields still empty after ID3v2, so v2 values win when both tags
                ' exist.
                With info.ID3v1Info
                    If .HaveTag Then
                        If gnTags.m_title = "" Then gnTags.m_title = .Title
                        If gnTags.m_artist = "" Then gnTags.m_artist = .Artist
                        If gnTags.m_albumTitle = "" Then gnTags.m_albumTitle = .Album
                        If gnTags.m_year = "" Then gnTags.m_year = .Year
                        If gnTags.m_genre = "" Then
                            ' The ID3v1 genre is a byte index and is stored as its number text, so
                            ' 17 becomes "17" rather than a genre name.
                            Dim tmp As Byte = .Genre
                            If tmp.ToString <> "" Then
                                gnTags.m_genre = .Genre.ToString
                            End If
                        End If
                    End If
                End With
            Catch ex As Exception

            End Try

        Catch ex As Exception
        End Try

        Return gnTags
    End Function
    ''' <summary>
    ''' Returns the Content Type value from the extension's key under HKEY_CLASSES_ROOT, or an empty
    ''' string when that key is absent.
    ''' </summary>
    Private Shared Function GetMIMEType(ByVal file As String) As String
        Dim extension As String = Path.GetExtension(file)
        Dim rKey As RegistryKey = Registry.ClassesRoot.OpenSubKey(extension)
        If rKey Is Nothing Then
            Return ""
        End If
        Return rKey.GetValue("Content Type").ToString
    End Function
    ''' <summary>
    ''' correct music's cover art img
    ''' </summary>
    Private Shared Function correctMusicCoverImage(ByVal imgToResize As Image) As Image
        ' Images within 300 by 300 pass through unchanged; larger ones are scaled so the longer
        ' side becomes 300 and the aspect ratio is kept.
        Dim maxPixel As Integer = 300 'here suppose the audio's cover art image's pixel is less than 300
        If imgToResize.Width <= maxPixel AndAlso imgToResize.Height <= maxPixel Then
            Return imgToResize
        End If
        Dim width, height As Integer
        width = imgToResize.Width
        height = imgToResize.Height
        Dim scale As Double = 1
        ' A 600x400 image gives a scale of 2 and becomes 300x200; a 400x1000 image gives 3.33 and
        ' becomes 120x300, with the Double sizes rounded to Integer on assignment.
        If width > height Then
            scale = width / maxPixel
        Else
            scale = height / maxPixel
        End If
        Dim newWidth As Integer = width / scale
        Dim newHeight As Integer = height / scale
        Return New Bitmap(imgToResize, New Size(newWidth, newHeight))
    End Function
    ''' <summary>
    ''' make sure content's length is less than 30
    ''' </summary>
    Private Shared Function lessThan30(ByVal content As String) As String
        ' ID3v1 text fields hold 30 bytes; a string of 30 or more characters keeps its first 28,
        ' while a 29-character one is kept whole.
        If content.Length >= 30 Then
            content = content.Substring(0, 28)
        End If
        Return content
    End Function
    ''' <summary>
    ''' write tags to audio music file
    ''' </summary>
    Public Shared Function write_tags_to_file(ByVal filePath As String, ByVal tag As GNTags, ByRef errorMsg As String) As Boolean
        Try
            ' Only AAC and MP3 are tagged; any other type skips this block, and the function
            ' returns True without changing the file.
            Dim audioTp As AudioHelp.audioType = AudioHelp.getAudioType(filePath, errorMsg)
            If audioTp = AudioHelp.audioType.AAC Or audioTp = AudioHelp.audioType.MP3 Then
                ' When every text field and both cover sources are empty, the request means
                ' removal and goes to clear_tags_from_file.
                If tag.m_title = "" AndAlso tag.m_artist = "" AndAlso tag.m_albumTitle = "" AndAlso tag.m_year = "" AndAlso _
                    tag.m_genre = "" AndAlso tag.m_coverArtImgPath = "" AndAlso tag.m_coverImage Is Nothing Then
                    Return clear_tags_from_file(filePath)
                Else
                    Dim info As Tags.ID3.ID3Info = New Tags.ID3.ID3Info(filePath, True)
                    ' ID3v1 is cleared and rewritten with shortened text, the year only when it is
                    ' numeric, and the genre only when it is set, using the byte from getGenre.
                    With info.ID3v1Info
                        If .HaveTag Then
                            .ClearAll()
                        End If
                        .Title = lessThan30(tag.m_title)
                        .Artist = lessThan30(tag.m_artist)
                        .Album = lessThan30(tag.m_albumTitle)
                        If IsNumeric(tag.m_year) Then .Year = tag.m_year
                        If tag.m_genre <> "" Then
                            .Genre = CByte(tag.getGenre)
                        End If
                        .HaveTag = True
                    End With
                    Dim res As Boolean = True
                    Dim version As String
                    If res Then
                        ' ID3v2 is cleared and rebuilt; the artist goes to both TPE1 and TPE2,
                        ' which matches the fallback in get_tags_from_File.
                        With info.ID3v2Info
                            If .HaveTag Then
                                .ClearAll()
                            End If
                            version = .Version.ToString
                            .SetTextFrame("TIT2", tag.m_title)
                            .SetTextFrame("TPE1", tag.m_artist)
                            .SetTextFrame("TPE2", tag.m_artist)
                            .SetTextFrame("TALB", tag.m_albumTitle)
                            'the following may throw an exception for the frame "TYER"
                            Try
                                ' TYER is written only when the tag's minor version is below 4,
                                ' because ID3v2.4 drops that frame; an error here is swallowed so
                                ' the remaining frames are still saved.
                                If .Version.Minor < 4 Then
                                    .SetTextFrame("TYER", tag.m_year)
                                End If
                            Catch ex As Exception

                            End Try
                            .SetTextFrame("TCON", tag.m_genre)
                            Try
                                ' A non-empty, readable cover file replaces any image already in
                                ' the tag, so identified art wins over a passed-in image.
                                If tag.m_coverArtImgPath <> "" AndAlso IO.File.Exists(tag.m_coverArtImgPath) Then
                                    Dim fileInfo As New System.IO.FileInfo(tag.m_coverArtImgPath)
                                    If fileInfo.Length > 0 Then
                                        Try
                                            tag.m_coverImage = Image.FromFile(tag.m_coverArtImgPath)
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If
                                If tag.m_coverImage IsNot Nothing AndAlso tag.m_coverImage.Width > 0 AndAlso tag.m_coverImage.Height > 0 Then
                                    ' The cover is held to 300 pixels per side and encoded as JPEG
                                    ' into memory before it is attached as the front-cover
                                    ' picture.
                                    tag.m_coverImage = correctMusicCoverImage(tag.m_coverImage)
                                    Dim memoryStream As New System.IO.MemoryStream
                                    tag.m_coverImage.Save(memoryStream, ImageFormat.Jpeg)
                                    Dim attachedPictureFrame As New Tags.ID3.ID3v2Frames.BinaryFrames.AttachedPictureFrame(Tags.ID3.FrameFlags.TagAlterPreserved, "cover", Tags.ID3.TextEncodings.Ascii, "image/jpeg", Tags.ID3.ID3v2Frames.BinaryFrames.AttachedPictureFrame.PictureTypes.CoverFront, memoryStream)
                                    .AttachedPictureFrames.Add(attachedPictureFrame)
                                End If
                            Catch ex As Exception

                            End Try

                            .HaveTag = True
                        End With
                    End If
                    ' One save writes both tag versions; the event fires only if the save
                    ' succeeded, and that result is returned.
                    res = info.Save()
                    If res Then
                        RaiseEvent eventID3TagsChanged(filePath, tag)
                    End If
                    Return res
                End If
            End If
        Catch ex As Exception
            ' A failure reports the full exception text, not only its message.
            errorMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' After the writes the stream's position is at its end, so a reader must reset Position before
    ''' reading.
    ''' </summary>
    Public Shared Function GetMemoryStream(ByVal FilePath As String) As System.IO.MemoryStream
        Dim fsOut As New FileStream(FilePath, FileMode.Open)
        Dim msOut As New MemoryStream
        Dim aryImg(fsOut.Length - 1) As Byte
        fsOut.Read(aryImg, 0, aryImg.Length)
        msOut.Write(aryImg, 0, aryImg.Length)
        fsOut.Close()
        Return msOut
    End Function
    ''' <summary>
    ''' clear tags from file
    ''' </summary>
    Public Shared Function clear_tags_from_file(ByVal filePath As String) As Boolean
        Try
            ' Nothing is passed as the message, so any message from type detection is discarded.
            Dim audioTp As AudioHelp.audioType = AudioHelp.getAudioType(filePath, Nothing)
            ' Other types return False here, whereas write_tags_to_file returns True for them.
            If audioTp = AudioHelp.audioType.AAC Or audioTp = AudioHelp.audioType.MP3 Then
                Dim info As Tags.ID3.ID3Info = New Tags.ID3.ID3Info(filePath, True)
                ' Each tag version present is emptied and marked absent, so the save removes it.
                With info.ID3v1Info
                    If .HaveTag Then
                        .ClearAll()
                        .HaveTag = False
                    End If
                End With
                With info.ID3v2Info
                    If .HaveTag Then
                        .ClearAll()
                        .HaveTag = False
                    End If
                End With
                If Not info.Save() Then Return False
                ' Nothing as the tag tells handlers that the file's tags were removed.
                RaiseEvent eventID3TagsChanged(filePath, Nothing)
                Return True
            End If
            Return False
        Catch ex As Exception
            ' Any failure, including one during saving, is reported only as False.
            Return False
        End Try
    End Function

End Class

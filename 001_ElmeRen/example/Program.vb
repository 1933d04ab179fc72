Imports ElmeRen

' Prints the tags of the MP3 given on the command line, writes new ones and prints them again,
' identifies the file through the recognition service, and clears its tags.
Module Program
    Sub Print(ByVal caption As String, ByVal tags As GNTags)
        Console.WriteLine("{0}: title '{1}', artist '{2}', album '{3}', year '{4}', genre '{5}'", caption,
                          tags.m_title, tags.m_artist, tags.m_albumTitle, tags.m_year, tags.m_genre)
    End Sub

    Sub Main(ByVal args As String())
        Dim file As String = args(0)
        Console.WriteLine(AudioIdentify.Version)
        Print("read", AudioIdentify.get_tags_from_File(file))
        Dim tags As New GNTags With {.m_title = "Evening Tone", .m_artist = "Test Artist", .m_albumTitle = "Examples", .m_year = "2014", .m_genre = "Jazz"}
        Dim errorMessage As String = ""
        Console.WriteLine("written: " & AudioIdentify.write_tags_to_file(file, tags, errorMessage) & errorMessage)
        Print("read again", AudioIdentify.get_tags_from_File(file))
        errorMessage = ""
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(file, errorMessage)
        Console.WriteLine(errorMessage)
        If found IsNot Nothing Then Print("identified", found)
        Console.WriteLine("cleared: " & AudioIdentify.clear_tags_from_file(file))
        Print("read after clearing", AudioIdentify.get_tags_from_File(file))
    End Sub
End Module

''' <summary>
''' The tags of one audio file, as read from the file or from the identification service.
''' </summary>
Public Class GNTags
    Public m_title As String = ""
    Public m_artist As String = ""
    Public m_albumTitle As String = ""
    Public m_albumName As String = ""
    Public m_year As String = ""
    Public m_genre As String = ""
    Public m_coverArtImgPath As String = ""
    Public m_coverImage As System.Drawing.Image

    ''' <summary>
    ''' The ID3v1 genre number of m_genre, which holds a name ("Rock"), a number ("17") or "(17)";
    ''' 255 (no genre) when it is none of these.
    ''' </summary>
    Public Function getGenre() As Integer
        Dim text As String = m_genre.Trim
        If text.StartsWith("(") AndAlso text.Contains(")") Then text = text.Substring(1, text.IndexOf(")") - 1)
        Dim number As Integer
        If Integer.TryParse(text, number) Then Return number
        Return TagLib.Genres.AudioToIndex(text)
    End Function
End Class

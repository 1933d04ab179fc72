' Declares user-interface text as shared, auto-implemented string properties of the partial Lang
' class, grouped by screen tab, so the whole program reads one process-wide value per label. No
' property gets a value here, so each one stays Nothing until it is assigned, and code that reads
' these strings must allow for Nothing until then.
Partial Class Lang

    '#######################################
    'Download Page
    '#######################################

    'Tab Search
    Public Shared Property TabSearch_AddToDownload As String
    ''' <summary>
    ''' Shared properties have no per-instance copy, so assigning one changes the text for every
    ''' reader at once.
    ''' </summary>
    Public Shared Property TabSearch_Audition As String
    Public Shared Property TabSearch_SearchResults As String
    Public Shared Property TabSearch_NoMusic As String

    'Tab Download
    Public Shared Property TabDownload_DownloadTask As String
    Public Shared Property TabDownload_Downloading As String
    Public Shared Property TabDownload_Completed As String
    Public Shared Property TabDownload_Jobs As String

    ' #######################################
    '  Tab Playlist
    ' #######################################
    Public Shared Property TabPlaylist_Playlist() As String
    ''' <summary>
    ''' The empty parentheses are only an empty parameter list, so these behave exactly like the
    ''' declarations above that have no parentheses.
    ''' </summary>
    Public Shared Property TabPlaylist_PlaylistName() As String
    Public Shared Property TabPlaylist_PlaylistAdding() As String
    Public Shared Property TabPlaylist_CreatePlaylist() As String
    Public Shared Property TabPlaylist_CreateNewPlaylist() As String
    Public Shared Property TabPlaylist_RemovePlaylist() As String
    Public Shared Property TabPlaylist_AddLocalMusic() As String
    Public Shared Property TabPlaylist_AddFolder() As String
    Public Shared Property TabPlaylist_AddFiles() As String
    Public Shared Property TabPlaylist_RemoveFromPlaylist() As String
    Public Shared Property TabPlaylist_MoveToPlaylist() As String
    Public Shared Property TabPlaylist_AddToPlaylist() As String
    Public Shared Property TabPlaylist_ClearAll() As String
    Public Shared Property TabPlaylist_OpenFileLocation() As String
    Public Shared Property TabPlaylist_NoFile() As String

    '#######################################
    'Tab Update
    '#######################################
    Public Shared Property updateNewVersion() As String
    ''' <summary>
    ''' These two update strings are separate auto-properties, and nothing in this class links them
    ''' or puts a version number into them.
    ''' </summary>
    Public Shared Property updateLatestVersion() As String

    '#######################################
    'Tab iTunes
    '#######################################
    Public Shared Property iTunesNotAvailable() As String
    Public Shared Property iTunesTitle() As String
    Public Shared Property iTunesVersion() As String
    ''' <summary>
    ''' These are plain String properties with no formatting, so any count or duration shown next to
    ''' these labels has to be joined to them by the calling code.
    ''' </summary>
    Public Shared Property iTunesTracksCount() As String
    Public Shared Property iTunesTracksDuration() As String
    Public Shared Property iTunesAddTo() As String

    '#######################################
    'Tab Video2mp3
    '#######################################
    Public Shared Property video2mp3Title() As String
    Public Shared Property video2mp3Extract() As String
    ''' <summary>
    ''' The standard-quality and high-quality labels are separate properties, and this class ties
    ''' neither of them to an actual quality setting.
    ''' </summary>
    Public Shared Property video2mp3StandardQuality() As String
    Public Shared Property video2mp3HighQuality() As String
    Public Shared Property video2mp3DeleteVideo() As String
    Public Shared Property video2mp3ExampleUrl() As String
    Public Shared Property video2mp3ConvertLocalFile() As String
End Class

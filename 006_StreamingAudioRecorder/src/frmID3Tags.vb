Imports ElmeRen

''' <summary>
''' Tools > ID3 Tag Editor: the file's tags read by ElmeRen, edited and saved, cleared, or
''' identified by the recognition service. With "" it first asks for a file.
''' </summary>
Public Class frmID3Tags
    Inherits Form

    ''' <summary>
    ''' The file whose tags are shown. An empty string is replaced in Load by the user's pick.
    ''' </summary>
    Private _path As String
    Friend ReadOnly lblFile As New Label With {.Location = New Point(16, 14), .Size = New Size(420, 18), .AutoEllipsis = True}
    Friend ReadOnly txtTitle As New TextBox With {.Location = New Point(80, 40), .Width = 230}
    Friend ReadOnly txtArtist As New TextBox With {.Location = New Point(80, 68), .Width = 230}
    Friend ReadOnly txtAlbum As New TextBox With {.Location = New Point(80, 96), .Width = 230}
    Friend ReadOnly txtYear As New TextBox With {.Location = New Point(80, 124), .Width = 80}
    Friend ReadOnly txtGenre As New TextBox With {.Location = New Point(80, 152), .Width = 230}
    ''' <summary>
    ''' Save writes whatever image is shown here. ShowTags only replaces it when the tags carry a
    ''' cover, so an old image stays otherwise.
    ''' </summary>
    Friend ReadOnly picCover As New PictureBox With {.Location = New Point(326, 40), .Size = New Size(110, 110), .SizeMode = PictureBoxSizeMode.Zoom, .BorderStyle = BorderStyle.FixedSingle}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(16, 184), .Size = New Size(420, 48)}
    Friend WithEvents btnIdentify As New clsButton With {.Title = "Identify", .Location = New Point(16, 240), .Size = New Size(75, 24)}
    Friend WithEvents btnClear As New clsButton With {.Title = "Clear", .Location = New Point(97, 240), .Size = New Size(75, 24)}
    Friend WithEvents btnSave As New clsButton With {.Title = "Save", .Location = New Point(280, 240), .Size = New Size(75, 24)}
    Friend WithEvents btnClose As New clsButton With {.Title = "Close", .Location = New Point(361, 240), .Size = New Size(75, 24)}

    Public Sub New(ByVal path As String)
        _path = path
        Text = "ID3 Tag Editor"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(452, 278)
        Icon = My.Resources.logo
        ' Labels start 3 px below the matching text boxes and step down by 28 px like them: 43,
        ' 71, 99, 127, 155 against boxes at 40, 68, 96, 124, 152.
        Dim top As Integer = 43
        For Each caption As String In {"Title:", "Artist:", "Album:", "Year:", "Genre:"}
            Controls.Add(New Label With {.Text = caption, .Location = New Point(16, top), .AutoSize = True})
            top += 28
        Next
        Controls.AddRange(New Control() {lblFile, txtTitle, txtArtist, txtAlbum, txtYear, txtGenre, picCover, lblMessage, btnIdentify, btnClear, btnSave, btnClose})
    End Sub

    Private Sub frmID3Tags_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Same pattern as the editor: ask when no path is given, and queue Close after Load
        ' returns if the user cancels. The filter offers only mp3 and aac files.
        If _path = "" Then _path = Tools.GetOpenFileName("Audio files|*.mp3;*.aac|All files|*.*")
        If _path = "" Then
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Return
        End If
        lblFile.Text = _path
        ShowTags(AudioIdentify.get_tags_from_File(_path))
    End Sub

    ''' <summary>
    ''' Overwrites every text field, empty values included. The cover is replaced only when one is
    ''' present, which is why Clear sets picCover.Image to Nothing before calling this.
    ''' </summary>
    Private Sub ShowTags(ByVal tags As GNTags)
        txtTitle.Text = tags.m_title
        txtArtist.Text = tags.m_artist
        txtAlbum.Text = tags.m_albumTitle
        txtYear.Text = tags.m_year
        txtGenre.Text = tags.m_genre
        If tags.m_coverImage IsNot Nothing Then picCover.Image = tags.m_coverImage
    End Sub

    Private Sub btnSave_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.myClick
        ' Built from the trimmed text of each field plus the image currently shown, so a cover
        ' read from the file or found by Identify is written back.
        Dim tags As New GNTags With {.m_title = txtTitle.Text.Trim, .m_artist = txtArtist.Text.Trim, .m_albumTitle = txtAlbum.Text.Trim,
                                     .m_year = txtYear.Text.Trim, .m_genre = txtGenre.Text.Trim, .m_coverImage = picCover.Image}
        Dim errorMessage As String = ""
        ' errorMessage goes into the call, and its text is appended to the failure message.
        lblMessage.Text = If(AudioIdentify.write_tags_to_file(_path, tags, errorMessage), "The tags are saved.", "The tags could not be saved: " & errorMessage)
    End Sub

    Private Sub btnClear_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.myClick
        ' Only on success is the cover emptied and the tags read back from the file, so the fields
        ' show what the file now holds.
        If AudioIdentify.clear_tags_from_file(_path) Then
            picCover.Image = Nothing
            ShowTags(AudioIdentify.get_tags_from_File(_path))
            lblMessage.Text = "The tags are cleared."
        Else
            lblMessage.Text = "The tags could not be cleared."
        End If
    End Sub

    ''' <summary>
    ''' Fills in what the recognition service found; Save keeps it.
    ''' </summary>
    Private Sub btnIdentify_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnIdentify.myClick
        Dim errorMessage As String = ""
        Dim found As GNTags = AudioIdentify.get_tags_from_Gracenote(_path, errorMessage)
        ' The label takes whatever text the call left in errorMessage, even when tags were found.
        lblMessage.Text = errorMessage
        ' With no result, the fields keep what the user typed.
        If found Is Nothing Then Return
        ' Box and value pairs let one loop apply one rule. Only non-empty results overwrite a
        ' field. For example, an empty album from the service leaves the typed album in place.
        For Each field In {New With {.Box = txtTitle, .Value = found.m_title}, New With {.Box = txtArtist, .Value = found.m_artist},
                           New With {.Box = txtAlbum, .Value = found.m_albumTitle}, New With {.Box = txtYear, .Value = found.m_year},
                           New With {.Box = txtGenre, .Value = found.m_genre}}
            If field.Value <> "" Then field.Box.Text = field.Value
        Next
        ' Nothing is written to the file here. The found values stay only in the form until Save
        ' is clicked.
        If found.m_coverImage IsNot Nothing Then picCover.Image = found.m_coverImage
    End Sub

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.myClick
        Close()
    End Sub
End Class

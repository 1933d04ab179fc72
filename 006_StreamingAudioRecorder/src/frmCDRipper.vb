''' <summary>
''' Tools > CD Ripper: the drives, the tracks of the disc in the chosen one, and the checked tracks
''' ripped into the output folder in the chosen format, one file per track.
''' </summary>
Public Class frmCDRipper
    Inherits Form

    Friend ReadOnly recorder As New AudioSoundRecorder.AudioSoundRecorder
    Friend WithEvents cmbDrives As New ComboBox With {.Location = New Point(70, 12), .Width = 300, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnRefresh As New clsButton With {.Title = "Refresh", .Location = New Point(380, 11), .Size = New Size(75, 24)}
    Friend ReadOnly lstTracks As New ListView With {.Location = New Point(16, 44), .Size = New Size(439, 150), .View = View.Details, .CheckBoxes = True, .FullRowSelect = True}
    Friend ReadOnly cmbFormat As New ComboBox With {.Location = New Point(110, 204), .Width = 345, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend ReadOnly txtFolder As New TextBox With {.Location = New Point(110, 234), .Width = 311}
    Friend WithEvents btnBrowse As New clsButton With {.Title = "...", .Location = New Point(427, 233), .Size = New Size(28, 22)}
    Friend ReadOnly pbProgress As New ProgressBar With {.Location = New Point(16, 266), .Size = New Size(439, 16)}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(16, 290), .Size = New Size(350, 30)}
    Friend WithEvents btnRip As New clsButton With {.Title = "Rip", .Location = New Point(380, 292), .Size = New Size(75, 24)}

    Public Sub New()
        Text = "CD Ripper"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(471, 330)
        Icon = My.Resources.logo
        lstTracks.Columns.Add("Track", 300)
        lstTracks.Columns.Add("Length", 100)
        cmbFormat.Items.AddRange(Config.All_OutputFormat)
        ' Math.Min clamps a stored index that is too large; a saved 7 selects index 4.
        cmbFormat.SelectedIndex = Math.Min(Config.Recording_OutputFormat, Config.All_OutputFormat.Length - 1)
        txtFolder.Text = Config.Recording_OutputFolder
        Controls.AddRange(New Control() {New Label With {.Text = "Drive:", .Location = New Point(16, 15), .AutoSize = True}, cmbDrives, btnRefresh, lstTracks,
                                         New Label With {.Text = "Output format:", .Location = New Point(16, 207), .AutoSize = True}, cmbFormat,
                                         New Label With {.Text = "Output folder:", .Location = New Point(16, 237), .AutoSize = True}, txtFolder, btnBrowse,
                                         pbProgress, lblMessage, btnRip, recorder})
        ' Drives are listed in the recorder's own order, so a combo index is also the drive number
        ' passed back to the recorder.
        For i As Short = 0 To recorder.GetCdDrivesCount() - 1
            cmbDrives.Items.Add(recorder.GetCdDriveDesc(i))
        Next
        ' Setting SelectedIndex raises SelectedIndexChanged, so the first drive's disc is read
        ' while the constructor is still running.
        If cmbDrives.Items.Count > 0 Then cmbDrives.SelectedIndex = 0 Else lblMessage.Text = "No CD drive found."
    End Sub

    ''' <summary>
    ''' Reads the disc in the chosen drive.
    ''' </summary>
    Private Sub ReadDisc()
        ' The list is cleared first, so a missing drive or an empty drive leaves no tracks from a
        ' previous disc.
        lstTracks.Items.Clear()
        If cmbDrives.SelectedIndex < 0 Then Return
        Dim drive As Short = CShort(cmbDrives.SelectedIndex)
        ' Track numbers start at 1; item i holds track i + 1, which the Rip handler relies on.
        For track As Short = 1 To recorder.GetCdTracksCount(drive)
            ' Each track starts checked and is labelled with two digits, as "Track 03"; the length
            ' comes from the recorder's formatter.
            lstTracks.Items.Add(New ListViewItem({"Track " & track.ToString("00"), recorder.GetFormattedTime(recorder.GetCdTrackDuration(drive, track), False, False)}) With {.Checked = True})
        Next
        lblMessage.Text = If(lstTracks.Items.Count = 0, "There is no disc in the drive.", lstTracks.Items.Count & " tracks.")
    End Sub

    Private Sub cmbDrives_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbDrives.SelectedIndexChanged
        ReadDisc()
    End Sub

    Private Sub btnRefresh_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.myClick
        ReadDisc()
    End Sub

    Private Sub btnBrowse_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.myClick
        Dim folder As String = Tools.GetFolder("Output folder")
        If folder <> "" Then txtFolder.Text = folder
    End Sub

    Private Sub btnRip_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRip.myClick
        If lstTracks.CheckedItems.Count = 0 Then
            ' The message separates an empty drive from a disc with nothing checked.
            lblMessage.Text = If(lstTracks.Items.Count = 0, "There is no disc in the drive.", "Please check the tracks to rip.")
            Return
        End If
        ' The text before the first "-" is the extension: "MP3 - MPEG Layer-3" gives "mp3", and
        ' the later hyphen in "Layer-3" is never reached.
        Dim format As String = cmbFormat.Text.Substring(0, cmbFormat.Text.IndexOf("-")).Trim.ToLower
        ' "Encode_" plus the extension is parsed ignoring case, so every entry in
        ' Config.All_OutputFormat needs a matching enumEncodingFormats member, or Enum.Parse
        ' throws an ArgumentException.
        recorder.EncodeFormatForCdRipping = [Enum].Parse(GetType(AudioSoundRecorder.enumEncodingFormats), "Encode_" & format, True)
        ' There is one progress step per checked track.
        pbProgress.Maximum = lstTracks.CheckedItems.Count
        pbProgress.Value = 0
        Dim failed As Integer = 0
        For Each item As ListViewItem In lstTracks.CheckedItems
            lblMessage.Text = "Ripping " & item.Text & " ..."
            ' DoEvents repaints the status text and progress bar between the blocking rip calls.
            Application.DoEvents()
            ' The spaces are dropped from the label, so "Track 03" ripped as mp3 becomes
            ' Track03.mp3 in the trimmed folder.
            Dim target As String = IO.Path.Combine(txtFolder.Text.Trim, item.Text.Replace(" ", "") & "." & format)
            ' Item.Index + 1 is the track number. A failed track is counted, and the loop goes on
            ' with the rest.
            If recorder.RipCdTrack(CShort(cmbDrives.SelectedIndex), CShort(item.Index + 1), target) <> AudioSoundRecorder.enumErrorCodes.errNoError Then failed += 1
            pbProgress.Value += 1
        Next
        ' With 10 tracks checked and 2 failures, this reads "8 of 10 tracks ripped."
        lblMessage.Text = (lstTracks.CheckedItems.Count - failed) & " of " & lstTracks.CheckedItems.Count & " tracks ripped."
    End Sub
End Class

''' <summary>
''' Tools > Audio Converter: a list of files with myTreeview_Converter's tasks beside it; Convert
''' writes each file in the chosen format into the output folder through the recorder component.
''' </summary>
Public Class frmConverter
    Inherits Form

    ''' <summary>
    ''' The side panel whose MusicAdd, MusicTrim, MusicRemove and MusicClearAll events drive the
    ''' list. The form keeps the panel's HasItem and SelectItem flags in step with lstFiles and
    ''' fills in its duration and bitrate text.
    ''' </summary>
    Friend WithEvents Treeview As New myTreeview_Converter With {.Dock = DockStyle.Left, .Width = 140}
    ''' <summary>
    ''' Holds full paths as strings. Convert walks it in list order, and the selection handler loads
    ''' the chosen path to read its length and bitrate.
    ''' </summary>
    Friend WithEvents lstFiles As New ListBox With {.Location = New Point(150, 10), .Size = New Size(360, 190), .HorizontalScrollbar = True}
    ''' <summary>
    ''' Items come from Config.All_OutputFormat. Convert uses the text before the first "-" both as
    ''' the file extension and as the suffix of the encoding enum name. For example, an item whose
    ''' text starts with "MP3 -" gives "mp3" and Encode_mp3.
    ''' </summary>
    Friend ReadOnly cmbFormat As New ComboBox With {.Location = New Point(240, 210), .Width = 270, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend ReadOnly txtFolder As New TextBox With {.Location = New Point(240, 240), .Width = 236}
    Friend WithEvents btnBrowse As New clsButton With {.Title = "...", .Location = New Point(482, 239), .Size = New Size(28, 22)}
    Friend ReadOnly pbProgress As New ProgressBar With {.Location = New Point(150, 272), .Size = New Size(360, 16)}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(150, 296), .Size = New Size(270, 30)}
    Friend WithEvents btnConvert As New clsButton With {.Title = "Convert", .Location = New Point(435, 298), .Size = New Size(75, 24)}
    ''' <summary>
    ''' One component serves both the selection handler and Convert, so loading a file for either
    ''' replaces the sound the other had loaded. It is added to Controls in the constructor.
    ''' </summary>
    Friend ReadOnly recorder As New AudioSoundRecorder.AudioSoundRecorder

    ''' <summary>
    ''' files may be Nothing; the list then starts empty.
    ''' </summary>
    Public Sub New(ByVal files As String())
        Text = "Audio Converter"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(524, 336)
        Icon = My.Resources.logo
        If files IsNot Nothing Then lstFiles.Items.AddRange(files)
        cmbFormat.Items.AddRange(Config.All_OutputFormat)
        ' Clamps the saved index to the last item, so an index saved against a longer list stays
        ' in range. For example, a saved 7 with 5 formats selects index 4.
        cmbFormat.SelectedIndex = Math.Min(Config.Recording_OutputFormat, Config.All_OutputFormat.Length - 1)
        txtFolder.Text = Config.Recording_OutputFolder
        Controls.AddRange(New Control() {lstFiles, New Label With {.Text = "Output format:", .Location = New Point(150, 213), .AutoSize = True}, cmbFormat,
                                         New Label With {.Text = "Output folder:", .Location = New Point(150, 243), .AutoSize = True}, txtFolder, btnBrowse,
                                         pbProgress, lblMessage, btnConvert, Treeview, recorder})
    End Sub

    Private Sub frmConverter_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        ' Set on Shown, after the constructor has filled the list, so the panel knows about files
        ' passed in by the caller.
        Treeview.HasItem = lstFiles.Items.Count > 0
    End Sub

    Private Sub Treeview_MusicAdd(ByVal sender As Object, ByVal e As EventArgs) Handles Treeview.MusicAdd
        Using dialog As New OpenFileDialog With {.Multiselect = True, .Filter = "Audio files|*.mp3;*.wav;*.ogg;*.wma;*.aac|All files|*.*"}
            ' The picked files are appended after the existing ones, with no check for duplicates.
            ' Cancel leaves the list as it was, but HasItem is still recomputed below.
            If dialog.ShowDialog() = DialogResult.OK Then lstFiles.Items.AddRange(dialog.FileNames)
        End Using
        Treeview.HasItem = lstFiles.Items.Count > 0
    End Sub

    Private Sub Treeview_MusicTrim(ByVal sender As Object, ByVal e As EventArgs) Handles Treeview.MusicTrim
        ' Opens the editor modally on the selected path. The editor asks for its own output file,
        ' and the list here does not change.
        Using editor As New frmEditor(lstFiles.SelectedItem.ToString)
            editor.ShowDialog()
        End Using
    End Sub

    Private Sub Treeview_MusicRemove(ByVal sender As Object, ByVal e As EventArgs) Handles Treeview.MusicRemove
        ' ListBox.Items.Remove takes out the first entry equal to the selected path.
        lstFiles.Items.Remove(lstFiles.SelectedItem)
        Treeview.HasItem = lstFiles.Items.Count > 0
    End Sub

    Private Sub Treeview_MusicClearAll(ByVal sender As Object, ByVal e As EventArgs) Handles Treeview.MusicClearAll
        lstFiles.Items.Clear()
        Treeview.HasItem = False
        ' Called directly so that SelectItem is reset and the duration and bitrate text are
        ' emptied after the list is cleared.
        lstFiles_SelectedIndexChanged(lstFiles, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Shows the selected file's duration and bitrate.
    ''' </summary>
    Private Sub lstFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstFiles.SelectedIndexChanged
        ' The panel's SelectItem follows whether anything is selected. The texts below are filled
        ' only when the selected file loads without error; otherwise both become "".
        Treeview.SelectItem = lstFiles.SelectedItem IsNot Nothing
        If lstFiles.SelectedItem IsNot Nothing AndAlso recorder.RecordedSound.LoadSound(lstFiles.SelectedItem.ToString) = AudioSoundRecorder.enumErrorCodes.errNoError Then
            Treeview.MusicDuration = recorder.RecordedSound.GetFormattedDuration(True, False)
            ' The bitrate number with " kbps" appended.
            Treeview.MusicBitRate = recorder.RecordedSound.GetBitrate() & " kbps"
        Else
            Treeview.MusicDuration = ""
            Treeview.MusicBitRate = ""
        End If
    End Sub

    Private Sub btnBrowse_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.myClick
        Dim folder As String = Tools.GetFolder("Output folder")
        ' An empty result from GetFolder means the user cancelled, so the previous folder is kept.
        If folder <> "" Then txtFolder.Text = folder
    End Sub

    Private Sub btnConvert_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnConvert.myClick
        Dim format As String = cmbFormat.Text.Substring(0, cmbFormat.Text.IndexOf("-")).Trim.ToLower
        ' The ignoreCase argument is True, so "mp3" matches Encode_MP3 as well as Encode_mp3.
        recorder.EncodeFormatForExporting = [Enum].Parse(GetType(AudioSoundRecorder.enumEncodingFormats), "Encode_" & format, True)
        ' Maximum equals the file count, and each file adds one below, so the bar is full once the
        ' loop ends, whether files failed or not.
        pbProgress.Maximum = lstFiles.Items.Count
        pbProgress.Value = 0
        Dim failed As Integer = 0
        For Each file As String In lstFiles.Items
            lblMessage.Text = "Converting " & IO.Path.GetFileName(file) & " ..."
            ' Lets the label repaint before the load and export below, which run on the UI thread.
            ' It also lets other queued form events be handled while the loop runs.
            Application.DoEvents()
            ' Output folder plus the source's base name plus the chosen extension. For example,
            ' "C:\in\song.wav" converted to mp3 with "D:\out" as the folder gives
            ' "D:\out\song.mp3".
            Dim target As String = IO.Path.Combine(txtFolder.Text.Trim, IO.Path.GetFileNameWithoutExtension(file) & "." & format)
            ' OrElse runs the export only after a successful load. A failure at either step counts
            ' the file once and moves on to the next.
            If recorder.RecordedSound.LoadSound(file) <> AudioSoundRecorder.enumErrorCodes.errNoError OrElse
               recorder.RecordedSound.ExportToFile(0, -1, target) <> AudioSoundRecorder.enumErrorCodes.errNoError Then failed += 1
            pbProgress.Value += 1
        Next
        ' For example, 5 files with 2 failures gives "3 of 5 files converted."
        lblMessage.Text = (lstFiles.Items.Count - failed) & " of " & lstFiles.Items.Count & " files converted."
        ' The icon is Information when nothing failed and Exclamation otherwise.
        Tools.MsgBox(lblMessage.Text, If(failed = 0, MsgBoxStyle.Information, MsgBoxStyle.Exclamation), False)
    End Sub
End Class

''' <summary>
''' Tools > Audio Editor (and the recorder tab's Edit): loads a file (with "" it asks), shows its
''' duration, plays it, and keeps (Trim) or deletes the range from Start to End, saved to a file
''' the user names. The editing is done by the recorder component.
''' </summary>
Public Class frmEditor
    Inherits Form

    ''' <summary>
    ''' The file being edited. An empty string from the caller is replaced in Load by the file the
    ''' user picks.
    ''' </summary>
    Private _path As String
    ''' <summary>
    ''' The shared player of frmMain's default instance. Play and Stop here act on the same player
    ''' the main window uses, and Close releases it.
    ''' </summary>
    Private ReadOnly player As MediaControl.AudioPlayer = frmMain.player
    ''' <summary>
    ''' Holds the loaded sound that Trim exports from and Delete modifies. After each Delete, _path
    ''' is reloaded so the next edit starts from the original file again.
    ''' </summary>
    Friend ReadOnly recorder As New AudioSoundRecorder.AudioSoundRecorder
    Friend ReadOnly lblFile As New Label With {.Location = New Point(16, 14), .Size = New Size(380, 18), .AutoEllipsis = True}
    Friend ReadOnly lblDuration As New Label With {.Location = New Point(16, 38), .AutoSize = True}
    ''' <summary>
    ''' Seconds with one decimal and 0.5 steps, up to 100000. Edit turns both values into
    ''' milliseconds.
    ''' </summary>
    Friend ReadOnly numStart As New NumericUpDown With {.Location = New Point(90, 66), .Width = 80, .DecimalPlaces = 1, .Increment = 0.5D, .Maximum = 100000}
    Friend ReadOnly numEnd As New NumericUpDown With {.Location = New Point(250, 66), .Width = 80, .DecimalPlaces = 1, .Increment = 0.5D, .Maximum = 100000}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(16, 100), .Size = New Size(380, 36)}
    Friend WithEvents btnPlay As New clsButton With {.Title = "Play", .Location = New Point(16, 144), .Size = New Size(60, 24)}
    Friend WithEvents btnStop As New clsButton With {.Title = "Stop", .Location = New Point(82, 144), .Size = New Size(60, 24)}
    Friend WithEvents btnTrim As New clsButton With {.Title = "Trim", .Location = New Point(190, 144), .Size = New Size(65, 24)}
    Friend WithEvents btnDelete As New clsButton With {.Title = "Delete", .Location = New Point(261, 144), .Size = New Size(65, 24)}
    Friend WithEvents btnClose As New clsButton With {.Title = "Close", .Location = New Point(332, 144), .Size = New Size(65, 24)}
    ''' <summary>
    ''' Where the result goes; "" asks the user.
    ''' </summary>
    Friend OutputFile As String = ""

    Public Sub New(ByVal path As String)
        _path = path
        Text = "Audio Editor"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(414, 182)
        Icon = My.Resources.logo
        Controls.AddRange(New Control() {lblFile, lblDuration, New Label With {.Text = "Start (s):", .Location = New Point(16, 69), .AutoSize = True}, numStart,
                                         New Label With {.Text = "End (s):", .Location = New Point(190, 69), .AutoSize = True}, numEnd,
                                         lblMessage, btnPlay, btnStop, btnTrim, btnDelete, btnClose, recorder})
    End Sub

    Private Sub frmEditor_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' With no path given, an open dialog asks for one. If it is still empty (the user
        ' cancelled), Close is queued with BeginInvoke to run after Load returns, instead of
        ' closing while Load is still running.
        If _path = "" Then _path = Tools.GetOpenFileName("Audio files|*.mp3;*.wav;*.ogg;*.wma;*.aac|All files|*.*")
        If _path = "" Then
            BeginInvoke(New MethodInvoker(AddressOf Close))
            Return
        End If
        lblFile.Text = _path
        ' On failure the form stays open with the message. numStart and numEnd keep their default
        ' 0, which Edit's range check rejects.
        If recorder.RecordedSound.LoadSound(_path) <> AudioSoundRecorder.enumErrorCodes.errNoError Then
            lblMessage.Text = "The file cannot be loaded."
            Return
        End If
        lblDuration.Text = "Duration: " & recorder.RecordedSound.GetFormattedDuration(True, True)
        ' GetDuration is in milliseconds and is divided as a Decimal. For example, 83500 becomes
        ' 83.5, so End starts at the end of the sound.
        numEnd.Value = recorder.RecordedSound.GetDuration() / 1000D
    End Sub

    Private Sub btnPlay_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnPlay.myClick
        ' Always plays the whole source file from _path, not the selected range or an edited
        ' result.
        player.Open(_path)
        player.Play()
    End Sub

    Private Sub btnStop_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.myClick
        player.Stop()
    End Sub

    ''' <summary>
    ''' Keeps (Trim) or removes (Delete) the selected range and saves the result.
    ''' </summary>
    Private Sub Edit(ByVal keep As Boolean)
        ' Seconds to milliseconds, rounded by CInt. For example, 12.5 becomes 12500.
        Dim startMs As Integer = CInt(numStart.Value * 1000), endMs As Integer = CInt(numEnd.Value * 1000)
        ' Rejects an empty or reversed range and a start at or past the end of the sound. For
        ' example, Start 10 with End 10 is rejected, and so is Start 90 on an 83.5 s file. An End
        ' past the duration is not checked here.
        If endMs <= startMs OrElse startMs >= recorder.RecordedSound.GetDuration() Then
            lblMessage.Text = "Please select a range: the start must come before the end."
            Return
        End If
        Dim ext As String = IO.Path.GetExtension(_path).TrimStart("."c).ToLower
        ' OutputFile is used when set. Otherwise a save dialog opens, filtered to the source's
        ' extension and starting in the source's folder.
        Dim target As String = If(OutputFile <> "", OutputFile, Tools.GetFileName(ext & " files|*." & ext, IO.Path.GetDirectoryName(_path)))
        ' A cancelled dialog leaves the sound and the message unchanged.
        If target = "" Then Return
        ' The encoding follows the target's extension, not the source's. A name typed with another
        ' extension therefore selects that format, matched ignoring case.
        recorder.EncodeFormatForExporting = [Enum].Parse(GetType(AudioSoundRecorder.enumEncodingFormats), "Encode_" & IO.Path.GetExtension(target).TrimStart("."c), True)
        Dim result As AudioSoundRecorder.enumErrorCodes
        If keep Then
            ' Trim writes only the part from startMs to endMs.
            result = recorder.RecordedSound.ExportToFile(startMs, endMs, target)
        Else
            ' Delete cuts the range out of the loaded sound and exports what remains. It then
            ' reloads the source, so the recorder matches the file again. The reload's result is
            ' not checked.
            recorder.RecordedSound.RemoveRange(startMs, endMs)
            result = recorder.RecordedSound.ExportToFile(0, -1, target)
            recorder.RecordedSound.LoadSound(_path)
        End If
        ' Either the saved path or the text Tools.GetRecorderError gives for the error code.
        lblMessage.Text = If(result = AudioSoundRecorder.enumErrorCodes.errNoError, "Saved to " & target, Tools.GetRecorderError(result))
    End Sub

    Private Sub btnTrim_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnTrim.myClick
        Edit(True)
    End Sub

    Private Sub btnDelete_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnDelete.myClick
        Edit(False)
    End Sub

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.myClick
        player.Close()
        Close()
    End Sub
End Class

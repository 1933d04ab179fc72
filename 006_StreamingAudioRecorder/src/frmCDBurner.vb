''' <summary>
''' Tools > CD Burner: the files to burn, their total minutes and the burner;
''' Burn writes them, in order, as the audio tracks of a disc (at most 80 minutes).
''' </summary>
Public Class frmCDBurner
    Inherits Form

    ''' <summary>
    ''' The disc capacity is shown in the total line, and the Burn handler refuses a list longer
    ''' than this.
    ''' </summary>
    Const DiscMinutes As Integer = 80
    ''' <summary>
    ''' The recorder is added to Controls in the constructor, and its index-0 burner is the only one
    ''' this form uses.
    ''' </summary>
    Friend ReadOnly recorder As New AudioSoundRecorder.AudioSoundRecorder
    Friend ReadOnly lstFiles As New ListBox With {.Location = New Point(16, 12), .Size = New Size(360, 150), .HorizontalScrollbar = True}
    Friend WithEvents btnAdd As New clsButton With {.Title = "Add...", .Location = New Point(384, 12), .Size = New Size(75, 24)}
    Friend WithEvents btnRemove As New clsButton With {.Title = "Remove", .Location = New Point(384, 42), .Size = New Size(75, 24)}
    Friend ReadOnly lblTotal As New Label With {.Location = New Point(16, 170), .AutoSize = True}
    Friend ReadOnly lblBurner As New Label With {.Location = New Point(16, 194), .AutoSize = True}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(16, 250), .Size = New Size(360, 30)}
    Friend WithEvents btnBurn As New clsButton With {.Title = "Burn", .Location = New Point(384, 252), .Size = New Size(75, 24)}
    ''' <summary>
    ''' Durations in minutes, keyed by file path. Adding the same file twice overwrites its entry
    ''' here but lists the file twice, so its duration counts twice in the total.
    ''' </summary>
    Private ReadOnly minutes As New Dictionary(Of String, Double)

    Public Sub New(ByVal files As String())
        Text = "CD Burner"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(475, 290)
        Icon = My.Resources.logo
        Controls.AddRange(New Control() {lstFiles, btnAdd, btnRemove, lblTotal, lblBurner, lblMessage, btnBurn, recorder})
        ' Only burner 0 is named, the same one BurnAudioCd uses.
        lblBurner.Text = If(recorder.GetCdBurnersCount() > 0, "Burner: " & recorder.GetCdBurnerDesc(0), "Burner: none found")
        If files IsNot Nothing Then AddFiles(files)
        ShowTotal()
    End Sub

    Private Sub AddFiles(ByVal files As String())
        ' The main form's player is borrowed to measure each file; the file is opened, its
        ' Duration read and the file closed again, and Duration divided by 60 gives minutes (150
        ' gives 2.5).
        Dim player As MediaControl.AudioPlayer = frmMain.player
        For Each file As String In files
            player.Open(file)
            minutes(file) = player.Duration() / 60.0
            player.Close()
            lstFiles.Items.Add(file)
        Next
    End Sub

    Private Function TotalMinutes() As Double
        ' The sum runs over the listed items only, so entries for removed files stay in the
        ' dictionary but no longer count; an empty list gives 0.
        Return lstFiles.Items.Cast(Of String).Sum(Function(f) minutes(f))
    End Function

    Private Sub ShowTotal()
        ' The format 0.0 keeps one decimal, so 74.26 minutes shows as "Total: 74.3 of 80 minutes".
        lblTotal.Text = String.Format("Total: {0:0.0} of {1} minutes", TotalMinutes(), DiscMinutes)
    End Sub

    Private Sub btnAdd_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnAdd.myClick
        Using dialog As New OpenFileDialog With {.Multiselect = True, .Filter = "Audio files|*.mp3;*.wav;*.ogg;*.wma;*.aac|All files|*.*"}
            If dialog.ShowDialog() = DialogResult.OK Then AddFiles(dialog.FileNames)
        End Using
        ' This runs even when the dialog is cancelled; the total is simply shown again unchanged.
        ShowTotal()
    End Sub

    Private Sub btnRemove_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemove.myClick
        ' Items.Remove deletes the first equal entry, so with a file listed twice the earlier copy
        ' goes.
        If lstFiles.SelectedItem IsNot Nothing Then lstFiles.Items.Remove(lstFiles.SelectedItem)
        ShowTotal()
    End Sub

    ''' <summary>
    ''' The checks run in order: burner present, list not empty, then capacity. Exactly 80.0 minutes
    ''' passes, because the test is strictly greater than.
    ''' </summary>
    Private Sub btnBurn_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBurn.myClick
        If recorder.GetCdBurnersCount() = 0 Then
            lblMessage.Text = "No CD burner found."
        ElseIf lstFiles.Items.Count = 0 Then
            lblMessage.Text = "Please add the files to burn."
        ElseIf TotalMinutes() > DiscMinutes Then
            lblMessage.Text = "The files take more than the " & DiscMinutes & " minutes a disc holds."
        Else
            lblMessage.Text = "Burning ..."
            ' DoEvents lets the "Burning ..." text repaint before the blocking burn call.
            Application.DoEvents()
            ' The list order becomes the track order on the disc.
            Dim result As AudioSoundRecorder.enumErrorCodes = recorder.BurnAudioCd(0, lstFiles.Items.Cast(Of String).ToArray)
            lblMessage.Text = If(result = AudioSoundRecorder.enumErrorCodes.errNoError, "The disc is burned: " & lstFiles.Items.Count & " tracks.", Tools.GetRecorderError(result))
        End If
    End Sub
End Class

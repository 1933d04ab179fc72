' Edits three download settings held in Config: Load copies them into the controls, OK writes the
' controls back and closes, and Cancel closes without writing, so changes persist only through OK.
Imports System.Windows.Forms
Imports System.Drawing
Public Class frmDownloadSettings

    Dim AudioRrecorder As New AudioSoundRecorder.AudioSoundRecorder

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        Config.Download_PlaySound = cbDownloadPlaySound.Checked
        ' Trimmed so leading or trailing spaces never reach Config.
        Config.Download_OutputFolder = txtDownloadOutputFolder.Text.Trim
        Config.Download_RemoveConfirm = cbDownloadRemoveConfirm.Checked
        Me.Close()
    End Sub

    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        txtDownloadOutputFolder.Text = Config.Download_OutputFolder
        cbDownloadPlaySound.Checked = Config.Download_PlaySound
        cbDownloadRemoveConfirm.Checked = Config.Download_RemoveConfirm
    End Sub

    Private Sub btnBrowseDownloadFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDownloadFolder.myClick
        Dim folder As String = Tools.GetFolder("")
        ' An empty result leaves the current text unchanged, so the folder field is never cleared
        ' this way.
        If folder <> "" Then txtDownloadOutputFolder.Text = folder
    End Sub

    Private Sub btnOpenFolder_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenFolder.myClick
        ' Opens the folder as currently typed, so it works before OK has saved it.
        Tools.Open(txtDownloadOutputFolder.Text.Trim)
    End Sub

End Class

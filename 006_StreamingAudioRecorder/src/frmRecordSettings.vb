''' <summary>
''' Settings > Recording settings: the Recording_* settings the recorder tab reads. OK saves them,
''' Cancel leaves them as they were.
''' </summary>
Public Class frmRecordSettings
    Inherits Form

    ''' <summary>
    ''' Its SelectedIndex is what is stored as Config.Recording_OutputFormat.
    ''' </summary>
    Friend ReadOnly cmbFormat As New ComboBox With {.Location = New Point(130, 18), .Width = 250, .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend ReadOnly txtFolder As New TextBox With {.Location = New Point(130, 50), .Width = 216}
    Friend WithEvents btnBrowse As New clsButton With {.Title = "...", .Location = New Point(352, 49), .Size = New Size(28, 22)}
    Friend ReadOnly cbAutoName As New CheckBox With {.Text = "Name recordings by date and time", .Location = New Point(130, 80), .AutoSize = True}
    Friend WithEvents cbDiscardSilence As New CheckBox With {.Text = "Discard silence below (%):", .Location = New Point(130, 106), .AutoSize = True}
    ''' <summary>
    ''' Whole numbers 0 to 100. It is enabled only while cbDiscardSilence is checked.
    ''' </summary>
    Friend ReadOnly numThreshold As New NumericUpDown With {.Location = New Point(320, 104), .Width = 60, .Minimum = 0, .Maximum = 100}
    Friend ReadOnly cbAGC As New CheckBox With {.Text = "Automatic gain control", .Location = New Point(130, 132), .AutoSize = True}
    Friend ReadOnly cbQuickSettings As New CheckBox With {.Text = "Show the quick settings at start", .Location = New Point(130, 158), .AutoSize = True}
    Friend WithEvents btnOK As New clsButton With {.Title = "OK", .Location = New Point(224, 192), .Size = New Size(75, 24)}
    Friend WithEvents btnCancel As New clsButton With {.Title = "Cancel", .Location = New Point(305, 192), .Size = New Size(75, 24)}

    Public Sub New()
        Text = "Recording Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 230)
        Icon = My.Resources.logo
        cmbFormat.Items.AddRange(Config.All_OutputFormat)
        Controls.AddRange(New Control() {New Label With {.Text = "Output format:", .Location = New Point(16, 21), .AutoSize = True}, cmbFormat,
                                         New Label With {.Text = "Output folder:", .Location = New Point(16, 53), .AutoSize = True}, txtFolder, btnBrowse,
                                         cbAutoName, cbDiscardSilence, numThreshold, cbAGC, cbQuickSettings, btnOK, btnCancel})
    End Sub

    Private Sub frmRecordSettings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Clamped to the last format, as in the converter, so an out-of-range saved index still
        ' selects an item.
        cmbFormat.SelectedIndex = Math.Min(Config.Recording_OutputFormat, Config.All_OutputFormat.Length - 1)
        txtFolder.Text = Config.Recording_OutputFolder
        cbAutoName.Checked = Config.Recording_AutoName
        cbDiscardSilence.Checked = Config.Recording_DiscardSilence
        ' The threshold is loaded even when discarding is off, so checking the box later shows the
        ' saved value.
        numThreshold.Value = Config.Recording_SilenceThreshold
        ' Set directly because CheckedChanged is raised only when Checked actually changes. A
        ' saved False on a box that starts unchecked raises no event.
        numThreshold.Enabled = cbDiscardSilence.Checked
        cbAGC.Checked = Config.Recording_AGC
        cbQuickSettings.Checked = Config.Recording_ShowQuickSettings
    End Sub

    Private Sub cbDiscardSilence_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbDiscardSilence.CheckedChanged
        ' Keeps the threshold box enabled only while discarding silence is checked.
        numThreshold.Enabled = cbDiscardSilence.Checked
    End Sub

    Private Sub btnBrowse_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowse.myClick
        Dim folder As String = Tools.GetFolder("Output folder")
        ' An empty result means the folder dialog was cancelled; the old folder stays.
        If folder <> "" Then txtFolder.Text = folder
    End Sub

    Private Sub btnOK_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.myClick
        ' Each value goes straight into its Config property in one step. Nothing reaches Config
        ' before OK, so Cancel only has to close.
        Config.Recording_OutputFormat = cmbFormat.SelectedIndex
        Config.Recording_OutputFolder = txtFolder.Text.Trim
        Config.Recording_AutoName = cbAutoName.Checked
        Config.Recording_DiscardSilence = cbDiscardSilence.Checked
        ' The control has no decimal places, so CShort gets a whole number between 0 and 100.
        Config.Recording_SilenceThreshold = CShort(numThreshold.Value)
        Config.Recording_AGC = cbAGC.Checked
        Config.Recording_ShowQuickSettings = cbQuickSettings.Checked
        Close()
    End Sub

    Private Sub btnCancel_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.myClick
        Close()
    End Sub
End Class

Imports System.IO
Imports StreamingAudioRecorder
Imports Xunit

<Collection("program")>
Public Class ToolWindowTests
    ReadOnly standIns As StandIns
    ''' <summary>
    ''' A separate scratch folder per test instance for copies and outputs.
    ''' </summary>
    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "tools-" & Guid.NewGuid.ToString)

    Public Sub New(ByVal standIns As StandIns)
        Me.standIns = standIns
        Directory.CreateDirectory(folder)
    End Sub

    Function Copy(ByVal file As String) As String
        Dim target As String = Path.Combine(folder, Path.GetFileName(file))
        ' Works on a copy under the test folder, so saving tags or edits never changes the file
        ' under Root.
        IO.File.Copy(Path.Combine(StandIns.Root, file), target)
        Return target
    End Function

    <Fact>
    Public Sub TagsAreReadSavedIdentifiedAndCleared()
        Dim file As String = Copy("stubs/gnwrapper/sample.mp3")
        Using editor As New frmID3Tags(file)
            editor.Show()
            ' The sample starts with no title tag.
            Assert.Equal("", editor.txtTitle.Text)
            editor.txtTitle.Text = "My Title"
            editor.txtYear.Text = "2020"
            editor.btnSave.PerformClick()
            Assert.Equal("The tags are saved.", editor.lblMessage.Text)
            ' Read straight from the file, to show that Save wrote the tag and did not just keep
            ' it in the form.
            Assert.Equal("My Title", ElmeRen.AudioIdentify.get_tags_from_File(file).m_title)
            ' Identify replaces the typed title and year, and fills all five fields.
            editor.btnIdentify.PerformClick()
            Assert.Equal({"Tone in C", "The Sine Waves", "Evening Tones", "2014", "Ambient"},
                         {editor.txtTitle.Text, editor.txtArtist.Text, editor.txtAlbum.Text, editor.txtYear.Text, editor.txtGenre.Text})
            ' The identified values reach the file only on this second Save.
            editor.btnSave.PerformClick()
            Assert.Equal("The Sine Waves", ElmeRen.AudioIdentify.get_tags_from_File(file).m_artist)
            ' Clear empties the fields and, as the read after the form closes shows, the file's
            ' tags as well.
            editor.btnClear.PerformClick()
            Assert.Equal("", editor.txtArtist.Text)
        End Using
        Assert.Equal("", ElmeRen.AudioIdentify.get_tags_from_File(file).m_title)
    End Sub

    <Fact>
    Public Sub TheEditorTrimsDeletesAndRefusesBadRanges()
        Dim file As String = Copy("stubs/sound/capture/microphone.wav")
        Using editor As New frmEditor(file)
            editor.Show()
            ' The copied capture is 10 seconds long.
            Assert.Equal("Duration: 00:00:10.000", editor.lblDuration.Text)
            editor.numStart.Value = 5
            ' A start of 5 after an end of 2 is refused with a message and no file is written.
            editor.numEnd.Value = 2
            editor.btnTrim.PerformClick()
            Assert.StartsWith("Please select a range", editor.lblMessage.Text)
            editor.numStart.Value = 2
            editor.numEnd.Value = 5
            ' OutputFile is set before each action, so each result goes to its own file.
            editor.OutputFile = Path.Combine(folder, "trimmed.wav")
            editor.btnTrim.PerformClick()
            ' Trim keeps 2 to 5 s, which is 3.000 s to three decimals.
            Assert.Equal(3.0, RecorderTests.Seconds(editor.OutputFile), 3)
            editor.OutputFile = Path.Combine(folder, "rest.mp3")
            ' Delete cuts 2 to 5 s out of 10 s, leaving about 7 s, and the range allows a little
            ' slack.
            editor.btnDelete.PerformClick()
            Assert.InRange(RecorderTests.Seconds(editor.OutputFile), 6.9, 7.2)
        End Using
    End Sub

    <Fact>
    Public Sub TheConverterListsShowsAndConvertsFiles()
        Dim files As String() = {Copy("stubs/sound/capture/system.wav"), Copy("stubs/gnwrapper/sample.mp3")}
        Dim output As String = Path.Combine(folder, "out")
        Directory.CreateDirectory(output)
        ' Closes any message box the converter shows, so a modal box cannot halt the test.
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
                                        If f.GetType.Name.Contains("MessageBox") Then f.Close()
                                    Next
                                End Sub
        Using converter As New frmConverter(files)
            converter.Show()
            ' Selecting sample.mp3 fills the details panel with 4 s and 32 kbps.
            converter.lstFiles.SelectedIndex = 1
            Assert.Equal("Duration:" & vbCrLf & " 00:00:04", converter.Treeview.TDuration.Text)
            Assert.Equal("Bitrate:" & vbCrLf & " 32 kbps", converter.Treeview.TBitrate.Text)
            With converter.Treeview
                ' Both lines show: the items grow with their text and stay stacked in their panel.
                Assert.True(.TDuration.Height >= TextRenderer.MeasureText(.TDuration.Text, .TDuration.Font).Height AndAlso .TDuration.Bottom < .TBitrate.Top AndAlso .TBitrate.Bottom < .Expando_Search_History.Height)
            End With
            converter.txtFolder.Text = output
            ' Both files in both formats: format 0 makes system.mp3 and format 1 makes sample.wav,
            ' which are checked at the end.
            For Each format As Integer In {0, 1}
                converter.cmbFormat.SelectedIndex = format
                converter.btnConvert.PerformClick()
                Assert.Equal("2 of 2 files converted.", converter.lblMessage.Text)
            Next
            ' Remove drops the selected file, which leaves one.
            converter.Treeview.TaskItem_Remove.PerformClick()
            Assert.Equal(1, converter.lstFiles.Items.Count)
            converter.lstFiles.SelectedIndex = 0
            converter.Treeview.TaskItem_Clear.PerformClick()
            Assert.Equal(0, converter.lstFiles.Items.Count)
            ' With the list empty, Trim is disabled and the duration shows only its heading.
            Assert.False(converter.Treeview.TaskItem_Trim.Enabled)
            Assert.Equal("Duration:", converter.Treeview.TDuration.Text)
        End Using
        closer.Dispose()
        Assert.Equal(10.0, RecorderTests.Seconds(Path.Combine(output, "system.mp3")), 0)
        Assert.Equal(4.0, RecorderTests.Seconds(Path.Combine(output, "sample.wav")), 0)
    End Sub
End Class

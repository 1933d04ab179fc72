''' <summary>
''' The main window's tab strip (MyTabSwitch1) and the page of the current tab.
''' </summary>
Public Class myTabControl
    Inherits UserControl

    Public WithEvents MyTabSwitch1 As New myTabSwitch With {.Dock = DockStyle.Top}
    Private ReadOnly pages As New Panel With {.Dock = DockStyle.Fill}
    Private _recorder As myTab_Converter

    Public Sub New()
        Controls.Add(pages)
        Controls.Add(MyTabSwitch1)
    End Sub

    ''' <summary>
    ''' The recorder tab, made and initialised on first use.
    ''' </summary>
    Public ReadOnly Property Recorder As myTab_Converter
        Get
            If _recorder Is Nothing Then
                _recorder = New myTab_Converter With {.Dock = DockStyle.Fill}
                _recorder.InitRecordingSystem()
                pages.Controls.Add(_recorder)
            End If
            Return _recorder
        End Get
    End Property

    Public Sub ChangeTab(ByVal page As Tab)
        Select Case page
            Case Tab.Converter
                Recorder.Visible = True
                Recorder.BringToFront()
        End Select
    End Sub

    Private Sub MyTabSwitch1_TabClicked(ByVal page As Tab) Handles MyTabSwitch1.TabClicked
        ChangeTab(page)
    End Sub
End Class

''' <summary>
''' The tab strip: one button per tab; TabStatus is the tab shown as current.
''' </summary>
Public Class myTabSwitch
    Inherits UserControl

    Private WithEvents btnRecorder As New RadioButton With {.Appearance = Appearance.Button, .Text = "Audio Recorder", .Width = 110, .Dock = DockStyle.Left, .TextAlign = ContentAlignment.MiddleCenter}
    Public Event TabClicked(ByVal page As Tab)

    Public Sub New()
        Height = 26
        Controls.Add(btnRecorder)
    End Sub

    Public Property TabStatus As Tab
        Get
            Return Tab.Converter
        End Get
        Set(ByVal value As Tab)
            btnRecorder.Checked = (value = Tab.Converter)
        End Set
    End Property

    Private Sub btnRecorder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRecorder.Click
        TabStatus = Tab.Converter
        RaiseEvent TabClicked(Tab.Converter)
    End Sub
End Class

Imports System.IO

''' <summary>
''' The main window: borderless, with myMainForm as its frame (title bar, buttons, menu) and the
''' tabs over it.
''' </summary>
Public Class frmMain
    Inherits Form

    Friend WithEvents MyMainForm1 As New myMainForm With {.Dock = DockStyle.Fill}
    Friend MyTabControl1 As New myTabControl With {.Location = New Point(5, 50), .Size = New Size(454, 515), .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    ''' <summary>
    ''' The program's one player: every AudioPlayer drives the same MCI alias, so the tool windows
    ''' use this one too.
    ''' </summary>
    Friend ReadOnly player As New MediaControl.AudioPlayer

    Public Sub New()
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(464, 574)
        Text = My.Application.Info.ProductName
        Icon = My.Resources.logo
        MyMainForm1.Form = Me
        ' Mono pads top-level menu items more than Windows: the strip takes its items' width and
        ' keeps its right edge, left of the minimise button.
        With MyMainForm1.MenuStrip1
            Dim width As Integer = .GetPreferredSize(Size.Empty).Width
            .SetBounds(.Right - width, .Top, width, .Height)
        End With
        Controls.Add(MyTabControl1)
        Controls.Add(MyMainForm1)
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        MyTabControl1.MyTabSwitch1.TabStatus = Tab.Converter
        MyTabControl1.ChangeTab(Tab.Converter)
    End Sub

    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        If Config.Recording_ShowQuickSettings Then frmWelcomeRecording.ShowDialog()
    End Sub

    ''' <summary>
    ''' Stops the sound routing, if it was started, and ends the program.
    ''' </summary>
    Public Sub AppExiting()
        Try
            If Tools.CheckZenvitorAudioRepeaterIsRunning Then Tools.Audio.Stop()
        Catch ex As Exception
            Tools.Log(ex.ToString)
        End Try
        End
    End Sub

    ''' <summary>
    ''' Plays a file through MediaControl's AudioPlayer.
    ''' </summary>
    Public Sub PlayMusic(ByVal path As String)
        player.Open(path)
        player.Play()
    End Sub

    ''' <summary>
    ''' A newer version was found (Func.DetectedNewVersion): on yes, hands its update.xml to the
    ''' updater (IxdaNex, beside this program) and exits.
    ''' </summary>
    Public Sub _CheckUpdateComplete()
        Dim version As String = Func.UpdateInfo.SelectSingleNode("Zenvitor/AppVersion").InnerText.Trim
        If Tools.MsgBox("Version " & version & " is available. Do you want to update now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, False) <> MsgBoxResult.Yes Then Return
        Dim appName As String = My.Application.Info.AssemblyName
        Dim folder As String = Path.Combine(Directory.GetParent(Directory.GetParent(Application.UserAppDataPath).ToString).ToString, appName)
        Directory.CreateDirectory(folder)
        Func.UpdateInfo.Save(Path.Combine(folder, "update.xml"))
        If Not File.Exists(Path.Combine(folder, "config.ini")) Then File.WriteAllText(Path.Combine(folder, "config.ini"), "[Main]" & vbCrLf & "Version=" & My.Application.Info.Version.ToString & vbCrLf)
        File.WriteAllText(Path.Combine(Application.StartupPath, "update.xml"), "<Zenvitor><AppName>" & appName & "</AppName></Zenvitor>")
        Process.Start(New ProcessStartInfo(Path.Combine(Application.StartupPath, "IxdaNex.exe")) With {.WorkingDirectory = Application.StartupPath, .UseShellExecute = False})
        AppExiting()
    End Sub
End Class

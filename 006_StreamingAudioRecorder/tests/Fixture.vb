Imports System.IO
Imports Xunit

' The stand-ins every test of the main program runs with: a fresh copy of the stand-in sound
' system, the stand-in web sites as proxy (serving "web" for other addresses), and the stand-in
' opener, which records what it is given in "opened.txt".
Public Class StandIns
    Implements IDisposable

    Public Shared ReadOnly Root As String = Path.GetFullPath(Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "../../../.."))
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "sar-" & Guid.NewGuid.ToString)
    ReadOnly server As Process

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "sound"))
        Directory.CreateDirectory(Path.Combine(Folder, "web", "update", "StreamingAudioRecorder"))
        For Each file As String In {"devices.txt", "capture/microphone.wav", "capture/system.wav"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(Folder, "sound", file)))
            IO.File.Copy(Path.Combine(Root, "stubs/sound", file), Path.Combine(Folder, "sound", file))
        Next
        Environment.SetEnvironmentVariable("ZENVITOR_SOUND", Path.Combine(Folder, "sound"))
        Environment.SetEnvironmentVariable("ZENVITOR_OPENED", Path.Combine(Folder, "opened.txt"))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Root, "stubs/opener") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.CurrentDirectory = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        Dim port As Integer = New Random().Next(50000, 60000)
        server = Process.Start(New ProcessStartInfo("python3", Root & "/stubs/websites/server.py " & port & " --files " & Path.Combine(Folder, "web")) With {.UseShellExecute = False})
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        For i As Integer = 0 To 50
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        StreamingAudioRecorder.Config.Recording_ShowQuickSettings = False
    End Sub

    ' Whether the opener was given the text (it runs on its own, so this waits a little).
    Public Function WasOpened(ByVal text As String) As Boolean
        Dim file As String = Path.Combine(Folder, "opened.txt")
        For i As Integer = 0 To 30
            If IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Contains(text) Then Return True
            Threading.Thread.Sleep(100)
        Next
        Return False
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        StreamingAudioRecorder.Tools.Audio.KillZenvitorAudioRepeater()
    End Sub
End Class

<CollectionDefinition("program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of StandIns)
End Class

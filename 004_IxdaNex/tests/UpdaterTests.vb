Imports System.IO
Imports System.Reflection
Imports IxdaNex
Imports Xunit

' Each test runs in a new folder (the updater's working folder) with BasicPath beneath it, and
' downloads from the stand-in web server (stubs/websites/server.py) serving "server".
Public Class UpdaterTests
    Implements IDisposable

    ''' <summary>
    ''' Each test's folder is new. It serves as the updater's working folder, which downloads and
    ''' moves use.
    ''' </summary>
    ReadOnly folder As String = Path.Combine(Path.GetTempPath(), "update-" & Guid.NewGuid.ToString)
    ReadOnly server As Process
    ReadOnly form As New frmMain
    ''' <summary>
    ''' This port range (40000 to 49999) does not overlap the one the tag tests use.
    ''' </summary>
    ReadOnly port As Integer = New Random().Next(40000, 50000)

    ReadOnly root As String = Path.GetFullPath(Path.Combine(IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location), "../../../.."))

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(folder, "server"))
        Directory.CreateDirectory(Path.Combine(folder, "base", "Demo"))
        ' data.bin is 100000 zero bytes. The progress-bar test expects exactly that size.
        File.WriteAllBytes(Path.Combine(folder, "server", "data.bin"), New Byte(99999) {})
        File.WriteAllText(Path.Combine(folder, "server", "Demo.exe"), "new program")
        Environment.CurrentDirectory = folder
        ' The script is given "--files server". Since the current folder is the test folder, it
        ' serves the files just created there.
        server = Process.Start(New ProcessStartInfo("python3", root & "/stubs/websites/server.py " & port & " --files server") With {.UseShellExecute = False})
        For i As Integer = 0 To 50
            Try
                Using client As New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' The default proxy is process-wide, and another test class sets it. Clearing it sends the
        ' downloads straight to 127.0.0.1.
        Net.WebRequest.DefaultWebProxy = Nothing
        form.BasicPath = Path.Combine(folder, "base")
        form.AppName = "Demo"
        form.UpdateXmlFile = form.BasicPath & "\Demo\update.xml"
        form.ConfigFile = form.BasicPath & "\Demo\config.ini"
        ' The update lists two files to fetch and two to delete. One of them, ../outside.txt,
        ' points outside the working folder. [CRLF] marks a line break in the change log.
        File.WriteAllText(form.UpdateXmlFile, "<Zenvitor><AppID>7</AppID><AppVersion>1.2</AppVersion><AppUpdateAddress>http://127.0.0.1:" & port &
            "</AppUpdateAddress><AppUpdateFiles>Demo.exe,data.bin</AppUpdateFiles><AppDeleteFiles>old.txt,../outside.txt</AppDeleteFiles>" &
            "<AppReinstall>0</AppReinstall><AppUpdateSize>98 KB</AppUpdateSize><AppChangeLogs>- one[CRLF]- two</AppChangeLogs>" &
            "<AppFailedUpdateDownloadURL>http://www.example.com/full</AppFailedUpdateDownloadURL></Zenvitor>")
        ' Reading Handle forces the form's window to be created without showing it.
        Dim handle As IntPtr = form.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        form.Dispose()
    End Sub

    Sub Run(ByVal name As String)
        ' This calls a private, parameterless instance method of the form by its name.
        GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
    End Sub

    <Fact>
    Public Sub LoadUpdateInfoReadsTheUpdate()
        form.LoadUpdateInfo()
        Assert.Equal("1.2", form.AppVersion)
        ' The address read from the XML ends with a slash added after the port.
        Assert.Equal("http://127.0.0.1:" & port & "/", form.AppUpdateAddress)
        Assert.Equal({"Demo.exe", "data.bin"}, form.AppUpdateFiles)
        Assert.False(form.AppReinstall)
        ' The [CRLF] marker is replaced by vbCrLf, and "0" in AppReinstall reads as False.
        Assert.Equal("- one" & vbCrLf & "- two", form.AppChangeLogs)
        Assert.Equal("http://www.example.com/full", form.AppFailedUpdateDownloadURL)
    End Sub

    <Fact>
    Public Sub DownloadFileShowsProgressAndTheStepsSwapDeleteAndRecord()
        form.LoadUpdateInfo()
        File.WriteAllText("Demo.exe", "old program")
        File.WriteAllText("old.txt", "x")
        ' The working folder sits in the temp folder, so ../outside.txt names this file. It must
        ' survive the delete step.
        File.WriteAllText(Path.Combine(Path.GetTempPath(), "outside.txt"), "keep")
        form.DownloadFile("data.bin")
        Assert.Equal(100000L, form.pb.Maximum)
        ' The bar's maximum is set to the file's size, and its value reaches it once the download
        ' ends.
        Assert.Equal(100000.0, form.pb.Value)
        form.DownloadFile("Demo.exe")
        ' The steps run in the updater's order: move the downloads into place, delete the listed
        ' files, then record the new version.
        Run("MoveFiles")
        Run("DeleteFiles")
        Run("WriteInfo")
        Assert.Equal("new program", File.ReadAllText("Demo.exe"))
        Assert.Equal(100000, New FileInfo("data.bin").Length)
        Assert.False(File.Exists("old.txt"))
        Assert.True(File.Exists(Path.Combine(Path.GetTempPath(), "outside.txt")))
        Assert.Equal("1.2", INI.GetINI("Main", "Version", "", form.ConfigFile))
        Assert.Equal("7", INI.GetINI("Main", "ID", "", form.ConfigFile))
        ' WriteInfo stores the version and ID in config.ini and removes update.xml.
        Assert.False(File.Exists(form.UpdateXmlFile))
    End Sub

    <Fact>
    Public Sub ReinstallDownloadsIntoTheAppsFolder()
        form.LoadUpdateInfo()
        form.AppReinstall = True
        ' With AppReinstall set, the download goes to the app's folder as Demo.exe.update, not to
        ' the working folder.
        form.DownloadFile("Demo.exe")
        Assert.Equal("new program", File.ReadAllText(Path.Combine(folder, "base", "Demo", "Demo.exe.update")))
        Assert.False(File.Exists("Demo.exe.update"))
        ' The program already in the app's folder is replaced before it is started (the text file
        ' cannot start, and the message box that says so is closed).
        File.WriteAllText(Path.Combine(folder, "base", "Demo", "Demo.exe"), "old program")
        ' Every 200 ms this timer closes any open message box, so StartProgram's message box
        ' cannot block the test.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub()
                                    For Each f As Windows.Forms.Form In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToArray
                                        If f.GetType.Name.Contains("MessageBox") Then f.Close()
                                    Next
                                End Sub
        Run("StartProgram")
        closer.Dispose()
        Assert.Equal("new program", File.ReadAllText(Path.Combine(folder, "base", "Demo", "Demo.exe")))
    End Sub

    <Fact>
    Public Sub TheLinkOpensTheFallbackAddress()
        Dim opened As String = Path.Combine(folder, "opened.txt")
        Environment.SetEnvironmentVariable("ZENVITOR_OPENED", opened)
        ' The opener folder is put first on PATH. The URL the link opens is then written to the
        ' file named by the variable.
        Environment.SetEnvironmentVariable("PATH", Path.Combine(root, "stubs/opener") & ":" & Environment.GetEnvironmentVariable("PATH"))
        form.LoadUpdateInfo()
        ' ShowUpdateInfo fills the link before the click handler is called, with the link label as
        ' sender.
        Run("ShowUpdateInfo")
        GetType(frmMain).GetMethod("llDownloadURL_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form.llDownloadURL, Nothing})
        ' This waits up to about 3 seconds for the opener to write the file.
        For i As Integer = 0 To 30
            If File.Exists(opened) AndAlso New FileInfo(opened).Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal({"http://www.example.com/full"}, File.ReadAllLines(opened))
    End Sub

    <Fact>
    Public Sub OnlyNamesInsideTheFolderPass()
        Dim inside = GetType(frmMain).GetMethod("IsInsideFolder", BindingFlags.NonPublic Or BindingFlags.Static)
        Assert.True(inside.Invoke(Nothing, {"", "sub/file.dll"}))
        ' A name that climbs out with ../ is refused even when the base is empty.
        Assert.False(inside.Invoke(Nothing, {"", "../file.dll"}))
        ' An absolute path is refused, because it does not resolve inside the base folder.
        Assert.False(inside.Invoke(Nothing, {Path.Combine(folder, "base", "Demo"), "/etc/passwd"}))
        Assert.True(inside.Invoke(Nothing, {Path.Combine(folder, "base", "Demo"), "Demo.exe"}))
    End Sub

    <Fact>
    Public Sub IniKeysAreReadWrittenAndAdded()
        Dim file As String = Path.Combine(folder, "new", "..", "test.ini")
        ' The file does not exist yet, so the default comes back.
        Assert.Equal("Unknown", INI.GetINI("Main", "Version", "Unknown", file))
        INI.WriteINI("Main", "Version", "1.0", file)
        INI.WriteINI("Other", "Key", "a", file)
        INI.WriteINI("Main", "ID", "3", file)
        ' The key is matched without regard to case. Its line is rewritten with the spelling given
        ' here, while the [Main] header keeps its own.
        INI.WriteINI("main", "version", "2.0", file)
        ' New keys go after the last key of their section, so ID=3 lands before [Other] and not at
        ' the end of the file.
        Assert.Equal({"[Main]", "version=2.0", "ID=3", "[Other]", "Key=a"}, IO.File.ReadAllLines(file))
        Assert.Equal("3", INI.GetINI("MAIN", "id", "", file))
        ' A key missing from an existing section also gives the default.
        Assert.Equal("x", INI.GetINI("Other", "ID", "x", file))
    End Sub
End Class

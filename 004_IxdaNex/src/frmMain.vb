Imports System.Net
Imports System.IO

Partial Public Class frmMain
    Public AppName As String = ""
    Public AppCurrentVersion As String = ""
    Public BasicPath As String = Directory.GetParent(Directory.GetParent(Application.UserAppDataPath).ToString).ToString.Trim()
    Public UpdateDest As String = Application.StartupPath & "\"


    Public UpdateXmlFile As String = ""
    Public ConfigFile As String = ""

    Public AppID As String
    Public AppVersion As String
    Public AppUpdateAddress As String
    Public AppReinstall As Boolean = False
    Public AppUpdateFiles() As String
    Public AppDeleteFiles() As String

    Public AppUpdateSize As String
    Public AppChangeLogs As String
    Public AppFailedUpdateDownloadURL As String

    Private Delegate Sub DelegateUpdateProgressBar(ByVal value As Double)
    Private Delegate Sub DelegateUpdateComplete()

    Private UpdateProgressBar As DelegateUpdateProgressBar = AddressOf _UpdateProgressBar
    Private UpdateComplete As DelegateUpdateComplete = AddressOf _UpdateComplete

    Public Sub LoadUpdateInfo()
        Try
            Dim XmlDoc As New Xml.XmlDocument
            XmlDoc.Load(UpdateXmlFile)

            Dim XmlApp As Xml.XmlNode = XmlDoc.SelectSingleNode("Zenvitor")
            With XmlApp
                AppID = .Item("AppID").InnerText.Trim
                AppVersion = .Item("AppVersion").InnerText.Trim
                AppUpdateAddress = .Item("AppUpdateAddress").InnerText.Trim

                If AppUpdateAddress.EndsWith("/") = False Then
                    AppUpdateAddress = AppUpdateAddress & "/"
                End If

                ' The list is split on commas without trimming each entry. Empty text yields a
                ' single empty entry rather than an empty array.
                AppUpdateFiles = .Item("AppUpdateFiles").InnerText.Trim.Split(",")
                AppDeleteFiles = .Item("AppDeleteFiles").InnerText.Trim.Split(",")

                ' The text converts implicitly to Int16, and only the value 1 selects reinstall
                ' mode. Non-numeric text throws, and the catch below shows the error, leaving the
                ' later fields unset.
                Dim ReinstallFlag As Int16 = .Item("AppReinstall").InnerText
                If ReinstallFlag = 1 Then AppReinstall = True Else AppReinstall = False

                AppUpdateSize = .Item("AppUpdateSize").InnerText.Trim
                ' The literal token [CRLF] in the change log is turned into a real line break for
                ' the text box.
                AppChangeLogs = .Item("AppChangeLogs").InnerText.Trim.Replace("[CRLF]", vbCrLf)
                AppFailedUpdateDownloadURL = .Item("AppFailedUpdateDownloadURL").InnerText.Trim
            End With

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    Public Sub DownloadFile(ByVal FileName As String)
        Try

            Dim TargetFolder As String = ""
            ' In normal mode TargetFolder stays empty, so IsInsideFolder checks against the
            ' current directory. For example, "..\x.dll" resolves outside it and is rejected
            ' before any request is made.
            If AppReinstall = True Then TargetFolder = BasicPath & "\" & AppName
            If Not IsInsideFolder(TargetFolder, FileName) Then
                Throw New IOException("Invalid update file name: " & FileName)
            End If

            Dim WebAddress As String = AppUpdateAddress & FileName

            Dim CurrentBytes As Long = 0
            Dim Request As HttpWebRequest = WebRequest.Create(WebAddress)
            Dim Response As HttpWebResponse = Request.GetResponse()
            ' The bar's maximum is the server-reported length, so the cumulative byte count passed
            ' to _UpdateProgressBar fills it exactly when the download ends.
            pb.Maximum = Response.ContentLength

            If AppReinstall = True Then
                FileName = BasicPath & "\" & AppName & "\" & FileName
            End If

            ' The download is written beside the target as "name.update". Installed files stay
            ' untouched until MoveFiles or StartProgram renames them.
            Dim Writer As New FileStream(FileName & ".update", FileMode.Create)
            Dim RS As System.IO.Stream = Response.GetResponseStream()
            Dim Buffer(4096) As Byte
            Dim BytesSize As Long = RS.Read(Buffer, 0, Buffer.Length)

            While BytesSize > 0
                Application.DoEvents()

                CurrentBytes = CurrentBytes + BytesSize
                Writer.Write(Buffer, 0, BytesSize)
                BytesSize = RS.Read(Buffer, 0, Buffer.Length)

                ' Invoke marshals the cumulative byte count to the UI thread, because this loop
                ' runs on the worker thread started by btnUpdate_Click.
                Invoke(Me.UpdateProgressBar, CurrentBytes)
            End While

            RS.Close()
            Writer.Close()

        Catch ex As Exception
            ' Any failure shows the full exception and then ends the whole process, so the files
            ' after this one are never fetched.
            MsgBox("Update error:" & ex.ToString, MsgBoxStyle.OkOnly)
            End
        End Try
    End Sub

    Private Sub StartUpdate()
        For i As Integer = 0 To AppUpdateFiles.Length - 1
            ' Shows a one-based counter, e.g. "2/3" while the second of three files downloads.
            ' Setting it from the worker thread relies on cross-thread checks being turned off in
            ' frmMain_Load.
            lblJobs.Text = i + 1 & "/" & AppUpdateFiles.Length

            DownloadFile(AppUpdateFiles(i))
        Next

        ' Runs only after every file has downloaded, and marshals to the UI thread.
        ' _UpdateComplete always ends the process in its Finally block.
        Invoke(Me.UpdateComplete)

    End Sub


    Private Sub _UpdateProgressBar(ByVal value As Double)
        pb.Value = value
    End Sub

    Private Sub _UpdateComplete()
        Try
            ' In reinstall mode the downloads stay as ".update" files under the application
            ' folder. Only the first one is renamed, later, by StartProgram.
            If AppReinstall = False Then
                'Move files
                MoveFiles()

                'Delete Files
                DeleteFiles()
            End If

            'WRITE INI
            WriteInfo()

            'Run Program
            StartProgram()
        Catch ex As Exception
            MsgBox("Update error:" & ex.Message, MsgBoxStyle.Critical)
        Finally
            End
        End Try

    End Sub

    Private Sub MoveFiles()
        ' The paths are relative to the current directory, matching where DownloadFile wrote the
        ' ".update" copies in normal mode.
        For Each updateFile As String In AppUpdateFiles
            If File.Exists(updateFile) Then File.Delete(updateFile)
            File.Move(updateFile & ".update", updateFile)
        Next
    End Sub

    Private Sub DeleteFiles()
        For Each deleteFile As String In AppDeleteFiles
            ' An empty base folder means the current directory, so only paths resolving inside it
            ' are deleted. Individual delete failures are ignored.
            If IsInsideFolder("", deleteFile) AndAlso File.Exists(deleteFile) Then
                Try
                    File.Delete(deleteFile)
                Catch ex As Exception

                End Try
            End If
        Next
    End Sub

    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal relativePath As String) As Boolean
        Try
            ' Path.Combine returns relativePath unchanged when it is absolute, so absolute names
            ' are checked against root too. For example, root "C:\A\" with "..\b" gives "C:\b",
            ' which returns False.
            Dim root As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseFolder), ".", baseFolder))
            ' The trailing separator stops a sibling such as "C:\AB" from passing the prefix test
            ' for "C:\A".
            If Not root.EndsWith(Path.DirectorySeparatorChar.ToString()) Then root &= Path.DirectorySeparatorChar
            Dim full As String = Path.GetFullPath(Path.Combine(root, relativePath))
            Return full.StartsWith(root, StringComparison.OrdinalIgnoreCase)
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub WriteInfo()
        ' Recording the new version in config.ini makes LoadAppName report it as the current
        ' version on the next run.
        INI.WriteINI("Main", "ID", AppID, ConfigFile)
        INI.WriteINI("Main", "Version", AppVersion, ConfigFile)

        Try
            ' The downloaded description is removed once applied. A failed delete is ignored.
            File.Delete(UpdateXmlFile)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub StartProgram()
        Try
            Dim p As New Process()

            With p
                If AppReinstall = False Then
                    ' The executable name is resolved against the current working directory.
                    .StartInfo.FileName = AppName & ".exe"
                Else
                    '嘗試移動自己到正確位置
                    Try
                        If File.Exists(BasicPath & "\" & AppName & "\" & AppUpdateFiles(0)) Then File.Delete(BasicPath & "\" & AppName & "\" & AppUpdateFiles(0))
                        File.Move(BasicPath & "\" & AppName & "\" & AppUpdateFiles(0) & ".update", BasicPath & "\" & AppName & "\" & AppUpdateFiles(0))
                    Catch ex As Exception

                    End Try
                    ' The first entry of AppUpdateFiles is treated as the program to launch in
                    ' reinstall mode.
                    .StartInfo.FileName = BasicPath & "\" & AppName & "\" & AppUpdateFiles(0)
                End If

                .Start()
            End With

        Catch ex As Exception
            MsgBox("Error:" & ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Form Load 

    Private Sub LoadAppName()
        Dim XmlDoc As New Xml.XmlDocument
        ' This local update.xml, relative to the working directory, supplies only AppName. The
        ' full update description is read from UpdateXmlFile, built on the next lines.
        XmlDoc.Load("update.xml")

        Dim XmlApp As Xml.XmlNode = XmlDoc.SelectSingleNode("Zenvitor")
        AppName = XmlApp.Item("AppName").InnerText.Trim
        UpdateXmlFile = BasicPath & "\" & AppName & "\update.xml"
        ConfigFile = BasicPath & "\" & AppName & "\config.ini"
        ' Falls back to "Unknown" when config.ini has no version.
        AppCurrentVersion = INI.GetINI("Main", "Version", "Unknown", ConfigFile)
    End Sub

    Private Sub ShowUpdateInfo()
        lblCurrentVersion.Text = AppCurrentVersion
        llLatestVersion.Text = AppVersion
        txtChangeLogs.Text = AppChangeLogs
        llUpdateSize.Text = AppUpdateSize
        Text = AppName & " Update"
        llDownloadURL.Text = AppFailedUpdateDownloadURL
    End Sub

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Disabling cross-thread checks lets StartUpdate set lblJobs directly from its worker
            ' thread.
            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
            PanelProgress.Visible = False
            Me.Icon = My.Resources.update

            ' The order matters: LoadAppName sets UpdateXmlFile, which LoadUpdateInfo reads, and
            ' ShowUpdateInfo displays what both loaded. Errors here are swallowed, so the form
            ' still opens.
            LoadAppName()
            LoadUpdateInfo()
            ShowUpdateInfo()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The Cancel button also reaches this prompt. Answering Yes ends the process, including
        ' any running download thread.
        If MsgBox("Do you want to abort update download?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Question") = MsgBoxResult.Yes Then
            End
        Else
            e.Cancel = True
        End If
    End Sub


    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        ' The download runs off the UI thread so the form keeps repainting. The button is disabled
        ' to prevent a second concurrent run.
        Dim thread As New System.Threading.Thread(AddressOf StartUpdate)
        thread.Start()

        btnUpdate.Enabled = False
        PanelProgress.Visible = True
    End Sub

    Private Sub llDownloadURL_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llDownloadURL.LinkClicked
        Try
            System.Diagnostics.Process.Start(llDownloadURL.Text)
        Catch ex As Exception
            Try
                ' If the shell cannot open the link directly, it retries through xdg-open with the
                ' URL quoted.
                System.Diagnostics.Process.Start("xdg-open", """" & llDownloadURL.Text & """")
            Catch
            End Try

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

End Class

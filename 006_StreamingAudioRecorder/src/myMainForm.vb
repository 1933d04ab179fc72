''' <summary>
''' Lets the user drag the application window by its top strip and handles the main buttons and
''' menu. A mouse-down inside pic_Top stores the click point and sets a move flag. While a left or
''' right button stays down, each mouse move places the window held in the Form property so the
''' stored point follows the cursor, and mouse-up clears the flag. The close and minimize buttons
''' raise this class's events and also act directly on frmMain, while the menu items open modal
''' dialogs, pass Config URLs to Tools.Open, check for updates or switch frmMain's tab.
''' </summary>
Public Class myMainForm
    Public Event Close()
    Public Event Min()
    ''' <summary>
    ''' The window that dragging moves; until the Form property is set, every move step throws
    ''' inside the Try and is ignored.
    ''' </summary>
    Private _form As Form = Nothing
    ''' <summary>
    ''' The cursor's client position at mouse-down, subtracted from the screen position on each move
    ''' so the window keeps the same grab point.
    ''' </summary>
    Private mouse_offset As Point
    Private ismove As Boolean = False

    Public Property Form() As Form
        Get
            Return _form
        End Get
        Set(ByVal value As Form)
            _form = value
        End Set
    End Property


    '点击窗口顶部时用
    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Top.MouseUp, Me.MouseUp
        ismove = False
    End Sub
    Private Sub frmMain_MouseMove(ByVal Sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Top.MouseMove, Me.MouseMove
        Try
            If ismove Then
                ' Only left or right drags move the window; ismove stays set until a mouse-up.
                If e.Button = MouseButtons.Left Or e.Button = MouseButtons.Right Then
                    ' Example: grabbed at client (30, 10) with the cursor now at screen (500,
                    ' 300), the window moves to (470, 290).
                    Dim pos As Point = Sender.findform.MousePosition
                    pos.Offset(-mouse_offset.X, -mouse_offset.Y)
                    _form.Location = pos
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " Main Buttons "
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pic_Top.MouseDown, Me.MouseDown
        Dim rect As Rectangle
        ' Converts the screen cursor position to the sender form's client coordinates so it can be
        ' compared with pic_Top's size.
        Dim p As Point = sender.FindForm.PointToClient(MousePosition)

        ' A drag starts only when the point lies inside a rectangle at the client origin with
        ' pic_Top's width and height.
        If pic_Top.Height > p.Y Then ''最上部
            rect = New Rectangle(0, 0, pic_Top.Width, pic_Top.Height)
            If rect.Contains(p) Then ''最上部の上
                mouse_offset = p
                ismove = True
            End If
        ElseIf Panel1.Top < p.Y Then ''最下部
        End If

    End Sub

    'Close Button 
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        RaiseEvent Close()
    End Sub

    'Minimize Button 
    Private Sub btnMin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMin.Click
        RaiseEvent Min()
    End Sub

    ''' <summary>
    ''' Also bound to btnClose.Click, so one click both raises Close and calls frmMain.AppExiting.
    ''' </summary>
    Private Sub MyMainForm1_Close() Handles btnClose.Click
        frmMain.AppExiting()
    End Sub

    ''' <summary>
    ''' Also bound to btnMin.Click, so one click both raises Min and minimizes frmMain.
    ''' </summary>
    Private Sub MyMainForm1_Min() Handles btnMin.Click
        frmMain.WindowState = FormWindowState.Minimized
    End Sub
#End Region


#Region " MenuStrip1 "
    Private Sub munFile_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmMain.AppExiting()
    End Sub

    Private Sub RegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munHelp_Register.Click
        frmReg.ShowDialog()
    End Sub

    Private Sub munHelp_OnlineSupport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munHelp_OnlineSupport.Click
        Tools.Open(Config.URL_OnlineHelp)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munHelp_About.Click
        Dim frm As frmAbout = frmAbout
        frm.StartPosition = FormStartPosition.CenterParent
        frm.ShowReg = True
        frm.ShowDialog()
        ' Clearing frm only drops this local reference, because ShowDialog has already returned
        ' once the dialog closed.
        frm = Nothing
    End Sub

    Private Sub UpdateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munHelp_Update.Click
        ' When a newer version has been detected, frmMain completes the update step; otherwise the
        ' user is told they are up to date.
        If Func.DetectedNewVersion = True Then
            frmMain._CheckUpdateComplete()
        Else
            Tools.MsgBox("You are using the latest version!", MsgBoxStyle.Information, False)
        End If
    End Sub

    Private Sub munTools_AudioEditor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munTools_AudioEditor.Click
        ' Each tool dialog is created fresh and shown modally, so the handler returns only after
        ' it closes.
        Dim frmEdit As New frmEditor("")
        frmEdit.ShowDialog()
    End Sub

    Private Sub AudioConverterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AudioConverterToolStripMenuItem.Click
        Dim frmConv As New frmConverter(Nothing)
        frmConv.ShowDialog()
    End Sub

    Private Sub CDRipperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munTools_CDRipper.Click
        Dim frmRip As New frmCDRipper
        frmRip.ShowDialog()
    End Sub

    Private Sub munTools_CDBurner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles munTools_CDBurner.Click
        Dim frmBrn As New frmCDBurner(Nothing)
        frmBrn.ShowDialog()
    End Sub

    Private Sub AudioRecorderToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AudioRecorderToolStripMenuItem.Click
        ' Sets the tab switch's status before ChangeTab, so both refer to Tab.Converter.
        frmMain.MyTabControl1.MyTabSwitch1.TabStatus = Tab.Converter
        frmMain.MyTabControl1.ChangeTab(Tab.Converter)
    End Sub

    Private Sub ID3TagEditorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ID3TagEditorToolStripMenuItem.Click
        Dim frmID3 As New frmID3Tags("")
        frmID3.ShowDialog()
    End Sub

    Private Sub DownloadSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadSettingsToolStripMenuItem.Click
        frmDownloadSettings.ShowDialog()
    End Sub

    Private Sub RecordingSettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordingSettingsToolStripMenuItem.Click
        frmRecordSettings.ShowDialog()
    End Sub

    Private Sub SupportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupportToolStripMenuItem.Click
        Tools.Open(Config.URL_Support)
    End Sub
#End Region

End Class

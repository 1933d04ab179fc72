' Relays clicks on four task items to the host as the events MusicAdd, MusicTrim, MusicRemove and
' MusicClearAll. Write-only properties let the host enable or disable those items and set the
' duration and bitrate labels. The host should set SelectItem and HasItem whenever its list
' changes, because the control never recomputes them. On load, Remove, Trim and Clear start
' disabled.
Imports XPExplorerBar

Public Class myTreeview_Converter

    Public Event MusicAdd As EventHandler
    Public Event MusicTrim As EventHandler
    Public Event MusicRemove As EventHandler
    Public Event MusicClearAll As EventHandler

    Dim musicName As String = ""

    ''' <summary>
    ''' Enables or disables Remove and Trim together, since both act on a selected entry.
    ''' </summary>
    Public WriteOnly Property SelectItem() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                Me.TaskItem_Remove.Enabled = True
                Me.TaskItem_Trim.Enabled = True
            Else
                Me.TaskItem_Remove.Enabled = False
                Me.TaskItem_Trim.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Affects only the Clear item. Add is never disabled here.
    ''' </summary>
    Public WriteOnly Property HasItem() As Boolean
        Set(ByVal value As Boolean)
            If value = True Then
                Me.TaskItem_Clear.Enabled = True
            Else
                Me.TaskItem_Clear.Enabled = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' An empty value shows the bare label. Otherwise the value goes on a second line after one
    ''' space, so "3:20" gives "Duration:" then " 3:20".
    ''' </summary>
    Public WriteOnly Property MusicDuration() As String
        Set(ByVal value As String)
            If value <> "" Then
                Me.TDuration.Text = "Duration:" + vbCrLf + " " + value
            Else
                Me.TDuration.Text = "Duration:"
            End If
        End Set
    End Property

    Public WriteOnly Property MusicBitRate() As String
        Set(ByVal value As String)
            If value <> "" Then
                Me.TBitrate.Text = "Bitrate:" + vbCrLf + " " + value
            Else
                Me.TBitrate.Text = "Bitrate:"
            End If
        End Set
    End Property


    ''' <summary>
    ''' Each handler passes the original sender and args, so subscribers receive the clicked task
    ''' item as sender rather than this control.
    ''' </summary>
    Private Sub TaskItem_Add_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Add.Click
        RaiseEvent MusicAdd(sender, e)
    End Sub
    Private Sub TaskItem_Trim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Trim.Click
        RaiseEvent MusicTrim(sender, e)
    End Sub
    Private Sub TaskItem_Remove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Remove.Click
        RaiseEvent MusicRemove(sender, e)
    End Sub
    Private Sub TaskItem_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TaskItem_Clear.Click
        RaiseEvent MusicClearAll(sender, e)
    End Sub

    Private Sub myTreeview_Converter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SelectItem = False
        HasItem = False
    End Sub
End Class

''' <summary>
''' One row of the recorder tab: a recording's title, status, duration and size, the spectrum
''' area and a stop button. Clicking or selecting it clears the other rows of its panel.
''' </summary>
Public Class myRecordingItem
    Inherits UserControl

    ''' <summary>
    ''' ShowInfo prints the status by its name through ToString.
    ''' </summary>
    Public Enum RecordingStatus
        Recording
        Mute
        Paused
        Completed
    End Enum

    ''' <summary>
    ''' Public so callers can reach it; its background colour shows whether the row is selected.
    ''' </summary>
    Public ReadOnly Panel1 As New Panel With {.Dock = DockStyle.Fill, .BackColor = Color.White}
    Private ReadOnly lblTitle As New Label With {.Location = New Point(6, 4), .AutoSize = True, .Font = New Font("Arial", 8.25!, FontStyle.Bold)}
    Private ReadOnly lblInfo As New Label With {.Location = New Point(6, 24), .AutoSize = True}
    ''' <summary>
    ''' Exposed through hWndSpectrum as a window handle, so other code can draw into this area.
    ''' </summary>
    Private ReadOnly panelSpectrum As New Panel With {.Dock = DockStyle.Right, .Width = 90}
    Private WithEvents btnStop As New Button With {.Dock = DockStyle.Right, .Width = 46, .Text = "Stop"}
    ''' <summary>
    ''' The container holding the sibling rows. Selecting this row walks its controls.
    ''' </summary>
    Private ReadOnly _owner As Panel
    Private _selected As Boolean
    Private _status As RecordingStatus = RecordingStatus.Recording
    Private _duration As String = "00:00:00.000"
    Private _size As String = "0 Bytes"

    ''' <summary>
    ''' A free text property that this class never reads or sets.
    ''' </summary>
    Public Property FullName As String = ""
    Public Event SelectedChanged(ByVal item As myRecordingItem, ByVal selected As Boolean)
    Public Event StopRecording()

    Public Sub New(ByVal owner As Panel)
        _owner = owner
        Height = 46
        Panel1.Controls.AddRange(New Control() {lblTitle, lblInfo})
        ' The spectrum panel and the Stop button dock to the right, and Panel1 fills the space
        ' left over.
        Controls.AddRange(New Control() {Panel1, panelSpectrum, btnStop})
        ' Click is wired on the row and each of its parts, so a click anywhere except the Stop
        ' button selects the row.
        For Each c As Control In New Control() {Me, Panel1, lblTitle, lblInfo, panelSpectrum}
            AddHandler c.Click, AddressOf Item_Click
        Next
        ShowInfo()
    End Sub

    Public Property Title As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Public ReadOnly Property hWndSpectrum As IntPtr
        Get
            Return panelSpectrum.Handle
        End Get
    End Property

    Public Property Selected As Boolean
        Get
            Return _selected
        End Get
        Set(ByVal value As Boolean)
            ' Only selecting walks the siblings. Setting False on them skips this loop, so nothing
            ' recurses. Each deselected row raises its own SelectedChanged with False.
            If value Then
                For Each item As Control In _owner.Controls
                    If item IsNot Me AndAlso TypeOf item Is myRecordingItem Then CType(item, myRecordingItem).Selected = False
                Next
            End If
            _selected = value
            Panel1.BackColor = If(value, Color.LightSteelBlue, Color.White)
            ' Raised on every assignment, even when the value does not change.
            RaiseEvent SelectedChanged(Me, value)
        End Set
    End Property

    Public Property RecStatus As RecordingStatus
        Get
            Return _status
        End Get
        Set(ByVal value As RecordingStatus)
            _status = value
            ' Stop is disabled once the status is Completed and enabled again for any other
            ' status.
            btnStop.Enabled = value <> RecordingStatus.Completed
            ShowInfo()
        End Set
    End Property

    Public Property Duration As String
        Get
            Return _duration
        End Get
        Set(ByVal value As String)
            _duration = value
            ShowInfo()
        End Set
    End Property

    Public Property FileSize As String
        Get
            Return _size
        End Get
        Set(ByVal value As String)
            _size = value
            ShowInfo()
        End Set
    End Property

    Private Sub ShowInfo()
        ' For example: "Recording   00:00:00.000   0 Bytes".
        lblInfo.Text = _status.ToString & "   " & _duration & "   " & _size
    End Sub

    Private Sub Item_Click(ByVal sender As Object, ByVal e As EventArgs)
        Selected = True
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnStop.Click
        ' Carries no arguments. A listener knows which row stopped by the handler it attached to
        ' that row.
        RaiseEvent StopRecording()
    End Sub
End Class

''' <summary>
''' One search result: its title and an "Add to download" link that raises AddToDownload.
''' </summary>
Public Class mySearchItem
    Inherits UserControl

    ''' <summary>
    ''' The label fills whatever width the right-docked link leaves, and AutoEllipsis cuts long
    ''' titles short instead of wrapping them.
    ''' </summary>
    Private ReadOnly lblTitle As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft, .AutoEllipsis = True}
    Private WithEvents llAdd As New LinkLabel With {.Dock = DockStyle.Right, .Text = "Add to download", .AutoSize = True}
    Public Property URl As String = ""
    Public Event AddToDownload As EventHandler

    Public Sub New()
        Height = 24
        ' Docking lays out from the last-added control back, so the link takes the right edge
        ' first and the label fills the rest; adding them in the other order lets the label take
        ' the whole width.
        Controls.Add(lblTitle)
        Controls.Add(llAdd)
    End Sub

    Public Property Title As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles llAdd.LinkClicked
        ' The item itself is the sender, so a handler can read its URl and Title to tell which
        ' result was clicked.
        RaiseEvent AddToDownload(Me, e)
    End Sub
End Class

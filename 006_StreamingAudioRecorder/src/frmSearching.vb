''' <summary>
''' Shows a trimmed title in a label; on load it takes the logo icon and sits 300 pixels below and
''' 50 right of the main form's corner.
''' </summary>
Public Class frmSearching
    Private _title As String
    Public Property Title() As String
        Get
            Return lblTitle.Text.Trim
        End Get
        Set(ByVal value As String)
            ' If value is Nothing, Trim throws and the empty Catch leaves the old label text in
            ' place.
            Try
                lblTitle.Text = value.Trim
            Catch ex As Exception

            End Try
        End Set
    End Property
    Private Sub frmSearching_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.logo
        Me.Top = My.Forms.frmMain.Top + 300
        Me.Left = My.Forms.frmMain.Left + 50
    End Sub
End Class

''' <summary>
''' Help > About: the program's name and version and, with ShowReg, its registration state.
''' </summary>
Public Class frmAbout
    Inherits Form

    Friend ReadOnly lblVersion As New Label With {.Location = New Point(20, 20), .AutoSize = True}
    Friend ReadOnly lblReg As New Label With {.Location = New Point(20, 48), .AutoSize = True}
    Friend WithEvents btnOK As New clsButton With {.Title = "OK", .Location = New Point(215, 84), .Size = New Size(75, 24)}
    ''' <summary>
    ''' It is read in the Load handler, so it must be set before the form is shown; set later, it
    ''' has no effect.
    ''' </summary>
    Public Property ShowReg As Boolean = False

    Public Sub New()
        Text = "About"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ClientSize = New Size(310, 122)
        Icon = My.Resources.logo
        Controls.AddRange(New Control() {lblVersion, lblReg, btnOK})
    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        lblVersion.Text = My.Application.Info.ProductName & "  version " & My.Application.Info.Version.ToString
        lblReg.Visible = ShowReg
        ' The label text is filled in even when hidden. The first read of Reg.Registered in a run
        ' asks the licence server, so the dialog may take time to open.
        lblReg.Text = If(Reg.Registered, "Registered", "Unregistered (trial version)")
    End Sub

    Private Sub btnOK_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.myClick
        ' Close is the only action on this form.
        Close()
    End Sub
End Class

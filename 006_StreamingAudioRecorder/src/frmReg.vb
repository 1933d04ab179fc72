''' <summary>
''' Help > Register: the user's e-mail and registration code, checked by Reg.Register.
''' </summary>
Public Class frmReg
    Inherits Form

    Friend ReadOnly txtEmail As New TextBox With {.Location = New Point(120, 20), .Width = 230}
    Friend ReadOnly txtCode As New TextBox With {.Location = New Point(120, 52), .Width = 230}
    Friend ReadOnly lblMessage As New Label With {.Location = New Point(20, 86), .Size = New Size(330, 36)}
    Friend WithEvents btnRegister As New clsButton With {.Title = "Register", .Location = New Point(194, 128), .Size = New Size(75, 24)}
    Friend WithEvents btnClose As New clsButton With {.Title = "Close", .Location = New Point(275, 128), .Size = New Size(75, 24)}

    Public Sub New()
        Text = "Register"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(370, 166)
        Icon = My.Resources.logo
        Controls.AddRange(New Control() {New Label With {.Text = "E-mail:", .Location = New Point(20, 23), .AutoSize = True}, txtEmail,
                                         New Label With {.Text = "Registration code:", .Location = New Point(20, 55), .AutoSize = True}, txtCode,
                                         lblMessage, btnRegister, btnClose})
    End Sub

    Private Sub frmReg_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The status shown on opening comes from Reg.Registered.
        lblMessage.Text = If(Reg.Registered, "This copy is registered.", "This copy is not registered.")
    End Sub

    Private Sub btnRegister_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.myClick
        Dim message As String = ""
        ' The e-mail and code are passed exactly as typed, without trimming. The return value is
        ' not used, and the label shows only the message the call writes into message.
        Reg.Register(txtEmail.Text, txtCode.Text, message)
        lblMessage.Text = message
    End Sub

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.myClick
        ' Closes the dialog. Whatever Register did stays in effect.
        Close()
    End Sub
End Class

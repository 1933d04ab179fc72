''' <summary>
''' Shown while the copy is unregistered: Register opens frmReg, Continue goes on with the trial.
''' </summary>
Public Class frmTrialVersionReminder
    Inherits Form

    Friend WithEvents btnRegister As New clsButton With {.Title = "Register", .Location = New Point(170, 84), .Size = New Size(75, 24)}
    Friend WithEvents btnContinue As New clsButton With {.Title = "Continue", .Location = New Point(251, 84), .Size = New Size(75, 24)}

    Public Sub New()
        Text = "Trial Version"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(346, 122)
        Icon = My.Resources.logo
        Controls.AddRange(New Control() {New Label With {.Text = "This copy of " & My.Application.Info.ProductName & " is not registered." & vbCrLf &
                                                          "Please register to support its development.", .Location = New Point(20, 20), .Size = New Size(306, 50)},
                                         btnRegister, btnContinue})
    End Sub

    Private Sub btnRegister_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnRegister.myClick
        ' Opens the default frmReg instance modally, then checks Reg.Registered again. If
        ' registering succeeded, the reminder closes. Otherwise it stays open so the user can try
        ' again or continue.
        frmReg.ShowDialog()
        If Reg.Registered Then Close()
    End Sub

    Private Sub btnContinue_myClick(ByVal sender As Object, ByVal e As EventArgs) Handles btnContinue.myClick
        ' Closes the reminder and goes on unregistered.
        Close()
    End Sub
End Class

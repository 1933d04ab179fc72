Public Class frmCDBurner
    Inherits Form

    Public Sub New(ByVal files As String())
    End Sub
End Class

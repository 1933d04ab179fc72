Public Class frmConverter
    Inherits Form

    Public Sub New(ByVal files As String())
    End Sub
End Class

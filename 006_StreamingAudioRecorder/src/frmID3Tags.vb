Public Class frmID3Tags
    Inherits Form

    Public Sub New(ByVal path As String)
    End Sub
End Class

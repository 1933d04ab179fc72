Public Class frmEditor
    Inherits Form

    Public Sub New(ByVal path As String)
    End Sub
End Class

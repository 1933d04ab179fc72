Public Class frmCDRipper
    Inherits Form
End Class

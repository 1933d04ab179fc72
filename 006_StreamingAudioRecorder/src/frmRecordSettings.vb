Public Class frmRecordSettings
    Inherits Form
End Class

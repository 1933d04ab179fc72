Public Class frmTrialVersionReminder
    Inherits Form
End Class

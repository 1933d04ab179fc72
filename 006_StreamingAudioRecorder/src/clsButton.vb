''' <summary>
''' The dialogs' push button: Title is its caption, myClick its click.
''' </summary>
Public Class clsButton
    Inherits Button

    Private _title As String = ""
    Public Event myClick(ByVal sender As Object, ByVal e As EventArgs)

    Public Property Title As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
            Text = value
        End Set
    End Property

    ''' <summary>
    ''' When set, the button grows to fit its caption.
    ''' </summary>
    Public Property isAutoSize As Boolean
        Get
            Return AutoSize
        End Get
        Set(ByVal value As Boolean)
            AutoSize = value
        End Set
    End Property

    Protected Overrides Sub OnClick(ByVal e As EventArgs)
        MyBase.OnClick(e)
        RaiseEvent myClick(Me, e)
    End Sub
End Class

' ListView row that also carries a music type, a URL string, a description and a saved background
' color in its own fields beside the inherited Text.
Imports System.Windows.Forms
Imports System.Drawing
Public Class myListItem
    Inherits ListViewItem
    Private _title As String
    Private _type, _url As String
    Private _desc As String
    Private _bgcolor As Color
    Public Property Music_Title() As String
        Get
            ' Derived from the row's Text, not from the value set: Text "song" with type "mp3"
            ' gives "song.mp3".
            Return Me.Text & "." & _type
        End Get
        Set(ByVal value As String)
            Try
                ' The stored title is not read by the getter, so setting it leaves the returned
                ' value unchanged.
                _title = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Held apart from the inherited BackColor, so changing the row's visible color leaves this
    ''' value as it was.
    ''' </summary>
    Public Property BackColor_Org() As Color
        Get
            Return _bgcolor
        End Get
        Set(ByVal value As Color)
            Try
                _bgcolor = value
            Catch ex As Exception
            End Try
        End Set
    End Property

    Public Property Music_Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            Try
                _type = value
            Catch ex As Exception

            End Try
        End Set
    End Property

    Public Property Music_Urls() As String
        Get
            Return _url
        End Get
        Set(ByVal value As String)
            Try
                _url = value
            Catch ex As Exception

            End Try
        End Set
    End Property
    Public Property Music_Desc() As String
        Get
            Return _desc
        End Get
        Set(ByVal value As String)
            Try
                _desc = value
            Catch ex As Exception

            End Try
        End Set
    End Property
End Class

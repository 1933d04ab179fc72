''' <summary>
''' A picture button that shows one image per mouse state.
''' </summary>
Public Class myButton
    Inherits PictureBox

    ''' <summary>
    ''' The images for the normal, hover and pressed states. Image always shows one of them after
    ''' the first mouse event.
    ''' </summary>
    Private _normal, _over, _down As Image

    Public Property MouseNormal_Image As Image
        Get
            Return _normal
        End Get
        Set(ByVal value As Image)
            _normal = value
            ' Setting the normal image also shows it at once. The hover and pressed images are
            ' only stored until the mouse needs them.
            Image = value
        End Set
    End Property

    Public Property MouseOver_Image As Image
        Get
            Return _over
        End Get
        Set(ByVal value As Image)
            _over = value
        End Set
    End Property

    Public Property MouseDown_Image As Image
        Get
            Return _down
        End Get
        Set(ByVal value As Image)
            _down = value
        End Set
    End Property

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        Image = _over
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        Image = _normal
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Image = _down
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Releasing the button shows the normal image even while the pointer is still over the
        ' button. The hover image returns only after the pointer leaves and enters again.
        Image = _normal
    End Sub
End Class

''' <summary>
''' Title-bar control that lets the user drag the Form it is attached to and close it. MouseDown on
''' the control, its label or its top picture records where the cursor sits relative to the form's
''' top-left corner and turns dragging on. MouseMove then keeps the form at that same offset under
''' the cursor while the left or right button is held, and MouseUp turns dragging off. The Form
''' property must be set before any press or close click, because these handlers use it directly.
''' </summary>
Public Class myForm
    Public Event Closing As EventHandler
    ''' <summary>
    ''' Defaults to allowing the close button to work; setting it False makes the close click do
    ''' nothing at all.
    ''' </summary>
    Private _canClose As Boolean = True
    Private _form As Form

    Public Property CanClose() As Boolean
        Get
            Return _canClose
        End Get
        Set(ByVal value As Boolean)
            _canClose = value
        End Set
    End Property
    Public Property Form() As Form
        Get
            Return _form
        End Get
        Set(ByVal value As Form)
            _form = value
        End Set
    End Property
    Public Property Title() As String
        Get
            Return lblTitle.Text.Trim
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property
    Private mouse_offset As Point
    Private ismove As Boolean = False
    Private Sub frmMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp, lblTitle.MouseUp, pic_Top.MouseUp
        ismove = False
    End Sub
    Private Sub frmMain_MouseMove(ByVal Sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove, lblTitle.MouseMove, pic_Top.MouseMove
        Try
            If ismove = True Then
                If e.Button = Windows.Forms.MouseButtons.Left Or e.Button = Windows.Forms.MouseButtons.Right Then
                    ' MousePosition is the cursor in screen coordinates, so subtracting the stored
                    ' offset keeps the grabbed point under the cursor: a cursor at (500,300) with
                    ' offset (20,10) puts the form at (480,290).
                    Dim curScreenPoint As Point = Sender.findform.MousePosition
                    With curScreenPoint
                        .Offset(-Me.mouse_offset.X, -Me.mouse_offset.Y)
                    End With
                    _form.Location = curScreenPoint
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub frmMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, pic_Top.MouseDown, lblTitle.MouseDown
        ' Both points are converted to screen coordinates, so the offset is the same whichever of
        ' the three controls got the press: a press at screen (520,310) on a form at (500,300)
        ' stores (20,10).
        Dim p As Point = CType(sender, Control).PointToScreen(e.Location)
        Dim f As Point = _form.PointToScreen(New Point(0, 0))
        mouse_offset = New Point(p.X - f.X, p.Y - f.Y)
        ismove = True
    End Sub
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        If _canClose Then
            ' Closing is raised before Close, so handlers run while the form is still open.
            RaiseEvent Closing(sender, e)
            _form.Close()
        End If
    End Sub

    ''' <summary>
    ''' The four button handlers swap the image: close3 while pressed, close2 while hovered, close1
    ''' on leave or release.
    ''' </summary>
    Private Sub btnClose_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClose.MouseDown
        btnClose.Image = My.Resources.close3
    End Sub

    Private Sub btnClose_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.MouseEnter
        btnClose.Image = My.Resources.close2
    End Sub

    Private Sub btnClose_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.MouseLeave
        btnClose.Image = My.Resources.close1
    End Sub

    Private Sub btnClose_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnClose.MouseUp
        btnClose.Image = My.Resources.close1
    End Sub
End Class

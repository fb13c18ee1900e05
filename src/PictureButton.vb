''' <summary>
''' A button drawn from pictures: BackgroundImage at rest and PressedImage while it is held down.
''' </summary>
Public Class PictureButton
    Inherits System.Windows.Forms.Control

    ''' <summary>
    ''' Shown only while pressed. When Nothing, BackgroundImage is drawn in both states.
    ''' </summary>
    Public PressedImage As Image
    Private pressed As Boolean

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        pressed = True
        ' Repaints so OnPaint picks the face for the new pressed state.
        Invalidate()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        pressed = False
        Invalidate()
        MyBase.OnMouseUp(e)
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim face As Image = If(pressed AndAlso PressedImage IsNot Nothing, PressedImage, BackgroundImage)
        ' The picture is stretched to fill the client area. With no image, only BackColor shows.
        If face IsNot Nothing Then e.Graphics.DrawImage(face, ClientRectangle)
    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
        ' MyBase is not called, so only OnPaint draws BackgroundImage.
        e.Graphics.Clear(BackColor)
    End Sub
End Class

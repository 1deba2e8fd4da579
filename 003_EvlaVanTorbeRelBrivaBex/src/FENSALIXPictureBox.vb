''' <summary>
''' The picture box of FENSALIXImageField: unlike a plain PictureBox it takes the focus (by Tab or a
''' click) so the field's KeyUp handler can clear the image with Delete.
''' </summary>
Public Class FENSALIXPictureBox
    Inherits PictureBox

    Public Sub New()
        SetStyle(ControlStyles.Selectable, True)
        TabStop = True
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        Me.Focus()
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        If Focused Then ControlPaint.DrawFocusRectangle(pe.Graphics, ClientRectangle)
    End Sub
End Class

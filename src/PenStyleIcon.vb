''' <summary>
''' Shows the icon of the current pen style (My.Resources SolidPen or SprayPen); a click switches
''' the style and raises PenStyleChanged.
''' </summary>
Public Class PenStyleIcon

    Public Event PenStyleChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private mPenStyle As ePenStyle = ePenStyle.Solid

    Public Property PenStyle As ePenStyle
        Get
            Return mPenStyle
        End Get
        Set(value As ePenStyle)
            ' The same style again neither repaints nor raises the event.
            If value = mPenStyle Then Return
            mPenStyle = value
            PictureBox1.Invalidate()
            RaiseEvent PenStyleChanged(Me, New EventArgs)
        End Set
    End Property

    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        If Not Me.Enabled Then Return
        PenStyle = IIf(mPenStyle = ePenStyle.Solid, ePenStyle.Spray, ePenStyle.Solid)
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        Dim bmp As Bitmap = IIf(mPenStyle = ePenStyle.Solid, My.Resources.SolidPen, My.Resources.SprayPen)
        Dim r As Rectangle = PictureBox1.ClientRectangle
        ' The icon is drawn centred at its own size, or shrunk to fit.
        Dim w As Integer = Math.Min(bmp.Width, r.Width)
        Dim h As Integer = Math.Min(bmp.Height, r.Height)
        Dim dest As New Rectangle((r.Width - w) \ 2, (r.Height - h) \ 2, w, h)
        If Me.Enabled Then
            e.Graphics.DrawImage(bmp, dest)
        Else
            ' A grey look while disabled.
            Using small As New Bitmap(bmp, w, h)
                ControlPaint.DrawImageDisabled(e.Graphics, small, dest.X, dest.Y, Me.BackColor)
            End Using
        End If
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        PictureBox1.Invalidate()
    End Sub

End Class

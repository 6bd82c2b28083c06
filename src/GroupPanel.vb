''' <summary>
''' A frame with a caption at its top left, drawn like a GroupBox in ForeColor. It holds no
''' controls: the controls that appear inside it are its siblings, above it in z-order.
''' </summary>
Public Class GroupPanel

    Private mTitle As String = ""

    Public Property Title As String
        Get
            Return mTitle
        End Get
        Set(value As String)
            mTitle = value
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim ts As Size = TextRenderer.MeasureText(g, If(mTitle = "", " ", mTitle), Me.Font)
        Dim top As Integer = ts.Height \ 2
        Using p As New Pen(Me.ForeColor)
            Dim r As New Rectangle(0, top, Me.ClientSize.Width - 1, Me.ClientSize.Height - top - 1)
            If mTitle = "" Then
                g.DrawRectangle(p, r)
            Else
                ' The top edge is broken where the title sits.
                Dim tx As Integer = 8
                g.DrawLine(p, r.Left, r.Top, tx - 2, r.Top)
                g.DrawLine(p, Math.Min(tx + ts.Width + 2, r.Right), r.Top, r.Right, r.Top)
                g.DrawLine(p, r.Left, r.Top, r.Left, r.Bottom)
                g.DrawLine(p, r.Right, r.Top, r.Right, r.Bottom)
                g.DrawLine(p, r.Left, r.Bottom, r.Right, r.Bottom)
                TextRenderer.DrawText(g, mTitle, Me.Font, New Point(tx, 0), Me.ForeColor)
            End If
        End Using
    End Sub

    Private Sub GroupPanel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub

End Class

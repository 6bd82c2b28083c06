Public Class frmSectionChart
    ' 断面ウインドウ: MainForm shows it from the View menu and calls Disp on every mouse move over
    ' a panel. It plots the pixel values of the row through the cursor, HalfWidth pixels to each
    ' side.
    Private Const HalfWidth As Integer = 100

    ' Samples (channel, column) of the row last passed to Disp, from column StartX; Nothing when
    ' there is no image or the row lies outside it.
    Friend RowValues As Single(,)
    Friend StartX As Integer
    Private CursorX As Integer

    ''' <summary>
    ''' Samples the row y of tiff around x (clipped to the image) and redraws. An empty image or a
    ''' row outside it clears the chart.
    ''' </summary>
    Public Sub Disp(x As Integer, y As Integer, tiff As cTiff)
        RowValues = Nothing
        lblPosition.Text = $"X:{x}, Y:{y}"
        CursorX = x
        If tiff IsNot Nothing AndAlso Not tiff.IsEmpty AndAlso y >= 0 AndAlso y < tiff.Height Then
            Dim sx As Integer = Math.Max(0, x - HalfWidth)
            Dim ex As Integer = Math.Min(tiff.Width - 1, x + HalfWidth)
            If ex >= sx Then
                Dim spp As Integer = tiff.SamplesPerPixel
                Dim v(spp - 1, ex - sx) As Single
                For i As Integer = sx To ex
                    For c As Integer = 0 To spp - 1
                        v(c, i - sx) = tiff.ImgBuf((y * tiff.Width + i) * spp + c)
                    Next
                Next
                StartX = sx
                RowValues = v
            End If
        End If
        picChart.Invalidate()
    End Sub

    ''' <summary>
    ''' One line per channel, scaled from the samples' minimum to their maximum, with the cursor's
    ''' column marked.
    ''' </summary>
    Private Sub picChart_Paint(sender As Object, e As PaintEventArgs) Handles picChart.Paint
        e.Graphics.Clear(Color.Black)
        If RowValues Is Nothing Then Return
        Dim spp As Integer = RowValues.GetLength(0)
        Dim n As Integer = RowValues.GetLength(1)
        Dim vmin As Single = Single.MaxValue
        Dim vmax As Single = Single.MinValue
        For Each v As Single In RowValues
            vmin = Math.Min(vmin, v)
            vmax = Math.Max(vmax, v)
        Next
        If vmax <= vmin Then vmax = vmin + 1
        Dim w As Integer = picChart.ClientSize.Width - 1
        Dim h As Integer = picChart.ClientSize.Height - 1
        Dim stepX As Double = w / Math.Max(1, 2 * HalfWidth)
        Dim mx As Single = CSng((CursorX - StartX) * stepX)
        e.Graphics.DrawLine(Pens.DimGray, mx, 0, mx, h)
        Dim chPens() As Pen = If(spp = 1, {Pens.White}, {Pens.Red, Pens.Lime, Pens.DodgerBlue})
        For c As Integer = 0 To spp - 1
            If n < 2 Then Exit For
            Dim pts(n - 1) As PointF
            For i As Integer = 0 To n - 1
                pts(i) = New PointF(CSng(i * stepX), h - (RowValues(c, i) - vmin) * h / (vmax - vmin))
            Next
            e.Graphics.DrawLines(chPens(c), pts)
        Next
        e.Graphics.DrawString($"{vmax:0}", Me.Font, Brushes.Gray, 2, 2)
        e.Graphics.DrawString($"{vmin:0}", Me.Font, Brushes.Gray, 2, h - Me.Font.Height)
    End Sub

    Private Sub picChart_SizeChanged(sender As Object, e As EventArgs) Handles picChart.SizeChanged
        picChart.Invalidate()
    End Sub

    ''' <summary>
    ''' MainForm keeps this instance and shows it again, so a user close only hides it.
    ''' </summary>
    Private Sub frmSectionChart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class

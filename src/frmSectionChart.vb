Public Class frmSectionChart
    ' 断面ウインドウ: MainForm shows it from the View menu and calls Disp on every mouse move.
    Public RefTiff As cTiff = Nothing

    Private Sub btnSokutei_Click(sender As Object, e As EventArgs) Handles btnSokutei.Click
        If RefTiff Is Nothing Then
            MsgBox("参照画像が未設定")
            Return
        End If
        txtResult.Clear()
        Dim ypos = Me.YPos
        ' Both ends are inclusive, so X 500 and length 100 give columns 450 to 550, which is 101
        ' values; columns outside the image are left out.
        For x = Math.Max(0, StartX) To Math.Min(RefTiff.Width - 1, EndX)
            If cgkApplyBaseLevel.Checked = True Then
                txtResult.AppendText($"{RefTiff.Img(x, ypos)}" & vbCrLf)
            Else
                ' Index of the pixel's first sample; for example width 1000, row 10, column 5 and
                ' three samples per pixel give 30015.
                Dim adr = (RefTiff.Width * ypos + x) * RefTiff.SamplesPerPixel
                txtResult.AppendText($"{RefTiff.ImgBuf(adr)}" & vbCrLf)
            End If
        Next


    End Sub
    ''' <summary>
    ''' Measures the row through (x, y) of tiff, centred at x, and redraws the chart. An empty
    ''' image or a row outside it clears the result.
    ''' </summary>
    Public Sub Disp(x As Integer, y As Integer, tiff As cTiff)
        txtXPos.Text = x.ToString
        txtYPos.Text = y.ToString
        If tiff Is Nothing OrElse tiff.IsEmpty OrElse y < 0 OrElse y >= tiff.Height Then
            RefTiff = Nothing
            txtResult.Clear()
        Else
            RefTiff = tiff
            btnSokutei_Click(Me, EventArgs.Empty)
        End If
        picChart.Invalidate()
    End Sub

    ''' <summary>
    ''' Plots every channel of the measured row, with the same base-level choice as the list,
    ''' scaled from the row's minimum to its maximum.
    ''' </summary>
    Private Sub picChart_Paint(sender As Object, e As PaintEventArgs) Handles picChart.Paint
        e.Graphics.Clear(Color.Black)
        If RefTiff Is Nothing OrElse YPos < 0 OrElse YPos >= RefTiff.Height Then Return
        Dim sx As Integer = Math.Max(0, StartX)
        Dim ex As Integer = Math.Min(RefTiff.Width - 1, EndX)
        If ex <= sx Then Return
        Dim spp As Integer = RefTiff.SamplesPerPixel
        Dim v(spp - 1, ex - sx) As Single
        Dim vmin As Single = Single.MaxValue
        Dim vmax As Single = Single.MinValue
        For x As Integer = sx To ex
            For c As Integer = 0 To spp - 1
                If cgkApplyBaseLevel.Checked Then
                    v(c, x - sx) = RefTiff.Img(x, YPos, c)
                Else
                    v(c, x - sx) = RefTiff.ImgBuf((RefTiff.Width * YPos + x) * spp + c)
                End If
                vmin = Math.Min(vmin, v(c, x - sx))
                vmax = Math.Max(vmax, v(c, x - sx))
            Next
        Next
        If vmax <= vmin Then vmax = vmin + 1
        Dim w As Integer = picChart.ClientSize.Width - 1
        Dim h As Integer = picChart.ClientSize.Height - 1
        Dim chPens() As Pen = If(spp = 1, {Pens.White}, {Pens.Red, Pens.Lime, Pens.DodgerBlue})
        For c As Integer = 0 To spp - 1
            Dim pts(ex - sx) As PointF
            For i As Integer = 0 To ex - sx
                pts(i) = New PointF(i * w / (ex - sx), h - (v(c, i) - vmin) * h / (vmax - vmin))
            Next
            e.Graphics.DrawLines(chPens(c), pts)
        Next
        e.Graphics.DrawString($"{vmax:0}", Me.Font, Brushes.Gray, 2, 2)
        e.Graphics.DrawString($"{vmin:0}", Me.Font, Brushes.Gray, 2, h - Me.Font.Height)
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

    Private Sub cgkApplyBaseLevel_CheckedChanged(sender As Object, e As EventArgs) Handles cgkApplyBaseLevel.CheckedChanged
        picChart.Invalidate()
    End Sub

    Public ReadOnly Property Len As Integer
        Get
            If IsNumeric(txtLen.Text) Then
                Return Integer.Parse(txtLen.Text)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property StartX As Integer
        Get
            If IsNumeric(txtXPos.Text) Then
                ' Integer division halves the length, so a length of 101 covers the same span as
                ' 100.
                Dim Sx As Integer = Integer.Parse(txtXPos.Text) - Me.Len \ 2
                Return Sx
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property EndX As Integer
        Get
            If IsNumeric(txtXPos.Text) Then
                Dim Ex As Integer = Integer.Parse(txtXPos.Text) + Me.Len \ 2
                Return Ex
            Else
                Return 0
            End If
        End Get
    End Property
    Public ReadOnly Property YPos As Integer
        Get
            If IsNumeric(txtYPos.Text) Then
                Return Integer.Parse(txtYPos.Text)
            Else
                Return 0
            End If
        End Get
    End Property

End Class

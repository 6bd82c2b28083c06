''' <summary>
''' Builds a quality-check chart from a cTiff by cutting a DivCount by DivCount grid of square
''' panels, spread evenly across the source, and copying them into a new square image with
''' BorderWidth gaps between them. If a caption is entered, it is rendered with the dialog's font
''' and color into a strip appended below the grid. GenerateQualityChartImage reads the live control
''' values, which LoadSettings fills from My.Settings when the form loads, and SaveSettings writes
''' them back both when generating and when closing. When the clipboard option is checked, the mean
''' sample value of each panel is also copied as a tab-separated table.
''' </summary>
Public Class dlgQualityChart
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Unparsable text falls back to 3, and typed values below 3 are raised to 3, so DivCount - 1
    ''' is never zero in the panel-spacing division of GenerateQualityChartImage.
    ''' </summary>
    Public Property DivCount As Integer
        Get
            Try
                Dim v As Integer = Integer.Parse(txtDiv.Text)
                If (v < 3) Then
                    v = 3
                End If
                Return v
            Catch ex As Exception
                Return 3
            End Try
        End Get
        Set(value As Integer)
            txtDiv.Text = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Non-numeric text gives 256, but a typed value below 1 becomes 1.
    ''' </summary>
    Public Property PanelSize As Integer
        Get
            Try
                Dim v As Integer = Integer.Parse(txtPanelSize.Text)
                If (v < 1) Then
                    v = 1
                End If
                Return v
            Catch ex As Exception
                Return 256
            End Try
        End Get
        Set(value As Integer)
            txtPanelSize.Text = value.ToString
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other two, this value is not clamped, so any parsed integer, negative included,
    ''' is used as typed; only unparsable text falls back to 4.
    ''' </summary>
    Public Property BorderWidth As Integer
        Get
            Try
                Return Integer.Parse(txtBorderWidth.Text)
            Catch ex As Exception
                Return 4
            End Try
        End Get
        Set(value As Integer)
            txtBorderWidth.Text = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Measures a sample string on a scratch bitmap, and only its height is used, to size the
    ''' caption strip.
    ''' </summary>
    Private Function CaptionHeight() As Single
        Dim bm = New Bitmap(1024, 1024)
        Dim g = Graphics.FromImage(bm)
        Dim fnt As New Font(FontDialog1.Font.Name, FontDialog1.Font.Size, FontDialog1.Font.Style)
        Dim sz = g.MeasureString("ABC", fnt, bm.Width)
        fnt.Dispose()
        g.Dispose()
        bm.Dispose()
        Return sz.Height
    End Function

    Public Function GenerateQualityChartImage(baseTiff As cTiff) As cTiff
        ' Persisting first means the saved settings always match the chart being produced.
        SaveSettings()

        Dim sz = Me.PanelSize
        ' Caps the panel so DivCount panels fit along each side; for example, a 1000-pixel-wide
        ' source with DivCount 3 allows at most 333.
        If (sz > (baseTiff.Width \ Me.DivCount)) Then
            sz = baseTiff.Width \ Me.DivCount
        End If
        If (sz > (baseTiff.Height \ Me.DivCount)) Then
            sz = baseTiff.Height \ Me.DivCount
        End If

        ' Example: sz 256, DivCount 3 and border 4 give 256*3 + 4*2 = 776 pixels; the grid is
        ' square.
        Dim BaseWidth = sz * Me.DivCount + Me.BorderWidth * (Me.DivCount - 1)
        Dim BaseHeight = BaseWidth
        Dim CaptionBufHeight = 0
        If (txtCaption.Text.Trim <> "") Then
            ' The result goes into an Integer, so the 20% padded height is rounded to whole
            ' pixels.
            CaptionBufHeight = CaptionHeight() * 1.2
        End If

        Dim baseCopy = New cTiff(BaseWidth, BaseHeight + CaptionBufHeight, baseTiff.BitsPerSample, baseTiff.SamplesPerPixel, True)
        Dim AvgVals(Me.DivCount - 1, Me.DivCount - 1) As Double

        Dim ToClipboard As Boolean
        ToClipboard = chkAvgToClipboard.Checked

        For py = 0 To Me.DivCount - 1
            For px = 0 To Me.DivCount - 1
                ' Panel origins run from 0 to Width - sz in equal steps, so the edge panels touch
                ' the image edges; with Width 1000, sz 256 and DivCount 3, x is 0, 372 and 744.
                Dim ix = px * (baseTiff.Width - sz) \ (Me.DivCount - 1)
                Dim iy = py * (baseTiff.Height - sz) \ (Me.DivCount - 1)
                Dim srcTopLeft = New Point(ix, iy)
                Dim dstTopLeft = New Point(px * (sz + Me.BorderWidth), py * (sz + Me.BorderWidth))
                For y = 0 To sz - 1
                    Dim sy = srcTopLeft.Y + y
                    Dim dy = dstTopLeft.Y + y
                    For x = 0 To sz - 1
                        Dim sx = srcTopLeft.X + x
                        Dim dx = dstTopLeft.X + x
                        For n = 0 To baseTiff.SamplesPerPixel - 1
                            Dim V As Single
                            ' Samples are interleaved and row-major, at index (y*Width +
                            ' x)*SamplesPerPixel + n, in both buffers.
                            V = baseTiff.ImgBuf((sy * baseTiff.Width + sx) * baseTiff.SamplesPerPixel + n)
                            baseCopy.ImgBuf((dy * baseCopy.Width + dx) * baseCopy.SamplesPerPixel + n) = V
                            If (ToClipboard) Then
                                AvgVals(px, py) += V
                            End If
                        Next
                    Next
                Next
                If (ToClipboard) Then
                    ' The mean covers every sample of every channel in the panel together.
                    AvgVals(px, py) /= (sz * sz * baseTiff.SamplesPerPixel)
                End If
            Next
        Next

        If (ToClipboard) Then
            Dim s As String = ""
            For cy = 0 To Me.DivCount - 1
                For cx = 0 To Me.DivCount - 1
                    ' Rows follow py and columns follow px; CInt rounds each mean, and D5 pads it
                    ' to at least five digits without cutting longer values.
                    s = s & String.Format("{0:D5}", CInt(AvgVals(cx, cy)))
                    If (cx < Me.DivCount - 1) Then
                        s = s & vbTab
                    End If
                Next
                s = s & vbCrLf
            Next
            Clipboard.SetText(s)
        End If

        If (CaptionBufHeight > 0) Then
            Dim bm = New Bitmap(BaseWidth, CaptionBufHeight)
            Dim g = Graphics.FromImage(bm)
            Dim fnt As New Font(FontDialog1.Font.Name, FontDialog1.Font.Size, FontDialog1.Font.Style)
            Dim br As New SolidBrush(Color.FromArgb(255, FontDialog1.Color))
            ' The text starts 4 pixels from the left and CaptionBufHeight \ 12 from the top; the
            ' brush color is forced fully opaque by alpha 255.
            g.DrawString(txtCaption.Text, fnt, br, 4.0F, CaptionBufHeight \ 12, StringFormat.GenericTypographic)
            br.Dispose()


            For y = 0 To bm.Height - 1
                For x = 0 To bm.Width - 1
                    Dim c = bm.GetPixel(x, y)
                    ' The caption pixels fill the rows below the grid, starting at BaseHeight.
                    baseCopy.SetPixel(x, y + BaseHeight, c)
                Next
            Next
            fnt.Dispose()
            g.Dispose()
            bm.Dispose()
        End If

        baseCopy.RefreshBmpBuf()

        Return baseCopy
    End Function

    Private Sub SaveSettings()
        My.Settings.QC_DivCount = Me.DivCount
        My.Settings.QC_PanelSize = Me.PanelSize
        My.Settings.QC_BorderSize = Me.BorderWidth
        My.Settings.QC_Caption = txtCaption.Text.Trim()
        My.Settings.QC_FontName = FontDialog1.Font.Name
        My.Settings.QC_FontSize = FontDialog1.Font.Size
        My.Settings.QC_FontStyle = FontDialog1.Font.Style
        My.Settings.QC_FontColor = FontDialog1.Color.ToArgb()
        My.Settings.Save()
    End Sub
    Private Sub LoadSettings()
        Me.DivCount = My.Settings.QC_DivCount
        Me.PanelSize = My.Settings.QC_PanelSize
        Me.BorderWidth = My.Settings.QC_BorderSize
        txtCaption.Text = My.Settings.QC_Caption
        ' The style was stored as an integer and is cast back to FontStyle to rebuild the font.
        FontDialog1.Font = New Font(My.Settings.QC_FontName, My.Settings.QC_FontSize, CType(My.Settings.QC_FontStyle, FontStyle))
        FontDialog1.Color = Color.FromArgb(My.Settings.QC_FontColor)

        ' The clipboard option is shown only when SerealClass.IsAdmin() returns true.
        chkAvgToClipboard.Visible = SerealClass.IsAdmin()
    End Sub

    Private Sub dlgQualityChart_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        ' The font is disposed only after SaveSettings has copied its name, size and style.
        FontDialog1.Font.Dispose()
    End Sub

    Private Sub dlgQualityChart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        ' Color selection is enabled so the caption color can be picked; the dialog's result is
        ' ignored, because Font and Color are read from FontDialog1 later.
        FontDialog1.ShowColor = True
        FontDialog1.ShowDialog()
    End Sub

End Class

Public Class dlgAddCaption
    ' Margin in pixels between the image edge and the caption box.
    Private Const CaptionMargin As Integer = 8

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnFont_Click(sender As Object, e As EventArgs) Handles btnFont.Click
        FontDialog1.ShowColor = True
        FontDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' The box that the caption takes in an image of baseTiff's size: the measured text placed in
    ''' the corner chosen in cboPosition (0 top left, 1 top right, 2 bottom left, 3 bottom right),
    ''' CaptionMargin pixels from the edges and clipped to the image.
    ''' </summary>
    Friend Function CaptionRectangle(baseTiff As cTiff) As Rectangle
        Return Rectangle.Intersect(UnclippedCaptionRectangle(baseTiff), New Rectangle(0, 0, baseTiff.Width, baseTiff.Height))
    End Function

    Private Function UnclippedCaptionRectangle(baseTiff As cTiff) As Rectangle
        If txtCaption.Text = "" Then Return Rectangle.Empty
        Dim sz As Size
        Using bm As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bm)
            sz = Size.Ceiling(g.MeasureString(txtCaption.Text, FontDialog1.Font))
        End Using
        Dim x As Integer = CaptionMargin
        Dim y As Integer = CaptionMargin
        If cboPosition.SelectedIndex = 1 Or cboPosition.SelectedIndex = 3 Then x = baseTiff.Width - CaptionMargin - sz.Width
        If cboPosition.SelectedIndex >= 2 Then y = baseTiff.Height - CaptionMargin - sz.Height
        Return New Rectangle(x, y, sz.Width, sz.Height)
    End Function

    ''' <summary>
    ''' Returns a copy of baseTiff with the caption drawn in the font colour; baseTiff is left as it
    ''' was. The text is drawn anti-aliased on a transparent scratch bitmap and blended into the
    ''' copy by its alpha, on the 0..65535 scale; a mono image takes the colour's luminance.
    ''' </summary>
    Public Function CreateCaptionTiff(baseTiff As cTiff) As cTiff
        SaveSettings()
        Dim dst As cTiff = baseTiff.Clone(False)
        Dim rect As Rectangle = CaptionRectangle(baseTiff)
        If rect.Width <= 0 Or rect.Height <= 0 Then Return dst

        Dim col As Color = FontDialog1.Color
        Dim spp As Integer = dst.SamplesPerPixel
        Dim colVal() As Single
        If spp = 3 Then
            colVal = {col.R * 257.0F, col.G * 257.0F, col.B * 257.0F}
        Else
            colVal = {(col.R * 0.299F + col.G * 0.587F + col.B * 0.114F) * 257.0F}
        End If

        Using bm As New Bitmap(rect.Width, rect.Height, Imaging.PixelFormat.Format32bppArgb)
            Using g As Graphics = Graphics.FromImage(bm), br As New SolidBrush(Color.FromArgb(255, col))
                g.Clear(Color.Transparent)
                g.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias
                ' The text starts at the unclipped box's corner, which lies before the bitmap's
                ' origin when the box was clipped at the left or top edge.
                Dim full As Rectangle = UnclippedCaptionRectangle(baseTiff)
                g.DrawString(txtCaption.Text, FontDialog1.Font, br, full.X - rect.X, full.Y - rect.Y)
            End Using
            For y As Integer = 0 To rect.Height - 1
                For x As Integer = 0 To rect.Width - 1
                    Dim a As Single = bm.GetPixel(x, y).A / 255.0F
                    If a = 0 Then Continue For
                    Dim adr As Integer = ((rect.Y + y) * dst.Width + rect.X + x) * spp
                    For c As Integer = 0 To spp - 1
                        dst.ImgBuf(adr + c) = a * colVal(c) + (1 - a) * dst.ImgBuf(adr + c)
                    Next
                Next
            Next
        End Using
        dst.ClearBitmap()
        dst.ClearBmpBuf()
        Return dst
    End Function

    ''' <summary>
    ''' My.Settings.CaptionData holds font name, size, style, colour (ARGB), corner and text,
    ''' separated by tabs; the text comes last, so it may hold tabs and line breaks itself.
    ''' </summary>
    Private Sub SaveSettings()
        Dim f As Font = FontDialog1.Font
        My.Settings.CaptionData = String.Join(vbTab, f.Name, f.Size.ToString(Globalization.CultureInfo.InvariantCulture),
                                              CInt(f.Style).ToString, FontDialog1.Color.ToArgb.ToString,
                                              cboPosition.SelectedIndex.ToString, txtCaption.Text)
        My.Settings.Save()
    End Sub

    Private Sub LoadSettings()
        cboPosition.SelectedIndex = 3
        Dim w() As String = My.Settings.CaptionData.Split(New Char() {vbTab(0)}, 6)
        If w.Length < 6 Then Return
        Try
            FontDialog1.Font = New Font(w(0), Single.Parse(w(1), Globalization.CultureInfo.InvariantCulture), CType(Integer.Parse(w(2)), FontStyle))
            FontDialog1.Color = Color.FromArgb(Integer.Parse(w(3)))
            cboPosition.SelectedIndex = Integer.Parse(w(4))
        Catch ex As Exception
            ' A damaged setting keeps the defaults.
        End Try
        txtCaption.Text = w(5)
    End Sub

    Private Sub dlgAddCaption_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSettings()
    End Sub

    Private Sub dlgAddCaption_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
    End Sub
End Class

Public Class frmFitToReferenceTone
    ' 参考画像にトーンを合わせる: maps each channel of the current image linearly so that its
    ' 1% and 5% clip points (cTiffStat RangeMin/RangeMax) land on the reference image's, and puts
    ' the result into the chosen panel of MainForm, as frmImageStack.ApplyMainForm does.
    Private SrcThumb As cTiff
    Private PreviewTiff As cTiff

    Private Sub frmFitToReferenceTone_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SrcThumb = Nothing
        PreviewTiff = Nothing
        cboTarget.SelectedIndex = Math.Max(0, Math.Min(2, MainForm.CurIndex))
        Dim src As cTiff = CurrentTiff()
        If src IsNot Nothing Then SrcThumb = Thumbnail(src)
        ' Choosing the reference builds the preview.
        cboReference.SelectedIndex = 0
    End Sub

    Private Shared Function CurrentTiff() As cTiff
        Dim pp As PanelPicture = MainForm.CurPanelPicture
        If pp Is Nothing OrElse pp.IsEmpty Then Return Nothing
        Return pp.Tiff
    End Function

    Private Shared Function Thumbnail(t As cTiff) As cTiff
        Dim r As Double = Math.Min(1.0, 400 / Math.Max(t.Width, t.Height))
        Return t.CloneAsStretchHQ(New Size(Math.Max(1, CInt(t.Width * r)), Math.Max(1, CInt(t.Height * r))), False)
    End Function

    ''' <summary>
    ''' The reference chosen in cboReference: one of MainForm's three panels, or the file named
    ''' in txtReferenceFile. Nothing when that is empty or cannot be read.
    ''' </summary>
    Private Function ReferenceTiff() As cTiff
        Dim t As cTiff
        Select Case cboReference.SelectedIndex
            Case 0
                t = If(MainForm.PanelPicture1.IsEmpty, Nothing, MainForm.PanelPicture1.Tiff)
            Case 1
                t = If(MainForm.PanelPicture2.IsEmpty, Nothing, MainForm.PanelPicture2.Tiff)
            Case 2
                t = If(MainForm.PanelPicture3.IsEmpty, Nothing, MainForm.PanelPicture3.Tiff)
            Case Else
                If Not File.Exists(txtReferenceFile.Text) Then Return Nothing
                t = New cTiff(txtReferenceFile.Text, False, False)
        End Select
        If t Is Nothing OrElse t.IsEmpty Then Return Nothing
        Return t
    End Function

    ''' <summary>
    ''' A copy of src whose channels are mapped linearly, RangeMin to the reference's RangeMin and
    ''' RangeMax to its RangeMax (a mono side uses the mean of the other side's channels), clamped
    ''' to 0..65535, and which takes the reference's stretch for display.
    ''' </summary>
    Friend Shared Function FitTone(src As cTiff, ref As cTiff) As cTiff
        Dim ss As New cTiffStat(src)
        ss.Refresh()
        Dim rs As New cTiffStat(ref)
        rs.Refresh()
        Dim dst As cTiff = src.Clone(False)
        Dim spp As Integer = dst.SamplesPerPixel
        For c As Integer = 0 To spp - 1
            Dim sMin As Double = ChannelValue(ss.RangeMin, c, src.SamplesPerPixel, spp)
            Dim sMax As Double = ChannelValue(ss.RangeMax, c, src.SamplesPerPixel, spp)
            Dim rMin As Double = ChannelValue(rs.RangeMin, c, ref.SamplesPerPixel, spp)
            Dim rMax As Double = ChannelValue(rs.RangeMax, c, ref.SamplesPerPixel, spp)
            If sMax <= sMin Then Continue For
            Dim k As Double = (rMax - rMin) / (sMax - sMin)
            For i As Integer = c To dst.ImgBuf.Length - 1 Step spp
                dst.ImgBuf(i) = CSng(Math.Max(0, Math.Min(65535, rMin + (dst.ImgBuf(i) - sMin) * k)))
            Next
        Next
        ref.CopyStretchParameter(dst)
        dst.ClearBitmap()
        dst.ClearBmpBuf()
        Return dst
    End Function

    Private Shared Function ChannelValue(v() As Double, c As Integer, ownSpp As Integer, dstSpp As Integer) As Double
        If ownSpp = dstSpp Then Return v(c)
        If ownSpp = 1 Then Return v(0)
        Return (v(0) + v(1) + v(2)) / 3
    End Function

    Private Sub RefreshPreview()
        PreviewTiff = Nothing
        Dim ref As cTiff = ReferenceTiff()
        If SrcThumb IsNot Nothing AndAlso ref IsNot Nothing Then PreviewTiff = FitTone(SrcThumb, Thumbnail(ref))
        PictureBox1.Invalidate()
    End Sub

    Private Sub cboReference_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboReference.SelectedIndexChanged
        txtReferenceFile.Enabled = (cboReference.SelectedIndex = 3)
        btnBrowse.Enabled = txtReferenceFile.Enabled
        RefreshPreview()
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Return
        txtReferenceFile.Text = OpenFileDialog1.FileName
        RefreshPreview()
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        If PreviewTiff Is Nothing Then Return
        Dim r As Double = Math.Min(PictureBox1.Width / PreviewTiff.Width, PictureBox1.Height / PreviewTiff.Height)
        Dim w As Integer = CInt(PreviewTiff.Width * r)
        Dim h As Integer = CInt(PreviewTiff.Height * r)
        e.Graphics.DrawImage(PreviewTiff.GetBitmap(False), (PictureBox1.Width - w) \ 2, (PictureBox1.Height - h) \ 2, w, h)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim src As cTiff = CurrentTiff()
        Dim ref As cTiff = ReferenceTiff()
        If src Is Nothing OrElse ref Is Nothing Then
            MsgBox("画像または参考画像がありません")
            Return
        End If
        Cursor = Cursors.WaitCursor
        Dim result As cTiff = FitTone(src, ref)
        result.RefreshBitmap(True, False)
        Select Case cboTarget.SelectedIndex
            Case 0
                MainForm.PanelPicture1.Tiff = result
            Case 1
                MainForm.PanelPicture2.Tiff = result
            Case Else
                MainForm.PanelPicture3.Tiff = result
        End Select
        MainForm.CurIndex = cboTarget.SelectedIndex
        Cursor = Cursors.Default
        Me.DialogResult = DialogResult.OK
    End Sub
End Class

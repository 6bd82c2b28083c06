''' <summary>
''' Previews flat-field correction on reduced copies of a source image and a flat image, and lets
''' the user tune it before accepting. Init must run first: it builds thumbnails no larger than 800
''' pixels on the long side, clones the source thumbnail as the output, runs Flat.ExecuteCorrection
''' and triggers a repaint. Each slider, radio button or checkbox change writes its value into Flat
''' and usually into My.Settings, reruns the correction and invalidates the picture box. The Paint
''' handler rebuilds the output bitmap on every draw. The two OK buttons differ only in the
''' ApplyLevelMode value the caller reads afterwards.
''' </summary>
Public Class frmFlat
    Public Flat As New FlatClass

    Private sourceTiff As cTiff
    Private shadingTiff As cTiff
    Private WithEvents dstTiff As cTiff

    ''' <summary>
    ''' True only when the form closes through btnOK_ApplyLevel, and false through btnOK.
    ''' </summary>
    Public ApplyLevelMode As Boolean = False

    Private Sub frmFlat_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the normal-state geometry is saved, so a maximized or minimized size never becomes
        ' the restore size.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmFlatWindowSize = Me.Size
            My.Settings.frmFlatWindowPos = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmFlat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' On first run the stored size is empty, so the designer layout is kept.
        If My.Settings.frmFlatWindowSize.IsEmpty = False Then
            Me.Size = My.Settings.frmFlatWindowSize
            Me.Location = My.Settings.frmFlatWindowPos
        End If

        Histogram1.TargetPlane = eRGB.Luminance

        ' Setting Checked here can raise the CheckedChanged handlers, which copy the mode or flag
        ' into Flat.
        Me.radByDivision.Checked = (My.Settings.FlatMode = eFlatCorrectionMode.Division)
        Me.radBySubstruction.Checked = (My.Settings.FlatMode = eFlatCorrectionMode.Substruction)
        Me.chkKeepLuminance.Checked = My.Settings.KeepLuminance

        Me.sliBiasLevel.Value = My.Settings.BiasLevel

    End Sub

    Private ReadOnly Property GetWorkTiffRectangle As Rectangle
        Get
            ' Returns an empty rectangle when no source is loaded.
            If sourceTiff Is Nothing = True Then Return Nothing
            ' Fits the long side to 800 with integer division. A 4000x3000 source gives 800x600. A
            ' 3000x4000 source first gives 800x1066, and because its height exceeds its width it
            ' becomes 600x800.
            Dim rec As New Rectangle(0, 0, 800, sourceTiff.Height * 800 \ sourceTiff.Width)
            If rec.Height > rec.Width Then
                rec = New Rectangle(0, 0, sourceTiff.Width * 800 \ sourceTiff.Height, 800)
            End If
            Return rec
        End Get
    End Property

    Private ReadOnly Property GetDispRectangle As Rectangle
        Get
            If sourceTiff Is Nothing Then Return Nothing
            ' Fits the image into the picture box while keeping its aspect. A 4000x3000 image in a
            ' 600x400 box gives 600x450, which is too tall, so the result is 533x400.
            Dim rec As New Rectangle(0, 0, PictureBox1.Width, sourceTiff.Height * PictureBox1.Width \ sourceTiff.Width)
            If rec.Height > PictureBox1.Height Then
                rec = New Rectangle(0, 0, sourceTiff.Width * PictureBox1.Height \ sourceTiff.Height, PictureBox1.Height)
            End If
            Return rec
        End Get
    End Property

    Public Sub Init(ByVal SrcTiff As cTiff, ByVal flatTiff As cTiff)

        sourceTiff = SrcTiff
        shadingTiff = flatTiff

        ' If the stored value differs, the ValueChanged handler copies it into Flat.Bias.
        sliBiasLevel.Value = My.Settings.BiasLevel

        '**** 作業用サムネイル作成 *************************************************
        Dim rec As Rectangle = GetWorkTiffRectangle
        Flat.SrcTiff = MakeThumbnail(sourceTiff, rec.Width, rec.Height)
        Flat.FlatTiff = MakeThumbnail(shadingTiff, rec.Width, rec.Height)
        Flat.DstTiff = Flat.SrcTiff.Clone(False)
        ' Assigning through the WithEvents field connects dstTiff_LevelChanged to the new output
        ' image.
        dstTiff = Me.Flat.DstTiff

        Histogram1.Tiff = Flat.DstTiff
        ' A single-sample image keeps only the first adjust slider, whose label is padded so the
        ' channel letter disappears.
        If Flat.SrcTiff.SamplesPerPixel = 1 Then
            lblR.Text = "　 弱"  'R  弱のRを消すためにスペースを挿入
            lblG.Visible = False
            lblG2.Visible = False
            sliAdjustLevelG.Visible = False
            lblB.Visible = False
            lblB2.Visible = False
            sliAdjustLevelB.Visible = False
        End If

        Flat.ExecuteCorrection()        '補正実行
        RedrawDistTiff()
    End Sub

    Private Function MakeThumbnail(ByVal BaseTiff As cTiff, ByVal TargetWidth As Integer, ByVal TargetHeight As Integer) As cTiff
        Dim th As cTiff = BaseTiff.CloneAsStretchHQ(New Size(TargetWidth, TargetHeight), False)
        th.RefreshBitmap(True, False)
        Return th
    End Function

    Private IgnoreRelationalEvent As Boolean = False
    Private Sub sliAdjustLevel_ValueChanged(sender As Object, e As EventArgs) Handles sliAdjustLevelR.ValueChanged, sliAdjustLevelG.ValueChanged, sliAdjustLevelB.ValueChanged
        ' Setting the other sliders in linked mode raises this handler again. The flag makes those
        ' nested calls return, so the correction runs only once per user change.
        If IgnoreRelationalEvent = True Then Exit Sub

        IgnoreRelationalEvent = True
        Dim sli As Slider = CType(sender, Slider)
        Select Case sli.Name
            Case "sliAdjustLevelR"
                Flat.AdjustLevelR = sli.Value
            Case "sliAdjustLevelG"
                Flat.AdjustLevelG = sli.Value
            Case "sliAdjustLevelB"
                Flat.AdjustLevelB = sli.Value
        End Select
        ' In linked mode, the moved slider's value is copied to all three sliders and all three
        ' Flat levels.
        If chkRGBRelation.Checked = True Then
            '連動
            sliAdjustLevelR.Value = sli.Value
            sliAdjustLevelG.Value = sli.Value
            sliAdjustLevelB.Value = sli.Value
            Flat.AdjustLevelR = sli.Value
            Flat.AdjustLevelG = sli.Value
            Flat.AdjustLevelB = sli.Value
        End If
        Flat.ExecuteCorrection()
        RedrawDistTiff()
        IgnoreRelationalEvent = False
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so one switch fires it twice: once for the button
    ''' being unchecked and once for the one being checked.
    ''' </summary>
    Private Sub radByDivision_CheckedChanged(sender As Object, e As EventArgs) Handles radByDivision.CheckedChanged, radBySubstruction.CheckedChanged
        If Me.radByDivision.Checked = True Then
            Flat.FlatMode = eFlatCorrectionMode.Division
        Else
            Flat.FlatMode = eFlatCorrectionMode.Substruction
        End If
        My.Settings.FlatMode = Flat.FlatMode
        Flat.ExecuteCorrection()
        RedrawDistTiff()
    End Sub

    Private Sub RedrawDistTiff()
        If Flat.DstTiff Is Nothing Then Exit Sub
        ' Drops the cached bitmap data so the next paint regenerates it from the corrected pixels.
        Flat.DstTiff.ClearBitmap()
        Flat.DstTiff.ClearBmpBuf()
        PictureBox1.Invalidate()
    End Sub

    Private Sub chkKeepLuminance_CheckedChanged(sender As Object, e As EventArgs) Handles chkKeepLuminance.CheckedChanged
        Flat.KeepLuminance = chkKeepLuminance.Checked
        My.Settings.KeepLuminance = Flat.KeepLuminance
        Flat.ExecuteCorrection()
        RedrawDistTiff()
    End Sub

    Private Sub chkEmphasize_CheckedChanged(sender As Object, e As EventArgs)
        RedrawDistTiff()
    End Sub

    'フラット補正後の画像の表示レベルを変化させた場合イベント
    Private Sub dstTiff_LevelChanged(sender As Object, e As EventArgs) Handles dstTiff.LevelChanged
        Histogram1.Redraw()
        ' The apply-level button appears only when the user has moved the display level away from
        ' its default.
        Me.btnOK_ApplyLevel.Visible = Not dstTiff.IsDefaultLevel
        Me.PictureBox1.Invalidate()
    End Sub

    Private Sub btnAutoEnhance_Click(sender As Object, e As EventArgs)
        '自動色調補正
        Flat.DstTiff.EnhanceRatio = 2
        Histogram1.Redraw()
    End Sub

    Private Sub btnLevelReset_Click(sender As Object, e As EventArgs)
        '表示レベル設定初期化
        Flat.DstTiff.ResetDisplayLevel()

        '再ストレッチ
        Flat.DstTiff.ClearBitmap()

        'ヒストグラムの最大値最小値設定
        Dim bakRGB As Integer = Histogram1.TargetPlane
        ' TargetPlane is switched to each channel in turn so its min and max can be set, then
        ' restored afterwards.
        For i As Integer = 0 To Flat.DstTiff.SamplesPerPixel - 1
            Histogram1.TargetPlane = i
            Histogram1.Min = Flat.DstTiff.LevelMin(i) / 256
            Histogram1.Max = Flat.DstTiff.LevelMax(i) / 256
        Next
        Histogram1.TargetPlane = bakRGB
        Histogram1.Redraw()
    End Sub

    Private Sub btnOK_ApplyLevel_Click(sender As Object, e As EventArgs) Handles btnOK_ApplyLevel.Click
        Me.ApplyLevelMode = True
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnOK_Click_1(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.ApplyLevelMode = False
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        If dstTiff Is Nothing Then Exit Sub

        e.Graphics.InterpolationMode = Drawing.Drawing2D.InterpolationMode.Bilinear

        '***** フラット補正後画像 **********************************
        Dim rec As Rectangle = GetDispRectangle
        ' Centers the fitted rectangle. A 533x400 image in a 600x400 box lands at x=33, y=0.
        rec = New Rectangle((PictureBox1.Width - rec.Width) \ 2, (PictureBox1.Height - rec.Height) \ 2, rec.Width, rec.Height)

        Dim im As Bitmap = Nothing

        ' The cached bitmap is discarded before every draw, so GetBitmap produces it from the
        ' current data and display levels.
        dstTiff.ClearBitmap()
        dstTiff.ClearBmpBuf()
        im = dstTiff.GetBitmap(False)
        e.Graphics.DrawImage(im, rec)
    End Sub

    Private Sub PictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox1.SizeChanged
        PictureBox1.Invalidate()
    End Sub

    Private Sub Histogram1_LevelChanged(sender As Object, e As EventArgs) Handles Histogram1.LevelChanged
        ' Level edits in the histogram only need a repaint, because Paint rebuilds the bitmap
        ' anyway.
        PictureBox1.Invalidate()
    End Sub

    Private Sub sliBiasLevel_ValueChanged(sender As Object, e As EventArgs) Handles sliBiasLevel.ValueChanged
        ' The bias is persisted immediately and applied by rerunning the correction.
        My.Settings.BiasLevel = sliBiasLevel.Value
        Flat.Bias = sliBiasLevel.Value
        Flat.ExecuteCorrection()
        RedrawDistTiff()
    End Sub

    Private Sub sliAdjustLevelR_Load(sender As Object, e As EventArgs) Handles sliAdjustLevelR.Load

    End Sub
End Class

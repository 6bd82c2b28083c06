' Learns and applies a curve that maps the log of OIII over Ha to a hue, and recolours an image by
' swapping each pixel's hue for the curve's value while keeping its saturation and value. Ha is
' the first channel and OIII is the mean of the second and third. Button1 learns anchors from a
' pair of images: the ratio bin of each pixel in the first image collects the hue of the same
' pixel in the second. HOOtoSHO reads the shared spHH curve, so Load, Button1 or
' ApplyHubbleColorMapping must create spHH first. Previews run on a reduced thumbnail, and only
' after LoadComplete is set.
Imports System.IO

Public Class frmTestAOOMapping

    ''' <summary>
    ''' Hue sums per ratio bin, with the matching sample counts in the next array. The 256 bins
    ''' cover log ratios from -1.5 up to 1.5, each 3/256 wide.
    ''' </summary>
    Private HaOIII_RatioHue() As Double = New Double(255) {}
    Private HaOIII_RatioHueCnt() As Double = New Double(255) {}

    Public spHH As SplineControlDataClass
    Public SourceTiff As cTiff
    Public ThumbneilHOOTiff As cTiff
    Public ThumbneilSHOTiff As cTiff

    Private LoadComplete As Boolean = False
    Private MapReady As Boolean = False


    ''' <summary>
    ''' Bounds the log ratio to ±1.5. HO_index and the anchor x values in Button1 both convert
    ''' between ratio and bin with this value.
    ''' </summary>
    Const MaxRateLog As Double = 1.5

    ''' <summary>
    ''' Pairs of log ratio and hue in degrees. The three strings each hold 8 pairs, and
    ''' GetModifiedControlPoints relies on equal counts because it pairs the points by index.
    ''' </summary>
    Private StrControlPoints As String =
     "-2,28.2115211,-1.125,34.113163,-0.502122641,63.5145035,-0.314622641,102.75853,-0.1875,151.896,0.05165094,203.775467,0.7198113,239.0738,2,247.3361"

    Private StrControlPointsG As String =
    "-2.000,89.59,-0.948,99.03,-0.448,124.89,-0.274,149.97,-0.106,189.67,0.120,220.30,0.720,242.61,2.000,247.34"

    Private StrControlPointsR As String =
    "-2.000,4.60,-1.125,10.51,-0.516,46.99,-0.301,98.04,-0.188,151.90,0.052,203.78,0.720,239.07,2.000,247.34"


    ''' <summary>
    ''' Blends the default anchors toward the R set when the argument is negative and toward the G
    ''' set when it is positive, weighted by the argument's magnitude. A value of 0 returns the
    ''' defaults unchanged. Example: at -0.5 the first point's hue is 28.21*0.5 + 4.60*0.5 ≈ 16.41.
    ''' </summary>
    Private Function GetModifiedControlPoints(RedOrGreen As Double) As List(Of PointF)
        Dim lst As New List(Of PointF)

        Dim strCtrlPts() As String = StrControlPoints.Split(",".ToCharArray)
        For i As Integer = 0 To strCtrlPts.Length - 1 Step 2
            Dim x As Single = Val(strCtrlPts(i))
            Dim y As Single = Val(strCtrlPts(i + 1))
            lst.Add(New PointF(x, y))
        Next

        If RedOrGreen < 0 Then

            Dim strCtrlPtsR() As String = StrControlPointsR.Split(",".ToCharArray)
            Dim mlst As New List(Of PointF)

            ' The bound comes from the default array, which works because every set has the same
            ' pair count.
            For i As Integer = 0 To strCtrlPts.Length - 1 Step 2
                Dim x As Single = Val(strCtrlPtsR(i))
                Dim y As Single = Val(strCtrlPtsR(i + 1))
                mlst.Add(New PointF(x, y))
            Next

            ' Equals 1 + RedOrGreen, so -1 gives only the R set.
            Dim r As Double = 1 - (-1 * RedOrGreen)
            Dim g As Double = -1 * RedOrGreen

            For i As Integer = 0 To lst.Count - 1
                lst(i) = New PointF(lst(i).X * r + mlst(i).X * g,
                                    lst(i).Y * r + mlst(i).Y * g)
            Next


        ElseIf RedOrGreen > 0 Then

            Dim strCtrlPtsG() As String = StrControlPointsG.Split(",".ToCharArray)
            Dim mlst As New List(Of PointF)

            For i As Integer = 0 To strCtrlPts.Length - 1 Step 2
                Dim x As Single = Val(strCtrlPtsG(i))
                Dim y As Single = Val(strCtrlPtsG(i + 1))
                mlst.Add(New PointF(x, y))
            Next

            Dim r As Double = 1 - RedOrGreen
            Dim g As Double = RedOrGreen

            For i As Integer = 0 To lst.Count - 1
                lst(i) = New PointF(lst(i).X * r + mlst(i).X * g,
                                    lst(i).Y * r + mlst(i).Y * g)
            Next

        End If


        Return lst
    End Function


    ''' <summary>
    ''' Shifts the clamped ratio by 1.5 and scales it by 256/3. A ratio of 0 gives bin 128, and the
    ''' 1.499 ceiling gives floor(2.999*85.33) = 255, so the index stays in the range 0..255.
    ''' </summary>
    Private Function HO_index(HaValue As Double, OIIIValue As Double) As Integer
        HO_index = Math.Floor((LogRatioOfRedToCyan(HaValue, OIIIValue) + MaxRateLog) * (256 / (MaxRateLog * 2)))
    End Function

    Public Function LogRatioOfRedToCyan(ByVal HaValue As Double, ByVal OIIIValue As Double) As Double

        Dim HO_diffBase As Double = -MaxRateLog 'corrispond index 0
        Dim HO_diff As Double = HO_diffBase

        ' A zero or negative channel skips the log and starts at -1.5, so such pixels land in bin
        ' 0 unless Slider1 raises them.
        If HaValue > 0 And OIIIValue > 0 Then
            HO_diff = Math.Log(OIIIValue / HaValue) ' Maximun 1.47
        End If

        ' Slider1 shifts every ratio by its value divided by 200, so a value of 100 adds 0.5. The
        ' shift comes before clamping.
        HO_diff += Slider1.Value / 200.0

        If HO_diff < HO_diffBase Then   'cannot smaller it
            HO_diff = HO_diffBase
        End If

        ' Kept below 1.5 so that HO_index cannot reach 256.
        If HO_diff >= MaxRateLog Then HO_diff = 1.499

        LogRatioOfRedToCyan = HO_diff

    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim tiff1 As cTiff = New cTiff(txtRef1.Text, False, False)
        Dim tiff2 As cTiff = New cTiff(txtRef2.Text, False, False)

        ' Rejects single-sample images. The size check compares the sizes as text.
        If tiff1.SamplesPerPixel = 1 Or tiff2.SamplesPerPixel = 1 Then
            MsgBox("カラー画像ではありません。")
            Exit Sub
        End If

        If tiff1.Size.ToString <> tiff2.Size.ToString Then
            MsgBox("サイズの同じ画像である必要があります。")
            Exit Sub
        End If

        picRef1.SizeMode = PictureBoxSizeMode.Zoom
        picRef1.Image = tiff1.GetBitmap

        picRef2.SizeMode = PictureBoxSizeMode.Zoom
        picRef2.Image = tiff2.GetBitmap

        HaOIII_RatioHue = New Double(255) {}
        HaOIII_RatioHueCnt = New Double(255) {}

        Button2.Enabled = False

        Dim h2 As Double
        Dim s2 As Double
        Dim v2 As Double

        ' The height of the first image and the width of the second are interchangeable here only
        ' because the sizes were checked to match.
        For y As Integer = 0 To tiff1.ImageLength - 1
            For x As Integer = 0 To tiff2.ImageWidth - 1

                Dim Ha As Double = tiff1.Img(x, y, 0)
                Dim OIII As Double = (tiff1.Img(x, y, 1) + tiff1.Img(x, y, 2)) / 2.0F

                RGB_ToHSV(tiff2.Img(x, y, 0), tiff2.Img(x, y, 1), tiff2.Img(x, y, 2), h2, s2, v2)

                Dim ixHO As Integer = HO_index(Ha, OIII)

                HaOIII_RatioHue(ixHO) += h2
                HaOIII_RatioHueCnt(ixHO) += 1

            Next

        Next

        Dim lst As New List(Of PointF)
        Dim lst1 As New List(Of PointF)

        For i As Integer = 0 To 255
            ' Averages bins that hold more than one sample. A bin with exactly one sample already
            ' equals that hue. Only every 16th bin becomes an anchor, which gives at most 16
            ' points.
            If HaOIII_RatioHueCnt(i) > 1 Then
                HaOIII_RatioHue(i) /= HaOIII_RatioHueCnt(i)
                If i Mod 16 = 0 Then

                    ' Turns the bin back into a log ratio. Bin 0 gives -1.5, bin 128 gives 0, and
                    ' bin 240 gives 1.3125.
                    Dim d As Double = (i / (256 / (MaxRateLog * 2))) - MaxRateLog
                    lst.Add(New PointF(d, HaOIII_RatioHue(i)))

                End If
            End If
        Next

        For Each pnt As PointF In lst
            lst1.Add(pnt)
        Next

        ' The curve's x axis spans -2 to 2 and its y axis spans 0 to 360 degrees of hue.
        spHH = New SplineControlDataClass("HORatioToHue", Color.White, False, -2.0, 2.0, 0.0, 360.0, eIndicatorType.HORatio, eIndicatorType.Hue, lst1)
        SplineControl1.SplineControlData = spHH
        Button2.Enabled = True
        MapReady = True


    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click


        Dim tiff11 As cTiff = New cTiff(txtSource.Text, False, False)
        ' The clone is the destination that HOOtoSHO overwrites, so the loaded source pixels stay
        ' as input.
        Dim tiff21 As cTiff = tiff11.Clone(False)

        PictureBox2.Image = Nothing
        HOOtoSHO(tiff11, tiff21)
        PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        PictureBox2.Image = tiff21.GetBitmap


        ' Saves beside the source with "_cm" added, so img.tif becomes img_cm.tif.
        Dim outFname As String = String.Format("{0}\{1}_cm{2}", Path.GetDirectoryName(txtSource.Text), Path.GetFileNameWithoutExtension(txtSource.Text), Path.GetExtension(txtSource.Text))

        tiff21.Save(outFname)

    End Sub

    Private Sub HOOtoSHO(tiff1 As cTiff, tiff2 As cTiff)

        ' Each row runs as its own parallel task and writes only its own pixels in tiff2. The spHH
        ' curve is read by every task.
        Parallel.For(0, tiff1.ImageLength,
            Sub(y As Integer)
                For x As Integer = 0 To tiff1.ImageWidth - 1

                    Dim pix_Ha As Double = tiff1.Img(x, y, 0)
                    Dim pix_OIII As Double = (tiff1.Img(x, y, 1) + tiff1.Img(x, y, 2)) / 2.0F
                    Dim h As Double
                    Dim s As Double
                    Dim v As Double
                    RGB_ToHSV(tiff1.Img(x, y, 0), tiff1.Img(x, y, 1), tiff1.Img(x, y, 2), h, s, v)

                    Dim HOValue As Double = LogRatioOfRedToCyan(pix_Ha, pix_OIII)
                    ' Only the hue is replaced. The s and v values from RGB_ToHSV pass straight
                    ' into RGB_FromHSV.
                    h = spHH.SplineValue(HOValue, False)

                    Dim red As Integer
                    Dim green As Integer
                    Dim blue As Integer

                    RGB_FromHSV(red, green, blue, h, s, v)

                    tiff2.Img(x, y, 0) = red
                    tiff2.Img(x, y, 1) = green
                    tiff2.Img(x, y, 2) = blue

                Next
            End Sub)
        ' Rebuilds tiff2's bitmap from the written pixels so that later GetBitmap calls show the
        ' result.
        tiff2.ClearBmpBuf()
        tiff2.RefreshBitmap()

    End Sub

    Private Sub txtRef1_DragEnter(sender As Object, e As DragEventArgs) Handles txtRef1.DragEnter, txtRef2.DragEnter, txtSource.DragEnter

        If e.Data.GetDataPresent(DataFormats.FileDrop) Then

            Dim DropFiles() As String = e.Data.GetData(DataFormats.FileDrop)
            e.Effect = DragDropEffects.Copy

        End If

    End Sub


    Private Sub txtRef1_DragDrop(sender As Object, e As DragEventArgs) Handles txtRef1.DragDrop, txtRef2.DragDrop, txtSource.DragDrop

        ' One handler serves all three text boxes. The box that was dropped on gets the first
        ' dropped file's path.
        Dim DropFiles() As String = e.Data.GetData(DataFormats.FileDrop)

        Dim txt As System.Windows.Forms.TextBox = CType(sender, System.Windows.Forms.TextBox)
        txt.Text = DropFiles(0)
    End Sub

    ''' <summary>
    ''' Writes the current anchors as comma-separated x,y pairs in the same layout as the
    ''' control-point strings, with 3 and 2 decimals. This lets the result be pasted back as a
    ''' default.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If spHH IsNot Nothing Then


            Dim strPoint As String = ""
            For Each pnt As PointF In spHH.AnchorList
                strPoint &= String.Format("{0:F3},{1:F2},", pnt.X, pnt.Y)
            Next

            strPoint = strPoint.Trim(",".ToCharArray)
            txtMap.Text = strPoint

        End If
    End Sub

    ''' <summary>
    ''' Builds the default curve. LoadComplete is set only after spHH exists, because
    ''' RefreshThumbneil does nothing while that flag is false.
    ''' </summary>
    Private Sub frmTestAOOMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strCtrlPts() As String = StrControlPoints.Split(",".ToCharArray)
        Dim lst As New List(Of PointF)
        For i As Integer = 0 To strCtrlPts.Length - 1 Step 2
            Dim x As Single = Val(strCtrlPts(i))
            Dim y As Single = Val(strCtrlPts(i + 1))
            Dim pnt As New PointF(x, y)
            lst.Add(pnt)
        Next


        spHH = New SplineControlDataClass("HORatioToHue", Color.White, False, -2.0, 2.0, 0.0, 360.0, eIndicatorType.HORatio, eIndicatorType.Hue, lst)
        SplineControl1.SplineControlData = spHH

        LoadComplete = True
        ' The window is larger than a 1280x1024 screen (more so once scaled to a larger font): it
        ' is kept within the screen and scrolls, so OK and Cancel stay reachable.
        Dim area As Rectangle = Screen.FromControl(Me).WorkingArea
        Me.AutoScroll = True
        Me.Bounds = Rectangle.Intersect(Me.Bounds, area)


        ' Init may already have supplied a thumbnail before the form loads. That thumbnail gets
        ' its first mapped preview here.
        If ThumbneilHOOTiff IsNot Nothing Then
            RefreshThumbneil()
        End If

    End Sub

    Private Sub txtSource_TextChanged(sender As Object, e As EventArgs) Handles txtSource.TextChanged

        If File.Exists(txtSource.Text) Then
            SourceTiff = New cTiff(txtSource.Text, False, False)
            ' The preview uses a copy reduced by a factor of 4, which keeps slider and curve
            ' updates quick.
            ThumbneilHOOTiff = SourceTiff.BinningClone(4, True, False)

            PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
            PictureBox1.Image = ThumbneilHOOTiff.GetBitmap

        End If

    End Sub

    Private Sub SplineControl1_OnEndDragging(sender As Object) Handles SplineControl1.OnEndDragging

        RefreshThumbneil()

    End Sub


    Private Sub Slider1_ValueChanged(sender As Object, e As EventArgs) Handles Slider1.ValueChanged

        RefreshThumbneil()
    End Sub


    ''' <summary>
    ''' Clones the unmapped thumbnail on each refresh, so repeated slider moves never map an
    ''' already-mapped image.
    ''' </summary>
    Public Sub RefreshThumbneil()

        If LoadComplete Then
            If ThumbneilHOOTiff IsNot Nothing Then
                ThumbneilSHOTiff = ThumbneilHOOTiff.Clone(False)


                HOOtoSHO(ThumbneilHOOTiff, ThumbneilSHOTiff)
                PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
                PictureBox2.Image = ThumbneilSHOTiff.GetBitmap
            End If
        End If


    End Sub


    Private Sub Slider2_ValueChanged(sender As Object, e As EventArgs) Handles Slider2.ValueChanged

        ' Slider2 divided by 100 gives the blend weight, so 50 gives a half blend with the G set.
        ' This replaces the whole anchor list, including anchors learned by Button1 or dragged by
        ' hand.
        spHH.AnchorList = GetModifiedControlPoints(Slider2.Value / 100.0)
        spHH.RefreshSpline()
        SplineControl1.SplineControlData = spHH

        RefreshThumbneil()

    End Sub

    ''' <summary>
    ''' Opens the form as the AOO->pseudo-Hubble dialog for an image in memory: the preview comes
    ''' from a reduced copy of tiff, and OK/Cancel are shown.
    ''' </summary>
    Public Sub Init(tiff As cTiff)
        SourceTiff = tiff
        ' Picks the smallest whole reduction factor that fits the longer side into the preview
        ' box's width. For example, 4000 pixels in a 500-pixel box gives 8, while smaller images
        ' are cloned unreduced.
        Dim n As Integer = Math.Max(1, CInt(Math.Ceiling(Math.Max(tiff.Width, tiff.Height) / PictureBox1.Width)))
        If n > 1 Then
            ThumbneilHOOTiff = tiff.BinningClone(n, True, False)
        Else
            ThumbneilHOOTiff = tiff.Clone(False)
        End If
        PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        PictureBox1.Image = ThumbneilHOOTiff.GetBitmap
        Me.Text = "AOO->疑似ハッブルカラー変換"
        btnOK.Visible = True
        btnCancel.Visible = True
        Me.CancelButton = btnCancel
        Me.AcceptButton = btnOK
    End Sub

    ''' <summary>
    ''' Maps the full image src into dst (same size) with the current curve and HO balance, and
    ''' leaves dst's bitmap rebuilt. Without Load the curve is the default one.
    ''' </summary>
    Public Sub ApplyHubbleColorMapping(dstTiff As cTiff, srcTiff As cTiff)
        ' Slider1's current offset still applies to the mapping, even when no curve existed before
        ' this call.
        If spHH Is Nothing Then
            spHH = New SplineControlDataClass("HORatioToHue", Color.White, False, -2.0, 2.0, 0.0, 360.0, eIndicatorType.HORatio, eIndicatorType.Hue, GetModifiedControlPoints(0))
        End If
        HOOtoSHO(srcTiff, dstTiff)
    End Sub

    Private Sub Slider2_Load(sender As Object, e As EventArgs) Handles Slider2.Load

    End Sub
End Class

' Blurs the image held in a cTiff with separable Gaussian filters. Each routine runs a vertical
' pass into a temporary buffer and then a horizontal pass that reads only that buffer, so the
' second pass must not start before the first has finished. GaussFilter2 uses a binomial mask
' table that MakeGaussMask builds once. GaussFilterF, CircleGaussFilter and CircleGaussFilter0
' sample a Gaussian over the window size they store in the shared fields Wm and Rm. For large
' radii, GaussFilterF and CircleGaussFilter0 blur a bilinear copy about one eighth the size and
' scale it back with BitmapResize or BitmapResize8, optionally only inside a circle.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Public Class GaussBlurClass
    ''' <summary>
    ''' Bitmap of the image. When the instance is built from a cTiff, this is that tiff's own mBmp,
    ''' and the filters fetch it from the tiff when it is Nothing.
    ''' </summary>
    Private mBmp As Bitmap
    ''' <summary>
    ''' Image whose samples the filters read and overwrite. The methods that test it return at once
    ''' when it is Nothing, which is the case after the Bitmap constructor.
    ''' </summary>
    Private mTiff As cTiff
    ''' <summary>
    ''' Window width in taps, always odd: each Gaussian routine sets it to 2*ceil(3s)+1 for a
    ''' standard deviation s, so the kernel reaches about three deviations on each side.
    ''' </summary>
    Private Wm As Integer
    ''' <summary>
    ''' Offset of the kernel centre, (Wm-1)\2. The parallel lambdas in GaussFilterF read Wm and Rm,
    ''' so both must be set before the passes run.
    ''' </summary>
    Private Rm As Integer
    ''' <summary>
    ''' Largest radius GaussFilter2 can use, because the mask table has one column for each radius
    ''' from 0 to MaxRadius.
    ''' </summary>
    Const MaxRadius As Integer = 128
    ''' <summary>
    ''' gaussMask(m, r) holds the 2r+1 normalised binomial weights for radius r at m = 0..2r. Every
    ''' other entry of the column stays zero.
    ''' </summary>
    Private gaussMask(MaxRadius * 2 + 1, MaxRadius) As Double
    Public Event Progress(ByVal Description As String, ByVal value As Integer, ByRef Cancel As Boolean)
    Public Event ProgressStart(ByVal Description As String, ByVal min As Integer, ByVal max As Integer)
    Public Event ProgressEnd()
    ''' <summary>
    ''' mTiff stays Nothing here, so the filters that test mTiff do nothing for an instance built
    ''' this way.
    ''' </summary>
    Public Sub New(ByVal bmp As Bitmap)
        mBmp = bmp
    End Sub
    ''' <summary>
    ''' Keeps a reference to the tiff's bitmap, so the filters and the tiff work on the same Bitmap
    ''' object.
    ''' </summary>
    Public Sub New(ByVal tiff As cTiff)
        mTiff = tiff
        mBmp = tiff.mBmp
    End Sub
    ''' <summary>
    ''' Fills the table once per instance: after the first build gaussMask(0,0) is 1, and the guard
    ''' below uses that to skip. Row 2r of Pascal's triangle, divided by its sum 2^(2r), gives the
    ''' weights for radius r. For r = 1 that is 1,2,1 over 4, i.e. 0.25, 0.5, 0.25.
    ''' </summary>
    Public Sub MakeGaussMask()
        If gaussMask(0, 0) <> 0 Then Exit Sub
        'パスカルの三角形を下向き
        Dim pascal(MaxRadius * 4 + 1, MaxRadius * 2 + 1) As Double
        Dim center As Integer = MaxRadius * 2

        pascal(center, 0) = 1
        For i As Integer = 1 To MaxRadius * 2
            pascal(center - i, i) = 1
            pascal(center + i, i) = 1
            ' The loop visits every column, but the in-between ones only add two zeros and stay 0.
            ' Rows go up to 256, whose largest entry is about 5.8e75, still far inside Double
            ' range.
            For j As Integer = center - i + 2 To CInt(center + i - 2)
                pascal(j, i) = pascal(j - 1, i - 1) + pascal(j + 1, i - 1)
            Next
        Next
        ' Only even rows are used, giving a mask 2r+1 wide. The Step 2 walk skips the zero gaps
        ' and packs the entries into m = 0..2r.
        For r As Integer = 0 To MaxRadius
            Dim ofs As Integer = r * 2
            Dim m As Integer = 0
            Dim total As Double = 0.0#
            For n As Integer = CInt(center - ofs) To CInt(center + ofs) Step 2
                gaussMask(m, r) = pascal(n, ofs)
                total += gaussMask(m, r)
                m += 1
            Next
            ' The second walk divides by the row sum so the weights of each radius add up to 1.
            m = 0
            For n As Integer = CInt(center - ofs) To CInt(center + ofs) Step 2
                gaussMask(m, r) = gaussMask(m, r) / total
                m += 1
            Next
        Next
    End Sub
    Public Sub showgaussmask()
        Dim a As Integer
        For a = 0 To MaxRadius
            Dim b As Integer
            For b = 0 To 256
            Next
        Next
    End Sub

    ''' <summary>
    ''' Blurs every channel of the whole image in place with the binomial mask for radius, which
    ''' must lie in 0..MaxRadius to index the table. The vertical pass reads mTiff and writes a
    ''' clone, and the horizontal pass reads the clone and writes back into mTiff, so no pixel is
    ''' overwritten while it is still needed as input.
    ''' </summary>
    Public Sub GaussFilter2(ByVal radius As Integer)

        MakeGaussMask()

        If mTiff Is Nothing Then Exit Sub

        ' 出力先
        RaiseEvent ProgressStart("ガウシアンフィルター処理中", 0, 100)

        Dim dstTiff As cTiff = mTiff.Clone(False)

        For i As Integer = 0 To dstTiff.SamplesPerPixel - 1 'チャンネルループ
            For x As Integer = 0 To dstTiff.Width - 1    ' 横位置
                For y As Integer = 0 To dstTiff.Height - 1 ' 縦位置
                    Dim value As Double = 0.0#
                    Dim total As Double = 0.0#
                    ' Taps above or below the image are skipped, and the sum is divided by the
                    ' weights actually used, so edge pixels keep their level. At y = 0 with radius
                    ' 1 the result is (0.5*p0 + 0.25*p1)/0.75.
                    For m As Integer = y - radius To y + radius
                        If m >= 0 And m < dstTiff.Height Then
                            ' radius+m-y runs from 0 to 2*radius, mapping the tap offset
                            ' -radius..radius onto the mask column.
                            Dim val As Double = gaussMask(radius + m - y, radius)
                            value += mTiff.Img0(x, m, i) * val
                            total += val
                        End If
                    Next
                    If total > 0 Then
                        dstTiff.Img0(x, y, i) = value / total
                    End If
                Next
            Next
        Next

        For i As Integer = 0 To dstTiff.SamplesPerPixel - 1 'チャンネルループ
            For y As Integer = 0 To dstTiff.Height - 1 ' 縦位置
                For x As Integer = 0 To dstTiff.Width - 1    ' 横位置
                    Dim value As Double = 0.0#
                    Dim total As Double = 0.0#
                    For m As Integer = x - radius To x + radius
                        If m >= 0 And m < dstTiff.Width Then
                            Dim val As Double = gaussMask(radius + m - x, radius)
                            value += dstTiff.Img0(m, y, i) * val
                            total += val
                        End If
                    Next
                    If total > 0 Then
                        mTiff.Img0(x, y, i) = value / total
                    End If
                Next
            Next
        Next

        mTiff.ClearBitmap()

        RaiseEvent ProgressEnd()

    End Sub

    ''' <summary>
    ''' Whole-image form: builds a rectangle from mTiff's size with no circle, so mTiff must already
    ''' be set.
    ''' </summary>
    Public Sub GaussFilter(ByVal radius As Integer, Optional ByVal AbleToUseBitmap As Boolean = True)
        GaussFilter(radius, New Rectangle(0, 0, mTiff.Width, mTiff.Height), False, AbleToUseBitmap)
    End Sub

    ''' <summary>
    ''' Gaussian blur of rect, optionally limited to the disc inscribed in it. With radius &gt;= 8
    ''' and AbleToUseBitmap, the work runs on a bilinear reduction with radius\8 and is scaled back
    ''' into mTiff by BitmapResize. Otherwise it runs on mTiff's own buffer.
    ''' </summary>
    Public Sub GaussFilterF(ByVal radius As Integer, ByVal rect As Rectangle, Optional ByVal Circle As Boolean = False, Optional ByVal AbleToUseBitmap As Boolean = True)

        If mTiff Is Nothing Then Exit Sub
        If mBmp Is Nothing Then
            mBmp = mTiff.GetBitmap(False)
        End If

        Dim dstRect As Rectangle
        Dim dstWidth As Integer
        Dim dstHeight As Integer
        Dim dstTiff As cTiff
        Dim s As Double
        If radius >= 8 And AbleToUseBitmap Then
            ' -Floor(-x) is the ceiling. For radius 40 the reduced radius is 5, so s = 1.5, 3s =
            ' 4.5, Wm = 11 and Rm = 5. Radius 0 gives s = -1/6 and Wm = 1, a single tap that
            ' leaves pixels unchanged.
            radius = radius \ 8
            s = (radius * 2 - 1) / 6
            Wm = (-Math.Floor(-(s * 3)) * 2 + 1)
            Rm = ((Wm - 1) \ 2)

            ' Sizes are divided by 8, with the origin rounded down and the extents rounded up so
            ' no edge pixel is lost. A 1000 x 750 image becomes 125 x 94.
            dstRect = New Rectangle(rect.X \ 8, rect.Y \ 8, -Math.Floor(-(rect.Width / 8)), -Math.Floor(-(rect.Height / 8)))
            dstWidth = -Math.Floor(-(mTiff.Width / 8))
            dstHeight = -Math.Floor(-(mTiff.Height / 8))

            mTiff.RefreshBitmap(True, False)

            Dim bm8 As New Bitmap(dstWidth, dstHeight)
            Dim g As Graphics = Graphics.FromImage(bm8)
            g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
            ' Drawing the full bitmap into the smaller one performs the reduction. The result is
            ' wrapped in a new cTiff, which the passes then blur.
            g.DrawImage(mTiff.mBmp, 0, 0, dstWidth, dstHeight)
            g.Dispose()

            dstTiff = New cTiff(bm8, cTiff.cImageType.LightGray8)
        Else
            ' Full-size path with the same window rule, working on mTiff itself. For radius 3, s =
            ' 5/6 and 3s = 2.5, so Wm = 7 and Rm = 3.
            s = (radius * 2 - 1) / 6
            Wm = (-Math.Floor(-(s * 3)) * 2 + 1)
            Rm = ((Wm - 1) \ 2)

            dstRect = New Rectangle(rect.X, rect.Y, rect.Width, rect.Height)
            dstWidth = mTiff.Width
            dstHeight = mTiff.Height
            dstTiff = mTiff


        End If
        ' The disc is defined in full-size coordinates from rect. BitmapResize derives the same
        ' centre and radius from the rect it receives.
        Dim CircleCenterX As Integer = rect.X + rect.Width \ 2
        Dim CircleCenterY As Integer = rect.Y + rect.Height \ 2
        Dim CircleRadius As Integer = rect.Width \ 2

        ' The vertical pass writes here, always three interleaved values per pixel. Single-sample
        ' images copy their one value into all three slots.
        Dim dstBuf(dstWidth * dstHeight * 3 - 1) As Single
        Dim g2(Wm - 1) As Double
        ' s becomes 2s², the Gaussian's denominator. The 1/sqrt(2*pi*s²) factor cancels anyway,
        ' because every output is divided by its summed weights.
        s = s * s * 2.0#
        Dim sqrt2rpis As Double = Math.Sqrt(s * Math.PI)

        For y As Integer = 0 To Wm - 1
            Dim y2 As Integer = (y - Rm) * (y - Rm)
            g2(y) = Math.Exp(-y2 / s) / sqrt2rpis
        Next

        Dim Cancel As Boolean = False
        Dim prevProgress As Integer = 0
        RaiseEvent ProgressStart("ガウシアンフィルター処理中", 0, 100)

        ' Vertical pass, one column at a time with the rows in parallel. Each row writes only its
        ' own dstBuf slot, so iterations share no output. Taps may come from any row of the image,
        ' not just rect.
        For i As Integer = dstRect.X To dstRect.X + dstRect.Width - 1 '横ループ
            ' Progress is raised only when the whole percentage changes, so at most about 100
            ' events go out per pass.
            If prevProgress <> 100 * (i - dstRect.X) \ dstRect.Width Then
                prevProgress = 100 * (i - dstRect.X) \ dstRect.Width
                RaiseEvent Progress("", prevProgress, Cancel)
            End If
            ' Parallel.For's upper bound is exclusive, and Math.Min keeps the rows inside the
            ' reduced or full image.
            Parallel.For(dstRect.Y, Math.Min(dstRect.Y + dstRect.Height, dstHeight), Sub(j As Integer) 'j:縦位置
                             Dim vR As Double = 0.0#
                             Dim vG As Double = 0.0#
                             Dim vB As Double = 0.0#
                             Dim total As Double = 0.0#
                             For g As Integer = 0 To Wm - 1  'ガウスフィルター
                                 Dim m As Integer = j + g - Rm
                                 If m >= 0 AndAlso m < dstHeight Then
                                     Dim p As Integer = dstTiff.PixelIndex(i, m)
                                     vR += g2(g) * dstTiff.ImgBuf(p)
                                     If dstTiff.SamplesPerPixel = 3 Then
                                         vG += g2(g) * dstTiff.ImgBuf(p + 1)
                                         vB += g2(g) * dstTiff.ImgBuf(p + 2)
                                     Else
                                         vG += g2(g) * dstTiff.ImgBuf(p)
                                         vB += g2(g) * dstTiff.ImgBuf(p)
                                     End If
                                     total += g2(g)
                                 End If
                             Next
                             Dim d As Integer = (j * dstWidth + i) * 3
                             dstBuf(d) = vR / total
                             dstBuf(d + 1) = vG / total
                             dstBuf(d + 2) = vB / total
                         End Sub)
        Next

        ' Horizontal pass. It must follow the vertical one, because on the in-place path both
        ' passes use mTiff's buffer. dstBuf was filled only for rect's columns, so taps are
        ' clipped to rect rather than to the image.
        For j As Integer = dstRect.X To dstRect.X + dstRect.Width - 1 '横ループ
            If prevProgress <> 100 * (j - dstRect.X) \ dstRect.Width Then
                prevProgress = 100 * (j - dstRect.X) \ dstRect.Width
                RaiseEvent Progress("", prevProgress, Cancel)
            End If
            Parallel.For(dstRect.Y, Math.Min(dstRect.Y + dstRect.Height, dstHeight), Sub(i As Integer) 'i:縦位置
                             Dim vR As Double = 0.0#
                             Dim vG As Double = 0.0#
                             Dim vB As Double = 0.0#
                             Dim total As Double = 0.0#
                             For g As Integer = 0 To Wm - 1  'ガウスフィルター
                                 Dim m As Integer = j + g - Rm
                                 If dstRect.X <= m AndAlso m < dstRect.X + dstRect.Width Then
                                     Dim p As Integer = (i * dstWidth + m) * 3
                                     vR += g2(g) * dstBuf(p)
                                     vG += g2(g) * dstBuf(p + 1)
                                     vB += g2(g) * dstBuf(p + 2)
                                     total += g2(g)
                                 End If
                             Next
                             ' In place at full size, Circle leaves the pixels on or outside the circle as
                             ' they are, as BitmapResize does on the reduced path.
                             If Circle AndAlso dstTiff Is mTiff AndAlso (j - CircleCenterX) * (j - CircleCenterX) + (i - CircleCenterY) * (i - CircleCenterY) >= CircleRadius * CircleRadius Then Return
                             ' Single-sample images receive only the first value. The copies kept
                             ' in dstBuf's other two slots are not written.
                             Dim d As Integer = dstTiff.PixelIndex(j, i)
                             dstTiff.ImgBuf(d) = vR / total
                             If dstTiff.SamplesPerPixel = 3 Then
                                 dstTiff.ImgBuf(d + 1) = vG / total
                                 dstTiff.ImgBuf(d + 2) = vB / total
                             End If
                         End Sub)
        Next

        '一時バッファの解放
        dstBuf = Nothing

        If dstTiff.Width <> mTiff.Width Then

            '縮小されていた場合拡大する
            BitmapResize(dstTiff, mTiff, rect, Circle)
        End If

        RaiseEvent ProgressEnd()
    End Sub

    ''' <summary>
    ''' Forwards its arguments unchanged to GaussFilterF.
    ''' </summary>
    Public Sub GaussFilter(ByVal radius As Integer, ByVal rect As Rectangle, Optional ByVal Circle As Boolean = False, Optional ByVal AbleToUseBitmap As Boolean = True)
        GaussFilterF(radius, rect, Circle, AbleToUseBitmap)
    End Sub

    ''' <summary>
    ''' Blurs the disc of radius cr around (cx, cy) at full resolution with fixed-point integer
    ''' weights. The box is copied out, blurred vertically into dstBuf and horizontally back into
    ''' srcBuf. Only pixels inside the disc are written back and redrawn on the tiff's bitmap.
    ''' </summary>
    Public Sub CircleGaussFilter(ByVal radius As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal cr As Integer, Optional ByVal LevelEnabled As Boolean = False, Optional ByVal ShowMask As Boolean = False)


        If mTiff Is Nothing Then Exit Sub
        If mBmp Is Nothing Then
            mBmp = mTiff.GetBitmap(False)
        End If
        Dim sp As Integer = mTiff.SamplesPerPixel

        Dim s = (radius * 2 - 1) / 6
        Wm = (-Math.Floor(-(s * 3)) * 2 + 1)
        Rm = ((Wm - 1) \ 2)

        ' The box is 2cr + Wm = 2(cr + Rm) + 1 wide: the disc's diameter plus half a window on
        ' each side. Every pixel in the disc therefore gets its full window of taps unless the
        ' image edge cuts the box.
        Dim rect As New Rectangle(cx - cr - Rm, cy - cr - Rm, cr * 2 + Wm, cr * 2 + Wm)

        ' The box is clipped to the image: the width or height shrinks by the part that lay off
        ' the image.
        If rect.X < 0 Then
            Dim x As Integer = rect.X
            rect.Width += rect.X
            rect.X = 0
        End If
        If rect.Y < 0 Then
            Dim y As Integer = rect.Y
            rect.Height += rect.Y
            rect.Y = 0
        End If
        ' Intersect trims any overhang on the right and bottom, so the box now lies wholly inside
        ' the image.
        rect.Intersect(New Rectangle(0, 0, mTiff.Width, mTiff.Height))

        ' The source index assumes ImgBuf stores sp samples per pixel in rows mTiff.Width pixels
        ' long.
        Dim srcBuf(rect.Width * rect.Height * sp - 1) As Integer
        Dim i As Integer = 0
        For y As Integer = rect.Y To rect.Y + rect.Height - 1
            For x As Integer = rect.X To rect.X + rect.Width - 1
                Dim p As Integer = (mTiff.Width * y + x) * sp
                For j As Integer = 0 To sp - 1
                    srcBuf(i) = mTiff.ImgBuf(p)
                    i += 1
                    p += 1
                Next
            Next
        Next

        Dim w As Integer = rect.Width
        Dim h As Integer = rect.Height
        Dim dstBuf(w * h * sp - 1) As Integer
        ' Weights are scaled by 1024 and rounded to Integer. For radius 3 they are 490 at the
        ' centre and 239 one step away. They sum to about 1024, so every weighted sum must fit in
        ' an Integer.
        Dim g(Wm - 1) As Integer
        Dim s2 As Double = s * s * 2.0#
        Dim sqrt2rpis As Double = Math.Sqrt(s2 * Math.PI)
        Dim index As Integer
        For y As Integer = 0 To Wm - 1
            Dim y2 As Integer = (y - Rm) * (y - Rm)
            g(y) = 1024 * Math.Exp(-y2 / s2) / sqrt2rpis
        Next
        For x As Integer = 0 To w - 1
            For y As Integer = 0 To h - 1
                Dim v(sp - 1) As Integer
                Dim total As Integer = 0
                For j As Integer = 0 To Wm - 1  'ガウスフィルター
                    Dim m As Integer = y + j - Rm
                    ' Taps outside the box are dropped, and integer division by the weights used
                    ' truncates toward zero.
                    If m >= 0 AndAlso m < h Then
                        index = (m * w + x) * sp
                        For l As Integer = 0 To sp - 1
                            v(l) += g(j) * srcBuf(index + l)
                        Next
                        total += g(j)
                    End If
                Next
                Dim d As Integer = (y * w + x) * sp
                For l As Integer = 0 To sp - 1
                    dstBuf(d + l) = v(l) \ total
                Next
            Next
        Next

        ' Horizontal pass. It writes into srcBuf, which is no longer needed as input once the
        ' vertical pass is done.
        For x As Integer = 0 To w - 1
            For y As Integer = 0 To h - 1
                Dim v(sp - 1) As Integer
                Dim total As Integer = 0
                For n As Integer = 0 To Wm - 1  'ガウスフィルター
                    Dim m As Integer = x + n - Rm
                    If m >= 0 AndAlso m < w Then
                        index = (y * w + m) * sp
                        For l As Integer = 0 To sp - 1
                            v(l) += g(n) * dstBuf(index + l)
                        Next
                        total += g(n)
                    End If
                Next
                Dim d As Integer = (y * w + x) * sp
                For l As Integer = 0 To sp - 1
                    srcBuf(d + l) = v(l) \ total
                Next
            Next
        Next


        Dim ey As Integer
        Dim ex As Integer
        Erase dstBuf
        If mTiff.Bmp Is Nothing Then mTiff.GetBitmap()
        For y As Integer = 0 To h - 1 '縦ループ
            ey = rect.Y + y
            If ey < 0 Or ey >= mTiff.Height Then Continue For
            For x As Integer = 0 To w - 1 '横ループ
                ex = rect.X + x
                If ex < 0 Or ex >= mTiff.Width Then Continue For

                ' This test is inclusive, so pixels exactly on the circle are written, unlike
                ' GaussFilterF and BitmapResize8, which skip those at distance² >= r².
                If cr * cr >= (ex - cx) * (ex - cx) + (ey - cy) * (ey - cy) Then
                    Dim p As Integer = (y * w + x) * sp
                    ' Single-sample images pass zeros for the unused second and third values. Any
                    ' other sample count leaves the buffer as it is, but the display pixel is
                    ' still set.
                    If sp = 1 Then
                        mTiff.SetImgBuf(ex, ey, srcBuf(p), 0, 0)
                    ElseIf sp = 3 Then
                        mTiff.SetImgBuf(ex, ey, srcBuf(p), srcBuf(p + 1), srcBuf(p + 2))
                    End If
                    ' Redraws only the changed pixels on the display bitmap, passing ShowMask on
                    ' to GetPixelColor.
                    mTiff.Bmp.SetPixel(ex, ey, mTiff.GetPixelColor(ex, ey, ShowMask))
                End If
            Next
        Next

        RaiseEvent ProgressEnd()

    End Sub

    ''' <summary>
    ''' Blurs a disc on an eighth-size copy. Both passes are limited to the reduced rectangle and
    ''' the image, the blurred values go back into the reduced cTiff, and BitmapResize8 scales them
    ''' into the disc of mTiff. Unlike GaussFilterF, it returns when mBmp is Nothing.
    ''' </summary>
    Public Sub CircleGaussFilter0(ByVal GaussRadius As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal radius As Integer)

        If mTiff Is Nothing Then Exit Sub
        If mBmp Is Nothing Then Exit Sub

        ' Bounding square of the disc in full-size coordinates. It may reach past the image, and
        ' BitmapResize8 clips it.
        Dim rect As New Rectangle(cx - radius, cy - radius, radius * 2, radius * 2)

        ' A GaussRadius below 8 gives s = -1/6 and Wm = 1, a one-tap kernel that leaves pixels
        ' unchanged. GaussRadius 40 gives Wm = 11.
        Dim s = ((GaussRadius \ 8) * 2 - 1) / 6
        Wm = (-Math.Floor(-(s * 3)) * 2 + 1)
        Rm = ((Wm - 1) \ 2)

        Dim dstRect As Rectangle = New Rectangle(rect.X \ 8, rect.Y \ 8, -Math.Floor(-(rect.Width / 8)), -Math.Floor(-(rect.Height / 8)))
        Dim dstWidth As Integer = -Math.Floor(-(mTiff.Width / 8))
        Dim dstHeight As Integer = -Math.Floor(-(mTiff.Height / 8))

        mTiff.RefreshBitmap(True, False)

        Dim bm8 As New Bitmap(dstWidth, dstHeight)
        Dim g As Graphics = Graphics.FromImage(bm8)
        g.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBilinear
        g.DrawImage(mTiff.mBmp, 0, 0, dstWidth, dstHeight)
        g.Dispose()

        Dim dstTiff As New cTiff(bm8, cTiff.cImageType.LightGray8)

        Dim radius2 As Integer = rect.Width \ 2

        ' Integer buffer, so each vertical result is rounded when it is stored.
        Dim dstBuf(dstWidth * dstHeight * 3 - 1) As Integer
        ' This local array hides the gaussMask field and holds the sampled 1-D Gaussian of Wm
        ' taps.
        Dim gaussMask(Wm - 1) As Double
        Dim s2 As Double = s * s * 2.0#
        Dim sqrt2rpis As Double = Math.Sqrt(s2 * Math.PI)

        For y As Integer = 0 To Wm - 1
            Dim yy As Integer = (y - Rm) * (y - Rm)
            gaussMask(y) = Math.Exp(-yy / s2) / sqrt2rpis
        Next

        ' Columns and rows outside the reduced image are skipped, and taps are limited to both the
        ' reduced rect and the image.
        For i As Integer = dstRect.X To dstRect.X + dstRect.Width - 1 '横ループ
            If i < 0 Or i >= dstTiff.Width Then Continue For
            For j As Integer = dstRect.Y To dstRect.Y + dstRect.Height - 1 '縦ループ
                If j < 0 Or j >= dstTiff.Height Then Continue For
                Dim vR As Double = 0.0#
                Dim vG As Double = 0.0#
                Dim vB As Double = 0.0#
                Dim total As Double = 0.0#
                For k As Integer = 0 To Wm - 1  'ガウスフィルター
                    Dim m As Integer = j + k - Rm
                    If m >= dstRect.Y AndAlso m < dstRect.Y + dstRect.Height AndAlso m >= 0 AndAlso m < dstHeight Then
                        vR += gaussMask(k) * dstTiff.GetPixelR(i, m)
                        vG += gaussMask(k) * dstTiff.GetPixelG()
                        vB += gaussMask(k) * dstTiff.GetPixelB()
                        total += gaussMask(k)
                    End If
                Next
                Dim p As Integer = (j * dstWidth + i) * 3
                dstBuf(p) = vR / total
                dstBuf(p + 1) = vG / total
                dstBuf(p + 2) = vB / total
            Next
        Next

        For j As Integer = dstRect.X To dstRect.X + dstRect.Width - 1 '横ループ
            If j < 0 Or j >= dstTiff.Width Then Continue For
            For i As Integer = dstRect.Y To dstRect.Y + dstRect.Height - 1 '縦ループ
                If i < 0 Or i >= dstTiff.Height Then Continue For
                Dim vR As Double = 0.0#
                Dim vG As Double = 0.0#
                Dim vB As Double = 0.0#
                Dim total As Double = 0.0#
                For k As Integer = 0 To Wm - 1  'ガウスフィルター
                    Dim m As Integer = j + k - Rm
                    If m >= dstRect.X AndAlso m < dstRect.X + dstRect.Width AndAlso m >= 0 AndAlso m < dstWidth Then
                        Dim p As Integer = (i * dstWidth + m) * 3
                        vR += gaussMask(k) * dstBuf(p)
                        vG += gaussMask(k) * dstBuf(p + 1)
                        vB += gaussMask(k) * dstBuf(p + 2)
                        total += gaussMask(k)
                    End If
                Next
                ' The vertical values were already taken from the reduced cTiff into dstBuf, so
                ' overwriting it here does not disturb this pass.
                dstTiff.SetPixel(j, i, CSng(vR / total), CSng(vG / total), CSng(vB / total))
            Next
        Next

        '一時バッファの解放
        Erase dstBuf

        '2.ぼかししたものがあったらそれを上に
        Dim t As Long = Now.Ticks

        ' The circle test is always on, so only the disc inside rect changes in mTiff.
        BitmapResize8(dstTiff, mTiff, rect, True)

    End Sub


    ''' <summary>
    ''' Bilinear scale from SrcTiff into rect of dstTiff, mapping destination x to source x *
    ''' srcWidth/dstWidth. With circle set, pixels at or beyond the inscribed circle of radius
    ''' rect.Width\2 are left alone.
    ''' </summary>
    Private Sub BitmapResize(ByVal SrcTiff As cTiff, ByVal dstTiff As cTiff, ByVal rect As Rectangle, Optional ByVal circle As Boolean = False)
        Dim x As Integer, y As Integer
        Dim x1 As Integer, y1 As Integer
        Dim x2 As Integer, y2 As Integer
        Dim t1 As Double, t2 As Double
        Dim r As Integer, g As Integer, b As Integer
        Dim dr As Integer, dg As Integer, db As Integer
        Dim cx As Integer = rect.X + rect.Width \ 2
        Dim cy As Integer = rect.Y + rect.Height \ 2
        Dim cr2 As Integer = (cx - rect.X) * (cx - rect.X)
        Dim dstWidth As Integer = dstTiff.Width
        Dim dstHeight As Integer = dstTiff.Height
        Dim srcWidth As Integer = SrcTiff.Width
        Dim srcHeight As Integer = SrcTiff.Height
        Dim zw As Double = srcWidth / dstWidth
        Dim zh As Double = srcHeight / dstHeight

        Dim Cancel As Boolean = False
        Dim prevProgress As Integer = 0
        For y = rect.Y To rect.Y + rect.Height - 1
            If prevProgress <> 100 * (y - rect.Y) \ rect.Height Then
                prevProgress = 100 * (y - rect.Y) \ rect.Height
                RaiseEvent Progress("...", prevProgress, Cancel)
            End If
            For x = rect.X To rect.X + rect.Width - 1
                'circleの時
                If circle AndAlso (x - cx) * (x - cx) + (y - cy) * (y - cy) >= cr2 Then Continue For

                ' With ratio 0.125, x = 13 gives t1 = 1.625, so x1 = 1, x2 = 2, q1 = 0.625 and p1
                ' = 0.375. The row value is then 0.375*src(1) + 0.625*src(2).
                t1 = zw * x
                t2 = zh * y
                x1 = CInt(Int(t1))
                If x1 < 0 Then x1 = 0
                x2 = x1 + 1
                ' At the last source column x2 falls back to x1, so both weights read the same
                ' pixel and no read goes past the edge.
                If x2 > srcWidth - 1 Then x2 = x1
                y1 = CInt(Int(t2))
                If y1 < 0 Then y1 = 0
                y2 = y1 + 1
                If y2 > srcHeight - 1 Then y2 = y1
                Dim q1 As Double = t1 - x1
                Dim p1 As Double = 1 - q1
                Dim q2 As Double = t2 - y1
                Dim p2 As Double = 1 - q2
                Dim v1r As Double, v1g As Double, v1b As Double
                Dim v2r As Double, v2g As Double, v2b As Double
                v1r = SrcTiff.GetPixelR(x1, y1) * p1
                v1g = SrcTiff.GetPixelG() * p1
                v1b = SrcTiff.GetPixelB() * p1
                v1r += SrcTiff.GetPixelR(x2, y1) * q1
                v1g += SrcTiff.GetPixelG() * q1
                v1b += SrcTiff.GetPixelB() * q1
                v2r = SrcTiff.GetPixelR(x1, y2) * p1
                v2g = SrcTiff.GetPixelG() * p1
                v2b = SrcTiff.GetPixelB() * p1
                v2r += SrcTiff.GetPixelR(x2, y2) * q1
                v2g += SrcTiff.GetPixelG() * q1
                v2b += SrcTiff.GetPixelB() * q1
                ' CInt rounds halves to the nearest even integer before the value is stored.
                dr = CInt(v1r * p2 + v2r * q2)
                dg = CInt(v1g * p2 + v2g * q2)
                db = CInt(v1b * p2 + v2b * q2)
                dstTiff.SetPixel(x, y, CSng(dr), CSng(dg), CSng(db))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Integer form for an exact factor of 8. The source coordinate is x&gt;&gt;3 and the fraction
    ''' is x mod 8, so each axis's weight pair sums to 8 and the pair product sums to 64.
    ''' </summary>
    Private Sub BitmapResize8(ByVal SrcTiff As cTiff, ByVal dstTiff As cTiff, ByVal rect As Rectangle, Optional ByVal circle As Boolean = False)

        '０～７

        Dim x As Integer, y As Integer
        Dim x1 As Integer, y1 As Integer
        Dim x2 As Integer, y2 As Integer
        Dim r As Integer, g As Integer, b As Integer
        Dim dr As Integer, dg As Integer, db As Integer
        ' The circle's centre and radius are taken before rect is clipped, so clipping a box that
        ' crosses the image edge does not move the disc.
        Dim cx As Integer = rect.X + rect.Width \ 2
        Dim cy As Integer = rect.Y + rect.Height \ 2
        Dim cr2 As Integer = (cx - rect.X) * (cx - rect.X)
        ' Clips rect to dstTiff. A negative X or Y shortens the width or height by the overhang.
        If rect.X < 0 Then rect = New Rectangle(0, rect.Y, rect.Width + rect.X, rect.Height)
        If rect.X + rect.Width > dstTiff.Width Then rect = New Rectangle(rect.X, rect.Y, dstTiff.Width - rect.X, rect.Height)
        If rect.Y < 0 Then rect = New Rectangle(rect.X, 0, rect.Width, rect.Height + rect.Y)
        If rect.Y + rect.Height > dstTiff.Height Then rect = New Rectangle(rect.X, rect.Y, rect.Width, dstTiff.Height - rect.Y)

        Dim dstWidth As Integer = dstTiff.Width
        Dim dstHeight As Integer = dstTiff.Height
        Dim srcWidth As Integer = SrcTiff.Width
        Dim srcHeight As Integer = SrcTiff.Height

        Dim xx As Integer
        Dim xx1 As Integer
        Dim xx2 As Integer
        Dim yy As Integer
        Dim yy1 As Integer
        Dim yy2 As Integer

        Dim p1 As Integer
        Dim p2 As Integer
        Dim q1 As Integer
        Dim q2 As Integer
        Dim v1r As Integer, v1g As Integer, v1b As Integer
        Dim v2r As Integer, v2g As Integer, v2b As Integer

        For y = rect.Y To rect.Y + rect.Height - 1
            For x = rect.X To rect.X + rect.Width - 1
                'circleの時
                If circle AndAlso (x - cx) * (x - cx) + (y - cy) * (y - cy) >= cr2 Then Continue For

                xx = x >> 3
                yy = y >> 3
                x1 = xx
                x2 = x1 + 1
                If x2 > srcWidth - 1 Then x2 = x1
                y1 = yy
                y2 = y1 + 1
                If y2 > srcHeight - 1 Then y2 = y1
                ' For x = 13: x1 = 1, q1 = 5 and p1 = 3, giving (3*src(1) + 5*src(2))/8 along x.
                ' That is the same point BitmapResize reaches with ratio 1/8.
                q1 = x - (x1 << 3)
                p1 = (1 << 3) - q1
                q2 = y - (y1 << 3)
                p2 = (1 << 3) - q2
                v1r = SrcTiff.GetPixelR(x1, y1) * p1
                v1g = SrcTiff.GetPixelG() * p1
                v1b = SrcTiff.GetPixelB() * p1
                v1r += SrcTiff.GetPixelR(x2, y1) * q1
                v1g += SrcTiff.GetPixelG() * q1
                v1b += SrcTiff.GetPixelB() * q1
                v2r = SrcTiff.GetPixelR(x1, y2) * p1
                v2g = SrcTiff.GetPixelG() * p1
                v2b = SrcTiff.GetPixelB() * p1
                v2r += SrcTiff.GetPixelR(x2, y2) * q1
                v2g += SrcTiff.GetPixelG() * q1
                v2b += SrcTiff.GetPixelB() * q1
                ' >> 6 divides the 64-weighted sum by 64, dropping the fraction of a non-negative
                ' sum instead of rounding it.
                dr = (v1r * p2 + v2r * q2) >> 6
                dg = (v1g * p2 + v2g * q2) >> 6
                db = (v1b * p2 + v2b * q2) >> 6
                dstTiff.SetPixel(x, y, CSng(dr), CSng(dg), CSng(db))
            Next
        Next
    End Sub

End Class

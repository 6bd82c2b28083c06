''' <summary>
''' Restores clipped highlights in a main image by borrowing the shape of the same area from a
''' second image. Each channel of the main image is split into a DIV by DIV grid. A region is
''' skipped unless its peak stands out strongly, and low and high thresholds come from each region's
''' peak. Pixels at or above the low threshold are marked in Out's mask. Each connected marked area
''' is then filled and refitted from the sub image with a linear map, blended in by brightness.
''' MakeRSC must run before Tiff returns anything but Nothing.
''' </summary>
Public Class cRestoreSaturation
    Public tiff1 As cTiff
    Public tiff2 As cTiff
    Private Out As cTiff
    Public Sub New(MainTiff As cTiff, SubTiff As cTiff)
        tiff1 = MainTiff
        tiff2 = SubTiff
    End Sub
    ''' <summary>
    ''' Result of the last MakeRSC call; Nothing until it has run.
    ''' </summary>
    Public ReadOnly Property Tiff As cTiff
        Get
            Return Out
        End Get
    End Property
    Public Event Progress(ByVal Description As String, ByVal value As Integer, ByRef Cancel As Boolean)
    Public Event ProgressStart(ByVal Description As String, ByVal min As Integer, ByVal max As Integer, ByVal Abortable As Boolean, ByVal percent As Boolean)
    Public Event ProgressEnd()
    ''' <summary>
    ''' ThresholdLow and ThresholdHigh are percentages of each region's peak. OnlyMaskArea limits
    ''' marking to pixels where the sub image's mask is nonzero.
    ''' </summary>
    Public Sub MakeRSC(ThresholdLow As Integer, ThresholdHigh As Integer, DIV As Integer, OnlyMaskArea As Boolean)
        Out = tiff1.Clone(False)
        Dim seed As New SeedFillClass(Out)
        ' The progress maximum is rows times channels, matching i1, which advances once per row of
        ' each channel in the last pass.
        RaiseEvent ProgressStart("処理の準備中", 0, tiff1.Height * tiff1.SamplesPerPixel - 1, False, False)
        Dim i1 As Integer = 0
        Application.DoEvents()
        For i2 = 0 To tiff1.SamplesPerPixel - 1
            Dim i3 As Integer = i2
            ' A single-channel sub image serves as the reference for every channel of the main
            ' image.
            If tiff2.SamplesPerPixel = 1 Then i3 = 0
            Dim inP As New List(Of PointF)
            Dim sum As Double = 0
            ' DIV must be at least 1 and at most the width and height, or Width \ DIV is zero and
            ' the region index divides by zero. The arrays run 0..DIV, and the leftover edge strip
            ' takes index DIV.
            Dim max(DIV, DIV) As Double
            ' Position of each region's brightest pixel. It is filled in but not read later.
            Dim max2(DIV, DIV) As Point
            Dim MaxBright As Double = 0
            For yy = 0 To DIV - 1
                For xx = 0 To DIV - 1
                    max(xx, yy) = 0
                Next
            Next
            ' First pass reads values with the False flag, accumulating the channel mean, each
            ' region's peak and the overall peak.
            For y = 0 To Tiff.Height - 1
                Dim yr As Integer = Math.Min(DIV, y \ (Tiff.Height \ DIV))
                For x = 0 To Tiff.Width - 1
                    Dim xr As Integer = Math.Min(DIV, x \ (Tiff.Width \ DIV))
                    Dim v As Double = tiff1.GetImgBuf(x, y, i2, False)
                    sum += v
                    If max(xr, yr) < v Then
                        max(xr, yr) = v
                        max2(xr, yr) = New Point(x, y)
                        If MaxBright < v Then MaxBright = v
                    End If
                Next
            Next
            sum /= Tiff.Width * Tiff.Height
            MaxBright = tiff1.DDPL(MaxBright)
            sum = tiff1.DDPL(sum)
            For xx = 0 To DIV
                For yy = 0 To DIV
                    max(xx, yy) = tiff1.DDPL(max(xx, yy))
                Next
            Next
            RaiseEvent Progress("最大輝度を計測中 " & CType(i2, eRGB).ToString, i1, False)
            Dim ThLow(DIV, DIV) As Double
            Dim ThHigh(DIV, DIV) As Double
            Dim tf(DIV, DIV) As Boolean
            For yy = 0 To DIV
                For xx = 0 To DIV
                    ThHigh(xx, yy) = max(xx, yy) * ThresholdHigh / 100
                    ThLow(xx, yy) = max(xx, yy) * ThresholdLow / 100
                    tf(xx, yy) = True
                    ' A region is disabled when its peak rises above the mean by less than half of
                    ' the overall peak's rise. For example, with mean 100 and overall peak 1000, a
                    ' region peaking at 500 gives 400 < 450, so it is skipped.
                    If max(xx, yy) - sum < (MaxBright - sum) * (1 / 2) Then
                        tf(xx, yy) = False
                    End If
                Next
            Next
            RaiseEvent Progress("飽和領域スキャン中 " & CType(i2, eRGB).ToString, i1, False)
            For y = 0 To Tiff.Height - 1
                Dim yr As Integer = Math.Min(DIV, y \ (Tiff.Height \ DIV))
                For x = 0 To Tiff.Width - 1
                    Dim xr As Integer = Math.Min(DIV, x \ (Tiff.Width \ DIV))
                    Dim v As Double = tiff1.GetImgBuf(x, y, i2, True)
                    ' The mask is rebuilt for every channel: 0 means untouched and 1 means a
                    ' candidate not yet filled.
                    Out.MaskBuffer(y * tiff1.Width + x) = 0
                    If tf(xr, yr) Then
                        If ThLow(xr, yr) <= v And (OnlyMaskArea = False OrElse tiff2.GetMask(x, y) <> 0) Then
                            Out.MaskBuffer(y * tiff1.Width + x) = 1
                        End If
                    End If
                Next
            Next
            RaiseEvent Progress("飽和領域周辺輝度計測中 " & CType(i2, eRGB).ToString, i1, False)
            ' sc walks the mask in the same row-major order as y * Width + x.
            Dim sc As Integer = 0
            For y = 0 To tiff1.Height - 1
                If y Mod 100 = 0 Then
                    RaiseEvent Progress("飽和部分復元合成計測中 " & CType(i2, eRGB).ToString, i1, False)
                End If
                i1 += 1
                Dim yr = Math.Min(DIV, y \ (Tiff.Height \ DIV))
                For x = 0 To tiff1.Width - 1
                    Dim xr = Math.Min(DIV, x \ (Tiff.Width \ DIV))
                    If Out.MaskBuffer(sc) = 1 Then
                        ' The fill starts from a candidate pixel. The code then treats mask value
                        ' 2 inside the returned rectangle r as that area, so its pixels no longer
                        ' match 1 later in the scan. It uses seed(i) for the outbound points.
                        Dim r = seed.SeedFill(x, y, 2)
                        Dim s0 As Double = 0
                        Dim s0b As Double = 0
                        Dim sum1 As Double = 0
                        Dim sum2 As Double = 0
                        ' s0 and s0b are the mean main and sub values over the outbound points,
                        ' giving a base level outside the area.
                        For i = 0 To seed.OutBoundListCount - 1
                            s0 += tiff1.GetImgBuf(seed(i).X, seed(i).Y, i2, True)
                            s0b += tiff2.GetImgBuf(seed(i).X, seed(i).Y, i3, True)
                        Next
                        If seed.OutBoundListCount > 0 Then
                            s0 /= seed.OutBoundListCount
                            s0b /= seed.OutBoundListCount
                        End If
                        Dim vx() As Integer = {-1, 0, 0, 1}
                        Dim vy() As Integer = {0, -1, 1, 0}
                        Dim c As Integer = 0
                        For y2 = r.Y To r.Y + r.Height - 1
                            For x2 = r.X To r.X + r.Width - 1
                                ' Picks area pixels below the high threshold that touch a
                                ' 4-neighbour at or above it. This is the rim just outside the
                                ' clipped core, averaged into sum1 and sum2.
                                If Out.MaskBuffer(y2 * tiff1.Width + x2) = 2 And tiff1.GetImgBuf(x2, y2, i2, True) < ThHigh(xr, yr) Then
                                    For i = 0 To vx.Length - 1
                                        Dim x3 = x2 + vx(i)
                                        Dim y3 = y2 + vy(i)
                                        If 0 <= x3 And x3 < tiff1.Width And 0 <= y3 And y3 < tiff1.Height Then
                                            If ThHigh(xr, yr) <= tiff1.GetImgBuf(x3, y3, i2, True) Then
                                                sum1 += tiff1.GetImgBuf(x2, y2, i2, True)
                                                sum2 += tiff2.GetImgBuf(x2, y2, i3, True)
                                                c += 1

                                                ' Leaves the neighbour loop so each rim pixel is
                                                ' counted once.
                                                Exit For
                                            End If
                                        End If
                                    Next
                                End If
                            Next
                        Next
                        If c > 0 Then
                            sum1 /= c
                            sum2 /= c
                        End If
                        ' Both rises must be positive, which also keeps the slope's divisor
                        ' nonzero.
                        If sum1 - s0 > 0 And sum2 - s0b > 0 Then
                            ' The line maps sub values onto main values so that s0b gives s0 and
                            ' sum2 gives sum1. For example, s0=100, sum1=500, s0b=50 and sum2=250
                            ' give a1=2 and b1=0.
                            Dim a1 As Double = (sum1 - s0) / (sum2 - s0b)
                            Dim b1 As Double = s0 - s0b * a1

                            For y2 = r.Y To r.Y + r.Height - 1
                                For x2 = r.X To r.X + r.Width - 1
                                    If Out.MaskBuffer(y2 * tiff1.Width + x2) = 2 Then
                                        Dim adrD = (y2 * tiff1.Width + x2) * tiff1.SamplesPerPixel + i2
                                        Dim adrD2 = (y2 * tiff1.Width + x2) * tiff2.SamplesPerPixel + i3
                                        Dim vD As Double = tiff1.ImgBuf(adrD)
                                        Dim vD2 As Double = tiff2.ImgBuf(adrD2)
                                        vD = tiff1.DDPL(vD)
                                        vD2 = tiff2.DDPL(vD2)
                                        ' Thresholds come from the region of the pixel where the
                                        ' fill started and apply to the whole area. With ThLow
                                        ' 800, ThHigh 950 and vD 875, rate is 0.5.
                                        Dim rate As Double = (vD - ThLow(xr, yr)) / (ThHigh(xr, yr) - ThLow(xr, yr))
                                        If 1 < rate Then rate = 1
                                        If rate < 0 Then rate = 0
                                        Dim tc = vD2 * a1 + b1
                                        ' Pixels are only raised, never darkened. Continuing the
                                        ' example, with tc 1200 the blend gives 1037.5 before
                                        ' conversion back.
                                        If vD < tc Then
                                            tc = tc * rate + vD * (1 - rate)
                                            tc = tiff1.DDPL_reverce(tc)
                                            Out.ImgBuf(adrD) = tc
                                        End If
                                    End If
                                Next
                            Next
                        End If
                    End If
                    sc += 1
                Next
            Next
        Next
        ' The mask is cleared only after all channels, so its 0/1/2 labels never reach the caller.
        Out.ClearMask()
        RaiseEvent ProgressEnd()
    End Sub
End Class

' Computes per-channel intensity statistics for a rectangle of a cTiff image. Assigning Rect,
' which the constructor does, runs Refresh. Refresh samples the inner 90% of the rectangle on a
' sparse grid and builds a 5000-bin raw histogram over a range derived from the mean and standard
' deviation of nonzero samples. It then finds the low 1% and high 5% cut values and calls
' RefreshFinalHistogram, which passes each raw bin through the image's ApplyColor, re-bins it, and
' derives peak, mean and standard deviation. That call also snapshots the image's level, DDP and
' gamma settings, so the lazy accessors can use FinalHistogramHasDone to rebuild only when the
' settings have changed.
Imports System.Math

Public Class cTiffStat

    Const MAXSMPLCNT As Integer = 80000

    Private mTiff As cTiff
    Private SamplingSteps As Integer = 1
    ''' <summary>
    ''' Filled per channel by GetNormarizeParameters; until then the start is 0 and the ratio 1.
    ''' </summary>
    Public NormarizeStart(2) As Double
    Public NormarizeRatio() As Double = {1, 1, 1}

    ''' <summary>
    ''' Snapshot of the image settings taken by RefreshFinalHistogram; the level arrays hold four
    ''' entries and the DDP enhancement three.
    ''' </summary>
    Private mSamplesPP As Integer = 0
    Private mLevelMin(3) As Single
    Private mLevelMax(3) As Single

    Private mDDPMethod As eDDPMEthod = eDDPMEthod.none
    Private mDDPEnhance(2) As Integer
    Private mDDPPower As Double = 1
    Private mDDPEnabled As Boolean = False
    Private mGammaEnabled As Boolean = False
    Private mGammaValue As Double = 1

    Private TotalSampleCount As Integer = 0

    ''' <summary>
    ''' Returns True only when every snapshot field still equals the image's current value; any
    ''' change in sample count, the four level bounds, DDP settings or gamma makes the final
    ''' statistics out of date.
    ''' </summary>
    Public Function FinalHistogramHasDone() As Boolean
        If mTiff.SamplesPerPixel <> mSamplesPP Then Return False
        For i As Integer = 0 To 3
            If mTiff.LevelMin(i) <> mLevelMin(i) Then Return False
            If mTiff.LevelMax(i) <> mLevelMax(i) Then Return False
        Next
        If mDDPEnabled <> mTiff.DDPEnabled Then Return False
        If mDDPMethod <> mTiff.DDPMethod Then Return False
        For i As Integer = 0 To 2
            If mDDPEnhance(i) <> mTiff.DDPEnhance(i) Then Return False
        Next
        If mGammaEnabled <> mTiff.GammaCorrectEnabled Then Return False
        If mGammaValue <> mTiff.GammaValue Then Return False
        Return True
    End Function

    ''' <summary>
    ''' A zero width or height selects the whole image, otherwise the rectangle is used as given;
    ''' either way the Rect setter runs Refresh, so statistics exist once construction returns.
    ''' </summary>
    Public Sub New(ByVal Tiff As cTiff, Optional ByVal left As Integer = 0, Optional ByVal top As Integer = 0, Optional ByVal width As Integer = 0, Optional ByVal height As Integer = 0)
        mTiff = Tiff
        If width = 0 Or height = 0 Then
            Rect = New Rectangle(0, 0, Tiff.Width, Tiff.Height)
        Else
            Rect = New Rectangle(left, top, width, height)
        End If
    End Sub

    Private mRect As Rectangle
    Public Property Rect As Rectangle
        Get
            Return mRect
        End Get
        Set(value As Rectangle)
            mRect = value
            ' Integer division with a floor of 1: a 1000×800 rectangle gives 800000 \ 80000 = 10,
            ' and anything under 80000 pixels gives 0, raised to 1.
            SamplingSteps = mRect.Width * mRect.Height \ MAXSMPLCNT
            If SamplingSteps = 0 Then SamplingSteps = 1

            ' Every assignment recomputes both histograms, even when the rectangle is unchanged.
            Refresh()
        End Set
    End Property

    Public HistogramArray(,) As cHistogramData
    ''' <summary>
    ''' Bin count of both histograms; HistogramCount is dimensioned to RES, so a sample equal to the
    ''' range maximum, whose index is exactly RES, still has a slot.
    ''' </summary>
    Const RES As Integer = 5000

    Public BasePeak(2) As Double
    Public PeakIndex(2) As Integer
    Public BaseMean(2) As Double
    Public BaseStDev(2) As Double
    Public TrueMin(2) As Double
    Public TrueMax(2) As Double
    Public RangeMin(2) As Double
    Public RangeMax(2) As Double
    Public rangeMinIdx(2) As Integer
    Public rangeMaxIdx(2) As Integer

    Private mFinalMean(2) As Double
    Private mFinalStDev(2) As Double
    Private mFinalPeak(2) As Double

    Private HistogramCount(,) As Integer
    Private HistogramTotalCount() As Integer
    Private HistogramStartValue() As Double
    Private HistogramEndValue() As Double

    Private FinalHistogramCount(,) As Integer
    Private FinalHistogramStartValue() As Double
    Private FinalHistogramEndValue() As Double

    Public Sub Refresh()

        Dim WinWd As Integer
        Dim t As Integer = SamplingSteps
        WinWd = sqrt(t)

        ReDim HistogramArray(2, RES - 1)

        ' Trims 5% from each side of Rect: for (0, 0, 1000, 800) this gives (50, 40, 900, 720).
        Dim p2 As New Rectangle(Rect.X + Rect.Width * 0.05, Rect.Y + Rect.Height * 0.05, Rect.Width * 0.9, Rect.Height * 0.9)
        ' Re-dimensioning clears all counts and range ends, so channels skipped below end up with
        ' an empty histogram and zero start and end values.
        ReDim HistogramCount(2, RES)
        ReDim HistogramTotalCount(2)
        ReDim HistogramStartValue(2)
        ReDim HistogramEndValue(2)

        ReDim FinalHistogramCount(2, RES)
        ReDim FinalHistogramStartValue(2)
        ReDim FinalHistogramEndValue(2)

        For c As Integer = 0 To mTiff.SamplesPerPixel - 1
            Dim minimumValue As Double = Double.MaxValue
            Dim maximumValue As Double = Double.MinValue
            Dim aveValue As Double = 0
            Dim sampleCount As Integer = 0

            Dim rectArea As Double = p2.Width * p2.Height
            ' Grid step aiming at about 10000 samples: for the 900×720 example, Floor(Sqrt(64.8))
            ' = 8 gives 113×90 points.
            WinWd = Floor(sqrt(rectArea / 10000))
            If WinWd < 1 Then WinWd = 1

            '最大最小・平均を計算
            For v As Integer = p2.Y To p2.Y + p2.Height - 1 Step WinWd
                ' Skips rows and columns beyond the image when Rect extends past its edge.
                If v >= mTiff.Height Then Continue For
                For h As Integer = p2.X To p2.X + p2.Width - 1 Step WinWd
                    If h >= mTiff.Width Then Continue For
                    ' Samples are interleaved, SamplesPerPixel consecutive values per pixel, with
                    ' c selecting the channel.
                    Dim n As Integer = (v * mTiff.Width + h) * mTiff.SamplesPerPixel + c
                    Dim a As Double = mTiff.ImgBuf(n)
                    ' Zero samples are left out of the extremes, mean, deviation and histogram
                    ' alike.
                    If a <> 0 Then
                        If minimumValue > a Then minimumValue = a
                        If maximumValue < a Then maximumValue = a
                        aveValue += a
                        sampleCount += 1
                    End If
                Next
            Next

            ' A channel with no nonzero samples or only one distinct value is skipped, keeping its
            ' RangeMin and RangeMax from earlier calls.
            If sampleCount = 0 Then Continue For
            If maximumValue <= minimumValue Then Continue For
            aveValue /= sampleCount

            '標準偏差の計算
            Dim s As Double = 0
            For v As Integer = p2.Y To p2.Y + p2.Height - 1 Step WinWd
                If v >= mTiff.Height Then Continue For
                For h As Integer = p2.X To p2.X + p2.Width - 1 Step WinWd
                    If h >= mTiff.Width Then Continue For
                    Dim n As Integer = (v * mTiff.Width + h) * mTiff.SamplesPerPixel + c
                    Dim a As Double = mTiff.ImgBuf(n)
                    If a <> 0 Then
                        s += (a - aveValue) * (a - aveValue)
                    End If
                Next
            Next
            ' Population standard deviation: divides by the sample count, not by the count minus
            ' one.
            Dim StDeg As Double = Sqrt(s / sampleCount)

            '平均±標準偏差の範囲に対してヒストグラムを再生成
            WinWd = Floor(sqrt(rectArea / 1000))
            If WinWd < 1 Then WinWd = 1

            ' Asymmetric range, 3 deviations below the mean and 9 above, clamped to the observed
            ' extremes: mean 1000 and deviation 100 give 700 to 1900, narrowed if the data span
            ' less.
            Dim minValue As Single = aveValue - (StDeg * 3)
            If minValue < minimumValue Then
                minValue = minimumValue
            End If
            Dim maxValue As Single = aveValue + (StDeg * 9)
            If maxValue > maximumValue Then
                maxValue = maximumValue
            End If
            Dim RangeValue As Single = maxValue - minValue

            HistogramStartValue(c) = minValue
            HistogramEndValue(c) = maxValue

            'ヒストグラムを生成
            For v As Integer = p2.Y To p2.Y + p2.Height - 1 Step WinWd
                If v >= mTiff.Height Then Continue For
                For h As Integer = p2.X To p2.X + p2.Width - 1 Step WinWd
                    If h >= mTiff.Width Then Continue For
                    Dim n As Integer = (v * mTiff.Width + h) * mTiff.SamplesPerPixel + c
                    Dim a As Double = mTiff.ImgBuf(n)
                    If a <> 0 Then
                        ' Conversion to Integer rounds, so a value equal to maxValue lands in slot
                        ' RES; values outside the range, possible because this grid visits points
                        ' the first one did not, are dropped.
                        Dim idx As Integer = RES * (a - minValue) / RangeValue
                        If idx > RES OrElse idx < 0 Then
                            Continue For
                        End If
                        HistogramCount(c, idx) += 1
                        HistogramTotalCount(c) += 1
                    End If
                Next
            Next

            '1%範囲域を求める
            Dim histogramNumTotalInMinArea As Integer = 0
            ' Cumulative scan from the bottom until the count exceeds 1% of the total; with 1000
            ' samples that is the first bin where the running sum reaches 11, and RangeMin is that
            ' bin's lower edge.
            For i As Integer = 0 To 4999
                histogramNumTotalInMinArea += HistogramCount(c, i)
                If histogramNumTotalInMinArea > HistogramTotalCount(c) * 0.01 Then
                    RangeMin(c) = ValueAtHistogramIndex(c, i)
                    Exit For
                End If
            Next
            '5%範囲域を求める
            Dim histogramNumTotalInMaxArea As Integer = 0
            ' Same search from the top with a 5% threshold; slot RES is not part of either scan.
            For i As Integer = 4999 To 0 Step -1
                histogramNumTotalInMaxArea += HistogramCount(c, i)
                If histogramNumTotalInMaxArea > HistogramTotalCount(c) * 0.05 Then
                    RangeMax(c) = ValueAtHistogramIndex(c, i)
                    Exit For
                End If
            Next
        Next

        RefreshFinalHistogram()

    End Sub

    Public Sub RefreshFinalHistogram()

        ' Records the settings this build uses, so FinalHistogramHasDone can tell when it must be
        ' redone.
        mSamplesPP = mTiff.SamplesPerPixel
        For i As Integer = 0 To 3
            mLevelMin(i) = mTiff.LevelMin(i)
            mLevelMax(i) = mTiff.LevelMax(i)
        Next
        mDDPEnabled = mTiff.DDPEnabled
        mDDPMethod = mTiff.DDPMethod
        For i As Integer = 0 To 2
            mDDPEnhance(i) = mTiff.DDPEnhance(i)
        Next
        mGammaEnabled = mTiff.GammaCorrectEnabled
        mGammaValue = mTiff.GammaValue

        ' With three channels ApplyColor converts a colour triple at once, so the range ends are
        ' mapped as triples of the per-channel starts and ends; otherwise only channel 0 is
        ' mapped.
        If mTiff.SamplesPerPixel = 3 Then
            Dim v(2) As Double
            With mTiff
                .ApplyColor(HistogramStartValue(0), HistogramStartValue(1), HistogramStartValue(2), v(0), v(1), v(2))
            End With
            For i As Integer = 0 To mTiff.SamplesPerPixel - 1
                FinalHistogramStartValue(i) = v(i)
            Next
            With mTiff
                .ApplyColor(HistogramEndValue(0), HistogramEndValue(1), HistogramEndValue(2), v(0), v(1), v(2))
            End With
            For i As Integer = 0 To mTiff.SamplesPerPixel - 1
                FinalHistogramEndValue(i) = v(i)
            Next
        Else
            With mTiff
                .ApplyColor(HistogramStartValue(0), FinalHistogramStartValue(0))
                .ApplyColor(HistogramEndValue(0), FinalHistogramEndValue(0))
            End With
        End If

        ' Reallocation zeroes the final counts, which the loops below only add to.
        ReDim FinalHistogramCount(2, RES - 1)
        If mTiff.SamplesPerPixel = 3 Then
            For i As Integer = 0 To RES - 1
                Dim v(2) As Double
                Dim cnt(2) As Integer
                Dim total_cnt As Integer = 0
                For j As Integer = 0 To mTiff.SamplesPerPixel - 1
                    cnt(j) = HistogramCount(j, i)
                    total_cnt += cnt(j)
                Next
                If total_cnt <= 0 Then Continue For
                For j As Integer = 0 To mTiff.SamplesPerPixel - 1
                    If cnt(j) <= 0 Then Continue For
                    Dim val As Double = ValueAtHistogramIndex(j, i)
                    With mTiff
                        ' Each channel's bin value is mapped as a grey triple and only component j
                        ' is kept, so every channel is transformed independently of the others.
                        .ApplyColor(val, val, val, v(0), v(1), v(2))
                    End With
                    ' IndexAtFinalHistogram clamps, so mapped values outside the final range pile
                    ' into its first or last bin.
                    Dim idx As Integer = IndexAtFinalHistogram(j, v(j))
                    FinalHistogramCount(j, idx) += cnt(j)
                Next
            Next
        Else
            For i As Integer = 0 To RES - 1
                Dim cnt As Integer = HistogramCount(0, i)
                If cnt <= 0 Then Continue For

                Dim value As Double = ValueAtHistogramIndex(0, i)
                Dim v As Double
                With mTiff
                    .ApplyColor(value, v)
                End With
                Dim idx As Integer = IndexAtFinalHistogram(0, v)
                FinalHistogramCount(0, idx) += cnt

            Next
        End If

        ' Peak is the value of the most populated bin, the lowest such bin on ties because the
        ' comparison is strict; mean and deviation weight each bin's lower-edge value by its
        ' count.
        For i As Integer = 0 To mTiff.SamplesPerPixel - 1
            Dim mx As Integer = 0
            Dim totalValue As Double = 0
            Dim totalCnt As Integer = 0
            Dim mxv As Double = Double.MinValue
            For j As Integer = 0 To RES - 1
                Dim cnt As Integer = FinalHistogramCount(i, j)
                If cnt <= 0 Then Continue For
                Dim v As Double = ValueAtFinalHistogramIndex(i, j)
                totalValue += v * cnt
                totalCnt += cnt
                If mx < cnt Then
                    mxv = v
                    mx = cnt
                End If
            Next
            ' A channel with no counts keeps the statistics from the previous build.
            If totalCnt = 0 Then Continue For
            mFinalPeak(i) = mxv
            mFinalMean(i) = totalValue / totalCnt

            Dim ss As Double = 0
            For j As Integer = 0 To RES - 1
                Dim cnt As Integer = FinalHistogramCount(i, j)
                If cnt <= 0 Then Continue For
                Dim v As Double = ValueAtFinalHistogramIndex(i, j)
                ss += (v - mFinalMean(i)) * (v - mFinalMean(i)) * cnt
            Next

            mFinalStDev(i) = Sqrt(ss / totalCnt)
        Next

    End Sub
    ''' <summary>
    ''' Default property, so stat(c) gives channel c's final mean; like the next two, it rebuilds
    ''' first when the image settings have changed.
    ''' </summary>
    Default Public ReadOnly Property FinalMean(ByVal c As Integer) As Double
        Get
            If Not FinalHistogramHasDone Then RefreshFinalHistogram()
            Return mFinalMean(c)
        End Get
    End Property
    Public ReadOnly Property FinalPeak(ByVal c As Integer) As Double
        Get
            If Not FinalHistogramHasDone Then RefreshFinalHistogram()
            Return mFinalPeak(c)
        End Get
    End Property
    Public ReadOnly Property FinalStDev(c As Integer) As Double
        Get
            If Not FinalHistogramHasDone Then RefreshFinalHistogram()
            Return mFinalStDev(c)
        End Get
    End Property

    ''' <summary>
    ''' Lower edge of a raw bin: with start 700, end 1900 and RES 5000, index 2500 gives 1300.
    ''' </summary>
    Private Function ValueAtHistogramIndex(ByVal channel As Integer, ByVal index As Integer) As Double
        Return index * (HistogramEndValue(channel) - HistogramStartValue(channel)) / RES + HistogramStartValue(channel)
    End Function
    ''' <summary>
    ''' Inverse of ValueAtHistogramIndex with rounding, clamped to 0..RES-1; a zero-width range maps
    ''' every value to 0.
    ''' </summary>
    Private Function IndexAtHistogram(ByVal channel As Integer, ByVal value As Double) As Integer
        Dim ValueRange As Double = HistogramEndValue(channel) - HistogramStartValue(channel)
        If ValueRange = 0 Then Return 0
        Dim index As Integer = RES * (value - HistogramStartValue(channel)) / ValueRange
        If index < 0 Then index = 0
        If index >= RES Then index = RES - 1
        Return index
    End Function


    ''' <summary>
    ''' Final-histogram counterparts of the two raw conversions, using the ApplyColor-mapped range
    ''' ends.
    ''' </summary>
    Private Function ValueAtFinalHistogramIndex(ByVal channel As Integer, ByVal index As Integer) As Double
        Return index * (FinalHistogramEndValue(channel) - FinalHistogramStartValue(channel)) / RES + FinalHistogramStartValue(channel)
    End Function
    Private Function IndexAtFinalHistogram(ByVal channel As Integer, ByVal value As Double) As Integer
        Dim ValueRange As Double = FinalHistogramEndValue(channel) - FinalHistogramStartValue(channel)
        If ValueRange = 0 Then Return 0
        Dim index As Integer = RES * (value - FinalHistogramStartValue(channel)) / ValueRange
        If index < 0 Then index = 0
        If index >= RES Then index = RES - 1
        Return index
    End Function
    ''' <summary>
    ''' Fraction of samples in the final bins from fv1's bin up to, but not including, fv2's bin;
    ''' the result is 0 unless fv2 falls in a higher bin. The divisor is the raw total, which also
    ''' counts slot RES.
    ''' </summary>
    Public Function HistogramValue(ByVal col As eRGB, ByVal fv1 As Integer, ByVal fv2 As Integer) As Double
        If Not FinalHistogramHasDone Then RefreshFinalHistogram()
        Dim h1 As Integer = IndexAtFinalHistogram(col, fv1)
        Dim h2 As Integer = IndexAtFinalHistogram(col, fv2)
        Dim cnt As Integer = 0
        For i As Integer = h1 To h2 - 1
            If i < 0 Or i >= RES Then Continue For
            cnt += FinalHistogramCount(col, i)
        Next
        If HistogramTotalCount(col) = 0 Then Return 0
        Return cnt / HistogramTotalCount(col)
    End Function
    ''' <summary>
    ''' Returns the peak from the last build without checking whether the settings have since
    ''' changed.
    ''' </summary>
    Public Function PeakHistogramValue(ByVal col As eRGB) As Double
        Return mFinalPeak(col)
    End Function

    ''' <summary>
    ''' Scales each channel's cut span to 12000 units and places start 4000/ratio, a third of the
    ''' span, below RangeMin: RangeMin 1000 and RangeMax 4000 give ratio 4 and start 0. A zero span
    ''' gives ratio 1 and start 0.
    ''' </summary>
    Public Sub GetNormarizeParameters()
        For c As Integer = 0 To mTiff.SamplesPerPixel - 1
            If RangeMax(c) - RangeMin(c) = 0 Then
                NormarizeRatio(c) = 1
                NormarizeStart(c) = 0
            Else
                Dim ratio As Double = 12000 / (RangeMax(c) - RangeMin(c))
                Dim s As Double = RangeMin(c) - 4000 / ratio
                NormarizeRatio(c) = ratio
                NormarizeStart(c) = s
            End If
        Next
    End Sub

End Class

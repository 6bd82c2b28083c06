' Detects star regions in a cTiff image and then removes, softens or sharpens them. Detection
' (MakeEdge or MakeEdge_) marks pixels in the image's mask using Sobel edge strength and
' brightness thresholds, seed-fills each candidate into a region, and grows or discards regions by
' size. The removal methods (RemoveStar, RemoveStar2, RemoveStar_byBorderColor, RepairBrush) then
' refill the marked pixels from their surroundings. The Tiff setter or InitFromTiff must run
' first, because they set width and height and build the 0-255 grayscale buffer that graymap, the
' integer processFilter and DetectBrightStar read. The StarSoft and StarSharp variants work on
' images passed in, but all five of them overwrite the shared width and height fields with their
' input's size.
Imports System.Drawing

Public Class cEdge

    ''' <summary>
    ''' Lookup table for a round falloff over one quadrant. Entry (x, y) for 0..Radius holds a
    ''' Gaussian of the distance, scaled so the map's radius reaches MaxSigma and stretched so the
    ''' centre reads maxImapValue and the rim reads 0. IntValue mirrors negative offsets into this
    ''' quadrant, so one (Radius+1)^2 table serves a full square window.
    ''' </summary>
    Private Class cGaussMap
        Public Radius As Integer = 0
        Private maxImapValue As Integer = 255
        Private map As Double()
        Private imap As Integer()
        Private distmap As Integer()
        ''' <summary>
        ''' Read only inside Init, so changing it after construction has no effect until Init runs
        ''' again.
        ''' </summary>
        Public MaxSigma As Double = 2

        Public Sub New(mapRadius As Integer)
            ' A radius below 1 leaves the arrays unallocated and Radius at 0, and IntValue checks
            ' Radius before indexing.
            If mapRadius < 1 Then Return

            Init(mapRadius)
        End Sub

        Public Sub Init(mapRadius As Integer)
            Dim idx As Integer

            Me.Radius = mapRadius
            ' The arrays cover the whole quadrant square, including cells beyond the circle; those
            ' cells stay 0 in map and imap.
            ReDim map((mapRadius + 1) * (mapRadius + 1) - 1)
            ReDim imap((mapRadius + 1) * (mapRadius + 1) - 1)
            ReDim distmap((mapRadius + 1) * (mapRadius + 1) - 1)

            Dim maxv As Double = 0
            Dim minv As Double = 1

            For iy As Integer = 0 To mapRadius
                For ix As Integer = 0 To mapRadius
                    Dim d As Double = Math.Sqrt(ix * ix + iy * iy)
                    idx = Me.idx(ix, iy)
                    distmap(idx) = CInt(d)
                    ' dd rescales the distance so the rim (d = mapRadius) lands on MaxSigma; with
                    ' the default 2 the rim value is exp(-2) times the centre value.
                    Dim dd As Double = d / mapRadius * Me.MaxSigma
                    ' Only cells inside the circle feed minv and maxv, so the stretch below uses
                    ' the centre as its maximum and the rim as its minimum.
                    If d <= mapRadius Then
                        Dim v As Double = 0.5641895835477563 * Math.Exp(-dd * dd / 2)
                        map(idx) = v
                        If v < minv Then minv = v
                        If v > maxv Then maxv = v
                    End If
                Next
            Next

            ' Cells outside the circle still hold 0, which is below minv, so they are skipped and
            ' keep imap 0. Example for radius 2: (0,0) becomes 255, the rim cell (2,0) becomes 0,
            ' and (1,0) normalises to (0.6065-0.1353)/(1-0.1353) = 0.545, giving 139.
            For idx = 0 To map.Length - 1
                If map(idx) >= minv Then
                    map(idx) = (map(idx) - minv) / (maxv - minv)
                    imap(idx) = CInt(map(idx) * maxImapValue)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns the 0-255 falloff for an offset from the centre. Any offset beyond Radius on
        ''' either axis gives 0, and so does a map built with radius 0.
        ''' </summary>
        Public Function IntValue(x As Integer, y As Integer) As Integer
            If Radius = 0 Then Return 0

            If x < 0 Then x = -x
            If y < 0 Then y = -y

            If x > Radius Then
                Return 0
            ElseIf y > Radius Then
                Return 0
            End If

            Return imap(idx(x, y))
        End Function

        ''' <summary>
        ''' Row-major index into the quadrant arrays, with a row length of Radius+1.
        ''' </summary>
        Private Function idx(x As Integer, y As Integer) As Integer
            Return y * (Radius + 1) + x
        End Function
    End Class

    ''' <summary>
    ''' Records the position of one border pixel for RemoveStar_byBorderColor, which uses Weight to
    ''' scale its influence on each filled pixel.
    ''' </summary>
    Private Class cPixInfo
        Public X As Integer
        Public Y As Integer
        Public R As Integer
        Public G As Integer
        Public B As Integer
        Public refTiff As cTiff

        Public Sub New(px As Integer, py As Integer, tiff As cTiff)
            X = px
            Y = py
            refTiff = tiff
        End Sub

        ''' <summary>
        ''' Inverse cube of the distance: 1 / d2^1.5 = 1/d^3. A point 3 to the right and 4 down
        ''' gives d2 = 25 and weight 1/125 = 0.008. A zero distance is treated as d2 = 4, that is
        ''' distance 2, which gives 0.125 instead of a division by zero.
        ''' </summary>
        Public Function Weight(px As Integer, py As Integer) As Double
            Dim dx As Integer = px - X
            Dim dy As Integer = py - Y
            Dim d2 As Integer = dx * dx + dy * dy
            If d2 = 0 Then d2 = 4
            Return 1 / Math.Pow(d2, 1.5)
        End Function
    End Class

    ''' <summary>
    ''' Sobel kernels for the horizontal and vertical gradients, laid out row by row to match the
    ''' mask(0)..mask(8) order used in processFilter.
    ''' </summary>
    Private mask_x() As Integer = New Integer() {1, 0, -1, _
                                                2, 0, -2, _
                                                1, 0, -1}
    Private mask_y() As Integer = New Integer() {1, 2, 1, _
                                                0, 0, 0, _
                                                -1, -2, -1}

    Public FileName As String = ""
    Dim mapbuf() As Byte
    Dim UseMaxChannnel As Boolean = True
    ''' <summary>
    ''' Gray values from 0 to 255, one per pixel in row-major order, sized by initStarGrayScale. The
    ''' one-element start keeps .Length readable before any image is set, and MakeEdge_ compares
    ''' that length with width*height.
    ''' </summary>
    Private grayscale() As Single = New Single(0) {}
    ''' <summary>
    ''' Rounded mean of the grayscale before smoothing, set by initStarGrayScale.
    ''' </summary>
    Public GrayAvg As Double = 0
    Public GrayStdev As Double = 0

    Private mExpandDots As Integer = 0
    Private mMinimumStarSize As Integer = 3
    Private mMaximumStarSize As Integer = 10

    ''' <summary>
    ''' Default property, so Me(x, y) reads the grayscale buffer at y*width+x. Only the array's own
    ''' bounds check applies, and the getter rounds the Single to an Integer.
    ''' </summary>
    Default Public Property graymap(ByVal x As Integer, ByVal y As Integer) As Integer
        Get
            Return CInt(grayscale(y * width + x))
        End Get
        Set(ByVal Value As Integer)
            grayscale(y * width + x) = Value
        End Set
    End Property

    ''' <summary>
    ''' Maps a 0-255 sensitivity to EdgeThreshold by t = (255-V)^2/128 + (255-V); the getter inverts
    ''' this by solving (1/128)r^2 + r - t = 0 for the positive root. For V = 191: 64^2/128 + 64 =
    ''' 96, and the getter gets r = (-1 + sqrt(1 + 3))/(1/64) = 64, which gives back 191. V = 0
    ''' stores 1000000, which MakeEdge_ treats as edge detection switched off.
    ''' </summary>
    Public Property SmallStarSensitive() As Integer
        Get
            If EdgeThreshold = 1000000 Then Return 0
            Dim qa As Double = 0.0078125
            Dim qb As Double = 1
            Dim qc As Double = -EdgeThreshold
            Dim root As Double = (-qb + Math.Sqrt(qb * qb - 4 * qa * qc)) / (2 * qa)
            Return CInt(255 - root)
        End Get
        Set(ByVal Value As Integer)
            If Value = 0 Then
                EdgeThreshold = 1000000
                Return
            End If
            EdgeThreshold = CInt((255 - Value) ^ 2 / 128 + (255 - Value))
        End Set
    End Property

    ''' <summary>
    ''' BrightStarThreshold is 255 minus the sensitivity, because the *255/255 cancels out.
    ''' Sensitivity 200 gives threshold 55. DetectBrightStar does nothing when the threshold is 10
    ''' or less, that is at sensitivity 245 or more.
    ''' </summary>
    Public Property BrightStarSensitive() As Integer
        Get
            Return CInt(255 - BrightStarThreshold * 255 / 255)
        End Get
        Set(ByVal Value As Integer)
            BrightStarThreshold = CInt(255 * (255 - Value) / 255)
        End Set
    End Property

    ''' <summary>
    ''' MakeEdge discards candidate regions whose bounding box is narrower or shorter than this
    ''' value.
    ''' </summary>
    Public Property MinimumStarSize() As Integer
        Set(ByVal Value As Integer)
            mMinimumStarSize = Value
        End Set
        Get
            Return mMinimumStarSize
        End Get
    End Property
    ''' <summary>
    ''' Caps the computed expansion distance in MakeEdge before the size-based reduction is
    ''' subtracted.
    ''' </summary>
    Public Property MaximumStarSize() As Integer
        Set(ByVal Value As Integer)
            mMaximumStarSize = Value
        End Set
        Get
            Return mMaximumStarSize
        End Get
    End Property
    Public Property ExpandDots() As Integer
        Set(ByVal Value As Integer)
            mExpandDots = Value
        End Set
        Get
            Return mExpandDots
        End Get
    End Property
    Private mIsAutoExpandDots As Boolean = False
    Public Property IsAutoExpandDots() As Boolean
        Set(ByVal Value As Boolean)
            mIsAutoExpandDots = Value
        End Set
        Get
            Return mIsAutoExpandDots
        End Get
    End Property
    ''' <summary>
    ''' MakeEdge uses this as the gain of its expansion formula; MakeEdge_ uses it as a brightness
    ''' cut-off measured from the top of the 16-bit range.
    ''' </summary>
    Private mAutoExpandDotsPercent As Integer = 25
    Public Property AutoExpandDotsPercent() As Integer
        Set(ByVal Value As Integer)
            mAutoExpandDotsPercent = Value
        End Set
        Get
            Return mAutoExpandDotsPercent
        End Get
    End Property
    Private mMaxAutoExpandDots As Integer = 10
    Public Property MaxAutoExpandDots() As Integer
        Set(ByVal Value As Integer)
            mMaxAutoExpandDots = Value
        End Set
        Get
            Return mMaxAutoExpandDots
        End Get
    End Property

    ''' <summary>
    ''' Image dimensions shared by every scan. They are set by the Tiff setter and InitFromTiff, and
    ''' also overwritten by the StarSoft and StarSharp methods with their input's size.
    ''' </summary>
    Private width As Integer
    Private height As Integer
    Public mTiff As cTiff
    Public RepairMode As eRepairMode = eRepairMode.Auto

    '星の消去関連
    Private EdgeThreshold As Integer = 20
    ''' <summary>
    ''' EdgeThreshold above is compared with Sobel magnitudes: directly on the 0-255 grayscale in
    ''' MakeEdge_, and multiplied by 256 on the 16-bit edge image in MakeEdge. BrightStarThreshold
    ''' is used the same way, against gray values in DetectBrightStar and multiplied by 256 in
    ''' MakeEdge.
    ''' </summary>
    Private BrightStarThreshold As Integer = 255
    Public EndAtEdgePhase As Boolean = False

    ''' <summary>
    ''' Must run before detection. It binds the image, takes its dimensions and builds the grayscale
    ''' smoothed with a 5x5 box (soft = 2), raising progress events on the way.
    ''' </summary>
    Public Sub InitFromTiff(ByVal Tiff As cTiff)
        mTiff = Tiff
        width = Tiff.ImageWidth
        height = Tiff.ImageLength
        initStarGrayScale(2)
    End Sub

    Public Property [Tiff]() As cTiff
        Set(ByVal Value As cTiff)
            mTiff = Value
            ' Tiff here reads back through the getter, which returns the mTiff just stored.
            width = Tiff.ImageWidth
            height = Tiff.ImageLength
            initStarGrayScale(2)
        End Set
        Get
            Return mTiff
        End Get
    End Property

    Public Smooth As Boolean = False
    ''' <summary>
    ''' Selects the colour that initStarGrayScale copies into all three channels; any value other
    ''' than Red, Green or Blue sums all three.
    ''' </summary>
    Public Channel As eRGB
    Dim sqrtbuf() As Integer

    ''' <summary>
    ''' Handlers may set Cancel to True. Loops that check it stop and report failure; loops that
    ''' don't check it ignore it.
    ''' </summary>
    Public Event Progress(ByVal Description As String, ByVal value As Integer, ByRef Cancel As Boolean)
    Public Event ProgressStart(ByVal Description As String, ByVal min As Integer, ByVal max As Integer, ByVal Abortable As Boolean, ByVal percent As Boolean)
    Public Event ProgressEnd()
    '-------------------------------------------------------------
    ' 距離が格納された配列
    '-------------------------------------------------------------
    Public Distance As New DistanceClass

    ''' <summary>
    ''' 3x3 convolution of the grayscale at (t_row, t_col) with mask. Neighbour coordinates are
    ''' clamped to the image, so border pixels reuse their own row or column: at (0, 0) the top row
    ''' and left column of the window both read row 0 and column 0.
    ''' </summary>
    Private Sub processFilter(ByVal t_row As Integer, ByVal t_col As Integer, ByRef mask() As Integer, ByRef delta As Integer)
        Dim i_tmp As Integer
        Dim p_row, c_row, n_row As Integer
        Dim p_col, c_col, n_col As Integer

        ' 変数の初期化
        delta = 0
        ' 現在の座標のグレー値を求める
        i_tmp = CInt(grayscale(t_row * width + t_col))
        ' 3x3の行座標を求める(境界チェックを行う)
        p_row = t_row - 1
        If p_row < 0 Then p_row = 0
        c_row = t_row
        n_row = t_row + 1
        If n_row >= height Then n_row = height - 1
        ' 3x3の列座標を求める(境界チェックを行う)
        p_col = t_col - 1
        If p_col < 0 Then p_col = 0
        c_col = t_col
        n_col = t_col + 1
        If n_col >= width Then n_col = width - 1

        ' 与えられた座標を中心とした9つのグレー値から畳込み結果を求める
        delta = CInt(grayscale(p_row * width + p_col) * mask(0) + grayscale(p_row * width + c_col) * mask(1) + grayscale(p_row * width + n_col) * mask(2) + grayscale(c_row * width + p_col) * mask(3) + grayscale(c_row * width + c_col) * mask(4) + grayscale(c_row * width + n_col) * mask(5) + grayscale(n_row * width + p_col) * mask(6) + grayscale(n_row * width + c_col) * mask(7) + grayscale(n_row * width + n_col) * mask(8))
    End Sub

    ''' <summary>
    ''' The same clamped 3x3 convolution over refTiff.ImgBuf, indexed as row*Width+col, so it
    ''' assumes one sample per pixel. MakeEdgeTiff converts its input to mono first for that reason.
    ''' </summary>
    Private Sub processFilter(ByVal t_row As Integer, ByVal t_col As Integer, ByRef mask() As Integer, ByRef delta As Single, ByRef refTiff As cTiff)
        Dim i_tmp As Single
        Dim p_row, c_row, n_row As Integer
        Dim p_col, c_col, n_col As Integer

        ' 変数の初期化
        delta = 0
        ' 現在の座標のグレー値を求める
        With refTiff
            i_tmp = .ImgBuf((t_row * .Width + t_col))
            ' 3x3の行座標を求める(境界チェックを行う)
            p_row = t_row - 1
            If p_row < 0 Then p_row = 0
            c_row = t_row
            n_row = t_row + 1
            If n_row >= .Height Then n_row = .Height - 1
            ' 3x3の列座標を求める(境界チェックを行う)
            p_col = t_col - 1
            If p_col < 0 Then p_col = 0
            c_col = t_col
            n_col = t_col + 1
            If n_col >= .Width Then n_col = .Width - 1

            ' 与えられた座標を中心とした9つのグレー値から畳込み結果を求める
            delta = .ImgBuf((p_row * .Width + p_col)) * mask(0) + _
                .ImgBuf((p_row * .Width + c_col)) * mask(1) + _
                .ImgBuf((p_row * .Width + n_col)) * mask(2) + _
                .ImgBuf((c_row * .Width + p_col)) * mask(3) + _
                .ImgBuf((c_row * .Width + c_col)) * mask(4) + _
                .ImgBuf((c_row * .Width + n_col)) * mask(5) + _
                .ImgBuf((n_row * .Width + p_col)) * mask(6) + _
                .ImgBuf((n_row * .Width + c_col)) * mask(7) + _
                .ImgBuf((n_row * .Width + n_col)) * mask(8)
        End With
    End Sub

    ''' <summary>
    ''' Fills grayscale with 0-255 values and sets GrayAvg. It then box-blurs over a (2*soft+1)^2
    ''' window when soft &gt; 0, or computes GrayStdev when soft = 0. It returns False when a
    ''' Progress handler cancels, leaving the buffer partly filled.
    ''' </summary>
    Private Function initStarGrayScale(ByVal soft As Integer) As Boolean
        Dim v As Double = 0
        Dim cancel As Boolean = False

        ' Reallocated on each call, so from here on its length matches width*height; MakeEdge_
        ' relies on this when it decides whether to reuse the buffer.
        ReDim grayscale(height * width - 1)
        RaiseEvent ProgressStart("", 0, height - 1, True, True)
        Dim x As Integer
        Dim i As Integer

        v = 0
        i = 0
        For y As Integer = 0 To height - 1
            If (y Mod 100) = 0 Then
                RaiseEvent Progress("グレースケールマッピング中...", y, cancel)
                If cancel Then GoTo CancelExit
            End If
            ' With three samples per pixel the samples are read interleaved at i*3; any other
            ' count is read as one sample at i.
            If mTiff.SamplesPerPixel = 3 Then

                For x = 0 To width - 1
                    Dim r As Integer = CInt(mTiff.Img(i * 3))
                    Dim g As Integer = CInt(mTiff.Img(i * 3 + 1))
                    Dim b As Integer = CInt(mTiff.Img(i * 3 + 2))
                    Dim luminance As Integer

                    ' Choosing a single channel copies it into all three, so the sum below is
                    ' three times that channel.
                    If CInt(Channel) = eRGB.Red Then
                        g = r
                        b = r
                    ElseIf Channel = eRGB.Green Then
                        r = g
                        b = g
                    ElseIf Channel = eRGB.Blue Then
                        r = b
                        g = b
                    End If
                    ' Dividing the three-sample sum by 768 (3 * 256) turns the 16-bit mean into a
                    ' 0-255 value. For example, samples 30000, 30000 and 30000 give 90000/768 =
                    ' 117.2, which rounds to 117.
                    luminance = CInt((r + g + b) / 768)
                    If luminance < 0 Then luminance = 0
                    grayscale(i) = luminance
                    v += luminance
                    i += 1
                Next
            Else
                For x = 0 To width - 1
                    Dim p As Integer = CInt(mTiff.Img(i))
                    If p < 0 Then p = 0
                    ' The 16-bit sample is scaled to 0-255 by /256 with no rounding, because the
                    ' buffer holds Singles.
                    grayscale(i) = p / 256.0R
                    v += p / 256.0R
                    i += 1
                Next
            End If
        Next

        ' GrayAvg is taken before the blur and rounded to a whole number.
        GrayAvg = CInt(v / (width * height))

        If soft > 0 Then
            ' The blur writes to a separate buffer so that every output averages only unblurred
            ' inputs. Writing in place would feed already-blurred values into later pixels.
            Dim buf() As Integer = New Integer(width * height - 1) {}
            For y As Integer = 0 To height - 1
                For x = 0 To width - 1
                    Dim gv As Single = 0
                    Dim cnt As Integer = 0
                    ' Only neighbours inside the image are counted, so for soft = 2 an interior
                    ' pixel averages 25 values and a corner pixel averages 9.
                    For iy As Integer = y - soft To y + soft
                        If iy >= 0 And iy < height Then
                            Dim ix As Integer
                            For ix = x - soft To x + soft
                                If ix >= 0 And ix < width Then
                                    gv += grayscale(iy * width + ix)
                                    cnt += 1
                                End If
                            Next
                        End If
                    Next
                    buf(y * width + x) = CInt(gv / cnt)
                Next
            Next
            For i = 0 To width * height - 1
                grayscale(i) = buf(i)
            Next
        End If

        ' Standard deviation over the unblurred values, computed only when no blur ran.
        If soft = 0 Then
            For i = 0 To width * height - 1
                GrayStdev += (grayscale(i) - GrayAvg) * (grayscale(i) - GrayAvg)
            Next
            GrayStdev /= (width * height)
            GrayStdev = Math.Sqrt(GrayStdev)
        End If

        Return True
CancelExit:
        Return False
    End Function

    ''' <summary>
    ''' Marks pixels whose 0-255 gray value reaches BrightStarThreshold as eMask.Threshold, skipping
    ''' pixels already marked Edge. MakeEdge_ runs it after its edge and gap passes, and it needs
    ''' the grayscale buffer. It returns 0 in every case, including after cancellation.
    ''' </summary>
    Public Function DetectBrightStar() As Integer
        Dim cancel As Boolean

        ' A threshold of 10 or less (sensitivity 245 or more) disables the whole pass.
        If BrightStarThreshold <= 10 Then Return 0

        cancel = False
        ' v walks the grayscale index in step with (x, y). It is advanced on the Edge skip too;
        ' otherwise every later read would be off by one pixel.
        Dim v = 0
        Dim BrightStarExpandThreshold As Integer = BrightStarThreshold * (100 - AutoExpandDotsPercent) \ 100
        BrightStarExpandThreshold = BrightStarThreshold
        For y As Integer = 0 To height - 1
            If (y Mod 32) = 0 Then
                RaiseEvent Progress("輝星検出中...", y, cancel)
                If cancel Then Exit For
            End If
            For x As Integer = 0 To width - 1
                If mTiff.GetMask(x, y) = eMask.Edge Then
                    v += 1
                    Continue For
                End If
                Dim gv As Integer = CInt(grayscale(v))
                If gv >= BrightStarThreshold Then
                    mTiff.SetMask(x, y, eMask.Threshold)
                ElseIf gv >= BrightStarExpandThreshold Then
                    ' d is the gray value's position within the band from
                    ' BrightStarExpandThreshold up to BrightStarThreshold. CubicCurve maps it, and
                    ' the result is stored with the Extended mask as a 0-255 weight.
                    Dim d As Double = (gv - BrightStarExpandThreshold) / (BrightStarThreshold - BrightStarExpandThreshold)
                    d = CubicCurve(d)
                    mTiff.SetMask(x, y, eMask.Extended, CInt(255 * d * 1.0))
                End If
                v += 1
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Grows r by one pixel on each side, clamped to the image. For example, (0, 5, 3x3) becomes
    ''' (0, 4, 4x5) in a large image, because x0 cannot go below 0.
    ''' </summary>
    Private Function ExpandRectangle(ByVal r As Rectangle) As Rectangle
        Dim x0, y0, x1, y1 As Integer

        x0 = r.X
        x1 = r.X + r.Width - 1
        y0 = r.Y
        y1 = r.Y + r.Height - 1
        x0 -= 1
        x1 += 1
        y0 -= 1
        y1 += 1
        If x0 < 0 Then x0 = 0
        If y0 < 0 Then y0 = 0
        If x1 >= width Then x1 = width - 1
        If y1 >= height Then y1 = height - 1
        Return New Rectangle(x0, y0, x1 - x0 + 1, y1 - y0 + 1)
    End Function

    ''' <summary>
    ''' Returns the smallest rectangle that covers r and (x, y), comparing inclusive corners; a
    ''' point already inside returns r unchanged.
    ''' </summary>
    Private Function UpdateRectangle(ByVal r As Rectangle, ByVal x As Integer, ByVal y As Integer) As Rectangle
        Dim x0, y0, x1, y1 As Integer

        x0 = r.X
        x1 = r.X + r.Width - 1
        y0 = r.Y
        y1 = r.Y + r.Height - 1
        If x < x0 Then x0 = x
        If x > x1 Then x1 = x
        If y < y0 Then y0 = y
        If y > y1 Then y1 = y
        Return New Rectangle(x0, y0, x1 - x0 + 1, y1 - y0 + 1)
    End Function
    ''' <summary>
    ''' Returns a new image in which each sample is the maximum of its 3x3 neighbourhood in the same
    ''' channel (a grayscale dilation). Each channel is then stretched so its smallest result maps
    ''' to 0 and its largest to 65535. The input's samples are only read.
    ''' </summary>
    Public Function BrightMaximum(ByVal Tiff As cTiff) As cTiff
        Dim TiffMax As cTiff
        Dim idx As Integer

        TiffMax = Tiff.Clone(False)
        For c As Integer = 0 To Tiff.SamplesPerPixel - 1
            ' minv collects the smallest filtered value and maxv the largest. The stretch below maps
            ' minv to 0 and maxv to 65535.
            Dim minv As Single = Single.MaxValue
            Dim maxv As Single = Single.MinValue
            For y As Integer = 0 To Tiff.Height - 1
                ' Samples are interleaved, so channel c of pixel (x, y) sits at (y*Width +
                ' x)*SamplesPerPixel + c, and stepping one pixel adds SamplesPerPixel.
                idx = y * Tiff.Width * Tiff.SamplesPerPixel + c
                For x As Integer = 0 To Tiff.Width - 1
                    Dim gv As Single = Tiff.ImgBuf(idx)

                    For yy As Integer = y - 1 To y + 1
                        If yy < 0 Or yy >= Tiff.Height Then Continue For
                        Dim iy As Integer = yy * Tiff.Width * Tiff.SamplesPerPixel + c
                        For xx As Integer = x - 1 To x + 1
                            If xx < 0 OrElse xx >= Tiff.Width Then Continue For
                            If xx = x And yy = y Then Continue For
                            Dim idx2 As Integer = iy + xx * Tiff.SamplesPerPixel
                            Dim gv2 As Single = Tiff.ImgBuf(idx2)
                            If gv2 > gv Then gv = gv2
                        Next
                    Next
                    If gv > 65535 Then gv = 65535
                    TiffMax.ImgBuf(idx) = gv
                    If minv > gv Then minv = gv
                    If maxv < gv Then maxv = gv

                    idx += Tiff.SamplesPerPixel
                Next
            Next
            ' A flat channel (maxv = minv) gets gain 0 and becomes all zeros. Example: minv 1000
            ' and maxv 33767 give gain 65535/32767 ≈ 2.0, so 1000 maps to 0 and 33767 maps to
            ' 65535.
            Dim gain As Single = If(maxv > minv, 65535 / (maxv - minv), 0)
            For y As Integer = 0 To Tiff.Height - 1
                idx = y * Tiff.Width * Tiff.SamplesPerPixel + c
                For x As Integer = 0 To Tiff.Width - 1
                    TiffMax.ImgBuf(idx) = (TiffMax.ImgBuf(idx) - minv) * gain
                    idx += TiffMax.SamplesPerPixel
                Next
            Next
        Next
        TiffMax.ClearBmpBuf()
        TiffMax.ClearBitmap()
        Return TiffMax
    End Function

    ''' <summary>
    ''' Returns a one-sample image of Sobel gradient magnitudes. A multi-sample input is first
    ''' converted to a luminance mono copy; a mono input is used directly, not copied, and is only
    ''' read. Cancellation is neither offered nor checked.
    ''' </summary>
    Public Function MakeEdgeTiff(ByVal Tiff As cTiff) As cTiff
        Dim EdgeTiff As cTiff
        Dim Tiff3 As cTiff
        Dim idx As Integer

        RaiseEvent ProgressStart("", 0, Tiff.Height - 1, False, True)
        If Tiff.SamplesPerPixel <> 1 Then
            Tiff3 = Tiff.CloneAsMono(eRGB.Luminance)
        Else
            Tiff3 = Tiff
        End If
        EdgeTiff = Tiff3.Clone(False)
        idx = 0
        For y As Integer = 0 To Tiff3.Height - 1
            Dim cancel As Boolean
            If (y Mod 100) = 0 Then
                RaiseEvent Progress("エッジ画像作成中...", y, cancel)
            End If
            For x As Integer = 0 To Tiff3.Width - 1
                Dim v_x, v_y As Single
                processFilter(y, x, mask_x, v_x, Tiff3)
                processFilter(y, x, mask_y, v_y, Tiff3)

                ' Gradient magnitude sqrt(gx^2 + gy^2); for example gx = 300 and gy = 400 give
                ' 500. The values are on the 16-bit sample scale, which is why MakeEdge compares
                ' them with EdgeThreshold * 256.
                Dim n As Single = Math.Sqrt((v_x * v_x) + (v_y * v_y))
                EdgeTiff.ImgBuf(idx) = n
                idx += 1
            Next
        Next

        Dim EdgeTiff2 As cTiff = EdgeTiff.Clone(False)
        Dim EdgeTiff3 As cTiff = EdgeTiff.Clone(False)
        idx = 0
        Dim NthOldStarMinimumAver As Integer = 16000
        Dim NthOldStarMinimumWidth As Integer = 20
        RaiseEvent ProgressEnd()
        Return EdgeTiff
    End Function

    ''' <summary>
    ''' Brightness-weighted centre of the pixels in rect that carry targetMask. x is built from
    ''' column means and y from row means, not from per-pixel weights. Example: if only columns 10
    ''' and 11 hold matching pixels, with mean gray 100 and 300, then cx = (100*10 + 300*11)/400 =
    ''' 10.75. With no matching pixel both sums stay 0 and the Single division gives NaN.
    ''' </summary>
    Private Function MaskedAreaCentroid(rect As Rectangle, targetMask As eMask) As PointF

        Dim sumx As Single = 0
        Dim xsum As Single = 0

        For x As Integer = rect.X To rect.X + rect.Width - 1
            Dim sum As Single = 0
            Dim cnt As Integer = 0
            For y As Integer = rect.Y To rect.Y + rect.Height - 1
                If mTiff.Mask(x, y) = targetMask Then
                    ' Me(x, y) is the graymap default property, so the weights are 0-255 grayscale
                    ' values.
                    sum += Me(x, y)
                    cnt += 1
                End If
            Next
            If cnt > 0 Then
                sum /= cnt
                sumx += sum * x
                xsum += sum
            End If
        Next
        Dim cx = sumx / xsum

        sumx = 0
        xsum = 0
        For y As Integer = rect.Y To rect.Y + rect.Height - 1
            Dim sum As Single = 0
            Dim cnt As Integer = 0
            For x As Integer = rect.X To rect.X + rect.Width - 1
                If mTiff.Mask(x, y) = targetMask Then
                    sum += Me(x, y)
                    cnt += 1
                End If
            Next
            If cnt > 0 Then
                sum /= cnt
                sumx += sum * y
                xsum += sum
            End If
        Next
        Dim cy = sumx / xsum

        Return New PointF(cx, cy)
    End Function

    ''' <summary>
    ''' Builds a radial profile outward from cent. Element 0 is the gray value at the rounded
    ''' centre, followed by one element per ring of radius 1, 2, and so on. Each ring samples 12
    ''' directions at 30° steps, drops duplicate pixels and averages the darkest two thirds. The
    ''' profile stops when a ring's average no longer falls below the previous one or a ring has too
    ''' few samples; a centre outside the image returns an empty list.
    ''' </summary>
    Private Function DistributionOfNearCenter(cent As PointF, rect As Rectangle) As List(Of Single)
        Dim buf As New List(Of Single)

        Dim cosArray() As Double = {1, 0.866, 0.5, 0, -0.5, -0.866, -1, -0.866, -0.5, 0, 0.5, 0.866}
        Dim sinArray() As Double = {0, 0.5, 0.866, 1, 0.866, 0.5, 0, -0.5, -0.866, -1, -0.866, -0.5}
        If cent.X < 0 Or cent.X >= width Then Return buf
        If cent.Y < 0 Or cent.Y >= height Then Return buf

        buf.Add(Me(CInt(cent.X), CInt(cent.Y)))
        Dim r As Double = 1
        ' Despite its name, minimumStdev holds the previous ring's average. Starting at
        ' Double.MaxValue lets the first ring always pass.
        Dim minimumStdev As Double = Double.MaxValue
        Do
            Dim cx(11) As Integer
            Dim cy(11) As Integer
            Dim cv(11) As Single
            Dim pbIdx As Integer = 0
            For i As Integer = 0 To cosArray.Length - 1
                Dim dx As Double = cent.X + r * cosArray(i)
                Dim dy As Double = cent.Y + r * sinArray(i)
                Dim px As Integer = CInt(dx)
                Dim py As Integer = CInt(dy)
                ' Rounded positions outside the image are skipped, so rings near the border
                ' contribute fewer samples.
                If 0 <= px And px < width And 0 <= py And py < height Then
                    Dim f As Boolean = False
                    For j As Integer = 0 To pbIdx - 1
                        If cx(j) = px And cy(j) = py Then
                            f = True
                            Exit For
                        End If
                    Next
                    If Not f Then
                        cv(pbIdx) = Me(px, py)
                        cx(pbIdx) = px
                        cy(pbIdx) = py
                        pbIdx += 1
                    End If
                End If
            Next
            ' Only the filled part of the array is sorted, so the darkest values come first.
            ' pbIdx*2\3 keeps 8 of 12, 1 of 2 and none of 1, and keeping none ends the profile.
            Array.Sort(cv, 0, pbIdx)
            Dim sum As Single = 0
            Dim cnt As Integer = 0
            Dim ave As Double = 0
            For i As Integer = 0 To pbIdx * 2 \ 3 - 1
                sum += cv(i)
                cnt += 1
            Next
            If cnt <= 0 Then Exit Do
            ave = sum / cnt
            ' The average must strictly decrease; an equal or higher average ends the loop.
            If ave >= minimumStdev Then Exit Do
            buf.Add(sum / cnt)
            minimumStdev = ave
            r += 1
        Loop

        Return buf
    End Function

    ''' <summary>
    ''' Main detection pass, writing star regions into mTiff's mask. It thresholds a Sobel edge
    ''' image and the mono brightness, seed-fills each candidate into a region and discards regions
    ''' smaller than MinimumStarSize. It then adds each region's bright interior, drops regions
    ''' whose interior spreads to their box edge, grows the rest by a distance based on size and
    ''' brightness, and marks them Edge. Pixels flagged in ProtectMapBuffer are reset to Normal at
    ''' the end, and the method returns True.
    ''' </summary>
    Public Function MakeEdge(ByVal skipInitGrayScale As Boolean) As Boolean
        Dim Tiff3 As cTiff
        Dim EdgeTiff As cTiff
        Dim sf As SeedFillClass

        RaiseEvent ProgressStart("処理の準備中", 0, height - 1, True, True)
        Tiff3 = mTiff.CloneAsMono(Channel)
        EdgeTiff = MakeEdgeTiff(Tiff3)
        Dim rectSize As New List(Of Rectangle)
        Dim ResultPoint As New List(Of System.Drawing.Point)
        Dim StdevBuf As New List(Of Double)
        Dim StarArea As New List(Of Integer)
        RaiseEvent ProgressStart("", 0, height - 1, True, True)

        For y As Integer = 0 To height - 1
            For x As Integer = 0 To width - 1
                ' Edge magnitudes and mono samples are on the 16-bit scale, while both thresholds
                ' are 0-255 values, hence the factor 256: EdgeThreshold 20 means a gradient of at
                ' least 5120.
                If CInt(EdgeTiff.Img(x, y, 0)) >= EdgeThreshold * 256 Then
                    mTiff.Mask(x, y) = eMask.ditect
                    Continue For
                End If
                If Tiff3.Img(x, y, 0) > BrightStarThreshold * 256 Then
                    mTiff.Mask(x, y) = eMask.ditect
                    Continue For
                End If
            Next
        Next

        ' One SeedFillClass instance is shared by all regions. BorderMeanValue and MaxValuePos are
        ' read from it right after each region's SeedFill.
        sf = New SeedFillClass(mTiff)

        For y As Integer = 0 To height - 1
            For x As Integer = 0 To width - 1
                If mTiff.Mask(x, y) = eMask.ditect Then
                    Dim rect As Rectangle
                    ' The region's pixels change from ditect to Ditect2, so the outer scan does
                    ' not start again inside it; rect is the region's bounding box.
                    rect = sf.SeedFill(x, y, eMask.Ditect2)
                    Dim b As Double = sf.BorderMeanValue(eRGB.Luminance)
                    ' A region too small in either dimension is returned to Normal and skipped.
                    ' With the default MinimumStarSize of 3, a streak 2 pixels wide is discarded
                    ' whatever its length.
                    If rect.Width < MinimumStarSize Or rect.Height < MinimumStarSize Then
                        For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                            For x_ As Integer = rect.X To rect.X + rect.Width - 1
                                If mTiff.Mask(x_, y_) = eMask.Ditect2 Then mTiff.Mask(x_, y_) = eMask.Normal
                            Next
                        Next
                        Continue For
                    End If
                    Dim averValue As Double = 0
                    Dim averCount As Integer = 0
                    Dim maxValue As Double = 0
                    Dim stardev As Double = 0 'no-star画像のなかでstarの部分に生じる雑音
                    For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                        For x_ As Integer = rect.X To rect.X + rect.Width - 1
                            If mTiff.Mask(x_, y_) = eMask.Ditect2 Then
                                Dim v As Double = Tiff3.ImgBuf(y_ * Tiff3.Width + x_)
                                averValue += v
                                averCount += 1
                                If v > maxValue Then maxValue = v
                                ' stardev adds up each pixel's excess over the border mean b;
                                ' divided by the count below, it gives the mean excess.
                                stardev += v - b
                            End If
                        Next
                    Next

                    ' The mean brightness of the edge pixels becomes the cut-off for the region's
                    ' still-Normal pixels. Those at least as bright form its core, which edge
                    ' detection leaves unmarked inside a ring of strong gradients.
                    Dim averRange As Double = averValue / averCount     'starのうち閾値を超える部分をこの値を超える部分にする

                    StdevBuf.Add(stardev / averCount)
                    rectSize.Add(rect)
                    ResultPoint.Add(sf.MaxValuePos(eRGB.Luminance))

                    Dim isThreshold As Boolean = False
                    For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                        For x_ As Integer = rect.X To rect.X + rect.Width - 1
                            If mTiff.Mask(x_, y_) = eMask.Normal And Tiff3.ImgBuf(x_ + Tiff3.Width * y_) >= averRange Then
                                mTiff.Mask(x_, y_) = eMask.Threshold
                                isThreshold = True
                            End If
                        Next
                    Next
                    ' Each core blob is filled to Expand2, and its pixels on the outer rows and
                    ' columns of rect are counted. A blob touching those lines more times than
                    ' rect's width or height goes back to Normal; any other blob joins the region
                    ' as Ditect2. Either fill changes the blob's value, so the scan does not visit
                    ' it again.
                    If isThreshold Then
                        'This routine examines whether a star have one or more cores.
                        Dim anyBlobCleared As Boolean = False
                        Dim anyBlobMerged As Boolean = False
                        For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                            For x_ As Integer = rect.X To rect.X + rect.Width - 1
                                If mTiff.Mask(x_, y_) = eMask.Threshold Then
                                    Dim brect As Rectangle = sf.SeedFill(x_, y_, eMask.Expand2)
                                    Dim outx As Integer = 0
                                    For yy As Integer = brect.Y To brect.Y + brect.Height - 1
                                        For xx As Integer = brect.X To brect.X + brect.Width - 1
                                            If mTiff.Mask(xx, yy) = eMask.Expand2 Then
                                                If xx = rect.X Or xx = rect.X + rect.Width - 1 Or yy = rect.Y Or yy = rect.Y + rect.Height - 1 Then
                                                    outx += 1
                                                End If
                                            End If
                                        Next
                                    Next
                                    If outx > rect.Width Or outx > rect.Height Then
                                        anyBlobCleared = True
                                        sf.SeedFill(x_, y_, eMask.Normal)
                                    Else
                                        anyBlobMerged = True
                                        sf.SeedFill(x_, y_, eMask.Ditect2)
                                    End If
                                End If
                            Next
                        Next
                        ' If every blob was rejected and none was kept, the whole region is
                        ' returned to Normal.
                        If anyBlobCleared And Not anyBlobMerged Then
                            For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                                For x_ As Integer = rect.X To rect.X + rect.Width - 1
                                    If mTiff.Mask(x_, y_) = eMask.Ditect2 Then mTiff.Mask(x_, y_) = eMask.Normal
                                Next
                            Next
                        End If
                    End If

                    ' starcont becomes the region's mean excess over its border mean, and stardev2
                    ' the square root of its pixel count (a side length for a compact region).
                    Dim starcont As Double = 0
                    Dim starcount As Integer = 0
                    Dim stardev2 As Double = 0
                    For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                        For x_ As Integer = rect.X To rect.X + rect.Width - 1
                            If mTiff.Mask(x_, y_) = eMask.Ditect2 Then
                                starcont += Tiff3.Img(x_, y_, 0) - b
                                starcount += 1
                            End If
                        Next
                    Next
                    If starcount > 0 Then starcont /= starcount
                    stardev2 = Math.Sqrt(starcount)
                    ' expand = AutoExpandDotsPercent * (stardev2/20 * starcont/65535)^1.5, capped
                    ' at MaximumStarSize, then reduced by stardev2/2 and floored at 0; the Integer
                    ' target rounds each step. With the defaults 25 and 10, 100 pixels at the full
                    ' excess of 65535 give 25 * 0.5^1.5 = 8.84, rounded to 9, minus 5, so 4
                    ' pixels. 400 pixels at half excess give 9 minus 10, so no growth.
                    Dim expand As Integer = AutoExpandDotsPercent * (stardev2 / 20 * starcont / 65535) ^ 1.5
                    If expand > MaximumStarSize Then expand = MaximumStarSize
                    expand -= stardev2 / 2
                    If expand < 0 Then expand = 0
                    If expand > 0 Then

                        ' r is the search box, grown by expand on every side and clamped to the
                        ' image.
                        Dim r As Rectangle = expandBound(rect, expand)
                        Dim expand2 As Integer = expand * expand
                        ' The region is switched to Expand2 so its pixels can be told apart from
                        ' the new Expand marks. Because the new marks are Expand and not Expand2,
                        ' growth does not spread from one new pixel to the next.
                        sf.SeedFill(x, y, eMask.Expand2)
                        For y2 As Integer = r.Y To r.Y + r.Height - 1
                            For x2 As Integer = r.X To r.X + r.Width - 1
                                ' Only Normal pixels can be grown into. For each one, the square
                                ' of side 2*expand+1 around it is searched for a region pixel
                                ' within Euclidean distance expand.
                                If mTiff.Mask(x2, y2) <> eMask.Normal Then Continue For
                                Dim x3 As Integer = x2 - expand
                                Dim x4 As Integer = x2 + expand
                                Dim y3 As Integer = y2 - expand
                                Dim y4 As Integer = y2 + expand
                                If x3 < r.X Then x3 = r.X
                                If x4 >= r.X + r.Width Then x4 = r.X + r.Width - 1
                                If y3 < r.Y Then y3 = r.Y
                                If y4 >= r.Y + r.Height Then y4 = r.Y + r.Height - 1
                                For y_ As Integer = y3 To y4
                                    For x_ As Integer = x3 To x4
                                        If mTiff.Mask(x_, y_) = eMask.Expand2 Then
                                            If (x2 - x_) * (x2 - x_) + (y2 - y_) * (y2 - y_) <= (expand2) Then
                                                mTiff.Mask(x2, y2) = eMask.Expand
                                                ' One hit is enough; the GoTo leaves both inner
                                                ' loops and moves on to the next x2.
                                                GoTo HH1
                                            End If
                                        End If
                                    Next
                                Next
HH1:
                            Next
                        Next
                        ' Returns the region to Ditect2 so the final pass can relabel it. Grown
                        ' pixels stay Expand, including those outside rect.
                        sf.SeedFill(x, y, eMask.Ditect2)

                    End If
                    ' The region ends up as Edge, which RemoveStar and its variants look for, and
                    ' the outer scan no longer sees it as ditect.
                    For y_ As Integer = rect.Y To rect.Y + rect.Height - 1
                        For x_ As Integer = rect.X To rect.X + rect.Width - 1
                            If mTiff.Mask(x_, y_) = eMask.Ditect2 Then mTiff.Mask(x_, y_) = eMask.Edge
                        Next
                    Next
                End If
            Next
        Next

        ' ProtectMapBuffer is read through the Tiff property, which returns mTiff. Any positive
        ' entry resets that pixel to Normal, whatever mark it received above.
        For y_ As Integer = 0 To mTiff.Height - 1
            For x_ As Integer = 0 To mTiff.Width - 1
                If Tiff.ProtectMapBuffer IsNot Nothing Then
                    If Tiff.ProtectMapBuffer(x_ + y_ * width) > 0 Then
                        mTiff.Mask(x_, y_) = eMask.Normal
                    End If
                End If
            Next
        Next


        RaiseEvent ProgressEnd()
        Return True
    End Function
    Public Sub debmask(rect As Rectangle)
        For y As Integer = rect.X To rect.X + rect.Width - 1

        Next y
        For x As Integer = rect.Y To rect.Y + rect.Height - 1

            For x_ As Integer = rect.X To rect.X + rect.Width - 1
                Select Case mTiff.Mask(x_, x)
                    Case eMask.Normal
                    Case eMask.Edge
                    Case eMask.Threshold
                    Case eMask.Expand
                    Case eMask.Expand2
                    Case eMask.Extended
                    Case eMask.Ditect2
                End Select
            Next x_
        Next x
    End Sub
    Public Sub dispalpha(col As Integer, row As Integer, len As Integer)
        For x As Integer = col To col + len - 1
            If x >= mTiff.Width Then Exit For
        Next
    End Sub
    Public Sub debugalpha(rect As Rectangle)
        For y As Integer = rect.Y To rect.Y + rect.Height - 1

            For x As Integer = rect.X To rect.X + rect.Width - 1
                Select Case mTiff.Mask(x, y)
                    Case eMask.Edge
                    Case eMask.Threshold
                    Case eMask.Expand
                    Case eMask.Expand2
                    Case eMask.Extended
                    Case eMask.ditect
                End Select
            Next x
        Next y
    End Sub

    ''' <summary>
    ''' Alternative detection on the 0-255 grayscale. It marks Sobel edges, widens edges on very
    ''' bright pixels to a 5x5 block, fills small enclosed gaps and then runs DetectBrightStar. It
    ''' returns False when a Progress handler cancels and True otherwise; a cancelled grayscale
    ''' build goes straight to the cancel exit.
    ''' </summary>
    Public Function MakeEdge_(ByVal skipInitGrayScale As Boolean) As Boolean

        Dim cancel As Boolean = False

        RaiseEvent ProgressStart("処理の準備中", 0, height - 1, True, True)
        Dim x As Integer
        Dim y As Integer
        Dim bufy(,) As UInt16
        Dim p As Integer

        ' The existing grayscale is reused only if requested and its length still equals
        ' width*height; otherwise it is rebuilt with a 5x5 blur. Because of OrElse,
        ' initStarGrayScale runs only when reuse is not possible.
        If (skipInitGrayScale And (width * height = grayscale.Length)) OrElse initStarGrayScale(2) Then
            RaiseEvent ProgressStart("", 0, height - 1, True, True)
            ReDim bufy(width - 1, height - 1)
            p = 0

            '比較的大きい星があるエッジ　を黒レベル付近に落とす
            If EdgeThreshold < 1000 Then
                ' The edge pass runs only while EdgeThreshold is below 1000, so the
                ' SmallStarSensitive value of 1000000 switches it off.
                For y = 0 To height - 1
                    If (y Mod 64) = 0 Then
                        RaiseEvent Progress("星領域検出中...", y, cancel)
                        If cancel Then GoTo CancelExit
                    End If
                    For x = 0 To width - 1
                        Dim v_x As Integer
                        Dim v_y As Integer
                        processFilter(y, x, mask_x, v_x)
                        processFilter(y, x, mask_y, v_y)

                        ' The magnitude is on the 0-255 scale here and is compared with
                        ' EdgeThreshold directly, without the factor 256 used in MakeEdge.
                        Dim n As Integer = CInt(Math.Sqrt(v_x * v_x + v_y * v_y))
                        bufy(x, y) = CUShort(n)
                        If n >= EdgeThreshold Then
                            mTiff.SetMask(x, y, eMask.Edge)
                            Dim tg31 As Double = mTiff.GetPixelFGray(x, y)

                            ' 655.35 * (100 - percent) is that percentage measured down from the
                            ' top of the 16-bit range. With percent 25 it is 49151.25, so edge
                            ' pixels in the brightest quarter mark their whole 5x5 neighbourhood,
                            ' clipped to the image.
                            If tg31 >= 655.35 * (100 - Me.AutoExpandDotsPercent) Then
                                For y1 As Integer = y - 2 To y + 2
                                    If y1 < 0 Or y1 >= mTiff.Height Then Continue For
                                    For x1 As Integer = x - 2 To x + 2
                                        If x1 < 0 Or x1 >= mTiff.Width Then Continue For
                                        mTiff.SetMask(x1, y1, eMask.Edge)
                                    Next
                                Next
                            End If

                        End If
                        p += 1
                    Next
                Next
            End If

            ' Gap pass: an unmarked pixel is filled when a marked pixel, or the image border, lies
            ' within maxCnt = 3 steps in each of the four directions.
            For y = 0 To height - 1
                If (y Mod 64) = 0 Then
                    RaiseEvent Progress("星領域検出中...", y, cancel)
                    If cancel Then GoTo CancelExit
                End If
                For x = 0 To width - 1
                    ' GetMask > 0 treats any nonzero mask value as already marked.
                    If mTiff.GetMask(x, y) > 0 Then Continue For
                    Dim maxCnt As Integer = 3

                    Dim x1 As Integer = x
                    Dim x2 As Integer = x
                    Dim y1 As Integer = y
                    Dim y2 As Integer = y
                    Dim x_, y_ As Integer
                    ' Walking left, x1 follows the last unmarked pixel. Going more than 3 steps
                    ' without meeting a mark abandons this pixel through NextX. Reaching column 0
                    ' ends the walk with x1 = 0, so the border counts as a boundary.
                    For x_ = x - 1 To 0 Step -1
                        If x - x_ > maxCnt Then GoTo NextX
                        If mTiff.GetMask(x_, y) <> 0 Then Exit For
                        x1 = x_
                    Next
                    For x_ = x + 1 To width - 1
                        If x_ - x > maxCnt Then GoTo NextX
                        If mTiff.GetMask(x_, y) <> 0 Then Exit For
                        x2 = x_
                    Next
                    For y_ = y - 1 To 0 Step -1
                        If y - y_ > maxCnt Then GoTo NextX
                        If mTiff.GetMask(x, y_) <> 0 Then Exit For
                        y1 = y_
                    Next
                    For y_ = y + 1 To height - 1
                        If y_ - y > maxCnt Then GoTo NextX
                        If mTiff.GetMask(x, y_) <> 0 Then Exit For
                        y2 = y_
                    Next
                    If x2 - x1 > maxCnt + maxCnt + 1 Then Continue For
                    If y2 - y1 > maxCnt + maxCnt + 1 Then Continue For
                    ' The horizontal and vertical runs through (x, y) become Edge. Example: marks
                    ' at x-2, x+2, y-1 and y+3 fill x-1..x+1 on row y and y..y+2 in column x.
                    ' Later pixels in the same scan see marks set here, so the result depends on
                    ' scan order.
                    For x_ = x1 To x2
                        mTiff.SetMask(x_, y, eMask.Edge)
                    Next x_
                    For y_ = y1 To y2
                        mTiff.SetMask(x, y_, eMask.Edge)
                    Next y_
NextX:
                Next x
            Next y

            ' Bright pixels not already marked Edge become Threshold; see DetectBrightStar.
            DetectBrightStar()

            RaiseEvent ProgressEnd()
            Return True
        End If
CancelExit:
        RaiseEvent ProgressEnd()
        Return False
    End Function

    ''' <summary>
    ''' Grows rect by dots on every side and clamps it to the image. Example: (5, 5, 4x4) with dots
    ''' 3 in an image 10 pixels wide gives x0 = 2 and x1 = 11, clamped to 9, so width 8.
    ''' </summary>
    Private Function expandBound(ByVal rect As Rectangle, ByVal dots As Integer) As Rectangle
        Dim x0, y0, x1, y1 As Integer

        x0 = rect.X
        x1 = rect.X + rect.Width - 1
        y0 = rect.Y
        y1 = rect.Y + rect.Height - 1
        x0 -= dots
        y0 -= dots
        x1 += dots
        y1 += dots
        If x0 < 0 Then x0 = 0
        If y0 < 0 Then y0 = 0
        If x1 >= width Then x1 = width - 1
        If y1 >= height Then y1 = height - 1
        Return New Rectangle(x0, y0, x1 - x0 + 1, y1 - y0 + 1)
    End Function

    ''' <summary>
    ''' Grows rect in place to include (x, y). A width-0 rectangle counts as empty and becomes the
    ''' 1x1 box at the point.
    ''' </summary>
    Private Sub refreshBound(ByRef rect As Rectangle, ByVal x As Integer, ByVal y As Integer)
        Dim x0, y0, x1, y1 As Integer

        If rect.Width = 0 Then
            rect.X = x
            rect.Y = y
            rect.Width = 1
            rect.Height = 1
            Return
        End If
        x0 = rect.X
        y0 = rect.Y
        x1 = x0 + rect.Width - 1
        y1 = y0 + rect.Height - 1
        If x < x0 Then x0 = x
        If x > x1 Then x1 = x
        If y < y0 Then y0 = y
        If y > y1 Then y1 = y
        rect.X = x0
        rect.Y = y0
        rect.Width = x1 - x0 + 1
        rect.Height = y1 - y0 + 1
    End Sub

    ''' <summary>
    ''' Scan-line flood fill on mTiff's mask: the 4-connected region sharing the seed's mask value
    ''' becomes fillcolor. Returns the region's bounding box. A seed already equal to fillcolor
    ''' returns a width-0 rectangle at X = -1, so loops over it do not run.
    ''' </summary>
    Private Function SeedFill(ByVal x As Integer, ByVal y As Integer, ByVal fillcolor As Integer) As Rectangle
        ' xmin = -1 means no span has been filled yet; the first span sets all four bounds.
        Dim xmin As Integer = -1
        Dim xmax As Integer = 0
        Dim ymin As Integer = 0
        Dim ymax As Integer = 0
        ' m0 is the value being replaced; only pixels still equal to it join the region, so
        ' neighbouring regions with other mask values stop the fill.
        Dim m0 As Integer = CInt(mTiff.Mask(x, y))

        If m0 = fillcolor Then
            Return New Rectangle(-1, 0, 0, 0)
        End If
        Dim Q As New Queue(Of System.Drawing.Point)
        Q.Enqueue(New System.Drawing.Point(x, y))
        Dim lx As Integer
        Dim rx As Integer
        Dim cp As System.Drawing.Point
        Do While Q.Count > 0
            cp = Q.Dequeue
            ' Neighbouring spans can queue the same point more than once; if its span is already
            ' filled, the point is skipped.
            If CInt(mTiff.Mask(cp.X, cp.Y)) = fillcolor Then GoTo skip1
            lx = cp.X
            ' Extends left, and then right, while the mask still has the seed's original value m0.
            Do While lx >= 1
                If CInt(mTiff.Mask(lx - 1, cp.Y)) <> m0 Then Exit Do
                lx -= 1
            Loop
            ' If the For loop ends without Exit For, rx is left at Width-1, the last column; a
            ' start in the last column leaves rx = cp.X.
            For rx = cp.X To mTiff.Width - 2
                If CInt(mTiff.Mask(rx + 1, cp.Y)) <> m0 Then Exit For
            Next
            For ix As Integer = lx To rx
                mTiff.Mask(ix, cp.Y) = CType(fillcolor, eMask)
            Next
            If xmin = -1 Then
                xmin = lx
                xmax = rx
                ymin = cp.Y
                ymax = cp.Y
            Else
                If lx < xmin Then xmin = lx
                If rx > xmax Then xmax = rx
                If cp.Y < ymin Then ymin = cp.Y
                If cp.Y > ymax Then ymax = cp.Y
            End If
            ' The rows below and above are scanned only across the filled span lx..rx; runs that
            ' extend beyond it are completed when their queued point is expanded.
            If cp.Y < height - 1 Then
                scanLine(lx, rx, cp.Y + 1, m0, Q)
            End If
            If cp.Y > 0 Then
                scanLine(lx, rx, cp.Y - 1, m0, Q)
            End If
skip1:
        Loop

        Return New Rectangle(xmin, ymin, xmax - xmin + 1, ymax - ymin + 1)
    End Function

    ''' <summary>
    ''' Queues one point per run of targetcolor within x1..x2 on row y: the rightmost pixel of the
    ''' run inside that range. Example: range 2..9 with the target value at 3 to 5 and at 8 queues
    ''' (5, y) and (8, y).
    ''' </summary>
    Private Sub scanLine(ByVal x1 As Integer, ByVal x2 As Integer, ByVal y As Integer, ByVal targetcolor As Integer, ByRef Q As Queue(Of System.Drawing.Point))
        Dim x As Integer
        x = x1
        Do While x <= x2
            Do While x <= x2
                If mTiff.GetMask(x, y) = targetcolor Then Exit Do
                x += 1
            Loop
            If x > x2 Then Return
            Do While x <= x2
                If mTiff.GetMask(x, y) <> targetcolor Then Exit Do
                x += 1
            Loop
            Q.Enqueue(New System.Drawing.Point(x - 1, y))
        Loop
    End Sub

    ''' <summary>
    ''' The same scan-line fill, over a flat row-major byte buffer of the current width instead of
    ''' mTiff's mask; fillcolor must fit in a Byte.
    ''' </summary>
    Private Function SeedFill(ByRef buf() As Byte, ByVal x As Integer, ByVal y As Integer, ByVal fillcolor As Integer) As Rectangle
        Dim xmin As Integer = -1
        Dim xmax As Integer = 0
        Dim ymin As Integer = 0
        Dim ymax As Integer = 0
        Dim m0 As Integer = buf(x + y * width)

        If m0 = fillcolor Then
            Return New Rectangle(-1, 0, 0, 0)
        End If
        Dim Q As New Queue(Of System.Drawing.Point)
        Q.Enqueue(New System.Drawing.Point(x, y))
        Dim lx As Integer
        Dim rx As Integer
        Dim cp As System.Drawing.Point
        Do While Q.Count > 0
            cp = Q.Dequeue
            If buf(cp.X + cp.Y * width) = fillcolor Then GoTo skip1
            lx = cp.X
            Do While lx >= 1
                If buf((lx - 1 + cp.Y * width)) <> m0 Then Exit Do
                lx -= 1
            Loop
            For rx = cp.X To width - 2
                If buf(rx + 1 + cp.Y * width) <> m0 Then Exit For
            Next
            For ix As Integer = lx To rx
                buf((ix + cp.Y * width)) = CByte(fillcolor)
            Next
            If xmin = -1 Then
                xmin = lx
                xmax = rx
                ymin = cp.Y
                ymax = cp.Y
            Else
                If lx < xmin Then xmin = lx
                If rx > xmax Then xmax = rx
                If cp.Y < ymin Then ymin = cp.Y
                If cp.Y > ymax Then ymax = cp.Y
            End If
            If cp.Y < height - 1 Then
                scanLine(buf, lx, rx, cp.Y + 1, m0, Q)
            End If
            If cp.Y > 0 Then
                scanLine(buf, lx, rx, cp.Y - 1, m0, Q)
            End If
skip1:
        Loop

        Return New Rectangle(xmin, ymin, xmax - xmin + 1, ymax - ymin + 1)
    End Function

    ''' <summary>
    ''' Byte-buffer counterpart of the scanLine above, indexing buf at x + y*width.
    ''' </summary>
    Private Sub scanLine(ByRef buf() As Byte, ByVal x1 As Integer, ByVal x2 As Integer, ByVal y As Integer, ByVal targetcolor As Integer, ByRef Q As Queue(Of System.Drawing.Point))
        Dim x As Integer
        x = x1
        Do While x <= x2
            Do While x <= x2
                If buf((x + y * width)) = targetcolor Then Exit Do
                x += 1
            Loop
            If x > x2 Then Return
            Do While x <= x2
                If buf((x + y * width)) <> targetcolor Then Exit Do
                x += 1
            Loop
            Q.Enqueue(New System.Drawing.Point(x - 1, y))
        Loop
    End Sub

    ''' <summary>
    ''' Running sums and darkest pixel for a three-step pattern: reset with initRGBSum, add each
    ''' pixel with addRGBSum, then read rAvg, gAvg and bAvg.
    ''' </summary>
    Private rsum, gsum, bsum, rgbcnt As Integer
    Private rmin, gmin, bmin As Integer

    Private Sub initRGBSum()
        rsum = 0
        gsum = 0
        bsum = 0
        rgbcnt = 0
        rmin = 0
        gmin = 0
        bmin = 0
        ' vmin starts at 3 * 65535, so the first pixel whose channel sum is below that becomes the
        ' minimum.
        vmin = 65535 * 3
    End Sub
    Dim vmin As Integer
    Private Sub addRGBSum(ByVal r As Integer, ByVal g As Integer, ByVal b As Integer)
        rsum += r
        gsum += g
        bsum += b
        rgbcnt += 1
        ' The darkest pixel is judged by r+g+b; on a tie the earlier pixel is kept.
        If r + g + b < vmin Then
            vmin = r + g + b
            rmin = r
            gmin = g
            bmin = b
        End If
    End Sub

    Private ReadOnly Property rAvg() As Integer
        Get
            If rgbcnt = 0 Then Return 0
            ' Integer division truncates: sums of 301 over 3 pixels give 100. With no pixels the
            ' result is 0.
            Return rsum \ rgbcnt
        End Get
    End Property

    Private ReadOnly Property gAvg() As Integer
        Get
            If rgbcnt = 0 Then Return 0
            Return gsum \ rgbcnt
        End Get
    End Property

    Private ReadOnly Property bAvg() As Integer
        Get
            If rgbcnt = 0 Then Return 0
            Return bsum \ rgbcnt
        End Get
    End Property

    Dim SinD() As Double
    Dim CosD() As Double
    ''' <summary>
    ''' Tables for whole degrees from 0 to 360 inclusive, so index 360 is valid.
    ''' </summary>
    Private Sub InitSinCosTable()
        ReDim SinD(360)
        ReDim CosD(360)
        For i As Integer = 0 To 360
            Dim r As Double = i / (180.0 / Math.PI)
            SinD(i) = Math.Sin(r)
            CosD(i) = Math.Cos(r)
        Next
    End Sub

    'ノーマルマスクの帯コンポジットの処理

    Public Function RepairBrush(rect As Rectangle) As Boolean
        ' Refills the Threshold region found from the Edge marks. Each masked pixel's value is
        ' compared with a reconstruction (the pixel minus its 5x5 neighbour mean plus cp.GetZ at
        ' that position) and replaced by it where the test passes. An alpha that is highest close
        ' to the OutBoundList points keeps more of the original there. tgTiff0 is a scratch clone
        ' holding the neighbour means and the alpha.
        Dim tgTiff0 As cTiff

        tgTiff0 = mTiff.Clone(False)
        Dim cp As New cPlane
        Dim rect0 As New Rectangle

        Dim sf As New SeedFillClass(mTiff)
        Dim gap_ As Integer
        ' Exit For leaves only the x loop, so each row starts at most one fill, from its leftmost
        ' Edge pixel. Later rows can start further fills, and rect0 keeps the bounding box of the
        ' last one.
        For y1_ As Integer = 0 To mTiff.Height - 1
            For x1_ As Integer = 0 To mTiff.Width - 1
                If mTiff.GetMask(x1_, y1_) = eMask.Edge Then
                    rect0 = sf.SeedFill(x1_, y1_, eMask.Threshold)
                    Exit For
                End If
            Next
        Next
        ' gap_ is a twentieth of rect0's shorter side, capped at 20; a 150x90 box gives 4. A gap_
        ' of 0 builds an empty Gauss map whose IntValue is always 0, so no alpha is raised.
        gap_ = IIf(rect0.Width < rect0.Height, rect0.Width, rect0.Height) \ 20
        If gap_ > 20 Then gap_ = 20
        Dim gm As New cGaussMap(gap_)
        ' Around every OutBoundList point, the alpha of Threshold pixels within the square of
        ' radius gap_ is raised to the Gauss map value, keeping the larger value where squares
        ' overlap.
        For ig As Integer = 0 To sf.OutBoundListCount - 1
            Dim gp As System.Drawing.Point = sf.OutBoundList(ig)
            For y1_ As Integer = -gap_ To gap_
                Dim y2_ As Integer = gp.Y + y1_
                If y2_ < 0 Or y2_ >= mTiff.Height Then Continue For
                For x1_ As Integer = -gap_ To gap_
                    Dim x2_ As Integer = gp.X + x1_
                    If x2_ < 0 Or x2_ >= mTiff.Width Then Continue For
                    If mTiff.GetMask(x2_, y2_) = eMask.Threshold Then
                        Dim ii_ As Integer = (y2_ * tgTiff0.Width + x2_)
                        Dim ap As Integer = gm.IntValue(x1_, y1_)
                        Dim aav As Integer = tgTiff0.AlphaBuffer(ii_)
                        If ap > aav Then tgTiff0.AlphaBuffer(ii_) = CByte(ap)
                    End If
                Next x1_
            Next y1_
        Next ig
        For ipx As Integer = 0 To mTiff.SamplesPerPixel - 1
            ' cp is rebuilt for each channel from the OutBoundList points' values; GetZ is then
            ' read at the image centre and at each masked pixel.
            cp.Clear()
            For i1 As Integer = 0 To sf.OutBoundListCount - 1
                Dim px As Integer = sf.OutBoundList(i1).X
                Dim py As Integer = sf.OutBoundList(i1).Y
                cp.AddPoint(px, py, mTiff.Img(px, py, ipx))
            Next
            Dim minNeighbour As Single = 65535
            Dim maskedSum As Single = 0
            Dim cntDiff As Integer = 0
            For y1_ As Integer = 0 To mTiff.Height - 1
                For x1_ As Integer = 0 To mTiff.Width - 1
                    If mTiff.GetMask(x1_, y1_) = eMask.Threshold Then
                        ' Mean of the 5x5 neighbourhood without the centre. minNeighbour collects the
                        ' smallest neighbour value over the whole channel.
                        Dim sum As Single = 0
                        Dim cntSum As Integer = 0
                        For y2_ As Integer = y1_ - 2 To y1_ + 2
                            If y2_ < 0 Or y2_ >= mTiff.Height Then Continue For
                            For x2_ As Integer = x1_ - 2 To x1_ + 2
                                If x2_ < 0 Or x2_ >= mTiff.Width Then Continue For
                                If x2_ = x1_ And y2_ = y1_ Then Continue For
                                Dim neighbour As Single = mTiff.Img(x2_, y2_, ipx)
                                If minNeighbour > neighbour Then minNeighbour = neighbour
                                sum += neighbour
                                cntSum += 1
                            Next x2_
                        Next y2_
                        ' Neighbour means are read from mTiff, which this pass does not change,
                        ' and written to the clone.
                        If cntSum > 0 Then tgTiff0.Img(x1_, y1_, ipx) = sum / cntSum
                        ' maskedSum is a sum of the masked pixels' own values, and aveDiff below is
                        ' their mean.
                        maskedSum += mTiff.Img(x1_, y1_, ipx)
                        cntDiff += 1
                    End If
                Next x1_
            Next y1_
            ' cz0 is cp's value at the image centre. When there is no masked pixel, it also stands
            ' in for the masked mean.
            Dim cz0 As Single = CSng(cp.GetZ(mTiff.Width / 2, mTiff.Height / 2))
            Dim aveDiff As Single
            If cntDiff > 0 Then aveDiff = maskedSum / cntDiff Else aveDiff = cz0
            Dim brightstar As Boolean = False
            ' RepairMode selects bright or dark handling; Auto treats the region as bright when
            ' its mean exceeds cz0.
            If RepairMode = eRepairMode.Bright Then
                brightstar = True
            ElseIf RepairMode = eRepairMode.Dark Then
                brightstar = False
            Else
                brightstar = (aveDiff > cz0)
            End If
            ' pDiff is cz0 minus the darkest neighbour seen; 2 % of it is the tolerance used in
            ' the tests below.
            Dim pDiff As Single = cz0 - minNeighbour
            For y1_ As Integer = 0 To mTiff.Height - 1
                For x1_ As Integer = 0 To mTiff.Width - 1
                    If mTiff.GetMask(x1_, y1_) = eMask.Threshold Then
                        Dim v As Single = mTiff.Img(x1_, y1_, ipx)
                        ' v2 replaces the pixel's local 5x5 mean with cp's value, keeping the
                        ' pixel's deviation from that mean.
                        Dim v2 As Single = v + cp.GetZ((x1_), y1_) - tgTiff0.Img(x1_, y1_, ipx)
                        Dim g As Single
                        Dim cs As Integer = tgTiff0.AlphaBuffer(y1_ * tgTiff0.Width + x1_)
                        ' g is either 0 or 1. In bright mode the pixel is replaced when v exceeds
                        ' v2 minus the tolerance; in dark mode it is replaced when v does not.
                        If brightstar Then
                            If v > (v2 - pDiff * 0.02) Then g = 1 Else g = 0   '加減数値はエッジ画像を見ながら慎重に調整すべし
                        Else
                            If v > v2 - pDiff * 0.02 Then g = 0 Else g = 1  '加減数値はエッジ画像を見ながら慎重に調整すべし
                        End If
                        'g=0:元画像をそのまま出力  g=1:完全に整形されたデータを出力 0<g<1 元画像を混ぜた状態で出力
                        If g > 0 Then
                            ' cs weights the original value: cs = 0 writes v2 in full and cs = 255
                            ' keeps v. Example: v = 1000, v2 = 800 and cs = 51 give (800*204 +
                            ' 1000*51)/255 = 840.
                            mTiff.Img(x1_, y1_, ipx) = ((v2 * g + v * (1 - g)) * (255 - cs) + v * cs) / 255
                        End If
                    End If
                Next
            Next
        Next
    End Function

    Private Function CalcDistance(ByVal x As Integer, ByVal y As Integer) As Double
        Return Math.Sqrt(x * x + y * y)
    End Function

    '輝星消去ルーチン２
    '  星消し後の空き部分に回りの画素のグレー値を配分設定する
    '  この処理は画素の連続性を乱すため、落ち着いた感じにする為にもう一度ぼかし処理を入れる必要があるかも
    Public Function RemoveStar2(rect As Rectangle) As Boolean
        ' For each region inside rect, finds the brightest pixel and builds a profile of the
        ' medians of surrounding Normal pixels, step by step outward. The falling part of that
        ' profile is flattened down to its end level with a spline fit, and the region's own
        ' pixels are set to that level. It reads and writes Img0 at channel index 0 only, and
        ' clears the mask when done.
        Dim x, y As Integer
        Dim tgTiff0 As cTiff = mTiff.Clone(False)

        ' Every marked pixel in rect becomes Edge, so each region is found from a single seed
        ' below.
        For y = rect.Y To rect.Y + rect.Height - 1
            For x = rect.X To rect.X + rect.Width - 1
                If mTiff.Mask(x, y) <> eMask.Normal Then
                    mTiff.Mask(x, y) = eMask.Edge
                End If
            Next
        Next

        For y = rect.Y To rect.Y + rect.Height - 1
            For x = rect.X To rect.X + rect.Width - 1
                If mTiff.Mask(x, y) <> eMask.Edge Then Continue For

                ' A new SeedFillClass fills the region to Threshold; its other pixels are then no
                ' longer Edge, and the scan skips them.
                Dim mk As Rectangle = New SeedFillClass(mTiff).SeedFill(x, y, eMask.Threshold)
                Dim mv As Single = Single.MinValue
                Dim mp As New System.Drawing.Point
                For y2 As Integer = mk.Y To mk.Y + mk.Height - 1
                    For x2 As Integer = mk.X To mk.X + mk.Width - 1
                        If mTiff.Mask(x2, y2) = eMask.Threshold Then
                            Dim gv As Single = mTiff.Img(x2, y2, 0)
                            If gv > mv Then
                                mv = gv
                                mp = New Point(x2, y2)
                            End If
                        End If
                    Next
                Next

                Dim AntLen As Integer = 100
                Dim sx As Integer = 0
                Dim sy As Integer = 0
                Dim background(AntLen) As Double
                ' background(i) holds the median of the Normal pixels at the offsets
                ' Distance.Array(i) around mp; index 0 is the peak pixel itself.
                background(0) = mTiff.Img0(mp.X, mp.Y, 0)
                Dim iMp As Double = 50
                Dim lastI As Integer = 0
                For i As Integer = 1 To AntLen
                    Dim field As List(Of Point) = Distance.Array(i)
                    Dim sum As Double = 0.0
                    Dim hstv As New List(Of Double)
                    For Each p As Point In field
                        Dim z As New Point(p.X + mp.X, p.Y + mp.Y)

                        If mTiff.IsInside(z.X, z.Y) AndAlso mTiff.Mask(z.X, z.Y) = eMask.Normal Then
                            ' sy records the first step that reaches any Normal pixel, where the
                            ' region ends.
                            If sy = 0 Then sy = i
                            hstv.Add(mTiff.Img0(z.X, z.Y, 0))
                        End If
                    Next p
                    If hstv.Count > 0 Then
                        hstv.Sort()
                        sum = hstv(hstv.Count \ 2)
                        background(i) = sum
                        lastI = i
                        ' The profile ends at step sx when the previous median is less than 50
                        ' (iMp) above the current one. For medians 900, 600, 400 and 370 it stops
                        ' at the 370 step.
                        If sy < i And background(i - 1) < sum + iMp Then
                            sx = i
                            Exit For
                        End If
                    End If
                Next i
                ' When the profile never ends, the last measured distance gives the level.
                Dim ben As Double = background(If(sx = 0, lastI, sx))

                ' The halo is corrected only when sx - sy is at least 4. The spline runs through
                ' four knots at sy, one third, two thirds and sx; for example steps 2, 5, 8 and 11
                ' when sy = 2 and sx = 11.
                If sx - sy >= 4 Then
                    Dim dx() As Double = {sy, sy + (sx - sy) / 3, sy + (sx - sy) * 2 / 3, sx}
                    Dim dy() As Double = {background(sy), background(sy + (sx - sy) \ 3), background(sy + (sx - sy) * 2 \ 3), background(sx)}
                    Dim sp As New SplineClass(dx, dy)
                    For i As Integer = sy To sx
                        Dim field As List(Of Point) = Distance.Array(i)
                        For Each p As Point In field
                            Dim z As New Point(p.X + mp.X, p.Y + mp.Y)

                            If mTiff.IsInside(z.X, z.Y) AndAlso mTiff.Mask(z.X, z.Y) = eMask.Normal Then
                                With mTiff
                                    ' Each Normal pixel in those steps loses the spline's excess
                                    ' over ben at its distance from mp, which pulls the halo down
                                    ' to the end level.
                                    .Img0(z.X, z.Y, 0) -= (sp(Distance.Dist(mp.X - z.X, mp.Y - z.Y)) - ben)
                                End With
                            End If
                        Next p
                    Next i
                End If
                For y2 As Integer = mk.Y To mk.Y + mk.Height - 1
                    For x2 As Integer = mk.X To mk.X + mk.Width - 1
                        If mTiff.Mask(x2, y2) = eMask.Threshold Then
                            ' Region pixels take the end level ben and return to Normal, so the
                            ' outer scan does not process them again.
                            mTiff.Img0(x2, y2, 0) = ben
                            mTiff.Mask(x2, y2) = eMask.Normal
                        End If
                    Next
                Next
            Next
        Next
        mTiff.ClearMask()
        Return True
    End Function

    '輝星消去ルーチン２（これが標準で使われてる消去方法）
    '  星消し後の空き部分に回りの画素のグレー値を配分設定する
    '  この処理は画素の連続性を乱すため、落ち着いた感じにする為にもう一度ぼかし処理を入れる必要があるかも

    Public Function RemoveStar(ByVal rect As System.Drawing.Rectangle) As Boolean
        ' Refills each marked region in rect from its surroundings. Per channel, every region
        ' pixel takes a random pick among the Normal pixels next to roughly 16 evenly spaced
        ' OutBoundList points, read from an untouched copy. Extended pixels mix the pick with the
        ' original by the weight stored in their mask. Progress and cancel are offered only when
        ' rect is the whole image; the mask is cleared at the end, and False is returned on
        ' cancel.
        Dim x, y As Integer
        Dim cancel As Boolean = False
        ' over is True only for a rect of the full image size; smaller repairs run without
        ' progress events.
        Dim over As Boolean = rect.Width = mTiff.ImageWidth And rect.Height = mTiff.ImageLength
        Dim tgTiff0 As cTiff

        If over Then RaiseEvent ProgressStart("処理の準備中", 0, height - 1, True, True)
        ' tgTiff0 is taken before any pixel changes, so every pick reads original values rather
        ' than values filled earlier in this call.
        tgTiff0 = mTiff.Clone(False)
        Dim rand As New System.Random

        For y = rect.Y To rect.Y + rect.Height - 1
            For x = rect.X To rect.X + rect.Width - 1
                If mTiff.Mask(x, y) <> eMask.Normal Then
                    mTiff.Mask(x, y) = eMask.Edge
                End If
            Next x
        Next y
        RaiseEvent ProgressStart("", 0, height - 1, True, True)
        Dim tm1 As Date = Now
        For y = rect.Y To rect.Y + rect.Height - 1
            Dim tm2 As Date = Now
            ' Progress is throttled to at most one event per 100 ms instead of a fixed row
            ' interval.
            If over And (tm2 - tm1).TotalMilliseconds > 100 Then
                tm1 = tm2
                RaiseEvent Progress("星像消去中...", y, cancel)
                If cancel Then GoTo CancelExit
            End If
            For x = rect.X To rect.X + rect.Width - 1
                If mTiff.Mask(x, y) <> eMask.Edge Then Continue For

                Dim sf As New SeedFillClass(mTiff)
                ' The region is filled to Threshold, so its other pixels are no longer Edge and
                ' the row scan skips them; the loops below then fill it.
                Dim mk As Rectangle = sf.SeedFill(x, y, eMask.Threshold)
                For y2 As Integer = mk.Y To mk.Y + mk.Height - 1
                    For x2 As Integer = mk.X To mk.X + mk.Width - 1
                        If mTiff.Mask(x2, y2) <> eMask.Threshold Then Continue For
                        ' background has three slots, one per channel for up to three samples per
                        ' pixel. A channel with no Normal neighbour keeps 0 and is skipped when
                        ' writing.
                        Dim background(2) As Double
                        Dim bv As Double = 0
                        Dim samp As Integer = 16
                        ' intv spaces the samples: 50 OutBoundList points give intv 3 and indices
                        ' 0, 3, …, 48 (17 points), while fewer than 16 points give intv 1 and use
                        ' them all.
                        Dim intv As Integer = sf.OutBoundListCount \ samp

                        If intv < 1 Then intv = 1

                        For ch As Integer = 0 To mTiff.SamplesPerPixel - 1
                            Dim bf As New List(Of Single)
                            For i1 As Integer = 0 To sf.OutBoundListCount - 1 Step intv

                                Dim bp As System.Drawing.Point = sf.OutBoundList(i1)
                                Dim px As Integer = bp.X
                                Dim py As Integer = bp.Y
                                For ix As Integer = px - 1 To px + 1

                                    For iy As Integer = py - 1 To py + 1

                                        If mTiff.IsInside(ix, iy) AndAlso mTiff.Mask(ix, iy) = eMask.Normal Then
                                            bf.Add(tgTiff0.Img(ix, iy, ch))
                                        End If
                                    Next iy
                                Next ix
                            Next
                            If bf.Count > 0 Then
                                bf.Sort()
                                ' Random.Next(n) returns 0..n-1, so with Count - 1 the pick falls
                                ' among all but the last sorted value; with a single value, that
                                ' value is picked.
                                background(ch) = bf(rand.Next(bf.Count - 1))
                            End If
                        Next
                        bv = 1

                        If bv > 0 Then
                            Dim mg As Double = 1
                            Dim ms As eMask = tgTiff0.Mask(x2, y2)
                            ' For Extended pixels, the bits above the low byte divided by 256
                            ' weight the fill against the original: a stored 128 gives mg = 0.5.
                            ' Other masks use mg = 1, a full replacement.
                            If (ms And &HFF) = eMask.Extended Then mg = (CInt(ms) >> 8) / 256
                            For ch As Integer = 0 To mTiff.SamplesPerPixel - 1
                                If background(ch) = 0 Then Continue For
                                mTiff.Img(x2, y2, ch) = background(ch) / bv * mg + tgTiff0.Img(x2, y2, ch) * (1 - mg)
                            Next ch
                        End If
                    Next x2
                Next y2
            Next
        Next
        mTiff.ClearMask()
        If over Then RaiseEvent ProgressEnd()
        Return True

CancelExit:
        If over Then RaiseEvent ProgressEnd()
        Return False
    End Function


    'これは３番目の星消去の方法
    Public Function RemoveStar_byBorderColor(ByVal rect As System.Drawing.Rectangle) As Boolean
        ' Fills each Edge or Threshold region with a weighted average of the colours of about 24
        ' pixels just outside it, each weighted by the inverse cube of its distance. It works on a
        ' byte copy of the mask, so its fills do not disturb mTiff's own mask. Afterwards Extended
        ' pixels are blended with the untouched copy by their alpha, every pixel in rect is set
        ' Normal and the mask is cleared. Progress and cancel are offered only when rect covers
        ' the whole image.
        Dim x, y As Integer
        InitSinCosTable()
        Dim cancel As Boolean = False
        LogOut("RemoveStar 01")
        Dim over As Boolean = rect.Width = mTiff.ImageWidth And rect.Height = mTiff.ImageLength
        Dim tgTiff0 As cTiff

        If over Then RaiseEvent ProgressStart("処理の準備中", 0, height - 1, True, True)
        LogOut("RemoveStar 02")
        tgTiff0 = mTiff.Clone(False)
        Dim rand As New System.Random
        Dim nrnd As New cNrnd

        Dim tm0 As Date = Now
        Dim tm1 As Date = Now

        '輝星の強度によって消去する範囲を設定する　　beg---

        Dim nmswapped() As Byte  ' 消去する部分としない部分を区別するために ２ それ以外にする
        Dim nmswapped2() As Byte ' 上記の4連結拡張バッファー

        '消去する部分としない部分を区別する
        ReDim nmswapped(mTiff.MaskBuffer.Length - 1)
        ReDim nmswapped2(mTiff.MaskBuffer.Length - 1)
        ' In nmswapped, 1 marks pixels to refill (Edge or Threshold) and 0 marks everything else,
        ' including Extended pixels.
        For i As Integer = 0 To nmswapped.Length - 1
            Dim gt As eMask = CType(mTiff.MaskBuffer(i), eMask)
            gt = mTiff.GetMask(i)

            If gt = eMask.Edge Or gt = eMask.Threshold Then
                nmswapped(i) = 1
                nmswapped2(i) = 1
            ElseIf gt = eMask.Extended Then
                nmswapped2(i) = 1
            Else
                nmswapped(i) = 0
            End If

        Next
        LogOut("RemoveStar 03")
        ' The fill helper works on nmswapped directly, so regions are marked there and not in
        ' mTiff's mask.
        Dim sf As New SeedFillClass(nmswapped, width, height)

        RaiseEvent ProgressStart("", 0, height - 1, True, True)
        For y = rect.Y To rect.Y + rect.Height - 1
            Dim tm2 As Date = Now
            If over And (tm2 - tm1).TotalMilliseconds > 100 Then
                tm1 = tm2
                RaiseEvent Progress("星像消去中...", y, cancel)
                If cancel Then GoTo CancelExit
            End If
            Dim yidx As Integer = y * width
            For x = rect.X To rect.X + rect.Width - 1
                If nmswapped(yidx + x) <> 1 Then Continue For

                ' The region is relabelled from 1 to 2, which the loops below test for; its
                ' bounding box limits those loops.
                Dim mk As Rectangle = sf.SeedFill(x, y, 1, 2)

                Dim mkx As Integer = mk.X
                Dim mky As Integer = mk.Y
                Dim mkxx As Integer = mk.X + mk.Width - 1
                Dim mkyy As Integer = mk.Y + mk.Height - 1


                Dim bsd As New List(Of cPixInfo)

                ' sf.SeedFill2 書き直し
                Dim pxd() As Integer = {-1, 0, 1, 0}
                Dim pyd() As Integer = {0, -1, 0, 1}

                ' Each region pixel adds at most one outside neighbour, the first 0 found in the
                ' order left, up, right, down. Different region pixels can add the same neighbour
                ' more than once.
                For yy As Integer = mky To mkyy
                    For xx As Integer = mkx To mkxx
                        Dim buf As Integer = (yy * width + xx)
                        If nmswapped(buf) <> 2 Then Continue For
                        For i As Integer = 0 To 3
                            Dim xxx As Integer = xx + pxd(i)
                            Dim yyy As Integer = yy + pyd(i)
                            If xxx < 0 OrElse xxx >= width OrElse yyy < 0 OrElse yyy >= height Then Exit For
                            buf = (yyy * width + xxx)
                            If nmswapped(buf) = 0 Then
                                bsd.Add(New cPixInfo(xxx, yyy, mTiff))
                                Exit For
                            End If
                        Next
                    Next
                Next
                Dim inv As Integer = 1

                ' inv thins the sample list to about 24 entries: 100 border pixels give inv 4 and
                ' use 25 of them.
                inv = bsd.Count \ 24
                If inv = 0 Then inv = 1

                For yy As Integer = mky To mkyy
                    For xx As Integer = mkx To mkxx
                        Dim buf As Integer = (yy * width + xx)
                        If nmswapped(buf) = 2 Then
                            ' Setting the pixel back to 0 marks it as done; the x scan only starts
                            ' regions on 1.
                            nmswapped(buf) = 0
                            Dim rS As Double = 0
                            Dim gS As Double = 0
                            Dim bS As Double = 0
                            Dim sum As Double = 0
                            For i As Integer = 0 To bsd.Count - 1 Step inv
                                Dim p_ As cPixInfo = bsd(i)
                                ' Weights fall with the cube of distance: a sample 1 pixel away
                                ' weighs 1 and one 2 pixels away weighs 1/8, so nearby border
                                ' colours dominate.
                                Dim ws As Double = p_.Weight(xx, yy)
                                Dim rl As Single = mTiff.GetPixelR(p_.X, p_.Y)
                                Dim gl As Single = mTiff.GetPixelG()
                                Dim bl As Single = mTiff.GetPixelB()
                                ' Samples with any channel at 0 are left out of both the colour
                                ' sums and the weight sum.
                                If rl > 0 And gl > 0 And bl > 0 Then
                                    rS += rl * ws
                                    gS += gl * ws
                                    bS += bl * ws
                                    sum += ws
                                End If
                            Next
                            ' With no usable sample, the pixel keeps its current colour.
                            If sum > 0 Then
                                rS /= sum
                                gS /= sum
                                bS /= sum
                                mTiff.SetPixel(xx, yy, CInt(rS), CInt(gS), CInt(bS))
                            End If
                        End If
                    Next
                Next

                bsd.Clear()
            Next x
        Next y
        For y = rect.Y To rect.Y + rect.Height - 1
            For x = rect.X To rect.X + rect.Width - 1
                If mTiff.GetMask(x, y) = eMask.Extended Then
                    ' Extended pixels mix the refilled colour with the original from tgTiff0;
                    ' alpha is 1 minus the stored blend value over 255.
                    Dim alpha As Double = 1 - (mTiff.GetAlphaBlend(x, y) / 255.0#)
                    Dim tr As Double = tgTiff0.GetPixelFR(x, y)
                    Dim tg As Double = tgTiff0.GetPixelFG()
                    Dim tb As Double = tgTiff0.GetPixelFB()

                    mTiff.SetPixelBlend(x, y, tr, tg, tb, alpha)

                End If
                mTiff.SetMask(x, y, eMask.Normal)

            Next
        Next y
        LogOut("RemoveStar 04")

        mTiff.ClearMask()
        If over Then RaiseEvent ProgressEnd()
        Return True
CancelExit:
        If over Then RaiseEvent ProgressEnd()
        LogOut("RemoveStar 07")
        Return False
    End Function
    ''' <summary>
    ''' Cubic in x = 16*input + 1, divided by 16, which maps 0..1 to roughly 0.016..1.0. Input 0
    ''' gives 0.2501/16 ≈ 0.0156, and input 1 (x = 17) gives 16.0005/16 ≈ 1.0.
    ''' </summary>
    Private Function CubicCurve(ByVal inputValue As Double) As Double
        Dim x As Double = inputValue * 16 + 1
        Return (((x * x * x * -0.0102) - (x * 0.8648) + (x * x * 0.2767) + 0.8484)) / 16
    End Function
    ''' <summary>
    ''' Adds a soft glow around each masked star of NoStarTiff into a copy returned through dstTiff.
    ''' Every star pixel spreads its colour over a disc whose radius grows with the star's peak
    ''' brightness and area, weighted by NormalDistributionFunctionQuick of the scaled distance. A
    ''' sample is only ever raised, and only while it stays below the star's peak. The input mask is
    ''' set to 1 for the run and restored afterwards; with no mask at all the method returns without
    ''' touching dstTiff.
    ''' </summary>
    Public Sub StarSoft(ByRef NoStarTiff As cTiff, ByRef dstTiff As cTiff, ByVal StarSoftRadius As Integer, ByVal StarBrightLevel As Integer, ByVal BrightStarBrightness As Integer, saturationLevel As Single, maxStarRad As Single, Optional maxluminance As Single = 0, Optional ByVal Scale As Single = 1)
        ' On Error Resume Next makes any runtime error continue with the next statement, so a
        ' failure inside the loops does not stop the method.
        On Error Resume Next
        RaiseEvent ProgressStart("ソフトフィルター効果", 0, NoStarTiff.Height - 1, False, True)
        Dim StepY As Integer = NoStarTiff.Height \ 100
        Dim cancel As Boolean = False
        Dim i As Integer = 0
        Dim bak() As Byte = CType(NoStarTiff.MaskBuffer.Clone(), Byte())
        Dim edit As Boolean = False

        ' Every nonzero mask byte becomes 1, so all marked pixels start fills the same way; bak
        ' keeps the original values.
        For i = 0 To NoStarTiff.MaskBuffer.Length - 1
            If NoStarTiff.MaskBuffer(i) Then
                NoStarTiff.MaskBuffer(i) = 1
                edit = True
            End If
        Next

        If edit = False Then
            Return
        End If

        If maxluminance = 0 Then
            ' When no value is given, the brightest masked pixel is used as the normalising peak.
            maxluminance = NoStarTiff.MaxMaskedPixelValue()
        End If

        dstTiff = NoStarTiff.Clone(False)

        ' The copy starts unmasked, so only NoStarTiff's mask guides the pass.
        dstTiff.ClearMask()


        width = NoStarTiff.Width
        height = NoStarTiff.Height
        Dim sf = New SeedFillClass(NoStarTiff)
        Dim lumi As Double = BrightStarBrightness / 100.0
        Dim StarbrightMax As Double = Math.Pow(maxluminance, lumi)

        Dim brightScaleFactor As Double = 1 / Scale / Scale

        For y0 As Integer = 0 To height - 1
            If (y0 Mod StepY) = 0 Then
                RaiseEvent Progress("処理中...", y0, cancel)
            End If
            For x0 As Integer = 0 To width - 1
                If NoStarTiff.GetMask(x0, y0) <> 1 Then Continue For
                ' Filling 1 to Threshold both bounds the star and stops its other pixels from
                ' starting another fill.
                Dim r1 As Rectangle = sf.SeedFill(x0, y0, eMask.Threshold)
                Dim starRad As Single = 0
                For y As Integer = r1.Y To r1.Y + r1.Height - 1
                    For x As Integer = r1.X To r1.X + r1.Width - 1
                        If NoStarTiff.GetMask(x, y) = eMask.Threshold Then
                            starRad += 1
                        End If
                    Next
                Next
                ' The pixel count is turned into the radius of a disc of equal area: 50 pixels
                ' give sqrt(50/π) ≈ 3.99.
                starRad = Math.Sqrt(starRad / Math.PI)
                'this is filtering smoothing rate , 
                Dim starBrightness As Single = sf.MaxValue(eRGB.Luminance)
                Dim starBrightnessRegular As Single = NoStarTiff.ImgValue2ImgBufValue(starBrightness, eRGB.Red)
                Dim starBrightnessValue As Double
                ' Glow radius = ((peak/maxluminance + starRad/maxStarRad)/2)^lumi * maxStarRad * 2
                ' * StarSoftRadius * Scale/100. Example: ratios 0.8 and 0.44, lumi 1, maxStarRad
                ' 10, StarSoftRadius 50 and Scale 1 give 0.62 * 10 * 2 * 0.5 = 6.2, and the box r
                ' grows by CInt(6.7) = 7.
                starBrightnessValue = Math.Pow((starBrightnessRegular / maxluminance + starRad / maxStarRad) / 2, lumi) * maxStarRad * 2 * StarSoftRadius * Scale / 100.0R
                Dim r As Rectangle = NoStarTiff.ExpandRectangle(r1, CInt(starBrightnessValue + 0.5), -1)
                Dim sr As Double = starBrightnessValue * starBrightnessValue
                Dim bfs As Double = IIf(r.Width < r.Height, r.Width, r.Height) / 2
                ' bm is the glow strength: StarBrightLevel 100 at Scale 1 gives 0.02.
                Dim bm As Double = StarBrightLevel * Scale / 100.0 / 50.0
                Dim spp As Integer = NoStarTiff.SamplesPerPixel
                ' Above 100, each star pixel's colour first goes through SaturationUpDown and is
                ' converted back to buffer values; otherwise the raw buffer samples are spread.
                If saturationLevel > 100 Then
                    For y As Integer = r1.Y To r1.Y + r1.Height - 1
                        Dim im As Integer = NoStarTiff.Width
                        ' sp and sp2 are interleaved buffer offsets, advanced by SamplesPerPixel
                        ' per column so they stay aligned with x and x2.
                        Dim sp As Integer = (y * NoStarTiff.Width + r1.X) * spp
                        For x As Integer = r1.X To r1.X + r1.Width - 1
                            If NoStarTiff.GetMask(x, y) = eMask.Threshold And sr > 0 Then
                                Dim cl(2) As Single
                                For ii As Integer = 0 To spp - 1
                                    cl(ii) = NoStarTiff.Img(sp + ii)
                                Next
                                Dim cl0 = SaturationUpDown(cl(0), cl(1), cl(2), saturationLevel)
                                cl(0) = NoStarTiff.ImgValue2ImgBufValue(cl0.X, eRGB.Red)
                                cl(1) = NoStarTiff.ImgValue2ImgBufValue(cl0.Y, eRGB.Green)
                                cl(2) = NoStarTiff.ImgValue2ImgBufValue(cl0.Z, eRGB.Blue)

                                For y2 As Integer = r.Y To r.Y + r.Height - 1
                                    Dim sp2 As Integer = (y2 * NoStarTiff.Width + r.X) * spp
                                    For x2 As Integer = r.X To r.X + r.Width - 1
                                        Dim dis As Double = CalcDistance(x2 - x, y2 - y)
                                        If dis <= starBrightnessValue Then
                                            ' The distance is scaled so the disc's rim sits at 3
                                            ' on the falloff curve.
                                            Dim sq As Double = 3 * dis / starBrightnessValue  'sq ->x
                                            Dim bz As Double = NormalDistributionFunctionQuick(sq) * bm
                                            For cz As Integer = 0 To spp - 1
                                                Dim exv As Single = dstTiff.ImgBuf(sp2 + cz)
                                                Dim v As Single = exv + CSng(cl(cz) * bz)
                                                ' A channel is raised only if the contribution is
                                                ' positive and the result stays below the star's
                                                ' peak, so overlapping glows cannot push it past
                                                ' that peak.
                                                If v < starBrightnessRegular And v > exv Then
                                                    dstTiff.ImgBuf(sp2 + cz) = v
                                                End If
                                            Next
                                        End If
                                        sp2 += spp
                                    Next
                                Next
                            End If
                            sp += spp
                        Next
                    Next
                Else
                    For y As Integer = r1.Y To r1.Y + r1.Height - 1
                        Dim im As Integer = NoStarTiff.Width
                        Dim sp As Integer = (y * NoStarTiff.Width + r1.X) * spp
                        For x As Integer = r1.X To r1.X + r1.Width - 1
                            If NoStarTiff.GetMask(x, y) = eMask.Threshold And sr > 0 Then
                                Dim cl(2) As Single
                                For ii As Integer = 0 To spp - 1
                                    cl(ii) = NoStarTiff.ImgBuf(sp + ii)
                                Next

                                For y2 As Integer = r.Y To r.Y + r.Height - 1
                                    Dim sp2 As Integer = (y2 * NoStarTiff.Width + r.X) * spp
                                    For x2 As Integer = r.X To r.X + r.Width - 1
                                        Dim dis As Double = CalcDistance(x2 - x, y2 - y)
                                        If dis <= starBrightnessValue Then
                                            Dim sq As Double = 3 * dis / starBrightnessValue  'sq ->x
                                            Dim bz As Double = NormalDistributionFunctionQuick(sq) * bm
                                            For cz As Integer = 0 To spp - 1
                                                Dim exv As Single = dstTiff.ImgBuf(sp2 + cz)
                                                Dim v As Single = exv + CSng(cl(cz) * bz)
                                                If v < starBrightnessRegular And v > exv Then
                                                    dstTiff.ImgBuf(sp2 + cz) = v
                                                End If
                                            Next
                                        End If
                                        sp2 += spp
                                    Next
                                Next
                            End If
                            sp += spp
                        Next
                    Next
                End If


            Next
        Next
        RaiseEvent ProgressEnd()
        If edit = False Then
            NoStarTiff.ClearMask()
        Else
            ' The caller's mask values are restored from the backup taken at the start.
            NoStarTiff.MaskBuffer = CType(bak.Clone(), Byte())
        End If
    End Sub


    ''' <summary>
    ''' Glow pass driven by BaseTiff. If NoStarTiff has no mask, it first marks Edge wherever
    ''' BaseTiff is brighter in any channel. Stars are then measured twice: the first pass finds the
    ''' largest summed brightness, and the second draws a Gaussian disc of each star's per-channel
    ''' maxima into a copy of BaseTiff. Each disc is sized by the star's box, StarSoftRadius and the
    ''' star's brightness relative to the largest. The result is returned through targettiff, and
    ''' NoStarTiff's mask is restored or cleared.
    ''' </summary>
    Public Sub StarSoft_1(ByRef BaseTiff As cTiff, ByRef NoStarTiff As cTiff, ByRef targettiff As cTiff, ByVal StarSoftRadius As Integer, ByVal StarBrightLevel As Integer, ByVal BrightStarBrightness As Integer)
        On Error Resume Next
        RaiseEvent ProgressStart("ソフトフィルター効果", 0, BaseTiff.Height - 1, False, True)
        Dim StepY As Integer = BaseTiff.Height \ 100
        Dim cancel As Boolean = False
        Dim i As Integer = 0
        Dim bak() As Byte = CType(NoStarTiff.MaskBuffer.Clone(), Byte())
        Dim edit As Boolean = False

        For i = 0 To NoStarTiff.MaskBuffer.Length - 1
            ' Nonzero mask bytes are set to 1; bak keeps the originals.
            If NoStarTiff.MaskBuffer(i) Then
                NoStarTiff.MaskBuffer(i) = 1
                edit = True
            End If
        Next

        If edit = False Then
            i = 0
            For y0 As Integer = 0 To BaseTiff.Height - 1
                If (y0 Mod StepY) = 0 Then
                    RaiseEvent Progress("星マスク検出中", y0, cancel)
                End If
                For x0 As Integer = 0 To BaseTiff.Width - 1
                    Dim sr As Double
                    sr = BaseTiff.GetPixelGaussGray(x0, y0) - NoStarTiff.GetPixelGaussGray(x0, y0)
                    ' A pixel brighter than the star-free image in any channel is marked Edge, and
                    ' the remaining channel tests are skipped for it.
                    If BaseTiff.GetPixelR(x0, y0) > NoStarTiff.GetPixelR(x0, y0) Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                    If BaseTiff.GetPixelG() > NoStarTiff.GetPixelG() Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                    If BaseTiff.GetPixelB() > NoStarTiff.GetPixelB() Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                Next
            Next
        End If
        Dim tgtiff1 = New cTiff(BaseTiff)

        width = BaseTiff.Width
        height = BaseTiff.Height
        Dim sf = New SeedFillClass(NoStarTiff)
        Dim maxLuminaly As Double = 0
        ' lumi sets the exponent applied to the brightness ratio: BrightStarBrightness 25 gives
        ' exponent 1.
        Dim lumi As Double = 4 * BrightStarBrightness / 100.0
        For y0 As Integer = 0 To height - 1
            If (y0 Mod StepY) = 0 Then
                RaiseEvent Progress("処理中...", y0, cancel)
            End If
            For x0 As Integer = 0 To width - 1
                If NoStarTiff.GetMask(x0, y0) <> 1 Then Continue For
                Dim r1 As Rectangle = sf.SeedFill(x0, y0, eMask.Threshold)
                'this is filtering smoothing rate
                Dim starBrightness As Double = 0
                For y As Integer = r1.Y To r1.Y + r1.Height - 1
                    For x As Integer = r1.X To r1.X + r1.Width - 1
                        If NoStarTiff.GetMask(x, y) <> 2 Then Continue For
                        starBrightness = starBrightness + NoStarTiff.GetPixelFVal(x, y)
                    Next
                Next
                ' The largest brightness sum over all regions, taken over pixels whose mask reads
                ' 2, is the reference for rateSmoothg.
                If starBrightness > maxLuminaly Then maxLuminaly = starBrightness
            Next
        Next
        ' Raising the largest sum to lumi here makes rateSmoothg below equal (sum/largest)^lumi,
        ' which lies between 0 and 1.
        maxLuminaly = Math.Pow(maxLuminaly, lumi)
        For y0 As Integer = 0 To height - 1
            If (y0 Mod StepY) = 0 Then
                RaiseEvent Progress("処理中...", y0, cancel)
            End If
            For x0 As Integer = 0 To width - 1
                If NoStarTiff.GetMask(x0, y0) <> 2 Then Continue For
                Dim r As Rectangle = sf.SeedFill(x0, y0, eMask.Extended)
                Dim cp0 As Point = New Point(r.X + r.Width \ 2, r.Y + r.Height \ 2)
                'this is filtering smoothing rate
                Dim starBrightness As Double = 0

                For y As Integer = r.Y To r.Y + r.Height - 1
                    For x As Integer = r.X To r.X + r.Width - 1
                        If NoStarTiff.GetMask(x, y) <> eMask.Extended Then Continue For
                        starBrightness = starBrightness + NoStarTiff.GetPixelFVal(x, y)
                    Next
                Next
                Dim rateSmoothg As Double = Math.Pow(starBrightness, lumi) / maxLuminaly
                ' r0 = longer box side * (StarSoftRadius - 100)/100, then scaled by rateSmoothg
                ' with Integer rounding. A 10-pixel star at StarSoftRadius 150 and rate 0.6 grows
                ' by 3; StarSoftRadius 100 gives 0.
                Dim r0 As Integer = CInt(IIf(r.Width > r.Height, r.Width, r.Height) * (StarSoftRadius - 100) / 100)
                r0 = r0 * rateSmoothg
                Dim r1 As Rectangle = NoStarTiff.ExpandRectangle(r, r0, -1)
                Dim bfs As Double = IIf(r1.Width > r1.Height, r1.Width, r1.Height) / 2.0R

                Dim sr As Double

                Dim newstarlevel As Single
                Dim newstarlevel2 As Single
                Dim newstarlevel3 As Single

                If NoStarTiff.SamplesPerPixel = 3 Then
                    newstarlevel = sf.MaxValue(eRGB.Red)
                    newstarlevel2 = sf.MaxValue(eRGB.Green)
                    newstarlevel3 = sf.MaxValue(eRGB.Blue)
                Else
                    newstarlevel = sf.MaxValue(eRGB.Red)
                    newstarlevel2 = newstarlevel
                    newstarlevel3 = newstarlevel
                End If
                ' Dividing by the curve's value at 0 makes bz equal StarBrightLevel/100 at the
                ' disc centre, falling towards the rim at bfs, half the longer side.
                Dim br0 As Double = NormalDistributionFunction(0)
                For y As Integer = r1.Y To r1.Y + r1.Height - 1
                    For x As Integer = r1.X To r1.X + r1.Width - 1
                        ' Distance is measured from the box centre cp0, not from the star's
                        ' brightest pixel.
                        sr = Math.Sqrt((x - cp0.X) * (x - cp0.X) + (y - cp0.Y) * (y - cp0.Y))
                        If sr > bfs Then Continue For
                        Dim sq As Double = (3 * sr / bfs) 'sq ->x
                        Dim bz As Double = NormalDistributionFunction(sq) / br0 * (StarBrightLevel / 100.0)
                        Dim newr As Single = CSng(tgtiff1.GetPixelR(x, y) + newstarlevel * bz)
                        Dim newg As Single = CSng(tgtiff1.GetPixelG() + newstarlevel2 * bz)
                        Dim newb As Single = CSng(tgtiff1.GetPixelB() + newstarlevel3 * bz)
                        tgtiff1.SetPixel(newr, newg, newb)
                    Next
                Next
            Next
        Next
        RaiseEvent ProgressEnd()
        targettiff = tgtiff1.Clone(False)
        ' A mask built by the detection loop above is cleared; an existing mask is restored from
        ' bak.
        If edit = False Then
            NoStarTiff.ClearMask()
        Else
            NoStarTiff.MaskBuffer = CType(bak.Clone(), Byte())
        End If
    End Sub
    ''' <summary>
    ''' Simplest glow pass. Every masked pixel of NoStarTiff (or, without a mask, every pixel where
    ''' BaseTiff is brighter in any channel) adds its BaseTiff colour, scaled by a Gaussian kernel
    ''' and StarBrightLevel/200, to all pixels in the kernel window of a copy of BaseTiff.
    ''' Contributions add up, so overlapping stars brighten further. The copy is returned through
    ''' targettiff, and a mask built here is cleared again.
    ''' </summary>
    Public Sub StarSoft_0(ByRef BaseTiff As cTiff, ByRef NoStarTiff As cTiff, ByRef targettiff As cTiff, ByVal StarSoftRadius As Integer, ByVal StarBrightLevel As Integer)
        On Error Resume Next
        RaiseEvent ProgressStart("ソフトフィルター効果", 0, BaseTiff.Height - 1, False, True)
        Dim StepY As Integer = BaseTiff.Height \ 100
        Dim cancel As Boolean = False
        Dim i As Integer = 0
        Dim edit As Boolean = False

        For i = 0 To NoStarTiff.MaskBuffer.Length - 1
            If NoStarTiff.MaskBuffer(i) Then
                edit = True
                Exit For
            End If
        Next

        If edit = False Then
            i = 0
            For y0 As Integer = 0 To BaseTiff.Height - 1
                If (y0 Mod StepY) = 0 Then
                    RaiseEvent Progress("星マスク検出中", y0, cancel)
                End If
                For x0 As Integer = 0 To BaseTiff.Width - 1
                    Dim sr As Double
                    sr = BaseTiff.GetPixelGaussGray(x0, y0) - NoStarTiff.GetPixelGaussGray(x0, y0)
                    If BaseTiff.GetPixelR(x0, y0) > NoStarTiff.GetPixelR(x0, y0) Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                    If BaseTiff.GetPixelG() > NoStarTiff.GetPixelG() Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                    If BaseTiff.GetPixelB() > NoStarTiff.GetPixelB() Then
                        NoStarTiff.SetMask(x0, y0, eMask.Edge)
                        Continue For
                    End If
                Next
            Next
        End If
        Dim tgtiff1 = New cTiff(BaseTiff)

        width = BaseTiff.Width
        height = BaseTiff.Height


        Dim radius As Integer
        radius = StarSoftRadius

        ' Kernel sigma = (2*radius - 1)/6 and size = 2*ceil(3*sigma) + 1, where -Floor(-v) is the
        ' ceiling. StarSoftRadius 5 gives sigma 1.5, size 11 and radius 5.
        Dim gsigma As Double = (radius * 2 - 1) / 6.0R
        Dim grMaskSize As Integer = CInt(-Math.Floor(-gsigma * 3) * 2 + 1)
        Dim grMaskRadius = (grMaskSize - 1) \ 2
        Dim grMask(grMaskSize - 1, grMaskSize - 1) As Double
        Dim s2 As Double = 2 * gsigma * gsigma
        Dim f0 As Double = Math.Sqrt(s2 * Math.PI)
        For y As Integer = 0 To grMaskSize - 1
            For x As Integer = 0 To grMaskSize - 1
                Dim f As Double = (x - grMaskRadius) * (x - grMaskRadius) + (y - grMaskRadius) * (y - grMaskRadius)
                ' Each entry is exp(-d^2/(2σ^2)) / sqrt(2πσ^2): the one-dimensional normalisation
                ' applied to the squared 2D distance.
                grMask(x, y) = Math.Exp(-f / s2) / f0
            Next x
        Next y
        Dim r As Single
        Dim g As Single
        Dim b As Single
        For y0 As Integer = 0 To height - 1
            If (y0 Mod StepY) = 0 Then
                RaiseEvent Progress("処理中...", y0, cancel)
            End If
            For x0 As Integer = 0 To width - 1
                If NoStarTiff.GetMask(x0, y0) = 0 Then Continue For
                Dim pre As Single = BaseTiff.GetPixelFR(x0, y0)
                Dim pgr As Single = BaseTiff.GetPixelFG()
                Dim pbl As Single = BaseTiff.GetPixelFB()
                For y1 As Integer = y0 - grMaskRadius To y0 + grMaskRadius
                    If y1 < 0 Or y1 >= height Then Continue For
                    For x1 As Integer = x0 - grMaskRadius To x0 + grMaskRadius
                        If x1 < 0 Or x1 >= width Then Continue For
                        Dim g1 As Single = CSng(grMask(x1 - (x0 - grMaskRadius), y1 - (y0 - grMaskRadius)))
                        ' StarBrightLevel 100 halves the kernel weight.
                        g1 = CSng(g1 * (StarBrightLevel / 200.0))
                        r = tgtiff1.GetPixelR(x1, y1) + pre * g1
                        g = tgtiff1.GetPixelG() + pgr * g1
                        b = tgtiff1.GetPixelB() + pbl * g1
                        tgtiff1.SetPixel(r, g, b)
                    Next x1
                Next y1
            Next x0
        Next y0

        RaiseEvent ProgressEnd()
        targettiff = tgtiff1.Clone(False)
        ' Only a mask built above is cleared; an existing mask is left as it was.
        If edit = False Then
            NoStarTiff.ClearMask()
        End If


    End Sub
    ''' <summary>
    ''' Bell curve exp(-x^2/2) times a fixed factor; callers that need a peak of 1 divide by its
    ''' value at 0.
    ''' </summary>
    Public Function NormalDistributionFunction(ByVal x As Double) As Double
        Return 0.5641895835477563 * Math.Exp(-x * x / 2)
    End Function

    ''' <summary>
    ''' Reshapes each star in a copy of NoStarTiff using BaseTiff. Regions come from the differences
    ''' between the two images, or from NoStarTiff's existing mask. Each region pixel is rebuilt per
    ''' channel by StarSharpFunction from its BaseTiff value, a base level and the region's largest
    ''' rise above its border mean. Mask changes go to the copy, which is returned through
    ''' targettiff.
    ''' </summary>
    Public Sub StarSharp(ByRef BaseTiff As cTiff, ByRef NoStarTiff As cTiff, ByRef targettiff As cTiff, ByVal StarSharpLevelR As Integer, ByVal StarSharpLevelG As Integer, ByVal StarSharpLevelB As Integer, ByVal StarBrightLevelR As Integer, ByVal StarBrightLevelG As Integer, ByVal StarBrightLevelB As Integer)
        On Error Resume Next
        Dim SharpLevel(2) As Single
        Dim StarBrightLevel(2) As Single
        ' Sharp levels become fractions (100 gives 1.0); bright levels stay percentages for
        ' StarSharpFunction.
        SharpLevel(0) = StarSharpLevelR / 100.0R
        SharpLevel(1) = StarSharpLevelG / 100.0R
        SharpLevel(2) = StarSharpLevelB / 100.0R
        StarBrightLevel(0) = StarBrightLevelR
        StarBrightLevel(1) = StarBrightLevelG
        StarBrightLevel(2) = StarBrightLevelB

        Dim i As Integer = 0
        Dim cancel As Boolean = False
        Dim tgtTiff As cTiff = NoStarTiff.Clone(False)
        width = BaseTiff.Width
        height = BaseTiff.Height
        Dim masked As Boolean = False


        For i = 0 To tgtTiff.MaskBuffer.Length - 1
            If tgtTiff.MaskBuffer(i) Then
                masked = True
                Exit For
            End If
        Next

        RaiseEvent ProgressStart("", 0, height - 1, False, True)
        For y As Integer = 0 To height - 1
            If (y Mod 16) = 0 Then
                ' Progress covers both passes in one bar: the first pass reports y\2 and the
                ' second (height + y)\2.
                RaiseEvent Progress("シャープ処理中...", y \ 2, cancel)
            End If
            If masked = False Then
                For x As Integer = 0 To width - 1
                    ' Without a mask, a pixel whose first channel differs from the star-free image
                    ' is treated as part of a star.
                    If BaseTiff.Img(x, y, 0) <> tgtTiff.Img(x, y, 0) Then
                        tgtTiff.Mask(x, y) = eMask.Edge
                    End If
                Next
            Else
                For x As Integer = 0 To width - 1
                    ' With a mask, every nonzero value is set to Edge, so each region is filled
                    ' from one seed.
                    If CInt(tgtTiff.Mask(x, y)) Then
                        tgtTiff.Mask(x, y) = eMask.Edge
                    End If
                Next
            End If
        Next
        Dim px As Integer = -1
        Dim py As Integer = -1
        Dim sf As New SeedFillClass(tgtTiff)
        i = 0
        For y As Integer = 0 To height - 1
            If (y Mod 16) = 0 Then
                RaiseEvent Progress("シャープ処理中...", (NoStarTiff.Height + y) \ 2, cancel)
            End If
            For x As Integer = 0 To width - 1
                Dim MaxRange As Single = 0
                If x = px And y = py Then
                    x = x
                End If
                If tgtTiff.Mask(x, y) <> eMask.Edge Then Continue For
                Dim rect As Rectangle = sf.SeedFill(x, y, eMask.Threshold)
                For ch As Integer = 0 To tgtTiff.SamplesPerPixel - 1
                    ' back is BorderMeanValue for this channel, read from the instance that just
                    ' filled the region.
                    Dim back As Single = sf.BorderMeanValue(CType(ch, eRGB))
                    For yy As Integer = rect.Y To rect.Y + rect.Height - 1
                        For xx As Integer = rect.X To rect.X + rect.Width - 1
                            If tgtTiff.Mask(xx, yy) <> eMask.Threshold Then Continue For
                            Dim v = BaseTiff.Img(xx, yy, ch) - back
                            If v > MaxRange Then MaxRange = v
                        Next
                    Next
                    For yy As Integer = rect.Y To rect.Y + rect.Height - 1
                        For xx As Integer = rect.X To rect.X + rect.Width - 1
                            If tgtTiff.Mask(xx, yy) <> eMask.Threshold Then Continue For
                            If masked Then
                                ' With a mask, the border mean serves as both base levels; without
                                ' one, the star-free pixel is the base.
                                tgtTiff.Img(xx, yy, ch) = StarSharpFunction(BaseTiff.Img(xx, yy, ch), back, back, MaxRange, SharpLevel(ch), StarBrightLevel(ch))
                            Else
                                tgtTiff.Img(xx, yy, ch) = StarSharpFunction(BaseTiff.Img(xx, yy, ch), NoStarTiff.Img(xx, yy, ch), back, MaxRange, SharpLevel(ch), StarBrightLevel(ch))
                            End If
                        Next
                    Next
                Next
                ' Filling the region with 0 retires it, so its pixels fail the Edge test for the
                ' rest of the scan.
                sf.SeedFill(x, y, 0)
            Next
        Next
        RaiseEvent ProgressEnd()
        targettiff = tgtTiff.Clone(False)

    End Sub

    ''' <summary>
    ''' Rescales a star sample's height above its base; values below nostarbase, or a zero range,
    ''' pass through unchanged. The sample's position g = 10*(v - baseavg)/range + 1 (1 at the base,
    ''' 11 at the peak) feeds a quartic f. f is raised to 1.5*sharpLevel, multiplied by
    ''' (brightLevel/100)^f, and then applied to the height above nostarbase.
    ''' </summary>
    Public Function StarSharpFunction(ByVal v As Single, ByVal nostarbase As Single, ByVal baseavg As Single, ByVal range As Single, ByVal sharpLevel As Single, ByVal brightLevel As Single) As Single
        Dim r As Single
        If range = 0 Then Return v

        If v < nostarbase Then Return v

        Dim g As Single = (v - baseavg) / range * 10 + 1

        Dim f As Single = 0
        Dim gg As Single = 1
        Dim pa() As Single = {-0.0037, 0.0902, -0.5671, 0.1602, 10.445}
        ' gg runs through 1, g, g^2, g^3 and g^4 against pa(4) down to pa(0), so f = 10.445 +
        ' 0.1602g − 0.5671g^2 + 0.0902g^3 − 0.0037g^4. Divided by 10, this is about 1.012 at g =
        ' 1, 0.568 at g = 6 and 0.947 at g = 11.
        For i As Integer = 4 To 0 Step -1
            f += pa(i) * gg
            gg *= g
        Next
        f /= 10
        f = f ^ (sharpLevel * 1.5)
        Dim gain As Single = ((brightLevel * 0.01) ^ f)
        ' Example: g = 6, sharpLevel 1 and brightLevel 100 give f = 0.568^1.5 ≈ 0.428 and gain 1.
        ' With nostarbase 1000 and v 3000, the result is 1000 + 2000*0.428 ≈ 1856.
        f *= gain

        Dim bla As Single = (v - baseavg) / range
        If bla > 1 Then bla = 1
        If bla < 0 Then bla = 0
        bla = 0
        ' bla is set to 0 on the line above, so vbase equals nostarbase.
        Dim vbase As Single = nostarbase * (1 - bla) + baseavg * bla

        r = vbase + (v - vbase) * f

        Return r
    End Function

    ''' <summary>
    ''' Difference-based sharpening into a copy of BaseTiff. For each pixel it stores the R, G and B
    ''' differences between BaseTiff and NoStarTiff plus a luminance-weighted difference, and groups
    ''' differing pixels into regions. Each region pixel is rebuilt as the star-free colour plus its
    ''' difference, scaled by a curve of its luminance difference relative to the region's largest.
    ''' The result goes to targettiff.
    ''' </summary>
    Public Sub StarSharp_(ByRef BaseTiff As cTiff, ByRef NoStarTiff As cTiff, ByRef targettiff As cTiff, ByVal StarSharpLevelR As Integer, ByVal StarSharpLevelG As Integer, ByVal StarSharpLevelB As Integer, ByVal StarBrightLevelR As Integer, ByVal StarBrightLevelG As Integer, ByVal StarBrightLevelB As Integer)
        On Error Resume Next
        Dim cancel As Boolean = False
        Dim tgtTiff0 As New cTiff(BaseTiff)
        width = BaseTiff.Width
        height = BaseTiff.Height

        ' difL holds four values per pixel: the three channel differences and (299R + 587G +
        ' 114B)/1000 of them; difB flags differing pixels with 1.
        Dim difL(BaseTiff.Width * BaseTiff.Height * 4 - 1) As Integer
        Dim difB(BaseTiff.Width * BaseTiff.Height - 1) As Byte

        RaiseEvent ProgressStart("", 0, height - 1, False, True)
        For y As Integer = 0 To height - 1
            If (y Mod 16) = 0 Then
                RaiseEvent Progress("シャープ処理中...", y \ 2, cancel)
            End If

            For x As Integer = 0 To width - 1
                Dim rS0 As Integer = BaseTiff.GetPixelR(x, y)
                Dim gS0 As Integer = BaseTiff.GetPixelG()
                Dim bS0 As Integer = BaseTiff.GetPixelB()
                Dim rS As Integer = NoStarTiff.GetPixelR(x, y)
                Dim gS As Integer = NoStarTiff.GetPixelG()
                Dim bS As Integer = NoStarTiff.GetPixelB()
                Dim idx As Integer = y * BaseTiff.Width + x
                If rS0 <> rS OrElse gS0 <> gS OrElse bS0 <> bS Then
                    difL((idx * 4 + 0)) = rS0 - rS
                    difL((idx * 4 + 1)) = gS0 - gS
                    difL((idx * 4 + 2)) = bS0 - bS
                    difL((idx * 4 + 3)) = (299 * (rS0 - rS) + 587 * (gS0 - gS) + 114 * (bS0 - bS)) \ 1000
                    difB(idx) = 1
                End If
            Next
        Next
        Dim sf As New SeedFillClass(difB, width, height)

        For y As Integer = 0 To height - 1
            If (y Mod 16) = 0 Then
                RaiseEvent Progress("シャープ処理中...", (NoStarTiff.Height + y) \ 2, cancel)
            End If
            For x As Integer = 0 To width - 1
                Dim idx = (y * width + x)
                If difB(idx) Then
                    ' mxRange ends up as the largest luminance difference in the region; if it is
                    ' 0 or less, every pixel keeps the star-free colour.
                    Dim mxRange As Integer = -99999
                    Dim xx1 As Integer = x
                    Dim xx2 As Integer = x
                    Dim yy1 As Integer = y
                    Dim yy2 As Integer = y
                    ' Filling 1 to 2 marks the region. The two box scans below test for 2, and
                    ' each handled pixel is reset to 0 so it cannot start another fill.
                    Dim t As Rectangle = sf.SeedFill(x, y, 1, 2)
                    xx1 = t.X
                    yy1 = t.Y
                    xx2 = t.X + t.Width - 1
                    yy2 = t.Y + t.Height - 1
                    For ig As Integer = yy1 To yy2
                        For gi As Integer = xx1 To xx2
                            Dim idx2 = (ig * width + gi)
                            Dim mRange As Integer = difL(idx2 * 4 + 3)
                            If difB(idx2) = 2 Then
                                If mxRange < mRange Then mxRange = mRange
                            End If
                        Next
                    Next
                    For ig As Integer = yy1 To yy2
                        For gi As Integer = xx1 To xx2
                            Dim idx2 = (ig * width + gi)
                            Dim mRange As Integer = difL(idx2 * 4 + 3)
                            Dim t0 As Integer = difB(idx2)
                            If t0 = 2 Then
                                Dim r0 As Integer = NoStarTiff.GetPixelR(gi, ig)
                                Dim g0 As Integer = NoStarTiff.GetPixelG()
                                Dim b0 As Integer = NoStarTiff.GetPixelB()
                                Dim r1 As Integer = difL(idx2 * 4 + 0)
                                Dim g1 As Integer = difL(idx2 * 4 + 1)
                                Dim b1 As Integer = difL(idx2 * 4 + 2)
                                Dim rt As Integer
                                Dim gt As Integer
                                Dim bt As Integer
                                If mxRange > 0 Then
                                    ' mRange1 is the pixel's share of the region maximum on a 0-10
                                    ' scale. A negative share restores BaseTiff's colour
                                    ' (star-free plus difference).
                                    Dim mRange1 As Double = 10 * mRange / mxRange

                                    If mRange1 > 10 Then mRange1 = 10
                                    If mRange1 < 0 Then
                                        rt = r0 + r1
                                        gt = g0 + g1
                                        bt = b0 + b1
                                    Else

                                        ' f2 = (0.08(m+1)^2 + 0.04(m+1) − 0.12)/10 is 0 at m = 0,
                                        ' 0.208 at m = 4 and 1.0 at m = 10, so faint parts of the
                                        ' star are suppressed and the core is kept. The
                                        ' per-channel powers and the cap at 1 shape it further.
                                        Dim f2 As Double = 0.08 * (mRange1 + 1) * (mRange1 + 1) + 0.04 * (mRange1 + 1) - 0.12
                                        f2 /= 10
                                        Dim rs0 As Double = f2 ^ (StarSharpLevelR / 100)
                                        Dim gs0 As Double = f2 ^ (StarSharpLevelG / 100)
                                        Dim bs0 As Double = f2 ^ (StarSharpLevelB / 100)
                                        If rs0 > 1 Then rs0 = 1
                                        If gs0 > 1 Then gs0 = 1
                                        If bs0 > 1 Then bs0 = 1
                                        Dim r20 As Double = r1 * rs0 * StarBrightLevelR / 100
                                        Dim g20 As Double = g1 * gs0 * StarBrightLevelG / 100
                                        Dim b20 As Double = b1 * bs0 * StarBrightLevelB / 100
                                        ' Scaled differences that turn negative are dropped, so
                                        ' the result is never darker than the star-free image.
                                        If r20 < 0 Then r20 = 0
                                        If g20 < 0 Then g20 = 0
                                        If b20 < 0 Then b20 = 0
                                        rt = CInt(r0 + r20)
                                        gt = CInt(g0 + g20)
                                        bt = CInt(b0 + b20)
                                    End If
                                Else
                                    rt = r0
                                    gt = g0
                                    bt = b0
                                End If

                                ' Results are clamped to 0..65025 (255 * 255).
                                If rt < 0 Then rt = 0
                                If rt > 255 * 255 Then rt = 255 * 255
                                If gt < 0 Then gt = 0
                                If gt > 255 * 255 Then gt = 255 * 255
                                If bt < 0 Then bt = 0
                                If bt > 255 * 255 Then bt = 255 * 255
                                tgtTiff0.SetPixel(gi, ig, rt, gt, bt)
                                difB((ig * width + gi)) = 0
                            End If
                        Next
                    Next


                End If
            Next
        Next
        RaiseEvent ProgressEnd()
        targettiff = tgtTiff0.Clone(False)
    End Sub

End Class

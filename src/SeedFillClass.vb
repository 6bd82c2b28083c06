''' <summary>
''' Flood-fills a connected region of a row-major byte mask and returns the region's bounding
''' rectangle. It fills whole horizontal runs, then queues one seed for each matching run on the
''' rows just above and below. When built from a cTiff, it also reads that image's samples at each
''' filled pixel. From these it keeps per-channel and luminance sums, and the minimum and maximum
''' values with their positions. It also sums the neighbouring pixels outside the region and lists
''' those border points. Each SeedFill call starts with Reset, so the statistics and the border list
''' afterwards describe only the latest fill.
''' </summary>
Public Class SeedFillClass
    ''' <summary>
    ''' The mask is indexed as x + y * Width, and SeedFill writes the fill value into it in place.
    ''' </summary>
    Dim Buf() As Byte
    Dim Width As Integer
    Dim Height As Integer
    ''' <summary>
    ''' This stays Nothing with the raw-buffer constructor; then no image values are read and every
    ''' sum and count stays zero.
    ''' </summary>
    Dim RefTiff As cTiff = Nothing
    ''' <summary>
    ''' Each slot is indexed by a channel sample number or by eRGB.Luminance; the Luminance slot
    ''' receives one channel average per filled pixel.
    ''' </summary>
    Dim InBoundValueSum(3) As Single
    ''' <summary>
    ''' This counts channel samples, not pixels: a 3-sample pixel adds 3, so means divide by
    ''' InBoundPixelCount / SamplesPerPixel.
    ''' </summary>
    Public InBoundPixelCount As Integer
    Dim OutBoundValueSum(3) As Single
    ''' <summary>
    ''' This also counts samples, and the border Luminance sum takes each raw sample rather than a
    ''' per-pixel average.
    ''' </summary>
    Dim OutBoundPixelCount As Integer
    ''' <summary>
    ''' Reset starts MinValue at Single.MaxValue and MaxValue at Single.MinValue, so the first
    ''' sample replaces both. The strict comparisons keep the first position where an extreme
    ''' occurs.
    ''' </summary>
    Public MinValue(3) As Single
    Public MaxValue(3) As Single
    Public MinValuePos(3) As Point
    Public MaxValuePos(3) As Point

    ''' <summary>
    ''' Arrays are reference types, so fills change the caller's array.
    ''' </summary>
    Public Sub New(ByRef buf() As Byte, width As Integer, height As Integer)
        Me.Buf = buf
        Me.Width = width
        Me.Height = height
        Reset()
    End Sub
    Public Sub New(referenceTiff As cTiff)
        RefTiff = referenceTiff
        Me.Buf = RefTiff.MaskBuffer
        Me.Width = RefTiff.Width
        Me.Height = RefTiff.Height
        Reset()
    End Sub
    ''' <summary>
    ''' SeedFill runs this first, so no statistics or border points carry over between fills.
    ''' </summary>
    Public Sub Reset()
        For cc As Integer = 0 To InBoundValueSum.Length - 1
            InBoundValueSum(cc) = 0
            OutBoundValueSum(cc) = 0
            MinValue(cc) = Single.MaxValue
            MaxValue(cc) = Single.MinValue
            MinValuePos(cc) = New Point(0, 0)
            MaxValuePos(cc) = New Point(0, 0)
        Next
        InBoundPixelCount = 0
        OutBoundPixelCount = 0
        OBListBufSize = 1024
        ' A ReDim with upper bound 1024 gives 1025 slots, indices 0 to 1024.
        ReDim OBList(OBListBufSize)
        OBListPtr = 0
    End Sub
    Dim OBList() As Point
    Dim OBListBufSize As Integer
    Dim OBListPtr As Integer
    ''' <summary>
    ''' The list grows in steps of 1024 once the write index passes the upper bound. For example,
    ''' with bound 1024 and OBListPtr at 1025, the bound becomes 2048 and the existing points are
    ''' preserved.
    ''' </summary>
    Private Sub AddOBPointList(x As Integer, y As Integer)

        If OBListPtr > OBListBufSize Then
            OBListBufSize += 1024
            ReDim Preserve OBList(OBListBufSize)
        End If
        OBList(OBListPtr) = New Point(x, y)
        OBListPtr += 1

    End Sub
    ReadOnly Property OutBoundListCount() As Integer
        Get
            Return OBListPtr
        End Get
    End Property
    ''' <summary>
    ''' An index at or past OutBoundListCount returns Point.Empty rather than a slot left from
    ''' growth.
    ''' </summary>
    Default ReadOnly Property OutBoundList(idx As Integer) As Point
        Get
            If idx >= OBListPtr Then
                Return Point.Empty
            End If
            Return OBList(idx)
        End Get
    End Property
    ''' <summary>
    ''' This fills the 4-connected area whose value equals the seed pixel's value with fillcolor.
    ''' Filled pixels no longer match, which is what stops spans from being processed twice.
    ''' </summary>
    Public Function SeedFill(x As Integer, y As Integer, fillcolor As Integer) As Rectangle
        Reset()
        Dim xlo As Integer = -1, xhi As Integer = 0, ylo As Integer = 0, yhi As Integer = 0
        Dim prevColor As Integer = Buf(x + y * Width)
        If prevColor = fillcolor Then
            ' A rectangle with X = -1 tells the caller that nothing was filled, because the seed
            ' already has the fill value.
            Return New Rectangle(-1, 0, 0, 0)
        End If
        Dim Q As New Queue(Of Point)

        Q.Enqueue(New Point(x, y))
        Do While Q.Count > 0
            Dim n As Point = Q.Dequeue
            ' Two runs can queue seeds inside the same span, so a point filled by an earlier span
            ' is skipped.
            If Buf(n.X + n.Y * Width) = fillcolor Then
                Continue Do
            End If
            Dim xleft As Integer = n.X
            Do While xleft >= 1
                If Buf(xleft - 1 + n.Y * Width) <> prevColor Then
                    Exit Do
                End If
                xleft = xleft - 1
            Loop
            Dim xright As Integer = n.X
            Do While xright <= Width - 2
                If Buf(xright + 1 + n.Y * Width) <> prevColor Then
                    Exit Do
                End If
                xright = xright + 1
            Loop
            ' The span found above is filled first; the image samples for each of its pixels are
            ' then added to the statistics.
            For i As Integer = xleft To xright
                Buf(i + n.Y * Width) = fillcolor
                If RefTiff IsNot Nothing Then
                    Dim tot As Single = 0
                    For c As Integer = 0 To RefTiff.SamplesPerPixel - 1
                        Dim v As Single = RefTiff.Img(i, n.Y, c)
                        tot += v
                        InBoundValueSum(c) += v
                        If v > MaxValue(c) Then
                            MaxValue(c) = v
                            MaxValuePos(c) = New Point(i, n.Y)
                        End If
                        If v < MinValue(c) Then
                            MinValue(c) = v
                            MinValuePos(c) = New Point(i, n.Y)
                        End If
                        InBoundPixelCount += 1
                    Next
                    ' Luminance is the plain mean of the samples: 30, 60 and 90 give 60.
                    tot /= RefTiff.SamplesPerPixel
                    InBoundValueSum(eRGB.Luminance) += tot
                    If tot > MaxValue(eRGB.Luminance) Then
                        MaxValue(eRGB.Luminance) = tot
                        MaxValuePos(eRGB.Luminance) = New Point(i, n.Y)
                    End If
                    If tot < MinValue(eRGB.Luminance) Then
                        MinValue(eRGB.Luminance) = tot
                        MinValuePos(eRGB.Luminance) = New Point(i, n.Y)
                    End If
                End If
            Next
            If RefTiff IsNot Nothing Then
                For cc As Integer = 0 To RefTiff.SamplesPerPixel - 1
                    Dim l As Integer = n.Y * RefTiff.Width
                    ' The step equals the span width plus one, so only the two pixels just outside
                    ' the span are visited. For example, xleft 4 and xright 7 give ii = 3, then 8.
                    For ii As Integer = xleft - 1 To xright + 1 Step xright - xleft + 2
                        If ii >= 0 AndAlso ii < RefTiff.Width AndAlso Buf(ii + l) <> prevColor Then
                            Dim v As Single = RefTiff.Img(ii, n.Y, cc)
                            OutBoundValueSum(cc) += v
                            OutBoundValueSum(eRGB.Luminance) += v
                            OutBoundPixelCount += 1
                        End If
                    Next ii
                Next
            End If
            ' xlo = -1 marks the first span, which sets all four bounds; later spans only widen
            ' them.
            If xlo = -1 Then
                xlo = xleft
                xhi = xright
                ylo = n.Y
                yhi = n.Y
            Else
                If xleft < xlo Then
                    xlo = xleft
                End If
                If xright > xhi Then
                    xhi = xright
                End If
                If n.Y < ylo Then
                    ylo = n.Y
                End If
                If n.Y > yhi Then
                    yhi = n.Y
                End If
            End If
            ' The row below is scanned only if it exists, and the row above only above row 0, so
            ' no index leaves the buffer vertically.
            If n.Y < Height - 1 Then
                scanLine(xleft, xright, n.Y + 1, prevColor, Q)
            End If
            If n.Y > 0 Then
                scanLine(xleft, xright, n.Y - 1, prevColor, Q)
            End If
        Loop
        Return New Rectangle(xlo, ylo, xhi - xlo + 1, yhi - ylo + 1)
    End Function
    ''' <summary>
    ''' This scans row y between x1 and x2 and queues one seed per run of targetcolor. When an image
    ''' is attached, it first counts zero-valued mask pixels in that range as border.
    ''' </summary>
    Private Sub scanLine(x1 As Integer, x2 As Integer, y As Integer, targetcolor As Integer, ByRef Q As Queue(Of Point))
        Dim i As Integer = y * Width
        Dim x As Integer
        If RefTiff IsNot Nothing Then
            For c As Integer = 0 To RefTiff.SamplesPerPixel - 1
                For xx As Integer = x1 To x2
                    ' Only the channel-0 pass records the point, so each border pixel enters
                    ' OBList once while every sample is summed.
                    If Buf(xx + i) = 0 Then
                        Dim v As Single = RefTiff.Img(xx, y, c)
                        OutBoundValueSum(c) += v
                        OutBoundValueSum(eRGB.Luminance) += v
                        OutBoundPixelCount += 1
                        If c = 0 Then
                            AddOBPointList(xx, y)
                        End If
                    End If
                Next xx
            Next
        End If

        ' Non-matching pixels are skipped, then the run is walked to its end, and the run's
        ' rightmost pixel is queued. For example, with x1 = 0, x2 = 6 and matches at 1–2 and 4–6,
        ' the points (2, y) and (6, y) are queued.
        x = x1
        Do While x <= x2
            Do While x <= x2
                If Buf(x + i) = targetcolor Then
                    Exit Do
                End If
                x += 1
            Loop
            If x > x2 Then
                Exit Sub
            End If
            Do While x <= x2
                If Buf(x + i) = targetcolor Then
                    x += 1
                Else
                    Exit Do
                End If
            Loop
            Q.Enqueue(New Point(x - 1, y))
        Loop
    End Sub

    ''' <summary>
    ''' This fills only if the seed pixel equals targetcolor; otherwise it returns X = -1. Spans are
    ''' grown over targetcolor pixels and overwritten with fillcolor.
    ''' </summary>
    Public Function SeedFill(x As Integer, y As Integer, targetcolor As Integer, fillcolor As Integer) As Rectangle
        Reset()
        Dim xlo As Integer = -1, xhi As Integer = 0, ylo As Integer = 0, yhi As Integer = 0
        Dim prevColor As Integer = Buf(x + y * Width)
        If prevColor <> targetcolor Then
            Return New Rectangle(-1, 0, 0, 0)
        End If
        Dim Q As New Queue(Of Point)

        Q.Enqueue(New Point(x, y))
        Do While Q.Count > 0
            Dim n As Point = Q.Dequeue
            ' A queued point is skipped once it no longer holds targetcolor, which covers spans
            ' that an earlier seed has already filled.
            If Buf(n.X + n.Y * Width) <> targetcolor Then
                Continue Do
            End If
            Dim xleft As Integer = n.X
            Do While xleft >= 1
                If Buf(xleft - 1 + n.Y * Width) <> targetcolor Then
                    Exit Do
                End If
                xleft = xleft - 1
            Loop
            Dim xright As Integer = n.X
            Do While xright <= Width - 2
                If Buf(xright + 1 + n.Y * Width) <> targetcolor Then
                    Exit Do
                End If
                xright = xright + 1
            Loop
            For i As Integer = xleft To xright
                Buf(i + n.Y * Width) = fillcolor
                If RefTiff IsNot Nothing Then
                    Dim tot As Single = 0
                    For c As Integer = 0 To RefTiff.SamplesPerPixel - 1
                        Dim v As Single = RefTiff.Img(i, n.Y, c)
                        tot += v
                        InBoundValueSum(c) += v
                        If v > MaxValue(c) Then
                            MaxValue(c) = v
                            MaxValuePos(c) = New Point(i, n.Y)
                        End If
                        If v < MinValue(c) Then
                            MinValue(c) = v
                            MinValuePos(c) = New Point(i, n.Y)
                        End If
                        InBoundPixelCount += 1
                    Next
                    tot /= RefTiff.SamplesPerPixel
                    InBoundValueSum(eRGB.Luminance) += tot
                    If tot > MaxValue(eRGB.Luminance) Then
                        MaxValue(eRGB.Luminance) = tot
                        MaxValuePos(eRGB.Luminance) = New Point(i, n.Y)
                    End If
                    If tot < MinValue(eRGB.Luminance) Then
                        MinValue(eRGB.Luminance) = tot
                        MinValuePos(eRGB.Luminance) = New Point(i, n.Y)
                    End If
                End If
            Next
            If RefTiff IsNot Nothing Then
                For cc As Integer = 0 To RefTiff.SamplesPerPixel - 1
                    Dim l As Integer = n.Y * RefTiff.Width
                    For ii As Integer = xleft - 1 To xright + 1 Step xright - xleft + 2
                        ' In this overload, a border pixel beside the span is counted only when
                        ' its mask value is 0.
                        If ii >= 0 AndAlso ii < RefTiff.Width AndAlso Buf(ii + l) = 0 Then
                            Dim v As Single = RefTiff.Img(ii, n.Y, cc)
                            OutBoundValueSum(cc) += v
                            OutBoundValueSum(eRGB.Luminance) += v
                            OutBoundPixelCount += 1
                        End If
                    Next ii
                Next
            End If
            If xlo = -1 Then
                xlo = xleft
                xhi = xright
                ylo = n.Y
                yhi = n.Y
            Else
                If xleft < xlo Then
                    xlo = xleft
                End If
                If xright > xhi Then
                    xhi = xright
                End If
                If n.Y < ylo Then
                    ylo = n.Y
                End If
                If n.Y > yhi Then
                    yhi = n.Y
                End If
            End If
            If n.Y < Height - 1 Then
                scanLine(xleft, xright, n.Y + 1, targetcolor, Q)
            End If
            If n.Y > 0 Then
                scanLine(xleft, xright, n.Y - 1, prevColor, Q)
            End If
        Loop
        Return New Rectangle(xlo, ylo, xhi - xlo + 1, yhi - ylo + 1)
    End Function
    ''' <summary>
    ''' This runs the same run scan as the five-argument scanLine. Before it, it adds only
    ''' per-channel border sums for zero-valued pixels, with no Luminance sum and no OBList points.
    ''' </summary>
    Private Sub scanLine(x1 As Integer, x2 As Integer, y As Integer, fillcolor As Integer, targetcolor As Integer, ByRef Q As Queue(Of Point))
        Dim i As Integer = y * Width
        Dim x As Integer
        If RefTiff IsNot Nothing Then
            For c As Integer = 0 To RefTiff.SamplesPerPixel - 1
                For xx As Integer = x1 To x2
                    If Buf(xx + i) = 0 Then
                        OutBoundValueSum(c) += RefTiff.Img(xx, y, c)
                        OutBoundPixelCount += 1
                    End If
                Next xx
            Next
        End If

        x = x1
        Do While x <= x2
            Do While x <= x2
                If Buf(x + i) = targetcolor Then
                    Exit Do
                End If
                x += 1
            Loop
            If x > x2 Then
                Exit Sub
            End If
            Do While x <= x2
                If Buf(x + i) = targetcolor Then
                    x += 1
                Else
                    Exit Do
                End If
            Loop
            Q.Enqueue(New Point(x - 1, y))
        Loop
    End Sub

    ''' <summary>
    ''' With no counted pixels, 0 is returned before RefTiff is touched, which is always the case
    ''' without an attached image. For example, 10 pixels of 3 samples give a count of 30, so a sum
    ''' is divided by 10.
    ''' </summary>
    ReadOnly Property InBoundMeanValue(c As eRGB) As Single
        Get
            If InBoundPixelCount = 0 Then
                Return 0
            End If
            Return InBoundValueSum(c) / (InBoundPixelCount / RefTiff.SamplesPerPixel)
        End Get
    End Property
    ReadOnly Property BorderMeanValue(c As eRGB) As Single
        Get
            If OutBoundPixelCount = 0 Then
                Return 0
            End If
            ' The count, like the Luminance sum, takes every channel sample, so a channel's sum
            ' is divided by the count in pixels and the Luminance sum by the count itself.
            If c = eRGB.Luminance Then
                Return OutBoundValueSum(c) / OutBoundPixelCount
            End If
            Return OutBoundValueSum(c) / (OutBoundPixelCount / RefTiff.SamplesPerPixel)
        End Get
    End Property
    ''' <summary>
    ''' This returns the mean scaled by 256. For 3-sample images it averages red, green and blue, or
    ''' repeats one channel when Channel names it. Otherwise it uses the eRGB.Red mean.
    ''' </summary>
    ReadOnly Property InBoundMeanGrayValue8bit(Optional Channel As eRGB = eRGB.None) As Single
        Get
            If InBoundPixelCount = 0 Then
                Return 0
            End If
            If RefTiff.SamplesPerPixel = 3 Then
                Dim rr As Single = InBoundMeanValue(eRGB.Red)
                Dim gg As Single = InBoundMeanValue(eRGB.Green)
                Dim bb As Single = InBoundMeanValue(eRGB.Blue)
                If Channel = eRGB.Red Then
                    gg = rr
                    bb = rr
                ElseIf Channel = eRGB.Green Then
                    rr = gg
                    bb = gg
                ElseIf Channel = eRGB.Blue Then
                    rr = bb
                    gg = bb
                End If
                ' Dividing by 768 equals averaging three values and dividing by 256: means of 128,
                ' 128 and 128 give 384 / 768 = 0.5.
                Return (rr + gg + bb) / 768
            Else
                Return InBoundMeanValue(eRGB.Red) / 256
            End If
        End Get
    End Property

End Class

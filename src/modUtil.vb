''' <summary>
''' Shared numeric and file helpers. They convert colours held on a 0–65535 scale to and from HLS
''' and HSV, fit planes and polynomial surfaces, and measure the largest connected area in a mask.
''' The private tables cache square-root distances and an exponential curve. Each table is filled on
''' the first call of its function, and its flag stops it being refilled. Both saturation helpers
''' round-trip a colour through one converter pair and its inverse. Lsm_Surface builds its normal
''' equations and then hands the augmented matrix to PGaussJordan, which solves it in place.
''' </summary>
Module modUtil

    ''' <summary>
    ''' Holds Sqrt(i*i+j*j) for i and j from 0 to 100; Distance fills it on its first call.
    ''' </summary>
    Private DistanceTable(100, 100) As Double
    Private DistanceTableInitialized As Boolean = False
    ''' <summary>
    ''' Holds 3001 samples of the curve, one every 0.001 from 0 to 3;
    ''' NormalDistributionFunctionQuick fills it on its first call.
    ''' </summary>
    Private NormalDistributionTable(3000) As Double
    Private NormalDistributionTableInitialized As Boolean = False

    Public Function MaxPointF3D(ByVal p As PointF3D) As Double
        Dim m As Double
        m = p.X
        If m < p.Y Then m = p.Y
        If m < p.Z Then m = p.Z
        MaxPointF3D = m
    End Function

    Public Function MinPointF3D(ByVal p As PointF3D) As Double
        Dim m As Double
        m = p.X
        If m > p.Y Then m = p.Y
        If m > p.Z Then m = p.Z
        MinPointF3D = m
    End Function

    ''' <summary>
    ''' Components are expected on 0..65535. The result holds hue in degrees (0 up to but not
    ''' including 360) in X, lightness on the same scale in Y, and saturation 0..1 in Z.
    ''' </summary>
    Public Function RGB2HLS(ByVal RGB As PointF3D) As PointF3D
        Dim H, L, S As Double
        Dim maxVal, minVal As Double
        maxVal = MaxPointF3D(RGB)
        minVal = MinPointF3D(RGB)
        ' When all three components are equal the colour is grey: hue and saturation are 0, and
        ' the max-min divisions below are never reached.
        If maxVal = minVal Then
            RGB2HLS = New PointF3D(0, maxVal, 0)
            Exit Function
        End If
        ' The hue sector comes from whichever channel is largest, with red taking ties first. For
        ' (65535,0,0): H=0, L=32767.5, S=65535/65535=1.
        If RGB.X = maxVal Then
            H = 60 * (RGB.Y - RGB.Z) / (maxVal - minVal)
        ElseIf RGB.Y = maxVal Then
            H = 60 * (RGB.Z - RGB.X) / (maxVal - minVal) + 120
        Else
            H = 60 * (RGB.X - RGB.Y) / (maxVal - minVal) + 240
        End If
        If H < 0 Then H = H + 360
        L = (maxVal + minVal) / 2
        ' Light colours divide by the distance from white, since 131070 is 2*65535. This keeps S
        ' within 0..1 on both halves.
        If L <= 32768 Then
            S = (maxVal - minVal) / (maxVal + minVal)
        Else
            S = (maxVal - minVal) / (131070 - maxVal - minVal)
        End If
        RGB2HLS = New PointF3D(H, L, S)
    End Function

    ''' <summary>
    ''' Inverse of RGB2HLS on the same scales. ret1 becomes the largest output channel and ret2 the
    ''' smallest; for L=32767.5 and S=1 they are 65535 and 0.
    ''' </summary>
    Public Function HLS2RGB(ByVal HLS As PointF3D) As PointF3D
        Dim dH, dL, dS, ret1, ret2 As Double
        Dim r, g, b As Double
        dH = HLS.X : dL = HLS.Y : dS = HLS.Z
        If dL < 32768 Then
            ret1 = dL + dL * dS
            ret2 = dL - dL * dS
        Else
            ret1 = dL + (65535 - dL) * dS
            ret2 = dL - (65535 - dL) * dS
        End If
        ' Only one 360 is added, so any hue at or above 300 (360 or more included) takes the final
        ' branch.
        If dH < 0 Then dH = dH + 360
        ' In each 60-degree sector one channel sits at ret1 and one at ret2, and the third is
        ' interpolated linearly. For H=30, g = 0.5*(ret1-ret2)+ret2.
        If dH < 60 Then
            r = ret1
            g = dH / 60 * (ret1 - ret2) + ret2
            b = ret2
        ElseIf dH < 120 Then
            r = (120 - dH) / 60 * (ret1 - ret2) + ret2
            g = ret1
            b = ret2
        ElseIf dH < 180 Then
            r = ret2
            g = ret1
            b = (dH - 120) / 60 * (ret1 - ret2) + ret2
        ElseIf dH < 240 Then
            r = ret2
            g = (240 - dH) / 60 * (ret1 - ret2) + ret2
            b = ret1
        ElseIf dH < 300 Then
            r = (dH - 240) / 60 * (ret1 - ret2) + ret2
            g = ret2
            b = ret1
        Else
            r = ret1
            g = ret2
            b = (360 - dH) / 60 * (ret1 - ret2) + ret2
        End If
        HLS2RGB = New PointF3D(r, g, b)
    End Function

    ''' <summary>
    ''' Scales the HLS saturation of the colour by p and writes the result back into R, G and B.
    ''' </summary>
    Public Sub HLS_SaturationChange(ByRef R As Single, ByRef G As Single, ByRef B As Single, p As Single)
        Dim hls As PointF3D

        hls = RGB2HLS(New PointF3D(R, G, B))
        ' Grey has no hue to strengthen, so the channels are left as they were.
        If hls.Z = 0 Then Return
        hls.Z = hls.Z * p
        If hls.Z > 1 Then hls.Z = 1
        Dim rgb As PointF3D = HLS2RGB(hls)
        R = rgb.X
        G = rgb.Y
        B = rgb.Z
    End Sub

    ''' <summary>
    ''' Each channel is clamped to 0..65535 first. The result is H in degrees and S and V in percent
    ''' (0..100).
    ''' </summary>
    Public Function RGB2HSV(ByVal RGB As PointF3D) As PointF3D
        Dim red, green, blue, h, s, v As Double
        red = IIf(RGB.X > 65535, 65535, IIf(RGB.X < 0, 0, RGB.X))
        green = IIf(RGB.Y > 65535, 65535, IIf(RGB.Y < 0, 0, RGB.Y))
        blue = IIf(RGB.Z > 65535, 65535, IIf(RGB.Z < 0, 0, RGB.Z))
        RGB_ToHSV(red, green, blue, h, s, v)
        RGB2HSV = New PointF3D(h, s, v)
    End Function

    ''' <summary>
    ''' Expects H in degrees and S and V in percent. The channels come back whole-numbered because
    ''' RGB_FromHSV writes Integers.
    ''' </summary>
    Public Function HSV2RGB(ByVal HSV As PointF3D) As PointF3D
        Dim r, g, b As Double
        Dim red, green, blue As Integer
        RGB_FromHSV(red, green, blue, HSV.X, HSV.Y, HSV.Z)
        b = blue : g = green : r = red
        HSV2RGB = New PointF3D(r, g, b)
    End Function

    ''' <summary>
    ''' The channels are first normalised to 0..1 by dividing by 65535. orV becomes the largest
    ''' channel and imcHSV the gap between the largest and smallest.
    ''' </summary>
    Public Sub RGB_ToHSV(ByVal R As Double, ByVal G As Double, ByVal B As Double, ByRef orH As Double, ByRef orS As Double, ByRef orV As Double)
        Const stpMax As Double = 65535.0
        Dim imcHSV As Double

        Dim db_red, db_green, db_blue As Double
        db_red = R / stpMax
        db_green = G / stpMax
        db_blue = B / stpMax

        orV = db_red
        If orV < db_green Then orV = db_green
        If orV < db_blue Then orV = db_blue
        imcHSV = db_red
        If imcHSV > db_green Then imcHSV = db_green
        If imcHSV > db_blue Then imcHSV = db_blue
        imcHSV = orV - imcHSV
        If orV > 0 Then
            orS = imcHSV / orV
        Else
            orS = 0
        End If
        ' S is 0 only when the channels are equal or all zero. Hue is then fixed at 0, which also
        ' keeps the divisions by imcHSV from running.
        If orS = 0 Then
            orH = 0
        Else
            Dim rdel, gdel, bdel As Double
            rdel = (orV - db_red) / imcHSV
            gdel = (orV - db_green) / imcHSV
            bdel = (orV - db_blue) / imcHSV
            ' Select Case takes the first matching case, so red wins ties and then green. For
            ' (65535,32767.5,0): rdel=0, gdel=0.5, bdel=1, and H=(1-0.5)*60=30.
            Select Case orV
                Case db_red
                    orH = bdel - gdel
                Case db_green
                    orH = 2 + rdel - bdel
                Case db_blue
                    orH = 4 + gdel - rdel
            End Select

            orH = orH * 60
            If orH < 0 Then orH = orH + 360
        End If

        ' V and S are returned in percent.
        orV = orV * 100
        orS = orS * 100
    End Sub

    ''' <summary>
    ''' Inverse of RGB_ToHSV, taking H in degrees and S and V in percent. Writing the Double
    ''' products into the Integer outputs rounds them to the nearest value.
    ''' </summary>
    Public Sub RGB_FromHSV(ByRef R As Integer, ByRef G As Integer, ByRef B As Integer, ByVal irH As Double, ByVal irS As Double, ByVal irV As Double)
        Const stpMax = 65535.0
        Dim db_red, db_green, db_blue As Double
        Dim irI As Integer
        Dim facF, p, q, t As Double
        irS = irS / 100
        irV = irV / 100
        If irS = 0 Then
            db_red = irV
            db_green = irV
            db_blue = irV
        Else

            irH = irH / 60
            ' A hue of exactly 360 gives 6 and wraps to sector 0. A hue outside 0..360 gives an
            ' irI that matches no Case, so every channel stays 0.
            If irH = 6 Then irH = 0

            ' For H=30, S=100, V=100: irI=0, facF=0.5, p=0, t=0.5. That gives R=65535, G=32767.5
            ' (rounded to 32768) and B=0.
            irI = Int(irH)
            facF = irH - irI
            p = irV * (1 - irS)
            q = irV * (1 - irS * facF)
            t = irV * (1 - irS * (1 - facF))

            Select Case irI
                Case 0
                    db_red = irV
                    db_green = t
                    db_blue = p
                Case 1
                    db_red = q
                    db_green = irV
                    db_blue = p
                Case 2
                    db_red = p
                    db_green = irV
                    db_blue = t
                Case 3
                    db_red = p
                    db_green = q
                    db_blue = irV
                Case 4
                    db_red = t
                    db_green = p
                    db_blue = irV
                Case 5
                    db_red = irV
                    db_green = p
                    db_blue = q
            End Select
        End If
        R = db_red * stpMax
        G = db_green * stpMax
        B = db_blue * stpMax
    End Sub

    ''' <summary>
    ''' Weighted sum of the 8-bit channels with weights totalling 1000, then integer division. White
    ''' gives 255 and black gives 0.
    ''' </summary>
    Private Function ColorValue(ByVal C As System.Drawing.Color) As Integer
        ColorValue = (299 * C.R + 587 * C.G + 114 * C.B) \ 1000
    End Function

    ''' <summary>
    ''' With no path given it reads the running executable. Only the first 2048 bytes are read.
    ''' </summary>
    Public Function RetrieveLinkerTimestamp(Optional filePath As String = "") As DateTime
        Const c_PeHeaderOffset As Integer = 60
        Const c_LinkerTimestampOffset As Integer = 8

        If filePath = "" Then
            filePath = System.Windows.Forms.Application.ExecutablePath
        End If
        Dim b(2047) As Byte
        Using s As New System.IO.FileStream(filePath, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            s.Read(b, 0, 2048)
        End Using
        ' In a PE file the 32-bit value at byte 60 is the offset of the PE header. The linker
        ' timestamp sits 8 bytes past that offset, as seconds since the Unix epoch.
        Dim i As Integer = BitConverter.ToInt32(b, c_PeHeaderOffset)
        Dim SecondsSince1970 As Integer = BitConverter.ToInt32(b, i + c_LinkerTimestampOffset)
        Dim dt As New DateTime(1970, 1, 1, 0, 0, 0)
        dt = dt.AddSeconds(SecondsSince1970)
        ' Only the whole hours of the local UTC offset are added to the result.
        dt = dt.AddHours(TimeZone.CurrentTimeZone.GetUtcOffset(dt).Hours)
        Return dt
    End Function

    ''' <summary>
    ''' Least-squares fit of z = a*x + b*y + c to the first n points. mat holds the normal-equation
    ''' sums and vec holds Σxz, Σyz and Σz. The points (0,0,1), (1,0,3) and (0,1,4) give a=2, b=3
    ''' and c=1.
    ''' </summary>
    Public Sub PlaneEquation(ByVal n As Integer, ByVal x() As Double, ByVal y() As Double, ByVal z() As Double, ByRef a As Double, ByRef b As Double, ByRef c As Double)
        Dim mat(2, 2) As Double
        Dim inv(2, 2) As Double
        Dim vec(2, 0) As Double
        Dim res(2, 0) As Double
        Dim buf As Double
        Dim j, k, l As Integer
        Dim sz As Integer = 3

        For j = 0 To n - 1
            mat(0, 0) += x(j) * x(j)
            mat(0, 1) += x(j) * y(j)
            mat(0, 2) += x(j)
            mat(1, 0) += x(j) * y(j)
            mat(1, 1) += y(j) * y(j)
            mat(1, 2) += y(j)
            mat(2, 0) += x(j)
            mat(2, 1) += y(j)
            mat(2, 2) = n
            vec(0, 0) += x(j) * z(j)
            vec(1, 0) += y(j) * z(j)
            vec(2, 0) += z(j)
        Next

        For j = 0 To sz - 1
            For k = 0 To sz - 1
                If j = k Then
                    inv(j, k) = 1
                Else
                    inv(j, k) = 0
                End If
            Next
        Next

        ' Gauss-Jordan inversion with no row swaps. Each step divides by the current diagonal
        ' entry as it stands, so every pivot must be non-zero. Points that all lie on one line
        ' make the matrix singular.
        For j = 0 To sz - 1
            buf = 1 / mat(j, j)
            For k = 0 To sz - 1
                mat(j, k) *= buf
                inv(j, k) *= buf
            Next
            For k = 0 To sz - 1
                If j <> k Then
                    buf = mat(k, j)
                    For l = 0 To sz - 1
                        mat(k, l) -= mat(j, l) * buf
                        inv(k, l) -= inv(j, l) * buf
                    Next
                End If
            Next
        Next

        ' Multiplies the inverse by the right-hand side to get (a,b,c).
        For j = 0 To 2
            For k = 0 To 0
                For l = 0 To 2
                    res(j, k) += inv(j, l) * vec(l, k)
                Next
            Next
        Next

        a = res(0, 0)
        b = res(1, 0)
        c = res(2, 0)
    End Sub

    ''' <summary>
    ''' Plane z = a*x + b*y + c through three points. (nx,ny,nz) is the cross product of P2-P1 and
    ''' P3-P1. nz is 0 when the points fall on one line seen from above, and the divisions then give
    ''' Infinity or NaN. For (0,0,1), (1,0,3), (0,1,4): n=(-2,-3,1), so a=2, b=3, c=1.
    ''' </summary>
    Public Sub GetPlaneParameters(ByVal x1 As Double, ByVal y1 As Double, ByVal z1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal z2 As Double, ByVal x3 As Double, ByVal y3 As Double, ByVal z3 As Double, ByRef a As Double, ByRef b As Double, ByRef c As Double)
        Dim nx As Double = (y2 - y1) * (z3 - z1) - (y3 - y1) * (z2 - z1)
        Dim ny As Double = (z2 - z1) * (x3 - x1) - (z3 - z1) * (x2 - x1)
        Dim nz As Double = (x2 - x1) * (y3 - y1) - (x3 - x1) * (y2 - y1)
        a = -nx / nz
        b = -ny / nz
        c = nx * x1 / nz + ny * y1 / nz + z1
    End Sub

    ''' <summary>
    ''' Plane z = a*x + b*y + c that contains the line through A=(a1,a2,a3) and B=(b1,b2,b3). Its
    ''' level lines run perpendicular to AB as seen from above, so its gradient follows AB's
    ''' direction in x and y.
    ''' </summary>
    Public Sub GetPlaneParameters(ByVal a1 As Double, ByVal a2 As Double, ByVal a3 As Double, ByVal b1 As Double, ByVal b2 As Double, ByVal b3 As Double, ByRef a As Double, ByRef b As Double, ByRef c As Double)
        ' When A and B are at equal heights the result is the horizontal plane z=a3.
        If a3 = b3 Then
            a = 0
            b = 0
            c = a3
            Return
        End If
        Dim pa, pb, pc As Double
        ' (x0,y0) is where line AB crosses z=0. The third point is placed in z=0 one unit away
        ' from it, perpendicular to AB's projection.
        Dim x0 As Double = a1 + a3 / (a3 - b3) * (b1 - a1)
        Dim y0 As Double = a2 + a3 / (a3 - b3) * (b2 - a2)
        Dim x3, y3, z3 As Double
        If a1 = b1 Then
            x3 = a1 + 1
            y3 = y0
            z3 = 0
        ElseIf a2 = b2 Then
            x3 = x0
            y3 = a2 + 1
            z3 = 0
        Else
            ' Here a and b temporarily hold the slope and intercept of that perpendicular line in
            ' xy. They are overwritten by the final result below.
            a = -(a1 - b1) / (a2 - b2)
            b = y0 - a * x0
            x3 = x0 + 1
            y3 = a * x3 + b
            z3 = 0
        End If
        GetPlaneParameters(a1, a2, a3, b1, b2, b3, x3, y3, z3, pa, pb, pc)
        a = pa
        b = pb
        c = pc
    End Sub

    ''' <summary>
    ''' Uses A=(2,1,1) and B=(3,3,2); the third point becomes (2,-1.5,0), giving a=0.2, b=0.4,
    ''' c=0.2. The results are not used.
    ''' </summary>
    Public Sub planetest()
        Dim a1 As Double = 2
        Dim a, b, c As Double
        Dim a2 As Double = 1
        Dim a3 As Double = 1
        Dim b1 As Double = 3
        Dim b2 As Double = 3
        Dim b3 As Double = 2
        GetPlaneParameters(a1, a2, a3, b1, b2, b3, a, b, c)
    End Sub

    ''' <summary>
    ''' Returns the pixel count of the largest region found in the mask, or 0 for an empty mask. The
    ''' buffer is indexed row-major as y*Width+x.
    ''' </summary>
    Public Function MaximumStarArea(ByVal Tiff As cTiff) As Integer
        Dim maxArea As Integer = 0
        ' The work is done on a copy of the mask, with non-zero pixels set to 1 so that values 2
        ' and 3 can mark progress.
        Dim buf() As Byte = CType(Tiff.MaskBuffer.Clone(), Byte())
        Dim sf As SeedFillClass

        For i As Integer = 0 To buf.Length - 1
            If buf(i) <> 0 Then buf(i) = 1
        Next
        sf = New SeedFillClass(buf, Tiff.Width, Tiff.Height)
        For y As Integer = 0 To Tiff.Height - 1
            For x As Integer = 0 To Tiff.Width - 1
                If buf(y * Tiff.Width + x) = 1 Then
                    ' Each pixel still at 1 starts a SeedFill with value 2. Pixels holding 2
                    ' inside the returned rectangle are counted and set to 3, so later seeds
                    ' neither count them again nor start from them.
                    Dim rc As System.Drawing.Rectangle = sf.SeedFill(x, y, 2)
                    Dim area As Integer = 0
                    For yy As Integer = rc.Top To rc.Top + rc.Height - 1
                        For xx As Integer = rc.Left To rc.Left + rc.Width - 1
                            If buf(yy * Tiff.Width + xx) = 2 Then
                                area += 1
                                buf(yy * Tiff.Width + xx) = 3
                            End If
                        Next
                    Next
                    If maxArea < area Then maxArea = area
                End If
            Next
        Next
        MaximumStarArea = maxArea
    End Function

    ''' <summary>
    ''' Signs are dropped. Gaps up to 100 on both axes are read from the table, and larger ones are
    ''' computed directly; for example (3,-4) reads DistanceTable(3,4)=5.
    ''' </summary>
    Public Function Distance(ByVal xdist As Integer, ByVal ydist As Integer) As Double
        Dim ix, iy As Integer

        If Not DistanceTableInitialized Then
            For i As Integer = 0 To 100
                For j As Integer = 0 To 100
                    DistanceTable(i, j) = Math.Sqrt(i * i + j * j)
                Next
                DistanceTableInitialized = True
            Next
        End If
        If xdist < 0 Then xdist = -xdist
        If ydist < 0 Then ydist = -ydist
        If xdist > 100 Or ydist > 100 Then
            Distance = Math.Sqrt(xdist * xdist + ydist * ydist)
        Else
            ix = xdist
            iy = ydist
            Distance = DistanceTable(ix, iy)
        End If
    End Function

    ''' <summary>
    ''' Even in x. For |x| up to 3 the value comes from the table entry nearest x, at 0.001 steps
    ''' (x=-0.5 reads entry 500). Beyond 3 the same expression is evaluated directly.
    ''' </summary>
    Public Function NormalDistributionFunctionQuick(ByVal x As Double) As Double
        If Not NormalDistributionTableInitialized Then
            For i As Integer = 0 To 3000
                Dim t As Double = i * 0.001
                NormalDistributionTable(i) = 0.5641895835477563 * Math.Exp(-t * t / 2)
            Next
            NormalDistributionTableInitialized = True
        End If
        If x < 0 Then x = -x
        If x > 3 Then
            NormalDistributionFunctionQuick = 0.5641895835477563 * Math.Exp(-x * x / 2)
        Else
            NormalDistributionFunctionQuick = NormalDistributionTable(CInt(x * 1000))
        End If
    End Function

    ''' <summary>
    ''' Sat is a percentage of the current HSV saturation: 100 leaves it unchanged, and 200 doubles
    ''' it, capped at 100.
    ''' </summary>
    Public Function SaturationUpDown(ByVal R As Single, ByVal G As Single, ByVal B As Single, ByVal Sat As Integer) As PointF3D
        Dim hsv As PointF3D = RGB2HSV(New PointF3D(R, G, B))
        hsv.Y = hsv.Y * Sat / 100
        If hsv.Y > 100 Then hsv.Y = 100
        Return HSV2RGB(hsv)
    End Function

    ''' <summary>
    ''' Builds the log path in the user's Personal folder. An exception returns "", which the log
    ''' writers take as a signal to skip writing.
    ''' </summary>
    Private Function DebugLogFileName() As String
        Try
            DebugLogFileName = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\FlatAideProLog.txt"
        Catch ex As Exception
            DebugLogFileName = ""
        End Try
    End Function

    ''' <summary>
    ''' Opening the log without append and writing "" truncates it. The log writers use Shift_JIS
    ''' and swallow any I/O exception.
    ''' </summary>
    Public Sub ClearDebugLog()
        Dim fn As String = DebugLogFileName()
        If fn <> "" Then
            Try
                Using sw As New System.IO.StreamWriter(fn, False, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.Write("")
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub DebugWrite(ByVal s As String)
        Dim fn As String = DebugLogFileName()
        If fn <> "" Then
            Try
                Using sw As New System.IO.StreamWriter(fn, True, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.Write(s)
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub DebugWriteLine(ByVal s As String)
        Dim fn As String = DebugLogFileName()
        If fn <> "" Then
            Try
                Using sw As New System.IO.StreamWriter(fn, True, System.Text.Encoding.GetEncoding("shift_jis"))
                    sw.WriteLine(s)
                End Using
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Returns the name unchanged if no such file exists. Otherwise a trailing numeric "(n)" is
    ''' stripped and n is counted upward until a free name is found. "a.txt" becomes "a(1).txt", and
    ''' "a(2).txt" becomes "a(3).txt" or higher.
    ''' </summary>
    Public Function UniqFileName(ByVal filename As String) As String
        If Not System.IO.File.Exists(filename) Then
            UniqFileName = filename
        Else
            Dim folder As String = System.IO.Path.GetDirectoryName(filename)
            Dim baseName As String = System.IO.Path.GetFileNameWithoutExtension(filename)
            Dim ext As String = System.IO.Path.GetExtension(filename)
            Dim num As Integer = 0
            Dim pos As Integer
            Dim numStr As String
            If baseName.EndsWith(")") Then
                pos = baseName.LastIndexOf("(")
                If pos >= 0 Then
                    numStr = baseName.Substring(pos + 1)
                    numStr = numStr.Substring(0, numStr.Length - 1)
                    If IsNumeric(numStr) Then
                        num = Integer.Parse(numStr)
                        baseName = baseName.Substring(0, pos)
                    End If
                End If
            End If
            Dim newName As String
            Do
                num += 1
                newName = System.IO.Path.Combine(folder, baseName & "(" & num.ToString() & ")" & ext)
            Loop While System.IO.File.Exists(newName)
            UniqFileName = newName
        End If
    End Function

    ''' <summary>
    ''' Returns 1 if any directory was created, 0 if every level already existed, and -1 if an
    ''' exception occurred.
    ''' </summary>
    Public Function CreateDirectoryIfNoExists(ByVal path As String) As Integer
        ' "/" as well, for folders given on Linux (where MONO_IOMAP maps the "\" joined below).
        Dim parts() As String = path.Split("\/".ToCharArray())
        Dim created As Boolean = False
        If parts.Length = 0 Then
            CreateDirectoryIfNoExists = 0
        Else
            Try
                ' The first segment, such as a drive "C:", is used as the starting prefix and is
                ' never created. Empty segments from doubled separators are skipped. For "C:\a\b",
                ' "C:\a" is checked before "C:\a\b".
                Dim current As String = parts(0)
                For i As Integer = 1 To parts.Length - 1
                    If parts(i) <> "" Then
                        current = current & "\" & parts(i)
                        If Not System.IO.Directory.Exists(current) Then
                            System.IO.Directory.CreateDirectory(current)
                            created = True
                        End If
                    End If
                Next
            Catch ex As Exception
                CreateDirectoryIfNoExists = -1
                Exit Function
            End Try
            If created Then
                CreateDirectoryIfNoExists = 1
            Else
                CreateDirectoryIfNoExists = 0
            End If
        End If
    End Function

    'Lsm_N:点数　Lsm_X,Lsm_Y,Lsm_Z:各点座標値　Lsm_Deg_N,Lsm_Deg_M:補間次数(x方向,y方向)　
    'Lsm_Coef :出力 補間関数係数
    Public Sub Lsm_Surface(ByVal Lsm_N As Integer, ByVal Lsm_X() As Single, ByVal Lsm_Y() As Single, ByVal Lsm_Z() As Single, ByVal Lsm_Deg_N As Integer, ByVal Lsm_Deg_M As Integer, ByRef Lsm_Coef As Single(,))
        Dim Coef_N As Integer '連立方程式の元数 Coef_N = (Lsm_Deg_N + 1)*(Lsm_Deg_M + 1)
        Dim Norm_AM As Single(,) 'Norm_AM:規準化方程式拡張係数行列

        Coef_N = (Lsm_Deg_N + 1) * (Lsm_Deg_M + 1)
        ReDim Norm_AM(Coef_N, Coef_N + 1)

        For Line_I As Integer = 1 To Coef_N
            For Line_II As Integer = 1 To Coef_N + 1
                Norm_AM(Line_I, Line_II) = 0
            Next
        Next
        For Deg_N_I As Integer = 1 To Lsm_Deg_N + 1  'N,M方向の次数ループ
            For Deg_M_I As Integer = 1 To Lsm_Deg_M + 1
                ' The unknown for the powers (i,j) sits at row i*(Lsm_Deg_M+1)+j+1. With degrees 1
                ' and 1, rows 1 to 4 hold (0,0), (0,1), (1,0) and (1,1).
                Dim Row_I As Integer = (Deg_N_I - 1) * (Lsm_Deg_M + 1) + Deg_M_I
                For Deg_N_II As Integer = 1 To Lsm_Deg_N + 1
                    For Deg_M_II As Integer = 1 To Lsm_Deg_M + 1
                        Dim Column_I As Integer = (Deg_N_II - 1) * (Lsm_Deg_M + 1) + Deg_M_II
                        For Point_I As Integer = 1 To Lsm_N
                            ' The normal-matrix entry is the sum over points of x^(i+i') y^(j+j').
                            Norm_AM(Row_I, Column_I) += System.Math.Pow(Lsm_X(Point_I), (Deg_N_I - 1)) * System.Math.Pow(Lsm_X(Point_I), (Deg_N_II - 1)) * System.Math.Pow(Lsm_Y(Point_I), (Deg_M_I - 1)) * System.Math.Pow(Lsm_Y(Point_I), (Deg_M_II - 1))

                            ' The right-hand column Coef_N+1 receives Σ z·x^i·y^j once per point,
                            ' added only when the inner loops reach the last unknown.
                            If Deg_N_II = Lsm_Deg_N + 1 And Deg_M_II = Lsm_Deg_M + 1 Then
                                Norm_AM(Row_I, Column_I + 1) += Lsm_Z(Point_I) * System.Math.Pow(Lsm_X(Point_I), (Deg_N_I - 1)) * System.Math.Pow(Lsm_Y(Point_I), (Deg_M_I - 1))
                            End If
                        Next
                    Next
                Next
            Next
        Next

        ' Once PGaussJordan returns, column Coef_N+1 holds the unknowns in their original order.
        PGaussJordan(Coef_N, Norm_AM)
        For Deg_N_I As Integer = 1 To Lsm_Deg_N + 1
            For Deg_M_I As Integer = 1 To Lsm_Deg_M + 1
                Dim Row_I As Integer = (Deg_N_I - 1) * (Lsm_Deg_M + 1) + Deg_M_I
                Lsm_Coef(Deg_N_I - 1, Deg_M_I - 1) = Norm_AM(Row_I, Coef_N + 1)
            Next
        Next
    End Sub


    ''' <summary>
    ''' Solves the 1-based augmented system AM(1..N, 1..N+1) in place with full pivoting. After it
    ''' returns, AM(k, N+1) holds unknown k. Column N is overwritten as scratch.
    ''' </summary>
    Public Sub PGaussJordan(ByVal Mtrx_N As Integer, ByRef AM As Single(,))
        Dim PI() As Integer
        Dim MM As Integer = 1
        Dim MC As Integer = Mtrx_N + MM
        Const EPS As Double = 0.000001
        Dim DE, AW As Double
        Dim IW, ND, NT, NV As Integer
        ReDim PI(Mtrx_N)

        For i = 1 To Mtrx_N
            PI(i) = i
        Next

        DE = 1.0
        ' Each step picks the largest absolute entry in the remaining lower-right block as the
        ' pivot.
        For NP = 1 To Mtrx_N
            AW = System.Math.Abs(AM(NP, NP))
            ND = NP
            NT = NP
            For J = NP To Mtrx_N
                For I = NP To Mtrx_N
                    If AW < System.Math.Abs(AM(I, J)) Then
                        AW = System.Math.Abs(AM(I, J))
                        ND = I
                        NT = J
                    End If
                Next
            Next

            ' A pivot below 1e-6 shows a message and returns, leaving AM partly reduced.
            If AW < EPS Then
                MessageBox.Show("Error in PGaussJordan (AW=" & Format(AW, "0.00000E+00") & ")", "Error in PGaussJordan", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' The row swap only moves columns NP onward, because earlier columns are no longer
            ' read.
            If NP <> ND Then
                DE = -DE
                For J = NP To MC
                    AW = AM(NP, J)
                    AM(NP, J) = AM(ND, J)
                    AM(ND, J) = AW
                Next
            End If

            ' A column swap reorders the unknowns, so PI records which original unknown each
            ' column now holds. DE tracks the determinant's sign and product but is not returned.
            If NP <> NT Then
                DE = -DE

                For I = 1 To Mtrx_N
                    AW = AM(I, NP)
                    AM(I, NP) = AM(I, NT)
                    AM(I, NT) = AW
                Next
                IW = PI(NP)
                PI(NP) = PI(NT)
                PI(NT) = IW
            End If

            DE = DE * AM(NP, NP)
            NV = NP + 1
            ' Only the columns to the right of the pivot are normalised and eliminated. The left
            ' block is never reduced to an identity; only the right-hand column carries the
            ' answer.
            For J = NV To MC
                AM(NP, J) = AM(NP, J) / AM(NP, NP)
            Next

            For I = 1 To Mtrx_N
                If I <> NP Then
                    For J = NV To MC
                        AM(I, J) = AM(I, J) - AM(I, NP) * AM(NP, J)
                    Next
                End If
            Next
        Next NP

        ' Undoes the column swaps. Each value is written to row PI(I) of column N, and then column
        ' N is copied back into the right-hand column.
        For J = Mtrx_N + 1 To MC
            For I = 1 To Mtrx_N
                ND = PI(I)
                AM(ND, Mtrx_N) = AM(I, J)
            Next
            For K = 1 To Mtrx_N
                AM(K, J) = AM(K, Mtrx_N)
            Next
        Next
    End Sub

End Module

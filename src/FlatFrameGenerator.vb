' Builds a smooth background model ("pseudo flat frame") from an image and a list of background
' sample points, and applies it to an image by division or subtraction. Each sample point is
' turned into per-plane medians of a square window around it. Those medians feed, plane by plane,
' either a thin-plate spline fit (solved by Gaussian elimination) or a least-squares polynomial
' fit (solved through normal equations and Gauss-Jordan). The model is evaluated at every pixel
' into a clone of the source image. All image buffers are read as interleaved samples, where index
' = (y * width + x) * planes + plane, and most loops run rows, planes or points in parallel with
' each iteration writing its own slots.
Option Strict On

Imports System.Runtime.CompilerServices

Public Class FlatFrameGenerator
    ''' <summary>
    ''' One background sample: its pixel coordinates plus one median per plane. It is a value type,
    ''' so callers assign through the array element (bgPoints(i).MedianValues = ...) to change the
    ''' stored copy.
    ''' </summary>
    Private Structure BackgroundPoint
        Public X As Integer
        Public Y As Integer
        ''' <summary>
        ''' Indexed by plane number; its length must equal SamplesPerPixel of the image the surfaces
        ''' are built for, because the fitting code reads MedianValues(plane) directly.
        ''' </summary>
        Public MedianValues() As Single ' 各プレーンの中央値

        ''' <summary>
        ''' Allocates a zeroed median array of the given plane count; every caller shown then
        ''' replaces it with the array returned by CalculateRegionMedianFast.
        ''' </summary>
        Public Sub New(x As Integer, y As Integer, planes As Integer)
            Me.X = x
            Me.Y = y
            ReDim Me.MedianValues(planes - 1)
        End Sub
    End Structure

    Public Event Progress(sender As Object, pc As Integer, description As String)
    ''' <summary>
    ''' Chooses the model used only by CreatePseudoFlatFrameUnnormalized: Spline picks the
    ''' thin-plate spline; any other value picks the polynomial, with degree 2 for Polynomial2 and
    ''' degree 3 for everything else.
    ''' </summary>
    Public CorrentType As eCorrectType = eCorrectType.Polynomial2
    ' 高速中央値計算メソッド
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Function FastMedian(values() As Single) As Single
        ' Reorders the caller's array in place, so callers must pass a buffer they no longer need
        ' in its original order. For an even length it returns the upper of the two middle
        ' elements, e.g. length 4 gives index 2 after sorting. Empty input yields 0.
        If values.Length = 0 Then Return 0
        If values.Length = 1 Then Return values(0)

        ' 小さい配列の場合は単純ソート
        If values.Length <= 10 Then
            ' Arrays of up to 10 values are fully sorted; longer ones go through QuickSelect,
            ' which only partially orders them.
            Array.Sort(values)
            Return values(values.Length \ 2)
        End If

        ' 大きい配列の場合はQuickselect
        Return QuickSelect(values, 0, values.Length - 1, values.Length \ 2)
    End Function

    ''' <summary>
    ''' Recursive selection of the k-th smallest value (0-based) within arr(left..right). Each
    ''' Partition call puts one pivot in its final sorted slot, and the recursion continues only on
    ''' the side that holds k.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Function QuickSelect(arr() As Single, left As Integer, right As Integer, k As Integer) As Single
        If left = right Then Return arr(left)

        Dim pivotIndex As Integer = Partition(arr, left, right)

        If k = pivotIndex Then
            Return arr(k)
        ElseIf k < pivotIndex Then
            Return QuickSelect(arr, left, pivotIndex - 1, k)
        Else
            Return QuickSelect(arr, pivotIndex + 1, right, k)
        End If
    End Function

    ''' <summary>
    ''' Partitions around the last element as pivot: values less than or equal to the pivot are
    ''' moved to the front, and the pivot is swapped into slot i. Everything left of the returned
    ''' index is &lt;= pivot and everything right is &gt; pivot.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Function Partition(arr() As Single, left As Integer, right As Integer) As Integer
        Dim pivot As Single = arr(right)
        Dim i As Integer = left

        For j As Integer = left To right - 1
            If arr(j) <= pivot Then
                Swap(arr, i, j)
                i += 1
            End If
        Next

        Swap(arr, i, right)
        Return i
    End Function

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Sub Swap(arr() As Single, i As Integer, j As Integer)
        Dim temp As Single = arr(i)
        arr(i) = arr(j)
        arr(j) = temp
    End Sub

    ' 最適化された領域中央値計算
    Private Function CalculateRegionMedianFast(tiff As cTiff, centerX As Integer, centerY As Integer,
                                          regionSize As Integer) As Single()
        ' Returns one median per plane over a square window centred on (centerX, centerY), clipped
        ' to the image. With regionSize 50, halfRegion is 25 and a full window is 51 x 51 = 2601
        ' pixels. An odd regionSize such as 51 gives the same window.
        Dim halfRegion As Integer = regionSize \ 2
        Dim planes As Integer = tiff.SamplesPerPixel
        Dim width As Integer = tiff.ImageWidth
        Dim height As Integer = tiff.ImageLength

        ' 境界チェック
        Dim startX As Integer = Math.Max(0, centerX - halfRegion)
        ' Clamping shrinks the window at edges: a centre of (10, 10) with halfRegion 25 gives x
        ' and y from 0 to 35, so 36 x 36 = 1296 pixels. A centre far outside the image makes endX
        ' < startX, and the non-positive pixel count then breaks the values allocation below.
        Dim endX As Integer = Math.Min(width - 1, centerX + halfRegion)
        Dim startY As Integer = Math.Max(0, centerY - halfRegion)
        Dim endY As Integer = Math.Min(height - 1, centerY + halfRegion)

        Dim actualWidth As Integer = endX - startX + 1
        Dim actualHeight As Integer = endY - startY + 1
        ' Upper bound on the samples per plane. Each parallel plane task allocates its own values
        ' array of this size, so tasks share only the read-only image buffer and write only to
        ' their own medians(plane) slot.
        Dim totalPixels As Integer = actualWidth * actualHeight

        ' 結果配列
        Dim medians(planes - 1) As Single

        ' 並列処理のためのパフォーマンス最適化
        Parallel.For(0, planes, Sub(plane As Integer)
                                    Dim values(totalPixels - 1) As Single
                                    Dim index As Integer = 0

                                    ' メモリアクセスの最適化
                                    For y As Integer = startY To endY
                                        ' Computed as Long so that y * width * planes cannot
                                        ' overflow Integer on large images before the range check
                                        ' below.
                                        Dim rowBase As Long = CLng(y) * width * planes
                                        For x As Integer = startX To endX
                                            Dim pixelIndex As Long = rowBase + x * planes + plane
                                            ' Only indices inside the buffer and within Integer
                                            ' range are copied. index counts the values actually
                                            ' read, which can be fewer than totalPixels.
                                            If pixelIndex >= 0 AndAlso pixelIndex < tiff.ImgBuf.Length AndAlso index < values.Length AndAlso pixelIndex <= Integer.MaxValue Then
                                                values(index) = tiff.ImgBuf(CInt(pixelIndex))
                                                index += 1
                                            End If
                                        Next
                                    Next

                                    ' 実際に読み込んだピクセル数が配列サイズより小さい場合
                                    If index < values.Length AndAlso index > 0 Then
                                        ' Trims the array to the values actually read so that
                                        ' FastMedian never sees unfilled trailing zeros.
                                        ReDim Preserve values(index - 1)
                                        medians(plane) = FastMedian(values)
                                    ElseIf index = 0 Then
                                        ' A plane with no readable pixels gets a median of 0,
                                        ' which becomes an ordinary control value in the later
                                        ' fits.
                                        medians(plane) = 0 ' 背景点が見つからない場合
                                    Else
                                        medians(plane) = FastMedian(values)
                                    End If
                                End Sub)

        Return medians
    End Function
    ' 最適化された薄板スプライン曲面作成
    Private Function CreateSplineSurfaceFast(controlPoints As List(Of BackgroundPoint),
                                        width As Integer, height As Integer,
                                        planeIndex As Integer) As Single(,)

        ' Fits a thin-plate spline to one plane's control medians and evaluates it on a height x
        ' width grid. result is indexed (y, x). The system has numPoints kernel weights plus an
        ' affine part a0 + a1*x + a2*y.
        Dim result(height - 1, width - 1) As Single
        Dim numPoints As Integer = controlPoints.Count

        ' With no control points the surface is all zeros, because the array is left at its
        ' default values.
        If numPoints = 0 Then
            ' 制御点がない場合はデフォルト値を返す
            Return result
        ElseIf numPoints < 3 Then
            ' 制御点が少ない場合は定数で返す
            Dim constantValue As Single = controlPoints.Average(Function(p) p.MedianValues(planeIndex))
            ' One or two points cannot define the affine part, so every pixel gets the mean of
            ' their medians; for medians 100 and 120 every pixel becomes 110.
            Parallel.For(0, height, Sub(y As Integer)
                                        For x As Integer = 0 To width - 1
                                            result(y, x) = constantValue
                                        Next
                                    End Sub)
            Return result
        End If

        ' 改良版薄板スプライン曲面の計算
        ' 距離行列の計算（並列化）
        Dim rMatrix(numPoints - 1, numPoints - 1) As Double
        ' The thin-plate kernel is r^2 * ln r, forced to 0 near r = 0 because the true limit there
        ' is 0 and Math.Log(0) would be negative infinity.
        Dim rbf As Func(Of Double, Double) = Function(r) If(r < 1.0E-10, 0, r * r * Math.Log(r))

        ' Each parallel row i fills cells (i, j) and (j, i) only for j >= i, so every cell is
        ' written by exactly one task. The result is a symmetric matrix with a zero diagonal.
        Parallel.For(0, numPoints, Sub(i As Integer)
                                       For j As Integer = i To numPoints - 1
                                           If i = j Then
                                               rMatrix(i, j) = 0
                                           Else
                                               Dim dx As Double = controlPoints(i).X - controlPoints(j).X
                                               Dim dy As Double = controlPoints(i).Y - controlPoints(j).Y
                                               Dim dist As Double = Math.Sqrt(dx * dx + dy * dy)
                                               Dim basis As Double = rbf(dist)
                                               rMatrix(i, j) = basis
                                               rMatrix(j, i) = basis
                                           End If
                                       Next
                                   End Sub)

        ' 線形システムの解法
        Dim n As Integer = numPoints + 3
        ' The system has numPoints + 3 unknowns. With 4 control points, A is 7 x 7: the top-left 4
        ' x 4 is the kernel matrix, columns 4 to 6 hold 1, X and Y for each point, and b holds the
        ' point medians.
        Dim A(n - 1, n - 1) As Double
        Dim b(n - 1) As Double

        ' 行列とベクトルの初期化
        Parallel.For(0, numPoints, Sub(i As Integer)
                                       For j As Integer = 0 To numPoints - 1
                                           A(i, j) = rMatrix(i, j)
                                       Next
                                       A(i, numPoints) = 1.0
                                       A(i, numPoints + 1) = controlPoints(i).X
                                       A(i, numPoints + 2) = controlPoints(i).Y
                                       b(i) = controlPoints(i).MedianValues(planeIndex)
                                   End Sub)

        ' 残りの行と列
        A(numPoints, numPoints) = 0.0
        A(numPoints, numPoints + 1) = 0.0
        A(numPoints, numPoints + 2) = 0.0
        A(numPoints + 1, numPoints) = 0.0
        A(numPoints + 1, numPoints + 1) = 0.0
        A(numPoints + 1, numPoints + 2) = 0.0
        A(numPoints + 2, numPoints) = 0.0
        A(numPoints + 2, numPoints + 1) = 0.0
        A(numPoints + 2, numPoints + 2) = 0.0
        b(numPoints) = 0.0
        b(numPoints + 1) = 0.0
        b(numPoints + 2) = 0.0

        ' 行列の残りを設定
        For i As Integer = 0 To numPoints - 1
            ' The last three rows are the side conditions: the kernel weights sum to 0 and are
            ' orthogonal to X and Y. Together with the zeroed 3 x 3 corner and zero right-hand
            ' sides this makes the system square and symmetric.
            A(numPoints, i) = 1.0
            A(numPoints + 1, i) = controlPoints(i).X
            A(numPoints + 2, i) = controlPoints(i).Y
        Next

        ' 線形方程式を解く
        Dim weights() As Double = SolveLinearSystemSimple(A, b)

        ' スプライン曲面を計算（並列化）
        Dim a0 As Double = weights(numPoints)
        Dim a1 As Double = weights(numPoints + 1)
        Dim a2 As Double = weights(numPoints + 2)

        ' Coordinates and weights are copied into plain arrays so the per-pixel loop below does
        ' not read List items of the structure for every pixel and control point.
        Dim ctrlX(numPoints - 1) As Integer
        Dim ctrlY(numPoints - 1) As Integer
        Dim ctrlVal(numPoints - 1) As Double

        For i As Integer = 0 To numPoints - 1
            ctrlX(i) = controlPoints(i).X
            ctrlY(i) = controlPoints(i).Y
            ctrlVal(i) = weights(i)
        Next

        Parallel.For(0, height, Sub(y As Integer)
                                    For x As Integer = 0 To width - 1
                                        ' 線形部分
                                        Dim sum As Double = a0 + a1 * x + a2 * y

                                        ' 非線形部分（RBFの寄与）
                                        For i As Integer = 0 To numPoints - 1
                                            Dim dx As Double = x - ctrlX(i)
                                            Dim dy As Double = y - ctrlY(i)
                                            Dim r2 As Double = dx * dx + dy * dy

                                            ' r2 * ln(sqrt(r2)) equals r^2 * ln r, which avoids a
                                            ' square root per term. A pixel lying exactly on a
                                            ' control point contributes 0, matching the kernel
                                            ' matrix diagonal.
                                            If r2 > 1.0E-10 Then
                                                sum += ctrlVal(i) * r2 * Math.Log(Math.Sqrt(r2))
                                            End If
                                        Next

                                        ' Every spline surface value is at least 0.01, so later
                                        ' division by this surface stays away from zero and
                                        ' negatives.
                                        result(y, x) = CType(Math.Max(0.01, sum), Single) ' 下限値を設定
                                    Next
                                End Sub)

        Return result
    End Function

    ' シンプルな線形システム解法
    Private Function SolveLinearSystemSimple(A(,) As Double, b() As Double) As Double()
        ' Solves A x = b by Gaussian elimination with partial pivoting on an augmented copy, so
        ' the caller's A and b are not modified.
        Dim n As Integer = b.Length
        Dim x(n - 1) As Double

        ' 拡張行列
        Dim Ab(n - 1, n) As Double

        ' 行列を拡張
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                Ab(i, j) = A(i, j)
            Next
            Ab(i, n) = b(i)
        Next

        ' ガウス消去法（前進消去）
        For k As Integer = 0 To n - 2
            ' ピボット選択
            Dim maxRow As Integer = k
            ' Picks the row with the largest absolute value in column k, then swaps it up to
            ' reduce rounding error during elimination.
            For i As Integer = k + 1 To n - 1
                If Math.Abs(Ab(i, k)) > Math.Abs(Ab(maxRow, k)) Then
                    maxRow = i
                End If
            Next

            ' 行交換
            If maxRow <> k Then
                For j As Integer = 0 To n
                    Dim temp As Double = Ab(k, j)
                    Ab(k, j) = Ab(maxRow, j)
                    Ab(maxRow, j) = temp
                Next
            End If

            ' 消去
            For i As Integer = k + 1 To n - 1
                ' If the pivot is still below 1e-12 after the swap, that column is left
                ' uneliminated instead of dividing by a near-zero value.
                If Math.Abs(Ab(k, k)) > 1.0E-12 Then
                    Dim factor As Double = Ab(i, k) / Ab(k, k)
                    For j As Integer = k To n
                        Ab(i, j) -= factor * Ab(k, j)
                    Next
                End If
            Next
        Next

        ' 後退代入
        For i As Integer = n - 1 To 0 Step -1
            x(i) = Ab(i, n)
            For j As Integer = i + 1 To n - 1
                x(i) -= Ab(i, j) * x(j)
            Next

            ' Back substitution. A diagonal entry at or below 1e-12 leaves x(i) as the undivided
            ' residual rather than raising an error.
            If Math.Abs(Ab(i, i)) > 1.0E-12 Then
                x(i) /= Ab(i, i)
            End If
        Next

        Return x
    End Function

    ' 透明度を保持する疑似フラットフレーム作成（正規化なし - 除算用）
    Public Function CreatePseudoFlatFrameUnnormalized(sourceTiff As cTiff,
                                                  backgroundCoordinates As List(Of Point),
                                                  Optional regionSize As Integer = 50) As cTiff
        ' Builds a model surface in the image's own units, with no scaling, and copies the
        ' source's per-plane display levels. The result is meant to be divided or subtracted
        ' later, where ApplyFlatFieldCorrectionDivision does its own scaling.
        Console.WriteLine($"疑似フラットフレーム作成開始（正規化なし）: {backgroundCoordinates.Count}個の背景点")

        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' フラットフレーム用の新しいtiffを作成（レイヤー数・各レイヤーの最大値・最小値は元と同じ）
        Dim flatTiff As cTiff = sourceTiff.Clone(False)
        Dim planes As Integer = sourceTiff.SamplesPerPixel

        ' 背景点のデータを準備
        Dim bgPoints(backgroundCoordinates.Count - 1) As BackgroundPoint
        ' Points are processed one by one here; each call still runs its planes in parallel inside
        ' CalculateRegionMedianFast.
        For i As Integer = 0 To backgroundCoordinates.Count - 1
            Dim p As Point = backgroundCoordinates(i)
            bgPoints(i) = New BackgroundPoint(p.X, p.Y, planes)
            bgPoints(i).MedianValues = CalculateRegionMedianFast(sourceTiff, p.X, p.Y, regionSize)
        Next

        Console.WriteLine($"背景点処理完了: {stopwatch.ElapsedMilliseconds}ms")

        ' 各レイヤー毎の値を類推する
        For plane As Integer = 0 To planes - 1
            Console.WriteLine($"プレーン {plane + 1} 処理開始...")
            ' Planes are fitted one after another, each with its own control values taken from
            ' MedianValues(plane).
            Select Case CorrentType
                Case eCorrectType.Spline
                    Dim surface As Single(,) = CreateSplineSurfaceFast(bgPoints.ToList(), flatTiff.ImageWidth, flatTiff.ImageLength, plane)

                    Parallel.For(0, flatTiff.ImageLength, Sub(y As Integer)
                                                              ' Integer arithmetic, so y * width * planes must fit
                                                              ' in Integer for the image sizes used here.
                                                              Dim rowBase As Integer = y * flatTiff.ImageWidth * planes + plane
                                                              For x As Integer = 0 To flatTiff.ImageWidth - 1
                                                                  flatTiff.ImgBuf(rowBase + x * planes) = surface(y, x)
                                                              Next
                                                          End Sub)
                Case Else
                    Dim coefs As Single(,)
                    ' CreatePolynomialSurfaceFast returns the evaluated surface, not coefficients,
                    ' despite the variable name. Its values are not clamped, unlike the spline
                    ' path.
                    coefs = CreatePolynomialSurfaceFast(bgPoints.ToList, flatTiff.ImageWidth,
                                                            flatTiff.ImageLength, plane, If(CorrentType = eCorrectType.Polynomial2, 2, 3))
                    Parallel.For(0, flatTiff.ImageLength, Sub(y As Integer)
                                                              Dim rowBase As Integer = y * flatTiff.ImageWidth * planes + plane
                                                              For x As Integer = 0 To flatTiff.ImageWidth - 1
                                                                  flatTiff.ImgBuf(rowBase + x * planes) = coefs(y, x)
                                                              Next
                                                          End Sub)
            End Select
        Next


        Console.WriteLine($"疑似フラット作成処理完了: {stopwatch.ElapsedMilliseconds}ms")

        ' Level copying happens after all planes are written, so the flat keeps the source's
        ' display range rather than the 0.5 to 2.0 used by the normalized variants.
        For plane As Integer = 0 To planes - 1
            flatTiff.LevelMin(plane) = sourceTiff.LevelMin(plane)
            flatTiff.LevelMax(plane) = sourceTiff.LevelMax(plane)
        Next

        stopwatch.Stop()
        Console.WriteLine($"疑似フラットフレーム作成完了（正規化なし）: 総時間 {stopwatch.ElapsedMilliseconds}ms")
        Return flatTiff
    End Function
    ' 高速化された疑似フラットフレーム作成（メモリチェック削除版）
    Public Function CreatePseudoFlatFrame(sourceTiff As cTiff,
                                      backgroundCoordinates As List(Of Point),
                                      Optional regionSize As Integer = 50) As cTiff
        ' Always fits the thin-plate spline, whatever CorrentType is. It then scales each plane so
        ' that its sampled median becomes 1.0, giving a flat ready for
        ' ApplyFlatFieldCorrectionFast.
        Console.WriteLine($"疑似フラットフレーム作成開始: {backgroundCoordinates.Count}個の背景点")

        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' フラットフレーム用の新しいtiffを作成（レイヤー数・各レイヤーの最大値・最小値は元と同じ）
        Dim flatTiff As cTiff = sourceTiff.Clone(False)
        Dim planes As Integer = sourceTiff.SamplesPerPixel

        ' 背景点のデータを準備
        Dim bgPoints(backgroundCoordinates.Count - 1) As BackgroundPoint
        For i As Integer = 0 To backgroundCoordinates.Count - 1
            Dim p As Point = backgroundCoordinates(i)
            bgPoints(i) = New BackgroundPoint(p.X, p.Y, planes)
            bgPoints(i).MedianValues = CalculateRegionMedianFast(sourceTiff, p.X, p.Y, regionSize)
        Next

        Console.WriteLine($"背景点処理完了: {stopwatch.ElapsedMilliseconds}ms")

        ' 各レイヤー毎の値を類推する
        For plane As Integer = 0 To planes - 1
            Console.WriteLine($"プレーン {plane + 1} 処理開始...")

            ' The surface is copied into the interleaved buffer row by row, without parallel
            ' loops.
            Dim surface As Single(,) = CreateSplineSurfaceFast(bgPoints.ToList(), sourceTiff.ImageWidth, sourceTiff.ImageLength, plane)

            ' 曲面をフラットフレームに適用

            For y As Integer = 0 To sourceTiff.ImageLength - 1
                Dim rowBase As Integer = y * sourceTiff.ImageWidth * planes + plane
                For x As Integer = 0 To sourceTiff.ImageWidth - 1
                    flatTiff.ImgBuf(rowBase + x * planes) = surface(y, x)
                Next
            Next
        Next

        Console.WriteLine($"スプライン処理完了: {stopwatch.ElapsedMilliseconds}ms")

        ' 正規化処理（高速化版）
        For plane As Integer = 0 To planes - 1
            ' 中央値による正規化
            Dim totalPixels As Long = flatTiff.ImgBuf.Length \ planes
            ' Takes at most 10000 evenly spaced pixels per plane. For a 4000 x 3000 image,
            ' totalPixels is 12,000,000, so step is 1200. An image of under 10000 pixels samples
            ' every pixel with step 1.
            Dim samples As Integer = Math.Min(10000, CInt(totalPixels))
            Dim sampleValues(samples - 1) As Single
            Dim [step] As Long = totalPixels \ samples

            For i As Integer = 0 To samples - 1
                ' i * step stays below totalPixels, so with the plane offset this always lands
                ' inside this plane's interleaved slots.
                Dim pixelIndex As Long = i * [step] * planes + plane
                If pixelIndex < flatTiff.ImgBuf.Length Then
                    sampleValues(i) = flatTiff.ImgBuf(CInt(pixelIndex))
                End If
            Next

            ' FastMedian reorders sampleValues, which is a scratch copy, so the image buffer
            ' itself is not affected.
            Dim medianValue As Single = FastMedian(sampleValues)

            ' 正規化（メモリチェックを削除して高速化）
            If medianValue > 0.001F Then
                ' Planes whose median is 0.001 or below are left unscaled. Otherwise every sample
                ' is divided by the median, e.g. a median of 250 turns 250 into 1.0 and 300 into
                ' 1.2.
                Dim planeValue As Long = plane
                For pixelIndex As Long = 0 To totalPixels - 1
                    Dim idx As Long = pixelIndex * planes + planeValue
                    If idx < flatTiff.ImgBuf.Length Then
                        flatTiff.ImgBuf(CInt(idx)) = flatTiff.ImgBuf(CInt(idx)) / medianValue
                    End If
                Next
            End If

            ' LevelMinとLevelMaxを設定（フラットフレームの輝度レベル調整）
            ' フラットフレームは通常1.0付近の値を持つべき
            flatTiff.LevelMin(plane) = 0.5F  ' フラットの最小値
            flatTiff.LevelMax(plane) = 2.0F  ' フラットの最大値
        Next

        stopwatch.Stop()
        Console.WriteLine($"疑似フラットフレーム作成完了: 総時間 {stopwatch.ElapsedMilliseconds}ms")
        Return flatTiff
    End Function

    ' 並列処理による高速疑似フラットフレーム作成
    Public Function CreatePseudoFlatFrameFast(sourceTiff As cTiff,
                                      backgroundCoordinates As List(Of Point),
                                      Optional regionSize As Integer = 50) As cTiff
        ' Same result as CreatePseudoFlatFrame (always spline, median-normalized, levels 0.5 to
        ' 2.0), but point medians, planes, rows and the normalization are all run in parallel.
        Console.WriteLine($"高速疑似フラットフレーム作成開始: {backgroundCoordinates.Count}個の背景点")

        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' フラットフレーム用の新しいtiffを作成
        Dim flatTiff As cTiff = sourceTiff.Clone(False)
        Dim planes As Integer = sourceTiff.SamplesPerPixel

        ' 背景点のデータを準備（並列化）
        Dim bgPoints(backgroundCoordinates.Count - 1) As BackgroundPoint
        ' Each task writes only bgPoints(i), so parallel filling needs no locking.
        Parallel.For(0, backgroundCoordinates.Count, Sub(i As Integer)
                                                         Dim p As Point = backgroundCoordinates(i)
                                                         bgPoints(i) = New BackgroundPoint(p.X, p.Y, planes)
                                                         bgPoints(i).MedianValues = CalculateRegionMedianFast(sourceTiff, p.X, p.Y, regionSize)
                                                     End Sub)

        ' 各レイヤー毎の曲面を作成（並列化）
        Parallel.For(0, planes, Sub(plane As Integer)
                                    ' Planes are fitted concurrently. Each plane writes only
                                    ' indices congruent to plane modulo planes, so tasks never
                                    ' touch the same buffer element.
                                    Dim surface As Single(,) = CreateSplineSurfaceFast(bgPoints.ToList(), sourceTiff.ImageWidth, sourceTiff.ImageLength, plane)

                                    Parallel.For(0, sourceTiff.ImageLength, Sub(y As Integer)
                                                                                Dim rowBase As Integer = y * sourceTiff.ImageWidth * planes + plane
                                                                                For x As Integer = 0 To sourceTiff.ImageWidth - 1
                                                                                    flatTiff.ImgBuf(rowBase + x * planes) = surface(y, x)
                                                                                Next
                                                                            End Sub)
                                End Sub)

        ' 正規化処理（並列化）
        Parallel.For(0, planes, Sub(plane As Integer)
                                    ' Normalization is the same sampling and median scaling as in
                                    ' CreatePseudoFlatFrame. It runs only after every plane's
                                    ' surface is written, because Parallel.For returns only when
                                    ' all iterations have finished.
                                    Dim totalPixels As Long = flatTiff.ImgBuf.Length \ planes
                                    Dim samples As Integer = Math.Min(10000, CInt(totalPixels))
                                    Dim sampleValues(samples - 1) As Single
                                    Dim sampleStep As Long = totalPixels \ samples

                                    For i As Integer = 0 To samples - 1
                                        Dim pixelIndex As Long = i * sampleStep * planes + plane
                                        If pixelIndex < flatTiff.ImgBuf.Length Then
                                            sampleValues(i) = flatTiff.ImgBuf(CInt(pixelIndex))
                                        End If
                                    Next

                                    Dim medianValue As Single = FastMedian(sampleValues)

                                    If medianValue > 0.001F Then
                                        ' Divides every sample of this plane in parallel; each
                                        ' pixel index maps to a distinct buffer slot.
                                        Parallel.For(0L, totalPixels, Sub(pixelIndex As Long)
                                                                          Dim idx As Long = pixelIndex * planes + plane
                                                                          If idx < flatTiff.ImgBuf.Length Then
                                                                              flatTiff.ImgBuf(CInt(idx)) = flatTiff.ImgBuf(CInt(idx)) / medianValue
                                                                          End If
                                                                      End Sub)
                                    End If

                                    flatTiff.LevelMin(plane) = 0.5F  ' フラットの最小値
                                    flatTiff.LevelMax(plane) = 2.0F  ' フラットの最大値
                                End Sub)

        stopwatch.Stop()
        Console.WriteLine($"高速疑似フラットフレーム作成完了: 総時間 {stopwatch.ElapsedMilliseconds}ms")
        Return flatTiff
    End Function
    ' 最小二乗法による多項式フィッティング
    Private Function FitPolynomialSurface(backgroundPoints As List(Of BackgroundPoint), plane As Integer, degree As Integer) As Double()
        ' 多項式の係数数
        Dim numPoints As Integer = backgroundPoints.Count
        ' Least-squares fit of a bivariate polynomial of the given degree to one plane's medians.
        ' Coordinates are first scaled to [-1, 1], which keeps the powers of x and y comparable
        ' and the normal equations better conditioned.
        Dim numTerm As Integer = GetNumTerms(degree)

        ' 係数行列と定数ベクトル
        Dim A(numPoints - 1, numTerm - 1) As Double
        Dim b(numPoints - 1) As Double
        Dim x(numPoints - 1) As Double
        Dim y(numPoints - 1) As Double

        ' 行列とベクトルを作成（並列処理用に最適化）
        Parallel.For(0, numPoints, Sub(i As Integer)
                                       ' X and Y are copied into arrays so that Min and Max can
                                       ' find the bounding box used for normalization.
                                       x(i) = backgroundPoints(i).X
                                       y(i) = backgroundPoints(i).Y


                                   End Sub)

        Dim minX = x.Min
        Dim maxX = x.Max
        Dim minY = y.Min
        Dim maxY = y.Max

        ' Maps the points' bounding box to [-1, 1]: with minX 100 and maxX 900, the scale is 2/800
        ' = 0.0025 and the centre is 500, so x = 900 becomes 1 and x = 100 becomes -1. If all
        ' points share one X, the scale falls back to 1.
        Dim minMaxRangeX As Double = If(maxX > minX, 2.0 / (maxX - minX), 1.0)
        Dim minMaxRangeY As Double = If(maxY > minY, 2.0 / (maxY - minY), 1.0)
        Dim minMaxCenterX As Double = (maxX + minX) / 2
        Dim minMaxCenterY As Double = (maxY + minY) / 2

        Parallel.For(0, numPoints, Sub(i As Integer)
                                       Dim point As BackgroundPoint = backgroundPoints(i)
                                       Dim normalizedX As Double = (point.X - minMaxCenterX) * minMaxRangeX
                                       Dim normalizedY As Double = (point.Y - minMaxCenterY) * minMaxRangeY

                                       Dim termIndex As Integer = 0
                                       ' Term order is y power outer, x power inner. For degree 2
                                       ' the six columns are 1, x, x^2, y, xy, y^2, and every
                                       ' evaluator must walk the same order.
                                       For py As Integer = 0 To degree
                                           For px As Integer = 0 To degree - py
                                               ' より効率的な計算：toPowerの呼び出しは最小限に
                                               A(i, termIndex) = normalizedX ^ px * normalizedY ^ py
                                               termIndex += 1
                                           Next
                                       Next

                                       ' The target for each row is that point's median on the
                                       ' requested plane.
                                       b(i) = point.MedianValues(plane)
                                   End Sub)

        ' 最小二乗法で係数を求める
        Dim coefficients = SolveLinearSystem(A, b)
        ' The returned array is numTerm coefficients followed by scaleX, scaleY, centerX and
        ' centerY, so evaluators read the parameters at offsets numTerm to numTerm + 3.
        Dim coefficientsWithParams(coefficients.Length + 3) As Double
        Array.Copy(coefficients, coefficientsWithParams, coefficients.Length)
        ' 正規化パラメータを追加
        coefficientsWithParams(coefficients.Length) = minMaxRangeX
        coefficientsWithParams(coefficients.Length + 1) = minMaxRangeY
        coefficientsWithParams(coefficients.Length + 2) = minMaxCenterX
        coefficientsWithParams(coefficients.Length + 3) = minMaxCenterY

        Return coefficientsWithParams
    End Function

    ' 多項式の項数を計算
    Private Function GetNumTerms(degree As Integer) As Integer
        ' Number of monomials x^px * y^py with px + py <= degree: 6 for degree 2 and 10 for degree
        ' 3.
        Return (degree + 1) * (degree + 2) \ 2
    End Function

    ' 線形システムを解く（最小二乗法）
    Private Function SolveLinearSystem(A(,) As Double, b() As Double) As Double()
        ' A^T * A * x = A^T * b を解く

        ' A^T * A を計算
        Dim numRows As Integer = A.GetLength(0)
        ' Forms the normal equations A^T A x = A^T b, giving a numCols-square system whatever the
        ' number of points. With fewer points than terms (fewer than 6 for degree 2), A^T A is
        ' rank-deficient.
        Dim numCols As Integer = A.GetLength(1)
        Dim ATA(numCols - 1, numCols - 1) As Double
        Dim ATb(numCols - 1) As Double

        Parallel.For(0, numCols, Sub(i As Integer)
                                     For j As Integer = 0 To numCols - 1
                                         Dim sum As Double = 0
                                         For k As Integer = 0 To numRows - 1
                                             sum += A(k, i) * A(k, j)
                                         Next
                                         ATA(i, j) = sum
                                     Next
                                 End Sub)

        ' A^T * b を計算
        Parallel.For(0, numCols, Sub(i As Integer)
                                     Dim sum As Double = 0
                                     For k As Integer = 0 To numRows - 1
                                         sum += A(k, i) * b(k)
                                     Next
                                     ATb(i) = sum
                                 End Sub)

        ' 連立方程式を解く（ガウス・ジョルダン法）
        Return GaussJordan(ATA, ATb)
    End Function

    ' ガウス・ジョルダン法での連立方程式の解法
    Private Function GaussJordan(A(,) As Double, b() As Double) As Double()
        ' Gauss-Jordan elimination with partial pivoting on an augmented copy, reducing the left
        ' block to the identity so the last column holds the solution.
        Dim n As Integer = b.Length
        Dim augMatrix(n - 1, n) As Double

        ' 拡張行列を作成
        For i As Integer = 0 To n - 1
            For j As Integer = 0 To n - 1
                augMatrix(i, j) = A(i, j)
            Next
            augMatrix(i, n) = b(i)
        Next

        ' ガウス・ジョルダン法のアルゴリズム
        For i As Integer = 0 To n - 1
            ' ピボット選択
            Dim maxRow As Integer = i
            For k As Integer = i + 1 To n - 1
                If Math.Abs(augMatrix(k, i)) > Math.Abs(augMatrix(maxRow, i)) Then
                    maxRow = k
                End If
            Next

            ' 行の入れ替え
            If maxRow <> i Then
                For j As Integer = 0 To n
                    Dim temp As Double = augMatrix(i, j)
                    augMatrix(i, j) = augMatrix(maxRow, j)
                    augMatrix(maxRow, j) = temp
                Next
            End If

            ' 対角要素を1にする
            Dim pivot As Double = augMatrix(i, i)
            ' When no pivot of at least 1e-12 remains, it returns a vector with 1 in the
            ' constant-term slot and 0 elsewhere, which evaluates to a surface of 1 everywhere.
            If Math.Abs(pivot) < 0.000000000001 Then
                ' 特異行列の場合
                Dim singular(n - 1) As Double
                singular(0) = 1
                Return singular
            End If

            ' Scales the pivot row so its diagonal becomes 1 before it is used to clear the
            ' column.
            For j As Integer = 0 To n
                augMatrix(i, j) = augMatrix(i, j) / pivot
            Next

            ' 他の行の対応する要素を0にする
            For k As Integer = 0 To n - 1
                ' Clears column i in every other row, both above and below, which is what lets the
                ' solution be read without back substitution.
                If k <> i Then
                    Dim factor As Double = augMatrix(k, i)
                    For j As Integer = 0 To n
                        augMatrix(k, j) = augMatrix(k, j) - factor * augMatrix(i, j)
                    Next
                End If
            Next
        Next

        ' 解を抽出
        Dim x(n - 1) As Double
        For i As Integer = 0 To n - 1
            x(i) = augMatrix(i, n)
        Next

        Return x
    End Function

    ' 多項式の評価
    Private Function EvaluatePolynomial(coefficientsWithParams() As Double, x As Integer, y As Integer, degree As Integer) As Double
        ' 正規化パラメータを取得
        Dim numTerm As Integer = GetNumTerms(degree)
        ' Evaluates a fitted polynomial at one pixel using the layout produced by
        ' FitPolynomialSurface. The coordinates must be normalized with the same scale and centre
        ' that were used during fitting.
        Dim minMaxRangeX As Double = coefficientsWithParams(numTerm)
        Dim minMaxRangeY As Double = coefficientsWithParams(numTerm + 1)
        Dim minMaxCenterX As Double = coefficientsWithParams(numTerm + 2)
        Dim minMaxCenterY As Double = coefficientsWithParams(numTerm + 3)
        Dim normalizeX As Double = (x - minMaxCenterX) * minMaxRangeX
        Dim normalizeY As Double = (y - minMaxCenterY) * minMaxRangeY
        ' 多項式の評価
        Dim result As Double = 0
        Dim termIndex As Integer = 0

        For py As Integer = 0 To degree
            For px As Integer = 0 To degree - py
                result += coefficientsWithParams(termIndex) * (normalizeX ^ px) * (normalizeY ^ py)
                termIndex += 1
            Next
        Next

        Return result
    End Function

    ' 高速化された多項式曲面作成
    Private Function CreatePolynomialSurfaceFast(backgroundPoints As List(Of BackgroundPoint),
                                             width As Integer, height As Integer, plane As Integer,
                                             Optional degree As Integer = 2) As Single(,)
        ' パフォーマンスのためのログ
        Console.WriteLine($"多項式近似開始 (次数: {degree}, 点数: {backgroundPoints.Count})")
        ' Fits one plane's polynomial once, then evaluates it at every pixel into a (y, x) grid.
        ' Pixels outside the points' bounding box fall beyond [-1, 1], where the polynomial is
        ' extrapolated.
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' 最小二乗法で多項式近似
        Dim coefficients = FitPolynomialSurface(backgroundPoints, plane, degree)
        Console.WriteLine($"係数計算完了: {stopwatch.ElapsedMilliseconds}ms")

        Dim result(height - 1, width - 1) As Single

        ' 多項式の評価 (より効率的なアルゴリズム)
        Dim minMaxRangeX As Double = coefficients(GetNumTerms(degree))
        Dim minMaxRangeY As Double = coefficients(GetNumTerms(degree) + 1)
        Dim minMaxCenterX As Double = coefficients(GetNumTerms(degree) + 2)
        Dim minMaxCenterY As Double = coefficients(GetNumTerms(degree) + 3)

        ' Rows run in parallel, and each writes only its own result row. The per-pixel arithmetic
        ' matches EvaluatePolynomial term for term.
        Parallel.For(0, height, Sub(y As Integer)
                                    For x As Integer = 0 To width - 1
                                        Dim normalizeX As Double = (x - minMaxCenterX) * minMaxRangeX
                                        Dim normalizeY As Double = (y - minMaxCenterY) * minMaxRangeY
                                        ' シンプルなインライン計算（関数オーバーヘッドを回避）
                                        Dim value As Double = 0
                                        Dim termIndex As Integer = 0

                                        For py As Integer = 0 To degree
                                            ' パワーの計算を最適化
                                            Dim pyPower As Double = normalizeY ^ py

                                            ' normalizeY ^ py is computed once per py and reused
                                            ' across the inner x terms.
                                            For px As Integer = 0 To degree - py
                                                value += coefficients(termIndex) * (normalizeX ^ px) * pyPower
                                                termIndex += 1
                                            Next
                                        Next

                                        ' Values are stored as Single without a lower bound, so a
                                        ' fit can produce zero or negative model values.
                                        result(y, x) = CSng(value)
                                    Next
                                End Sub)

        stopwatch.Stop()
        Console.WriteLine($"多項式近似完了: 総時間 {stopwatch.ElapsedMilliseconds}ms")
        Return result
    End Function
    ' フラットフィールド補正
    Public Function ApplyFlatFieldCorrectionFast(lightTiff As cTiff, flatTiff As cTiff) As cTiff

        ' サイズチェック
        If lightTiff.ImageWidth <> flatTiff.ImageWidth OrElse
           lightTiff.ImageLength <> flatTiff.ImageLength OrElse
           lightTiff.SamplesPerPixel <> flatTiff.SamplesPerPixel Then
            Throw New ArgumentException("ライトフレームとフラットフレームのサイズが一致しません")
        End If

        ' 結果用Tiff
        Dim resultTiff As cTiff = lightTiff.Clone(False)

        ' 単純に除算（すでに正規化されているため）
        Parallel.For(0, resultTiff.ImgBuf.Length, Sub(i As Integer)
                                                      ' Assumes the flat is already normalized to about
                                                      ' 1.0 (as from CreatePseudoFlatFrame or
                                                      ' CreatePseudoFlatFrameFast), so light / flat keeps
                                                      ' the light's brightness. Pixels whose flat is 0.001
                                                      ' or below are not written by this loop.
                                                      If flatTiff.ImgBuf(i) > 0.001F Then
                                                          resultTiff.ImgBuf(i) = lightTiff.ImgBuf(i) / flatTiff.ImgBuf(i)
                                                      End If
                                                  End Sub)

        Return resultTiff
    End Function

    ' 正規化されていない疑似フラットを使用したフラットフィールド補正（改良版）
    Public Function ApplyFlatFieldCorrectionDivision(lightTiff As cTiff, flatTiff As cTiff) As cTiff
        ' サイズチェック
        If lightTiff.ImageWidth <> flatTiff.ImageWidth OrElse
           lightTiff.ImageLength <> flatTiff.ImageLength OrElse
           lightTiff.SamplesPerPixel <> flatTiff.SamplesPerPixel Then
            Throw New ArgumentException("ライトフレームとフラットフレームのサイズが一致しません")
        End If

        Console.WriteLine("正規化されていないフラットフレームでの除算補正開始")
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' 結果用Tiff
        Dim resultTiff As cTiff = lightTiff.Clone(False)
        ' Divides by an unnormalized flat after scaling it by its per-plane mean, so the result
        ' equals light * mean / flat and keeps the light's overall level.
        Dim planes As Integer = lightTiff.SamplesPerPixel

        ' 各プレーンの中央値を計算
        Dim median(planes - 1) As Single
        Parallel.For(0, planes, Sub(plane As Integer)
                                    Dim totalPixels As Long = flatTiff.ImgBuf.Length \ planes
                                    Dim sumValue As Double = 0
                                    Dim validPixels As Long = 0

                                    ' サンプリングして中央値を推定（速度向上のため）
                                    Dim sampleStep As Integer = 4 ' 4ピクセルに1つサンプリング
                                    ' Averages every fourth pixel of the plane, counting only flat
                                    ' values above 0.001. Despite the array name median, the value
                                    ' is this mean.
                                    For i As Long = 0 To totalPixels - 1 Step sampleStep
                                        Dim idx As Long = i * planes + plane
                                        If idx < flatTiff.ImgBuf.Length AndAlso flatTiff.ImgBuf(CInt(idx)) > 0.001F Then
                                            sumValue += flatTiff.ImgBuf(CInt(idx))
                                            validPixels += 1
                                        End If
                                    Next

                                    ' 平均値を使用（中央値計算の代わり）
                                    If validPixels > 0 Then
                                        median(plane) = CSng(sumValue / validPixels)
                                    Else
                                        ' A plane with no usable flat values gets 1.0, which makes
                                        ' the normalized flat equal to the raw flat.
                                        median(plane) = 1.0F
                                    End If
                                End Sub)

        ' 除算による補正（高速化版）
        Parallel.For(0, resultTiff.ImgBuf.Length, Sub(i As Integer)
                                                      ' Plane is recovered from the interleaved index.
                                                      ' Example: mean 200, flat 100 gives normalizedFlat
                                                      ' 0.5, so a light value of 300 becomes 600.
                                                      Dim plane As Integer = i Mod planes
                                                      ' より強い条件チェック
                                                      If flatTiff.ImgBuf(i) > 0.001F AndAlso median(plane) > 0.001F Then
                                                          ' 元のフラット値を正規化
                                                          Dim normalizedFlat As Single = flatTiff.ImgBuf(i) / median(plane)
                                                          ' 除算による補正
                                                          resultTiff.ImgBuf(i) = lightTiff.ImgBuf(i) / normalizedFlat
                                                      End If
                                                  End Sub)

        stopwatch.Stop()
        Console.WriteLine($"除算補正完了: {stopwatch.ElapsedMilliseconds}ms")
        Return resultTiff
    End Function

    ' 減算によるフラット補正（ADUを保持する版）
    Public Function ApplyFlatFieldCorrectionSubtraction(lightTiff As cTiff, flatTiff As cTiff) As cTiff
        ' サイズチェック
        If lightTiff.ImageWidth <> flatTiff.ImageWidth OrElse
       lightTiff.ImageLength <> flatTiff.ImageLength OrElse
       lightTiff.SamplesPerPixel <> flatTiff.SamplesPerPixel Then
            Throw New ArgumentException("ライトフレームとフラットフレームのサイズが一致しません")
        End If

        Console.WriteLine("減算によるフラット補正開始（輝度保持版）")
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' 結果用Tiff
        Dim resultTiff As cTiff = lightTiff.Clone(False)
        ' Removes the flat's shape by subtraction rather than division. The flat's mean is added
        ' back so the output stays near the light's own level, and results are clamped at 0.
        Dim planes As Integer = lightTiff.SamplesPerPixel

        ' 各プレーンの平均輝度を計算して保存
        Dim avgLevels(planes - 1) As Single
        Parallel.For(0, planes, Sub(plane As Integer)
                                    Dim totalPixels As Long = flatTiff.ImgBuf.Length \ planes
                                    Dim sum As Double = 0
                                    Dim validCount As Long = 0

                                    ' サンプリングして平均値を計算
                                    For i As Long = 0 To totalPixels - 1 Step 4
                                        ' The mean uses every fourth pixel of the plane, with no
                                        ' threshold, so zero and negative flat values are
                                        ' included.
                                        Dim idx As Long = i * planes + plane
                                        If idx < flatTiff.ImgBuf.Length Then
                                            sum += flatTiff.ImgBuf(CInt(idx))
                                            validCount += 1
                                        End If
                                    Next

                                    If validCount > 0 Then
                                        avgLevels(plane) = CSng(sum / validCount)
                                    Else
                                        avgLevels(plane) = 0
                                    End If
                                End Sub)

        ' 減算による補正
        Parallel.For(0, resultTiff.ImgBuf.Length, Sub(i As Integer)
                                                      ' Example: light 500, flat 520 and plane mean 480
                                                      ' give 500 - 520 + 480 = 460. A sum below 0 is
                                                      ' stored as 0.
                                                      Dim plane As Integer = i Mod planes
                                                      ' 補正値 = ライト画像 - フラット + 平均輝度
                                                      ' フラットの平均を加算することで適切な輝度を維持
                                                      Dim value As Single = lightTiff.ImgBuf(i) - flatTiff.ImgBuf(i) + avgLevels(plane)
                                                      ' 負の値を防ぐ
                                                      resultTiff.ImgBuf(i) = Math.Max(0.0F, value)
                                                  End Sub)

        stopwatch.Stop()
        Console.WriteLine($"減算補正完了（輝度保持版）: {stopwatch.ElapsedMilliseconds}ms")
        Return resultTiff
    End Function

    ' オフセット調整付き減算補正（ADU単位のオフセット指定）
    Public Function ApplyFlatFieldCorrectionSubtractionWithOffset(lightTiff As cTiff, flatTiff As cTiff,
                                                             Optional offsetPercentage As Single = 0.1F) As cTiff
        ' サイズチェック
        If lightTiff.ImageWidth <> flatTiff.ImageWidth OrElse
           lightTiff.ImageLength <> flatTiff.ImageLength OrElse
           lightTiff.SamplesPerPixel <> flatTiff.SamplesPerPixel Then
            Throw New ArgumentException("ライトフレームとフラットフレームのサイズが一致しません")
        End If

        Console.WriteLine($"減算によるフラット補正開始（オフセット調整・輝度保持版: {offsetPercentage * 100}%）")
        Dim stopwatch As New Stopwatch()
        stopwatch.Start()

        ' 結果用Tiff
        Dim resultTiff As cTiff = lightTiff.Clone(False)
        ' Same as ApplyFlatFieldCorrectionSubtraction, but a share of the flat's sampled minimum
        ' is kept, not subtracted. That raises every output by minimum * offsetPercentage.
        Dim planes As Integer = lightTiff.SamplesPerPixel

        ' 各プレーンのオフセット値と平均輝度を計算
        Dim offsetValues(planes - 1) As Single
        Dim avgLevels(planes - 1) As Single

        Parallel.For(0, planes, Sub(plane As Integer)
                                    Dim totalPixels As Long = flatTiff.ImgBuf.Length \ planes
                                    ' Starts at Single.MaxValue so the first sample always
                                    ' replaces it. The minimum and the sum are taken in the same
                                    ' pass over every fourth pixel.
                                    Dim minValue As Single = Single.MaxValue
                                    Dim sumValue As Double = 0
                                    Dim validCount As Long = 0

                                    ' 最小値と平均値を一度に計算
                                    For i As Long = 0 To totalPixels - 1 Step 4
                                        Dim idx As Long = i * planes + plane
                                        If idx < flatTiff.ImgBuf.Length Then
                                            Dim value As Single = flatTiff.ImgBuf(CInt(idx))
                                            minValue = Math.Min(minValue, value)
                                            sumValue += value
                                            validCount += 1
                                        End If
                                    Next

                                    ' If no sample was read, the offset stays Single.MaxValue and
                                    ' the average is 0.
                                    offsetValues(plane) = minValue

                                    If validCount > 0 Then
                                        avgLevels(plane) = CSng(sumValue / validCount)
                                    Else
                                        avgLevels(plane) = 0
                                    End If
                                End Sub)

        ' オフセット付き減算による補正
        Parallel.For(0, resultTiff.ImgBuf.Length, Sub(i As Integer)
                                                      Dim plane As Integer = i Mod planes
                                                      ' 指定パーセンテージのオフセットを加えた減算補正
                                                      Dim adjustedFlat As Single = flatTiff.ImgBuf(i) - offsetValues(plane) * offsetPercentage
                                                      ' Example: light 500, flat 520, minimum 400,
                                                      ' offsetPercentage 0.1 and average 480 give
                                                      ' adjustedFlat 480, so 500 - 480 + 480 = 500, which
                                                      ' is 40 above the plain subtraction.
                                                      Dim value As Single = lightTiff.ImgBuf(i) - adjustedFlat + avgLevels(plane)
                                                      ' 負の値を防ぐ
                                                      resultTiff.ImgBuf(i) = Math.Max(0.0F, value)
                                                  End Sub)

        stopwatch.Stop()
        Console.WriteLine($"減算補正完了（オフセット調整・輝度保持版）: {stopwatch.ElapsedMilliseconds}ms")
        Return resultTiff
    End Function
End Class

''' <summary>
''' Removes a linear brightness tilt from each channel of a cTiff image. GetGradientParameters must
''' run first. It samples an 8 by 8 grid of pixels per channel and passes them to PlaneEquation,
''' which fits z = a·x + b·y + c by least squares and stores the coefficients in the shared a, b and
''' c arrays. DoGradientCorrect then subtracts that plane from every pixel in place.
''' MakeGradientTiff draws the same plane into a clone so the fit can be inspected. Img holds
''' interleaved samples, indexed as (y·Width + x)·SamplesPerPixel + channel.
''' </summary>
Public Class AutoGradientClass

  '================================================================================
  ''' <summary>
  ''' コンストラクタ
  ''' </summary>
  Public Sub New(ByVal TargetTiff As cTiff)
    mTiff = TargetTiff
  End Sub

  '================================================================================
  ''' <summary>
  ''' 傾斜補正メイン
  ''' </summary>
  Public Sub DoGradientCorrect()

    ' Pixels are changed in place below, so the image is flagged as unsaved.
    mTiff.IsSaved = False

    Dim i As Integer
    For i = 0 To mTiff.SamplesPerPixel - 1
      Dim ga As Double = a(i)
      Dim gb As Double = b(i)
      Dim gc As Double = c(i)

      ' Z is the plane value at the image centre, so adding Z - value removes only the tilt and
      ' keeps the centre level. For example, ga = 0.1, gb = 0, gc = 10 and Width = 100 give Z =
      ' 15, so pixels at x = 0 gain 5 and pixels at x = 99 lose 4.9.
      Dim Z = ga * (mTiff.Width / 2) + gb * (mTiff.Height / 2) + gc

      Dim q As Integer
      ' q walks the interleaved buffer for channel i, starting at its first sample and stepping by
      ' SamplesPerPixel.
      q = i
      Dim y As Integer
      For y = 0 To mTiff.Height - 1
        Dim x As Integer
        For x = 0 To mTiff.Width - 1
          Dim value As Double
          value = ga * x + gb * y + gc
          mTiff.Img(q) = CSng(mTiff.Img(q) + (Z - value))
          q += mTiff.SamplesPerPixel
        Next
      Next
    Next

  End Sub

  '================================================================================
  ''' <summary>
  ''' 傾斜補正クラス用のテスト。補正データを画像にする
  ''' </summary>
  Public Function MakeGradientTiff() As cTiff
    Dim TestTiff As cTiff
    TestTiff = mTiff.Clone(False)

    Dim i As Integer
    For i = 0 To TestTiff.SamplesPerPixel - 1
      Dim ga As Double = a(i)
      Dim gb As Double = b(i)
      Dim gc As Double = c(i)

      Dim cx = TestTiff.Width / 2
      Dim cy = TestTiff.Height / 2

      Dim q As Integer
      q = i
      Dim y As Integer
      For y = 0 To TestTiff.Height - 1
        Dim x As Integer
        For x = 0 To TestTiff.Width - 1
          Dim value As Double
          value = ga * x + gb * y + gc
          ' Each sample is replaced by the fitted plane value, so the result shows the estimated
          ' gradient itself rather than a corrected image.
          TestTiff.Img(q) = CSng(value)
          q += mTiff.SamplesPerPixel
        Next
      Next
    Next
    Return TestTiff
  End Function

  '================================================================================
  ''' <summary>
  ''' 傾斜補正クラス用パラメータ抽出
  ''' </summary>
  Public Sub GetGradientParameters()
    ' With 8 points per axis, each channel gets 64 sample points.
    Dim samples = 8

    Dim i As Integer
    For i = 0 To mTiff.SamplesPerPixel - 1
      '座標と値の用意
      Dim autoX(samples * samples - 1) As Double
      Dim autoY(samples * samples - 1) As Double
      Dim autoZ(samples * samples - 1) As Double

      Dim p As Integer
      p = 0
      Dim y0 As Integer
      ' Samples sit at the centres of an 8 by 8 grid of cells. For Width 640 the x positions are
      ' 640 \ 16 = 40, then 120, 200 and so on up to 600.
      y0 = mTiff.Height \ (samples * 2)
      Dim y As Integer
      For y = 1 To samples
        Dim x0 As Integer
        x0 = mTiff.Width \ (samples * 2)
        Dim x As Integer
        For x = 1 To samples
          autoX(p) = x0
          autoY(p) = y0
          autoZ(p) = mTiff.Img((y0 * mTiff.Width + x0) * mTiff.SamplesPerPixel + i)
          p += 1
          x0 += mTiff.Width \ samples
        Next
        y0 += mTiff.Height \ samples
      Next

      ' p is 64 here, and the fitted coefficients for channel i go straight into the shared arrays
      ' through ByRef.
      PlaneEquation(p, autoX, autoY, autoZ, a(i), b(i), c(i))

    Next

  End Sub

  '================================================================================
  ''' <summary>
  ''' 最小二乗法で平面の方程式を求める
  ''' </summary>
  Public Sub PlaneEquation(
      ByVal n As Integer,
      ByVal x() As Double,
      ByVal y() As Double,
      ByVal z() As Double,
      ByRef a As Double,
      ByRef b As Double,
      ByRef c As Double)

    ' m is built as the normal-equation matrix and l as its right-hand side, for minimising the
    ' squared error of a·x + b·y + c - z over n points.
    Dim m(2, 2) As Double
    Dim minv(2, 2) As Double
    Dim l(2, 0) As Double
    Dim lsdat(2, 0) As Double
    Dim temp As Double
    Dim i, j, k As Integer
    Dim n2 As Integer
    Dim n1 As Integer

    n2 = 3
    For i = 0 To n - 1
      m(0, 0) += x(i) * x(i)
      m(0, 1) += x(i) * y(i)
      m(0, 2) += x(i)
      m(1, 0) += x(i) * y(i)
      m(1, 1) += y(i) * y(i)
      m(1, 2) += y(i)
      m(2, 0) += x(i)
      m(2, 1) += y(i)
      ' This holds the point count; with n = 0 the loop is skipped and it stays 0.
      m(2, 2) = n
      l(0, 0) += x(i) * z(i)
      l(1, 0) += y(i) * z(i)
      l(2, 0) += z(i)
    Next

    n1 = n2 - 1


    ' minv starts as the identity and receives every row operation applied to m, so it ends as the
    ' inverse of m.
    For i = 0 To n1
      For j = 0 To n1
        If i = j Then
          minv(i, j) = 1.0
        Else
          minv(i, j) = 0.0
        End If
      Next
    Next

    ' This is Gauss-Jordan elimination without row swaps. Each pivot m(i,i) must be nonzero, which
    ' needs at least three points that are not all on one line.
    For i = 0 To n1
      temp = 1.0 / m(i, i)
      For j = 0 To n1
        m(i, j) = m(i, j) * temp
        minv(i, j) = minv(i, j) * temp
      Next

      For j = 0 To n1
        If i <> j Then
          temp = m(j, i)
          For k = 0 To n1
            m(j, k) = m(j, k) - m(i, k) * temp
            minv(j, k) = minv(j, k) - minv(i, k) * temp
          Next
        End If
      Next
    Next

    ' Multiplying the inverse by l yields the solution vector a, b, c.
    For i = 0 To 2
      For j = 0 To 0
        For k = 0 To 2
          lsdat(i, j) += minv(i, k) * l(k, j)
        Next
      Next
    Next

    a = lsdat(0, 0)
    b = lsdat(1, 0)
    c = lsdat(2, 0)

  End Sub

  Private mTiff As cTiff

  ''' <summary>
  ''' These hold one coefficient per channel, for indices 0 to 2, and are filled by
  ''' GetGradientParameters. Until then they are 0, so DoGradientCorrect leaves the pixels
  ''' unchanged.
  ''' </summary>
  Private a(2) As Double
  Private b(2) As Double
  Private c(2) As Double

End Class

' Removes streaks caused by drift (guide error) from an image by sampling each pixel half a drift
' ahead and half a drift behind and keeping the darker sample. The caller adds cDelta
' measurements, each a drift vector at an image point. CorrectGuideError fits one linear drift
' field per axis from these measurements and passes the coefficients to
' CompositeMyselfByCompareDark, which replaces Tiff.ImgBuf. Progress events report each phase, and
' a handler can set the ByRef Cancel flag to stop the work before the buffer is committed.
Imports System.Math

Public Class cCorrectGuideErr
  Dim Tiff As cTiff
  Public Event Progress(ByVal Description As String, ByVal value As Integer, ByRef Cancel As Boolean)
  Public Event ProgressStart(ByVal Description As String, ByVal min As Integer, ByVal max As Integer, ByVal abortable As Boolean, ByVal percent As Boolean)
  Public Event ProgressEnd()
  ''' <summary>
  ''' Channel to correct; Luminance means channels 0 through eRGB.Blue together, and one-sample
  ''' images always use channel 0.
  ''' </summary>
  Public Channel As eRGB = eRGB.Luminance
  Dim deltaPoints As New List(Of cDelta)
  ''' <summary>
  ''' When True every pixel is processed; otherwise only pixels whose GetMask value is above 0 are
  ''' processed.
  ''' </summary>
  Public IgnoreMask As Boolean = False
  ''' <summary>
  ''' When True a pixel is overwritten only when the backward sample is darker than the forward one;
  ''' otherwise it always takes the darker of the two.
  ''' </summary>
  Public CompareDarkOneWay As Boolean = False

  Sub New(srcTiff As cTiff)
    Tiff = srcTiff
  End Sub

  Sub AddDeltaData(delta As cDelta)
    deltaPoints.Add(delta)
  End Sub

  ''' <summary>
  ''' Doubles the drift before storing it; the correction later halves every drift, so sampling then
  ''' reaches a full drift ahead and behind.
  ''' </summary>
  Sub AddDeltaData2(delta As cDelta)
    Dim delta_ As New cDelta(delta.DeltaPoint.X, delta.DeltaPoint.Y, delta.DeltaX * 2, delta.DeltaY * 2)
    deltaPoints.Add(delta_)
  End Sub

  ''' <summary>
  ''' Returns 0 on success and 1 after a cancel or an exception; on success the bitmap cache is
  ''' cleared and rebuilt so the edited buffer becomes visible.
  ''' </summary>
  Function CorrectGuideError() As Integer
    Dim ret As Integer = 0
    Try
      RaiseEvent ProgressStart("", 0, Tiff.Height - 1, False, True)
      For Each delta In deltaPoints
      Next
      ' One measurement gives a constant drift (slopes 0, intercepts DeltaX and DeltaY); more
      ' measurements are fitted separately for X and Y into coefficients for drift = a*x + b*y +
      ' c.
      If deltaPoints.Count = 1 Then
        ret = CompositeMyselfByCompareDark(0, 0, deltaPoints(0).DeltaX, 0, 0, deltaPoints(0).DeltaY)
      ElseIf deltaPoints.Count = 2 Then
        Dim x1 = deltaPoints(0).CenterPoint.X
        Dim y1 = deltaPoints(0).CenterPoint.Y
        Dim a1 = deltaPoints(0).DeltaX
        Dim x2 = deltaPoints(1).CenterPoint.X
        Dim y2 = deltaPoints(1).CenterPoint.Y
        Dim a2 = deltaPoints(1).DeltaX
        Dim xax, xay, xc, yax, yay, yc As Double
        GetPlaneParameters(x1, y1, a1, x2, y2, a2, xax, xay, xc)
        a1 = deltaPoints(0).DeltaY
        a2 = deltaPoints(1).DeltaY
        GetPlaneParameters(x1, y1, a1, x2, y2, a2, yax, yay, yc)
        ret = CompositeMyselfByCompareDark(xax, xay, xc, yax, yay, yc)
      ElseIf deltaPoints.Count = 3 Then
        Dim x1 = deltaPoints(0).CenterPoint.X
        Dim y1 = deltaPoints(0).CenterPoint.Y
        Dim a1 = deltaPoints(0).DeltaX
        Dim x2 = deltaPoints(1).CenterPoint.X
        Dim y2 = deltaPoints(1).CenterPoint.Y
        Dim a2 = deltaPoints(1).DeltaX
        Dim x3 = deltaPoints(2).CenterPoint.X
        Dim y3 = deltaPoints(2).CenterPoint.Y
        Dim a3 = deltaPoints(2).DeltaX
        Dim xax, xay, xc, yax, yay, yc As Double
        GetPlaneParameters(x1, y1, a1, x2, y2, a2, x3, y3, a3, xax, xay, xc)
        a1 = deltaPoints(0).DeltaY
        a2 = deltaPoints(1).DeltaY
        a3 = deltaPoints(2).DeltaY
        GetPlaneParameters(x1, y1, a1, x2, y2, a2, x3, y3, a3, yax, yay, yc)
        ret = CompositeMyselfByCompareDark(xax, xay, xc, yax, yay, yc)
      Else
        Dim x(deltaPoints.Count - 1) As Double
        Dim y(deltaPoints.Count - 1) As Double
        Dim a(deltaPoints.Count - 1) As Double
        For i = 0 To deltaPoints.Count - 1
          Dim deltaPoint = deltaPoints(i)
          x(i) = deltaPoint.CenterPoint.X
          y(i) = deltaPoint.CenterPoint.Y
          a(i) = deltaPoint.DeltaX
        Next
        Dim xax As Double, xay As Double, xc As Double
        PlaneEquation(deltaPoints.Count, x, y, a, xax, xay, xc)
        For i = 0 To deltaPoints.Count - 1
          Dim deltaPoint = deltaPoints(i)
          a(i) = deltaPoint.DeltaY
        Next
        Dim yax As Double, yay As Double, yc As Double
        PlaneEquation(deltaPoints.Count, x, y, a, yax, yay, yc)
        ret = CompositeMyselfByCompareDark(xax, xay, xc, yax, yay, yc)
      End If
      If ret = 0 Then
        Tiff.ClearBmpBuf()
        Tiff.RefreshBitmap(False, False)
      Else
        MsgBox("流れ補正処理を中止しました。")
      End If
      RaiseEvent ProgressEnd()
    Catch e As Exception
      ret = 1
      MsgBox(e.Message)
      RaiseEvent ProgressEnd()
    End Try
    Return ret
  End Function

  Private Sub FatStar()
    Try
      Dim buf() As Single = Tiff.ImgBuf.Clone
      Dim samplebit As Integer = Tiff.SamplesPerPixel
      Dim iy As Integer, ix As Integer
      Dim no As Integer, no_ As Integer, ch As Integer, iv As Integer, i As Integer
      no = 0
      For iy = 0 To Tiff.Height - 1
        If iy Mod 100 = 0 Then Application.DoEvents()
        For ix = 0 To Tiff.Width - 1
          If Tiff.GetMask(ix, iy) > 0 Then
            For ch = 0 To samplebit - 1
              iv = Tiff.Img(no + ch)
              i = iv
              no_ = no
              For iy_ = iy - 1 To iy + 1
                If 0 <= iy_ And iy_ < Tiff.Height Then
                  For ix_ = ix - 1 To ix + 1
                    If 0 <= ix_ And ix_ < Tiff.Width Then
                      If ix = ix_ And iy = iy_ Then Continue For
                      no_ = (iy_ * Tiff.Width + ix_) * samplebit + ch
                      i = Tiff.Img(no_)
                      If ix_ = ix Or iy_ = iy Then
                        i = (iv + i) \ 2
                      Else
                        i = (iv + iv + i) \ 3
                      End If
                      If iv < i Then iv = i
                    End If
                  Next
                End If
              Next
              buf(no + ch) = iv
            Next
          End If
          no += samplebit
        Next
      Next
      Tiff.ImgBuf = buf.Clone
    Catch e As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Works in three passes: a per-block table of half-drift offsets, a brightening pass scaled by
  ''' drift length, and the compare-dark pass. Each later pass reads Tiff.ImgBuf and writes a copy,
  ''' so changes never feed into other pixels of the same pass. Returns 1 if cancelled, 0 otherwise.
  ''' </summary>
  Private Function CompositeMyselfByCompareDark(ByVal ax As Double, ByVal bx As Double, ByVal cx As Double, ByVal ay As Double, ByVal by As Double, ByVal cy As Double) As Integer
    Dim ix As Integer, iy As Integer
    Dim out() As Single
    Dim v As Single, vi As Single, vn As Single, pos As Integer
    Dim dx As Double, dy As Double
    Dim ofs As Integer, pos_ As Integer
    Dim v11 As Double, v12 As Double, v21 As Double, v22 As Double
    Dim f11 As Single, f12 As Single
    Dim ox As Integer, oy As Integer
    Dim v01 As Double, v02 As Double, v10 As Double, v20 As Double
    Dim sb As Integer, iv As Integer
    Dim samplebit As Integer

    ' The drift field is evaluated once per 4×4 block at the block's top-left pixel; sw and sh
    ' round up so partial edge blocks still get entries.
    Const samplingsize As Integer = 4

    Dim sw As Integer = ((Tiff.Width - 1) \ samplingsize) + 1
    Dim sh As Integer = ((Tiff.Height - 1) \ samplingsize) + 1
    Dim topy As Integer, lefty As Integer, btmy As Integer, rgty As Integer
    Dim leftx As Integer, rgtx As Integer, topx As Integer, btmx As Integer
    Dim vy_ As Double, vy As Double, vx_ As Double, vx As Double

    Dim posx As Integer, posy As Integer
    Dim newa_(sw * sh - 1) As Single
    Dim newa(sw * sh - 1) As Single
    Dim lfy(sw * sh - 1) As Short
    Dim btmy_(sw * sh - 1) As Short
    Dim tpx(sw * sh - 1) As Short
    Dim rgtx_(sw * sh - 1) As Short
    Dim dlta(sw * sh - 1) As Single
    Dim cancel As Boolean = False
    Dim f_ As Single
    Dim startch As Integer, endch As Integer
    If Tiff.SamplesPerPixel = 1 Then
      startch = 0
      endch = 0
    ElseIf Channel = eRGB.Luminance Then
      startch = 0
      endch = eRGB.Blue
    Else
      startch = Channel
      endch = Channel
    End If
    pos = 0
    For iy = 0 To sh - 1
      posy = iy * samplingsize
      If iy Mod 200 = 0 Then
        ' The Progress handler sets cancel ByRef, and it is only seen at the next 200-row check.
        If cancel Then Return 1
        RaiseEvent Progress("流れ補正パラメータマッピング中...", posy, cancel)
      End If
      For ix = 0 To sw - 1
        pos = iy * sw + ix
        posx = ix * samplingsize
        ' The half drift's magnitude is split into an integer offset and a fraction for bilinear
        ' sampling; for example, dx = -2.3 gives offsets -2 and -3 with weights 0.7 and 0.3.
        dx = (ax * posx + bx * posy + cx) / 2
        sb = Sign(dx)
        dx *= sb
        lefty = CInt(Floor(dx))
        vx_ = dx - lefty
        vx = 1 - vx_
        rgty = lefty + 1
        ' The sign is restored only on the offsets, so dx stays a magnitude for dlta. A zero drift
        ' has Sign 0, which makes both offsets 0.
        lefty *= sb : rgty *= sb
        newa(pos) = vx
        tpx(pos) = lefty
        rgtx_(pos) = rgty

        dy = (ay * posx + by * posy + cy) / 2
        iv = Sign(dy)
        dy *= iv
        topy = CInt(Floor(dy))
        vy_ = dy - topy
        vy = 1 - vy_
        btmy = topy + 1
        topy *= iv : btmy *= iv
        newa_(pos) = vy
        lfy(pos) = topy
        btmy_(pos) = btmy
        ' Full drift length in pixels, since dx and dy hold halves.
        dlta(pos) = Math.Sqrt(dx * dx + dy * dy) * 2
      Next
    Next
    Try
      out = Tiff.ImgBuf.Clone

      samplebit = Tiff.SamplesPerPixel : pos = 0
      For iy = 0 To Tiff.Height - 1
        If iy Mod 100 = 0 Then
          If cancel Then Return 1
          RaiseEvent Progress("星領域比較明拡張中...", iy, cancel)
        End If
        For ix = 0 To Tiff.Width - 1
          If IgnoreMask OrElse Tiff.GetMask(ix, iy) > 0 Then
            ' Brightening strength is the drift length capped at 1, so a 0.5-pixel drift makes
            ' each neighbour candidate 0.5*v + 0.5*(blended value).
            f_ = dlta((iy \ samplingsize) * sw + ix \ samplingsize)
            If f_ > 1 Then f_ = 1
            For ch = startch To endch
              vi = Tiff.ImgBuf(pos + ch)
              v = vi
              pos_ = pos
              For iy_ = iy - 1 To iy + 1
                If 0 <= iy_ And iy_ < Tiff.Height Then
                  For ix_ = ix - 1 To ix + 1
                    If 0 <= ix_ And ix_ < Tiff.Width Then
                      If ix = ix_ And iy = iy_ Then Continue For
                      pos_ = (iy_ * Tiff.Width + ix_) * samplebit + ch
                      vn = Tiff.ImgBuf(pos_)
                      ' Edge neighbours are averaged half-and-half with the pixel, diagonals count
                      ' one third, and the pixel keeps the largest value seen, so bright areas
                      ' grow by about one pixel.
                      If ix_ = ix Or iy_ = iy Then
                        vn = (v + vn) / 2
                      Else
                        vn = (v + v + vn) / 3
                      End If
                      vn = v * (1 - f_) + vn * f_
                      If vi < vn Then
                        vi = vn
                      End If
                    End If
                  Next
                End If
              Next
              out(pos + ch) = vi
            Next
          End If
          ' pos advances for every pixel, masked or not, so it stays equal to the pixel's buffer
          ' offset.
          pos += samplebit
        Next
      Next
      Tiff.ImgBuf = out.Clone
    Catch e As Exception
      Throw
    End Try

    Try
      out = Tiff.ImgBuf.Clone

      samplebit = Tiff.SamplesPerPixel : pos = 0
      For iy = 0 To Tiff.Height - 1
        If iy Mod 100 = 0 Then
          If cancel Then Return 1
          RaiseEvent Progress("ガイドエラー補正中...", iy, cancel)
          Application.DoEvents()
        End If
        For ix = 0 To Tiff.Width - 1
          If IgnoreMask OrElse Tiff.GetMask(ix, iy) > 0 Then
            ' In this pass pos is reused as the block index into the lookup arrays, not as a pixel
            ' offset.
            ox = ix \ samplingsize : oy = iy \ samplingsize
            pos = oy * sw + ox

            topy = lfy(pos) : btmy = btmy_(pos) : v10 = newa_(pos) : v20 = 1 - v10
            ' lefty/rgty and topx/btmx are the rows and columns half a drift ahead; topy/btmy and
            ' leftx/rgtx are half a drift behind.
            lefty = iy + topy : rgty = iy + btmy
            topy = iy - topy : btmy = iy - btmy

            leftx = tpx(pos) : rgtx = rgtx_(pos) : v01 = newa(pos) : v02 = 1 - v01
            topx = ix + leftx : btmx = ix + rgtx
            leftx = ix - leftx : rgtx = ix - rgtx

            ' If any of the eight sample coordinates falls outside the image, the pixel keeps its
            ' value from the brightening pass.
            If 0 <= lefty And lefty < Tiff.Height And 0 <= rgty And rgty < Tiff.Height And 0 <= topy And topy < Tiff.Height And _
                0 <= btmy And btmy < Tiff.Height And 0 <= topx And topx < Tiff.Width And 0 <= btmx And btmx < Tiff.Width And _
                0 <= leftx And leftx < Tiff.Width And 0 <= rgtx And rgtx < Tiff.Width Then
              For ch = startch To endch

                ofs = (lefty * Tiff.Width + topx) * samplebit + ch
                v11 = Tiff.ImgBuf(ofs)
                ofs = (lefty * Tiff.Width + btmx) * samplebit + ch
                v12 = Tiff.ImgBuf(ofs)
                ofs = (rgty * Tiff.Width + topx) * samplebit + ch
                v21 = Tiff.ImgBuf(ofs)
                ofs = (rgty * Tiff.Width + btmx) * samplebit + ch
                v22 = Tiff.ImgBuf(ofs)
                ' f11 is the bilinear sample half a drift ahead, and f12 repeats it half a drift
                ' behind with the same weights.
                f11 = (v11 * v01 * v10) + (v12 * v02 * v10) + (v21 * v01 * v20) + (v22 * v02 * v20)

                ofs = (topy * Tiff.Width + leftx) * samplebit + ch
                v11 = Tiff.ImgBuf(ofs)
                ofs = (topy * Tiff.Width + rgtx) * samplebit + ch
                v12 = Tiff.ImgBuf(ofs)
                ofs = (btmy * Tiff.Width + leftx) * samplebit + ch
                v21 = Tiff.ImgBuf(ofs)
                ofs = (btmy * Tiff.Width + rgtx) * samplebit + ch
                v22 = Tiff.ImgBuf(ofs)
                f12 = (v11 * v01 * v10) + (v12 * v02 * v10) + (v21 * v01 * v20) + (v22 * v02 * v20)

                ofs = (iy * Tiff.Width + ix) * samplebit + ch
                ' Keeping the darker sample shrinks streaks: for a streak of length L along the
                ' drift, both samples L/2 away fall on it only at its midpoint, so the streak
                ' collapses toward that point.
                If f12 < f11 Then
                  out(ofs) = f12
                ElseIf Not CompareDarkOneWay Then
                  out(ofs) = f11
                End If
              Next
            End If
          End If
        Next
      Next
      ' A cancel requested at the last progress report is still honoured here, before the result
      ' replaces the buffer.
      If cancel Then Return 1
      Tiff.ImgBuf = out.Clone
    Catch e As Exception
      Throw
    End Try

    CompositeMyselfByCompareDark = 0
  End Function
End Class

' Builds and queries 32×32×32 colour lookup lattices stored as three-channel images on a 0–65535
' scale, where lattice point (x, y, z) sits at column x*32 + z and row y, and each map type owns
' its own band of 32 rows. The fixed maps come from mapTiff. The editable Custom table lives in
' resultTiff, which InitCustom (run by the constructor) resets. Each Add* method rewrites every
' Custom entry from its current value, so calling several in a row composes their effects.
' GetMappedColor and GetMappedColorSpeedy then look a colour up in either table.
Imports System.IO
Imports System.Windows.Forms


Public Class cColorMapping
  Enum eMapType
    Normal
    MsubM
    GminusC
    GsubY
    CsubY
    CaddM
    Custom
  End Enum

  ''' <summary>
  ''' Holds every fixed map type stacked vertically; the band for a type starts at row (type
  ''' value)*32, so Normal uses rows 0–31.
  ''' </summary>
  Private mapTiff As cTiff
  Private smallTiff As cTiff
  Private resultTiff As cTiff
  ''' <summary>
  ''' Lattice points per axis; the step between points on the 0–65535 scale is 65536 \ RES = 2048.
  ''' </summary>
  Const RES As Integer = 32


  Sub New()
    ' When ColorMap.tif is missing, mapTiff stays Nothing: the fixed map types then return black,
    ' and only the Custom table (starting as the identity) can be used.
    Dim mapFile As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "ColorMap.tif")
    If File.Exists(mapFile) Then
      mapTiff = New cTiff(mapFile, False, False)
      If mapTiff.IsEmpty Then mapTiff = Nothing
    End If
    InitCustom()
  End Sub

  ''' <summary>True when ColorMap.tif was loaded, so the fixed map types can be used.</summary>
  ReadOnly Property HasMapTable As Boolean
    Get
      Return mapTiff IsNot Nothing
    End Get
  End Property


  ''' <summary>
  ''' Discards all earlier Add* edits, resetting the Custom table to the identity lattice or to a
  ''' copy of the Normal band of ColorMap.tif.
  ''' </summary>
  Sub InitCustom()
    If mapTiff Is Nothing Then
      ' Identity lattice: point (x,y,z) holds the colour (x, y, z) * 2048.
      resultTiff = New cTiff(RES * RES, RES, 16, 3)
      For y As Integer = 0 To RES - 1
        For x As Integer = 0 To RES - 1
          For z As Integer = 0 To RES - 1
            Dim i As Integer = (y * RES * RES + x * RES + z) * 3
            resultTiff.ImgBuf(i) = x * 2048
            resultTiff.ImgBuf(i + 1) = y * 2048
            resultTiff.ImgBuf(i + 2) = z * 2048
          Next
        Next
      Next
      Return
    End If
    With mapTiff
      ' The crop keeps the full width, so it has the same layout as one band of mapTiff and
      ' lookups can use adjy = 0.
      resultTiff = .Crop(New Rectangle(0, 0, .Width, RES), False)
    End With
  End Sub

  ''' <summary>
  ''' Blends each Custom entry toward the colour the chosen map gives it; opacity is a percentage,
  ''' so 25 yields 0.25*mapped + 0.75*current, and 100 replaces the entry.
  ''' </summary>
  Sub AddCustom(ByVal maptype As eMapType, ByVal opacity As Integer)
    Dim i As Integer
    Dim From3D As PointF3D, To3D As PointF3D
    For i = 0 To 32768 * 3 - 1 Step 3
      From3D = resultTiff.Img3D(i)
      To3D = GetMappedColor(maptype, From3D)
      resultTiff.ImgBuf(i) = (opacity * To3D.X + (100 - opacity) * From3D.X) / 100
      resultTiff.ImgBuf(i + 1) = (opacity * To3D.Y + (100 - opacity) * From3D.Y) / 100
      resultTiff.ImgBuf(i + 2) = (opacity * To3D.Z + (100 - opacity) * From3D.Z) / 100
    Next i
  End Sub

  ''' <summary>
  ''' Remaps each entry's hue through a spline over (hx, hy), then blends with the current colour by
  ''' the opacity percentage, as AddCustom does.
  ''' </summary>
  Sub AddHueShift(ByVal hx() As Double, ByVal hy() As Double, ByVal opacity As Integer)
    Dim i As Integer
    Dim R As Single, G As Single, B As Single, HSV As PointF3D, RGB As PointF3D
    Dim sp As New SplineClass(hx, hy)
    Dim dx As Double
    For i = 0 To 32768 * 3 - 1 Step 3
      R = resultTiff.ImgBuf(i)
      G = resultTiff.ImgBuf(i + 1)
      B = resultTiff.ImgBuf(i + 2)
      HSV = RGB2HSV(New PointF3D(R, G, B))
      dx = HSV.X
      HSV.X = sp(dx - 0)
      If HSV.X < 0 Then HSV.X += 360
      RGB = HSV2RGB(HSV)
      resultTiff.ImgBuf(i) = (opacity * RGB.X + (100 - opacity) * R) / 100
      resultTiff.ImgBuf(i + 1) = (opacity * RGB.Y + (100 - opacity) * G) / 100
      resultTiff.ImgBuf(i + 2) = (opacity * RGB.Z + (100 - opacity) * B) / 100
    Next i
  End Sub

  Sub AddSaturationShift(ByVal SaturationRatio As Double)
    If SaturationRatio = 100 Then Return
    Dim i As Integer
    Dim HSV As PointF3D, RGB As PointF3D
    For i = 0 To 32768 * 3 - 1 Step 3
      HSV = RGB2HSV(resultTiff.Img3D(i))
      ' Saturation is scaled by a percentage and capped at 100; a ratio of 150 turns 40 into 60
      ' and turns 80 into 100 (120 capped).
      HSV.Y *= SaturationRatio / 100
      If HSV.Y >= 100 Then HSV.Y = 100
      RGB = HSV2RGB(HSV)
      resultTiff.Img3D(i) = RGB
    Next i
  End Sub

  ''' <summary>
  ''' Bends hue with a spline whose ends stay at 0 and 360 while the knots at 60, 160 and 300 move
  ''' by value percent of dy (value &gt; 0) or dx (otherwise); results replace entries without
  ''' blending.
  ''' </summary>
  Sub AddHueBorderShift(ByVal value As Integer)
    Dim px() As Double = {0, 60, 160, 300, 360}
    Dim py() As Double = {0, 60, 160, 300, 360}
    Dim dx() As Double = {0, 5, 30, 60, 0}
    Dim dy() As Double = {0, 60, 30, 5, 0}
    ' For example, value 50 gives knots {0, 90, 175, 302.5, 360}, and value -50 gives {0, 57.5,
    ' 145, 270, 360}.
    For k As Integer = 0 To py.Length - 1
      If value > 0 Then : py(k) += (dy(k) * value / 100)
      Else : py(k) += (dx(k) * value / 100)
      End If
    Next
    Dim sp As New SplineClass(px, py)
    Dim i As Integer
    Dim R As Single, G As Single, B As Single, HSV As PointF3D, RGB As PointF3D
    For i = 0 To 32768 * 3 - 1 Step 3
      R = resultTiff.ImgBuf(i)
      G = resultTiff.ImgBuf(i + 1)
      B = resultTiff.ImgBuf(i + 2)
      HSV = RGB2HSV(New PointF3D(R, G, B))
      HSV.X = sp(HSV.X)
      If HSV.X < 0 Then HSV.X += 360
      RGB = HSV2RGB(HSV)
      resultTiff.ImgBuf(i) = RGB.X
      resultTiff.ImgBuf(i + 1) = RGB.Y
      resultTiff.ImgBuf(i + 2) = RGB.Z
    Next i
  End Sub

  ''' <summary>
  ''' Interpolates each output channel only along its own axis (X between points ix and ix+1 at
  ''' fixed iy and iz, and likewise for Y and Z), not across all eight surrounding points.
  ''' </summary>
  Function GetMappedColor(ByVal maptype As eMapType, ByVal RGB As PointF3D) As PointF3D
    Dim tf As cTiff
    Dim adjy As Integer
    If maptype = eMapType.Custom Then
      tf = resultTiff
      adjy = 0
    Else
      tf = mapTiff : adjy = maptype * RES
    End If
    If tf Is Nothing Then
      GetMappedColor = New PointF3D(0, 0, 0)
      Return GetMappedColor
    End If

    Dim sx As Double = RGB.X
    Dim sy As Double = RGB.Y
    Dim sz As Double = RGB.Z
    If sx < 0 Then sx = 0
    If sy < 0 Then sy = 0
    If sz < 0 Then sz = 0
    If sx >= 65535 Then sx = 65535
    If sy >= 65535 Then sy = 65535
    If sz >= 65535 Then sz = 65535
    ' With a = 2048, sx = 3000 gives ix = 1 and rx ≈ 0.465, so Tx = HL + (HH - HL) * 0.465 with HL
    ' and HH taken at lattice x = 1 and 2.
    Dim a As Integer = 65536 \ RES
    Dim ix As Integer = Math.Floor(sx / a)
    Dim iy As Integer = Math.Floor(sy / a)
    Dim iz As Integer = Math.Floor(sz / a)
    Dim rx As Double = sx / a - Math.Floor(sx / a)
    Dim ry As Double = sy / a - Math.Floor(sy / a)
    Dim rz As Double = sz / a - Math.Floor(sz / a)
    Dim Tx As Double = sx, Ty As Double = sy, Tz As Double = sz
    Dim R0 As Double, HL As Double, HH As Double
    ' Clamping keeps ix at most 31; the top cell has no point 32, so the slope from point 30 to 31
    ' is extended instead.
    If ix < 31 Then
      HL = tf.Img(ix * RES + iz, iy + adjy, 0)
      HH = tf.Img((ix + 1) * RES + iz, iy + adjy, 0)
      Tx = HL + (HH - HL) * rx
    Else
      R0 = tf.Img((ix - 1) * RES + iz, iy + adjy, 0)
      HL = tf.Img(ix * RES + iz, iy + adjy, 0)
      Tx = HL + (HL - R0) * rx
    End If
    If iy < 31 Then
      HL = tf.Img(ix * RES + iz, iy + adjy, 1)
      HH = tf.Img(ix * RES + iz, iy + adjy + 1, 1)
      Ty = HL + (HH - HL) * ry
    Else
      R0 = tf.Img(ix * RES + iz, iy + adjy - 1, 1)
      HL = tf.Img(ix * RES + iz, iy + adjy, 1)
      Ty = HL + (HL - R0) * ry
    End If
    If iz < 31 Then
      HL = tf.Img(ix * RES + iz, iy + adjy, 2)
      HH = tf.Img(ix * RES + iz + 1, iy + adjy, 2)
      Tz = HL + (HH - HL) * rz
    Else
      R0 = tf.Img(ix * RES + iz - 1, iy + adjy, 2)
      HL = tf.Img(ix * RES + iz, iy + adjy, 2)
      Tz = HL + (HL - R0) * rz
    End If
    GetMappedColor = New PointF3D(Tx, Ty, Tz)
    Return GetMappedColor
  End Function

  ''' <summary>
  ''' Cheaper lookup: it shifts the channels right by 11 to get cell indices 0–31, then averages the
  ''' cell's lower corner with its diagonal neighbour, with no fractional weights.
  ''' </summary>
  Function GetMappedColorSpeedy(ByVal maptype As eMapType, ByVal RGB As PointF3D) As PointF3D
    Dim tf As cTiff
    Dim adjy As Integer
    If maptype = eMapType.Custom Then
      tf = resultTiff
      adjy = 0
    Else
      tf = mapTiff : adjy = maptype * RES
    End If
    If tf Is Nothing Then
      GetMappedColorSpeedy = New PointF3D(0, 0, 0)
      Return GetMappedColorSpeedy
    End If
    Dim Bx As Integer = RGB.X, By As Integer = RGB.Y, Bz As Integer = RGB.Z
    ' Masking wraps out-of-range input instead of clamping it, so 65536 becomes 0 and -1 becomes
    ' 65535.
    Bx = Bx And 65535 : By = By And 65535 : Bz = Bz And 65535
    Bx = Bx >> 11 : By = By >> 11 : Bz = Bz >> 11
    Dim R As Double
    Dim G As Double
    Dim B As Double
    Dim i0 As Integer = ((Bx * RES + Bz + (By + adjy) * tf.Width) * 3)
    ' In the last cell of an axis the neighbour index stays at 31, so that axis averages a point
    ' with itself.
    If Bx < 31 Then Bx += 1
    If By < 31 Then By += 1
    If Bz < 31 Then Bz += 1
    Dim i1 As Integer = ((Bx * RES + Bz + (By + adjy) * tf.Width) * 3)
    R = (tf.ImgBuf(i0) + tf.ImgBuf(i1)) / 2
    G = (tf.ImgBuf(i0 + 1) + tf.ImgBuf(i1 + 1)) / 2
    B = (tf.ImgBuf(i0 + 2) + tf.ImgBuf(i1 + 2)) / 2
    GetMappedColorSpeedy = New PointF3D(R, G, B)
    Return GetMappedColorSpeedy
  End Function

End Class

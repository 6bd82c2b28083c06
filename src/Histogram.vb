''' <summary>
''' The distribution of a cTiff's samples for one plane (TargetPlane: Red, Green, Blue, or
''' Luminance), with the black point (Min) and white point (Max) of that plane as handles that can
''' be dragged. A sample value v is drawn at x = Img0Pos + v·(Img65535Pos − Img0Pos)/65535, so
''' values outside 0..65535 fall into the margins. Dragging a handle writes the image's
''' LevelMin/LevelMax of the plane and raises LevelChanged.
''' </summary>
Public Class Histogram

    Public Event LevelChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private mTiff As cTiff
    Private mTargetPlane As eRGB = eRGB.Luminance
    ' Black and white points per plane 0..3 (3 = Luminance), in sample units.
    Private mMin() As Integer = {0, 0, 0, 0}
    Private mMax() As Integer = {65535, 65535, 65535, 65535}
    Private mImg0Pos As Integer = 48
    Private mImg65535Pos As Integer = 190

    Private mPenColorR As Color = Color.FromArgb(200, 0, 0)
    Private mPenColorG As Color = Color.FromArgb(0, 200, 0)
    Private mPenColorB As Color = Color.FromArgb(30, 30, 255)
    Private mPenColorRGB As Color = Color.FromArgb(54, 54, 54)
    Private mBrushColorR As Color = Color.FromArgb(200, 150, 150)
    Private mBrushColorG As Color = Color.FromArgb(150, 200, 150)
    Private mBrushColorB As Color = Color.FromArgb(150, 150, 255)
    Private mBrushColorRGB As Color = Color.FromArgb(150, 150, 150)

    ' Counts per plane (0..3) and per pixel column, rebuilt when the image or the geometry changes.
    Private mHist(,) As Integer
    Private mHistDirty As Boolean = True

    ' 0: no drag, 1: dragging Min, 2: dragging Max.
    Private mDragHandle As Integer = 0

    Public Property Tiff As cTiff
        Get
            Return mTiff
        End Get
        Set(value As cTiff)
            mTiff = value
            LoadLevels()
            mHistDirty = True
            Me.Invalidate()
        End Set
    End Property

    Public Property TargetPlane As eRGB
        Get
            Return mTargetPlane
        End Get
        Set(value As eRGB)
            mTargetPlane = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>Black point of the current TargetPlane; written through to the image if any.</summary>
    Public Property Min As Integer
        Get
            Return mMin(PlaneIndex)
        End Get
        Set(value As Integer)
            SetLevel(1, value)
        End Set
    End Property

    ''' <summary>White point of the current TargetPlane; written through to the image if any.</summary>
    Public Property Max As Integer
        Get
            Return mMax(PlaneIndex)
        End Get
        Set(value As Integer)
            SetLevel(2, value)
        End Set
    End Property

    Public Property Img0Pos As Integer
        Get
            Return mImg0Pos
        End Get
        Set(value As Integer)
            mImg0Pos = value
            mHistDirty = True
            Me.Invalidate()
        End Set
    End Property

    Public Property Img65535Pos As Integer
        Get
            Return mImg65535Pos
        End Get
        Set(value As Integer)
            mImg65535Pos = value
            mHistDirty = True
            Me.Invalidate()
        End Set
    End Property

    Public Property PenColorR As Color
        Get
            Return mPenColorR
        End Get
        Set(value As Color)
            mPenColorR = value
            Me.Invalidate()
        End Set
    End Property

    Public Property PenColorG As Color
        Get
            Return mPenColorG
        End Get
        Set(value As Color)
            mPenColorG = value
            Me.Invalidate()
        End Set
    End Property

    Public Property PenColorB As Color
        Get
            Return mPenColorB
        End Get
        Set(value As Color)
            mPenColorB = value
            Me.Invalidate()
        End Set
    End Property

    Public Property PenColorRGB As Color
        Get
            Return mPenColorRGB
        End Get
        Set(value As Color)
            mPenColorRGB = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BrushColorR As Color
        Get
            Return mBrushColorR
        End Get
        Set(value As Color)
            mBrushColorR = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BrushColorG As Color
        Get
            Return mBrushColorG
        End Get
        Set(value As Color)
            mBrushColorG = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BrushColorB As Color
        Get
            Return mBrushColorB
        End Get
        Set(value As Color)
            mBrushColorB = value
            Me.Invalidate()
        End Set
    End Property

    Public Property BrushColorRGB As Color
        Get
            Return mBrushColorRGB
        End Get
        Set(value As Color)
            mBrushColorRGB = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Re-reads the levels and the distribution from Tiff and repaints. It is called from the
    ''' image's LevelChanged, which a drag here triggers, so it neither writes levels nor raises
    ''' LevelChanged.
    ''' </summary>
    Public Sub Redraw()
        LoadLevels()
        mHistDirty = True
        Me.Invalidate()
    End Sub

    ''' <summary>The level slot of TargetPlane: 0..2 for a colour, 3 for Luminance (and None).</summary>
    Private ReadOnly Property PlaneIndex As Integer
        Get
            If mTargetPlane < eRGB.Red OrElse mTargetPlane > eRGB.Luminance Then Return eRGB.Luminance
            Return mTargetPlane
        End Get
    End Property

    Private Sub LoadLevels()
        If mTiff Is Nothing Then Return
        For i As Integer = 0 To 3
            mMin(i) = CInt(mTiff.LevelMin(i))
            mMax(i) = CInt(mTiff.LevelMax(i))
        Next
    End Sub

    ''' <summary>
    ''' Sets the Min (1) or Max (2) of the current plane, kept so that Min ≤ Max. With an image it
    ''' is written into the image's level and LevelChanged is raised; without one it is only stored.
    ''' </summary>
    Private Sub SetLevel(ByVal handle As Integer, ByVal v As Integer)
        Dim p As Integer = PlaneIndex
        If handle = 1 Then
            If v > mMax(p) Then v = mMax(p)
            mMin(p) = v
        Else
            If v < mMin(p) Then v = mMin(p)
            mMax(p) = v
        End If
        Me.Invalidate()
        If mTiff Is Nothing Then Return
        If handle = 1 Then
            mTiff.LevelMin(p) = v
        Else
            mTiff.LevelMax(p) = v
        End If
        RaiseEvent LevelChanged(Me, New EventArgs)
    End Sub

    Private Function ValueToX(ByVal v As Double) As Integer
        Return CInt(mImg0Pos + v * (mImg65535Pos - mImg0Pos) / 65535.0)
    End Function

    Private Function XToValue(ByVal x As Integer) As Integer
        If mImg65535Pos = mImg0Pos Then Return 0
        Return CInt((x - mImg0Pos) * 65535.0 / (mImg65535Pos - mImg0Pos))
    End Function

    ''' <summary>
    ''' Counts the samples per pixel column for each colour plane and for the luminance (the mean
    ''' of the colours; the single plane of a mono image). Large images are sampled with a stride.
    ''' </summary>
    Private Sub BuildHistogram()
        Dim w As Integer = Math.Max(Me.ClientSize.Width, 1)
        mHist = New Integer(3, w - 1) {}
        mHistDirty = False
        If mTiff Is Nothing OrElse mTiff.ImgBuf Is Nothing Then Return
        Dim spp As Integer = mTiff.SamplesPerPixel
        If spp < 1 Then Return
        Dim buf As Single() = mTiff.ImgBuf
        Dim pixels As Integer = buf.Length \ spp
        Dim stride As Integer = Math.Max(1, pixels \ 1000000)
        Dim scale As Double = (mImg65535Pos - mImg0Pos) / 65535.0
        For i As Integer = 0 To pixels - 1 Step stride
            Dim lum As Double = 0
            For c As Integer = 0 To spp - 1
                Dim v As Single = buf(i * spp + c)
                lum += v
                If c <= 2 Then
                    Dim x As Integer = CInt(Math.Floor(mImg0Pos + v * scale))
                    If x >= 0 AndAlso x < w Then mHist(c, x) += 1
                End If
            Next
            Dim lx As Integer = CInt(Math.Floor(mImg0Pos + lum / spp * scale))
            If lx >= 0 AndAlso lx < w Then mHist(eRGB.Luminance, lx) += 1
        Next
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim g As Graphics = e.Graphics
        Dim w As Integer = Me.ClientSize.Width
        Dim h As Integer = Me.ClientSize.Height
        If mHistDirty OrElse mHist Is Nothing OrElse mHist.GetLength(1) <> Math.Max(w, 1) Then BuildHistogram()

        Dim textH As Integer = Me.Font.Height
        Dim top As Integer = 2
        Dim bottom As Integer = h - textH - 8
        If bottom <= top Then Return

        ' The frame of the 0..65535 range.
        Using fp As New Pen(Color.FromArgb(120, 120, 120))
            g.DrawRectangle(fp, mImg0Pos, top, mImg65535Pos - mImg0Pos, bottom - top)
        End Using

        Dim p As Integer = PlaneIndex
        ' A mono image has only plane 0, which is also its luminance.
        Dim src As Integer = p
        If mTiff IsNot Nothing AndAlso mTiff.SamplesPerPixel = 1 Then src = eRGB.Luminance
        Dim penColor, brushColor As Color
        Select Case p
            Case 0 : penColor = mPenColorR : brushColor = mBrushColorR
            Case 1 : penColor = mPenColorG : brushColor = mBrushColorG
            Case 2 : penColor = mPenColorB : brushColor = mBrushColorB
            Case Else : penColor = mPenColorRGB : brushColor = mBrushColorRGB
        End Select

        If mTiff IsNot Nothing Then
            Dim peak As Integer = 1
            For x As Integer = 0 To w - 1
                peak = Math.Max(peak, mHist(src, x))
            Next
            Dim pts As New List(Of Point)
            pts.Add(New Point(0, bottom))
            For x As Integer = 0 To w - 1
                pts.Add(New Point(x, bottom - CInt(CDbl(mHist(src, x)) / peak * (bottom - top))))
            Next
            pts.Add(New Point(w - 1, bottom))
            Using br As New SolidBrush(brushColor), pn As New Pen(penColor)
                g.FillPolygon(br, pts.ToArray)
                g.DrawLines(pn, pts.ToArray)
            End Using
        End If

        ' The handles: a line and a triangle below it, and the value under each.
        Using hp As New Pen(Me.ForeColor), hb As New SolidBrush(Me.ForeColor)
            For Each v As Integer In {mMin(p), mMax(p)}
                Dim x As Integer = ValueToX(v)
                g.DrawLine(hp, x, top, x, bottom)
                g.FillPolygon(hb, {New Point(x, bottom + 1), New Point(x - 4, bottom + 7), New Point(x + 4, bottom + 7)})
            Next
        End Using
        Dim minX As Integer = ValueToX(mMin(p))
        Dim maxX As Integer = ValueToX(mMax(p))
        TextRenderer.DrawText(g, CStr(mMin(p)), Me.Font, New Rectangle(0, bottom + 7, Math.Max(minX + 20, 1), textH), Me.ForeColor, TextFormatFlags.Right)
        TextRenderer.DrawText(g, CStr(mMax(p)), Me.Font, New Point(Math.Max(maxX - 20, minX + 22), bottom + 7), Me.ForeColor)
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button <> MouseButtons.Left Then Return
        Dim p As Integer = PlaneIndex
        ' The nearer handle is taken; on a tie the one on the side of the pointer.
        Dim dMin As Integer = Math.Abs(e.X - ValueToX(mMin(p)))
        Dim dMax As Integer = Math.Abs(e.X - ValueToX(mMax(p)))
        If dMin < dMax OrElse (dMin = dMax AndAlso e.X < ValueToX(mMin(p))) Then
            mDragHandle = 1
        Else
            mDragHandle = 2
        End If
        SetLevel(mDragHandle, XToValue(e.X))
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If mDragHandle = 0 Then Return
        SetLevel(mDragHandle, XToValue(e.X))
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        mDragHandle = 0
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        mHistDirty = True
        Me.Invalidate()
    End Sub

End Class

''' <summary>
''' Provides a horizontal range selector drawn entirely on PictureBox1: a gradient bar from
''' mLeftColor to mRightColor, with a min pair and a max pair of knobs hanging beneath it. The four
''' knob values live in private fields and are changed only through their property setters. Those
''' setters clamp each value, keep the min pair below the max pair, repaint and raise ValueChanged
''' with all four values. The knob rectangle functions map values to pixels, and both the Paint
''' handler and hit testing use them, so drawing and mouse picking agree. MouseDown picks the knob
''' to drag, MouseMove turns horizontal pixel movement into value steps fed back through the
''' setters, and hover state drives the highlight colour.
''' </summary>
Public Class RangeSlider

    Public Sub New()
        Me.InitializeComponent()
    End Sub

    Private mLeftColor As Color = Color.Black
    Private mRightColor As Color = Color.White
    ''' <summary>
    ''' Value range used by the value-to-pixel mapping; that mapping divides by mMax minus mMin, so
    ''' the two must differ.
    ''' </summary>
    Private mMin As Integer = 0
    Private mMax As Integer = 255
    ''' <summary>
    ''' Knob values start at the ends of the default range; the Link flags below mark whether each
    ''' pair currently moves as one value.
    ''' </summary>
    Private mMinBottom As Integer = 0
    Private mMinTop As Integer = 0
    Private mMaxBottom As Integer = 255
    Private mMaxTop As Integer = 255
    Private mLinkMin As Boolean = True
    Private mLinkMax As Boolean = True
    Public Event ValueChanged(ByVal sender As Object, ByVal MinBottom As Integer, ByVal MinTop As Integer, ByVal MaxBottom As Integer, ByVal MaxTop As Integer)
    Private Enum eDragPart
        None
        MinBottom
        MinTop
        MaxBottom
        MaxTop
    End Enum
    ''' <summary>
    ''' Last cursor position seen by MouseMove.
    ''' </summary>
    Private mouseLocation As Point
    ''' <summary>
    ''' KNOBWIDTH also insets the bar on both sides, so a knob placed beyond a bar end still fits.
    ''' At Min the MinBottom rectangle starts at X = 8 - 8 = 0, and at Max on a 262 px wide box the
    ''' MaxTop rectangle spans 254 to 262.
    ''' </summary>
    Private Const KNOBWIDTH = 8
    Private Const KNOBHEIGHT = 16
    Private Const INDICATORHEIGHT = 10

    ''' <summary>背景色</summary>
    ''' <returns>背景色</returns>
    Public Overrides Property BackColor() As Color
        Get
            ' The background colour is held by PictureBox1, and the bar bevel and knob fills are
            ' all derived from it when drawing.
            Return PictureBox1.BackColor
        End Get
        Set(ByVal value As Color)
            PictureBox1.BackColor = value
        End Set
    End Property
    ''' <summary>最小値</summary>
    ''' <returns>最小値</returns>
    Public Property Min() As Integer
        Get
            Return mMin
        End Get
        Set(ByVal value As Integer)
            ' Setting Min or Max only stores and repaints; the four knob values are not re-clamped
            ' until their own setters next run.
            mMin = value
            PictureBox1.Invalidate()
        End Set
    End Property
    ''' <summary>最大値</summary>
    ''' <returns>最大値</returns>
    Public Property Max() As Integer
        Get
            Return mMax
        End Get
        Set(ByVal value As Integer)
            mMax = value
            PictureBox1.Invalidate()
        End Set
    End Property
    ''' <summary>最小値グループの下位のつまみの位置</summary>
    ''' <returns>最小値グループの下位のつまみの位置</returns>
    ''' <remarks>最小値グループは二つのつまみを同じ位置に表示します</remarks>
    Public Property MinBottom() As Integer
        Get
            Return mMinBottom
        End Get
        Set(ByVal value As Integer)
            ' Clamps into the range and caps at MaxBottom so the min pair cannot pass it. While
            ' linked, both knobs take the value; otherwise a value at or above MinTop re-links the
            ' pair. Example, unlinked with MinTop = 100: setting 120 moves both to 120 and links
            ' them, setting 80 moves only MinBottom.
            If value < mMin Then value = mMin
            If value > mMax Then value = mMax
            If value > mMaxBottom Then value = mMaxBottom
            If mLinkMin Then
                mMinTop = value
                mMinBottom = value
            Else
                If value >= mMinTop Then
                    mMinTop = value
                    mMinBottom = value
                    mLinkMin = True
                Else
                    mMinBottom = value
                End If
            End If
            ' ValueChanged fires on every assignment, even when clamping leaves the value
            ' unchanged, and carries all four values.
            PictureBox1.Invalidate()
            RaiseEvent ValueChanged(Me, mMinBottom, mMinTop, mMaxBottom, mMaxTop)
        End Set
    End Property
    ''' <summary>最小値グループの上位のつまみの位置</summary>
    ''' <returns>最小値グループの上位のつまみの位置</returns>
    ''' <remarks>最小値グループは二つのつまみを同じ位置に表示します</remarks>
    Public Property MinTop() As Integer
        Get
            Return mMinTop
        End Get
        Set(ByVal value As Integer)
            ' Same clamping as MinBottom. When unlinked, a value at or below MinBottom collapses
            ' the pair onto it and re-links, so this setter never leaves MinTop below MinBottom.
            If value < mMin Then value = mMin
            If value > mMax Then value = mMax
            If value > mMaxBottom Then value = mMaxBottom
            If mLinkMin Then
                mMinTop = value
                mMinBottom = value
            Else
                If value <= mMinBottom Then
                    mMinTop = value
                    mMinBottom = value
                    mLinkMin = True
                Else
                    mMinTop = value
                End If
            End If
            PictureBox1.Invalidate()
            RaiseEvent ValueChanged(Me, mMinBottom, mMinTop, mMaxBottom, mMaxTop)
        End Set
    End Property
    ''' <summary>最大値グループの下位のつまみの位置</summary>
    ''' <returns>最大値グループの下位のつまみの位置</returns>
    ''' <remarks>最大値グループは二つのつまみを同じ位置に表示します</remarks>
    Public Property MaxBottom() As Integer
        Get
            Return mMaxBottom
        End Get
        Set(ByVal value As Integer)
            ' Floors at MinTop instead of capping at MaxBottom, keeping the max pair at or above
            ' the min pair; when unlinked, a value at or above MaxTop re-links the pair.
            If value < mMin Then value = mMin
            If value > mMax Then value = mMax
            If value < mMinTop Then value = mMinTop
            If mLinkMax Then
                mMaxTop = value
                mMaxBottom = value
            Else
                If value >= mMaxTop Then
                    mMaxTop = value
                    mMaxBottom = value
                    mLinkMax = True
                Else
                    mMaxBottom = value
                End If
            End If
            PictureBox1.Invalidate()
            RaiseEvent ValueChanged(Me, mMinBottom, mMinTop, mMaxBottom, mMaxTop)
        End Set
    End Property
    ''' <summary>最大値グループの上位のつまみの位置</summary>
    ''' <returns>最大値グループの上位のつまみの位置</returns>
    ''' <remarks>最大値グループは二つのつまみを同じ位置に表示します</remarks>
    Public Property MaxTop() As Integer
        Get
            Return mMaxTop
        End Get
        Set(ByVal value As Integer)
            ' Mirror of MaxBottom: floored at MinTop, and when unlinked a value at or below
            ' MaxBottom collapses the pair onto it and re-links it.
            If value < mMin Then value = mMin
            If value > mMax Then value = mMax
            If value < mMinTop Then value = mMinTop
            If mLinkMax Then
                mMaxTop = value
                mMaxBottom = value
            Else
                If value <= mMaxBottom Then
                    mMaxTop = value
                    mMaxBottom = value
                    mLinkMax = True
                Else
                    mMaxTop = value
                End If
            End If
            PictureBox1.Invalidate()
            RaiseEvent ValueChanged(Me, mMinBottom, mMinTop, mMaxBottom, mMaxTop)
        End Set
    End Property

    ''' <summary>色帯の位置を返す</summary>
    Private Function IndicatorRect() As Rectangle
        ' The bar spans the client width minus one knob width on each side and sits at the top;
        ' the knobs hang just below it.
        Return New Rectangle( _
        PictureBox1.ClientRectangle.X + KNOBWIDTH, _
        PictureBox1.ClientRectangle.Y, _
        PictureBox1.ClientRectangle.Width - (KNOBWIDTH * 2), _
        INDICATORHEIGHT)
    End Function
    ''' <summary>上部コネクタの四角い部分の位置を返す</summary>
    Private Function MinBottomKnobRect() As Rectangle
        Dim indi As Rectangle = IndicatorRect()
        Dim size As New Size(KNOBWIDTH, KNOBHEIGHT)
        ' Maps the value linearly onto the bar; VB's / yields a Double that is rounded on
        ' assignment. Bottom knobs are shifted one knob width left so they sit left of the value
        ' point. Example, bar X 8, width 246, range 0..255, value 128: 8 + 246*128/255 = 131.48,
        ' rounded to 131, minus 8 gives 123.
        Dim x As Integer = indi.X + (indi.Width * (MinBottom - mMin)) / (mMax - mMin) - KNOBWIDTH
        Dim p As New Point(x, indi.Y + indi.Height)
        Return New Rectangle(p, size)
    End Function
    ''' <summary>下部コネクタの四角い部分の位置を返す</summary>
    Private Function MinTopKnobRect() As Rectangle
        Dim indi As Rectangle = IndicatorRect()
        Dim size As New Size(KNOBWIDTH, KNOBHEIGHT)
        ' Top knobs start at the value point and extend right, so a linked pair forms one shape
        ' around it; in the example above MinTop starts at 131.
        Dim x As Integer = indi.X + (indi.Width * (MinTop - mMin)) / (mMax - mMin)
        Dim p As New Point(x, indi.Y + indi.Height)
        Return New Rectangle(p, size)
    End Function
    ''' <summary>上部コネクタの四角い部分の位置を返す</summary>
    Private Function MaxBottomKnobRect() As Rectangle
        Dim indi As Rectangle = IndicatorRect()
        Dim size As New Size(KNOBWIDTH, KNOBHEIGHT)
        ' Same left-shifted placement as MinBottomKnobRect, using MaxBottom.
        Dim x As Integer = indi.X + (indi.Width * (MaxBottom - mMin)) / (mMax - mMin) - KNOBWIDTH
        Dim p As New Point(x, indi.Y + indi.Height)
        Return New Rectangle(p, size)
    End Function
    ''' <summary>上部コネクタの四角い部分の位置を返す</summary>
    Private Function MaxTopKnobRect() As Rectangle
        Dim indi As Rectangle = IndicatorRect()
        Dim size As New Size(KNOBWIDTH, KNOBHEIGHT)
        ' Same right-side placement as MinTopKnobRect, using MaxTop.
        Dim x As Integer = indi.X + (indi.Width * (MaxTop - mMin)) / (mMax - mMin)
        Dim p As New Point(x, indi.Y + indi.Height)
        Return New Rectangle(p, size)
    End Function
    ''' <summary>つまみ選択中などの場合に色を明るくする</summary>
    ''' <param name="baseColor">そもそもの色</param>
    ''' <param name="Control">明るい色にする場合１００より大きな値</param>
    Private Function BrightControledColor(ByVal baseColor As Color, ByVal Control As Integer) As Color
        ' Scales each channel by Control percent with integer division and clamps at 255; alpha is
        ' always 255. Example (200, 100, 50): at 150 gives 255, 150, 75; at 50 gives 100, 50, 25.
        Dim r As Integer = baseColor.R
        Dim g As Integer = baseColor.G
        Dim b As Integer = baseColor.B
        r = r * Control \ 100
        g = g * Control \ 100
        b = b * Control \ 100
        If r > 255 Then r = 255
        If g > 255 Then g = 255
        If b > 255 Then b = 255
        Return Color.FromArgb(255, r, g, b)
    End Function
    ''' <summary>色帯の描画</summary>
    Private Sub DrawIndicator(ByVal g As Graphics)
        ' Light top and left edges with dark bottom and right edges give a sunken bevel. The
        ' gradient then fills the inside, inset one pixel from the top-left so the light edges
        ' stay visible.
        Dim GRect As Rectangle = IndicatorRect()

        '上部の縁
        Dim p As New Pen(BrightControledColor(BackColor, 150))
        g.DrawLine(p, GRect.X, GRect.Y, GRect.X + GRect.Width, GRect.Y)
        g.DrawLine(p, GRect.X, GRect.Y, GRect.X, GRect.Y + GRect.Height)
        p.Dispose()
        '底面の縁
        p = New Pen(BrightControledColor(BackColor, 50))
        g.DrawLine(p, GRect.X, GRect.Y + GRect.Height, GRect.X + GRect.Width, GRect.Y + GRect.Height)
        g.DrawLine(p, GRect.X + GRect.Width, GRect.Y, GRect.X + GRect.Width, GRect.Y + GRect.Height)
        p.Dispose()

        'メインに凹んでいる風に描画
        Dim b As New System.Drawing.Drawing2D.LinearGradientBrush(GRect, mLeftColor, mRightColor, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        g.FillRectangle(b, New Rectangle(GRect.X + 1, GRect.Y + 1, GRect.Width - 1, GRect.Height - 1))
        b.Dispose()
    End Sub
    ''' <summary>コネクタ左側用の多角形の描画</summary>
    ''' <param name="rect">多角形に内接する長方形</param>
    ''' <param name="Dark">暗色指定</param>
    ''' <param name="OnMouse">マウスオーバー</param>
    Private Sub DrawLeftKnob(ByVal g As Graphics, ByVal rect As Rectangle, Optional ByVal Dark As Boolean = False, Optional ByVal OnMouse As Boolean = False)

        '全体に大きくて逆三角形の節
        Dim knobRect(4) As Point
        ' Five points trace the outline, and the last repeats the first so the outline segments
        ' can close it. The left edge starts one third of the way down; with KNOBHEIGHT 16 that is
        ' 16/3 = 5.33, rounded to 5.
        knobRect(0) = New Point(rect.X + rect.Width, rect.Y)
        knobRect(1) = New Point(rect.X, rect.Y + rect.Height / 3)
        knobRect(2) = New Point(rect.X, rect.Y + rect.Height)
        knobRect(3) = New Point(rect.X + rect.Width, rect.Y + rect.Height)
        knobRect(4) = New Point(knobRect(0).X, knobRect(0).Y)
        Dim c As Color = Me.BackColor
        ' Dark and OnMouse compound: a channel of 200 becomes 140 at 70 percent, then 182 at 130
        ' percent.
        If Dark Then c = BrightControledColor(c, 70)
        If OnMouse Then c = BrightControledColor(c, 130)
        Dim b As New SolidBrush(c)
        g.FillPolygon(b, knobRect)
        b.Dispose()
        ' Upper-left edges are drawn light and lower-right edges dark, matching the bar's bevel.
        Dim p As New Pen(BrightControledColor(BackColor, 150))
        g.DrawLine(p, knobRect(0), knobRect(1))
        g.DrawLine(p, knobRect(1), knobRect(2))
        p.Dispose()

        p = New Pen(BrightControledColor(BackColor, 50))
        g.DrawLine(p, knobRect(2), knobRect(3))
        g.DrawLine(p, knobRect(3), knobRect(4))
        p.Dispose()
    End Sub
    ''' <summary>コネクタ右側用の多角形の描画</summary>
    ''' <param name="rect">多角形に内接する長方形</param>
    ''' <param name="Dark">暗色指定</param>
    ''' <param name="OnMouse">マウスオーバー</param>
    Private Sub DrawRightKnob(ByVal g As Graphics, ByVal rect As Rectangle, Optional ByVal Dark As Boolean = False, Optional ByVal OnMouse As Boolean = False)
        '全体に大きくて逆三角形の節
        Dim knobRect(4) As Point
        ' Mirror of DrawLeftKnob: the square corner is at top-left, and the slope reaches one
        ' third of the height on the right.
        knobRect(0) = New Point(rect.X + rect.Width, rect.Y + rect.Height / 3)
        knobRect(1) = New Point(rect.X, rect.Y)
        knobRect(2) = New Point(rect.X, rect.Y + rect.Height)
        knobRect(3) = New Point(rect.X + rect.Width, rect.Y + rect.Height)
        knobRect(4) = New Point(knobRect(0).X, knobRect(0).Y)
        Dim c As Color = Me.BackColor
        If Dark Then c = BrightControledColor(c, 70)
        If OnMouse Then c = BrightControledColor(c, 130)
        Dim b As New SolidBrush(c)
        g.FillPolygon(b, knobRect)
        b.Dispose()
        Dim p As New Pen(BrightControledColor(BackColor, 150))
        g.DrawLine(p, knobRect(0), knobRect(1))
        g.DrawLine(p, knobRect(1), knobRect(2))
        p.Dispose()

        p = New Pen(BrightControledColor(BackColor, 50))
        g.DrawLine(p, knobRect(2), knobRect(3))
        g.DrawLine(p, knobRect(3), knobRect(4))
        p.Dispose()
    End Sub
    Private Function GetPointedKnob(ByVal MousePoint As Point) As eDragPart
        ' Knobs are tested in a fixed order, so where rectangles overlap the earlier knob wins;
        ' when MinBottom equals MaxBottom their rectangles coincide and a click picks MinBottom.
        ' The two knobs of one pair do not overlap, since Rectangle.Contains excludes the right
        ' edge.
        If MinBottomKnobRect.Contains(MousePoint) Then Return eDragPart.MinBottom
        If MinTopKnobRect.Contains(MousePoint) Then Return eDragPart.MinTop
        If MaxBottomKnobRect.Contains(MousePoint) Then Return eDragPart.MaxBottom
        If MaxTopKnobRect.Contains(MousePoint) Then Return eDragPart.MaxTop
        Return eDragPart.None
    End Function
    ''' <summary>
    ''' dragMode is the knob being dragged; PointedKnob is the one drawn highlighted.
    ''' </summary>
    Private dragMode As eDragPart
    Private PointedKnob As eDragPart
    Private dragStartLocation As Point
    Private dragStartKnobRect As Rectangle
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' The start point is the anchor that MouseMove measures pixel movement from.
        dragStartLocation = New Point(e.X, e.Y)
        Dim lastMode As EnumDragMode = dragMode
        dragMode = GetPointedKnob(e.Location)
        Select Case dragMode
            Case eDragPart.MinBottom
                dragStartKnobRect = MinBottomKnobRect()
            Case eDragPart.MinTop
                dragStartKnobRect = MinTopKnobRect()
            Case eDragPart.MaxBottom
                dragStartKnobRect = MaxBottomKnobRect()
            Case eDragPart.MaxTop
                dragStartKnobRect = MaxTopKnobRect()
        End Select

        ' Repaints only when the picked knob changes, and makes it the highlighted one.
        If dragMode <> lastMode Then
            '描画
            PointedKnob = dragMode
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        mouseLocation = New Point(e.X, e.Y)
        ' With no drag active, movement only updates hover highlighting, repainting just when the
        ' knob under the cursor changes.
        If dragMode = eDragPart.None Then
            Dim lastPointed As eDragPart = GetPointedKnob(mouseLocation)
            If lastPointed <> PointedKnob Then
                '更新
                PointedKnob = lastPointed
                PictureBox1.Invalidate()
            End If
        Else
            ' This converts the pixel distance from the last applied point into value units. With W=246
            ' and a range of 255, a 10 px move gives 10*255/246 = 10.37, which rounds to 10. Moves
            ' too small to reach one unit change nothing.
            Dim moveDepth As Integer = ((e.X - dragStartLocation.X) * (mMax - mMin)) / (IndicatorRect.Width)
            ' The anchor is reset only after a step is applied, so slow moves accumulate until
            ' they reach one unit. Each += reads the property and writes through its setter, so
            ' clamping, re-linking and ValueChanged all apply. At a limit the knob stays put while
            ' the anchor still follows the cursor.
            If moveDepth <> 0 Then
                Select Case dragMode
                    Case eDragPart.MinBottom
                        MinBottom += moveDepth
                    Case eDragPart.MinTop
                        MinTop += moveDepth
                    Case eDragPart.MaxBottom
                        MaxBottom += moveDepth
                    Case eDragPart.MaxTop
                        MaxTop += moveDepth
                End Select
                dragStartLocation = New Point(e.X, e.Y)
                PictureBox1.Invalidate()
            End If
        End If
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Clears the whole box, draws the bar, then draws the knobs in order so later knobs cover
        ' earlier ones. Bottom knobs are drawn darker, and the knob matching PointedKnob is
        ' brightened.
        Dim b As New SolidBrush(PictureBox1.BackColor)
        e.Graphics.FillRectangle(b, PictureBox1.ClientRectangle)
        b.Dispose()
        DrawIndicator(e.Graphics)
        DrawLeftKnob(e.Graphics, MinBottomKnobRect, True, PointedKnob = eDragPart.MinBottom)
        DrawRightKnob(e.Graphics, MinTopKnobRect, False, PointedKnob = eDragPart.MinTop)
        DrawLeftKnob(e.Graphics, MaxBottomKnobRect, True, PointedKnob = eDragPart.MaxBottom)
        DrawRightKnob(e.Graphics, MaxTopKnobRect, False, PointedKnob = eDragPart.MaxTop)
    End Sub

End Class

''' <summary>
''' A WinForms user control that draws an editable curve inside PictureBox1, with scale-indicator
''' strips along the left and bottom edges, and lets the mouse move existing anchors or insert new
''' ones. InitArea lays out the strip and plot rectangles on every resize, and ValuePoint2PlotPoint
''' and PlotPoint2ValuePoint convert between data coordinates (the data set's XMin..XMax,
''' YMin..YMax) and pixels, with Y flipped so larger values sit higher. MouseMove sorts the cursor
''' into None, Move or Free mode, and MouseDown starts a drag, inserting an anchor first in Free
''' mode. MouseUp and MouseLeave end the drag. The data set is reached through CurDataSet, which
''' creates a default two-anchor set on demand, and its AnchorChanged and AnchorListChanged events
''' make the control repaint.
''' </summary>
Public Class SplineControl
    ''' <summary>
    ''' MouseMove sets the mode and MouseDown acts on it. None means the cursor is more than 50 px
    ''' from the curve, Move means it is within 10 px of an anchor, and Free means it is near the
    ''' curve but away from every anchor.
    ''' </summary>
    Private Enum eCursorMode
        None
        Move
        Free
    End Enum
    '事件
    Public Event SelectedAnchorIndexChanged(ByVal sender As Object, ByVal SelectedAnchorIndex As Integer, ByVal SelectedAnchorLocation As PointF)
    Public Event AnchorLocationChanged(ByVal sender As Object, ByVal AnchorIndex As Integer, ByVal AnchorLocation As PointF)
    ''' <summary>
    ''' Raised only by the CurrentAnchorIndex setter, and only when the index really changes to a
    ''' valid one.
    ''' </summary>
    Public Event CurrentAnchorIndexChanged(ByVal sender As Object, ByVal AnchorIndex As Integer, ByVal AnchorLocation As PointF)
    Public Event OnEndDragging(ByVal sender As Object)

    '內部變數---------------------------------------------------------
    '繪圖區域參考矩形
    Private IndicatorThickness As Integer
    ''' <summary>
    ''' Pixel rectangle that holds the data range. It stays empty until InitArea first runs from
    ''' SizeChanged.
    ''' </summary>
    Private PlotArea As Rectangle
    Private AnchorSize As Size
    Private HIndicatorRect, VIndicatorRect As Rectangle
    Private MinKnobRect, MaxKnobRect As Rectangle
    Private AllRect As Rectangle
    ''' <summary>
    ''' Declared WithEvents so the AnchorChanged and AnchorListChanged handlers at the end of the
    ''' class follow whichever data set is assigned.
    ''' </summary>
    Private WithEvents mSplineControlData As SplineControlDataClass
    Private mSelectedAnchorIndex As Integer

    '遊標 & 拖曳
    Private CursorMode As eCursorMode = eCursorMode.None
    Private Dragging As Boolean = False
    ''' <summary>
    ''' The drag is relative: the anchor goes to DragLockAnchorPos plus (current cursor value minus
    ''' DragStartValue), so it keeps its offset from the cursor instead of jumping onto it.
    ''' </summary>
    Private DragStartCursorPos As PointF
    Private DragStartValue As PointF
    ''' <summary>
    ''' The anchor nearest the cursor when Move mode was entered. Paint also indexes AnchorList with
    ''' it, which is why it is reset to 0 whenever it falls outside the list.
    ''' </summary>
    Private DragLockAnchorIndex As Integer
    Private DragLockAnchorPos As PointF

    ''' <summary>
    ''' -1 means no anchor is highlighted.
    ''' </summary>
    Private mCurrentAnchorIndex As Integer = -1
    Property CurrentAnchorIndex As Integer
        Set(ByVal value As Integer)
            ' Same value, out-of-range index or no data set are silently ignored, so the event is
            ' never raised redundantly or with a bad index.
            If mSplineControlData IsNot Nothing AndAlso (Not mCurrentAnchorIndex = value And 0 <= value And value < mSplineControlData.AnchorList.Count) Then
                mCurrentAnchorIndex = value
                RaiseEvent CurrentAnchorIndexChanged(Me, value, mSplineControlData.AnchorList(value))
            End If
        End Set
        Get
            Return mCurrentAnchorIndex
        End Get
    End Property
    '公開於外部的屬性---------------------------------------------------------

    Public Property SplineControlData As SplineControlDataClass
        Set(ByVal value As SplineControlDataClass)
            mSplineControlData = value
            ' Keeps DragLockAnchorIndex valid for the new list, because Paint reads
            ' AnchorList(DragLockAnchorIndex) unconditionally.
            If mSplineControlData IsNot Nothing AndAlso mSplineControlData.AnchorList IsNot Nothing AndAlso _
                DragLockAnchorIndex >= mSplineControlData.AnchorList.Count Then
                DragLockAnchorIndex = 0
            End If
            PictureBox1.Invalidate()
        End Set
        Get
            Return mSplineControlData
        End Get
    End Property

    '內部函式---------------------------------------------------------

    Private Sub InitArea()
        ' Width and height are reduced by 1 so the right and bottom edges drawn by DrawRectangle
        ' stay inside the client area.
        AllRect = New Rectangle(PictureBox1.ClientRectangle.X, PictureBox1.ClientRectangle.Y, _
                                    PictureBox1.ClientRectangle.Width - 1, PictureBox1.ClientRectangle.Height - 1)
        AnchorSize = New Size(6, 6)
        IndicatorThickness = 6
        ' Half an anchor of margin is kept on each side so edge anchors draw fully. For a 200x150
        ' client: AllRect is 199x149, PlotWidth = 199-6-6 = 187, PlotHeight = 149-6-6 = 137,
        ' VIndicatorRect = (0,3,6,137), HIndicatorRect = (9,143,187,6), PlotArea = (9,3,187,137).
        Dim PlotWidth As Integer = AllRect.Width - IndicatorThickness - AnchorSize.Width
        Dim PlotHeight As Integer = AllRect.Height - IndicatorThickness - AnchorSize.Height
        VIndicatorRect = New Rectangle(0, AnchorSize.Height \ 2, IndicatorThickness, PlotHeight)
        HIndicatorRect = New Rectangle(IndicatorThickness + AnchorSize.Width \ 2, PlotHeight + AnchorSize.Height, PlotWidth, IndicatorThickness)
        PlotArea = New Rectangle(HIndicatorRect.X, VIndicatorRect.Y, PlotWidth, PlotHeight)
    End Sub

    ''' <summary>
    ''' Creates the default data set lazily by writing the field directly, so unlike the public
    ''' setter it neither invalidates nor clamps DragLockAnchorIndex.
    ''' </summary>
    Private ReadOnly Property CurDataSet As SplineControlDataClass
        Get
            If mSplineControlData Is Nothing Then
                mSplineControlData = InitialSplineControlData()
            End If
            Return mSplineControlData
        End Get
    End Property

    ''' <summary>
    ''' An index outside AnchorList is ignored without error.
    ''' </summary>
    Sub SetAnchorLocation(ByVal index As Integer, ByVal value As PointF)
        With CurDataSet
            If (0 <= index) And (index < .AnchorList.Count) Then
                .MoveAnchor(index, value)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The origin is the bottom-left pixel of PlotArea. With range 0..65535 and PlotArea
    ''' (9,3,187,137), value (32767.5, 65535) gives d = 0.5*187 = 93.5 and d2 = 137, so the result
    ''' is (102.5, 140-137 = 3).
    ''' </summary>
    Function ValuePoint2PlotPoint(value As PointF) As PointF
        Dim PlotAreaOrig As New PointF(PlotArea.X, PlotArea.Y + PlotArea.Height)
        With CurDataSet
            Dim d As Double = (value.X - .XMin) / (.XMax - .XMin) * PlotArea.Width
            Dim d2 As Double = (value.Y - .YMin) / (.YMax - .YMin) * PlotArea.Height
            Return New PointF(PlotAreaOrig.X + d, PlotAreaOrig.Y - d2)
        End With
    End Function
    ''' <summary>
    ''' Exact inverse of ValuePoint2PlotPoint. Pixels outside PlotArea yield values outside
    ''' XMin..XMax or YMin..YMax, because nothing clamps them here.
    ''' </summary>
    Function PlotPoint2ValuePoint(ByVal plotpoint As PointF) As PointF
        Dim Origin As New PointF(PlotArea.X, PlotArea.Y + PlotArea.Height)
        With CurDataSet
            Dim d As Double = (plotpoint.X - Origin.X) * (.XMax - .XMin) / PlotArea.Width + .XMin
            Dim d2 As Double = (Origin.Y - plotpoint.Y) * (.YMax - .YMin) / PlotArea.Height + .YMin
            Return New PointF(d, d2)
        End With
    End Function
    Function YValue(ByVal xvalue As Double) As Double
        Return CurDataSet.SplineValue(xvalue, False)
    End Function


    ''' <summary>
    ''' Guarded by Dragging so that MouseUp followed by MouseLeave raises OnEndDragging only once.
    ''' </summary>
    Private Sub EndDragging()
        If Dragging Then
            Dragging = False
            DragStartCursorPos = Nothing
            DragStartValue = Nothing

            With CurDataSet
                ' An anchor the data set flagged through InvalidAnchorIndex during the drag is
                ' removed only now, at release, and the flag is reset before the spline is
                ' rebuilt.
                If .InvalidAnchorIndex >= 0 Then
                    .RemoveAnchorPoint(.InvalidAnchorIndex)
                    .InvalidAnchorIndex = -1
                    .RefreshSpline()
                End If
            End With
            RaiseEvent OnEndDragging(Me)
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        Select Case CursorMode
            Case eCursorMode.None
            Case eCursorMode.Free
                With CurDataSet
                    ' A negative return means the data set refused the insertion, and then no drag
                    ' starts.
                    Dim index As Integer = .InsertAnchorPoint(PlotPoint2ValuePoint(e.Location))
                    If index < 0 Then Return
                    CurrentAnchorIndex = index
                End With
        End Select
        If Not CursorMode = eCursorMode.None Then
            ' Reclassifies the cursor before Dragging is set. The freshly inserted anchor now lies
            ' under the cursor, which normally switches the mode to Move and locks onto it. With
            ' Dragging already true, this call would be treated as drag motion instead.
            PictureBox1_MouseMove(sender, e)
            Dragging = True
            DragStartCursorPos = New PointF(e.X, e.Y)
            DragStartValue = PlotPoint2ValuePoint(DragStartCursorPos)
            ' Highlights the anchor being dragged.
            CurrentAnchorIndex = DragLockAnchorIndex
        End If
    End Sub

    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter

    End Sub
    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        ' Leaving the picture box ends the drag as if the button were released.
        EndDragging()
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        With CurDataSet
            Dim CursorValuePos = PlotPoint2ValuePoint(e.Location)

            If CursorMode = eCursorMode.Move AndAlso Dragging Then
                '移動錨點
                Dim dx As Double = CursorValuePos.X - DragStartValue.X
                Dim dy As Double = CursorValuePos.Y - DragStartValue.Y
                ' Moves relative to the anchor's position captured on hover. No clamping to the
                ' axis range happens here.
                .MoveAnchor(DragLockAnchorIndex, DragLockAnchorPos.X + dx, DragLockAnchorPos.Y + dy)
                ' Reports the location read back from AnchorList after the move.
                RaiseEvent AnchorLocationChanged(Me, DragLockAnchorIndex, .AnchorList(DragLockAnchorIndex))
            Else
                ' Projects the cursor vertically onto the curve and measures the pixel distance to
                ' that curve point.
                Dim SplineY As New PointF(CursorValuePos.X, YValue(CursorValuePos.X))
                Dim SplineY_Loc As PointF = ValuePoint2PlotPoint(SplineY)

                Dim d As Double = Math.Sqrt((e.X - SplineY_Loc.X) * (e.X - SplineY_Loc.X) + (e.Y - SplineY_Loc.Y) * (e.Y - SplineY_Loc.Y))
                If d > 50 Then  '偵測遊標是否靠近智慧曲線
                    Cursor = Cursors.Arrow
                    CursorMode = eCursorMode.None
                Else
                    '尋找最接近錨點
                    Dim MinAnchorIndex As Integer = -1
                    Dim MinAnchorLoc As PointF
                    Dim MinDistance As Double = Double.MaxValue
                    ' Compares squared distances and takes one square root after the loop. With an
                    ' empty list MinAnchorIndex stays -1 and MinDistance stays Double.MaxValue, so
                    ' Free mode is chosen and -1 is never used as an index.
                    For i As Integer = 0 To .AnchorList.Count - 1
                        MinAnchorLoc = ValuePoint2PlotPoint(.AnchorList(i))
                        d = (e.X - MinAnchorLoc.X) * (e.X - MinAnchorLoc.X) + (e.Y - MinAnchorLoc.Y) * (e.Y - MinAnchorLoc.Y)
                        If d < MinDistance Then
                            MinDistance = d
                            MinAnchorIndex = i
                        End If
                    Next
                    MinDistance = Math.Sqrt(MinDistance)
                    ' Example: anchor at (102.5,3) and cursor at (108,10) give 5.5² + 7² = 79.25,
                    ' whose root 8.9 is below 10, so Move mode is entered.
                    If MinDistance < 10 Then    '偵測遊標是否靠近錨點產生MOVE
                        Cursor = Cursors.SizeAll
                        CursorMode = eCursorMode.Move
                        DragLockAnchorIndex = MinAnchorIndex
                        ' Captured while hovering, so a later drag starts from where the anchor
                        ' was before the press.
                        DragLockAnchorPos = New PointF(.AnchorList(MinAnchorIndex).X, .AnchorList(MinAnchorIndex).Y)
                    Else
                        Cursor = Cursors.Cross
                        CursorMode = eCursorMode.Free
                    End If
                End If
            End If
        End With
    End Sub

    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        EndDragging()
    End Sub
    Private Sub PictureBox1_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseWheel
    End Sub


    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        ' Drawing order puts the spline on top of the anchors, the anchors above the crosshair,
        ' and the crosshair above the grid and frame.
        With CurDataSet
            DrawHScaleIndicator(e.Graphics, .HIndicatorType)
            DrawVScaleIndicator(e.Graphics, .VIndicatorType)
            DrawPlotArea(e.Graphics)
            DrawGrid(e.Graphics, .Diagonal)
            DrawDragCursor(e.Graphics, ValuePoint2PlotPoint(.AnchorList(DragLockAnchorIndex)))
            DrawAnchors(e.Graphics, CurDataSet)
            DrawSpline(e.Graphics, CurDataSet)
        End With
    End Sub

    Private Sub DrawHScaleIndicator(ByVal g As Graphics, ByVal IndicatorType As eIndicatorType)
        If Not HIndicatorRect.IsEmpty Then
            Select Case IndicatorType
                Case eIndicatorType.Brightness
                    Dim Brush As New Drawing2D.LinearGradientBrush(HIndicatorRect, Color.Black, Color.White, Drawing2D.LinearGradientMode.Horizontal)
                    g.FillRectangle(Brush, HIndicatorRect)
                    Brush.Dispose()

                Case eIndicatorType.Hue
                    ' 36 bands of 10 hue degrees each, every band a gradient from h to just under
                    ' h+10. The converted components are divided by 256 before Color.FromArgb.
                    ' Integer division makes the bands tile without gaps: for width 187, band 0
                    ' spans x offsets 0..5 and band 1 spans 5..10.
                    For i As Integer = 0 To 35
                        Dim p1 As New PointF3D(i * 10, 100, 99)
                        Dim p2 As New PointF3D(i * 10 + 9.999999, 100, 99)
                        Dim Rgb1 = modUtil.HSV2RGB(p1)
                        Dim Rgb2 = modUtil.HSV2RGB(p2)
                        Dim c1 As Color = Color.FromArgb(Rgb1.X / 256, Rgb1.Y / 256, Rgb1.Z / 256)
                        Dim c2 As Color = Color.FromArgb(Rgb2.X / 256, Rgb2.Y / 256, Rgb2.Z / 256)
                        Dim x1 As Integer = HIndicatorRect.X + HIndicatorRect.Width * i \ 36
                        Dim x2 As Integer = HIndicatorRect.X + HIndicatorRect.Width * (i + 1) \ 36
                        Dim r As New Rectangle(x1, HIndicatorRect.Y, x2 - x1, HIndicatorRect.Height)
                        Dim Brush As New Drawing2D.LinearGradientBrush(r, c1, c2, Drawing2D.LinearGradientMode.Horizontal)
                        g.FillRectangle(Brush, r)
                        Brush.Dispose()
                    Next

                Case eIndicatorType.ScaleLine
                    Dim Brush As New Drawing2D.LinearGradientBrush(HIndicatorRect, Color.Black, Color.White, Drawing2D.LinearGradientMode.Horizontal)
                    g.FillRectangle(Brush, HIndicatorRect)
                    Brush.Dispose()
                    ' Nine ticks at each tenth, each a dark line with a white line one pixel to
                    ' its right. For width 187, the first tick sits at x = 9 + 187\10 = 27.
                    For i As Integer = 1 To 9
                        Dim x As Integer = HIndicatorRect.X + HIndicatorRect.Width * i \ 10
                        Dim p As New Pen(Color.DimGray, 1)
                        g.DrawLine(p, x, HIndicatorRect.Y, x, HIndicatorRect.Y + HIndicatorRect.Height - 1)
                        p.Dispose()
                        p = New Pen(Color.White, 1)
                        x += 1
                        g.DrawLine(p, x, HIndicatorRect.Y, x, HIndicatorRect.Y + HIndicatorRect.Height - 1)
                        p.Dispose()
                    Next

                Case eIndicatorType.HORatio
                    Dim Brush As New Drawing2D.LinearGradientBrush(HIndicatorRect, Color.Red, Color.Cyan, Drawing2D.LinearGradientMode.Horizontal)
                    g.FillRectangle(Brush, HIndicatorRect)
                    Brush.Dispose()

            End Select
            ' Every case, including a type with no fill, gets the black border.
            g.DrawRectangle(Pens.Black, HIndicatorRect)
        End If
    End Sub

    Private Sub DrawVScaleIndicator(ByVal g As Graphics, ByVal IndicatorType As eIndicatorType)
        If Not VIndicatorRect.IsEmpty Then
            ' There is no HORatio case here, so for that type the vertical strip gets only its
            ' border.
            Select Case IndicatorType
                Case eIndicatorType.Brightness
                    Dim Brush As New Drawing2D.LinearGradientBrush(VIndicatorRect, Color.White, Color.Black, Drawing2D.LinearGradientMode.Vertical)
                    g.FillRectangle(Brush, VIndicatorRect)
                    Brush.Dispose()

                Case eIndicatorType.Hue
                    For i As Integer = 0 To 35
                        ' Hue runs in reverse and the brush colours are swapped so hue rises from
                        ' bottom to top, matching the plot's upward Y axis.
                        Dim p1 As New PointF3D((35 - i) * 10, 100, 99)
                        Dim p2 As New PointF3D((35 - i) * 10 + 9.999999, 100, 99)
                        Dim Rgb1 = modUtil.HSV2RGB(p1)
                        Dim Rgb2 = modUtil.HSV2RGB(p2)
                        Dim c1 As Color = Color.FromArgb(Rgb1.X / 256, Rgb1.Y / 256, Rgb1.Z / 256)
                        Dim c2 As Color = Color.FromArgb(Rgb2.X / 256, Rgb2.Y / 256, Rgb2.Z / 256)
                        Dim y1 As Integer = VIndicatorRect.Y + VIndicatorRect.Height * i \ 36
                        Dim y2 As Integer = VIndicatorRect.Y + VIndicatorRect.Height * (i + 1) \ 36
                        Dim r As New Rectangle(VIndicatorRect.X, y1, VIndicatorRect.Width, y2 - y1)
                        Dim Brush As New Drawing2D.LinearGradientBrush(r, c2, c1, Drawing2D.LinearGradientMode.Vertical)
                        g.FillRectangle(Brush, r)
                        Brush.Dispose()
                    Next

                Case eIndicatorType.ScaleLine
                    Dim Brush As New Drawing2D.LinearGradientBrush(VIndicatorRect, Color.White, Color.Black, Drawing2D.LinearGradientMode.Vertical)
                    g.FillRectangle(Brush, VIndicatorRect)
                    Brush.Dispose()
                    For i As Integer = 1 To 9
                        Dim y As Integer = VIndicatorRect.Y + VIndicatorRect.Height * i \ 10
                        Dim p As New Pen(Color.DimGray, 1)
                        g.DrawLine(p, VIndicatorRect.X, y, VIndicatorRect.X + VIndicatorRect.Width - 1, y)
                        p.Dispose()
                        p = New Pen(Color.White, 1)
                        y += 1
                        g.DrawLine(p, VIndicatorRect.X, y, VIndicatorRect.X + VIndicatorRect.Width - 1, y)
                        p.Dispose()
                    Next
            End Select
            g.DrawRectangle(Pens.Black, VIndicatorRect)
        End If
    End Sub

    Private Sub DrawPlotArea(ByVal g As Graphics)
        If Not PlotArea.IsEmpty Then
            g.DrawRectangle(Pens.Black, PlotArea)
        End If
    End Sub

    Private Sub DrawGrid(ByVal g As Graphics, ByVal Diagonal As Boolean)
        ' Horizontal quarter lines. Without the diagonal, the middle line is drawn 3 px thick.
        For i As Integer = 1 To 3
            Dim p As Pen
            If Not Diagonal And i = 2 Then
                p = New Pen(Color.Black, 3)
            Else
                p = New Pen(Color.Black, 1)
            End If
            g.DrawLine(p, PlotArea.X, PlotArea.Y + PlotArea.Height * i \ 4, PlotArea.X + PlotArea.Width, PlotArea.Y + PlotArea.Height * i \ 4)
            p.Dispose()
        Next
        For i As Integer = 1 To 3
            g.DrawLine(Pens.Black, PlotArea.X + PlotArea.Width * i \ 4, PlotArea.Y, PlotArea.X + PlotArea.Width * i \ 4, PlotArea.Y + PlotArea.Height)
        Next
        If Diagonal Then    '畫對角線
            g.DrawLine(Pens.Black, PlotArea.X, PlotArea.Y + PlotArea.Height, PlotArea.X + PlotArea.Width, PlotArea.Y)
        End If
    End Sub

    Private Sub DrawDragCursor(ByVal g As Graphics, ByVal pt As PointF)
        ' A crosshair through the locked anchor appears only while a drag is active.
        If Dragging Then
            g.DrawLine(Pens.Gray, PlotArea.X, pt.Y, PlotArea.X + PlotArea.Width, pt.Y)
            g.DrawLine(Pens.Gray, pt.X, PlotArea.Y, pt.X, PlotArea.Y + PlotArea.Height)
        End If
    End Sub

    Private Sub DrawAnchors(ByVal g As Graphics, ByVal ds As SplineControlDataClass)
        Dim AnchorRect As Rectangle
        For i As Integer = 0 To ds.AnchorList.Count - 1
            ' The anchor flagged invalid is hidden while it waits to be removed in EndDragging.
            If Not (i = ds.InvalidAnchorIndex) Then
                Dim AnchorPos As PointF = ValuePoint2PlotPoint(ds.AnchorList.Item(i))
                AnchorRect = New Rectangle(AnchorPos.X - AnchorSize.Width \ 2, AnchorPos.Y - AnchorSize.Height \ 2, _
                                           AnchorSize.Width, AnchorSize.Height)
                If i = CurrentAnchorIndex Then
                    g.DrawRectangle(Pens.Pink, AnchorRect)
                Else
                    g.DrawRectangle(Pens.White, AnchorRect)
                End If
            End If
        Next
    End Sub

    Private Sub DrawSpline(ByVal g As Graphics, ByVal ds As SplineControlDataClass)
        ' With exactly two anchors the curve is drawn as a straight segment. Otherwise it is
        ' sampled: PointArray(32) holds 33 points for i = 0..32, so for the range 0..65535 each
        ' step is about 2047.97.
        If ds.AnchorList.Count = 2 Then
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.DrawLine(Pens.White, ValuePoint2PlotPoint(ds.AnchorList(0)), ValuePoint2PlotPoint(ds.AnchorList(1)))
            g.SmoothingMode = Drawing2D.SmoothingMode.None
        Else
            Dim PointCount As Integer = 32
            Dim PointArray(PointCount) As PointF
            Dim dvalue As Double
            Dim d As PointF
            For i = 0 To PointCount
                dvalue = ds.XMin + (ds.XMax - ds.XMin) * i / PointCount
                d = ValuePoint2PlotPoint(New PointF(dvalue, ds.SplineValue(dvalue, False)))
                PointArray(i) = d
            Next
            g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            g.DrawLines(Pens.White, PointArray)
            g.SmoothingMode = Drawing2D.SmoothingMode.None
        End If
    End Sub

    Private Sub PictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox1.SizeChanged
        ' The layout is rebuilt on every resize, so the plot rectangles always follow the current
        ' client size.
        InitArea()
        PictureBox1.Invalidate()
    End Sub

    Private Function InitialSplineControlData() As SplineControlDataClass
        Dim ap As New List(Of PointF)
        ' The default is a straight line from (0,0) to (65535,65535) on 0..65535 axes with
        ' brightness strips on both edges.
        ap.Add(New PointF(0, 0))
        ap.Add(New PointF(65535, 65535))
        Return New SplineControlDataClass("", Color.Black, True, 0, 65535, 0, 65535, eIndicatorType.Brightness, eIndicatorType.Brightness, ap)
    End Function

    Private Sub SplineControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This goes through the property and sets the default data only when none was assigned
        ' before Load.
        If mSplineControlData Is Nothing Then
            SplineControlData = InitialSplineControlData()
        End If
    End Sub

    Private Sub mSplineControlData_AnchorChanged(sender As Object, anchorIndex As Integer, anchorLocation As PointF) Handles mSplineControlData.AnchorChanged
        ' Any anchor change in the data set makes that anchor current. Refresh repaints at once
        ' rather than waiting like Invalidate, and the change is then forwarded as
        ' AnchorLocationChanged.
        CurrentAnchorIndex = anchorIndex
        PictureBox1.Refresh()
        RaiseEvent AnchorLocationChanged(Me, anchorIndex, anchorLocation)
    End Sub

    Private Sub mSplineControlData_AnchorListChanged(sender As Object, anchorList As List(Of PointF)) Handles mSplineControlData.AnchorListChanged
        ' Same clamp as in the SplineControlData setter, needed because the list may have shrunk.
        If DragLockAnchorIndex >= mSplineControlData.AnchorList.Count Then
            DragLockAnchorIndex = 0
        End If
        PictureBox1.Refresh()
    End Sub

End Class

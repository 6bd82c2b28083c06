' A user control that draws a curve through editable anchor points inside a plot area, beside a
' vertical gradient scale strip, and lets the mouse pick, drag, insert, remove and nudge those
' anchors. The nested SplineDataClass holds the anchor list and value ranges, mirrors the anchors
' around x = 0 into two arrays to build the spline, and raises events that the control relays to
' its own listeners. Mouse move chooses a cursor mode from pixel distances, mouse down acts on
' that mode and starts a drag, and mouse up or leave ends the drag and drops an anchor left out of
' X order. Every drawn or hit-tested point passes through ValuePoint2PlotPoint or
' PlotPoint2ValuePoint, which depend on the PlotArea that InitArea lays out on each resize.
Imports System.Drawing.Drawing2D

Public Class SplineForFlat

    ''' <summary>
    ''' Layout in pixels, rebuilt by InitArea whenever the picture box is resized; PlotArea is the
    ''' rectangle that value ranges are scaled into.
    ''' </summary>
    Private IndicatorThickness As Integer
    Private PlotArea As Rectangle
    Private AnchorSize As Size
#Disable Warning IDE0044 ' 読み取り専用修飾子を追加します
    Private HIndicatorRect As Rectangle
    Private VIndicatorRect As Rectangle
#Enable Warning IDE0044 ' 読み取り専用修飾子を追加します
    Private MinKnobRect As Rectangle
    Private MaxKnobRect As Rectangle
    Private AllRect As Rectangle

    ''' <summary>
    ''' Data being edited; declared WithEvents so its AnchorChanged and AnchorListChanged are
    ''' handled below and relayed.
    ''' </summary>
    Private WithEvents mSplineData As SplineDataClass
    Private mSelectedAnchorIndex As Integer

    Public Event SelectedAnchorIndexChanged(sender As Object, SelectedAnchorIndex As Integer, SelectedAnchorLocation As PointF)
    Public Event AnchorLocationChanged(sender As Object, AnchorIndex As Integer, AnchorLocation As PointF)
    Public Event CurrentAnchorIndexChanged(sender As Object, AnchorIndex As Integer, AnchorLocation As PointF)

    ''' <summary>
    ''' None means the cursor is far from the curve and clicks do nothing, Move means an anchor is
    ''' under the cursor and locked for dragging, Free means the cursor is near the curve but not on
    ''' an anchor, so a click inserts one.
    ''' </summary>
    Private Enum eCursorMode
        None
        Move
        Free
    End Enum
    Private CursorMode As eCursorMode = eCursorMode.None

    ''' <summary>
    ''' Drag state: the start position in pixels and in values, plus the locked anchor's index and
    ''' its location at lock time, so a move applies the total cursor offset to the original
    ''' location instead of adding up small steps.
    ''' </summary>
    Private Dragging As Boolean = False
    Private DragStartCursorPos As PointF
    Private DragStartValue As PointF
    Private DragLockAnchorIndex As Integer
    Private DragLockAnchorPos As PointF

    ''' <summary>
    ''' -1 means no anchor is current; the setter only accepts indexes inside the anchor list.
    ''' </summary>
    Private mCurrentAnchorIndex As Integer = -1
    Private mIndicatorColor As System.Drawing.Color = System.Drawing.Color.White
    Private mAreaColor As System.Drawing.Color = System.Drawing.Color.DarkGray
    Public Property Active As Boolean
        Get
            Return PictureBox1.Enabled
        End Get
        Set(value As Boolean)
            PictureBox1.Enabled = value
        End Set
    End Property
#Disable Warning CA2227
    Public Property CurrentAnchorIndex As Integer
        Get
            Return mCurrentAnchorIndex
        End Get
        Set(value As Integer)
#Enable Warning CA2227
            If Not mSplineData Is Nothing Then
                ' Unchanged or out-of-range values are ignored, so CurrentAnchorIndexChanged fires
                ' only on a real change.
                If mCurrentAnchorIndex <> value And 0 <= value And value < mSplineData.AnchorList.Count Then
                    mCurrentAnchorIndex = value
                    RaiseEvent CurrentAnchorIndexChanged(Me, value, mSplineData.AnchorList(value))
                End If
            End If
        End Set
    End Property
    Public Property IndicatorColor As System.Drawing.Color
        Get
            Return mIndicatorColor
        End Get
        Set(value As System.Drawing.Color)
            mIndicatorColor = value
            PictureBox1.Invalidate()
        End Set
    End Property
    Public Property AreaColor As System.Drawing.Color
        Get
            Return mAreaColor
        End Get
        Set(value As System.Drawing.Color)
            mAreaColor = value
            PictureBox1.Invalidate()
        End Set
    End Property
    Public Overrides Property BackColor As System.Drawing.Color
        Get
            Return PictureBox1.BackColor
        End Get
        Set(value As System.Drawing.Color)
            PictureBox1.BackColor = value
        End Set
    End Property
    Public Property SplineControlData As SplineDataClass
        Get
            Return mSplineData
        End Get
        Set(value As SplineDataClass)
#Disable Warning CA2227
            ' Clamping DragLockAnchorIndex keeps Paint's AnchorList(DragLockAnchorIndex) in range
            ' when the new list is shorter than the old one.
            mSplineData = value
#Enable Warning CA2227
            If Not mSplineData Is Nothing Then
                If Not mSplineData.AnchorList Is Nothing Then
                    If DragLockAnchorIndex >= mSplineData.AnchorList.Count Then
                        DragLockAnchorIndex = 0
                    End If
                End If
            End If
            PictureBox1.Invalidate()
        End Set
    End Property

    Private Sub InitArea()
        ' Width and height lose one pixel so DrawRectangle outlines stay inside the client area.
        ' Example: a 201 x 101 client gives AllRect 200 x 100, indicator sizes 188 x 88,
        ' VIndicatorRect (0, 3, 6, 88), HIndicatorRect (9, 94, 188, 6) and PlotArea (9, 3, 188,
        ' 88).
        AllRect = New Rectangle(PictureBox1.ClientRectangle.X, PictureBox1.ClientRectangle.Y, PictureBox1.ClientRectangle.Width - 1, PictureBox1.ClientRectangle.Height - 1)
        AnchorSize = New Size(6, 6)
        IndicatorThickness = 6

        ' Half an anchor square of margin is left at each plot edge so anchors drawn on the border
        ' are not clipped.
        Dim IndicatorWidth As Integer = AllRect.Width - IndicatorThickness - AnchorSize.Width
        Dim IndicatorHeight As Integer = AllRect.Height - IndicatorThickness - AnchorSize.Height
        VIndicatorRect = New Rectangle(0, AnchorSize.Height \ 2, IndicatorThickness, IndicatorHeight)
        HIndicatorRect = New Rectangle(IndicatorThickness + AnchorSize.Width \ 2, IndicatorHeight + AnchorSize.Height, IndicatorWidth, IndicatorThickness)
        PlotArea = New Rectangle(HIndicatorRect.X, VIndicatorRect.Y, IndicatorWidth, IndicatorHeight)
    End Sub

    ''' <summary>
    ''' Lazily supplies default data, so drawing and mouse handling work before SplineControlData or
    ''' Load has assigned any.
    ''' </summary>
    Private ReadOnly Property CurDataSet As SplineDataClass
        Get

            If mSplineData Is Nothing Then
                mSplineData = InitialSplineControlData()
            End If

            Return mSplineData
        End Get
    End Property

    Public Sub SetAnchorLocation(index As Integer, value As PointF)
        With CurDataSet
            If 0 <= index And index < .AnchorList.Count Then
                .MoveAnchor(index, value)
            End If
        End With
    End Sub

    Public Function ValuePoint2PlotPoint(value As PointF) As PointF

        ' The value origin (XMin, YMin) sits at the plot's bottom-left corner; pixel Y grows
        ' downward, so value Y is subtracted from it.
        Dim origin As PointF = New PointF(CSng(PlotArea.X), CSng(PlotArea.Y + PlotArea.Height))
        With CurDataSet
            ' Example with PlotArea (9, 3, 188, 88) and the default ranges X 0..1, Y 0.5..1.5: the
            ' value (0.5, 1.0) gives ratios 0.5 and 0.5 and maps to the pixel (9 + 94, 91 - 44) =
            ' (103, 47).
            Dim r As Double = (value.X - .XMin) / (.XMax - .XMin)
            Dim ScaledWidth As Double = r * PlotArea.Width
            r = (value.Y - .YMin) / (.YMax - .YMin)
            Dim ScaledHeight As Double = r * PlotArea.Height
            Return New PointF(CSng(origin.X + ScaledWidth), CSng(origin.Y - ScaledHeight))
        End With
    End Function

    ''' <summary>
    ''' Exact inverse of ValuePoint2PlotPoint: with the same layout, the pixel (103, 47) maps back
    ''' to (0.5, 1.0). Results outside the plot give values outside the ranges; nothing is clamped
    ''' here.
    ''' </summary>
    Public Function PlotPoint2ValuePoint(plotpoint As PointF) As PointF

        Dim origin As PointF = New PointF(CSng(PlotArea.X), CSng(PlotArea.Y + PlotArea.Height))

        With CurDataSet
            Dim vx As Double = (plotpoint.X - origin.X) * (.XMax - .XMin) / PlotArea.Width + .XMin
            Dim vy As Double = (origin.Y - plotpoint.Y) * (.YMax - .YMin) / PlotArea.Height + .YMin
            Return New PointF(CSng(vx), CSng(vy))
        End With
    End Function

    Public Function YValue(xvalue As Double) As Double
        Return CurDataSet.SplineValue(xvalue)
    End Function

    ''' <summary>
    ''' Ends a drag. An anchor that MoveAnchor flagged as out of X order is removed only now, so it
    ''' can be dragged back into place while the button is still held.
    ''' </summary>
    Private Sub EndDragging()
        If Dragging Then
            Dragging = False
            DragStartCursorPos = Nothing
            DragStartValue = Nothing
            With CurDataSet
                If 0 <= .InvalidAnchorIndex Then
                    .RemoveAnchorPoint(.InvalidAnchorIndex)
                    .InvalidAnchorIndex = -1
                    .RefreshSpline()
                End If
            End With
            PictureBox1.Invalidate()
        End If
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown

        ' Move needs no action before the drag starts; in Free a click inserts an anchor at the
        ' pointer's value position, and if the X lies on an existing anchor X or outside every
        ' gap, nothing happens.
        Select Case CursorMode
            Case eCursorMode.None
                Return
            Case eCursorMode.Move
            Case eCursorMode.Free
                With CurDataSet
                    Dim index As Integer = .InsertAnchorPoint(PlotPoint2ValuePoint(e.Location))
                    If index < 0 Then Return
                    CurrentAnchorIndex = index
                End With

        End Select

        ' Re-runs the hit test at the press point before Dragging is set, so the lock can fall on
        ' the anchor just inserted there and DragLockAnchorPos holds its starting location.
        PictureBox1_MouseMove(sender, e)

        Dragging = True
        DragStartCursorPos = New PointF(e.X, e.Y)
        DragStartValue = PlotPoint2ValuePoint(DragStartCursorPos)

        CurrentAnchorIndex = DragLockAnchorIndex


    End Sub

    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter

    End Sub

    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        EndDragging()
    End Sub

    Private Sub PictureBox1_MouseMove(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseMove
        Dim currentValue As PointF = PlotPoint2ValuePoint(e.Location)

        With CurDataSet
            ' While a Move drag is active the hit test below is skipped, so the lock stays on the
            ' same anchor even if the cursor leaves it.
            If CursorMode = eCursorMode.Move AndAlso Dragging = True Then
                Dim dvx As Double = currentValue.X - DragStartValue.X
                Dim dvy As Double = currentValue.Y - DragStartValue.Y
                ' The first and last anchors keep their X and can only move vertically; the
                ' two-argument MoveAnchor clamps the result to the value ranges.
                If DragLockAnchorIndex = 0 Or DragLockAnchorIndex = CurDataSet.AnchorList.Count - 1 Then
                    dvx = 0.0
                End If
                .MoveAnchor(DragLockAnchorIndex, DragLockAnchorPos.X + dvx, DragLockAnchorPos.Y + dvy)
                RaiseEvent AnchorLocationChanged(Me, DragLockAnchorIndex, .AnchorList(DragLockAnchorIndex))
            Else
                ' Measures the pixel distance from the cursor to the curve at the cursor's own X;
                ' beyond 50 pixels the control stops reacting to clicks.
                Dim tpoint As PointF = ValuePoint2PlotPoint(New PointF(currentValue.X, CSng(YValue(currentValue.X))))
                If Math.Sqrt(CDbl((e.X - tpoint.X) * (e.X - tpoint.X) + (e.Y - tpoint.Y) * (e.Y - tpoint.Y))) > 50 Then
                    Cursor = Cursors.Arrow
                    CursorMode = eCursorMode.None
                    Return
                End If
                ' Nearest-anchor search in pixels, using squared distances until the winner is
                ' found; within 10 pixels that anchor is locked for Move.
                Dim minIndex As Integer = -1
                Dim minDist As Double = Double.MaxValue
                For i As Integer = 0 To .AnchorList.Count - 1
                    tpoint = ValuePoint2PlotPoint(.AnchorList(i))
                    Dim dt As Double = (e.X - tpoint.X) * (e.X - tpoint.X) + (e.Y - tpoint.Y) * (e.Y - tpoint.Y)
                    If dt < minDist Then
                        minDist = dt
                        minIndex = i
                    End If
                Next
                minDist = Math.Sqrt(minDist)
                If minDist < 10 Then
                    Cursor = Cursors.SizeAll
                    CursorMode = eCursorMode.Move
                    DragLockAnchorIndex = minIndex
                    DragLockAnchorPos = New PointF(.AnchorList(minIndex).X, .AnchorList(minIndex).Y)
                Else
                    Cursor = Cursors.Cross
                    CursorMode = eCursorMode.Free
                End If
            End If
        End With
    End Sub

    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp

        ' A right-button release during a drag removes an interior locked anchor, while an end
        ' anchor is kept and only its Y is reset to 1.0.
        If e.Button = MouseButtons.Right And Dragging = True Then
            If DragLockAnchorIndex > 0 And DragLockAnchorIndex < CurDataSet.AnchorList.Count - 1 Then
                CurDataSet.RemoveAnchorPoint(DragLockAnchorIndex)
                CurDataSet.InvalidAnchorIndex = -1
            Else
                CurDataSet.MoveAnchor(DragLockAnchorIndex, New PointF(CurDataSet.AnchorList.Item(DragLockAnchorIndex).X, 1.0F))
            End If
        End If

        EndDragging()
    End Sub

    Private Sub PictureBox1_MouseWheel(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseWheel
        ' Each wheel event moves the locked anchor's Y by 0.005 in value units whatever the size
        ' of Delta; the PointF overload of MoveAnchor is used, so the value is not clamped to
        ' YMin..YMax.
        If CursorMode = eCursorMode.Move Then
            Dim dvy As Double = 0
            If e.Delta > 0 Then
                dvy = 0.005
            Else
                dvy = -0.005
            End If
            CurDataSet.MoveAnchor(DragLockAnchorIndex, New PointF(CurDataSet.AnchorList.Item(DragLockAnchorIndex).X, CSng(CurDataSet.AnchorList.Item(DragLockAnchorIndex).Y + dvy)))
        End If
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint

        ' Drawing order puts the scale strip, plot fill and grid first, then the drag crosshair,
        ' the anchor squares and finally the curve on top.
        With CurDataSet
            DrawHScaleIndicator(e.Graphics)
            DrawVScaleIndicator(e.Graphics)
            DrawPlotArea(e.Graphics)
            DrawGrid(e.Graphics)
            DrawDragCursor(e.Graphics, ValuePoint2PlotPoint(.AnchorList(DragLockAnchorIndex)))
            DrawAnchors(e.Graphics, CurDataSet)
            DrawSpline(e.Graphics, CurDataSet)
        End With
    End Sub

    Private Sub DrawHScaleIndicator(g As Graphics)

    End Sub

    Private Sub DrawVScaleIndicator(g As Graphics)
        If VIndicatorRect.IsEmpty = False Then
            ' Vertical gradient from white at the top to black at the bottom.
            Dim vgb As New LinearGradientBrush(VIndicatorRect, Color.White, Color.Black, LinearGradientMode.Vertical)

            g.FillRectangle(vgb, VIndicatorRect)
            vgb.Dispose()
            ' Quarter marks, each a dark gray line with a white line one pixel below. Example: Y 3
            ' and height 88 put them at 25, 47 and 69.
            For i As Integer = 1 To 3
                Dim y As Integer = VIndicatorRect.Y + VIndicatorRect.Height * i \ 4
                Dim p As New Pen(Color.DimGray, 1.0F)
                g.DrawLine(p, VIndicatorRect.X, y, VIndicatorRect.X + VIndicatorRect.Width - 1, y)
                p.Dispose()
                p = New Pen(Color.White, 1.0F)
                y = y + 1
                g.DrawLine(p, VIndicatorRect.X, y, VIndicatorRect.X + VIndicatorRect.Width - 1, y)
                p.Dispose()
            Next
            g.DrawRectangle(Pens.Black, VIndicatorRect)
        End If
    End Sub

    Private Sub DrawPlotArea(g As Graphics)
        If PlotArea.IsEmpty = False Then
            Dim sb As New SolidBrush(AreaColor)
            g.FillRectangle(sb, PlotArea)
            sb.Dispose()

            g.DrawRectangle(Pens.Black, PlotArea)
        End If
    End Sub

    Private Sub DrawGrid(g As Graphics)
        ' Three horizontal and three vertical lines split the plot into a 4 x 4 grid; integer
        ' division keeps them on whole pixels.
        For i As Integer = 1 To 3

            Dim p As New Pen(Color.Black, 1.0F)
            g.DrawLine(p, PlotArea.X, PlotArea.Y + PlotArea.Height * i \ 4, PlotArea.X + PlotArea.Width, PlotArea.Y + PlotArea.Height * i \ 4)
            p.Dispose()

        Next
        For i As Integer = 1 To 3
            g.DrawLine(Pens.Black, PlotArea.X + PlotArea.Width * i \ 4, PlotArea.Y, PlotArea.X + PlotArea.Width * i \ 4, PlotArea.Y + PlotArea.Height)
        Next
    End Sub

    Private Sub DrawDragCursor(g As Graphics, pt As PointF)
        ' Gray crosshair through the locked anchor across the whole plot, shown only while
        ' dragging.
        If Dragging = True Then
            g.DrawLine(Pens.Gray, PlotArea.X, pt.Y, PlotArea.X + PlotArea.Width, pt.Y)
            g.DrawLine(Pens.Gray, pt.X, PlotArea.Y, pt.X, PlotArea.Y + PlotArea.Height)
        End If
    End Sub

    Private Sub DrawAnchors(g As Graphics, ds As SplineDataClass)

        For i As Integer = 0 To ds.AnchorList.Count - 1
            Dim tpt As PointF = ValuePoint2PlotPoint(ds.AnchorList(i))
            ' Each anchor is a 6 x 6 square centred on its pixel position; the current anchor is
            ' outlined pink, the others white.
            Dim ar As New Rectangle(CInt(tpt.X - AnchorSize.Width \ 2), CInt(tpt.Y - AnchorSize.Height \ 2), AnchorSize.Width, AnchorSize.Height)

            If i = CurrentAnchorIndex Then
                g.DrawRectangle(Pens.Pink, ar)
            Else
                g.DrawRectangle(Pens.White, ar)
            End If
        Next

    End Sub

    Private Sub DrawSpline(g As Graphics, ds As SplineDataClass)
        Try
            ' With only two anchors a straight line is drawn and the spline is not sampled.
            If ds.AnchorList.Count = 2 Then
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
                g.DrawLine(Pens.White, ValuePoint2PlotPoint(ds.AnchorList(0)), ValuePoint2PlotPoint(ds.AnchorList(1)))
                g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None

                Return
            End If


            ' 33 samples from XMin to XMax inclusive; with the default 0..1 range, X steps by 1 /
            ' 32 = 0.03125.
            Dim valuenum As Integer = 32
            Dim pt(valuenum) As PointF
            For i As Integer = 0 To valuenum
                Dim xvalue As Double = ds.XMin + (ds.XMax - ds.XMin) * i / valuenum
                Dim yvalue As Double = ds.SplineValue(xvalue)
                pt(i) = ValuePoint2PlotPoint(New PointF(CSng(xvalue), CSng(yvalue)))
            Next
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
            g.DrawLines(Pens.White, pt)
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.None

        Catch ex As Exception

        End Try


    End Sub

    Private Sub PictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox1.SizeChanged
        ' Layout depends on the client size, so it is rebuilt and repainted on every resize.
        InitArea()
        PictureBox1.Invalidate()
    End Sub

    Private Function InitialSplineControlData() As SplineDataClass

        Return New SplineDataClass

    End Function

    Private Sub SplineControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If mSplineData Is Nothing Then
            SplineControlData = InitialSplineControlData()
        End If
    End Sub

    ''' <summary>
    ''' Any anchor change in the data becomes the current anchor; Refresh repaints at once, so a
    ''' drag updates the view during mouse movement.
    ''' </summary>
    Private Sub mSplineControlData_AnchorChanged(sender As Object, anchorIndex As Integer, anchorLocation As PointF) Handles mSplineData.AnchorChanged
        CurrentAnchorIndex = anchorIndex
        PictureBox1.Refresh()
        RaiseEvent AnchorLocationChanged(Me, anchorIndex, anchorLocation)
    End Sub

    Private Sub mSplineControlData_AnchorListChanged(sender As Object, anchorList As List(Of PointF)) Handles mSplineData.AnchorListChanged
        ' Same range guard as in the SplineControlData setter, needed because a removal can shrink
        ' the list under the locked index.
        If DragLockAnchorIndex >= mSplineData.AnchorList.Count Then
            DragLockAnchorIndex = 0
        End If
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Returns a copy of the mirrored X array used to build the spline, so callers cannot change
    ''' it; before the first RefreshSpline it returns the default {0, 1}.
    ''' </summary>
    Public Function SplinePointsX() As Double()
        Dim Value As Double()
        If CurDataSet.splineAnchorX Is Nothing Then
            Value = New Double() {0.0, 1.0}
        Else
            Value = CType(CurDataSet.splineAnchorX.Clone, Double())
        End If
        Return Value
    End Function
    ''' <summary>
    ''' Copy of the mirrored Y array, paired element for element with SplinePointsX; the default is
    ''' {1, 1}.
    ''' </summary>
    Public Function SplinePointsY() As Double()
        Dim Value As Double()
        If CurDataSet.splineAnchorY Is Nothing Then
            Value = New Double() {1.0, 1.0}
        Else
            Value = CType(CurDataSet.splineAnchorY.Clone, Double())
        End If
        Return Value
    End Function
#Disable Warning IDE0052 ' 読み取られていないプライベート メンバーを削除
    Private WithEvents splineData As SplineDataClass
#Enable Warning IDE0052 ' 読み取られていないプライベート メンバーを削除

    ''' <summary>
    ''' Anchor points in value units with their display ranges. Every change to the list goes
    ''' through RefreshSpline and then raises AnchorListChanged, AnchorChanged or both.
    ''' </summary>
    Public Class SplineDataClass

        Public Event AnchorListChanged(sender As Object, anchorList As List(Of PointF))
        Public Event AnchorChanged(sender As Object, anchorIndex As Integer, anchorLocation As PointF)

        Private mAnchorList As List(Of PointF)
        Private mXMin As Double = 0.0
        Private mXMax As Double = 1.0
        Private mYMin As Double = 0.5
        Private mYMax As Double = 1.5
        ''' <summary>
        ''' Mirrored anchor coordinates built by RefreshSpline; they are public and read by
        ''' SplinePointsX and SplinePointsY.
        ''' </summary>
        Public splineAnchorX() As Double
        Public splineAnchorY() As Double
        Private mInitialAnchorList As New List(Of PointF)

        Private mSpline As SplineClass

        ''' <summary>
        ''' Starts with two anchors at (0, 1) and (1, 1), a flat line; the spline itself is built on
        ''' first use by SplineValue.
        ''' </summary>
        Public Sub New()

            mAnchorList = New List(Of PointF)
            mAnchorList.Add(New PointF(0, 1))
            mAnchorList.Add(New PointF(1, 1))

        End Sub
        Public Function IsInitialState() As Boolean
            ' True only for exactly the two default anchors (0, 1) and (1, 1).
            Return AnchorList(0).X = 0 And AnchorList(0).Y = 1 And AnchorList(1).X = 1 And AnchorList(1).Y = 1 And AnchorList.Count = 2
        End Function

        Public Property AnchorList As List(Of PointF)
            Get
                ' A null list is rebuilt with the two default anchors and the spline is rebuilt
                ' from it.
                If mAnchorList Is Nothing Then
                    mAnchorList = New List(Of PointF)
                    mAnchorList.Add(New PointF(0, 1))
                    mAnchorList.Add(New PointF(1, 1))
                    RefreshSpline()
                End If
                Return mAnchorList
            End Get
            Set(value As List(Of PointF))
                ' Replacing the list rebuilds the spline from it before AnchorListChanged is
                ' raised.
                mAnchorList = value
                RefreshSpline()
                RaiseEvent AnchorListChanged(Me, mAnchorList)
            End Set
        End Property

        Public Sub RefreshSpline()
            If AnchorList Is Nothing = False Then
                ' Example: anchors at X 0, 0.5 and 1 give IdxEnd = 5, arrays of 5 elements, X
                ' values -1, -0.5, 0, 0.5, 1 and Y values mirrored in the same order.
                Dim IdxEnd As Integer = AnchorList.Count * 2 - 1
                ReDim splineAnchorX(IdxEnd - 1)
                ReDim splineAnchorY(IdxEnd - 1)
                Dim idx As Integer = 0
                'anchorlist中央 y軸で対称な線を作る。1番目のAnchorは除外
                '中央の両側で同じ山になる
                For i As Integer = AnchorList.Count - 1 To 1 Step -1
                    splineAnchorX(idx) = -AnchorList(i).X
                    splineAnchorY(idx) = AnchorList(i).Y
                    idx += 1
                Next
                For i As Integer = 0 To AnchorList.Count - 1
                    splineAnchorX(idx) = AnchorList(i).X
                    splineAnchorY(idx) = AnchorList(i).Y
                    idx += 1

                Next


                ' The last array index, 4 in the example above, is passed together with both
                ' arrays.
                mSpline = New SplineClass(IdxEnd - 1, splineAnchorX, splineAnchorY)

            End If

        End Sub

        Public Function SplineValue(x As Double) As Double
            ' Builds the spline on first use.
            If mSpline Is Nothing Then
                RefreshSpline()
            End If
            Return mSpline(x)
        End Function

        Public Property XMin As Double
            Get
                Return mXMin
            End Get
            Set(value As Double)
                mXMin = value
            End Set
        End Property
        Public Property XMax As Double
            Get
                Return mXMax
            End Get
            Set(value As Double)
                mXMax = value
            End Set
        End Property
        Public Property YMin As Double
            Get
                Return mYMin
            End Get
            Set(value As Double)
                mYMin = value
            End Set
        End Property
        Public Property YMax As Double
            Get
                Return mYMax
            End Get
            Set(value As Double)
                mYMax = value
            End Set
        End Property

        Public Sub MoveAnchor(index As Integer, pt As PointF)
            ' For interior anchors, the point must lie strictly between its neighbours in X;
            ' otherwise its index is stored in InvalidAnchorIndex for EndDragging to remove. The
            ' end anchors never change the flag.
            If index < AnchorList.Count Then
                AnchorList(index) = New PointF(pt.X, pt.Y)
                If 0 < index And index < AnchorList.Count - 1 Then
                    If AnchorList(index - 1).X < AnchorList(index).X And AnchorList(index).X < AnchorList(index + 1).X Then
                        InvalidAnchorIndex = -1
                    Else
                        InvalidAnchorIndex = index
                    End If
                End If
                RefreshSpline()
                RaiseEvent AnchorChanged(Me, index, AnchorList(index))
            End If
        End Sub
        Public Sub MoveAnchor(index As Integer, x As Double, y As Double)
#Disable Warning IDE0054 ' 複合代入を使用する
            ' Clamps both coordinates to the ranges before storing. Example with the defaults:
            ' (1.2, 0.3) becomes (1.0, 0.5).
            If x > XMax Then
#Enable Warning IDE0054 ' 複合代入を使用する
                x = XMax
            End If
            If x < XMin Then
                x = XMin
            End If
            If y > YMax Then
                y = YMax
            End If
            If y < YMin Then
                y = YMin
            End If
            MoveAnchor(index, New PointF(CSng(x), CSng(y)))
        End Sub
        Public Sub InsertAnchorPoint(x As Double)
            Dim InsertIndex As Integer = 0
            ' Looks for the first gap that strictly contains x. If x equals an existing X or lies
            ' outside all gaps, no point is inserted.
            For i As Integer = 0 To AnchorList.Count - 2

                If AnchorList(i).X < x And x < AnchorList(i + 1).X Then
                    InsertIndex = i + 1
                    Exit For
                End If
            Next
            If InsertIndex = 0 Then Exit Sub

            ' The new anchor takes its Y from the current curve, so inserting it leaves the curve
            ' unchanged at that X.
            Dim NewAnchor = New PointF(CSng(x), CSng(SplineValue(x)))
            mAnchorList.Insert(InsertIndex, NewAnchor)
            RefreshSpline()
            RaiseEvent AnchorListChanged(Me, mAnchorList)
            RaiseEvent AnchorChanged(Me, InsertIndex, AnchorList(InsertIndex))
        End Sub

        ''' <summary>
        ''' Same gap search as the overload above, but the anchor keeps the given Y and the result
        ''' is its index, or -1 when nothing was inserted. Example: anchors at X 0 and 1 and p.X =
        ''' 0.4 give index 1.
        ''' </summary>
        Public Function InsertAnchorPoint(p As PointF) As Integer
            Dim InsertIndex As Integer = 0
            For i As Integer = 0 To AnchorList.Count - 2

                If AnchorList(i).X < p.X And p.X < AnchorList(i + 1).X Then
                    InsertIndex = i + 1
                    Exit For
                End If
            Next

            If InsertIndex = 0 Then
                Return -1
            End If
            Dim NewAnchor = New PointF(p.X, p.Y)
            mAnchorList.Insert(InsertIndex, NewAnchor)
            RefreshSpline()
            RaiseEvent AnchorListChanged(Me, mAnchorList)
            RaiseEvent AnchorChanged(Me, InsertIndex, AnchorList(InsertIndex))
            Return InsertIndex
        End Function


        Public Sub RemoveAnchorPoint(index As Integer)
            ' Removal rebuilds the spline before the events are raised, so handlers already see
            ' the shorter list and the new curve.
            mAnchorList.RemoveAt(index)
            RefreshSpline()
            RaiseEvent AnchorListChanged(Me, mAnchorList)
            RaiseEvent AnchorChanged(Me, index, AnchorList(index))
        End Sub
#Disable Warning IDE0051 ' 使用されていないプライベート メンバーを削除
        Private Sub InitAnchorList()

            ' Resets to two anchors at the range corners (XMin, YMin) and (XMax, YMax); the spline
            ' arrays are not rebuilt here.
            mAnchorList = New List(Of PointF)
            mAnchorList.Add(New PointF(CSng(mXMin), CSng(mYMin)))
            mAnchorList.Add(New PointF(CSng(mXMax), CSng(mYMax)))
            RaiseEvent AnchorListChanged(Me, mAnchorList)
        End Sub
#Enable Warning IDE0051 ' 使用されていないプライベート メンバーを削除
        ''' <summary>
        ''' Index of an interior anchor found out of X order by MoveAnchor, or -1 for none;
        ''' EndDragging removes that anchor and resets the flag.
        ''' </summary>
        Public InvalidAnchorIndex As Integer = -1
    End Class

End Class

' Dialog for setting per-point shift offsets that correct tracking error in an image, with a live
' corrected preview. The caller passes the images through Init. The user then places frames on a
' downscaled copy of Tiff1, picks one as CurrentDelta, and sets its DeltaX/DeltaY with two numeric
' boxes, arrow buttons or a drag pad. Every change ends in RedrawPreview, which crops Tiff1 around
' the current point, runs cCorrectGuideErr on the crop and repaints it enlarged.
' ReferenceImageRect is set only while the reference box paints, and all hit testing and
' screen-to-image mapping read it, so they depend on a paint having happened.
Imports System.Drawing.Drawing2D

Public Class frmCorrectTrackErr
    Private previewEdge As New cEdge
    Private previewEdgeTiff As cTiff

    Public Tiff1 As cTiff 'プレビュー対象のTIFF
    Public Tiff2 As cTiff 'プレビュー対象のTIFF
    Private tiff As cTiff 'プレビュー用のTIFF
    Private refTiff As cTiff
    Private ReferenceImageRect As New Rectangle 'リファレンス中の画像枠
    Private NoRedraw As Boolean = False 'Trueの間は、画面を再描画しない
    'モフモフポイント
    Public DeltaPoints As New List(Of cDelta)
    Private mouseDownPos As Point
    Private DraggingDelta As cDelta
    Private Dragging As Boolean = False
    Private DragStartDeltaPoint As Point

    Private CurrentDelta As cDelta
    ''' <summary>
    ''' Cropped and corrected piece of Tiff1 around the current point; picPreview_Paint draws it.
    ''' </summary>
    Private work As New cTiff
    ''' <summary>
    ''' Screen pixels per image pixel in the preview; the crop is the preview client size divided by
    ''' this.
    ''' </summary>
    Private previewZoom As Integer = 2

    Private AdjusterMouseDownPoint As Point
    Private AdjusterMouseDownDelta As PointF
    Private isPicAjuster_MouseDowned As Boolean = False

    ''' <summary>
    ''' Window size and position are saved on every close, whichever button closed the form.
    ''' </summary>
    Private Sub frmCorrectTrackErr_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmCorrectTrackErrWindowSize = Me.Size
        My.Settings.frmCorrectTrackErrWindowPos = Me.Location
        My.Settings.Save()
    End Sub

    Private Sub frmCorrectTrackErr_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' A saved position is applied only when a size was saved too, so the first run keeps the
        ' designer layout.
        If My.Settings.frmCorrectTrackErrWindowSize.IsEmpty = False Then
            Me.Size = My.Settings.frmCorrectTrackErrWindowSize
            Me.Location = My.Settings.frmCorrectTrackErrWindowPos
        End If
    End Sub

    '初期化
    Public Sub Init(sourceTiff As cTiff, shadingTiff As cTiff)
        Tiff1 = sourceTiff
        Tiff2 = shadingTiff
        ' Only an empty list is seeded: one point at the image centre with zero offset, made
        ' current, and the downscaled reference image is built.
        If DeltaPoints.Count = 0 Then
            DeltaPoints.Add(New cDelta(Tiff1.Width \ 2, Tiff1.Height \ 2, 0, 0))
            CurrentDelta = DeltaPoints(0)
            SetReferenceTiff()
        End If
        ' Single-sample images have no colour channels, so the RGB (luminance) button is forced on
        ' and all four channel buttons are disabled.
        If Tiff1.SamplesPerPixel = 1 Then
            radChannelRGB.Checked = True
        End If
        radChannelRGB.Enabled = Tiff1.SamplesPerPixel > 1
        radChannelR.Enabled = Tiff1.SamplesPerPixel > 1
        radChannelG.Enabled = Tiff1.SamplesPerPixel > 1
        radChannelB.Enabled = Tiff1.SamplesPerPixel > 1
        RedrawPreview()
    End Sub

    '基準点の数
    Private Function ReferencePointsCount() As Integer
        Return DeltaPoints.Count
    End Function

    ''' <summary>
    ''' Besides returning the crop, this writes the clamped centre back into delta, so painting and
    ''' hit testing also pull points inside the image. Example: preview client 400x300 gives a
    ''' 200x150 crop; on a 1000-wide image, centre X 980 gives X 880, which overflows, so X becomes
    ''' 1000-200-1 = 799 and the centre becomes 899. A Nothing delta returns an empty rectangle,
    ''' which makeWorkTiff checks for.
    ''' </summary>
    Default Public ReadOnly Property PreviewRect(delta As cDelta) As Rectangle
        Get
            If delta Is Nothing Then
                Return Nothing
            End If
            Dim centerpoint = delta.CenterPoint
            Dim size = New Size(picPreview.ClientSize.Width \ previewZoom, picPreview.ClientSize.Height \ previewZoom)
            Dim rect = New Rectangle(centerpoint.X - size.Width \ 2, centerpoint.Y - size.Height \ 2, size.Width, size.Height)
            If rect.X < 0 Then
                rect.X = 0
            End If
            If rect.X + rect.Width > Tiff1.Width Then
                rect.X = Tiff1.Width - rect.Width - 1
            End If
            If rect.Y < 0 Then
                rect.Y = 0
            End If
            If rect.Y + rect.Height > Tiff1.Height Then
                rect.Y = Tiff1.Height - rect.Height - 1
            End If
            centerpoint.X = rect.X + rect.Width \ 2
            centerpoint.Y = rect.Y + rect.Height \ 2
            delta.CenterPoint = centerpoint
            Return rect
        End Get
    End Property

    '現在のリファレンス画像のサイズの元Tiff画像に対する比
    Private Function ReferenceRatio() As Double
        If Tiff1.IsEmpty Then
            Return 0
        End If
        ' Width alone gives the scale because picReferenceImage_Paint keeps the aspect ratio of
        ' the reference image when fitting it.
        Return ReferenceImageRect.Width / Tiff1.Width
    End Function

    'リファレンス画像上のプレビュー枠
    Private ReadOnly Property ReferencePreviewRect(delta As cDelta) As Rectangle
        Get
            Dim ratio As Double = ReferenceRatio()
            Dim rect = PreviewRect(delta)
            ' The image-pixel frame is scaled by the same ratio and shifted by the letterbox
            ' offset, so it lines up with the drawn thumbnail.
            Return New Rectangle(ReferenceImageRect.X + ratio * rect.X, ReferenceImageRect.Y + ratio * rect.Y, ratio * rect.Width, ratio * rect.Height)
        End Get
    End Property

    '座標を含むReferencePointを返す
    Private Function InsideReferenceDelta(mousex As Integer, mousey As Integer) As cDelta
        ' Frames are tested in list order, so where frames overlap the earlier point wins.
        For Each delta In DeltaPoints
            If IsInsideRect(ReferencePreviewRect(delta), mousex, mousey) Then
                Return delta
            End If
        Next
        Return Nothing
    End Function

    Private Function IsInsideRect(rect As Rectangle, x As Integer, y As Integer) As Boolean
        ' Half-open on the right and bottom, so a click on the far edge of a frame is outside it.
        Return (rect.X <= x And x < rect.X + rect.Width) And (rect.Y <= y And y < rect.Y + rect.Height)
    End Function

    'リファレンス用のTiffを作る
    Private Sub SetReferenceTiff()
        If Tiff1 Is Nothing Then
            Exit Sub
        End If
        Dim zoom As Integer
        If Tiff1.Width > Tiff1.Height Then
            zoom = Tiff1.Width \ 800
        Else
            zoom = Tiff1.Height \ 800
        End If
        If zoom = 0 Then
            zoom = 1
        End If

        ' These bands override the division above, so zoom always ends up as 1 below 1600 px, 4
        ' from 1600 px and 8 from 3200 px on either side. Example: 2400x1600 gives 2400\800 = 3,
        ' then 4, for a 600x400 reference image.
        If Tiff1.Width >= 3200 Or Tiff1.Height >= 3200 Then
            zoom = 8
        ElseIf Tiff1.Width >= 1600 Or Tiff1.Height >= 1600 Then
            zoom = 4
        End If
        refTiff = Tiff1.CloneAsStretch(New Size(Tiff1.Width \ zoom, Tiff1.Height \ zoom), False)
        If DeltaPoints.Count = 0 Then
            CurrentDelta = New cDelta(Tiff1.Width \ 2, Tiff1.Height \ 2, 0, 0)
            DeltaPoints.Add(CurrentDelta)
        End If
        picReferenceImage.Invalidate()
    End Sub

    Private Sub picReferenceImage_Click(sender As System.Object, e As System.EventArgs) Handles picReferenceImage.Click
    End Sub
    Private Sub picReferenceImage_DoubleClick(sender As System.Object, e As System.EventArgs) Handles picReferenceImage.DoubleClick
    End Sub

    'ダンパークリック
    Private Sub picReferenceImage_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReferenceImage.MouseDown
        ' mouseDownPos is kept for every button because the Add point menu item reads it later as
        ' the place to insert.
        Dim delta = InsideReferenceDelta(e.X, e.Y)
        mouseDownPos = New Point(e.X, e.Y)
        If e.Button = MouseButtons.Left Then
            If delta IsNot Nothing Then
                Dragging = True
                DraggingDelta = delta
                DragStartDeltaPoint = delta.CenterPoint
                CurrentDelta = delta
                ' CurrentDelta must already point at the clicked delta, because each Value
                ' assignment fires ValueChanged, which copies both boxes into CurrentDelta. DeltaY
                ' is read first, as the X assignment copies the old Y box into the point.
                Dim dy = delta.DeltaY
                nudMoveX.Value = delta.DeltaX
                nudMoveY.Value = dy
                picReferenceImage.Invalidate()
                RedrawPreview()
            End If
        Else
            ' Any button other than the left one opens the point menu at the cursor.
            ContextMenuStrip1.Show(picReferenceImage, New Point(e.X, e.Y), ToolStripDropDownDirection.Default)
        End If
    End Sub

    'ドラッグ中
    Private Sub picReferenceImage_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReferenceImage.MouseMove
        Dim delta = InsideReferenceDelta(e.X, e.Y)
        If delta IsNot Nothing Then
            Me.Cursor = Cursors.Hand
        Else
            Me.Cursor = Cursors.Default
        End If
        ' Dragging only moves the frame on the thumbnail; the preview is recomputed once, on mouse
        ' up.
        If Dragging Then
            ' Converts thumbnail pixels to image pixels: with a ratio of 0.25, a 10 px mouse move
            ' shifts the centre by 40 image pixels.
            Dim bairitsu As Double = 1 / ReferenceRatio()
            Dim sa_x As Integer = (e.X - mouseDownPos.X) * bairitsu
            Dim sa_y As Integer = (e.Y - mouseDownPos.Y) * bairitsu

            DraggingDelta.CenterPoint = New Point(DragStartDeltaPoint.X + sa_x, DragStartDeltaPoint.Y + sa_y)
            picReferenceImage.Invalidate()
        End If
    End Sub

    'マウスボタンアップ
    Private Sub picReferenceImage_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picReferenceImage.MouseUp
        If e.Button = MouseButtons.Left Then
            If Dragging Then
                RedrawPreview()
            Else
                Dim pos_x As Integer = mouseDownPos.X
                Dim pos_y As Integer = mouseDownPos.Y
                Dim delta = InsideReferenceDelta(pos_x, pos_y)
                If delta Is Nothing Then
                    ' Both axes use the width ratio, which matches the aspect-preserving fit done
                    ' in Paint.
                    Dim rate = Tiff1.Width / ReferenceImageRect.Width
                    CurrentDelta.CenterPoint = New Point((pos_x - ReferenceImageRect.X) * rate, (pos_y - ReferenceImageRect.Y) * rate)

                    Me.Cursor = Cursors.Hand
                    picReferenceImage.Invalidate()
                    RedrawPreview()
                End If
            End If
        End If
        ' Cleared for every button so a drag cannot outlive its release.
        Dragging = False
    End Sub

    Private Sub picReferenceImage_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picReferenceImage.Paint
        Dim brush As New SolidBrush(Me.BackColor)
        e.Graphics.FillRectangle(brush, Me.picReferenceImage.ClientRectangle)
        brush.Dispose()

        If Tiff1 Is Nothing = False Then
            ' Fits the reference image to the box width, or to the height if that is too tall,
            ' then centres it. Example: box 400x300 and image 600x400 give 400x266 at Y = 17.
            Dim rect As New Rectangle(0, 0, Me.picReferenceImage.Width, refTiff.Height * Me.picReferenceImage.Width \ refTiff.Width)
            If rect.Height > Me.picReferenceImage.Height Then
                rect = New Rectangle(0, 0, Me.refTiff.Width * Me.picReferenceImage.Height \ Me.refTiff.Height, Me.picReferenceImage.Height)
            End If
            rect.X = (Me.picReferenceImage.Width - rect.Width) \ 2
            rect.Y = (Me.picReferenceImage.Height - rect.Height) \ 2
            ' Stored here for the hit testing and coordinate mapping in the mouse handlers and Add
            ' point.
            Me.ReferenceImageRect = rect

            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBilinear
            e.Graphics.DrawImage(refTiff.GetBitmap, rect)
            For Each delta As cDelta In DeltaPoints
                Dim paint_rect = ReferencePreviewRect(delta)
                Dim pen As Pen = Pens.LimeGreen
                ' The selected point is yellow and the others are lime green.
                If delta Is CurrentDelta Then
                    pen = Pens.Yellow
                End If
                e.Graphics.DrawRectangle(pen, paint_rect)
            Next
        End If
    End Sub

    'モフモフ色チャンネル
    Public Property Channel As eRGB
        Get
            If radChannelR.Checked Then
                Return eRGB.Red
            ElseIf radChannelG.Checked Then
                Return eRGB.Green
            ElseIf radChannelB.Checked Then
                Return eRGB.Blue
            Else
                ' With none of R, G and B checked, the RGB button is the one left, and it maps to
                ' Luminance.
                Return eRGB.Luminance
            End If
        End Get
        Set(value As eRGB)
            Select Case value
                Case eRGB.Red
                    radChannelR.Checked = True
                Case eRGB.Green
                    radChannelG.Checked = True
                Case eRGB.Blue
                    radChannelB.Checked = True
                ' Any value other than the three colours selects the RGB button.
                Case Else
                    radChannelRGB.Checked = True
            End Select
            RedrawPreview()
        End Set
    End Property

    Private Sub picPreview_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picPreview.Paint
        If CurrentDelta IsNot Nothing AndAlso work.IsEmpty = False Then
            ' Nearest neighbour keeps each image pixel as a sharp block of previewZoom x
            ' previewZoom screen pixels.
            e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
            e.Graphics.DrawImage(work.GetBitmap, picPreview.ClientRectangle, work.Rectangle, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' Central refresh: rebuild the corrected crop, then repaint both the offset pad and the
    ''' preview.
    ''' </summary>
    Private Sub RedrawPreview()
        makeWorkTiff()
        picAdjuster.Invalidate()
        picPreview.Invalidate()
    End Sub

    Private Sub makeWorkTiff()
        Dim rect = PreviewRect(CurrentDelta)
        ' With no current point the previous work image is kept.
        If rect.IsEmpty Then
            Exit Sub
        End If
        work = Tiff1.Crop(rect, False)
        ' Every mask entry is set to 1 for the whole crop before correction.
        For i = 0 To work.Width * work.Height - 1
            work.MaskBuffer(i) = 1
        Next
        Dim guideCorrector As New cCorrectGuideErr(work)
        guideCorrector.Channel = Channel
        ' Only the current point's offset is passed, so the preview shows that point's correction
        ' alone.
        guideCorrector.AddDeltaData2(CurrentDelta)
        guideCorrector.CompareDarkOneWay = ChkCompareDarkOneWay.Checked
        guideCorrector.CorrectGuideError()
    End Sub

    Private Sub nudMoveX_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudMoveX.ValueChanged
        ' Both boxes are copied together because either box's change lands here.
        If CurrentDelta IsNot Nothing Then
            CurrentDelta.DeltaX = nudMoveX.Value
            CurrentDelta.DeltaY = nudMoveY.Value
            ' NoRedraw lets the offset pad set both boxes and redraw once instead of twice.
            If Not NoRedraw Then
                RedrawPreview()
            End If
        End If
    End Sub

    Private Sub nudMoveY_ValueChanged(sender As System.Object, e As System.EventArgs) Handles nudMoveY.ValueChanged
        nudMoveX_ValueChanged(sender, e)
    End Sub

    Private Sub cbtUp_Click(sender As System.Object, e As System.EventArgs) Handles cbtUp.Click
        ' Step of 0.1 per click, or 0.5 with Shift held, clamped to the box's range; the other
        ' three arrow buttons work the same way.
        Dim xibunn As Double = 0.1
        If My.Computer.Keyboard.ShiftKeyDown Then
            xibunn = 0.5
        End If
        nudMoveY.Value = Math.Min(nudMoveY.Maximum, nudMoveY.Value + CDec(xibunn))
    End Sub

    Private Sub cbtDown_Click(sender As System.Object, e As System.EventArgs) Handles cbtDown.Click
        Dim xibunn As Double = 0.1
        If My.Computer.Keyboard.ShiftKeyDown Then
            xibunn = 0.5
        End If
        nudMoveY.Value = Math.Max(nudMoveY.Minimum, nudMoveY.Value - CDec(xibunn))
    End Sub

    Private Sub cbtLeft_Click(sender As System.Object, e As System.EventArgs) Handles cbtLeft.Click
        Dim xibunn As Double = 0.1
        If My.Computer.Keyboard.ShiftKeyDown Then
            xibunn = 0.5
        End If
        nudMoveX.Value = Math.Max(nudMoveX.Minimum, nudMoveX.Value - CDec(xibunn))
    End Sub

    Private Sub cbtRight_Click(sender As System.Object, e As System.EventArgs) Handles cbtRight.Click
        Dim xibunn As Double = 0.1
        If My.Computer.Keyboard.ShiftKeyDown Then
            xibunn = 0.5
        End If
        nudMoveX.Value = Math.Min(nudMoveX.Maximum, nudMoveX.Value + CDec(xibunn))
    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles OK_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub tsmAddPoint_Click(sender As System.Object, e As System.EventArgs) Handles tsmAddPoint.Click
        Dim x As Integer = mouseDownPos.X
        Dim y As Integer = mouseDownPos.Y
        ' Maps the click position to image pixels with a separate ratio for each axis. Example:
        ' frame (0,17,400,266) over a 2400x1600 image and a click at (100,150) give (600, 800).
        Dim delta As New cDelta((x - ReferenceImageRect.X) * Tiff1.Width \ ReferenceImageRect.Width, (y - ReferenceImageRect.Y) * Tiff1.Height \ ReferenceImageRect.Height, 0, 0)
        ' A new point starts with the current offsets so nearby points begin from the same shift.
        If CurrentDelta IsNot Nothing Then
            delta.DeltaX = CurrentDelta.DeltaX
            delta.DeltaY = CurrentDelta.DeltaY
        End If

        DeltaPoints.Add(delta)
        Me.Cursor = Cursors.Hand

        CurrentDelta = delta
        nudMoveX.Value = delta.DeltaX
        nudMoveY.Value = delta.DeltaY
        picReferenceImage.Invalidate()
        RedrawPreview()
    End Sub

    Private Sub tsmRemovePoint_Click(sender As System.Object, e As System.EventArgs) Handles tsmRemovePoint.Click
        If CurrentDelta IsNot Nothing Then
            ' The current point is found by reference. The last remaining point becomes current
            ' and the boxes load its offsets. If it was the only point, CurrentDelta and the boxes
            ' stay as they were.
            For i = 0 To DeltaPoints.Count - 1
                If DeltaPoints(i) Is CurrentDelta Then
                    DeltaPoints.RemoveAt(i)
                    If DeltaPoints.Count > 0 Then
                        CurrentDelta = DeltaPoints.Last
                        Dim dy = CurrentDelta.DeltaY
                        nudMoveX.Value = CurrentDelta.DeltaX
                        nudMoveY.Value = dy
                    End If
                    picReferenceImage.Invalidate()
                    RedrawPreview()
                    Exit Sub
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The handlers for the four channel buttons all fire on both the button turned off and the one
    ''' turned on, so a channel switch redraws twice.
    ''' </summary>
    Private Sub radChannelR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radChannelR.CheckedChanged
        RedrawPreview()
    End Sub

    Private Sub radChannelRGB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radChannelRGB.CheckedChanged
        RedrawPreview()
    End Sub

    Private Sub radChannelG_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radChannelG.CheckedChanged
        RedrawPreview()
    End Sub


    Private Sub radChannelB_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles radChannelB.CheckedChanged
        RedrawPreview()
    End Sub

    Private Sub picAdjuster_MouseDown(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picAdjuster.MouseDown
        AdjusterMouseDownPoint = New Point(e.X, e.Y)
        ' The offsets at press time are the base that the drag distance is added to.
        AdjusterMouseDownDelta = New PointF(CurrentDelta.DeltaX, CurrentDelta.DeltaY)
        isPicAjuster_MouseDowned = True
    End Sub

    Private Sub picAdjuster_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picAdjuster.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left And isPicAjuster_MouseDowned Then
            ' An empty start point is seeded on the first move. This happens after MouseUp resets
            ' it, or when the press was exactly at (0,0).
            If AdjusterMouseDownPoint.IsEmpty Then
                AdjusterMouseDownPoint = New Point(e.X, e.Y)
                AdjusterMouseDownDelta = New PointF(CurrentDelta.DeltaX, CurrentDelta.DeltaY)
            End If
            Dim sax As Integer = e.X - AdjusterMouseDownPoint.X
            Dim say As Integer = e.Y - AdjusterMouseDownPoint.Y
            If sax = 0 And say = 0 Then
                Exit Sub
            End If
            picAdjuster.Invalidate()
            ' 0.1 offset units per pixel dragged. Example: 25 px to the right from DeltaX 1.0
            ' gives 3.5.
            Dim newX As Double = AdjusterMouseDownDelta.X + sax * 0.1
            Dim newY As Double = AdjusterMouseDownDelta.Y + say * 0.1

            NoRedraw = True
            ' The NumericUpDown Value setter throws outside -10..10, so each axis is held within
            ' its box's range.
            Try
                nudMoveX.Value = Math.Max(nudMoveX.Minimum, Math.Min(nudMoveX.Maximum, CDec(newX)))
                nudMoveY.Value = Math.Max(nudMoveY.Minimum, Math.Min(nudMoveY.Maximum, CDec(newY)))
            Catch ex As Exception

            End Try
            NoRedraw = False
            RedrawPreview()

        End If
    End Sub

    Private Sub picAdjuster_MouseUp(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles picAdjuster.MouseUp
        AdjusterMouseDownPoint = Point.Empty
        isPicAjuster_MouseDowned = False
    End Sub

    Private Sub picAdjuster_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles picAdjuster.Paint
        e.Graphics.FillRectangle(Brushes.Black, picAdjuster.ClientRectangle)
        Dim circlesize As Integer = 40
        ' A 40 px circle centred in the pad is the rest position for both circles.
        Dim circle As New Rectangle((picAdjuster.ClientRectangle.Width - circlesize) \ 2,
                                    (picAdjuster.ClientRectangle.Height - circlesize) \ 2, circlesize, circlesize)
        ' The circles move in opposite directions by 10 px per offset unit. With the drag scale of
        ' 0.1 per pixel, the salmon circle follows the pointer one pixel per pixel.
        Dim circle1 As New Rectangle(circle.X - CurrentDelta.DeltaX * 10,
                                     circle.Y - CurrentDelta.DeltaY * 10, circle.Width, circle.Height)

        Dim circle2 As New Rectangle(circle.X + CurrentDelta.DeltaX * 10,
                                     circle.Y + CurrentDelta.DeltaY * 10, circle.Width, circle.Height)
        e.Graphics.DrawEllipse(Pens.GreenYellow, circle1)
        e.Graphics.DrawEllipse(Pens.Salmon, circle2)
    End Sub

    Private Sub picAdjuster_Click(sender As System.Object, e As System.EventArgs) Handles picAdjuster.Click

    End Sub

    ''' <summary>
    ''' The dark-comparison option is read in makeWorkTiff, so toggling it only needs a redraw.
    ''' </summary>
    Private Sub ChkCompareDarkOneWay_Click(sender As System.Object, e As System.EventArgs) Handles ChkCompareDarkOneWay.Click
        RedrawPreview()
    End Sub
End Class

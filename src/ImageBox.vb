' A Windows Forms control that draws a cTiff image scaled to fit its picture box, lets the user
' drag out a selection rectangle, and can show a magnified inset cropped from a second, original
' image. ImageSize and ImageDrawRectangle hold the fitted screen geometry, and every mouse handler
' and the paint routine use them to convert between picture-box pixels and image pixels. A mouse
' press starts a drag that either moves the zoom region or sets the selection's end point. A move
' then recrops ZoomTiff and raises ZoomTiffChanged, or updates the selection and raises
' SelectedRectangleChanged. Mouse up or leave ends the drag, and PaintProc draws the image, the
' selection outline, the zoom marker and the inset.
Imports System.Drawing.Drawing2D

Public Class ImageBox

    ''' <summary>
    ''' Declared WithEvents so that its LevelChanged event triggers a repaint through the handler at
    ''' the end of the class.
    ''' </summary>
    Private WithEvents mTiff As cTiff
    Private mMouseMode As eImageBoxMouseMode = eImageBoxMouseMode.RectangleMode

    ''' <summary>
    ''' The two Tiff points are the selection's corners in displayed-image pixels and may lie
    ''' outside the image; TiffSelectedRectangle orders and clamps them. mMouseDownPicPoint is in
    ''' picture-box pixels and is the reference for zoom-region drags.
    ''' </summary>
    Private mMouseDownTiffPoint As Point
    Private mMouseMoveTiffPoint As Point
    Private mMouseDownPicPoint As Point
    ''' <summary>
    ''' True from a mouse press on a displayed image until mouse up or leave.
    ''' </summary>
    Private mDragging As Boolean = False
    Private mImageMargin As Integer = 3
    Private mHilightWarning As Boolean = False
    Private mZoomWindowAlignment As eZoomWindowAlignment = eZoomWindowAlignment.RightBottom
    ''' <summary>
    ''' Used both as the size, in original-image pixels, of the region cropped into ZoomTiff and as
    ''' the on-screen size of the inset, so the inset shows the crop one to one.
    ''' </summary>
    Public ZoomBoxSize As Size = New Size(128, 128)
    ''' <summary>
    ''' Center of the zoom region in original-image pixel coordinates.
    ''' </summary>
    Private mZoomCenterPos As Point
    Private mOriginalTiff As cTiff
    ''' <summary>
    ''' The region last passed to SetZoomTiff; PicPointToZoomReferenceRect compares against it so
    ''' that an unchanged region is not cropped again.
    ''' </summary>
    Private mLoadedZiomTiffRect As Rectangle
    Public ZoomTiff As cTiff
    ''' <summary>
    ''' True when the current drag began inside the zoom marker; mZoomPicPos_StartDrag is the marker
    ''' center's picture-box position at that moment.
    ''' </summary>
    Private mDragZoomRect As Boolean
    Private mZoomPicPos_StartDrag As Point
    Private mDivW As Integer = 1
    Private mDivH As Integer = 1
    ''' <summary>
    ''' When set, PaintProc draws mTiff.mBmp as it stands and skips the selection and zoom overlays.
    ''' </summary>
    Public UseExternalBitmap As Boolean = False

    Public Event SelectedRectangleChanged(ByVal sender As Object, e As EventArgs)
    Public Event ZoomTiffChanged(ByVal sender As Object, e As cTiff)
    Public Event MouseUp(ByVal sender As Object, e As MouseEventArgs)

    Public Property Tiff() As cTiff
        Get
            Return mTiff
        End Get
        Set(value As cTiff)
            mTiff = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property OriginalTiff() As cTiff
        Get
            Return mOriginalTiff
        End Get
        Set(value As cTiff)
            mOriginalTiff = value
            If value Is Nothing Then Return
            ' Centers the zoom region with integer division, e.g. a 1000x800 original gives
            ' (500,400). If Tiff is unset, ImageDrawRectangle is empty and
            ' PicPointToZoomReferenceRect returns an empty rectangle.
            mZoomCenterPos = New Point(value.Width \ 2, value.Height \ 2)
            ZoomTiff = value.Crop(PicPointToZoomReferenceRect(ZoomPicPos), False)
        End Set
    End Property

    ''' <summary>
    ''' Maps mZoomCenterPos proportionally on each axis between original-image pixels and
    ''' picture-box pixels. Example: with draw X=10, width 500 and an original 1000 wide, center X
    ''' 500 gives 10+500*500/1000=260, and setting 260 gives (250*1000)/500=500. Requires
    ''' mOriginalTiff to be set.
    ''' </summary>
    Private Property ZoomPicPos As Point
        Get
            Return New Point(CInt(ImageDrawRectangle.X + CDbl(ImageDrawRectangle.Width * mZoomCenterPos.X) / mOriginalTiff.Width),
                                 CInt(ImageDrawRectangle.Y + CDbl(ImageDrawRectangle.Height * mZoomCenterPos.Y) / mOriginalTiff.Height))
        End Get
        Set(value As Point)
            mZoomCenterPos.X = CInt(CDbl((value.X - ImageDrawRectangle.X) * mOriginalTiff.Width) / ImageDrawRectangle.Width)
            mZoomCenterPos.Y = CInt(CDbl((value.Y - ImageDrawRectangle.Y) * mOriginalTiff.Height) / ImageDrawRectangle.Height)
        End Set
    End Property

    ''' <summary>
    ''' The zoom region in picture-box pixels, used for the silver marker and for hit-testing. It is
    ''' built from the stored center, and with no original it is empty, so Contains is false.
    ''' </summary>
    Private Function ZoomPicRect() As Rectangle
        If mOriginalTiff Is Nothing Then Return Nothing
        Return New Rectangle(CInt(ImageDrawRectangle.X + ImageDrawRectangle.Width * (mZoomCenterPos.X - ZoomBoxSize.Width / 2) / mOriginalTiff.Width),
                             CInt(ImageDrawRectangle.Y + ImageDrawRectangle.Height * (mZoomCenterPos.Y - ZoomBoxSize.Height / 2) / mOriginalTiff.Height),
                             CInt(ImageDrawRectangle.Width * ZoomBoxSize.Width / mOriginalTiff.Width),
                             CInt(ImageDrawRectangle.Height * ZoomBoxSize.Height / mOriginalTiff.Height))
    End Function

    Public Property ZoomWindowAlignment() As eZoomWindowAlignment
        Get
            ' Reporting None without an original switches off the zoom branch in MouseMove.
            If OriginalTiff Is Nothing Then Return eZoomWindowAlignment.None
            Return mZoomWindowAlignment
        End Get
        Set(value As eZoomWindowAlignment)
            mZoomWindowAlignment = value
        End Set
    End Property

    ''' <summary>
    ''' Converts a picture-box point to original-image pixels, then clamps the center so a whole
    ''' ZoomBoxSize region fits. Example: width 1000 with a 128 box gives hs.X=64 and
    ''' hr.X=1000-128+64=936; a center of 990 becomes 936, so the region spans 872 to 1000. A center
    ''' of 10 becomes 64, so the region starts at 0.
    ''' </summary>
    Private Function PicPointToZoomReferenceRect(ByVal picPoint As Point) As Rectangle
        If OriginalTiff Is Nothing Then Return Nothing
        If OriginalTiff.IsEmpty Then Return Nothing
        Dim drawRect = Me.ImageDrawRectangle
        If drawRect.IsEmpty Then Return Nothing
        Dim po = New Point(picPoint.X - drawRect.X, picPoint.Y - drawRect.Y)
        Dim cp = New Point(CInt(CDbl(po.X * OriginalTiff.Width) / drawRect.Width),
                           CInt(CDbl(po.Y * OriginalTiff.Height) / drawRect.Height))
        Dim hs = New Point(CInt(ZoomBoxSize.Width / 2),
                           CInt(ZoomBoxSize.Height / 2))
        Dim hr = New Point(CInt(OriginalTiff.Width - ZoomBoxSize.Width + ZoomBoxSize.Width / 2),
                           CInt(OriginalTiff.Height - ZoomBoxSize.Height + ZoomBoxSize.Height / 2))
        If cp.X < hs.X Then cp.X = hs.X
        If cp.Y < hs.Y Then cp.Y = hs.Y
        If cp.X > hr.X Then cp.X = hr.X
        If cp.Y > hr.Y Then cp.Y = hr.Y
        Dim rect = New Rectangle(CInt(cp.X - ZoomBoxSize.Width / 2), CInt(cp.Y - ZoomBoxSize.Height / 2), ZoomBoxSize.Width, ZoomBoxSize.Height)
        ' Keeps the rectangle itself inside the original's bounds after it is built from the
        ' clamped center.
        If rect.X < 0 Then rect.X = 0
        If rect.Y < 0 Then rect.Y = 0
        If rect.X + rect.Width > OriginalTiff.Width Then rect.X = OriginalTiff.Width - ZoomBoxSize.Width
        If rect.Y + rect.Height > OriginalTiff.Height Then rect.Y = OriginalTiff.Height - ZoomBoxSize.Height
        ' Comparing string forms compares all four fields. A changed region reloads ZoomTiff as a
        ' side effect of this conversion.
        If mLoadedZiomTiffRect.ToString <> rect.ToString Then SetZoomTiff(rect)
        Return rect
    End Function

    ''' <summary>
    ''' Crops the region, gives the crop mTiff's stretch parameters so the inset matches the main
    ''' display, and records the region. It needs mTiff to be set, and it neither refreshes the
    ''' crop's bitmap nor raises ZoomTiffChanged.
    ''' </summary>
    Public Sub SetZoomTiff(ByVal OrginalTiffRect As Rectangle)
        If OriginalTiff Is Nothing Then Return
        If OriginalTiff.IsEmpty Then Return
        ZoomTiff = OriginalTiff.Crop(OrginalTiffRect, False)
        mTiff.CopyStretchParameter(ZoomTiff)
        mLoadedZiomTiffRect = OrginalTiffRect
    End Sub

    Private Function ZoomWindowSize() As Size
        Return New Size(200, 200)
    End Function

    ''' <summary>
    ''' Passed to GetBitmap and RefreshBitmap when painting; setting it repaints.
    ''' </summary>
    Public Property HilightWarning() As Boolean
        Get
            Return mHilightWarning
        End Get
        Set(value As Boolean)
            mHilightWarning = value
            PictureBox1.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Sets the cursor of both the control and the picture box, though MouseMove later overwrites
    ''' them with Hand or Default.
    ''' </summary>
    Public Property MouseMode() As eImageBoxMouseMode
        Get
            Return mMouseMode
        End Get
        Set(value As eImageBoxMouseMode)
            mMouseMode = value
            If value = eImageBoxMouseMode.RectangleMode Then
                Me.Cursor = Cursors.Cross
                PictureBox1.Cursor = Cursors.Cross
            ElseIf value = eImageBoxMouseMode.ZoomBoxMode Then
                Me.Cursor = Cursors.Hand
                PictureBox1.Cursor = Cursors.Hand
            Else
                Me.Cursor = Cursors.Default
                PictureBox1.Cursor = Cursors.Default
            End If
        End Set
    End Property

    Public Property ImageMargin() As Integer
        Get
            Return mImageMargin
        End Get
        Set(value As Integer)
            mImageMargin = value
            PictureBox1.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Refresh paints at once, whereas the setters only Invalidate.
    ''' </summary>
    Public Sub Redraw()
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Screen pixels per image pixel, taken horizontally. ImageSize keeps the aspect ratio, so the
    ''' same factor serves both axes. A result of 0 means there is no image, and the mouse handlers
    ''' return on it.
    ''' </summary>
    Private ReadOnly Property ImageRatio() As Double
        Get
            If Tiff Is Nothing Then Return 0
            If Tiff.Width = 0 Then Return 0
            Return CDbl(ImageDrawRectangle.Width) / CDbl(Tiff.Width)
        End Get
    End Property

    ''' <summary>
    ''' Scales the selection to screen pixels and offsets it by the image's draw position. Example:
    ''' rate 0.5, selection (100,40,200,80) and draw origin (10,20) give (60,40,100,40).
    ''' </summary>
    Public ReadOnly Property ImageSelectedRectangle() As Rectangle
        Get
            If Tiff Is Nothing Then Return Nothing
            If Tiff.Width = 0 Then Return Nothing
            Dim rate As Double = ImageRatio
            Dim rect = TiffSelectedRectangle
            rect.X = CInt(rect.X * rate)
            rect.Y = CInt(rect.Y * rate)
            rect.Width = CInt(rect.Width * rate)
            rect.Height = CInt(rect.Height * rate)
            rect.X += ImageDrawRectangle.X
            rect.Y += ImageDrawRectangle.Y
            Return rect
        End Get
    End Property

    ''' <summary>
    ''' Orders the corners, clamps each to 0 through size-1 and counts pixels inclusively. Example:
    ''' press (300,50) and move (100,250) on a 1000x800 image give (100,50,201,201). Identical
    ''' corners, as after a plain click, give the whole image, which PaintProc treats as no
    ''' selection. Requires Tiff to be set.
    ''' </summary>
    Public ReadOnly Property TiffSelectedRectangle As Rectangle
        Get
            Dim x1 = mMouseDownTiffPoint.X
            Dim y1 = mMouseDownTiffPoint.Y
            Dim x2 = mMouseMoveTiffPoint.X
            Dim y2 = mMouseMoveTiffPoint.Y
            If x1 > x2 Then
                Dim tmp = x1
                x1 = x2
                x2 = tmp
            End If
            If y1 > y2 Then
                Dim tmp = y1
                y1 = y2
                y2 = tmp
            End If

            If x1 < 0 Then x1 = 0
            If x1 >= Tiff.Width Then x1 = Tiff.Width - 1
            If y1 < 0 Then y1 = 0
            If y1 >= Tiff.Height Then y1 = Tiff.Height - 1
            If x2 < 0 Then x2 = 0
            If x2 >= Tiff.Width Then x2 = Tiff.Width - 1
            If y2 < 0 Then y2 = 0
            If y2 >= Tiff.Height Then y2 = Tiff.Height - 1

            If x1 = x2 And y1 = y2 Then
                Return New Rectangle(0, 0, Tiff.Width, Tiff.Height)
            End If
            Return New Rectangle(x1, y1, x2 - x1 + 1, y2 - y1 + 1)
        End Get
    End Property

    Public ReadOnly Property ImageDrawRectangle() As Rectangle
        Get
            If Tiff Is Nothing Then Return Nothing
            ' Centers the fitted image in the picture box; odd leftovers are rounded by CInt.
            Dim WinW = PictureBox1.Width
            Dim WinH = PictureBox1.Height
            Dim ImageSize = Me.ImageSize
            Return New Rectangle(CInt((WinW - ImageSize.Width) / 2), CInt((WinH - ImageSize.Height) / 2), ImageSize.Width, ImageSize.Height)
        End Get
    End Property

    ''' <summary>
    ''' Fits the image inside the client area minus the margin on each side, keeping its aspect
    ''' ratio. Example: a 400x300 client, margin 3 and a 1000x500 image give 394x197. A 500x1000
    ''' image needs h1=788 &gt; 294, so the height-limited 147x294 is used.
    ''' </summary>
    Public ReadOnly Property ImageSize() As Size
        Get
            If Tiff Is Nothing Then Return New Size(0, 0)
            Dim WinW = PictureBox1.ClientRectangle.Width
            Dim WinH = PictureBox1.ClientRectangle.Height

            Dim w1 = WinW - ImageMargin * 2
            Dim h1 = CInt(w1 * Tiff.Height / Tiff.Width)

            Dim h2 = WinH - ImageMargin * 2
            Dim w2 = CInt(h2 * Tiff.Width / Tiff.Height)

            ' w1 equals the available width by construction, so in practice the height test
            ' decides.
            If w1 > WinW - ImageMargin * 2 Or h1 > WinH - ImageMargin * 2 Then
                Return New Size(w2, h2)
            Else
                Return New Size(w1, h1)
            End If
        End Get
    End Property

    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        ' Presses are ignored while no image is displayed.
        Dim rate As Double = ImageRatio
        If rate = 0 Then Return
        mDragging = True

        ' The zoom marker is tested first, so a press inside it moves the zoom region instead of
        ' starting a selection.
        If ZoomPicRect().Contains(e.Location) Then
            mDragZoomRect = True
            mZoomPicPos_StartDrag = ZoomPicPos
        Else
            mDragZoomRect = False
        End If

        mMouseDownPicPoint = New Point(e.X, e.Y)
        ' Converts to image pixels; presses in the margin give points outside the image that
        ' TiffSelectedRectangle clamps later.
        Dim tx As Integer = CInt((e.X - ImageDrawRectangle.X) / rate)
        Dim ty As Integer = CInt((e.Y - ImageDrawRectangle.Y) / rate)
        mMouseDownTiffPoint = New Point(tx, ty)
        ' A zero-size selection means the whole image until the mouse moves.
        mMouseMoveTiffPoint = mMouseDownTiffPoint
        PictureBox1.Invalidate()
    End Sub

    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
    End Sub

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        ' Ends any drag without raising MouseUp.
        mDragging = False
        mDragZoomRect = False
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

        ' The zoom branch runs while a zoom drag is active, or while hovering over the marker
        ' without a drag. Because of Not mDragging, a selection drag passing over the marker stays
        ' a selection drag.
        If ZoomWindowAlignment <> eZoomWindowAlignment.None AndAlso (mDragZoomRect OrElse (Not mDragging AndAlso ZoomPicRect.Contains(e.Location))) Then
            Cursor = Cursors.Hand
            PictureBox1.Cursor = Cursors.Hand
            If mDragging Then
                ' New position = start position + mouse offset. After the clamp below, both
                ' references are reset to this event, so each move is measured from the last one
                ' and a drag pushed past an edge builds up no hidden offset.
                Dim pos = New Point(mZoomPicPos_StartDrag.X + e.X - mMouseDownPicPoint.X,
                                mZoomPicPos_StartDrag.Y + e.Y - mMouseDownPicPoint.Y)
                ZoomPicPos = pos
                ' Clamping may already reload ZoomTiff through SetZoomTiff.
                Dim zoomRect = PicPointToZoomReferenceRect(ZoomPicPos)
                ' The stored center is kept inside the image, and the drag continues from it.
                mZoomCenterPos = New Point(zoomRect.X + ZoomBoxSize.Width \ 2, zoomRect.Y + ZoomBoxSize.Height \ 2)
                mZoomPicPos_StartDrag = ZoomPicPos
                mMouseDownPicPoint = e.Location
                ' Crops again and refreshes the bitmap so that listeners, such as a window shown
                ' for External alignment, receive a ready image.
                ZoomTiff = OriginalTiff.Crop(zoomRect, False)
                mTiff.CopyStretchParameter(ZoomTiff)
                ZoomTiff.RefreshBitmap(False, HilightWarning)
                RaiseEvent ZoomTiffChanged(Me, ZoomTiff)

                PictureBox1.Invalidate()
            End If
            Return
        End If

        ' Outside the zoom branch, every move resets the cursor to Default.
        Cursor = Cursors.Default
        PictureBox1.Cursor = Cursors.Default

        ' A selection drag updates the end corner and raises SelectedRectangleChanged on every
        ' move.
        If mDragging Then
            Dim rate As Double = ImageRatio
            If rate = 0 Then Return
            Dim tx As Integer = CInt((e.X - ImageDrawRectangle.X) / rate)
            Dim ty As Integer = CInt((e.Y - ImageDrawRectangle.Y) / rate)
            mMouseMoveTiffPoint = New Point(tx, ty)
            PictureBox1.Invalidate()

            RaiseEvent SelectedRectangleChanged(Me, New EventArgs)
        End If

    End Sub

    Private Sub PictureBox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        mDragging = False
        mDragZoomRect = False
        ' Passes the picture box's MouseUp on as this control's MouseUp with the same arguments.
        RaiseEvent MouseUp(Me, e)
    End Sub

    Private Sub PaintProc(ByVal e As PaintEventArgs)
        If mTiff Is Nothing Then Return

        ' Nearest neighbour when the image is no wider than the box keeps enlarged pixels sharp;
        ' bilinear is used when it is shrunk.
        If mTiff.Width <= PictureBox1.Width Then
            e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
        Else
            e.Graphics.InterpolationMode = InterpolationMode.Bilinear
        End If

        If UseExternalBitmap Then
            If mTiff.mBmp IsNot Nothing Then
                e.Graphics.DrawImage(mTiff.mBmp, ImageDrawRectangle)
            End If
            Return
        Else
            ' The bitmap is cleared before every normal paint, but not during a zoom drag, so
            ' those repaints reuse the existing one.
            If Not mDragZoomRect Then
                mTiff.ClearBitmap()
            End If
        End If
        e.Graphics.DrawImage(mTiff.GetBitmap(False, HilightWarning), ImageDrawRectangle)

        ' A selection equal to the whole image means nothing is selected, so no outline is drawn.
        If TiffSelectedRectangle.Width <> Tiff.Width Or TiffSelectedRectangle.Height <> Tiff.Height Then

            Dim SelectedRectangle = ImageSelectedRectangle
            ' A selection one screen pixel wide or less is not outlined.
            If SelectedRectangle.Width > 1 Then
                Dim redPen = New Pen(System.Drawing.Color.Lime)
                e.Graphics.DrawRectangle(redPen, SelectedRectangle)
                redPen.Dispose()
            End If
        End If

        If mZoomWindowAlignment <> eZoomWindowAlignment.None AndAlso ZoomTiff IsNot Nothing Then
            If ZoomTiff Is Nothing Then
                SetZoomTiff(PicPointToZoomReferenceRect(New Point(CInt(PictureBox1.Width / 2), CInt(PictureBox1.Height / 2))))
            End If
            ' When mTiff's stretch parameters change, for example after LevelChanged, the inset
            ' gets the same parameters and a rebuilt bitmap, and listeners are told.
            If Not mTiff.IsSameStretchParameters(ZoomTiff) Then
                mTiff.CopyStretchParameter(ZoomTiff)
                ZoomTiff.ClearBitmap()
                ZoomTiff.RefreshBitmap(False, HilightWarning)
                RaiseEvent ZoomTiffChanged(Me, ZoomTiff)
            End If

            Dim ZoomRestangle As Rectangle
            ' Places the inset in the chosen corner at ZoomBoxSize. For External, ZoomRestangle
            ' keeps its default and is not drawn.
            Select Case mZoomWindowAlignment
                Case eZoomWindowAlignment.LeftTop
                    ZoomRestangle = New Rectangle(New Point(0, 0), ZoomBoxSize)
                Case eZoomWindowAlignment.LeftBottom
                    ZoomRestangle = New Rectangle(New Point(0, PictureBox1.ClientRectangle.Y + PictureBox1.ClientRectangle.Height - ZoomBoxSize.Height), ZoomBoxSize)
                Case eZoomWindowAlignment.RightTop
                    ZoomRestangle = New Rectangle(New Point(PictureBox1.ClientRectangle.X + PictureBox1.ClientRectangle.Width - ZoomBoxSize.Width, 0), ZoomBoxSize)
                Case eZoomWindowAlignment.RightBottom
                    ZoomRestangle = New Rectangle(New Point(PictureBox1.ClientRectangle.X + PictureBox1.ClientRectangle.Width - ZoomBoxSize.Width,
                                                            PictureBox1.ClientRectangle.Y + PictureBox1.ClientRectangle.Height - ZoomBoxSize.Height), ZoomBoxSize)
            End Select

            ' The silver outline marks on the main image the region the inset shows.
            e.Graphics.DrawRectangle(System.Drawing.Pens.Silver, ZoomPicRect())

            ' With External alignment only the marker is drawn; showing the image is left to
            ' handlers of ZoomTiffChanged.
            If mZoomWindowAlignment <> eZoomWindowAlignment.External Then
                e.Graphics.DrawImage(ZoomTiff.GetBitmap(False, HilightWarning), ZoomRestangle)
                e.Graphics.DrawRectangle(System.Drawing.Pens.Black, ZoomRestangle)
                ' Light grey top and left edges drawn over the black frame.
                e.Graphics.DrawLine(System.Drawing.Pens.LightGray, ZoomRestangle.X, ZoomRestangle.Y, ZoomRestangle.X + ZoomRestangle.Width, ZoomRestangle.Y)
                e.Graphics.DrawLine(System.Drawing.Pens.LightGray, ZoomRestangle.X, ZoomRestangle.Y, ZoomRestangle.X, ZoomRestangle.Y + ZoomRestangle.Height)
            End If
        End If
    End Sub

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        PaintProc(e)
    End Sub

    Private Sub PictureBox1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.SizeChanged
        ' A size change alters ImageSize and ImageDrawRectangle, so the control repaints.
        PictureBox1.Invalidate()
    End Sub

    Private Sub mTiff_LevelChanged(sender As Object, e As System.EventArgs) Handles mTiff.LevelChanged
        ' The repaint regenerates the main bitmap and, through IsSameStretchParameters, brings the
        ' inset up to date.
        PictureBox1.Invalidate()
    End Sub

End Class

' Lets the user place control points on a reference image and turns them, with the correction
' settings chosen on the form, into a gradient image and a corrected preview built by a
' ClassGradation object. The Tiff property creates that object, so it has to be set before the
' form loads; Load and most handlers use Gradation directly. Mouse handlers on picReference add,
' drag and remove points, moving between picture and image coordinates through the same fitted
' rectangle used for painting. After each change, makePreviewTiff pushes the form's settings into
' Gradation, rebuilds the preview and repaints. Progress events from Gradation are raised again
' with the form as sender.
Imports FlatAide.cTiff
Public Class frmGradient

    ''' <summary>
    ''' Declared WithEvents so the Gradation_Progress handlers below stay attached whenever the Tiff
    ''' setter replaces the object.
    ''' </summary>
    Public WithEvents Gradation As ClassGradation
    ''' <summary>
    ''' Used both as the hit-test radius in picture pixels and as the length of each drawn cross
    ''' mark.
    ''' </summary>
    Private pointSize As Integer = 16
    Private Initialized As Boolean = False

    Public Event ProgressStart(sender As Object)
    Public Event ProgressEnd(sender As Object)
    Public Event Progress(sender As Object, value As Integer, description As String)

    ''' <summary>
    ''' Setting builds a new ClassGradation from the image, replacing the previous one together with
    ''' its control points; getting reads the image back from it.
    ''' </summary>
    Public Property Tiff As cTiff
        Get
            Return Gradation.Tiff
        End Get
        Set(value As cTiff)
            Gradation = New ClassGradation(value, 800)
        End Set
    End Property

    ''' <summary>
    ''' Copies the correction type, the division or subtraction choice and the enhance ratio (3, 2,
    ''' or 1 when neither of the other two is checked) into Gradation before rebuilding, so the
    ''' preview always follows the current controls.
    ''' </summary>
    Private Sub makePreviewTiff()
        If Gradation IsNot Nothing Then
            Gradation.CorrectType = CorrectType
            Gradation.FlatFieldCorrectionMethod = If(radDivision.Checked, eCorrentionMethod._Division, eCorrentionMethod._Substruction)
            Gradation.EnhanceRatio = If(radEnhance3.Checked, 3, If(radEnhance2.Checked, 2, 1))
            Gradation.MakePreviewTiff()
            picGradient.Invalidate()
            picPreview.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Sends the same settings as makePreviewTiff except the enhance ratio, then has Gradation
    ''' apply the correction to the source image.
    ''' </summary>
    Public Sub ApplysourceTif()
        If Gradation IsNot Nothing Then
            Gradation.CorrectType = CorrectType
            Gradation.FlatFieldCorrectionMethod = If(radDivision.Checked, eCorrentionMethod._Division, eCorrentionMethod._Substruction)
            Gradation.ApplysourceTif()
        End If
    End Sub

    ''' <summary>
    ''' Fits srcRect inside the box keeping its aspect ratio: first fit to width, and if that is too
    ''' tall fit to height, then centre it. With a 400x300 box, an 800x400 image gives 400x200 at
    ''' (0,50); an 800x800 image gives 400 high, too tall, so 300x300 at (50,0).
    ''' </summary>
    Private Function GetDstRectangle(pb As PictureBox, srcRect As Rectangle) As Rectangle
        Dim clientRect As Rectangle = pb.ClientRectangle
        Dim dstSize As New Size(clientRect.Width, srcRect.Height * clientRect.Width \ srcRect.Width)
        If dstSize.Height > clientRect.Height Then
            dstSize = New Size(srcRect.Width * clientRect.Height \ srcRect.Height, clientRect.Height)
        End If

        Return New Rectangle(
                      (clientRect.Width - dstSize.Width) \ 2,
                      (clientRect.Height - dstSize.Height) \ 2,
                      dstSize.Width, dstSize.Height
                      )
    End Function

    ''' <summary>
    ''' Any exception while drawing is swallowed, and nothing is drawn while GradTiff is Nothing;
    ''' the bitmap is built on first paint.
    ''' </summary>
    Private Sub picGradient_Paint(sender As Object, e As PaintEventArgs) Handles picGradient.Paint
        Try


            Dim Tiff As cTiff = Gradation.GradTiff
            If Tiff Is Nothing Then
                Exit Sub
            End If

            If Tiff.Bmp Is Nothing Then Tiff.RefreshBitmap(True, False)
            e.Graphics.DrawImage(Tiff.Bmp, GetDstRectangle(picGradient, Tiff.Rectangle), Tiff.Rectangle, GraphicsUnit.Pixel)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Draws the preview with bilinear smoothing; like the reference, its bitmap is created lazily
    ''' on first paint.
    ''' </summary>
    Private Sub picPreview_Paint(sender As Object, e As PaintEventArgs) Handles picPreview.Paint
        Dim Tiff As cTiff = Gradation.PreviewTiff
        If Tiff IsNot Nothing Then
            If Tiff.Bmp Is Nothing Then Tiff.RefreshBitmap(True, False)
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
            e.Graphics.DrawImage(Tiff.Bmp, GetDstRectangle(picPreview, Tiff.Rectangle), Tiff.Rectangle, GraphicsUnit.Pixel)
        End If
    End Sub

    ''' <summary>
    ''' ピクチャー座標を画像座標に変換
    ''' </summary>
    Private Function ピクチャー座標を画像座標に変換(p As Point) As Point
        ' Removes the letterbox offset, then scales by image size over displayed size. With gRect
        ' (50,0,300,300) and an 800-wide image, picture x 200 gives 150, then 150*800\300 = 400.
        ' Clicks in the margin give values outside the image, so callers clamp.
        Dim gRect As Rectangle = GetDstRectangle(picReference, Gradation.Tiff.Rectangle)
        p.X = p.X - gRect.X
        p.Y = p.Y - gRect.Y
        p.X = p.X * Gradation.Tiff.Width \ gRect.Width
        p.Y = p.Y * Gradation.Tiff.Height \ gRect.Height
        Return p
    End Function
    ''' <summary>
    ''' 画像座標をピクチャー座標に変換
    ''' </summary>
    Private Function 画像座標をピクチャー座標に変換(p As Point) As Point
        ' Inverse of the conversion above: scales first, then adds the offset. Integer division
        ' truncates, so a round trip can land a pixel away.
        Dim gRect As Rectangle = GetDstRectangle(picReference, Gradation.Tiff.Rectangle)
        p.X = p.X * gRect.Width \ Gradation.Tiff.Width
        p.Y = p.Y * gRect.Height \ Gradation.Tiff.Height
        p.X = p.X + gRect.X
        p.Y = p.Y + gRect.Y
        Return p
    End Function

    ''' <summary>
    ''' Last mouse position in picture coordinates, read by GetInsidePointIndex.
    ''' </summary>
    Private picReferenceMouse As Point
    ''' <summary>
    ''' DragPoint is where the drag began and InitialPoint is the point's picture position at that
    ''' moment. Adding the mouse movement to InitialPoint keeps a point grabbed off-centre from
    ''' jumping to the cursor.
    ''' </summary>
    Private DragPoint As Point
    Private Dragging As Boolean

    Private InitialPoint As Point
    ''' <summary>
    ''' Selected point shown in yellow, or -1. A hit test that finds nothing leaves it unchanged.
    ''' </summary>
    Private currentPointIndex As Integer = -1
    ''' <summary>
    ''' Returns the first point whose picture position lies strictly within pointSize of the mouse
    ''' (distance squared &lt; 16*16 = 256), and selects it as a side effect.
    ''' </summary>
    Private Function GetInsidePointIndex() As Integer
        Dim gRect As Rectangle = GetDstRectangle(picReference, Gradation.Tiff.Rectangle)

        For j = 0 To Gradation.ControlPoints.Count() - 1
            Dim cpoint = Gradation.ControlPoints(j)

            Dim cp As Point = New Point(
                gRect.X + cpoint.X * gRect.Width \ Gradation.Tiff.Width,
                gRect.Y + cpoint.Y * gRect.Height \ Gradation.Tiff.Height
                )
            Dim px As Integer = picReferenceMouse.X - cp.X
            Dim py As Integer = picReferenceMouse.Y - cp.Y
            If px * px + py * py < pointSize * pointSize Then
                currentPointIndex = j
                Return j
            End If
        Next

        Return -1
    End Function

    Private Sub picReference_MouseDown(sender As Object, e As MouseEventArgs) Handles picReference.MouseDown
        picReferenceMouse = New Point(e.X, e.Y)

        ' Runs before the button check, so a right click removes the point under the cursor or, on
        ' a miss, whichever point was last selected.
        Dim pi As Integer = GetInsidePointIndex()
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If pi >= 0 Then
                Dragging = True
                DragPoint = New Point(e.X, e.Y)
                InitialPoint = 画像座標をピクチャー座標に変換(Gradation.ControlPoints(currentPointIndex))
                Me.Cursor = Cursors.Hand
            Else
                ' 計測ポイントを追加
                Dim p As Point = ピクチャー座標を画像座標に変換(picReferenceMouse)
                ' Clamps a click in the letterbox margin to the nearest edge pixel of the image.
                If p.X < 0 Then p.X = 0
                If p.Y < 0 Then p.Y = 0
                If p.X >= Gradation.Tiff.Width Then p.X = Gradation.Tiff.Width - 1
                If p.Y >= Gradation.Tiff.Height Then p.Y = Gradation.Tiff.Height - 1
                Gradation.ControlPoints.Add(p)
                currentPointIndex = Gradation.ControlPoints.Count - 1
                picReference.Invalidate()
                makePreviewTiff()
            End If
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            If currentPointIndex >= 0 Then
                Gradation.ControlPoints.RemoveAt(currentPointIndex)
                currentPointIndex = -1
                picReference.Invalidate()
                makePreviewTiff()
            End If
        End If
    End Sub

    Private Sub picReference_MouseMove(sender As Object, e As MouseEventArgs) Handles picReference.MouseMove
        picReferenceMouse = New Point(e.X, e.Y)
        ' While dragging, the hit test is skipped so it cannot switch the selection to another
        ' point passed over.
        Dim pi As Integer = If(Dragging, currentPointIndex, GetInsidePointIndex())
        Dim preCursor As Cursor = Me.Cursor
        If pi >= 0 Then
            Me.Cursor = Cursors.Hand
        Else
            Me.Cursor = Cursors.Default
        End If

        If Dragging Then
            ' The point follows the mouse unclamped and the preview is not rebuilt until the
            ' button is released.
            Gradation.ControlPoints(currentPointIndex) =
                ピクチャー座標を画像座標に変換(New Point(
                InitialPoint.X + picReferenceMouse.X - DragPoint.X,
                InitialPoint.Y + picReferenceMouse.Y - DragPoint.Y
                ))
            picReference.Invalidate()
        Else
            ' Hovering can change the highlighted point through the hit test; a cursor change
            ' marks that, so only then is a repaint needed.
            If preCursor <> Me.Cursor Then
                picReference.Invalidate()
            End If
        End If
    End Sub

    Private Sub picReference_MouseUp(sender As Object, e As MouseEventArgs) Handles picReference.MouseUp
        If Dragging Then
            Dragging = False
            ' Clamps the dropped point back into the image and rebuilds the preview once per drag.
            Dim p As Point = Gradation.ControlPoints(currentPointIndex)
            If p.X < 0 Then p.X = 0
            If p.Y < 0 Then p.Y = 0
            If p.X >= Gradation.Tiff.Width Then p.X = Gradation.Tiff.Width - 1
            If p.Y >= Gradation.Tiff.Height Then p.Y = Gradation.Tiff.Height - 1
            Gradation.ControlPoints(currentPointIndex) = p
            picReference.Invalidate()
            makePreviewTiff()
        End If
    End Sub

    ''' <summary>
    ''' The image is fitted by refTiff's rectangle, but points are scaled by Gradation.Tiff's size,
    ''' matching the mouse conversions.
    ''' </summary>
    Private Sub picReference_Paint(sender As Object, e As PaintEventArgs) Handles picReference.Paint
        Dim refTiff As cTiff = Gradation.RefTiff
        If refTiff IsNot Nothing Then
            If refTiff.Bmp Is Nothing Then refTiff.RefreshBitmap(True, False)
            Dim drawRect As Rectangle = GetDstRectangle(picReference, refTiff.Rectangle)
            e.Graphics.InterpolationMode = Drawing2D.InterpolationMode.Bilinear
            e.Graphics.DrawImage(refTiff.Bmp, drawRect, refTiff.Rectangle, GraphicsUnit.Pixel)

            For i = 0 To Gradation.ControlPoints.Count - 1
                Dim cpoint = Gradation.ControlPoints(i)

                Dim bs As Brush
                If i = currentPointIndex Then
                    bs = New SolidBrush(Color.Yellow)
                Else
                    bs = New SolidBrush(Color.Lime)
                End If

                Dim cp As Point = New Point(
                   drawRect.X + cpoint.X * drawRect.Width \ Gradation.Tiff.Width,
                   drawRect.Y + cpoint.Y * drawRect.Height \ Gradation.Tiff.Height
                   )

                ' Two 1-pixel bars form a cross; both start pointSize\2 before the point along
                ' their own axis.
                e.Graphics.FillRectangle(bs, New Rectangle(cp.X - pointSize \ 2, cp.Y, pointSize, 1))
                e.Graphics.FillRectangle(bs, New Rectangle(cp.X, cp.Y - pointSize \ 2, 1, pointSize))
                bs.Dispose()
            Next

        End If
    End Sub

    Private Function PointRect(p As Point) As Rectangle
        Dim px As Integer = p.X \ Gradation.Binning
        Dim py As Integer = p.Y \ Gradation.Binning
        Return New Rectangle(px - pointSize \ 2, py - pointSize \ 2, pointSize, pointSize)
    End Function

    ''' <summary>
    ''' Replaces the points automatically; unlike Clear, this does not rebuild the preview.
    ''' </summary>
    Private Sub btnAutoPoint_Click(sender As Object, e As EventArgs) Handles btnAutoPoint.Click
        Gradation.SetAutoPoint()
        picReference.Invalidate()
    End Sub

    Private Sub btnPointClear_Click(sender As Object, e As EventArgs) Handles btnPointClear.Click
        Gradation.ControlPoints.Clear()
        picReference.Invalidate()
        makePreviewTiff()
    End Sub

    ''' <summary>
    ''' Splits the panel into two equal boxes with a 36-pixel band between them for the arrow label.
    ''' A 400x536 panel gives two 400x250 boxes, the lower at y=286, and the arrow at (180,253).
    ''' </summary>
    Private Sub Panel1_SizeChanged(sender As Object, e As EventArgs) Handles Panel1.SizeChanged
        Dim rect As Rectangle = Panel1.ClientRectangle
        Dim psize As Size = New Size(rect.Width, (rect.Height - 36) \ 2)

        picGradient.Location = New Point(0, 0)
        picPreview.Location = New Point(0, psize.Height + 36)
        lblDownArrow.Location = New Point(rect.Width \ 2 - 20, psize.Height + 3)

        picGradient.Size = psize
        picPreview.Size = psize

        picGradient.Invalidate()
        picPreview.Invalidate()
    End Sub

    Private Sub frmGradient_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.frmGradientWindowSize = Me.Size
        My.Settings.frmGradientWindowPos = Me.Location
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Window position is restored only when a size was saved. Layout is run explicitly because
    ''' SizeChanged may not fire before the first paint, and initial points are placed
    ''' automatically.
    ''' </summary>
    Private Sub frmGradient_Load(sender As Object, e As EventArgs) Handles Me.Load
        If Not My.Settings.frmGradientWindowSize.IsEmpty Then
            Me.Size = My.Settings.frmGradientWindowSize
            Me.Location = My.Settings.frmGradientWindowPos
        End If
        Panel1_SizeChanged(Me, New EventArgs)
        Gradation.SetAutoPoint()
        picReference.Invalidate()
    End Sub

    ''' <summary>
    ''' Reuses the checkbox handler to set which controls are enabled and to build the first preview
    ''' once the form is visible.
    ''' </summary>
    Private Sub frmGradient_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        chkSplineCorrect_CheckedChanged(sender, e)
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' These forwarders re-raise Gradation's progress events so listeners only need to subscribe to
    ''' the form.
    ''' </summary>
    Private Sub Gradation_Progress(sender As Object, value As Integer, description As String) Handles Gradation.Progress
        RaiseEvent Progress(Me, value, description)
    End Sub

    Private Sub Gradation_ProgressEnd(sender As Object) Handles Gradation.ProgressEnd
        RaiseEvent ProgressEnd(Me)
    End Sub

    Private Sub Gradation_ProgressStart(sender As Object) Handles Gradation.ProgressStart
        RaiseEvent ProgressStart(Me)
    End Sub

    ''' <summary>
    ''' Method and division choices apply only when the checkbox is on; otherwise CorrectType
    ''' reports LinearTilt.
    ''' </summary>
    Private Sub chkSplineCorrect_CheckedChanged(sender As Object, e As EventArgs) Handles chkSplineCorrect.CheckedChanged
        Dim b As Boolean = chkSplineCorrect.Checked
        lblPseudoMethod.Enabled = b
        radPseudoMethod1.Enabled = b
        radPseudoMethod2.Enabled = b
        radPseudoMethod3.Enabled = b
        lblDivisionOrSubstruction.Enabled = b
        radDivision.Enabled = b
        radSubstruction.Enabled = b
        makePreviewTiff()
    End Sub

    Private Sub radEnhance1_CheckedChanged(sender As Object, e As EventArgs)
        Dim eRatio As Single = 1.0
        If radEnhance2.Checked Then
            eRatio = 2.0
        ElseIf radEnhance3.Checked Then
            eRatio = 3.0
        End If
        If Gradation IsNot Nothing Then
            Gradation.EnhanceRatio = eRatio
            picReference.Invalidate()
            picGradient.Invalidate()
            picPreview.Invalidate()
        End If
    End Sub

    Private Sub radDivision_CheckedChanged(sender As Object, e As EventArgs) Handles radDivision.CheckedChanged, radSubstruction.CheckedChanged
        makePreviewTiff()
    End Sub

    ''' <summary>
    ''' Applies the ratio to each existing image and clears BmpBuf so RefreshBitmap rebuilds its
    ''' bitmap. The correction itself is not recomputed.
    ''' </summary>
    Private Sub radEnhance2_CheckedChanged(sender As Object, e As EventArgs) Handles radEnhance1.CheckedChanged, radEnhance2.CheckedChanged, radEnhance3.CheckedChanged
        If Gradation IsNot Nothing Then
            Dim eRatio As Integer = If(radEnhance3.Checked, 3, If(radEnhance2.Checked, 2, 1))
            If Gradation.GradTiff IsNot Nothing Then
                Gradation.GradTiff.EnhanceRatio = eRatio
                Gradation.GradTiff.BmpBuf = Nothing
                Gradation.GradTiff.RefreshBitmap()
                picGradient.Invalidate()
            End If
            If Gradation.RefTiff IsNot Nothing Then
                Gradation.RefTiff.EnhanceRatio = eRatio
                Gradation.RefTiff.BmpBuf = Nothing
                Gradation.RefTiff.RefreshBitmap()
                picReference.Invalidate()
            End If
            If Gradation.PreviewTiff IsNot Nothing Then
                Gradation.PreviewTiff.EnhanceRatio = eRatio
                Gradation.PreviewTiff.BmpBuf = Nothing
                Gradation.PreviewTiff.RefreshBitmap()
                picPreview.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any change of fitting method rebuilds the preview with the new CorrectType.
    ''' </summary>
    Private Sub radPseudoMethod_CheckedChanged(sender As Object, e As EventArgs) Handles radPseudoMethod1.CheckedChanged, _
        radPseudoMethod2.CheckedChanged, radPseudoMethod3.CheckedChanged
        makePreviewTiff()
    End Sub

    ''' <summary>
    ''' Unchecked gives LinearTilt; otherwise method 2 gives Polynomial2, method 3 gives
    ''' Polynomial3, and anything else, including method 1, gives Spline.
    ''' </summary>
    Public ReadOnly Property CorrectType As eCorrectType
        Get
            If chkSplineCorrect.Checked = False Then
                Return eCorrectType.LinearTilt
            ElseIf radPseudoMethod2.Checked Then
                Return eCorrectType.Polynomial2
            ElseIf radPseudoMethod3.Checked Then
                Return eCorrectType.Polynomial3
            Else
                Return eCorrectType.Spline
            End If
        End Get
    End Property
End Class

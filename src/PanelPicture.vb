' Shows a cTiff image inside a scrolling panel, with zoom, hand scrolling, a draggable selection
' rectangle, mask, blur and star-removal pens, and an undo stack of changed regions. Panel1
' scrolls Pb1, which is sized to the zoomed image plus a 16-pixel margin on each side. Pb2 is
' docked over Pb1 to take the mouse and draw the selection frame and pen circle, so mouse
' positions arrive in Pb1 coordinates. Points move between panel, picture and image spaces by
' subtracting Pb1.Location, then removing the margin and dividing by the zoom, and every zoom,
' scroll and pen method goes through these conversions. A pen stroke opens with a PushUndo
' boundary on mouse down, each dab pushes its region, mouse up finishes a star-removal repair and
' raises MaskEdited, and PopUndo rolls back to the previous boundary. Events from the cTiff are
' re-raised as this control's own events, and most image methods expect Tiff to be set first.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Public Class PanelPicture

    ''' <summary>
    ''' Drawn by Pb2_Paint when the selection is not empty; the DragMode setter overwrites it with
    ''' whether the mode is SelectTrimArea, so a value set here lasts only until the next mode
    ''' change.
    ''' </summary>
    Public ShowSelectRectangle As Boolean = False
    ''' <summary>
    ''' Chooses between setting and clearing mask bits in PutMask; holding Alt while painting flips
    ''' it for that dab, and StarRemovePen sets bits whatever this says.
    ''' </summary>
    Public MaskMode As eMaskMode = eMaskMode.UnMask
    ''' <summary>
    ''' Passed to RefreshBitmap when levels are applied by Level or PopUndo, and to the blur filter,
    ''' so it decides whether the display uses the level stretch.
    ''' </summary>
    Public LevelEnabled As Boolean = True
    ''' <summary>
    ''' Passed to GetBitmap when Pb1 paints and to RefreshBitmap, so it decides whether masked
    ''' pixels show in the displayed bitmap.
    ''' </summary>
    Public ShowMask As Boolean = False

    <Category("独自プロパティ")>
    Public ReadOnly Property TiffSizeString As String
        Get
            ' Without an image, or with an empty one, the size stays 0 by 0, so the text describes
            ' a zero Size rather than being empty.
            Dim sz As New Size(0, 0)
            If Tiff IsNot Nothing AndAlso Not Tiff.IsEmpty Then
                sz = Tiff.Size
            End If
            Return sz.ToString
        End Get
    End Property
    <Category("独自プロパティ")>
    Overrides Property AutoScroll() As Boolean
        Get
            ' Scrolling belongs to the inner Panel1, not to the control itself, so this property
            ' reads and writes Panel1's setting.
            Return Panel1.AutoScroll
        End Get

        Set(ByVal Value As Boolean)
            Panel1.AutoScroll = Value
        End Set
    End Property

    <Category("独自プロパティ")>
    Property PictureLocation() As Point
        Get
            ' The getter returns the WinForms form, zero or negative, while the setter negates its
            ' argument before assigning. A value read here can therefore be written back to return
            ' to the same place: reading (-120, -40) and setting it assigns (120, 40), which
            ' scrolls to that offset.
            Return Panel1.AutoScrollPosition
        End Get

        Set(ByVal Value As Point)
            Panel1.AutoScrollPosition = New Point(-Value.X, -Value.Y)
        End Set
    End Property

    <Category("独自プロパティ")>
    Public Property FileName() As String
        Get
            ' Without an image the name is an empty string, and assigning a name is silently
            ' dropped with no FileNameChanged event.
            If Tiff Is Nothing OrElse Tiff.IsEmpty Then Return ""
            Return Tiff.FileName
        End Get
        Set(ByVal Value As String)
            If Tiff Is Nothing OrElse Tiff.IsEmpty Then Exit Property
            Tiff.FileName = Value
            ' The event fires on every assignment that reaches here, even when the new name equals
            ' the old one.
            RaiseEvent FileNameChanged(Me, New System.EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' Square brush shape of PenSize by PenSize bytes in row-major order, rebuilt by makePenMask or
    ''' makeBrushMask whenever PenSize or PenStyle changes. PutMask reads index y * PenSize + x and
    ''' skips every zero byte.
    ''' </summary>
    Public PenMask As Byte()   'ペン用マスク(0-255)
    ''' <summary>
    ''' Set by mask-pen dabs and consumed by the mouse-up handler, which raises MaskEdited once per
    ''' stroke instead of once per dab.
    ''' </summary>
    Private ReserveMaskEditedEvent As Boolean = False
    <Category("独自プロパティ")>
    Public Event FileNameChanged(sender As Object, e As System.EventArgs)

    <Category("独自プロパティ")>
    Public Event PixelInfoChanged(sender As Object, infotext As String)
    ''' <summary>
    ''' Picks which mask builder runs: Solid gives a filled disc, any other style the random spray.
    ''' </summary>
    Private mPenStyle As ePenStyle = ePenStyle.Solid

    Private mPixelInfo As String = ""
    <Category("独自プロパティ")>
    Property PixelInfo() As String
        Get
            Return mPixelInfo
        End Get
        Set(ByVal Value As String)
            mPixelInfo = Value
            ' setPixelInfo assigns on every mouse move, so listeners get this event for each move
            ' even when the text did not change.
            RaiseEvent PixelInfoChanged(Me, mPixelInfo)
        End Set
    End Property

    <Category("独自プロパティ")>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            ' A control with no cTiff counts as empty, the same as a cTiff whose own IsEmpty is
            ' true.
            If Tiff Is Nothing Then Return True
            Return Tiff.IsEmpty
        End Get
    End Property
    <Category("独自プロパティ")>
    Public ReadOnly Property IsnotEmpty() As Boolean
        Get
            Return Not IsEmpty()
        End Get
    End Property
    ''' <summary>
    ''' Fixed 16-pixel margin around the drawn image inside Pb1, left and right here and top and
    ''' bottom in MGY. Every picture/image conversion adds or subtracts it, so hit testing moves
    ''' together with the drawing.
    ''' </summary>
    Private ReadOnly Property MGX As Integer
        Get
            Return 16
        End Get
    End Property
    Private ReadOnly Property MGY As Integer
        Get
            Return 16
        End Get
    End Property
    Private ReadOnly Property ImageRect() As Rectangle
        Get
            ' The part of Pb1 where the scaled image is drawn. After ResizePb1 it equals the
            ' zoomed image size: a Pb1 of 1032 by 782 gives (16, 16, 1000, 750).
            Return New Rectangle(MGX, MGY, Pb1.Width - MGX * 2, Pb1.Height - MGY * 2)
        End Get
    End Property
    ''' <summary>
    ''' Does nothing without an image. Callers scroll or place Pb1 afterwards, because resizing
    ''' alone keeps the old scroll position.
    ''' </summary>
    Private Sub ResizePb1()
        If Tiff IsNot Nothing Then
            ' Pb1 is the scaled image plus MGX and MGY on each side, so ImageRect matches the drawn
            ' area. Example: 4000 x 3000 at 0.25 gives 1032 x 782. The Double product is rounded
            ' by the implicit conversion to Integer.
            Pb1.Size = New Size(Tiff.Width * Me.ZoomRatio + MGX * 2, Tiff.Height * Me.ZoomRatio + MGY * 2)
        End If
    End Sub

    Property IsSaved() As Boolean
        <Category("独自プロパティ")>
        Get
            ' With no image there is nothing to lose, so it reports saved; assigning IsSaved
            ' without an image is ignored.
            If mTiff Is Nothing Then Return True
            Return mTiff.IsSaved
        End Get
        <Category("独自プロパティ")>
        Set(ByVal Value As Boolean)
            If mTiff IsNot Nothing Then
                mTiff.IsSaved = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The optional panel point is the anchor that stays on the same spot of the panel while the
    ''' zoom changes; -1, -1 means the centre of Panel1's client area. The getter ignores both
    ''' parameters.
    ''' </summary>
    Public Property ZoomRatio(Optional ByVal panelx As Integer = -1, Optional ByVal panely As Integer = -1) As Double
        Get
            Return mZoomRatio
        End Get
        Set(ByVal Value As Double)
            ' Without an image only the stored ratio changes: there is no resize, repaint or
            ' ZoomRatioChanged, and a later image is shown at this ratio.
            If Tiff Is Nothing Then
                mZoomRatio = Value
                Exit Property
            End If
            Dim panelpt As Point
            ' Both coordinates must be -1 for the centre to be used; a point with only one
            ' coordinate at -1 is taken as given.
            If panelx = -1 And panely = -1 Then
                panelpt = New Point(Panel1.ClientSize.Width \ 2, Panel1.ClientSize.Height \ 2)    'Panel中央を targetPointとする
            Else
                panelpt = New Point(panelx, panely)
            End If
            ' The anchor's image point is computed while the old ratio is still in force.
            ' Computing it after the assignment would map the panel point with the new scale and
            ' make the image jump.
            Dim tifPt As Point = ピクチャー座標から画像座標に変換(パネル座標からピクチャー座標に変換(panelpt))

            mZoomRatio = Value
            ResizePb1()

            '元の画像座標targetPointが同じパネル位置に留まるように 、 ZoomLocationとpbImageLocation調整
            Panel1.AutoScrollPosition = New Point(0, 0)
            ' The scroll and Pb1 position are zeroed after the resize, so the placement below
            ' starts from no offset instead of from the previous layout.
            Pb1.Location = New Point(0, 0)
            ピクチャー配置(panelpt, tifPt)

            Pb1.Invalidate()
            Pb2.Invalidate()
            ' Any zoom change drops the fitted state. ZoomFit sets it again only after this setter
            ' returns, because its own change also passes through here.
            mZoomFitted = False
            RaiseEvent ZoomRatioChanged(Me, New System.EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' The zoom ratio as the default property, so that a panel is read as PanelPicture(-1, -1); it
    ''' hands on to ZoomRatio.
    ''' </summary>
    Default Public Property Item(ByVal panelx As Integer, ByVal panely As Integer) As Double
        Get
            ' Reading or writing through the default property anchors the zoom exactly as
            ' ZoomRatio does with that panel point.
            Return ZoomRatio(panelx, panely)
        End Get
        Set(ByVal Value As Double)
            ZoomRatio(panelx, panely) = Value
        End Set
    End Property

    ''' <summary>
    ''' The display level of the image (LevelMin/LevelMax of planes 0..3 and the base level), taken
    ''' as a copy in a cUndo entry, so that another panel can be shown on the same stretch. Nothing
    ''' without an image; setting Nothing or setting it without an image does nothing.
    ''' </summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Level As Object
        Get
            If mTiff Is Nothing Then Return Nothing
            Return New cUndo(Rectangle.Empty, mTiff)
        End Get
        Set(ByVal Value As Object)
            Dim c As cUndo = TryCast(Value, cUndo)
            If c Is Nothing OrElse mTiff Is Nothing Then Exit Property
            For i As Integer = 0 To 2
                mTiff.InitialBaseLevelStart(i) = c.InitialBaseLevelStart(i)
                mTiff.InitialBaseLevelRatio(i) = c.InitialBaseLevelRatio(i)
            Next
            For i As Integer = 0 To 3
                mTiff.LevelMin(i) = c.LevelMin(i)
                mTiff.LevelMax(i) = c.LevelMax(i)
            Next
            ' The level values are copied first and the display bitmap is rebuilt afterwards, so
            ' the repaint shows the new stretch.
            mTiff.RefreshBitmap(Me.LevelEnabled, Me.ShowMask)
            Pb1.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Zoom steps used by ZoomUp and ZoomDown. A ratio between steps, such as a fitted 0.31, goes
    ''' up to 0.33 or down to 0.25.
    ''' </summary>
    Private zoomlist() As Single = {0.05, 0.075, 0.1, 0.15, 0.2, 0.25, 0.33, 0.5, 0.67, 0.75, 1, 1.25, 1.5, 2, 3, 4, 6, 8}
    Private mImageRect As New Rectangle
    Private Const MG_MIN As Integer = 16
    ''' <summary>
    ''' Picks the first step strictly above the current ratio and zooms around the given panel
    ''' point; at 8 or above no step is larger and nothing changes.
    ''' </summary>
    Public Sub ZoomUp(Optional ByVal panelx As Integer = -1, Optional ByVal panely As Integer = -1)
        '最も近い上位拡大率に変更
        mZoomFitted = False
        For i As Integer = 0 To zoomlist.Length - 1
            If zoomlist(i) > ZoomRatio() Then
                ZoomRatio(panelx, panely) = zoomlist(i)
                Exit For
            End If
        Next
    End Sub
    Public Sub ZoomUp(ByVal panelPt As Point)
        ZoomUp(panelPt.X, panelPt.Y)
    End Sub

    ''' <summary>
    ''' Picks the last step strictly below the current ratio; at 0.05 or below nothing changes.
    ''' </summary>
    Public Sub ZoomDown(Optional ByVal panelx As Integer = -1, Optional ByVal panely As Integer = -1)
        '最も近い下位拡大率に変更
        mZoomFitted = False
        For i As Integer = zoomlist.Length - 1 To 0 Step -1
            If zoomlist(i) < ZoomRatio() Then
                ZoomRatio(panelx, panely) = zoomlist(i)
                Exit For
            End If
        Next
    End Sub
    Public Sub ZoomDown(ByVal panelPt As Point)
        ZoomDown(panelPt.X, panelPt.Y)
    End Sub

    ''' <summary>
    ''' Sets 1:1 around the given panel point, or around the panel centre when none is given.
    ''' </summary>
    Public Sub Zoom100(Optional ByVal panelx As Integer = -1, Optional ByVal panely As Integer = -1)
        mZoomFitted = False
        ZoomRatio(panelx, panely) = 1
    End Sub

    Public Sub Zoom100(ByVal panelPt As Point)
        Zoom100(panelPt.X, panelPt.Y)
    End Sub

    ''' <summary>
    ''' The fitted state stays true until some other zoom change, so Panel1_SizeChanged refits the
    ''' image when the panel is resized.
    ''' </summary>
    Public Sub ZoomFit()
        ZoomRatio(-1, -1) = ZoomFitRatio
        mZoomFitted = True
    End Sub
    ''' <summary>
    ''' Takes the smaller of the two axis ratios so the whole image fits inside the client area
    ''' minus both margins. Example: a client of 1032 by 800 and an image of 4000 by 3000 give
    ''' 1000/4000 = 0.25 and 768/3000 = 0.256, so 0.25. Without an image it returns 1.
    ''' </summary>
    Public ReadOnly Property ZoomFitRatio() As Double
        Get
            If Tiff Is Nothing Then Return 1
            Dim x_ratio As Double = (Panel1.ClientSize.Width - MGX * 2) / Tiff.Width
            Dim y_ratio As Double = (Panel1.ClientSize.Height - MGY * 2) / Tiff.Height
            If x_ratio < y_ratio Then
                Return x_ratio
            Else
                Return y_ratio
            End If
        End Get
    End Property
    Dim mZoomRatio As Double = 0.5

    ''' <summary>
    ''' Needs an image. The selection covers the full image in image coordinates, and setting
    ''' DragMode to SelectTrimArea also switches the selection frame on.
    ''' </summary>
    Public Sub SelectAll()  'SelectedImgRectに、画像全域を代入
        SelectedImgRect = New Rectangle(0, 0, Tiff.Width, Tiff.Height)
        DragMode = EnumDragMode.SelectTrimArea
        ShowSelectRectangle = True
        Pb2.Invalidate()
    End Sub

    ''' <summary>
    ''' Mode remembered by SetWaitCursor; ResetWaitCursor reapplies it so that mode's cursor comes
    ''' back.
    ''' </summary>
    Dim oldDragMode As EnumDragMode = EnumDragMode.Other

    ''' <summary>
    ''' Only the cursor changes, not the mode. DoEvents lets the wait cursor appear before the
    ''' caller's long work starts, and ResetWaitCursor must follow to restore the mode's cursor.
    ''' </summary>
    Public Sub SetWaitCursor()
        oldDragMode = mDragMode
        pb2.Cursor = Cursors.WaitCursor
        Application.DoEvents()
    End Sub
    Public Sub ResetWaitCursor()
        DragMode = oldDragMode
        Application.DoEvents()
    End Sub

    Public Property DragMode() As EnumDragMode
        Get
            Return mDragMode
        End Get
        Set(ByVal Value As EnumDragMode)
            ' Every assignment sets the mode's cursor, updates the selection-frame flag and
            ' repaints the overlay, even when the value is unchanged.
            mDragMode = Value
            Select Case Value
                Case EnumDragMode.HandScroll
                    Pb2.Cursor = Cursors.Hand
                Case EnumDragMode.SelectTrimArea
                    Pb2.Cursor = Cursors.Default
                Case EnumDragMode.MaskPen, EnumDragMode.BlurPen, EnumDragMode.StarRemovePen
                    ' Pen modes hide the system cursor with a blank icon; Pb2_Paint draws the pen
                    ' circle in its place.
                    Pb2.Cursor = New Cursor(My.Resources.NullIcon.Handle)
                Case Else
                    Pb2.Cursor = Cursors.Default
            End Select
            ShowSelectRectangle = (Me.DragMode = EnumDragMode.SelectTrimArea)
            Pb2.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Selection in image coordinates. Pb2_Paint and GetSelectAreaPart convert it to picture
    ''' coordinates each time, so it stays on the same image area across zoom changes.
    ''' </summary>
    Public SelectedImgRect As New Rectangle(100, 100, 200, 200)
    Dim dragStartRect As New Rectangle(100, 100, 200, 200)
    Dim mouseDownPoint As Point
    ''' <summary>
    ''' Set by a left press that starts a drag and cleared on left release; PictureBox2_MouseMove
    ''' moves the selection or adds dabs only while it is set.
    ''' </summary>
    Dim dragging As Boolean = False
    Dim mDragMode As EnumDragMode
    ''' <summary>
    ''' Side length, in image pixels, of the pen square; PenMask is built for this size.
    ''' </summary>
    Dim mPenSize As Integer = 50
    ''' <summary>
    ''' Cleared when the mouse leaves Pb2 and set when it enters, so the pen circle is not drawn
    ''' after the pointer has left.
    ''' </summary>
    Dim PenCursorDispEnabled As Boolean = True
    ''' <summary>
    ''' Last mouse position in picture coordinates, used by Pb2_Paint to place the pen circle. It
    ''' stays (0, 0) until the first move, which keeps the circle hidden.
    ''' </summary>
    Dim CursorPoint As Point

    ''' <summary>
    ''' Declared WithEvents so the mTiff handlers below can re-raise the image's progress, load,
    ''' save and level events.
    ''' </summary>
    Private WithEvents mTiff As cTiff = Nothing
    Public Property Tiff() As cTiff
        Get
            Return mTiff
        End Get
        Set(ByVal Value As cTiff)
            ' With no previous image oldsize stays 0 by 0, so the first image always triggers the
            ' layout below. A replacement of the same size keeps zoom, scroll and position and is
            ' not repainted here.
            Dim oldsize As Size
            If mTiff IsNot Nothing Then oldsize = mTiff.Size
            mTiff = Value
            ' Assigning Nothing skips the layout; the next paint draws nothing, because Pb1_Paint
            ' exits without an image.
            If mTiff IsNot Nothing AndAlso Not oldsize = mTiff.Size Then
                'リサイズ
                Me.ResizePb1()
                ' Scrolls so the middle of Pb1 sits in the middle of the panel. Example: a client
                ' width of 800 and a Pb1 width of 1032 give -(800 - 1032) \ 2 = 116, so the view
                ' starts 116 pixels into Pb1.
                Panel1.AutoScrollPosition = New Point(-(Panel1.ClientSize.Width - Pb1.Size.Width) \ 2, -(Panel1.ClientSize.Height - Pb1.Size.Height) \ 2)  'Pb1の中央を表示、AutoScrollPositionは常に負の値
                ' When Pb1 is smaller than the client area there is nothing to scroll, so it is
                ' centred by its own position instead.
                If Pb1.Width < Panel1.ClientSize.Width Then Pb1.Left = (Panel1.ClientSize.Width - Pb1.Width) \ 2
                If Pb1.Height < Panel1.ClientSize.Height Then Pb1.Top = (Panel1.ClientSize.Height - Pb1.Height) \ 2
                Pb1.Visible = True
                Pb2.Visible = True
                Pb1.Invalidate()
                Pb2.Invalidate()
            End If
        End Set
    End Property
    Private Sub PanelPicture_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pb2 becomes a child of Pb1 and fills it, so Pb2's mouse and paint coordinates are Pb1's
        ' picture coordinates; every mouse handler relies on this.
        Pb2.Parent = Pb1
        Pb2.Dock = DockStyle.Fill
        Pb1.Location = New Point(0, 0)
        ' An image assigned before Load is shown at the current zoom with its centre at the centre
        ' of the panel.
        If Tiff IsNot Nothing Then
            Dim targetPanelPt As New Point(Panel1.ClientSize.Width \ 2, Panel1.ClientSize.Height \ 2)
            Dim targetTiffPt As New Point(Tiff.Width \ 2, Tiff.Height \ 2)
            ResizePb1()
            Pb1.Location = New Point(0, 0)
            ピクチャー配置(targetPanelPt, targetTiffPt)
        End If
    End Sub

    <Category("独自プロパティ")>
    Public Event PictureLocationChanged(ByVal sender As Object, ByVal pt As Point)
    Private Sub Pb1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pb1.LocationChanged 'Pb1 = PbImage ; PbImage(Pb1)はPanel1にAutoSizePositionの位置を加算した位置に配置される(AutoScrollPositionは負の値)
        ' Raised with Pb1's position relative to Panel1, which is negative on any axis that is
        ' scrolled.
        RaiseEvent PictureLocationChanged(Me, Pb1.Location)
    End Sub

    '**** PANEL1(PANEL1 (DOCKFILL) < PbImage(BORDER3D) < Pb2(DockFILL) )
    Private Sub Pb1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pb1.Paint
        ' Nothing is painted without an image, leaving Pb1 blank.
        If Tiff Is Nothing OrElse mTiff.IsEmpty Then Exit Sub
        Dim bm As Bitmap = Nothing
        Try
            ' Pb1 is roughly the zoomed width plus the margins, so bilinear filtering is used when
            ' the image is shrunk and nearest-neighbour when it is enlarged, which keeps pixels
            ' sharp at high zoom.
            If Pb1.ClientRectangle.Width < Tiff.Width Then
                e.Graphics.InterpolationMode = InterpolationMode.Bilinear
            Else
                e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
            End If
            ' The whole bitmap is drawn scaled into ImageRect, so the image never covers the
            ' margins.
            bm = mTiff.GetBitmap(ShowMask)
            e.Graphics.DrawImage(bm, ImageRect)
            ' After each paint the panel size and the image point at the panel centre are saved.
            ' Panel1_SizeChanged uses them to keep that point centred, and ignores resizes until
            ' the first paint has stored a size.
            lastPanelSize = Panel1.Size
            lastImageCenter = ピクチャー座標から画像座標に変換(パネル座標からピクチャー座標に変換(New Point(Panel1.Width \ 2, Panel1.Height \ 2)))
        Catch ex As Exception
            If bm IsNot Nothing Then mTiff.ClearBitmap()
            If ZoomRatio() > 1 Then
                ZoomDown()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pb1.Location is zero or negative while scrolled, so subtracting it maps a Panel1 point onto
    ''' Pb1. Example: with Pb1 at (-116, -40), panel (400, 300) becomes picture (516, 340).
    ''' </summary>
    Private Function パネル座標からピクチャー座標に変換(ByVal パネル座標 As Point) As Point
        Return New Point(パネル座標.X - Pb1.Location.X, パネル座標.Y - Pb1.Location.Y)
    End Function
    Private Function パネル座標からピクチャー座標に変換(ByVal パネル座標x As Integer, ByVal パネル座標y As Integer) As Point
        Return New Point(パネル座標x - Pb1.Location.X, パネル座標y - Pb1.Location.Y)
    End Function

    ''' <summary>
    ''' Inverse of the panel-to-picture conversion: adds Pb1's position back.
    ''' </summary>
    Private Function ピクチャー座標からパネル座標に変換(ByVal ピクチャー座標 As Point) As Point
        Return New Point(ピクチャー座標.X + Pb1.Location.X, ピクチャー座標.Y + Pb1.Location.Y)
    End Function
    Private Function ピクチャー座標からパネル座標に変換(ByVal ピクチャー座標x As Integer, ByVal ピクチャー座標y As Integer) As Point
        Return New Point(ピクチャー座標x + Pb1.Location.X, ピクチャー座標y + Pb1.Location.Y)
    End Function

    ''' <summary>
    ''' Removes the margin and divides by the zoom, and CInt rounds to the nearest integer, ties to
    ''' even. Example: at zoom 0.25, picture (516, 340) becomes image (2000, 1296). Points in the
    ''' left or top margin give negative image coordinates, and the right or bottom margin gives
    ''' values past the image size.
    ''' </summary>
    Private Function ピクチャー座標から画像座標に変換(ByVal ピクチャー座標 As Point) As Point
        Return New Point(CInt((ピクチャー座標.X - ImageRect.X) / Me.ZoomRatio()), CInt((ピクチャー座標.Y - ImageRect.Y) / Me.ZoomRatio()))
    End Function
    Private Function ピクチャー座標から画像座標に変換(ByVal ピクチャー座標x As Integer, ByVal ピクチャー座標y As Integer) As Point
        Return New Point(CInt((ピクチャー座標x - ImageRect.X) / Me.ZoomRatio()), CInt((ピクチャー座標y - ImageRect.Y) / Me.ZoomRatio()))
    End Function

    ''' <summary>
    ''' Multiplies by the zoom, adds the margin and rounds; at zoom 0.25, image (2000, 1500) becomes
    ''' picture (516, 391).
    ''' </summary>
    Private Function 画像座標からピクチャー座標に変換(ByVal 画像座標 As Point) As Point
        Return New Point(CInt(画像座標.X * Me.ZoomRatio() + MGX), CInt(画像座標.Y * Me.ZoomRatio() + MGY))
    End Function
    Private Function 画像座標からピクチャー座標に変換(ByVal 画像座標x As Integer, ByVal 画像座標y As Integer) As Point
        Return New Point(CInt(画像座標x * Me.ZoomRatio() + MGX), CInt(画像座標y * Me.ZoomRatio() + MGY))
    End Function

    ''' <summary>
    ''' Scales both position and size, but only the position gets the margin, because the size is a
    ''' length.
    ''' </summary>
    Private Function 画像座標からピクチャー座標に変換(ByVal 画像座標範囲 As Rectangle) As Rectangle
        Return New Rectangle(CInt(画像座標範囲.X * Me.ZoomRatio() + MGX), CInt(画像座標範囲.Y * Me.ZoomRatio() + MGY), CInt(画像座標範囲.Width * Me.ZoomRatio()), CInt(画像座標範囲.Height * Me.ZoomRatio()))
    End Function
    Dim mZoomFitted As Boolean = False
    ''' <summary>
    ''' Scrolls so the given image point lands on the given panel point: the scroll offset is the
    ''' point's picture position minus the panel position. Example: at zoom 0.25, image (2000, 1500)
    ''' is picture (516, 391), so for panel (400, 300) the scroll becomes (116, 91). Near the edges
    ''' the scroll range limits how far it can go.
    ''' </summary>
    Private Sub ピクチャー配置(ByVal パネル座標 As Point, ByVal 対応画像座標 As Point)
        Dim targetPicturePt As Point = 画像座標からピクチャー座標に変換(対応画像座標)
        Dim targetx As Integer = targetPicturePt.X - パネル座標.X
        Dim targety As Integer = targetPicturePt.Y - パネル座標.Y
        Dim targetpt As New Point(targetx, targety)
        Panel1.AutoScrollPosition = targetpt
        ' On an axis where Pb1 fits inside the client area, centring takes the place of the scroll
        ' placement.
        If Pb1.Width < Panel1.ClientSize.Width Then Pb1.Left = (Panel1.ClientSize.Width - Pb1.Width) \ 2
        If Pb1.Height < Panel1.ClientSize.Height Then Pb1.Top = (Panel1.ClientSize.Height - Pb1.Height) \ 2
    End Sub

    Public Sub Redraw()
        ' Repaints both layers; RefreshImage below repaints only the image layer and leaves the
        ' overlay as it is.
        Pb1.Invalidate()
        Pb2.Invalidate()
    End Sub
    Public Sub RefreshImage()
        Pb1.Invalidate()
    End Sub

    ''' <summary>
    ''' Above 300 it drops to the hundred below: 450 gives 400, and 400 gives 300 through (400 - 1)
    ''' \ 100 * 100. At or below 300 it takes the largest listed size smaller than the current one,
    ''' so 27 gives 25. At 1 it stops.
    ''' </summary>
    Public Sub PenSizeDown()
        Dim knowns() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 15, 20, 25, 30, 35, 40, 45, 50, 60, 70, 80, 90, 100, 125, 150, 175, 200, 250, 300, 400, 500, 600, 700, 800, 900, 1000}
        If Me.PenSize = 1 Then Exit Sub
        If Me.PenSize > 300 Then
            Me.PenSize = (Me.PenSize - 1) \ 100 * 100
        Else
            For i As Integer = knowns.Length - 1 To 0 Step -1
                If Me.PenSize > knowns(i) Then
                    Me.PenSize = knowns(i)
                    Exit For
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Above 300 it rises to the next hundred, so 450 gives 500. At or below 300 it takes the
    ''' smallest listed size larger than the current one: 27 gives 30 and 300 gives 400. At 1000 it
    ''' stops.
    ''' </summary>
    Public Sub PenSizeUp()
        Dim knowns() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 15, 20, 25, 30, 35, 40, 45, 50, 60, 70, 80, 90, 100, 125, 150, 175, 200, 250, 300, 400, 500, 600, 700, 800, 900, 1000}
        If Me.PenSize = 1000 Then Exit Sub
        If Me.PenSize > 300 Then
            Me.PenSize = (Me.PenSize \ 100 + 1) * 100
        Else
            For i As Integer = 0 To knowns.Length - 1
                If Me.PenSize < knowns(i) Then
                    Me.PenSize = knowns(i)
                    Exit For
                End If
            Next
        End If
    End Sub
    <Category("独自プロパティ")>
    Public Property PenSize() As Integer
        Get

            Return mPenSize
        End Get
        Set(ByVal Value As Integer)
            ' The mask is rebuilt right after the size changes, so PutMask's y * PenSize + x index
            ' fits the array. Pb2 is invalidated only once it exists.
            mPenSize = Value
            If Me.PenStyle = ePenStyle.Solid Then
                makePenMask(Me.PenSize)
            Else
                makeBrushMask(Me.PenSize)
            End If
            If Pb2 IsNot Nothing Then
                Pb2.Invalidate()
            End If
        End Set
    End Property

    <Category("独自プロパティ")>
    Public Property PenStyle() As ePenStyle
        Get
            Return mPenStyle
        End Get
        Set(ByVal Value As ePenStyle)
            ' Changing the style rebuilds the mask at the current size, so the pen switches
            ' between disc and spray at once.
            mPenStyle = Value
            If Me.PenStyle = ePenStyle.Solid Then
                makePenMask(Me.PenSize)
            Else
                makeBrushMask(Me.PenSize)
            End If
            If Pb2 IsNot Nothing Then
                Pb2.Invalidate()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fills a fresh all-zero array with width * width \ 2 dots. Each coordinate is NextGauss
    ''' scaled by width / 6 around the centre and is drawn again until it falls inside 0..width - 1.
    ''' Repeated hits land on the same byte, so fewer cells than draws end up set. Example: width 50
    ''' makes 1250 draws with a spread of 8.3 around 25.
    ''' </summary>
    Public Sub makeBrushMask(ByVal width As Integer)
        Dim ctrx As Integer = width \ 2
        Dim ctry As Integer = width \ 2
        Dim n As Integer = 0
        ReDim PenMask(width * width - 1)
        Dim spraypcs As Integer = width * width \ 2
        Dim rnd As New cNrnd
        For n = 0 To spraypcs - 1
            Dim x As Integer
            Do
                x = CInt(rnd.NextGauss() * width / 6 + width / 2)
            Loop Until (x >= 0 And x < width)
            Dim y As Integer
            Do
                y = CInt(rnd.NextGauss() * width / 6 + width / 2)
            Loop Until (y >= 0 And y < width)
            PenMask(y * width + x) = 255
        Next
    End Sub

    ''' <summary>
    ''' Marks every cell whose squared distance from (width \ 2, width \ 2) is at most (width \ 2)
    ''' squared, and sets every other cell to 0. Example: width 5 gives radius 2 and a 13-cell disc.
    ''' </summary>
    Public Sub makePenMask(ByVal width As Integer)
        ReDim PenMask(width * width - 1)
        Dim ctrx As Integer = width \ 2
        Dim ctry As Integer = width \ 2
        Dim n As Integer = 0
        For y As Integer = 0 To width - 1
            For x As Integer = 0 To width - 1
                If (x - ctrx) * (x - ctrx) + (y - ctry) * (y - ctry) <= ctrx * ctrx Then
                    PenMask(n) = 255
                Else
                    PenMask(n) = 0
                End If
                n += 1
            Next
        Next
    End Sub

    ''' <summary>
    ''' Shared by every instance and handed to cEdge by RepairBrush.
    ''' </summary>
    Public Shared RepairMode As eRepairMode     '0:前後の重みを距離と反比例 1:前後の重みを距離に関わらず一定 　2:短い方から延長
    ''' <summary>
    ''' Union, in image coordinates, of the squares touched during one star-removal stroke; emptied
    ''' on mouse down and repaired on mouse up.
    ''' </summary>
    Private mPenDrawnRect As New Rectangle

    ''' <summary>
    ''' Works on an image-coordinate rectangle clamped to the image. Pixels whose mask has bit 128
    ''' are marked as Edge in a cropped copy and lose that bit in the image. cEdge then repairs the
    ''' copy and its pixels are written back over the rectangle, which is pushed to the undo stack
    ''' first and refreshed last.
    ''' </summary>
    Public Sub RepairBrush(ByVal targetPicRect As Rectangle)
        Dim t1 As Long = Date.Now.Ticks
        Dim sx As Integer = targetPicRect.X
        Dim sy As Integer = targetPicRect.Y
        Dim ex As Integer = targetPicRect.X + targetPicRect.Width - 1
        Dim ey As Integer = targetPicRect.Y + targetPicRect.Height - 1
        If sx < 0 Then sx = 0
        If sy < 0 Then sy = 0
        If ex >= Tiff.Width Then ex = Tiff.Width - 1
        If ey >= Tiff.Height Then ey = Tiff.Height - 1
        Dim targetRect As New Rectangle(sx, sy, ex - sx + 1, ey - sy + 1)
        PushUndoRect(targetRect)
        ' The crop is taken right after the undo push, so the snapshot and the crop start from the
        ' same unchanged pixels.
        Dim tiftrim As cTiff = Tiff.Crop(targetRect, True)   '更新不要
        For x As Integer = sx To ex
            For y As Integer = sy To ey
                ' Bit 128 is the value that StarRemovePen dabs OR into the mask, so only pixels
                ' marked by the star pen are repaired.
                If (Tiff.GetMask(x, y) And 128) <> 0 Then
                    tiftrim.SetMask(x - sx, y - sy, eMask.Edge)
                    Tiff.SetMaskAnd(x, y, 7)    'broad bitを0にする
                End If
            Next
        Next
        Dim e As New cEdge With {.RepairMode = RepairMode}
        e.InitFromTiff(tiftrim)
        e.RepairBrush(New Rectangle(0, 0, tiftrim.Width, tiftrim.Height))
        ' A one-sample image gets the repaired value in all three arguments; otherwise the
        ' parameterless G and B reads follow the R read of each pixel.
        If Tiff.SamplesPerPixel = 1 Then    'copy from temp to Tiffrim
            For px As Integer = 0 To tiftrim.Width - 1
                For py As Integer = 0 To tiftrim.Height - 1
                    Dim v As Single = tiftrim.GetPixelFR(px, py)
                    Tiff.SetPixel(px + targetRect.X, py + targetRect.Y, v, v, v)
                Next
            Next
        Else
            For px As Integer = 0 To tiftrim.Width - 1
                For py As Integer = 0 To tiftrim.Height - 1
                    Dim r As Single = tiftrim.GetPixelFR(px, py)
                    Dim g As Single = tiftrim.GetPixelFG
                    Dim b As Single = tiftrim.GetPixelFB
                    Tiff.SetPixel(px + targetRect.X, py + targetRect.Y, r, g, b)
                Next
            Next
        End If
        ' Only the repaired rectangle of the display bitmap is rebuilt.
        Tiff.RefreshBitmap(True, targetRect, False, False)
        Redraw()
    End Sub

    ''' <summary>
    ''' Grows the stored rectangle to cover r, using inclusive right and bottom edges; an empty
    ''' store simply takes r. Example: (10, 10, 5, 5) followed by (12, 20, 5, 5) gives (10, 10, 7,
    ''' 15).
    ''' </summary>
    Private Sub UpdatePenDrawnRect(ByVal r As Rectangle)
        If mPenDrawnRect.IsEmpty Then
            mPenDrawnRect = New Rectangle(r.X, r.Y, r.Width, r.Height)
            Exit Sub
        End If
        Dim sx As Integer = mPenDrawnRect.X
        Dim sy As Integer = mPenDrawnRect.Y
        Dim ex As Integer = sx + mPenDrawnRect.Width - 1
        Dim ey As Integer = sy + mPenDrawnRect.Height - 1
        If r.X < sx Then sx = r.X
        If r.Y < sy Then sy = r.Y
        If r.X + r.Width - 1 > ex Then ex = r.X + r.Width - 1
        If r.Y + r.Height - 1 > ey Then ey = r.Y + r.Height - 1
        mPenDrawnRect = New Rectangle(sx, sy, ex - sx + 1, ey - sy + 1)
    End Sub
    ''' <summary>
    ''' One dab at a Pb2 point. The PenSize square centred on the matching image point is pushed to
    ''' the undo stack, joining the stroke's step. Each masked cell inside the image then either ORs
    ''' MaskVal into the mask and paints the display bitmap, or clears the mask and copies the image
    ''' pixel back. The bitmap is edited in place, not rebuilt, so Redraw is enough.
    ''' </summary>
    Public Sub PutMask(ByVal mousex As Integer, ByVal mousey As Integer, ByVal drawcolor As Color, Optional ByVal MaskVal As Integer = 3)

        Dim t As cTiff
        Dim myMaskMode As eMaskMode
        Dim d As Bitmap
        t = mTiff
        d = mTiff.GetBitmap(True)

        If t Is Nothing OrElse t.IsEmpty OrElse PenSize = 0 Then Exit Sub
        myMaskMode = MaskMode
        ' Alt inverts the pen for this dab only; MaskMode itself is left unchanged.
        If My.Computer.Keyboard.AltKeyDown Then
            If myMaskMode = eMaskMode.Mask Then
                myMaskMode = eMaskMode.UnMask
            Else
                myMaskMode = eMaskMode.Mask
            End If
        End If
        Dim p As Point = ピクチャー座標から画像座標に変換(mousex, mousey)
        Dim ptx As Integer = p.X
        Dim pty As Integer = p.Y
        PushUndoRect(New Rectangle(ptx - PenSize \ 2, pty - PenSize \ 2, PenSize, PenSize))
        ' The union is 2 pixels wider on each side than the dab, so RepairBrush covers a little
        ' more than the marked cells.
        UpdatePenDrawnRect(New Rectangle(ptx - PenSize \ 2 - 2, pty - PenSize \ 2 - 2, PenSize + 4, PenSize + 4))
        For y As Integer = 0 To PenSize - 1
            Dim tiffy As Integer = pty - PenSize \ 2 + y
            ' Rows and columns outside the image are skipped, so a dab at the edge paints only the
            ' part that lies on the image.
            If tiffy < 0 Or tiffy >= t.Height Then Continue For
            For x As Integer = 0 To PenSize - 1
                Dim tiffx As Integer = ptx - PenSize \ 2 + x
                If tiffx < 0 Or tiffx >= t.Width Then Continue For
                Dim idx As Integer = y * PenSize + x
                If PenMask(idx) = 0 Then Continue For
                If myMaskMode = eMaskMode.Mask Or DragMode = EnumDragMode.StarRemovePen Then
                    t.SetMaskOr(tiffx, tiffy, MaskVal) 'マスクor設定
                    ' Transparent means no colour was given. The pixel then shows magenta, or with
                    ' ProtectMaskMode red and green move halfway to 255 while blue is kept, so
                    ' (100, 50, 20) becomes (177, 152, 20).
                    If drawcolor = Color.Transparent Then
                        Dim col As Color = t.GetPixel(tiffx, tiffy)
                        If ProtectMaskMode Then
                            d.SetPixel(tiffx, tiffy, Color.FromArgb(col.A, col.R + (255 - col.R) \ 2, col.G + (255 - col.G) \ 2, col.B))
                        Else
                            d.SetPixel(tiffx, tiffy, Color.FromArgb(col.A, 255, col.G, 255))
                        End If
                    Else
                        d.SetPixel(tiffx, tiffy, drawcolor)
                    End If
                Else    'eMaskMode.UnMask
                    t.SetMask(tiffx, tiffy, eMask.Normal)
                    d.SetPixel(tiffx, tiffy, t.GetPixel(tiffx, tiffy))
                End If
            Next
        Next
        ' The spray pattern is redrawn after each dab, so consecutive dabs do not repeat it.
        If Me.PenStyle = ePenStyle.Spray Then
            makeBrushMask(Me.PenSize)
        End If
        Redraw()
        ' Star-removal strokes are repaired on mouse up and do not raise MaskEdited.
        If Me.DragMode <> EnumDragMode.StarRemovePen Then ReserveMaskEditedEvent = True
    End Sub
    ''' <summary>
    ''' Blurs a disc of radius PenSize \ 2 around the image point under the cursor, using
    ''' My.Settings.BlurRadius, after pushing the PenSize square for undo. The wait cursor shows
    ''' during the filter, the blank pen cursor is set afterwards, and Blured is raised.
    ''' </summary>
    Public Sub PutBlur(ByVal mousex As Integer, ByVal mousey As Integer, ByVal drawcolor As Color)

        Dim t As cTiff = mTiff
        If t Is Nothing OrElse t.IsEmpty OrElse PenSize = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim p As Point = ピクチャー座標から画像座標に変換(mousex, mousey)
        Dim ptx As Integer = p.X
        Dim pty As Integer = p.Y
        Dim targetRect As New Rectangle(ptx - PenSize \ 2, pty - PenSize \ 2, PenSize, PenSize)
        PushUndoRect(targetRect)
        Dim g As New GaussBlurClass(Me.Tiff)
        g.CircleGaussFilter(My.Settings.BlurRadius, ptx, pty, PenSize \ 2, LevelEnabled, True)
        Redraw()
        Me.Cursor = New Cursor(My.Resources.NullIcon.Handle)
        Pb2.Invalidate()
        RaiseEvent Blured(Me)
    End Sub
    ''' <summary>
    ''' Looks for a peak within PenSize \ 2 of the image point under the cursor and marks it with a
    ''' red cross of arm 20 on the display bitmap. No undo entry is pushed; Blured is raised
    ''' afterwards.
    ''' </summary>
    Public Sub ReduceHalo(ByVal mousex As Integer, ByVal mousey As Integer)
        Dim t As cTiff = mTiff
        If t Is Nothing OrElse t.IsEmpty OrElse PenSize = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim p As Point = ピクチャー座標から画像座標に変換(New Point(mousex, mousey))
        Dim ptx As Integer = p.X
        Dim pty As Integer = p.Y
        Dim r As New cReduceHalo(t)
        Dim peakpos As Point = r.AnalizePeakPos(ptx, pty, PenSize \ 2)
        DrawCross(t, peakpos.X, peakpos.Y, 20, Color.Red)
        Redraw()
        Me.Cursor = New Cursor(My.Resources.NullIcon.Handle)
        Pb2.Invalidate()
        RaiseEvent Blured(Me)
    End Sub

    ''' <summary>
    ''' Draws straight onto the bitmap from GetBitmap(True); each arm is clipped against the image
    ''' bounds along its own axis.
    ''' </summary>
    Public Sub DrawCross(ByVal t As cTiff, ByVal x As Integer, ByVal y As Integer, ByVal l As Integer, ByVal c As Color)
        Dim bm As Bitmap = t.GetBitmap(True)
        For yy As Integer = y - l To y + l
            If 0 <= yy And yy < t.Height Then bm.SetPixel(x, yy, c)
        Next
        For xx As Integer = x - l To x + l
            If 0 <= xx And xx < t.Width Then bm.SetPixel(xx, y, c)
        Next
    End Sub

    Public ExternalEditting As Boolean = False
    Public LastWriteTime As Date = Date.MinValue
    Public ProtectMaskMode As Boolean = False 'マスク描画時に元画像の白領域を保存する
    ''' <summary>
    ''' When true, both wheel handlers return at once: there is no zoom and no MouseWheel event.
    ''' </summary>
    Public IgnoreMouseWheel As Boolean = False

    ''' <summary>
    ''' Side of the square averaged by setPixelInfo: 1 reads a single pixel and 3 reads a 3 by 3
    ''' block centred on it.
    ''' </summary>
    Public SampleSqureSize As Integer = 1

    <Category("独自プロパティ")>
    Public Event MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    ''' <summary>
    ''' Only the left button starts anything. The press point is stored in picture and image
    ''' coordinates, the selection part under it is found, and the mode decides whether a drag
    ''' begins and whether a first dab is applied at once. MouseDown is raised for every button.
    ''' </summary>
    Private Sub PictureBox2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pb2.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            mouseDownPoint = New Point(e.X, e.Y)
            mouseDownTiffPos = ピクチャー座標から画像座標に変換(e.X, e.Y)
            Me.SelectAreaDragPart = GetSelectAreaPart(e.X, e.Y)
            ' A pen click starts a new undo step; the dabs of its stroke join it.
            If DragMode = EnumDragMode.MaskPen OrElse DragMode = EnumDragMode.BlurPen OrElse DragMode = EnumDragMode.StarRemovePen Then PushUndo()
            If DragMode = EnumDragMode.SelectTrimArea Then
                ' A selection drag starts only on a frame part; a press in the middle of the frame
                ' or outside it does nothing.
                If SelectAreaDragPart <> eSelectAreaDragPart.None Then dragging = True
            ElseIf DragMode = EnumDragMode.MaskPen Then
                dragging = True
                PutMask(e.X, e.Y, Color.Transparent)
                ReserveMaskEditedEvent = True
            ElseIf DragMode = EnumDragMode.BlurPen Then
                PutBlur(e.X, e.Y, Color.Transparent)
            ElseIf DragMode = EnumDragMode.StarRemovePen Then
                dragging = True
                ' Nothing gives an empty Rectangle, so the stroke's first dab sets the union
                ' outright.
                mPenDrawnRect = Nothing
                ' Star-removal dabs use MaskVal 128 and green marks; RepairBrush later looks for
                ' exactly that bit.
                PutMask(e.X, e.Y, Color.LimeGreen, 128)
            Else
                dragging = True
            End If
        End If
        RaiseEvent MouseDown(sender, e)
    End Sub
    Private Sub Pb2_MouseEnter(sender As Object, e As EventArgs) Handles Pb2.MouseEnter
        ' Drawing of the pen circle resumes when the pointer comes back over Pb2.
        PenCursorDispEnabled = True
    End Sub

    <Category("独自プロパティ")>
    Public Event MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
    Private Sub Pb2_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Pb2.MouseLeave
        ' The cursor is reset and the overlay repainted, so the pen circle disappears when the
        ' pointer leaves.
        PenCursorDispEnabled = False
        Me.Cursor = Cursors.Default
        Pb2.Invalidate()
        RaiseEvent MouseLeave(sender, e)
    End Sub

    <Category("独自プロパティ")>
    Public Event MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Dim lastPanelSize As Size
    Dim lastImageCenter As Point
    Private Sub PictureBox2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pb2.MouseMove
        ' A move with dragging set but no button held is passed to the mouse-up handler, which
        ' raises any reserved MaskEdited and MouseUp, and the move itself is not processed.
        If dragging And e.Button = Windows.Forms.MouseButtons.None Then
            PictureBox2_MouseUp(sender, e)
            Exit Sub
        End If
        ' In selection mode the cursor follows the frame part under the pointer, even without a
        ' drag.
        If DragMode = EnumDragMode.SelectTrimArea And Not SelectedImgRect.IsEmpty Then
            Dim partCursor As eSelectAreaDragPart = GetSelectAreaPart(e.X, e.Y)
            SetSelectAreaCursor(partCursor)
        End If
        Dim tifpos As Point = ピクチャー座標から画像座標に変換(e.X, e.Y)
        ' While dragging, the selection edges follow the mouse and the mask pens add one dab per
        ' move event, so fast moves leave gaps. Hand scrolling places the image so the point that
        ' was pressed stays under the pointer.
        If dragging Then
            If DragMode = EnumDragMode.SelectTrimArea Then
                Dim deltaX As Integer = tifpos.X - mouseDownTiffPos.X
                Dim deltaY As Integer = tifpos.Y - mouseDownTiffPos.Y
                ' The press point moves with each event, so each delta is counted once and the
                ' edges move step by step.
                mouseDownTiffPos = tifpos
                Dim x1 As Integer = SelectedImgRect.X
                Dim y1 As Integer = SelectedImgRect.Y
                Dim x2 As Integer = x1 + SelectedImgRect.Width - 1
                Dim y2 As Integer = y1 + SelectedImgRect.Height - 1
                ' The smallest selection, 16 screen pixels, expressed in image pixels and rounded:
                ' zoom 0.5 gives 32 and zoom 3 gives 5.
                Dim minsize As Integer = 16 / ZoomRatio(-1, -1)
                Select Case SelectAreaDragPart
                    Case eSelectAreaDragPart.LeftTop
                        x1 += deltaX : y1 += deltaY
                        ' Clamping keeps x2 - x1 at least minsize, so the inclusive width never
                        ' drops below minsize + 1; the edge being dragged is the one pushed back.
                        If x1 > x2 - minsize Then x1 = x2 - minsize
                        If y1 > y2 - minsize Then y1 = y2 - minsize
                    Case eSelectAreaDragPart.RightTop
                        x2 += deltaX : y1 += deltaY
                        If x1 > x2 - minsize Then x2 = x1 + minsize
                        If y1 > y2 - minsize Then y1 = y2 - minsize
                    Case eSelectAreaDragPart.LeftBottom
                        x1 += deltaX : y2 += deltaY
                        If x1 > x2 - minsize Then x1 = x2 - minsize
                        If y1 > y2 - minsize Then y2 = y1 + minsize
                    Case eSelectAreaDragPart.RightBottom
                        x2 += deltaX : y2 += deltaY
                        If x1 > x2 - minsize Then x2 = x1 + minsize
                        If y1 > y2 - minsize Then y2 = y1 + minsize
                    Case eSelectAreaDragPart.Top
                        y1 += deltaY
                        If y1 > y2 - minsize Then y1 = y2 - minsize
                    Case eSelectAreaDragPart.Bottom
                        y2 += deltaY
                        If y1 > y2 - minsize Then y2 = y1 + minsize
                    Case eSelectAreaDragPart.Left
                        x1 += deltaX
                        If x1 > x2 - minsize Then x1 = x2 - minsize
                    Case eSelectAreaDragPart.Right
                        x2 += deltaX
                        If x1 > x2 - minsize Then x2 = x1 + minsize
                End Select
                ' Rebuilt from inclusive corners, so width and height are x2 - x1 + 1 and y2 - y1
                ' + 1.
                SelectedImgRect = New Rectangle(x1, y1, x2 - x1 + 1, y2 - y1 + 1)
            ElseIf DragMode = EnumDragMode.MaskPen Then
                PutMask(e.X, e.Y, Color.Transparent)
            ElseIf DragMode = EnumDragMode.StarRemovePen Then
                PutMask(e.X, e.Y, Color.LimeGreen, 128)
            ElseIf DragMode = EnumDragMode.HandScroll Then
                ピクチャー配置(ピクチャー座標からパネル座標に変換(e.X, e.Y), mouseDownTiffPos)
            End If
        End If
        CursorPoint = New Point(e.X, e.Y)
        setPixelInfo(e.X, e.Y)
        ' The overlay is repainted and MouseMove raised in every mode except HandScroll and Other;
        ' pixel info above is updated in all modes.
        If DragMode <> EnumDragMode.Other And DragMode <> EnumDragMode.HandScroll Then
            Pb2.Invalidate()
            RaiseEvent MouseMove(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' When a left drag ends, HandScroll places the image once more, and StarRemovePen runs
    ''' RepairBrush over the union of the stroke's dabs if any was recorded. MaskEdited and MouseUp
    ''' are raised for any button.
    ''' </summary>
    Private Sub PictureBox2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pb2.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then
            If dragging Then
                If DragMode = EnumDragMode.HandScroll Then
                    ピクチャー配置(ピクチャー座標からパネル座標に変換(e.X, e.Y), mouseDownTiffPos)
                ElseIf DragMode = EnumDragMode.StarRemovePen Then
                    If Not mPenDrawnRect.IsEmpty Then RepairBrush(mPenDrawnRect)
                End If
            End If
            dragging = False
        End If
        ' The flag is cleared before the event is raised, so each stroke is reported once.
        If ReserveMaskEditedEvent Then
            ReserveMaskEditedEvent = False
            RaiseEvent MaskEdited(Me)
        End If
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub Pb2_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Pb2.MouseWheel
        If IgnoreMouseWheel Then Exit Sub
        If e.Delta > 0 Then
            ' Wheel points come in Pb2 coordinates, which equal Pb1's, so they are turned into
            ' panel points to anchor the zoom under the pointer.
            ZoomUp(ピクチャー座標からパネル座標に変換(New Point(e.X, e.Y)))
        Else
            ZoomDown(ピクチャー座標からパネル座標に変換(New Point(e.X, e.Y)))
        End If
        CType(e, HandledMouseEventArgs).Handled = True            'リレーしない
    End Sub

    '+++ Pb2 PenCursor は描画時と変倍、Pb1移動時にしか描画されないため、オーバレイになることはない(ボーダーの分のみ)

    '+++ 再描画時  最初 Pb1再描画(Pb2未再描画)、 その後 Pb2再描画

    '+++ パネル座標には、AutoScrollPositionにより正負の値がPanel1に代入されるが、問題なし
    ' pnImageのサイズは長辺が1000程度なので通常の画像はスクロール位置の記憶がので、負の値を扱う必要はない


    Private Sub Pb2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Pb2.Paint
        ' Draws the selection frame and the pen circle in picture coordinates over the image
        ' layer, and nothing at all without an image.
        If Tiff Is Nothing OrElse Tiff.IsEmpty Then Exit Sub
        Dim p As Pen
        If ShowSelectRectangle And Not SelectedImgRect.IsEmpty Then
            p = New Pen(Color.YellowGreen, 0.5)
            p.DashStyle = DashStyle.Dot
            Dim rpics As Rectangle = 画像座標からピクチャー座標に変換(SelectedImgRect)
            ' Five points close the outline; the right and bottom sides use Width - 1 and Height -
            ' 1, so the line sits on the last pixel inside the rectangle.
            Dim pts() As Point = {New Point(rpics.X, rpics.Y), New Point(rpics.X + rpics.Width - 1, rpics.Y), New Point(rpics.X + rpics.Width - 1, rpics.Y + rpics.Height - 1), New Point(rpics.X, rpics.Y + rpics.Height - 1), New Point(rpics.X, rpics.Y)}
            e.Graphics.DrawLines(p, pts)
            ' These sizes match margin and cornerlen in GetSelectAreaPart, so the corner brackets
            ' show where a corner drag starts.
            Dim cornmargin As Integer = 3
            Dim cornlen As Integer = 10
            Dim pts1() As Point = {New Point(rpics.X + cornlen, rpics.Y), New Point(rpics.X + cornlen, rpics.Y + cornmargin), New Point(rpics.X + cornmargin, rpics.Y + cornmargin), New Point(rpics.X + cornmargin, rpics.Y + cornlen), New Point(rpics.X, rpics.Y + cornlen)}
            e.Graphics.DrawLines(p, pts1)
            Dim pts2() As Point = {New Point(rpics.X + cornlen, rpics.Y + rpics.Height - 1), New Point(rpics.X + cornlen, rpics.Y + rpics.Height - 1 - cornmargin), New Point(rpics.X + cornmargin, rpics.Y + rpics.Height - 1 - cornmargin), New Point(rpics.X + cornmargin, rpics.Y + rpics.Height - 1 - cornlen), New Point(rpics.X, rpics.Y + rpics.Height - 1 - cornlen)}
            e.Graphics.DrawLines(p, pts2)
            Dim pts3() As Point = {New Point(rpics.X + rpics.Width - 1 - cornlen, rpics.Y), New Point(rpics.X + rpics.Width - 1 - cornlen, rpics.Y + cornmargin), New Point(rpics.X + rpics.Width - 1 - cornmargin, rpics.Y + cornmargin), New Point(rpics.X + rpics.Width - 1 - cornmargin, rpics.Y + cornlen), New Point(rpics.X + rpics.Width - 1, rpics.Y + cornlen)}
            e.Graphics.DrawLines(p, pts3)
            Dim pts4() As Point = {New Point(rpics.X + rpics.Width - 1 - cornlen, rpics.Y + rpics.Height - 1), New Point(rpics.X + rpics.Width - 1 - cornlen, rpics.Y + rpics.Height - 1 - cornmargin), New Point(rpics.X + rpics.Width - 1 - cornmargin, rpics.Y + rpics.Height - 1 - cornmargin), New Point(rpics.X + rpics.Width - 1 - cornmargin, rpics.Y + rpics.Height - 1 - cornlen), New Point(rpics.X + rpics.Width - 1, rpics.Y + rpics.Height - 1 - cornlen)}
            e.Graphics.DrawLines(p, pts4)
            p.Dispose()
        End If
        ' The circle is the pen square mapped to image coordinates and back, so it snaps to whole
        ' image pixels and scales with the zoom: a 50-pixel pen at zoom 0.5 draws a 25-pixel
        ' circle.
        If (DragMode = EnumDragMode.MaskPen Or DragMode = EnumDragMode.BlurPen Or DragMode = EnumDragMode.StarRemovePen) And PenCursorDispEnabled And Not CursorPoint.IsEmpty Then
            p = New Pen(Color.Yellow)
            Dim rct As Point = ピクチャー座標から画像座標に変換(CursorPoint)
            Dim rtif As New Rectangle(rct.X - PenSize \ 2, rct.Y - PenSize \ 2, PenSize, PenSize)
            e.Graphics.DrawEllipse(p, 画像座標からピクチャー座標に変換(rtif))
            p.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Builds the status text for a Pb2 point: image coordinates, then the average of a
    ''' SampleSqureSize square clipped to the image, and a weighted luminance. Outside ImageRect the
    ''' text is empty.
    ''' </summary>
    Private Sub setPixelInfo(ByVal mousex As Integer, ByVal mousey As Integer)

        Dim b As PictureBox = Pb1
        Dim t As cTiff = Tiff
        If t Is Nothing OrElse t.IsEmpty Then
            PixelInfo = ""
            Exit Sub
        End If
        Dim tifp As Point = ピクチャー座標から画像座標に変換(mousex, mousey)
        ' The test is half-open on ImageRect, like InsideRectangle, so the right and bottom
        ' margins count as outside.
        If ImageRect.X <= mousex And mousex < ImageRect.X + ImageRect.Width And
            ImageRect.Y <= mousey And mousey < ImageRect.Y + ImageRect.Height Then
            Dim pixdat As String = "(X:" & tifp.X.ToString & ", Y:" & tifp.Y.ToString & ")"
            Dim rsum As Integer = 0
            Dim gsum As Integer = 0
            Dim bsum As Integer = 0
            Dim c As Integer = 0
            Dim xfrom As Integer = tifp.X - SampleSqureSize \ 2
            Dim yfrom As Integer = tifp.Y - SampleSqureSize \ 2
            Dim xend As Integer = xfrom + SampleSqureSize - 1
            Dim yend As Integer = yfrom + SampleSqureSize - 1
            For yy As Integer = yfrom To yend
                ' Only samples inside the image count, and c holds how many, so averages near the
                ' edge use fewer pixels.
                If 0 <= yy And yy < t.ImageLength Then
                    For xx As Integer = xfrom To xend
                        If 0 <= xx And xx < t.ImageWidth Then
                            rsum += t.GetPixelR(xx, yy)
                            gsum += t.GetPixelG
                            bsum += t.GetPixelB
                            c += 1
                        End If
                    Next
                End If
            Next
            ' When no sample falls inside the image, only the coordinates are shown.
            If c > 0 Then
                Dim r As Integer = rsum \ c
                Dim g As Integer = gsum \ c
                Dim bl As Integer = bsum \ c
                ' The weighted sum is rounded to Integer on assignment.
                Dim l As Integer = 0.299 * r + 0.587 * g + 0.114 * bl
                ' Values are shown divided by 256 with integer division; with 8 bits per sample
                ' only the divided value appears, otherwise both. Example: an average R of 51200
                ' shows as R:200, or as R:51200(200).
                If t.BitsPerSample = 8 Then
                    PixelInfo = pixdat & "  R:" & r \ 256 & "  G:" & g \ 256 & "  B:" & bl \ 256 & "  L:" & l \ 256
                Else
                    PixelInfo = pixdat & "  R:" & r & "(" & r \ 256 & ")" & "  G:" & g & "(" & g \ 256 & ")" & "  B:" & bl & "(" & bl \ 256 & ")" & "  L:" & l & "(" & l \ 256 & ")"
                End If
            Else
                PixelInfo = pixdat
            End If
        Else
            PixelInfo = ""
        End If
    End Sub

    ''' <summary>
    ''' Half-open test: the left and top edges are inside, while x = X + Width and y = Y + Height
    ''' are outside.
    ''' </summary>
    Private Function InsideRectangle(ByVal r As Rectangle, ByVal x As Integer, ByVal y As Integer) As Boolean
        Return r.X <= x And x < r.X + r.Width And r.Y <= y And y < r.Y + r.Height
    End Function
    ''' <summary>
    ''' Part of the selection frame under the last left press; it decides which edges a drag moves.
    ''' </summary>
    Dim SelectAreaDragPart As eSelectAreaDragPart
    Private Enum eSelectAreaDragPart
        None
        LeftTop
        RightTop
        LeftBottom
        RightBottom
        Left
        Right
        Top
        Bottom
    End Enum
    ''' <summary>
    ''' Image point under the press. A selection drag advances it on each move, while hand scrolling
    ''' keeps it as the anchor.
    ''' </summary>
    Dim mouseDownTiffPos As Point
    '矩形の縁(箇所と必要なカーソル形状を返す) 
    Private Function GetSelectAreaPart(ByVal mouseX As Integer, ByVal mouseY As Integer) As eSelectAreaDragPart
        Dim margin As Integer = 3
        Dim cornerlen As Integer = 10
        Dim r As Rectangle = 画像座標からピクチャー座標に変換(SelectedImgRect)
        If InsideRectangle(New Rectangle(r.X - margin, r.Y - margin, margin + cornerlen, margin + cornerlen), mouseX, mouseY) Then
            Return eSelectAreaDragPart.LeftTop
        ElseIf InsideRectangle(New Rectangle(r.X + r.Width - 1 - cornerlen, r.Y - margin, margin + cornerlen, margin + cornerlen), mouseX, mouseY) Then
            Return eSelectAreaDragPart.RightTop
        ElseIf InsideRectangle(New Rectangle(r.X - margin, r.Y + r.Height - 1 - cornerlen, margin + cornerlen, margin + cornerlen), mouseX, mouseY) Then
            Return eSelectAreaDragPart.LeftBottom
        ElseIf InsideRectangle(New Rectangle(r.X + r.Width - 1 - cornerlen, r.Y + r.Height - 1 - cornerlen, margin + cornerlen, margin + cornerlen), mouseX, mouseY) Then
            Return eSelectAreaDragPart.RightBottom
        ElseIf InsideRectangle(New Rectangle(r.X + cornerlen, r.Y - margin, r.Width - cornerlen * 2, margin * 2), mouseX, mouseY) Then
            Return eSelectAreaDragPart.Top
        ElseIf InsideRectangle(New Rectangle(r.X + cornerlen, r.Y + r.Height - 1 - margin, r.Width - cornerlen * 2, margin * 2), mouseX, mouseY) Then
            Return eSelectAreaDragPart.Bottom
        ElseIf InsideRectangle(New Rectangle(r.X - margin, r.Y + cornerlen, margin * 2, r.Height - cornerlen * 2), mouseX, mouseY) Then
            Return eSelectAreaDragPart.Left
        ElseIf InsideRectangle(New Rectangle(r.X + r.Width - 1 - margin, r.Y + cornerlen, margin * 2, r.Height - cornerlen * 2), mouseX, mouseY) Then
            Return eSelectAreaDragPart.Right
        Else
            Return eSelectAreaDragPart.None
        End If
    End Function

    ''' <summary>
    ''' Sets the control's cursor to the resize arrow that matches the part; None restores the
    ''' default arrow.
    ''' </summary>
    Private Sub SetSelectAreaCursor(ByVal p As eSelectAreaDragPart)
        Select Case p
            Case eSelectAreaDragPart.LeftTop, eSelectAreaDragPart.RightBottom
                Me.Cursor = Cursors.SizeNWSE
            Case eSelectAreaDragPart.RightTop, eSelectAreaDragPart.LeftBottom
                Me.Cursor = Cursors.SizeNESW
            Case eSelectAreaDragPart.Left, eSelectAreaDragPart.Right
                Me.Cursor = Cursors.SizeWE
            Case eSelectAreaDragPart.Top, eSelectAreaDragPart.Bottom
                Me.Cursor = Cursors.SizeNS
            Case eSelectAreaDragPart.None
                Me.Cursor = Cursors.Default
        End Select
    End Sub

    Private Sub Panel1_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Panel1.MouseUp
        ' A release on the empty panel area outside Pb1 is still reported as MouseUp.
        RaiseEvent MouseUp(sender, e)
    End Sub

    Private Sub Panel1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.SizeChanged
        ' Before the first paint lastPanelSize is empty and resizes are ignored. A fitted view is
        ' refitted; otherwise the image point last seen at the panel centre is put back at the new
        ' centre.
        If ImageRect.IsEmpty Then Exit Sub
        If lastPanelSize.IsEmpty Then Exit Sub
        If mZoomFitted Then
            Me.ZoomFit()
        Else
            ピクチャー配置(New Point(Panel1.Width \ 2, Panel1.Height \ 2), lastImageCenter)
        End If
    End Sub

    ''' <summary>
    ''' One undo entry: a sequence boundary with zero width, a region snapshot, or a whole-image
    ''' clone in tiff. A snapshot holds pixel samples interleaved per pixel, row by row, and one
    ''' mask value per pixel. Each entry also holds the level settings in force when it was made,
    ''' which PopUndo restores and Level hands out.
    ''' </summary>
    Private Class cUndo
        Public Rect As Rectangle
        Public img As Single()
        Public alpha As UInt16()
        Public IsEndOfSequence As Boolean = False
        Public InitialBaseLevelStart As Double() = New Double(2) {}
        Public InitialBaseLevelRatio As Double() = New Double(2) {}
        Public LevelMin As Double() = New Double(3) {}
        Public LevelMax As Double() = New Double(3) {}
        Public tiff As cTiff = Nothing

        ''' <summary>
        ''' Negative sizes become 0, and width 0 marks the entry as a boundary. Arrays are sized for
        ''' the rectangle, so a 50 by 50 region of a three-sample image gets 7500 samples and 2500
        ''' mask values. Without a reference image nothing is copied and the pixel arrays stay
        ''' unallocated.
        ''' </summary>
        Public Sub New(ByVal r As Rectangle, ByVal refTiff As cTiff)
            If r.Width < 0 Then r.Width = 0
            If r.Height < 0 Then r.Height = 0
            If refTiff IsNot Nothing Then
                ReDim img(r.Width * r.Height * refTiff.SamplesPerPixel - 1)
                ReDim alpha(r.Width * r.Height - 1)
                Rect = New Rectangle(r.X, r.Y, r.Width, r.Height)
                IsEndOfSequence = r.Width = 0
                For i As Integer = 0 To 2
                    Me.InitialBaseLevelStart(i) = refTiff.InitialBaseLevelStart(i)
                    Me.InitialBaseLevelRatio(i) = refTiff.InitialBaseLevelRatio(i)
                Next
                For i As Integer = 0 To 3
                    Me.LevelMin(i) = refTiff.LevelMin(i)
                    Me.LevelMax(i) = refTiff.LevelMax(i)
                Next
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Limit on the number of step boundaries kept, and on the entries present before a region is
    ''' added.
    ''' </summary>
    Const MAXUNDOSTACKLIST As Integer = 16
    Dim UndoStack As New List(Of cUndo)

    ''' <summary>
    ''' Starts a new step and saves the whole image as a clone.
    ''' </summary>
    Public Sub PushUndoRect()
        PushUndo()
        If Tiff IsNot Nothing Then PushUndoRect(New Rectangle(0, 0, Tiff.Width, Tiff.Height))
    End Sub

    Public Sub PushUndoRect(ByVal undorect As Rectangle)
        ' Zero width means the whole image, saved by a command: it starts a new undo step. A
        ' whole-image rectangle stores a full clone and is not counted against MAXUNDOSTACKLIST.
        If undorect.Width = 0 Then
            PushUndo()
            undorect = New Rectangle(0, 0, Tiff.Width, Tiff.Height)
        End If
        ' A whole-image rectangle keeps a clone instead of copying pixels; if making the clone
        ' throws, nothing is added.
        If undorect.Size = Tiff.Size And undorect.X = 0 And undorect.Y = 0 Then
            Try
                Dim c As New cUndo(undorect, Me.Tiff)
                c.tiff = Me.Tiff.Clone(False)
                UndoStack.Add(c)
            Catch ex As Exception
                Exit Sub
            End Try
        Else
            ' The region is clamped to the image first. Example: (-10, 5, 50, 50) on a 1000 by 800
            ' image is saved as (0, 5, 40, 50).
            Dim sx As Integer = undorect.X
            Dim ex As Integer = undorect.X + undorect.Width - 1
            Dim sy As Integer = undorect.Y
            Dim ey As Integer = undorect.Y + undorect.Height - 1
            If sx < 0 Then sx = 0
            If ex >= Tiff.Width Then ex = Tiff.Width - 1
            If sy < 0 Then sy = 0
            If ey >= Tiff.Height Then ey = Tiff.Height - 1
            ' The oldest entry is dropped when more than MAXUNDOSTACKLIST entries exist, before
            ' the new one is added.
            If UndoStack.Count > MAXUNDOSTACKLIST Then UndoStack.RemoveAt(0)
            Try
                Dim c As New cUndo(New Rectangle(sx, sy, ex - sx + 1, ey - sy + 1), Me.Tiff)
                Dim idx As Integer = 0
                Dim aidx As Integer = 0
                ' Rows are the outer loop, columns the inner, and samples go R, G, B per pixel.
                ' PopUndo reads them back in exactly this order, so both loops must change
                ' together.
                For y As Integer = sy To ey
                    For x As Integer = sx To ex
                        If Me.Tiff.SamplesPerPixel = 3 Then
                            c.img(idx) = Me.Tiff.GetPixelR(x, y)
                            idx += 1
                            c.img(idx) = Me.Tiff.GetPixelG
                            idx += 1
                            c.img(idx) = Me.Tiff.GetPixelB
                            idx += 1
                        ElseIf Me.Tiff.SamplesPerPixel = 1 Then
                            c.img(idx) = Me.Tiff.GetPixelVal(x, y)
                            idx += 1
                        End If
                        c.alpha(aidx) = Me.Tiff.GetMask(x, y)
                        aidx += 1
                    Next
                Next
                UndoStack.Add(c)
            Catch ex2 As Exception
                Exit Sub
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Appends a sequence boundary, so that PopUndo stops there. When more than MAXUNDOSTACKLIST
    ''' boundary entries exist, it removes c + 1 entries from the front. It does nothing on an
    ''' empty stack.
    ''' </summary>
    Public Sub PushUndo()
        ' An empty stack gets no boundary, so the first step after ClearUndo has none below it and
        ' PopUndo stops at the bottom instead.
        If UndoStack.Count > 0 Then
            UndoStack.Add(New cUndo(New Rectangle(0, 0, 0, 0), Me.Tiff))
            Dim c As Integer = 0
            For n As Integer = 0 To UndoStack.Count - 1
                If UndoStack(n).IsEndOfSequence Then c += 1
            Next
            If c > MAXUNDOSTACKLIST Then
                For n As Integer = 0 To UndoStack.Count - 1
                    If UndoStack(n).IsEndOfSequence Then
                        For z As Integer = 0 To c
                            UndoStack.RemoveAt(0)
                        Next
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Undoes one step. A boundary on top is dropped, then entries are restored newest first until
    ''' the next boundary or the bottom. Example: with [boundary, A, B, boundary, C, D], one call
    ''' restores D and C and leaves the second boundary; the next call drops it and restores B and
    ''' A. The display is rebuilt once at the end.
    ''' </summary>
    Public Sub PopUndo()
        Dim c As cUndo
        If UndoStack.Count > 0 Then
            c = UndoStack(UndoStack.Count - 1)
            If c.IsEndOfSequence Then
                UndoStack.RemoveAt(UndoStack.Count - 1)
            End If
            Do While UndoStack.Count > 0
                c = UndoStack(UndoStack.Count - 1)
                If c.IsEndOfSequence Then Exit Do
                UndoStack.RemoveAt(UndoStack.Count - 1)
                If c.tiff IsNot Nothing Then
                    ' A clone replaces the image through the Tiff property, which lays out Pb1
                    ' again if the size differs.
                    Tiff = c.tiff
                Else
                    If c.Rect.Size = Tiff.Size And c.Rect.X = 0 And c.Rect.Y = 0 Then
                        Tiff.ImgBuf = c.img.Clone
                        Tiff.MaskBuffer = c.alpha.Clone
                    Else
                        Dim idx As Integer = 0
                        Dim aidx As Integer = 0
                        For y As Integer = c.Rect.Y To c.Rect.Y + c.Rect.Height - 1
                            For x As Integer = c.Rect.X To c.Rect.X + c.Rect.Width - 1
                                If Tiff.SamplesPerPixel = 3 Then
                                    Tiff.SetPixel(x, y, c.img(idx), c.img(idx + 1), c.img(idx + 2))
                                    idx += 3
                                ElseIf Tiff.SamplesPerPixel = 1 Then
                                    ' One-sample images keep their value in the first argument.
                                    Tiff.SetPixel(x, y, c.img(idx), 0, 0)
                                    idx += 1
                                End If
                                ' Mask values are restored only while the stored mask has entries
                                ' left, and a failing SetMask does not stop the pixel restore.
                                If c.alpha.Length - 1 >= aidx Then
                                    Try
                                        Tiff.SetMask(x, y, c.alpha(aidx))
                                    Catch ex As Exception
                                    End Try
                                End If
                                aidx += 1
                            Next
                        Next
                    End If
                End If
                ' Levels are written for each restored entry, so the oldest entry of the step
                ' decides the final levels.
                For i As Integer = 0 To 2
                    Tiff.InitialBaseLevelStart(i) = c.InitialBaseLevelStart(i)
                    Tiff.InitialBaseLevelRatio(i) = c.InitialBaseLevelRatio(i)
                Next
                For i As Integer = 0 To 3
                    Tiff.LevelMin(i) = c.LevelMin(i)
                    Tiff.LevelMax(i) = c.LevelMax(i)
                Next
            Loop
            Tiff.RefreshBitmap(Me.LevelEnabled, Me.ShowMask)
        End If
        Pb1.Invalidate()
    End Sub

    Public Function CanUndo() As Boolean
        ' Any entry counts, even a lone boundary left by PushUndo.
        Return UndoStack.Count > 0
    End Function

    ''' <summary>Forgets every undo step (the panel got a newly loaded image).</summary>
    Public Sub ClearUndo()
        UndoStack.Clear()
    End Sub

    ''' <summary>
    ''' These handlers re-raise image events as this control's events; BeginRefreshImage and
    ''' EndRefreshImage pass this control as sender, while the others pass the cTiff through.
    ''' </summary>
    Private Sub mTiff_BeginProgress(ByVal sender As System.Object, ByVal description As System.String) Handles mTiff.BeginProgress
        RaiseEvent BeginProgress(sender, description)
    End Sub

    Private Sub mTiff_BeginRefreshImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.BeginRefreshImage
        RaiseEvent BeginRefreshImage(Me, e)
    End Sub

    Private Sub mTiff_EndRefreshImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.EndRefreshImage
        RaiseEvent EndRefreshImage(Me, e)
    End Sub

    Private Sub mTiff_LevelChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.LevelChanged
        RaiseEvent TiffLevelChanged(sender, e)
    End Sub

    Private Sub mTiff_BeginLoadImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.BeginLoadImage
        RaiseEvent BeginLoadImage(sender, e)
    End Sub

    Private Sub mTiff_EndLoadImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.EndLoadImage
        RaiseEvent EndLoadImage(sender, e)
    End Sub

    Private Sub mTiff_LoadProgress(ByVal sender As System.Object, ByVal parcent As System.Int32) Handles mTiff.LoadProgress
        RaiseEvent LoadProgress(sender, parcent)
    End Sub

    Private Sub mTiff_EndProgress(ByVal sender As System.Object) Handles mTiff.EndProgress
        RaiseEvent EndProgress(sender)
    End Sub

    Private Sub mTiff_Progress(ByVal sender As System.Object, ByVal parcent As System.Int32) Handles mTiff.Progress
        RaiseEvent Progress(sender, parcent)
    End Sub

    Private Sub mTiff_BeginSaveImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.BeginSaveImage
        RaiseEvent BeginSaveImage(sender, e)
    End Sub

    ''' <summary>
    ''' The panel's wheel only raises MouseWheel; zooming is done by the wheel handler on Pb2.
    ''' </summary>
    Private Sub PanelPicture_MouseWheel(sender As Object, e As MouseEventArgs) Handles Panel1.MouseWheel
        If IgnoreMouseWheel Then Exit Sub
        RaiseEvent MouseWheel(sender, e)
    End Sub

    Private Sub mTiff_EndSaveImage(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mTiff.EndSaveImage
        RaiseEvent EndSaveImage(sender, e)
    End Sub


    <Category("独自イベント")>
    Public Event BeginLoadImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    <Category("独自イベント")>
    Public Event BeginProgress(ByVal sender As System.Object, ByVal description As System.String)

    <Category("独自イベント")>
    Public Event BeginRefreshImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Event BeginSaveImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Raised after PutBlur and after ReduceHalo.
    ''' </summary>
    <Category("独自イベント")>
    Public Event Blured(ByVal sender As Object)

    <Category("独自イベント")>
    Public Event EndLoadImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    <Category("独自イベント")>
    Public Event EndProgress(ByVal sender As System.Object)

    <Category("独自イベント")>
    Public Event EndRefreshImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    <Category("独自イベント")>
    Public Event EndSaveImage(ByVal sender As System.Object, ByVal e As System.EventArgs)

    <Category("独自イベント")>
    Public Event LoadProgress(ByVal sender As System.Object, ByVal percent As System.Int32)

    ''' <summary>
    ''' Raised once on mouse up after a mask-pen stroke; star-removal strokes do not raise it.
    ''' </summary>
    <Category("独自イベント")>
    Public Event MaskEdited(ByVal sender As Object)

    <Category("独自イベント")>
    Public Event Progress(ByVal sender As System.Object, ByVal percent As System.Int32)

    <Category("独自イベント")>
    Public Event TiffLevelChanged(sender As System.Object, e As System.EventArgs)

    ''' <summary>
    ''' Raised only when an image is present, because without one the ratio is stored silently.
    ''' </summary>
    <Category("独自イベント")>
    Public Event ZoomRatioChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Event PanelPictureDragDrop(sender As Object, e As DragEventArgs)
    Private Sub PanelPicture_DragDrop(sender As Object, e As DragEventArgs) Handles Me.DragDrop
        RaiseEvent PanelPictureDragDrop(Me, e)
    End Sub
    ''' <summary>
    ''' A folder path fails File.Exists, so dropping a folder leaves the effect unchanged, while an
    ''' empty file list still gets Copy.
    ''' </summary>
    Private Sub PanelPicture_DragEnter(sender As Object, e As DragEventArgs) Handles Me.DragEnter
        'ファイルのドラッグ＆ドロップのとき、マウスカーソルに禁止マークを表示する
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim fileNames As String()
            fileNames = CType(e.Data.GetData(DataFormats.FileDrop), String())
            'ドロップされたすべてのファイルが存在する場合
            For i As Integer = 0 To fileNames.Length - 1
                If Not System.IO.File.Exists(fileNames(i)) Then Exit Sub
            Next
            e.Effect = DragDropEffects.Copy
        End If
    End Sub
End Class

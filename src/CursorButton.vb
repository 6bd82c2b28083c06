''' <summary>
''' A user control that paints a flat square button with a triangular arrow on a PictureBox and
''' raises its own Click event. The PictureBox mouse handlers set two flags, mEnter and mPushed, and
''' invalidate it. The Paint handler then reads those flags through the private color properties to
''' pick the face and bevel colors. Each public color or direction setter also invalidates, so a
''' change shows on the next paint. The tooltip exists only after Load, which applies any caption
''' stored before it; later captions are applied by the setter.
''' </summary>
Public Class CursorButton

    Public Delegate Sub ClickEventHandler(sender As Object, e As EventArgs)

    Public Event Click As ClickEventHandler

    ''' <summary>
    ''' Any value other than Up, Down or Left falls to Case Else in GetTrianglePolygon and draws the
    ''' right-pointing triangle.
    ''' </summary>
    Private mDirection As eDirection = eDirection.Up


    ''' <summary>
    ''' Set only by MouseEnter and MouseLeave, and only when Enabled. It changes just the face
    ''' color, because the pushed state takes precedence.
    ''' </summary>
    Private mEnter As Boolean = False

    ''' <summary>
    ''' True from MouseDown to MouseUp. It swaps the two bevel colors so the button looks sunken,
    ''' and it overrides the hover face color.
    ''' </summary>
    Private mPushed As Boolean = False

    Private mBackColor As Color = Color.FromArgb(83, 83, 83)

    Private mBackColorEnter As Color = Color.FromArgb(103, 103, 103)

    Private mBackColorPushued As Color = Color.FromArgb(33, 33, 33)

    Private mShadowColor As Color = Color.FromArgb(33, 33, 33)

    Private mHilightColor As Color = Color.FromArgb(128, 128, 128)

    Private mTriangleColor As Color = Color.FromArgb(230, 230, 230)

    ''' <summary>
    ''' Stays Nothing until Load creates it, and is released in the Disposed handler.
    ''' </summary>
    Private ToolTip1 As ToolTip

    ''' <summary>
    ''' Each "^M" in the caption becomes a line break when the caption is handed to the tooltip.
    ''' </summary>
    Private mToolTipCaption As String = ""

    Public Property Direction As eDirection
        Get
            Return mDirection
        End Get
        Set(value As eDirection)
            mDirection = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property ToolTipCaption As String
        Get
            Return mToolTipCaption
        End Get
        Set(value As String)
            mToolTipCaption = value
            ' Before Load the caption is only stored, and Load applies it later. If(..., "") keeps
            ' a Nothing caption from failing on Replace.
            If ToolTip1 IsNot Nothing Then
                ToolTip1.SetToolTip(PictureBox1, If(ToolTipCaption, "").Replace("^M", vbNewLine))
            End If
        End Set
    End Property

    Public Overrides Property BackColor As Color
        Get
            Return mBackColor
        End Get
        Set(value As Color)
            mBackColor = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property BackColorEnter As Color
        Get
            Return mBackColorEnter
        End Get
        Set(value As Color)
            mBackColorEnter = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property BackColorPushued As Color
        Get
            Return mBackColorPushued
        End Get
        Set(value As Color)
            mBackColorPushued = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property ShadowColor As Color
        Get
            Return mShadowColor
        End Get
        Set(value As Color)
            mShadowColor = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property HilightColor As Color
        Get
            Return mHilightColor
        End Get
        Set(value As Color)
            mHilightColor = value
            PictureBox1.Invalidate()
        End Set
    End Property

    Public Property TriangleColor As Color
        Get
            Return mTriangleColor
        End Get
        Set(value As Color)
            mTriangleColor = value
            PictureBox1.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Highlight on top and left when raised, shadow when pushed. BottomRightColor returns the
    ''' opposite color, so the bevel flips as a pair.
    ''' </summary>
    Private ReadOnly Property TopLeftColor As Color
        Get
            If mPushed Then
                Return ShadowColor
            Else
                Return HilightColor
            End If
        End Get
    End Property

    Private ReadOnly Property BottomRightColor As Color
        Get
            If mPushed Then
                Return HilightColor
            Else
                Return ShadowColor
            End If
        End Get
    End Property

    ''' <summary>
    ''' Priority is pushed, then hover, then normal. A press while hovering therefore shows
    ''' BackColorPushued.
    ''' </summary>
    Private ReadOnly Property ButtonFaceColor As Color
        Get
            If mPushed Then
                Return BackColorPushued
            ElseIf mEnter Then
                Return BackColorEnter
            Else
                Return BackColor
            End If
        End Get
    End Property

    ''' <summary>
    ''' The triangle fits inside the middle half of the client area. For a 40x40 box, S=10, E=30 and
    ''' M=20, so Up gives (20,10), (30,30), (10,30). The repeated first point closes the outline.
    ''' </summary>
    Private Function GetTrianglePolygon() As Point()

        Dim ArrowX_S = CInt(PictureBox1.ClientSize.Width * 0.25)
        Dim ArrowY_S = CInt(PictureBox1.ClientSize.Height * 0.25)
        Dim ArrowX_E = CInt(PictureBox1.ClientSize.Width * 0.75)
        Dim ArrowY_E = CInt(PictureBox1.ClientSize.Height * 0.75)

        Dim ArrowX_M = (ArrowX_S + ArrowX_E) \ 2
        Dim ArrowY_M = (ArrowY_S + ArrowY_E) \ 2

        Select Case Direction
            Case eDirection.Up
                Return New Point() {
                    New Point(ArrowX_M, ArrowY_S),
                    New Point(ArrowX_E, ArrowY_E),
                    New Point(ArrowX_S, ArrowY_E),
                    New Point(ArrowX_M, ArrowY_S)
                }
            Case eDirection.Down
                Return New Point() {
                    New Point(ArrowX_M, ArrowY_E),
                    New Point(ArrowX_E, ArrowY_S),
                    New Point(ArrowX_S, ArrowY_S),
                    New Point(ArrowX_M, ArrowY_E)
                }
            Case eDirection.Left
                Return New Point() {
                    New Point(ArrowX_S, ArrowY_M),
                    New Point(ArrowX_E, ArrowY_E),
                    New Point(ArrowX_E, ArrowY_S),
                    New Point(ArrowX_S, ArrowY_M)
                }
            Case Else
                Return New Point() {
                    New Point(ArrowX_E, ArrowY_M),
                    New Point(ArrowX_S, ArrowY_E),
                    New Point(ArrowX_S, ArrowY_S),
                    New Point(ArrowX_E, ArrowY_M)
                }
        End Select
    End Function

    ''' <summary>
    ''' Click is raised only while Enabled, so a disabled button ignores clicks but still keeps its
    ''' last drawn state.
    ''' </summary>
    Private Sub PictureBox1_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseClick
        If Not Enabled Then
            Exit Sub
        End If
        RaiseEvent Click(Me, New EventArgs)
    End Sub

    Private Sub PictureBox1_MouseDown(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseDown
        If Not Enabled Then
            Exit Sub
        End If
        mPushed = True
        PictureBox1.Invalidate()
    End Sub

    Private Sub PictureBox1_MouseEnter(sender As Object, e As EventArgs) Handles PictureBox1.MouseEnter
        If Not Enabled Then
            Exit Sub
        End If
        mEnter = True
        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Leaving clears only the hover flag. A press that is still held keeps mPushed until MouseUp.
    ''' </summary>
    Private Sub PictureBox1_MouseLeave(sender As Object, e As EventArgs) Handles PictureBox1.MouseLeave
        If Not Enabled Then
            Exit Sub
        End If
        mEnter = False
        PictureBox1.Invalidate()
    End Sub

    Private Sub PictureBox1_MouseUp(sender As Object, e As MouseEventArgs) Handles PictureBox1.MouseUp
        If Not Enabled Then
            Exit Sub
        End If
        mPushed = False
        PictureBox1.Invalidate()
    End Sub

    ''' <summary>
    ''' Order matters. The face fill goes first, then one-pixel bevel lines, then the arrow on top.
    ''' The bottom and right lines are drawn after the top and left ones, so they own the top-right
    ''' and bottom-left corner pixels. For a 40-pixel box, they sit at y=39 and x=39.
    ''' </summary>
    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint

        Dim bx = PictureBox1.ClientRectangle.X
        Dim by = PictureBox1.ClientRectangle.Y
        Dim bw = PictureBox1.ClientRectangle.Width
        Dim bh = PictureBox1.ClientRectangle.Height
        Dim bt As SolidBrush

        bt = New SolidBrush(Me.ButtonFaceColor)
        e.Graphics.FillRectangle(bt, PictureBox1.ClientRectangle)
        ' Each brush is disposed right after use, because a new color is needed for every layer.
        bt.Dispose()

        bt = New SolidBrush(Me.TopLeftColor)
        e.Graphics.FillRectangle(bt, bx, by, bw, 1)
        e.Graphics.FillRectangle(bt, bx, by, 1, bh)
        bt.Dispose()

        bt = New SolidBrush(Me.BottomRightColor)
        e.Graphics.FillRectangle(bt, bx, by + bh - 1, bw, 1)
        e.Graphics.FillRectangle(bt, bx + bw - 1, by, 1, bh)
        bt.Dispose()

        bt = New SolidBrush(Me.TriangleColor)
        e.Graphics.FillPolygon(bt, GetTrianglePolygon())
        bt.Dispose()

    End Sub

    ''' <summary>
    ''' Delays are in milliseconds. With ShowAlways False, the tip appears only while the owning
    ''' form is active.
    ''' </summary>
    Private Sub CursorButton_Load(sender As Object, e As EventArgs) Handles Me.Load
        ToolTip1 = New ToolTip
        ToolTip1.InitialDelay = 800
        ToolTip1.ReshowDelay = 800
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.ShowAlways = False
        ' A caption set before Load was only stored, so it is applied here once the tooltip
        ' exists.
        If ToolTipCaption <> "" Then
            ToolTip1.SetToolTip(PictureBox1, ToolTipCaption.Replace("^M", vbNewLine))
        End If
    End Sub

    ''' <summary>
    ''' Setting the field to Nothing lets a later caption change skip the disposed tooltip through
    ''' the IsNot Nothing check.
    ''' </summary>
    Private Sub CursorButton_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If ToolTip1 IsNot Nothing Then
            ToolTip1.Dispose()
            ToolTip1 = Nothing
        End If
    End Sub
End Class

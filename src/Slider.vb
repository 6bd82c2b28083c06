''' <summary>
''' A track with a knob, with an optional number box, step buttons and a default-value button.
''' In continuous mode (ValueListString = "") Value runs over Minimum..Maximum in steps of 1. In
''' list mode the track has one position per list entry and Value is the entry at the knob, so
''' Minimum is 0 and Maximum is Count-1.
''' ValueChanged is raised on every actual change of Value, by the user or by code, and never when
''' the value stays the same.
''' </summary>
Public Class Slider

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private mMinimum As Integer = 0
    Private mMaximum As Integer = 100
    ' Value in the value domain: in list mode it is always one of the entries.
    Private mValue As Integer = 0
    Private mDefaultValue As Integer = 0
    Private mValueList As List(Of Integer) = Nothing
    Private mValueListString As String = ""
    Private mOrientation As Orientation = Orientation.Horizontal
    Private mShowNumber As Boolean = True
    Private mShowUpDown As Boolean = True
    Private mShowDefaultButton As Boolean = True
    Private mTextBoxWidth As Integer = 30

    Private mDragging As Boolean = False

    Private ToolTip1 As ToolTip
    Private mToolTipCaption As String = ""

    ' Knob size along and across the track.
    Private Const KnobLength As Integer = 8

    Public Property Minimum As Integer
        Get
            Return mMinimum
        End Get
        Set(value As Integer)
            mMinimum = value
            ' Re-clamps the current value; raises ValueChanged only if it moved.
            Me.Value = mValue
            picTrack.Invalidate()
        End Set
    End Property

    Public Property Maximum As Integer
        Get
            Return mMaximum
        End Get
        Set(value As Integer)
            mMaximum = value
            Me.Value = mValue
            picTrack.Invalidate()
        End Set
    End Property

    Public Property DefaultValue As Integer
        Get
            Return mDefaultValue
        End Get
        Set(value As Integer)
            mDefaultValue = value
        End Set
    End Property

    Public Property Value As Integer
        Get
            Return mValue
        End Get
        Set(value As Integer)
            Dim nv As Integer = ResolveValue(value)
            If nv = mValue Then
                ShowValue()
                Return
            End If
            mValue = nv
            ShowValue()
            RaiseEvent ValueChanged(Me, New EventArgs)
        End Set
    End Property

    ''' <summary>
    ''' Comma-separated integers; "" means continuous mode. The designer writes it after Value, so
    ''' the value set earlier is kept and snapped to the nearest entry here.
    ''' </summary>
    Public Property ValueListString As String
        Get
            Return mValueListString
        End Get
        Set(value As String)
            If value Is Nothing Then value = ""
            mValueListString = value
            Dim list As New List(Of Integer)
            For Each s As String In value.Split(","c)
                Dim v As Integer
                If Integer.TryParse(s.Trim, v) Then list.Add(v)
            Next
            If list.Count = 0 Then
                mValueList = Nothing
            Else
                mValueList = list
                mMinimum = 0
                mMaximum = list.Count - 1
            End If
            Me.Value = mValue
            picTrack.Invalidate()
        End Set
    End Property

    Public Property Orientation As Orientation
        Get
            Return mOrientation
        End Get
        Set(value As Orientation)
            mOrientation = value
            btnDown.Direction = IIf(value = Orientation.Vertical, eDirection.Down, eDirection.Left)
            btnUp.Direction = IIf(value = Orientation.Vertical, eDirection.Up, eDirection.Right)
            LayoutParts()
        End Set
    End Property

    Public Property ShowNumber As Boolean
        Get
            Return mShowNumber
        End Get
        Set(value As Boolean)
            mShowNumber = value
            LayoutParts()
        End Set
    End Property

    Public Property ShowUpDown As Boolean
        Get
            Return mShowUpDown
        End Get
        Set(value As Boolean)
            mShowUpDown = value
            LayoutParts()
        End Set
    End Property

    Public Property ShowDefaultButton As Boolean
        Get
            Return mShowDefaultButton
        End Get
        Set(value As Boolean)
            mShowDefaultButton = value
            LayoutParts()
        End Set
    End Property

    Public Property TextBoxWidth As Integer
        Get
            Return mTextBoxWidth
        End Get
        Set(value As Integer)
            mTextBoxWidth = value
            LayoutParts()
        End Set
    End Property

    Public Property TextBoxbackColor As Color
        Get
            Return txtNumber.BackColor
        End Get
        Set(value As Color)
            txtNumber.BackColor = value
        End Set
    End Property

    Public Property TextBoxForeColor As Color
        Get
            Return txtNumber.ForeColor
        End Get
        Set(value As Color)
            txtNumber.ForeColor = value
        End Set
    End Property

    Public Property ToolTipCaption As String
        Get
            Return mToolTipCaption
        End Get
        Set(value As String)
            mToolTipCaption = value
            ' Before Load the caption is only stored; Load applies it. "^M" becomes a line break.
            If ToolTip1 IsNot Nothing Then
                ToolTip1.SetToolTip(picTrack, If(ToolTipCaption, "").Replace("^M", vbNewLine))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Continuous mode clamps to Minimum..Maximum; list mode snaps to the nearest entry (the first
    ''' one on a tie).
    ''' </summary>
    Private Function ResolveValue(ByVal v As Integer) As Integer
        If mValueList Is Nothing Then
            If v > mMaximum Then v = mMaximum
            If v < mMinimum Then v = mMinimum
            Return v
        End If
        Dim best As Integer = mValueList(0)
        For Each e As Integer In mValueList
            If Math.Abs(CLng(e) - v) < Math.Abs(CLng(best) - v) Then best = e
        Next
        Return best
    End Function

    ''' <summary>Knob position: the value itself, or its index in list mode.</summary>
    Private ReadOnly Property Position As Integer
        Get
            If mValueList Is Nothing Then Return mValue
            Return mValueList.IndexOf(mValue)
        End Get
    End Property

    Private Sub SetPosition(ByVal p As Integer)
        If p < mMinimum Then p = mMinimum
        If p > mMaximum Then p = mMaximum
        If mValueList Is Nothing Then
            Me.Value = p
        Else
            Me.Value = mValueList(p)
        End If
    End Sub

    Private Sub ShowValue()
        txtNumber.Text = CStr(mValue)
        picTrack.Invalidate()
    End Sub

    ''' <summary>
    ''' Horizontal: track, number box, down/up buttons and default button from left to right.
    ''' Vertical: number box on top, track in the middle, then the button rows at the bottom.
    ''' </summary>
    Private Sub LayoutParts()
        If picTrack Is Nothing Then Return
        Dim w As Integer = Me.ClientSize.Width
        Dim h As Integer = Me.ClientSize.Height
        txtNumber.Visible = mShowNumber
        btnDown.Visible = mShowUpDown
        btnUp.Visible = mShowUpDown
        btnDefault.Visible = mShowDefaultButton

        If mOrientation = Orientation.Horizontal Then
            Dim bh As Integer = Math.Min(h, 20)
            Dim bw As Integer = Math.Min(15, h)
            Dim by As Integer = (h - bh) \ 2
            Dim x As Integer = w
            If mShowDefaultButton Then
                x -= bh
                btnDefault.SetBounds(x, by, bh, bh)
            End If
            If mShowUpDown Then
                x -= bw
                btnUp.SetBounds(x, by, bw, bh)
                x -= bw
                btnDown.SetBounds(x, by, bw, bh)
            End If
            If mShowNumber Then
                x -= mTextBoxWidth + 2
                txtNumber.SetBounds(x + 1, (h - txtNumber.Height) \ 2, mTextBoxWidth, txtNumber.Height)
            End If
            picTrack.SetBounds(0, 0, Math.Max(x, 1), h)
        Else
            Dim y As Integer = 0
            Dim bottom As Integer = h
            Dim rowH As Integer = 14
            If mShowNumber Then
                txtNumber.SetBounds((w - Math.Min(mTextBoxWidth, w)) \ 2, 0, Math.Min(mTextBoxWidth, w), txtNumber.Height)
                y = txtNumber.Height + 1
            End If
            If mShowDefaultButton Then
                bottom -= rowH
                btnDefault.SetBounds(0, bottom, w, rowH)
            End If
            If mShowUpDown Then
                bottom -= rowH
                btnDown.SetBounds(0, bottom, w \ 2, rowH)
                btnUp.SetBounds(w \ 2, bottom, w - w \ 2, rowH)
            End If
            picTrack.SetBounds(0, y, w, Math.Max(bottom - y, 1))
        End If
        picTrack.Invalidate()
    End Sub

    ''' <summary>Pixel span of the knob's centre along the track.</summary>
    Private Sub GetTrackSpan(ByRef p0 As Integer, ByRef p1 As Integer)
        Dim len As Integer = IIf(mOrientation = Orientation.Horizontal, picTrack.Width, picTrack.Height)
        p0 = KnobLength \ 2 + 2
        p1 = Math.Max(len - KnobLength \ 2 - 3, p0)
    End Sub

    Private Function PositionToPixel(ByVal p As Integer) As Integer
        Dim p0, p1 As Integer
        GetTrackSpan(p0, p1)
        If mMaximum <= mMinimum Then Return p0
        Dim r As Double = (p - mMinimum) / CDbl(mMaximum - mMinimum)
        ' Vertical tracks run upward, so the largest value is at the top.
        If mOrientation = Orientation.Vertical Then r = 1 - r
        Return p0 + CInt(r * (p1 - p0))
    End Function

    Private Function PixelToPosition(ByVal px As Integer) As Integer
        Dim p0, p1 As Integer
        GetTrackSpan(p0, p1)
        If p1 <= p0 Then Return mMinimum
        Dim r As Double = (px - p0) / CDbl(p1 - p0)
        If r < 0 Then r = 0
        If r > 1 Then r = 1
        If mOrientation = Orientation.Vertical Then r = 1 - r
        Return mMinimum + CInt(Math.Round(r * (mMaximum - mMinimum)))
    End Function

    Private Sub picTrack_Paint(sender As Object, e As PaintEventArgs) Handles picTrack.Paint
        Dim g As Graphics = e.Graphics
        g.Clear(Me.BackColor)
        Dim p0, p1 As Integer
        GetTrackSpan(p0, p1)
        Dim knob As Integer = PositionToPixel(Position)
        Dim trackColor As Color = Color.FromArgb(33, 33, 33)
        Dim fillColor As Color = IIf(Me.Enabled, Color.Orange, Color.FromArgb(110, 110, 110))
        Dim knobColor As Color = IIf(Me.Enabled, Color.FromArgb(200, 200, 200), Color.FromArgb(120, 120, 120))
        Dim zero As Integer = PositionToPixel(Math.Max(mMinimum, Math.Min(0, mMaximum)))
        If mValueList IsNot Nothing Then zero = PositionToPixel(mMinimum)

        Using tb As New SolidBrush(trackColor), fb As New SolidBrush(fillColor), kb As New SolidBrush(knobColor)
            If mOrientation = Orientation.Horizontal Then
                Dim cy As Integer = picTrack.Height \ 2
                g.FillRectangle(tb, p0, cy - 2, p1 - p0 + 1, 4)
                g.FillRectangle(fb, Math.Min(zero, knob), cy - 1, Math.Abs(knob - zero) + 1, 2)
                g.FillRectangle(kb, knob - KnobLength \ 2, cy - 6, KnobLength, 12)
            Else
                Dim cx As Integer = picTrack.Width \ 2
                g.FillRectangle(tb, cx - 2, p0, 4, p1 - p0 + 1)
                g.FillRectangle(fb, cx - 1, Math.Min(zero, knob), 2, Math.Abs(knob - zero) + 1)
                g.FillRectangle(kb, cx - 6, knob - KnobLength \ 2, 12, KnobLength)
            End If
        End Using
    End Sub

    Private Sub picTrack_MouseDown(sender As Object, e As MouseEventArgs) Handles picTrack.MouseDown
        If Not Me.Enabled OrElse e.Button <> MouseButtons.Left Then Return
        mDragging = True
        SetPosition(PixelToPosition(IIf(mOrientation = Orientation.Horizontal, e.X, e.Y)))
    End Sub

    ''' <summary>ValueChanged fires during the drag too, so callers can preview live.</summary>
    Private Sub picTrack_MouseMove(sender As Object, e As MouseEventArgs) Handles picTrack.MouseMove
        If Not mDragging Then Return
        SetPosition(PixelToPosition(IIf(mOrientation = Orientation.Horizontal, e.X, e.Y)))
    End Sub

    Private Sub picTrack_MouseUp(sender As Object, e As MouseEventArgs) Handles picTrack.MouseUp
        mDragging = False
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If Not Me.Enabled Then Return
        SetPosition(Position + Math.Sign(e.Delta))
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        SetPosition(Position - 1)
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        SetPosition(Position + 1)
    End Sub

    Private Sub btnDefault_Click(sender As Object, e As EventArgs) Handles btnDefault.Click
        Me.Value = mDefaultValue
    End Sub

    ''' <summary>A typed number is taken on Enter or when the box loses focus; bad text is undone.</summary>
    Private Sub CommitText()
        Dim v As Integer
        If Integer.TryParse(txtNumber.Text.Trim, v) Then
            Me.Value = v
        End If
        ShowValue()
    End Sub

    Private Sub txtNumber_KeyDown(sender As Object, e As KeyEventArgs) Handles txtNumber.KeyDown
        If e.KeyCode = Keys.Enter Then
            CommitText()
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub txtNumber_Leave(sender As Object, e As EventArgs) Handles txtNumber.Leave
        CommitText()
    End Sub

    Protected Overrides Sub OnEnabledChanged(e As EventArgs)
        MyBase.OnEnabledChanged(e)
        picTrack.Invalidate()
    End Sub

    Private Sub Slider_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        LayoutParts()
    End Sub

    Private Sub Slider_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ToolTip1 = New ToolTip
        ToolTip1.InitialDelay = 800
        ToolTip1.ReshowDelay = 800
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.ShowAlways = False
        If ToolTipCaption <> "" Then
            ToolTip1.SetToolTip(picTrack, ToolTipCaption.Replace("^M", vbNewLine))
        End If
        LayoutParts()
    End Sub

    Private Sub Slider_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If ToolTip1 IsNot Nothing Then
            ToolTip1.Dispose()
            ToolTip1 = Nothing
        End If
    End Sub
End Class

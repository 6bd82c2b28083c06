''' <summary>
''' Shows one of two bitmaps according to a checked state that flips on each click of the inner
''' picture box, and raises CheckedChanged only on a real change. In radio-button mode, a click
''' clears every other Toggle in the same parent and checks this one. Assigning either bitmap
''' resizes the control to that bitmap, and painting draws the bitmap for the current state at the
''' origin. A tooltip is created on Load and disposed with the control, and its caption can be set
''' before or after Load.
''' </summary>
Public Class Toggle

    Public Event CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

    Private bmpChecked As Bitmap, bmpUnchecked As Bitmap

    Private mChecked As Boolean = False
    Private mCaption As String = ""
    Private mCheckedForeColor As Color = Me.ForeColor
    Private mUnCheckedForeColor As Color = Me.ForeColor
    Private mCheckedBackColor As Color = Me.BackColor
    Private mUnCheckedBackColor As Color = Me.BackColor
    Private mRadioButtonMode As Boolean = False

    Private ToolTip1 As ToolTip
    Private mToolTipCaption As String = ""

    Public Property ToolTipCaption() As String
        Get
            Return mToolTipCaption
        End Get
        Set(value As String)
            mToolTipCaption = value
            ' Before Load the tooltip does not exist yet, so the caption is only stored here and
            ' Load applies it. A Nothing caption becomes an empty tip, and each ^M becomes a line
            ' break.
            If (ToolTip1 Is Nothing) = False Then
                ToolTip1.SetToolTip(Me.pictureBox1, If(ToolTipCaption, "").Replace("^M", vbNewLine))
            End If

        End Set
    End Property

    Public Property RadioButtonMode() As Boolean
        Get
            Return mRadioButtonMode
        End Get
        Set

            mRadioButtonMode = Value
        End Set
    End Property

    Public Property CheckedForeColor() As Color
        Get
            Return mCheckedForeColor
        End Get
        Set
            mCheckedForeColor = Value
            pictureBox1.Invalidate()
        End Set
    End Property
    Public Property CheckedBackColor() As Color
        Get
            Return mCheckedBackColor
        End Get
        Set
            mCheckedBackColor = Value
            pictureBox1.Invalidate()
        End Set
    End Property
    Public Property Checked() As Boolean
        Get
            Return mChecked
        End Get
        Set(ByVal Value As Boolean)
            ' Assigning the same value again neither repaints nor raises CheckedChanged, so
            ' handlers run only on real transitions.
            If Value <> mChecked Then
                mChecked = Value
                pictureBox1.Invalidate()
                RaiseEvent CheckedChanged(Me, New EventArgs)
            End If
        End Set
    End Property

    Public Property CheckedBitmap() As Bitmap
        Get
            Return bmpChecked
        End Get
        Set(ByVal Value As Bitmap)
            bmpChecked = Value
            ' The control takes the size of whichever bitmap was assigned last, since the paint
            ' handler draws both bitmaps at 0,0 without scaling.
            Me.Width = bmpChecked.Width
            Me.Height = bmpChecked.Height
            pictureBox1.Invalidate()
        End Set
    End Property

    Public Property UncheckedBitmap() As Bitmap
        Get
            Return bmpUnchecked
        End Get
        Set(ByVal Value As Bitmap)
            bmpUnchecked = Value
            Me.Width = bmpUnchecked.Width
            Me.Height = bmpUnchecked.Height
            pictureBox1.Invalidate()
        End Set
    End Property


    Private Sub Toggle_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        pictureBox1.Parent = Me

        ToolTip1 = New ToolTip()
        ToolTip1.InitialDelay = 800
        ToolTip1.ReshowDelay = 800
        ToolTip1.AutoPopDelay = 5000
        ToolTip1.ShowAlways = False
        ' This applies a caption that was set before Load, when the property setter had no tooltip
        ' to update.
        If ToolTipCaption <> "" Then ToolTip1.SetToolTip(Me.pictureBox1, ToolTipCaption.Replace("^M", vbNewLine))

    End Sub

    ''' <summary>
    ''' Scales each RGB channel by percent/100 with integer division, caps it at 255 and returns a
    ''' fully opaque color. For example, R=200 at 150 gives 300, which is capped to 255, while R=200
    ''' at 50 gives 100.
    ''' </summary>
    Private Function ColorBrightAdjust(ByVal baseColor As Color, ByVal percent As Integer) As Color
        Dim r As Integer = baseColor.R
        Dim g As Integer = baseColor.G
        Dim b As Integer = baseColor.B

        r = r * percent \ 100
        g = g * percent \ 100
        b = b * percent \ 100
        If r > 255 Then
            r = 255
        End If

        If g > 255 Then
            g = 255
        End If

        If b > 255 Then
            b = 255
        End If

        Return Color.FromArgb(255, r, g, b)
    End Function

    Private Sub pictureBox1_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pictureBox1.MouseHover

    End Sub

    Private Sub picChecked_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pictureBox1.Paint
        If Me.Checked Then
            ' With no bitmap for the current state nothing is drawn, so the picture box background
            ' shows.
            If CheckedBitmap Is Nothing = False Then e.Graphics.DrawImage(CheckedBitmap, 0, 0)
        Else
            If UncheckedBitmap Is Nothing = False Then e.Graphics.DrawImage(UncheckedBitmap, 0, 0)
        End If
    End Sub

    Private Sub picChecked_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pictureBox1.Click

        If RadioButtonMode Then
            ' A checked toggle in radio mode ignores clicks, so clicking cannot uncheck it.
            If Checked Then Exit Sub
            For Each c As Object In Parent.Controls
                ' The exact type test skips controls derived from Toggle. This control is already
                ' unchecked, so only the other checked toggles change, and each one raises its own
                ' CheckedChanged.
                If c.GetType Is GetType(Toggle) Then
                    Dim t As Toggle = c
                    If t.Checked Then t.Checked = False
                End If
            Next
            ' Checking this toggle last means its CheckedChanged handlers run after its siblings
            ' are already cleared.
            Checked = True
            Exit Sub
        Else
            Checked = Not Checked
        End If
    End Sub

    Public Property Caption() As String
        Get
            Return mCaption
        End Get
        Set(ByVal Value As String)
            mCaption = Value
            pictureBox1.Invalidate()
        End Set
    End Property

    Private Sub Toggle_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Disposes the tooltip created in Load; the Nothing test covers a control that is disposed
        ' before Load ran.
        If ToolTip1 IsNot Nothing Then
            ToolTip1.Dispose()
            ToolTip1 = Nothing
        End If
    End Sub
End Class

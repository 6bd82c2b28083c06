''' <summary>
''' A user control that draws a button onto an inner picture box, tinting the Bmp icon into one of
''' several state images. Mouse handlers on the picture box update a hover flag and Checked, and
''' each state change invalidates the picture so that Paint redraws it. The button works in one of
''' three modes. As a push button, Checked is held only while the left button is down and Click is
''' raised. As a toggle, each click flips Checked. As a radio button, it clears checked MyButton
''' siblings. Setting ToggleMode or RadioButtonMode to True turns the other off, and the tooltip is
''' created on Load and released on Disposed.
''' </summary>
Public Class MyButton

    Public Event Click(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    Public Event CheckedChanged(ByVal Sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' This is the icon blended into the state image during Paint. When it is Nothing, the plain
    ''' unchecked image is drawn for every state, including hover, checked and disabled.
    ''' </summary>
    Public Property Bmp As Bitmap

    Private mEnabled As Boolean = True
    Private mChecked As Boolean
    Private mEnter As Boolean
    Private mToggleMode As Boolean = False
    Private mRadioButtonMode As Boolean = False

    Private ToolTip1 As ToolTip
    Private mToolTipCaption As String = ""

    ''' <summary>
    ''' Setting this to False leaves RadioButtonMode unchanged, so both modes can be off, which is
    ''' push-button mode.
    ''' </summary>
    Public Property ToggleMode() As Boolean

        Get
            Return mToggleMode
        End Get

        Set(ByVal Value As Boolean)
            If Value Then
                mRadioButtonMode = False
            End If
            mToggleMode = Value
        End Set

    End Property

    Public Property RadioButtonMode() As Boolean

        Get
            Return mRadioButtonMode
        End Get

        Set(ByVal Value As Boolean)
            If Value Then
                mToggleMode = False
            End If
            mRadioButtonMode = Value
        End Set

    End Property

    ''' <summary>
    ''' This shadows the base property, so the base control stays enabled. Only this flag gates the
    ''' mouse handlers and selects the disabled image in Paint.
    ''' </summary>
    Public Shadows Property Enabled() As Boolean

        Get
            Return mEnabled
        End Get

        Set(ByVal Value As Boolean)
            mEnabled = Value
            picButton.Invalidate()
        End Set

    End Property

    Public Property Checked As Boolean

        Get
            Return mChecked
        End Get

        Set(value As Boolean)
            ' The old value is kept so that CheckedChanged fires only on a real change, and only
            ' in toggle or radio mode. In push mode, Checked silently tracks the pressed state.
            Dim stat As Boolean = mChecked
            mChecked = value
            picButton.Invalidate()
            If ToggleMode Or RadioButtonMode Then
                If stat <> value Then
                    RaiseEvent CheckedChanged(Me, New System.EventArgs)
                End If
                ' Only siblings whose type is exactly MyButton are cleared, and this button itself
                ' is skipped. Clearing a sibling sets it to False, so this loop does not run again
                ' for that sibling.
                If RadioButtonMode And value = True AndAlso Me.Parent IsNot Nothing Then
                    Dim controlCollection As Control.ControlCollection
                    controlCollection = Me.Parent.Controls
                    For Each obj As Object In controlCollection
                        If obj.GetType Is GetType(MyButton) Then
                            Dim btn As MyButton
                            btn = CType(obj, MyButton)
                            If btn IsNot Me Then
                                If btn.RadioButtonMode = True Then
                                    If btn.Checked = True Then
                                        btn.Checked = False
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If
            End If
        End Set

    End Property

    Public Property ToolTipCaption As String

        Get
            Return mToolTipCaption
        End Get

        Set(ByVal value As String)
            ' Before Load, ToolTip1 is Nothing, so the caption is only stored here and Load
            ' applies it later.
            mToolTipCaption = value
            If ToolTip1 IsNot Nothing Then
                ' "^M" in the caption becomes a line break, which allows a multi-line tooltip. An
                ' empty caption removes the tooltip.
                ToolTip1.SetToolTip(picButton, If(ToolTipCaption, "").Replace("^M", Chr(13) & Chr(10)))
            End If
        End Set

    End Property

    Private Sub MyButton_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' This fixed 33x26 size is set on every Load and overrides any size given in the designer.
        Me.Width = 33
        Me.Height = 26

        ToolTip1 = New ToolTip
        ToolTip1.InitialDelay = 800 '表示されるまでの遅延時間（ミリ秒）
        ToolTip1.ReshowDelay = 800 '再表示までの時間（ミリ秒）
        ToolTip1.AutoPopDelay = 5000 '表示時間（ミリ秒）
        ToolTip1.ShowAlways = False

        If ToolTipCaption <> "" Then
            ToolTip1.SetToolTip(picButton, ToolTipCaption.Replace("^M", Chr(13) & Chr(10)))
        End If

    End Sub

    ''' <summary>
    ''' MouseClick arrives after MouseUp, so in push mode Checked is already False again when Click
    ''' is raised. A right click never changes state and is only forwarded, while other buttons fall
    ''' through to the mode logic.
    ''' </summary>
    Private Sub picButton_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picButton.MouseClick

        If Enabled = False Then
            Return
        End If

        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            RaiseEvent MouseClick(sender, e)
            Return
        End If

        If ToggleMode Then '==>チェック反転
            Checked = Not Checked
        ElseIf RadioButtonMode Then
            ' A radio button that is already checked ignores clicks, so the user cannot uncheck
            ' it. Only a checked sibling or code can clear it.
            If Checked Then
                Return
            End If
            Checked = True
        Else
            RaiseEvent Click(Me, New EventArgs)
        End If

    End Sub

    Private Sub picButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picButton.MouseDown

        If Enabled = False Then
            Return
        End If

        ' In push mode, Checked is True while the left button is held, which selects the pressed
        ' image. MouseUp or MouseLeave resets it.
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            If ToggleMode = False And RadioButtonMode = False Then
                Checked = True
            End If
        End If

    End Sub

    Private Sub picButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picButton.MouseEnter

        If Enabled = False Then
            Return
        End If

        mEnter = True
        picButton.Invalidate()

    End Sub

    Private Sub picButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picButton.MouseLeave

        ' Unlike Enter, this handler is not gated by Enabled, so the hover flag and the pressed
        ' state are cleared even on a disabled button.
        mEnter = False
        If ToggleMode = False And RadioButtonMode = False Then
            Checked = False
        End If
        picButton.Invalidate()

    End Sub

    Private Sub picButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picButton.MouseUp

        If ToggleMode = False And RadioButtonMode = False Then
            Checked = False
        End If

    End Sub

    ''' <summary>
    ''' This copies baseImage, centers Bmp on the copy, and raises each base pixel channel toward
    ''' PeakColor. The amount depends on the icon's channel value and on Brightness as a percentage.
    ''' Bmp must fit inside baseImage, because its pixels are written at the centering offset.
    ''' </summary>
    Private Function MergeBitmap(ByVal baseImage As Image, ByVal PeakColor As Color, ByVal Brightness As Integer) As Bitmap

        Dim x As Integer
        Dim y As Integer
        Dim X_Padding As Integer
        Dim Y_Padding As Integer
        Dim TR As Integer
        Dim TG As Integer
        Dim TB As Integer
        Dim TC As Color
        Dim OR_ As Integer
        Dim OG As Integer
        Dim OB As Integer
        Dim pR As Integer
        Dim pG As Integer
        Dim pB As Integer

        X_Padding = (baseImage.Width - Bmp.Width) \ 2
        Y_Padding = (baseImage.Height - Bmp.Height) \ 2

        TR = PeakColor.R
        TG = PeakColor.G
        TB = PeakColor.B

        Dim Image As New Bitmap(baseImage)

        If Bmp IsNot Nothing Then
            For y = 0 To Bmp.Height - 1
                For x = 0 To Bmp.Width - 1

                    Dim PX As Integer = x + X_Padding
                    Dim PY As Integer = y + Y_Padding

                    TC = Image.GetPixel(PX, PY)
                    OR_ = TC.R
                    OG = TC.G
                    OB = TC.B

                    TC = Bmp.GetPixel(x, y)
                    pR = TC.R
                    pG = TC.G
                    pB = TC.B

                    ' A channel where the base is already brighter than the peak gets a difference
                    ' of 0, so it keeps its base value and the tint never darkens.
                    Dim DiffR As Integer = TR - OR_ '差分 ARGB
                    Dim DiffG As Integer = TG - OG
                    Dim DiffB As Integer = TB - OB

                    If DiffR < 0 Then DiffR = 0
                    If DiffG < 0 Then DiffG = 0
                    If DiffB < 0 Then DiffB = 0

                    ' 25500 is 255 times 100, so an icon channel of 255 at Brightness 100 reaches
                    ' the peak exactly. For example, base 100, peak 250, icon 255 and Brightness
                    ' 85 give 150*255*85\25500 = 127, so the channel becomes 227.
                    OR_ += (DiffR * pR) * Brightness \ 25500 + 0
                    OG += (DiffG * pG) * Brightness \ 25500 + 0
                    OB += (DiffB * pB) * Brightness \ 25500 + 0

                    If OR_ < 0 Then OR_ = 0
                    If OG < 0 Then OG = 0
                    If OB < 0 Then OB = 0
                    If OR_ > 255 Then OR_ = 255
                    If OG > 255 Then OG = 255
                    If OB > 255 Then OB = 255

                    ' The icon's alpha is ignored and the written pixel is opaque.
                    Image.SetPixel(PX, PY, Color.FromArgb(OR_, OG, OB))
                Next
            Next
        End If

        Return Image

    End Function

    Private Sub picButton_Paint(sender As Object, e As PaintEventArgs) Handles picButton.Paint

        Dim btmp As Bitmap
        ' The image is copied rather than drawn directly, so the Dispose below never releases the
        ' designer image.
        If Bmp Is Nothing Then
            btmp = New Bitmap(picUnchecked.Image)
        Else
            ' Disabled uses light gray at 45, hover uses the OnMouse images, and checked draws at
            ' 100 while unchecked draws at 85.
            If mEnabled Then
                If mEnter Then
                    If Checked Then
                        btmp = MergeBitmap(picCheckedOnMouse.Image, ForeColor, 100)
                    Else
                        btmp = MergeBitmap(picUncheckedOnMouse.Image, ForeColor, 85)
                    End If
                Else
                    If Checked Then
                        btmp = MergeBitmap(picChecked.Image, ForeColor, 100)
                    Else
                        btmp = MergeBitmap(picUnchecked.Image, ForeColor, 85)
                    End If
                End If
            Else
                btmp = MergeBitmap(picDisabled.Image, Color.LightGray, 45)
            End If
        End If

        If btmp IsNot Nothing Then
            ' The image is drawn at its natural size from the top-left, then disposed, because
            ' every paint builds a new bitmap.
            e.Graphics.DrawImage(btmp,
                                 New Rectangle(0, 0, btmp.Width, btmp.Height),
                                 New Rectangle(0, 0, btmp.Width, btmp.Height),
                                 GraphicsUnit.Pixel)
            btmp.Dispose()
        End If

    End Sub

    Private Sub MyButton_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' The tooltip is created in Load rather than by the designer, so it is released here.
        If ToolTip1 IsNot Nothing Then
            ToolTip1.Dispose()
            ToolTip1 = Nothing
        End If
    End Sub
End Class

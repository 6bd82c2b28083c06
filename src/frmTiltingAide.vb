''' <summary>
''' Helps square the camera sensor to the optical axis (その他 ▸ スケアリング調整補助ツール). From the
''' best-focus positions found at the four corners of the image, it works out the tilt of the
''' sensor and how far each side of the mount has to move at the radius of its adjusting screws.
''' The sensor size, the image width in pixels and the screw radius are kept in My.Settings
''' (TiltingSensorSize, TIltingPixelCount, TiltingMountRadius).
''' </summary>
Public Class frmTiltingAide

    ''' <summary>
    ''' Width and height in mm of the formats in cboSensorSize, in the same order.
    ''' </summary>
    Private Shared ReadOnly SensorSizes() As SizeF = {New SizeF(23.5, 15.6), New SizeF(36.0, 24.0), New SizeF(17.3, 13.0), New SizeF(13.2, 8.8), New SizeF(43.8, 32.9)}

    Private Loaded As Boolean = False

    Private Sub frmTiltingAide_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim index = My.Settings.TiltingSensorSize
        Me.cboSensorSize.SelectedIndex = IIf(index >= 0 And index < SensorSizes.Length, index, 1)
        Me.nudPixelCount.Value = Math.Max(Me.nudPixelCount.Minimum, Math.Min(Me.nudPixelCount.Maximum, My.Settings.TIltingPixelCount))
        Me.nudMountRadius.Value = Math.Max(Me.nudMountRadius.Minimum, Math.Min(Me.nudMountRadius.Maximum, My.Settings.TiltingMountRadius))
        Loaded = True
        Calculate()
    End Sub

    Private Sub frmTiltingAide_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        My.Settings.TiltingSensorSize = Me.cboSensorSize.SelectedIndex
        My.Settings.TIltingPixelCount = CInt(Me.nudPixelCount.Value)
        My.Settings.TiltingMountRadius = CInt(Me.nudMountRadius.Value)
        My.Settings.Save()
    End Sub

    Private Sub Inputs_Changed(sender As Object, e As EventArgs) Handles cboSensorSize.SelectedIndexChanged, nudPixelCount.ValueChanged, nudMountRadius.ValueChanged,
        nudLeftTop.ValueChanged, nudRightTop.ValueChanged, nudLeftBottom.ValueChanged, nudRightBottom.ValueChanged
        If Loaded Then Calculate()
    End Sub

    ''' <summary>
    ''' The plane through the four corner focus positions gives the tilt along x (µm per mm, left
    ''' to right) and along y (bottom to top). The sensor has to follow that plane, so at a point of
    ''' the mount at radius R in the direction (cos φ, sin φ) it moves by R (tx cos φ + ty sin φ).
    ''' </summary>
    Private Sub Calculate()
        If Me.cboSensorSize.SelectedIndex < 0 Then Exit Sub
        Dim sensor = SensorSizes(Me.cboSensorSize.SelectedIndex)
        Dim w As Double = sensor.Width
        Dim h As Double = sensor.Height
        Dim radius = CDbl(Me.nudMountRadius.Value)
        Dim lt = CDbl(Me.nudLeftTop.Value), rt = CDbl(Me.nudRightTop.Value)
        Dim lb = CDbl(Me.nudLeftBottom.Value), rb = CDbl(Me.nudRightBottom.Value)

        Dim tx = ((rt + rb) - (lt + lb)) / 2 / w
        Dim ty = ((lt + rt) - (lb + rb)) / 2 / h
        Dim pitch = w * 1000 / CDbl(Me.nudPixelCount.Value)
        Me.lblPixelPitch.Text = String.Format("画素ピッチ {0:0.00}μm", pitch)

        Dim phi = Math.Atan2(h, w)
        Dim move = Function(sx As Integer, sy As Integer) radius * (tx * sx * Math.Cos(phi) + ty * sy * Math.Sin(phi))
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(String.Format("横方向の傾き {0:0.0}分 / 縦方向の傾き {1:0.0}分", Math.Atan(tx / 1000) * 180 / Math.PI * 60, Math.Atan(ty / 1000) * 180 / Math.PI * 60))
        sb.AppendLine(String.Format("半径{0}mmでの調整量 (+はレンズから遠ざける方向)", radius))
        sb.AppendLine(String.Format("  左上 {0:+0;-0;0}μm   右上 {1:+0;-0;0}μm", move(-1, 1), move(1, 1)))
        sb.AppendLine(String.Format("  左下 {0:+0;-0;0}μm   右下 {1:+0;-0;0}μm", move(-1, -1), move(1, -1)))
        Me.txtResult.Text = sb.ToString
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class

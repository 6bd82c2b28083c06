Public Class frmStarSoft
    ' ソフトフィルター効果: the dialog only supplies the four slider values; MainForm runs
    ' cEdge.StarSoft on the whole work image. The preview runs it on a crop around the brightest
    ' masked star.
    Private Const PreviewSize As Integer = 320

    Private mSaturationLevel As Single
    Private mMaxStarRadius As Single
    Private PreviewSrc As cTiff
    Private PreviewDst As cTiff
    Private ReadOnly Edge As New cEdge
    Private Initializing As Boolean = True

    Public Sub New()
        InitializeComponent()
        sliStarSoftSize.Value = My.Settings.StarSoftSize
        sliStarBrightLevel.Value = My.Settings.StarSoftBrightLevel
        sliBrightStarBrightness.Value = CInt(Val(My.Settings.StarSoftBrightStarBrightness))
        sliSaturation.Value = My.Settings.StarSoftSaturation
        Initializing = False
    End Sub

    ''' <summary>
    ''' tiff is the work image holding the star mask; saturationLevel its brightest masked value,
    ''' maxStarRadius the radius of its largest star.
    ''' </summary>
    Public Sub Init(tiff As cTiff, saturationLevel As Single, maxStarRadius As Single)
        mSaturationLevel = saturationLevel
        mMaxStarRadius = maxStarRadius
        PreviewSrc = Nothing
        If tiff Is Nothing OrElse tiff.IsEmpty Then Return
        ' The brightest masked pixel (mean of its samples) centres the preview crop.
        Dim spp As Integer = tiff.SamplesPerPixel
        Dim best As Integer = -1
        Dim bestValue As Single = Single.MinValue
        For i As Integer = 0 To tiff.MaskBuffer.Length - 1
            If tiff.MaskBuffer(i) = 0 Then Continue For
            Dim v As Single = 0
            For c As Integer = 0 To spp - 1
                v += tiff.ImgBuf(i * spp + c)
            Next
            If v > bestValue Then
                bestValue = v
                best = i
            End If
        Next
        Dim cx As Integer = If(best < 0, tiff.Width \ 2, best Mod tiff.Width)
        Dim cy As Integer = If(best < 0, tiff.Height \ 2, best \ tiff.Width)
        Dim w As Integer = Math.Min(PreviewSize, tiff.Width)
        Dim h As Integer = Math.Min(PreviewSize, tiff.Height)
        Dim x0 As Integer = Math.Max(0, Math.Min(tiff.Width - w, cx - w \ 2))
        Dim y0 As Integer = Math.Max(0, Math.Min(tiff.Height - h, cy - h \ 2))
        PreviewSrc = tiff.Crop(New Rectangle(x0, y0, w, h), True)
        RefreshPreview()
    End Sub

    Private Sub RefreshPreview()
        If Initializing OrElse PreviewSrc Is Nothing Then Return
        PreviewDst = Nothing
        Edge.StarSoft(PreviewSrc, PreviewDst, sliStarSoftSize.Value, sliStarBrightLevel.Value, sliBrightStarBrightness.Value, sliSaturation.Value, mMaxStarRadius, mSaturationLevel, 1)
        PictureBox1.Invalidate()
    End Sub

    Private Sub Sliders_ValueChanged(sender As Object, e As EventArgs) Handles sliStarSoftSize.ValueChanged, sliStarBrightLevel.ValueChanged, sliBrightStarBrightness.ValueChanged, sliSaturation.ValueChanged
        RefreshPreview()
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        ' Before StarSoft has run (or when the crop holds no star) the crop itself is shown.
        Dim t As cTiff = If(PreviewDst, PreviewSrc)
        If t Is Nothing Then Return
        Dim r As Double = Math.Min(PictureBox1.Width / t.Width, PictureBox1.Height / t.Height)
        Dim w As Integer = CInt(t.Width * r)
        Dim h As Integer = CInt(t.Height * r)
        e.Graphics.DrawImage(t.GetBitmap(False), (PictureBox1.Width - w) \ 2, (PictureBox1.Height - h) \ 2, w, h)
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        My.Settings.StarSoftSize = sliStarSoftSize.Value
        My.Settings.StarSoftBrightLevel = sliStarBrightLevel.Value
        My.Settings.StarSoftBrightStarBrightness = sliBrightStarBrightness.Value.ToString
        My.Settings.StarSoftSaturation = sliSaturation.Value
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmStarSoft_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmSoftFilterSize = Me.Size
            My.Settings.frmSoftFilterLocation = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmStarSoft_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.frmSoftFilterSize.IsEmpty = False Then
            Me.Size = My.Settings.frmSoftFilterSize
            Me.Location = My.Settings.frmSoftFilterLocation
        End If
    End Sub
End Class

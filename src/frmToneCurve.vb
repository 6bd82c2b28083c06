Public Class frmToneCurve
    ' トーンカーブ調整: the caller picks the output panel in cboTarget, then calls Apply on it.
    Public Event ProgressStart(Description As String, total As Integer)
    Public Event Progress(Description As String, progressValue As Integer)
    Public Event ProgressEnd()

    Private mSrcTiff As cTiff
    ' Reduced copy of SrcTiff and the same copy mapped through the curve, for the preview.
    Private PreviewBase As cTiff
    Private PreviewTiff As cTiff

    Public Sub New()
        InitializeComponent()
        SplineControl1.SplineControlData = New SplineControlDataClass("ToneCurve", Color.White, True, 0, 65535, 0, 65535, eIndicatorType.Brightness, eIndicatorType.Brightness)
    End Sub

    ''' <summary>
    ''' The image the curve is shown on. The preview works on a copy with its longer side at
    ''' most 600 pixels.
    ''' </summary>
    Public Property SrcTiff As cTiff
        Get
            Return mSrcTiff
        End Get
        Set(value As cTiff)
            mSrcTiff = value
            PreviewBase = Nothing
            PreviewTiff = Nothing
            If value Is Nothing OrElse value.IsEmpty Then Return
            Dim r As Double = Math.Min(1.0, 600 / Math.Max(value.Width, value.Height))
            PreviewBase = value.CloneAsStretchHQ(New Size(Math.Max(1, CInt(value.Width * r)), Math.Max(1, CInt(value.Height * r))), False)
            value.CopyStretchParameter(PreviewBase)
            RefreshPreview()
        End Set
    End Property

    ''' <summary>
    ''' The curve as a table of 65536 entries, one for each integer input level, each clamped to
    ''' 0..65535.
    ''' </summary>
    Private Function MakeTable() As Single()
        Dim lut(65535) As Single
        Dim sp As SplineControlDataClass = SplineControl1.SplineControlData
        For i As Integer = 0 To 65535
            lut(i) = CSng(Math.Max(0, Math.Min(65535, sp.SplineValue(i))))
        Next
        Return lut
    End Function

    ''' <summary>
    ''' Maps every sample of tiff through the curve, in place, interpolating the table between
    ''' integer levels. Raises ProgressStart, Progress (per row) and ProgressEnd.
    ''' </summary>
    Public Sub Apply(tiff As cTiff)
        Apply(tiff, MakeTable(), True)
    End Sub

    Private Sub Apply(tiff As cTiff, lut() As Single, withProgress As Boolean)
        If tiff Is Nothing OrElse tiff.IsEmpty Then Return
        Dim rowLen As Integer = tiff.Width * tiff.SamplesPerPixel
        If withProgress Then RaiseEvent ProgressStart("トーンカーブ調整", tiff.Height)
        For y As Integer = 0 To tiff.Height - 1
            For i As Integer = y * rowLen To (y + 1) * rowLen - 1
                Dim v As Single = Math.Max(0.0F, Math.Min(65535.0F, tiff.ImgBuf(i)))
                Dim n As Integer = CInt(Math.Floor(v))
                If n >= 65535 Then
                    tiff.ImgBuf(i) = lut(65535)
                Else
                    tiff.ImgBuf(i) = lut(n) + (lut(n + 1) - lut(n)) * (v - n)
                End If
            Next
            If withProgress Then RaiseEvent Progress("トーンカーブ調整", y + 1)
        Next
        tiff.ClearBitmap()
        tiff.ClearBmpBuf()
        If withProgress Then RaiseEvent ProgressEnd()
    End Sub

    Private Sub RefreshPreview()
        If PreviewBase Is Nothing Then Return
        PreviewTiff = PreviewBase.Clone(False)
        Apply(PreviewTiff, MakeTable(), False)
        PictureBox1.Invalidate()
    End Sub

    Private Sub SplineControl1_Changed(sender As Object) Handles SplineControl1.OnEndDragging
        RefreshPreview()
    End Sub

    Private Sub PictureBox1_Paint(sender As Object, e As PaintEventArgs) Handles PictureBox1.Paint
        If PreviewTiff Is Nothing Then Return
        ' Fits the preview inside the box at its own aspect ratio, centred.
        Dim r As Double = Math.Min(PictureBox1.Width / PreviewTiff.Width, PictureBox1.Height / PreviewTiff.Height)
        Dim w As Integer = CInt(PreviewTiff.Width * r)
        Dim h As Integer = CInt(PreviewTiff.Height * r)
        e.Graphics.DrawImage(PreviewTiff.GetBitmap(False), (PictureBox1.Width - w) \ 2, (PictureBox1.Height - h) \ 2, w, h)
    End Sub

    Private Sub PictureBox1_SizeChanged(sender As Object, e As EventArgs) Handles PictureBox1.SizeChanged
        PictureBox1.Invalidate()
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        SplineControl1.SplineControlData = New SplineControlDataClass("ToneCurve", Color.White, True, 0, 65535, 0, 65535, eIndicatorType.Brightness, eIndicatorType.Brightness)
        RefreshPreview()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub frmToneCurve_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmToneCurveSize = Me.Size
            My.Settings.frmToneCurvePos = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmToneCurve_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If My.Settings.frmToneCurveSize.IsEmpty = False Then
            Me.Size = My.Settings.frmToneCurveSize
            Me.Location = My.Settings.frmToneCurvePos
        End If
    End Sub
End Class

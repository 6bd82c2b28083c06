''' <summary>
''' Colour mapping of a 3-sample (SAO) image. First the narrow-band mix: Hα (the G sample) is
''' blended into R by My.Settings.AOO_R_Ha_blend % and OIII (the B sample) into G by
''' AOO_G_OIII_blend %, so 100/100 turns SAO into AOO. Then every colour goes through the Custom
''' table of cColorMapping, built from the chosen map type, saturation and hue-border shift.
''' </summary>
Public Class frmColorMapping

    Private ColorMap As New cColorMapping
    Private TableReady As Boolean = False
    Private Loading As Boolean = True

    Private SourceTiff As cTiff
    Private ThumbnailTiff As cTiff

    Public Sub New()
        InitializeComponent()
        nudHaBlend.Value = Math.Max(0, Math.Min(100, CDec(My.Settings.AOO_R_Ha_blend)))
        nudOIIIBlend.Value = Math.Max(0, Math.Min(100, CDec(My.Settings.AOO_G_OIII_blend)))
        cboMapType.SelectedIndex = cColorMapping.eMapType.Normal
        ' The fixed map types live in ColorMap.tif; without it only saturation and hue work.
        cboMapType.Enabled = ColorMap.HasMapTable
        nudOpacity.Enabled = ColorMap.HasMapTable
        Loading = False
    End Sub

    ''' <summary>Takes the source image (3 samples) and makes the preview from a reduced copy.</summary>
    Public Sub Init(tiff As cTiff)
        SourceTiff = tiff
        Dim n As Integer = Math.Max(1, CInt(Math.Ceiling(Math.Max(tiff.Width, tiff.Height) / picPreview.Width)))
        If n > 1 Then
            ThumbnailTiff = tiff.BinningClone(n, True, False)
        Else
            ThumbnailTiff = tiff.Clone
        End If
        RefreshPreview()
    End Sub

    ''' <summary>Rebuilds the Custom table from the controls.</summary>
    Private Sub BuildTable()
        ColorMap.InitCustom()
        If ColorMap.HasMapTable AndAlso nudOpacity.Value > 0 Then
            ColorMap.AddCustom(cboMapType.SelectedIndex, nudOpacity.Value)
        End If
        ColorMap.AddSaturationShift(nudSaturation.Value)
        If nudHueBorder.Value <> 0 Then ColorMap.AddHueBorderShift(nudHueBorder.Value)
        TableReady = True
    End Sub

    ''' <summary>Writes the mapped colours of src into dst (same size, 3 samples).</summary>
    Public Sub ApplyCustomColorMapping(dstTiff As cTiff, srcTiff As cTiff)
        If Not TableReady Then BuildTable()
        Dim ha As Double = nudHaBlend.Value / 100
        Dim o3 As Double = nudOIIIBlend.Value / 100
        Dim src() As Single = srcTiff.ImgBuf
        Dim dst() As Single = dstTiff.ImgBuf
        Dim w As Integer = srcTiff.Width
        Parallel.For(0, srcTiff.Height,
            Sub(y As Integer)
                For x As Integer = 0 To w - 1
                    Dim p As Integer = (y * w + x) * 3
                    Dim r As Double = src(p) * (1 - ha) + src(p + 1) * ha
                    Dim g As Double = src(p + 1) * (1 - o3) + src(p + 2) * o3
                    Dim c As PointF3D = ColorMap.GetMappedColor(cColorMapping.eMapType.Custom, New PointF3D(r, g, src(p + 2)))
                    dst(p) = Math.Max(0, Math.Min(65535, c.X))
                    dst(p + 1) = Math.Max(0, Math.Min(65535, c.Y))
                    dst(p + 2) = Math.Max(0, Math.Min(65535, c.Z))
                Next
            End Sub)
        dstTiff.ClearBmpBuf()
    End Sub

    Private Sub RefreshPreview()
        If Loading OrElse ThumbnailTiff Is Nothing Then Exit Sub
        Dim t As cTiff = ThumbnailTiff.Clone
        ApplyCustomColorMapping(t, ThumbnailTiff)
        picPreview.Image = t.GetBitmap
    End Sub

    Private Sub Blend_ValueChanged(sender As Object, e As EventArgs) Handles nudHaBlend.ValueChanged, nudOIIIBlend.ValueChanged
        RefreshPreview()
    End Sub

    Private Sub Map_Changed(sender As Object, e As EventArgs) Handles cboMapType.SelectedIndexChanged, nudOpacity.ValueChanged, nudSaturation.ValueChanged, nudHueBorder.ValueChanged
        TableReady = False
        RefreshPreview()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        My.Settings.AOO_R_Ha_blend = nudHaBlend.Value
        My.Settings.AOO_G_OIII_blend = nudOIIIBlend.Value
    End Sub

    Private Sub frmColorMapping_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only the normal-state bounds are stored.
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmColorMappingSize = Me.Size
            My.Settings.frmColorMappingPos = Me.Location
            My.Settings.Save()
        End If
    End Sub

    Private Sub frmColorMapping_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty size means nothing was saved yet; the designer size and position stay.
        If My.Settings.frmColorMappingSize.IsEmpty = False Then
            Me.Size = My.Settings.frmColorMappingSize
            Me.Location = My.Settings.frmColorMappingPos
        End If
    End Sub
End Class

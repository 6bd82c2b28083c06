''' <summary>
''' RGB channel mixer: each output channel is a percentage mix of the input R, G and B. Two
''' matrices are kept, one for RGB images (My.Settings.ChannelMixer1) and one for HOO images
''' (ChannelMixer2), each as nine percentages "outR←R,G,B, outG←R,G,B, outB←R,G,B";
''' ChannelMixerMode ("RGB"/"HOO") remembers which one is in use.
''' </summary>
Public Class frmChannelMixer

    Private nudMatrix(,) As NumericUpDown
    Private MatrixStr() As String
    Private ModeIndex As Integer = 0
    Private Loading As Boolean = False

    Private SourceTiff As cTiff
    Private ThumbnailTiff As cTiff

    Public Sub New()
        InitializeComponent()
        nudMatrix = New NumericUpDown(,) {{nudRR, nudRG, nudRB}, {nudGR, nudGG, nudGB}, {nudBR, nudBG, nudBB}}
        MatrixStr = {My.Settings.ChannelMixer1, My.Settings.ChannelMixer2}
        If My.Settings.ChannelMixerMode = "HOO" Then
            radHOO.Checked = True
        Else
            radRGB.Checked = True
        End If
        ModeIndex = IIf(radHOO.Checked, 1, 0)
        SetMatrix(MatrixStr(ModeIndex))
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

    ''' <summary>The current matrix as factors: Matrix(out, in) = percent / 100.</summary>
    Private Function GetMatrix() As Double(,)
        Dim m(2, 2) As Double
        For o As Integer = 0 To 2
            For i As Integer = 0 To 2
                m(o, i) = nudMatrix(o, i).Value / 100
            Next
        Next
        Return m
    End Function

    Private Function MatrixToString() As String
        Dim s As New List(Of String)
        For o As Integer = 0 To 2
            For i As Integer = 0 To 2
                s.Add(CInt(nudMatrix(o, i).Value).ToString)
            Next
        Next
        Return String.Join(",", s)
    End Function

    ''' <summary>Sets the nine percentages from a setting string; a malformed string gives the identity.</summary>
    Private Sub SetMatrix(str As String)
        Dim v() As String = IIf(str Is Nothing, "", str).Split(","c)
        Loading = True
        For o As Integer = 0 To 2
            For i As Integer = 0 To 2
                Dim d As Decimal = IIf(o = i, 100D, 0D)
                If v.Length = 9 Then d = CDec(Val(v(o * 3 + i)))
                nudMatrix(o, i).Value = Math.Max(nudMatrix(o, i).Minimum, Math.Min(nudMatrix(o, i).Maximum, d))
            Next
        Next
        Loading = False
        RefreshPreview()
    End Sub

    ''' <summary>
    ''' Writes the mix of src into dst (same size, 3 samples), clipped to 0..65535, and rebuilds
    ''' dst's bitmap.
    ''' </summary>
    Public Sub ApplyChannelMix(dstTiff As cTiff, srcTiff As cTiff)
        Dim m(,) As Double = GetMatrix()
        Dim src() As Single = srcTiff.ImgBuf
        Dim dst() As Single = dstTiff.ImgBuf
        Dim w As Integer = srcTiff.Width
        Parallel.For(0, srcTiff.Height,
            Sub(y As Integer)
                For x As Integer = 0 To w - 1
                    Dim p As Integer = (y * w + x) * 3
                    Dim r As Double = src(p), g As Double = src(p + 1), b As Double = src(p + 2)
                    For o As Integer = 0 To 2
                        Dim v As Double = m(o, 0) * r + m(o, 1) * g + m(o, 2) * b
                        If v < 0 Then v = 0
                        If v > 65535 Then v = 65535
                        dst(p + o) = v
                    Next
                Next
            End Sub)
        dstTiff.ClearBmpBuf()
        dstTiff.RefreshBitmap()
    End Sub

    Private Sub RefreshPreview()
        If Loading OrElse ThumbnailTiff Is Nothing Then Exit Sub
        Dim t As cTiff = ThumbnailTiff.Clone
        ApplyChannelMix(t, ThumbnailTiff)
        picPreview.Image = t.GetBitmap
    End Sub

    Private Sub nudMatrix_ValueChanged(sender As Object, e As EventArgs) Handles nudRR.ValueChanged, nudRG.ValueChanged, nudRB.ValueChanged,
        nudGR.ValueChanged, nudGG.ValueChanged, nudGB.ValueChanged, nudBR.ValueChanged, nudBG.ValueChanged, nudBB.ValueChanged
        RefreshPreview()
    End Sub

    ''' <summary>Switching between the RGB and HOO matrices keeps the edits of the one left.</summary>
    Private Sub radMode_CheckedChanged(sender As Object, e As EventArgs) Handles radRGB.CheckedChanged, radHOO.CheckedChanged
        If nudMatrix Is Nothing OrElse Not CType(sender, RadioButton).Checked Then Exit Sub
        MatrixStr(ModeIndex) = MatrixToString()
        ModeIndex = IIf(radHOO.Checked, 1, 0)
        SetMatrix(MatrixStr(ModeIndex))
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        MatrixStr(ModeIndex) = MatrixToString()
        My.Settings.ChannelMixer1 = MatrixStr(0)
        My.Settings.ChannelMixer2 = MatrixStr(1)
        My.Settings.ChannelMixerMode = IIf(ModeIndex = 1, "HOO", "RGB")
    End Sub
End Class

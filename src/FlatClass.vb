''' <summary>
''' Flat (shading) correction of SrcTiff by FlatTiff. The result is written into the pixels of the
''' DstTiff object the caller already holds (frmFlat keeps it as its preview, MainForm as Tiff3).
''' The arithmetic is cCalibration's: ShadingDivision for division, ShadingSubtraction for
''' subtraction. This class only prepares the flat those two read: the bias pedestal removed,
''' the per-channel strength and the X/Y gain profiles folded in.
''' </summary>
Public Class FlatClass
    Public SrcTiff As cTiff = Nothing
    Public FlatTiff As cTiff = Nothing
    Public DstTiff As cTiff = Nothing

    ' Starting values are those frmFlat saved last; MainForm does not copy Bias from the dialog.
    Public FlatMode As eFlatCorrectionMode = CType(My.Settings.FlatMode, eFlatCorrectionMode)
    Public KeepLuminance As Boolean = My.Settings.KeepLuminance
    ''' <summary>
    ''' ADU pedestal of the flat (バイアス輝度), removed from the flat before its ratio is taken.
    ''' </summary>
    Public Bias As Integer = My.Settings.BiasLevel

    ''' <summary>
    ''' Strength per channel, -50 (弱) .. +50 (強), 0 = as measured. A strength s applies the
    ''' correction to the power 1 + s / 100. A 1-sample image uses AdjustLevelR.
    ''' </summary>
    Public AdjustLevelR As Integer = 0
    Public AdjustLevelG As Integer = 0
    Public AdjustLevelB As Integer = 0
    Public AdjustLevelL As Integer = 0

    ''' <summary>
    ''' Gain profiles along X and Y, measured from the image centre (0) to the edge (1). Gain 1 is
    ''' no change; the defaults are flat at 1.
    ''' </summary>
    Public SplineRX As SplineControlDataClass = NewGainProfile("RX")
    Public SplineRY As SplineControlDataClass = NewGainProfile("RY")

    Public Sub New()
    End Sub

    Public Sub New(ByVal src As cTiff, ByVal flat As cTiff, ByVal dst As cTiff)
        SrcTiff = src
        FlatTiff = flat
        DstTiff = dst
    End Sub

    Private Shared Function NewGainProfile(ByVal name As String) As SplineControlDataClass
        Return New SplineControlDataClass(name, Color.White, False, 0.0, 1.0, 0.5, 1.5, eIndicatorType.ScaleLine, eIndicatorType.ScaleLine)
    End Function

    Private Function AdjustLevel(ByVal channel As Integer) As Integer
        Select Case channel
            Case 1
                Return AdjustLevelG
            Case 2
                Return AdjustLevelB
            Case Else
                Return AdjustLevelR
        End Select
    End Function

    ''' <summary>
    ''' Corrects SrcTiff into DstTiff. Does nothing while an image is missing (frmFlat sets its
    ''' sliders before the thumbnails exist) or when DstTiff does not match SrcTiff.
    ''' </summary>
    Public Sub ExecuteCorrection()
        If SrcTiff Is Nothing Or FlatTiff Is Nothing Or DstTiff Is Nothing Then Exit Sub
        If SrcTiff.NoImageData Then SrcTiff.Reload("", True)
        If FlatTiff.NoImageData Then FlatTiff.Reload("", True)
        If SrcTiff.ImgBuf Is Nothing Or FlatTiff.ImgBuf Is Nothing Or DstTiff.ImgBuf Is Nothing Then Exit Sub
        If DstTiff.ImgBuf.Length <> SrcTiff.ImgBuf.Length Or DstTiff.SamplesPerPixel <> SrcTiff.SamplesPerPixel Then Exit Sub

        ' Every run starts again from the source, so sliders can be moved back and forth.
        Array.Copy(SrcTiff.ImgBuf, DstTiff.ImgBuf, SrcTiff.ImgBuf.Length)
        DstTiff.FlatField = False
        DstTiff.ShadingSubtracted = False

        Dim spp As Integer = DstTiff.SamplesPerPixel
        Dim w As Integer = DstTiff.Width
        Dim h As Integer = DstTiff.Height

        ' The flat is brought to the target's channels and size, as ShadingDivision does.
        Dim flat As cTiff = FlatTiff
        If flat.SamplesPerPixel = 3 And spp = 1 Then
            flat = flat.CloneAsMono(eRGB.Luminance)
        ElseIf flat.SamplesPerPixel = 1 And spp = 3 Then
            flat = flat.CloneAsRGB()
        End If
        If flat.Size.ToString <> DstTiff.Size.ToString Then
            flat = flat.CloneAsStretch(DstTiff.Size, False)
        ElseIf flat Is FlatTiff Then
            flat = flat.Clone(False)
        End If

        ' Gain along each axis, from the centre (0) to the edge (1).
        Dim gx(w - 1) As Double
        Dim gy(h - 1) As Double
        For x As Integer = 0 To w - 1
            gx(x) = SplineRX.SplineValue(Math.Abs(x - (w - 1) / 2.0) / Math.Max(1.0, (w - 1) / 2.0))
        Next
        For y As Integer = 0 To h - 1
            gy(y) = SplineRY.SplineValue(Math.Abs(y - (h - 1) / 2.0) / Math.Max(1.0, (h - 1) / 2.0))
        Next

        Dim srcMean(spp - 1) As Double
        For j As Integer = 0 To spp - 1
            Dim sum As Double = 0
            Dim fsum As Double = 0
            For i As Integer = 0 To w * h - 1
                sum += SrcTiff.ImgBuf(i * spp + j)
                fsum += flat.ImgBuf(i * spp + j) - Bias
            Next
            srcMean(j) = sum / (w * h)
            Dim mean As Double = fsum / (w * h)
            If mean < 1 Then mean = 1
            Dim power As Double = 1.0 + AdjustLevel(j) / 100.0

            For y As Integer = 0 To h - 1
                For x As Integer = 0 To w - 1
                    Dim p As Integer = (y * w + x) * spp + j
                    Dim v As Double = flat.ImgBuf(p) - Bias
                    Dim g As Double = gx(x) * gy(y)
                    If FlatMode = eFlatCorrectionMode.Division Then
                        ' ShadingDivision multiplies by mean / flat, so this flat gives
                        ' (mean / v) ^ power * gain.
                        If v < 1 Then v = 1
                        If g <= 0 Then g = 1
                        flat.ImgBuf(p) = CSng(mean * (v / mean) ^ power / g)
                    Else
                        ' ShadingSubtraction removes flat - mean, here (v - mean) * power * gain.
                        flat.ImgBuf(p) = CSng(mean + (v - mean) * power * g)
                    End If
                Next
            Next
        Next

        Dim calibration As New cCalibration
        calibration.TargetTiff = DstTiff
        calibration.ShadingTiff = flat
        calibration.ShadingPower = 100
        If FlatMode = eFlatCorrectionMode.Division Then
            calibration.ShadingDivision()
        Else
            ' ShadingSubtraction also scales by the target/flat exposure ratio, which this
            ' correction does not want: cancel it through the power.
            Dim srcExp As Double = flat.ExposureValue
            Dim tgtExp As Double = DstTiff.ExposureValue
            If srcExp > 0 And tgtExp > 0 Then calibration.ShadingPower = 100 * srcExp / tgtExp
            calibration.ShadingSubtraction()
        End If

        ' Keep luminance: each channel ends with the source's mean level.
        If KeepLuminance Then
            For j As Integer = 0 To spp - 1
                Dim sum As Double = 0
                For i As Integer = 0 To w * h - 1
                    sum += DstTiff.ImgBuf(i * spp + j)
                Next
                Dim dstMean As Double = sum / (w * h)
                For i As Integer = 0 To w * h - 1
                    If FlatMode = eFlatCorrectionMode.Division Then
                        If dstMean <> 0 Then DstTiff.ImgBuf(i * spp + j) = CSng(DstTiff.ImgBuf(i * spp + j) * srcMean(j) / dstMean)
                    Else
                        DstTiff.ImgBuf(i * spp + j) = CSng(DstTiff.ImgBuf(i * spp + j) + srcMean(j) - dstMean)
                    End If
                Next
            Next
        End If
        DstTiff.IsSaved = False
    End Sub
End Class

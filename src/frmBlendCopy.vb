''' <summary>
''' Shows a live preview of combining a source image with a destination image under one of several
''' copy modes and a percentage weight. Init picks a binning factor that keeps the preview at or
''' below 786,432 pixels, binning-clones the source into a preview image and gives it to ImageBox1.
''' Each mode-button or ratio-control change re-reads the whole control state through the CopyMode
''' and BlendRatio properties, whose setters run BlendCopy into the preview and redraw it. Control
''' changes before Init render nothing, because BlendCopy returns early when an image is missing.
''' </summary>
Public Class frmBlendCopy

    ''' <summary>
    ''' Raised around a BlendCopy pass only when the target has the same width as the source, so
    ''' binned preview renders show no progress.
    ''' </summary>
    Public Event BeginProgress(sender As Object, description As String)
    Public Event EndProgress(sender As Object)

    Private srcTiff As cTiff
    Private dstTiff As cTiff
    ''' <summary>
    ''' Preview image written by BlendCopy; the source width divided by its width gives the sampling
    ''' stride.
    ''' </summary>
    Private blendedTiff As cTiff
    ''' <summary>
    ''' Binning factor chosen in Init; BlendCopy works out its stride from the image widths and does
    ''' not read this field.
    ''' </summary>
    Private binningNum As Integer

    Public Sub Init(src As cTiff, dst As cTiff)
        Dim w As Integer = src.Width
        Dim h As Integer = src.Height
        Dim bn As Integer = 1
        ' Grows bn from 1 until (Width\bn)*(Height\bn) is at most 786,432 pixels. Example:
        ' 2048x1536 is 3,145,728, too many; bn=2 gives 1024x768 = 786,432, which ends the loop. A
        ' small image keeps bn=1 and gets a full-size preview.
        Do While w * h > 3 * 1024 * 1024 / 4
            bn += 1
            w = src.Width \ bn
            h = src.Height \ bn
        Loop
        binningNum = bn
        srcTiff = src
        dstTiff = dst
        ' Until a mode or ratio change triggers BlendCopy, the preview shows only the binned
        ' source.
        blendedTiff = srcTiff.BinningClone(binningNum, True, False)
        ImageBox1.Tiff = blendedTiff
    End Sub

    Public Property CopyMode As eCopyMode
        Get
            ' Buttons are tested in order and a later checked one wins; with none of them checked
            ' the mode is Normal.
            Dim mode = eCopyMode.Normal
            If radAdd.Checked Then mode = eCopyMode.Add
            If radSub.Checked Then mode = eCopyMode.Substruct
            If radSub2.Checked Then mode = eCopyMode.Substruct2
            If radBrighter.Checked Then mode = eCopyMode.Brighter
            If radDarker.Checked Then mode = eCopyMode.Darker
            Return mode
        End Get
        Set(value As eCopyMode)
            ' Setting Checked on a button that is already checked raises no CheckedChanged, so the
            ' handler's self-assignment does not loop back into this setter.
            Select Case value
                Case eCopyMode.Add
                    radAdd.Checked = True
                Case eCopyMode.Substruct
                    radSub.Checked = True
                Case eCopyMode.Substruct2
                    radSub2.Checked = True
                Case eCopyMode.Brighter
                    radBrighter.Checked = True
                Case eCopyMode.Darker
                    radDarker.Checked = True
                Case Else
                    radNormal.Checked = True
            End Select
            BlendCopy(srcTiff, dstTiff, blendedTiff, value, Me.BlendRatio)
            ImageBox1.Redraw()
        End Set
    End Property

    Public Property BlendRatio As Single
        Get
            Dim ratio As Single
            ' In ratio-1 mode the number box is the source percentage itself; otherwise the two
            ' counts give src*100/(src+dst), so counts 1 and 3 give 25, and both zero gives 100,
            ' the source alone.
            If radRatio1.Checked Then
                ratio = Me.ntxBlendRatio.Value
            Else
                If Me.ntxSrc.Value + Me.ntxDst.Value = 0 Then
                    ratio = 100
                Else
                    ratio = Me.ntxSrc.Value * 100 / (Me.ntxSrc.Value + Me.ntxDst.Value)
                End If
            End If
            Return ratio
        End Get
        Set(value As Single)
            ' The assigned value is discarded; the render re-reads CopyMode and BlendRatio from
            ' the controls and is skipped until Init has supplied both images.
            If Not (srcTiff Is Nothing Or dstTiff Is Nothing) Then
                BlendCopy(srcTiff, dstTiff, blendedTiff, Me.CopyMode, Me.BlendRatio)
                ImageBox1.Redraw()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Writes every sample channel of targetTiff from srcTiff and dstTiff samples at the same
    ''' position. Both inputs are read at one interleaved offset built from dstTiff's width, so they
    ''' must share size and layout.
    ''' </summary>
    Public Sub BlendCopy(ByVal srcTiff As cTiff, ByVal dstTiff As cTiff, ByVal targetTiff As cTiff, ByVal copyMode As eCopyMode, ByVal blendRatio As Single)
        If srcTiff Is Nothing Then Return
        If dstTiff Is Nothing Then Return
        If targetTiff Is Nothing Then Return
        ' Integer stride between the full images and the target; it equals the binning factor when
        ' the target came from Init.
        Dim ratio As Integer = srcTiff.Width \ targetTiff.Width
        Dim dstSrcWdt As Integer = dstTiff.Width
        Dim dstTgtWdt As Integer = targetTiff.Width
        Dim spp As Integer = dstTiff.SamplesPerPixel
        Dim skipNum As Integer = ratio * spp
        If ratio = 1 Then RaiseEvent BeginProgress(Me, "処理中...")
        Select Case copyMode
            Case eCopyMode.Normal
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        ' Offsets are (row*width + column)*spp + channel. Target row yTgt reads
                        ' source row yTgt*ratio, and each target step skips ratio source pixels,
                        ' so one pixel per ratio-by-ratio block is taken, without averaging.
                        ' Example: ratio 2, spp 3, width 4000, yTgt 5, channel 1 gives iSrc
                        ' 120001, advancing by 6, and iTgt 30001 for a 2000-wide target, advancing
                        ' by 3.
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' blendRatio is the source percentage: src 1000, dst 2000 and ratio 25
                            ' give (25000+150000)/100 = 1750.
                            targetTiff.ImgBuf(iTgt) = (src * blendRatio + dst * (100 - blendRatio)) / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    ' After each channel is written, its display levels are reset to the full 0 to
                    ' 65535 range.
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
            Case eCopyMode.Add
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' Here blendRatio weights the destination and the source is added
                            ' whole: src 1000, dst 2000 and ratio 25 give 1500.
                            targetTiff.ImgBuf(iTgt) = src + dst * blendRatio / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
            Case eCopyMode.Substruct
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' Destination minus the weighted source: src 1000, dst 2000 and ratio
                            ' 50 give 1500.
                            targetTiff.ImgBuf(iTgt) = dst - src * blendRatio / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
            Case eCopyMode.Substruct2
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' Reverse of Substruct: source minus the weighted destination.
                            targetTiff.ImgBuf(iTgt) = src - dst * blendRatio / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
            Case eCopyMode.Brighter
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' src is raised to the larger sample before mixing, so ratio 100
                            ' yields the per-sample maximum and ratio 0 yields the destination.
                            If src < dst Then src = dst
                            targetTiff.ImgBuf(iTgt) = (src * blendRatio + dst * (100 - blendRatio)) / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
            Case eCopyMode.Darker
                For smpl = 0 To dstTiff.SamplesPerPixel - 1
                    For yTgt = 0 To targetTiff.Height - 1
                        Dim iSrc As Integer = (yTgt * ratio * dstSrcWdt) * spp + smpl
                        Dim iTgt As Integer = yTgt * dstTgtWdt * spp + smpl
                        For xTgt = 0 To targetTiff.Width - 1
                            Dim src As Single = srcTiff.Img(iSrc)
                            Dim dst As Single = dstTiff.Img(iSrc)
                            ' src is lowered to the smaller sample before mixing, so ratio 100
                            ' yields the per-sample minimum.
                            If src > dst Then src = dst
                            targetTiff.ImgBuf(iTgt) = (src * blendRatio + dst * (100 - blendRatio)) / 100
                            iSrc += skipNum
                            iTgt += spp
                        Next
                    Next
                    targetTiff.LevelMin(smpl) = 0
                    targetTiff.LevelMax(smpl) = 65535
                Next
        End Select
        ' Resetting the bitmap state and clearing its buffer drops any bitmap built from the
        ' earlier samples.
        targetTiff.BitmapCondition = cTiff.eBitmapCondition.None
        targetTiff.ClearBmpBuf()
        If ratio = 1 Then RaiseEvent EndProgress(Me)
    End Sub

    Private Sub copyMode_CheckedChanged(sender As Object, e As EventArgs) Handles radDarker.CheckedChanged, radBrighter.CheckedChanged, radSub.CheckedChanged, radAdd.CheckedChanged, radNormal.CheckedChanged
        ' The self-assignment runs the setter, which re-reads the checked button and renders; one
        ' click can raise this event for both the button being unchecked and the one being
        ' checked.
        CopyMode = CopyMode
    End Sub

    Private Sub ntxBlendRatio_TextChanged(sender As Object, e As EventArgs) Handles ntxBlendRatio.ValueChanged
        ' Percentage-box edits matter only in ratio-1 mode; the self-assignment re-renders through
        ' the BlendRatio setter.
        If radRatio1.Checked Then
            BlendRatio = BlendRatio
        End If
    End Sub

    Private Sub ntxSrc_ntxDst_TextChanged(sender As Object, e As EventArgs) Handles ntxSrc.ValueChanged, ntxDst.ValueChanged
        ' Any count change, including a zero source count, re-renders in count mode.
        If radRatio2.Checked Then
            ' With a zero source count and a nonzero destination count the ratio reads 0, so the
            ' render shows the destination alone.
            BlendRatio = BlendRatio
        End If
    End Sub

End Class

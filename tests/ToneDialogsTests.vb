Imports FlatAide

''' <summary>
''' The tone, shading, star and caption dialogs, each through the public path its MainForm caller
''' uses, on images made here.
''' </summary>
Public Class ToneDialogsTests

    Private Shared Function MakeMono(w As Integer, h As Integer, f As Func(Of Integer, Integer, Single)) As cTiff
        Dim t As New cTiff(w, h, 16, 1)
        For y = 0 To h - 1
            For x = 0 To w - 1
                t.ImgBuf(y * w + x) = f(x, y)
            Next
        Next
        Return t
    End Function

    <Fact>
    Public Sub Level_ValuesAppliedAsTheLevelJobDoes_ChangeAKnownPixel()
        Dim src = MakeMono(8, 8, Function(x, y) 17000)
        Using frm As New frmLevel
            frm.cboTarget.SelectedIndex = 0
            frm.SrcTiff = src
            ' What a drag of the Histogram's handles writes: black 1000, white 33000.
            frm.Tiff.LevelMin(0) = 1000
            frm.Tiff.LevelMax(0) = 33000
            frm.nudGamma.Value = 2D
            Assert.False(frm.DDPEnabled)
            Assert.Equal(1.0#, frm.SaturationValue)

            ' MainForm.5.vb cmdLevelStretch, the DDP/gamma/saturation branch.
            Dim dst As cTiff = src
            frm.Tiff.CopyStretchParameter(dst)
            dst.DDPMethod = frm.DDPMethod
            dst.DDPEnabled = frm.DDPEnabled
            dst.DDPThreshold = frm.DDPTherashold
            dst.DDPEnhance(eRGB.Red) = frm.DDPEnhance(eRGB.Red)
            dst.DDPLRatio = CSng(frm.DDPLRatio / 100)
            dst.DDPBlendRatio = frm.DDPBlendRatio
            dst.GammaCorrectEnabled = (frm.GammaValue <> 1.0#)
            dst.GammaValue = frm.GammaValue
            dst.SaturationValue = frm.SaturationValue
            dst.ApplyLevel()
        End Using
        ' (17000 - 1000) / 32000 = 0.5, and gamma 2 gives 0.5 ^ (1/2).
        Assert.InRange(src.ImgBuf(3 * 8 + 3), 65535 * Math.Sqrt(0.5) - 40, 65535 * Math.Sqrt(0.5) + 40)
    End Sub

    <Fact>
    Public Sub ToneCurve_Apply_BrightensMidGreyKeepsBlackAndWhite()
        Dim t = MakeMono(3, 2, Function(x, y) {0.0F, 32768.0F, 65535.0F}(x))
        Dim starts = 0, ends = 0, lastRow = 0
        Using frm As New frmToneCurve
            frm.SplineControl1.SplineControlData.AnchorList = New List(Of PointF) From {
                New PointF(0, 0), New PointF(32768, 49152), New PointF(65535, 65535)}
            ' A click near the curve on the plot's left edge (X = XMin), 20 px above the first anchor,
            ' must add no anchor: the curve stays as it was.
            Dim plot = CType(GetType(SplineControl).GetField("PlotArea", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm.SplineControl1), Rectangle)
            For Each m In {"OnMouseMove", "OnMouseDown", "OnMouseUp"}
                GetType(Control).GetMethod(m, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm.SplineControl1.PictureBox1, {New MouseEventArgs(MouseButtons.Left, 1, plot.X, plot.Bottom - 20, 0)})
            Next
            AddHandler frm.ProgressStart, Sub(d, total) starts += 1
            AddHandler frm.Progress, Sub(d, v) lastRow = v
            AddHandler frm.ProgressEnd, Sub() ends += 1
            frm.Apply(t)
        End Using
        Assert.DoesNotContain(t.ImgBuf, Function(v) Single.IsNaN(v))
        Assert.InRange(t.ImgBuf(0), 0, 1)
        Assert.InRange(t.ImgBuf(1), 49151, 49153)
        Assert.InRange(t.ImgBuf(2), 65534, 65535)
        Assert.Equal(t.ImgBuf(1), t.ImgBuf(4))
        Assert.Equal({1, 1, 2}, {starts, ends, lastRow})
    End Sub

    <Fact>
    Public Sub MakeShading_OfAVignettedFrame_IsSmoothAndLiesUnderTheStars()
        Const W = 120, H = 90
        Dim vignette As Func(Of Integer, Integer, Single) =
            Function(x, y) CSng(20000 * (1 - 0.4 * ((x - 60) ^ 2 + (y - 45) ^ 2) / (75 ^ 2)))
        Dim stars = {New Point(20, 20), New Point(60, 45), New Point(100, 70), New Point(95, 15)}
        Dim src = MakeMono(W, H, vignette)
        For Each s In stars
            For dy = -1 To 1
                For dx = -1 To 1
                    src.ImgBuf((s.Y + dy) * W + s.X + dx) = 60000
                    src.SetMask(s.X + dx, s.Y + dy, eMask.Threshold)
                Next
            Next
        Next
        Dim shading As cTiff
        Using frm As New frmMakeShadingImage
            frm.SrcTiff = src
            frm.ProgressEnabled = True
            shading = frm.CreateShadingTiff()
        End Using

        Assert.Equal(New Size(W, H), New Size(shading.Width, shading.Height))
        Assert.Equal(60000.0F, src.ImgBuf(45 * W + 60))
        For Each s In stars
            Dim v = shading.ImgBuf(s.Y * W + s.X)
            Assert.InRange(v, vignette(s.X, s.Y) * 0.97, vignette(s.X, s.Y) * 1.03)
        Next
        ' Smooth: no step along a row or a column bends by more than a few counts.
        For y = 1 To H - 2
            For x = 1 To W - 2
                Dim c = shading.ImgBuf(y * W + x)
                Assert.InRange(shading.ImgBuf(y * W + x - 1) - 2 * c + shading.ImgBuf(y * W + x + 1), -30, 30)
                Assert.InRange(shading.ImgBuf((y - 1) * W + x) - 2 * c + shading.ImgBuf((y + 1) * W + x), -30, 30)
            Next
        Next
    End Sub

    <Fact>
    Public Sub StarSoft_SliderValuesRunByTheJob_SpreadAHaloAroundTheStar()
        Dim work = MakeMono(41, 41, Function(x, y) 1000)
        For dy = -1 To 1
            For dx = -1 To 1
                work.ImgBuf((20 + dy) * 41 + 20 + dx) = 50000
                work.SetMask(20 + dx, 20 + dy, eMask.Threshold)
            Next
        Next
        Dim sat As Single = work.MaxMaskedPixelValue
        Dim rad = CSng(Math.Sqrt(9 / Math.PI))
        Dim result As cTiff = Nothing
        Using frm As New frmStarSoft
            frm.Init(work, sat, rad)
            frm.sliStarSoftSize.Value = 200
            ' MainForm.6.vb CmdStarSoft: the work image in, the result out.
            Call New cEdge().StarSoft(work, result, frm.sliStarSoftSize.Value, frm.sliStarBrightLevel.Value, frm.sliBrightStarBrightness.Value, frm.sliSaturation.Value, rad, sat, 1)
        End Using
        Assert.True(result.ImgBuf(20 * 41 + 23) > 1000)
        Assert.Equal(1000.0F, result.ImgBuf(0))
    End Sub

    <Fact>
    Public Sub AddCaption_ChangesPixelsOnlyInsideItsBox()
        Dim src As New cTiff(200, 100, 16, 3)
        For i = 0 To src.ImgBuf.Length - 1
            src.ImgBuf(i) = 1000
        Next
        Dim result As cTiff
        Dim box As Rectangle
        Using dlg As New dlgAddCaption
            dlg.txtCaption.Text = "M42"
            dlg.FontDialog1.Font = New Font(FontFamily.GenericSansSerif, 20)
            dlg.FontDialog1.Color = Color.White
            dlg.cboPosition.SelectedIndex = 3
            result = dlg.CreateCaptionTiff(src)
            box = dlg.CaptionRectangle(src)
        End Using
        Assert.True(box.Right <= 200 - 8 And box.Bottom <= 100 - 8 And box.Width > 20)
        Assert.All(src.ImgBuf, Sub(v) Assert.Equal(1000.0F, v))
        Dim changedInside = 0
        For y = 0 To 99
            For x = 0 To 199
                For c = 0 To 2
                    Dim v = result.ImgBuf((y * 200 + x) * 3 + c)
                    If box.Contains(x, y) Then
                        If v <> 1000 Then changedInside += 1
                    Else
                        Assert.Equal(1000.0F, v)
                    End If
                Next
            Next
        Next
        Assert.True(changedInside > 30)
    End Sub

    <Fact>
    Public Sub SectionChart_Disp_ClipsTheRowAndToleratesNoImage()
        Dim t = MakeMono(3, 2, Function(x, y) 100 * (y * 3 + x))
        Using frm As New frmSectionChart
            frm.Disp(0, 0, Nothing)
            Assert.Null(frm.RowValues)
            frm.Disp(1, 5, t)
            Assert.Null(frm.RowValues)
            frm.Disp(1, 1, t)
            Assert.Equal(0, frm.StartX)
            Assert.Equal({300.0F, 400.0F, 500.0F}, Enumerable.Range(0, 3).Select(Function(i) frm.RowValues(0, i)))
        End Using
    End Sub

    <Fact>
    Public Sub MessageBox_NearTheScreenCornerStaysOnScreen()
        Using frm As New dlgMessageBox
            Dim area = Screen.PrimaryScreen.WorkingArea
            frm.SetTextAndPos("保存しますか?", New Point(area.Right - 2, area.Bottom - 2))
            Assert.True(area.Contains(New Rectangle(frm.Location, frm.Size)))
            Assert.Equal("保存しますか?", frm.lblMessage.Text)
        End Using
    End Sub

    <Fact>
    Public Sub FitToReferenceTone_MapsTheImageOntoTheReference()
        Dim src = MakeMono(64, 64, Function(x, y) 2000 + (x * 64 + y) * 3)
        Dim ref = MakeMono(64, 64, Function(x, y) 5000 + (x * 64 + y) * 6)
        Dim fit = frmFitToReferenceTone.FitTone(src, ref)
        For i = 0 To fit.ImgBuf.Length - 1 Step 97
            Assert.InRange(fit.ImgBuf(i), ref.ImgBuf(i) - 100, ref.ImgBuf(i) + 100)
        Next
        Assert.Equal(2000.0F, src.ImgBuf(0))
    End Sub
End Class

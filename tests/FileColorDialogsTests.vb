Imports FlatAide

''' <summary>
''' The file and colour dialogs, each driven the way its MainForm caller drives it (MainForm.4.vb
''' cmdRGBSave, MainForm.6.vb MultiChannelLoadImage/DualFileLoadImage, MainForm.7.vb
''' tsmTileLoad_Click/tsmAOO2SAO_Click/tsmRGBChannelMixer_Click, MainForm.5.vb SAO_AOO_Convert).
''' </summary>
Public Class FileColorDialogsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "fcd_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>A w×h image with spp samples; sample (x, y, c) = base + 1000*c + 10*x + y.</summary>
    Private Shared Function MakeTiff(w As Integer, h As Integer, spp As Integer, base As Single) As cTiff
        Dim t As New cTiff(w, h, 16, spp)
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                For c As Integer = 0 To spp - 1
                    t.ImgBuf((y * w + x) * spp + c) = base + 1000 * c + 10 * x + y
                Next
            Next
        Next
        Return t
    End Function

    Private Shared Function RGB(r As Single, g As Single, b As Single) As cTiff
        Dim t As New cTiff(1, 1, 16, 3)
        t.ImgBuf(0) = r : t.ImgBuf(1) = g : t.ImgBuf(2) = b
        Return t
    End Function

    <Fact>
    Public Sub RgbSplitSave_WritesOneMonoFilePerChannel()
        Dim tiff As cTiff = MakeTiff(3, 2, 3, 5000)
        Using frm As New frmMultiSave
            frm.chk48bit.Visible = True
            frm.Mode = 0
            frm.BaseFileName = Path.Combine(Dir, "m31.tif")
            Dim OutFileName() As String = {frm(0), frm(1), frm(2)}
            Assert.Equal(3, OutFileName.Distinct.Count)
            For i As Integer = 0 To 2
                Assert.Equal(Dir, Path.GetDirectoryName(OutFileName(i)))
                Dim channel As cTiff = tiff.CloneAsMono(i)
                If frm.chk48bit.Checked Then channel.ChangeToRGBColor()
                Assert.False(channel.Save(OutFileName(i)))
            Next
            For i As Integer = 0 To 2
                Dim back As New cTiff(OutFileName(i), False, False)
                Assert.Equal(1, back.SamplesPerPixel)
                Assert.Equal(5000 + 1000 * i + 21, back.ImgBuf(1 * 3 + 2), 0)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub DivideSave_NamesEveryTileOnce()
        Using frm As New frmMultiSave
            frm.Mode = 1
            frm.BaseFileName = Path.Combine(Dir, "m31.fits")
            frm.nudDivX.Value = 3
            frm.nudDivY.Value = 2
            Dim names As New List(Of String)
            For y As Integer = 0 To frm.DivY - 1
                For x As Integer = 0 To frm.DivX - 1
                    names.Add(frm(x, y))
                Next
            Next
            Assert.Equal(6, names.Distinct.Count)
            Assert.All(names, Sub(n) Assert.EndsWith(".fits", n))
        End Using
    End Sub

    <Fact>
    Public Sub MultiChannelLoad_WeightsFollowTheLoadedFilesAcrossAGap()
        Using dlg As New DlgMultiChannelLoad
            dlg.txtFile1.Text = "a.tif" : dlg.txtFile3.Text = "b.tif"
            dlg.nudR1.Value = 70 : dlg.nudR3.Value = 30
            dlg.nudB1.Value = 0 : dlg.nudB3.Value = 100
            Assert.Equal("", dlg.FileName(1))
            Assert.Equal("", dlg.FileName(9))
            ' The caller skips the empty slot, so "b.tif" is its file 1.
            Assert.Equal({0.7, 0.3}, dlg.NormalizedBlend(0).Take(2).Select(Function(v) Math.Round(v, 6)))
            Assert.Equal(0, dlg.PriorityBlendFileNum(0))
            Assert.Equal(1, dlg.PriorityBlendFileNum(2))
            dlg.cboPriorityR.SelectedIndex = 3   ' slot 3 = "b.tif"
            Assert.Equal(1, dlg.PriorityBlendFileNum(0))
            Assert.Equal({0.0, 0.0}, dlg.NormalizedBlend(1).Take(2))
        End Using
    End Sub

    <Fact>
    Public Sub ChannelMixer_IdentityKeepsAndSwapExchangesRAndB()
        Dim src As cTiff = RGB(1000, 2000, 60000)
        Using d As New frmChannelMixer
            d.Init(src)
            Dim m(,) As NumericUpDown = {{d.nudRR, d.nudRG, d.nudRB}, {d.nudGR, d.nudGG, d.nudGB}, {d.nudBR, d.nudBG, d.nudBB}}
            For o As Integer = 0 To 2
                For i As Integer = 0 To 2
                    m(o, i).Value = IIf(o = i, 100, 0)
                Next
            Next
            Dim dst As cTiff = src.Clone()
            d.ApplyChannelMix(dst, src)
            Assert.Equal({1000.0F, 2000, 60000}, dst.ImgBuf)

            d.nudRR.Value = 0 : d.nudRB.Value = 100
            d.nudBB.Value = 0 : d.nudBR.Value = 100
            dst = src.Clone()
            d.ApplyChannelMix(dst, src)
            Assert.Equal({60000.0F, 2000, 1000}, dst.ImgBuf)

            ' Sums beyond the 16-bit range are clipped.
            d.nudGG.Value = 200 : d.nudGB.Value = 150
            d.ApplyChannelMix(dst, src)
            Assert.Equal(65535, dst.ImgBuf(1), 0)
        End Using
    End Sub

    <Fact>
    Public Sub HOOtoSHO_TurnsOIIIBlueAndKeepsHaRed()
        ' Pixel 0 is Hα-rich (R), pixel 1 OIII-rich (G = B, cyan in an AOO image).
        Dim src As New cTiff(2, 1, 16, 3)
        src.ImgBuf = New Single() {40000, 10000, 10000, 10000, 40000, 40000}
        Using d As New frmTestAOOMapping
            d.Init(src)
            Dim dst As cTiff = src.Clone
            d.ApplyHubbleColorMapping(dst, src)
            Dim p() As Single = dst.ImgBuf
            ' Value (the largest sample) is kept; only the hue moves along the curve.
            Assert.Equal(40000, p(0), 0)
            Assert.True(p(1) > p(2), "Hα pixel: hue turns from red towards orange")
            Assert.Equal(40000, p(5), 0)
            Assert.True(p(4) < p(3) AndAlso p(3) < p(5), "OIII pixel: cyan becomes blue")
        End Using
        Assert.Equal({40000.0F, 10000, 10000, 10000, 40000, 40000}, src.ImgBuf)
    End Sub

    <Fact>
    Public Sub SAOtoAOO_ForcedBlendsGiveHaInRedAndOIIIInGreen()
        Dim ha As Single = Global.FlatAide.My.MySettings.Default.AOO_R_Ha_blend, o3 As Single = Global.FlatAide.My.MySettings.Default.AOO_G_OIII_blend
        Global.FlatAide.My.MySettings.Default.AOO_R_Ha_blend = 100
        Global.FlatAide.My.MySettings.Default.AOO_G_OIII_blend = 100
        Try
            Dim src As cTiff = RGB(5000, 30000, 12000)   ' S, A(Hα), O
            Using frm As New frmColorMapping
                frm.Init(src)
                Dim dst As cTiff = src.Clone(0)
                frm.ApplyCustomColorMapping(dst, src)
                Assert.Equal(30000, dst.ImgBuf(0), 1)
                Assert.Equal(12000, dst.ImgBuf(1), 1)
                Assert.Equal(12000, dst.ImgBuf(2), 1)
            End Using
        Finally
            Global.FlatAide.My.MySettings.Default.AOO_R_Ha_blend = ha
            Global.FlatAide.My.MySettings.Default.AOO_G_OIII_blend = o3
        End Try
    End Sub

    <Fact>
    Public Sub NarrowbandCompose_FiltersSetTheBlendAndName()
        Dim fH As String = Path.Combine(Dir, "m42_Ha.tif"), fO As String = Path.Combine(Dir, "m42_OIII.tif")
        MakeTiff(2, 1, 1, 100).Save(fH)
        MakeTiff(2, 1, 1, 200).Save(fO)
        Using Frm As New frm2FileModeSelect
            Frm.Init(fH, fO)
            Assert.NotNull(Frm.Tiff1)
            Assert.NotNull(Frm.Tiff2)
            Frm.cboFilter1.Text = "Ha"
            Frm.cboFIlter2.Text = "OIII"
            Assert.Equal(1.0, Frm.Blend(0, 0, 0))
            Assert.Equal({0.0, 1.0, 1.0}, {Frm.Blend(1, 0, 0), Frm.Blend(1, 0, 1), Frm.Blend(1, 0, 2)})
            Assert.Equal(0.0, Frm.Blend(0, 1, 0))
            Assert.Equal(Path.Combine(Dir, "m42_Ha_m42_OIII_HOO.tif"), Frm.FinalFileName)
        End Using
        Using Frm As New frm2FileModeSelect
            Frm.Init(fH, Path.Combine(Dir, "none.tif"))
            Assert.Null(Frm.Tiff2)
        End Using
    End Sub
End Class

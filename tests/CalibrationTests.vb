Imports FlatAide

' The batch window builds its paths with "\": run these tests under MONO_IOMAP=all, as the program.
Public Class CalibrationTests
    Implements IDisposable

    Private Const W As Integer = 16
    Private Const H As Integer = 12
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "calib_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    Private Shared Function Vignette(x As Integer, y As Integer) As Double
        Dim dx = (x - (W - 1) / 2.0) / W, dy = (y - (H - 1) / 2.0) / H
        Return 1.0 - 1.2 * (dx * dx + dy * dy)
    End Function

    Private Shared Function NewImage(f As Func(Of Integer, Integer, Double)) As cTiff
        Dim t As New cTiff(W, H, 16, 1)
        For y = 0 To H - 1
            For x = 0 To W - 1
                t.ImgBuf(y * W + x) = CSng(f(x, y))
            Next
        Next
        Return t
    End Function

    Private Function MakeFrame(name As String, exposure As String, type As String, f As Func(Of Integer, Integer, Double)) As String
        Dim t = NewImage(f)
        t.ExposureSeconds = exposure
        t.ImageType = type
        t.SensorTemp = "-10"
        Dim fn = Path.Combine(dir, name)
        t.FileName = fn
        Assert.False(t.Save(fn), t.ErrorDescription)
        Return fn
    End Function

    Private Shared Function Pixels(fn As String) As Single()
        Dim t As New cTiff(fn, True, False)
        Assert.Equal(W * H, t.ImgBuf.Length)
        Return t.ImgBuf
    End Function

    Private Shared Function OpenBatchWindow() As frmBatchCorrect
        Dim f As New frmBatchCorrect
        f.Show()
        Application.DoEvents()
        ' Load restores the lists of the last session: start from empty ones.
        For Each lv In {f.lvBias, f.lvDark, f.lvFlat, f.lvShading, f.lvLight}
            lv.Items.Clear()
        Next
        For Each c In {f.chkShading, f.chkAutoGradient, f.chkAutoDebayer, f.chkCalc, f.chkReduceHorizontalStripe,
                       f.chkCoolPixel, f.chkHotPixel, f.chkTriming, f.chkWatchFolder}
            c.Checked = False
        Next
        f.txtOutputFolder.Text = ""
        Return f
    End Function

    ''' <summary>
    ''' Lists the frames, selects them all and runs the list menu's master item, answering the
    ''' camera/telescope dialog (camera "Cam1") as soon as it opens.
    ''' </summary>
    Private Shared Sub MakeMaster(frames As String(), lv As ListView, menu As ContextMenuStrip, item As ToolStripMenuItem)
        CType(lv.FindForm(), frmBatchCorrect).ListView_AddFiles(frames, lv)
        For Each lvi As ListViewItem In lv.Items
            lvi.Selected = True
        Next
        Dim answer As New Timer With {.Interval = 50}
        AddHandler answer.Tick, Sub()
                                    For Each frm As Form In Application.OpenForms
                                        Dim dlg = TryCast(frm, dlgCameraAndTelescope)
                                        If dlg IsNot Nothing Then
                                            answer.Stop()
                                            dlg.txtCamera.Text = "Cam1"
                                            dlg.DialogResult = DialogResult.OK
                                            Exit For
                                        End If
                                    Next
                                End Sub
        answer.Start()
        ' The list's menu enables its items for the selection as it opens.
        menu.Show(lv, New Point(5, 5))
        item.PerformClick()
        answer.Stop()
    End Sub

    ''' <summary>Turns the FITS frame's CCD-TEMP card into FILTER = 'name' (cTiff sets no filter).</summary>
    Private Shared Sub SetFilter(fn As String, name As String)
        Dim b = File.ReadAllBytes(fn)
        Dim card = Text.Encoding.ASCII.GetBytes(("FILTER  = '" & name.PadRight(8) & "'").PadRight(80))
        Array.Copy(card, 0, b, Text.Encoding.ASCII.GetString(b).IndexOf("CCD-TEMP="), 80)
        File.WriteAllBytes(fn, b)
    End Sub

    ''' <summary>
    ''' Masters made the default way (バイアス画像 ticked: dark and flat lose the bias) keep that
    ''' mark in their file, so the run takes the bias off them only once: lights of sky·f over dark
    ''' and bias come out flat at sky·mean(f).
    ''' </summary>
    <Theory>
    <InlineData(".fit")>
    <InlineData(".tif")>
    Public Sub MastersMadeWithBiasTicked_LoseTheirBiasOnce(ext As String)
        Dim bias As Func(Of Integer, Integer, Double) = Function(x, y) 500 + (x Mod 3) * 2
        Dim dark As Func(Of Integer, Integer, Double) = Function(x, y) bias(x, y) + 200 + If((x + 2 * y) Mod 7 = 0, 3000, 0)
        Dim outDir = Path.Combine(dir, "out")
        Using f = OpenBatchWindow()
            Assert.True(f.chkBias.Checked)
            f.chkOverWrite.Checked = True
            MakeMaster({MakeFrame("b1" & ext, "0", "Bias Frame", bias)}, f.lvBias, f.ContextMenuStripBias, f.tsmMakeMasterBias)
            MakeMaster({MakeFrame("d1" & ext, "60", "Dark Frame", dark)}, f.lvDark, f.ContextMenuStripDark, f.tsmMakeMasterDark)
            MakeMaster({MakeFrame("f1" & ext, "60", "Flat Field", Function(x, y) 20000 * Vignette(x, y) + dark(x, y))}, f.lvFlat, f.ContextMenuStripFlat, f.tsmMakeMasterFlat)
            Assert.Contains("Master_Flat", f.lvFlat.Items(0).SubItems(1).Text)
            f.chkDark.Checked = True
            f.chkFlat.Checked = True
            f.radFormatFits.Checked = True
            f.txtOutputFolder.Text = outDir
            f.txtFlatPowerStr.Text = ",100"
            f.ListView_AddFiles({MakeFrame("l1" & ext, "60", "Light Frame", Function(x, y) 2600 * Vignette(x, y) + dark(x, y))}, f.lvLight)
            f.btnExecute.PerformClick()
        End Using
        Dim sky = 2600 * Enumerable.Range(0, W * H).Average(Function(i) Vignette(i Mod W, i \ W))
        For Each v In Pixels(Path.Combine(outDir, "l1.fit"))
            Assert.InRange(v, sky - 2, sky + 2)
        Next
    End Sub

    ''' <summary>
    ''' フィルター別フラット補正強度: a line names the flat's filter, and a bare LF (as Mono's text
    ''' box types it) ends a line. Red,50 softens the Red flat by half; Green stays at full power.
    ''' </summary>
    <Fact>
    Public Sub FlatPowerLine_AppliesToTheFlatOfItsFilterOnly()
        Dim outDir = Path.Combine(dir, "out")
        Using f = OpenBatchWindow()
            f.chkBias.Checked = False
            f.chkDark.Checked = False
            f.chkFlat.Checked = True
            f.chkOverWrite.Checked = True
            f.radFormatFits.Checked = True
            f.txtOutputFolder.Text = outDir
            f.txtFlatPowerStr.Text = ",100" & vbLf & "Red,50"
            For Each band In {"Red", "Green"}
                Dim flat = MakeFrame("flat" & band & ".fit", "10", "Flat Field", Function(x, y) 20000 * Vignette(x, y))
                Dim light = MakeFrame("light" & band & ".fit", "60", "Light Frame", Function(x, y) 4000 * Vignette(x, y))
                SetFilter(flat, band)
                SetFilter(light, band)
                f.ListView_AddFiles({flat}, f.lvFlat)
                f.ListView_AddFiles({light}, f.lvLight)
            Next
            f.btnExecute.PerformClick()
        End Using
        Dim fl = Pixels(Path.Combine(dir, "flatRed.fit")), l = Pixels(Path.Combine(dir, "lightRed.fit"))
        Dim m = fl.Average(Function(v) CDbl(v))
        Dim red = Pixels(Path.Combine(outDir, "lightRed.fit")), green = Pixels(Path.Combine(outDir, "lightGreen.fit"))
        For i = 0 To W * H - 1
            Dim half = l(i) * (m + m / 2) / (fl(i) + m / 2)
            Assert.InRange(red(i), half - 1.5, half + 1.5)
            Assert.InRange(green(i), 4000 * m / 20000 - 1.5, 4000 * m / 20000 + 1.5)
        Next
    End Sub

    <Fact>
    Public Sub BatchRun_SubtractsBiasAndDark_DividesByFlat_SkipsMissingLight()
        Dim bias = MakeFrame("bias.fit", "0", "Bias Frame", Function(x, y) 100 + (x Mod 3) * 2)
        Dim dark = MakeFrame("dark.fit", "30", "Dark Frame", Function(x, y) 100 + (x Mod 3) * 2 + 50 + ((x + y) Mod 5) * 10)
        Dim flat = MakeFrame("flat.fit", "30", "Flat Field", Function(x, y) 100 + (x Mod 3) * 2 + 50 + ((x + y) Mod 5) * 10 + 20000 * Vignette(x, y))
        Dim light1 = MakeFrame("light1.fit", "60", "Light Frame", Function(x, y) 100 + (x Mod 3) * 2 + 2 * (50 + ((x + y) Mod 5) * 10) + 4000 * Vignette(x, y))
        Dim light2 = MakeFrame("light2.fit", "60", "Light Frame", Function(x, y) 100 + (x Mod 3) * 2 + 2 * (50 + ((x + y) Mod 5) * 10) + (3000 + 40 * x) * Vignette(x, y))
        Dim missing = Path.Combine(dir, "nothere.fit")
        Dim outDir = Path.Combine(dir, "out", "calibrated")

        Using f = OpenBatchWindow()
            f.chkBias.Checked = True
            f.chkDark.Checked = True
            f.chkFlat.Checked = True
            f.radFormatFits.Checked = True
            f.chkOverWrite.Checked = True
            f.txtOutputFolder.Text = outDir
            f.txtFlatPowerStr.Text = ",100"
            f.ListView_AddFiles({bias}, f.lvBias)
            f.ListView_AddFiles({dark}, f.lvDark)
            f.ListView_AddFiles({flat}, f.lvFlat)
            f.ListView_AddFiles({light1, missing, light2}, f.lvLight)
            Assert.Equal(3, f.lvLight.Items.Count)
            f.btnExecute.PerformClick()

            Assert.Contains("フォルダ'" & outDir & "を作成しました。", f.rtxLog.Text)
            Assert.Contains(missing & "がありません。", f.rtxLog.Text)
            Assert.Contains("2個の画像ファイルを補正しました。", f.rtxLog.Text)
            Assert.Equal(Color.Coral, f.lvLight.Items(1).ForeColor)
        End Using
        Assert.False(File.Exists(Path.Combine(outDir, "nothere.fit")))

        ' cCalibration's rule: the dark loses the bias and is scaled by exposure (60 s / 30 s); the
        ' flat loses bias and dark (same exposure as the dark) and is normalised by its mean.
        Dim b = Pixels(bias), d = Pixels(dark), fl = Pixels(flat)
        Dim fc(W * H - 1) As Double
        For i = 0 To W * H - 1
            fc(i) = fl(i) - b(i) - (d(i) - b(i))
        Next
        Dim fmean = fc.Average()
        For Each light In {light1, light2}
            Dim l = Pixels(light)
            Dim result = Pixels(Path.Combine(outDir, Path.GetFileName(light)))
            For i = 0 To W * H - 1
                Dim expected = (l(i) - b(i) - 2 * (d(i) - b(i))) * fmean / fc(i)
                Assert.InRange(result(i), expected - 1.5, expected + 1.5)
            Next
        Next
    End Sub

    <Fact>
    Public Sub MasterDark_IsTheAverageOfTheSelectedDarks()
        Dim darks = {MakeFrame("d1.fit", "30", "Dark Frame", Function(x, y) 200 + x),
                     MakeFrame("d2.fit", "30", "Dark Frame", Function(x, y) 230 + 2 * y),
                     MakeFrame("d3.fit", "30", "Dark Frame", Function(x, y) 290 + x * y)}

        Using f = OpenBatchWindow()
            f.chkBias.Checked = False
            f.chkDark.Checked = True
            f.chkOverWrite.Checked = True
            MakeMaster(darks, f.lvDark, f.ContextMenuStripDark, f.tsmMakeMasterDark)

            Assert.Equal(1, f.lvDark.Items.Count)
            Dim master = f.lvDark.Items(0).SubItems(1).Text
            Assert.Contains("Master_Dark_Cam1_T-10C_E30s", master)
            Dim m = Pixels(master)
            Dim d1 = Pixels(darks(0)), d2 = Pixels(darks(1)), d3 = Pixels(darks(2))
            For i = 0 To W * H - 1
                Assert.InRange(m(i), (d1(i) + d2(i) + d3(i)) / 3 - 1, (d1(i) + d2(i) + d3(i)) / 3 + 1)
            Next
        End Using
    End Sub

    ''' <summary>With 上書き off, a second master flat of the same name goes to another file.</summary>
    <Fact>
    Public Sub MasterFlat_WithOverwriteOff_KeepsTheExistingMaster()
        Using f = OpenBatchWindow()
            f.chkBias.Checked = False
            f.chkOverWrite.Checked = False
            MakeMaster({MakeFrame("f1.fit", "10", "Flat Field", Function(x, y) 20000)}, f.lvFlat, f.ContextMenuStripFlat, f.tsmMakeMasterFlat)
            Dim first = f.lvFlat.Items(0).SubItems(1).Text
            f.lvFlat.Items.Clear()
            MakeMaster({MakeFrame("f2.fit", "10", "Flat Field", Function(x, y) 30000)}, f.lvFlat, f.ContextMenuStripFlat, f.tsmMakeMasterFlat)
            Assert.NotEqual(first, f.lvFlat.Items(0).SubItems(1).Text)
            Assert.Equal(2, Directory.GetFiles(dir, "*Master_Flat*").Length)
            Assert.Equal(20000.0F, Pixels(first)(0))
        End Using
    End Sub

    ''' <summary>
    ''' シェーディング (除算) of a mono light by an RGB shading frame of even channels: the frame is
    ''' flat, so the light keeps its level.
    ''' </summary>
    <Fact>
    Public Sub ShadingDivision_ByEvenRgbFrame_KeepsMonoLightLevel()
        Dim shading As New cTiff(W, H, 16, 3)
        For i = 0 To W * H - 1
            shading.ImgBuf(3 * i) = 2000 : shading.ImgBuf(3 * i + 1) = 1000 : shading.ImgBuf(3 * i + 2) = 500
        Next
        Dim sfn = Path.Combine(dir, "shading.tif")
        shading.FileName = sfn
        Assert.False(shading.Save(sfn), shading.ErrorDescription)
        Dim outDir = Path.Combine(dir, "out")
        Using f = OpenBatchWindow()
            f.chkBias.Checked = False
            f.chkDark.Checked = False
            f.chkFlat.Checked = False
            f.chkShading.Checked = True
            f.chkShadingByDivide.Checked = True
            f.nudShadingPower.Value = 100
            f.chkOverWrite.Checked = True
            f.radFormatFits.Checked = True
            f.txtOutputFolder.Text = outDir
            f.ListView_AddFiles({sfn}, f.lvShading)
            f.ListView_AddFiles({MakeFrame("light.fit", "60", "Light Frame", Function(x, y) 1000)}, f.lvLight)
            f.btnExecute.PerformClick()
        End Using
        For Each v In Pixels(Path.Combine(outDir, "light.fit"))
            Assert.InRange(v, 999, 1001)
        Next
    End Sub

    <Fact>
    Public Sub BiasListDelete_RemovesEverySelectedItem()
        Using f = OpenBatchWindow()
            f.chkBias.Checked = True
            f.ListView_AddFiles({"a1.fit", "a2.fit", "a3.fit"}, f.lvBias)
            f.lvBias.Items(0).Selected = True
            f.lvBias.Items(1).Selected = True
            f.ContextMenuStripBias.Show(f.lvBias, New Point(5, 5))
            f.tsmDeleteBias.PerformClick()
            Assert.Equal({"a3.fit"}, f.lvBias.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text))
        End Using
    End Sub

    <Fact>
    Public Sub FlatClass_DivisionByVignettingFlat_GivesEvenImage_AndWaitsForAllImages()
        Dim src = NewImage(Function(x, y) 1000 * Vignette(x, y))
        Dim flat = NewImage(Function(x, y) 20000 * Vignette(x, y))
        Dim dst = src.Clone(False)

        ' Nothing happens while an image is missing (frmFlat sets sliders before its thumbnails).
        Dim waiting As New FlatClass(src, Nothing, dst)
        waiting.ExecuteCorrection()
        Assert.Equal(src.ImgBuf, dst.ImgBuf)

        Dim fc As New FlatClass(src, flat, dst) With {
            .FlatMode = eFlatCorrectionMode.Division, .Bias = 0, .KeepLuminance = True}
        fc.ExecuteCorrection()
        Assert.Same(dst, fc.DstTiff)
        Dim mean = src.ImgBuf.Average()
        For Each v In dst.ImgBuf
            Assert.InRange(v, mean - 1, mean + 1)
        Next
    End Sub

    <Fact>
    Public Sub FlatClass_SubtractionRemovesGradient()
        Dim src = NewImage(Function(x, y) 2000 + 30 * x + 20 * y)
        Dim flat = NewImage(Function(x, y) 5000 + 30 * x + 20 * y)
        Dim dst = src.Clone(False)
        Dim fc As New FlatClass(src, flat, dst) With {
            .FlatMode = eFlatCorrectionMode.Substruction, .Bias = 0, .KeepLuminance = False}
        fc.ExecuteCorrection()
        Assert.InRange(dst.ImgBuf.Max() - dst.ImgBuf.Min(), 0, 0.5)
    End Sub
End Class

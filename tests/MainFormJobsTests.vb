''' <summary>
''' MainForm's load jobs and hidden test menu, through MainForm as the program joins them (Xvfb).
''' Each modal dialog a job opens is closed by the test's timer.
''' </summary>
Public Class MainFormJobsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "mfjobs_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Mf As New MainForm
    Private ReadOnly Shown As New List(Of String)
    Private WithEvents Closer As New System.Windows.Forms.Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Mf.Show()
        Application.DoEvents()
        Closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Dispose()
        Mf.Dispose()
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>Presses the OK (or Save) button of every modal dialog open (a MsgBox, frmTileLoad, the save dialog).</summary>
    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray
            If f Is Mf OrElse Not f.Modal Then Continue For
            Shown.Add(f.GetType.Name)
            Dim ok As Button = FindOK(f)
            If ok IsNot Nothing Then ok.PerformClick() Else f.Close()
        Next
    End Sub

    Private Shared Function FindOK(c As Control) As Button
        For Each x As Control In c.Controls
            If TypeOf x Is Button AndAlso (DirectCast(x, Button).DialogResult = DialogResult.OK OrElse x.Text = "Save" OrElse x.Text = "確定" OrElse x.Text = "実行") Then Return x
            Dim b As Button = FindOK(x)
            If b IsNot Nothing Then Return b
        Next
        Return Nothing
    End Function

    ''' <summary>A w×h 16-bit mono file whose pixel 0 is v and the rest 1000.</summary>
    Private Function MakeMono(name As String, w As Integer, h As Integer, v As Single) As String
        Dim t As New cTiff(w, h, 16, 1)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            t.ImgBuf(i) = 1000
        Next
        t.ImgBuf(0) = v
        Dim file As String = Path.Combine(Dir, name)
        Assert.False(t.Save(file), t.ErrorDescription)
        Return file
    End Function

    <Fact>
    Public Sub MultiChannelLoad_AboveTheFreeLimitIsRefused_BelowGoesOn()
        Dim big As String = MakeMono("big.fts", 2950, 2900, 5000)
        Assert.Equal(-1, Mf.MultiChannelLoadImage(big, big, big))
        Assert.Contains("MessageBoxForm", Shown)
        Assert.True(Mf.CurPanelPicture.IsEmpty)

        Shown.Clear()
        Dim f As String() = {MakeMono("r.fts", 2900, 2900, 10000), MakeMono("g.fts", 2900, 2900, 20000), MakeMono("b.fts", 2900, 2900, 30000)}
        Assert.Equal(0, Mf.MultiChannelLoadImage(f(0), f(1), f(2)))
        Assert.Empty(Shown)
        Assert.Equal({10000.0F, 20000, 30000, 1000, 1000, 1000}, Mf.CurPanelPicture.Tiff.ImgBuf.Take(6))
    End Sub

    <Fact>
    Public Sub FlatCorrectItem_DividesTheSourceByTheFlatInTheThirdTab()
        Dim light As New cTiff(40, 30, 16, 1), flat As New cTiff(40, 30, 16, 1)
        For i As Integer = 0 To light.ImgBuf.Length - 1
            Dim v As Single = 1.0F - 0.5F * (i Mod 40) / 40.0F
            light.ImgBuf(i) = 20000 * v
            flat.ImgBuf(i) = 30000 * v
        Next
        Assert.False(light.Save(Path.Combine(Dir, "light.tif")))
        Assert.False(flat.Save(Path.Combine(Dir, "flat.tif")))
        FlatAide.My.Settings.FlatMode = eFlatCorrectionMode.Division
        FlatAide.My.Settings.BiasLevel = 0
        Mf.LoadImage(Path.Combine(Dir, "light.tif"), 0)
        Mf.LoadImage(Path.Combine(Dir, "flat.tif"), 1)
        Mf.mnuFlatCorrect.PerformClick()
        Assert.Contains("frmFlat", Shown)
        Dim buf = Mf.Tiff3.ImgBuf
        Assert.InRange(buf.Max - buf.Min, 0, buf.Average * 0.02)
    End Sub

    <Fact>
    Public Sub MultiChannelLoad_ThreeMonoFilesGiveOneChannelEach()
        Using dlg As New DlgMultiChannelLoad
            dlg.FileName1 = MakeMono("c0.tif", 2, 1, 10000)
            dlg.FileName2 = MakeMono("c1.tif", 2, 1, 20000)
            dlg.FileName3 = MakeMono("c2.tif", 2, 1, 30000)
            Mf.CurIndex = 1
            Assert.Equal(0, Mf.MultiChannelLoadImage(dlg))
            Assert.Equal({10000.0F, 20000, 30000, 1000, 1000, 1000}, Mf.Tiff2.ImgBuf)
            Assert.Equal(dlg.FileName, Mf.PanelPicture2.FileName)
            Assert.StartsWith(Path.Combine(Dir, "c0_"), dlg.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub TileLoad_2x1_JoinsTwoImagesSideBySide()
        Dim frm As frmTileLoad = FlatAide.My.MyProject.Forms.frmTileLoad
        frm.nudMosX.Value = 2
        frm.nudMosY.Value = 1
        frm.cboRotation.SelectedIndex = 0
        frm.txtMosaicFileName.Text = ""
        frm.Item(0, 0) = MakeMono("a.tif", 2, 2, 100)
        frm.Item(1, 0) = MakeMono("b.tif", 2, 2, 300)
        Mf.tsmTileLoad.PerformClick()
        Assert.Contains("frmTileLoad", Shown)
        Assert.Equal({100.0F, 1000, 300, 1000, 1000, 1000, 1000, 1000}, Mf.Tiff1.ImgBuf)
        Assert.Equal(Path.Combine(Dir, "a_mosaic.tif"), Mf.PanelPicture1.FileName)
    End Sub

    <Fact>
    Public Sub SaveAs_Jpeg_WritesTheFileItIsNamedAfterAndReloads()
        Mf.LoadImage(MakeMono("s.tif", 6, 4, 60000), 0)
        Dim jpg As String = Path.Combine(Dir, "s.jpg")
        Mf.PanelPicture1.FileName = jpg
        Mf.mnuSaveAs.PerformClick()
        Assert.Equal(jpg, Mf.PanelPicture1.FileName)
        Assert.True(Mf.PanelPicture1.IsSaved)
        Assert.Equal(0, Mf.LoadImage(jpg, 1))
        Assert.Equal(New Size(6, 4), Mf.Tiff2.Size)
    End Sub

    <Fact>
    Public Sub Rotate90_ShowsThePanelInItsNewShape()
        Mf.LoadImage(MakeMono("r.tif", 40, 10, 500), 0)
        Mf.mnuRotate90.PerformClick()
        Assert.StartsWith("10*40 ", Mf.lblFileBppInfo.Text)
        Assert.True(Mf.PanelPicture1.Pb1.Height > Mf.PanelPicture1.Pb1.Width)
    End Sub

    <Fact>
    Public Sub Crop_CutsEverySameSizeTabAndTheStatusBarNamesTheCurrentOne()
        Mf.LoadImage(MakeMono("a.tif", 20, 10, 500), 0)
        Mf.LoadImage(MakeMono("b.tif", 20, 10, 700), 1)
        Mf.mbtTriming.Checked = True
        Mf.PanelPicture2.SelectedImgRect = New Rectangle(0, 0, 8, 5)
        Mf.tsmTriming.PerformClick()
        Assert.Equal(New Size(8, 5), Mf.Tiff1.Size)
        Assert.Equal(New Size(8, 5), Mf.Tiff2.Size)
        Assert.Equal(700, Mf.Tiff2.ImgBuf(0), 0)
        Assert.Equal("b.tif", Mf.lblFileName.Text)
    End Sub

    <Fact>
    Public Sub BlurPen_AtTheBottomRightCornerBlursInsideTheImage()
        Dim t As New cTiff(MakeMono("c.tif", 12, 12, 1000), False, False)
        t.ImgBuf(10 * 12 + 10) = 60000
        ' The pen's filter (PanelPicture.PutBlur), its disc reaching past the right and bottom edges.
        Call New GaussBlurClass(t).CircleGaussFilter(5, 11, 11, 4)
        Assert.InRange(t.ImgBuf(10 * 12 + 10), 1001, 59999)
        Assert.True(t.ImgBuf(11 * 12 + 11) > 1000)
        Assert.Equal(1000, t.ImgBuf(12 * 5 + 5), 0)
    End Sub

    <Fact>
    Public Sub GaussFilter_InACircle_BlursInsideTheCircleOnly()
        ' At full size (radius below 8) a spot in the rectangle's corner lies outside its circle.
        Dim t As New cTiff(MakeMono("g.tif", 40, 40, 60000), False, False)
        t.ImgBuf(20 * 40 + 20) = 60000
        Call New GaussBlurClass(t).GaussFilter(3, New Rectangle(0, 0, 40, 40), True)
        Assert.Equal(60000, t.ImgBuf(0), 0)
        Assert.InRange(t.ImgBuf(20 * 40 + 20), 1001, 59999)
        ' The disc filter that works at one eighth size, with a blur radius of 24 (3 there).
        Dim t2 As New cTiff(MakeMono("h.tif", 64, 64, 1000), False, False)
        t2.ImgBuf(32 * 64 + 32) = 60000
        t2.GetBitmap()
        Call New GaussBlurClass(t2).CircleGaussFilter0(24, 32, 32, 16)
        Assert.NotEqual(60000, t2.ImgBuf(32 * 64 + 32))
        Assert.Equal(1000, t2.ImgBuf(0), 0)
    End Sub

    <Fact>
    Public Sub RestoreSaturation_RestoresAStarInTheRightEdgeStrip()
        ' 500 wide with DIV 32 (15 px regions) leaves the strip x 480..499; the star at x 490 clips at
        ' 30000 in the long exposure and is 4 times fainter, unclipped, in the short one.
        Dim t1 As New cTiff(500, 500, 16, 1), t2 As New cTiff(500, 500, 16, 1)
        For y As Integer = 0 To 499
            For x As Integer = 0 To 499
                Dim s As Double = 20000 * Math.Exp(-((x - 490) ^ 2 + (y - 247) ^ 2) / 18)
                t1.ImgBuf(y * 500 + x) = CSng(Math.Min(30000, 1000 + 4 * s))
                t2.ImgBuf(y * 500 + x) = CSng(1000 + s)
            Next
        Next
        Assert.False(t1.Save(Path.Combine(Dir, "long.tif")))
        Assert.False(t2.Save(Path.Combine(Dir, "short.tif")))
        Dim oldDiv As Integer = FlatAide.My.Settings.RSP_DIV, oldOut As Integer = FlatAide.My.Settings.RSP_Output
        Dim oldMask As Boolean = FlatAide.My.Settings.RSP_OnlyMaskArea
        FlatAide.My.Settings.RSP_DIV = 32
        FlatAide.My.Settings.RSP_Output = 2
        FlatAide.My.Settings.RSP_OnlyMaskArea = False
        Try
            Mf.LoadImage(Path.Combine(Dir, "long.tif"), 0)
            Mf.LoadImage(Path.Combine(Dir, "short.tif"), 1)
            Mf.mnuRestoreSaturation.PerformClick()
            Assert.Contains("frmRestoreSaturatedPixels", Shown)
            Assert.InRange(Mf.Tiff3.ImgBuf(247 * 500 + 490), 60000, 100000)
        Finally
            FlatAide.My.Settings.RSP_DIV = oldDiv
            FlatAide.My.Settings.RSP_Output = oldOut
            FlatAide.My.Settings.RSP_OnlyMaskArea = oldMask
        End Try
    End Sub

    <Fact>
    Public Sub HiddenTestMenu_RunsWithoutItsDeveloperFile()
        Mf.LoadImage(MakeMono("m.tif", 4, 4, 100), 0)
        Mf.NarrowColorToolStripMenuItem.PerformClick()
        Assert.True(Mf.PanelPicture2.IsEmpty)
    End Sub
End Class

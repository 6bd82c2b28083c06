''' <summary>
''' Process-menu jobs whose results were wrong in a manual run (forms: run under Xvfb).
''' </summary>
Public Class ProcessJobsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "pjtest_" & Guid.NewGuid().ToString("N"))
    Private ReadOnly Mf As New MainForm

    Public Sub New()
        Directory.CreateDirectory(Dir)
        Mf.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Mf.Dispose()
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>
    ''' A 40x30 16-bit image of the background levels per channel, with a 5x5 star of the star
    ''' levels centred on (10,10) when those are given.
    ''' </summary>
    Private Function MakeImage(name As String, bg As Single(), Optional star As Single() = Nothing) As String
        Dim spp As Integer = bg.Length
        Dim t As New cTiff(40, 30, 16, spp)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            t.ImgBuf(i) = bg(i Mod spp)
            Dim x As Integer = (i \ spp) Mod 40, y As Integer = (i \ spp) \ 40
            If star IsNot Nothing AndAlso Math.Abs(x - 10) <= 2 AndAlso Math.Abs(y - 10) <= 2 Then t.ImgBuf(i) = star(i Mod spp)
        Next
        Dim file As String = Path.Combine(Dir, name)
        Assert.False(t.Save(file), t.ErrorDescription)
        Return file
    End Function

    <Fact>
    Public Sub StarMask_StarsFarBrighterThanTheStarlessImage_StayIn16BitRange()
        Mf.LoadImage(MakeImage("stars.tif", {1000}, {60000}), 0)
        ' Both forms need the two images: they are enabled together.
        Assert.False(Mf.mnuStarMaskRev.Enabled Or Mf.tsmStarMaskRev.Enabled)
        Mf.LoadImage(MakeImage("starless.tif", {1000}), 1)
        Assert.True(Mf.mnuStarMask.Enabled And Mf.mnuStarMaskRev.Enabled And Mf.tsmStarMaskRev.Enabled)
        Mf.mnuStarMask.PerformClick()
        Assert.Equal(0, Mf.Tiff3.ImgBuf.Min())
        Assert.Equal(0, Mf.Tiff3.ImgBuf(10 * 40 + 10))
        Mf.mnuStarMaskRev.PerformClick()
        Assert.Equal(65535, Mf.Tiff3.ImgBuf.Max())
        Assert.Equal(65535, Mf.Tiff3.ImgBuf(10 * 40 + 10))
    End Sub

    <Fact>
    Public Sub RemoveFringe_LowersBlueAroundAStarAboveTheSensitivityOnly()
        Dim old As Integer = FlatAide.My.Settings.StarThreshold
        FlatAide.My.Settings.StarThreshold = 200   ' stars above (255 - 200) * 256 = 14080
        Try
            Mf.LoadImage(MakeImage("halo.tif", {1000, 1000, 1500}, {40000, 40000, 45000}), 0)
            Mf.mnuRemoveFringe.PerformClick()
            Dim t As cTiff = Mf.Tiff1
            Assert.Equal(40000, t.Img(10, 10, eRGB.Blue))
            Assert.Equal(1000, t.Img(20, 10, eRGB.Blue))
            Assert.Equal(40000, t.Img(10, 10, eRGB.Red))
            ' Farther than twice the search radius (16 px) from the star, blue stays.
            Assert.Equal(1500, t.Img(35, 25, eRGB.Blue))
        Finally
            FlatAide.My.Settings.StarThreshold = old
        End Try
    End Sub

    <Fact>
    Public Sub RemoveStar_ErasesTheStarAndShowsTheResultWithoutTheMaskOverlay()
        Mf.LoadImage(MakeImage("one.tif", {1000}, {60000}), 0)
        Mf.mnuStarDetect.PerformClick()
        Assert.True(Mf.PanelPicture2.ShowMask)
        Mf.mnuRemoveStar.PerformClick()
        Assert.InRange(Mf.Tiff2.ImgBuf(10 * 40 + 10), 900, 1100)
        Assert.NotEqual(0, Mf.Tiff2.GetMask(10, 10))
        Assert.False(Mf.PanelPicture2.ShowMask)
    End Sub

End Class

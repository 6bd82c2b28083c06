''' <summary>
''' The Process menu's colour and image jobs, through MainForm as the program joins them (Xvfb).
''' </summary>
Public Class ColourJobsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "cjt_" & Guid.NewGuid().ToString("N"))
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
    ''' 基礎レベル補正 on an empty tab threw (and ended the program); with an image it toggles.
    ''' </summary>
    <Fact>
    Public Sub BaseLevelToggle_DisabledOnAnEmptyTab_TogglesALoadedFits()
        Assert.False(Mf.mnuBaseLevelStretch.Enabled)
        Dim t As New cTiff(8, 8, 16, 1)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            t.ImgBuf(i) = 1000 + i * 10
        Next
        Dim file As String = Path.Combine(Dir, "a.fts")
        Assert.False(t.Save(file), t.ErrorDescription)
        Mf.LoadImage(file, 0)
        Assert.True(Mf.mnuBaseLevelStretch.Enabled)
        Dim stretched As Boolean = Mf.Tiff1.BaseLevelStretched
        Dim v As Single = Mf.Tiff1.ImgBuf(0)
        Mf.mnuBaseLevelStretch.PerformClick()
        Assert.NotEqual(stretched, Mf.Tiff1.BaseLevelStretched)
        Assert.Equal(Mf.Tiff1.BaseLevelStretched, Mf.mnuBaseLevelStretch.Checked)
        Mf.mnuBaseLevelStretch.PerformClick()
        Assert.Equal(v, Mf.Tiff1.ImgBuf(0), 1)
    End Sub


    ''' <summary>
    ''' Mono and RGB conversion: the luminance mix; the image is unsaved and the items that depend on
    ''' the sample count follow.
    ''' </summary>
    <Fact>
    Public Sub ChangeToMonoAndBack_ItemsFollowTheSampleCount()
        Dim t As New cTiff(2, 2, 16, 3)
        For i As Integer = 0 To t.ImgBuf.Length - 1 Step 3
            t.ImgBuf(i) = 10000 : t.ImgBuf(i + 1) = 20000 : t.ImgBuf(i + 2) = 30000
        Next
        Dim file As String = Path.Combine(Dir, "c.tif")
        Assert.False(t.Save(file), t.ErrorDescription)
        Mf.LoadImage(file, 0)
        Mf.mnuChangeToMono.PerformClick()
        Assert.Equal(1, Mf.Tiff1.SamplesPerPixel)
        Assert.Equal(0.299 * 10000 + 0.587 * 20000 + 0.114 * 30000, Mf.Tiff1.ImgBuf(0), 1)
        Assert.False(Mf.PanelPicture1.IsSaved)
        Assert.EndsWith(" *", Mf.Text)
        Assert.False(Mf.mnuCreateSatImage.Enabled)
        Assert.False(Mf.tsmRGBChannelMixer2.Enabled)
        Assert.True(Mf.mnuDebayer.Enabled)
        Mf.mnuChangeToRGB.PerformClick()
        Assert.Equal(3, Mf.Tiff1.SamplesPerPixel)
        Assert.True(Mf.mnuCreateSatImage.Enabled)
        Assert.False(Mf.mnuDebayer.Enabled)
    End Sub

End Class

Imports System.Threading

''' <summary>
''' The main window's jobs, through MainForm as the program joins them (forms: run under Xvfb).
''' The StarNet++ and editor tests need the stand-ins in stubs/ built.
''' </summary>
Public Class MainFormTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "mftest_" & Guid.NewGuid().ToString("N"))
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
    ''' A 16-bit image of background 1000 with 5x5 squares of 60000 centred on the points.
    ''' </summary>
    Private Function MakeImage(name As String, w As Integer, h As Integer, spp As Integer, ParamArray stars As Point()) As String
        Dim t As New cTiff(w, h, 16, spp)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            t.ImgBuf(i) = 1000
        Next
        For Each p As Point In stars
            For y As Integer = p.Y - 2 To p.Y + 2
                For x As Integer = p.X - 2 To p.X + 2
                    For c As Integer = 0 To spp - 1
                        t.ImgBuf((y * w + x) * spp + c) = 60000
                    Next
                Next
            Next
        Next
        Dim file As String = Path.Combine(Dir, name)
        Assert.False(t.Save(file), t.ErrorDescription)
        Return file
    End Function

    Private Shared Function Px(t As cTiff, x As Integer, y As Integer, Optional c As Integer = 0) As Single
        Return t.ImgBuf((y * t.Width + x) * t.SamplesPerPixel + c)
    End Function

    Private Shared Sub WaitFor(done As Func(Of Boolean))
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Do Until done() OrElse sw.ElapsedMilliseconds > 30000
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
    End Sub

    Private Shared Function StubFolder(name As String) As String
        Dim d As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Dim config As String = d.Parent.Name   ' tests/bin/<Debug|Release>/net48: the stubs are built alike
        Do Until Directory.Exists(Path.Combine(d.FullName, "stubs"))
            d = d.Parent
        Loop
        Return Path.Combine(d.FullName, "stubs", name, "bin", config, "net48")
    End Function

    <Fact>
    Public Sub LoadTiffIntoTab_SaveAsFits_ReadsBack()
        Dim tif As String = MakeImage("m31.tif", 20, 10, 1, New Point(5, 5))
        Assert.Equal(0, Mf.LoadImage(tif, 1))
        Assert.Equal(1, Mf.CurIndex)
        Assert.Same(Mf.Tiff2, Mf.CurPanelPicture.Tiff)
        Assert.Equal(60000, Px(Mf.Tiff2, 5, 5))
        Assert.Contains("m31.tif", Mf.Text)
        Assert.True(Mf.mnuSaveAs.Enabled)

        Dim fits As String = Path.Combine(Dir, "m31.fts")
        Assert.False(Mf.Tiff2.Save(fits), Mf.Tiff2.ErrorDescription)
        Assert.Equal(0, Mf.LoadImage(fits, 2))
        Assert.Equal(2, Mf.CurIndex)
        Assert.Equal(New Size(20, 10), Mf.Tiff3.Size)
        Assert.Equal(60000, Px(Mf.Tiff3, 5, 5))
        Assert.Equal(1000, Px(Mf.Tiff3, 15, 5))
    End Sub

    <Fact>
    Public Sub CopyToEmptyTab_MakesADeepCopyNamedAfterTheSource()
        Mf.LoadImage(MakeImage("src.tif", 16, 8, 3, New Point(4, 4)), 0)
        Assert.False(Mf.mnuCopyTo1st.Enabled)
        Mf.mnuCopyTo2nd.PerformClick()
        Assert.Equal(1, Mf.CurIndex)
        Assert.NotSame(Mf.Tiff1, Mf.Tiff2)
        Assert.Equal(60000, Px(Mf.Tiff2, 4, 4, 2))
        Assert.Equal("src_Copy.tif", Path.GetFileName(Mf.PanelPicture2.FileName))
        Assert.False(Mf.PanelPicture2.IsSaved)
        Mf.Tiff2.ImgBuf(0) = 7
        Assert.Equal(1000, Mf.Tiff1.ImgBuf(0))
    End Sub

    <Fact>
    Public Sub Rotate90_TurnsEverySameSizePanelAndLeavesOthers()
        Mf.LoadImage(MakeImage("a.tif", 12, 8, 1, New Point(2, 2)), 0)
        Mf.LoadImage(MakeImage("b.tif", 12, 8, 1, New Point(2, 2)), 1)
        Mf.LoadImage(MakeImage("c.tif", 10, 10, 1, New Point(2, 2)), 2)
        Mf.CurIndex = 0
        Mf.mnuRotate90.PerformClick()
        For Each t As cTiff In {Mf.Tiff1, Mf.Tiff2}
            Assert.Equal(New Size(8, 12), t.Size)
            ' Clockwise: the star near the top-left corner goes to the top-right.
            Assert.Equal(60000, Px(t, 8 - 1 - 2, 2))
        Next
        Assert.Equal(New Size(10, 10), Mf.Tiff3.Size)
        Assert.Equal(60000, Px(Mf.Tiff3, 2, 2))
    End Sub

    <Fact>
    Public Sub StarMaskAndStarDetect_MarkTheBrightPoints()
        Dim stars As Point() = {New Point(10, 10), New Point(30, 20)}
        Mf.LoadImage(MakeImage("stars.tif", 40, 30, 1, stars), 0)
        Mf.LoadImage(MakeImage("starless.tif", 40, 30, 1), 1)
        Mf.mnuStarMask.PerformClick()
        Assert.Equal(2, Mf.CurIndex)
        Assert.Equal(1, Mf.Tiff3.SamplesPerPixel)
        ' Stars come out dark on white; the inverted variant the other way round.
        Assert.True(Px(Mf.Tiff3, 10, 10) < 1000)
        Assert.Equal(65535, Px(Mf.Tiff3, 20, 5))
        Mf.mnuStarMaskRev.PerformClick()
        Assert.True(Px(Mf.Tiff3, 30, 20) > 64000)
        Assert.Equal(0, Px(Mf.Tiff3, 20, 5))

        Mf.LoadImage(MakeImage("stars2.tif", 40, 30, 1, stars), 1)
        Assert.False(Mf.mnuRemoveStar.Enabled)
        Mf.mnuStarDetect.PerformClick()
        Assert.NotEqual(0, Mf.Tiff2.GetMask(10, 10))
        Assert.NotEqual(0, Mf.Tiff2.GetMask(30, 20))
        Assert.Equal(0, Mf.Tiff2.GetMask(20, 5))
        Assert.True(Mf.mnuRemoveStar.Enabled)
    End Sub

    <Fact>
    Public Sub StarDetect_WithTheOriginalTabCurrent_WorksOnACopyOfIt()
        Mf.LoadImage(MakeImage("mono.tif", 40, 30, 1, New Point(10, 10)), 0)
        Mf.mnuStarDetect.PerformClick()
        Mf.LoadImage(MakeImage("rgb.tif", 40, 30, 3, New Point(30, 20)), 0)
        Mf.mnuStarDetect.PerformClick()
        Assert.Equal(3, Mf.Tiff2.SamplesPerPixel)
        Assert.NotEqual(0, Mf.Tiff2.GetMask(30, 20))
        Assert.Equal(0, Mf.Tiff2.GetMask(10, 10))
        Assert.Equal("rgb_StarDetect.tif", Path.GetFileName(Mf.PanelPicture2.FileName))
    End Sub

    ''' <summary>Ctrl+Z undoes one command at a time, and never reaches back past a load.</summary>
    <Fact>
    Public Sub CtrlZ_UndoesOneBlurAtATimeAndNotAnEarlierLoad()
        Dim keyUp As Reflection.MethodInfo = GetType(Form).GetMethod("OnKeyUp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Mf.LoadImage(MakeImage("spots.tif", 40, 30, 1, New Point(10, 10)), 0)
        Mf.mnuBlurAll.PerformClick()
        Mf.LoadImage(MakeImage("rgb.tif", 40, 30, 3, New Point(30, 20)), 0)
        Mf.mnuBlurAll.PerformClick()
        Mf.mnuBlurAll.PerformClick()
        keyUp.Invoke(Mf, {New KeyEventArgs(Keys.Control Or Keys.Z)})
        Assert.InRange(Px(Mf.Tiff1, 30, 20), 1001, 59999)
        For n As Integer = 1 To 2
            keyUp.Invoke(Mf, {New KeyEventArgs(Keys.Control Or Keys.Z)})
            Assert.Equal(3, Mf.Tiff1.SamplesPerPixel)
            Assert.Equal(60000, Px(Mf.Tiff1, 30, 20))
        Next
    End Sub

    <Fact>
    Public Sub StarNetPP_StandInOutputIsLoadedIntoTheWorkTab()
        Dim old As String = FlatAide.My.Settings.StarNetFolder
        FlatAide.My.Settings.StarNetFolder = StubFolder("StarNetStub")
        Try
            Mf.LoadImage(MakeImage("sky.tif", 30, 20, 3, New Point(10, 10)), 0)
            Mf.mnuRemoveStarByStarNetPP.PerformClick()
            WaitFor(Function() Mf.PanelPicture2.IsnotEmpty)
            Assert.Equal(1, Mf.CurIndex)
            Assert.Equal("starless.tif", Path.GetFileName(Mf.PanelPicture2.FileName))
            Assert.Equal(1000, Px(Mf.Tiff2, 10, 10, 1))
        Finally
            FlatAide.My.Settings.StarNetFolder = old
        End Try
    End Sub

    <Fact>
    Public Sub ExternalEditor_ChangedFileIsReloaded()
        Dim old As String = FlatAide.My.Settings.Editor
        FlatAide.My.Settings.Editor = Path.Combine(StubFolder("EditorStub"), "EditorStub.exe")
        Try
            Dim file As String = MakeImage("edit.tif", 10, 10, 1, New Point(5, 5))
            IO.File.SetLastWriteTime(file, Date.Now.AddMinutes(-1))
            Mf.LoadImage(file, 0)
            Mf.mnuAutoReload.Checked = True
            Mf.mnuExternalEdit.PerformClick()
            WaitFor(Function() Px(Mf.Tiff1, 0, 0) <> 1000)
            Assert.Equal(65535 - 1000, Px(Mf.Tiff1, 0, 0))
            Assert.Equal(65535 - 60000, Px(Mf.Tiff1, 5, 5))
            Assert.False(Mf.PanelPicture1.ExternalEditting)
        Finally
            FlatAide.My.Settings.Editor = old
        End Try
    End Sub

End Class

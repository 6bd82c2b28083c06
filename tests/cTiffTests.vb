Imports System.Text
Imports FlatAide

Public Class cTiffTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ctiff_" & Guid.NewGuid.ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(dir, True)
        Catch
        End Try
    End Sub

    ' w×h×spp の画像、値は i*k（k 既定 1000）
    Private Shared Function Make(w As Integer, h As Integer, spp As Integer, Optional bits As Integer = 16, Optional k As Single = 1000) As cTiff
        Dim t As New cTiff(w, h, bits, spp)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            t.ImgBuf(i) = i * k
        Next
        Return t
    End Function

    <Theory>
    <InlineData(16, 1, ".tif")>
    <InlineData(16, 3, ".tif")>
    <InlineData(8, 3, ".tif")>
    <InlineData(32, 1, ".tif")>
    <InlineData(8, 3, ".png")>
    <InlineData(16, 3, ".fit")>
    <InlineData(32, 1, ".fits")>
    Public Sub SaveLoad_RoundTripKeepsValues(bits As Integer, spp As Integer, ext As String)
        Dim t = Make(5, 3, spp, bits, If(bits = 8, 257 * 5, 1000.5F))
        Dim f = Path.Combine(dir, "a" & ext)
        Assert.False(t.Save(f), t.ErrorDescription)
        Dim r As New cTiff(f, True)
        Assert.True(r.IsNotEmpty, r.ErrorDescription)
        Assert.Equal(New Size(5, 3), r.Size)
        Assert.Equal(spp, r.SamplesPerPixel)
        Assert.Equal(bits, r.BitsPerSample)
        For i As Integer = 0 To t.ImgBuf.Length - 1
            Dim expect As Single = If(bits = 16, CSng(Math.Round(t.ImgBuf(i))), t.ImgBuf(i))
            Assert.Equal(expect, r.ImgBuf(i), 1)
        Next
    End Sub

    <Fact>
    Public Sub Fits_HeaderKeysRoundTripAndHeaderOnlyThenReload()
        Dim t = Make(4, 2, 1)
        t.ImageType = "Dark Frame"
        t.ExposureSeconds = "300"
        t.SensorTemp = "-10"
        Dim f = Path.Combine(dir, "d.fit")
        Assert.False(t.Save(f))
        Dim h As New cTiff(f, True, True)
        Assert.True(h.NoImageData)
        Assert.False(h.IsEmpty)
        Assert.Equal(4, h.Width)
        Assert.Equal("Dark Frame", h.ImageType)
        Assert.Equal("Dark Frame", h("IMAGETYP"))
        Assert.Equal(300.0, h.ExposureValue)
        Assert.Equal("-10", h.SensorTemp)
        Assert.Equal("1x1", h.BinningStr)
        Assert.Equal("", h("FLAT_CH"))
        h.Reload("", True)
        Assert.False(h.NoImageData)
        Assert.Equal(7000.0F, h.ImgBuf(7))
    End Sub

    ' 外部プログラムが書いた形の FITS（BITPIX=-32 の 0..1、BZERO/BSCALE、文字列キー、下から上の行順）
    <Fact>
    Public Sub Fits_ReadsFloatScaledFileWithKeywords()
        Dim cards = {"SIMPLE  =                    T", "BITPIX  =                  -32", "NAXIS   =                    2",
                     "NAXIS1  =                    2", "NAXIS2  =                    2", "BZERO   =                  0.0",
                     "BSCALE  =                  1.0", "FILTER  = 'Ha      '           / filter", "XBINNING=                    2",
                     "YBINNING=                    2", "BAYERPAT= 'GBRG    '", "ROWORDER= 'BOTTOM-UP'", "END"}
        Dim hdr = String.Join("", cards.Select(Function(c) c.PadRight(80))).PadRight(2880)
        Dim data(2879) As Byte
        Dim vals = {0.25F, 0.5F, 0.75F, 1.0F}
        For i As Integer = 0 To 3
            Dim b = BitConverter.GetBytes(vals(i))
            Array.Reverse(b)
            Array.Copy(b, 0, data, i * 4, 4)
        Next
        Dim f = Path.Combine(dir, "ext.fts")
        File.WriteAllBytes(f, Encoding.ASCII.GetBytes(hdr).Concat(data).ToArray)
        Dim t As New cTiff(f, True)
        Assert.True(t.IsNotEmpty, t.ErrorDescription)
        ' 先頭の行が画像の下の行
        Assert.Equal(0.75F * 65535, t.ImgBuf(0), 1)
        Assert.Equal(0.25F * 65535, t.ImgBuf(2), 1)
        Assert.Equal("Ha", t.Filter)
        Assert.Equal("H", t.RGBType(True))
        Assert.Equal("2x2", t.BinningStr)
        Assert.Equal(eBayerPattern.GBRG, t.BayerPattern)
    End Sub

    <Theory>
    <InlineData("junk.fit")>
    <InlineData("junk.tif")>
    <InlineData("missing.fits")>
    Public Sub Load_NonImageLeavesEmptyWithError(name As String)
        Dim f = Path.Combine(dir, name)
        If Not name.StartsWith("missing") Then File.WriteAllText(f, "this is not an image")
        Dim t As New cTiff(f)
        Assert.True(t.IsEmpty)
        Assert.Equal(0, t.Width)
        Assert.NotEqual("", t.ErrorDescription)
        Assert.True(t.Save(Path.Combine(dir, "out.tif")))
        Assert.NotEqual("", t.ErrorDescription)
    End Sub

    <Fact>
    Public Sub Fits_AutoBaseLevelIsBakedAndReversible()
        Dim t = Make(64, 64, 1, 16, 1)
        Dim f = Path.Combine(dir, "b.fit")
        Assert.False(t.Save(f))
        cTiff.FitsNeverAutoBaseLevel = False
        Dim n As New cTiff(f, False)
        Assert.True(n.InitialBaseLevelNormalized)
        Assert.NotEqual(1.0, n.InitialBaseLevelRatio(0))
        Assert.Equal(1234.0F, n.NonBaseLevelImgBuf(1234), 0)
        Assert.True(n.BaseLevelOnOff())
        Assert.False(n.BaseLevelStretched)
        Assert.Equal(1234.0F, n.ImgBuf(1234), 0)
        ' 未適用のときは Img が基礎レベル適用後の値、ImgValue2ImgBufValue がその逆
        Dim expect = (1234 - n.InitialBaseLevelStart(0)) * n.InitialBaseLevelRatio(0)
        Assert.Equal(expect, n.Img(1234), 0)
        Assert.Equal(1234.0F, n.ImgValue2ImgBufValue(n.Img(1234), eRGB.Red), 0)
    End Sub

    <Fact>
    Public Sub Render_LevelsGammaAndMaskGiveExpected8BitValues()
        Dim t As New cTiff(3, 1, 16, 1)
        t.ImgBuf(0) = 3000 : t.ImgBuf(1) = 32768 : t.ImgBuf(2) = 6000
        t.LevelMin(0) = 1000
        t.LevelMax(0) = 5000
        t.RefreshBitmap(True, False)
        Assert.Equal(128, t.GetBitmap().GetPixel(0, 0).R)          ' (3000-1000)/4000*255
        Assert.Equal(255, t.GetBitmap().GetPixel(2, 0).G)
        t.GammaCorrectEnabled = True
        t.GammaValue = 2
        Dim v As Double
        t.ApplyColor(2000, v)
        Assert.Equal(Math.Sqrt(0.25) * 65535, v, 3)
        Assert.Null(t.BmpBuf)                                         ' パラメータ変更でキャッシュは無効
        t.RefreshBitmap(False, False)
        Assert.Equal(128, t.GetBitmap().GetPixel(1, 0).B)           ' 32768/256
        t.SetMask(0, 0, eMask.Edge)
        t.ClearBmpBuf()
        Dim c = t.GetBitmap(True).GetPixel(0, 0)
        Assert.Equal(255, c.R) : Assert.Equal(255, c.B)
    End Sub

    <Fact>
    Public Sub ApplyLevel_BakesStretchAndResetsLevels()
        Dim t As New cTiff(2, 1, 16, 1)
        t.ImgBuf(0) = 3000 : t.ImgBuf(1) = 9000
        t.LevelMin(0) = 1000 : t.LevelMax(0) = 5000
        Dim changed = 0
        AddHandler t.LevelChanged, Sub(s, e) changed += 1
        t.ApplyLevel()
        Assert.Equal(65535.0F / 2, t.ImgBuf(0), 1)
        Assert.Equal(65535.0F, t.ImgBuf(1), 1)
        Assert.True(t.IsDefaultLevel)
        Assert.True(changed > 0)
    End Sub

    <Fact>
    Public Sub CropAndRotate_MovePixelsAndMask()
        Dim t = Make(4, 3, 1)                 ' 値 = (y*4+x)*1000
        t.SetMask(1, 0, eMask.Edge)
        Dim c = t.Crop(New Rectangle(1, 0, 2, 2))
        Assert.Equal(New Size(2, 2), c.Size)
        Assert.Equal(1000.0F, c.Img0(0, 0, 0))
        Assert.Equal(6000.0F, c.Img0(1, 1, 0))
        Assert.Equal(CInt(eMask.Edge), c.GetMask(0, 0))
        t.Rotate90()                           ' 時計回り：左下が左上へ
        Assert.Equal(New Size(3, 4), t.Size)
        Assert.Equal(8000.0F, t.Img0(0, 0, 0))
        Assert.Equal(CInt(eMask.Edge), t.GetMask(2, 1))
        t.Rotate270()
        t.ReverseEW()
        Assert.Equal(3000.0F, t.Img0(0, 0, 0))
    End Sub

    <Theory>
    <InlineData(eBayerPattern.RGGB)>
    <InlineData(eBayerPattern.GBRG)>
    Public Sub Cfa_DebayerUniformColourAndBack(p As eBayerPattern)
        Dim rgb = {100.0F, 200.0F, 300.0F}
        Dim color As New cTiff(6, 4, 16, 3)
        For i As Integer = 0 To color.ImgBuf.Length - 1
            color.ImgBuf(i) = rgb(i Mod 3)
        Next
        color.BayerPattern = p
        Dim cfa = color.CloneToCFA(True)
        Assert.Equal(1, cfa.SamplesPerPixel)
        Dim deb = cfa.CloneFromCFA(False)
        Assert.Equal(3, deb.SamplesPerPixel)
        Assert.Equal(color.ImgBuf, deb.ImgBuf)
        Assert.Equal(cfa.ImgBuf, deb.CloneToCFA(False).ImgBuf)
        Assert.Equal(0.299 * 100 + 0.587 * 200 + 0.114 * 300, cfa.CloneFromCFAtoMono(False).ImgBuf(7), 2)
    End Sub

    <Fact>
    Public Sub Mask_BitsAndMaxMaskedValue()
        Dim t = Make(3, 3, 1)
        Assert.Equal(0.0F, t.MaxMaskedPixelValue)
        t.SetMask(2, 1, eMask.Extended, 200)
        t.SetMaskOr(2, 1, 128)
        Assert.Equal(CInt(eMask.Extended) Or 128, t.GetMask(5))
        t.SetMaskAnd(2, 1, 7)
        Assert.Equal(eMask.Extended, t.Mask(2, 1))
        Assert.Equal(200, t.GetAlphaBlend(2, 1))
        t.SetMask(0, 0, eMask.Edge)
        Assert.Equal(5000.0F, t.MaxMaskedPixelValue)
        Dim c = t.Clone()
        t.ClearMask()
        Assert.Equal(0, t.GetMask(2, 1))
        Assert.Equal(CInt(eMask.Extended), c.GetMask(2, 1))
    End Sub

    <Fact>
    Public Sub Plane_FitsKnownPlaneAndSurvivesFewPoints()
        Dim p As New cPlane
        Assert.Equal(0.0, p.GetZ(3, 4))
        p.AddPoint(1, 1, 4.0F)
        p.AddPoint(New PointF3D(2, 2, 6))
        Assert.Equal(5.0, p.GetZ(100, 7), 6)      ' 一直線上の 2 点：平均
        p.Clear()
        For Each xy In {New Point(0, 0), New Point(10, 0), New Point(0, 7), New Point(5, 9), New Point(13, 2)}
            p.AddPoint(xy.X, xy.Y, 2 * xy.X - 3 * xy.Y + 5)
        Next
        Assert.Equal(2.0, p.a, 6)
        Assert.Equal(-3.0, p.b, 6)
        Assert.Equal(5.0, p.c, 6)
        Assert.Equal(2 * 20 - 3 * 30 + 5.0, p.GetZ(20, 30), 6)
    End Sub
End Class

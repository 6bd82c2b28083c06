' Stand-in for the external image editor that FlatAide opens (画像を外部エディタで編集, My.Settings.Editor):
' "EditorStub.exe image.tif". It changes the 8- or 16-bit integer TIFF it is given, inverting every
' sample (a bitwise NOT of the raw rows), and saves it under the same name, as an editor would.
Imports BitMiracle.LibTiff.Classic

Module Program
    Function Main(args As String()) As Integer
        Dim w, h, bps, spp As Integer
        Dim rows As Byte()()
        Using src As Tiff = Tiff.Open(args(0), "r")
            w = src.GetField(TiffTag.IMAGEWIDTH)(0).ToInt()
            h = src.GetField(TiffTag.IMAGELENGTH)(0).ToInt()
            bps = src.GetField(TiffTag.BITSPERSAMPLE)(0).ToInt()
            spp = src.GetField(TiffTag.SAMPLESPERPIXEL)(0).ToInt()
            ReDim rows(h - 1)
            For y As Integer = 0 To h - 1
                rows(y) = New Byte(src.ScanlineSize() - 1) {}
                src.ReadScanline(rows(y), y)
            Next
        End Using
        Using dst As Tiff = Tiff.Open(args(0), "w")
            dst.SetField(TiffTag.IMAGEWIDTH, w)
            dst.SetField(TiffTag.IMAGELENGTH, h)
            dst.SetField(TiffTag.BITSPERSAMPLE, bps)
            dst.SetField(TiffTag.SAMPLESPERPIXEL, spp)
            dst.SetField(TiffTag.PHOTOMETRIC, If(spp = 3, Photometric.RGB, Photometric.MINISBLACK))
            dst.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
            dst.SetField(TiffTag.ROWSPERSTRIP, h)
            For y As Integer = 0 To h - 1
                For i As Integer = 0 To rows(y).Length - 1
                    rows(y)(i) = Not rows(y)(i)
                Next
                dst.WriteScanline(rows(y), y)
            Next
        End Using
        Return 0
    End Function
End Module

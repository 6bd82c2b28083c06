' Stand-in for StarNet++, the star-removal program that FlatAide starts (MainForm, StarNet++で星像消去):
' "rgb_starnet++.exe input.tif output.tif [stride]". It reads the 8- or 16-bit TIFF it is given and
' writes the starless image to the output path: a 9x9 median per channel, which removes the small
' bright points that stars are.
Imports BitMiracle.LibTiff.Classic

Module Program
    Function Main(args As String()) As Integer
        Using src As Tiff = Tiff.Open(args(0), "r")
            Dim w As Integer = src.GetField(TiffTag.IMAGEWIDTH)(0).ToInt()
            Dim h As Integer = src.GetField(TiffTag.IMAGELENGTH)(0).ToInt()
            Dim bps As Integer = src.GetField(TiffTag.BITSPERSAMPLE)(0).ToInt()
            Dim spp As Integer = src.GetField(TiffTag.SAMPLESPERPIXEL)(0).ToInt()
            Dim bpsBytes As Integer = bps \ 8
            Dim rows(h - 1)() As Byte
            For y As Integer = 0 To h - 1
                rows(y) = New Byte(src.ScanlineSize() - 1) {}
                src.ReadScanline(rows(y), y)
            Next
            Using dst As Tiff = Tiff.Open(args(1), "w")
                dst.SetField(TiffTag.IMAGEWIDTH, w)
                dst.SetField(TiffTag.IMAGELENGTH, h)
                dst.SetField(TiffTag.BITSPERSAMPLE, bps)
                dst.SetField(TiffTag.SAMPLESPERPIXEL, spp)
                dst.SetField(TiffTag.PHOTOMETRIC, If(spp = 3, Photometric.RGB, Photometric.MINISBLACK))
                dst.SetField(TiffTag.PLANARCONFIG, PlanarConfig.CONTIG)
                dst.SetField(TiffTag.ROWSPERSTRIP, h)
                Dim win As New List(Of Integer)
                For y As Integer = 0 To h - 1
                    Dim line(rows(y).Length - 1) As Byte
                    For x As Integer = 0 To w - 1
                        For c As Integer = 0 To spp - 1
                            win.Clear()
                            For y2 As Integer = Math.Max(0, y - 4) To Math.Min(h - 1, y + 4)
                                For x2 As Integer = Math.Max(0, x - 4) To Math.Min(w - 1, x + 4)
                                    Dim i As Integer = (x2 * spp + c) * bpsBytes
                                    win.Add(If(bpsBytes = 2, BitConverter.ToUInt16(rows(y2), i), CInt(rows(y2)(i))))
                                Next
                            Next
                            win.Sort()
                            Dim m As Integer = win(win.Count \ 2)
                            Dim o As Integer = (x * spp + c) * bpsBytes
                            If bpsBytes = 2 Then BitConverter.GetBytes(CUShort(m)).CopyTo(line, o) Else line(o) = CByte(m)
                        Next
                    Next
                    dst.WriteScanline(line, y)
                Next
            End Using
        End Using
        Return 0
    End Function
End Module

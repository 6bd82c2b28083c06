''' <summary>
''' Runs a median filter over every sample plane of an image. Each result is written into a working
''' copy made in the constructor, and that copy is copied back into the source buffer once all
''' planes are done.
''' </summary>
Public Class MedianFilterClass
    Dim radius As Integer = 1
    Dim srcTiff As cTiff = Nothing
    Dim worktiff As cTiff = Nothing
    Public Sub New(Tiff As cTiff)
        srcTiff = Tiff
        worktiff = srcTiff.Clone(False)
    End Sub
    Public Sub MedianFilter(rad As Integer)
        radius = rad
        For smplIdx As Integer = 0 To srcTiff.SamplesPerPixel - 1
            For y = 0 To srcTiff.Height - 1
                ' Application.DoEvents every 100 rows lets the window process messages during this
                ' long single-threaded loop.
                If (y Mod 100) = 0 Then
                    Application.DoEvents()
                End If
                For x = 0 To srcTiff.Width - 1
                    Dim buf As New ArrayList
                    For yrad As Integer = y - rad To y + rad
                        For xrad = x - rad To x + rad
                            ' Window positions outside the image are skipped, so edge windows hold
                            ' fewer values; with rad 1 a corner pixel gathers 4.
                            If yrad < 0 Or yrad >= srcTiff.Height Or _
                               xrad < 0 Or xrad >= srcTiff.Width Then
                                Continue For
                            End If
                            buf.Add(srcTiff.Img0(xrad, yrad, smplIdx))
                        Next
                    Next
                    buf.Sort()
                    ' Index Count \ 2 is the middle of the sorted window: index 4 of 9 values, or
                    ' index 2 of the 4 corner values, which is the upper of the two middle ones.
                    worktiff.Img0(x, y, smplIdx) = CType(buf(buf.Count \ 2), Single)
                Next
            Next
        Next
        ' Results stay in worktiff until the end so every window reads unfiltered source values;
        ' this full buffer copy then replaces the source in place.
        For i As Integer = 0 To srcTiff.ImgBuf.Length - 1
            srcTiff.ImgBuf(i) = worktiff.ImgBuf(i)
        Next
    End Sub
End Class

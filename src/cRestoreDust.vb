''' <summary>
''' Works on a masked region of a cTiff. From a start pixel whose mask value is 1, it seed-fills to
''' get a bounding rectangle and copies that rectangle's pixels. It then fits one cPlane per sample
''' plane through the points in mPoints and evaluates each plane's difference from the image over
''' the rectangle.
''' </summary>
Public Class cRestoreDust
    Private mPlane As cPlane() = {New cPlane, New cPlane, New cPlane}
    Private mPoints As New List(Of Point)

    Public Sub Execute(mTiff As cTiff, StartPoint As Point)

        Dim sf As New SeedFillClass(mTiff)
        ' A start pixel with any mask value other than 1 returns before anything is read.
        If mTiff.GetMask(StartPoint.X, StartPoint.Y) <> 1 Then
            Return
        End If

        Dim r = sf.SeedFill(StartPoint.X, StartPoint.Y, 16)

        ' Pixels are stored row by row with samples interleaved, so sample c of (x, y) lands at
        ' ((y - r.Y) * r.Width + (x - r.X)) * SamplesPerPixel + c.
        Dim pv(r.Width * r.Height * mTiff.SamplesPerPixel - 1) As Single
        Dim pi As Integer = 0
        For y = r.Y To r.Y + r.Height - 1
            For x = r.X To r.X + r.Width - 1
                For c = 0 To mTiff.SamplesPerPixel - 1
                    pv(pi) = mTiff.Img(x, y, c)
                    pi += 1
                Next
            Next
        Next

        For c = 0 To mTiff.SamplesPerPixel - 1
            mPlane(c).Clear()
            For Each p In mPoints
                Dim v As Double = mTiff.Img(p.X, p.Y, c)
                mPlane(c).AddPoint(New PointF3D(p.X, p.Y, v))
            Next
        Next

        For c = 0 To mTiff.SamplesPerPixel - 1
            For y = r.Y To r.Y + r.Height - 1
                For x = r.X To r.X + r.Width - 1
                    Dim v As Single = CSng(mPlane(c).GetZ(x, y) - mTiff.Img(x, y, c))
                Next
            Next
        Next

    End Sub

End Class

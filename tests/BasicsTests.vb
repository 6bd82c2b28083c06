Public Class BasicsTests

    <Fact>
    Public Sub EncryptString_RoundTripsAndKeepsEmptyInput()
        Dim enc = EncryptString("フラット 123", "pw")
        Assert.NotEqual("フラット 123", enc)
        Assert.Equal("フラット 123", DecryptString(enc, "pw"))
        Assert.Equal("", EncryptString("", "pw"))
        Assert.Equal("", DecryptString("not base64!", "pw"))
    End Sub

    <Fact>
    Public Sub cVersion_ParsesTextBlock()
        Dim v As New cVersion("2015/10/21 ver 1.2.34" & vbLf & vbLf & "first line" & vbLf & "second")
        Assert.Equal(New Date(2015, 10, 21), v.uploadDate)
        Assert.Equal(1, v.majorver)
        Assert.Equal(2, v.minorver)
        Assert.Equal(34, v.build)
        Assert.Equal("first line" & vbCrLf & "second" & vbCrLf, v.description)
    End Sub

    <Fact>
    Public Sub cVersion_MalformedHeaderLeavesVersionZero()
        Dim v As New cVersion("2015/10/21 version 1.2.3" & vbLf & "text")
        Assert.Equal(0, v.majorver)
        Assert.Equal("", v.description)
    End Sub

    <Fact>
    Public Sub SplineClass_PassesThroughItsPoints()
        Dim xs = {0.0, 10.0, 20.0, 30.0}
        Dim ys = {0.0, 5.0, 3.0, 8.0}
        Dim s As New SplineClass(xs, ys)
        For i = 0 To 3
            Assert.Equal(ys(i), s(xs(i)), 6)
        Next
        Dim line As New SplineClass({0.0, 2.0}, {1.0, 5.0})
        Assert.Equal(3.0, line(1.0), 6)
    End Sub

    <Fact>
    Public Sub CoefficientCalc_FitsQuadratic()
        Dim pts As New List(Of InputElement)
        For x = -3 To 3
            pts.Add(New InputElement(x, 2 - 0.5 * x + 1.5 * x * x))
        Next
        Dim c = CoefficientCalc(pts, 2)
        Assert.Equal(2.0, c(0), 6)
        Assert.Equal(-0.5, c(1), 6)
        Assert.Equal(1.5, c(2), 6)
    End Sub
    <Fact>
    Public Sub SeedFill_OnAnRgbImage_GivesChannelAndLuminanceMeansInsideAndOnTheBorder()
        ' A 3×3 block (R 100, G 200, B 300) marked for the fill, in a border of R 10, G 20, B 30.
        Dim t As New cTiff(7, 7, 16, 3)
        For y As Integer = 0 To 6
            For x As Integer = 0 To 6
                Dim inside As Boolean = x >= 2 AndAlso x <= 4 AndAlso y >= 2 AndAlso y <= 4
                For c As Integer = 0 To 2
                    t.ImgBuf((y * 7 + x) * 3 + c) = If(inside, 100, 10) * (c + 1)
                Next
                If inside Then t.Mask(x, y) = eMask.ditect
            Next
        Next
        Dim sf As New SeedFillClass(t)
        sf.SeedFill(3, 3, eMask.Ditect2)
        Assert.Equal(20.0, sf.BorderMeanValue(eRGB.Green), 3)
        Assert.Equal(20.0, sf.BorderMeanValue(eRGB.Luminance), 3)
        Assert.Equal(200.0, sf.InBoundMeanValue(eRGB.Green), 3)
        Assert.Equal(200.0, sf.InBoundMeanValue(eRGB.Luminance), 3)
    End Sub

    <Fact>
    Public Sub GuideInfo_KeepsAnErrorLineWithItsTrailingPair()
        Dim g As New cGuideInfo
        Dim appended As Integer = 0
        AddHandler g.DataAppended, Sub() appended += 1
        g.Add("X Err: -1.28, Y Err: +1.30,(  -1.08,   0.94)")
        Assert.Equal(1, appended)
        Assert.Equal(-1.28, g.GuideList(0).XError, 3)
        Assert.Equal(1.3, g.GuideList(0).YError, 3)
    End Sub

End Class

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
End Class

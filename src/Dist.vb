''' <summary>
''' Produces approximately normal random numbers and answers integer-grid distance queries from a
''' precomputed table. cNrnd sums twelve uniform draws from the base Random and subtracts 6.
''' DistanceClass builds its distance table and its per-distance point lists together in InitTable
''' on the first call to Dist or Array. Both lookups then read that shared state.
''' </summary>
Public Class cNrnd
    Inherits Random
    '
    '	Normal Random Distribution
    '	normal distribution standard deviation 1
    '
    Function NextGauss(ByVal sd As Double) As Double
        Dim fac As Double
        Fac = -6
        ' Twelve uniforms on [0,1) each add variance 1/12, so the sum has variance 1, and minus 6
        ' gives mean 0; results always stay within -6 to 6.
        For n = 1 To 12
            fac += NextDouble()
        Next
        Return fac * sd
    End Function
    '
    '	standard deviation 1
    '
    Function NextGauss() As Double
        Dim fac As Double
        Fac = -6
        For n = 1 To 12
            fac += NextDouble()
        Next
        Return fac
    End Function
End Class
Public Class DistanceClass
    Private Const MAXDIST As Integer = 1000
    Private table As cTiff = Nothing
    Private pointsArray(MAXDIST * 3 / 2) As List(Of Point)
    Public Sub InitTable()
        Dim x, y As Integer
        Dim d As Double

        table = New cTiff(MAXDIST, MAXDIST, 16, 1, False)
        '
        '   Fill table with distances
        '
        With table
            For y = 0 To .Height - 1
                ' Distance is symmetric in x and y, so only cells with x >= y are computed and
                ' each is mirrored across the diagonal.
                For x = y To .Width - 1
                    d = Math.Sqrt(x * x + y * y)
                    '
                    .Img0(x, y, 0) = LCurv.UINT16_MAX / 2 / table.Dx * d
                    '
                    .Img0(y, x, 0) = .Img0(x, y, 0)
                Next
            Next
            For n = 0 To pointsArray.Count - 1
                pointsArray(n) = New List(Of Point)
            Next
            For y = 0 To .Height - 1
                For x = 0 To .Width - 1
                    Dim dist As Integer
                    '
                    dist = .Img0(x, y, 0)
                    ' Each cell's stored table value is its bucket index, and the point goes in
                    ' with its sign-flipped copies. Axis copies are skipped so (0,0) is stored
                    ' once and (3,0) only twice.
                    pointsArray(dist).Add(New Point(x, y))
                    If x <> 0 Then pointsArray(dist).Add(New Point(-x, y))
                    If y <> 0 Then pointsArray(dist).Add(New Point(x, -y))
                    If x <> 0 AndAlso y <> 0 Then pointsArray(dist).Add(New Point(-x, -y))
                Next
            Next
        End With
    End Sub
    Public Function Dist(ByVal x As Integer, ByVal y As Integer) As Double
        If table Is Nothing Then
            InitTable()
        End If
        ' Folding negatives works because the table covers only the non-negative quadrant; |x| and
        ' |y| must still be below MAXDIST.
        If x < 0 Then
            x = -x
        End If
        If y < 0 Then
            y = -y
        End If
        '
        '   Use table
        '
        Return table.Img0(x, y, 0)
    End Function
    Public Function Array(ByVal dist As Integer) As List(Of Point)
        If table Is Nothing Then
            InitTable()
        End If
        ' Values past the last bucket give an empty list rather than an index error.
        If dist > pointsArray.Length - 1 Then
            Return New List(Of Point)
        End If
        Return pointsArray(dist)
    End Function
End Class

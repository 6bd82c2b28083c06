''' <summary>
''' Least-squares polynomial fit of degree Dimension. Each constructor turns its input into x and y
''' arrays, using the indices 0, 1, 2, … as x when only values are given. It then builds the normal
''' equations in a, solves them by Gaussian elimination into Coefficient, and Func evaluates the
''' result. The fit runs once, in the constructor. N and D both become Dimension + 1, the number of
''' coefficients, and S is the sample count.
''' </summary>
Public Class cPolynomialApproximation
    ''' <summary>
    ''' The initial 4, 4 and 5 only size the field arrays; every constructor overwrites them and
    ''' resizes Coefficient and a.
    ''' </summary>
    Private N As Integer = 4
    Private D As Integer = 4
    Private S As Integer = 5
    Public Coefficient As Double() = New Double(N - 1) {}
    ''' <summary>
    ''' Augmented matrix of D rows by D+1 columns; the last column holds the right-hand side.
    ''' </summary>
    Private a As Double(,) = New Double(D - 1, D) {}
    Public Sub New(dataList() As PointF, Dimension As Integer)
        S = dataList.Count
        Dim x As Double() = New Double(S - 1) {}
        Dim y As Double() = New Double(S - 1) {}
        For i As Integer = 0 To S - 1
            x(i) = dataList(i).X
            y(i) = dataList(i).Y
        Next
        D = Dimension + 1
        N = D
        ReDim Coefficient(N - 1)
        ReDim a(D - 1, D)
        sai(x, y)
    End Sub

    ''' <summary>
    ''' datay needs at least as many entries as datax; only the first datax.Length of them are used.
    ''' </summary>
    Public Sub New(datax() As Double, datay() As Double, Dimension As Integer)
        S = datax.Length
        Dim x As Double() = New Double(S - 1) {}
        Dim y As Double() = New Double(S - 1) {}
        For i As Integer = 0 To S - 1
            x(i) = datax(i)
            y(i) = datay(i)
        Next
        D = Dimension + 1
        N = D
        ReDim Coefficient(N - 1)
        ReDim a(D - 1, D)
        sai(x, y)
    End Sub

    ''' <summary>
    ''' x is the index. For example, datay {2, 4, 6} with Dimension 1 fits y = 2 + 2x, so Func(3)
    ''' returns 8.
    ''' </summary>
    Public Sub New(datay() As Double, Dimension As Integer)
        S = datay.Length
        Dim x As Double() = New Double(S - 1) {}
        Dim y As Double() = New Double(S - 1) {}
        For i As Integer = 0 To S - 1
            x(i) = i
            y(i) = datay(i)
        Next
        D = Dimension + 1
        N = D
        ReDim Coefficient(N - 1)
        ReDim a(D - 1, D)
        sai(x, y)
    End Sub

    Public Sub New(datalist As List(Of Double), Dimension As Integer)
        S = datalist.Count
        Dim x As Double() = New Double(S - 1) {}
        Dim y As Double() = New Double(S - 1) {}
        For i As Integer = 0 To S - 1
            x(i) = i
            y(i) = datalist(i)
        Next
        D = Dimension + 1
        N = D
        ReDim Coefficient(N - 1)
        ReDim a(D - 1, D)
        sai(x, y)
    End Sub

    Public Sub New(datalist As List(Of Single), Dimension As Integer)
        S = datalist.Count
        Dim x As Double() = New Double(S - 1) {}
        Dim y As Double() = New Double(S - 1) {}
        For i As Integer = 0 To S - 1
            x(i) = i
            y(i) = datalist(i)
        Next
        D = Dimension + 1
        N = D
        ReDim Coefficient(N - 1)
        ReDim a(D - 1, D)
        sai(x, y)
    End Sub

    ''' <summary>
    ''' Coefficient(i) multiplies value^i, so Coefficient(0) is the constant term.
    ''' </summary>
    Public Function Func(value As Double) As Double
        Dim tmp As Double = 0.0
        For i As Integer = 0 To N - 1
            tmp += Coefficient(i) * Math.Pow(value, i)
        Next
        Func = tmp
    End Function

    ''' <summary>
    ''' Normal equations: a(i, j) is the sum of x^(i+j), and a(i, D) is the sum of x^i·y over all
    ''' samples. For x {0, 1, 2}, y {2, 4, 6} and D = 2, this gives rows [3, 3 | 12] and [3, 5 |
    ''' 16]. Any exception from building or solving is caught and discarded.
    ''' </summary>
    Private Sub sai(x As Double(), y As Double())
        Try

            Dim dd As Integer = D - 1
            For i As Integer = 0 To dd
                For j As Integer = 0 To D
                    a(i, j) = 0
                Next
            Next

            For i As Integer = 0 To D - 1
                For j As Integer = 0 To D - 1
                    For k As Integer = 0 To S - 1
                        a(i, j) += x(k) ^ (i + j)
                    Next
                Next
            Next
            For i As Integer = 0 To D - 1
                For k As Integer = 0 To S - 1
                    a(i, D) += (x(k) ^ i) * y(k)
                Next
            Next
            gauss()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Solves a in three passes. First, rows are reordered in the matrix as built, so each column's
    ''' largest absolute entry among the remaining rows becomes the pivot. Next, each pivot row is
    ''' divided by its pivot and subtracted from the rows below. Finally, back substitution fills
    ''' Coefficient from the last unknown up. In the example above, row 0 becomes [1, 1 | 4] and row
    ''' 1 becomes [0, 2 | 4] then [0, 1 | 2], giving 2 and then 4 - 2 = 2.
    ''' </summary>
    Private Sub gauss()
        Dim sm As Double
        Dim b As Double() = New Double(N - 1) {}
        ' One-row buffer used to swap two rows of a.
        Dim t As Double(,) = New Double(0, N) {}
        For k As Integer = 0 To N - 1
            Dim max As Double = 0.0
            Dim imax As Integer = k
            For i As Integer = k To N - 1
                If Math.Abs(a(i, k)) > max Then
                    max = Math.Abs(a(i, k))
                    imax = i
                End If
            Next
            If Not imax = k Then
                For j As Integer = 0 To N
                    t(0, j) = a(k, j)
                    a(k, j) = a(imax, j)
                    a(imax, j) = t(0, j)
                Next
            End If
        Next
        For k As Integer = 0 To N - 1
            sm = a(k, k)
            a(k, k) = 1
            For j As Integer = k + 1 To N
                a(k, j) /= sm
            Next
            For i As Integer = k + 1 To N - 1
                Dim fct As Double = a(i, k)
                For j As Integer = k + 1 To N
                    a(i, j) -= fct * a(k, j)
                Next
                a(i, k) = 0
            Next
        Next
        For i As Integer = N - 1 To 0 Step -1
            b(i) = a(i, N)
            For j As Integer = N - 1 To i + 1 Step -1
                b(i) -= (a(i, j) * b(j))
            Next
            Coefficient(i) = b(i)
        Next
    End Sub
End Class

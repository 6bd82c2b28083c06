' Fits a natural cubic spline through the given points and evaluates it. The constructor solves a
' tridiagonal system for the coefficients r, which are zero at both ends, then derives
' per-interval coefficients q and s. The default property finds the interval holding a query and
' evaluates that interval's cubic.
Option Strict On

Friend Class SplineClass
    Private h(), b(), d(), g(), u(), r(), q(), s(), x(), y() As Double
    Private kukansu As Integer

    Public Sub New(ByVal x1 As Double(), ByVal y1 As Double())
        Me.New(x1.Length - 1, x1, y1)
    End Sub

    ''' <summary>
    ''' kukan_su counts intervals, so x1 and y1 need kukan_su+1 entries with x ascending.
    ''' </summary>
    Public Sub New(ByVal kukan_su As Integer, ByVal x1 As Double(), ByVal y1 As Double())
        Dim i As Integer, kn1 As Integer

        kukansu = kukan_su
        kn1 = kukansu - 1
        ReDim h(kn1), b(kn1), d(kn1), g(kn1), u(kn1), q(kn1), s(kn1)
        ReDim r(kukansu), x(kukansu), y(kukansu)

        For i = 0 To kukansu
            x(i) = x1(i)
            y(i) = y1(i)
        Next i
        ' With one interval nothing is solved, and Value interpolates linearly.
        If kukansu = 1 Then Return
        For i = 0 To kukansu - 1
            h(i) = x(i + 1) - x(i)
        Next i
        For i = 1 To kukansu - 1
            b(i) = 2 * (h(i) + h(i - 1))
            d(i) = 3 * ((y(i + 1) - y(i)) / h(i) -
                        (y(i) - y(i - 1)) / h(i - 1))
        Next i
        ' Forward sweep of the Thomas algorithm.
        g(1) = h(1) / b(1)
        For i = 2 To kukansu - 2
            g(i) = h(i) / (b(i) - h(i - 1) * g(i - 1))
        Next i
        u(1) = d(1) / b(1)
        For i = 2 To kukansu - 1
            u(i) = (d(i) - h(i - 1) * u(i - 1)) / (b(i) - h(i - 1) * g(i - 1))
        Next i
        r(0) = 0
        r(kukansu) = 0
        r(kukansu - 1) = u(kukansu - 1)
        For i = kukansu - 2 To 1 Step -1
            r(i) = u(i) - g(i) * r(i + 1)
        Next i
        For i = 0 To kukansu - 1
            q(i) = (y(i + 1) - y(i)) / h(i) - h(i) * (r(i + 1) + 2 * r(i)) / 3
            s(i) = (r(i + 1) - r(i)) / (3 * h(i))
        Next i
    End Sub

    Default Public ReadOnly Property Value(ByVal x1 As Double) As Double
        Get
            Dim tt, jk As Integer, dx As Double
            If (kukansu = 1) Then
                If (x(0) = x(1)) Then
                    Return 0

                Else
                    Return (y(1) - y(0)) / (x(1) - x(0)) * (x1 - x(0)) + y(0)
                End If
            Else
                tt = -1
                ' Queries below x(1) use interval 0, and those from x(kukansu-1) up use the last
                ' interval, so points outside the data extrapolate; for x=0,1,2 and x1=1.5, tt=1
                ' and dx=0.5.
                For jk = 1 To kukansu - 1
                    If tt >= 0 Then Exit For
                    If (x1 < x(jk)) Then tt = jk - 1
                Next jk
                If tt < 0 Then tt = kukansu - 1
                dx = x1 - x(tt)
                Return y(tt) + dx * (q(tt) + dx * (r(tt) + s(tt) * dx))
            End If
        End Get
    End Property
End Class

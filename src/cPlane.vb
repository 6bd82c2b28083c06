''' <summary>
''' 最小二乗平面 z = a*x + b*y + c。点を追加して GetZ で値を得る。
''' 係数は点が変わった後の最初の参照で modUtil.PlaneEquation によって求める（ロック付き、Parallel.For から呼んでよい）。
''' 点がなければ a=b=c=0、1～2点または解けない配置なら a=b=0, c=zの平均。
''' </summary>
Public Class cPlane
    Private ReadOnly mPoints As New List(Of PointF3D)
    Private ReadOnly mLock As New Object
    Private mFitted As Boolean = False
    Private ma As Double = 0
    Private mb As Double = 0
    Private mc As Double = 0

    Public Sub New()
    End Sub

    Public Sub Clear()
        SyncLock mLock
            mPoints.Clear()
            mFitted = False
        End SyncLock
    End Sub

    Public Sub AddPoint(ByVal p As PointF3D)
        SyncLock mLock
            mPoints.Add(p)
            mFitted = False
        End SyncLock
    End Sub

    Public Sub AddPoint(ByVal x As Double, ByVal y As Double, ByVal z As Double)
        AddPoint(New PointF3D(x, y, z))
    End Sub

    Public ReadOnly Property a As Double
        Get
            Fit()
            Return ma
        End Get
    End Property

    Public ReadOnly Property b As Double
        Get
            Fit()
            Return mb
        End Get
    End Property

    Public ReadOnly Property c As Double
        Get
            Fit()
            Return mc
        End Get
    End Property

    Public Function GetZ(ByVal x As Double, ByVal y As Double) As Double
        Fit()
        Return ma * x + mb * y + mc
    End Function

    Private Sub Fit()
        If mFitted Then Return
        SyncLock mLock
            If mFitted Then Return
            Dim n As Integer = mPoints.Count
            Dim fa As Double = 0, fb As Double = 0, fc As Double = 0
            If n > 0 Then
                Dim xs(n - 1) As Double, ys(n - 1) As Double, zs(n - 1) As Double
                Dim zsum As Double = 0
                For i As Integer = 0 To n - 1
                    xs(i) = mPoints(i).X : ys(i) = mPoints(i).Y : zs(i) = mPoints(i).Z
                    zsum += zs(i)
                Next
                Dim solved As Boolean = False
                ' x-y の散らばりが一直線（またはそれ以下）なら平面は決まらない
                Dim mx As Double = xs.Average, my As Double = ys.Average
                Dim sxx As Double = 0, syy As Double = 0, sxy As Double = 0
                For i As Integer = 0 To n - 1
                    sxx += (xs(i) - mx) ^ 2 : syy += (ys(i) - my) ^ 2 : sxy += (xs(i) - mx) * (ys(i) - my)
                Next
                If n >= 3 AndAlso sxx * syy - sxy * sxy > 0.000000001 * sxx * syy Then
                    Try
                        PlaneEquation(n, xs, ys, zs, fa, fb, fc)
                        solved = Not (Double.IsNaN(fa) OrElse Double.IsNaN(fb) OrElse Double.IsNaN(fc) OrElse
                                      Double.IsInfinity(fa) OrElse Double.IsInfinity(fb) OrElse Double.IsInfinity(fc))
                    Catch ex As Exception
                        solved = False
                    End Try
                End If
                If Not solved Then
                    fa = 0 : fb = 0 : fc = zsum / n
                End If
            End If
            ma = fa : mb = fb : mc = fc
            mFitted = True
        End SyncLock
    End Sub
End Class

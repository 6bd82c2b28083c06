Public Class xorshift
    Private x As Integer = 356987553
    Private y As Integer = 362436069
    Private z As Integer = 521288629
    Private w As Integer = 88675123

    Public Function seed(ByVal sx As Integer, sy As Integer, sz As Integer, sw As Integer) As Integer
        x = sx
        y = sy
        z = sz
        w = sw

        If x + y + z + w <= 0 Then Return 1
    End Function
    Public Function randint(ByVal a As Integer, ByVal b As Integer) As Integer
        Dim t As Integer

        t = x Xor x << 11
        x = y
        y = z
        z = w
        w = w Xor w >> 19 Xor t Xor t >> 8
        ' The result takes the sign of a + w, so it ranges from -(b-1) to b-1. A b of 0 throws.
        Return ((a + w) Mod b)
    End Function
End Class

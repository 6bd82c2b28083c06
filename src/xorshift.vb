''' <summary>
''' Holds a four-word xorshift state, which seed overwrites and randint advances before mapping the
''' new w into the requested range.
''' </summary>
Public Class xorshift
    Private x As Integer = 356987553
    Private y As Integer = 362436069
    Private z As Integer = 521288629
    Private w As Integer = 88675123

    Public Function seed(ByVal sx As Integer, sy As Integer, sz As Integer, sw As Integer) As Integer
        ' An all-zero state would stay zero forever, so it is refused with 1 and the state is left
        ' unchanged; otherwise 0 is returned.
        If sx = 0 AndAlso sy = 0 AndAlso sz = 0 AndAlso sw = 0 Then Return 1

        x = sx
        y = sy
        z = sz
        w = sw
    End Function
    Public Function randint(ByVal a As Integer, ByVal b As Integer) As Integer
        Dim t As Integer

        t = x Xor x << 11
        x = y
        y = z
        z = w
        ' Masking after >> makes the signed Integer shifts act as logical shifts.
        w = w Xor ((w >> 19) And &H1FFF) Xor t Xor ((t >> 8) And &HFFFFFF)
        ' The result ranges from a to b inclusive; b must not be less than a.
        Return CInt(a + ((CLng(w) And &HFFFFFFFFL) Mod (CLng(b) - a + 1)))
    End Function
End Class

''' <summary>
''' HSV conversions on the program's 16-bit scale, through modUtil's RGB_ToHSV/RGB_FromHSV.
''' H is in degrees (0 to under 360), S is a fraction 0..1, and V is the largest channel in the
''' same units as R, G and B (0..65535).
''' </summary>
Public Class clsHSV

    Public Shared Sub ToHSV(r As Double, g As Double, b As Double, ByRef h As Double, ByRef s As Double, ByRef v As Double)
        ' modUtil gives S and V in percent of 1 and of 65535.
        RGB_ToHSV(r, g, b, h, s, v)
        s = s / 100
        v = v / 100 * 65535.0
    End Sub

    Public Shared Sub ToRGB(h As Double, s As Double, v As Double, ByRef r As Double, ByRef g As Double, ByRef b As Double)
        Dim ir, ig, ib As Integer
        RGB_FromHSV(ir, ig, ib, h, s * 100, v / 65535.0 * 100)
        r = ir : g = ig : b = ib
    End Sub
End Class

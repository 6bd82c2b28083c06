' Gives fast per-pixel access to a Bitmap by copying its locked pixels into a byte array, where
' every read and write happens. Open must run before any Get or Set call, and Close must run after
' the last edit, because until then changes exist only in the array and the bitmap stays locked.
' Pixels can be addressed by coordinates, by byte offset, or by a cursor that SetPos places and
' Increment moves.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Public Class cSuperBitmap
    Public bmp As Bitmap
    Dim bmpdata As BitmapData
    Dim bytes() As Byte
    ''' <summary>
    ''' Byte offset of the cursor used by the parameterless Get and Set overloads.
    ''' </summary>
    Dim curpos As Long = 0
    Public Sub New(ByVal _bmp As Bitmap)
        bmp = _bmp
    End Sub
    Public Sub Open()
        ' Locking as 32-bit RGB gives four bytes per pixel in blue, green, red order, and no
        ' method here touches the fourth byte.
        bmpdata = bmp.LockBits(New Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.ReadWrite, PixelFormat.Format32bppRgb)
        ' In this format each row is exactly Width*4 bytes, so the array holds the whole image
        ' with no row padding.
        ReDim bytes(bmpdata.Width * bmpdata.Height * 4 - 1)
        Marshal.Copy(bmpdata.Scan0, bytes, 0, bytes.Length)
    End Sub
    Public Sub Close()
        ' Copies the edits back before unlocking, and without this step any change made through
        ' the setters is lost.
        Marshal.Copy(bytes, 0, bmpdata.Scan0, bytes.Length)
        bmp.UnlockBits(bmpdata)
    End Sub
    Public Sub Increment()
        ' Moves ahead one pixel, so stepping past a row's last pixel lands on the next row's
        ' first.
        curpos += 4
    End Sub
    Public Sub SetPos(ByVal x As Integer, ByVal y As Integer)
        curpos = GetOffset(x, y)
    End Sub
    ''' <summary>
    ''' Offsets are row-major: with width 10, x 3 and y 2, the offset is (2*10+3)*4 = 92, so blue is
    ''' byte 92 and red is byte 94.
    ''' </summary>
    Public Function GetOffset(ByVal x As Integer, ByVal y As Integer) As Integer
        Return (y * bmpdata.Width + x) * 4
    End Function
    Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
        Dim offset As Integer = GetOffset(x, y)
        ' Alpha comes out as 255 because only red, green and blue are passed.
        Return Color.FromArgb(bytes(offset + 2), bytes(offset + 1), bytes(offset))
    End Function
    Public Function GetPixel(ByVal Offset As Integer) As Color
        Return Color.FromArgb(bytes(Offset + 2), bytes(Offset + 1), bytes(Offset))
    End Function
    Public Function GetPixel() As Color
        Return GetPixel(CInt(curpos))
    End Function

    Public Function GetR(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim offset As Integer = GetOffset(x, y)
        Return bytes(offset + 2)
    End Function
    Public Function GetR(ByVal Offset As Long) As Integer
        Return bytes(CInt(Offset) + 2)
    End Function
    Public Function GetR() As Integer
        Return GetR(curpos)
    End Function
    Public Function GetG(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim offset As Integer = GetOffset(x, y)
        Return bytes(offset + 1)
    End Function
    Public Function GetG(ByVal Offset As Integer) As Integer
        Return bytes(Offset + 1)
    End Function
    Public Function GetG() As Integer
        Return GetG(CInt(curpos))
    End Function
    Public Function GetB(ByVal x As Integer, ByVal y As Integer) As Integer
        Dim offset As Integer = GetOffset(x, y)
        Return bytes(offset)
    End Function
    Public Function GetB(ByVal Offset As Integer) As Integer
        Return bytes(Offset)
    End Function
    Public Function GetB() As Integer
        Return GetB(CInt(curpos))
    End Function

    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal c As Color)
        Dim offset As Integer = GetOffset(x, y)
        bytes(offset) = c.B
        bytes(offset + 1) = c.G
        bytes(offset + 2) = c.R
    End Sub
    ''' <summary>
    ''' Integer channels are converted to Byte when stored, so a value outside 0 to 255 raises an
    ''' overflow exception.
    ''' </summary>
    Public Sub SetPixel(ByVal x As Integer, ByVal y As Integer, ByVal R As Integer, ByVal G As Integer, ByVal B As Integer)
        Dim offset As Integer = GetOffset(x, y)
        bytes(offset) = B
        bytes(offset + 1) = G
        bytes(offset + 2) = R
    End Sub
    Public Sub SetPixel(ByVal offset As Integer, ByVal c As Color)
        bytes(offset) = c.B
        bytes(offset + 1) = c.G
        bytes(offset + 2) = c.R
    End Sub
    Public Sub SetPixel(ByVal offset As Integer, ByVal R As Integer, ByVal G As Integer, ByVal B As Integer)
        bytes(offset) = B
        bytes(offset + 1) = G
        bytes(offset + 2) = R
    End Sub
    ''' <summary>
    ''' Writes at the cursor, storing only the color's red, green and blue and dropping its alpha.
    ''' </summary>
    Public Sub SetPixel(ByVal c As Color)
        SetPixel(CInt(curpos), c)
    End Sub

    Public Sub SetR(ByVal x As Integer, ByVal y As Integer, ByVal R As Integer)
        Dim offset As Integer = GetOffset(x, y)
        bytes(offset + 2) = R
    End Sub
    Public Sub SetR(ByVal offset As Integer, ByVal R As Integer)
        bytes(offset + 2) = R
    End Sub
    Public Sub SetR(ByVal R As Integer)
        SetR(CInt(curpos), R)
    End Sub
    Public Sub SetG(ByVal x As Integer, ByVal y As Integer, ByVal G As Integer)
        Dim offset As Integer = GetOffset(x, y)
        bytes(offset + 1) = G
    End Sub
    Public Sub SetG(ByVal offset As Long, ByVal G As Integer)
        bytes(CInt(offset) + 1) = G
    End Sub
    Public Sub SetG(ByVal G As Integer)
        SetG(curpos, G)
    End Sub
    Public Sub SetB(ByVal x As Integer, ByVal y As Integer, ByVal B As Integer)
        Dim offset As Integer = GetOffset(x, y)
        bytes(offset) = B
    End Sub
    Public Sub SetB(ByVal offset As Integer, ByVal B As Integer)
        bytes(offset) = B
    End Sub
    Public Sub SetB(ByVal B As Integer)
        SetB(CInt(curpos), B)
    End Sub
End Class

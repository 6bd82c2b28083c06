''' <summary>
''' Turns text into a salted, checksummed string over a 32-letter alphabet, and back again. EnCode
''' puts three header bytes before the text and pads it to a multiple of five bytes. It then XORs
''' the bytes with a stream from Cipher, seeded by the salt's checksum and the text's checksum, and
''' stores that checksum in the first two bytes. Each five bytes are written as eight alphabet
''' letters after the two-character salt. DeCode reverses these steps and uses the stored checksum
''' to flag damaged input.
''' </summary>
Public Class Bao2005Crypt
  Private Shared enc As System.Text.Encoding

  Public Shared Function EnCode(ByVal Text As String, ByVal Salt As String) As String
    ' A salt shorter than two characters is cleared so a random one is drawn; a longer one is cut
    ' to its first two characters.
    If Salt.Length < 2 Then Salt = ""
    If Salt.Length > 2 Then Salt = Salt.Substring(0, 2)
    Return CryptBao2005_Encode(Text, Salt)
  End Function

  Public Shared Function DeCode(ByVal Text As String) As String
    Return CryptBao2005_Decode(Text)
  End Function

  ''' <param name="Salt">使用しない場合は""、"**"形式、それ以外はエラー</param>
  Private Shared Function CryptBao2005_Encode(ByVal Txt As String, Optional ByVal Salt As String = "") As String

    On Error GoTo L0

    enc = System.Text.Encoding.GetEncoding("UTF-8")


    Dim EncodeBase As String
    ' The alphabet has 32 symbols, one for each 5-bit value from 0 to 31.
    EncodeBase = "ABCDEFGHJKLMNPQRSTUVWXYZ23456789"

    '文字コードを変換してる。
    Dim enctbl() As Byte
    enctbl = System.Text.Encoding.GetEncoding("UTF-8").GetBytes(EncodeBase)

    If Salt = "" Then
      'OK
      Randomize(System.DateTime.Now.Ticks)
      ' A random two-letter salt is drawn from the same alphabet, so the same text gives different
      ' output on different calls.
      Salt = Mid(EncodeBase, Int(Rnd() * Len(EncodeBase)) + 1, 1)
      Salt = Salt + Mid(EncodeBase, Int(Rnd() * Len(EncodeBase)) + 1, 1)
    End If
    Dim buf() As Byte
    buf = enc.GetBytes(Txt)

    'チェックサムを求める
    Dim CheckSumKey As Long
    Dim CipherKey As Long
    ' This checksum covers the plain text alone. It seeds the cipher and is later stored in the
    ' output so DeCode can verify its result.
    CipherKey = checksum(buf)

    buf = enc.GetBytes("csx" & Txt)
    ' The third header byte holds the padding count that brings the length to a multiple of five.
    ' For example, "abc" gives 6 bytes and (6 - 1) Mod 5 = 0, so 4 zero bytes are added for a
    ' total of 10; "ab" gives 5 bytes and needs no padding.
    buf(2) = 4 - (buf.Length - 1) Mod 5 'この位置にパディング数を置く
    '5の倍数まで追加
    ReDim Preserve buf(buf.Length - 1 + 4 - (buf.Length - 1) Mod 5)

    'すべての文字を暗号化
    CheckSumKey = checksum(enc.GetBytes(Salt))
    ' Every byte, headers included, is XORed with the low 6 bits of a generator seeded by the salt
    ' checksum and the text checksum.
    Cipher(buf, CheckSumKey, CipherKey, CipherKey)

    ' The first two bytes are then overwritten in clear with the text checksum, high byte first,
    ' because DeCode needs it before it can rebuild the stream.
    buf(0) = ((CipherKey \ 256) And &HFF)
    buf(1) = (CipherKey And &HFF)

    Dim buf2(buf.Length * 8 / 5 - 1) As Byte

    '5バイトを8バイトに変換
    Dim i As Long
    Dim j As Long
    i = 0
    j = 0
    Dim p As Long
    For p = 0 To (buf.Length - 1) \ 5
      i = p * 5
      j = p * 8
      ' Each group of 40 bits is split, most significant bit first, into eight 5-bit values.
      buf2(j + 0) = buf(i) \ 8
      buf2(j + 1) = ((buf(i) And 7) * 4) + (buf(i + 1) \ 64)
      buf2(j + 2) = (buf(i + 1) And 63) \ 2
      buf2(j + 3) = ((buf(i + 1) And 1) * 16) + (buf(i + 2) \ 16)
      buf2(j + 4) = ((buf(i + 2) And 15) * 2) + (buf(i + 3) \ 128)
      buf2(j + 5) = (buf(i + 3) And 127) \ 4
      buf2(j + 6) = ((buf(i + 3) And 3) * 8) + (buf(i + 4) \ 32)
      buf2(j + 7) = buf(i + 4) And 31
    Next

    For j = 0 To UBound(buf2)
      buf2(j) = enctbl(buf2(j))
    Next

    Return Salt + enc.GetString(buf2)

L0:
    Resume Next
    Return CryptBao2005_Encode
  End Function

  Private Shared Function CryptBao2005_Decode(ByVal Txt As String) As String

    On Error GoTo L0

    enc = System.Text.Encoding.GetEncoding("UTF-8")

    If Txt = "" Then Return ""

    Dim enctbl() As Byte
    enctbl = enc.GetBytes("ABCDEFGHJKLMNPQRSTUVWXYZ23456789")

    '最初のN文字はコメントなのでスキップ
    Dim i As Long
    ' Leading characters with codes up to 47 are dropped before the salt is read.
    For i = 1 To Len(Txt)
      If Asc(Left(Txt, 1)) > 47 Then Exit For
      Txt = Mid$(Txt, 2)
    Next
    Dim salt As String
    salt = Left(Txt, 2)
    Txt = Mid(Txt, 3)

    Dim buf() As Byte
    buf = enc.GetBytes(UCase(Txt))

    '大文字にして文字コード以外を省く
    Dim j As Long
    j = 0
    Dim p As Long
    ' Compacts buf in place, keeping only bytes above 47 so that separators inside the code are
    ' ignored.
    For p = 0 To UBound(buf)
      If buf(p) > 47 Then
        buf(j) = buf(p)
        j += 1
      End If
    Next
    If j > 0 Then ReDim Preserve buf(j - 1)

    j = 0
    Dim k As Long
    For j = 0 To buf.Length - 1
      For k = 0 To enctbl.Length - 1
        ' Replaces each letter with its alphabet index, reversing the encoder's mapping.
        If buf(j) = enctbl(k) Then
          buf(j) = CType(k, Byte)
          Exit For
        End If
      Next
    Next
    '8バイトの倍数にする
    If buf.Length Mod 8 > 0 Then
      ' Zero-pads to a multiple of eight, so 13 values become 16.
      ReDim Preserve buf(buf.Length - 1 + 7 - (buf.Length - 1) Mod 8)
    End If

    '8f を 5bに
    Dim buf2(buf.Length * 5 / 8 - 1) As Byte
    Dim b1 As Byte, b2 As Byte, b3 As Byte, b4 As Byte, b5 As Byte, b6 As Byte, b7 As Byte, b8 As Byte
    j = 0
    For i = 0 To (buf.Length - 1) \ 8
      b1 = buf(i * 8)
      b2 = buf(i * 8 + 1) : b3 = buf(i * 8 + 2) : b4 = buf(i * 8 + 3)
      b5 = buf(i * 8 + 4) : b6 = buf(i * 8 + 5) : b7 = buf(i * 8 + 6)
      b8 = buf(i * 8 + 7)
      ' Reassembles five bytes from eight 5-bit values, the inverse of the encoder's split.
      buf2(j + 0) = (b1 << 3) + (b2 >> 2)
      buf2(j + 1) = (b2 << 6) + (b3 << 1) + (b4 >> 4)
      buf2(j + 2) = (b4 << 4) + (b5 >> 1)
      buf2(j + 3) = (b5 << 7) + (b6 << 2) + (b7 >> 3)
      buf2(j + 4) = (b7 << 5) + (b8 >> 0)
      j += 5
    Next

    'キーを求める
    Dim dwCipherBase As Long
    dwCipherBase = buf2(0) * 256
    dwCipherBase += buf2(1)

    Dim ReS As Long
    ReS = checksum(enc.GetBytes(salt))
    ' XOR with the same stream restores the bytes, because the salt and key match those used when
    ' encoding.
    Cipher(buf2, ReS, CType(dwCipherBase, Long), CType(dwCipherBase, Long))

    'パディング数
    Dim pc As Integer
    ' This is the padding count from 0 to 4 that the encoder stored in the third header byte.
    pc = buf2(2) Mod 10
    buf2(0) = Asc(" ")
    buf2(1) = Asc(" ")
    buf2(2) = Asc(" ")

    'コード部分を返す
    If UBound(buf2) - pc > 0 Then ReDim Preserve buf2(buf2.Length - 1 - pc)

    Dim Str As String
    Str = enc.GetString(buf2)
    ' Mid from position 4 drops the three header bytes, which were set to spaces above.
    Str = Mid(Str, 4)

    buf2 = enc.GetBytes(Str)
    ' If the stored and recomputed checksums differ, the text is still returned but with a warning
    ' line in front.
    If dwCipherBase <> checksum(buf2) Then
      Str = "***チェックサムにエラーがあります***" & vbCrLf & Str
    End If
    Return Str

L0:
    Return ""
  End Function

  ''' <summary>
  ''' A 16-bit shift-and-XOR checksum over every bit, most significant bit first, seeded with
  ''' &amp;H3A3A; an empty array returns the seed.
  ''' </summary>
  Private Shared Function checksum(ByVal buf() As Byte) As Long
    Dim dw As Long
    dw = &H3A3A
    Dim p As Long
    For p = 0 To UBound(buf)
      Dim d As Byte
      d = buf(p)
      Dim c As Byte
      c = &H80
      Dim i As Long
      For i = 0 To 7
        If d And c Then dw = dw Xor &H8000&
        dw = dw + dw
        If dw And &H10000 Then
          dw = dw Xor &H1021
        End If
        dw = dw And &HFFFF
        c \= 2
      Next
    Next
    Return dw
  End Function

  ''' <summary>
  ''' dz and ea are Static, so when a or b is 0 the value from the previous call is reused, or the
  ''' default on the first call. dw restarts from Rvalue on each call.
  ''' </summary>
  Private Shared Sub Cipher(ByVal buffer() As Byte, Optional ByVal Rvalue As Long = 0, Optional ByVal a As Long = 0, Optional ByVal b As Long = 0)
    Static dw As Long
    Static dz As Long
    Static ea As Long
    dw = Rvalue
    If a = 0 Then
      If dz = 0 Then dz = &H45&
    Else
      dz = CType((((a * 4) + 1) Mod 32768), Long)
    End If
    If b = 0 Then
      If ea = 0 Then ea = &H2F&
    Else
      ea = CType((((b * 2) + 1) Mod 32768), Long)
    End If
    For xxx As Long = 0 To buffer.Length - 1
      ' This is a linear congruential step modulo 32768. Only its low 6 bits are XORed into each
      ' byte, so running it twice with the same arguments restores the input.
      dw = (dw * dz + ea) Mod 32768
      buffer(xxx) = (dw And &H3F) Xor buffer(xxx)
    Next
  End Sub

End Class

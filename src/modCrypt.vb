' Encrypts and decrypts strings with RijndaelManaged and carries the ciphertext as Base64 text.
' Both directions derive key and IV from a password through GenerateKeyFromPassword, so a string
' round-trips only with the same password. The one-argument overloads supply the built-in password
' from CommonPW. Empty input passes straight through, and decryption returns an empty string on
' any exception.
Imports System.Security.Cryptography
Imports System.Text

Module modCrypt
    Private Class cKeyAndInitialVevtor
        Public key As Byte()
        Public iv As Byte()
    End Class

    Public Function EncryptString(sourceString As String, ByVal password As String) As String
        If sourceString = "" Then Return sourceString
        Dim enc As Byte()
        Using m As RijndaelManaged = New RijndaelManaged()
            ' Zero padding fills the last block with zero bytes that decryption leaves in place;
            ' DecryptString trims them off afterwards.
            m.Padding = PaddingMode.Zeros
            Dim s As cKeyAndInitialVevtor = GenerateKeyFromPassword(password, m.KeySize, m.BlockSize)
            m.Key = s.key
            m.IV = s.iv
            Dim c = Encoding.UTF8.GetBytes(sourceString)
            Using t As ICryptoTransform = m.CreateEncryptor()
                enc = t.TransformFinalBlock(c, 0, c.Length)
            End Using
        End Using
        Return Convert.ToBase64String(enc)
    End Function

    Public Function DecryptString(sourceString As String, ByVal password As String) As String
        If sourceString = "" Then Return sourceString
        Try
            Dim dec As Byte()
            Using rijndael As RijndaelManaged = New RijndaelManaged()
                rijndael.Padding = PaddingMode.Zeros
                Dim s As cKeyAndInitialVevtor = GenerateKeyFromPassword(password, rijndael.KeySize, rijndael.BlockSize)
                rijndael.Key = s.key
                rijndael.IV = s.iv
                Dim c As Byte() = Convert.FromBase64String(sourceString)
                Using e As ICryptoTransform = rijndael.CreateDecryptor()
                    dec = e.TransformFinalBlock(c, 0, c.Length)
                End Using
            End Using
            Dim sRtn As String = Encoding.UTF8.GetString(dec)
            ' Collects the 29 control characters 0 to 31 other than tab, line feed and carriage
            ' return; trimming them strips the trailing zero padding, and also any such characters
            ' at either end of the original text.
            Dim aryTrim(28) As Char : Dim i As Integer = 0
            For ichar = 0 To 31
                If ichar = 9 Or ichar = 10 Or ichar = 13 Then Continue For
                aryTrim(i) = Chr(ichar)
                i += 1
            Next
            sRtn = sRtn.Trim(aryTrim)
            Return sRtn
        Catch ex As Exception
            Return ""
        End Try
    End Function

    Private Function GenerateKeyFromPassword(password As String, keySize As Integer, blockSize As Integer) As cKeyAndInitialVevtor
        Dim s As cKeyAndInitialVevtor = New cKeyAndInitialVevtor()
        Dim sale As Byte() = Encoding.UTF8.GetBytes("saltは必ず8バイト以上")
        Dim GenKey As Rfc2898DeriveBytes = New Rfc2898DeriveBytes(password, sale)
        GenKey.IterationCount = 1000
        ' Key and IV are read one after the other from the same derived byte stream, so the
        ' KeySize \ 8 key bytes come first and the order must match in both directions.
        s.key = GenKey.GetBytes(keySize \ 8)
        s.iv = GenKey.GetBytes(blockSize \ 8)
        Return s
    End Function

    Public Function EncryptString(Text As String) As String
        If Text = "" Then Return ""
        Return EncryptString(Text, CommonPW)
    End Function
    Public Function DecryptString(Text As String) As String
        If Text = "" Then Return ""
        Return DecryptString(Text, CommonPW)
    End Function


    ''' <summary>
    ''' Builds the shared password from four two-digit slices of the text of each of Math.Cos(2) and
    ''' Math.Cos(3), each slice taken mod 64 and offset by 64 into one character, eight characters
    ''' in all.
    ''' </summary>
    Private Function CommonPW() As String
        Dim RetStr As String = "The National Association Of Racing"
        Dim sp As String = ""
        For ncos As Integer = 2 To 3
            Dim cv As Double = Math.Cos(ncos)
            RetStr = cv.ToString
            For j As Integer = 1 To 4
                Dim c As Integer = Integer.Parse(RetStr.Substring(j * 2 + 1, 2))
                c = c Mod 64
                sp = sp & Chr(64 + c).ToString
            Next
        Next
        Return sp
    End Function
End Module

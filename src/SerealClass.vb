' SerealClass stands in for the licence server (README, "Stand-ins"). How a serial number is
' verified is not in this program, so this stand-in ALWAYS REFUSES: every number, including an
' empty one, gives eLicense.Invalid, and IsAdmin() is False. There is no key, and no setting,
' date, file or switch makes it answer Valid. The limits of free use (images under 8 megapixels,
' MainForm.6.vb, MainForm.7.vb, frmBatchCorrect.3.vb) therefore always apply.

''' <summary>
''' The serial number and the licence state, reached through the type name.
''' </summary>
Public Class SerealClass

    Private Shared mSereal As String = Nothing

    ''' <summary>
    ''' The number last entered. The number saved by SaveSerealNumber is read on first use, so
    ''' the serial dialog starts with it.
    ''' </summary>
    Public Shared Property Sereal As String
        Get
            If mSereal Is Nothing Then
                mSereal = ""
                Try
                    If IO.File.Exists(SerealFilePath) Then mSereal = IO.File.ReadAllText(SerealFilePath).Trim
                Catch ex As Exception
                End Try
            End If
            Return mSereal
        End Get
        Set(value As String)
            mSereal = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' The result for the current Sereal. Always eLicense.Invalid: no number can be verified.
    ''' </summary>
    Public Shared ReadOnly Property Authorized As eLicense
        Get
            Return eLicense.Invalid
        End Get
    End Property

    ''' <summary>
    ''' The expiry of a verified number. No number is ever verified, so it is Date.MinValue.
    ''' </summary>
    Public Shared ReadOnly Property ExpireDate As Date
        Get
            Return Date.MinValue
        End Get
    End Property

    ''' <summary>
    ''' Stores the current Sereal so the serial dialog shows it next time. It has no effect on
    ''' Authorized.
    ''' </summary>
    Public Shared Sub SaveSerealNumber()
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(SerealFilePath))
        IO.File.WriteAllText(SerealFilePath, Sereal)
    End Sub

    ''' <summary>
    ''' Always False: no number is verified, so there is no administrator.
    ''' </summary>
    Public Shared Function IsAdmin() As Boolean
        Return False
    End Function

    Private Shared ReadOnly Property SerealFilePath As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "FlatAide", "sereal.txt")
        End Get
    End Property
End Class

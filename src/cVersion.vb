''' <summary>
''' Holds a release's version number, description and upload date, parsed from a text block whose
''' first line holds a date, the word "ver" and a dotted version, and whose remaining lines form the
''' description. VersionStr formats and parses the three numbers, and setupFileName builds an
''' installer name from it. VersionCompare checks the running application's version against the
''' stored one, returning 1 when the stored version is newer, -1 when older and 0 when equal.
''' </summary>
Public Class cVersion
    'Version info
    Public majorver As Integer = 0
    Public minorver As Integer = 0
    Public build As Integer = 0
    'Release info
    Public description As String = ""
    Public uploadDate As Date = #1/1/1970#

    'allow full initialization without changing the public variables.
    Public Sub New()
        'empty
    End Sub

    Public Sub New(versionTextBlock As String)
        Dim line() As String

        versionTextBlock = versionTextBlock.Trim
        line = versionTextBlock.Split(vbLf)

        'read date and version information from the first line
        If line.Length <> 0 Then
            ' If the first line lacks "/" or "ver", the version stays 0.0.0 but every following
            ' line still becomes the description.
            If line(0).Contains("/") And line(0).Contains("ver") Then
                Dim parts() As String
                Dim s() As String
                ' Splitting on single spaces means doubled spaces create empty parts, so the "ver"
                ' check fails and the constructor exits with an empty description.
                parts = line(0).Split(" ")

                If parts.Length >= 3 AndAlso IsDate(parts(0).Trim) Then
                    uploadDate = Date.Parse(parts(0).Trim)
                Else
                    Exit Sub
                End If

                If parts(1).Trim = "ver" Then
                    ' For example "1.2.7" gives major 1, minor 2, build 7; missing parts keep
                    ' their zero defaults.
                    s = parts(2).Split(".")
                    If s.Length > 0 Then majorver = IntValue(s(0))
                    If s.Length > 1 Then minorver = IntValue(s(1))
                    If s.Length > 2 Then build = IntValue(s(2))
                Else
                    Exit Sub
                End If
            End If

            'read all remaining lines into the description section.
            description = ""
            For i As Integer = 1 To line.Length - 1
                Dim s As String = line(i).Trim
                ' Blank lines are dropped only before the first text line; later blank lines are
                ' kept, and each kept line ends with CRLF.
                If description = "" And s = "" Then
                    'skip blank initial lines
                Else
                    description &= s & vbCrLf
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Any non-numeric or out-of-range text becomes 0 instead of raising an error.
    ''' </summary>
    Private Function IntValue(s As String) As Integer
        Try
            Return Integer.Parse(s)
        Catch ex As Exception
            Return 0
        End Try
    End Function

    Public Property VersionStr() As String
        Get
            ' An all-zero version yields an empty string, so setupFileName then has nothing
            ' between the underscore and ".msi".
            If majorver = 0 And minorver = 0 And build = 0 Then
                Return ""
            Else
                ' The build is padded to two digits, so 1, 2, 7 becomes "1.2.07".
                Return majorver.ToString + "." + minorver.ToString + "." + build.ToString("D2")
            End If
        End Get
        Set(value As String)
            Dim s() As String
            ' Parts missing from the value leave the earlier numbers unchanged.
            s = value.Split(".")
            If s.Length > 0 Then majorver = IntValue(s(0))
            If s.Length > 1 Then minorver = IntValue(s(1))
            If s.Length > 2 Then build = IntValue(s(2))
        End Set
    End Property

    Public ReadOnly Property setupFileName() As String
        Get
            Return "FlatAidePro_" & VersionStr & ".msi"
        End Get
    End Property

    'compare the local version with the remote version.
    Public ReadOnly Property VersionCompare() As Integer
        Get
            ' Major, then minor, then build are compared; the first field that differs decides the
            ' result.
            If My.Application.Info.Version.Major > majorver Then
                Return -1
            ElseIf My.Application.Info.Version.Major < majorver Then
                Return 1
            End If

            If My.Application.Info.Version.Minor > minorver Then
                Return -1
            ElseIf My.Application.Info.Version.Minor < minorver Then
                Return 1
            End If

            If My.Application.Info.Version.Build > build Then
                Return -1
            ElseIf My.Application.Info.Version.Build < build Then
                Return 1
            End If

            Return 0
        End Get
    End Property
End Class

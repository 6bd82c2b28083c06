Partial Public Class MainForm
    Inherits Form

    Partial Friend NotInheritable Class db
        Public Tiff As cTiff()
        Public Blend As Double(,,)
        Public Tiff3 As cTiff

        ''' <summary>
        ''' The argument is not used.
        ''' </summary>
        Public Sub New(owner As Object)
        End Sub

        ''' <summary>
        ''' Fills row y of Tiff3: each of its three output samples is a weighted sum of every
        ''' sample of Tiff(0) and Tiff(1) at that pixel. Tiff(1) must be at least Tiff(0).Width wide,
        ''' and Tiff3 must have three samples.
        ''' </summary>
        Friend Sub Parallel1(y As Integer)
            For x As Integer = 0 To Tiff(0).Width - 1
                For dstSmpl As Integer = 0 To 2
                    Dim sum As Single = 0
                    For srcIdx As Integer = 0 To 1
                        For srcSmpl As Integer = 0 To Tiff(srcIdx).SamplesPerPixel - 1
                            ' Blend(srcIdx, srcSmpl, dstSmpl) is the weight; e.g. Blend(1, 0, 2) =
                            ' 0.5 adds half of Tiff(1) sample 0 into output sample 2.
                            sum = CSng(sum + Tiff(srcIdx).Img(x, y, srcSmpl) * Blend(srcIdx, srcSmpl, dstSmpl))
                        Next
                    Next
                    Tiff3.Img(x, y, dstSmpl) = sum
                Next
            Next
        End Sub
    End Class

    Private Enum eJob As Integer
        Copy = 0
        GenerateShading = 1
        StarDetect = 2
        StarRemove = 3
        CorrectErr = 4
        Flatten = 5
        Shading = 6
        StarMask = 7
        StarSharp = 8
        StarSoft = 9
        StarOnly = 10
        QualityChart = 11
        AddCaption = 12
        SaturationRestored = 13
        SaturationImage = 14
        EdgeImage = 15
        ColorMapping = 16
        Debayer = 17
        ChannelMix = 18
    End Enum
End Class

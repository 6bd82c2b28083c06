Partial Public Class MainForm
    Inherits Form

    Partial Friend NotInheritable Class db
        Public ul As cTiff()
        Public um As Double(,,)
        Public un As cTiff

        ''' <summary>
        ''' Fills row y of un: each of its three output samples is a weighted sum of every
        ''' sample of ul(0) and ul(1) at that pixel. ul(1) must be at least ul(0).Width wide,
        ''' and un must have three samples.
        ''' </summary>
        Friend Sub uo(y As Integer)
            For x As Integer = 0 To ul(0).Width - 1
                For dstSmpl As Integer = 0 To 2
                    Dim sum As Single = 0
                    For srcIdx As Integer = 0 To 1
                        For srcSmpl As Integer = 0 To ul(srcIdx).SamplesPerPixel - 1
                            ' um(srcIdx, srcSmpl, dstSmpl) is the weight; e.g. um(1, 0, 2) =
                            ' 0.5 adds half of ul(1) sample 0 into output sample 2.
                            sum = CSng(sum + ul(srcIdx).Img(x, y, srcSmpl) * um(srcIdx, srcSmpl, dstSmpl))
                        Next
                    Next
                    un.Img(x, y, dstSmpl) = sum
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

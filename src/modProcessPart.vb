''' <summary>
''' Splits height rows into partCount contiguous ranges of near-equal length, each recorded as
''' start, end and length.
''' </summary>
Module modProcessPart

    Public Structure ProcessPart
        Public Start As Integer 'First line of each section
        Public EndLine As Integer 'Last line in each section
        Public Length As Integer '整数による計算値

        Public Overrides Function ToString() As String
            Return String.Format("Start:{0}, End:{1}, Length:{2}", Start, EndLine, Length)
        End Function
    End Structure

    Public Function CreatePartList(ByVal height As Integer, ByVal partCount As Integer) As List(Of ProcessPart)
        'heightの部分をpartCount個に分割する.
        Dim ret As New List(Of ProcessPart)

        Dim y As Integer
        Dim lastp As ProcessPart
        For y = 0 To partCount - 1
            ' Boundaries are floor(y * height / partCount); height 10 in 3 parts gives rows 0-2,
            ' 3-5 and 6-9. A partCount of 0 returns an empty list.
            lastp.Start = CType(Math.Floor(y * height / partCount), Integer)
            lastp.EndLine = CType(Math.Floor((y + 1) * height / partCount) - 1, Integer)
            lastp.Length = lastp.EndLine - lastp.Start + 1
            ret.Add(lastp)
        Next
        If ret.Count > 0 Then
            lastp = ret(ret.Count - 1)
            ' The last part is forced to end at height - 1 so every row is covered.
            lastp.EndLine = height - 1
            lastp.Length = lastp.EndLine - lastp.Start + 1
            ' ProcessPart is a structure, so the item read from the list is a copy and must be
            ' stored back.
            ret(ret.Count - 1) = lastp
        End If

        Return ret
    End Function
End Module

''' <summary>
''' Holds bias, dark, flat, shading and light frames as lists of cTiff objects, keeps those lists in
''' step with file lists from the caller, and picks the frames that suit a target image when
''' TargetTiff is assigned. The TargetTiff setter chooses BiasTiff, DarkTiff, FlatTiff and
''' ShadingTiff. It prefers frames of the same size and otherwise crops a centred region from larger
''' ones. The subtraction, division and multiplication methods then change the target's pixel buffer
''' in place, loading frame data on demand and setting flags on the target that the bias, dark and
''' flat methods check before acting. SetFlatPower reads the selected flat's filter, so it belongs
''' after TargetTiff is set and before FlatDivision or FlatMul, which read FlatPower.
''' </summary>
Public Class cCalibration
    Dim mBiasTiffs As New List(Of cTiff)
    Dim mDarkTiffs As New List(Of cTiff)
    Dim mFlatTiffs As New List(Of cTiff)
    Dim mShadingTiffs As New List(Of cTiff)
    Dim mLightTiffs As New List(Of cTiff)
    ''' <summary>
    ''' Read as a percentage: ShadingDivision and ShadingSubtraction divide it by 100, so 100
    ''' applies the shading frame at full strength and 50 at half.
    ''' </summary>
    Public Property ShadingPower As Double = My.Settings.BatchShadingPower

    ''' <summary>
    ''' Each list is swapped for a new empty one, and the target and all four selected frames are
    ''' dropped. ShadingPower and FlatPower keep their values.
    ''' </summary>
    Public Sub ClearAllTiffs()
        mBiasTiffs = New List(Of cTiff)
        mDarkTiffs = New List(Of cTiff)
        mFlatTiffs = New List(Of cTiff)
        mShadingTiffs = New List(Of cTiff)
        mLightTiffs = New List(Of cTiff)
        mTargetTiff = Nothing
        BiasTiff = Nothing
        DarkTiff = Nothing
        FlatTiff = Nothing
        ShadingTiff = Nothing
    End Sub

    ''' <summary>
    ''' Only the first file becomes the bias frame. The list is rebuilt on every call, so the frame
    ''' is constructed again even when the file has not changed. An empty file list leaves no bias
    ''' frame.
    ''' </summary>
    Public Sub RefreshBiasList(filelist As List(Of String))
        mBiasTiffs.Clear()
        If filelist.Count > 0 Then mBiasTiffs.Add(New cTiff(filelist(0), False, True))
    End Sub

    ''' <summary>
    ''' The file list is synchronised in two passes. Entries whose FileName is not in filelist are
    ''' removed, then files not yet present are added. Entries that stay keep their existing cTiff
    ''' objects. Names are compared as exact, case-sensitive strings.
    ''' </summary>
    Public Sub RefreshDarkList(filelist As List(Of String))
        ' The loop walks backwards so that RemoveAt shifts only entries that have already been
        ' visited.
        For i As Integer = mDarkTiffs.Count - 1 To 0 Step -1
            Dim tiff = mDarkTiffs(i)
            Dim bfind As Boolean = False
            For Each filename In filelist
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then mDarkTiffs.RemoveAt(i)
        Next
        ' Each added frame is searched by the next iteration, so a name repeated in filelist
        ' produces only one entry.
        For Each filename In filelist
            Dim bfind As Boolean = False
            For Each tiff In mDarkTiffs
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then
                AddDarkFilename(filename)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same two-pass synchronisation as RefreshDarkList, applied to the flat list.
    ''' </summary>
    Public Sub RefreshFlatList(filelist As List(Of String))
        For i As Integer = mFlatTiffs.Count - 1 To 0 Step -1
            Dim tiff = mFlatTiffs(i)
            Dim bfind As Boolean = False
            For Each filename In filelist
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then mFlatTiffs.RemoveAt(i)
        Next
        For Each filename In filelist
            Dim bfind As Boolean = False
            For Each tiff In mFlatTiffs
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then
                AddFlatFilename(filename)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same two-pass synchronisation as RefreshDarkList, applied to the shading list.
    ''' </summary>
    Public Sub RefreshShadingList(filelist As List(Of String))
        For i As Integer = mShadingTiffs.Count - 1 To 0 Step -1
            Dim tiff = mShadingTiffs(i)
            Dim bfind As Boolean = False
            For Each filename In filelist
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then mShadingTiffs.RemoveAt(i)
        Next
        For Each filename In filelist
            Dim bfind As Boolean = False
            For Each tiff In mShadingTiffs
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then
                AddShadingFilename(filename)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Follows the same two-pass synchronisation as RefreshDarkList, applied to the light list.
    ''' </summary>
    Public Sub RefreshLightList(filelist As List(Of String))
        For i As Integer = mLightTiffs.Count - 1 To 0 Step -1
            Dim tiff = mLightTiffs(i)
            Dim bfind As Boolean = False
            For Each filename In filelist
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then mLightTiffs.RemoveAt(i)
        Next
        For Each filename In filelist
            Dim bfind As Boolean = False
            For Each tiff In mLightTiffs
                If tiff.FileName = filename Then
                    bfind = True
                    Exit For
                End If
            Next
            If Not bfind Then
                AddLightFilename(filename)
            End If
        Next
    End Sub

    ''' <summary>
    ''' All five Add methods build the frame the same way and differ only in the list they append
    ''' to. None of them checks for an existing entry with the same name, so direct calls can add
    ''' duplicates, and the Refresh methods keep those duplicates.
    ''' </summary>
    Public Sub AddBiasFilename(fn As String)
        Dim tiff = New cTiff(fn, False, True)
        If tiff IsNot Nothing Then mBiasTiffs.Add(tiff)
    End Sub
    Public Sub AddDarkFilename(fn As String)
        Dim tiff = New cTiff(fn, False, True)
        If tiff IsNot Nothing Then mDarkTiffs.Add(tiff)
    End Sub
    Public Sub AddFlatFilename(fn As String)
        Dim tiff = New cTiff(fn, False, True)
        If tiff IsNot Nothing Then mFlatTiffs.Add(tiff)
    End Sub
    Public Sub AddShadingFilename(fn As String)
        Dim tiff = New cTiff(fn, False, True)
        If tiff IsNot Nothing Then mShadingTiffs.Add(tiff)
    End Sub
    Public Sub AddLightFilename(fn As String)
        Dim tiff = New cTiff(fn, False, True)
        If tiff IsNot Nothing Then mLightTiffs.Add(tiff)
    End Sub

    Dim mTargetTiff As cTiff = Nothing
    Public Property TargetTiff As cTiff
        Get
            Return mTargetTiff
        End Get
        Set(value As cTiff)
            ' Every assignment redoes the selection of all four frames from the current lists. The
            ' Refresh or Add calls must therefore come first for new files to be considered.
            mTargetTiff = value
            ' This holds the best score so far. Starting at Double.MinValue means the first
            ' candidate that qualifies always wins.
            Dim expsec As Double = Double.MinValue
            BiasTiff = Nothing
            ' Sizes are compared through their text form. A frame whose ImageType is BIAS, in any
            ' case, is taken at once. Any other frame scores 2000 minus its exposure seconds, so
            ' shorter is better: 0.001 s scores 1999.999 and beats 5 s at 1995. A frame with a
            ' non-numeric exposure scores 0.
            For Each tiff In mBiasTiffs
                If value.Size.ToString() = tiff.Size.ToString() Then
                    If tiff.ImageType.ToUpper() = "BIAS" Then
                        BiasTiff = tiff
                        Exit For
                    Else
                        Dim dexpsec2 As Double
                        If IsNumeric(tiff.ExposureSeconds) Then
                            dexpsec2 = (2000 - Double.Parse(tiff.ExposureSeconds))
                        Else
                            dexpsec2 = 0
                        End If
                        If dexpsec2 > expsec Then
                            expsec = dexpsec2
                            BiasTiff = tiff
                        End If
                    End If
                End If
            Next
            ' This fallback runs only when no frame of the same size exists, so the score is still
            ' at MinValue. The region is centred: for a 6000x4000 frame and a 3000x2000 target,
            ' the offset is (1500, 1000). A frame smaller in either dimension gets a negative
            ' offset and is skipped.
            If BiasTiff Is Nothing Then
                For Each tiff In mBiasTiffs
                    Dim rc As New Rectangle((tiff.Width - value.Width) \ 2, (tiff.Height - value.Height) \ 2, value.Width, value.Height)
                    If rc.X >= 0 And rc.Y >= 0 Then
                        If tiff.ImageType.ToUpper() = "BIAS" Then
                            BiasTiff = tiff.Crop(rc)
                            Exit For
                        Else
                            Dim dexpsec2 As Double
                            If IsNumeric(tiff.ExposureSeconds) Then
                                dexpsec2 = (2000 - Double.Parse(tiff.ExposureSeconds))
                            Else
                                dexpsec2 = 0
                            End If
                            If dexpsec2 > expsec Then
                                expsec = dexpsec2
                                ' A new cropped copy is made each time the best score improves,
                                ' not just once for the final winner.
                                BiasTiff = tiff.Crop(rc)
                            End If
                        End If
                    End If
                Next
            End If

            expsec = Double.MinValue
            DarkTiff = Nothing
            For Each tiff In mDarkTiffs
                If value.Size.ToString() = tiff.Size.ToString() Then
                    ' The dark score is the exposure ratio, smaller over larger, as a percentage
                    ' (at most 100), minus 2 per degree of sensor temperature difference. Missing
                    ' temperatures cost a flat 20. For example, a 60 s dark against a 120 s target
                    ' gives 50; with temperatures -10 and -5 the score is 40. Non-positive or
                    ' non-numeric exposures leave the base at 0.
                    Dim dexpsec2 As Double = 0
                    If IsNumeric(tiff.ExposureSeconds) And IsNumeric(value.ExposureSeconds) Then
                        Dim dexpsec = Double.Parse(tiff.ExposureSeconds)
                        Dim texpsec = Double.Parse(value.ExposureSeconds)
                        If dexpsec > 0 And texpsec > 0 Then
                            dexpsec2 = dexpsec / texpsec
                            If dexpsec2 > 1 Then
                                dexpsec2 = 1 / dexpsec2
                            End If
                            dexpsec2 = dexpsec2 * 100.0
                        End If
                    End If
                    If IsNumeric(tiff.SensorTemp) And IsNumeric(value.SensorTemp) Then
                        Dim dtemperr = Math.Abs(Double.Parse(tiff.SensorTemp) - Double.Parse(value.SensorTemp))
                        dexpsec2 = dexpsec2 - dtemperr * 2.0
                    Else
                        dexpsec2 = dexpsec2 - 20.0
                    End If
                    If dexpsec2 > expsec Then
                        expsec = dexpsec2
                        DarkTiff = tiff
                    End If
                End If
            Next
            ' Like the bias fallback, this pass crops centred regions of larger dark frames and
            ' scores them the same way as same-size ones.
            If DarkTiff Is Nothing Then
                For Each tiff In mDarkTiffs
                    Dim rc As New Rectangle((tiff.Width - value.Width) \ 2, (tiff.Height - value.Height) \ 2, value.Width, value.Height)
                    If rc.X >= 0 And rc.Y >= 0 Then
                        Dim dexpsec2 As Double = 0
                        If IsNumeric(tiff.ExposureSeconds) And IsNumeric(value.ExposureSeconds) Then
                            Dim dexpsec = Double.Parse(tiff.ExposureSeconds)
                            Dim texpsec = Double.Parse(value.ExposureSeconds)
                            If dexpsec > 0 And texpsec > 0 Then
                                dexpsec2 = dexpsec / texpsec
                                If dexpsec2 > 1 Then
                                    dexpsec2 = 1 / dexpsec2
                                End If
                                dexpsec2 = dexpsec2 * 100.0
                            End If
                        End If
                        If IsNumeric(tiff.SensorTemp) And IsNumeric(value.SensorTemp) Then
                            Dim dtemperr = Math.Abs(Double.Parse(tiff.SensorTemp) - Double.Parse(value.SensorTemp))
                            dexpsec2 = dexpsec2 - dtemperr * 2.0
                        Else
                            dexpsec2 = dexpsec2 - 20.0
                        End If
                        If dexpsec2 > expsec Then
                            expsec = dexpsec2
                            DarkTiff = tiff.Crop(rc)
                        End If
                    End If
                Next
            End If

            ' A same-size flat qualifies when its filter equals the target's, or when the target
            ' has no filter. There is no Exit For, so the last qualifying flat in the list wins.
            FlatTiff = Nothing
            For Each tiff In mFlatTiffs
                If value.Size.ToString() = tiff.Size.ToString Then
                    If value.Filter = tiff.Filter Then
                        FlatTiff = tiff
                    ElseIf value.Filter = "" Then
                        FlatTiff = tiff
                    End If
                End If
            Next
            ' This pass centre-crops larger flats and uses the same filter rule. Again the last
            ' qualifying frame wins.
            If FlatTiff Is Nothing Then
                For Each tiff In mFlatTiffs
                    Dim rc As New Rectangle((tiff.Width - value.Width) \ 2, (tiff.Height - value.Height) \ 2, value.Width, value.Height)
                    If rc.X >= 0 And rc.Y >= 0 Then
                        If value.Filter = tiff.Filter Then
                            FlatTiff = tiff.Crop(rc)
                        ElseIf value.Filter = "" Then
                            FlatTiff = tiff.Crop(rc)
                        End If
                    End If
                Next
            End If

            ' A same-size shading frame with the same filter qualifies, and the last one in the
            ' list wins.
            ShadingTiff = Nothing
            For Each tiff In mShadingTiffs
                If value.Size.ToString() = tiff.Size.ToString Then
                    If value.Filter = tiff.Filter Then
                        ShadingTiff = tiff
                    End If
                End If
            Next
            ' Here any size is accepted as long as the filter matches, with no cropping.
            ' ShadingDivision and ShadingSubtraction stretch the frame to the target's size later.
            If ShadingTiff Is Nothing Then
                For Each tiff In mShadingTiffs
                    If value.Filter = tiff.Filter Then
                        ShadingTiff = tiff
                    End If
                Next
            End If
        End Set
    End Property

    ''' <summary>
    ''' These are filled by the TargetTiff setter. The methods below may replace them with reloaded
    ''' or converted copies.
    ''' </summary>
    Public BiasTiff As cTiff = Nothing
    Public DarkTiff As cTiff = Nothing
    Public FlatTiff As cTiff = Nothing

    ''' <summary>
    ''' Subtracts the bias frame from the flat in place, only once, guarded by the flat's
    ''' BiasSubtracted flag. Without a bias frame the flat is left untouched.
    ''' </summary>
    Public Sub FlatDarkSubtraction()
        If FlatTiff IsNot Nothing Then
            If FlatTiff.NoImageData Then FlatTiff = New cTiff(FlatTiff.FileName, True, False)
            If BiasTiff IsNot Nothing Then
                If BiasTiff.NoImageData Then BiasTiff.Reload("", True)
                If Not FlatTiff.BiasSubtracted Then
                    ' Each index writes only its own element, so the parallel loop needs no
                    ' locking. The loop runs over the flat's buffer length, so the bias buffer
                    ' must be at least that long.
                    Threading.Tasks.Parallel.For(0, FlatTiff.ImgBuf.Length,
                    Sub(i As Integer)
                        FlatTiff.ImgBuf(i) -= BiasTiff.ImgBuf(i)
                    End Sub)
                    FlatTiff.BiasSubtracted = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With no argument this works on the target. DarkSubtraction and FlatFivision also pass dark
    ''' and flat frames here. Without a bias frame nothing changes and the flag stays False, so a
    ''' later call can still subtract once a bias exists.
    ''' </summary>
    Public Sub BiasSubtraction(Optional tiff As cTiff = Nothing)
        If tiff Is Nothing Then tiff = mTargetTiff
        If tiff IsNot Nothing Then
            If Not tiff.BiasSubtracted Then
                If BiasTiff IsNot Nothing Then
                    If BiasTiff.NoImageData Then BiasTiff = New cTiff(BiasTiff.FileName, True, False)
                    Threading.Tasks.Parallel.For(0, tiff.ImgBuf.Length,
                    Sub(i As Integer)
                        tiff.ImgBuf(i) -= BiasTiff.ImgBuf(i)
                    End Sub)
                    tiff.BiasSubtracted = True
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes the dark frame from the target, or from a given frame, in place. The dark's own bias
    ''' is removed first, so that scaling the dark by exposure does not also scale the bias. The
    ''' target is reloaded if it has no image data.
    ''' </summary>
    Public Sub DarkSubtraction(Optional tiff As cTiff = Nothing)
        If tiff Is Nothing Then tiff = mTargetTiff
        If tiff IsNot Nothing Then
            If Not tiff.DarkSubtracted Then
                If DarkTiff IsNot Nothing Then
                    If DarkTiff.NoImageData Then DarkTiff = New cTiff(DarkTiff.FileName, True, False)
                    If tiff.NoImageData Then tiff.Reload("", True)
                    If Not DarkTiff.BiasSubtracted Then BiasSubtraction(DarkTiff)
                    If BiasTiff IsNot Nothing Then
                        'dark subtraction の時にバイアスも入っている場合は
                        '露光時間に比例させてバイアスを引く
                        Dim darkpower As Double = 1
                        Dim darkexp As Double = 0
                        Dim tgtexp As Double = 0
                        If IsNumeric(DarkTiff.ExposureSeconds) Then darkexp = Double.Parse(DarkTiff.ExposureSeconds)
                        If IsNumeric(tiff.ExposureSeconds) Then tgtexp = Double.Parse(tiff.ExposureSeconds)
                        ' darkpower is the target exposure over the dark exposure. For example, a
                        ' 60 s dark and a 120 s target give 2, so each dark pixel is doubled
                        ' before subtraction. Missing or non-positive exposures keep it at 1.
                        If darkexp > 0 And tgtexp > 0 Then
                            darkpower = tgtexp / darkexp
                        End If

                        If BiasTiff.NotReadImageData Then
                            BiasTiff.Reload("", True)
                        End If
                        If darkpower = 1.0 Then
                            Threading.Tasks.Parallel.For(0, tiff.ImgBuf.Length,
                            Sub(i As Integer)
                                tiff.ImgBuf(i) -= DarkTiff.ImgBuf(i)
                            End Sub)
                        Else
                            Threading.Tasks.Parallel.For(0, tiff.ImgBuf.Length,
                            Sub(i As Integer)
                                tiff.ImgBuf(i) -= DarkTiff.ImgBuf(i) * darkpower
                            End Sub)
                        End If
                    Else
                        ' Without a bias frame the dark still carries its bias, which matches the
                        ' target's, so it is subtracted one-to-one without exposure scaling.
                        Threading.Tasks.Parallel.For(0, tiff.ImgBuf.Length,
                        Sub(i As Integer)
                            tiff.ImgBuf(i) -= DarkTiff.ImgBuf(i)
                        End Sub)
                    End If
                    tiff.DarkSubtracted = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' These are per-channel strengths of the flat correction, where 1 means full correction. Index
    ''' j is the sample channel, so at most three channels are covered.
    ''' </summary>
    Public FlatPower As Double() = {1, 1, 1}
    ''' <summary>
    ''' With no flat selected nothing changes, and earlier values stay in place. Otherwise every
    ''' channel is reset to 1 before the text is applied.
    ''' </summary>
    Public Sub SetFlatPower(FlatPowerStr As String)
        If FlatTiff IsNot Nothing Then
            For i As Integer = 0 To 2
                FlatPower(i) = 1.0
            Next

            ' Lines are split on CR or LF, so CRLF, CR and LF text split into the same lines (the
            ' empty pieces between CR and LF hold no comma and are skipped).
            Dim filters() As String = FlatPowerStr.Split(ControlChars.Cr, ControlChars.Lf)
            For Each filter As String In filters
                If filter.Contains(",") Then
                    Dim ss() As String = filter.Split(",")
                    ' Each line reads name,value[,value,value]. The values are per-channel
                    ' percentages, so "X,80" sets FlatPower(0) to 0.8. A line is used when its
                    ' name matches the flat's filter, ignoring case. A later matching line
                    ' overrides an earlier one, and a non-numeric value leaves its entry at 1. At
                    ' most three values fit after the name.
                    If ss(0).Trim.ToUpper = FlatTiff.Filter.ToUpper Then
                        For i As Integer = 1 To ss.Length - 1
                            If IsNumeric(ss(i)) Then
                                FlatPower(i - 1) = Val(ss(i)) / 100.0
                            End If
                        Next
                    End If
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' The flat is prepared through BiasSubtraction and DarkSubtraction, and the dark is scaled by
    ''' the flat's own exposure. The method then takes each channel's mean over the interleaved
    ''' buffer, where pixel i of channel j sits at i*SamplesPerPixel+j. Each target sample is
    ''' multiplied by the mean over the flat's value at that position, so pixels where the flat is
    ''' dim are brightened.
    ''' </summary>
    Public Sub FlatDivision(Optional tiff As cTiff = Nothing)
        If tiff Is Nothing Then tiff = mTargetTiff
        If tiff IsNot Nothing Then
            If Not tiff.FlatField Then
                If FlatTiff IsNot Nothing Then
                    If FlatTiff.NoImageData Then FlatTiff.Reload("", True)
                    If Not FlatTiff.BiasSubtracted Then BiasSubtraction(FlatTiff)
                    If Not FlatTiff.DarkSubtracted Then DarkSubtraction(FlatTiff)

                    ' The arrays are sized for three channels, which matches FlatPower.
                    Dim mean(2) As Double
                    Dim n(2) As Integer
                    For j As Integer = 0 To FlatTiff.SamplesPerPixel - 1
                        For i As Integer = 0 To FlatTiff.ImageWidth * FlatTiff.ImageLength - 1
                            mean(j) += FlatTiff.ImgBuf(i * FlatTiff.SamplesPerPixel + j)
                            n(j) += 1
                        Next
                        If n(j) > 0 Then mean(j) /= n(j)
                    Next

                    If tiff IsNot Nothing Then
                        If tiff.NoImageData Then tiff.Reload("", True)
                        For j As Integer = 0 To tiff.SamplesPerPixel - 1
                            ' tgtv is added to both sides of the ratio to soften the correction.
                            ' With a mean of 1000 and FlatPower 0.8, tgtv is 200. A flat pixel of
                            ' 500 then gives a factor of 1200/700 ≈ 1.71 instead of 1000/500 = 2.
                            Dim tgtv As Double = mean(j) * (1.0 - FlatPower(j))

                            If FlatPower(j) = 1 Then
                                Threading.Tasks.Parallel.For(0, tiff.ImageWidth * tiff.ImageLength,
                                Sub(i As Integer)
                                    tiff.ImgBuf(i * tiff.SamplesPerPixel + j) *= mean(j) / FlatTiff.ImgBuf(i * tiff.SamplesPerPixel + j)
                                End Sub)
                            Else
                                Threading.Tasks.Parallel.For(0, tiff.ImageWidth * tiff.ImageLength,
                                Sub(i As Integer)
                                    tiff.ImgBuf(i * tiff.SamplesPerPixel + j) *=
                                        (mean(j) + tgtv) / (FlatTiff.ImgBuf(i * tiff.SamplesPerPixel + j) + tgtv)
                                End Sub)
                            End If
                        Next

                        ' This flag makes later FlatDivision calls skip the target and is what
                        ' FlatMul requires before it acts.
                        tiff.FlatField = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Undoes FlatDivision. It acts only when FlatField is set, multiplies by flat over mean (or
    ''' (flat+tgtv)/(mean+tgtv)), and then clears the flag. If the flat and FlatPower are unchanged,
    ''' each factor is the exact reciprocal of the one FlatDivision applied.
    ''' </summary>
    Public Sub FlatMul(Optional tiff As cTiff = Nothing)
        If tiff Is Nothing Then tiff = mTargetTiff
        If tiff IsNot Nothing Then
            If tiff.FlatField Then
                If FlatTiff IsNot Nothing Then
                    If FlatTiff.NoImageData Then FlatTiff.Reload("", True)
                    If Not FlatTiff.BiasSubtracted Then BiasSubtraction(FlatTiff)
                    If Not FlatTiff.DarkSubtracted Then DarkSubtraction(FlatTiff)

                    Dim mean(2) As Double
                    Dim n(2) As Integer
                    For j As Integer = 0 To FlatTiff.SamplesPerPixel - 1
                        For i As Integer = 0 To FlatTiff.ImageWidth * FlatTiff.ImageLength - 1
                            mean(j) += FlatTiff.ImgBuf(i * FlatTiff.SamplesPerPixel + j)
                            n(j) += 1
                        Next
                        If n(j) > 0 Then mean(j) /= n(j)
                    Next

                    If tiff IsNot Nothing Then
                        If tiff.NoImageData Then tiff.Reload("", True)
                        For j As Integer = 0 To tiff.SamplesPerPixel - 1
                            Dim tgtv As Double = mean(j) * (1.0 - FlatPower(j))

                            If FlatPower(j) = 1 Then
                                Threading.Tasks.Parallel.For(0, tiff.ImageWidth * tiff.ImageLength,
                                Sub(i As Integer)
                                    tiff.ImgBuf(i * tiff.SamplesPerPixel + j) *= FlatTiff.ImgBuf(i * tiff.SamplesPerPixel + j) / mean(j)
                                End Sub)
                            Else
                                Threading.Tasks.Parallel.For(0, tiff.ImageWidth * tiff.ImageLength,
                                Sub(i As Integer)
                                    tiff.ImgBuf(i * tiff.SamplesPerPixel + j) *=
                                        (FlatTiff.ImgBuf(i * tiff.SamplesPerPixel + j) + tgtv) / (mean(j) + tgtv)
                                End Sub)
                            End If
                        Next

                        tiff.FlatField = False
                    End If
                End If
            End If
        End If
    End Sub

    Public ShadingTiff As cTiff = Nothing
    ''' <summary>
    ''' Divides the target by the shading frame normalised to its mean, raised to ShadingPower/100.
    ''' For example, with power 0.5 and mean/shading = 1.44, the factor is 1.2. This method does not
    ''' check FlatField but does set it, so a later FlatDivision of the target does nothing.
    ''' </summary>
    Public Sub ShadingDivision()
        If ShadingTiff IsNot Nothing Then
            If ShadingTiff.NoImageData Then ShadingTiff.Reload("", True)
            ' A colour shading frame is reduced to luminance for a mono target before its mean is
            ' taken. ShadingTiff is replaced by the converted copy.
            If mTargetTiff IsNot Nothing AndAlso ShadingTiff.SamplesPerPixel = 3 AndAlso mTargetTiff.SamplesPerPixel = 1 Then ShadingTiff = ShadingTiff.CloneAsMono(eRGB.Luminance)

            ' The mean is taken from the shading frame's own pixels, before any stretch to the
            ' target size.
            Dim mean(2) As Double
            Dim n(2) As Integer
            For j As Integer = 0 To ShadingTiff.SamplesPerPixel - 1
                For i As Integer = 0 To ShadingTiff.Width * ShadingTiff.Height - 1
                    mean(j) += ShadingTiff.ImgBuf(i * ShadingTiff.SamplesPerPixel + j)
                    n(j) += 1
                Next
                If n(j) > 0 Then mean(j) /= n(j)
            Next

            If mTargetTiff IsNot Nothing Then
                If mTargetTiff.NoImageData Then mTargetTiff.Reload("", True)
                ' A stretched copy replaces the ShadingTiff field, so later calls find the sizes
                ' already matching. The mean computed above is still used.
                If ShadingTiff.Size.ToString <> mTargetTiff.Size.ToString Then
                    Dim tiff2 = ShadingTiff.Clone(False)
                    ShadingTiff = tiff2.CloneAsStretch(mTargetTiff.Size, False)
                End If

                ' When ShadingPower is 100, power equals 1 and the exponent is skipped. Otherwise
                ' the ratio is raised to this power, and values below 1 weaken the correction.
                Dim power As Double = ShadingPower / 100.0
                For j As Integer = 0 To mTargetTiff.SamplesPerPixel - 1
                    Threading.Tasks.Parallel.For(0, mTargetTiff.Width * mTargetTiff.Height,
                    Sub(i As Integer)
                        If power = 1 Then
                            mTargetTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j) *= mean(j) / ShadingTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j)
                        Else
                            mTargetTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j) *= (mean(j) / ShadingTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j)) ^ power
                        End If
                    End Sub)
                Next

                mTargetTiff.FlatField = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Subtracts the shading frame's deviation from its mean, scaled by the exposure ratio and by
    ''' ShadingPower/100, rather than dividing by it. As in ShadingDivision, a colour frame is
    ''' reduced to luminance and resized to match the target first.
    ''' </summary>
    Public Sub ShadingSubtraction()
        If ShadingTiff IsNot Nothing Then
            If ShadingTiff.NoImageData Then ShadingTiff.Reload("", True)
            If mTargetTiff IsNot Nothing Then
                If ShadingTiff.SamplesPerPixel = 3 And mTargetTiff.SamplesPerPixel = 1 Then ShadingTiff = ShadingTiff.CloneAsMono(eRGB.Luminance)
                If ShadingTiff.Size.ToString <> mTargetTiff.Size.ToString Then ShadingTiff = ShadingTiff.Clone(False).CloneAsStretch(mTargetTiff.Size, False)
            End If

            Dim mean(2) As Double
            With ShadingTiff
                For j As Integer = 0 To .SamplesPerPixel - 1
                    ' The mean is estimated from a sample of every fourth pixel per channel. With
                    ' 3 channels and a buffer of 12,000 values, the step is 12, giving 1000
                    ' samples and a divisor of 1000.
                    For i As Integer = j To .ImgBuf.Length - 1 Step .SamplesPerPixel * 4
                        mean(j) += .ImgBuf(i)
                    Next
                    mean(j) /= (.ImgBuf.Length / (.SamplesPerPixel * 4))
                Next
            End With

            If mTargetTiff IsNot Nothing Then
                If mTargetTiff.NoImageData Then mTargetTiff.Reload("", True)

                ' The ShadingSubtracted flag keeps a repeat call from subtracting twice. It is set
                ' only at the end.
                If Not mTargetTiff.ShadingSubtracted Then
                    Dim src, tgt As Double
                    ' srcp is the target's ExposureValue over the shading frame's. For example, a
                    ' frame at 10 against a target at 30 gives 3. If either value is non-positive,
                    ' srcp stays 1.
                    src = ShadingTiff.ExposureValue
                    tgt = mTargetTiff.ExposureValue
                    Dim srcp As Double = 1
                    If src > 0 And tgt > 0 Then
                        srcp = tgt / src
                    End If

                    Dim power As Double = ShadingPower / 100.0
                    For j As Integer = 0 To mTargetTiff.SamplesPerPixel - 1
                        Threading.Tasks.Parallel.For(0, mTargetTiff.ImageWidth * mTargetTiff.ImageLength,
                        Sub(i As Integer)
                            ' For example, a shading pixel of 1100 with a mean of 1000, srcp 3 and
                            ' power 0.5 takes 150 off the target pixel. A pixel below the mean
                            ' raises it.
                            mTargetTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j) -= (ShadingTiff.ImgBuf(i * mTargetTiff.SamplesPerPixel + j) - mean(j)) * srcp * power
                        End Sub)
                    Next

                    mTargetTiff.ShadingSubtracted = True
                End If
            End If
        End If
    End Sub

End Class

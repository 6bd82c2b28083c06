' Runs a batch of light frames through a fixed correction pipeline and writes each result, then
' optionally revisits the written files for hot/cool pixel repair and trimming. The first pass
' loads each listed frame and applies the enabled steps in order: bias and dark subtraction, a
' negative-offset lift, debayering, flat, gradient, shading, arithmetic and stripe reduction.
' Bias, dark, flat and shading act on the shared Calibration object, so its TargetTiff must be the
' current frame. OutputTargetFile then saves each frame and returns the path, which FileNames
' collects for the later passes. Frames are also folded into per-group running averages, which
' later yield hot and cool pixel maps; AbortRequest is polled between steps, and the Finally block
' always restores the controls that DisableAllControls switched off.
Imports System.Drawing.Imaging

Partial Public Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

    Private Sub btnExecute_Click(sender As System.Object, e As System.EventArgs) Handles btnExecute.Click
        Try
            ' AbortButton stays enabled during the run because DisableAllControls only disables
            ' names with the btn, txt, sli, chk or rad prefixes. Its click can set AbortRequest
            ' while Application.DoEvents runs.
            AbortButton.Visible = True
            AbortRequest = False

            DisableAllControls()

            LogLn("====================", Color.LightCyan)
            LogLn("バッチ補正開始")
            LogLn("====================")

            ' An empty list leaves through Exit Sub, but the Finally block still runs, so the
            ' controls are re-enabled and the progress bar is hidden.
            If Me.lvLight.Items.Count = 0 Then
                LogLn("ターゲット画像が指定されていません。", Color.Red)
                Exit Sub
            End If

            ' Without a valid license only the first listed image is sized. A 4000 x 2000 image
            ' (exactly 8,000,000 pixels) passes, while 4000 x 2001 throws and ends the run in the
            ' Catch block.
            If SerealClass.Authorized <> eLicense.Valid Then
                Dim tmpTiff = New cTiff(Me.lvLight.Items(0).SubItems(1).Text, False, True)
                If tmpTiff.Size.Width * tmpTiff.Size.Height > (800 * 10000) Then
                    Throw New AbortException("ソフトをフリーで使用される場合は800万画素未満の画像のみ扱うことができます。")
                End If
            End If


            ' A warning is needed only when outputs land beside their sources and may replace
            ' them. That is the case when the same-format option is chosen, or when a source
            ' already has the extension the chosen format writes (.fit for FITS, .tif for TIFF).
            ' VB's And binds tighter than Or, so each format is paired with its own extension.
            If Me.txtOutputFolder.Text = "" And Me.chkOverWrite.Checked Then
                Dim overwrite_warning As Boolean = False
                If Me.radFormatSame.Checked Then
                    overwrite_warning = True
                End If
                For Each lvItem As ListViewItem In Me.lvLight.Items
                    Dim ext = IO.Path.GetExtension(lvItem.SubItems(1).Text)
                    If Me.radFormatFits.Checked And ext.ToLower = ".fit" Or
                       Me.radFormatTiff.Checked And ext.ToLower = ".tif" Then
                        overwrite_warning = True
                    End If
                    If overwrite_warning Then
                        Exit For
                    End If
                Next
                ' AndAlso shows the dialog only when a warning applies. Answering No throws
                ' AbortException, whose message is logged by the Catch block.
                If overwrite_warning AndAlso MsgBox("元画像ファイルが上書きされます。続けますか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Throw New AbortException("実行がキャンセルされました")
                End If
            End If

            If Me.txtOutputFolder.Text <> "" Then
                ' A return of -1 means the folder could not be made and 1 means it was created.
                ' Any other value continues without a log line.
                Dim ret = CreateDirectoryIfNoExists(Me.txtOutputFolder.Text)
                If ret = -1 Then
                    Throw New AbortException(Me.txtOutputFolder.Text & "が作成できません。")
                ElseIf ret = 1 Then
                    LogLn("フォルダ'" & Me.txtOutputFolder.Text & "を作成しました。")
                End If
            End If

            RefreshCalibrationFiles()
            ProgressBar1.Maximum = Me.lvLight.Items.Count
            ProgressBar1.Value = 0
            ProgressBar1.Visible = True

            ' Every item is greyed first. Items written successfully turn black again, and missing
            ' files turn coral, so the list shows per-file status.
            For Each lvItem As ListViewItem In Me.lvLight.Items
                lvItem.SubItems(0).ForeColor = Color.DarkGray
            Next

            Dim log_n As Integer = 1
            Dim success_n As Integer = 0
            ' Biasload is not set anywhere in this method, so BayerCheck runs on every loaded
            ' frame.
            Dim Biasload As Boolean = False
            Dim FileNames As New List(Of String)
            ' CoolpixelTiffs and CoolpixelFrameNums are parallel lists. The count at index i is
            ' the number of frames averaged into buffer i, and it is always reached through
            ' IndexOf on the buffer.
            Dim CoolpixelTiffs As New List(Of cTiff)
            Dim CoolpixelFrameNums As New List(Of Integer)
            Dim coolpixelFrameNum = 0
            ' Holds flats that have already been debayered, keyed by the flat's original file
            ' name. Each mono CFA flat is therefore debayered only once per run, even if
            ' Calibration.FlatTiff is switched back to the raw flat.
            Dim FlatForCFAfiles As New List(Of cTiff)

            For Each lvItem As ListViewItem In Me.lvLight.Items
                ' Pumping messages here lets an abort click be seen before the next file starts.
                Application.DoEvents()
                If AbortRequest Then Throw New AbortException("")

                Dim target_file As String = lvItem.SubItems(1).Text
                ' A missing file is skipped without incrementing success_n or the progress bar, so
                ' both count only written frames.
                If Not IO.File.Exists(target_file) Then
                    LogLn(target_file & "がありません。", Color.Red)
                    lvItem.ForeColor = Color.Coral
                    Continue For
                End If
                LogLn(log_n.ToString & " / " & Me.lvLight.Items.Count.ToString & "  " & target_file, Color.LightGreen)
                log_n += 1


                Log("ロード...", Color.Wheat)

                Dim target_tiff = New cTiff(target_file, True, False)

                LogLn("OK")

                If Not Biasload Then
                    target_tiff.BayerCheck()
                End If

                If AbortRequest Then Throw New AbortException("")

                ' BiasSubtraction and DarkSubtraction receive Nothing rather than an image, so the
                ' current frame must be assigned to Calibration first.
                Calibration.TargetTiff = target_tiff
                If Me.chkBias.Checked Then
                    Log("バイアス減算...")
                    Calibration.BiasSubtraction(Nothing)
                    LogLn("OK")
                    If AbortRequest Then Throw New AbortException("")
                End If
                If Me.chkDark.Checked Then
                    Log("ダーク減算...")
                    Calibration.DarkSubtraction(Nothing)
                    LogLn("OK")
                    If AbortRequest Then Throw New AbortException("")
                End If

                ' Subtraction can leave pixels below zero. The lowest 16x16 block average over all
                ' channels is found and, if negative, its negation is added to every pixel. For
                ' example, block minima of -3.5 and -1.2 give ave = -3.5, so 3.5 is added and the
                ' darkest block ends near 0.
                If Me.chkBias.Checked Or Me.chkDark.Checked Then
                    'CMOSノイズをオフセットする
                    Dim ave As Double = Double.MaxValue
                    For i As Integer = 0 To target_tiff.SamplesPerPixel - 1
                        Dim tmp_ave = target_tiff.GetMinBlockAverage(16, 16, i)
                        If tmp_ave < ave Then
                            ave = tmp_ave
                        End If
                    Next
                    If ave < 0 Then
                        target_tiff.AddAllPixels(-ave)
                    End If

                End If

                ' Only single-sample frames are debayered. The combo index maps 0 to RGGB, 1 to
                ' BGGR, 2 to GRBG and 3 to GBRG.
                If Me.chkAutoDebayer.Checked And target_tiff.SamplesPerPixel = 1 Then
                    Log("ベイヤー展開...")
                    target_tiff.BayerPattern = {eBayerPattern.RGGB, eBayerPattern.BGGR, eBayerPattern.GRBG, eBayerPattern.GBRG}(cboBayerPattern.SelectedIndex)
                    Dim converted_tiff As cTiff = Nothing
                    If Me.radMonochrome.Checked Then
                        converted_tiff = target_tiff.CloneFromCFAtoMono(False)
                    Else
                        converted_tiff = target_tiff.CloneFromCFA(False)
                    End If
                    ' The clone takes the source file name because the output name is derived from
                    ' FileName below. Calibration.TargetTiff is reassigned because target_tiff now
                    ' refers to the new object.
                    converted_tiff.FileName = target_tiff.FileName
                    target_tiff = converted_tiff
                    LogLn("OK")
                    Calibration.TargetTiff = target_tiff
                    ' The flat step at the next stage runs only when the flat's sample count
                    ' equals the frame's. After a colour debayer, a single-sample flat is
                    ' therefore replaced by a debayered copy, taken from the cache when one
                    ' exists.
                    If Me.chkFlat.Checked And Not Me.radMonochrome.Checked Then
                        If Calibration.FlatTiff.SamplesPerPixel = 1 Then
                            Dim flat_file = Calibration.FlatTiff.FileName
                            For Each flat_tiff In FlatForCFAfiles
                                If flat_tiff.FileName = flat_file Then
                                    Calibration.FlatTiff = flat_tiff
                                    Exit For
                                End If
                            Next
                            If Calibration.FlatTiff.SamplesPerPixel = 1 Then
                                Log("フラットファイルのベイヤー展開...")
                                ' A flat held without pixel data is reloaded before it is cloned.
                                If Calibration.FlatTiff.NoImageData Then
                                    Calibration.FlatTiff.Reload("", True)
                                End If
                                Dim flat_cfa_tiff = Calibration.FlatTiff.CloneFromCFA(False)
                                flat_cfa_tiff.FileName = flat_file
                                FlatForCFAfiles.Add(flat_cfa_tiff)
                                Calibration.FlatTiff = flat_cfa_tiff
                                LogLn("OK")
                            End If
                        End If
                    End If
                    If AbortRequest Then Throw New AbortException("")
                End If

                ' AndAlso keeps FlatTiff from being read when flat correction is off. A frame
                ' whose sample count differs from the flat's is written without flat correction
                ' and without any log line.
                If Me.chkFlat.Checked AndAlso ' チェカーがONで
                   Calibration.FlatTiff.SamplesPerPixel = target_tiff.SamplesPerPixel Then
                    Calibration.SetFlatPower(Me.txtFlatPowerStr.Text)
                    If Me.chkReverceFlat.Checked Then
                        Log("逆フラット補正...")
                        Calibration.FlatMul(Nothing)
                    Else
                        Log("フラット補正...")
                        Calibration.FlatDivision(Nothing)
                    End If
                    LogLn("OK")
                    If AbortRequest Then Throw New AbortException("")
                End If

                ' This step works on target_tiff directly, not through Calibration.
                If Me.chkAutoGradient.Checked Then
                    Log("自動カブリ補正...")
                    frmMakeShadingFile.自動カブリ補正(target_tiff)
                    If AbortRequest Then Throw New AbortException("")
                    LogLn("OK")
                End If

                If Me.chkShading.Checked Then
                    Log("シェーディング補正...")
                    ' The power is stored in settings and set on Calibration before division or
                    ' subtraction uses it.
                    My.Settings.BatchShadingPower = Me.nudShadingPower.Value
                    Calibration.ShadingPower = Me.nudShadingPower.Value
                    If Me.chkShadingByDivide.Checked Then
                        Calibration.ShadingDivision()
                    Else
                        Calibration.ShadingSubtraction()
                    End If
                    LogLn("OK")
                    If AbortRequest Then Throw New AbortException("")
                End If
                ' Only the extension changes here. For example, C:\img\a.cr2 becomes C:\img\a.fit
                ' with FITS output, and an output folder of D:\out then gives D:\out\a.fit. The
                ' same-format option keeps the source extension.
                If Me.radFormatFits.Checked Then
                    target_tiff.FileName = IO.Path.GetDirectoryName(target_tiff.FileName) & "\" & IO.Path.GetFileNameWithoutExtension(target_tiff.FileName) & ".fit"
                ElseIf Me.radFormatTiff.Checked Then
                    target_tiff.FileName = IO.Path.GetDirectoryName(target_tiff.FileName) & "\" & IO.Path.GetFileNameWithoutExtension(target_tiff.FileName) & ".tif"
                End If
                If Me.txtOutputFolder.Text <> "" Then
                    target_tiff.FileName = Me.txtOutputFolder.Text & "\" & IO.Path.GetFileName(target_tiff.FileName)
                End If

                ' When overwriting is off and the target already exists, UniqFileName supplies
                ' another name so the existing file is kept.
                If IO.File.Exists(target_tiff.FileName) AndAlso Not Me.chkOverWrite.Checked Then
                    target_tiff.FileName = UniqFileName(target_tiff.FileName)
                End If

                ' Combo index 0 adds, 1 subtracts, 2 multiplies and 3 divides by the entered
                ' value, and values that would change nothing are skipped. Dividing by 0 is
                ' excluded by the test in case 3. Val returns 0 for non-numeric text, which makes
                ' add and subtract do nothing.
                If Me.chkCalc.Checked Then
                    Try
                        Dim value As Single = CSng(Val(Me.txtCalcNumber.Text))
                        Select Case cboCalc.SelectedIndex
                            Case 0
                                If value <> 0 Then
                                    For ori As Integer = 0 To target_tiff.ImgBuf.Length - 1
                                        target_tiff.ImgBuf(ori) += value
                                    Next
                                End If
                            Case 1
                                If value <> 0 Then
                                    For ori As Integer = 0 To target_tiff.ImgBuf.Length - 1
                                        target_tiff.ImgBuf(ori) -= value
                                    Next
                                End If
                            Case 2
                                If value <> 1 Then
                                    For ori As Integer = 0 To target_tiff.ImgBuf.Length - 1
                                        target_tiff.ImgBuf(ori) *= value
                                    Next
                                End If
                            Case 3
                                If value <> 0 And value <> 1 Then
                                    For ori As Integer = 0 To target_tiff.ImgBuf.Length - 1
                                        target_tiff.ImgBuf(ori) /= value
                                    Next
                                End If
                        End Select
                    Catch ex As Exception
                    End Try
                End If

                If Me.chkReduceHorizontalStripe.Checked Then
                    Log(String.Format("横縞ノイズ除去 {0}...", IO.Path.GetFileName(target_file)), Color.Wheat)
                    ReduceHorizontalStripeNoise(target_tiff, 5)
                    If AbortRequest Then Throw New AbortException("")
                    LogLn("OK")
                End If

                ' And binds tighter than Or, so this reads as cool or hot correction requested, in
                ' either case with folder watching off.
                If Me.chkCoolPixel.Checked And Not Me.chkWatchFolder.Checked Or
                    Me.chkHotPixel.Checked And Not Me.chkWatchFolder.Checked Then
                    Dim correntCoolPixelTiff As cTiff = Nothing
                    For Each coolpixeltiff In CoolpixelTiffs
                        ' Frames are grouped by the value of the tiff's default property together
                        ' with ExposureValue. Each group keeps one averaged buffer.
                        If target_tiff(False) = coolpixeltiff(False) And target_tiff.ExposureValue = coolpixeltiff.ExposureValue Then
                            correntCoolPixelTiff = coolpixeltiff
                            Exit For
                        End If
                    Next
                    ' The first frame of a group is cloned with a count of 0, and the increment
                    ' below makes it 1. The second frame then uses n = 1, giving old / 2 + frame /
                    ' 2.
                    If correntCoolPixelTiff Is Nothing Then
                        correntCoolPixelTiff = target_tiff.Clone(False)
                        CoolpixelTiffs.Add(correntCoolPixelTiff)
                        CoolpixelFrameNums.Add(0)
                    Else
                        Dim groupFrameNum = CoolpixelFrameNums(CoolpixelTiffs.IndexOf(correntCoolPixelTiff))
                        For ori As Integer = 0 To target_tiff.ImgBuf.Length - 1
                            ' Running mean without keeping every frame: new = old * n / (n + 1) +
                            ' frame / (n + 1). For example, n = 2, old = 10 and frame = 16 give 10
                            ' * 2 / 3 + 16 / 3 = 12. n is the number of frames already averaged
                            ' into this group's buffer.
                            correntCoolPixelTiff.ImgBuf(ori) = (correntCoolPixelTiff.ImgBuf(ori) * (groupFrameNum) / (groupFrameNum + 1)) +
                                                (target_tiff.ImgBuf(ori) / (groupFrameNum + 1))
                        Next
                    End If
                    CoolpixelFrameNums(CoolpixelTiffs.IndexOf(correntCoolPixelTiff)) += 1
                    ' This counter is only reset and reused for log numbering in the repair pass.
                    coolpixelFrameNum += 1
                End If

                ' The frame is written here, before any pixel repair. FileNames keeps the written
                ' paths so the repair and trim passes can reload them from disk.
                FileNames.Add(OutputTargetFile(target_tiff))

                lvItem.ForeColor = Color.Black
                success_n += 1
                ProgressBar1.Value += 1
            Next

            'クールピクセルの輝度閾値
            Dim CoolPixelThresholdSTD As Single = Me.nudCoolThreshold.Value
            ' Both thresholds are percentages scaled by each channel's standard deviation inside
            ' the detection loop.
            Dim HotPixelThresholdSTD As Single = Me.nudHotThreshold.Value
            '作業ファイル出力するのか. 
            Dim coolpixeltitle = ""
            Dim saveworkfile As Boolean = False
            ' The title built here is reused in the log lines of the detection and repair passes.
            If Me.chkCoolPixel.Checked And Not Me.chkWatchFolder.Checked Or
                Me.chkHotPixel.Checked And Not Me.chkWatchFolder.Checked Then

                If Me.chkHotPixel.Checked Then
                    If Me.chkCoolPixel.Checked Then
                        coolpixeltitle = "ホット/クールピクセル"
                    Else
                        coolpixeltitle = "ホットピクセル"
                    End If
                Else
                    coolpixeltitle = "クールピクセル"
                End If

                LogLn("----------------------------------------", Color.Orange)
                LogLn(coolpixeltitle & "補正")
                LogLn("----------------------------------------")
                If saveworkfile Then
                    For Each coolpixeltiff In CoolpixelTiffs
                        Log(String.Format("average_{0}.fit出力中...", coolpixeltiff.FileName))
                        coolpixeltiff.Save(Me.txtOutputFolder.Text & String.Format("\average-{0}-{1}.fit", coolpixeltiff(False), coolpixeltiff.ExposureValue))
                        LogLn("OK")
                    Next
                End If
            End If

            Dim hotpixelTiffs As New List(Of cTiff)
            Dim coolpixelDiffTiffs As New List(Of cTiff)
            ' Detection runs on each group's averaged frame rather than on single frames. cooltiff
            ' stays unmodified as the reference, and workTiff receives the corrections.
            If Me.chkCoolPixel.Checked And Not Me.chkWatchFolder.Checked Or
                Me.chkHotPixel.Checked And Not Me.chkWatchFolder.Checked Then
                'クールピクセル
                For Each cooltiff In CoolpixelTiffs
                    Dim workTiff = cooltiff.Clone(False)
                    Dim width = workTiff.ImageWidth
                    Dim samplesPerPixel = workTiff.SamplesPerPixel

                    Log(coolpixeltitle & String.Format("検出中({0} {1})...", cooltiff(False), cooltiff.ExposureValue))

                    ' Each iteration scans the whole image again, starting from the previous
                    ' iteration's result. Neighbours are also read from workTiff, so a pixel fixed
                    ' earlier in a scan already affects later pixels.
                    Dim ite = CInt(nudCoolPixelIteration.Value)
                    For k = 1 To ite
                        Application.DoEvents()
                        For sample_pos As Integer = 0 To samplesPerPixel - 1
                            ' The tolerance is StDev x 20 x threshold / 100 of the averaged frame
                            ' for that channel. For example, StDev 50 and threshold 10 give 50 x
                            ' 20 x 10 / 100 = 100.
                            Dim kyoudo1 = cooltiff.StDev(sample_pos) * 20 * CoolPixelThresholdSTD / 100
                            Dim kyoudo0 = cooltiff.StDev(sample_pos) * 20 * HotPixelThresholdSTD / 100
                            ' Starting at 1 and stopping at size - 2 keeps the 3x3 neighbourhood
                            ' inside the image, so border pixels are never changed.
                            For y As Integer = 1 To workTiff.ImageLength - 2
                                For x As Integer = 1 To width - 2
                                    ' The eight neighbours, excluding the centre, are sorted
                                    ' ascending, and the mean of the 4th and 5th values is their
                                    ' median. For example, 10, 12, 13, 14, 15, 16, 18, 40 give (14
                                    ' + 15) / 2 = 14.5.
                                    Dim center = New Single(7) {}
                                    Dim cp As Integer = (y * width + x) * samplesPerPixel + sample_pos
                                    Dim currentPixel = CDbl(workTiff.ImgBuf(cp))

                                    Dim tmp_n As Integer = 0
                                    For yy As Integer = y - 1 To y + 1
                                        For xx As Integer = x - 1 To x + 1
                                            If Not (xx = x And yy = y) Then
                                                center(tmp_n) = workTiff.Img0(xx, yy, sample_pos)
                                                tmp_n += 1
                                            End If
                                        Next
                                    Next
                                    Array.Sort(center)
                                    Dim center_ave As Single = (center(3) + center(4)) / 2

                                    ' A pixel counts as cool if it is below the third-lowest
                                    ' neighbour minus the tolerance, or below the second-lowest
                                    ' minus half of it. With tolerance 100 and the neighbours
                                    ' above, that is below 13 - 100 = -87 or below 12 - 50 = -38.
                                    If currentPixel < center(2) - kyoudo1 Or currentPixel < center(1) - kyoudo1 * 0.5 Then ' ぽちぽちはこちらに現れる
                                        '補正強度最大 輝度を中間値に
                                        workTiff.ImgBuf(cp) = center_ave
                                    End If

                                    ' A pixel counts as hot if it exceeds the second-highest
                                    ' neighbour plus the hot tolerance. Using center(6) instead of
                                    ' the maximum means one bright neighbour, such as the 40
                                    ' above, does not hide a hot pixel.
                                    If currentPixel > center(6) + kyoudo0 Then
                                        workTiff.ImgBuf(cp) = center_ave
                                    End If
                                Next
                            Next
                        Next
                    Next

                    LogLn("OK")
                    ' Original minus corrected is positive only where detection lowered a pixel
                    ' (hot), and zero where nothing changed.
                    If Me.chkHotPixel.Checked Then
                        Dim hotpixelTiff = workTiff.Clone(False)
                        For ori As Integer = 0 To hotpixelTiff.ImgBuf.Length - 1
                            hotpixelTiff.ImgBuf(ori) = cooltiff.ImgBuf(ori) - hotpixelTiff.ImgBuf(ori)
                        Next
                        hotpixelTiffs.Add(hotpixelTiff)
                        If saveworkfile Then
                            Log("hotpixel.fit出力中...")
                            hotpixelTiff.Save(Me.txtOutputFolder.Text & String.Format("\hotpixel-{0}-{1}.fit", cooltiff(False), cooltiff.ExposureValue))
                            LogLn("OK")
                        End If
                    End If
                    ' Corrected minus original is positive only where detection raised a pixel
                    ' (cool). Each map is later applied only where it is positive, so each affects
                    ' only its own kind of pixel.
                    If Me.chkCoolPixel.Checked Then
                        Dim coolpixelTiff = workTiff.Clone(False)
                        For ori As Integer = 0 To coolpixelTiff.ImgBuf.Length - 1
                            coolpixelTiff.ImgBuf(ori) = (coolpixelTiff.ImgBuf(ori) - cooltiff.ImgBuf(ori))
                        Next
                        coolpixelTiff.FileName = Me.txtOutputFolder.Text & String.Format("\coolpixel-{0}-{1}.fit", cooltiff(False), cooltiff.ExposureValue)
                        coolpixelDiffTiffs.Add(coolpixelTiff)
                        If saveworkfile Then
                            Log("coolpixel.fit出力中...")
                            coolpixelTiff.Save()
                            LogLn("OK")
                        End If

                    End If
                Next

                'クールピクセル指定がなくてもホットピクセル補正があれば分ける.
                ' 明るすぎるホットピクセルを塗りつぶす.
                ' クールピクセルがある場合はこれが黒なので補正がかかる
                ' クールピクセルがない場合は何も起きない

                ' 一方元画像に生じていたCMOSノイズが消えるのでともに使用しないと弊害がある. 
                coolpixelFrameNum = 0
                ' This pass reloads each written output, finds the maps whose group key matches,
                ' adds the positive cool differences and subtracts the positive hot differences,
                ' then saves over the same path. A file whose group has no map is saved unchanged.
                For Each filename In FileNames

                    Log((coolpixelFrameNum + 1).ToString & " / " & FileNames.Count.ToString & " " & IO.Path.GetFileName(filename) & "  " & coolpixeltitle & "補正中...")

                    Dim workTiff = New cTiff(filename, True, False)
                    Dim corresponding_coolpixel As cTiff = Nothing

                    For Each coolTiff In coolpixelDiffTiffs
                        If coolTiff(False) = workTiff(False) And coolTiff.ExposureValue = workTiff.ExposureValue Then
                            corresponding_coolpixel = coolTiff
                            Exit For
                        End If
                    Next

                    ' クールピクセル処理
                    If Me.chkCoolPixel.Checked And corresponding_coolpixel IsNot Nothing Then
                        For ori As Integer = 0 To workTiff.ImgBuf.Length - 1
                            If corresponding_coolpixel.ImgBuf(ori) > 0 Then
                                ' 255カットをやらない.
                                workTiff.ImgBuf(ori) += corresponding_coolpixel.ImgBuf(ori)
                            End If
                        Next
                    End If

                    Dim corresponding_hotpixel As cTiff = Nothing
                    For Each hotpixelTiff In hotpixelTiffs
                        If hotpixelTiff(False) = workTiff(False) And hotpixelTiff.ExposureValue = workTiff.ExposureValue Then
                            corresponding_hotpixel = hotpixelTiff
                            Exit For
                        End If
                    Next
                    ' ホットピクセル処理
                    If Me.chkHotPixel.Checked And corresponding_hotpixel IsNot Nothing Then
                        For ori As Integer = 0 To workTiff.ImgBuf.Length - 1
                            If corresponding_hotpixel.ImgBuf(ori) > 0 Then
                                ' 255カットをやらない.
                                workTiff.ImgBuf(ori) -= corresponding_hotpixel.ImgBuf(ori)
                            End If
                        Next
                    End If

                    ' 上限がないとノイズつけていない方が眩しくなるがそれは元のゲインオフセットが悪いので.

                    workTiff.Save(filename)
                    coolpixelFrameNum += 1

                    LogLn("OK")
                Next

            End If

            ' Margins are converted to inclusive right and bottom indices. For example, width 6000
            ' with left 10 and right 20 gives rightMergin 5979 and a crop width of 5979 - 10 + 1 =
            ' 5970, which equals 6000 - 10 - 20.
            If Me.chkTriming.Checked Then
                For Each filename In FileNames
                    Dim tiff = New cTiff(filename, True, False)
                    Dim leftMergin = CInt(Me.nudLeftMergin.Value)
                    Dim rightMergin = tiff.Width - 1 - CInt(Me.nudRightMergin.Value)
                    Dim topMergin = CInt(Me.nudTopMergin.Value)
                    Dim bottomMergin = tiff.Height - 1 - CInt(Me.nudBottomMergin.Value)
                    ' A negative right or bottom margin would push the index past the edge, so it
                    ' is clamped to the last column or row.
                    If rightMergin >= tiff.Width Then
                        rightMergin = tiff.Width - 1
                    End If
                    If bottomMergin >= tiff.Height Then
                        bottomMergin = tiff.Height - 1
                    End If
                    ' Cropping happens only when the area is non-empty and differs from the full
                    ' image rectangle, so files with zero margins are not rewritten. The cropped
                    ' file keeps its name and replaces the original on disk.
                    If rightMergin > leftMergin And bottomMergin > topMergin Then
                        Dim crop_area = New Rectangle(leftMergin, topMergin, rightMergin - leftMergin + 1, bottomMergin - topMergin + 1)
                        If crop_area.ToString <> tiff.Rectangle.ToString Then 'nudが0にあるのにMinimumにあわされて書かれていることがある. 
                            Log(String.Format("トリミング {0}...", IO.Path.GetFileName(filename)), Color.Wheat)
                            Dim fn = tiff.FileName
                            tiff = tiff.Crop(crop_area, False)
                            tiff.FileName = fn
                            tiff.Save(fn)
                            LogLn("OK")
                            If AbortRequest Then Throw New AbortException("")
                        End If
                    End If
                Next
            End If

            LogLn("----------------------------------------------------", Color.Yellow)
            ' success_n counts the frames written in the first pass. Frames skipped or aborted
            ' later are not subtracted.
            LogLn(success_n & "個の画像ファイルを補正しました。")
            LogLn("----------------------------------------------------")
            LogLn("")


            SaveAllSettings()
        Catch ex As Exception
            ' An abort throws AbortException with an empty message, which is shown as a stop
            ' notice. Any other exception shows its own message.
            For Each lvItem As ListViewItem In Me.lvLight.Items
                lvItem.ForeColor = Color.Black
            Next
            Dim msg = ex.Message
            If msg = "" Then msg = "処理を中止しました。"
            LogLn("")
            LogLn("----------------------------------------------------", Color.OrangeRed)
            LogLn(msg)
            LogLn("----------------------------------------------------")
            LogLn("")
        Finally
            ' These steps run on success, on error and on Exit Sub. Resetting AbortRequest keeps a
            ' late abort click from ending the next run.
            AbortRequest = False
            AbortButton.Visible = False
            EnableAllControls()
            SaveAllSettings()
            Me.ProgressBar1.Visible = False
        End Try
    End Sub

    '横縞ノイズをもっとも軽く軽減する. (黒の部分)
    'eroderのoptimize版の手法で行う. 

    ''' <summary>
    ''' 横に線が入ったようなノイズを軽減します. 
    ''' </summary>
    Sub ReduceHorizontalStripeNoise(tiff As cTiff, MeanZeroWidth As Integer)
        ' Each channel is corrected independently, using the interleaved index (x + y x width) x
        ' samples + channel.
        For sample_pos As Integer = 0 To tiff.SamplesPerPixel - 1
            Dim AllSum As Double = 0
            Dim AllSquareSum As Double = 0
            Dim AllPixcels As Integer = 0
            'まず全域の標準偏差を求める
            For y As Integer = 0 To tiff.Height - 1 Step 8
                For x As Integer = 0 To tiff.Width - 1 Step 8
                    Dim dp As Double = tiff.ImgBuf((x + y * tiff.Width) * tiff.SamplesPerPixel + sample_pos)
                    AllSum += dp
                    AllSquareSum += dp * dp
                    AllPixcels += 1
                Next
            Next
            Dim AllAve As Double = AllSum / AllPixcels
            ' Uses variance = mean of squares - square of mean over the sampled pixels.
            Dim AllStd As Double = System.Math.Sqrt(AllSquareSum / AllPixcels - AllAve * AllAve)

            'まず行ごとの輝度平均を求める. 各行のインデックスyに平均輝度が入る
            Dim YBaseAve(tiff.Height - 1) As Double
            Dim offset(tiff.Height - 1) As Double
            Dim YBaseForStd(tiff.Height - 1) As Double
            Dim YBaseForStdPix(tiff.Height - 1) As Double

            ' Each row's mean uses only pixels within one standard deviation of the global mean,
            ' so stars and dark defects do not drag it. A row with no such pixel copies the
            ' previous row's mean, and row 0 then stays 0.
            For y As Integer = 0 To tiff.Height - 1
                Dim pix As Integer = 0
                For x As Integer = 0 To tiff.Width - 1
                    Dim ndp As Double = tiff.ImgBuf((x + y * tiff.Width) * tiff.SamplesPerPixel + sample_pos)
                    If System.Math.Abs(ndp - AllAve) <= 1.0 * AllStd Then
                        YBaseAve(y) += ndp
                        pix += 1
                    End If
                Next
                If pix > 0 Then
                    YBaseAve(y) /= pix
                Else
                    If y > 0 Then
                        YBaseAve(y) = YBaseAve(y - 1)
                    End If
                End If
            Next

            Dim LoopNum As Integer = 3
            Dim brightestCount As Integer = 4

            ' The window holds this row and up to three rows on each side, at most 7 rows, and
            ' shrinks at the edges. The four brightest row means are averaged, and the offset
            ' lifts this row toward them. For example, window means 100, 101, 99, 95, 100, 102,
            ' 100 give (102 + 101 + 100 + 100) / 4 = 100.75, so the row at 95 gets +5.75.
            For y As Integer = 0 To tiff.Height - 1
                Dim lines As New List(Of Double)
                For dy As Integer = -LoopNum To LoopNum
                    Dim p As Integer = (y + dy)
                    If p >= 0 AndAlso p < tiff.Height Then
                        lines.Add(YBaseAve(p))
                    End If
                Next
                lines.Sort(Function(a, b) b.CompareTo(a)) ' 降順
                Dim takeCount = Math.Min(brightestCount, lines.Count)
                Dim average = lines.Take(takeCount).Average()
                offset(y) = average - YBaseAve(y)
            Next

            ' The offset is added to every pixel of the row, including those left out of the row
            ' mean.
            For y As Integer = 0 To tiff.Height - 1
                For x As Integer = 0 To tiff.Width - 1
                    Dim p = (x + y * tiff.Width) * tiff.SamplesPerPixel + sample_pos
                    tiff.ImgBuf(p) += offset(y)
                Next
            Next

        Next
    End Sub

    Function OutputTargetFile(tiff As cTiff) As String
        Dim outfile = tiff.FileName

        ' The current output folder is stored in settings whenever a file is written.
        My.Settings.BatchCalibrationOutputPath = Me.txtOutputFolder.Text

        If Me.txtOutputFolder.Text <> "" Then
            ' TrimEnd removes trailing backslashes, so D:\out\ and D:\out both give D:\out\a.fit.
            ' An empty folder keeps the name set by the caller.
            outfile = Me.txtOutputFolder.Text.TrimEnd("\".ToCharArray) & "\" & IO.Path.GetFileName(outfile)
        End If
        Log(outfile & " 書き出し...")
        ' FileName is updated before saving so the object carries the path returned to the caller.
        tiff.FileName = outfile
        tiff.Save(outfile)
        LogLn("OK")
        Return outfile
    End Function

    ''' <summary>
    ''' Walks the control tree recursively and collects text boxes, buttons, radio buttons, check
    ''' boxes and combo boxes. Children of every control are searched, even when the container
    ''' itself is not collected.
    ''' </summary>
    Private Function getControls(ByVal target As Control) As ArrayList
        Dim result As New ArrayList
        For Each ctrl As Control In target.Controls
            '該当するものだけリストに加える
            If TypeOf ctrl Is TextBox Then
                result.Add(ctrl)
            End If
            If TypeOf ctrl Is Button Then
                result.Add(ctrl)
            End If
            If TypeOf ctrl Is RadioButton Then
                result.Add(ctrl)
            End If
            If TypeOf ctrl Is CheckBox Then
                result.Add(ctrl)
            End If
            If TypeOf ctrl Is ComboBox Then
                result.Add(ctrl)
            End If
            '子コントロールがあれば再帰的に取得
            If ctrl.HasChildren = True Then
                result.AddRange(Me.getControls(ctrl))
            End If
        Next ctrl
        Return result
    End Function

    ''' <summary>
    ''' Disables only by name prefix. ComboBoxes are collected, but combo boxes named with the cbo
    ''' prefix stay enabled, as do buttons whose names do not start with btn, such as AbortButton.
    ''' </summary>
    Public Sub DisableAllControls()
        For Each ctrl As Control In Me.getControls(Me)
            If ctrl.Name.StartsWith("btn") Then
                ctrl.Enabled = False
            End If
            If ctrl.Name.StartsWith("txt") Then
                ctrl.Enabled = False
            End If
            If ctrl.Name.StartsWith("sli") Then
                ctrl.Enabled = False
            End If
            If ctrl.Name.StartsWith("chk") Then
                ctrl.Enabled = False
            End If
            If ctrl.Name.StartsWith("rad") Then
                ctrl.Enabled = False
            End If
        Next
    End Sub


End Class

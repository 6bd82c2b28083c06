' Handles the batch-calibration form's supporting work: naming master calibration files, blurring
' or median-filtering the selected flat frame, moving settings between the controls and preset
' objects, and polling a watch folder. Drop-menu handlers read a DragDropInfo from
' ContextMenuStripDrop.Tag and pass its files to ListView_AddFiles. PresetList and cboPreset.Items
' are parallel collections that must stay index-aligned, because the handlers use
' cboPreset.SelectedIndex to address PresetList. CreatePresetClass captures the controls into a
' new preset, AffectFromPreset pushes one back, and SaveAllPreset writes PresetList to numbered
' XML files. The timer feeds each unprocessed watch-folder file, one at a time, through the normal
' execute path.
Partial Public Class frmBatchCorrect
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the master file path from the frame's ImageType, compared in lower case, keeping the
    ''' source folder and extension. For example, a 1x1 dark from camera "X" with SensorTemp -10 and
    ''' ExposureSeconds 300 from "a.fit" gives "Master_Dark_X_T-10C_E300s.fit". Any other ImageType
    ''' leaves outfile empty, so the result is only the folder, a backslash and the extension.
    ''' </summary>
    Function CreateBiasDarkFlatFileName(ByVal tiff As cTiff, ByVal camera As String, ByVal telescope As String) As String
        Dim outfolder As String = System.IO.Path.GetDirectoryName(tiff.FileName)
        Dim outfile As String = ""
        Select Case tiff.ImageType.ToLower
            Case "bias", "bias frame"
                outfile = "Master_Bias"
                ' With no camera name the pixel size stands in as the identifier, e.g.
                ' "Master_Bias_4096x2160".
                If camera <> "" Then
                    outfile &= "_" & camera
                Else
                    outfile &= "_" & tiff.Width.ToString & "x" & tiff.Height.ToString
                End If
                ' The binning suffix is added only for binned frames, so unbinned masters keep the
                ' shorter name.
                If tiff.BinningStr <> "1x1" Then
                    outfile &= "_" & tiff.BinningStr
                End If
            Case "dark", "dark frame"
                outfile = "Master_Dark"
                If camera <> "" Then
                    outfile &= "_" & camera
                Else
                    outfile &= "_" & tiff.Width.ToString & "x" & tiff.Height.ToString
                End If
                ' Temperature and exposure go into dark names so darks taken under different
                ' conditions get distinct files.
                outfile &= "_T" & tiff.SensorTemp & "C"
                outfile &= "_E" & tiff.ExposureSeconds & "s"
                If tiff.BinningStr <> "1x1" Then
                    outfile &= "_" & tiff.BinningStr
                End If
            Case "flat", "flat field"
                outfile = "Master_Flat"
                ' Flat names put the parts in this order: filter, camera or size, telescope, then
                ' binning. Empty filter and telescope values are skipped.
                If tiff.Filter <> "" Then
                    outfile &= "_" & tiff.Filter
                End If
                If camera <> "" Then
                    outfile &= "_" & camera
                Else
                    outfile &= "_" & tiff.Width.ToString & "x" & tiff.Height.ToString
                End If
                If telescope <> "" Then
                    outfile &= "_" & telescope
                End If
                If tiff.BinningStr <> "1x1" Then
                    outfile &= "_" & tiff.BinningStr
                End If
        End Select
        ' GetExtension includes the dot, so the master keeps the source's format suffix.
        outfile &= System.IO.Path.GetExtension(tiff.FileName)
        Return outfolder & "\" & outfile
    End Function

    Private Sub tsmClearAndAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmClearAndAdd.Click
        ' The drop handler must have stored a DragDropInfo in the menu's Tag before showing it;
        ' Target is cast to ListView here.
        Dim di As DragDropInfo = ContextMenuStripDrop.Tag
        CType(di.Target, ListView).Items.Clear()
        ' The list is cleared first, so the dropped files replace its contents instead of being
        ' appended.
        ListView_AddFiles(di.Files, di.Target)
    End Sub

    Private Sub tsmAddList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAddList.Click
        Dim di As DragDropInfo = ContextMenuStripDrop.Tag
        Dim lv As ListView = di.Target
        ' Appends the dropped files without clearing the existing entries.
        ListView_AddFiles(di.Files, di.Target)
    End Sub

    Private Sub tsmMakeShading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmMakeShading.Click
        Dim di As DragDropInfo = ContextMenuStripDrop.Tag
        ' Only the first dropped file is used as the shading source, even if more were dropped.
        OpenMakeShadingFile(di.Files(0))
    End Sub

    ''' <summary>
    ''' Each calibration checkbox enables or disables its own list, and the handlers below follow
    ''' the same pattern.
    ''' </summary>
    Private Sub chkDark_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDark.CheckedChanged
        lvDark.Enabled = chkDark.Checked
    End Sub


    Private Sub chkBias_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBias.CheckedChanged
        lvBias.Enabled = chkBias.Checked
    End Sub

    Private Sub chkFlat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFlat.CheckedChanged
        lvFlat.Enabled = chkFlat.Checked
    End Sub

    Private Sub chkShading_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShading.CheckedChanged
        lvShading.Enabled = chkShading.Checked
    End Sub

    Private Sub ガウスぼかし適用ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ガウスぼかし適用ToolStripMenuItem.Click
        ' A cancelled or non-numeric entry gives Val 0 and exits. Fractions are rounded by CInt,
        ' e.g. "2.6" becomes radius 3.
        Dim strRadius As String = InputBox("ガウスぼかし半径", , "1")
        Dim Radius As Integer
        If Val(strRadius) < 1 Then Exit Sub
        Radius = CInt(Val(strRadius))

        LogLn("----------------------------------------------------", Color.LightCyan)
        LogLn("フラット画像にガウスぼかしをかけます")
        LogLn("----------------------------------------------------")
        ' Reads the path from the second column of the first selected flat, so a selection is
        ' required.
        Dim inpath As String = lvFlat.SelectedItems.Item(0).SubItems(1).Text
        Log("ファイルロード中...", Color.LightGreen)
        Dim tmp As New cTiff(inpath, True, False)
        LogLn("OK.")

        Dim mono As Boolean = False
        ' When auto-debayer is on and the frame has one sample per pixel, the CFA data is expanded
        ' first so the blur works on full planes. Here mono records that this conversion happened,
        ' not that the image is monochrome.
        If chkAutoDebayer.Checked And tmp.SamplesPerPixel = 1 Then
            Log("ベイヤー展開中...")
            If radMonochrome.Checked Then
                tmp = tmp.CloneFromCFAtoMono(False)
            Else
                tmp = tmp.CloneFromCFA(False)
            End If
            LogLn("OK.")
            mono = True
        End If
        Log("ガウスぼかし処理中...")
        ' Afterwards only tmp is saved and nothing is taken back from g, so the filter is relied
        ' on to write into the image it was given.
        Dim g As New GaussBlurClass(tmp)
        g.GaussFilter(Radius, False)
        LogLn("OK.")
        If mono Then
            Log("ベイヤー配列に戻しています...")
            ' Re-mosaics the data so the saved flat keeps the original single-sample CFA layout.
            tmp = tmp.CloneToCFA(True)
            LogLn("OK.")
        End If

        'file save
        Dim outpath As String = inpath
        ' Tries name_gauss.ext first. If that exists and overwrite is off, it tries name_gauss(1),
        ' name_gauss(2) and so on, stopping at the first free name. With flat_gauss.tif and
        ' flat_gauss(1).tif already present, the result is flat_gauss(2).tif. After 255 taken
        ' candidates the loop ends with name_gauss(255) as the path.
        Dim i As Integer = 1
        Do
            outpath = System.IO.Path.GetDirectoryName(inpath) & "\" & _
                System.IO.Path.GetFileNameWithoutExtension(inpath) & "_gauss" & _
                System.IO.Path.GetExtension(inpath)
            If System.IO.File.Exists(outpath) And chkOverWrite.Checked = False Then
                outpath = System.IO.Path.GetDirectoryName(inpath) & "\" & _
                    System.IO.Path.GetFileNameWithoutExtension(inpath) & "_gauss(" & _
                    i.ToString & ")" & _
                    System.IO.Path.GetExtension(inpath)
                If System.IO.File.Exists(outpath) = False Then Exit Do
            Else
                Exit Do
            End If
            i += 1
            If i > 255 Then Exit Do
        Loop

        Log("書き出し(" & outpath & ")...")
        tmp.Save(outpath)
        ' The flat list is replaced by the new file, so later calibration uses the processed flat.
        lvFlat.Items.Clear()
        ListView_AddFiles(New String() {outpath}, lvFlat)
        LogLn("OK.")
        LogLn("----------------------------------------------------", Color.LightCyan)
        LogLn("")
    End Sub

    ''' <summary>
    ''' Same flow as the Gaussian handler: the same radius parsing, debayer round trip and naming
    ''' loop, using a median filter and the "_median" suffix.
    ''' </summary>
    Private Sub メディアンフィルター適用ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles メディアンフィルター適用ToolStripMenuItem.Click
        Dim strRadius As String = InputBox("メディアンフィルター半径", , "1")
        Dim Radius As Integer
        If Val(strRadius) < 1 Then Exit Sub
        Radius = CInt(Val(strRadius))

        LogLn("----------------------------------------------------", Color.LightCyan)
        LogLn("フラット画像にメディアンフィルターを適用します")
        LogLn("----------------------------------------------------")
        Dim inpath As String = lvFlat.SelectedItems.Item(0).SubItems(1).Text
        Log("ファイルロード中...", Color.LightGreen)
        Dim tmp As New cTiff(inpath, True, False)
        LogLn("OK.")

        Dim mono As Boolean = False
        If chkAutoDebayer.Checked And tmp.SamplesPerPixel = 1 Then
            Log("ベイヤー展開中...")
            If radMonochrome.Checked Then
                tmp = tmp.CloneFromCFAtoMono(False)
            Else
                tmp = tmp.CloneFromCFA(False)
            End If
            LogLn("OK.")
            mono = True
        End If
        Log("メディアンフィルター処理中...")
        ' As with the blur, tmp is saved afterwards, so the median result must be written into the
        ' image passed in.
        Dim o As New MedianFilterClass(tmp)
        o.MedianFilter(Radius)
        LogLn("OK.")
        If mono Then
            Log("ベイヤー配列に戻しています...")
            tmp = tmp.CloneToCFA(True)
            LogLn("OK.")
        End If

        'file save
        Dim outpath As String = inpath
        ' Free-name search as above: name_median.ext, then name_median(1) and upward, up to 255.
        Dim i As Integer = 1
        Do
            outpath = System.IO.Path.GetDirectoryName(inpath) & "\" & _
                System.IO.Path.GetFileNameWithoutExtension(inpath) & "_median" & _
                System.IO.Path.GetExtension(inpath)
            If System.IO.File.Exists(outpath) And chkOverWrite.Checked = False Then
                outpath = System.IO.Path.GetDirectoryName(inpath) & "\" & _
                    System.IO.Path.GetFileNameWithoutExtension(inpath) & "_median(" & _
                    i.ToString & ")" & _
                    System.IO.Path.GetExtension(inpath)
                If System.IO.File.Exists(outpath) = False Then Exit Do
            Else
                Exit Do
            End If
            i += 1
            If i > 255 Then Exit Do
        Loop

        Log("書き出し(" & outpath & ")...")
        tmp.Save(outpath)
        lvFlat.Items.Clear()
        ListView_AddFiles(New String() {outpath}, lvFlat)
        LogLn("OK.")
        LogLn("----------------------------------------------------", Color.LightCyan)
        LogLn("")
    End Sub

    Public Sub SaveAllPresets()
    End Sub

    ''' <summary>
    ''' Loads a preset into the controls. Each file list is cleared before refilling, so the preset
    ''' replaces the list rather than merging with it.
    ''' </summary>
    Public Sub AffectFromPreset(ByVal p As BatchCalibrationPresetClass)
        With p
            Me.chkBias.Checked = .BiasEnabled
            lvBias.Items.Clear()
            ListView_AddFiles(.BiasFiles, lvBias)
            Me.chkDark.Checked = .DarkEnabled
            lvDark.Items.Clear()
            ListView_AddFiles(.DarkFiles, lvDark)
            Me.chkFlat.Checked = .FlatEnabled
            lvFlat.Items.Clear()
            ListView_AddFiles(.FlatFiles, lvFlat)
            Me.chkShading.Checked = .ShadingEnabled
            lvShading.Items.Clear()
            ListView_AddFiles(.ShadingFiles, lvShading)
            lvLight.Items.Clear()
            ListView_AddFiles(.LightFiles, lvLight)
            txtOutputFolder.Text = .OutputFolder
            chkAutoGradient.Checked = .AutoGradient
            chkAutoDebayer.Checked = .AutoDebayer
            cboBayerPattern.SelectedIndex = .BayerPatternIndex
            ' 0 selects colour and 1 monochrome. Any other value sets both radios false, leaving
            ' neither checked.
            radColor.Checked = (.BayerColorOrMonochrome = 0)
            radMonochrome.Checked = (.BayerColorOrMonochrome = 1)
            chkShadingByDivide.Checked = .ShadingByDivide
            chkTriming.Checked = .Triming
            ' NumericUpDown.Value rejects values outside the control's Minimum and Maximum, so
            ' stored margins and pixel settings must fit those ranges.
            nudLeftMergin.Value = CDec(.MerginLeft)
            nudRightMergin.Value = CDec(.MerginRight)
            nudTopMergin.Value = CDec(.MerginTop)
            nudBottomMergin.Value = CDec(.MerginBottom)
            chkCalc.Checked = .Calc
            txtCalcNumber.Text = .CalcNumber
            cboCalc.SelectedIndex = .CalcMethodIndex
            chkCoolPixel.Checked = .CoolPixel
            nudCoolPixelIteration.Value = CDec(.CoolPixelIteration)
            nudCoolThreshold.Value = CDec(.CoolPixelThreshold)
            chkHotPixel.Checked = .HotPixel
            nudHotPixelIteration.Value = CDec(.HotPixelIteration)
            nudHotThreshold.Value = CDec(.HotPixelThreshold)
            ' Output format codes: 0 means the same as input, 1 FITS, 2 TIFF. They are written by
            ' CreatePresetClass below.
            radFormatSame.Checked = (.OutputFormat = 0)
            radFormatFits.Checked = (.OutputFormat = 1)
            radFormatTiff.Checked = (.OutputFormat = 2)
            chkOverWrite.Checked = .ArrowOverwrite
            txtFlatPowerStr.Text = .FlatPowerStr
            chkReduceHorizontalStripe.Checked = .ReduceHorizontalStripeNoise
        End With
    End Sub

    ''' <summary>
    ''' Inverse of AffectFromPreset: captures the current control state into a new preset object
    ''' without touching PresetList.
    ''' </summary>
    Public Function CreatePresetClass() As BatchCalibrationPresetClass
        Dim p As New BatchCalibrationPresetClass
        With p
            ' Converting the Boolean to text and back with CBool yields the same value.
            .BiasEnabled = CBool(Me.chkBias.Checked.ToString)
            ' lvi is late-bound, and SubItems(1) is the path column, the same column the filter
            ' handlers read.
            Dim lvi As Object
            For Each lvi In Me.lvBias.Items
                .AddBiasFileName(lvi.SubItems(1).Text)
            Next
            .DarkEnabled = CBool(Me.chkDark.Checked.ToString)
            For Each lvi In Me.lvDark.Items
                .AddDarkFileName(lvi.SubItems(1).Text)
            Next
            .FlatEnabled = CBool(Me.chkFlat.Checked.ToString)
            For Each lvi In Me.lvFlat.Items
                .AddFlatFileName(lvi.SubItems(1).Text)
            Next
            .ShadingEnabled = CBool(Me.chkShading.Checked.ToString)
            For Each lvi In Me.lvShading.Items
                .AddShadingFileName(lvi.SubItems(1).Text)
            Next
            ' Light frames are always marked enabled, since there is no checkbox for them.
            .LightEnabled = True
            For Each lvi In Me.lvLight.Items
                .AddLightFileName(lvi.SubItems(1).Text)
            Next
            .OutputFolder = txtOutputFolder.Text
            .AutoGradient = chkAutoGradient.Checked
            .AutoDebayer = chkAutoDebayer.Checked
            .BayerPatternIndex = cboBayerPattern.SelectedIndex
            ' When colour is not checked, 1 is stored, even if monochrome is also unchecked.
            .BayerColorOrMonochrome = IIf(radColor.Checked, 0, 1)
            .ShadingByDivide = chkShadingByDivide.Checked
            .Triming = chkTriming.Checked
            .MerginLeft = CInt(nudLeftMergin.Value)
            .MerginRight = CInt(nudRightMergin.Value)
            .MerginTop = CInt(nudTopMergin.Value)
            .MerginBottom = CInt(nudBottomMergin.Value)
            .Calc = chkCalc.Checked
            .CalcNumber = txtCalcNumber.Text
            .CalcMethodIndex = cboCalc.SelectedIndex
            .CoolPixel = chkCoolPixel.Checked
            .CoolPixelIteration = CInt(nudCoolPixelIteration.Value)
            .CoolPixelThreshold = CInt(nudCoolThreshold.Value)
            .HotPixel = chkHotPixel.Checked
            .HotPixelIteration = CInt(nudHotPixelIteration.Value)
            .HotPixelThreshold = CInt(nudHotThreshold.Value)
            ' Same gives 0 and FITS gives 1; anything else, including no selection, gives 2.
            .OutputFormat = IIf(radFormatSame.Checked, 0,
                            IIf(radFormatFits.Checked, 1, 2))
            .ArrowOverwrite = chkOverWrite.Checked
            .FlatPowerStr = txtFlatPowerStr.Text
            .ReduceHorizontalStripeNoise = chkReduceHorizontalStripe.Checked
        End With
        Return p
    End Function

    ''' <summary>
    ''' Records the selected preset name in settings, deletes every XML under the preset folder
    ''' including subfolders, then writes the list as preset001.xml, preset002.xml and so on by
    ''' position. Deleting first ensures a shorter list leaves no files from removed presets.
    ''' </summary>
    Private Sub SaveAllPreset()
        If Me.cboPreset.SelectedItem IsNot Nothing Then
            My.Settings.BatchCalibrationPresetName = CType(Me.cboPreset.SelectedItem, String)
        End If
        'すべてのプリセットを削除
        For Each s As String In System.IO.Directory.GetFiles(BatchCalibrationPresetClass.PresetDataFolder, "*.xml", System.IO.SearchOption.AllDirectories)
            System.IO.File.Delete(s)
        Next
        'プリセット数分ループ
        Dim i As Integer
        For i = 0 To Me.PresetList.Count - 1
            ' Format "D3" pads to three digits, so index 0 is written as preset001.xml. A 1000th
            ' preset would be written as preset1000.xml.
            PresetList.Item(i).SaveToFile(BatchCalibrationPresetClass.PresetDataFolder & "\" & "preset" & (i + 1).ToString("D3") & ".xml")
        Next
    End Sub

    Private Sub SavePreset(ByVal index As Integer)
        ' Uses the same position-based name as SaveAllPreset, so one preset can be rewritten in
        ' place.
        PresetList.Item(index).SaveToFile(BatchCalibrationPresetClass.PresetDataFolder & "\" & "preset" & (index + 1).ToString("D3") & ".xml")
    End Sub


    Private Sub cboPreset_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPreset.SelectedIndexChanged
        ' The index is recorded even when it is -1 (no selection); the preset is only applied for
        ' a valid index.
        Me.SelectedPresetIndex = Me.cboPreset.SelectedIndex
        If Me.cboPreset.SelectedIndex < 0 Then Exit Sub
        Me.AffectFromPreset(PresetList.Item(Me.cboPreset.SelectedIndex))
    End Sub

    ''' <summary>
    ''' Finds the preset by name rather than index and returns the first match. It returns Nothing
    ''' when nothing is selected or no name matches.
    ''' </summary>
    ReadOnly Property SelectedPreset() As BatchCalibrationPresetClass
        Get
            If Me.cboPreset.SelectedItem Is Nothing Then Return Nothing
            Dim i As Integer
            For i = 0 To Me.PresetList.Count - 1
                If PresetList.Item(i).PresetName = cboPreset.SelectedItem Then
                    Return PresetList.Item(i)
                End If
            Next
            Return Nothing
        End Get
    End Property

    Private Sub 現在の内容でプリセット更新ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 現在の内容でプリセット更新ToolStripMenuItem.Click
        ' Every preset whose name equals the selected item is replaced by a fresh capture that
        ' keeps that name. The combo text does not change, so only a redraw follows.
        Dim p As BatchCalibrationPresetClass = CreatePresetClass()
        Dim i As Integer
        For i = 0 To PresetList.Count - 1
            If PresetList.Item(i).PresetName = cboPreset.SelectedItem Then
                p.PresetName = PresetList(i).PresetName
                Me.PresetList.Item(i) = p
            End If
        Next
        Me.cboPreset.Refresh()
    End Sub

    ''' <summary>
    ''' Rename is refused for an empty or cancelled entry and for any existing name, including the
    ''' current one. The combo item and PresetList entry at the same index are both updated to keep
    ''' them aligned.
    ''' </summary>
    Private Sub 名前変更ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 名前変更ToolStripMenuItem.Click
        Dim s As String = ""
        If Me.cboPreset.SelectedItem IsNot Nothing Then
            s = InputBox("新しいプリセット名", "プリセット名の変更", cboPreset.SelectedItem.ToString)
            If s = "" Then Exit Sub
            For Each o As Object In cboPreset.Items
                If s = o Then MsgBox(s & "はすでに存在しています", MsgBoxStyle.Critical) : Exit Sub
            Next
            cboPreset.Items.Item(cboPreset.SelectedIndex) = s
            PresetList.Item(cboPreset.SelectedIndex).PresetName = s
            cboPreset.Refresh()
        End If
    End Sub

    Private Sub 新しいプリセットに保存ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 新しいプリセットに保存ToolStripMenuItem.Click
        Dim np As BatchCalibrationPresetClass
        Dim current As Object = cboPreset.SelectedItem
        Dim f As String = ""
        If current IsNot Nothing Then
            ' The suggested name is the current one plus "_New", e.g. "A" becomes "A_New".
            f = current.ToString & "_New"
        End If
        f = InputBox("新しいプリセット名", "プリセットに追加", f)
        If f = "" Then Exit Sub
        For Each o As Object In cboPreset.Items
            If f = o.ToString Then MsgBox(f & "はすでに存在しています", MsgBoxStyle.Critical) : Exit Sub
        Next
        np = CreatePresetClass()
        np.PresetName = f
        ' The new preset is appended to both collections. Selecting the last item then raises
        ' SelectedIndexChanged, which applies the just-captured preset back to the controls.
        cboPreset.Items.Add(f)
        PresetList.Add(np)
        cboPreset.SelectedIndex = cboPreset.Items.Count - 1
    End Sub

    Private Sub プリセット削除ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles プリセット削除ToolStripMenuItem.Click
        ' After deleting, the previous item is selected, or the new first one when index 0 was
        ' removed. For example, deleting index 2 of 4 selects index 1.
        Dim newindex As Integer = cboPreset.SelectedIndex - 1
        If newindex < 0 Then newindex = 0
        ' PresetList is removed first because the next line still needs cboPreset.SelectedIndex to
        ' be the old index, which removing the combo item would change.
        PresetList.RemoveAt(cboPreset.SelectedIndex)
        cboPreset.Items.RemoveAt(cboPreset.SelectedIndex)
        If cboPreset.Items.Count > 0 Then cboPreset.SelectedIndex = newindex
        cboPreset.Refresh()
    End Sub

    Private Sub btnPreset_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPreset.Click
        ' Opens the preset menu offset 16 pixels right and down from the button's top-left corner.
        Me.ContextMenuStripPreset.Show(btnPreset, New Point(16, 16))
    End Sub

    Private Sub ContextMenuStripPreset_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripPreset.Opening
        現在の内容でプリセット更新ToolStripMenuItem.Enabled = (cboPreset.SelectedItem IsNot Nothing)
        プリセット削除ToolStripMenuItem.Enabled = (cboPreset.SelectedItem IsNot Nothing)
        名前変更ToolStripMenuItem.Enabled = (cboPreset.SelectedItem IsNot Nothing)
    End Sub

    Private Sub nudShadingPower_ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

    ''' <summary>
    ''' Polls the watch folder. The static flag guards against re-entry, the timer is stopped during
    ''' work, and the Finally block always restarts it, even after an error.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        If chkWatchFolder.Checked = False Then Exit Sub
        If txtWatchFolder.Text = "" Then Exit Sub
        If System.IO.Directory.Exists(txtWatchFolder.Text) = False Then Exit Sub
        Static Executing As Boolean = False
        If Executing Then Exit Sub
        Executing = True
        Timer1.Enabled = False
        Try
            ' Only top-level files are scanned. A file counts as processed when a file of the same
            ' name exists in the output folder.
            Dim a() As String = System.IO.Directory.GetFiles(txtWatchFolder.Text)
            Dim b() As String = {}
            If System.IO.Directory.Exists(txtOutputFolder.Text) Then
                b = System.IO.Directory.GetFiles(txtOutputFolder.Text)
            End If
            Dim s As String
            For Each s In a
                ' Trimming trailing backslashes avoids a doubled separator, so "out\" and "out"
                ' both give "out\name".
                If System.IO.File.Exists(txtOutputFolder.Text.TrimEnd("\".ToCharArray) _
                                  & "\" & System.IO.Path.GetFileName(s)) = False Then
                    ' Each new file goes through lvLight alone: calibration files are refreshed,
                    ' the execute handler runs, and the list is cleared for the next file.
                    ListView_AddFiles(New String() {s}, lvLight)
                    RefreshCalibrationFiles()
                    btnExecute_Click(Nothing, Nothing)
                    lvLight.Items.Clear()
                End If
            Next
        Catch ex As Exception
            ' On failure the remaining files in this tick are skipped. They are retried on later
            ' ticks because they still have no output file.
            lvLight.Items.Clear()
            LogLn(ex.Message, Color.Red)
        Finally
            Executing = False
            Timer1.Enabled = True
        End Try
    End Sub

    Private Sub btnFlatPowerSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnFlatPowerSetting.Click
        Dim f As New frmFlatPowerSetting
        f.TextBox1.Text = txtFlatPowerStr.Text
        ' The edited text is copied back only when the dialog closes with OK.
        If f.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtFlatPowerStr.Text = f.TextBox1.Text
        End If
    End Sub
End Class

''' <summary>
''' An ApplicationException that carries only a message.
''' </summary>
Public Class AbortException
    Inherits ApplicationException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class


''' <summary>
''' Pairs a drop target with the dropped paths for the drop menu's handlers.
''' </summary>
Public Class DragDropInfo
    Public Files() As String
    Public Target As Object = Nothing
    Public Sub New(ByVal TargetObject As Object, ByVal Filepaths As String())
        ' Clone gives this object its own array, so later changes to the caller's array do not
        ' alter Files.
        Files = CType(Filepaths.Clone, String())
        Target = TargetObject
    End Sub
End Class

''' <summary>
''' Holds one preset. toXML replaces it with a fixed sample preset, writes it to tmpfn and returns
''' 0.
''' </summary>
Public Class BatchCalibrationPresetMan
    Public preset As New BatchCalibrationPresetClass
    Dim tmpfn As String = "C:\Users\melmevik\Documents\FAPTEMP.xml"


    Public Function toXML()
        preset = New BatchCalibrationPresetClass
        preset.PresetName = "TestPreset1"
        preset.BiasEnabled = CBool("True")
        preset.BiasFiles = New String() {"A:カリフォルニア", "B:自宅 N1499"}
        preset.SaveToFile(tmpfn)
        Return 0
    End Function
End Class

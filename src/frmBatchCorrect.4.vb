' Code-behind for a batch calibration form, covering control enabling, settings persistence, the
' context menus of the light, bias, dark, flat and shading file lists, and the building of
' averaged and master frames. LoadAllSettings fills the controls and lists from My.Settings, and
' SaveAllSettings writes them back when the form is closed through btnClose. The menu handlers
' pick their target ListView from the menu's Tag or the item's Name, then act on the selected
' rows. Each of them ends by calling RefreshCalibrationFiles or ListView_AddFiles, so the list
' contents and the calibration state stay in step.
Option Strict Off
Option Explicit On
Imports System.IO

Partial Public Class frmBatchCorrect
    Inherits Form

#Region "RadioButon列挙"
    ''' <summary>
    ''' The members take the default values 0, 1 and 2 in this order, and those integers are what
    ''' goes into My.Settings.ShadingOutputFormat. Reordering or inserting members would change
    ''' which radio button a saved setting restores.
    ''' </summary>
    Enum enumOutputFormat
        SameAsTargetFrame
        ToFITS
        ToTIFF
    End Enum

#End Region

    '-----------------------------------------------
    '全てのコントロールのEnableをTrueにする
    '-----------------------------------------------
    Sub EnableAllControls()
        ' Controls are matched by name prefix, so a control is re-enabled only if its name starts
        ' with btn, txt, sli, chk or rad; controls with other prefixes keep their current state.
        For Each ctrl As Control In getControls(Me)
            If ctrl.Name.StartsWith("btn") Then ctrl.Enabled = True
            If ctrl.Name.StartsWith("txt") Then ctrl.Enabled = True
            If ctrl.Name.StartsWith("sli") Then ctrl.Enabled = True
            If ctrl.Name.StartsWith("chk") Then ctrl.Enabled = True
            If ctrl.Name.StartsWith("rad") Then ctrl.Enabled = True
        Next
        ' These run after the loop, so each calibration list follows its checkbox instead of being
        ' left enabled, for example lvDark stays disabled while chkDark is unchecked.
        lvBias.Enabled = chkBias.Checked
        lvDark.Enabled = chkDark.Checked
        lvFlat.Enabled = chkFlat.Checked
        lvShading.Enabled = chkShading.Checked
    End Sub

#Region "フォームの各種設定をMy.Settingsに保存する"
    '-----------------------------------------------
    ' フォームの各種設定をMy.Settingsに保存する
    '-----------------------------------------------
    Private Sub SaveAllSettings()
        ' Bounds are stored only in the Normal state, so closing while maximized or minimized
        ' keeps the last normal size and position.
        If Me.WindowState = FormWindowState.Normal Then
            'フォームの位置とサイズを記憶する
            My.Settings.frmBatchCorrectSize = Me.Size
            My.Settings.frmBatchCorrectPos = Me.Location
        End If
        'シェーディング画像作成ページ
        My.Settings.UseShading = chkShading.Checked
        My.Settings.ShadingAutoGradient = chkAutoGradient.Checked
        My.Settings.ShadingAutoDebayer = chkAutoDebayer.Checked
        My.Settings.UseBias = chkBias.Checked
        My.Settings.UseDark = chkDark.Checked
        My.Settings.UseFlat = chkFlat.Checked
        My.Settings.UseShading = chkShading.Checked
        My.Settings.ShadingByDivide = chkShadingByDivide.Checked
        My.Settings.ShadingLastTargetFilename = LastTargetFilename
        My.Settings.ShadingOutputFolder = txtOutputFolder.Text
        ' The three radio buttons are independent checks, so the last checked one wins; if none is
        ' checked, the previously saved format is kept.
        If radFormatSame.Checked = True Then My.Settings.ShadingOutputFormat = enumOutputFormat.SameAsTargetFrame
        If radFormatFits.Checked = True Then My.Settings.ShadingOutputFormat = enumOutputFormat.ToFITS
        If radFormatTiff.Checked = True Then My.Settings.ShadingOutputFormat = enumOutputFormat.ToTIFF
        My.Settings.BatchWatchFolderPath = txtWatchFolder.Text
        ' GetSerializeFileList must produce tab-separated paths, because LoadAllSettings splits
        ' these same strings on vbTab.
        My.Settings.CalibrationBiasFiles = GetSerializeFileList(lvBias)
        My.Settings.CalibrationDarkFiles = GetSerializeFileList(lvDark)
        My.Settings.CalibrationFlatFiles = GetSerializeFileList(lvFlat)
        My.Settings.CalibrationShadingFiles = GetSerializeFileList(lvShading)
        My.Settings.BatchCalibrationOverwrite = chkOverWrite.Checked
        My.Settings.BayerPattern = cboBayerPattern.SelectedIndex
        My.Settings.BatchCalibrationCalc = chkCalc.Checked
        My.Settings.BatchCalibrationCalcNumber = txtCalcNumber.Text
        My.Settings.BatchCalibrationCalcKind = cboCalc.SelectedIndex
        My.Settings.BatchCalibrationCoolPixel = chkCoolPixel.Checked
        My.Settings.BatchCalibrationCoolPixelIteration = nudCoolPixelIteration.Value
        ' The thresholds are stored as text and read back with Val, whereas the iteration counts
        ' are stored as values directly.
        My.Settings.BatchCalibrationCoolPixelThreshold = nudCoolThreshold.Value.ToString
        My.Settings.BatchCalibrationHotPixel = chkHotPixel.Checked
        My.Settings.BatchCalibrationHotPixelIteration = nudHotPixelIteration.Value
        My.Settings.BatchCalibrationHotPixelThreshold = nudHotThreshold.Value.ToString
        My.Settings.BatchCalibrationReduceHorizontalStripe = chkReduceHorizontalStripe.Checked
        My.Settings.BatchShadingPower = nudShadingPower.Value
        My.Settings.FlatPowerStr = txtFlatPowerStr.Text
        ' Until this call the assignments above live only in memory; Save writes them to the user
        ' settings store.
        My.Settings.Save()
    End Sub
#End Region

#Region "My.Settingsから各種設定を呼び出す"
    '--------------------------------------------------
    ' My.Settingsから各種設定を呼び出す
    '--------------------------------------------------
    Private Sub LoadAllSettings()
        ' With Resume Next, any failing assignment, such as a saved index outside a combo's range
        ' or a value outside a NumericUpDown's limits, is skipped and the remaining settings still
        ' load.
        On Error Resume Next
        '最後に保存した座標とサイズを復元する
        If My.Settings.frmBatchCorrectSize.Width <> 0 Then
            ' A saved width of 0 is treated as no stored bounds, and the designer size and
            ' position are then left as they are.
            Me.Size = My.Settings.frmBatchCorrectSize
            Me.Location = My.Settings.frmBatchCorrectPos
        End If
        'シェーディング画像作成ページ
        chkShading.Checked = My.Settings.UseShading
        chkAutoGradient.Checked = My.Settings.ShadingAutoGradient
        chkAutoDebayer.Checked = My.Settings.ShadingAutoDebayer
        chkBias.Checked = My.Settings.UseBias
        chkDark.Checked = My.Settings.UseDark
        chkFlat.Checked = My.Settings.UseFlat
        chkShading.Checked = My.Settings.UseShading
        chkShadingByDivide.Checked = My.Settings.ShadingByDivide
        chkOverWrite.Checked = My.Settings.BatchCalibrationOverwrite
        ' SelectedIndex values are restored as saved integers, so changing the order of combo
        ' items changes what they restore to.
        cboBayerPattern.SelectedIndex = My.Settings.BayerPattern
        chkCoolPixel.Checked = My.Settings.BatchCalibrationCoolPixel
        nudCoolPixelIteration.Value = My.Settings.BatchCalibrationCoolPixelIteration
        ' Val turns the stored text back into a number; text that is not numeric yields 0.
        nudCoolThreshold.Value = Val(My.Settings.BatchCalibrationCoolPixelThreshold)
        chkHotPixel.Checked = My.Settings.BatchCalibrationHotPixel
        nudHotPixelIteration.Value = My.Settings.BatchCalibrationHotPixelIteration
        nudHotThreshold.Value = Val(My.Settings.BatchCalibrationHotPixelThreshold)
        chkReduceHorizontalStripe.Checked = My.Settings.BatchCalibrationReduceHorizontalStripe
        chkCalc.Checked = My.Settings.BatchCalibrationCalc
        txtCalcNumber.Text = My.Settings.BatchCalibrationCalcNumber
        cboCalc.SelectedIndex = My.Settings.BatchCalibrationCalcKind
        LastTargetFilename = My.Settings.ShadingLastTargetFilename
        txtOutputFolder.Text = My.Settings.ShadingOutputFolder
        ' A value that matches none of the cases leaves all three radio buttons as the designer
        ' set them.
        Select Case My.Settings.ShadingOutputFormat
            Case enumOutputFormat.SameAsTargetFrame
                radFormatSame.Checked = True
            Case enumOutputFormat.ToFITS
                radFormatFits.Checked = True
            Case enumOutputFormat.ToTIFF
                radFormatTiff.Checked = True
        End Select
        nudShadingPower.Value = My.Settings.BatchShadingPower
        txtWatchFolder.Text = My.Settings.BatchWatchFolderPath
        Dim Files() As String
        ' Splitting an empty setting gives a one-element array holding "", which the Files(0)
        ' check below filters out so that no blank row is added.
        Files = My.Settings.CalibrationBiasFiles.Split(vbTab.ToCharArray)
        If Files.Length > 0 AndAlso Files(0) <> "" Then ListView_AddFiles(Files, lvBias)
        Files = My.Settings.CalibrationDarkFiles.Split(vbTab.ToCharArray)
        If Files.Length > 0 AndAlso Files(0) <> "" Then ListView_AddFiles(Files, lvDark)
        Files = My.Settings.CalibrationFlatFiles.Split(vbTab.ToCharArray)
        If Files.Length > 0 AndAlso Files(0) <> "" Then ListView_AddFiles(Files, lvFlat)
        Files = My.Settings.CalibrationShadingFiles.Split(vbTab.ToCharArray)
        If Files.Length > 0 AndAlso Files(0) <> "" Then ListView_AddFiles(Files, lvShading)
        ' Runs once after all four lists are filled, so the calibration state reflects the
        ' restored files.
        RefreshCalibrationFiles()
        ' First-run default: one "name,100" line per filter, with the first line having an empty
        ' name before the comma.
        If My.Settings.FlatPowerStr = "" Then
            My.Settings.FlatPowerStr = ",100" & vbCrLf _
                                        & "Luminance,100" & vbCrLf _
                                        & "Red,100" & vbCrLf _
                                        & "Green,100" & vbCrLf _
                                        & "Blue,100" & vbCrLf _
                                        & "Ha,100" & vbCrLf _
                                        & "SII,100" & vbCrLf _
                                        & "OIII,100"
        End If
        txtFlatPowerStr.Text = My.Settings.FlatPowerStr
    End Sub
#End Region

    Private Sub AbortButton_Click(sender As Object, e As EventArgs) Handles AbortButton.Click
        ' The flag is only raised here, and DoEvents lets pending window messages be processed
        ' right away.
        AbortRequest = True
        Application.DoEvents()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Settings are saved before Close, so closing the form any other way skips this save.
        SaveAllSettings()
        Me.Close()
    End Sub

#Region "ライトフレームなどリスト操作"
    Private Sub ContextMenuStrip_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) _
    Handles ContextMenuStripLight.Opening,
    ContextMenuStripBias.Opening,
    ContextMenuStripDark.Opening,
    ContextMenuStripFlat.Opening,
    ContextMenuStripShading.Opening
        ' lvLight is the fallback; the Tag checks run in sequence, so if a Tag contains several
        ' keywords the last match wins.
        Dim lv As ListView = lvLight
        Dim cms As ContextMenuStrip = CType(sender, ContextMenuStrip)
        If cms.Tag.ToString.Contains("Bias") Then lv = lvBias
        If cms.Tag.ToString.Contains("Dark") Then lv = lvDark
        If cms.Tag.ToString.Contains("Flat") Then lv = lvFlat
        If cms.Tag.ToString.Contains("Shading") Then lv = lvShading

        With lv
            ' Items are matched by their displayed text, so renaming a menu item drops its
            ' enabling rule; items with text not listed keep their current Enabled state.
            For i = 0 To cms.Items.Count - 1
                Select Case cms.Items(i).Text
                    Case "すべて選択", "クリアー"
                        cms.Items(i).Enabled = (.Items.Count > 0)
                    Case "選択アイテムをリストから削除"
                        cms.Items(i).Enabled = (.SelectedItems.Count > 0)
                    Case "選択画像の平均画像を作成...",
                         "マスターバイアスを作成...", "マスターダークを作成...", "マスターフラットを作成...", "マスターフラットを作成(傾斜補正)..."
                        cms.Items(i).Enabled = (.SelectedItems.Count() >= 1)
                    Case "ガウスぼかし適用...", "メディアンフィルター適用..."
                        cms.Items(i).Enabled = (.SelectedItems.Count() = 1)
                End Select
            Next
        End With
    End Sub

    Private Sub tsmSelectAll_Click(sender As Object, e As EventArgs) Handles tsmSelectAllLight.Click, tsmSelectAllBias.Click, tsmSelectAllDark.Click, tsmSelectAllFlat.Click, tsmSelectAllShading.Click
        ' As in the other list handlers, the target list comes from a keyword in the menu item's
        ' Name, with lvLight used when none matches.
        Dim lv As ListView = lvLight
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If tsmi.Name.Contains("Bias") Then lv = lvBias
        If tsmi.Name.Contains("Dark") Then lv = lvDark
        If tsmi.Name.Contains("Flat") Then lv = lvFlat
        If tsmi.Name.Contains("Shading") Then lv = lvShading

        For Each lvi As ListViewItem In lv.Items
            lvi.Selected = True
        Next
        ' Selection changes are followed by RefreshCalibrationFiles.
        RefreshCalibrationFiles()
    End Sub

    Private Sub tsmClear_Click(sender As Object, e As EventArgs) Handles tsmClearLight.Click, tsmClearBias.Click, tsmClearDark.Click, tsmClearFlat.Click, tsmClearShading.Click
        Dim lv As ListView = lvLight
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If tsmi.Name.Contains("Bias") Then lv = lvBias
        If tsmi.Name.Contains("Dark") Then lv = lvDark
        If tsmi.Name.Contains("Flat") Then lv = lvFlat
        If tsmi.Name.Contains("Shading") Then lv = lvShading

        ' Clearing removes only the rows; the files on disk are untouched.
        lv.Items.Clear()
        RefreshCalibrationFiles()
    End Sub

    Private Sub tsmDelete_Click(sender As Object, e As EventArgs) Handles tsmDeleteLight.Click, tsmDeleteBias.Click, tsmDeleteDark.Click, tsmDeleteFlat.Click, tsmDeleteShading.Click
        Dim lv As ListView = lvLight
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If tsmi.Name.Contains("Bias") Then lv = lvBias
        If tsmi.Name.Contains("Dark") Then lv = lvDark
        If tsmi.Name.Contains("Flat") Then lv = lvFlat
        If tsmi.Name.Contains("Shading") Then lv = lvShading

        ' A copy of the items: Mono's collection enumerator skips the item after each removal.
        For Each lvi As ListViewItem In lv.Items.Cast(Of ListViewItem).ToArray
            If lvi.Selected = True Then
                lv.Items.Remove(lvi)
            End If
        Next

        RefreshCalibrationFiles()
    End Sub

#Region "選択画像の平均画像を作成"
    Private Sub tsmAvg_Click(sender As Object, e As EventArgs) Handles tsmAvgLight.Click, tsmAvgBias.Click, tsmAvgDark.Click, tsmAvgFlat.Click, tsmAvgShading.Click
        Dim lv As ListView = lvLight
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        If tsmi.Name.Contains("Bias") Then lv = lvBias
        If tsmi.Name.Contains("Dark") Then lv = lvDark
        If tsmi.Name.Contains("Flat") Then lv = lvFlat
        If tsmi.Name.Contains("Shading") Then lv = lvShading

        LogLn("選択画像の平均画像を作成", Color.LightBlue)
        ' tif becomes the running average and starts as a copy of the first selected file; scale
        ' counts how many images it already holds, so it starts at 1.
        Dim tif As cTiff = Nothing
        Dim scale As Double = 1
        Dim Folder As String = ""
        Dim origFilename As String = ""
        Dim ext As String = ""
        For Each lvi As ListViewItem In lv.Items
            If lvi.Selected = True Then
                Dim path As String = lvi.SubItems(1).Text
                ' Folder, base name and extension come from the first selected file, and the
                ' result is saved beside it with the same extension.
                If tif Is Nothing Then
                    Log(path & "ロード...", Color.Wheat)
                    tif = New cTiff(path, True, False)
                    LogLn("OK")
                    Folder = IO.Path.GetDirectoryName(path)
                    origFilename = IO.Path.GetFileNameWithoutExtension(path)
                    ext = IO.Path.GetExtension(path)
                Else
                    Log(path & "ロード...", Color.Wheat)
                    Dim t2 = New cTiff(path, True, False)
                    LogLn("OK")
                    ' Images whose width, height or samples per pixel differ from the first are
                    ' loaded but skipped without a message, and scale does not grow for them.
                    If t2.Width = tif.Width And t2.Height = tif.Height And t2.SamplesPerPixel = tif.SamplesPerPixel Then
                        Log("平均加算...")
                        ' Incremental mean: with n images averaged, rate = n/(n+1) and the new
                        ' image weighs 1/(n+1). For the third image, rate = 2/3, so each of the
                        ' three ends up at weight 1/3.
                        Dim rate As Single = scale / (scale + 1)
                        Dim rate_Renamed As Single = 1 - rate
                        For i = 0 To tif.ImgBuf.Length - 1
                            tif.ImgBuf(i) = tif.ImgBuf(i) * rate + t2.ImgBuf(i) * rate_Renamed
                        Next
                        LogLn("OK")
                        scale += 1
                    End If
                End If
            End If
        Next

        '元のファイル名に共通している部分を出す
        Dim avgName As String = ""
        ' Grows a prefix one character at a time while every selected name shares it, compared
        ' case-insensitively, and keeps the first file's casing. For example, M42_001 and m42_002
        ' give M42_00.
        For i As Integer = 1 To origFilename.Length
            Dim flg As Boolean = True
            For Each lvi As ListViewItem In lv.Items
                If lvi.Selected = True Then
                    Dim fn As String = System.IO.Path.GetFileNameWithoutExtension(lvi.SubItems(1).Text)
                    If fn.Length >= i Then
                        If origFilename.Substring(0, i).ToUpper <> fn.Substring(0, i).ToUpper Then
                            flg = False
                            Exit For
                        End If
                    Else
                        flg = False
                        Exit For
                    End If
                End If
            Next
            If flg = False Then
                Exit For
            Else
                avgName = origFilename.Substring(0, i)
            End If
        Next
        ' If no prefix is shared, avgName is empty and the file is named just _avg plus the
        ' extension.
        avgName &= "_avg"
        ' UniqFileName is applied every time, unlike the master-frame path, which first checks
        ' chkOverWrite.
        tif.FileName = UniqFileName(Folder & "\" & avgName & ext)
        tif.Save(tif.FileName)
        Dim Images() As String = {tif.FileName}
        ' The new average is appended to the same list its sources came from, and the sources stay
        ' listed.
        ListView_AddFiles(Images, lv)
        LogLn("選択画像の平均画像を作成して" & avgName & ext & "に保存しました。", Color.LightYellow)
        LogLn("", Color.Wheat)
    End Sub
#End Region

    Private Sub tsmMakeMasterFlatGradient_Click(sender As Object, e As EventArgs) Handles tsmMakeMasterFlatGradient.Click
        ' Reuses the master routine with AutoGradient set, so the item must keep Flat in its Name
        ' to reach the flat branch.
        tsmMakeMaster_Click(sender, e, True)
    End Sub

#Region "選択画像からマスター画像を作成"
    ''' <summary>
    ''' The list, log text and ImageType are chosen from Bias, Dark or Flat in the item's Name; any
    ''' other name exits before the dialog is shown. Bias and dark disable the telescope field.
    ''' </summary>
    Private Sub tsmMakeMaster_Click(sender As Object, e As EventArgs, Optional AutoGradient As Boolean = False) _
    Handles tsmMakeMasterBias.Click, tsmMakeMasterDark.Click, tsmMakeMasterFlat.Click
        Dim lv As ListView = lvLight
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim camera As String = ""
        Dim telescope As String = ""

        Dim dlg As New dlgCameraAndTelescope
        Dim bBias As Boolean = False
        Dim bDark As Boolean = False
        Dim ImageType As String = ""
        If tsmi.Name.Contains("Bias") Then
            dlg.TelescopeEnabled = False
            LogLn("選択画像からマスターバイアス画像を作成", Color.LightBlue)
            lv = lvBias
            ImageType = "Bias Frame"
        ElseIf tsmi.Name.Contains("Dark") Then
            dlg.TelescopeEnabled = False
            LogLn("選択画像からマスターダーク画像を作成", Color.LightBlue)
            lv = lvDark
            bBias = chkBias.Checked
            ImageType = "Dark Frame"
        ElseIf tsmi.Name.Contains("Flat") Then
            LogLn("選択画像からマスターフラット画像を作成", Color.LightBlue)
            lv = lvFlat
            bBias = chkBias.Checked
            ImageType = "Flat Field"

        Else
            Exit Sub
        End If

        ' Cancel logs and ends processing.
        If dlg.ShowDialog = DialogResult.OK Then
            camera = dlg.CameraModel
            telescope = dlg.Telescope
        Else
            LogLn("キャンセルしました。", Color.Red)
            Exit Sub
        End If

        ' Biasの場合 -------------------------------------------
        ' 縦に同じBiasフレーム、横にEXPがたのBiasフレームの
        ' 2Dリストを作成する
        ' なお、BiasフレームはExposureValueがみな同じであるので、
        '  EXPが違うBiasフレームはExposureSecondsが異なっている
        ' senser等の温度はマスターバイアスフレームに適用しない
        '
        '　Darkの場合
        '  縦に同じDarkフレーム、横にExposureSecnds値がたのDarkフレーム
        '  の2Dリストを作成する。
        '  この方法だと、同じExposureValueでExposureSecondsが異なるものを
        '  複数のマスターダークフレームが作成されてしまう
        '
        ' Flatの場合 ------------------------------------
        '  縦に同じFlatフレーム、横にFlatExposureTime値がたのFlatフレーム
        '  の2Dリストを作成する。
        '------------------------------------------------
        Dim TiffPair As New List(Of List(Of cTiff))
        ' TiffList keeps every selected frame in list order for the progress bar and the final
        ' removal, while TiffPair holds the same frames grouped.
        Dim TiffList As New List(Of cTiff)
        For Each lvi As ListViewItem In lv.Items
            If lvi.Selected = True Then
                Dim path As String = lvi.SubItems(1).Text
                Dim t As New cTiff(path, False, True)
                TiffList.Add(t)
                Dim FoundList As List(Of cTiff) = Nothing
                For Each tList In TiffPair
                    If tList.Count > 0 Then
                        ' A frame joins the first group whose first member returns an equal value
                        ' from the default property called with False; otherwise it starts a new
                        ' group, so groups keep their first-seen order.
                        If tList(0)(False) = t(False) Then
                            FoundList = tList
                            Exit For
                        End If
                    End If
                Next
                If FoundList Is Nothing Then
                    FoundList = New List(Of cTiff)
                    TiffPair.Add(FoundList)
                End If
                FoundList.Add(t)
            End If
        Next
        ' Frames are built here with the flags (False, True), and the pixel data is read later by
        ' Reload before use.
        RefreshCalibrationFiles()

        ' The maximum is the total number of selected frames, but the bar advances only for frames
        ' merged into the average, so skipped frames leave it short of full.
        ProgressBar1.Maximum = TiffList.Count
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True

        Dim avgImg As cTiff = Nothing
        Dim avgScale As Double = 0
        Dim avgTemp As Double = 0
        Dim avgExp As Double = 0

        For Each tList In TiffPair                          'すべてのビアスフレームについて繰り返し
            For Each tif In tList
                ' The first frame is cloned to become the accumulator. Calibration then runs on
                ' the clone, and later on each following frame before it is merged, so the average
                ' is built from already calibrated frames.
                If avgImg Is Nothing Then
                    Log(tif.FileName & "ロード...", Color.Wheat)
                    tif.Reload("", True)                    'イメージファイルを読み取る（のちにバイアス引き算時に引く元イメージ）
                    avgImg = tif.Clone(False)
                    LogLn("OK")
                    avgImg.ImageType = ImageType
                    ' Calibration works on whatever TargetTiff holds, so it must be set before
                    ' each subtraction call.
                    If bBias Or bDark Then Calibration.TargetTiff = avgImg
                    If bBias Then Calibration.BiasSubtraction(Nothing)
                    If bDark Then Calibration.DarkSubtraction(Nothing)
                    avgTemp = Val(avgImg.SensorTemp)
                    avgExp = Val(avgImg.ExposureValue)
                    avgScale += 1
                    ProgressBar1.Value += 1
                Else
                    Log(tif.FileName & "ロード...", Color.Wheat)
                    tif.Reload("", True)
                    LogLn("OK")
                    If bBias Or bDark Then Calibration.TargetTiff = tif
                    If bBias Then Calibration.BiasSubtraction(Nothing)
                    If bDark Then Calibration.DarkSubtraction(Nothing)
                    ' A frame of a different size or channel count is loaded and calibrated but
                    ' left out of the average, the temperature and exposure means, and the count.
                    If tif.Width = avgImg.Width And tif.Height = avgImg.Height And tif.SamplesPerPixel = avgImg.SamplesPerPixel Then
                        Log("平均加算...")
                        ' Same incremental mean as tsmAvg_Click, and it is also applied to
                        ' SensorTemp and ExposureValue so that they average with the pixels.
                        Dim rate As Single = avgScale / (avgScale + 1)
                        Dim rate_Renamed As Single = 1 - rate
                        avgTemp = avgTemp * rate + Val(tif.SensorTemp) * rate_Renamed
                        avgExp = avgExp * rate + Val(tif.ExposureValue) * rate_Renamed
                        For i = 0 To avgImg.ImgBuf.Length - 1
                            avgImg.ImgBuf(i) = avgImg.ImgBuf(i) * rate + tif.ImgBuf(i) * rate_Renamed
                        Next
                        LogLn("OK")
                        avgScale += 1
                        ProgressBar1.Value += 1
                    End If
                End If
            Next
            'Flatの場合はすべてaddしてからマスター化するのではなく，
            'Exposure instanceが切り替わるごとにマスター化してしまう。
            If ImageType.ToLower.StartsWith("flat") Then
                'オートグラジエント補正
                If AutoGradient Then
                    ' Adds an 8×8 grid of control points at cell centres before ApplysourceTif
                    ' runs on avgImg.
                    Log("自動カブリ補正...")
                    Dim ag As New ClassGradation(avgImg, 800)
                    For yy As Integer = 1 To 8
                        ' Integer division: with a height of 4000, each cell is 500 high and the
                        ' points sit at y = 250, 750, … 3750.
                        Dim y As Integer = (yy - 1) * avgImg.Height \ 8 + avgImg.Height \ 8 \ 2
                        For xx As Integer = 1 To 8
                            Dim x As Integer = (xx - 1) * avgImg.Width \ 8 + avgImg.Width \ 8 \ 2
                            ag.ControlPoints.Add(New Point(x, y))
                        Next
                    Next
                    ag.ApplysourceTif()
                    LogLn("OK")
                End If
                ' For flats, each group becomes its own master file, and avgImg and avgScale are
                ' reset so the next group starts a fresh average.
                avgImg.FileName = CreateBiasDarkFlatFileName(avgImg, camera, telescope) 'このファイル名をマスターフレームファイル名とする
                ' If the file exists and overwrite is off, UniqFileName gives a new name;
                ' otherwise the existing file is replaced.
                If IO.File.Exists(avgImg.FileName) And (chkOverWrite.Checked = False) Then '既にファイルがある場合別名保存にするか上書き保存するか
                    avgImg.FileName = UniqFileName(avgImg.FileName)
                End If
                Log(avgImg.FileName & "に保存...", Color.Yellow)
                avgImg.Save(avgImg.FileName)
                ' Walking the indexes backwards keeps RemoveAt from shifting rows that have not
                ' been checked yet; each row matching a file of this group is removed once.
                For i = lv.Items.Count - 1 To 0 Step -1
                    For Each tif In tList
                        If lv.Items(i).SubItems(1).Text = tif.FileName Then       'ListView からイメージファイルパス品目を削除
                            lv.Items.RemoveAt(i)
                            Exit For
                        End If
                    Next
                Next
                ListView_AddFiles({avgImg.FileName}, lv)
                LogLn("OK")
                avgImg = Nothing
                avgScale = 0
            End If
        Next

        ' Bias and dark skip the per-group reset above, so every group is merged into one avgImg
        ' and a single master is written here after all groups.
        If ImageType.ToLower.StartsWith("bias") Or ImageType.ToLower.StartsWith("dark") Then   'マスターバイアス，またはダークフレームが出来たらファイル名を整理してから，保存する。
            ' The averaged ExposureValue, rounded to a whole number, is what is written into
            ' ExposureSeconds, and the averaged temperature is rounded the same way.
            avgImg.ExposureSeconds = Format(avgExp, "0")                    'Exposure秒数 avgExpは連続するフレームのExp秒平均 
            avgImg.SensorTemp = Format(avgTemp, "0")                        '温度 
            avgImg.FileName = CreateBiasDarkFlatFileName(avgImg, camera, telescope)    '名前をつける 
            If IO.File.Exists(avgImg.FileName) And (chkOverWrite.Checked = False) Then '既にファイルがある場合別名保存にするか上書き保存するか
                avgImg.FileName = UniqFileName(avgImg.FileName)
            End If
            Log(avgImg.FileName & "に保存...")
            avgImg.Save(avgImg.FileName)

            ' For each source frame, the scan starts from the bottom and removes the last row with
            ' that path, then stops, so only one row is removed per frame.
            For Each tif In TiffList
                For i = lv.Items.Count - 1 To 0 Step -1
                    If lv.Items(i).SubItems(1).Text = tif.FileName Then       'ListView からイメージファイルパス品目を削除
                        lv.Items.RemoveAt(i)
                        Exit For
                    End If
                Next
            Next
            ListView_AddFiles({avgImg.FileName}, lv)            'マスターバイアスファイルをListViewに追加する。
            LogLn("OK")
        End If
        ' Reached for all three types; for flats, the masters were already saved inside the group
        ' loop.
        LogLn("選択画像からマスター画像を作成しました。", Color.LightYellow)
        LogLn("", Color.Wheat)
        ProgressBar1.Visible = False
    End Sub
#End Region

#End Region

End Class

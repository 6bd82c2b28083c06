' Menu and toolbar handlers on the main form that run image operations across its three picture
' panels. The first two panels usually hold source images and the third receives generated
' results. Most commands follow the same path: check that an image is loaded, show a modal dialog
' for settings, process the image, store the output in a panel, then redraw and switch the visible
' tab. A timer polls for files edited outside the program and reloads them, and the loader
' functions combine two, three or up to six files into one 16-bit RGB image in the current panel.
Imports System.IO

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Corrects guiding error using the delta points picked in the dialog. It works on a clone of
    ''' the first image, and the result replaces the third image only when CorrectGuideError returns
    ''' 0; on any other result nothing is stored and only the cursor is restored.
    ''' </summary>
    Private Sub CmdCorrectTrackError(ByVal sender As Object, ByVal e As EventArgs) Handles mbtCorrectGuideErr.Click, mnuCorrectGuideErr.Click, tsmCorrectGuideErr.Click

        If Tiff1 Is Nothing Then Exit Sub

        Dim frm As New frmCorrectTrackErr
        frm.Init(Tiff1, Tiff2)
        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        ' Start with a mask of 1 on every pixel. If the second panel holds an image of the same
        ' size, its mask is copied in instead, so the correction can be limited to marked areas.
        Dim Tif As cTiff = Tiff1.Clone(False)

        For i As Integer = 0 To Tif.MaskBuffer.Length - 1
            Tif.MaskBuffer(i) = 1
        Next i
        If PanelPicture2.IsnotEmpty Then
            If Tif.Size = Tiff2.Size Then
                Tif.MaskBuffer = DirectCast(Tiff2.MaskBuffer.Clone, Byte())
            End If
        End If

        ' IgnoreMask stays True only when every mask byte is zero. A single non-zero byte makes
        ' the corrector use the mask.
        CorrectGuideErr = New cCorrectGuideErr(Tif)
        CorrectGuideErr.IgnoreMask = True
        For i As Integer = 0 To Tif.MaskBuffer.Length - 1
            If Tif.MaskBuffer(i) <> 0 Then
                CorrectGuideErr.IgnoreMask = False
                Exit For
            End If
        Next i
        For Each delta As cDelta In frm.DeltaPoints
            CorrectGuideErr.AddDeltaData2(delta)
        Next

        CorrectGuideErr.CompareDarkOneWay = frm.ChkCompareDarkOneWay.Checked

        If CorrectGuideErr.CorrectGuideError = 0 Then
            ' The mask is cleared only after a successful correction, so the stored result carries
            ' no leftover selection.
            Tif.ClearMask()

            Tiff3 = Tif
            SetGeneratedFilename(0, 2, eJob.CorrectErr)
            PanelPicture3.RefreshImage()
            TabControl1.SelectedIndex = 2
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmdLuminanceMeasurement(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLuminanceMesurement.Click, tsmLuminanceMeasurement.Click
        Dim Frm As New frmLuminanceMeasurement
        ' Gives the dialog the current panel's image to measure; nothing is written back.
        Frm.Tiff = CurPanelPicture.Tiff
        Frm.ShowDialog()
    End Sub

    Private Sub cmdMakeQualityChart(ByVal sender As Object, ByVal e As EventArgs) Handles mnuQualityChart.Click, tsmQualtyChart.Click
        If dlgQualityChart.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' The chart is built from the current panel's image and always goes into the third slot,
        ' which then becomes the current one.
        Tiff3 = dlgQualityChart.GenerateQualityChartImage(CurPanelPicture.Tiff)
        SetGeneratedFilename(CurIndex, 2, eJob.QualityChart)
        PanelPicture3.Redraw()
        CurIndex = 2
    End Sub

    Private Sub cmdAddCaption(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddCaption.Click, tsmAddCaption.Click

        If dlgAddCaption.ShowDialog() = DialogResult.OK Then
            ' The captioned copy goes into the third slot, and the source panel's image is left as
            ' it was.
            Tiff3 = dlgAddCaption.CreateCaptionTiff(CurPanelPicture.Tiff)
            SetGeneratedFilename(CurIndex, 2, eJob.AddCaption)
            PanelPicture3.Redraw()
            CurIndex = 2
        End If
    End Sub

    ''' <summary>
    ''' Builds a 16-bit single-sample image from the saturation of each pixel of a three-sample
    ''' image. Images with any other sample count are skipped without a message.
    ''' </summary>
    Private Sub cmdCreateSatImage(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCreateSatImage.Click, tsmCreateSatImage.Click
        Dim tif As cTiff = CurPanelPicture.Tiff

        If tif.SamplesPerPixel <> 3 Then Exit Sub

        Me.Cursor = Cursors.WaitCursor

        Tiff3 = New cTiff(tif.Width, tif.Height, 16, 1, True)
        Dim vsrc As Integer = 0

        ' vsrc moves through the interleaved RGB buffer three samples at a time, while vdest moves
        ' through the one-sample output one step at a time.
        For vdest As Integer = 0 To tif.Width * tif.Height - 1
            Dim hsv As PointF3D = RGB2HSV(New PointF3D(tif.Img(vsrc), tif.Img(vsrc + 1), tif.Img(vsrc + 2)))
            ' Saturation is scaled by 655.35, so Y = 100 gives 65535 and Y = 50 gives 32767.5.
            Tiff3.Img(vdest) = hsv.Y * 65535 * 0.01
            vsrc += 3
        Next vdest

        ' Clears the cached display bitmap so the redraw rebuilds it from the new pixel data.
        Tiff3.ClearBmpBuf()
        tif = Nothing
        SetGeneratedFilename(CurIndex, 2, eJob.SaturationImage)
        PanelPicture3.Redraw()
        CurIndex = 2
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Declared WithEvents so the ProgressStart, Progress and ProgressEnd handlers below receive
    ''' the dialog's events. A new instance is assigned on each command.
    ''' </summary>
    Private WithEvents Gradient As frmGradient

    Private Sub cmdGradient(ByVal sender As Object, ByVal e As EventArgs) Handles mnuGradient.Click, tsmGradient.Click, mbtGradient.Click
        If CurPanelPicture.IsEmpty Then Exit Sub

        Gradient = New frmGradient
        Gradient.Tiff = CurPanelPicture.Tiff

        If Gradient.ShowDialog() = DialogResult.OK Then
            ' The undo state is pushed before the dialog changes the source image, so the gradient
            ' correction can be undone.
            CurPanelPicture.PushUndoRect()
            Gradient.ApplysourceTif()
            ' The gradient is applied to the panel's image in place. The bitmap cache is cleared
            ' before the refresh, so the display shows the corrected pixels.
            CurPanelPicture.Tiff.ClearBmpBuf()
            CurPanelPicture.RefreshImage()
        End If
    End Sub


    ''' <summary>
    ''' Sets up the progress panel as a 0 to 100 percent bar with a wait cursor. ProgressEnd hides
    ''' it again.
    ''' </summary>
    Private Sub GradientProgressStart(ByVal sender As Object) Handles Gradient.ProgressStart
        Me.Cursor = Cursors.WaitCursor
        ProgressPanel1.Reset()
        ProgressPanel1.Minimum = 0
        ProgressPanel1.Maximum = 100
        ProgressPanel1.Percent = True
        ProgressPanel1.Description1 = "補正中..."
        ProgressPanel1.Description2 = ""
        ProgressPanel1.Visible = True
    End Sub

    ''' <summary>
    ''' Both the bar value and the first description line come from the dialog on each progress
    ''' event.
    ''' </summary>
    Private Sub GradientProgress(ByVal sender As Object, ByVal value As Integer, ByVal description As String) Handles Gradient.Progress
        ProgressPanel1.Value = value
        ProgressPanel1.Description1 = description
    End Sub

    Private Sub GradientProgressEnd(ByVal sender As Object) Handles Gradient.ProgressEnd
        Me.Cursor = Cursors.Default
        ProgressPanel1.Visible = False
        ProgressPanel1.Description1 = ""
    End Sub

    'メインフォームにタイマーを貼り付け
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        '外部編集時のタイムスタンプ監視
        Static Start As DateTime = DateTime.Now
        Dim LastUpdate As DateTime

        ' Checks each of the three panels on every tick. A panel is reloaded only when it is not
        ' empty, is marked as being edited outside the program, and auto reload is turned on.
        For i As Integer = 0 To 2
            With PanelPictures(i)
                If Not .IsEmpty AndAlso .ExternalEditting AndAlso mnuAutoReload.Checked Then
                    Try
                        LastUpdate = File.GetLastWriteTime(.FileName)
                        ' A file write time newer than the one the panel recorded means the
                        ' outside edit was saved. ExternalEditting is cleared before the reload,
                        ' so one save causes only one reload.
                        If .LastWriteTime < LastUpdate Then
                            .ExternalEditting = False
                            Me.LoadImage(.FileName, i, False)
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End With
        Next i

        'StarNetPPの終了確認
        If WaitStarNetPP And WatchStarNetPPFileName <> "" Then
            ' Waits until the watched output file appears, then loads it once into the panel
            ' chosen earlier. The wait flag is cleared first, so later ticks skip this check.
            If File.Exists(WatchStarNetPPFileName) Then
                WaitStarNetPP = False
                With PanelPictures(StarNetPPLoadPicturePanelIndex)
                    .FileName = WatchStarNetPPFileName
                    LoadImage(WatchStarNetPPFileName, StarNetPPLoadPicturePanelIndex, False)
                End With
            End If
        End If

    End Sub

    Private Sub mnuHistory_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHistory.Click
        frmHistory.Show()
    End Sub

    ''' <summary>
    ''' Runs the star softening step. The working image in panel 1 supplies the saturation level and
    ''' star size, Tiff2 is the source, and the result is written to Tiff3.
    ''' </summary>
    Private Sub CmdStarSoft(ByVal sender As Object, ByVal e As EventArgs) Handles mbtStarSoft.Click, mnuStarSoft.Click, tsmStarSoft.Click

        Dim SaturationLevel As Single = PanelPictures(1).Tiff.MaxMaskedPixelValue
        ' Turns the largest star area into the radius of a circle with that area. For example, an
        ' area of 314.16 gives sqrt(100) = 10.
        Dim MaxStarArea As Single = Math.Sqrt(modUtil.MaximumStarArea(PanelPictures(1).Tiff) / Math.PI)

        ' A maximum masked value of 0 is treated as no stars being detected, so the user gets a
        ' message and nothing is run.
        If SaturationLevel = 0 Then
            MsgBox("作業画像に星像が検出されていません")
            Exit Sub
        End If

        Dim Frm As New frmStarSoft
        Frm.Init(PanelPictures(1).Tiff, SaturationLevel, MaxStarArea)
        If Frm.ShowDialog <> DialogResult.OK Then Exit Sub

        SetWaitCursor()
        Edge.StarSoft(Tiff2, Tiff3, Frm.sliStarSoftSize.Value, Frm.sliStarBrightLevel.Value, Frm.sliBrightStarBrightness.Value, Frm.sliSaturation.Value, MaxStarArea, SaturationLevel, 1)
        SetGeneratedFilename(0, 2, eJob.StarSoft)
        PanelPictures(2).Redraw()
        ' Re-sends the current panel's location so the other panels follow it after the new result
        ' is drawn.
        PanelPicture_PictureLocationChanged(CurPanelPicture, CurPanelPicture.PictureLocation)
        TabControl1.SelectedIndex = 2
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Builds a 3600-entry hue lookup from row 0 of a table image. It then writes to Tiff2 a copy
    ''' of the first image whose hue is replaced through the table, keeping each pixel's saturation
    ''' and value.
    ''' </summary>
    Private Sub NarrowColorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NarrowColorToolStripMenuItem.Click
        Dim HSVTable As New cTiff("G:\Users\user1\Pictures\Photo\2015-10-21 富士宮五合目 s240\work\hsvtable1.tif", False, False)
        Dim fR, fG, fB, fH, fS, fV As Double

        If PanelPicture1.IsEmpty OrElse HSVTable.IsEmpty Then Exit Sub

        Dim HTable(3599) As Double
        For i As Double = 0 To 3599
            fR = HSVTable.GetPixelFR(i, 0) : fG = HSVTable.GetPixelFG : fB = HSVTable.GetPixelFB
            clsHSV.ToHSV(fR, fG, fB, fH, fS, fV)
            ' Entry i holds the hue read at column i, so the table steps in tenths of a degree.
            HTable(i) = fH
        Next

        Tiff2 = Tiff1.Clone(False)
        For i As Integer = 0 To Tiff1.Height - 1
            For j As Integer = 0 To Tiff1.Width - 1
                fR = Tiff1.GetPixelFR(j, i) : fG = Tiff1.GetPixelFG : fB = Tiff1.GetPixelFB
                Dim fH1, fS1, fV1, fR1, fG1, fB1 As Double
                clsHSV.ToHSV(fR, fG, fB, fH1, fS1, fV1)
                ' Hue is turned into a table index by multiplying by 10 and rounding down, so a
                ' hue of 123.45 reads HTable(1234).
                clsHSV.ToRGB(HTable(Math.Floor(fH1 * 10)), fS1, fV1, fR1, fG1, fB1)
                Tiff2.SetPixel(j, i, fR1, fG1, fB1)
            Next
        Next
        PanelPicture1.Redraw()
        PanelPicture2.Redraw()
        CurIndex = 1
    End Sub

    Private Sub CreateHsvBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateHsvBarToolStripMenuItem.Click
        ' Makes a 3600 by 16 reference strip for hue tables. Column H has hue H × 0.1 degrees,
        ' full saturation and value 65280 (255 × 256), and every column is filled to its full
        ' height.
        Dim Tif As New cTiff(3600, 16, 16, 3, True)
        For H As Double = 0 To 3599
            Dim R, G, B As Double
            clsHSV.ToRGB(H * 0.1, 1, 255 * 256, R, G, B)
            For Y As Integer = 0 To 15
                Tif.SetPixel(H, Y, R, G, B)
            Next
        Next
        ' The first panel gets a clone, so the local image is not shared with it.
        Tiff1 = Tif.Clone(False)
        PanelPicture1.Redraw()
    End Sub

    Private Sub mbtBlurAll_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub tsmAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmAdmin.Click
        frmAdmin.Show()
    End Sub

    Private Sub mnuRotate90_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotate90.Click, tsmRotate90.Click
        If CurPanelPicture.IsEmpty Then Exit Sub

        ' Every non-empty panel whose size equals the current panel's before the rotation is
        ' transformed, and other panels are left as they are.
        Dim sz As Size = CurPanelPicture.Tiff.Size
        ' The size was captured before the loop because a 90 degree turn swaps width and height.
        ' If the current panel were turned first, later panels would be compared against the
        ' swapped size and skipped.
        For i As Integer = 0 To 2
            With PanelPictures(i)
                If .IsnotEmpty Then
                    If .Tiff.Width = sz.Width And _
                       .Tiff.Height = sz.Height Then

                        .Tiff.Rotate90()

                        ' ZoomFit is needed because the width and height of the image have
                        ' changed.
                        .ZoomFit()
                        .Redraw()
                    End If
                End If
            End With
        Next i
        ' Runs the tab change handler again so the display state of the current tab matches the
        ' rotated images.
        TabControl1_SelectedIndexChanged(Me, e)
    End Sub

    Private Sub mnuRotate270_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotate270.Click, tsmRotate270.Click
        If CurPanelPicture.IsEmpty Then Exit Sub
        ' Uses a size captured before the loop for the same reason as the 90 degree turn.
        Dim sz As Size = CurPanelPicture.Tiff.Size

        For i As Integer = 0 To 2
            With PanelPictures(i)
                If .IsnotEmpty Then
                    If .Tiff.Width = sz.Width And _
                       .Tiff.Height = sz.Height Then

                        .Tiff.Rotate270()

                        .ZoomFit()
                        .Redraw()
                    End If
                End If
            End With
        Next i
        TabControl1_SelectedIndexChanged(Me, e)
    End Sub

    Private Sub mnuRotate180_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRotate180.Click, tsmRotate180.Click
        ' A 180 degree turn keeps the size, so comparing each panel with the current panel's live
        ' size stays correct after the current panel has turned. No ZoomFit is needed.
        If CurPanelPicture.IsEmpty Then Exit Sub

        For i As Integer = 0 To 2
            With PanelPictures(i)
                If .IsnotEmpty Then
                    If .Tiff.Width = CurPanelPicture.Tiff.Width And _
                       .Tiff.Height = CurPanelPicture.Tiff.Height Then

                        .Tiff.Rotate180()

                        .Redraw()
                    End If
                End If
            End With
        Next i
    End Sub

    ''' <summary>
    ''' A left-right mirror of every loaded panel that matches the current image size. The size does
    ''' not change, so only a redraw follows.
    ''' </summary>
    Private Sub mnuReverseEW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReverseEW.Click, tsmReverseEW.Click
        If CurPanelPicture.IsEmpty Then Exit Sub

        For i As Integer = 0 To 2
            With PanelPictures(i)
                If .IsnotEmpty Then
                    If .Tiff.Width = CurPanelPicture.Tiff.Width And _
                       .Tiff.Height = CurPanelPicture.Tiff.Height Then

                        .Tiff.ReverseEW()

                        .Redraw()
                    End If
                End If
            End With
        Next i
    End Sub

    ''' <summary>
    ''' An up-down mirror of matching panels, with the same size rule as the left-right mirror.
    ''' </summary>
    Private Sub mnuReverseNS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReverseNS.Click, tsmReverseNS.Click
        If CurPanelPicture.IsEmpty Then Exit Sub

        For i As Integer = 0 To 2
            With PanelPictures(i)
                If .IsnotEmpty Then
                    If .Tiff.Width = CurPanelPicture.Tiff.Width And _
                       .Tiff.Height = CurPanelPicture.Tiff.Height Then

                        .Tiff.ReverseNS()

                        .Redraw()
                    End If
                End If
            End With
        Next i
    End Sub

    Private Sub mbtStarSharp_Load(sender As Object, e As EventArgs) Handles mbtStarSharp.Load

    End Sub

    ''' <summary>
    ''' Takes a serial number from the dialog, checks it, and tells the user the result. Only a
    ''' Valid result saves the number; the other results only show a message.
    ''' </summary>
    Private Sub tsmInputSereal_Click(sender As Object, e As EventArgs) Handles tsmInputSereal.Click
        Dim frm As New frmAuthorize
        frm.SerealNumber = SerealClass.Sereal

        If frm.ShowDialog() <> DialogResult.OK Then Exit Sub

        SerealClass.Sereal = frm.SerealNumber
        Select Case SerealClass.Authorized
            Case eLicense.Denied
                MsgBox("このシリアル番号は現在お使いになれません。")

            Case eLicense.Invalid
                MsgBox("このシリアル番号は認証できませんでした。")

            Case eLicense.OverExpireDate
                ' The expiry date format string holds the sentence text around the year, month and
                ' day fields.
                MsgBox("このシリアル番号の有効期限は" & SerealClass.ExpireDate.ToString("yyyy年M月d日です。") & vbCrLf & "使用期限を過ぎています。")

            Case eLicense.Valid
                MsgBox("正常にシリアル番号が認証されました。" & vbCrLf & "有効期限は" & SerealClass.ExpireDate.ToString("yyyy年M月d日です。"))
                SerealClass.SaveSerealNumber()

        End Select
    End Sub

    Private Sub CreateChartTiffToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CreateTestTiffToolStripMenuItem.Click
        ' Fills a 2048 by 2048 16-bit RGB test pattern. Red ramps every 100 rows and green every
        ' 100 columns. Blue adds two half-range ramps with a 1000-pixel period, so X = 500 and Y =
        ' 250 give about 16383.5 + 8191.75 = 24575.25.
        Dim Tif As New cTiff(2048, 2048, 16, 3, True)
        For Y As Integer = 0 To 2048 - 1
            For X As Integer = 0 To 2048 - 1
                Tif.Img(X, Y, 0) = 65535 * (Y Mod 100) / 100
                Tif.Img(X, Y, 1) = 65535 * (X Mod 100) / 100
                Tif.Img(X, Y, 2) = 32767 * (X Mod 1000) / 1000 + 32767 * (Y Mod 1000) / 1000
            Next
        Next
        CurPanelPicture.Tiff = Tif
    End Sub

    ''' <summary>
    ''' Opens the manual PDF stored in the executable's folder through a new process. A missing file
    ''' shows a message instead of starting the process.
    ''' </summary>
    Private Sub マニュアルPDFを開くMToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles マニュアルPDFを開くMToolStripMenuItem.Click
        Dim procStartInfo As New ProcessStartInfo
        Dim proc As New Process
        Dim PDFdata As New ArrayList

        ' 一時フォルダに保存するマニュアルPDFファイルの完全パス(ファイル拡張子を含む。)
        Dim pname As String = _
            IO.Path.GetDirectoryName(Application.ExecutablePath) & "\FlatAideProManual.pdf"

        ' マニュアルPDFファイルの存在チェック
        If IO.File.Exists(pname) = False Then
            MessageBox.Show("マニュアルPDFファイルが見つかりませんでした。", _
                "エラー", MessageBoxButtons.OK)
            Exit Sub
        End If

        ' PDF文書表示環境の起動
        Try
            ' 表示するPDF文書ファイル名設定
            procStartInfo.FileName() = pname
            ' ウインドウを作らない設定
            procStartInfo.CreateNoWindow() = False
            ' ウインドウのスタイル設定
            procStartInfo.WindowStyle() = ProcessWindowStyle.Normal
            ' プロセス起動オプション設定
            proc.StartInfo = procStartInfo
            ' プロセスの起動
            proc.Start()
        Catch ex As InvalidOperationException
            MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Combines two narrowband files into one RGB image in the current panel. It returns -1 after
    ''' any failed check with a message, and 0 after the combined image has been placed.
    ''' </summary>
    Public Function DualFileLoadImage(ByVal Filename1 As String, ByVal filename2 As String) As Integer

        Dim Frm As New frm2FileModeSelect
        Frm.Init(Filename1, filename2)

        If Frm.Tiff1 Is Nothing Then
            MsgBox(Filename1 & "が読み込めませんでした。", MsgBoxStyle.Exclamation)
            Return -1
        End If

        If Frm.Tiff2 Is Nothing Then
            MsgBox(filename2 & "が読み込めませんでした。", MsgBoxStyle.Exclamation)
            Return -1
        End If

        ' Sizes are compared through the text of each rectangle, so both images must agree in
        ' every rectangle field.
        If Frm.Tiff1.Rectangle.ToString <> Frm.Tiff2.Rectangle.ToString Then
            MsgBox("同じ画像サイズではありません", MsgBoxStyle.Exclamation)
            Return -1
        End If

        ' Without a Valid license, images over 8,500,000 pixels (850 × 10000) are refused.
        If Frm.Tiff1.Size.Width * Frm.Tiff2.Size.Height > 850 * 10000 AndAlso SerealClass.Authorized <> eLicense.Valid Then
            MsgBox("ソフトをフリーで使用される場合は800万画素未満の画像のみ扱うことができます。", MsgBoxStyle.Exclamation)
            Return -1
        End If

        Dim Filter1 As String = Path.GetFileNameWithoutExtension(Filename1)
        Dim Filter2 As String = Path.GetFileNameWithoutExtension(filename2)

        ' Presets the filter boxes from the file names only when each name holds just one of the
        ' two tags. For example, M42_Ha with M42_OIII selects Ha then OIII, while a name holding
        ' both tags leaves the boxes unchanged.
        If Filter1.Contains("Ha") And Filter2.Contains("OIII") And (Filter1.Contains("OIII") = False) And (Filter2.Contains("Ha") = False) Then
            Frm.cboFilter1.Text = "Ha"
            Frm.cboFIlter2.Text = "OIII"
        End If

        If Filter2.Contains("Ha") And Filter1.Contains("OIII") And (Filter2.Contains("OIII") = False) And (Filter1.Contains("Ha") = False) Then
            Frm.cboFilter1.Text = "OIII"
            Frm.cboFIlter2.Text = "Ha"
        End If


        If Frm.ShowDialog() <> DialogResult.OK Then Exit Function


        Dim Compose As New db(Nothing)
        With Compose

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            .Tiff3 = New cTiff(Frm.Tiff1.Width, Frm.Tiff1.Height, 16, 3, False)
            ' The two sources are read again from their file names, and the output buffer is
            ' created empty at the first image's size.
            .Tiff = {New cTiff(Frm.Tiff1.FileName, False, False), New cTiff(Frm.Tiff2.FileName, False, False)}

            ' The dialog's 2 × 3 × 3 blend weights (source, output channel, third index) are
            ' copied into the composer before the parallel pass reads them.
            ReDim .Blend(1, 2, 2)
            For ch As Integer = 0 To 1
                For rgb As Integer = 0 To 2
                    For m As Integer = 0 To 2
                        .Blend(ch, rgb, m) = Frm.Blend(ch, rgb, m)
                    Next
                Next
            Next

            ' Parallel1 is called once for each index from 0 to ImageLength - 1 of the first
            ' source, and the calls may run at the same time.
            Parallel.For(0, .Tiff(0).ImageLength, AddressOf .Parallel1)

            ' Levels are normalized once after every index has been processed.
            .Tiff3.NormalizeLevel()

            With PanelPictures(CurIndex)
                .LevelEnabled = True
                .Tiff = Compose.Tiff3
                ' Undo is cleared because earlier undo steps belong to the image that was
                ' replaced.
                .ClearUndo()
                .FileName = Frm.FinalFileName
                .ZoomFit()
            End With

            ChangeStatus()
            Me.Cursor = Cursors.Default


        End With


        Return 0

    End Function

    ''' <summary>
    ''' Puts three files into the red, green and blue channels of a new 16-bit image, file n into
    ''' channel n. The dialog object is never shown and only carries the file names and the tone
    ''' type.
    ''' </summary>
    Public Function MultiChannelLoadImage(ByVal RFileName As String, ByVal GFileName As String, ByVal BFileName As String) As Integer
        Dim Frm As New DlgMultiChannelLoad
        Frm.FileName1 = RFileName
        Frm.FileName2 = GFileName
        Frm.FileName3 = BFileName

        Dim Tif(2) As cTiff

        For i As Integer = 0 To 2
            Tif(i) = New cTiff(Frm.FileName(i), False, False)

            If Tif(i).IsEmpty Then
                MsgBox(Frm.FileName(i) & "が読み込めませんでした。", MsgBoxStyle.Exclamation)
                Return -1
            End If
        Next

        If Tif(0).Rectangle.ToString <> Tif(1).Rectangle.ToString OrElse Tif(0).Rectangle.ToString <> Tif(2).Rectangle.ToString Then
            MsgBox("同じ画像サイズではありません", MsgBoxStyle.Exclamation)
            Return -1
        End If

        If Tif(0).Size.Width * Tif(0).Size.Height > 850 * 10000 AndAlso SerealClass.Authorized <> eLicense.Valid Then
            MsgBox("ソフトをフリーで使用される場合は800万画素未満の画像のみ扱うことができます。", MsgBoxStyle.Exclamation)
            Return -1
        End If


        Me.Cursor = Cursors.WaitCursor

        Dim tif3 As New cTiff(Tif(0).Width, Tif(0).Height, 16, 3, False)
        Frm.RGBType = "RGB"
        Dim ToneStr As String = ""
        For ch As Integer = 0 To 2
            Dim t As cTiff = Tif(ch)
            ' A one-sample source is read from sample 0. For example, pixel 10 of a mono file
            ' fills output index 10 × 3 + 1 = 31 for green, while an RGB file supplies its own
            ' green at index 31.
            Dim ch2 As Integer = ch : If t.SamplesPerPixel = 1 Then ch2 = 0
            ' Each output channel takes its start level, ratio and min/max levels from its source
            ' file, so the display levels match each input.
            tif3.InitialBaseLevelStart(ch) = t.InitialBaseLevelStart(ch2)
            tif3.InitialBaseLevelRatio(ch) = t.InitialBaseLevelRatio(ch2)
            tif3.LevelMin(ch) = t.LevelMin(ch2)
            tif3.LevelMax(ch) = t.LevelMax(ch2)
            For i As Integer = 0 To t.Width * t.Height - 1
                tif3.ImgBuf(i * 3 + ch) = t.ImgBuf(i * t.SamplesPerPixel + ch2)
            Next
            ToneStr &= t.RGBType(True)
        Next

        tif3.RefreshBmpBuf()

        ' The tone letters of the three files are joined in channel order. SAO and SHO map to SHO,
        ' AOO and HOO map to HOO, and any other non-RGB string keeps the RGB value set earlier.
        If ToneStr <> "RGB" Then
            If ToneStr = "SAO" OrElse ToneStr = "SHO" Then Frm.RGBType = "SHO"
            If ToneStr = "AOO" OrElse ToneStr = "HOO" Then Frm.RGBType = "HOO"
        Else
            Frm.RGBType = "RGB"
        End If


        With PanelPictures(CurIndex)
            .LevelEnabled = True
            .Tiff = tif3
            .ClearUndo()
            .FileName = Frm.FileName
            .ZoomFit()
        End With

        ChangeStatus()
        Me.Cursor = Cursors.Default


        Return 0

    End Function

    ''' <summary>
    ''' Loads up to six files from the dialog and builds each output channel as a weighted sum of
    ''' the files. Blank name slots are skipped, and every loaded file must match the first file's
    ''' size and the license pixel limit.
    ''' </summary>
    Public Function MultiChannelLoadImage(ByVal dlg As DlgMultiChannelLoad) As Integer
        Dim TifList As New List(Of cTiff)

        For i As Integer = 0 To 5

            If dlg.FileName(i) <> "" Then

                Me.Cursor = Cursors.WaitCursor
                Dim Tif As New cTiff(dlg.FileName(i), False, False)
                Me.Cursor = Cursors.Default

                If Tif.IsEmpty Then
                    MsgBox(dlg.FileName(i) & "が読み込めませんでした。", MsgBoxStyle.Exclamation)
                    Return -1
                End If

                ' Only the first file loaded is used as the size reference, and each later file is
                ' checked against it.
                If TifList.Count > 0 Then
                    If TifList(0).Rectangle.ToString <> Tif.Rectangle.ToString Then
                        MsgBox("同じ画像サイズではありません", MsgBoxStyle.Exclamation)
                        Return -1
                    End If
                End If

                If Tif.Size.Width * Tif.Size.Height > 850 * 10000 AndAlso SerealClass.Authorized <> eLicense.Valid Then
                    MsgBox("ソフトをフリーで使用される場合は800万画素未満の画像のみ扱うことができます。", MsgBoxStyle.Exclamation)
                    Return -1
                End If

                TifList.Add(Tif)
            End If
        Next

        ' With no file named at all, the function returns -1 without a message.
        If TifList.Count = 0 Then Return -1

        Me.Cursor = Cursors.WaitCursor

        Dim tif3 As New cTiff(TifList(0).Width, TifList(0).Height, 16, 3, False)
        dlg.RGBType = "RGB"
        Dim ToneStr As String = ""

        For ch As Integer = 0 To 2
            ' Weights are indexed by position in TifList, not by the dialog slot, so skipped blank
            ' slots move later files down.
            Dim bl() As Double = dlg.NormalizedBlend(ch)
            Dim PriorityToneStr As String = ""

            For i As Integer = 0 To TifList.Count - 1

                If bl(i) <> 0 Then
                    Dim t As cTiff = TifList(i)
                    Dim ch2 As Integer = ch : If t.SamplesPerPixel = 1 Then ch2 = 0

                    ' The priority file for a channel sets that channel's start level, ratio and
                    ' min/max levels.
                    If dlg.PriorityBlendFileNum(ch) = i Then
                        tif3.InitialBaseLevelStart(ch) = t.InitialBaseLevelStart(ch2)
                        tif3.InitialBaseLevelRatio(ch) = t.InitialBaseLevelRatio(ch2)
                        tif3.LevelMin(ch) = t.LevelMin(ch2)
                        tif3.LevelMax(ch) = t.LevelMax(ch2)
                    End If

                    For p As Integer = 0 To t.Width * t.Height - 1
                        ' Each pixel's sample is multiplied by the file's weight and added into
                        ' the channel.
                        tif3.ImgBuf(p * 3 + ch) += t.ImgBuf(p * t.SamplesPerPixel + ch2) * bl(i)
                    Next

                    Dim ns As String = t.RGBType(True)

                    ' The priority file's tone letters go first in upper case and the other files
                    ' follow in lower case. For example, a priority H with a secondary R gives Hr.
                    If dlg.PriorityBlendFileNum(ch) = i Then
                        ns = ns.ToUpper
                        PriorityToneStr = ns & PriorityToneStr
                    Else
                        ns = ns.ToLower
                        PriorityToneStr &= ns
                    End If
                End If
            Next

            ToneStr &= PriorityToneStr

        Next

        tif3.RefreshBmpBuf()

        If ToneStr <> "" Then
            ' After joining the three channels, H becomes A in both cases, so Hr turns into Ar
            ' before it is stored as the dialog's tone type.
            ToneStr = ToneStr.Replace("H", "A")
            ToneStr = ToneStr.Replace("h", "a")
            dlg.RGBType = ToneStr
        End If

        With PanelPictures(CurIndex)
            .LevelEnabled = True
            .Tiff = tif3
            .ClearUndo()
            .FileName = dlg.FileName
            .ZoomFit()
        End With

        ChangeStatus()
        Me.Cursor = Cursors.Default

        Return 0
    End Function

    Private Sub tsmMultiChannelLoad_Click(sender As Object, e As EventArgs) Handles tsmMultiChannelLoad.Click
        Dim Frm As New DlgMultiChannelLoad

        ' Loading runs only when the dialog is confirmed with OK, and the return code is not
        ' checked.
        If Frm.ShowDialog = DialogResult.OK Then MultiChannelLoadImage(Frm)
    End Sub

End Class

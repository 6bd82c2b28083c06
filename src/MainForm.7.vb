' Menu and toolbar handlers of the main window for image commands. Most of them read the image in
' the current panel (`CurPanelPicture.Tiff`). Each then transforms it in place or builds a new
' `cTiff` and places it in one of the tab panels. The common pattern is to clone the source into
' `Tiff3`, let a dialog apply its settings, name the result with `SetGeneratedFilename`, redraw
' panel 3 and set `CurIndex` to tab 2. Other handlers assemble a tile mosaic, debayer, apply tone
' curves or reset settings. Shared state includes `CurIndex`, `PanelPictures`, `Tiff3` and the
' shared flag `cTiff.FitsNeverAutoBaseLevel`, which the tile loader overrides temporarily and then
' restores.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Xml.Serialization
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices.Marshal
Imports System.Windows.Forms.MenuStrip
Imports System.Collections.Concurrent

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Begin/End RefreshImage and ApplyImage events set the wait cursor and status label; the
    ''' tone curve command points it at the current panel's image just before applying.
    ''' </summary>
    Public WithEvents CurrentTiff As cTiff

    ''' <summary>
    ''' A new instance is created for each tone curve command; its Progress events are forwarded to
    ''' the shared progress handlers below.
    ''' </summary>
    Dim WithEvents ToneCurveForm As frmToneCurve

    Private Sub tsmカラー画像をモノクロ化して読み込み_Click(sender As Object, e As EventArgs)

        ' Clearing the name keeps the dialog from preselecting the file chosen last time; the
        ' folder of the current panel's file becomes the start folder when it can be resolved.
        OpenFileDialog1.FileName = ""
        If PanelPicture1.FileName <> "" Then
            Try
                OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(PanelPicture1.FileName)
            Catch ex As Exception
            End Try
        End If
        OpenFileDialog1.Filter =
          "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg|" &
          "TIFF画像ファイル(*.tif)|*.tif;*.tiff|" &
          "FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits|" &
          "すべてのファイル(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = False
        If (OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim openfiles As String() = OpenFileDialog1.FileNames
            ' Only the first selected file is used; the final argument is passed as True to
            ' LoadImage together with the selected tab as the destination.
            Call LoadImage(openfiles(0), TabControl1.SelectedIndex, True)
        End If

    End Sub

    Private Sub tsmColorStretch_Click(sender As Object, e As EventArgs)
        Dim NewtralSig As Double = 60
        Dim NewtralHue As Double = 130
        ' The five knots span one full turn centred on the neutral hue. With NewtralHue 130, InHue
        ' is {-50, 70, 130, 190, 310}.
        Dim InHue() As Double = New Double() {NewtralHue - 180, NewtralHue - 360 / 6, NewtralHue, NewtralHue + 360 / 6, NewtralHue + 180}
        ' The outer and centre knots map to themselves, while the ±60° knots move outward by
        ' NewtralSig. With 130 and 60, OutHue is {-50, 10, 130, 250, 310}, so a hue 60° from
        ' neutral ends up 120° away.
        Dim OutHue() As Double = New Double() {NewtralHue - 180, NewtralHue - 360 / 6 - NewtralSig, NewtralHue, NewtralHue + 360 / 6 + NewtralSig, NewtralHue + 180}
        Dim HueStretchSpline As SplineClass = New SplineClass(InHue.Length - 1, InHue, OutHue)
        Dim d As Double = 0
        Do
            d += 10
        Loop Until d > 350

        ' The panel's image is modified in place, not copied. Empty images and anything other than
        ' 3 samples per pixel are left untouched.
        Dim tmpTiff As cTiff = CurPanelPicture.Tiff
        If tmpTiff.IsEmpty Then Exit Sub
        If tmpTiff.SamplesPerPixel <> 3 Then Exit Sub

        For y As Integer = 0 To tmpTiff.Height - 1
            For x As Integer = 0 To tmpTiff.Width - 1
                ' Each pixel goes RGB to HSV, only the hue (X) is remapped, and saturation and
                ' value pass through unchanged before converting back.
                Dim HSV As PointF3D = RGB2HSV(New PointF3D(tmpTiff.Img(x, y, eRGB.Red), tmpTiff.Img(x, y, eRGB.Green), tmpTiff.Img(x, y, eRGB.Blue)))
                Dim outRGB = HSV2RGB(New PointF3D(HueStretch(HSV.X, HueStretchSpline, NewtralHue), HSV.Y, HSV.Z))
                tmpTiff.Img(x, y, eRGB.Red) = outRGB.X
                tmpTiff.Img(x, y, eRGB.Green) = outRGB.Y
                tmpTiff.Img(x, y, eRGB.Blue) = outRGB.Z
            Next
        Next
        CurPanelPicture.Redraw()

    End Sub

    ''' <summary>
    ''' Maps one hue through the spline whose knot range runs from newtral-180 to newtral+180. The
    ''' wrap constants treat hue as degrees in 0..360.
    ''' </summary>
    Private Function HueStretch(inHue As Double, ByRef hueStretchSpline As SplineClass, newtral As Double) As Double

        'newtralの色相より180°大きいものは360°を引いておく
        Dim Hue As Double = inHue
        ' With newtral 130, a hue of 340 exceeds 310 and becomes -20, which puts it inside the
        ' knot range so the spline does not extrapolate.
        If Hue > newtral + 180 Then Hue -= 360

        Dim OutHue As Double
        OutHue = CDbl(hueStretchSpline.Value(Hue))

        '色相Outが-を表示する場合があるので直す。
        If OutHue < 0 Then
            ' An input of -20 can map below zero; adding 360 returns it to the 0..360 range.
            OutHue += 360
        End If

        '色相Outが360を越える場合があるので直す。
        If OutHue > 360 Then
            OutHue -= 360
        End If

        Return OutHue

    End Function

    ''' <summary>
    ''' The check marks are only updated when BaseLevelOnOff returns True. Both the menu item and
    ''' the toolbar item are set from BaseLevelStretched so they stay in step.
    ''' </summary>
    Private Sub BaseLevelStretch_Click(sender As Object, e As EventArgs) Handles mnuBaseLevelStretch.Click, tsmBaseLevelStretch.Click
        If CurPanelPicture.Tiff.BaseLevelOnOff Then
            ' The previous cursor is saved and restored rather than reset to Default.
            Dim c1 As Cursor = Cursor
            Cursor = Cursors.WaitCursor
            CurPanelPicture.Refresh()
            mnuBaseLevelStretch.Checked = CurPanelPicture.Tiff.BaseLevelStretched
            tsmBaseLevelStretch.Checked = CurPanelPicture.Tiff.BaseLevelStretched

            Cursor = c1
        End If

    End Sub

    ''' <summary>
    ''' Returns the red channel of Len pixels on row y, centred on x, one truncated integer per
    ''' line. With x=10 and Len=5 it reads columns 8..12; with Len=4 it reads 8..11. Returns an
    ''' empty string when the panel has no image.
    ''' </summary>
    Public Function ImgDataToText(x As Integer, y As Integer, Len As Integer) As String
        Dim sb As String = ""
        If CurPanelPicture.Tiff Is Nothing Then
        Else
            With CurPanelPicture.Tiff
                For ix As Integer = x - Len \ 2 To (x - Len \ 2) + Len - 1
                    sb &= CInt(.Img(ix, y, eRGB.Red)) & vbCrLf
                Next
            End With
        End If
        Return sb
    End Function

    Private Sub ColorMapping_Click(sender As Object, e As EventArgs) Handles tsmColorMapping.Click, mnuColorMapping.Click

        ' Only three-sample (colour) images are handled.
        If CurPanelPicture.Tiff.SamplesPerPixel = 3 Then
            Cursor = Cursors.WaitCursor
            Dim d As frmColorMapping = New frmColorMapping
            d.Init(CurPanelPicture.Tiff)
            If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                ' The source stays unchanged. The mapping reads from the current image and writes
                ' into the clone held in Tiff3.
                Tiff3 = CurPanelPicture.Tiff.Clone
                d.ApplyCustomColorMapping(Tiff3, CurPanelPicture.Tiff)
                ' Clearing the bitmap buffer makes the next redraw rebuild it from the remapped
                ' pixel data.
                Tiff3.ClearBmpBuf()
                SetGeneratedFilename(CurIndex, 2, eJob.ColorMapping)
                PanelPicture3.Redraw()
                ' Tab index 2 is the tab shown by PanelPicture3.
                CurIndex = 2
            End If
            Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' The choice is both persisted in settings and copied to the shared cTiff flag, which governs
    ''' the base-level handling of later FITS loads.
    ''' </summary>
    Private Sub tsmFitsNeverAutoBaseLevel_CheckedChanged(sender As Object, e As EventArgs) Handles tsmFitsNeverAutoBaseLevel.CheckedChanged
        My.Settings.FitsNeverAutoBaseLevel = tsmFitsNeverAutoBaseLevel.Checked
        cTiff.FitsNeverAutoBaseLevel = tsmFitsNeverAutoBaseLevel.Checked
    End Sub

    Private Sub tsmFitsNeverAutoBaseLevel_Click(sender As Object, e As EventArgs) Handles tsmFitsNeverAutoBaseLevel.Click

    End Sub

    Public Sub MakeRestoreSaturationImage()

        ' Builds the result from Tiff1 and Tiff2, using the thresholds, divisor and mask-only
        ' option stored in settings.
        RestoreStaturation = New cRestoreSaturation(Tiff1, Tiff2)
        Cursor = Cursors.WaitCursor
        RestoreStaturation.MakeRSC(My.Settings.RSP_ThresholdLow, My.Settings.RSP_ThresholdHigh, My.Settings.RSP_DIV, My.Settings.RSP_OnlyMaskArea)

        ' The destination tab comes from settings. When it equals the current tab, the method
        ' returns before placing the result.
        Dim tabIndex As Integer = My.Settings.RSP_Output

        Dim pp As PanelPicture = PanelPictures(tabIndex)
        If CurIndex = tabIndex Then
            Exit Sub
        End If
        ' An empty destination is first named as a copy of the current tab. An occupied one is
        ' only redrawn with the new image.
        If pp.IsEmpty Then
            pp.Tiff = RestoreStaturation.Tiff
            SetGeneratedFilename(CurIndex, tabIndex, eJob.Copy)

            TabControl1.SelectedIndex = tabIndex
        Else
            pp.Tiff = RestoreStaturation.Tiff
            pp.Redraw()
            TabControl1.SelectedIndex = tabIndex
        End If
        PanelPictures(tabIndex).RefreshImage()
        ' The final name is derived from tab 0 with the saturation-restored job tag, after the
        ' earlier naming step.
        SetGeneratedFilename(0, tabIndex, eJob.SaturationRestored)
        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Grows rect by one pixel on the left and top and by one on the right and bottom, clamped to
    ''' baserect. For rect (10,20,5,5) in base (0,0,100,100) the result is (9,19,7,7). A full-size
    ''' rect (0,0,100,100) stays (0,0,100,100) because -1 clamps to 0 and 100 clamps to 99.
    ''' </summary>
    Private Function OBRectangle(rect As Rectangle, baserect As Rectangle) As Rectangle
        Dim x1 As Integer = rect.X - 1
        Dim x2 As Integer = rect.X + rect.Width
        Dim y1 As Integer = rect.Y - 1
        Dim y2 As Integer = rect.Y + rect.Height

        If x1 < 0 Then x1 = 0
        If x2 >= baserect.X + baserect.Width Then x2 = baserect.X + baserect.Width - 1
        If y1 < 0 Then y1 = 0
        If y2 >= baserect.Y + baserect.Height Then y2 = baserect.Y + baserect.Height - 1

        Return New Rectangle(x1, y1, x2 - x1 + 1, y2 - y1 + 1)
    End Function

    Private Sub tsmSectionChart_CheckedChanged(sender As Object, e As EventArgs) Handles tsmSectionChart.CheckedChanged
        ' The form is created lazily and kept for reuse; unchecking only hides it.
        If tsmSectionChart.Checked = True Then
            If SectionChartForm Is Nothing Then SectionChartForm = New frmSectionChart
            SectionChartForm.Show()
            SectionChartForm.TopMost = True
        Else
            SectionChartForm.Hide()
            SectionChartForm.TopMost = False
        End If

    End Sub

    Private Sub SectionChartForm_VisibleChanged(sender As Object, e As EventArgs) Handles SectionChartForm.VisibleChanged
        ' Keeps the menu check in step when the chart is shown or hidden by other means.
        tsmSectionChart.Checked = SectionChartForm.Visible
    End Sub

    Private Sub ContextMenuStripForTriming_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripForTriming.Opening

    End Sub

    Private Sub CurrentTiff_BeginRefreshImage(sender As Object, e As EventArgs) Handles CurrentTiff.BeginRefreshImage
        Cursor = Cursors.WaitCursor
        lblLoadOrSave.Text = "ビットマップ更新中..."
        StatusStrip1.Refresh()
        ' DoEvents lets the status label repaint before the bitmap work blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub CurrentTiff_EndRefreshImage(sender As Object, e As EventArgs) Handles CurrentTiff.EndRefreshImage
        Cursor = Cursors.Default
        lblLoadOrSave.Text = ""
        StatusStrip1.Refresh()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub CurrentTiff_BeginApplyImage(sender As Object, e As EventArgs) Handles CurrentTiff.BeginApplyImage
        Cursor = Cursors.WaitCursor
    End Sub

    Private Sub CurrentTiff_EndApplyImage(sender As Object, e As EventArgs) Handles CurrentTiff.EndApplyImage
        Cursor = Cursors.Default
    End Sub

    Private Sub mbtMaskPen_Load(sender As Object, e As EventArgs) Handles mbtMaskPen.Load

    End Sub

    Private Sub mbtRemoveStarPen_Load(sender As Object, e As EventArgs) Handles mbtRepairBrush.Load

    End Sub

    ''' <summary>
    ''' The three repair modes behave as radio buttons. Checking one unchecks the other two, whose
    ''' handlers then see Checked False and do nothing. The mode is stored both locally and on the
    ''' PanelPicture type.
    ''' </summary>
    Private Sub tsmRepairAuto_CheckedChanged(sender As Object, e As EventArgs) Handles tsmRepairAuto.CheckedChanged
        If tsmRepairAuto.Checked = True Then
            tsmRepairBright.Checked = False
            tsmRepairDark.Checked = False
            RepairMode = eRepairMode.Auto
            PanelPicture.RepairMode = RepairMode
        End If
    End Sub

    Private Sub tsmRepairBright_CheckedChanged(sender As Object, e As EventArgs) Handles tsmRepairBright.CheckedChanged
        If tsmRepairBright.Checked = True Then
            tsmRepairAuto.Checked = False
            tsmRepairDark.Checked = False
            RepairMode = eRepairMode.Bright
            PanelPicture.RepairMode = RepairMode
        End If
    End Sub

    Private Sub tsmRepairDark_CheckedChanged(sender As Object, e As EventArgs) Handles tsmRepairDark.CheckedChanged
        If tsmRepairDark.Checked = True Then
            tsmRepairBright.Checked = False
            tsmRepairAuto.Checked = False
            RepairMode = eRepairMode.Dark
            PanelPicture.RepairMode = RepairMode
        End If
    End Sub

    Private Sub ライセンス購入ページへToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ライセンス購入ページへToolStripMenuItem.Click
        System.Diagnostics.Process.Start("https://license-store.example/FlatAidePro/")
    End Sub

    Private Sub mnuProcess_Click(sender As Object, e As EventArgs) Handles mnuProcess.Click

    End Sub

    Private Sub tsmTest_Click(sender As Object, e As EventArgs) Handles tsmTest.Click
        Dim fb As New FlatFrameGeneratorTest(CurPanelPicture.Tiff)
        fb.ProcessAstronomicalImageFast()
    End Sub

    Private Sub tsmTileLoad_Click(sender As Object, e As EventArgs) Handles tsmTileLoad.Click
        ' Builds one mosaic image from a grid of tiles chosen in frmTileLoad. It scans the tiles
        ' for the largest size and sample count, allocates the output, and optionally equalises
        ' base levels before copying each tile into its cell.
        If frmTileLoad.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim c1 As Cursor = Cursor
            Cursor = Cursors.WaitCursor

            Dim h As Integer = 0
            Dim w As Integer = 0
            Dim spp As Integer = 1

            ' The shared FITS flag is saved here and overridden for the duration of the load.
            ' Normalize mode 0 or 2 disables automatic base level and mode 1 enables it. The saved
            ' value is restored both on the early licence exit and at the end.
            Dim wb As Boolean = cTiff.FitsNeverAutoBaseLevel
            With frmTileLoad
                If .FitsNormalize = 0 Or .FitsNormalize = 2 Then
                    cTiff.FitsNeverAutoBaseLevel = True
                ElseIf .FitsNormalize = 1 Then
                    cTiff.FitsNeverAutoBaseLevel = False
                End If

                Dim tiff(.mosX - 1, .mosY - 1) As cTiff
                For y As Integer = 0 To .mosY - 1
                    For x As Integer = 0 To .mosX - 1
                        ' A tile that fails to load stays empty and is skipped in every later
                        ' pass, so its cell in the output is not written.
                        tiff(x, y) = New cTiff(.Item(x, y), False, False)
                        If tiff(x, y).IsNotEmpty Then
                            Select Case .Rotation
                                Case 90
                                    tiff(x, y).Rotate90()
                                Case 270
                                    tiff(x, y).Rotate270()
                                Case 180
                                    tiff(x, y).Rotate180()
                            End Select

                            ' Cells are sized to the largest rotated tile, so w and h are maxima
                            ' across all tiles. Smaller tiles occupy only the top-left part of
                            ' their cell.
                            If h < tiff(x, y).Height Then h = tiff(x, y).Height
                            If w < tiff(x, y).Width Then w = tiff(x, y).Width
                            If spp < tiff(x, y).SamplesPerPixel Then spp = tiff(x, y).SamplesPerPixel
                        End If
                    Next
                Next
                ' The output is w*mosX by h*mosY at 16 bits with the largest sample count found.
                ' For example, 2×2 tiles of at most 100×80 give 200×160.
                Dim OutputTiff As New cTiff(w * .mosX, h * .mosY, 16, spp)

                ' Above 8,500,000 output pixels, the load stops unless the licence check reports
                ' Valid.
                If OutputTiff.Size.Width * OutputTiff.Size.Height > 8500000 Then
                    If SerealClass.Authorized <> eLicense.Valid Then
                        MsgBox("ソフトをフリーで使用される場合は800万画素未満の画像のみ扱うことができます。", MsgBoxStyle.Exclamation)
                        cTiff.FitsNeverAutoBaseLevel = wb
                        Cursor = c1
                        Exit Sub
                    End If
                End If

                For y As Integer = 0 To .mosY - 1
                    For x As Integer = 0 To .mosX - 1
                        If tiff(x, y).IsNotEmpty Then
                            ' Mono tiles are converted to RGB when any tile is colour, so every
                            ' tile matches the output's interleaved layout before the raw buffer
                            ' copy.
                            If tiff(x, y).SamplesPerPixel = 1 And spp = 3 Then
                                tiff(x, y).ChangeToRGBColor()
                            End If
                        End If
                    Next
                Next

                ' Mode 2 averages each tile's initial base-level start and ratio per channel over
                ' the non-empty tiles. It writes the averages back into every tile and
                ' renormalises each one, so all tiles share one stretch.
                If .FitsNormalize = 2 Then

                    Dim BaseLevelStart(3) As Double
                    Dim BaseLevelRatio(3) As Double
                    Dim cnt As Integer = 0

                    For Y As Integer = 0 To .mosY - 1
                        For x As Integer = 0 To .mosX - 1
                            If tiff(x, Y).IsNotEmpty Then
                                For n As Integer = 0 To tiff(x, Y).SamplesPerPixel - 1
                                    BaseLevelStart(n) += tiff(x, Y).InitialBaseLevelStart(n)
                                    BaseLevelRatio(n) += tiff(x, Y).InitialBaseLevelRatio(n)
                                Next
                                cnt += 1
                            End If
                        Next
                    Next
                    ' The cnt guard avoids dividing by zero when every tile is empty.
                    If cnt > 0 Then
                        For n As Integer = 0 To 2
                            BaseLevelStart(n) /= cnt
                            BaseLevelRatio(n) /= cnt
                        Next
                    End If

                    For Y As Integer = 0 To .mosY - 1
                        For x As Integer = 0 To .mosX - 1
                            If tiff(x, Y).IsNotEmpty Then
                                For n As Integer = 0 To 2
                                    tiff(x, Y).InitialBaseLevelStart(n) = BaseLevelStart(n)
                                    tiff(x, Y).InitialBaseLevelRatio(n) = BaseLevelRatio(n)
                                Next
                                tiff(x, Y).NormarizeInitialBaseLevel()
                            End If
                        Next
                    Next
                End If

                For Y As Integer = 0 To .mosY - 1
                    For x As Integer = 0 To .mosX - 1
                        If tiff(x, Y).IsNotEmpty Then
                            Dim idx2 As Integer = 0
                            For y1 As Integer = 0 To tiff(x, Y).Height - 1
                                Dim bx As Integer = x * w
                                Dim by As Integer = Y * h + y1
                                ' The offset of the tile's row y1 in the interleaved output
                                ' buffer. With output width 200, spp 3 and tile (1,0): bx=100,
                                ' by=y1, and y1=3 gives (200*3+100)*3 = 2100.
                                Dim idx1 As Integer = (OutputTiff.Width * by + bx) * spp
                                ' Each tile row is copied as Width*spp contiguous samples, while
                                ' idx2 runs straight through the tile's buffer. This assumes both
                                ' buffers are row-major and interleaved.
                                For x1 As Integer = 0 To tiff(x, Y).Width * spp - 1
                                    OutputTiff.ImgBuf(idx1) = tiff(x, Y).ImgBuf(idx2)
                                    idx1 += 1
                                    idx2 += 1
                                Next
                            Next
                        End If
                    Next
                Next
                With CurPanelPicture
                    .LevelEnabled = True
                    .Tiff = OutputTiff
                    .FileName = frmTileLoad.MosaicFileName
                    .ZoomFit()
                End With
                ChangeStatus()
            End With

            cTiff.FitsNeverAutoBaseLevel = wb
            Cursor = c1
        End If
    End Sub


    ''' <summary>
    ''' A fresh tone curve dialog is opened with the current tab preselected as the target.
    ''' </summary>
    Private Sub cmdToneCurve() Handles mnuToneCurve.Click, tsmToneCurve.Click, mbtToneCurve.Click
        ToneCurveForm = New frmToneCurve
        ToneCurveForm.cboTarget.SelectedIndex = CurIndex
        With ToneCurveForm
            .SrcTiff = CurPanelPicture.Tiff
            If SectionChartForm IsNot Nothing AndAlso SectionChartForm.Visible Then
                ' The section chart stops being topmost so it cannot cover the modal dialog.
                SectionChartForm.TopMost = False
            End If
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Dim n As Integer = .cboTarget.SelectedIndex
                ' When another target tab is chosen, the image is first copied there with CopyTo,
                ' and that tab becomes current before the curve is applied.
                If n <> CurIndex Then
                    CopyTo(n)
                    CurIndex = n
                End If

                ' Hooking CurrentTiff here lets its Begin/End events drive the cursor and status
                ' during the apply and refresh.
                CurrentTiff = CurPanelPicture.Tiff
                lblLoadOrSave.Text = " トーンカーブ調整反映中.. "
                StatusStrip1.Refresh()
                System.Windows.Forms.Application.DoEvents()

                ' The undo state is pushed before Apply changes the pixels, so the adjustment can
                ' be undone.
                CurPanelPicture.PushUndoRect()

                Cursor = Cursors.WaitCursor
                .Apply(CurPanelPicture.Tiff)
                Cursor = Cursors.Default
                Idle(500)

                CurPanelPicture.RefreshImage()

                lblLoadOrSave.Text = ""
                StatusStrip1.Refresh()
                System.Windows.Forms.Application.DoEvents()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Shared by the tone curve and shading forms. The cancel flag is a local variable, and its
    ''' value is not read after the call.
    ''' </summary>
    Private Sub ToneCurveForm_Progress(Description As String, progressValue As Integer) Handles ToneCurveForm.Progress, MakeShadingImageForm.Progress
        Dim canceled As Boolean = False
        ProgressHandler(Description, progressValue, canceled)
    End Sub

    Private Sub ToneCurveForm_ProgressEnd() Handles ToneCurveForm.ProgressEnd, MakeShadingImageForm.ProgressEnd
        ProgressEndHandler()
    End Sub

    Private Sub ToneCurveForm_ProgressStart(Description As String, total As Integer) Handles ToneCurveForm.ProgressStart, MakeShadingImageForm.ProgressStart
        ' The range starts at 0 and ends at the total supplied by the raising form.
        ProgressStartHandler(Description, 0, total, False, True)
    End Sub

    Private Sub スケアリング調整補助ツールToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles スケアリング調整補助ツールToolStripMenuItem.Click
        frmTiltingAide.Show()
    End Sub

    Private Sub mbtStarDetect_Load(sender As Object, e As EventArgs) Handles mbtStarDetect.Load

    End Sub

    Private Sub mbtBlurPen_Load(sender As Object, e As EventArgs) Handles mbtBlurPen.Load

    End Sub

    Private Sub ToolStripMenuItem15_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem15.Click
        BatchProcess()

    End Sub

    Private Sub ToolStripMenuItem14_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem14.Click
        BatchProcess()
    End Sub

    ''' <summary>
    ''' The two menu entries above open the same batch form.
    ''' </summary>
    Private Sub BatchProcess()
        frmBatchProcess.Show()
    End Sub

    Private Sub tsmHikakumeiStack_Click(sender As Object, e As EventArgs) Handles mnuHikakumeiStack.Click, tsmHikakumeiStack.Click
        HikakumeiStackProcess()
    End Sub
    Private Sub HikakumeiStackProcess()
        frmImageStack.Show()
    End Sub

    Private Sub mbtRestoreSaturation_Load(sender As Object, e As EventArgs)

    End Sub

    Private Sub ファイル名連番一括変更ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ファイル名連番一括変更ToolStripMenuItem.Click, ToolStripMenuItem16.Click
        frmRenameFile.Show()
    End Sub

    Private Sub cmdFlatCorrect(sender As Object, e As EventArgs) Handles mnuFlatCorrect.Click, tsmFlatCorrect.Click
        ' frmFlat works only on the images that cmdShadingCorrect hands it (元画像 and the flat in 作業画像).
        cmdShadingCorrect()
    End Sub

    Private Sub cmdBatchCalibration(sender As Object, e As EventArgs) Handles mnuBatchShading.Click, tsmBatchShading.Click
        frmBatchCorrect.Show()
    End Sub

    Private Sub cmdDebayer(sender As Object, e As EventArgs) Handles mnuDebayer.Click, tsmDebayer.Click
        ' Debayering only applies to single-sample CFA images.
        If CurPanelPicture.Tiff Is Nothing OrElse CurPanelPicture.Tiff.SamplesPerPixel <> 1 Then
            Exit Sub
        End If

        ' The dialog opens with the saved Bayer pattern and the current tab as the output target.
        Dim d As New frmSelectBayerPattern With {.BayerPattern = My.Settings.BayerPattern, .OutputTabIndex = CurIndex}
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor

            CurPanelPicture.Tiff.BayerPattern = d.BayerPattern
            ' The chosen pattern is set on the source image before CloneFromCFA runs and is also
            ' saved as the next default.
            My.Settings.BayerPattern = d.BayerPattern

            Dim Result As cTiff = CurPanelPicture.Tiff.CloneFromCFA(True)
            ' Both the bitmap buffer and the bitmap are cleared, so the result is rendered from
            ' its new pixel data.
            Result.ClearBmpBuf()
            Result.ClearBitmap()

            Dim tabIndex As Integer = d.OutputTabIndex
            ' The source index is captured before the tab switch, so the naming below still refers
            ' to the tab the image came from.
            Dim srcIndex As Integer = CurIndex
            Dim pp As PanelPicture = PanelPictures(tabIndex)
            If pp.IsEmpty Then
                pp.Tiff = Result
                SetGeneratedFilename(CurIndex, tabIndex, eJob.Debayer)
                TabControl1.SelectedIndex = tabIndex
            Else
                pp.Tiff = Result
                pp.Redraw()
                TabControl1.SelectedIndex = tabIndex
            End If
            PanelPictures(tabIndex).RefreshImage()
            SetGeneratedFilename(srcIndex, tabIndex, eJob.Debayer)
            CurIndex = tabIndex
            Cursor = Cursors.Default
        End If
    End Sub

    Sub シェーディング画像自動生成のテスト(Optional Filename As String = "")
        Dim dstindex As Integer = 2
        Dim tiff As cTiff
        If Filename <> "" Then
            tiff = New cTiff(Filename, False, False)
        Else
            tiff = PanelPictures(0).Tiff
        End If

        ' Builds a smooth background estimate. The image is shrunk to 1/16, bright outliers are
        ' flattened, and the result is blurred heavily, enlarged to 1/4, blurred lightly and
        ' enlarged to full size. Without a file name it uses tab 0's image.
        Dim blurImage As cTiff = tiff.CloneAsStretchHQ(New Size(tiff.Width \ 16, tiff.Height \ 16))
        Dim StdDev As Single = blurImage.StDev(eRGB.Red)
        Dim Mean As Single = blurImage.Mean(eRGB.Red)
        Dim LastPixel As Double = 0
        ' Any sample above mean + 1.5σ of the red channel is replaced by the last sample kept.
        ' With mean 1000 and σ 200 the cut is 1300, so 900, 1500, 1100 becomes 900, 900, 1100. The
        ' whole interleaved buffer is scanned, and a leading outlier becomes 0.
        For i As Integer = 0 To blurImage.ImgBuf.Length - 1

            If blurImage.ImgBuf(i) > Mean + StdDev * 1.5 Then
                blurImage.ImgBuf(i) = LastPixel
            Else
                LastPixel = blurImage.ImgBuf(i)
            End If
        Next
        blurImage.ClearBitmap()
        blurImage.ClearBmpBuf()

        Dim gb As New GaussBlurClass(blurImage)
        gb.GaussFilter(50, False)

        Dim BgImg As cTiff = blurImage.CloneAsStretchHQ(New Size(tiff.Width \ 4, tiff.Height \ 4))
        Dim gb2 As New GaussBlurClass(BgImg)
        gb2.GaussFilterF(2, BgImg.Rectangle, False)

        Dim BgImg2 As cTiff = BgImg.CloneAsStretchHQ(New Size(tiff.Width, tiff.Height))
        ' If the enlarged image carries a normalised base level, the stretch is switched off and
        ' reset to start 0 and ratio 1, so the displayed background shows the raw values.
        If BgImg2.InitialBaseLevelNormalized Then
            BgImg2.BaseLevelOnOff()
            For n As Integer = 0 To BgImg2.SamplesPerPixel - 1
                BgImg2.InitialBaseLevelStart(n) = 0
                BgImg2.InitialBaseLevelRatio(n) = 1
            Next
        End If
        BgImg2.ClearBitmap()
        BgImg2.ClearBmpBuf()
        BgImg2.RefreshBitmap()

        ' The result always goes to tab 2 and replaces whatever was there.
        PanelPictures(dstindex).Tiff = BgImg2
        PanelPictures(dstindex).RefreshImage()
        TabControl1.SelectedIndex = dstindex

    End Sub

    Private Sub mbtBlurAll_Load_1(sender As Object, e As EventArgs) Handles mbtBlurAll.Load

    End Sub

    Private Sub BatchShadingToolStripMenuItem_Click(sender As Object, e As EventArgs)
        frmBatchCorrect.Show()
    End Sub

    Private Sub mbtShadingCorrect_Load(sender As Object, e As EventArgs) Handles mbtShadingCorrect.Load

    End Sub

    Private Sub mbtExternalEdit_Load(sender As Object, e As EventArgs) Handles mbtExternalEdit.Load

    End Sub

    Private Sub mbtCorrectGuideErr_Load(sender As Object, e As EventArgs) Handles mbtCorrectGuideErr.Load

    End Sub

    Private Sub tsmFocusAnalyzer_Click(sender As Object, e As EventArgs) Handles mnuFocusAnalyzer.Click, tsmFocusAnalyzer.Click
        frmFocusAnalyzer.Show()

    End Sub

    Private Sub ContextMenu1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenu1.Opening

    End Sub

    Private Sub mbtLevelStretch_Load(sender As Object, e As EventArgs) Handles mbtLevelStretch.Load

    End Sub

    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TestToolStripMenuItem.Click
        Dim frm = New frmFitToReferenceTone
        frm.ShowDialog()
    End Sub

    Private Sub ToolStripMenuItem18_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem18.Click
        frmRemoveHotAndCoolPixel.Show()
    End Sub

    Private Sub ホットクールピクセル除去ツールToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ホットクールピクセル除去ツールToolStripMenuItem.Click
        Dim frm As New frmRemoveHotAndCoolPixel()
        frm.Show()
    End Sub

    Private Sub tsmTest2_Click(sender As Object, e As EventArgs) Handles tsmTest2.Click
        frmTestAOOMapping.Show()
    End Sub

    Private Sub tsmAOO2SAO_Click(sender As Object, e As EventArgs) Handles tsmAOO2SAO.Click, mnuAOO2SAO.Click
        ' Non-colour images return before the cursor changes. Otherwise the command follows the
        ' same clone-then-apply pattern as colour mapping, writing into Tiff3 and tab 2.
        If CurPanelPicture.Tiff.SamplesPerPixel <> 3 Then Exit Sub
        Cursor = Cursors.WaitCursor
        Dim d As frmTestAOOMapping = New frmTestAOOMapping
        d.Init(CurPanelPicture.Tiff)
        If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            Tiff3 = CurPanelPicture.Tiff.Clone
            d.ApplyHubbleColorMapping(Tiff3, CurPanelPicture.Tiff)
            SetGeneratedFilename(CurIndex, 2, eJob.ColorMapping)
            PanelPicture3.Redraw()
            CurIndex = 2
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub 全フォームの位置サイズを初期化ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 全フォームの位置サイズを初期化ToolStripMenuItem.Click
        ' Every setting whose name starts with "frm" and ends in "Size" or "Pos" is zeroed. The
        ' Try blocks silently skip any setting that refuses a Size or Point value.
        For Each s As System.Configuration.SettingsProperty In My.Settings.Properties
            If s.Name.StartsWith("frm") AndAlso s.Name.EndsWith("Size") Then
                Try
                    My.Settings(s.Name) = New System.Drawing.Size(0, 0)
                Catch ex As Exception

                End Try
            End If
            If s.Name.StartsWith("frm") AndAlso s.Name.EndsWith("Pos") Then
                Try
                    My.Settings(s.Name) = New System.Drawing.Point(0, 0)
                Catch ex As Exception

                End Try
            End If
        Next
        ' Saving makes the zeroed sizes and positions persist to the next start.
        My.Settings.Save()
    End Sub

    Private Sub 設定をすべて初期化ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 設定をすべて初期化ToolStripMenuItem.Click
        If MsgBox($"FlatAideProの設定をすべて初期化して、アプリケーションは再起動されます。{vbCrLf}実行してよろしいですか？",
                  MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
            ' Reset returns every setting to its default. Save persists the defaults before the
            ' restart reloads them.
            My.Settings.Reset()
            My.Settings.Save()
            Application.Restart()
        End If
    End Sub

    Private Sub tsmRGBChannelMixer_Click(sender As Object, e As EventArgs) Handles tsmRGBChannelMixer.Click, tsmRGBChannelMixer2.Click

        ' Same pattern as colour mapping: the current colour image is the source and its clone in
        ' Tiff3 becomes the result in tab 2. Here the bitmap buffer is not cleared before the
        ' redraw.
        If CurPanelPicture.Tiff.SamplesPerPixel = 3 Then
            Cursor = Cursors.WaitCursor
            Dim d As frmChannelMixer = New frmChannelMixer
            d.Init(CurPanelPicture.Tiff)
            If d.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Cursor = Cursors.WaitCursor
                Tiff3 = CurPanelPicture.Tiff.Clone()
                d.ApplyChannelMix(Tiff3, CurPanelPicture.Tiff)
                SetGeneratedFilename(CurIndex, 2, eJob.ChannelMix)
                PanelPicture3.Redraw()
                CurIndex = 2
            End If
            Cursor = Cursors.Default
        End If
    End Sub
End Class

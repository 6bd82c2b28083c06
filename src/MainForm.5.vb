' Connects the main form's three picture panels, tool buttons and menus. Panel events for loading,
' saving, refreshing and long operations drive the status label and the wait cursor. Pixel-info
' events also feed the section chart when it is visible. Command handlers for shading correction,
' shading generation, level stretch, blur, trimming, mono/RGB conversion and color mapping read
' the panel picked by CurIndex through CurPanelPicture and write into the shared Tiff1, Tiff2 and
' Tiff3 images, often placing results in the third panel and switching TabControl1 to it. CmdStat
' events switch the Enabled state of each command's controls together, and tool button checks set
' the current panel's drag mode.
Imports System.Drawing.Drawing2D



Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "イベント"

    ''' <summary>
    ''' Only PanelPicture1's refresh events are handled here, and a refresh changes only the cursor;
    ''' the status label keeps its text.
    ''' </summary>
    Private Sub PanelPicture_BeginRefreshImage(sender As Object, e As EventArgs) Handles PanelPicture1.BeginRefreshImage
        SetWaitCursor()
    End Sub
    Private Sub PanelPicture_EndRefreshImage(sender As Object, e As EventArgs) Handles PanelPicture1.EndRefreshImage
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Refresh repaints the status strip at once instead of waiting for the message loop, so the
    ''' text can be seen while the load is running.
    ''' </summary>
    Private Sub PanelPicture_BeginLoadImage(sender As Object, e As EventArgs) Handles PanelPicture1.BeginLoadImage, PanelPicture2.BeginLoadImage, PanelPicture3.BeginLoadImage
        lblLoadOrSave.Text = " ロード中.. "
        StatusStrip1.Refresh()
        SetWaitCursor()
    End Sub

    ''' <summary>
    ''' Clears the text set by the matching Begin handler and undoes SetWaitCursor through its
    ''' counterpart ResetWaitCursor.
    ''' </summary>
    Private Sub PanelPicture_EndLoadImage(sender As Object, e As EventArgs) Handles PanelPicture1.EndLoadImage, PanelPicture2.EndLoadImage, PanelPicture3.EndLoadImage
        lblLoadOrSave.Text = ""
        StatusStrip1.Refresh()
        ResetWaitCursor()
    End Sub

    Private Sub PanelPicture_BeginSaveImage(sender As Object, e As EventArgs) Handles PanelPicture1.BeginSaveImage, PanelPicture2.BeginSaveImage, PanelPicture3.BeginSaveImage
        lblLoadOrSave.Text = " セーブ中... "
        StatusStrip1.Refresh()
        SetWaitCursor()
    End Sub

    Private Sub PanelPicture_EndSaveImage(sender As Object, e As EventArgs) Handles PanelPicture1.EndSaveImage, PanelPicture2.EndSaveImage, PanelPicture3.EndSaveImage
        lblLoadOrSave.Text = ""
        StatusStrip1.Refresh()
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Unlike load and save, the panel supplies the status text, so any long operation can describe
    ''' itself; EndProgress carries no text and just clears the label.
    ''' </summary>
    Private Sub PanelPicture_BeginProgress(sender As Object, description As String) Handles PanelPicture1.BeginProgress, PanelPicture2.BeginProgress, PanelPicture3.BeginProgress
        lblLoadOrSave.Text = description
        StatusStrip1.Refresh()
        SetWaitCursor()
    End Sub

    Private Sub PanelPicture_EndProgress(sender As Object) Handles PanelPicture1.EndProgress, PanelPicture2.EndProgress, PanelPicture3.EndProgress
        lblLoadOrSave.Text = ""
        StatusStrip1.Refresh()
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Only the second panel receives the pen style from the icon; panels 1 and 3 keep their own.
    ''' </summary>
    Private Sub PenStyleIcon1_PenStyleChanged(sender As Object, e As EventArgs) Handles PenStyleIcon1.PenStyleChanged
        PanelPicture2.PenStyle = PenStyleIcon1.PenStyle
    End Sub

    ''' <summary>
    ''' The pixel text is always shown, but coordinates are parsed from it only when the section
    ''' chart form exists and is visible, so no parsing happens while the chart is hidden.
    ''' </summary>
    Private Sub PanelPicture_PixelInfoChanged(sender As Object, strPixelInfo As String) Handles PanelPicture1.PixelInfoChanged, PanelPicture2.PixelInfoChanged, PanelPicture3.PixelInfoChanged
        lblPixelInfo.Text = strPixelInfo
        If SectionChartForm IsNot Nothing Then
            If SectionChartForm.Visible Then
                ' The text is split on '(', ',' and ')', and each trimmed piece is checked for an
                ' 'X:' or 'Y:' prefix. For example "(X:120,Y:45)" yields the pieces "", "X:120",
                ' "Y:45" and "", so x = 120 and y = 45.
                Dim words As String() = strPixelInfo.Split("(,)".ToCharArray)
                Dim x As Integer = 0
                Dim y As Integer = 0
                Dim strX As String = ""
                Dim strY As String = ""
                For i As Integer = 0 To words.Length - 1
                    Dim word As String = words(i).Trim
                    If word.StartsWith("X:") Then
                        strX = word.Substring(2)
                        ' A missing or non-numeric value leaves the coordinate at 0, so the chart
                        ' is then drawn at that row or column rather than skipped.
                        If IsNumeric(strX) Then x = Integer.Parse(strX)
                    End If
                    If word.StartsWith("Y:") Then
                        strY = word.Substring(2)
                        If IsNumeric(strY) Then y = Integer.Parse(strY)
                    End If
                Next

                ' The chart reads the current panel's image whichever of the three panels raised
                ' the event.
                SectionChartForm.Disp(x, y, CurPanelPicture.Tiff)
            End If
        End If
    End Sub


#Region "メニュー・サブメニュー"

#Region "[ファイル]メニュー"

    ''' <summary>
    ''' Close goes through the form's normal closing events rather than ending the process directly.
    ''' </summary>
    Private Sub mnuQuit_Click(sender As Object, e As EventArgs) Handles mnuQuit.Click
        Close()
    End Sub


#End Region


#Region "[ブラー]メニュー"
    Private Sub sliBlurRadius_ValueChanged(sender As Object, e As EventArgs) Handles sliBlurRadius.ValueChanged
        ' Stored in settings immediately; cmdBliurAll reads My.Settings.BlurRadius each time it
        ' runs, so the slider applies to the next blur.
        My.Settings.BlurRadius = sliBlurRadius.Value
    End Sub

#End Region
#Region "[ツール]メニュー"

    Private Sub mnuAutoReload_Click(sender As Object, e As EventArgs) Handles mnuAutoReload.Click
        ' The check is toggled by hand and persisted at once in My.Settings.AutoReload.
        mnuAutoReload.Checked = Not (mnuAutoReload.Checked)
        My.Settings.AutoReload = mnuAutoReload.Checked
    End Sub

#Region "[サンプル点数]サブメニュー"
    ''' <summary>
    ''' The four sample-size items work as a radio group: each sets SampleSqureSize to 1, 3, 7 or
    ''' 15, checks itself and unchecks the other three. Checked is Boolean, so the 1 and 0 are
    ''' converted implicitly to True and False.
    ''' </summary>
    Private Sub mnu1PixelSqure_Click(sender As Object, e As EventArgs) Handles mnu1PixelSqure.Click
        SampleSqureSize = 1
        mnu1PixelSqure.Checked = 1
        mnu3PixelSqure.Checked = 0
        mnu7PixelSqure.Checked = 0
        mnu15PixelSqure.Checked = 0
    End Sub

    ''' <summary>
    ''' Same pattern for a size of 3.
    ''' </summary>
    Private Sub mnu3PixelSqure_Click(sender As Object, e As EventArgs) Handles mnu3PixelSqure.Click
        SampleSqureSize = 3
        mnu1PixelSqure.Checked = 0
        mnu3PixelSqure.Checked = 1
        mnu7PixelSqure.Checked = 0
        mnu15PixelSqure.Checked = 0
    End Sub

    ''' <summary>
    ''' Same pattern for a size of 7.
    ''' </summary>
    Private Sub mnu7PixelSqure_Click(sender As Object, e As EventArgs) Handles mnu7PixelSqure.Click
        SampleSqureSize = 7
        mnu1PixelSqure.Checked = 0
        mnu3PixelSqure.Checked = 0
        mnu7PixelSqure.Checked = 1
        mnu15PixelSqure.Checked = 0
    End Sub

    ''' <summary>
    ''' Any new size item needs a line in each of the other handlers of this group, or two items
    ''' would show checked at the same time.
    ''' </summary>
    Private Sub mnu15PixelSqure_Click(sender As Object, e As EventArgs) Handles mnu15PixelSqure.Click
        SampleSqureSize = 15
        mnu1PixelSqure.Checked = 0
        mnu3PixelSqure.Checked = 0
        mnu7PixelSqure.Checked = 0
        mnu15PixelSqure.Checked = 1
    End Sub

#End Region
#End Region
#Region "[シェーディング]メニュー"
    ''' <summary>
    ''' Needs images in both the first and second panels: Tiff1 is the source and Tiff2 the shading
    ''' image. The dialog receives both, and its Flat object holds the chosen settings, which are
    ''' copied into a new FlatClass that writes into a fresh Tiff3.
    ''' </summary>
    Private Sub cmdShadingCorrect() Handles mnuShadingCorrect.Click, tsmShadingCorrect.Click, mbtShadingCorrect.Click
        If PanelPicture1.IsEmpty Or PanelPicture2.IsEmpty Then
            MsgBox("元画像とシェーディング画像が必要です。")
            Exit Sub
        End If

        Dim frm As New frmFlat
        frm.Init(Tiff1, Tiff2)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            ' Tiff3 starts as Clone(0) of Tiff1, and its BitmapCondition is reset to None before
            ' the correction writes into it.
            Tiff3 = Tiff1.Clone(0)
            Tiff3.BitmapCondition = cTiff.eBitmapCondition.None
            ' Unlike cmdGenerateShading, the corrector is kept in the Flat field after this
            ' command.
            Flat = New FlatClass(Tiff1, Tiff2, Tiff3)

            Flat.FlatMode = frm.Flat.FlatMode
            Flat.KeepLuminance = frm.Flat.KeepLuminance

            Flat.AdjustLevelL = frm.Flat.AdjustLevelL
            Flat.AdjustLevelR = frm.Flat.AdjustLevelR
            Flat.AdjustLevelG = frm.Flat.AdjustLevelG
            Flat.AdjustLevelB = frm.Flat.AdjustLevelB
            ' Only the spline settings go through Clone; all the other settings are assigned as
            ' they are.
            Flat.SplineRX = frm.Flat.SplineRX.Clone
            Flat.SplineRY = frm.Flat.SplineRY.Clone
            Flat.ExecuteCorrection()

            ' When the dialog requests it, the level limits of the dialog's own DstTiff for
            ' channels 0 to 3 are copied onto Tiff3 and applied, so the output takes the dialog's
            ' stretch.
            If frm.ApplyLevelMode Then
                For ch As Integer = 0 To 3
                    Tiff3.LevelMin(ch) = frm.Flat.DstTiff.LevelMin(ch)
                    Tiff3.LevelMax(ch) = frm.Flat.DstTiff.LevelMax(ch)
                Next
                Tiff3.ApplyLevel()
            End If

            ' The result is named from panel 0's file for panel index 2, and the third tab is then
            ' shown; frm is disposed whether or not OK was pressed.
            SetGeneratedFilename(0, 2, eJob.Shading)

            PanelPicture3.Refresh()
            TabControl1.SelectedIndex = 2
            Cursor = Cursors.Default
        End If
        frm.Dispose()
    End Sub
#End Region

    ''' <summary>
    ''' Shown modally through the form's default instance; all of the work happens inside that form.
    ''' </summary>
    Private Sub cmdFitToReferenceTone() Handles mnuFitToReferenceTone.Click, tsmFitToReferenceTone.Click
        frmFitToReferenceTone.ShowDialog()

    End Sub

#Region "[レベル調整]コマンド"

    ''' <summary>
    ''' Opens the level dialog on the current panel's image, with its target combo preset to
    ''' CurIndex. If a different target is chosen on OK, the image is first copied there with CopyTo
    ''' and CurIndex moves, so the rest of the method works on the new current panel.
    ''' </summary>
    Private Sub cmdLevelStretch() Handles mnuLevelStretch.Click, tsmLevelStretch.Click, mbtLevelStretch.Click
        Dim i As Integer
        Dim ApplyLevelMode As Boolean = True
        DebugWriteLine("cmdLevelStrech {")
        Dim frm As New frmLevel
        frm.cboTarget.SelectedIndex = CurIndex
        DebugWriteLine("    cmdLevelStrech  frm.SrcTiff = CurPanelPicture.Tiff")
        frm.SrcTiff = CurPanelPicture.Tiff
        ' The section chart is taken off TopMost so it cannot cover the modal level dialog; it is
        ' not restored here.
        If SectionChartForm IsNot Nothing Then
            If SectionChartForm.Visible = True Then
                SectionChartForm.TopMost = False
            End If
        End If
        DebugWriteLine("call frmLevel.ShowDialog")
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            i = frm.cboTarget.SelectedIndex
            If i <> CurIndex Then
                CopyTo(i)
                CurIndex = i
            End If

            ' CurrentTiff is updated after the possible CopyTo, so it points at the image that is
            ' about to change.
            CurrentTiff = CurPanelPicture.Tiff
            lblLoadOrSave.Text = " レベル補正反映中.. "

            StatusStrip1.Refresh()
            ' DoEvents lets the status text and wait cursor paint before the heavy work starts.
            Application.DoEvents()
            ' When DDP, gamma or saturation is requested, every dialog setting is loaded into the
            ' image, ApplyLevel writes them into the pixels, and afterwards DDP, gamma, saturation
            ' and the panel's LevelEnabled are reset to neutral values.
            If frm.DDPEnabled Or (frm.GammaValue <> 1.0#) Or (frm.SaturationValue <> 1.0#) Then
                ' Undo is pushed before any setting reaches the image, so undo returns to the
                ' state before the stretch.
                CurPanelPicture.PushUndoRect()
                CurPanelPicture.LevelEnabled = True

                frm.Tiff.CopyStretchParameter(CurPanelPicture.Tiff)

                CurPanelPicture.Tiff.DDPMethod = frm.DDPMethod
                CurPanelPicture.Tiff.DDPEnabled = frm.DDPEnabled
                CurPanelPicture.Tiff.DDPThreshold = frm.DDPTherashold

                CurPanelPicture.Tiff.DDPEnhance(eRGB.Red) = frm.DDPEnhance(eRGB.Red)
                CurPanelPicture.Tiff.DDPEnhance(eRGB.Green) = frm.DDPEnhance(eRGB.Green)
                CurPanelPicture.Tiff.DDPEnhance(eRGB.Blue) = frm.DDPEnhance(eRGB.Blue)
                ' DDPLRatio is divided by 100, so a value of 25 from the dialog is stored as 0.25.
                CurPanelPicture.Tiff.DDPLRatio = CSng(frm.DDPLRatio / 100)
                CurPanelPicture.Tiff.DDPBlendRatio = frm.DDPBlendRatio
                ' Gamma correction is switched on only when the value differs from 1.0, which
                ' leaves pixels unchanged.
                CurPanelPicture.Tiff.GammaCorrectEnabled = (frm.GammaValue <> 1.0#)
                CurPanelPicture.Tiff.GammaValue = frm.GammaValue
                CurPanelPicture.Tiff.SaturationValue = frm.SaturationValue

                CurPanelPicture.Tiff.ApplyLevel()

                ' After the pixels change, the image's name is updated and the form text
                ' refreshed, and the DDP method is remembered in settings for the next run.
                CurPanelPicture.Tiff.SetFileNameTiff()
                Call ShowFormText()
                My.Settings.DDPMethod = frm.DDPMethod

                CurPanelPicture.Tiff.DDPEnabled = False
                CurPanelPicture.Tiff.GammaCorrectEnabled = False
                CurPanelPicture.Tiff.GammaValue = 1.0#
                CurPanelPicture.Tiff.SaturationValue = 1.0#
                CurPanelPicture.LevelEnabled = False
            Else
                ' Without DDP, gamma or saturation, only the stretch parameters are copied and
                ' applied, and gamma and saturation are then left at their neutral values.
                If ApplyLevelMode Or frm.chkApplyLevel.Checked Then
                    CurPanelPicture.PushUndoRect(Rectangle.Empty)
                    frm.Tiff.CopyStretchParameter(CurPanelPicture.Tiff)
                    CurPanelPicture.LevelEnabled = True
                    CurPanelPicture.Tiff.ApplyLevel()
                    CurPanelPicture.Tiff.GammaCorrectEnabled = False
                    CurPanelPicture.Tiff.GammaValue = 1.0#
                    CurPanelPicture.Tiff.SaturationValue = 1.0#
                Else
                    CurPanelPicture.PushUndoRect(Rectangle.Empty)

                    frm.Tiff.CopyStretchParameter(CurPanelPicture.Tiff)
                    CurPanelPicture.LevelEnabled = True
                    CurPanelPicture.LevelEnabled = True
                End If
            End If

            ' Waits half a second while still pumping messages, then redraws the panel and clears
            ' the status text.
            Idle(500)
            CurPanelPicture.RefreshImage()
            lblLoadOrSave.Text = ""

            StatusStrip1.Refresh()
            Application.DoEvents()
            Cursor = Cursors.Default
        End If
        ' frm is disposed whether or not the dialog was confirmed.
        frm.Dispose()

        DebugWriteLine("} // cmdLevelStrech ")
    End Sub
    ''' <summary>
    ''' Computes an end time from the current clock and calls DoEvents in a loop until the clock
    ''' passes it. The test sits at the loop's end, so Idle(0) still pumps messages once. Because
    ''' events are processed during the wait, other handlers can run before Idle returns.
    ''' </summary>
    Public Sub Idle(miliseconds As Integer)
        Dim exitTime As Date = Now + New TimeSpan(0, 0, 0, 0, miliseconds)
        Do
            Application.DoEvents()
        Loop While exitTime >= Now
    End Sub


#End Region

#Region "[シェーディング]メニュー"

#Region "[シェーディング画像生成]コマンド"

    ''' <summary>
    ''' Builds a shading image from the current panel's image with frmMakeShadingImage. If the
    ''' dialog is set to make the image only, the result goes to the second panel; otherwise frmFlat
    ''' uses it right away to correct Tiff1 into Tiff3. The form stays in MakeShadingImageForm and
    ''' is not disposed here.
    ''' </summary>
    Private Sub cmdGenerateShading() Handles mnuGenerateShading.Click, tsmGenerateShading.Click, mbtGenerateShading.Click
        If CurPanelPicture.IsEmpty Then Return

        Cursor = Cursors.WaitCursor
        MakeShadingImageForm = New frmMakeShadingImage
        MakeShadingImageForm.SrcTiff = CurPanelPicture.Tiff
        Cursor = Cursors.Default
        If MakeShadingImageForm.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Cursor = Cursors.WaitCursor
            With MakeShadingImageForm
                .ProgressEnabled = True
                ' ProgressEnabled is switched on just before CreateShadingTiff builds the new
                ' image.
                Dim ShadingTiff As cTiff = .CreateShadingTiff()

                If .MakeShadingImageOnly = False Then
                    Cursor = Cursors.Default
                    Dim frm As New frmFlat
                    frm.Init(Tiff1, ShadingTiff)
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Cursor = Cursors.WaitCursor
                        Tiff3 = CurPanelPicture.Tiff.Clone(0)
                        ' This FlatClass lives only for the With block: it is not kept in Flat,
                        ' and no splines are passed to it, unlike cmdShadingCorrect.
                        With New FlatClass(Tiff1, ShadingTiff, Tiff3)
                            .FlatMode = frm.Flat.FlatMode
                            .KeepLuminance = frm.Flat.KeepLuminance

                            .AdjustLevelL = frm.Flat.AdjustLevelL
                            .AdjustLevelR = frm.Flat.AdjustLevelR
                            .AdjustLevelG = frm.Flat.AdjustLevelG
                            .AdjustLevelB = frm.Flat.AdjustLevelB
                            .ExecuteCorrection()
                        End With

                        ' Same level transfer as in cmdShadingCorrect: channels 0 to 3 of the
                        ' dialog's DstTiff limits are copied onto Tiff3 and applied.
                        If frm.ApplyLevelMode Then
                            For ch As Integer = 0 To 3
                                Tiff3.LevelMin(ch) = frm.Flat.DstTiff.LevelMin(ch)
                                Tiff3.LevelMax(ch) = frm.Flat.DstTiff.LevelMax(ch)
                            Next
                            Tiff3.ApplyLevel()
                        End If

                        SetGeneratedFilename(0, 2, eJob.Shading)
                        PanelPicture3.Refresh()
                        TabControl1.SelectedIndex = 2
                        Cursor = Cursors.Default
                        ' Return ends the command once the corrected image is shown; if frmFlat is
                        ' cancelled, the method falls through and ends with nothing changed.
                        Return
                    End If
                Else
                    ' When the second tab is shown and the existing Tiff2 has the same size, only
                    ' pixels whose mask is 0 are overwritten, so masked areas keep the old shading
                    ' data, and the mask is cleared afterwards. In every other case Tiff2 is
                    ' replaced by the new image.
                    If TabControl1.SelectedIndex = 1 Then
                        If Tiff2.Width = ShadingTiff.Width And Tiff2.Height = ShadingTiff.Height Then
                            ' The channel count comes from Tiff2's SamplesPerPixel, while the loop
                            ' bounds use ShadingTiff's size, which matches Tiff2's on this path.
                            For ch As Integer = 0 To Tiff2.SamplesPerPixel - 1
                                For y As Integer = 0 To ShadingTiff.Height - 1
                                    For x As Integer = 0 To ShadingTiff.Width - 1
                                        If Tiff2.GetMask(x, y) = 0 Then
                                            Tiff2.BaseImg(x, y, ch) = ShadingTiff.BaseImg(x, y, ch)
                                        End If
                                    Next
                                Next
                            Next
                            Tiff2.ClearMask()
                        Else
                            Tiff2 = ShadingTiff
                        End If
                    Else
                        Tiff2 = ShadingTiff
                    End If

                    ' The second panel takes the first panel's level, so the shading image is
                    ' displayed with the same stretch.
                    PanelPicture2.LevelEnabled = True
                    PanelPicture2.Level = PanelPicture1.Level

                    ' The name is generated from the current panel's file for panel index 1,
                    ' before the second tab is shown.
                    SetGeneratedFilename(CurIndex, 1, eJob.GenerateShading)
                    PanelPicture2.RefreshImage()

                    TabControl1.SelectedIndex = 1
                    Cursor = Cursors.Default

                End If
            End With
        End If
    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Blurs the whole current image in place using the radius stored in settings. Undo is pushed
    ''' first, and the earlier cursor is restored rather than set to Default.
    ''' </summary>
    Private Sub cmdBliurAll() Handles mnuBlurAll.Click, tsmBlurAll.Click, mbtBlurAll.Click
        Dim oldCursor As Cursor = Cursor

        Cursor = Cursors.WaitCursor
        CurPanelPicture.PushUndoRect()
        Dim BlurClass As New GaussBlurClass(CurPanelPicture.Tiff)
        BlurClass.GaussFilter(My.Settings.BlurRadius, True)
        CurPanelPicture.RefreshImage()
        Cursor = oldCursor
    End Sub
#End Region

    ''' <summary>
    ''' A right click opens the trimming menu while a trim area is being selected; otherwise it
    ''' opens the general context menu, whose load item follows the main menu's load state.
    ''' </summary>
    Private Sub PanelPicture_MouseUp(sender As Object, e As MouseEventArgs) Handles PanelPicture1.MouseUp, PanelPicture2.MouseUp, PanelPicture3.MouseUp
        If e.Button = MouseButtons.Right Then
            If CurPanelPicture.DragMode = EnumDragMode.SelectTrimArea Then
                ' Return stops the general context menu from opening as well.
                ContextMenuStripForTriming.Show(DirectCast(sender, Control), New Point(e.X, e.Y))
                Return
            End If

            ContextMenu1.Enabled = True
            tsmLoad.Enabled = mnuLoad.Enabled
            ContextMenu1.Show(DirectCast(sender, Control), New Point(e.X, e.Y))
        End If
    End Sub

    ''' <summary>
    ''' Tool buttons react only when they become checked, setting the current panel's drag mode;
    ''' unchecking changes nothing, and nothing happens when no panel is current.
    ''' </summary>
    Private Sub mbtHandScroll_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtHandScroll.CheckedChanged
        If mbtHandScroll.Checked Then
            If CurPanelPicture IsNot Nothing Then CurPanelPicture.DragMode = EnumDragMode.HandScroll
        End If
    End Sub
    Private Sub mbtMaskPen_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtMaskPen.CheckedChanged
        ' The mask and unmask pens share the MaskPen drag mode and differ only in MaskMode.
        If mbtMaskPen.Checked Then
            If CurPanelPicture IsNot Nothing Then
                CurPanelPicture.DragMode = EnumDragMode.MaskPen
                CurPanelPicture.MaskMode = eMaskMode.Mask
            End If
        End If
    End Sub
    Private Sub mbtUnmaskPen_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtUnmaskPen.CheckedChanged
        If mbtUnmaskPen.Checked Then
            If CurPanelPicture IsNot Nothing Then
                CurPanelPicture.DragMode = EnumDragMode.MaskPen
                CurPanelPicture.MaskMode = eMaskMode.UnMask
            End If
        End If
    End Sub

    Private Sub mbtRepairBrush_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtRepairBrush.CheckedChanged
        If CurPanelPicture IsNot Nothing Then
            If mbtRepairBrush.Checked Then
                CurPanelPicture.DragMode = EnumDragMode.StarRemovePen
            End If
        End If
    End Sub

    ''' <summary>
    ''' A right click on the repair brush button opens its mode menu at the pointer.
    ''' </summary>
    Private Sub mbtRepairBrush_MouseClick(Sender As Object, e As MouseEventArgs) Handles mbtRepairBrush.MouseClick
        If CurPanelPicture IsNot Nothing Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ContextMenuStripRapairMode.Show(DirectCast(Sender, Control), New Point(e.X, e.Y))
            End If
        End If
    End Sub

    Private Sub mbtBlurPen_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtBlurPen.CheckedChanged
        If CurPanelPicture IsNot Nothing Then
            If mbtBlurPen.Checked Then
                CurPanelPicture.DragMode = EnumDragMode.BlurPen
            End If
        End If
    End Sub

    ''' <summary>
    ''' Entering trim mode first selects the whole image, so the starting selection covers the full
    ''' frame, and then repaints to show it.
    ''' </summary>
    Private Sub mbtTriming_CheckedChanged(Sender As Object, e As EventArgs) Handles mbtTriming.CheckedChanged
        If mbtTriming.Checked Then
            If CurPanelPicture IsNot Nothing Then
                CurPanelPicture.SelectAll()
                CurPanelPicture.DragMode = EnumDragMode.SelectTrimArea
                CurPanelPicture.Refresh()
            End If
        End If
    End Sub

#Region "外部エディタ選択ボタン"

    ''' <summary>
    ''' Saves the image when it has no file yet and opens it in the editor named by My.Settings.Editor;
    ''' Timer1_Tick reloads it when the editor changes the file.
    ''' </summary>
    Private Sub mbtExternalEditor_Click(sender As Object, e As EventArgs) Handles mbtExternalEdit.Click, mnuExternalEdit.Click, tsmExternalEdit.Click
        Dim pp As PanelPicture = CurPanelPicture
        If pp Is Nothing OrElse pp.IsEmpty Then Exit Sub
        ' If the editor path does not exist, the settings dialog is opened once, and the command
        ' stops if the path still does not exist.
        If Not File.Exists(My.Settings.Editor) Then mnuExternalEditorSetting_Click(sender, e)
        If Not File.Exists(My.Settings.Editor) Then Exit Sub
        ' An unsaved image, or one whose file is gone, is saved first; if IsSaved is still False
        ' afterwards, the command ends without starting the editor.
        If Not pp.IsSaved OrElse Not File.Exists(pp.FileName) Then SaveImage(pp)
        If Not pp.IsSaved Then Exit Sub
        ' The write time recorded here is the baseline for detecting a later change to the file;
        ' the two flags mark this panel and turn the check on.
        pp.LastWriteTime = File.GetLastWriteTime(pp.FileName)
        pp.ExternalEditting = True
        CheckExternalEdited = True
        ' The path is wrapped in quotes so that a path with spaces reaches the editor as one
        ' argument; UseShellExecute False starts the editor program directly.
        Process.Start(New ProcessStartInfo(My.Settings.Editor, """" & pp.FileName & """") With {.UseShellExecute = False})
    End Sub

#End Region

#End Region


    ''' <summary>
    ''' The CmdStat handlers below copy one enabled flag onto every control that runs the same
    ''' command: the mnu item, the tsm item and, where one exists, the mbt button.
    ''' </summary>
    Private Sub CmdStat_ChangeToMonoEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.ChangeToMonoEnabledChanged
        mnuChangeToMono.Enabled = Checked
        tsmChangeToMono.Enabled = Checked
    End Sub

    Private Sub CmdStat_ChangeToRGBEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.ChangeToRGBEnabledChanged
        mnuChangeToRGB.Enabled = Checked
        tsmChangeToRGB.Enabled = Checked
    End Sub

    Private Sub CmdStat_SAO_AOO_ConvertEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.SAO_AOO_ConvertEnabledChanged
        mnuSAO_AOO_Convert.Enabled = Checked
        tsmSAO_AOO_Convert.Enabled = Checked
    End Sub

    Private Sub CmdStat_SAO_ColorMappingEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.SAO_ColorMappingEnabledChanged
        mnuColorMapping.Enabled = Checked
        tsmColorMapping.Enabled = Checked
    End Sub

    Private Sub CmdStat_BlurAllEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.BlurAllEnabledChanged
        mbtBlurAll.Enabled = Checked
        mnuBlurAll.Enabled = Checked
        tsmBlurAll.Enabled = Checked
    End Sub
    ''' <summary>
    ''' One flag covers all three rotations and both mirror commands, in both menus.
    ''' </summary>
    Private Sub cmdStat_RotateEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RotateEnabledChanged
        mnuRotate90.Enabled = Checked
        tsmRotate90.Enabled = Checked
        mnuRotate270.Enabled = Checked
        tsmRotate270.Enabled = Checked
        mnuRotate180.Enabled = Checked
        tsmRotate180.Enabled = Checked
        mnuReverseEW.Enabled = Checked
        tsmReverseEW.Enabled = Checked
        mnuReverseNS.Enabled = Checked
        tsmReverseNS.Enabled = Checked
    End Sub
    Private Sub CmdStat_BlurPenEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.BlurPenEnabledChanged
        mbtBlurPen.Enabled = Checked
    End Sub

    Private Sub CmdStat_BlurRadiusEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.BlurRadiusEnabledChanged
        sliBlurRadius.Enabled = Checked
        ' A disabled slider also greys its label: White when enabled, Gray when not. IIf returns
        ' Object, hence the CType back to Color.
        lblBlurRadius.ForeColor = CType(IIf(Checked, Drawing.Color.White, Drawing.Color.Gray), Global.System.Drawing.Color)
    End Sub

    Private Sub CmdStat_CopyTo1EnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.CopyTo1EnabledChanged
        mnuCopyTo1st.Enabled = Checked
        tsmCopyTo1.Enabled = Checked
    End Sub
    Private Sub CmdStat_CopyTo2EnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.CopyTo2EnabledChanged
        mnuCopyTo2nd.Enabled = Checked
        tsmCopyTo2.Enabled = Checked
    End Sub
    Private Sub CmdStat_CopyTo3EnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.CopyTo3EnabledChanged
        mnuCopyTo3rd.Enabled = Checked
        tsmCopyTo3.Enabled = Checked
    End Sub
    Private Sub CmdStat_CorrectGuideErrEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.CorrectGuideErrEnabledChanged
        mbtCorrectGuideErr.Enabled = Checked
        mnuCorrectGuideErr.Enabled = Checked
        tsmCorrectGuideErr.Enabled = Checked
    End Sub

    Private Sub CmdStat_ExternalEditEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.ExternalEditEnabledChanged
        mbtExternalEdit.Enabled = Checked
        mnuExternalEdit.Enabled = Checked
        tsmExternalEdit.Enabled = Checked
    End Sub


    Private Sub CmdStat_ShadingCorrectEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.ShadingCorrectEnabledChanged
        mbtShadingCorrect.Enabled = Checked
        mnuShadingCorrect.Enabled = Checked
        tsmShadingCorrect.Enabled = Checked
    End Sub
    Private Sub CmdStat_GenerateShadingEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.GenerateShadingEnabledChanged
        mbtGenerateShading.Enabled = Checked
        mnuGenerateShading.Enabled = Checked
        tsmGenerateShading.Enabled = Checked
    End Sub
    ''' <summary>
    ''' This flag sets mbtGradient too, which RemoveGradientEnabledChanged leaves untouched.
    ''' </summary>
    Private Sub CmdStat_GradientEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.GradientEnabledChanged
        mbtGradient.Enabled = Checked
        mnuGradient.Enabled = Checked
        tsmGradient.Enabled = Checked
    End Sub
    Private Sub CmdStat_HandScrollEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.HandScrollEnabledChanged
        mbtHandScroll.Enabled = Checked
    End Sub
    Private Sub CmdStat_LevelStretchEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.LevelStretchEnabledChanged
        mbtLevelStretch.Enabled = Checked
        mnuLevelStretch.Enabled = Checked
        tsmLevelStretch.Enabled = Checked
    End Sub
    Private Sub CmdStat_ToneCurveEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.ToneCurveEnabledChanged
        mbtToneCurve.Enabled = Checked
        mnuToneCurve.Enabled = Checked
        tsmToneCurve.Enabled = Checked
    End Sub
    Private Sub CmdStat_FitToReferenceToneEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.FitToReferenceToneEnabledChanged
        mnuFitToReferenceTone.Enabled = Checked
        tsmFitToReferenceTone.Enabled = Checked
    End Sub
    Private Sub CmdStat_LoadEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.LoadEnabledChanged
        mbtLoad.Enabled = Checked
        mnuLoad.Enabled = Checked
        tsmLoad.Enabled = Checked
    End Sub
    Private Sub CmdStat_MaskPenEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.MaskPenEnabledChanged
        mbtMaskPen.Enabled = Checked
    End Sub

    Private Sub CmdStat_PenSizeEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.PenSizeEnabledChanged
        sliPenSize.Enabled = Checked
        ' Same label greying as the blur radius slider.
        lblPenSize.ForeColor = CType(IIf(Checked, Drawing.Color.White, Drawing.Color.Gray), Global.System.Drawing.Color)
    End Sub
    Private Sub CmdStat_PenStyleEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.PenStyleEnabledChanged
        PenStyleIcon1.Enabled = Checked
        lblPenStyle.ForeColor = CType(IIf(Checked, Drawing.Color.White, Drawing.Color.Gray), Global.System.Drawing.Color)
    End Sub
    Private Sub CmdStat_RemoveFringeEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RemoveFringeEnabledChanged
        mnuRemoveFringe.Enabled = Checked
        tsmRemoveFringe.Enabled = Checked
    End Sub

    ''' <summary>
    ''' Sets the same two items as GradientEnabledChanged, so whichever of the two events fires last
    ''' decides their state.
    ''' </summary>
    Private Sub CmdStat_RemoveGradientEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RemoveGradientEnabledChanged
        mnuGradient.Enabled = Checked
        tsmGradient.Enabled = Checked
    End Sub

    Private Sub CmdStat_RemoveStarEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RemoveStarEnabledChanged
        mbtRemoveStar.Enabled = Checked
        mnuRemoveStar.Enabled = Checked
        tsmRemoveStar.Enabled = Checked
    End Sub

    Private Sub CmdStat_RemoveStarPenEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RemoveStarPenEnabledChanged
        mbtRepairBrush.Enabled = Checked
    End Sub

    ''' <summary>
    ''' The save flag also enables the save-as and divided-save items, not only the plain save
    ''' controls.
    ''' </summary>
    Private Sub CmdStat_SaveEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.SaveEnabledChanged
        mbtSave.Enabled = Checked
        mnuSaveAs.Enabled = Checked
        tsmSave.Enabled = Checked
        tsmDivideSave.Enabled = Checked
    End Sub

    Private Sub CmdStat_RGBSaveEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RGBSaveEnabledChanged
        tsmRGBSave.Enabled = Checked
    End Sub

    ''' <summary>
    ''' Star detection also gates the mnuRemoveStarByStarNetPP and tsmRemoveStarByStarNetPP items.
    ''' </summary>
    Private Sub CmdStat_StarDetectEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.StarDetectEnabledChanged
        mbtStarDetect.Enabled = Checked
        mnuStarDetect.Enabled = Checked
        tsmStarDetect.Enabled = Checked
        mnuRemoveStarByStarNetPP.Enabled = Checked
        tsmRemoveStarByStarNetPP.Enabled = Checked
    End Sub

    ''' <summary>
    ''' The star mask and reversed star mask items share one flag.
    ''' </summary>
    Private Sub CmdStat_StarMaskEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.StarMaskEnabledChanged
        mnuStarMask.Enabled = Checked
        tsmStarMask.Enabled = Checked
        mnuStarMaskRev.Enabled = Checked
        tsmStarMaskRev.Enabled = Checked
    End Sub
    Private Sub CmdStat_StarOnlyEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.StarOnlyEnabledChanged
        mnuStarOnly.Enabled = Checked
        tsmStarOnly.Enabled = Checked
    End Sub
    Private Sub CmdStat_StarSharpEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.StarSharpEnabledChanged
        mbtStarSharp.Enabled = Checked
        mnuStarSharp.Enabled = Checked
        tsmStarSharp.Enabled = Checked
    End Sub
    Private Sub CmdStat_StarSoftEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.StarSoftEnabledChanged
        mbtStarSoft.Enabled = Checked
        mnuStarSoft.Enabled = Checked
        tsmStarSoft.Enabled = Checked
    End Sub
    Private Sub CmdStat_TrimingEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.TrimingEnabledChanged
        mbtTriming.Enabled = Checked
    End Sub
    Private Sub CmdStat_UnMaskPenEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.UnMaskPenEnabledChanged
        mbtUnmaskPen.Enabled = Checked
    End Sub
    Private Sub CmdStat_QualityChartEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.QualityChartEnabledChanged
        mnuQualityChart.Enabled = Checked
        tsmQualtyChart.Enabled = Checked
    End Sub
    Private Sub CmdStat_CreateSatImage(sender As Object, Checked As Boolean) Handles CmdStat.CreateSatImageEnabledChanged
        mnuCreateSatImage.Enabled = Checked
        tsmCreateSatImage.Enabled = Checked
    End Sub
    ''' <summary>
    ''' Restoring saturation has all three controls, set here from one flag.
    ''' </summary>
    Private Sub CmdStat_RestoreSaturationEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.RestoreSaturationEnabledChanged
        tsmRestoreSaturation.Enabled = Checked
        mnuRestoreSaturation.Enabled = Checked
        mbtRestoreSaturation.Enabled = Checked
    End Sub
    Private Sub CmdStat_MakeEdgeImageEnabledChanged(sender As Object, Checked As Boolean) Handles CmdStat.MakeEdgeImageEnabledChanged
        mnuMakeEdgeTiff.Enabled = Checked
        tsmMakeEdgeTiff.Enabled = Checked
    End Sub


#Region "トリミング"

    ''' <summary>
    ''' Crops the current panel to its selected rectangle, and crops every other non-empty panel of
    ''' the same size the same way, so the panels stay aligned pixel for pixel. A selection that is
    ''' empty, or that covers the whole image starting at 0,0, changes nothing and just returns to
    ''' hand scroll.
    ''' </summary>
    Private Sub tsmTriming_Click(sender As Object, e As EventArgs) Handles tsmTriming.Click
        If (CurPanelPicture.Tiff.Width = CurPanelPicture.SelectedImgRect.Width And CurPanelPicture.Tiff.Height = CurPanelPicture.SelectedImgRect.Height And CurPanelPicture.SelectedImgRect.X = 0 And CurPanelPicture.SelectedImgRect.Y = 0) Or CurPanelPicture.SelectedImgRect.IsEmpty Then
            mbtHandScroll.Checked = True
            Exit Sub
        End If
        Dim TrimimgList As New List(Of Integer)
        TrimimgList.Add(CurIndex)

        For i As Integer = 0 To 2

            If i <> CurIndex Then
                If Not PanelPictures(i).IsEmpty Then
                    ' Sizes are compared through TiffSizeString, so panels of a different size are
                    ' left uncropped.
                    If PanelPictures(i).TiffSizeString = CurPanelPicture.TiffSizeString Then
                        TrimimgList.Add(i)
                    End If
                End If
            End If
        Next

        For Each i As Integer In TrimimgList
            ' Each panel pushes its own undo before its image is replaced.
            PanelPictures(i).PushUndoRect()
            ' The current panel's rectangle is used for every panel, and each crop is a new cTiff
            ' that keeps the old file name.
            Dim TrimImg As cTiff = PanelPictures(i).Tiff.Crop(CurPanelPicture.SelectedImgRect, False)

            TrimImg.FileName = PanelPictures(i).Tiff.FileName
            ' The shared Tiff1, Tiff2 and Tiff3 fields are pointed at the new image too, since
            ' other commands read them directly.
            If i = 0 Then Tiff1 = TrimImg
            If i = 1 Then Tiff2 = TrimImg
            If i = 2 Then Tiff3 = TrimImg
            PanelPictures(i).Tiff = TrimImg
            PanelPictures(i).RefreshImage()

            ' The file-name handler is called by hand for each cropped panel.
            PanelPicture_FileNameChanged(PanelPictures(i), New EventArgs)
        Next
        ' Checking the hand scroll button ends trim mode, because its handler sets the drag mode
        ' to HandScroll.
        mbtHandScroll.Checked = True
    End Sub

#End Region

#Region "モノクロ"

    ''' <summary>
    ''' Converts the current image to grayscale in place and swaps the enabled state of the two
    ''' conversion commands, so only the opposite one stays available.
    ''' </summary>
    Private Sub ChangeToMono(sender As Object, e As EventArgs) Handles tsmChangeToMono.Click, mnuChangeToMono.Click
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the conversion starts.
        Application.DoEvents()
        CurPanelPicture.Tiff.ChangeToGrayScale()
        Cursor = Cursors.Default
        CurPanelPicture.Redraw()
        CmdStat.ChangeToMonoEnabled = False
        CmdStat.ChangeToRGBEnabled = True
        ' Unsaved, and the file label and every item that depends on the sample count follow the
        ' new image.
        CurPanelPicture.IsSaved = False
        PanelPicture_FileNameChanged(CurPanelPicture, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Unlike ChangeToMono, no Redraw is called before the file-name handler runs.
    ''' </summary>
    Private Sub ChangeToRGB(sender As Object, e As EventArgs) Handles tsmChangeToRGB.Click, mnuChangeToRGB.Click
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        CurPanelPicture.Tiff.ChangeToRGBColor()
        Cursor = Cursors.Default
        CmdStat.ChangeToMonoEnabled = True
        CmdStat.ChangeToRGBEnabled = False
        CurPanelPicture.IsSaved = False
        PanelPicture_FileNameChanged(CurPanelPicture, EventArgs.Empty)
    End Sub

#End Region

#Region "SAO AOO 特殊変換"
    ''' <summary>
    ''' Runs only on 3-sample images. The two AOO blend settings are saved, forced to 100 while the
    ''' dialog runs, and put back afterwards whether or not the dialog was confirmed, so the user's
    ''' stored blends are not changed by this conversion.
    ''' </summary>
    Private Sub SAO_AOO_Convert(sender As Object, e As EventArgs) Handles tsmSAO_AOO_Convert.Click, mnuSAO_AOO_Convert.Click

        If CurPanelPicture.Tiff.SamplesPerPixel = 3 Then
            Cursor = Cursors.WaitCursor
            Dim strHaRatio As Single = My.Settings.AOO_R_Ha_blend
            Dim strOIIIRatio As Single = My.Settings.AOO_G_OIII_blend
            My.Settings.AOO_R_Ha_blend = 100
            My.Settings.AOO_G_OIII_blend = 100

            Dim frm As New frmColorMapping
            frm.Init(CurPanelPicture.Tiff)
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Cursor = Cursors.WaitCursor
                ' The output goes to Tiff3, cloned from the current image, while the mapping reads
                ' the unchanged original; ClearBmpBuf is called on the result before the third
                ' panel redraws.
                Tiff3 = CurPanelPicture.Tiff.Clone(0)
                frm.ApplyCustomColorMapping(Tiff3, CurPanelPicture.Tiff)
                Tiff3.ClearBmpBuf()
                SetGeneratedFilename(CurIndex, 2, eJob.ColorMapping)
                PanelPicture3.Redraw()
                ' CurIndex moves to the third panel, so later commands act on the mapped result.
                CurIndex = 2
            End If
            Cursor = Cursors.Default
            My.Settings.AOO_R_Ha_blend = strHaRatio
            My.Settings.AOO_G_OIII_blend = strOIIIRatio
            frm.Dispose()
        End If
    End Sub
#End Region

#Region "タブページのサイズを同一とする"

    ''' <summary>
    ''' Keeps all three tab pages the same size whenever the first one is resized; only TabPage1's
    ''' resizing is watched.
    ''' </summary>
    Private Sub TabPage1_SizeChanged(sender As Object, e As EventArgs) Handles TabPage1.SizeChanged
        TabPage2.Size = TabPage1.Size
        TabPage3.Size = TabPage1.Size
    End Sub

#End Region

End Class

Imports System.IO

''' <summary>
''' Panel access, loading and naming, the command status, progress, the form's start and end,
''' and the star, copy, zoom and external-editor menu items.
''' </summary>
Partial Public Class MainForm
    Inherits Form

    ' Read before InitializeComponent, whose slider values would overwrite these settings.
    Private ReadOnly StartPenSize As Integer = My.Settings.PenSize
    Private ReadOnly StartBlurRadius As Integer = My.Settings.BlurRadius
    Private WaitCursorCount As Integer = 0
    Private ProgressBusy As Boolean = False
    Private LastProgressTick As Integer = 0

#Region "パネルと画像"

    ''' <summary>
    ''' The panel of the selected tab; Nothing while InitializeComponent runs.
    ''' </summary>
    Public ReadOnly Property CurPanelPicture As PanelPicture
        Get
            If TabControl1 Is Nothing OrElse PanelPictures(0) Is Nothing OrElse TabControl1.SelectedIndex < 0 Then Return Nothing
            Return PanelPictures(TabControl1.SelectedIndex)
        End Get
    End Property

    ''' <summary>
    ''' The selected tab. Setting it selects the tab and refreshes the status even when unchanged.
    ''' </summary>
    Public Property CurIndex As Integer
        Get
            Return TabControl1.SelectedIndex
        End Get
        Set(value As Integer)
            If TabControl1.SelectedIndex = value Then
                TabControl1_SelectedIndexChanged(Me, EventArgs.Empty)
            Else
                TabControl1.SelectedIndex = value
            End If
        End Set
    End Property

    Public Property Tiff1 As cTiff
        Get
            Return PanelPicture1.Tiff
        End Get
        Set(value As cTiff)
            PanelPicture1.Tiff = value
        End Set
    End Property

    Public Property Tiff2 As cTiff
        Get
            Return PanelPicture2.Tiff
        End Get
        Set(value As cTiff)
            PanelPicture2.Tiff = value
        End Set
    End Property

    Public Property Tiff3 As cTiff
        Get
            Return PanelPicture3.Tiff
        End Get
        Set(value As cTiff)
            PanelPicture3.Tiff = value
        End Set
    End Property

    ''' <summary>
    ''' The side of the square that the pixel information averages over (1, 3, 7 or 15).
    ''' </summary>
    Private Property SampleSqureSize As Integer
        Get
            Return mSampleSqureSize
        End Get
        Set(value As Integer)
            mSampleSqureSize = value
            For Each pp As PanelPicture In PanelPictures
                If pp IsNot Nothing Then pp.SampleSqureSize = value
            Next
            My.Settings.SampleSqureSize = value
        End Set
    End Property

    ''' <summary>
    ''' Loads a file into the tab Index and selects it. Returns 0, or -1 when the file cannot be
    ''' read.
    ''' </summary>
    Public Function LoadImage(FileName As String, Index As Integer, Optional ToMono As Boolean = False) As Integer
        SetWaitCursor()
        Try
            Dim t As cTiff = Nothing
            If File.Exists(FileName) Then t = New cTiff(FileName, False, False)
            If t Is Nothing OrElse t.IsEmpty Then
                MsgBox(FileName & "が読み込めませんでした。", MsgBoxStyle.Exclamation)
                Return -1
            End If
            If ToMono AndAlso t.SamplesPerPixel = 3 Then t.ChangeToGrayScale()
            Dim pp As PanelPicture = PanelPictures(Index)
            ' A reload of the same size keeps the zoom and scroll position.
            Dim sameSize As Boolean = pp.IsnotEmpty AndAlso pp.Tiff.Size = t.Size
            pp.LevelEnabled = True
            pp.Tiff = t
            pp.ClearUndo()
            pp.FileName = FileName
            pp.IsSaved = True
            pp.LastWriteTime = File.GetLastWriteTime(FileName)
            pp.ExternalEditting = False
            If sameSize Then pp.Redraw() Else pp.ZoomFit()
            My.Settings.RecentPath = Path.GetDirectoryName(FileName)
            mSeizoKenshutuZumi = False
            mSeizoShokyoZumi = False
            CurIndex = Index
            Return 0
        Finally
            ResetWaitCursor()
        End Try
    End Function

    ''' <summary>
    ''' Puts a deep copy of the current image into tab dst, without changing the current tab.
    ''' </summary>
    Private Sub CopyTo(dst As Integer)
        PanelPictures(dst).LevelEnabled = CurPanelPicture.LevelEnabled
        PanelPictures(dst).Tiff = CurPanelPicture.Tiff.Clone(False)
        SetGeneratedFilename(CurIndex, dst, eJob.Copy)
        PanelPictures(dst).Redraw()
    End Sub

    ''' <summary>
    ''' Names the image now in dstIndex after the source tab's file and the job, e.g.
    ''' "m31_StarMask.tif", and marks it unsaved.
    ''' </summary>
    Private Sub SetGeneratedFilename(srcIndex As Integer, dstIndex As Integer, job As eJob)
        Dim src As String = PanelPictures(srcIndex).FileName
        If src = "" Then src = "untitled"
        ' Unsaved first: the FileName setter's event shows the title.
        PanelPictures(dstIndex).IsSaved = False
        PanelPictures(dstIndex).FileName = Path.Combine(Path.GetDirectoryName(src), Path.GetFileNameWithoutExtension(src) & "_" & job.ToString & ".tif")
    End Sub

#End Region

#Region "状態表示"

    ''' <summary>
    ''' Sets every command flag from the panels' state; the CmdStat handlers enable the items.
    ''' </summary>
    Private Sub ChangeStatus()
        If CurPanelPicture Is Nothing Then Exit Sub
        Dim cur As Boolean = CurPanelPicture.IsnotEmpty
        Dim p0 As Boolean = PanelPicture1.IsnotEmpty
        Dim p1 As Boolean = PanelPicture2.IsnotEmpty
        Dim same As Boolean = p0 AndAlso p1 AndAlso Tiff1.Size = Tiff2.Size
        Dim spp As Integer = If(cur, CurPanelPicture.Tiff.SamplesPerPixel, 0)
        Dim pen As Boolean = CurIndex = 1 AndAlso p1
        With CmdStat
            .LoadEnabled = True
            .SaveEnabled = cur
            .RGBSaveEnabled = spp = 3
            .GenerateShadingEnabled = cur
            .StarDetectEnabled = cur
            .LevelStretchEnabled = cur
            .ToneCurveEnabled = cur
            .FitToReferenceToneEnabled = cur
            .ExternalEditEnabled = cur
            .BlurAllEnabled = cur
            .GradientEnabled = cur
            .RemoveGradientEnabled = cur
            .QualityChartEnabled = cur
            .AddCaptionEnabled = cur
            .RotateEnabled = cur
            .MakeEdgeImageEnabled = cur
            .HandScrollEnabled = cur
            .TrimingEnabled = cur
            .ShadingCorrectEnabled = p0 AndAlso p1
            .CorrectGuideErrEnabled = p0
            .RestoreSaturationEnabled = same
            .StarMaskEnabled = same
            .StarOnlyEnabled = same
            .StarSharpEnabled = same
            .StarSoftEnabled = p1
            .RemoveStarEnabled = p1 AndAlso (mSeizoKenshutuZumi OrElse Array.Exists(Tiff2.MaskBuffer, Function(m) m <> 0))
            .CreateSatImageEnabled = spp = 3
            .ChangeToMonoEnabled = spp = 3
            .SAO_AOO_ConvertEnabled = spp = 3
            .SAO_ColorMappingEnabled = spp = 3
            .RemoveFringeEnabled = spp = 3
            .ChangeToRGBEnabled = spp = 1
            .CopyTo1Enabled = cur AndAlso CurIndex <> 0
            .CopyTo2Enabled = cur AndAlso CurIndex <> 1
            .CopyTo3Enabled = cur AndAlso CurIndex <> 2
            .MaskPenEnabled = pen
            .UnMaskPenEnabled = pen
            .RemoveStarPenEnabled = pen
            .BlurPenEnabled = pen
            .PenSizeEnabled = pen
            .PenStyleEnabled = pen
            .BlurRadiusEnabled = pen
        End With
        If Not pen AndAlso (mbtMaskPen.Checked OrElse mbtUnmaskPen.Checked OrElse mbtRepairBrush.Checked OrElse mbtBlurPen.Checked) Then mbtHandScroll.Checked = True
        mnuAddCaption.Enabled = cur
        tsmAddCaption.Enabled = cur
        mnuReload.Enabled = cur
        mnuDebayer.Enabled = spp = 1
        tsmDebayer.Enabled = spp = 1
        mnuAOO2SAO.Enabled = spp = 3
        tsmAOO2SAO.Enabled = spp = 3
        tsmRGBChannelMixer.Enabled = spp = 3
        tsmRGBChannelMixer2.Enabled = spp = 3
        mnuBaseLevelStretch.Enabled = cur
        tsmBaseLevelStretch.Enabled = cur
        mnuBaseLevelStretch.Checked = cur AndAlso CurPanelPicture.Tiff.BaseLevelStretched
        tsmBaseLevelStretch.Checked = mnuBaseLevelStretch.Checked
        ShowFormText()
    End Sub

    ''' <summary>
    ''' The title shows the current file, with " *" while it is unsaved, and lblVersion the version.
    ''' </summary>
    Private Sub ShowFormText()
        Dim pp As PanelPicture = CurPanelPicture
        Dim title As String = "FlatAide Pro"
        If pp IsNot Nothing AndAlso pp.IsnotEmpty Then title &= " - " & Path.GetFileName(pp.FileName) & If(pp.IsSaved, "", " *")
        Text = title
        With My.Application.Info.Version
            lblVersion.Text = $"ver {.Major}.{.Minor}.{.Build}"
        End With
    End Sub

    ''' <summary>
    ''' Begin/End pairs nest (a load refreshes the image), so only the outermost Reset restores.
    ''' </summary>
    Private Sub SetWaitCursor()
        If WaitCursorCount = 0 Then OldCursor = Cursor
        WaitCursorCount += 1
        Cursor = Cursors.WaitCursor
        CurPanelPicture?.SetWaitCursor()
    End Sub

    Private Sub ResetWaitCursor()
        If WaitCursorCount > 0 Then WaitCursorCount -= 1
        If WaitCursorCount > 0 Then Exit Sub
        Cursor = OldCursor
        CurPanelPicture?.ResetWaitCursor()
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabControl1.SelectedIndexChanged
        If CurPanelPicture Is Nothing Then Exit Sub
        ' The checked palette tool applies to the panel that is now current; each acts only when checked.
        mbtHandScroll_CheckedChanged(Me, e)
        mbtMaskPen_CheckedChanged(Me, e)
        mbtUnmaskPen_CheckedChanged(Me, e)
        mbtRepairBrush_CheckedChanged(Me, e)
        mbtBlurPen_CheckedChanged(Me, e)
        mbtTriming_CheckedChanged(Me, e)
        PanelPicture_PictureLocationChanged(CurPanelPicture, CurPanelPicture.PictureLocation)
        lblZoom.Text = Format(CurPanelPicture(-1, -1), "0%")
        ' Sets the status labels and calls ChangeStatus, which shows the title.
        PanelPicture_FileNameChanged(CurPanelPicture, EventArgs.Empty)
    End Sub

    Private Sub PanelPicture_MaskEdited(sender As Object) Handles PanelPicture1.MaskEdited, PanelPicture2.MaskEdited, PanelPicture3.MaskEdited
        ' The work image's mask decides whether star removal can run.
        ChangeStatus()
    End Sub

#End Region

#Region "進捗表示"

    ''' <summary>
    ''' Public: frmProgress asks the main form to stop the running job.
    ''' </summary>
    Public Sub RequestCancel()
        request_cancel = True
    End Sub

    ''' <summary>
    ''' A second start without an end (cEdge does that) just starts the panel again.
    ''' </summary>
    Private Sub ProgressStartHandler(Description As String, min As Integer, max As Integer, Abortable As Boolean, Percent As Boolean)
        If InvokeRequired Then Exit Sub
        request_cancel = False
        With ProgressPanel1
            .Reset()
            .Minimum = min
            .Maximum = Math.Max(max, min + 1)
            .Abortable = Abortable
            .Percent = Percent
            .Description1 = Description
            .Description2 = ""
            .Value = min
            .Visible = True
            .Refresh()
        End With
        If Not ProgressBusy Then SetWaitCursor()
        ProgressBusy = True
    End Sub

    ''' <summary>
    ''' Safe from worker threads: off the UI thread only the cancel flag is read.
    ''' </summary>
    Private Sub ProgressHandler(Description As String, value As Integer, ByRef Cancel As Boolean)
        If Not InvokeRequired Then
            With ProgressPanel1
                .Value = Math.Min(Math.Max(value, .Minimum), .Maximum)
                If Description <> "" Then .Description1 = Description
                ' Painting and the cancel button's click are let through at most ten times a second.
                If Math.Abs(Environment.TickCount - LastProgressTick) > 100 Then
                    LastProgressTick = Environment.TickCount
                    .Refresh()
                    Application.DoEvents()
                End If
            End With
        End If
        Cancel = Cancel OrElse request_cancel OrElse ProgressPanel1.CancelRequested
    End Sub

    Private Sub ProgressEndHandler()
        If InvokeRequired Then Exit Sub
        ProgressPanel1.Visible = False
        ProgressPanel1.Description1 = ""
        If ProgressBusy Then ResetWaitCursor()
        ProgressBusy = False
        request_cancel = False
    End Sub

    Private Sub Edge_ProgressStart(Description As String, min As Integer, max As Integer, Abortable As Boolean, percent As Boolean) Handles Edge.ProgressStart, CorrectGuideErr.ProgressStart, RestoreStaturation.ProgressStart
        ProgressStartHandler(Description, min, max, Abortable, percent)
    End Sub

    Private Function Edge_Progress(Description As String, value As Integer, ByRef Cancel As Boolean) As Boolean Handles Edge.Progress, CorrectGuideErr.Progress, RestoreStaturation.Progress
        ProgressHandler(Description, value, Cancel)
        Return Cancel
    End Function

    Private Sub Edge_ProgressEnd() Handles Edge.ProgressEnd, CorrectGuideErr.ProgressEnd, RestoreStaturation.ProgressEnd
        ProgressEndHandler()
    End Sub

#End Region

#Region "開始と終了"

    Private Sub MainForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        PanelPictures = {PanelPicture1, PanelPicture2, PanelPicture3}
        If My.Settings.UpdateRequired Then
            My.Settings.Upgrade()
            My.Settings.UpdateRequired = False
        End If
        Dim saved As New Rectangle(My.Settings.MainWindowPos, My.Settings.MainWindowSize)
        If Not saved.Size.IsEmpty AndAlso Screen.AllScreens.Any(Function(s) s.WorkingArea.IntersectsWith(saved)) Then Bounds = saved
        mnuAutoReload.Checked = My.Settings.AutoReload
        tsmFitsNeverAutoBaseLevel.Checked = My.Settings.FitsNeverAutoBaseLevel
        cTiff.FitsNeverAutoBaseLevel = My.Settings.FitsNeverAutoBaseLevel
        Select Case My.Settings.SampleSqureSize
            Case 3 : mnu3PixelSqure_Click(Me, e)
            Case 7 : mnu7PixelSqure_Click(Me, e)
            Case 15 : mnu15PixelSqure_Click(Me, e)
            Case Else : mnu1PixelSqure_Click(Me, e)
        End Select
        sliPenSize.Value = StartPenSize
        sliBlurRadius.Value = StartBlurRadius
        sliPenSize_ValueChanged(Me, e)
        sliBlurRadius_ValueChanged(Me, e)
        PanelPicture2.PenStyle = PenStyleIcon1.PenStyle
        PanelPicture.RepairMode = RepairMode
        tsmAdmin.Visible = SerealClass.IsAdmin()
        TabControl1.SelectedIndex = 0
        TabControl1_SelectedIndexChanged(Me, e)
        Timer1.Start()
    End Sub

    Private Sub MainForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' 設定をすべて初期化 restarts through Application.Restart: the reset settings must stay as saved.
        If e.CloseReason = CloseReason.ApplicationExitCall Then Exit Sub
        Dim tabnames As String() = {"元画像", "作業画像", "最終画像"}
        For i As Integer = 0 To 2
            If PanelPictures(i).IsnotEmpty AndAlso Not PanelPictures(i).IsSaved Then
                Select Case MsgBox(tabnames(i) & "は変更されています。" & vbCrLf & "保存してから終了しますか?", MsgBoxStyle.YesNoCancel)
                    Case MsgBoxResult.Yes : SaveImage(PanelPictures(i))
                    Case MsgBoxResult.Cancel
                        e.Cancel = True
                        Exit Sub
                End Select
            End If
        Next
        Timer1.Stop()
        Dim b As Rectangle = If(WindowState = FormWindowState.Normal, Bounds, RestoreBounds)
        My.Settings.MainWindowPos = b.Location
        My.Settings.MainWindowSize = b.Size
        ' MyType WindowsFormsWithCustomSubMain does not save My.Settings by itself.
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' The keys the View menu names: / 等倍, * 画面に合わせる, + 拡大, - 縮小.
    ''' </summary>
    Private Sub MainForm_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        Dim c As Control = ActiveControl
        While TypeOf c Is ContainerControl AndAlso DirectCast(c, ContainerControl).ActiveControl IsNot Nothing
            c = DirectCast(c, ContainerControl).ActiveControl
        End While
        If TypeOf c Is TextBoxBase Then Exit Sub
        Select Case e.KeyChar
            Case "/"c : cmdZoom100(sender, e)
            Case "*"c : cmdZoomFit(sender, e)
            Case "+"c : cmdZoomUp(sender, e)
            Case "-"c : cmdZoomDown(sender, e)
            Case Else : Exit Sub
        End Select
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Esc asks the running job to stop; Ctrl+Z undoes on the current panel.
    ''' </summary>
    Private Sub MainForm_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.Escape Then RequestCancel()
        If e.Control AndAlso e.KeyCode = Keys.Z AndAlso CurPanelPicture IsNot Nothing AndAlso CurPanelPicture.CanUndo Then
            CurPanelPicture.PopUndo()
            ChangeStatus()
        End If
    End Sub

#End Region

#Region "表示・コピー"

    Private Sub cmdZoom100(sender As Object, e As EventArgs) Handles mnuZoom100.Click, btnZoom100.Click
        If CurPanelPicture IsNot Nothing AndAlso CurPanelPicture.IsnotEmpty Then CurPanelPicture.Zoom100()
    End Sub

    Private Sub cmdZoomFit(sender As Object, e As EventArgs) Handles mnuZoomFit.Click, btnZoomFit.Click
        If CurPanelPicture IsNot Nothing AndAlso CurPanelPicture.IsnotEmpty Then CurPanelPicture.ZoomFit()
    End Sub

    Private Sub cmdZoomUp(sender As Object, e As EventArgs) Handles mnuZoomUp.Click, btnZoomUp.Click
        If CurPanelPicture IsNot Nothing AndAlso CurPanelPicture.IsnotEmpty Then CurPanelPicture.ZoomUp()
    End Sub

    Private Sub cmdZoomDown(sender As Object, e As EventArgs) Handles mnuZoomDown.Click, btnZoomDown.Click
        If CurPanelPicture IsNot Nothing AndAlso CurPanelPicture.IsnotEmpty Then CurPanelPicture.ZoomDown()
    End Sub

    ''' <summary>
    ''' Copies the current image to another tab; onto an image of the same size through the
    ''' blend dialog. The target tab then becomes current.
    ''' </summary>
    Private Sub cmdCopyTo(sender As Object, e As EventArgs) Handles mnuCopyTo1st.Click, tsmCopyTo1.Click, mnuCopyTo2nd.Click, tsmCopyTo2.Click, mnuCopyTo3rd.Click, tsmCopyTo3.Click
        Dim dst As Integer = If(sender Is mnuCopyTo1st OrElse sender Is tsmCopyTo1, 0, If(sender Is mnuCopyTo2nd OrElse sender Is tsmCopyTo2, 1, 2))
        If CurPanelPicture.IsEmpty OrElse dst = CurIndex Then Exit Sub
        Dim target As PanelPicture = PanelPictures(dst)
        If target.IsnotEmpty AndAlso target.Tiff.Size = CurPanelPicture.Tiff.Size Then
            CopyForm = New frmBlendCopy
            CopyForm.Init(CurPanelPicture.Tiff, target.Tiff)
            If CopyForm.ShowDialog() <> DialogResult.OK Then Exit Sub
            target.PushUndoRect()
            CopyForm.BlendCopy(CurPanelPicture.Tiff, target.Tiff, target.Tiff, CopyForm.CopyMode, CopyForm.BlendRatio)
            target.Tiff.ClearBmpBuf()
            SetGeneratedFilename(CurIndex, dst, eJob.Copy)
            target.Redraw()
        Else
            CopyTo(dst)
        End If
        CurIndex = dst
    End Sub

    Private Sub mnuReload_Click(sender As Object, e As EventArgs) Handles mnuReload.Click
        If CurPanelPicture.IsnotEmpty Then LoadImage(CurPanelPicture.FileName, CurIndex, False)
    End Sub

    Private Sub 断面値ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 断面値ToolStripMenuItem.Click
        frmDanmen.RefTiff = CurPanelPicture.Tiff
        frmDanmen.Show()
    End Sub

    Private Sub キャンセルToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles キャンセルToolStripMenuItem.Click
        mbtHandScroll.Checked = True
    End Sub

#End Region

#Region "星像・外部プログラム"

    ''' <summary>
    ''' Detects the stars of the current image (copied into the work tab when another tab is
    ''' current) into the work image's mask, with the star-detection settings.
    ''' </summary>
    Private Sub cmdStarDetect(sender As Object, e As EventArgs) Handles mnuStarDetect.Click, tsmStarDetect.Click, mbtStarDetect.Click
        If CurPanelPicture Is Nothing OrElse CurPanelPicture.IsEmpty Then Exit Sub
        Dim src As Integer = CurIndex
        If src <> 1 Then CopyTo(1)
        SetWaitCursor()
        Tiff2.ClearMask()
        Edge.SmallStarSensitive = My.Settings.EdgeThreshold
        Edge.BrightStarSensitive = My.Settings.StarThreshold
        Edge.MinimumStarSize = My.Settings.MinimumStarSize
        Edge.MaximumStarSize = My.Settings.MaximumStarSize
        Edge.ExpandDots = My.Settings.ExtendDots
        Edge.IsAutoExpandDots = My.Settings.AutoExpandDots
        Edge.AutoExpandDotsPercent = My.Settings.AutoExpandDotsPercent
        Edge.MaxAutoExpandDots = My.Settings.MaxAutoExpandDots
        Edge.Channel = My.Settings.EdgeChannel
        Edge.Tiff = Tiff2
        Edge.MakeEdge(False)
        mSeizoKenshutuZumi = True
        PanelPicture2.ShowMask = True
        Tiff2.ClearBmpBuf()
        SetGeneratedFilename(src, 1, eJob.StarDetect)
        PanelPicture2.Redraw()
        CurIndex = 1
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Erases the detected stars of the work image. The mask is put back afterwards, because the
    ''' soft-filter and guide-error jobs read the star areas from it, but no longer drawn.
    ''' </summary>
    Private Sub cmdRemoveStar(sender As Object, e As EventArgs) Handles mnuRemoveStar.Click, tsmRemoveStar.Click, mbtRemoveStar.Click
        If PanelPicture2.IsEmpty Then Exit Sub
        SetWaitCursor()
        PanelPicture2.PushUndoRect()
        Dim mask As Byte() = DirectCast(Tiff2.MaskBuffer.Clone, Byte())
        Edge.Tiff = Tiff2
        Edge.RepairMode = RepairMode
        If Edge.RemoveStar(New Rectangle(0, 0, Tiff2.Width, Tiff2.Height)) Then mSeizoShokyoZumi = True
        Tiff2.MaskBuffer = mask
        PanelPicture2.ShowMask = False
        Tiff2.ClearBmpBuf()
        SetGeneratedFilename(1, 1, eJob.StarRemove)
        PanelPicture2.Redraw()
        CurIndex = 1
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Sharpens the stars: the original (tab 0) against the star-free work image (tab 1) into tab 2.
    ''' </summary>
    Private Sub cmdStarSharp(sender As Object, e As EventArgs) Handles mnuStarSharp.Click, tsmStarSharp.Click, mbtStarSharp.Click
        If PanelPicture1.IsEmpty OrElse PanelPicture2.IsEmpty OrElse Tiff1.Size <> Tiff2.Size Then
            MsgBox("元画像と作業画像(星像消去済み)は同一サイズである必要があります")
            Exit Sub
        End If
        SetWaitCursor()
        With My.Settings
            Edge.StarSharp(Tiff1, Tiff2, Tiff3, .StarSharpLevelR, .StarSharpLevelG, .StarSharpLevelB, .StarBrightLevelR, .StarBrightLevelG, .StarBrightLevelB)
        End With
        SetGeneratedFilename(0, 2, eJob.StarSharp)
        PanelPicture3.Redraw()
        CurIndex = 2
        ResetWaitCursor()
    End Sub

    Private Sub cmdStarMask(sender As Object, e As EventArgs) Handles mnuStarMask.Click, tsmStarMask.Click, mnuStarMaskRev.Click, tsmStarMaskRev.Click
        If PanelPicture1.IsEmpty OrElse PanelPicture2.IsEmpty OrElse Tiff1.Size <> Tiff2.Size Then
            MsgBox("元画像と作業画像(星像消去済み)は同一サイズである必要があります")
            Exit Sub
        End If
        MakeStarMaskGray(sender Is mnuStarMaskRev OrElse sender Is tsmStarMaskRev)
    End Sub

    Private Sub cmdMakeEdgeTiff(sender As Object, e As EventArgs) Handles mnuMakeEdgeTiff.Click, tsmMakeEdgeTiff.Click
        If CurPanelPicture Is Nothing OrElse CurPanelPicture.IsEmpty Then Exit Sub
        SetWaitCursor()
        Dim src As Integer = CurIndex
        Tiff3 = Edge.MakeEdgeTiff(CurPanelPicture.Tiff)
        SetGeneratedFilename(src, 2, eJob.EdgeImage)
        PanelPicture3.Redraw()
        CurIndex = 2
        ResetWaitCursor()
    End Sub

    ''' <summary>
    ''' Reduces the blue halo: around each bright star that cReduceHalo finds, blue is lowered to
    ''' the larger of red and green within twice the search radius.
    ''' </summary>
    Private Sub cmdRemoveFringe(sender As Object, e As EventArgs) Handles mnuRemoveFringe.Click, tsmRemoveFringe.Click
        If CurPanelPicture Is Nothing OrElse CurPanelPicture.IsEmpty OrElse CurPanelPicture.Tiff.SamplesPerPixel <> 3 Then Exit Sub
        Dim t As cTiff = CurPanelPicture.Tiff
        Const r As Integer = 8
        SetWaitCursor()
        CurPanelPicture.PushUndoRect()
        Dim halo As New cReduceHalo(t) With {.targetPlane = eRGB.Green}
        Dim peaks As New HashSet(Of Point)
        For y As Integer = r To t.Height - 1 - r Step r
            For x As Integer = r To t.Width - 1 - r Step r
                Dim p As Point = halo.AnalizePeakPos(x, y, r)
                If t.Img(p.X, p.Y, eRGB.Green) >= (255 - My.Settings.StarThreshold) * 256 Then peaks.Add(p)
            Next
        Next
        For Each p As Point In peaks
            For y As Integer = Math.Max(0, p.Y - 2 * r) To Math.Min(t.Height - 1, p.Y + 2 * r)
                For x As Integer = Math.Max(0, p.X - 2 * r) To Math.Min(t.Width - 1, p.X + 2 * r)
                    If (x - p.X) ^ 2 + (y - p.Y) ^ 2 > 4 * r * r Then Continue For
                    Dim rg As Single = Math.Max(t.Img(x, y, eRGB.Red), t.Img(x, y, eRGB.Green))
                    If t.Img(x, y, eRGB.Blue) > rg Then t.Img(x, y, eRGB.Blue) = rg
                Next
            Next
        Next
        t.ClearBmpBuf()
        CurPanelPicture.IsSaved = False
        CurPanelPicture.Redraw()
        ChangeStatus()
        ResetWaitCursor()
    End Sub

    Private Sub mnuExternalEditorSetting_Click(sender As Object, e As EventArgs) Handles mnuExternalEditorSetting.Click
        Using dlg As New OpenFileDialog With {.Filter = "プログラム(*.exe)|*.exe|すべてのファイル(*.*)|*.*", .FileName = My.Settings.Editor}
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            My.Settings.Editor = dlg.FileName
            My.Settings.Save()
        End Using
    End Sub

    ''' <summary>
    ''' Saves the current image into the StarNet++ folder and starts StarNet++ there; Timer1_Tick
    ''' loads its output into the work tab once the program has ended.
    ''' </summary>
    Private Sub cmdRemoveStarByStarNetPP(sender As Object, e As EventArgs) Handles mnuRemoveStarByStarNetPP.Click, tsmRemoveStarByStarNetPP.Click
        If CurPanelPicture Is Nothing OrElse CurPanelPicture.IsEmpty Then Exit Sub
        Dim exeName As String = If(CurPanelPicture.Tiff.SamplesPerPixel = 3, "rgb_starnet++.exe", "mono_starnet++.exe")
        If Not File.Exists(Path.Combine(My.Settings.StarNetFolder, exeName)) Then
            Using dlg As New FolderBrowserDialog With {.Description = "StarNet++ のフォルダを選んでください", .SelectedPath = My.Settings.StarNetFolder}
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                My.Settings.StarNetFolder = dlg.SelectedPath
            End Using
            If Not File.Exists(Path.Combine(My.Settings.StarNetFolder, exeName)) Then
                MsgBox(exeName & " が見つかりません。", MsgBoxStyle.Exclamation)
                Exit Sub
            End If
        End If
        Dim input As String = Path.Combine(My.Settings.StarNetFolder, "starnet_input.tif")
        Dim output As String = Path.Combine(My.Settings.StarNetFolder, "starless.tif")
        File.Delete(output)
        Dim t As cTiff = CurPanelPicture.Tiff.Clone(False)
        If t.Save(input) Then
            MsgBox(t.ErrorDescription)
            Exit Sub
        End If
        WaitStarNetPP = False
        WatchStarNetPPFileName = output
        StarNetPPLoadPicturePanelIndex = 1
        Dim p As New Process With {.EnableRaisingEvents = True, .StartInfo = New ProcessStartInfo(Path.Combine(My.Settings.StarNetFolder, exeName), $"""{input}"" ""{output}"" 256") With {.WorkingDirectory = My.Settings.StarNetFolder, .UseShellExecute = False}}
        ' The output is loaded only after StarNet++ has finished writing it.
        AddHandler p.Exited, Sub() WaitStarNetPP = True
        p.Start()
        Timer1.Start()
    End Sub

#End Region

End Class

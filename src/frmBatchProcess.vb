' Runs one operation over a list of image files. Each file is loaded as a cTiff, can be combined
' with a constant or with one reference image, can be corrected for cool pixels, and is then
' written under its own name to an output folder. The list is filled by the browse button and by
' drag and drop, and entries are removed with Delete; the options and paths are kept in
' My.Settings across load, close and run. Execute does the work on the UI thread and pumps
' messages with Application.DoEvents, so the relabelled execute button can set AbortRequest during
' a run. In cool-pixel mode a first pass over all files builds an average image, and from it
' derives per-channel 2x2 pattern offsets and a cool-pixel map, before the second, per-file pass
' applies them.
Imports System.IO

Public Class frmBatchProcess

    Private Sub btnRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRef.Click

        ' The previous reference image, if any, sets both the starting folder and the file name;
        ' otherwise the dialog opens in the user's Pictures folder.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.InitialDirectory = _
            Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If My.Settings.BatchSourceFile <> "" Then
            OpenFileDialog1.InitialDirectory = _
                Path.GetDirectoryName(My.Settings.BatchSourceFile)
            OpenFileDialog1.FileName = My.Settings.BatchSourceFile
        End If
        OpenFileDialog1.Filter = _
            "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg" & _
            "|TIFF画像ファイル(*.tif)|*.tif;*.tiff" & _
            "|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits" & _
            "|すべてのファイル(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = False

        ' Only one file can be chosen here, so the first entry of FileNames is the whole
        ' selection; it is stored at once so the next browse starts from it.
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim selectedFiles() As String
            selectedFiles = OpenFileDialog1.FileNames

            txtCalcImageFile.Text = selectedFiles(0)
            My.Settings.BatchSourceFile = selectedFiles(0)
        End If
    End Sub

    ''' <summary>
    ''' Writes every option control and both paths into My.Settings and saves them. It is called
    ''' before a run starts and when the form closes, while Execute's Finally block writes the
    ''' option values again without the two paths.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.BatchConstCheck = radConst.Checked
        My.Settings.BatchConstEnzan = cboConstEnzanKind.SelectedIndex
        My.Settings.BatchFileCheck = radFile.Checked
        My.Settings.BatchFileEnzan = cboFileEnzanKind.SelectedIndex
        My.Settings.BatchSourceFile = txtCalcImageFile.Text
        My.Settings.BatchSaveForlder = txtSaveFolder.Text
        My.Settings.BatchCorrectCoolPixel = radCorrectCoolPixel.Checked
        My.Settings.BatchConst = txtConst.Text
        My.Settings.BatchPixelPattern = chkPixelPattern.Checked
        My.Settings.BatchIteration = Convert.ToInt32(nudIteration.Value)
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Settings are saved before the check, so they are written even when the close is refused.
    ''' </summary>
    Private Sub frmBatchProcess_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        SaveSettings()
        ' The wait cursor marks a run in progress; a user close is cancelled then because Execute
        ' is still on the call stack, having yielded through DoEvents, and goes on using the
        ' form's controls.
        If Me.Cursor = Cursors.WaitCursor AndAlso e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
        End If

    End Sub

    ''' <summary>
    ''' Restores the saved options and paths into the controls; the file list always starts empty
    ''' because it is not stored.
    ''' </summary>
    Private Sub frmBatchProcess_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        radConst.Checked = My.Settings.BatchConstCheck
        cboConstEnzanKind.SelectedIndex = My.Settings.BatchConstEnzan
        radFile.Checked = My.Settings.BatchFileCheck
        radCorrectCoolPixel.Checked = My.Settings.BatchCorrectCoolPixel
        cboFileEnzanKind.SelectedIndex = My.Settings.BatchFileEnzan
        txtConst.Text = My.Settings.BatchConst
        chkPixelPattern.Checked = My.Settings.BatchPixelPattern
        nudIteration.Value = My.Settings.BatchIteration
        txtCalcImageFile.Text = My.Settings.BatchSourceFile
        txtSaveFolder.Text = My.Settings.BatchSaveForlder
        nudIteration.Value = My.Settings.BatchIteration
        ListBox1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Files chosen here are added to the list without removing existing entries or duplicates; the
    ''' last one selected is remembered, so the next browse opens in its folder.
    ''' </summary>
    Private Sub btnBrows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrows.Click
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = _
            "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg" & _
            "|TIFF画像ファイル(*.tif)|*.tif;*.tiff" & _
            "|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits" & _
            "|すべてのファイル(*.*)|*.*"

        OpenFileDialog1.InitialDirectory = _
            Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If My.Settings.BatchTargetFile <> "" Then
            OpenFileDialog1.InitialDirectory = _
                Path.GetDirectoryName(My.Settings.BatchTargetFile)
        End If
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim s As String
            Dim s1() As String
            s1 = OpenFileDialog1.FileNames
            For Each s In s1
                ListBox1.Items.Add(s)
                My.Settings.BatchTargetFile = s
            Next
        End If
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ListBox1.Items.Clear()
    End Sub

    Private Sub btnRefSaveFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefSaveFolder.Click
        FolderBrowserDialog1.SelectedPath = CStr(39)
        ' A stored output folder, when present, replaces the initial path before the dialog is
        ' shown; a confirmed choice updates both the text box and the setting.
        If My.Settings.BatchSaveForlder <> "" Then
            FolderBrowserDialog1.SelectedPath = My.Settings.BatchSaveForlder
        End If
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtSaveFolder.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.BatchSaveForlder = txtSaveFolder.Text
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Set by the execute button while a run is in progress and polled before each file by both
    ''' loops in Execute; it is reset to False at the start of each run.
    ''' </summary>
    Private AbortRequest As Boolean = False

    ''' <summary>
    ''' During a run the button reads 中止, so a click then only requests an abort; the click reaches
    ''' this handler because Execute yields through Application.DoEvents.
    ''' </summary>
    Private Sub btnExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExecute.Click
        If btnExecute.Text = "中止" Then
            AbortRequest = True
            Exit Sub
        End If
        Execute()
    End Sub

    ''' <summary>
    ''' Output folder with a trailing backslash so file names can be appended directly, e.g. out
    ''' becomes out\ and out\ stays as it is.
    ''' </summary>
    ReadOnly Property SaveFolder() As String
        Get
            Dim s As String
            s = txtSaveFolder.Text
            If Not s.EndsWith("\") Then
                s &= "\"
            End If
            Return s
        End Get
    End Property


    ''' <summary>
    ''' For n of 1 it returns that value, and for n of 2 the larger one. For larger n it finds the
    ''' first index of the largest and of the smallest value, then returns the largest of the
    ''' remaining elements, scanning with t starting at 0. Example: x = {3, 9, 1, 5} gives ig = 1
    ''' and il = 2, leaving 3 and 5, so 5 is returned.
    ''' </summary>
    Function Median(ByVal x() As Double, ByVal n As Integer) As Double
        Dim i As Integer
        Dim j As Integer
        Dim t As Double
        Dim mx As Double
        Dim il As Integer
        Dim ig As Integer

        If n = 1 Then
            Median = x(0)
        ElseIf n = 2 Then
            If x(0) > x(1) Then
                Median = x(0)
            Else
                Median = x(1)
            End If
        Else
            t = x(0)
            mx = t
            il = 0
            ig = 0
            For i = 1 To n - 1
                If t < x(i) Then
                    t = x(i)
                    ig = i
                End If
                If mx > x(i) Then
                    mx = x(i)
                    il = i
                End If
            Next i
            t = 0
            ' 最大、最小を除いた最大値を算出
            For j = 0 To n - 1
                If Not (j = ig Or j = il) Then
                    If t < x(j) Then t = x(j)
                End If
            Next j
            Median = t
        End If
    End Function

    ''' <summary>
    ''' Linear scan keeping the largest of the first n elements; x(0) is read before the loop, so x
    ''' needs at least one element even when n is 0.
    ''' </summary>
    Function Maximum(ByVal x() As Double, ByVal n As Integer) As Double
        Dim i As Integer
        Dim t As Double
        ' 最大値を検索
        t = x(0)
        For i = 1 To n - 1
            If t < x(i) Then
                t = x(i)
            End If
        Next i
        Maximum = t
    End Function

    ''' <summary>
    ''' Same scan as Maximum with the comparison reversed, returning the smallest of the first n
    ''' elements.
    ''' </summary>
    Function Minimum(ByVal x() As Double, ByVal n As Integer) As Double
        Dim i As Integer
        Dim t As Double
        ' 最小を検索
        t = x(0)
        For i = 1 To n - 1
            If t > x(i) Then
                t = x(i)
            End If
        Next i
        Minimum = t
    End Function

    ''' <summary>
    ''' Validates the output folder and the optional reference image, then processes files in list
    ''' order. The Finally block restores the FITS flag, resets the UI, shows the summary and stores
    ''' the options; it runs on every exit path, including the early Exit Sub checks, which
    ''' therefore also report a count.
    ''' </summary>
    Sub Execute()
        Dim srcImage As cTiff
        Dim fileIndex As Integer
        Dim allCount As Integer
        Dim coolFile As cTiff
        Dim buf As Double
        Dim fitsneverautobaselevel As Boolean
        Dim rg1 As Double
        Dim rg2 As Double
        Dim rg3 As Double
        Dim rg4 As Double
        Dim rgc(,) As Double

        fileIndex = 0
        allCount = 0
        coolFile = Nothing
        rgc = Nothing

        ' The class-wide FITS flag is saved and forced to True for the run, then restored in
        ' Finally, so the rest of the program sees its original value afterwards.
        fitsneverautobaselevel = cTiff.FitsNeverAutoBaseLevel
        cTiff.FitsNeverAutoBaseLevel = True
        Try

            If txtSaveFolder.Text = "" Then
                MsgBox("出力先フォルダ―が指定されていません。", vbExclamation)
                Exit Sub
            End If
            ' A missing output folder is created; if it cannot be created, the run ends before any
            ' file is read.
            If Not Directory.Exists(txtSaveFolder.Text) Then
                Try
                    Directory.CreateDirectory(txtSaveFolder.Text)
                Catch ex As Exception
                    MsgBox(txtSaveFolder.Text & "フォルダを作成できませんでした。", vbExclamation)
                    Exit Sub
                End Try
            End If
            srcImage = Nothing
            ' In file mode the reference image is loaded once, up front; a failed load ends the
            ' run before the UI switches to its busy state.
            If radFile.Checked Then
                srcImage = New cTiff(txtCalcImageFile.Text, False, False)
                If srcImage.IsEmpty Then
                    MsgBox(txtCalcImageFile.Text & "の読み込みに失敗しました。", vbExclamation)
                    Exit Sub
                End If
            End If

            SaveSettings()

            ' The cursor and the button text mark the busy state that FormClosing and
            ' btnExecute_Click test; DoEvents lets the relabelled button repaint.
            Me.Cursor = Cursors.WaitCursor
            btnExecute.Text = "中止"
            AbortRequest = False
            Application.DoEvents()
            If radFile.Checked Then
                ' For multiply and divide (indices 2 and 3), each channel of the reference is
                ' divided by its cTiffStat value, so targets are scaled by the reference's ratio
                ' to that value rather than by raw levels; a channel whose value is 0 is left
                ' unchanged.
                If cboFileEnzanKind.SelectedIndex = 2 Or cboFileEnzanKind.SelectedIndex = 3 Then
                    Dim i As Integer
                    ' 画像相加平均比率で除算、乗算した場合、正規化する
                    Dim ts As New cTiffStat(srcImage, 0, 0, 0, 0)
                    For i = 0 To srcImage.SamplesPerPixel - 1     ' RGB
                        If ts(i) <> 0 Then
                            ' Samples are interleaved, so stepping by SamplesPerPixel from offset
                            ' i visits every sample of channel i; with 3 samples, channel 1 uses
                            ' indices 1, 4, 7 and so on.
                            For j As Integer = i To srcImage.ImageLength * srcImage.ImageWidth * srcImage.SamplesPerPixel - 1 Step srcImage.SamplesPerPixel
                                srcImage.ImgBuf(j) /= ts(i)
                            Next j
                        End If
                    Next i
                End If
            End If

            ProgressBar1.Visible = True
            ProgressBar1.Value = 0
            ' The maximum is the last list index because Value is later set to the zero-based file
            ' index.
            ProgressBar1.Maximum = ListBox1.Items.Count - 1
            ' Cool-pixel mode needs a first pass over all files before any output: the average,
            ' its pattern offsets in rgc and the cool map in coolFile are all built here and used
            ' by the per-file pass below.
            If radCorrectCoolPixel.Checked Then
                lblDescription.Text = "平均輝度画像計算中..."

                Dim average As cTiff
                average = Nothing
                ' 平均輝度画像計算
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    Application.DoEvents()
                    If AbortRequest Then
                        MsgBox("処理が中止されました。")
                        Exit For
                    End If
                    lblDescription.Text = "平均輝度画像計算中..." & CStr(i + 1) & "/" & ListBox1.Items.Count
                    Dim fn As String
                    Dim tg As cTiff
                    fn = ListBox1.Items(i)
                    tg = New cTiff(fn, False, False)
                    ' The first image seeds the average, and each later image i is blended in with
                    ' weight 1/(i+1), keeping a running mean. Example: an average of 10 after one
                    ' file and a second file value of 20 give 10*1/2 + 20/2 = 15. The loop runs
                    ' over tg's buffer, so files are expected to match the first file's size.
                    If average Is Nothing Then
                        average = tg.Clone(False)
                    Else
                        For j As Integer = 0 To tg.ImgBuf.Length - 1
                            average.ImgBuf(j) = (average.ImgBuf(j) * i / (i + 1)) + (tg.ImgBuf(j) / (i + 1))
                        Next
                    End If
                Next
                ' Saved before the pattern correction, so both the raw and the corrected averages
                ' are written.
                average.Save(SaveFolder & "average.fit")

                ' For each channel the image is tiled into 2x2 blocks starting at row 0, column 0;
                ' a trailing odd row or column is left out.
                If chkPixelPattern.Checked Then
                    lblDescription.Text = "隣接ピクセル輝度差パターン補正中..."
                    Dim dc As Integer
                    ReDim rgc(average.SamplesPerPixel - 1, 3)
                    For c As Integer = 0 To average.SamplesPerPixel - 1
                        ' The offsets are reset for each channel and kept per channel in rgc, so
                        ' the per-file correction below adds each channel's own values.
                        rg1 = 0
                        rg2 = 0
                        rg3 = 0
                        rg4 = 0
                        dc = 0
                        For j As Integer = 0 To average.ImageLength - 2 Step 2
                            For i As Integer = 0 To average.ImageWidth - 2 Step 2
                                Dim pos0 As Integer
                                ' pos0 is the top-left sample of the block; the other three are
                                ' one pixel right, one row down, and diagonally down-right.
                                pos0 = (j * average.ImageWidth + i) * average.SamplesPerPixel + c
                                Dim v1 As Double, v2 As Double, v3 As Double, v4 As Double, d As Double
                                v1 = average.ImgBuf(pos0)
                                v2 = average.ImgBuf(pos0 + average.SamplesPerPixel)
                                v3 = average.ImgBuf(pos0 + average.ImageWidth * average.SamplesPerPixel)
                                v4 = average.ImgBuf(pos0 + average.ImageWidth * average.SamplesPerPixel + average.SamplesPerPixel)
                                dc += 1
                                ' Each position accumulates how far it sits below its block mean,
                                ' summed over all blocks.
                                d = (v1 + v2 + v3 + v4) / 4
                                rg1 += d - v1
                                rg2 += d - v2
                                rg3 += d - v3
                                rg4 += d - v4
                            Next i
                        Next j
                        ' The sums are divided by twice the block count, so each offset is half
                        ' the average deviation. Example: a single block of 10, 12, 14, 16 has
                        ' mean 13 and deviations 3, 1, -1, -3, giving offsets 1.5, 0.5, -0.5,
                        ' -1.5.
                        dc *= 2
                        rg1 /= dc
                        rg2 /= dc
                        rg3 /= dc
                        rg4 /= dc
                        ' Kept per channel so the same offsets can be added to each target file
                        ' later.
                        rgc(c, 0) = rg1
                        rgc(c, 1) = rg2
                        rgc(c, 2) = rg3
                        rgc(c, 3) = rg4
                        ' The offsets are also applied to the average itself, so the cool-pixel
                        ' search below works on the corrected average.
                        For j As Integer = 0 To average.ImageLength - 2 Step 2
                            For i As Integer = 0 To average.ImageWidth - 2 Step 2
                                Dim pos0 As Integer
                                pos0 = (j * average.ImageWidth + i) * average.SamplesPerPixel + c
                                average.ImgBuf(pos0) += rg1
                                average.ImgBuf(pos0 + average.SamplesPerPixel) += rg2
                                average.ImgBuf(pos0 + average.ImageWidth * average.SamplesPerPixel) += rg3
                                average.ImgBuf(pos0 + average.ImageWidth * average.SamplesPerPixel + average.SamplesPerPixel) += rg4
                            Next i
                        Next j

                    Next c
                    average.Save(SaveFolder & "average_p.fit")
                End If
                ' クールファイル作成
                Dim cf As cTiff
                ' Detection works on a copy, so the average stays intact for the subtraction that
                ' forms the cool map.
                cf = average.Clone(False)
                Dim w As Integer
                Dim s As Integer
                w = cf.ImageWidth
                s = cf.SamplesPerPixel
                Dim pos1(3) As Integer
                Dim pos2(4) As Integer
                Dim pos3(15) As Integer
                Dim pos(7) As Integer
                ' Offsets are in buffer units: one pixel is s samples and one row is w*s, so pos1
                ' holds the up, left, right and down neighbours.
                pos1(0) = -w * s
                pos1(1) = -s
                pos1(2) = s
                pos1(3) = w * s

                ' pos2 holds the up-left, up-right, down-left, down and down-right neighbours.
                pos2(0) = (-w - 1) * s
                pos2(1) = (-w + 1) * s
                pos2(2) = (w - 1) * s
                pos2(3) = w * s
                pos2(4) = (w + 1) * s
                ' pos3 lists eight (dx, dy) pairs covering all eight neighbours, which the loop
                ' converts to buffer offsets as (dx + dy*w)*s; e.g. with w = 100 and s = 1, the
                ' pair (1, -1) becomes -99.
                pos3(0) = -1
                pos3(1) = -1
                pos3(2) = 0
                pos3(3) = -1
                pos3(4) = 1
                pos3(5) = -1
                pos3(6) = -1
                pos3(7) = 0
                pos3(8) = 1
                pos3(9) = 0
                pos3(10) = -1
                pos3(11) = 1
                pos3(12) = 0
                pos3(13) = 1
                pos3(14) = 1
                pos3(15) = 1
                For i As Integer = 0 To pos.Length - 1
                    pos(i) = pos3(i * 2) + pos3(i * 2 + 1) * w
                    pos(i) *= s
                Next
                Dim iCount As Integer
                iCount = Convert.ToInt32(nudIteration.Value)

                ' Each pass scans interior pixels only, so every neighbour offset stays inside the
                ' buffer. Changes are written in place, so later pixels in the same pass already
                ' see earlier replacements, and each further pass repeats the test on the updated
                ' values.
                For c1 As Integer = 1 To iCount
                    lblDescription.Text = "クールピクセル検出中..." & CStr(c1) & "/" & iCount
                    Application.DoEvents()
                    For k As Integer = 0 To s - 1
                        For j As Integer = 1 To cf.ImageLength - 2
                            For i As Integer = 1 To w - 2
                                Dim p As Integer
                                Dim v As Double
                                Dim a As Double
                                Dim dc As Integer
                                p = (j * w + i) * s + k
                                v = cf.ImgBuf(p)
                                a = 0
                                dc = 0
                                ' A pixel no brighter than all four orthogonal neighbours is
                                ' replaced by their mean; the first neighbour darker than the
                                ' pixel stops the check and clears a and dc.
                                For m As Integer = 0 To pos1.Length - 1
                                    Dim p1 As Integer
                                    Dim v1 As Double
                                    p1 = p + pos1(m)
                                    v1 = cf.ImgBuf(p1)
                                    If v1 < v Then
                                        a = 0
                                        dc = 0
                                        Exit For
                                    End If
                                    dc += 1
                                    a += v1
                                Next m
                                ' Only when the orthogonal test failed is the five-neighbour set
                                ' tried, with the same rule: every neighbour must be at least the
                                ' pixel's value.
                                If dc = 0 Then
                                    For m As Integer = 0 To pos2.Length - 1
                                        Dim p1 As Integer
                                        Dim v1 As Double
                                        p1 = p + pos2(m)
                                        v1 = cf.ImgBuf(p1)
                                        If v1 < v Then
                                            a = 0
                                            dc = 0
                                            Exit For
                                        End If
                                        dc += 1
                                        a += v1
                                    Next m
                                End If
                                ' dc is 4 or 5 only when a full set passed, so a/dc is that set's
                                ' mean; otherwise the pixel is kept.
                                If dc > 0 Then
                                    a /= dc
                                    cf.ImgBuf(p) = a
                                End If
                            Next i
                        Next j
                    Next k
                Next c1
                ' The cool map is the cleaned copy minus the average, and it is never negative: a
                ' replaced pixel gets a mean of values at least as large as its own.
                coolFile = cf.Clone(False)
                For i As Integer = 0 To coolFile.ImgBuf.Length - 1
                    coolFile.ImgBuf(i) -= average.ImgBuf(i)
                Next
                coolFile.Save(SaveFolder & "CoolFile.fit")

            End If

            For i As Integer = 0 To ListBox1.Items.Count - 1
                Application.DoEvents()
                If AbortRequest Then
                    MsgBox("処理が中止されました。")
                    Exit For
                End If
                Dim fn As String
                Dim tg As cTiff
                Dim cn As String
                fn = ListBox1.Items(i)
                tg = New cTiff(fn, False, False)
                ' allCount counts each attempted file before the empty check, so unreadable files
                ' show up in the skipped count; an abort leaves the remaining files uncounted.
                allCount += 1
                If tg.IsEmpty Then
                    Continue For
                End If
                ' The output keeps the source file name inside the output folder; an existing file
                ' of that name is deleted before saving.
                cn = SaveFolder & System.IO.Path.GetFileName(fn)
                ProgressBar1.Value = i
                lblDescription.Text = "演算処理中... " & (i + 1).ToString & " / " & ListBox1.Items.Count.ToString
                ' Constant mode runs only when the text is numeric; otherwise the file is saved
                ' without this step. Division by 0 is skipped.
                If radConst.Checked And IsNumeric(txtConst.Text) Then
                    Dim a As Double
                    Dim j As Integer
                    Dim k As Integer
                    a = Double.Parse(txtConst.Text)
                    Select Case cboConstEnzanKind.SelectedIndex
                        Case 0  ' +
                            For j = 0 To tg.SamplesPerPixel - 1     ' RGB
                                For k = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                    tg.ImgBuf(k) += a
                                Next k
                            Next j
                        Case 1  ' -
                            For j = 0 To tg.SamplesPerPixel - 1     ' RGB
                                For k = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                    tg.ImgBuf(k) -= a
                                Next k
                            Next j
                        Case 2  ' *
                            For j = 0 To tg.SamplesPerPixel - 1     ' RGB
                                For k = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                    tg.ImgBuf(k) *= a
                                Next k
                            Next j
                        Case 3  ' /
                            If a <> 0 Then
                                For j = 0 To tg.SamplesPerPixel - 1     ' RGB
                                    For k = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                        tg.ImgBuf(k) /= a
                                    Next k
                                Next j
                            End If
                    End Select
                End If

                If radFile.Checked Then
                    ' The reference is applied only when width and height match; otherwise the
                    ' file is saved without it. A one-sample reference meeting a three-sample
                    ' target is converted once with CloneAsRGB, and the replaced srcImage is used
                    ' for all later files, so sample index k lines up in both buffers.
                    If srcImage.Width = tg.Width And srcImage.Height = tg.Height Then
                        If tg.SamplesPerPixel = 3 And srcImage.SamplesPerPixel = 1 Then
                            srcImage = srcImage.CloneAsRGB()
                        End If
                        Select Case cboFileEnzanKind.SelectedIndex
                            Case 0  ' +
                                For j As Integer = 0 To tg.SamplesPerPixel - 1     ' RGB
                                    For k As Integer = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                        tg.ImgBuf(k) += srcImage.ImgBuf(k)
                                    Next k
                                Next j
                            Case 1  ' -
                                For j As Integer = 0 To tg.SamplesPerPixel - 1     ' RGB
                                    For k As Integer = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                        tg.ImgBuf(k) -= srcImage.ImgBuf(k)
                                    Next k
                                Next j
                            Case 2  ' *
                                ' 値を乗算します。
                                For j As Integer = 0 To tg.SamplesPerPixel - 1     ' RGB
                                    For k As Integer = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                        tg.ImgBuf(k) *= srcImage.ImgBuf(k)
                                    Next k
                                Next j
                            Case 3  ' /
                                ' 値を除算します。
                                For j As Integer = 0 To tg.SamplesPerPixel - 1     ' RGB
                                    For k As Integer = j To tg.ImageLength * tg.ImageWidth * tg.SamplesPerPixel - 1 Step tg.SamplesPerPixel
                                        ' A zero reference sample leaves the target sample
                                        ' unchanged instead of dividing by it.
                                        buf = srcImage.ImgBuf(k)
                                        If buf <> 0 Then
                                            tg.ImgBuf(k) /= buf
                                        End If
                                    Next k
                                Next j
                        End Select
                    End If
                End If
                ' Cool correction adds the stored rgc offsets with the same 2x2 tiling used on the
                ' average, then adds only the positive part of the cool map, raising the pixels
                ' that were found cool.
                If radCorrectCoolPixel.Checked And Not coolFile Is Nothing Then
                    If chkPixelPattern.Checked Then
                        For c As Integer = 0 To tg.SamplesPerPixel - 1
                            For j As Integer = 0 To tg.ImageLength - 2 Step 2
                                For x As Integer = 0 To tg.ImageWidth - 2 Step 2
                                    Dim pos As Integer
                                    pos = (j * tg.ImageWidth + x) * tg.SamplesPerPixel + c
                                    tg.ImgBuf(pos) += rgc(c, 0)
                                    tg.ImgBuf(pos + tg.SamplesPerPixel) += rgc(c, 1)
                                    tg.ImgBuf(pos + tg.ImageWidth * tg.SamplesPerPixel) += rgc(c, 2)
                                    tg.ImgBuf(pos + tg.ImageWidth * tg.SamplesPerPixel + tg.SamplesPerPixel) += rgc(c, 3)
                                Next x
                            Next j
                        Next c
                    End If
                    For j As Integer = 0 To tg.ImgBuf.Length - 1
                        Dim v As Double
                        v = coolFile.ImgBuf(j)
                        If v > 0 Then
                            tg.ImgBuf(j) += v
                        End If
                    Next
                End If
                If System.IO.File.Exists(cn) Then System.IO.File.Delete(cn)
                tg.Save(cn)
                ' fileIndex counts only the files that reached Save.
                fileIndex += 1
            Next i


        Catch ex As Exception
            ' Any exception ends the loop; the message is shown, and Finally still reports how
            ' many files were saved.
            MsgBox(ex.Message, vbExclamation)
        Finally
            cTiff.FitsNeverAutoBaseLevel = fitsneverautobaselevel

            ProgressBar1.Visible = False
            ProgressBar1.Value = 0
            lblDescription.Text = ""

            Me.Cursor = Cursors.Default
            btnExecute.Text = "実行"

            Dim s As String
            ' fileIndex counts saved files and allCount counts files that were attempted. The
            ' difference is reported as skipped.
            s = "処理完了: " & fileIndex.ToString & "個のファイル"
            If fileIndex <> allCount Then
                s += vbCrLf & "スキップ：" & (allCount - fileIndex).ToString & "個のファイル"
            End If
            MsgBox(s)

            My.Settings.BatchConstCheck = radConst.Checked
            My.Settings.BatchConstEnzan = cboConstEnzanKind.SelectedIndex
            My.Settings.BatchFileCheck = radFile.Checked
            My.Settings.BatchFileEnzan = cboFileEnzanKind.SelectedIndex
            My.Settings.BatchCorrectCoolPixel = radCorrectCoolPixel.Checked
            My.Settings.BatchConst = txtConst.Text
            My.Settings.BatchPixelPattern = chkPixelPattern.Checked
            My.Settings.BatchIteration = Convert.ToInt32(nudIteration.Value)
            My.Settings.Save()
        End Try

    End Sub

    ''' <summary>
    ''' Adds every dropped path; DragEnter enables the copy effect only when all dropped paths are
    ''' existing files, so folders are refused before reaching here.
    ''' </summary>
    Private Sub ListBox1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragDrop
        Dim ary() As String
        Dim fn As String

        ary = CType(e.Data.GetData(DataFormats.FileDrop), String())

        For Each fn In ary
            ListBox1.Items.Add(fn)
        Next fn
    End Sub

    Private Sub ListBox1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles ListBox1.DragEnter
        ' If any dropped path is not an existing file, the handler returns with the effect left
        ' unset and the drop is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim ary() As String
            ary = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For i As Integer = 0 To ary.Length - 1
                If System.IO.File.Exists(ary(i)) = False Then
                    Exit Sub
                End If
            Next i
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub ListBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ListBox1.KeyPress
    End Sub

    Private Sub ListBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ListBox1.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Removes selected items from the highest selected index down, so earlier indices stay
            ' valid; e.g. with items 1 and 3 selected, 3 goes first and 1 still points to the same
            ' item.
            For i As Integer = ListBox1.SelectedIndices.Count - 1 To 0 Step -1
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndices(i))
            Next
        End If
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Enables the reference-file controls only in file mode and the constant controls only in
    ''' constant mode; each of the three radio handlers calls it.
    ''' </summary>
    Private Sub EnabledOnOff()
        txtCalcImageFile.Enabled = radFile.Checked
        btnRef.Enabled = radFile.Checked
        cboFileEnzanKind.Enabled = radFile.Checked

        txtConst.Enabled = radConst.Checked
        cboConstEnzanKind.Enabled = radConst.Checked

    End Sub

    Private Sub radConst_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radConst.CheckedChanged
        EnabledOnOff()
    End Sub

    Private Sub radFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radFile.CheckedChanged
        EnabledOnOff()
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radCorrectCoolPixel.CheckedChanged
        EnabledOnOff()
    End Sub
End Class

''' <summary>
''' Removes hot and cool pixels from the image files of a folder and writes them, under the same
''' names, to an output folder (その他 ▸ ホット・クールピクセル除去ツール). The test of each pixel is
''' the one of the batch calibration (frmBatchCorrect.3.vb, btnExecute_Click); here the thresholds
''' are given directly on the 16-bit scale (My.Settings.HotThreshold / CoolThreshold).
''' </summary>
Public Class frmRemoveHotAndCoolPixel

    Private Shared ReadOnly ImageExtensions() As String = {".tif", ".tiff", ".fts", ".fit", ".fits"}

    Private Sub frmRemoveHotAndCoolPixel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty size means nothing was saved yet; the designer size and position stay.
        If My.Settings.frmRemoveHotAndCoolPixel_Size.IsEmpty = False Then
            Me.Size = My.Settings.frmRemoveHotAndCoolPixel_Size
            Me.Location = My.Settings.frmRemoveHotAndCoolPixel_Loc
        End If
        Me.txtFolder.Text = My.Settings.RemoveHotAndCoolPixelFolder
        Me.txtOutputFolder.Text = My.Settings.RemoveHotPixelsOutputFolder
        Me.chkHotPixel.Checked = My.Settings.RemoveHotPixels
        Me.chkCoolPixel.Checked = My.Settings.RemoveCoolPixels
        Me.nudHotThreshold.Value = Math.Max(Me.nudHotThreshold.Minimum, Math.Min(Me.nudHotThreshold.Maximum, My.Settings.HotThreshold))
        Me.nudCoolThreshold.Value = Math.Max(Me.nudCoolThreshold.Minimum, Math.Min(Me.nudCoolThreshold.Maximum, My.Settings.CoolThreshold))
        Me.cboProcessingFlow.SelectedIndex = IIf(My.Settings.RemoveHotPixelsProcessingFlow = 1, 1, 0)
    End Sub

    Private Sub frmRemoveHotAndCoolPixel_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.WindowState = FormWindowState.Normal Then
            My.Settings.frmRemoveHotAndCoolPixel_Size = Me.Size
            My.Settings.frmRemoveHotAndCoolPixel_Loc = Me.Location
        End If
        SaveSettings()
        My.Settings.Save()
    End Sub

    Private Sub SaveSettings()
        My.Settings.RemoveHotAndCoolPixelFolder = Me.txtFolder.Text
        My.Settings.RemoveHotPixelsOutputFolder = Me.txtOutputFolder.Text
        My.Settings.RemoveHotPixels = Me.chkHotPixel.Checked
        My.Settings.RemoveCoolPixels = Me.chkCoolPixel.Checked
        My.Settings.HotThreshold = CInt(Me.nudHotThreshold.Value)
        My.Settings.CoolThreshold = CInt(Me.nudCoolThreshold.Value)
        My.Settings.RemoveHotPixelsProcessingFlow = Me.cboProcessingFlow.SelectedIndex
    End Sub

    Private Sub Log(text As String)
        Me.txtLog.AppendText(text & vbCrLf)
    End Sub

    ''' <summary>
    ''' The corrected copy of refTiff: the pass of frmBatchCorrect.3.vb over every inner pixel,
    ''' repeated iterations times. A pixel more than hotLevel above the second-brightest of its
    ''' eight neighbours, or more than coolLevel below the third-darkest (or coolLevel/2 below the
    ''' second-darkest), becomes the mean of the two middle neighbours.
    ''' </summary>
    Friend Shared Function DetectHotAndCoolPixels(refTiff As cTiff, hotLevel As Single, coolLevel As Single, iterations As Integer) As cTiff
        Dim workTiff = refTiff.Clone(False)
        Dim width = workTiff.Width
        Dim spp = workTiff.SamplesPerPixel
        Dim center = New Single(7) {}
        For k = 1 To iterations
            For s As Integer = 0 To spp - 1
                For y As Integer = 1 To workTiff.Height - 2
                    For x As Integer = 1 To width - 2
                        Dim cp As Integer = (y * width + x) * spp + s
                        Dim currentPixel = CDbl(workTiff.ImgBuf(cp))
                        Dim n As Integer = 0
                        For yy As Integer = y - 1 To y + 1
                            For xx As Integer = x - 1 To x + 1
                                If Not (xx = x And yy = y) Then
                                    center(n) = workTiff.ImgBuf((yy * width + xx) * spp + s)
                                    n += 1
                                End If
                            Next
                        Next
                        Array.Sort(center)
                        Dim center_ave As Single = (center(3) + center(4)) / 2
                        If currentPixel < center(2) - coolLevel Or currentPixel < center(1) - coolLevel * 0.5 Then
                            workTiff.ImgBuf(cp) = center_ave
                        End If
                        If currentPixel > center(6) + hotLevel Then
                            workTiff.ImgBuf(cp) = center_ave
                        End If
                    Next
                Next
            Next
        Next
        Return workTiff
    End Function

    ''' <summary>
    ''' Applies to tiff what the pass changed from refTiff to workTiff, as the batch does: a raised
    ''' sample (cool pixel) is raised by the same amount, a lowered one (hot pixel) lowered.
    ''' </summary>
    Friend Shared Sub ApplyHotAndCoolPixels(tiff As cTiff, refTiff As cTiff, workTiff As cTiff, removeHot As Boolean, removeCool As Boolean)
        For i As Integer = 0 To tiff.ImgBuf.Length - 1
            Dim d = workTiff.ImgBuf(i) - refTiff.ImgBuf(i)
            If removeCool And d > 0 Then tiff.ImgBuf(i) += d
            If removeHot And d < 0 Then tiff.ImgBuf(i) += d
        Next
    End Sub

    ''' <summary>
    ''' Corrects every image file of the input folder and writes it to the output folder. With
    ''' processing flow 1, the pixels are found on the average of all files of the same size, as
    ''' the batch calibration does; otherwise on each file itself. Returns the number of files
    ''' written.
    ''' </summary>
    Friend Function ProcessFolder() As Integer
        Dim inFolder = Me.txtFolder.Text
        Dim outFolder = Me.txtOutputFolder.Text
        If inFolder = "" OrElse Not IO.Directory.Exists(inFolder) Then Throw New ApplicationException("入力フォルダが見つかりません。")
        If outFolder = "" Then Throw New ApplicationException("出力フォルダを指定してください。")
        IO.Directory.CreateDirectory(outFolder)

        Dim removeHot = Me.chkHotPixel.Checked
        Dim removeCool = Me.chkCoolPixel.Checked
        Dim hotLevel = CSng(Me.nudHotThreshold.Value)
        Dim coolLevel = CSng(Me.nudCoolThreshold.Value)
        Dim iterations = CInt(Me.nudIteration.Value)
        Dim byAverage = (Me.cboProcessingFlow.SelectedIndex = 1)

        Dim files = IO.Directory.GetFiles(inFolder).Where(Function(f) ImageExtensions.Contains(IO.Path.GetExtension(f).ToLower)).ToList
        files.Sort(StringComparer.OrdinalIgnoreCase)

        ' For the average flow, one averaged frame and its corrected copy per image size.
        Dim averages As New Dictionary(Of String, cTiff)
        Dim corrected As New Dictionary(Of String, cTiff)
        If byAverage Then
            Dim counts As New Dictionary(Of String, Integer)
            For Each f In files
                Dim tiff = New cTiff(f, True, False)
                If tiff.IsEmpty Then Continue For
                Dim key = tiff.Size.ToString & "/" & tiff.SamplesPerPixel
                If Not averages.ContainsKey(key) Then
                    averages(key) = tiff
                    counts(key) = 1
                Else
                    Dim ave = averages(key)
                    Dim n = counts(key)
                    For i As Integer = 0 To ave.ImgBuf.Length - 1
                        ave.ImgBuf(i) = ave.ImgBuf(i) * n / (n + 1) + tiff.ImgBuf(i) / (n + 1)
                    Next
                    counts(key) = n + 1
                End If
            Next
            For Each key In averages.Keys
                Log(String.Format("平均画像から検出中 ({0} 枚)...", counts(key)))
                corrected(key) = DetectHotAndCoolPixels(averages(key), hotLevel, coolLevel, iterations)
            Next
        End If

        Dim written As Integer = 0
        For Each f In files
            Application.DoEvents()
            Dim tiff = New cTiff(f, True, False)
            If tiff.IsEmpty Then
                Log(IO.Path.GetFileName(f) & " 読み込めません: " & tiff.ErrorDescription)
                Continue For
            End If
            If byAverage Then
                Dim key = tiff.Size.ToString & "/" & tiff.SamplesPerPixel
                ApplyHotAndCoolPixels(tiff, averages(key), corrected(key), removeHot, removeCool)
            Else
                Dim workTiff = DetectHotAndCoolPixels(tiff, hotLevel, coolLevel, iterations)
                ApplyHotAndCoolPixels(tiff, tiff.Clone(False), workTiff, removeHot, removeCool)
            End If
            Dim outFile = IO.Path.Combine(outFolder, IO.Path.GetFileName(f))
            If tiff.Save(outFile) Then
                Log(IO.Path.GetFileName(f) & " 保存できません: " & tiff.ErrorDescription)
            Else
                Log(IO.Path.GetFileName(f) & " OK")
                written += 1
            End If
        Next
        Return written
    End Function

    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        If Not Me.chkHotPixel.Checked And Not Me.chkCoolPixel.Checked Then
            MsgBox("ホットピクセル除去かクールピクセル除去を選んでください。")
            Exit Sub
        End If
        If Me.txtFolder.Text <> "" AndAlso Me.txtOutputFolder.Text <> "" AndAlso
            IO.Path.GetFullPath(Me.txtFolder.Text).TrimEnd("\"c, "/"c) = IO.Path.GetFullPath(Me.txtOutputFolder.Text).TrimEnd("\"c, "/"c) AndAlso
            MsgBox("元画像ファイルが上書きされます。続けますか？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        SaveSettings()
        Me.btnExecute.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim n = ProcessFolder()
            Log(n & "個の画像ファイルを補正しました。")
        Catch ex As Exception
            Log(ex.Message)
        Finally
            Me.Cursor = Cursors.Default
            Me.btnExecute.Enabled = True
        End Try
    End Sub

    Private Sub btnRefFolder_Click(sender As Object, e As EventArgs) Handles btnRefFolder.Click
        Me.FolderBrowserDialog1.SelectedPath = Me.txtFolder.Text
        If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then Me.txtFolder.Text = Me.FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub btnRefOutputFolder_Click(sender As Object, e As EventArgs) Handles btnRefOutputFolder.Click
        Me.FolderBrowserDialog1.SelectedPath = Me.txtOutputFolder.Text
        If Me.FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then Me.txtOutputFolder.Text = Me.FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class

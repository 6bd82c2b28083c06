''' <summary>
''' Stacks a sorted list of same-sized image files into one image, by lighten (keeping each sample's
''' scaled maximum), by even/odd (two separate lighten stacks averaged at the end) or by a running
''' mean, and sends the result to one of three picture panels on MainForm. Execute drives the run:
''' it locks the controls, reads each file in turn, and folds its samples into the accumulator
''' through 比較明, 加算平均 or 加重平均, all of which call Application.DoEvents so that the button can set
''' AbortRequest mid-run. The lighten modes scale each frame by a percentage read from the gradation
''' spline at that frame's position in the sequence. The stack method, output panel, live-view
''' interval and spline anchors are kept in My.Settings, restored in Load and written back when a
''' run ends.
''' </summary>
Public Class frmImageStack
    ''' <summary>
    ''' Spline mapping a frame's position in the sequence (0 to 100) to a brightness percentage; it
    ''' is created in Load, so Brightness and the lighten modes need Load to have run first.
    ''' </summary>
    Private Gradation As SplineControlDataClass
    ''' <summary>
    ''' Set by the execute button while a run is in progress and polled at the top of each frame
    ''' loop; Execute clears it before every run.
    ''' </summary>
    Dim AbortRequest As Boolean = False

    '----------------------------------------------------------------------
    '   フォームイベント
    '----------------------------------------------------------------------
    '=== 実行中は閉じられないようにする
    Private Sub frmImageStack_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The wait cursor doubles as the "run in progress" flag, since Execute sets it at the
        ' start and Finally restores it.
        If Me.Cursor = Cursors.WaitCursor Then
            ' Only a user close is cancelled; other close reasons, such as application shutdown,
            ' still close the form mid-run.
            If e.CloseReason = CloseReason.UserClosing Then
                e.Cancel = True
            End If
        End If
    End Sub

    '----------------------------------------------------------------------
    '   Property
    '----------------------------------------------------------------------
    '=== スプライン補正制御点で輝度を得る
    Default ReadOnly Property Brightness(ByVal xpos As Double) As Double
        Get
            ' Looks up the spline's output value at xpos, so Brightness(25) gives the percentage
            ' applied to a frame a quarter of the way through the list.
            Return Gradation.SplineValue(xpos, False)
        End Get
    End Property

    '=== ライブビュー間隔
    Property LiveViewInterval As Integer
        Get
            ' A value of 0 turns live view off, because every live-view test in Execute requires
            ' an interval above 0.
            Return CInt(nudLiveViewInterval.Value)
        End Get
        Set(value As Integer)
            nudLiveViewInterval.Value = value
        End Set
    End Property


    '----------------------------------------------------------------------
    '   画面の初期化
    '----------------------------------------------------------------------
    '=== Form Loadイベント
    Private Sub frmImageStack_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        '--- スタック方式のトグルの初期化
        Select Case My.Settings.StackMethod
            ' These codes are the ones SaveStackMethodSetting writes: 0 lighten, 1 even/odd, 2
            ' average.
            Case 0
                radBrighter.Checked = True
            Case 1
                radEvenOdd.Checked = True
            Case 2
                radAverage.Checked = True
        End Select

        '--- 出力先タブ
        Select Case My.Settings.StackOutputTab
            ' Any stored value other than 1 or 2 falls through to panel 3.
            Case 1
                radOutput1.Checked = True
            Case 2
                radOutput2.Checked = True
            Case Else
                radOutput3.Checked = True
        End Select

        '--- ライブビュー間隔
        nudLiveViewInterval.Value = My.Settings.StackLiveViewInterval

        '--- グラデーションスプラインキャーブ
        Gradation = New SplineControlDataClass("Gradation", Color.White, False, 0.0, 100.0, 0.0, 100.0,
                                               eIndicatorType.Brightness, eIndicatorType.Brightness)
        ' Anchors must be loaded into Gradation before it is handed to the control, so the control
        ' shows the saved curve.
        LoadGradationSpline()
        SplineControl1.SplineControlData = Gradation
    End Sub

    '=== グラデーションスプラインキャーブの読込
    Sub LoadGradationSpline()
        ' The flat default curve at 100 percent, kept when the stored string holds fewer than two
        ' values.
        Gradation.MoveAnchor(0, New PointF(0, 100))
        Gradation.MoveAnchor(1, New PointF(100, 100))

        ' The setting holds flat x,y pairs in invariant culture, as written by
        ' SaveGradationSpline.
        Dim s As String() = My.Settings.StackGradationSplineData.Split(",")
        ' Example: an empty setting splits into one empty element, so the two default anchors
        ' above stay.
        If s.Length < 2 Then Exit Sub
        ' The defaults are dropped only after there is at least one pair to replace them.
        Gradation.AnchorList.Clear()
        ' Stepping to Length - 2 reads whole pairs only, so a trailing comma or a lone odd value
        ' is ignored; "0,100,100,50," gives pairs at i = 0 and 2.
        For i As Integer = 0 To s.Length - 2 Step 2
            Dim x As Double
            Dim y As Double
            ' Both parses run because And does not short-circuit, and a pair is added only if both
            ' numbers parse; a bad pair is skipped while the rest load.
            If Double.TryParse(s(i), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, x) And
               Double.TryParse(s(i + 1), System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, y) Then
                Gradation.AnchorList.Add(New PointF(x, y))
            End If
        Next
        ' The curve is rebuilt from the new anchor list before it is shown.
        Gradation.RefreshSpline()
        SplineControl1.SplineControlData = Gradation
    End Sub

    '=== グラデーションスプラインキャーブの保存
    Sub SaveGradationSpline()
        ' The leading comma is a seed that Substring(1) removes, leaving "x,y," per anchor with a
        ' trailing comma that LoadGradationSpline skips.
        Dim s = ","
        For Each pt As PointF In Gradation.AnchorList
            s &= pt.X.ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & pt.Y.ToString(System.Globalization.CultureInfo.InvariantCulture) & ","
        Next
        ' Example: anchors (0,100) and (100,50) give ",0,100,100,50," and then "0,100,100,50,";
        ' with no anchors the result is "", which loads back as the defaults.
        s = s.Substring(1)
        My.Settings.StackGradationSplineData = s
    End Sub


    '----------------------------------------------------------------------
    '   画像ファイルリストのブラウズ・クリアー
    '----------------------------------------------------------------------
    '=== ファイルブラウズ
    Private Sub btnBrows_Click(sender As System.Object, e As System.EventArgs) Handles btnBrows.Click
        ' With no saved file the dialog opens in My Pictures; otherwise it opens in the folder of
        ' the last file added.
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg|TIFF画像ファイル(*.tif)|*.tif;*.tiff" &
                                 "|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits|すべてのファイル(*.*)|*.*"
        OpenFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If My.Settings.StackTargetFile <> "" Then
            OpenFileDialog1.InitialDirectory = IO.Path.GetDirectoryName(My.Settings.StackTargetFile)
        End If
        ' Index 2 preselects the TIFF-only filter.
        OpenFileDialog1.FilterIndex = 2
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each s As String In OpenFileDialog1.FileNames
                ' Files are appended, not replacing the list; duplicates are kept, and Execute
                ' sorts the whole list later.
                ListBox1.Items.Add(s)
                ' Ends up holding the last selected file, whose folder becomes the next starting
                ' directory.
                My.Settings.StackTargetFile = s
            Next
            DispFileCount()
        End If
    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        ListBox1.Items.Clear()
        DispFileCount()
    End Sub


    '----------------------------------------------------------------------
    '   ボタン
    '----------------------------------------------------------------------
    '=== 閉じる
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub

    '=== 実行
    Private Sub btnExecute_Click(sender As Object, e As EventArgs) Handles btnExecute.Click
        ' The button caption tells the two states apart: during a run Execute sets it to "中止", and
        ' the click only raises the abort flag for the running loop to notice.
        If btnExecute.Text = "中止" Then
            AbortRequest = True
        Else
            Execute()
        End If
    End Sub

    '----------------------------------------------------------------------
    '   Execute
    '----------------------------------------------------------------------
    '=== 実行
    Sub Execute()
        '--- ファイル数チェック
        If ListBox1.Items.Count < 2 Then
            ' At least two files are needed to stack anything.
            MsgBox("２つ以上の画像ファイルを指定してください")
            Exit Sub
        End If

        '--- ファイルパスの選択とキューの作成
        Dim stList As New List(Of String)
        ' Paths are copied out, sorted with the default string comparer, and written back, so
        ' ListBox indices follow the sorted order that the loops and output names rely on.
        For Each st As String In ListBox1.Items
            stList.Add(st)
        Next
        '--- ファイル名をソート
        stList.Sort()

        '--- ファイルをListBoxに登録
        ListBox1.Items.Clear()
        For Each st As String In stList
            ListBox1.Items.Add(st)
        Next

        '--- ファイル数のカウント
        Dim FileCount As Integer = ListBox1.Items.Count

        '--- ProgressBarとディスクリプションバーの初期化
        ProgressBar1.Value = 0
        ' Progress is tracked in tenths of a percent: frame 3 of 8 gives 3 * 1000 \ 8 = 375.
        ProgressBar1.Maximum = 1000

        ProgressBar1.Visible = True
        lblDescription.Visible = True

        '--- 実行中の画面
        Me.Cursor = Cursors.WaitCursor
        ' This caption turns the next click into an abort request instead of a new run.
        btnExecute.Text = "中止"
        btnClose.Enabled = False
        btnClear.Enabled = False
        btnBrows.Enabled = False
        nudLiveViewInterval.Enabled = False
        radBrighter.Enabled = False
        radEvenOdd.Enabled = False
        radAverage.Enabled = False
        SplineControl1.Enabled = False

        ' Clears any abort request left over from the previous run.
        AbortRequest = False

        '--- 作業用変数
        Dim AvgTiff As cTiff = Nothing
        Dim wTiff As cTiff = Nothing

        '--- スタック実行
        Dim iCount As Integer = 0
        ' Every Exit Sub inside this Try still runs Finally, so abort and size mismatch also
        ' restore the controls and save settings. Any exception is reported here.
        Try
            ' The first checked stack mode wins; with none checked, the average branch runs.
            If radEvenOdd.Checked = True Then
                '----------------------------------------------------------------------
                '   イーブンオッド合成
                '----------------------------------------------------------------------
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    ' Abort is checked once per frame, so a click takes effect before the next
                    ' file is read.
                    If AbortRequest = True Then
                        Me.Cursor = Cursors.Default
                        MsgBox("処理が中止されました。")
                        Exit Sub
                    End If

                    '--- Count Up
                    iCount += 1
                    ' Integer division keeps the value within 0 to 1000; the last frame gives
                    ' exactly 1000.
                    ProgressBar1.Value = iCount * 1000 \ ListBox1.Items.Count

                    '--- ファイル名
                    Dim sFileName = IO.Path.GetFileName(ListBox1.Items(i).ToString)

                    '--- ディスクリプション
                    lblDescription.Text = iCount & " / " & ListBox1.Items.Count & "(" & (iCount * 100 \ ListBox1.Items.Count).ToString & "%)   " & sFileName
                    ' Lets the abort click, label and progress bar update while the loop runs on
                    ' the UI thread.
                    Application.DoEvents()

                    '--- TIFFファイル読込
                    Dim tiff As New cTiff(ListBox1.Items(i).ToString, False, False)

                    Dim wt As cTiff
                    ' The accumulators are sized from the first two frames: even frames go into
                    ' AvgTiff and odd frames into wTiff.
                    If i = 0 Then
                        AvgTiff = New cTiff(tiff.ImageWidth, tiff.ImageLength, tiff.BitsPerSample, tiff.SamplesPerPixel, False)
                    ElseIf i = 1 Then
                        wTiff = New cTiff(tiff.ImageWidth, tiff.ImageLength, tiff.BitsPerSample, tiff.SamplesPerPixel, False)
                    End If

                    If i Mod 2 = 0 Then
                        wt = AvgTiff
                    Else
                        wt = wTiff
                    End If

                    ' Every frame, including the one that sized wTiff, is checked against
                    ' AvgTiff's size, so both accumulators match the first image.
                    If tiff.Size.ToString <> AvgTiff.Size.ToString Then
                        Me.Cursor = Cursors.Default
                        MsgBox("画像サイズが同一でないものが含まれています。")
                        Exit Sub
                    End If

                    比較明(wt, tiff, Brightness(100 * iCount / ListBox1.Items.Count))

                    ' The wTiff check holds off live view until a second frame exists to average
                    ' with.
                    If LiveViewInterval > 0 And wTiff IsNot Nothing Then
                        If iCount Mod LiveViewInterval = 0 Then
                            AvgTiff.ClearBitmap()
                            ' The averaged preview goes into the clone lvTiff, so AvgTiff keeps
                            ' its lighten-only values for later frames.
                            Dim lvTiff = AvgTiff.Clone(False)
                            加算平均(lvTiff, wTiff)
                            lvTiff.FileName = IO.Path.GetDirectoryName(ListBox1.Items(0).ToString) & "\" &
                                  IO.Path.GetFileNameWithoutExtension(ListBox1.Items(0).ToString) & "-" &
                                  IO.Path.GetFileName(ListBox1.Items(i).ToString)
                            ' ApplyMainForm without zoomFit updates the panel without changing its
                            ' zoom.
                            ApplyMainForm(lvTiff)
                            MainForm.CurPanelPicture.RefreshImage()
                        End If
                    End If
                Next

                加算平均(AvgTiff, wTiff)


            ElseIf radBrighter.Checked = True Then
                '----------------------------------------------------------------------
                '   比較明合成プロセス
                '----------------------------------------------------------------------
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    ' Same per-frame abort check as the other branches.
                    If AbortRequest = True Then
                        Me.Cursor = Cursors.Default
                        MsgBox("処理が中止されました。")
                        Exit Sub
                    End If

                    '--- Count Up
                    iCount += 1
                    ProgressBar1.Value = iCount * 1000 \ ListBox1.Items.Count

                    '--- ディスクリプション
                    lblDescription.Text = iCount & " / " & ListBox1.Items.Count & "(" & (iCount * 100 \ ListBox1.Items.Count).ToString & "%)   " &
                                          IO.Path.GetFileName(ListBox1.Items(i).ToString)
                    Application.DoEvents()

                    '--- TIFFファイル読込
                    Dim curTiff As New cTiff(ListBox1.Items(i).ToString, False, False)

                    ' The lighten accumulator is a new image sized from the first frame, which is
                    ' then folded in like every other frame.
                    If i = 0 Then
                        AvgTiff = New cTiff(curTiff.ImageWidth, curTiff.ImageLength, curTiff.BitsPerSample, curTiff.SamplesPerPixel, False)
                    End If
                    If curTiff.Size.ToString <> AvgTiff.Size.ToString Then
                        Me.Cursor = Cursors.Default
                        MsgBox("画像サイズが同一でないものが含まれています。")
                        Exit Sub
                    End If

                    比較明(AvgTiff, curTiff, Brightness(100 * iCount / ListBox1.Items.Count))

                    ' In this mode the live view shows the accumulator itself, renamed after the
                    ' current frame.
                    If LiveViewInterval > 0 Then
                        If iCount Mod LiveViewInterval = 0 Then
                            AvgTiff.FileName = IO.Path.GetDirectoryName(ListBox1.Items(0).ToString) & "\" &
                                  IO.Path.GetFileNameWithoutExtension(ListBox1.Items(0).ToString) & "-" &
                                  IO.Path.GetFileName(ListBox1.Items(i).ToString)
                            ApplyMainForm(AvgTiff)
                        End If
                    End If
                Next

                ' Output name: first file's folder and base name, a hyphen, then the last file's
                ' full name; a.tif through z.tif give "dir\a-z.tif".
                AvgTiff.FileName = IO.Path.GetDirectoryName(ListBox1.Items(0).ToString) & "\" &
                                   IO.Path.GetFileNameWithoutExtension(ListBox1.Items(0).ToString) & "-" &
                                   IO.Path.GetFileName(ListBox1.Items(ListBox1.Items.Count - 1).ToString)

            Else
                '----------------------------------------------------------------------
                '   加算平均プロセス
                '----------------------------------------------------------------------
                For i As Integer = 0 To ListBox1.Items.Count - 1
                    ' Same per-frame abort check as the other branches.
                    If AbortRequest = True Then
                        Me.Cursor = Cursors.Default
                        MsgBox("処理が中止されました。")
                        Exit Sub
                    End If

                    '--- Count Up
                    iCount += 1
                    ProgressBar1.Value = iCount * 1000 \ ListBox1.Items.Count

                    '--- ディスクリプション
                    lblDescription.Text = iCount & " / " & ListBox1.Items.Count & "(" & (iCount * 100 \ ListBox1.Items.Count).ToString & "%)   " & IO.Path.GetFileName(ListBox1.Items(i).ToString)
                    Application.DoEvents()

                    '--- ファイルの読込み
                    Dim curTiff As New cTiff(ListBox1.Items(i).ToString, False, False)
                    ' The first frame is cloned as the starting mean; later frames are folded in
                    ' with weight 1 / iCount.
                    curTiff.ClearBmpBuf()
                    If i = 0 Then
                        AvgTiff = curTiff.Clone(False)
                    Else
                        If curTiff.Size.ToString <> AvgTiff.Size.ToString Then
                            Me.Cursor = Cursors.Default
                            MsgBox("画像サイズが同一でないものが含まれています。")
                            Exit Sub
                        End If

                        加重平均(AvgTiff, curTiff, 1 / iCount)
                        ' Live view in average mode can only start from the second frame, since
                        ' the first only seeds the mean.
                        If LiveViewInterval > 0 Then
                            If iCount Mod LiveViewInterval = 0 Then
                                AvgTiff.FileName = IO.Path.GetDirectoryName(ListBox1.Items(0).ToString) & "\" &
                                      IO.Path.GetFileNameWithoutExtension(ListBox1.Items(0).ToString) & "-" &
                                      IO.Path.GetFileNameWithoutExtension(ListBox1.Items(i).ToString) & "_AVG" & IO.Path.GetExtension(ListBox1.Items(i).ToString)
                                ApplyMainForm(AvgTiff)
                            End If
                        End If
                    End If
                Next

                ' Adds "_AVG" to the name and takes the extension from the first file: a.tif and
                ' c.tif give "dir\a-c_AVG.tif".
                AvgTiff.FileName = IO.Path.GetDirectoryName(ListBox1.Items(0).ToString) & "\" &
                                   IO.Path.GetFileNameWithoutExtension(ListBox1.Items(0).ToString) & "-" &
                                   IO.Path.GetFileNameWithoutExtension(ListBox1.Items(ListBox1.Items.Count - 1).ToString) & "_AVG" & IO.Path.GetExtension(ListBox1.Items(0).ToString)
            End If

            '--- 結果の表示
            ApplyMainForm(AvgTiff, True)
            ' The form is hidden rather than closed after a successful run; it is not hidden on
            ' abort or error.
            Hide()
        Catch ex As Exception
            ' Errors from reading a file or processing a frame end the run with a message; Finally
            ' still resets the controls.
            Me.Cursor = Cursors.Default
            MsgBox("処理中にエラーが発生しました。" & vbCrLf & ex.Message)
        Finally
            ProgressBar1.Visible = False
            lblDescription.Visible = False
            lblDescription.Text = ""
            ' Settings are saved on every exit path, including abort and error.
            SaveGradationSpline()
            SaveStackMethodSetting()
            My.Settings.Save()

            ' Restoring the default cursor also lets the form close again.
            Me.Cursor = Cursors.Default
            btnExecute.Text = "実行"
            btnClose.Enabled = True
            btnClear.Enabled = True
            btnBrows.Enabled = True
            nudLiveViewInterval.Enabled = True
            SplineControl1.Enabled = True
            radBrighter.Enabled = True
            radEvenOdd.Enabled = True
            radAverage.Enabled = True
        End Try
    End Sub

    '----------------------------------------------------------------------
    '   MainFormへの画面転送
    '----------------------------------------------------------------------
    '=== Displayへの転送
    Sub ApplyMainForm(tiff As cTiff, Optional ByVal zoomFit As Boolean = False)
        ' The display buffer of the image is reset and rebuilt from its current data before it is
        ' handed to a panel.
        tiff.ClearBmpBuf()
        tiff.RefreshBitmap(False, False)
        ' The checked output option chooses the panel, and CurIndex is set to 0, 1 or 2 to match;
        ' with none checked nothing is shown.
        If radOutput1.Checked = True Then
            MainForm.PanelPicture1.Tiff = tiff
            If zoomFit = True Then
                MainForm.PanelPicture1.ZoomFit()
            End If
            MainForm.CurIndex = 0
        ElseIf radOutput2.Checked = True Then
            MainForm.PanelPicture2.Tiff = tiff
            If zoomFit = True Then
                MainForm.PanelPicture2.ZoomFit()
            End If
            MainForm.CurIndex = 1
        ElseIf radOutput3.Checked = True Then
            MainForm.PanelPicture3.Tiff = tiff
            If zoomFit = True Then
                MainForm.PanelPicture3.ZoomFit()
            End If
            MainForm.CurIndex = 2
        End If
    End Sub

    '----------------------------------------------------------------------
    '   Image Processing
    '----------------------------------------------------------------------
    '=== 加算平均
    Public Sub 加算平均(ByRef tiff1 As cTiff, ByRef tiff2 As cTiff)
        ' k is the sample count divided by 30, so the loop yields to the UI about 30 times per
        ' pass. For 1000 x 1000 x 3 samples, k = 100000.
        Dim k As Integer = tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel \ 30
        ' Works on the flat sample buffer, so both images need the same width, height and samples
        ' per pixel; Execute's size check covers width and height.
        For i As Integer = 0 To tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel - 1
            If i Mod k = 0 Then
                Application.DoEvents()
            End If
            ' Per-sample mean of the two images, stored in tiff1; tiff2 is only read.
            tiff1.ImgBuf(i) = (tiff1.ImgBuf(i) + tiff2.ImgBuf(i)) / 2.0F
        Next
    End Sub

    '=== 比較明
    Public Sub 比較明(ByRef tiff1 As cTiff, ByRef tiff2 As cTiff, ByVal Brightness As Double)
        ' Same yield interval as in 加算平均.
        Dim k As Integer = tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel \ 30
        For i As Integer = 0 To tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel - 1
            If i Mod k = 0 Then
                Application.DoEvents()
            End If
            ' Lighten with scaling: with Brightness 50, a tiff2 sample of 200 counts as 100 and
            ' replaces the tiff1 sample only if that is below 100.
            If tiff1.ImgBuf(i) < tiff2.ImgBuf(i) * Brightness / 100.0 Then
                tiff1.ImgBuf(i) = tiff2.ImgBuf(i) * Brightness / 100.0
            End If
        Next
    End Sub

    '=== 加重平均  tiff1*(1-weight) + tiff2*weight
    Public Sub 加重平均(ByRef tiff1 As cTiff, ByRef tiff2 As cTiff, ByVal weight As Double)
        ' Same yield interval as in 加算平均.
        Dim k As Integer = tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel \ 30
        For i As Integer = 0 To tiff1.ImageLength * tiff1.ImageWidth * tiff1.SamplesPerPixel - 1
            If i Mod k = 0 Then
                Application.DoEvents()
            End If
            ' Weight 0 keeps tiff1 and weight 1 replaces it with tiff2; Execute passes 1 / frame
            ' number so the result is a running mean.
            tiff1.ImgBuf(i) = tiff1.ImgBuf(i) * (1 - weight) + tiff2.ImgBuf(i) * weight
        Next
    End Sub

    '----------------------------------------------------------------------
    '   Settings
    '----------------------------------------------------------------------
    Private Sub radOutput1_CheckedChanged(sender As Object, e As EventArgs) Handles radOutput1.CheckedChanged
        ' The value matches the Load mapping, where 1 selects panel 1.
        My.Settings.StackOutputTab = 1
    End Sub

    Private Sub radOutput2_CheckedChanged(sender As Object, e As EventArgs) Handles radOutput2.CheckedChanged
        My.Settings.StackOutputTab = 2
    End Sub

    Private Sub radOutput3_CheckedChanged(sender As Object, e As EventArgs) Handles radOutput3.CheckedChanged
        My.Settings.StackOutputTab = 3
    End Sub

    '--- Live Viewアインターバルの保存
    Private Sub nudLiveViewInterval_ValueChanged(sender As Object, e As EventArgs) Handles nudLiveViewInterval.ValueChanged
        ' Every change is written straight to the setting, including changes made from code.
        My.Settings.StackLiveViewInterval = nudLiveViewInterval.Value
    End Sub


    '----------------------------------------------------------------------
    '   ドラックアンドドロップ
    '----------------------------------------------------------------------
    Private Sub ListBox1_DragDrop(sender As Object, e As DragEventArgs) Handles ListBox1.DragDrop
        ' Dropped paths are appended unsorted; Execute sorts them before stacking.
        Dim str As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())
        For Each st As String In str
            ListBox1.Items.Add(st)
        Next
        DispFileCount()
    End Sub

    Private Sub ListBox1_DragEnter(sender As Object, e As DragEventArgs) Handles ListBox1.DragEnter
        ' The copy effect is set only if every dropped path is an existing file; otherwise it
        ' stays at none and the drop is refused.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim str As String() = CType(e.Data.GetData(DataFormats.FileDrop), String())

            'すべてのオブジェクトがファイルの場合のみドラッグを受け付け
            For i As Integer = 0 To str.Length - 1
                ' Folders fail this test, so dropping a folder is refused.
                If Not System.IO.File.Exists(str(i)) Then
                    'ファイルでない時は抜ける
                    Exit Sub
                End If
            Next
            'すべてファイル
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub ListBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ListBox1.KeyPress
    End Sub

    Private Sub ListBox1_KeyUp(sender As Object, e As KeyEventArgs) Handles ListBox1.KeyUp
        If e.KeyCode = Keys.Delete Then
            ' Removes from the highest selected index down, so the indices not yet removed still
            ' point at the same items.
            For i As Integer = ListBox1.SelectedIndices.Count - 1 To 0 Step -1
                ListBox1.Items.RemoveAt(ListBox1.SelectedIndices(i))
            Next
        End If
        ' The count is refreshed after every key release, whether or not anything was removed.
        DispFileCount()
    End Sub

    Sub DispFileCount()
        lblFileCount.Text = ListBox1.Items.Count.ToString & "ファイル"
    End Sub

    '----------------------------------------------------------------------
    '  スタック方法
    '----------------------------------------------------------------------
    Sub SaveStackMethodSetting()
        ' Writes the same codes that Load reads back, checked in the same priority order as
        ' Execute.
        If radBrighter.Checked Then
            My.Settings.StackMethod = 0
        ElseIf radEvenOdd.Checked Then
            My.Settings.StackMethod = 1
        Else
            My.Settings.StackMethod = 2
        End If
    End Sub

    Private Sub btnClearToneCurve_Click(sender As Object, e As EventArgs) Handles btnClearToneCurve.Click

        ' The anchor list is cleared and the setting is replaced by the flat curve at 100, then
        ' LoadGradationSpline rebuilds it from that setting.
        SplineControl1.SplineControlData.AnchorList.Clear()
        My.Settings.StackGradationSplineData = "0,100,100,100"
        My.Settings.Save()
        LoadGradationSpline()
        SplineControl1.Refresh()
    End Sub
End Class

' Loads a sorted set of sample images from a folder, optionally keeping one Bayer sub-channel of
' each, and gives every image a FWHM figure and a focus position taken from the start and step
' boxes. The FWHM figure comes from two passes over all images. The first pass finds each image's
' minimum and maximum from a 3x3 median. The second pass gives every image the same threshold,
' built from the averaged minimum and maximum, and counts the pixels at or above it. The paint
' handler plots FWHM against focus position, fits a quadratic through the points and marks its
' vertex as the estimated focus. After each analysis the matching files move into a FocusSamples
' subfolder, which a later run falls back to. Settings are saved on close, and the up and down
' buttons drive focusInfinity and poll it until its position changes.
Imports System.IO

Public Class frmFocusAnalyzer
    ''' <summary>
    ''' One sample image: the pixel data, the median-based minimum and maximum, and the FWHM figure
    ''' computed from them. The form calls ScanMinMax and then CalcFWHM, because the threshold
    ''' depends on Minimum and Maximum.
    ''' </summary>
    Private Class cFocusSampleImage
        Public FullPath As String
        ''' <summary>
        ''' Starting at the opposite extremes lets the first median value replace both; nothing
        ''' resets them, so ScanMinMax runs once per instance.
        ''' </summary>
        Public Minimum As Single = Single.MaxValue
        Public Maximum As Single = Single.MinValue
        Public Tiff As cTiff = Nothing
        Public MedianTiff As cTiff = Nothing
        Public FWHM As Single = 0
        Public FocusPosition As Integer = 0
        Public BayerNum As Integer = -1
        Public FilterName As String = ""

        ''' <summary>
        ''' A BayerNumber of -1 keeps the whole image; 0 to 3 picks one pixel of each 2x2 cell.
        ''' </summary>
        Public Sub New(SampleImageFileName As String, Optional BayerNumber As Integer = -1)
            FullPath = SampleImageFileName
            BayerNum = BayerNumber
            Load()
        End Sub

        Private Sub Load()
            If BayerNum >= 0 Then
                Dim tif As New cTiff(FullPath, True, False)
                FilterName = tif.Filter
                Tiff = New cTiff(tif, 2)
                ' The offsets pick the cell position: 0 gives (0,0), 1 gives (1,0), 2 gives (0,1),
                ' 3 gives (1,1).
                Dim OffsetX As Integer = BayerNum Mod 2
                Dim OffsetY As Integer = BayerNum \ 2
                Dim bayY As Integer = 0
                ' The loops cover Tiff.Width*2 by Tiff.Height*2 source pixels in steps of 2. With
                ' Tiff.Width 100 and offset 1, X runs 1, 3, … 199, so bayX fills 0 to 99.
                For Y As Integer = OffsetY To Tiff.Height * 2 - 1 Step 2
                    Dim bayX As Integer = 0
                    For X As Integer = OffsetX To Tiff.Width * 2 - 1 Step 2
                        Tiff.Img(bayX, bayY) = tif.Img(X, Y)
                        bayX += 1
                    Next
                    bayY += 1
                Next
            Else
                Tiff = New cTiff(FullPath, True, False)
                FilterName = Tiff.Filter
            End If
        End Sub

        Public Sub ScanMinMax()
            MedianTiff = Tiff.Clone(False)
            For Y As Integer = 0 To Tiff.Height - 1
                For X As Integer = 0 To Tiff.Width - 1
                    ' Collects the 3x3 window around (X, Y), dropping neighbours outside the
                    ' image: 9 values inside, 6 on an edge, 4 at a corner.
                    Dim li As New List(Of Single)
                    For DY As Integer = Y - 1 To Y + 1
                        If DY < 0 Or DY >= Tiff.Height Then Continue For
                        For DX As Integer = X - 1 To X + 1
                            If DX < 0 Or DX >= Tiff.Width Then Continue For
                            li.Add(Tiff.Img(DX, DY))
                        Next
                    Next
                    ' Corner pixels, with only 4 values, are neither written to MedianTiff nor
                    ' counted in Minimum/Maximum.
                    If li.Count >= 5 Then
                        li.Sort()
                        ' Index Count\2 is the true middle for 9 values (index 4) and the upper of
                        ' the two middle values for 6 (index 3). A single outlier pixel therefore
                        ' can't become Minimum or Maximum.
                        Dim v As Single = li(li.Count \ 2)
                        MedianTiff.Img(X, Y) = v
                        If Maximum < v Then Maximum = v
                        If Minimum > v Then Minimum = v
                    End If
                Next
            Next
        End Sub

        Public Sub CalcFWHM()
            Dim cnt As Integer = 0
            Dim th As Single = (Maximum + Minimum) / 2
            ' The threshold sits 2% of the way up from Minimum: with Minimum 100 and Maximum 5100
            ' it is 200.
            th = Minimum + (Maximum - Minimum) / 50
            For Y As Integer = 0 To Tiff.Height - 1
                For X As Integer = 0 To Tiff.Width - 1
                    ' Counts the raw pixels of Tiff, not MedianTiff, against the threshold.
                    If Tiff.Img(X, Y) >= th Then
                        cnt += 1
                    End If
                Next
            Next
            ' Gives the radius of a circle whose area equals the pixel count: 314 pixels give
            ' about 10.
            FWHM = Math.Sqrt(cnt / Math.PI)
        End Sub
    End Class
    Private bayerNum As Integer = 0
    ''' <summary>
    ''' Setting the value highlights the button at that index in the order red, green1, green2,
    ''' blue. A value outside 0 to 3 leaves all four grey.
    ''' </summary>
    Private Property BayerNumber As Integer
        Get
            Return bayerNum
        End Get
        Set(value As Integer)
            Dim pButtons As Button() = {btnRed, btnGreen1, btnGreen2, btnBlue}
            bayerNum = value
            For n As Integer = 0 To 3
                If n = bayerNum Then
                    pButtons(n).BackColor = Color.DimGray
                    pButtons(n).ForeColor = Color.White
                Else
                    pButtons(n).BackColor = Color.LightGray
                    pButtons(n).ForeColor = Color.Black
                End If
            Next
        End Set
    End Property
    Private maxIm As New cMaxImDL
    Private focusInfinity As New cFocusInfinity()
    Private FocusSampleImages As New List(Of cFocusSampleImage)
    Private FWHM最大値 As Single
    Private FWHM最小値 As Single
    Private FWHM間隔 As Double
    Private FWHM始点 As Double
    Private FWHM終点 As Double
    Private フォーカス始点 As Double
    Private フォーカス終点 As Double
    Private グラフ矩形領域 As Rectangle
    Private Sub chkBayer_CheckedChanged(sender As Object, e As EventArgs) Handles chkBayer.CheckedChanged
        btnRed.Visible = chkBayer.Checked
        btnGreen1.Visible = chkBayer.Checked
        btnGreen2.Visible = chkBayer.Checked
        btnBlue.Visible = chkBayer.Checked
    End Sub
    Private Sub btnBayer_Click(sender As Object, e As EventArgs) Handles btnRed.Click, btnGreen1.Click, btnGreen2.Click, btnBlue.Click
        Dim btn As Button = CType(sender, Button)
        ' The button's Tag gives the Bayer index.
        BayerNumber = CInt(btn.Tag)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AddLog("Button1_Click\n")
        If Not Directory.Exists(txtFolder.Text) Then
            AddLog("Not IO.Directory.Exists(txtFolder.Text)\n")
            MsgBox(String.Format("フォルダ'{0}'がみつかりませんでした。", txtFolder.Text))
            Return
        Else
            AddLog(" IO.Directory.Exists(txtFolder.Text)\n")
        End If
        ' Lists the files that match the name pattern; if there are none, the run falls back to
        ' the FocusSamples subfolder, where an earlier run moved its files.
        Dim [lib] As String() = Directory.GetFiles(txtFolder.Text, txtFileName.Text)
        AddLog([lib].Length.ToString())
        AddLog("件のファイルをリストアップ\n")
        If [lib].Length = 0 And Directory.Exists(txtFolder.Text & "\FocusSamples") Then
            AddLog(txtFolder.Text & "に該当ファイルがみつからなかったので、FocusSamplesフォルダを検索します。\n")
            [lib] = Directory.GetFiles(txtFolder.Text & "\FocusSamples", txtFileName.Text)
        Else
            AddLog(" IO.Directory.Exists(txtFolder.Text & '\FocusSamples')=" & Directory.Exists(txtFolder.Text & "\FocusSamples").ToString())
        End If
        If [lib].Length = 0 Then
            MsgBox("指定されたフォルダに該当ファイルがみつかりませんでした。")
            Return
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim li As New List(Of String)
        For Each itm In [lib]
            li.Add(itm)
        Next
        ' Focus positions follow this sorted path order. With start 1000 and step 50, the third
        ' file gets 1100.
        li.Sort()
        Dim FocusPosition As Integer, Step_Focus_Pos As Integer
        ' A failed parse stops the run before FocusSampleImages is cleared, so the previous
        ' results stay on the graph.
        If Not Integer.TryParse(txtFocusStart.Text, FocusPosition) OrElse Not Integer.TryParse(txtFocusStep.Text, Step_Focus_Pos) Then
            Me.Cursor = Cursors.Default
            MsgBox("フォーカス位置の開始値と間隔には整数を入力してください。")
            Return
        End If
        FocusSampleImages.Clear()
        For cnt As Integer = 0 To li.Count - 1
            ' Each image is loaded and median-scanned at once, so the Bayer choice applies to the
            ' whole run.
            Dim tiff As New cFocusSampleImage(li(cnt), If(chkBayer.Checked, BayerNumber, -1))
            tiff.ScanMinMax()
            tiff.FocusPosition = FocusPosition
            FocusPosition += Step_Focus_Pos
            FocusSampleImages.Add(tiff)
        Next
        Dim 最終FWHM_min As Double = 0
        Dim 最終FWHM_max As Double = 0
        ' The first FWHM pass uses each image's own threshold; these values go only to the log.
        ' The loop also sums minima and maxima for the shared threshold.
        For Each tiff In FocusSampleImages
            tiff.CalcFWHM()
            最終FWHM_min += tiff.Minimum
            最終FWHM_max += tiff.Maximum
            AddLog("{0} ({1})\n", Path.GetFileName(tiff.FullPath), tiff.FilterName)
            AddLog("min = {0:F0} max = {1:F0}\n", tiff.Minimum, tiff.Maximum)
            AddLog("FocusPos = {0}  FWHM = {1:F2}\n", tiff.FocusPosition, tiff.FWHM)
            AddLog("\n")
        Next
        ' Gives every image the averaged Minimum and Maximum, so all counts use one threshold.
        ' Minima 100 and 140 with maxima 5000 and 3000 become 120 and 4000.
        For cnt As Integer = 0 To FocusSampleImages.Count - 1
            Dim tiff As cFocusSampleImage = FocusSampleImages(cnt)
            tiff.Minimum = 最終FWHM_min / FocusSampleImages.Count
            tiff.Maximum = 最終FWHM_max / FocusSampleImages.Count
            tiff.CalcFWHM()
        Next
        ' Moves the analysed files away, so the next capture starts in an empty folder.
        MoveToTrash()
        picResult.Invalidate()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Matches names with VB Like on the lowercased pattern. The FocusSamples folder is emptied
    ''' first, then each match is moved into it. When the run read from FocusSamples, the main
    ''' folder normally has no match, so the early return keeps those files.
    ''' </summary>
    Private Sub MoveToTrash()
        If Not Directory.Exists(txtFolder.Text) Then Return
        Dim [lib] As String() = Directory.GetFiles(txtFolder.Text)
        Dim mvLib As New List(Of String)
        Dim mascr As String = txtFileName.Text.ToLower()
        For Each itm In [lib]
            If Path.GetFileName(itm).ToLower() Like mascr Then
                mvLib.Add(itm)
            End If
        Next
        If mvLib.Count = 0 Then Return
        If Not IO.Directory.Exists(txtFolder.Text & "\FocusSamples") Then
            IO.Directory.CreateDirectory(txtFolder.Text & "\FocusSamples")
        End If
        Dim lib2 As String() = Directory.GetFiles(txtFolder.Text & "\FocusSamples")
        For n As Integer = 0 To lib2.Length - 1
            IO.File.Delete(lib2(n))
        Next
        For n As Integer = 0 To mvLib.Count - 1
            IO.File.Move(mvLib(n), Path.GetDirectoryName(mvLib(n)) & "\FocusSamples\" & Path.GetFileName(mvLib(n)))
        Next
    End Sub

    ''' <summary>
    ''' Recomputes the whole layout on every paint from the current samples, the text boxes and
    ''' picResult's size, and stores the axis ranges in fields so that 座標変換 can use them.
    ''' </summary>
    Public Sub DispGraph(ByVal g As Graphics)
        FWHM最大値 = Single.MinValue
        FWHM最小値 = Single.MaxValue
        For Each itm In FocusSampleImages
            If FWHM最小値 > itm.FWHM Then FWHM最小値 = itm.FWHM
            If FWHM最大値 < itm.FWHM Then FWHM最大値 = itm.FWHM
        Next
        Dim FWHM範囲 As Single = FWHM最大値 - FWHM最小値
        Dim 目盛り値候補 As Double() = {0.1, 0.25, 0.5, 1.0, 2.5, 5.0, 10.0, 25.0, 50.0, 100.0}
        Dim tm_idx As Integer = 2
        ' Picks the first tick interval that gives more than 5 and at most 20 ticks over the
        ' range. For a range of 3.2, 0.1 gives 32 ticks and 0.25 gives 12.8, so 0.25 wins. When
        ' nothing fits, such as a zero range, 0.5 is the default.
        For n As Integer = 0 To 目盛り値候補.Length - 1
            If FWHM範囲 / 目盛り値候補(n) > 5 And FWHM範囲 / 目盛り値候補(n) <= 20 Then
                tm_idx = n
                Exit For
            End If
        Next
        FWHM間隔 = 目盛り値候補(tm_idx)
        ' Rounds the minimum down and the maximum up to whole intervals, then adds one interval of
        ' padding. With min 4.3, max 7.5 and interval 0.25, the axis runs from 4.0 to 7.75.
        FWHM始点 = (Math.Floor(FWHM最小値 / FWHM間隔) * FWHM間隔) - FWHM間隔
        FWHM終点 = (-Math.Floor(-FWHM最大値 / FWHM間隔) * FWHM間隔) + FWHM間隔
        フォーカス始点 = Double.Parse(txtFocusStart.Text)
        フォーカス終点 = フォーカス始点 + (Double.Parse(txtFocusStep.Text) * (FocusSampleImages.Count - 1))
        g.FillRectangle(Brushes.Black, picResult.DisplayRectangle)
        ' The left margin is six digits wide and the right margin half that; the height leaves
        ' room for three text lines, for the focus labels below.
        Dim 左余白 As Single = g.MeasureString("000000", Me.Font).Width
        Dim グラフ横幅 As Single = picResult.DisplayRectangle.Width - 左余白 - (左余白 / 2)
        Dim 上余白 As Single = g.MeasureString("0", Me.Font).Height
        Dim グラフ高さ As Single = picResult.DisplayRectangle.Height - (上余白 * 3)
        グラフ矩形領域 = New Rectangle(左余白, 上余白, グラフ横幅, グラフ高さ)
        ' Draws a vertical gridline at each sample's focus position and centres its label just
        ' under the bottom edge.
        For Each itm In FocusSampleImages
            Dim FocusPos As Integer = itm.FocusPosition
            g.DrawLine(Pens.Gray, 座標変換(FocusPos, FWHM始点), 座標変換(FocusPos, FWHM終点))
            Dim txtSize As SizeF = g.MeasureString(FocusPos.ToString(), Me.Font)
            g.DrawString(FocusPos.ToString(), Me.Font, Brushes.LightGray, New Point(座標変換(FocusPos, FWHM始点).X - (txtSize.Width / 2), 座標変換(FocusPos, FWHM始点).Y + 3))
        Next
        ' Starts one interval in from each end because FWHM始点 and FWHM終点 fall on the frame's
        ' bottom and top edges.
        Dim FWHM目盛り As Double = FWHM始点 + FWHM間隔
        While FWHM目盛り < FWHM終点
            Dim 表示する文字 As String = FWHM目盛り.ToString()
            ' An interval with a fraction after multiplying by 10 (0.25 gives 2.5) uses two
            ' decimals; one with a fraction only in itself (0.5, 2.5) uses one; whole intervals
            ' use the default format.
            If Not FWHM間隔 * 10 - Math.Floor(FWHM間隔 * 10) <= 0 Then
                表示する文字 = FWHM目盛り.ToString("F2")
            ElseIf Not FWHM間隔 - Math.Floor(FWHM間隔) <= 0 Then
                表示する文字 = FWHM目盛り.ToString("F1")
            End If
            g.DrawLine(Pens.Gray, 座標変換(フォーカス始点, FWHM目盛り), 座標変換(フォーカス終点, FWHM目盛り))
            Dim txtSize As SizeF = g.MeasureString(表示する文字, Me.Font)
            g.DrawString(表示する文字, Me.Font, Brushes.LightGray, New Point(座標変換(フォーカス始点, FWHM目盛り).X - txtSize.Width - 3, 座標変換(フォーカス始点, FWHM目盛り).Y - txtSize.Height / 2))
            FWHM目盛り += FWHM間隔
        End While
        g.DrawRectangle(Pens.LightGray, グラフ矩形領域)
        Dim fwhm_min As Single = Single.MaxValue
        Dim fwhm_max As Single = Single.MinValue
        For Each itm In FocusSampleImages
            If fwhm_min > itm.FWHM Then fwhm_min = itm.FWHM
            If fwhm_max < itm.FWHM Then fwhm_max = itm.FWHM
        Next
        ' This array is filled three times: the measured polyline, the dot centres and the fitted
        ' curve.
        Dim polyLine(FocusSampleImages.Count - 1) As PointF
        For cnt As Integer = 0 To FocusSampleImages.Count - 1
            Dim itm As cFocusSampleImage = FocusSampleImages(cnt)
            Dim pt As PointF = 座標変換(itm.FocusPosition, itm.FWHM)
            polyLine(cnt) = pt
        Next
        g.DrawLines(Pens.DarkOrange, polyLine)
        For cnt As Integer = 0 To FocusSampleImages.Count - 1
            Dim itm As cFocusSampleImage = FocusSampleImages(cnt)
            Dim pt As PointF = 座標変換(itm.FocusPosition, itm.FWHM)
            polyLine(cnt) = pt
            ' The smallest FWHM gets the brightest yellow (255) and the largest gets 63. Dot
            ' radius runs from 3 to 8 pixels. When every FWHM is the same, each dot is the smallest.
            Dim col As Single = If(fwhm_max = fwhm_min, 255, 63 + 192 * (fwhm_max - itm.FWHM) / (fwhm_max - fwhm_min))
            Dim sz As Single = If(fwhm_max = fwhm_min, 3, 3 + (5 * (itm.FWHM - fwhm_min) / (fwhm_max - fwhm_min)))
            Dim sld As New SolidBrush(Color.FromArgb(col, col, 0))
            g.FillEllipse(sld, New RectangleF(pt.X - sz, pt.Y - sz, sz * 2, sz * 2))
            sld.Dispose()
        Next
        ' The coefficients from modLsm.CoefficientCalc for degree 2 are used below as result(0) +
        ' result(1)·x + result(2)·x².
        Dim lsmSrc As New List(Of modLsm.InputElement)
        For Each itm In FocusSampleImages
            lsmSrc.Add(New modLsm.InputElement(itm.FocusPosition, itm.FWHM))
        Next
        Dim result As Double() = Nothing
        ReDim result(-1)
        result = modLsm.CoefficientCalc(lsmSrc, 2)
        ' The fitted curve is evaluated only at the sample positions, so it is drawn as straight
        ' segments between them.
        For cnt As Integer = 0 To FocusSampleImages.Count - 1
            Dim itm As cFocusSampleImage = FocusSampleImages(cnt)
            Dim x As Integer = itm.FocusPosition
            Dim y As Double = result(2) * x * x + result(1) * x + result(0)
            Dim pt As PointF = 座標変換(itm.FocusPosition, y)
            polyLine(cnt) = pt
        Next
        '最小値を求める
        Dim min_x As Double = -result(1) / (2 * result(2))
        Dim min_y As Double = result(2) * min_x * min_x + result(1) * min_x + result(0)
        Dim ln As New Pen(Color.LimeGreen, 2)
        g.DrawLines(ln, polyLine)
        g.DrawLine(ln, New PointF(座標変換(min_x, 0).X, グラフ矩形領域.Y), New PointF(座標変換(min_x, 0).X, グラフ矩形領域.Y + グラフ矩形領域.Height))
        g.DrawString(String.Format("推定ピント位置 {0:F0}", min_x), Me.Font, Brushes.LimeGreen, 座標変換(min_x, 0).X, グラフ矩形領域.Y + 10)
        ln.Dispose()
    End Sub

    ''' <summary>
    ''' Maps focus linearly onto the frame's width and FWHM onto its height, with Y inverted so a
    ''' larger FWHM is drawn higher. With focus 1000 to 1400 and a frame at X 50 and 400 wide, focus
    ''' 1200 maps to X 250.
    ''' </summary>
    Public Function 座標変換(フォーカス位置 As Single, FWHM As Single) As PointF
        Dim x As Double = グラフ矩形領域.X + (フォーカス位置 - フォーカス始点) / (フォーカス終点 - フォーカス始点) * グラフ矩形領域.Width
        Dim y As Double = グラフ矩形領域.Y + グラフ矩形領域.Height - ((FWHM - FWHM始点) / (FWHM終点 - FWHM始点) * グラフ矩形領域.Height)
        Return New PointF(x, y)
    End Function
    ''' <summary>
    ''' Turns each literal backslash-n into CRLF and appends the text at the end of TextBox1 by
    ''' replacing an empty selection there.
    ''' </summary>
    Public Sub AddLog(text As String)
        text = text.Replace("\n", ControlChars.CrLf)
        TextBox1.SelectionStart = TextBox1.Text.Length
        TextBox1.SelectedText = text
    End Sub

    ''' <summary>
    ''' The text is formatted before the backslash-n replacement runs.
    ''' </summary>
    Public Sub AddLog(text As String, Obj As Object)
        AddLog(String.Format(text, Obj))
    End Sub
    Public Sub AddLog(text As String, Obj As Object, Obj2 As Object)
        AddLog(String.Format(text, Obj, Obj2))
    End Sub
    Public Sub AddLog(text As String, Obj As Object, Obj2 As Object, Obj3 As Object)
        AddLog(String.Format(text, Obj, Obj2, Obj3))
    End Sub

    Private Sub picResult_Paint(sender As Object, e As PaintEventArgs) Handles picResult.Paint
        ' With fewer than two samples there is no focus range to scale the axis to and no line to
        ' draw, and the axis is read from the two boxes, so nothing is drawn while either is not a
        ' number.
        If FocusSampleImages.Count < 2 OrElse Not IsNumeric(txtFocusStart.Text) OrElse Not IsNumeric(txtFocusStep.Text) Then Return
        DispGraph(e.Graphics)
    End Sub

    ''' <summary>
    ''' The Bayer checkbox is restored before BayerNumber, and its CheckedChanged handler sets the
    ''' colour buttons' visibility.
    ''' </summary>
    Private Sub frmFocusAnalyzer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        chkBayer.Checked = My.Settings.FocusAnalyzerBayer
        BayerNumber = My.Settings.FocusAnalyzerBayerNumber
        txtFolder.Text = My.Settings.FocusAnalyzerFolder
        txtFileName.Text = My.Settings.FocusAnalyzerFilename
        txtFocusStart.Text = My.Settings.FocusAnalyzerStartPosition.ToString()
        txtFocusStep.Text = My.Settings.FocusAnalyzerFocusStep.ToString()
        maxIm.InspectWindows()
        focusInfinity.InspectWindows()
        ' The log box starts with focusInfinity.HandleStr.
        TextBox1.Text = focusInfinity.HandleStr
        ' The focuser buttons (hidden in the designer) show only when the focuser program was found.
        btnUp.Visible = focusInfinity.IsStandby
        btnDown.Visible = focusInfinity.IsStandby
    End Sub

    Private Sub frmFocusAnalyzer_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        My.Settings.FocusAnalyzerBayer = chkBayer.Checked
        My.Settings.FocusAnalyzerBayerNumber = BayerNumber
        My.Settings.FocusAnalyzerFolder = txtFolder.Text
        My.Settings.FocusAnalyzerFilename = txtFileName.Text
        ' A box that does not hold a whole number keeps the saved value.
        Dim v As Integer
        If Integer.TryParse(txtFocusStart.Text, v) Then My.Settings.FocusAnalyzerStartPosition = v
        If Integer.TryParse(txtFocusStep.Text, v) Then My.Settings.FocusAnalyzerFocusStep = v
    End Sub

    ''' <summary>
    ''' Editing either box renumbers the samples from the new start and step and redraws, without
    ''' reloading images. Each Double is converted implicitly to the Integer field, which rounds it,
    ''' so a start of 10.5 becomes 10.
    ''' </summary>
    Private Sub txtFocusStart_TextChanged(sender As Object, e As EventArgs) Handles txtFocusStart.TextChanged, txtFocusStep.TextChanged
        If FocusSampleImages.Count <= 0 Then Return
        If Not IsNumeric(txtFocusStart.Text) Then Return
        If Not IsNumeric(txtFocusStep.Text) Then Return
        Dim start As Double = Double.Parse(txtFocusStart.Text)
        Dim step_ As Double = Double.Parse(txtFocusStep.Text)
        For cnt As Integer = 0 To FocusSampleImages.Count - 1
            Dim itm As cFocusSampleImage = FocusSampleImages(cnt)
            itm.FocusPosition = start
            start += step_
        Next
        picResult.Invalidate()
    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        AddLog("btnUpClick\n")
        If focusInfinity.IsStandby = False Then
            AddLog("FocusInfinity is not standby\n")
            Return
        End If
        AddLog(" focusInfinity Is Standby\n")
        focusInfinity.winActiveFocus.SetFocusWindow()
        focusInfinity.winUp.SetFocusWindow()
        Dim pos As Double = focusInfinity.CurrentPosition
        Dim stp As Double = focusInfinity.FocusStep
        ' The expected position is compared as a three-decimal string, so small floating-point
        ' differences still count as a match.
        Dim next_pos As String = String.Format("{0:F3}", pos + stp)
        focusInfinity.ClickUpButton()
        Dim startDT As DateTime = DateTime.Now
        ' Polls until the reported position reaches the expected one, or until 10 seconds pass.
        ' DoEvents keeps the form responding while it waits.
        Do
            Dim valueStr As String = String.Format("{0:F3}", focusInfinity.CurrentPosition)
            If valueStr = next_pos Then Exit Do
            Application.DoEvents()
            If DateTime.Now - startDT > New TimeSpan(0, 0, 10) Then Exit Do
        Loop
        ' Logs the position reached, whether or not it matched the expected one.
        AddLog(String.Format("{0:F3}", focusInfinity.CurrentPosition) + vbCrLf)
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        AddLog("btnDownClick\n")
        If focusInfinity.IsStandby = False Then
            AddLog("FocusInfinity is not standby\n")
            Return
        End If
        AddLog(" focusInfinity Is Standby\n")
        focusInfinity.winActiveFocus.SetFocusWindow()
        focusInfinity.winDown.SetFocusWindow()
        Dim pos As Double = focusInfinity.CurrentPosition
        Dim stp As Double = focusInfinity.FocusStep
        ' Same wait as the up button, but the expected position is one step lower.
        Dim next_pos As String = String.Format("{0:F3}", pos - stp)
        focusInfinity.ClickDownButton()
        Dim startDT As DateTime = DateTime.Now
        Do
            Dim valueStr As String = String.Format("{0:F3}", focusInfinity.CurrentPosition)
            If valueStr = next_pos Then Exit Do
            Application.DoEvents()
            If DateTime.Now - startDT > New TimeSpan(0, 0, 10) Then Exit Do
        Loop
        AddLog(String.Format("{0:F3}", focusInfinity.CurrentPosition) + vbCrLf)
    End Sub

    Private Sub picResult_Click(sender As Object, e As EventArgs) Handles picResult.Click
    End Sub

    Private Sub picResult_RegionChanged(sender As Object, e As EventArgs) Handles picResult.RegionChanged
    End Sub

    ''' <summary>
    ''' Invalidates because every paint sizes the graph from picResult's current rectangle.
    ''' </summary>
    Private Sub picResult_SizeChanged(sender As Object, e As EventArgs) Handles picResult.SizeChanged
        picResult.Invalidate()
    End Sub
End Class

Imports System.Reflection

''' <summary>
''' The windows MainForm opens, each through its own code on images made here (forms: run under Xvfb).
''' The focuser test needs the user32 stand-in stubs/user32.c (libuser32.so, built with the program).
''' </summary>
Public Class WindowsTests
    Implements IDisposable

    Private ReadOnly Dir As String = Path.Combine(Path.GetTempPath(), "wintest_" & Guid.NewGuid().ToString("N"))

    Shared Sub New()
        ' xunit loads FlatAide.dll from a shadow copy; Mono looks for the dllmap target beside it.
        Dim asm As Assembly = GetType(cWindowInfo).Assembly
        Dim built As String = Path.Combine(Path.GetDirectoryName(New Uri(asm.CodeBase).LocalPath), "libuser32.so")
        Dim loaded As String = Path.Combine(Path.GetDirectoryName(asm.Location), "libuser32.so")
        If Not File.Exists(loaded) Then File.Copy(built, loaded)
    End Sub

    Public Sub New()
        Directory.CreateDirectory(Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Dir, True)
    End Sub

    ''' <summary>A 16-bit mono image of background bg plus f(x, y).</summary>
    Private Function MakeTiff(w As Integer, h As Integer, bg As Single, f As Func(Of Integer, Integer, Single)) As cTiff
        Dim t As New cTiff(w, h, 16, 1)
        For y As Integer = 0 To h - 1
            For x As Integer = 0 To w - 1
                t.ImgBuf(y * w + x) = bg + f(x, y)
            Next
        Next
        Return t
    End Function

    Private Function SaveTiff(t As cTiff, name As String) As String
        Dim file As String = Path.Combine(Dir, name)
        Assert.False(t.Save(file), t.ErrorDescription)
        Return file
    End Function

    Private Shared Function Field(Of T)(o As Object, name As String) As T
        Return CType(o.GetType().GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(o), T)
    End Function

    <Fact>
    Public Sub FocusAnalyzer_FitFindsBestPositionOfBlurredStars()
        ' Star sigma grows as the square of the distance from position 320, so the fit's minimum is 320.
        For i As Integer = 0 To 4
            Dim pos As Double = 100 + 100 * i
            Dim s As Double = 1.5 + 0.5 * ((pos - 320) / 100) ^ 2
            SaveTiff(MakeTiff(64, 64, 1000, Function(x, y) CSng(30000 * Math.Exp(-((x - 32) ^ 2 + (y - 32) ^ 2) / (2 * s * s)))), "focus" & i & ".tif")
        Next
        Using frm As New frmFocusAnalyzer
            frm.Show()
            frm.chkBayer.Checked = False
            frm.txtFolder.Text = Dir
            frm.txtFileName.Text = "focus*.tif"
            frm.txtFocusStart.Text = "100"
            frm.txtFocusStep.Text = "100"
            frm.Button1.PerformClick()
            Using bmp As New Bitmap(frm.picResult.Width, frm.picResult.Height)
                Using g As Graphics = Graphics.FromImage(bmp)
                    frm.DispGraph(g)
                End Using
                ' The estimated position is the full-height LimeGreen line.
                Dim r As Rectangle = Field(Of Rectangle)(frm, "グラフ矩形領域")
                Dim best As Integer = -1, bestCount As Integer = 0
                For x As Integer = r.Left To r.Right
                    Dim cnt As Integer = 0
                    For y As Integer = r.Top To r.Bottom
                        If bmp.GetPixel(x, y).ToArgb() = Color.LimeGreen.ToArgb() Then cnt += 1
                    Next
                    If cnt > bestCount Then best = x : bestCount = cnt
                Next
                Dim estimated As Double = 100 + (best - r.X) / r.Width * 400
                Assert.InRange(estimated, 300, 340)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub FocusAnalyzer_EqualOrSingleSamplesAndNonIntegerBoxes_NeitherThrowNorLoseSettings()
        Dim star As Func(Of Integer, Integer, Single) = Function(x, y) CSng(30000 * Math.Exp(-((x - 32) ^ 2 + (y - 32) ^ 2) / 8))
        For i As Integer = 0 To 2
            SaveTiff(MakeTiff(64, 64, 1000, star), "same" & i & ".tif")
        Next
        SaveTiff(MakeTiff(64, 64, 1000, star), "single0.tif")
        Dim oldStart As Integer = FlatAide.My.Settings.FocusAnalyzerStartPosition, oldStep As Integer = FlatAide.My.Settings.FocusAnalyzerFocusStep
        Try
            Using frm As New frmFocusAnalyzer, bmp As New Bitmap(300, 200), g As Graphics = Graphics.FromImage(bmp)
                frm.Show()
                Dim paint As Action = Sub() GetType(frmFocusAnalyzer).GetMethod("picResult_Paint", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {frm.picResult, New PaintEventArgs(g, New Rectangle(0, 0, 300, 200))})
                frm.chkBayer.Checked = False
                frm.txtFolder.Text = Dir
                frm.txtFileName.Text = "same*.tif"
                frm.txtFocusStart.Text = "100.5"
                frm.txtFocusStep.Text = "100"
                ' A start that is not a whole number is told, and nothing is analysed.
                AnswerMessageBoxes(Sub() frm.Button1.PerformClick())
                Assert.Equal(Cursors.Default, frm.Cursor)
                Assert.True(File.Exists(Path.Combine(Dir, "same0.tif")))
                ' Three samples of one FWHM are drawn, and nothing while the start box is cleared.
                frm.txtFocusStart.Text = "100"
                frm.Button1.PerformClick()
                paint()
                frm.txtFocusStart.Text = ""
                paint()
                ' A single sample.
                frm.txtFocusStart.Text = "100"
                frm.txtFileName.Text = "single*.tif"
                frm.Button1.PerformClick()
                paint()
                ' Closing keeps the saved start for a box that is not a whole number, and saves the step.
                frm.txtFocusStart.Text = "abc"
                frm.txtFocusStep.Text = "7"
                frm.Close()
                Assert.Equal(oldStart, FlatAide.My.Settings.FocusAnalyzerStartPosition)
                Assert.Equal(7, FlatAide.My.Settings.FocusAnalyzerFocusStep)
            End Using
        Finally
            FlatAide.My.Settings.FocusAnalyzerStartPosition = oldStart
            FlatAide.My.Settings.FocusAnalyzerFocusStep = oldStep
        End Try
    End Sub

    <Fact>
    Public Sub FocusAnalyzer_UpButtonMovesFocuserOneStep()
        Using frm As New frmFocusAnalyzer
            frm.Show()
            Dim fi As cFocusInfinity = Field(Of cFocusInfinity)(frm, "focusInfinity")
            Assert.True(fi.IsStandby)
            Dim before As Double = fi.CurrentPosition
            frm.btnUp.PerformClick()
            Assert.Equal(before + fi.FocusStep, fi.CurrentPosition, 3)
            Assert.EndsWith(String.Format("{0:F3}", before + fi.FocusStep) & vbCrLf, frm.TextBox1.Text)
        End Using
    End Sub
    ''' <summary>Closes every message box that opens while action runs.</summary>
    Private Shared Sub AnswerMessageBoxes(action As Action)
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub BatchProcess_SubtractsReferenceFileFromEachFile()
        Dim target As String = SaveTiff(MakeTiff(16, 8, 1000, Function(x, y) 40 * x + 7 * y), "light.tif")
        Dim reference As String = SaveTiff(MakeTiff(16, 8, 200, Function(x, y) 3 * x * y), "dark.tif")
        Dim outDir As String = Path.Combine(Dir, "out")
        Using frm As New frmBatchProcess
            frm.Show()
            frm.radFile.Checked = True
            frm.cboFileEnzanKind.SelectedIndex = 1
            frm.txtCalcImageFile.Text = reference
            frm.txtSaveFolder.Text = outDir
            frm.ListBox1.Items.Add(target)
            AnswerMessageBoxes(Sub() frm.btnExecute.PerformClick())
        End Using
        Dim result As New cTiff(Path.Combine(outDir, "light.tif"), True, False)
        For y As Integer = 0 To 7
            For x As Integer = 0 To 15
                Assert.Equal(800 + 40 * x + 7 * y - 3 * x * y, result.ImgBuf(y * 16 + x), 0)
            Next
        Next
    End Sub

    <Fact>
    Public Sub LuminanceMeasurement_GivesMeanOfEachRegion()
        ' Left half 100, right half 300 (a 2 x 1 grid).
        Using frm As New frmLuminanceMeasurement
            frm.Show()
            frm.nudXdivision.Value = 2
            frm.nudYDivision.Value = 1
            frm.nudDecimalPlace.Value = 1
            frm.Tiff = MakeTiff(32, 16, 100, Function(x, y) If(x >= 16, 200, 0))
            Dim lines = frm.txtResult.Text.Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("100.0" & vbTab & "300.0", lines(1))
            Assert.Equal("平均輝度" & vbTab & "200.0", lines(2))
            frm.chkNormarize.Checked = True
            lines = frm.txtResult.Text.Split({vbCrLf}, StringSplitOptions.None)
            Assert.Equal("50.0" & vbTab & "150.0", lines(1))
        End Using
    End Sub

    <Fact>
    Public Sub Gradient_RemovesLinearGradient()
        Dim tiff As cTiff = MakeTiff(200, 150, 2000, Function(x, y) 10 * x + 4 * y)
        Using frm As New frmGradient
            frm.Tiff = tiff
            frm.Show()
            frm.chkSplineCorrect.Checked = False
            frm.ApplysourceTif()
        End Using
        Dim mn As Single = tiff.ImgBuf.Min(), mx As Single = tiff.ImgBuf.Max()
        Assert.InRange(mx - mn, 0, 30)
    End Sub
    ''' <summary>Runs action while a timer hands each newly opened form of type T to answer.</summary>
    Private Shared Sub AnswerDialog(Of T As Form)(answer As Action(Of T), action As Action)
        Dim tm As New Timer With {.Interval = 50}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                    If TypeOf f Is T AndAlso f.Visible Then tm.Stop() : answer(CType(f, T)) : Exit For
                                Next
                            End Sub
        tm.Start()
        Try
            action()
        Finally
            tm.Stop()
        End Try
    End Sub

    <Fact>
    Public Sub ImageStack_LightenKeepsBrighterPixel()
        ' Frame 0 is brighter on even pixels, frame 1 on odd ones.
        Dim files As New List(Of String)
        For n As Integer = 0 To 1
            Dim k As Integer = n
            files.Add(SaveTiff(MakeTiff(8, 4, 1000, Function(x, y) If((y * 8 + x + k) Mod 2 = 0, 4000 + y * 8 + x, 0)), "f" & n & ".tif"))
        Next
        Using frm As New frmImageStack
            frm.Show()
            frm.radBrighter.Checked = True
            frm.radOutput3.Checked = True
            frm.LiveViewInterval = 0
            frm.ListBox1.Items.AddRange(files.ToArray())
            AnswerMessageBoxes(Sub() frm.btnExecute.PerformClick())
        End Using
        Dim result As cTiff = FlatAide.My.MyProject.Forms.MainForm.PanelPicture3.Tiff
        For i As Integer = 0 To 31
            Assert.Equal(5000 + i, result.ImgBuf(i), 0)
        Next
    End Sub

    <Fact>
    Public Sub SelectBayerPattern_ChoiceDebayersRGGBFrameIntoChosenTab()
        ' R 1000 on even rows/columns, B 3000 on odd ones, G 2000 between.
        Dim cfa As String = SaveTiff(MakeTiff(8, 6, 1000, Function(x, y) If(x Mod 2 = y Mod 2, If(x Mod 2 = 0, 0, 2000), 1000)), "cfa.tif")
        Using mf As New MainForm
            mf.Show()
            Assert.Equal(0, mf.LoadImage(cfa, 0))
            AnswerDialog(Of frmSelectBayerPattern)(Sub(d)
                                                        d.cboBayerPattern.SelectedIndex = eBayerPattern.RGGB
                                                        d.RadioButtonTab1.Checked = True
                                                        d.Button1.PerformClick()
                                                    End Sub, Sub() mf.mnuDebayer.PerformClick())
            Dim rgb As cTiff = mf.Tiff2
            Assert.Equal(3, rgb.SamplesPerPixel)
            For i As Integer = 0 To 8 * 6 - 1
                Assert.Equal({1000.0F, 2000.0F, 3000.0F}, {rgb.ImgBuf(i * 3), rgb.ImgBuf(i * 3 + 1), rgb.ImgBuf(i * 3 + 2)})
            Next
            ' The frame in the second tab, debayered into the third, is named after its own file, not the first tab's.
            Dim cfa2 As String = Path.Combine(Dir, "cfa2.tif")
            File.Copy(cfa, cfa2)
            Assert.Equal(0, mf.LoadImage(cfa2, 1))
            AnswerDialog(Of frmSelectBayerPattern)(Sub(d)
                                                        d.RadioButtonTab2.Checked = True
                                                        d.Button1.PerformClick()
                                                    End Sub, Sub() mf.mnuDebayer.PerformClick())
            Assert.Equal(Path.Combine(Dir, "cfa2_Debayer.tif"), mf.PanelPicture3.FileName)
        End Using
    End Sub

    <Fact>
    Public Sub CorrectTrackErr_ArrowAtLimitHoldsAndClickedPointShowsBothShifts()
        Dim raise = Sub(c As Control, name As String, e As EventArgs) GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {e})
        Using frm As New frmCorrectTrackErr
            ' MainForm.6.vb CmdCorrectTrackError: Init on the image, then the dialog is shown.
            frm.Init(MakeTiff(800, 600, 1000, Function(x, y) 0), Nothing)
            frm.DeltaPoints.Add(New cDelta(120, 130, 2.5, -1.5))
            frm.Show()
            frm.picReferenceImage.Refresh()
            ' A left click on the second point's frame shows both of its shifts.
            Dim r As Rectangle = Field(Of Rectangle)(frm, "ReferenceImageRect")
            raise(frm.picReferenceImage, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, r.X + r.Width * 120 \ 800, r.Y + r.Height * 130 \ 600, 0))
            Assert.Equal({2.5D, -1.5D}, {frm.nudMoveX.Value, frm.nudMoveY.Value})
            ' The up arrow with the Y shift already at its limit keeps it there.
            frm.nudMoveY.Value = frm.nudMoveY.Maximum
            raise(frm.cbtUp.PictureBox1, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            Assert.Equal(frm.nudMoveY.Maximum, frm.nudMoveY.Value)
        End Using
    End Sub
End Class

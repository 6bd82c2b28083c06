' Builds derived images from the original and work images (Tiff1 and Tiff2) into Tiff3, shown in
' PanelPicture3 on the third tab, and handles saving, channel and tile export, loading, and
' keeping the three picture panels in step. Star masks and star-only images come from the
' per-pixel difference Tiff1 − Tiff2, clamped at zero. Saving runs through SaveImage, which fixes
' the extension to match the chosen filter and marks the panel saved only when the write succeeds.
' Loading by dialog or drag-drop meets in DragDropOpenFiles, which reads FITS headers to group
' several files into one multi-channel load. Position and zoom changes on the current panel are
' copied to the other two panels.
Imports System.IO

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Makes a 16-bit single-channel mask in three passes, each reporting a third of the progress
    ''' range. With Height 300, pass one reports 0–99, pass two (y up to 298) reports 100–199, and
    ''' pass three reports 200–299. If MaxAvSample ends at 0, the scaling pass is skipped and Tiff3
    ''' keeps the raw difference.
    ''' </summary>
    Private Sub MakeStarMaskGray(Optional Reverce As Boolean = False)
        Me.Cursor = Cursors.WaitCursor
        Tiff3 = New cTiff(Tiff2.Width, Tiff2.Height, 16, 1, False)
        Dim x As Integer, y As Integer, z As Integer, MaxAvSample As Integer
        Dim isAborting As Boolean
        Edge_ProgressStart("星マスク作成中", 0, Tiff2.Height, False, True)
        For y = 0 To Tiff2.Height - 1
            If y Mod 32 = 0 Then Edge_Progress("...", y \ 3, isAborting)
            For x = 0 To Tiff2.Width - 1
                Dim SampleA = Tiff1.GetPixelGray(x, y)
                Dim SampleB = Tiff2.GetPixelGray(x, y)
                Dim DiffAB = SampleA - SampleB
                ' A pixel that is brighter in the work image gives 0, so only the parts brighter
                ' in the original remain.
                If DiffAB < 0 Then DiffAB = 0
                Tiff3.SetPixel(x, y, DiffAB, 0, 0)
            Next
        Next
        MaxAvSample = 0
        ' Finds the largest 2×2 block sum of the work image, not of the difference. Because the
        ' step is 2, an odd last row or column is never summed.
        For y = 0 To Tiff3.Height - 2 Step 2
            If y Mod 32 = 0 Then Edge_Progress("...", (Tiff3.Height + y) \ 3, isAborting)
            For x = 0 To Tiff3.Width - 2 Step 2
                Dim Sum As Integer = 0
                For y2 = y To y + 1
                    For x2 = x To x + 1
                        Sum = Sum + Tiff2.GetPixelGray(x2, y2)
                    Next
                Next
                If MaxAvSample < Sum Then MaxAvSample = Sum
            Next
        Next
        ' The block sum becomes a block average; for example, samples 100, 200, 300 and 400 sum to
        ' 1000 and give 250.
        MaxAvSample \= 4
        If MaxAvSample > 0 Then
            For y = 0 To Tiff3.Height - 1
                If y Mod 32 = 0 Then Edge_Progress("星マスク作成中...", (Tiff3.Height * 2 + y) \ 3, isAborting)
                For x = 0 To Tiff3.Width - 1
                    ' The difference is scaled against the largest average, then inverted. For
                    ' MaxAvSample 32768 and a difference of 16384, z becomes 32768 after CInt
                    ' rounding, then 65535 - 32768 = 32767. Stars brighter than that average end at 0.
                    z = CInt(Tiff3.GetPixelGray(x, y) * 65535.0 / MaxAvSample)
                    z = 65535 - z
                    If z < 0 Then z = 0
                    Tiff3.SetPixel(x, y, z, 0, 0)
                Next
            Next
        End If
        If Reverce Then
            ' Runs over ImgBuf as one flat array with one entry per pixel, which matches the
            ' single sample per pixel of this mask. A value of 65535 becomes 0 and 0 becomes
            ' 65535.
            For z = 0 To Tiff3.ImageLength * Tiff3.ImageWidth - 1
                Tiff3.ImgBuf(z) = 65535 - Tiff3.ImgBuf(z)
            Next
        End If
        ' Runs only after every pixel pass, so the name matches the finished mask.
        SetGeneratedFilename(0, 2, eJob.StarMask)
        PanelPicture3.Refresh()
        ' Passing the current panel as sender makes the handler copy its position and zoom onto
        ' the other panels, so the new image in panel 3 lines up with the view.
        PanelPicture_PictureLocationChanged(CurPanelPicture, CurPanelPicture.PictureLocation)
        ' Index 2 is the third tab, the one that holds PanelPicture3.
        TabControl1.SelectedIndex = 2
        Me.Cursor = Cursors.Default
        Edge_ProgressEnd()
    End Sub

    ''' <summary>
    ''' The name is set only after MakeStarImage has replaced Tiff3.
    ''' </summary>
    Private Sub cmdStarOnly() Handles mnuStarOnly.Click, tsmStarOnly.Click
        MakeStarImage()
        SetGeneratedFilename(0, 2, eJob.StarOnly)
    End Sub

    ''' <summary>
    ''' Delegates the pixel work to MakeStarImageTiff and then shows the result on the third tab,
    ''' aligned with the current view.
    ''' </summary>
    Private Sub MakeStarImage()
        Me.Cursor = Cursors.WaitCursor
        Tiff3 = MakeStarImageTiff(Tiff1, Tiff2)
        PanelPicture3.Refresh()
        PanelPicture_PictureLocationChanged(CurPanelPicture, CurPanelPicture.PictureLocation)
        TabControl1.SelectedIndex = 2
        Me.Cursor = Cursors.Default
        Edge_ProgressEnd()
    End Sub

    ''' <summary>
    ''' Serial RGB form of the star-only difference, always writing a three-sample image. GetPixelG
    ''' and GetPixelB take no coordinates, so on each image they are called straight after GetPixelR
    ''' for the same pixel, and this order is kept.
    ''' </summary>
    Private Sub MakeStarImage0()
        Me.Cursor = Cursors.WaitCursor
        Tiff3 = New cTiff(Tiff2.Width, Tiff2.Height, 16, 3, False)
        Dim x As Integer, y As Integer
        Dim R1 As Integer, G1 As Integer, B1 As Integer
        Dim R2 As Integer, G2 As Integer, B2 As Integer
        Dim DiffR As Integer, DiffG As Integer, DiffB As Integer
        Dim isAborting As Boolean
        Edge_ProgressStart("星のみ画像作成中", 0, Tiff2.Height, False, True)
        For y = 0 To Tiff2.Height - 1
            If y Mod 32 = 0 Then Edge_Progress("...", y \ 3, isAborting)
            For x = 0 To Tiff2.Width - 1
                R1 = Tiff1.GetPixelR(x, y)
                G1 = Tiff1.GetPixelG()
                B1 = Tiff1.GetPixelB()
                R2 = Tiff2.GetPixelR(x, y)
                G2 = Tiff2.GetPixelG()
                B2 = Tiff2.GetPixelB()
                DiffR = R1 - R2
                DiffG = G1 - G2
                DiffB = B1 - B2
                If DiffR < 0 Then DiffR = 0
                If DiffG < 0 Then DiffG = 0
                If DiffB < 0 Then DiffB = 0
                Tiff3.SetPixel(x, y, DiffR, DiffG, DiffB)
            Next
        Next
        PanelPicture3.Refresh()
        PanelPicture_PictureLocationChanged(CurPanelPicture, CurPanelPicture.PictureLocation)
        TabControl1.SelectedIndex = 2
        Me.Cursor = Cursors.Default
        Edge_ProgressEnd()
    End Sub

    ''' <summary>
    ''' Returns a new 16-bit image with tiff2's size and channel count. The difference is filled in
    ''' only when both inputs have the same number of samples per pixel; otherwise the image is
    ''' returned as constructed. Loop bounds come from tiff1 while the output is sized from tiff2,
    ''' so both inputs are expected to have the same dimensions.
    ''' </summary>
    Private Function MakeStarImageTiff(ByVal tiff1 As cTiff, ByVal tiff2 As cTiff) As cTiff

        Me.Cursor = Cursors.WaitCursor
        Dim tiff3 As cTiff = New cTiff(tiff2.Width, tiff2.Height, 16, tiff2.SamplesPerPixel, False)
        Dim isAborting As Boolean
        Edge_ProgressStart("星のみ画像作成中", 0, tiff2.Height, False, True)

        If tiff1.SamplesPerPixel = tiff2.SamplesPerPixel Then
            ' Each call fills the row y it is given; the rows run in parallel.
            Parallel.For(0, tiff1.ImageLength, Sub(y)
                                                   For x As Integer = 0 To tiff1.ImageWidth - 1
                                                       For ch = 0 To tiff1.SamplesPerPixel - 1
                                                           Dim Sample1 As Integer = tiff1.GetPixel(x, y, ch) - tiff2.GetPixel(x, y, ch)
                                                           If Sample1 < 0 Then Sample1 = 0
                                                           tiff3.SetPixel(x, y, Sample1, ch)
                                                       Next
                                                   Next
                                                   ' Rows finish in no fixed order, so the value
                                                   ' reported is the index of the row that just ended,
                                                   ' not a count of rows done.
                                                   isAborting = Edge_Progress("...", y, isAborting)
                                               End Sub)
        End If

        Edge_ProgressEnd()
        Return tiff3

    End Function

    ''' <summary>
    ''' Shows a save dialog that starts from the panel's current name and folder, then writes
    ''' pp.Tiff under the name chosen.
    ''' </summary>
    Private Sub SaveImage(pp As PanelPicture)
        Dim tiff As cTiff
        tiff = pp.Tiff
        ' An empty or malformed current name makes the Path calls throw; the dialog then opens
        ' with its previous values.
        Try
            SaveFileDialog1.FileName = Path.GetFileName(pp.FileName)
            SaveFileDialog1.InitialDirectory = Path.GetDirectoryName(pp.FileName)
        Catch ex As Exception
        End Try
        SaveFileDialog1.Filter = "TIFF画像ファイル(*.tif)|*.tif;*.tiff|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits|JPEG画像ファイル(*.jpg)|*.jpg|すべてのファイル(*.*)|*.*"
        ' An extension not listed here leaves FilterIndex at whatever it was before.
        Select Case Path.GetExtension(pp.FileName).ToLower
            Case ".tiff", ".tif"
                SaveFileDialog1.FilterIndex = 1
            Case ".fits", ".fit", ".fts"
                SaveFileDialog1.FilterIndex = 2
            Case ".jpg"
                SaveFileDialog1.FilterIndex = 3
        End Select
        ' The overwrite check is done by hand below because the extension can still change after
        ' the dialog closes; the check has to test the final name.
        SaveFileDialog1.OverwritePrompt = False
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Dim DirectoryName As String = Path.GetDirectoryName(SaveFileDialog1.FileName)
            Dim FileNameWithoutExtension As String = Path.GetFileNameWithoutExtension(SaveFileDialog1.FileName)
            Dim extension As String = Path.GetExtension(SaveFileDialog1.FileName)
            ' A typed extension that does not match the chosen filter is replaced. For example,
            ' "m42.png" saved with the TIFF filter becomes "m42.tif". Filter 4 (all files) keeps
            ' the extension as typed.
            Select Case SaveFileDialog1.FilterIndex
                Case 1
                    If extension.ToLower <> ".tif" And extension.ToLower <> ".tiff" Then extension = ".tif"
                Case 2
                    If extension.ToLower <> ".fts" And extension.ToLower <> ".fit" And extension.ToLower <> ".fits" Then extension = ".fts"
                Case 3
                    If extension.ToLower <> ".jpg" Then extension = ".jpg"
            End Select
            If File.Exists(DirectoryName & "\" & FileNameWithoutExtension & extension) Then
                Dim result As MsgBoxResult = MsgBox(FileNameWithoutExtension & extension & " は既に存在しています。" & vbCrLf & "上書きしますか?", MsgBoxStyle.YesNo, "名前を付けて保存の確認")
                If result = MsgBoxResult.No Then Exit Sub
            End If
            pp.FileName = Path.Combine(DirectoryName, FileNameWithoutExtension & extension)
            Try
                ' A failure to store the folder setting does not stop the save.
                My.Settings.RecentPath = DirectoryName
            Catch ex As Exception
            End Try
            ' Save returns True on failure, and the error text is then shown. Only a False result
            ' marks the panel as saved.
            If tiff.Save(pp.FileName) Then
                MsgBox(tiff.ErrorDescription)
            Else
                pp.IsSaved = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The tab handler runs after the save, so the display reflects the new name and saved state.
    ''' </summary>
    Private Sub cmdSaveAs() Handles mnuSaveAs.Click, mbtSave.Click, tsmSave.Click
        SaveImage(CurPanelPicture)
        TabControl1_SelectedIndexChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Writes each of the current image's three channels to its own file, with names taken from the
    ''' dialog's indexer 0–2. All existing targets are listed in one confirmation, and Cancel aborts
    ''' before anything is written. With the 48-bit box ticked, each mono channel is converted back
    ''' to RGB before it is saved.
    ''' </summary>
    Private Sub cmdRGBSave() Handles tsmRGBSave.Click
        Dim frm = New frmMultiSave
        frm.chk48bit.Visible = True
        frm.Mode = 0
        frm.BaseFileName = CurPanelPicture.FileName
        Dim result As DialogResult = frm.ShowDialog()
        If result = DialogResult.OK Then
            Dim OutFileName() As String = {frm(0), frm(1), frm(2)}
            Dim AlreadyExists As String = ""
            For i As Integer = 0 To 2
                If File.Exists(OutFileName(i)) Then AlreadyExists = AlreadyExists & OutFileName(i) & vbCrLf
            Next
            If AlreadyExists <> "" Then
                Dim MsgBoxResult As MsgBoxResult = MsgBox(
                    "次のファイルは既に存在します。上書きしてもよろしいですか？" & vbCrLf & vbCrLf & AlreadyExists, MsgBoxStyle.OkCancel)
                If MsgBoxResult = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            CurPanelPicture.Cursor = Cursors.WaitCursor
            Dim tiff = CurPanelPicture.Tiff
            For i As Integer = 0 To 2
                Dim channel As cTiff = tiff.CloneAsMono(i)
                If frm.chk48bit.Checked Then
                    channel.ChangeToRGBColor()
                End If
                channel.Save(OutFileName(i))
            Next
            Me.Cursor = Cursors.Default
            CurPanelPicture.Cursor = Cursors.Default
        End If
        TabControl1_SelectedIndexChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Cuts the current image into a DivX × DivY grid and saves each tile, numbered row by row (idx
    ''' = y·DivX + x).
    ''' </summary>
    Private Sub cmdDivideSave() Handles tsmDivideSave.Click
        Dim frmMutliSave1 As New frmMultiSave
        frmMutliSave1.Mode = 1
        frmMutliSave1.BaseFileName = CurPanelPicture.FileName
        Dim result As DialogResult = frmMutliSave1.ShowDialog()
        If result = DialogResult.OK Then
            Dim OutFileName(frmMutliSave1.DivX * frmMutliSave1.DivY - 1) As String
            Dim rects(frmMutliSave1.DivX * frmMutliSave1.DivY - 1) As Rectangle
            Dim tiff1 = CurPanelPicture.Tiff
            Dim idx As Integer = 0
            For y As Integer = 0 To frmMutliSave1.DivY - 1
                For x As Integer = 0 To frmMutliSave1.DivX - 1
                    OutFileName(idx) = frmMutliSave1(x, y)
                    ' Offsets and sizes use integer division, so right and bottom remainders are
                    ' dropped. For width 1000 and DivX 3, the tiles start at 0, 333 and 666 and
                    ' are 333 wide, so column 999 is not saved.
                    rects(idx) = New Rectangle(tiff1.Width * x \ frmMutliSave1.DivX, tiff1.Height * y \ frmMutliSave1.DivY,
                                               tiff1.Width \ frmMutliSave1.DivX, tiff1.Height \ frmMutliSave1.DivY)
                    idx = idx + 1
                Next
            Next
            Dim AlreadyExists As String = ""
            For i As Integer = 0 To OutFileName.Length - 1
                If File.Exists(OutFileName(i)) Then AlreadyExists = AlreadyExists & OutFileName(i) & vbCrLf
            Next
            If AlreadyExists <> "" Then
                Dim MsgBoxResult As MsgBoxResult = MsgBox(
                    "次のファイルは既に存在します。上書きしてもよろしいですか？" & vbCrLf & vbCrLf & AlreadyExists, MsgBoxStyle.OkCancel)
                If MsgBoxResult = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            CurPanelPicture.Cursor = Cursors.WaitCursor
            For i As Integer = 0 To OutFileName.Length - 1
                Dim tiff2 As cTiff = tiff1.Crop(rects(i), False)
                tiff2.Save(OutFileName(i))
            Next
            Me.Cursor = Cursors.Default
            CurPanelPicture.Cursor = Cursors.Default
        End If
        TabControl1_SelectedIndexChanged(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Opens the dialog in the original image's folder. A single file goes into the selected tab.
    ''' Several files go to DragDropOpenFiles with the current panel, where they may be combined
    ''' into one image.
    ''' </summary>
    Private Sub cmdLoad() Handles mnuLoad.Click, mbtLoad.Click, tsmLoad.Click
        OpenFileDialog1.FileName = ""
        If PanelPicture1.FileName <> "" Then
            Try
                OpenFileDialog1.InitialDirectory = Path.GetDirectoryName(PanelPicture1.FileName)
            Catch ex As Exception

            End Try
        End If
        OpenFileDialog1.Filter = "画像ファイル|*.tif;*.tiff;*.fts;*.fit;*.fits;*.jpg|TIFF画像ファイル(*.tif)|*.tif;*.tiff|FITS画像ファイル(*.fts)|*.fts;*.fit;*.fits|すべてのファイル(*.*)|*.*"
        OpenFileDialog1.FilterIndex = 1
        OpenFileDialog1.Multiselect = True
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim filenames() As String
            filenames = OpenFileDialog1.FileNames
            If filenames.Count = 1 Then
                LoadImage(filenames(0), TabControl1.SelectedIndex, False)
            ElseIf filenames.Count > 1 Then
                DragDropOpenFiles(filenames, CurPanelPicture)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs both the original and the work panel filled, and their sizes equal; the sizes are
    ''' compared through their text form.
    ''' </summary>
    Private Sub CmdRestoreSaturation(sender As Object, e As EventArgs) Handles mnuRestoreSaturation.Click, tsmRestoreSaturation.Click, mbtRestoreSaturation.Click
        If PanelPicture1.IsEmpty Or PanelPicture2.IsEmpty Then
            MsgBox("元画像に通常露光時間画像、作業画像に短時間露光画像を置いてください")
            Exit Sub
        Else
            If Tiff1.Size.ToString <> Tiff2.Size.ToString Then
                MsgBox("元画像と作業画像は同一サイズである必要があります")
                Exit Sub
            End If
        End If
        Dim result As DialogResult = frmRestoreSaturatedPixels.ShowDialog
        If result = DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            TabControl1.Cursor = Cursors.WaitCursor
            ' Lets the wait cursors show before the long restoration starts.
            Application.DoEvents()
            MakeRestoreSaturationImage()
            Me.Cursor = Cursors.Default
            TabControl1.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The new pen size applies to the work panel at once and is also kept in the settings.
    ''' </summary>
    Private Sub sliPenSize_ValueChanged(sender As Object, e As EventArgs) Handles sliPenSize.ValueChanged
        PanelPicture2.PenSize = sliPenSize.Value
        My.Settings.PenSize = sliPenSize.Value
    End Sub

    ''' <summary>
    ''' Picks the target tab from the panel's name. Several dropped files may become one
    ''' multi-channel or two-file load; otherwise only the first path is loaded, after offering to
    ''' save changes that have not been saved.
    ''' </summary>
    Private Sub DragDropOpenFiles(FilePath() As String, pp As PanelPicture)
        Dim tabnumber As Integer = 0
        If pp.Name = PanelPicture1.Name Then tabnumber = 0
        If pp.Name = PanelPicture2.Name Then tabnumber = 1
        If pp.Name = PanelPicture3.Name Then tabnumber = 2
        Dim tabnames As String() = {"元画像", "作業画像", "最終画像"}

        If FilePath.Length > 1 Then
            '複数ファイルドロップの場合

            Dim Monofilter() As String = {"", "", ""}
            Dim MonofilterSum As String = ""
            Dim Monofilepath() As String = {"", "", ""}
            Dim idx As Integer = 0
            Dim bitspersample As String = ""
            ' Only FITS files are counted, and at most three are read. Each file adds its
            ' SamplesPerPixel to bitspersample and, when its FLAT_CH header is set, adds that
            ' value to MonofilterSum in drop order.
            For Each file As String In FilePath
                Dim extension As String = Path.GetExtension(file).ToLower
                If (extension = ".fit") Or (extension = ".fits") Or (extension = ".fts") Then
                    Dim test = New cTiff
                    test.ReadFitsHeaderOnly(file)
                    bitspersample = bitspersample & test.SamplesPerPixel
                    If test("FLAT_CH") <> "" Then
                        Monofilter(idx) = test("FLAT_CH")
                        MonofilterSum = MonofilterSum & Monofilter(idx)
                        Monofilepath(idx) = file
                    End If
                    ' idx advances even when FLAT_CH is empty, so that file's slot keeps an empty
                    ' filter and path.
                    idx = idx + 1
                    If idx = 3 Then
                        Exit For
                    End If
                End If
            Next
            Dim vbmp() As String = {"", "", ""}
            ' "33" means exactly two FITS files, each with three samples per pixel; vbmp(2) stays
            ' empty, so they go to the two-file load.
            If bitspersample = "33" Then
                vbmp(0) = Monofilepath(0)
                vbmp(1) = Monofilepath(1)
                vbmp(2) = ""
            Else
                ' Every order of the filter letters is listed, so the letters can be dropped in
                ' any order. For example, files tagged G, R and B give "GRB", and then vbmp
                ' becomes the R, G and B files in that order.
                Select Case MonofilterSum
                    Case "RGB", "RBG", "BRG", "BGR", "GRB", "GBR"     'RGBカラーフィルター
                        For i As Integer = 0 To 2
                            If Monofilter(i) = "R" Then
                                vbmp(0) = Monofilepath(i)
                            ElseIf Monofilter(i) = "G" Then
                                vbmp(1) = Monofilepath(i)
                            ElseIf Monofilter(i) = "B" Then
                                vbmp(2) = Monofilepath(i)
                            End If
                        Next
                    ' S goes to the first slot, A or H to the second and O to the third.
                    Case "SAO", "SOA", "OSA", "OAS", "ASO", "AOS", "SHO", "SOH", "OSH", "OHS", "HOS", "HSO"     'Hα, OIII, SII の狭帯域フィルター
                        For i As Integer = 0 To 2
                            If Monofilter(i) = "S" Then
                                vbmp(0) = Monofilepath(i)
                            ElseIf Monofilter(i) = "A" Or Monofilter(i) = "H" Then
                                vbmp(1) = Monofilepath(i)
                            ElseIf Monofilter(i) = "O" Then
                                vbmp(2) = Monofilepath(i)
                            End If
                        Next
                    ' Two-band sets fill only the first two slots, so they end in the two-file
                    ' load below.
                    Case "AO", "OA", "HO", "OH"     'Hα, OIII の2バンド狭帯域カメラレンズ
                        For i As Integer = 0 To 1
                            If Monofilter(i) = "A" Or Monofilter(i) = "H" Then
                                vbmp(0) = Monofilepath(i)
                            ElseIf Monofilter(i) = "O" Then
                                vbmp(1) = Monofilepath(i)
                            End If
                        Next
                    Case "IB", "BI"     '近赤外線バンドパスフィルター
                        For i As Integer = 0 To 1
                            If Monofilter(i) = "I" Then
                                vbmp(0) = Monofilepath(i)
                            ElseIf Monofilter(i) = "B" Then
                                vbmp(1) = Monofilepath(i)
                            End If
                        Next
                End Select

            End If

            ' Only the three-channel cases fill vbmp(2). Every other multi-file drop uses the
            ' first two dropped paths as they were given, not the mapped ones.
            If vbmp(2) <> "" Then
                MultiChannelLoadImage(vbmp(0), vbmp(1), vbmp(2))
                TabControl1_SelectedIndexChanged(pp, New EventArgs)
                Exit Sub
            ElseIf FilePath(1) <> "" Then
                DualFileLoadImage(FilePath(0), FilePath(1))
                TabControl1_SelectedIndexChanged(pp, New EventArgs)
                Exit Sub
            End If
        End If

        ' Yes saves and then loads, and No loads without saving. Any other result from the dialog
        ' leaves the panel unchanged.
        If pp.IsEmpty OrElse pp.Tiff.IsSaved Then
            LoadImage(FilePath(0), tabnumber, False)
        Else
            Dim frm = New dlgMessageBox
            frm.SetTextAndPos(tabnames(tabnumber) + "は変更されています。" & vbCrLf & "保存してから読み込みますか?", Cursor.Position)
            frm.ShowDialog()
            Select Case frm.DialogResult
                Case DialogResult.Yes
                    SaveImage(pp)
                    LoadImage(FilePath(0), tabnumber, False)
                Case DialogResult.No
                    LoadImage(FilePath(0), tabnumber, False)
            End Select
        End If
        TabControl1_SelectedIndexChanged(pp, New EventArgs)
    End Sub

    ''' <summary>
    ''' The sender is the panel that received the drop, so the files go into that panel's tab.
    ''' </summary>
    Private Sub PanelPicture1_DragDrop(sender As Object, e As DragEventArgs) Handles PanelPicture1.DragDrop, PanelPicture2.DragDrop, PanelPicture3.DragDrop
        Dim filename() As String
        filename = CType(e.Data.GetData(DataFormats.FileDrop), String())
        DragDropOpenFiles(filename, sender)

    End Sub

    ''' <summary>
    ''' The drop is accepted as a copy only if every dropped path is an existing file; a folder
    ''' anywhere in the drop refuses it.
    ''' </summary>
    Private Sub PanelPicture_DragEnter(sender As Object, e As DragEventArgs) Handles PanelPicture1.DragEnter, PanelPicture2.DragEnter, PanelPicture3.DragEnter
        If (e.Data.GetDataPresent(DataFormats.FileDrop)) Then
            Dim filename() As String
            filename = CType(e.Data.GetData(DataFormats.FileDrop), String())
            For i As Integer = 0 To filename.Length - 1
                If Not (File.Exists(filename(i))) Then
                    Exit Sub
                End If
            Next
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    Private Sub PanelPicture_FileNameChanged(sender As Object, e As EventArgs) Handles PanelPicture1.FileNameChanged, PanelPicture2.FileNameChanged, PanelPicture3.FileNameChanged
        Dim pp As PanelPicture
        pp = sender
        ' The status bar tells of the current tab only.
        If CurPanelPicture IsNot Nothing AndAlso pp IsNot CurPanelPicture Then ChangeStatus() : Exit Sub
        lblFileName.Text = Path.GetFileName(pp.FileName)
        Dim tiff1 As cTiff = pp.Tiff
        Dim Str As String
        ' For a 6000×4000 16-bit colour image this gives "6000*4000 (16bit)"; one sample per pixel
        ' adds "モノクロ" before the closing bracket.
        If tiff1 IsNot Nothing AndAlso Not tiff1.IsEmpty Then
            Str = tiff1.ImageWidth & "*" & tiff1.ImageLength & " (" & tiff1.BitsPerSample & "bit" &
                  IIf(tiff1.SamplesPerPixel = 1, "モノクロ)", ")")
        Else
            Str = ""
        End If
        lblFileBppInfo.Text = Str
        ChangeStatus()
    End Sub

    ''' <summary>
    ''' Only changes on the current panel are copied, and setting PictureLocation on another panel
    ''' raises this handler for that panel, which then leaves at the first check. This stops the
    ''' panels from updating each other in a loop. The indexer (-1, -1) carries the zoom ratio.
    ''' </summary>
    Private Sub PanelPicture_PictureLocationChanged(sender As Object, pos As Point) Handles PanelPicture1.PictureLocationChanged, PanelPicture2.PictureLocationChanged, PanelPicture3.PictureLocationChanged
        Dim pp As PanelPicture
        pp = sender
        If CurPanelPicture Is Nothing OrElse pp.Name <> CurPanelPicture.Name Then Exit Sub
        For i As Integer = 0 To 2
            If PanelPictures(i) Is Nothing OrElse PanelPictures(i).Name = CurPanelPicture.Name Then Continue For
            ' A panel is updated only when its position or zoom differs, so panels that already
            ' match are left alone.
            If PanelPictures(i).PictureLocation.ToString <> CurPanelPicture.PictureLocation.ToString Or
                PanelPictures(i)(-1, -1) <> CurPanelPicture(-1, -1) Then
                PanelPictures(i)(-1, -1) = CurPanelPicture(-1, -1)
                PanelPictures(i).PictureLocation = CurPanelPicture.PictureLocation
            End If
        Next
    End Sub

    ''' <summary>
    ''' Format's "0%" multiplies by 100, so a ratio of 0.5 shows as "50%".
    ''' </summary>
    Private Sub PanelPicture_ZoomRatioChanged(sender As Object, e As EventArgs) Handles PanelPicture1.ZoomRatioChanged
        lblZoom.Text = Format(CurPanelPicture(-1, -1), "0%")
    End Sub
End Class
